// Stand-in for DirectShowLib (DirectShow.NET), DirectShow itself and one capture card, none of
// which this machine has. It holds only the types that frmTuner names and the members that
// clsFilterGraph calls, under DirectShow's names and shapes, and returns HRESULTs as DirectShow
// does. Devices: "Stand-in TV Capture" (video input; rendering it adds "Stand-in TV Tuner" and
// "Stand-in Crossbar" upstream and a "Video Renderer"), "Stand-in BDA Tuner" (BDA source) and
// "Stand-in BDA Receiver" (BDA receiver). The card keeps what is set on it (country, channel,
// input type, crossbar routes, video standard) and gives it back. Stations: an antenna signal on
// channels 2, 7, 9, 10 and 28, a cable signal on channels 3 and 12, in every country. Nothing is
// rendered: running and stopping a graph change nothing that can be seen.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace DirectShowLib
{
    internal static class HResult
    {
        public const int S_OK = 0;
        public const int S_FALSE = 1;
        public const int E_NOINTERFACE = unchecked((int)0x80004002);
        public const int E_INVALIDARG = unchecked((int)0x80070057);
        public const int VFW_E_NOT_FOUND = unchecked((int)0x80040216);
    }

    public static class FilterCategory
    {
        public static readonly Guid VideoInputDevice = new Guid("860BB310-5D01-11d0-BD3B-00A0C911CE86");
        public static readonly Guid BDASourceFiltersCategory = new Guid("71985F48-1CA1-11d3-9CC8-00C04F7971E0");
        public static readonly Guid BDAReceiverComponentsCategory = new Guid("FD0A5AF4-B41D-11d2-9C95-00C04F7971E0");
    }

    /// <summary>
    /// A GUID as DirectShowLib passes it to RenderStream; clsFilterGraph passes none.
    /// </summary>
    public class DsGuid
    {
    }

    public class DsDevice
    {
        private static readonly List<DsDevice> devices = new List<DsDevice>
        {
            new DsDevice(FilterCategory.VideoInputDevice, "Stand-in TV Capture", () => new CaptureFilter()),
            new DsDevice(FilterCategory.BDASourceFiltersCategory, "Stand-in BDA Tuner", () => new Filter()),
            new DsDevice(FilterCategory.BDAReceiverComponentsCategory, "Stand-in BDA Receiver", () => new Filter()),
        };

        private readonly Guid category;

        private DsDevice(Guid category, string name, Func<IBaseFilter> create)
        {
            this.category = category;
            Name = name;
            Mon = new DeviceMoniker(create);
        }

        public string Name { get; }
        public IMoniker Mon { get; }

        public static DsDevice[] GetDevicesOfCat(Guid FilterCategory)
        {
            return devices.FindAll(d => d.category == FilterCategory).ToArray();
        }
    }

    /// <summary>
    /// Names a device; binding to it makes the device's filter.
    /// </summary>
    internal class DeviceMoniker : IMoniker
    {
        private readonly Func<IBaseFilter> create;
        public DeviceMoniker(Func<IBaseFilter> create) { this.create = create; }

        public void BindToObject(IBindCtx pbc, IMoniker pmkToLeft, ref Guid riidResult, out object ppvResult) { ppvResult = create(); }

        private static Exception NotHere() { return new NotSupportedException("The stand-in device moniker only binds to its filter."); }
        public void BindToStorage(IBindCtx pbc, IMoniker pmkToLeft, ref Guid riid, out object ppvObj) => throw NotHere();
        public void CommonPrefixWith(IMoniker pmkOther, out IMoniker ppmkPrefix) => throw NotHere();
        public void ComposeWith(IMoniker pmkRight, bool fOnlyIfNotGeneric, out IMoniker ppmkComposite) => throw NotHere();
        public void Enum(bool fForward, out IEnumMoniker ppenumMoniker) => throw NotHere();
        public void GetClassID(out Guid pClassID) => throw NotHere();
        public void GetDisplayName(IBindCtx pbc, IMoniker pmkToLeft, out string ppszDisplayName) => throw NotHere();
        public void GetSizeMax(out long pcbSize) => throw NotHere();
        public void GetTimeOfLastChange(IBindCtx pbc, IMoniker pmkToLeft, out System.Runtime.InteropServices.ComTypes.FILETIME pFileTime) => throw NotHere();
        public void Hash(out int pdwHash) => throw NotHere();
        public void Inverse(out IMoniker ppmk) => throw NotHere();
        public int IsDirty() => throw NotHere();
        public int IsEqual(IMoniker pmkOtherMoniker) => throw NotHere();
        public int IsRunning(IBindCtx pbc, IMoniker pmkToLeft, IMoniker pmkNewlyRunning) => throw NotHere();
        public int IsSystemMoniker(out int pdwMksys) => throw NotHere();
        public void Load(IStream pStm) => throw NotHere();
        public void ParseDisplayName(IBindCtx pbc, IMoniker pmkToLeft, string pszDisplayName, out int pchEaten, out IMoniker ppmkOut) => throw NotHere();
        public void Reduce(IBindCtx pbc, int dwReduceHowFar, ref IMoniker ppmkToLeft, out IMoniker ppmkReduced) => throw NotHere();
        public void RelativePathTo(IMoniker pmkOther, out IMoniker ppmkRelPath) => throw NotHere();
        public void Save(IStream pStm, bool fClearDirty) => throw NotHere();
    }

    public struct FilterInfo
    {
        public string achName;
    }

    public interface IBaseFilter
    {
        int QueryFilterInfo(out FilterInfo pInfo);
    }

    public interface IEnumFilters
    {
        int Next(int cFilters, IBaseFilter[] ppFilter, IntPtr pcFetched);
    }

    public interface IFilterGraph
    {
        int AddFilter(IBaseFilter pFilter, string pName);
        int EnumFilters(out IEnumFilters ppEnum);
        int FindFilterByName(string pName, out IBaseFilter ppFilter);
    }

    public interface IGraphBuilder : IFilterGraph
    {
    }

    public interface IFilterGraph2 : IGraphBuilder
    {
        int AddSourceFilterForMoniker(IMoniker pMoniker, IBindCtx pCtx, string lpcwstrFilterName, out IBaseFilter ppFilter);
    }

    public interface IMediaControl
    {
        int Run();
        int Stop();
    }

    [Flags]
    public enum WindowStyle
    {
        ClipChildren = 0x02000000,
        ClipSiblings = 0x04000000,
        Child = 0x40000000
    }

    public enum OABool
    {
        False = 0,
        True = -1
    }

    public interface IVideoWindow
    {
        int put_Owner(IntPtr Owner);
        int put_WindowStyle(WindowStyle WindowStyle);
        int SetWindowPosition(int Left, int Top, int Width, int Height);
        int put_Visible(OABool Visible);
    }

    public interface ICaptureGraphBuilder2
    {
        int SetFiltergraph(IGraphBuilder pfg);
        int RenderStream(DsGuid PinCategory, DsGuid MediaType, object pSource, IBaseFilter pfCompressor, IBaseFilter pfRenderer);
    }

    public struct DsCAUUID
    {
        public int cElems;
        public IntPtr pElems;
    }

    public interface ISpecifyPropertyPages
    {
        int GetPages(out DsCAUUID pPages);
    }

    /// <summary>
    /// A filter of the stand-in; the graph it joins names it.
    /// </summary>
    internal class Filter : IBaseFilter, TunerLib.IBaseFilter
    {
        internal string name;

        public int QueryFilterInfo(out FilterInfo pInfo)
        {
            pInfo = new FilterInfo { achName = name };
            return HResult.S_OK;
        }
    }

    /// <summary>
    /// The graph manager: it holds the filters added, in order, and whether a video renderer is
    /// connected, which the video window needs.
    /// </summary>
    public class FilterGraph : IFilterGraph2, IMediaControl, IVideoWindow
    {
        internal readonly List<Filter> filters = new List<Filter>();
        internal bool hasRenderer;

        public int AddFilter(IBaseFilter pFilter, string pName)
        {
            if (!(pFilter is Filter filter) || filters.Contains(filter)) return HResult.E_INVALIDARG;
            filter.name = pName;
            filters.Add(filter);
            return HResult.S_OK;
        }

        public int AddSourceFilterForMoniker(IMoniker pMoniker, IBindCtx pCtx, string lpcwstrFilterName, out IBaseFilter ppFilter)
        {
            Guid iid = typeof(IBaseFilter).GUID;
            pMoniker.BindToObject(pCtx, null, ref iid, out object made);
            ppFilter = (IBaseFilter)made;
            return AddFilter(ppFilter, lpcwstrFilterName);
        }

        public int EnumFilters(out IEnumFilters ppEnum)
        {
            ppEnum = new FilterEnumerator(filters.ToArray());
            return HResult.S_OK;
        }

        public int FindFilterByName(string pName, out IBaseFilter ppFilter)
        {
            ppFilter = filters.Find(f => f.name == pName);
            return ppFilter == null ? HResult.VFW_E_NOT_FOUND : HResult.S_OK;
        }

        public int Run() { return HResult.S_OK; }
        public int Stop() { return HResult.S_OK; }

        private int Window() { return hasRenderer ? HResult.S_OK : HResult.E_NOINTERFACE; }
        public int put_Owner(IntPtr Owner) { return Window(); }
        public int put_WindowStyle(WindowStyle WindowStyle) { return Window(); }
        public int SetWindowPosition(int Left, int Top, int Width, int Height) { return Window(); }
        public int put_Visible(OABool Visible) { return Window(); }

        private class FilterEnumerator : IEnumFilters
        {
            private readonly IBaseFilter[] all;
            private int next;
            public FilterEnumerator(IBaseFilter[] all) { this.all = all; }

            public int Next(int cFilters, IBaseFilter[] ppFilter, IntPtr pcFetched)
            {
                int fetched = 0;
                while (fetched < cFilters && next < all.Length) ppFilter[fetched++] = all[next++];
                if (pcFetched != IntPtr.Zero) Marshal.WriteInt32(pcFetched, fetched);
                return fetched == cFilters ? HResult.S_OK : HResult.S_FALSE;
            }
        }
    }

    /// <summary>
    /// Connects a source to a renderer: the renderer given, or a new video renderer. Rendering a
    /// capture filter first adds the filters upstream of it that the card has.
    /// </summary>
    public class CaptureGraphBuilder2 : ICaptureGraphBuilder2
    {
        private FilterGraph graph;

        public int SetFiltergraph(IGraphBuilder pfg)
        {
            graph = pfg as FilterGraph;
            return graph == null ? HResult.E_NOINTERFACE : HResult.S_OK;
        }

        public int RenderStream(DsGuid PinCategory, DsGuid MediaType, object pSource, IBaseFilter pfCompressor, IBaseFilter pfRenderer)
        {
            if (graph == null || !(pSource is Filter source) || !graph.filters.Contains(source)) return HResult.E_INVALIDARG;
            if (pfRenderer != null && !graph.filters.Contains(pfRenderer as Filter)) return HResult.E_INVALIDARG;
            if (source is CaptureFilter capture)
            {
                foreach (Filter upstream in capture.upstream)
                    if (!graph.filters.Contains(upstream)) graph.AddFilter(upstream, upstream.name);
            }
            if (pfRenderer == null)
            {
                graph.AddFilter(new Filter(), "Video Renderer");
                graph.hasRenderer = true;
            }
            return HResult.S_OK;
        }
    }
}
