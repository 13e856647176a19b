using System;
using System.Windows.Forms;
using DSInterface;

namespace DShowLib
{
    /// <summary>
    /// [概 要] ビデオキャプチャ機器を選択し、その機器のフィルタを組み込んだグラフを作るダイアログ。
    /// </summary>
    public class DSUSelectCameraDialog : Form
    {
        /// <summary>
        /// [概 要] 選択された機器のグラフ・フィルタ・出力ピン。
        /// </summary>
        public struct VIDEOCAPTUREGRAPHINFO
        {
            public IGraphBuilder Graph;
            public IBaseFilter Filter;
            public IPin Pin;
        }

        private ListBox lstCamera;
        private Button btnOK;
        private Button btnCancel;

        public DSUSelectCameraDialog()
        {
            Text = "カメラの選択";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            StartPosition = FormStartPosition.CenterParent;
            ClientSize = new System.Drawing.Size(320, 200);

            lstCamera = new ListBox();
            lstCamera.SetBounds(8, 8, 304, 150);
            btnOK = new Button();
            btnOK.Text = "OK";
            btnOK.SetBounds(156, 166, 75, 26);
            btnOK.DialogResult = DialogResult.OK;
            btnCancel = new Button();
            btnCancel.Text = "キャンセル";
            btnCancel.SetBounds(237, 166, 75, 26);
            btnCancel.DialogResult = DialogResult.Cancel;
            AcceptButton = btnOK;
            CancelButton = btnCancel;
            Controls.AddRange(new Control[] { lstCamera, btnOK, btnCancel });

            foreach (DSUtility.FILTERINFORMATION Info in DSUtility.EnumFilters(DSConst.FilterCategoryGUID.CLSID_VideoInputDeviceCategory))
            {
                lstCamera.Items.Add(Info.Name);
            }
            if (lstCamera.Items.Count > 0)
            {
                lstCamera.SelectedIndex = 0;
            }
            btnOK.Enabled = lstCamera.Items.Count > 0;
        }

        /// <summary>
        /// [概 要] ダイアログを表示し、OKならば選択された機器のグラフを作ってGrpInfoに返す。
        /// </summary>
        /// <returns>OK以外ならばGrpInfoは変更されない。</returns>
        public DialogResult ShowDialog(ref VIDEOCAPTUREGRAPHINFO GrpInfo)
        {
            DialogResult Ret = ShowDialog();
            if (Ret != DialogResult.OK)
            {
                return Ret;
            }

            IGraphBuilder Grp = DSUtility.CreateNewGraph();
            try
            {
                IBaseFilter Flt = DSUtility.AddFilter(Grp, DSConst.FilterCategoryGUID.CLSID_VideoInputDeviceCategory, lstCamera.SelectedIndex, DSUSampleGrabber.FrameCapture.CAPTUREFILTERCAPTION);
                GrpInfo.Pin = DSUtility.FindPin(Flt, 0, DSConst.PIN_DIRECTION.PINDIR_OUTPUT);
                GrpInfo.Filter = Flt;
                GrpInfo.Graph = Grp;
            }
            catch (Exception)
            {
                DSUtility.ReleaseInstance(ref Grp);
                throw;
            }
            return Ret;
        }
    }
}
