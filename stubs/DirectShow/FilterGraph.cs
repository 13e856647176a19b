// Stand-in for the DirectShow Filter Graph Manager (CLSID_FilterGraph): holds the filters and
// their connections and, while paused or running, a pump thread that makes the source filters
// (camera, AVI file source) produce a frame every 1/15 s while running. The graph forwards
// IVideoWindow and IBasicVideo2 to its video renderer, as the real graph does.
using System;
using System.Collections.Generic;
using System.Threading;
using DShowLib;

namespace DSInterface
{
    public class FilterGraph : IGraphBuilder, IMediaControl, IMediaEvent, IMediaPosition, IVideoWindow, IBasicVideo2, IDisposable
    {
        private readonly object mLock = new object();
        private readonly List<BaseFilter> mFilters = new List<BaseFilter>();
        private int mState = (int)DSConst.FILTER_STATE.Stopped;
        private bool mComplete;
        private Thread mPump;

        public void AddFilter(IBaseFilter pFilter, string pName)
        {
            lock (mLock)
            {
                BaseFilter F = (BaseFilter)pFilter;
                string Name = pName ?? "";
                // A name already in the graph gets a number appended, as the real graph does.
                for (int I = 1; mFilters.Exists(f => f.Name == Name); I++)
                {
                    Name = pName + " " + I.ToString("0000");
                }
                F.Name = Name;
                F.Graph = this;
                mFilters.Add(F);
            }
        }

        public void RemoveFilter(IBaseFilter pFilter)
        {
            lock (mLock)
            {
                BaseFilter F = (BaseFilter)pFilter;
                foreach (Pin P in F.Pins)
                {
                    if (P.Peer != null)
                    {
                        P.Peer.Peer = null;
                        P.Peer = null;
                    }
                }
                mFilters.Remove(F);
                F.Graph = null;
            }
        }

        public void EnumFilters(out IEnumFilters ppEnum)
        {
            lock (mLock)
            {
                ppEnum = new Enumerator<BaseFilter>(mFilters);
            }
        }

        public void Connect(IPin ppinOut, IPin ppinIn)
        {
            lock (mLock)
            {
                Pin Out = (Pin)ppinOut;
                Pin In = (Pin)ppinIn;
                if (Out.Dir != DSConst.PIN_DIRECTION.PINDIR_OUTPUT || In.Dir != DSConst.PIN_DIRECTION.PINDIR_INPUT)
                {
                    throw HResult.Error(HResult.VFW_E_INVALID_DIRECTION);
                }
                if (Out.Peer != null || In.Peer != null)
                {
                    throw HResult.Error(HResult.VFW_E_ALREADY_CONNECTED);
                }
                foreach (VideoFormat F in Out.Owner.Offers(Out))
                {
                    if (In.Owner.Accepts(In, F))
                    {
                        Out.Peer = In;
                        In.Peer = Out;
                        Out.Format = In.Format = F;
                        Out.Owner.Connected(Out);
                        In.Owner.Connected(In);
                        return;
                    }
                }
                throw HResult.Error(HResult.VFW_E_NO_ACCEPTABLE_TYPES);
            }
        }

        /// <summary>Connects the output pin to a new video renderer.</summary>
        public void Render(IPin ppinOut)
        {
            VideoRenderer R = new VideoRenderer();
            AddFilter(R, "Video Renderer");
            try
            {
                Connect(ppinOut, R.Input);
            }
            catch (Exception)
            {
                RemoveFilter(R);
                throw;
            }
        }

        public void Disconnect(IPin ppin)
        {
            lock (mLock)
            {
                ((Pin)ppin).Peer = null;
            }
        }

        public void AddSourceFilter(string lpcwstrFileName, string lpcwstrFilterName, out IBaseFilter ppFilter)
        {
            AviSource S = new AviSource(lpcwstrFileName);
            AddFilter(S, lpcwstrFilterName);
            ppFilter = S;
        }

        public void Run()
        {
            SetState(DSConst.FILTER_STATE.Running);
        }

        public void Pause()
        {
            SetState(DSConst.FILTER_STATE.Paused);
        }

        public void Stop()
        {
            SetState(DSConst.FILTER_STATE.Stopped);
        }

