<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctConnectionVerificationRetry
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctConnectionVerificationRetry))
        Me.lblConnectionVerificationAgain = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblConnectionVerificationAgain
        '
        resources.ApplyResources(Me.lblConnectionVerificationAgain, "lblConnectionVerificationAgain")
        Me.lblConnectionVerificationAgain.BackColor = System.Drawing.SystemColors.Control
        Me.lblConnectionVerificationAgain.Name = "lblConnectionVerificationAgain"
        '
        'uctConnectionVerificationRetry
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblConnectionVerificationAgain)
        Me.Name = "uctConnectionVerificationRetry"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblConnectionVerificationAgain As System.Windows.Forms.Label

End Class
