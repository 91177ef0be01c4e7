// Part of the DirectShowLib stand-in (see DirectShowLib.cs): the analog capture card's tuner,
// crossbar and video decoder, which keep what is set on them.
using System;
using System.Runtime.InteropServices;

namespace DirectShowLib
{
    [Flags]
    public enum AnalogVideoStandard
    {
        None = 0x00000000,
        NTSC_M = 0x00000001,
        PAL_B = 0x00000010,
        PAL_G = 0x00000040,
        PAL_I = 0x00000100,
        SECAM_D = 0x00002000
    }

    public enum TunerInputType
    {
        Cable = 0,
        Antenna = 1
    }

    public enum AMTunerSubChannel
    {
        Default = -1
    }

    public enum AMTunerSignalStrength
    {
        NoSignal = 0,
        SignalPresent = 1
    }

    public enum PhysicalConnectorType
    {
        Video_Tuner = 1,
        Video_Composite = 2,
        Video_SVideo = 3,
        Video_VideoDecoder = 12
    }

    public interface IAMTVTuner
    {
        int put_Channel(int lChannel, AMTunerSubChannel lVideoSubChannel, AMTunerSubChannel lAudioSubChannel);
        int get_Channel(out int plChannel, out AMTunerSubChannel plVideoSubChannel, out AMTunerSubChannel plAudioSubChannel);
        int ChannelMinMax(out int lChannelMin, out int lChannelMax);
        int put_CountryCode(int lCountryCode);
        int get_CountryCode(out int plCountryCode);
        int put_InputType(int lIndex, TunerInputType InputType);
        int get_InputType(int lIndex, out TunerInputType pInputType);
        int SignalPresent(out AMTunerSignalStrength plSignalStrength);
    }

    public interface IAMCrossbar
    {
        int get_PinCounts(out int OutputPinCount, out int InputPinCount);
        int Route(int OutputPinIndex, int InputPinIndex);
        int get_IsRoutedTo(int OutputPinIndex, out int InputPinIndex);
        int get_CrossbarPinInfo(bool IsInputPin, int PinIndex, out int PinIndexRelated, out PhysicalConnectorType PhysicalType);
    }

    public interface IAMAnalogVideoDecoder
    {
        int get_AvailableTVFormats(out AnalogVideoStandard lAnalogVideoStandard);
        int put_TVFormat(AnalogVideoStandard lAnalogVideoStandard);
        int get_TVFormat(out AnalogVideoStandard plAnalogVideoStandard);
    }

    /// <summary>
    /// The card's capture filter, which decodes the video; its tuner and crossbar come into a
    /// graph when it is rendered.
    /// </summary>
    internal class CaptureFilter : Filter, IAMAnalogVideoDecoder, ISpecifyPropertyPages
    {
        private const AnalogVideoStandard Available = AnalogVideoStandard.NTSC_M | AnalogVideoStandard.PAL_B |
            AnalogVideoStandard.PAL_G | AnalogVideoStandard.PAL_I | AnalogVideoStandard.SECAM_D;
        private static readonly Guid PropertyPage = new Guid("71F96464-78F3-11D0-A18C-00A0C9118956");
        private AnalogVideoStandard standard = AnalogVideoStandard.PAL_B;
        internal readonly Filter[] upstream = { new TunerFilter { name = "Stand-in TV Tuner" }, new CrossbarFilter { name = "Stand-in Crossbar" } };

        public int get_AvailableTVFormats(out AnalogVideoStandard lAnalogVideoStandard)
        {
            lAnalogVideoStandard = Available;
            return HResult.S_OK;
        }

        public int put_TVFormat(AnalogVideoStandard lAnalogVideoStandard)
        {
            int bits = (int)lAnalogVideoStandard;
            if (bits == 0 || (bits & (bits - 1)) != 0 || (lAnalogVideoStandard & ~Available) != 0) return HResult.E_INVALIDARG;
            standard = lAnalogVideoStandard;
            return HResult.S_OK;
        }

        public int get_TVFormat(out AnalogVideoStandard plAnalogVideoStandard)
        {
            plAnalogVideoStandard = standard;
            return HResult.S_OK;
        }

        public int GetPages(out DsCAUUID pPages)
        {
            pPages = new DsCAUUID { cElems = 1, pElems = Marshal.AllocCoTaskMem(16) };
            Marshal.Copy(PropertyPage.ToByteArray(), 0, pPages.pElems, 16);
            return HResult.S_OK;
        }
    }

    internal class TunerFilter : Filter, IAMTVTuner
    {
        private static readonly int[] AntennaStations = { 2, 7, 9, 10, 28 };
        private static readonly int[] CableStations = { 3, 12 };
        private int country = 1;
        private int channel = 2;
        private TunerInputType inputType = TunerInputType.Antenna;

