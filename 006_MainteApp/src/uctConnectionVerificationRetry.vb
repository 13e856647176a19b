''' <summary>
''' Fills the retry label from resources once InitializeComponent has created it.
''' </summary>
Public Class uctConnectionVerificationRetry
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.lblConnectionVerificationAgain.Text = My.Resources.CONNECTION_LBL_RETRY
    End Sub
End Class
