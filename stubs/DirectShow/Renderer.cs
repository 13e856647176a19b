// Stand-in for the DirectShow Video Renderer: shows each frame it receives in a window. With an
// owner (IVideoWindow.put_Owner) the window is a child control of the owner placed by
// SetWindowPosition; without one it is a top-level window of its own.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using DShowLib;

namespace DSInterface
{
    public class VideoRenderer : BaseFilter, IVideoWindow
    {
        private Control mOwner;
        private Form mPopup;
        private PictureBox mWnd;
        private bool mVisible;
        private bool mAutoShow = true;
        private Rectangle mPos;

        public VideoRenderer()
        {
            AddPin(DSConst.PIN_DIRECTION.PINDIR_INPUT, "Input");
        }

        internal Pin Input { get { return Pins[0]; } }

        public void put_Visible(int Visible)
        {
            mVisible = Visible != DSConst.OAFALSE;
            OnWindowThread(UpdateWindow);
        }

        public void put_AutoShow(int AutoShow)
        {
            mAutoShow = AutoShow != DSConst.OAFALSE;
        }

        public void put_Owner(IntPtr Owner)
        {
            OnWindowThread(DestroyWindow);
            mOwner = Owner == IntPtr.Zero ? null : Control.FromHandle(Owner);
            OnWindowThread(UpdateWindow);
        }

        public void SetWindowPosition(int Left, int Top, int Width, int Height)
        {
            mPos = new Rectangle(Left, Top, Width, Height);
            OnWindowThread(UpdateWindow);
        }

        internal override void StateChanged(int from, int to)
        {
            if (from == (int)DSConst.FILTER_STATE.Stopped && mAutoShow)
            {
                put_Visible(DSConst.OATRUE);
            }
        }

        internal override void Close()
        {
            OnWindowThread(DestroyWindow);
        }

        internal override void Receive(Pin input, byte[] sample)
        {
            PictureBox Wnd = mWnd;
            if (Wnd == null || !Wnd.IsHandleCreated)
            {
                return;
            }
            Bitmap Bmp = ToBitmap(input.Format, sample);
            Wnd.BeginInvoke((MethodInvoker)delegate
            {
                Image Old = Wnd.Image;
                Wnd.Image = Bmp;
                if (Old != null)
                {
                    Old.Dispose();
                }
            });
        }

        /// <summary>A top-down copy of a bottom-up RGB frame.</summary>
        internal static Bitmap ToBitmap(VideoFormat f, byte[] sample)
        {
            Bitmap Bmp = new Bitmap(f.Width, f.Height, f.BitCount == 32 ? PixelFormat.Format32bppRgb : PixelFormat.Format24bppRgb);
            BitmapData Data = Bmp.LockBits(new Rectangle(0, 0, f.Width, f.Height), ImageLockMode.WriteOnly, Bmp.PixelFormat);
            int Row = f.Width * f.BitCount / 8;
            for (int Y = 0; Y < f.Height; Y++)
            {
                System.Runtime.InteropServices.Marshal.Copy(sample, (f.Height - 1 - Y) * Row, Data.Scan0 + Y * Data.Stride, Row);
            }
            Bmp.UnlockBits(Data);
            return Bmp;
        }

        private void OnWindowThread(MethodInvoker action)
        {
            Control Ctl = mOwner ?? (Control)mPopup;
            if (Ctl != null && Ctl.IsHandleCreated && Ctl.InvokeRequired)
            {
                Ctl.BeginInvoke(action);
            }
            else
            {
                action();
            }
        }

        private void UpdateWindow()
        {
            if (mVisible && mWnd == null)
            {
                mWnd = new PictureBox();
                mWnd.SizeMode = PictureBoxSizeMode.StretchImage;
                mWnd.BackColor = Color.Black;
                if (mOwner != null)
                {
                    mOwner.Controls.Add(mWnd);
                    mWnd.BringToFront();
                }
                else
                {
                    mPopup = new Form();
                    mPopup.Text = "ActiveMovie Window";
                    mWnd.Dock = DockStyle.Fill;
                    mPopup.Controls.Add(mWnd);
                    Size S = Input.Format != null ? new Size(Input.Format.Width, Input.Format.Height) : new Size(320, 240);
                    mPopup.ClientSize = S;
                }
                mWnd.CreateControl();
            }
            if (mWnd == null)
            {
                return;
            }
            if (mOwner != null && !mPos.IsEmpty)
            {
                mWnd.Bounds = mPos;
            }
            else if (mPopup != null && !mPos.IsEmpty)
            {
                mPopup.Bounds = mPos;
            }
            mWnd.Visible = mVisible;
            if (mPopup != null)
            {
                mPopup.Visible = mVisible;
            }
        }

        private void DestroyWindow()
        {
            if (mWnd != null)
            {
                mWnd.Dispose();
                mWnd = null;
            }
            if (mPopup != null)
            {
                mPopup.Dispose();
                mPopup = null;
            }
        }

    }
}
