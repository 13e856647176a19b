<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctConnectionVerificationChecking
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctConnectionVerificationChecking))
        Me.lblConnectionVerificationPart3 = New System.Windows.Forms.Label()
        Me.lblConnectionVerificationNext = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pgbConnectionVerification = New System.Windows.Forms.ProgressBar()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblConnectionVerificationPart3
        '
        Me.lblConnectionVerificationPart3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblConnectionVerificationPart3, "lblConnectionVerificationPart3")
        Me.lblConnectionVerificationPart3.Name = "lblConnectionVerificationPart3"
        '
        'lblConnectionVerificationNext
        '
        resources.ApplyResources(Me.lblConnectionVerificationNext, "lblConnectionVerificationNext")
        Me.lblConnectionVerificationNext.Name = "lblConnectionVerificationNext"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.lblConnectionVerificationPart3)
        Me.Panel1.Controls.Add(Me.lblConnectionVerificationNext)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Name = "Panel1"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.IMG_CONNECTION_VERIFICATION_PART_2
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'pgbConnectionVerification
        '
        resources.ApplyResources(Me.pgbConnectionVerification, "pgbConnectionVerification")
        Me.pgbConnectionVerification.MarqueeAnimationSpeed = 25
        Me.pgbConnectionVerification.Maximum = 1000
        Me.pgbConnectionVerification.Name = "pgbConnectionVerification"
        Me.pgbConnectionVerification.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'uctConnectionVerificationChecking
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pgbConnectionVerification)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "uctConnectionVerificationChecking"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblConnectionVerificationPart3 As System.Windows.Forms.Label
    Friend WithEvents lblConnectionVerificationNext As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pgbConnectionVerification As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
