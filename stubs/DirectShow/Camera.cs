// Stand-in for a USB video camera (a UVC device behind the "USB Video Device" capture filter from
// CLSID_VideoInputDeviceCategory). Its capture pin offers 640x480 (default), 320x240 and 1280x720
// in RGB24 and RGB32 and produces a generated frame: eight vertical colour bars over the upper
// three quarters, and below them a dark band with a white block that moves 8 pixels a frame.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DShowLib;

namespace DSInterface
{
    public class VideoInputDevice : BaseFilter
    {
        internal static readonly byte[][] Bars =
        {
            // B, G, R
            new byte[] { 255, 255, 255 }, new byte[] { 0, 255, 255 }, new byte[] { 255, 255, 0 }, new byte[] { 0, 255, 0 },
            new byte[] { 255, 0, 255 }, new byte[] { 0, 0, 255 }, new byte[] { 255, 0, 0 }, new byte[] { 0, 0, 0 }
        };

        private static readonly byte[] Dark = { 40, 40, 40 };

        internal readonly List<VideoFormat> Caps = new List<VideoFormat>();
        internal VideoFormat Current;
        private int mFrame;

        public VideoInputDevice()
        {
            foreach (int[] S in new[] { new[] { 640, 480 }, new[] { 320, 240 }, new[] { 1280, 720 } })
            {
                Caps.Add(new VideoFormat(VideoFormat.Rgb24, S[0], S[1]));
                Caps.Add(new VideoFormat(VideoFormat.Rgb32, S[0], S[1]));
            }
            Current = Caps[0];
            Pins.Add(new CapturePin(this));
        }

        /// <summary>The current format first, then the same size in the other subtypes.</summary>
        internal override IEnumerable<VideoFormat> Offers(Pin output)
        {
            yield return Current;
            foreach (VideoFormat F in Caps)
            {
                if (!F.Same(Current) && F.Width == Current.Width && F.Height == Current.Height)
                {
                    yield return F;
                }
            }
        }

        internal override void Connected(Pin pin)
        {
            Current = pin.Format;
        }

        /// <summary>Generates the next frame and sends it down the graph.</summary>
        internal void Produce()
        {
            VideoFormat F = Current;
            int Bpp = F.BitCount / 8;
            byte[] Frame = new byte[F.ImageSize];
            int BarRows = F.Height * 3 / 4;
            int Block = Math.Max(F.Height / 8, 1);
            int BlockX = (mFrame++ * 8) % F.Width;
            for (int Y = 0; Y < F.Height; Y++)
            {
                // Rows are stored bottom-up: image row Y is buffer row Height-1-Y.
                int Row = (F.Height - 1 - Y) * F.Width * Bpp;
                for (int X = 0; X < F.Width; X++)
                {
                    byte[] C;
                    if (Y < BarRows)
                    {
                        C = Bars[X * 8 / F.Width];
                    }
                    else
                    {
                        bool InBlock = X >= BlockX && X < BlockX + Block && Y >= BarRows + Block / 2 && Y < BarRows + Block * 3 / 2;
                        C = InBlock ? Bars[0] : Dark;
                    }
                    Buffer.BlockCopy(C, 0, Frame, Row + X * Bpp, 3);
                }
            }
            Deliver(Frame);
        }

        /// <summary>The capture pin, which also sets the camera's format (IAMStreamConfig).</summary>
        private sealed class CapturePin : Pin, IAMStreamConfig
        {
            private const int CapsSize = 128; // sizeof(VIDEO_STREAM_CONFIG_CAPS)
            private readonly VideoInputDevice mCam;

            public CapturePin(VideoInputDevice cam) : base(cam, DSConst.PIN_DIRECTION.PINDIR_OUTPUT, "Capture")
            {
                mCam = cam;
            }

            public void SetFormat(DSStructure.AM_MEDIA_TYPE pmt)
            {
                VideoFormat F = VideoFormat.FromMediaType(pmt);
                VideoFormat Cap = mCam.Caps.Find(c => c.Same(F));
                if (Cap == null)
                {
                    throw HResult.Error(HResult.VFW_E_INVALIDMEDIATYPE);
                }
                mCam.Current = Cap;
            }

            public void GetFormat(out DSStructure.AM_MEDIA_TYPE ppmt)
            {
                ppmt = mCam.Current.ToMediaType();
            }

            public void GetNumberOfCapabilities(ref int piCount, ref int piSize)
            {
                piCount = mCam.Caps.Count;
                piSize = CapsSize;
            }

            public void GetStreamCaps(int iIndex, out DSStructure.AM_MEDIA_TYPE ppmt, IntPtr pSCC)
            {
                if (iIndex < 0 || iIndex >= mCam.Caps.Count)
                {
                    throw HResult.Error(HResult.E_INVALIDARG);
                }
                VideoFormat F = mCam.Caps[iIndex];
                // VIDEO_STREAM_CONFIG_CAPS: guid, InputSize, MinOutputSize and MaxOutputSize are
                // the format's size; the rest (cropping, granularity, frame intervals) zero.
                Marshal.Copy(new byte[CapsSize], 0, pSCC, CapsSize);
                Marshal.Copy(VideoFormat.VideoInfo.ToByteArray(), 0, pSCC, 16);
                foreach (int Offset in new[] { 20, 60, 68 })
                {
                    Marshal.WriteInt32(pSCC, Offset, F.Width);
                    Marshal.WriteInt32(pSCC, Offset + 4, F.Height);
                }
                ppmt = F.ToMediaType();
            }
        }
    }
}
