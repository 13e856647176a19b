<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctConnectionVerificationStart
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctConnectionVerificationStart))
        Me.lblConnectionVerificationPart1 = New System.Windows.Forms.Label()
        Me.lblConnectionVerificationPart2 = New System.Windows.Forms.Label()
        Me.lblConnectionVerificationNext = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblConnectionVerificationPart1
        '
        resources.ApplyResources(Me.lblConnectionVerificationPart1, "lblConnectionVerificationPart1")
        Me.lblConnectionVerificationPart1.BackColor = System.Drawing.Color.White
        Me.lblConnectionVerificationPart1.Name = "lblConnectionVerificationPart1"
        '
        'lblConnectionVerificationPart2
        '
        resources.ApplyResources(Me.lblConnectionVerificationPart2, "lblConnectionVerificationPart2")
        Me.lblConnectionVerificationPart2.Name = "lblConnectionVerificationPart2"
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
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.lblConnectionVerificationPart2)
        Me.Panel1.Controls.Add(Me.lblConnectionVerificationPart1)
        Me.Panel1.Controls.Add(Me.lblConnectionVerificationNext)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Name = "Panel1"
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.ErrorImage = My.Resources.Resources.IMG_CONNECTION_VERIFICATION_PART_1
        Me.PictureBox2.Image = My.Resources.Resources.IMG_CONNECTION_VERIFICATION_PART_3
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.IMG_CONNECTION_VERIFICATION_PART_1
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'uctConnectionVerificationStart
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "uctConnectionVerificationStart"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblConnectionVerificationPart1 As System.Windows.Forms.Label
    Friend WithEvents lblConnectionVerificationPart2 As System.Windows.Forms.Label
    Friend WithEvents lblConnectionVerificationNext As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

End Class