        public int put_Channel(int lChannel, AMTunerSubChannel lVideoSubChannel, AMTunerSubChannel lAudioSubChannel)
        {
            ChannelMinMax(out int min, out int max);
            if (lChannel < min || lChannel > max) return HResult.E_INVALIDARG;
            channel = lChannel;
            return HResult.S_OK;
        }

        public int get_Channel(out int plChannel, out AMTunerSubChannel plVideoSubChannel, out AMTunerSubChannel plAudioSubChannel)
        {
            plChannel = channel;
            plVideoSubChannel = AMTunerSubChannel.Default;
            plAudioSubChannel = AMTunerSubChannel.Default;
            return HResult.S_OK;
        }

        /// <summary>
        /// In this stub the channel range depends only on the input type: 2 to 69 on antenna and 1
        /// to 125 on cable, whatever country code is set. A real analog tuner takes its channel
        /// range from the country's frequency table.
        /// </summary>
        public int ChannelMinMax(out int lChannelMin, out int lChannelMax)
        {
            lChannelMin = inputType == TunerInputType.Antenna ? 2 : 1;
            lChannelMax = inputType == TunerInputType.Antenna ? 69 : 125;
            return HResult.S_OK;
        }

        public int put_CountryCode(int lCountryCode)
        {
            if (lCountryCode <= 0) return HResult.E_INVALIDARG;
            country = lCountryCode;
            return HResult.S_OK;
        }

        public int get_CountryCode(out int plCountryCode)
        {
            plCountryCode = country;
            return HResult.S_OK;
        }

        public int put_InputType(int lIndex, TunerInputType InputType)
        {
            if (lIndex != 0) return HResult.E_INVALIDARG;
            inputType = InputType;
            return HResult.S_OK;
        }

        public int get_InputType(int lIndex, out TunerInputType pInputType)
        {
            pInputType = inputType;
            return lIndex == 0 ? HResult.S_OK : HResult.E_INVALIDARG;
        }

        /// <summary>
        /// In this stub, signal presence comes only from the fixed station lists for the current
        /// input type, and the country code plays no part. A real tuner reports whether it actually
        /// locks onto a signal on the tuned frequency.
        /// </summary>
        public int SignalPresent(out AMTunerSignalStrength plSignalStrength)
        {
            int[] stations = inputType == TunerInputType.Antenna ? AntennaStations : CableStations;
            plSignalStrength = Array.IndexOf(stations, channel) >= 0 ? AMTunerSignalStrength.SignalPresent : AMTunerSignalStrength.NoSignal;
            return HResult.S_OK;
        }
    }

    /// <summary>
    /// Inputs 0 tuner, 1 composite and 2 S-video; output 0 goes to the video decoder.
    /// </summary>
    internal class CrossbarFilter : Filter, IAMCrossbar
    {
        private static readonly PhysicalConnectorType[] Inputs = { PhysicalConnectorType.Video_Tuner, PhysicalConnectorType.Video_Composite, PhysicalConnectorType.Video_SVideo };
        private static readonly PhysicalConnectorType[] Outputs = { PhysicalConnectorType.Video_VideoDecoder };
        private readonly int[] routes = { 0 };

        public int get_PinCounts(out int OutputPinCount, out int InputPinCount)
        {
            OutputPinCount = Outputs.Length;
            InputPinCount = Inputs.Length;
            return HResult.S_OK;
        }

        public int Route(int OutputPinIndex, int InputPinIndex)
        {
            if (OutputPinIndex < 0 || OutputPinIndex >= Outputs.Length || InputPinIndex < 0 || InputPinIndex >= Inputs.Length) return HResult.E_INVALIDARG;
            routes[OutputPinIndex] = InputPinIndex;
            return HResult.S_OK;
        }

        public int get_IsRoutedTo(int OutputPinIndex, out int InputPinIndex)
        {
            InputPinIndex = -1;
            if (OutputPinIndex < 0 || OutputPinIndex >= Outputs.Length) return HResult.E_INVALIDARG;
            InputPinIndex = routes[OutputPinIndex];
            return HResult.S_OK;
        }

        public int get_CrossbarPinInfo(bool IsInputPin, int PinIndex, out int PinIndexRelated, out PhysicalConnectorType PhysicalType)
        {
            PhysicalConnectorType[] pins = IsInputPin ? Inputs : Outputs;
            PinIndexRelated = -1;
            PhysicalType = 0;
            if (PinIndex < 0 || PinIndex >= pins.Length) return HResult.E_INVALIDARG;
            PhysicalType = pins[PinIndex];
            return HResult.S_OK;
        }
    }
}
