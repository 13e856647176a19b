<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctSplicerSettings_SettingCopy
    Inherits MainteApp.uctBase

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

    'Windows フォーム デザイナのために必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナのために必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PanelSettingCopy = New System.Windows.Forms.Panel
        Me.lblCsvCopyCnt = New System.Windows.Forms.Label
        Me.lblCsvCopyStatus = New System.Windows.Forms.Label
        Me.btnCsvCopyCancel = New System.Windows.Forms.Button
        Me.btnOutputCsv = New System.Windows.Forms.Button
        Me.btnCsvCopy = New System.Windows.Forms.Button
        Me.btnReadCsv = New System.Windows.Forms.Button
        Me.bgwSettingCopy = New System.ComponentModel.BackgroundWorker
        Me.PanelSettingCopy.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelSettingCopy
        '
        Me.PanelSettingCopy.BackColor = System.Drawing.Color.AliceBlue
        Me.PanelSettingCopy.Controls.Add(Me.lblCsvCopyCnt)
        Me.PanelSettingCopy.Controls.Add(Me.lblCsvCopyStatus)
        Me.PanelSettingCopy.Controls.Add(Me.btnCsvCopyCancel)
        Me.PanelSettingCopy.Controls.Add(Me.btnOutputCsv)
        Me.PanelSettingCopy.Controls.Add(Me.btnCsvCopy)
        Me.PanelSettingCopy.Controls.Add(Me.btnReadCsv)
        Me.PanelSettingCopy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSettingCopy.Location = New System.Drawing.Point(0, 0)
        Me.PanelSettingCopy.Name = "PanelSettingCopy"
        Me.PanelSettingCopy.Size = New System.Drawing.Size(739, 187)
        Me.PanelSettingCopy.TabIndex = 1
        '
        'lblCsvCopyCnt
        '
        Me.lblCsvCopyCnt.AutoSize = True
        Me.lblCsvCopyCnt.Font = New System.Drawing.Font("メイリオ", 9.75!)
        Me.lblCsvCopyCnt.ForeColor = System.Drawing.Color.Black
        Me.lblCsvCopyCnt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCsvCopyCnt.Location = New System.Drawing.Point(155, 27)
        Me.lblCsvCopyCnt.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCsvCopyCnt.Name = "lblCsvCopyCnt"
        Me.lblCsvCopyCnt.Size = New System.Drawing.Size(151, 20)
        Me.lblCsvCopyCnt.TabIndex = 4
        Me.lblCsvCopyCnt.Text = "[ 9999 of 9999 items ]"
        '
        'lblCsvCopyStatus
        '
        Me.lblCsvCopyStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCsvCopyStatus.BackColor = System.Drawing.Color.AliceBlue
        Me.lblCsvCopyStatus.Font = New System.Drawing.Font("メイリオ", 9.75!)
        Me.lblCsvCopyStatus.ForeColor = System.Drawing.Color.Blue
        Me.lblCsvCopyStatus.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblCsvCopyStatus.Location = New System.Drawing.Point(314, 0)
        Me.lblCsvCopyStatus.Margin = New System.Windows.Forms.Padding(5)
        Me.lblCsvCopyStatus.Name = "lblCsvCopyStatus"
        Me.lblCsvCopyStatus.Size = New System.Drawing.Size(425, 187)
        Me.lblCsvCopyStatus.TabIndex = 5
        Me.lblCsvCopyStatus.Text = "読込、書込ステータス表示"
        Me.lblCsvCopyStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCsvCopyCancel
        '
        Me.btnCsvCopyCancel.Font = New System.Drawing.Font("メイリオ", 9.75!)
        Me.btnCsvCopyCancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCsvCopyCancel.Location = New System.Drawing.Point(79, 25)
        Me.btnCsvCopyCancel.Name = "btnCsvCopyCancel"
        Me.btnCsvCopyCancel.Size = New System.Drawing.Size(70, 25)
        Me.btnCsvCopyCancel.TabIndex = 3
        Me.btnCsvCopyCancel.Text = "Cancel"
        Me.btnCsvCopyCancel.UseVisualStyleBackColor = True
        '
        'btnOutputCsv
        '
        Me.btnOutputCsv.Font = New System.Drawing.Font("メイリオ", 9.75!)
        Me.btnOutputCsv.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnOutputCsv.Location = New System.Drawing.Point(3, 0)
        Me.btnOutputCsv.Name = "btnOutputCsv"
        Me.btnOutputCsv.Size = New System.Drawing.Size(70, 25)
        Me.btnOutputCsv.TabIndex = 0
        Me.btnOutputCsv.Text = "Save"
        Me.btnOutputCsv.UseVisualStyleBackColor = True
        '
        'btnCsvCopy
        '
        Me.btnCsvCopy.Font = New System.Drawing.Font("メイリオ", 9.75!)
        Me.btnCsvCopy.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCsvCopy.Location = New System.Drawing.Point(79, 0)
        Me.btnCsvCopy.Name = "btnCsvCopy"
        Me.btnCsvCopy.Size = New System.Drawing.Size(70, 25)
        Me.btnCsvCopy.TabIndex = 2
        Me.btnCsvCopy.Text = "Write"
        Me.btnCsvCopy.UseVisualStyleBackColor = True
        '
        'btnReadCsv
        '
        Me.btnReadCsv.Font = New System.Drawing.Font("メイリオ", 9.75!)
        Me.btnReadCsv.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnReadCsv.Location = New System.Drawing.Point(3, 25)
        Me.btnReadCsv.Name = "btnReadCsv"
        Me.btnReadCsv.Size = New System.Drawing.Size(70, 25)
        Me.btnReadCsv.TabIndex = 1
        Me.btnReadCsv.Text = "Read"
        Me.btnReadCsv.UseVisualStyleBackColor = True
        '
        'uctSplicerSettings_SettingCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelSettingCopy)
        Me.Name = "uctSplicerSettings_SettingCopy"
        Me.Size = New System.Drawing.Size(739, 187)
        Me.PanelSettingCopy.ResumeLayout(False)
        Me.PanelSettingCopy.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelSettingCopy As System.Windows.Forms.Panel
    Friend WithEvents lblCsvCopyCnt As System.Windows.Forms.Label
    Friend WithEvents lblCsvCopyStatus As System.Windows.Forms.Label
    Friend WithEvents btnCsvCopyCancel As System.Windows.Forms.Button
    Friend WithEvents btnOutputCsv As System.Windows.Forms.Button
    Friend WithEvents btnCsvCopy As System.Windows.Forms.Button
    Friend WithEvents btnReadCsv As System.Windows.Forms.Button
    Friend WithEvents bgwSettingCopy As System.ComponentModel.BackgroundWorker

End Class
