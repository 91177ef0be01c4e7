// Stand-in for TunerLib, the interop of the system's BDA tuning spaces (tuner.dll), which this
// machine does not have. It holds only the types that frmTuner and clsFilterGraph use. The system
// here offers the ATSC, DVB-S and DVB-C tuning spaces but no DVB-T space: frmTuner creates the
// DVB-T network provider by COM activation, which aborts the whole process under Mono, so that
// path is followed through the code and not run. DVBTLocator keeps what is set on it.
using System.Collections;

namespace TunerLib
{
    public interface TuningSpace
    {
        string UniqueName { get; }
    }

    public interface DVBTuningSpace : TuningSpace
    {
        /// <summary>CLSID of the network provider filter for this space.</summary>
        string NetworkType { get; }
        ITuneRequest CreateTuneRequest();
    }

    public interface ITuneRequest
    {
    }

    public interface IDVBTuneRequest : ITuneRequest
    {
        ILocator Locator { get; set; }
        int ONID { get; set; }
        int SID { get; set; }
        int TSID { get; set; }
    }

    public interface ILocator
    {
        int CarrierFrequency { get; set; }
    }

    public interface IDVBTLocator : ILocator
    {
        int Bandwidth { get; set; }
    }

    public class DVBTLocator : IDVBTLocator
    {
        public int CarrierFrequency { get; set; } = -1;
        public int Bandwidth { get; set; } = -1;
    }

    /// <summary>
    /// A filter as the tuning interop names it; every filter of the DirectShowLib stand-in is one.
    /// </summary>
    public interface IBaseFilter
    {
    }

    public class SystemTuningSpaces : IEnumerable
    {
        private sealed class Space : TuningSpace
        {
            public Space(string uniqueName) { UniqueName = uniqueName; }
            public string UniqueName { get; }
        }

        public IEnumerator GetEnumerator()
        {
            return new TuningSpace[] { new Space("ATSC"), new Space("DVB-S"), new Space("DVB-C") }.GetEnumerator();
        }
    }
}
