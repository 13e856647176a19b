// Stand-in for the DirectShow filters and pins (quartz.dll, qedit.dll): the pin/connection model
// shared by the stand-in filters, the sample grabber, a pass-through video compressor and the
// Smart Tee. Media is uncompressed RGB24 or RGB32, stored bottom-up as in DirectShow.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DShowLib;

namespace DSInterface
{
    /// <summary>A video format: subtype and the VIDEOINFOHEADER fields the stand-in uses.</summary>
    internal sealed class VideoFormat
    {
        public const long FrameTime = 666666; // 100 ns units: 15 frames per second
        public static readonly Guid Video = new Guid(DSConst.MediaTypeGUID.MEDIATYPE_Video);
        public static readonly Guid Rgb24 = new Guid(DSConst.MediaTypeGUID.MEDIASUBTYPE_RGB24);
        public static readonly Guid Rgb32 = new Guid(DSConst.MediaTypeGUID.MEDIASUBTYPE_RGB32);
        public static readonly Guid Avi = new Guid("e436eb88-524f-11ce-9f53-0020af0ba770");
        public static readonly Guid VideoInfo = new Guid(DSConst.FormatTypeGUID.FORMAT_VideoInfo);

        public Guid SubType;
        public int Width;
        public int Height;

        public VideoFormat(Guid subType, int width, int height)
        {
            SubType = subType;
            Width = width;
            Height = height;
        }

        public int BitCount { get { return SubType == Rgb32 ? 32 : 24; } }
        public int ImageSize { get { return Width * Height * BitCount / 8; } }
        public bool IsRgb { get { return SubType == Rgb24 || SubType == Rgb32; } }

        public bool Same(VideoFormat f)
        {
            return f != null && f.SubType == SubType && f.Width == Width && f.Height == Height;
        }

        /// <summary>A new media type with a VIDEOINFOHEADER block, freed by DSUtility.DeleteMediaType.</summary>
        public DSStructure.AM_MEDIA_TYPE ToMediaType()
        {
            DSStructure.DSVIDEOINFOHEADER Vih = new DSStructure.DSVIDEOINFOHEADER();
            Vih.SrcRect.Right = Vih.TargetRect.Right = Width;
            Vih.SrcRect.Bottom = Vih.TargetRect.Bottom = Height;
            Vih.BitRate = (int)(ImageSize * 8L * 10000000 / FrameTime);
            Vih.AvgTimePerFrame = FrameTime;
            Vih.BmiHeader.Size = 40;
            Vih.BmiHeader.Width = Width;
            Vih.BmiHeader.Height = Height;
            Vih.BmiHeader.Planes = 1;
            Vih.BmiHeader.BitCount = (short)BitCount;
            Vih.BmiHeader.ImageSize = ImageSize;

            DSStructure.AM_MEDIA_TYPE Mt = new DSStructure.AM_MEDIA_TYPE();
            Mt.majorType = Video;
            Mt.subType = SubType;
            Mt.fixedSizeSamples = true;
            Mt.sampleSize = ImageSize;
            Mt.formatType = VideoInfo;
            Mt.formatSize = Marshal.SizeOf(typeof(DSStructure.DSVIDEOINFOHEADER));
            Mt.formatPtr = Marshal.AllocCoTaskMem(Mt.formatSize);
            Marshal.StructureToPtr(Vih, Mt.formatPtr, false);
            return Mt;
        }

        /// <summary>The format a media type describes, or null when it carries no VIDEOINFOHEADER.</summary>
        public static VideoFormat FromMediaType(DSStructure.AM_MEDIA_TYPE Mt)
        {
            if (Mt == null || Mt.formatType != VideoInfo || Mt.formatPtr == IntPtr.Zero)
            {
                return null;
            }
            DSStructure.DSVIDEOINFOHEADER Vih = Marshal.PtrToStructure<DSStructure.DSVIDEOINFOHEADER>(Mt.formatPtr);
            return new VideoFormat(Mt.subType, Vih.BmiHeader.Width, Vih.BmiHeader.Height);
        }
    }

    public class Pin : IPin
    {
        internal readonly BaseFilter Owner;
        internal readonly DSConst.PIN_DIRECTION Dir;
        internal readonly string Name;
        internal Pin Peer;
        internal VideoFormat Format;

        internal Pin(BaseFilter owner, DSConst.PIN_DIRECTION dir, string name)
        {
            Owner = owner;
            Dir = dir;
            Name = name;
        }

        public void ConnectedTo(out IPin ppPin)
        {
            if (Peer == null)
            {
                throw HResult.Error(HResult.VFW_E_NOT_CONNECTED);
            }
            ppPin = Peer;
        }

        public void QueryPinInfo(DSStructure.PIN_INFO pInfo)
        {
            pInfo.Filter = Owner;
            pInfo.Dir = Dir;
            pInfo.Name = Name;
        }

        public void QueryDirection(out DSConst.PIN_DIRECTION pPinDir)
        {
            pPinDir = Dir;
        }
    }

    public abstract class BaseFilter : IBaseFilter
    {
        internal readonly List<Pin> Pins = new List<Pin>();
        internal FilterGraph Graph;
        internal string Name;

        public void EnumPins(out IEnumPins ppEnum)
        {
            ppEnum = new Enumerator<Pin>(Pins);
        }

        internal Pin AddPin(DSConst.PIN_DIRECTION dir, string name)
        {
            Pin P = new Pin(this, dir, name);
            Pins.Add(P);
            return P;
        }

        internal Pin First(DSConst.PIN_DIRECTION dir)
        {
            return Pins.Find(p => p.Dir == dir);
        }

