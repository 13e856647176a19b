<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddSpliceProgram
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFusionTime = New System.Windows.Forms.Label()
        Me.lblArcGap = New System.Windows.Forms.Label()
        Me.lblPrefusinTime = New System.Windows.Forms.Label()
        Me.lblSpliceIDName = New System.Windows.Forms.Label()
        Me.lblOverLap = New System.Windows.Forms.Label()
        Me.lblProgramNumber = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtSpliceIDName = New System.Windows.Forms.TextBox()
        Me.lblArcCenter = New System.Windows.Forms.Label()
        Me.lblAlignMethod = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblArcPower = New System.Windows.Forms.Label()
        Me.lblStandardPower = New System.Windows.Forms.Label()
        Me.lblStandardCenter = New System.Windows.Forms.Label()
        Me.cmbAlignMethod = New System.Windows.Forms.ComboBox()
        Me.nudProgramNumber = New System.Windows.Forms.NumericUpDown()
        Me.nudFusionTime = New System.Windows.Forms.NumericUpDown()
        Me.nudPrefusionTime = New System.Windows.Forms.NumericUpDown()
        Me.nudArcGap = New System.Windows.Forms.NumericUpDown()
        Me.nudOverLap = New System.Windows.Forms.NumericUpDown()
        Me.nudArcPower = New System.Windows.Forms.NumericUpDown()
        Me.nudArcCenter = New System.Windows.Forms.NumericUpDown()
        CType(Me.nudProgramNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFusionTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPrefusionTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudArcGap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOverLap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudArcPower, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudArcCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFusionTime
        '
        Me.lblFusionTime.AutoSize = True
        Me.lblFusionTime.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblFusionTime.Location = New System.Drawing.Point(10, 46)
        Me.lblFusionTime.Name = "lblFusionTime"
        Me.lblFusionTime.Size = New System.Drawing.Size(104, 24)
        Me.lblFusionTime.TabIndex = 3
        Me.lblFusionTime.Text = "Fusion Time"
        '
        'lblArcGap
        '
        Me.lblArcGap.AutoSize = True
        Me.lblArcGap.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblArcGap.Location = New System.Drawing.Point(10, 120)
        Me.lblArcGap.Name = "lblArcGap"
        Me.lblArcGap.Size = New System.Drawing.Size(72, 24)
        Me.lblArcGap.TabIndex = 7
        Me.lblArcGap.Text = "Arc Gap"
        '
        'lblPrefusinTime
        '
        Me.lblPrefusinTime.AutoSize = True
        Me.lblPrefusinTime.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblPrefusinTime.Location = New System.Drawing.Point(10, 83)
        Me.lblPrefusinTime.Name = "lblPrefusinTime"
        Me.lblPrefusinTime.Size = New System.Drawing.Size(116, 24)
        Me.lblPrefusinTime.TabIndex = 5
        Me.lblPrefusinTime.Text = "Prefusin Time"
        '
        'lblSpliceIDName
        '
        Me.lblSpliceIDName.AutoSize = True
        Me.lblSpliceIDName.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblSpliceIDName.Location = New System.Drawing.Point(10, 310)
        Me.lblSpliceIDName.Name = "lblSpliceIDName"
        Me.lblSpliceIDName.Size = New System.Drawing.Size(128, 24)
        Me.lblSpliceIDName.TabIndex = 19
        Me.lblSpliceIDName.Text = "Splice ID Name"
        '
        'lblOverLap
        '
        Me.lblOverLap.AutoSize = True
        Me.lblOverLap.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblOverLap.Location = New System.Drawing.Point(10, 157)
        Me.lblOverLap.Name = "lblOverLap"
        Me.lblOverLap.Size = New System.Drawing.Size(80, 24)
        Me.lblOverLap.TabIndex = 9
        Me.lblOverLap.Text = "Over Lap"
        '
        'lblProgramNumber
        '
        Me.lblProgramNumber.AutoSize = True
        Me.lblProgramNumber.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblProgramNumber.Location = New System.Drawing.Point(10, 10)
        Me.lblProgramNumber.Name = "lblProgramNumber"
        Me.lblProgramNumber.Size = New System.Drawing.Size(146, 24)
        Me.lblProgramNumber.TabIndex = 1
        Me.lblProgramNumber.Text = "Program Number"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.btnCancel.Location = New System.Drawing.Point(179, 362)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(137, 33)
        Me.btnCancel.TabIndex = 22
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtSpliceIDName
        '
        Me.txtSpliceIDName.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.txtSpliceIDName.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSpliceIDName.Location = New System.Drawing.Point(173, 307)
        Me.txtSpliceIDName.Name = "txtSpliceIDName"
        Me.txtSpliceIDName.Size = New System.Drawing.Size(150, 31)
        Me.txtSpliceIDName.TabIndex = 20
        Me.txtSpliceIDName.Text = "DSF Standard"
        '
        'lblArcCenter
        '
        Me.lblArcCenter.AutoSize = True
        Me.lblArcCenter.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblArcCenter.Location = New System.Drawing.Point(10, 232)
        Me.lblArcCenter.Name = "lblArcCenter"
        Me.lblArcCenter.Size = New System.Drawing.Size(93, 24)
        Me.lblArcCenter.TabIndex = 14
        Me.lblArcCenter.Text = "Arc Center"
        '
        'lblAlignMethod
        '
        Me.lblAlignMethod.AutoSize = True
        Me.lblAlignMethod.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblAlignMethod.Location = New System.Drawing.Point(10, 272)
        Me.lblAlignMethod.Name = "lblAlignMethod"
        Me.lblAlignMethod.Size = New System.Drawing.Size(112, 24)
        Me.lblAlignMethod.TabIndex = 17
        Me.lblAlignMethod.Text = "Align Method"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.btnOK.Location = New System.Drawing.Point(25, 362)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(137, 33)
        Me.btnOK.TabIndex = 21
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblArcPower
        '
        Me.lblArcPower.AutoSize = True
        Me.lblArcPower.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblArcPower.Location = New System.Drawing.Point(10, 194)
        Me.lblArcPower.Name = "lblArcPower"
        Me.lblArcPower.Size = New System.Drawing.Size(90, 24)
        Me.lblArcPower.TabIndex = 11
        Me.lblArcPower.Text = "Arc Power"
        '
        'lblStandardPower
        '
        Me.lblStandardPower.AutoSize = True
        Me.lblStandardPower.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblStandardPower.Location = New System.Drawing.Point(169, 194)
        Me.lblStandardPower.Name = "lblStandardPower"
        Me.lblStandardPower.Size = New System.Drawing.Size(81, 24)
        Me.lblStandardPower.TabIndex = 12
        Me.lblStandardPower.Text = "Standard"
        '
        'lblStandardCenter
        '
        Me.lblStandardCenter.AutoSize = True
        Me.lblStandardCenter.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.lblStandardCenter.Location = New System.Drawing.Point(169, 232)
        Me.lblStandardCenter.Name = "lblStandardCenter"
        Me.lblStandardCenter.Size = New System.Drawing.Size(81, 24)
        Me.lblStandardCenter.TabIndex = 15
        Me.lblStandardCenter.Text = "Standard"
        '
        'cmbAlignMethod
        '
        Me.cmbAlignMethod.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.cmbAlignMethod.FormattingEnabled = True
        Me.cmbAlignMethod.Location = New System.Drawing.Point(173, 269)
        Me.cmbAlignMethod.Name = "cmbAlignMethod"
        Me.cmbAlignMethod.Size = New System.Drawing.Size(150, 32)
        Me.cmbAlignMethod.TabIndex = 18
        Me.cmbAlignMethod.Text = "Adaptive"
        '
        'nudProgramNumber
        '
        Me.nudProgramNumber.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.nudProgramNumber.Location = New System.Drawing.Point(173, 8)
        Me.nudProgramNumber.Name = "nudProgramNumber"
        Me.nudProgramNumber.Size = New System.Drawing.Size(150, 31)
        Me.nudProgramNumber.TabIndex = 2
        '
        'nudFusionTime
        '
        Me.nudFusionTime.DecimalPlaces = 2
        Me.nudFusionTime.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.nudFusionTime.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudFusionTime.Location = New System.Drawing.Point(173, 44)
        Me.nudFusionTime.Name = "nudFusionTime"
        Me.nudFusionTime.Size = New System.Drawing.Size(150, 31)
        Me.nudFusionTime.TabIndex = 4
        '
        'nudPrefusionTime
        '
        Me.nudPrefusionTime.DecimalPlaces = 2
        Me.nudPrefusionTime.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.nudPrefusionTime.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudPrefusionTime.Location = New System.Drawing.Point(173, 81)
        Me.nudPrefusionTime.Name = "nudPrefusionTime"
        Me.nudPrefusionTime.Size = New System.Drawing.Size(150, 31)
        Me.nudPrefusionTime.TabIndex = 6
        '
        'nudArcGap
        '
        Me.nudArcGap.DecimalPlaces = 2
        Me.nudArcGap.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.nudArcGap.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudArcGap.Location = New System.Drawing.Point(173, 118)
        Me.nudArcGap.Name = "nudArcGap"
        Me.nudArcGap.Size = New System.Drawing.Size(150, 31)
        Me.nudArcGap.TabIndex = 8
        '
        'nudOverLap
        '
        Me.nudOverLap.DecimalPlaces = 2
        Me.nudOverLap.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.nudOverLap.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.nudOverLap.Location = New System.Drawing.Point(173, 155)
        Me.nudOverLap.Name = "nudOverLap"
        Me.nudOverLap.Size = New System.Drawing.Size(150, 31)
        Me.nudOverLap.TabIndex = 10
        '
        'nudArcPower
        '
        Me.nudArcPower.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.nudArcPower.Location = New System.Drawing.Point(260, 192)
        Me.nudArcPower.Name = "nudArcPower"
        Me.nudArcPower.Size = New System.Drawing.Size(63, 31)
        Me.nudArcPower.TabIndex = 13
        '
        'nudArcCenter
        '
        Me.nudArcCenter.Font = New System.Drawing.Font("メイリオ", 12.0!)
        Me.nudArcCenter.Location = New System.Drawing.Point(260, 230)
        Me.nudArcCenter.Name = "nudArcCenter"
        Me.nudArcCenter.Size = New System.Drawing.Size(63, 31)
        Me.nudArcCenter.TabIndex = 16
        '
        'frmAddSpliceProgram
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(343, 408)
        Me.Controls.Add(Me.nudArcCenter)
        Me.Controls.Add(Me.nudArcPower)
        Me.Controls.Add(Me.nudOverLap)
        Me.Controls.Add(Me.nudArcGap)
        Me.Controls.Add(Me.nudPrefusionTime)
        Me.Controls.Add(Me.nudFusionTime)
        Me.Controls.Add(Me.nudProgramNumber)
        Me.Controls.Add(Me.cmbAlignMethod)
        Me.Controls.Add(Me.lblStandardCenter)
        Me.Controls.Add(Me.lblStandardPower)
        Me.Controls.Add(Me.lblArcPower)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblAlignMethod)
        Me.Controls.Add(Me.lblArcCenter)
        Me.Controls.Add(Me.txtSpliceIDName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblProgramNumber)
        Me.Controls.Add(Me.lblOverLap)
        Me.Controls.Add(Me.lblSpliceIDName)
        Me.Controls.Add(Me.lblPrefusinTime)
        Me.Controls.Add(Me.lblArcGap)
        Me.Controls.Add(Me.lblFusionTime)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddSpliceProgram"
        Me.ShowIcon = False
        Me.Text = "CopySpliceProgram"
        CType(Me.nudProgramNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFusionTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPrefusionTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudArcGap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOverLap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudArcPower, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudArcCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFusionTime As System.Windows.Forms.Label
    Friend WithEvents lblArcGap As System.Windows.Forms.Label
    Friend WithEvents lblPrefusinTime As System.Windows.Forms.Label
    Friend WithEvents lblSpliceIDName As System.Windows.Forms.Label
    Friend WithEvents lblOverLap As System.Windows.Forms.Label
    Friend WithEvents lblProgramNumber As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtSpliceIDName As System.Windows.Forms.TextBox
    Friend WithEvents lblArcCenter As System.Windows.Forms.Label
    Friend WithEvents lblAlignMethod As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblArcPower As System.Windows.Forms.Label
    Friend WithEvents lblStandardPower As System.Windows.Forms.Label
    Friend WithEvents lblStandardCenter As System.Windows.Forms.Label
    Friend WithEvents cmbAlignMethod As System.Windows.Forms.ComboBox
    Friend WithEvents nudProgramNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudFusionTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudPrefusionTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudArcGap As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudOverLap As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudArcPower As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudArcCenter As System.Windows.Forms.NumericUpDown
End Class
