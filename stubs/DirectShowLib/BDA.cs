// Part of the DirectShowLib stand-in (see DirectShowLib.cs): the BDA interfaces that the DVB-T
// path of frmTuner and clsFilterGraph uses. No stand-in filter has them, since no DVB-T tuning
// space is offered here.
using System;

namespace DirectShowLib.BDA
{
    public interface ITuneRequest
    {
    }

    public interface IScanningTuner
    {
        int get_TuneRequest(out ITuneRequest TuneRequest);
        int put_TuneRequest(ITuneRequest TuneRequest);
        int SeekUp();
    }

    public interface ITuneRequestInfo
    {
        int GetNextProgram(ITuneRequest CurrentRequest, out ITuneRequest TuneRequest);
    }

    public interface IGuideData
    {
        int GetServiceProperties(ITuneRequest pTuneRequest, out IEnumGuideDataProperties ppEnumProperties);
    }

    public interface IEnumGuideDataProperties
    {
        int Next(int celt, IGuideDataProperty[] ppprop, IntPtr pcelt);
    }

    public interface IGuideDataProperty
    {
        int get_Name(out string pbstrName);
        int get_Value(out object pvar);
    }
}
