<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctOperation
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctOperation))
        Me.bgwSplice = New System.ComponentModel.BackgroundWorker()
        Me.bgwArcTest = New System.ComponentModel.BackgroundWorker()
        Me.bgwRec = New System.ComponentModel.BackgroundWorker()
        Me.sfdRec = New System.Windows.Forms.SaveFileDialog()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.lblRec = New System.Windows.Forms.Label()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnRec = New System.Windows.Forms.Button()
        Me.lblFrameBorderBottom = New System.Windows.Forms.Label()
        Me.lblFrameBorderTop = New System.Windows.Forms.Label()
        Me.lblFrameBorderCenter = New System.Windows.Forms.Label()
        Me.cmbHeaterProgram = New System.Windows.Forms.ComboBox()
        Me.btnModeChange = New System.Windows.Forms.Button()
        Me.cmbSpliceProgram = New System.Windows.Forms.ComboBox()
        Me.lblRight = New System.Windows.Forms.Label()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.btnSplice = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.txtOperationMessage = New System.Windows.Forms.TextBox()
        Me.btnReinforcement1 = New System.Windows.Forms.Button()
        Me.btnReinforcement2 = New System.Windows.Forms.Button()
        Me.pnlOperationSplicerCapture = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'bgwSplice
        '
        Me.bgwSplice.WorkerSupportsCancellation = True
        '
        'bgwArcTest
        '
        Me.bgwArcTest.WorkerSupportsCancellation = True
        '
        'bgwRec
        '
        Me.bgwRec.WorkerSupportsCancellation = True
        '
        'sfdRec
        '
        Me.sfdRec.DefaultExt = "avi"
        resources.ApplyResources(Me.sfdRec, "sfdRec")
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.lblMode, "lblMode")
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Name = "lblMode"
        '
        'lblRec
        '
        resources.ApplyResources(Me.lblRec, "lblRec")
        Me.lblRec.BackColor = System.Drawing.Color.Transparent
        Me.lblRec.ForeColor = System.Drawing.Color.Red
        Me.lblRec.Name = "lblRec"
        '
        'btnStop
        '
        resources.ApplyResources(Me.btnStop, "btnStop")
        Me.btnStop.Name = "btnStop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnRec
        '
        resources.ApplyResources(Me.btnRec, "btnRec")
        Me.btnRec.ForeColor = System.Drawing.Color.Red
        Me.btnRec.Name = "btnRec"
        Me.btnRec.UseVisualStyleBackColor = True
        '
        'lblFrameBorderBottom
        '
        Me.lblFrameBorderBottom.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblFrameBorderBottom, "lblFrameBorderBottom")
        Me.lblFrameBorderBottom.Name = "lblFrameBorderBottom"
        '
        'lblFrameBorderTop
        '
        Me.lblFrameBorderTop.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblFrameBorderTop, "lblFrameBorderTop")
        Me.lblFrameBorderTop.Name = "lblFrameBorderTop"
        '
        'lblFrameBorderCenter
        '
        Me.lblFrameBorderCenter.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.lblFrameBorderCenter, "lblFrameBorderCenter")
        Me.lblFrameBorderCenter.Name = "lblFrameBorderCenter"
        '
        'cmbHeaterProgram
        '
        Me.cmbHeaterProgram.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbHeaterProgram, "cmbHeaterProgram")
        Me.cmbHeaterProgram.FormattingEnabled = True
        Me.cmbHeaterProgram.Name = "cmbHeaterProgram"
        '
        'btnModeChange
        '
        Me.btnModeChange.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.btnModeChange, "btnModeChange")
        Me.btnModeChange.FlatAppearance.BorderSize = 0
        Me.btnModeChange.ForeColor = System.Drawing.Color.Black
        Me.btnModeChange.Image = My.Resources.Resources.IMG_OPERATION_DISCHARGE
        Me.btnModeChange.Name = "btnModeChange"
        Me.btnModeChange.UseVisualStyleBackColor = False
        '
        'cmbSpliceProgram
        '
        Me.cmbSpliceProgram.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbSpliceProgram, "cmbSpliceProgram")
        Me.cmbSpliceProgram.FormattingEnabled = True
        Me.cmbSpliceProgram.Name = "cmbSpliceProgram"
        '
        'lblRight
        '
        resources.ApplyResources(Me.lblRight, "lblRight")
        Me.lblRight.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblRight.ForeColor = System.Drawing.Color.White
        Me.lblRight.Name = "lblRight"
        '
        'lblLeft
        '
        resources.ApplyResources(Me.lblLeft, "lblLeft")
        Me.lblLeft.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblLeft.ForeColor = System.Drawing.Color.White
        Me.lblLeft.Name = "lblLeft"
        '
        'btnSplice
        '
        Me.btnSplice.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnSplice.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.btnSplice, "btnSplice")
        Me.btnSplice.Image = My.Resources.Resources.IMG_OPERATION_START
        Me.btnSplice.Name = "btnSplice"
        Me.btnSplice.UseVisualStyleBackColor = False
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnReset.FlatAppearance.BorderSize = 0
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.Image = My.Resources.Resources.IMG_OPERATION_RESET
        Me.btnReset.Name = "btnReset"
        Me.btnReset.UseVisualStyleBackColor = False
        '
        'txtOperationMessage
        '
        resources.ApplyResources(Me.txtOperationMessage, "txtOperationMessage")
        Me.txtOperationMessage.Name = "txtOperationMessage"
        Me.txtOperationMessage.ReadOnly = True
        '
        'btnReinforcement1
        '
        Me.btnReinforcement1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.btnReinforcement1, "btnReinforcement1")
        Me.btnReinforcement1.FlatAppearance.BorderSize = 0
        Me.btnReinforcement1.Image = My.Resources.Resources.IMG_OPERATION_SLEEVE_00
        Me.btnReinforcement1.Name = "btnReinforcement1"
        Me.btnReinforcement1.UseVisualStyleBackColor = False
        '
        'btnReinforcement2
        '
        Me.btnReinforcement2.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.btnReinforcement2, "btnReinforcement2")
        Me.btnReinforcement2.FlatAppearance.BorderSize = 0
        Me.btnReinforcement2.Image = My.Resources.Resources.IMG_OPERATION_SLEEVE_00
        Me.btnReinforcement2.Name = "btnReinforcement2"
        Me.btnReinforcement2.UseVisualStyleBackColor = False
        '
        'pnlOperationSplicerCapture
        '
        Me.pnlOperationSplicerCapture.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.pnlOperationSplicerCapture, "pnlOperationSplicerCapture")
        Me.pnlOperationSplicerCapture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOperationSplicerCapture.Name = "pnlOperationSplicerCapture"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'uctOperation
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.lblRec)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnRec)
        Me.Controls.Add(Me.lblFrameBorderBottom)
        Me.Controls.Add(Me.lblFrameBorderTop)
        Me.Controls.Add(Me.lblFrameBorderCenter)
        Me.Controls.Add(Me.cmbHeaterProgram)
        Me.Controls.Add(Me.btnModeChange)
        Me.Controls.Add(Me.cmbSpliceProgram)
        Me.Controls.Add(Me.lblRight)
        Me.Controls.Add(Me.lblLeft)
        Me.Controls.Add(Me.btnSplice)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.txtOperationMessage)
        Me.Controls.Add(Me.btnReinforcement1)
        Me.Controls.Add(Me.btnReinforcement2)
        Me.Controls.Add(Me.pnlOperationSplicerCapture)
        Me.Name = "uctOperation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtOperationMessage As System.Windows.Forms.TextBox
    Friend WithEvents btnReinforcement1 As System.Windows.Forms.Button
    Friend WithEvents btnModeChange As System.Windows.Forms.Button
    Friend WithEvents btnReinforcement2 As System.Windows.Forms.Button
    Friend WithEvents btnSplice As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents pnlOperationSplicerCapture As System.Windows.Forms.Panel
    Friend WithEvents bgwSplice As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwArcTest As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents cmbHeaterProgram As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSpliceProgram As System.Windows.Forms.ComboBox
    Friend WithEvents lblFrameBorderCenter As System.Windows.Forms.Label
    Friend WithEvents lblFrameBorderTop As System.Windows.Forms.Label
    Friend WithEvents lblFrameBorderBottom As System.Windows.Forms.Label
    Friend WithEvents btnRec As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents lblRec As System.Windows.Forms.Label
    Friend WithEvents bgwRec As System.ComponentModel.BackgroundWorker
    Friend WithEvents sfdRec As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnClose As System.Windows.Forms.Button

End Class
