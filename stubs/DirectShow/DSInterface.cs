// Stand-in for the DirectShow COM interfaces (strmif.h / control.h / qedit.h) that DShowLib uses.
// On Windows these are COM interfaces served by quartz.dll, qedit.dll and the camera driver; here
// they are plain managed interfaces, implemented by the stand-in objects in this folder. Only the
// members DShowLib and its callers call are declared. Failures are thrown as COMException with the
// DirectShow HRESULT, as the COM interop layer would throw them.
using System;
using System.Runtime.InteropServices;
using DShowLib;

namespace DSInterface
{
    [Guid("56a86895-0ad4-11ce-b03a-0020af0ba770")]
    public interface IBaseFilter
    {
        void EnumPins(out IEnumPins ppEnum);
    }

    public interface IEnumPins
    {
        int Next(int cPins, out IPin ppPin, out int pcFetched);
    }

    public interface IPin
    {
        void ConnectedTo(out IPin ppPin);
        void QueryPinInfo([Out] DSStructure.PIN_INFO pInfo);
        void QueryDirection(out DSConst.PIN_DIRECTION pPinDir);
    }

    public interface IEnumFilters
    {
        int Next(int cFilters, out IBaseFilter ppFilter, out int pcFetched);
    }

    public interface IGraphBuilder
    {
        void AddFilter(IBaseFilter pFilter, string pName);
        void RemoveFilter(IBaseFilter pFilter);
        void EnumFilters(out IEnumFilters ppEnum);
        void Connect(IPin ppinOut, IPin ppinIn);
        void Render(IPin ppinOut);
        void Disconnect(IPin ppin);
        void AddSourceFilter(string lpcwstrFileName, string lpcwstrFilterName, out IBaseFilter ppFilter);
    }

    public interface IMediaControl
    {
        void Run();
        void Pause();
        void Stop();
        int GetState(int msTimeout, out int pfs);
    }

    public interface IMediaEvent
    {
        int WaitForCompletion(int msTimeout, ref int pEvCode);
    }

    public interface IMediaPosition
    {
        void put_CurrentPosition(double pllTime);
    }

    public interface IVideoWindow
    {
        void put_Visible(int Visible);
        void put_AutoShow(int AutoShow);
        void put_Owner(IntPtr Owner);
        void SetWindowPosition(int Left, int Top, int Width, int Height);
    }

    public interface IBasicVideo2
    {
        void GetVideoSize(ref int pWidth, ref int pHeight);
    }

    public interface ISampleGrabber
    {
        void SetMediaType(DSStructure.AM_MEDIA_TYPE pType);
        void SetBufferSamples(bool BufferThem);
        void GetCurrentBuffer(ref int pBufferSize, IntPtr pBuffer);
    }

    public interface IAMStreamConfig
    {
        void SetFormat(DSStructure.AM_MEDIA_TYPE pmt);
        void GetFormat(out DSStructure.AM_MEDIA_TYPE ppmt);
        void GetNumberOfCapabilities(ref int piCount, ref int piSize);
        void GetStreamCaps(int iIndex, out DSStructure.AM_MEDIA_TYPE ppmt, IntPtr pSCC);
    }

    public interface IFileSinkFilter
    {
        void SetFileName(string pszFileName, DSStructure.AM_MEDIA_TYPE pmt);
    }

    public interface ICreateDevEnum
    {
        int CreateClassEnumerator(ref Guid clsidDeviceClass, out IEnumMoniker ppEnumMoniker, int dwFlags);
    }

    public interface IEnumMoniker
    {
        int Next(int celt, out IMoniker rgelt, out int pceltFetched);
    }

    public interface IMoniker
    {
        void BindToObject(object pbc, IMoniker pmkToLeft, ref Guid riidResult, out object ppvResult);
        void BindToStorage(object pbc, IMoniker pmkToLeft, ref Guid riid, out object ppvObj);
    }

    [Guid("55272a00-42cb-11ce-8135-00aa004bb851")]
    public interface IPropertyBag
    {
        void Read(string pszPropName, out object pVar, object pErrorLog);
    }

    internal static class HResult
    {
        public const int E_NOINTERFACE = unchecked((int)0x80004002);
        public const int E_INVALIDARG = unchecked((int)0x80070057);
        public const int E_OUTOFMEMORY = unchecked((int)0x8007000E);
        public const int VFW_E_INVALIDMEDIATYPE = unchecked((int)0x80040200);
        public const int VFW_E_NOT_CONNECTED = unchecked((int)0x80040209);
        public const int VFW_E_ALREADY_CONNECTED = unchecked((int)0x80040204);
        public const int VFW_E_NO_ACCEPTABLE_TYPES = unchecked((int)0x80040207);
        public const int VFW_E_INVALID_DIRECTION = unchecked((int)0x80040208);
        public const int VFW_E_UNSUPPORTED_STREAM = unchecked((int)0x80040265);

        public static COMException Error(int hr)
        {
            return new COMException("DirectShow error 0x" + hr.ToString("X8"), hr);
        }
    }
}
