''' <summary>
''' Sets the next-step and first two part labels from resources, after InitializeComponent has
''' created those labels.
''' </summary>
Public Class uctConnectionVerificationStart

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.lblConnectionVerificationNext.Text = My.Resources.CONNECTION_BTN_NEXT
        Me.lblConnectionVerificationPart1.Text = My.Resources.CONNECTION_LBL_PART1
        Me.lblConnectionVerificationPart2.Text = My.Resources.CONNECTION_LBL_PART2
    End Sub

End Class
