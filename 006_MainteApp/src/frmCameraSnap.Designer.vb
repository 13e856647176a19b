<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCameraSnap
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
        Me.pbxSnap = New System.Windows.Forms.PictureBox()
        CType(Me.pbxSnap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbxSnap
        '
        Me.pbxSnap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbxSnap.Location = New System.Drawing.Point(0, 0)
        Me.pbxSnap.Name = "pbxSnap"
        Me.pbxSnap.Size = New System.Drawing.Size(640, 480)
        Me.pbxSnap.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbxSnap.TabIndex = 0
        Me.pbxSnap.TabStop = False
        '
        'frmCameraSnap
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.pbxSnap)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCameraSnap"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.pbxSnap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbxSnap As System.Windows.Forms.PictureBox
End Class
