''' <summary>
''' カメラ映像のスナップショット表示画面
''' </summary>
Public Class frmCameraSnap

    Public Sub New()
        InitializeComponent()

        Me.Text = My.Resources.REMOTE_MSG_INFO_COMMANDSET_CAMERA_CAPTURE_CAPTION
    End Sub

    ''' <summary>
    ''' 表示する画像を設定する(画面は画像の大きさに合わせる)
    ''' </summary>
    ''' <param name="bitmap">スナップショット画像</param>
    Public Sub setBitmap(ByVal bitmap As Bitmap)
        ' 画像はカメラのバッファを参照しているので、コピーを持つ
        pbxSnap.Image = New Bitmap(bitmap)
        Me.ClientSize = bitmap.Size
    End Sub

End Class