        /// <summary>Formats an output pin offers, best first. By default the connected input's format.</summary>
        internal virtual IEnumerable<VideoFormat> Offers(Pin output)
        {
            Pin In = First(DSConst.PIN_DIRECTION.PINDIR_INPUT);
            if (In == null || In.Peer == null)
            {
                throw HResult.Error(HResult.VFW_E_NOT_CONNECTED);
            }
            yield return In.Format;
        }

        internal virtual bool Accepts(Pin input, VideoFormat format)
        {
            return format.IsRgb;
        }

        internal virtual void Connected(Pin pin)
        {
        }

        /// <summary>A sample arrives on an input pin; by default it passes on unchanged.</summary>
        internal virtual void Receive(Pin input, byte[] sample)
        {
            Deliver(sample);
        }

        internal void Deliver(byte[] sample)
        {
            foreach (Pin P in Pins)
            {
                if (P.Dir == DSConst.PIN_DIRECTION.PINDIR_OUTPUT && P.Peer != null)
                {
                    P.Peer.Owner.Receive(P.Peer, sample);
                }
            }
        }

        /// <summary>The graph changes state (DSConst.FILTER_STATE values).</summary>
        internal virtual void StateChanged(int from, int to)
        {
        }

        /// <summary>The graph holding this filter is released.</summary>
        internal virtual void Close()
        {
        }
    }

    /// <summary>Enumerator over a snapshot (IEnumPins / IEnumFilters / IEnumMoniker).</summary>
    internal sealed class Enumerator<T> : IEnumPins, IEnumFilters, IEnumMoniker where T : class
    {
        private readonly T[] mItems;
        private int mPos;

        public Enumerator(IEnumerable<T> items)
        {
            mItems = new List<T>(items).ToArray();
        }

        private int Next<TI>(out TI item, out int fetched) where TI : class
        {
            item = null;
            fetched = 0;
            if (mPos >= mItems.Length)
            {
                return DSConst.S_FALSE;
            }
            item = (TI)(object)mItems[mPos++];
            fetched = 1;
            return DSConst.S_OK;
        }

        public int Next(int cPins, out IPin ppPin, out int pcFetched) { return Next<IPin>(out ppPin, out pcFetched); }
        public int Next(int cFilters, out IBaseFilter ppFilter, out int pcFetched) { return Next<IBaseFilter>(out ppFilter, out pcFetched); }
        public int Next(int celt, out IMoniker rgelt, out int pceltFetched) { return Next<IMoniker>(out rgelt, out pceltFetched); }
    }

    /// <summary>Sample grabber (CLSID_SampleGrabber): keeps a copy of the last sample when asked to.</summary>
    public class SampleGrabber : BaseFilter, ISampleGrabber
    {
        private DSStructure.AM_MEDIA_TYPE mType;
        private bool mBuffer;
        private byte[] mLast;

        public SampleGrabber()
        {
            AddPin(DSConst.PIN_DIRECTION.PINDIR_INPUT, "Input");
            AddPin(DSConst.PIN_DIRECTION.PINDIR_OUTPUT, "Output");
        }

        public void SetMediaType(DSStructure.AM_MEDIA_TYPE pType)
        {
            mType = new DSStructure.AM_MEDIA_TYPE();
            mType.majorType = pType.majorType;
            mType.subType = pType.subType;
            mType.formatType = pType.formatType;
        }

        public void SetBufferSamples(bool BufferThem)
        {
            lock (this)
            {
                mBuffer = BufferThem;
            }
        }

        public void GetCurrentBuffer(ref int pBufferSize, IntPtr pBuffer)
        {
            lock (this)
            {
                if (!mBuffer)
                {
                    throw HResult.Error(HResult.E_INVALIDARG);
                }
                if (mLast == null)
                {
                    throw HResult.Error(DSConst.VFW_E_WRONG_STATE);
                }
                if (pBuffer != IntPtr.Zero)
                {
                    if (pBufferSize < mLast.Length)
                    {
                        throw HResult.Error(HResult.E_OUTOFMEMORY);
                    }
                    Marshal.Copy(mLast, 0, pBuffer, mLast.Length);
                }
                pBufferSize = mLast.Length;
            }
        }

        internal override bool Accepts(Pin input, VideoFormat format)
        {
            // An empty GUID in the requested type accepts anything.
            return mType == null
                || ((mType.majorType == Guid.Empty || mType.majorType == VideoFormat.Video)
                    && (mType.subType == Guid.Empty || mType.subType == format.SubType)
                    && (mType.formatType == Guid.Empty || mType.formatType == VideoFormat.VideoInfo));
        }

        internal override void Receive(Pin input, byte[] sample)
        {
            lock (this)
            {
                if (mBuffer)
                {
                    mLast = (byte[])sample.Clone();
                }
            }
            Deliver(sample);
        }
    }

    /// <summary>
    /// Video compressor from CLSID_VideoCompressorCategory. The stand-in passes frames on unchanged,
    /// so a recording through it holds uncompressed frames.
    /// </summary>
    public class VideoCompressor : BaseFilter
    {
        public VideoCompressor()
        {
            AddPin(DSConst.PIN_DIRECTION.PINDIR_INPUT, "Input");
            AddPin(DSConst.PIN_DIRECTION.PINDIR_OUTPUT, "Output");
        }
    }

    /// <summary>Smart Tee (CLSID_SmartTee): one input sent on to its Capture and Preview outputs.</summary>
    public class SmartTee : BaseFilter
    {
        public SmartTee()
        {
            AddPin(DSConst.PIN_DIRECTION.PINDIR_INPUT, "Input");
            AddPin(DSConst.PIN_DIRECTION.PINDIR_OUTPUT, "Capture");
            AddPin(DSConst.PIN_DIRECTION.PINDIR_OUTPUT, "Preview");
        }
    }
}