        public int GetState(int msTimeout, out int pfs)
        {
            lock (mLock)
            {
                pfs = mState;
            }
            return DSConst.S_OK;
        }

        public int WaitForCompletion(int msTimeout, ref int pEvCode)
        {
            lock (mLock)
            {
                if (mState != (int)DSConst.FILTER_STATE.Running)
                {
                    return DSConst.VFW_E_WRONG_STATE;
                }
                if (!mComplete)
                {
                    Monitor.Wait(mLock, msTimeout < 0 ? Timeout.Infinite : msTimeout);
                }
                if (!mComplete)
                {
                    return DSConst.E_ABORT;
                }
                pEvCode = DSConst.EC_COMPLETE;
                return DSConst.S_OK;
            }
        }

        /// <summary>Seeks every file source (seconds); the stream is no longer complete.</summary>
        public void put_CurrentPosition(double pllTime)
        {
            lock (mLock)
            {
                foreach (BaseFilter F in mFilters)
                {
                    AviSource S = F as AviSource;
                    if (S != null)
                    {
                        S.Seek(pllTime);
                    }
                }
                mComplete = false;
            }
        }

        public void put_Visible(int Visible) { Renderer().put_Visible(Visible); }
        public void put_AutoShow(int AutoShow) { Renderer().put_AutoShow(AutoShow); }
        public void put_Owner(IntPtr Owner) { Renderer().put_Owner(Owner); }
        public void SetWindowPosition(int Left, int Top, int Width, int Height) { Renderer().SetWindowPosition(Left, Top, Width, Height); }

        public void GetVideoSize(ref int pWidth, ref int pHeight)
        {
            VideoFormat F = Renderer().Input.Format;
            if (Renderer().Input.Peer == null || F == null)
            {
                throw HResult.Error(HResult.VFW_E_NOT_CONNECTED);
            }
            pWidth = F.Width;
            pHeight = F.Height;
        }

        /// <summary>Releasing the graph stops it and closes its filters (the renderer's window).</summary>
        public void Dispose()
        {
            Stop();
            lock (mLock)
            {
                foreach (BaseFilter F in mFilters)
                {
                    F.Close();
                }
            }
        }

        private VideoRenderer Renderer()
        {
            lock (mLock)
            {
                VideoRenderer R = (VideoRenderer)mFilters.Find(f => f is VideoRenderer);
                if (R == null)
                {
                    throw HResult.Error(HResult.E_NOINTERFACE);
                }
                return R;
            }
        }

        private void SetState(DSConst.FILTER_STATE state)
        {
            Thread Pump = null;
            lock (mLock)
            {
                int From = mState;
                if (From == (int)state)
                {
                    return;
                }
                if (From == (int)DSConst.FILTER_STATE.Stopped)
                {
                    mComplete = false;
                }
                foreach (BaseFilter F in mFilters.ToArray())
                {
                    F.StateChanged(From, (int)state);
                }
                mState = (int)state;
                if (state == DSConst.FILTER_STATE.Stopped)
                {
                    Pump = mPump;
                    mPump = null;
                    Monitor.PulseAll(mLock);
                }
                else if (mPump == null)
                {
                    mPump = new Thread(PumpMain);
                    mPump.IsBackground = true;
                    mPump.Start();
                }
            }
            if (Pump != null && Pump != Thread.CurrentThread)
            {
                Pump.Join();
            }
        }

        private void PumpMain()
        {
            while (true)
            {
                lock (mLock)
                {
                    if (mState == (int)DSConst.FILTER_STATE.Stopped)
                    {
                        return;
                    }
                    if (mState == (int)DSConst.FILTER_STATE.Running)
                    {
                        foreach (BaseFilter F in mFilters.ToArray())
                        {
                            if (F is VideoInputDevice)
                            {
                                ((VideoInputDevice)F).Produce();
                            }
                            else if (F is AviSource && !mComplete && !((AviSource)F).Produce())
                            {
                                // The file has ended: EC_COMPLETE for WaitForCompletion.
                                mComplete = true;
                                Monitor.PulseAll(mLock);
                            }
                        }
                    }
                }
                Thread.Sleep((int)(VideoFormat.FrameTime / 10000));
            }
        }
    }
}
