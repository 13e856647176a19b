<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.flpAbout = New System.Windows.Forms.FlowLayoutPanel()
        Me.pbxLogo = New System.Windows.Forms.PictureBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblLibrary = New System.Windows.Forms.Label()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.flpAbout.SuspendLayout()
        CType(Me.pbxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flpAbout
        '
        Me.flpAbout.AutoSize = True
        Me.flpAbout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpAbout.Controls.Add(Me.pbxLogo)
        Me.flpAbout.Controls.Add(Me.lblName)
        Me.flpAbout.Controls.Add(Me.lblVersion)
        Me.flpAbout.Controls.Add(Me.lblLibrary)
        Me.flpAbout.Controls.Add(Me.btnOk)
        Me.flpAbout.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpAbout.Location = New System.Drawing.Point(0, 0)
        Me.flpAbout.Name = "flpAbout"
        Me.flpAbout.Padding = New System.Windows.Forms.Padding(12)
        Me.flpAbout.TabIndex = 0
        '
        'pbxLogo
        '
        Me.pbxLogo.Image = Global.MainteApp.My.Resources.Resources.IMG_LOGO
        Me.pbxLogo.Name = "pbxLogo"
        Me.pbxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxLogo.TabStop = False
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me.lblName.Margin = New System.Windows.Forms.Padding(3, 12, 3, 3)
        Me.lblName.Name = "lblName"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Name = "lblVersion"
        '
        'lblLibrary
        '
        Me.lblLibrary.AutoSize = True
        Me.lblLibrary.Margin = New System.Windows.Forms.Padding(3, 12, 3, 3)
        Me.lblLibrary.MaximumSize = New System.Drawing.Size(480, 0)
        Me.lblLibrary.Name = "lblLibrary"
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Margin = New System.Windows.Forms.Padding(3, 12, 3, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(90, 28)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'frmAbout
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CancelButton = Me.btnOk
        Me.Controls.Add(Me.flpAbout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.flpAbout.ResumeLayout(False)
        Me.flpAbout.PerformLayout()
        CType(Me.pbxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents flpAbout As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pbxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblLibrary As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
End Class
