''' <summary>
''' Sets the next-step and part-three label texts from resources, after InitializeComponent creates
''' those labels.
''' </summary>
Public Class uctConnectionVerificationChecking
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.lblConnectionVerificationNext.Text = My.Resources.CONNECTION_BTN_NEXT
        Me.lblConnectionVerificationPart3.Text = My.Resources.CONNECTION_LBL_PART3
    End Sub

End Class
