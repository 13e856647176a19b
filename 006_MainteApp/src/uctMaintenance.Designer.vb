<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctMaintenance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctMaintenance))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim ChartArea3 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Me.numDrivingValue = New System.Windows.Forms.NumericUpDown()
        Me.grbSelectMotor = New System.Windows.Forms.GroupBox()
        Me.radVrx = New System.Windows.Forms.RadioButton()
        Me.radZr = New System.Windows.Forms.RadioButton()
        Me.radZl = New System.Windows.Forms.RadioButton()
        Me.radVly = New System.Windows.Forms.RadioButton()
        Me.radMsx = New System.Windows.Forms.RadioButton()
        Me.radMsy = New System.Windows.Forms.RadioButton()
        Me.lblReverse = New System.Windows.Forms.Label()
        Me.lblForward = New System.Windows.Forms.Label()
        Me.btnMinusPulse = New System.Windows.Forms.Button()
        Me.btnMinusUm = New System.Windows.Forms.Button()
        Me.btnPlusPulse = New System.Windows.Forms.Button()
        Me.btnPlusUm = New System.Windows.Forms.Button()
        Me.btnInitializing = New System.Windows.Forms.Button()
        Me.lblFrameBorderBottom = New System.Windows.Forms.Label()
        Me.lblFrameBorderTop = New System.Windows.Forms.Label()
        Me.lblFrameBorderCenter = New System.Windows.Forms.Label()
        Me.lblRight = New System.Windows.Forms.Label()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.pnlOperationSplicerCapture = New System.Windows.Forms.Panel()
        Me.tabMaintenance = New System.Windows.Forms.TabControl()
        Me.tbpMotorDriving = New System.Windows.Forms.TabPage()
        Me.tbpLuminanceWaveform = New System.Windows.Forms.TabPage()
        Me.grbAutomaticBrightnessAdjustment = New System.Windows.Forms.GroupBox()
        Me.btnBrightness = New System.Windows.Forms.Button()
        Me.txtBrightness = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkValueK = New System.Windows.Forms.CheckBox()
        Me.grbDisplay = New System.Windows.Forms.GroupBox()
        Me.radDifferential = New System.Windows.Forms.RadioButton()
        Me.radLuminance = New System.Windows.Forms.RadioButton()
        Me.radDifference = New System.Windows.Forms.RadioButton()
        Me.lblDifferentialDetail = New System.Windows.Forms.Label()
        Me.lblValueK = New System.Windows.Forms.Label()
        Me.lblLineCcd = New System.Windows.Forms.Label()
        Me.lblLuminanceDetail = New System.Windows.Forms.Label()
        Me.chaImageData = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.numSamplingLine = New System.Windows.Forms.NumericUpDown()
        Me.numImageCount = New System.Windows.Forms.NumericUpDown()
        Me.grbBrightness = New System.Windows.Forms.GroupBox()
        Me.radX = New System.Windows.Forms.RadioButton()
        Me.radY = New System.Windows.Forms.RadioButton()
        Me.grbImageData = New System.Windows.Forms.GroupBox()
        Me.radH = New System.Windows.Forms.RadioButton()
        Me.radV = New System.Windows.Forms.RadioButton()
        Me.lblSamplingLineLabel = New System.Windows.Forms.Label()
        Me.lblImageCountLabel = New System.Windows.Forms.Label()
        Me.btnGetImageData = New System.Windows.Forms.Button()
        Me.tbpReceiveText = New System.Windows.Forms.TabPage()
        Me.btnClearReceiveText = New System.Windows.Forms.Button()
        Me.txtLogReceiveText = New System.Windows.Forms.TextBox()
        Me.gpbReceiveText = New System.Windows.Forms.GroupBox()
        Me.btnSendReceiveText = New System.Windows.Forms.Button()
        Me.lblCommandReceiveText = New System.Windows.Forms.Label()
        Me.txtCommandReceiveText = New System.Windows.Forms.TextBox()
        Me.tbpSendFile = New System.Windows.Forms.TabPage()
        Me.btnClearSendFile = New System.Windows.Forms.Button()
        Me.txtLogSendFile = New System.Windows.Forms.TextBox()
        Me.gpbSendFile = New System.Windows.Forms.GroupBox()
        Me.btnSendSendFile = New System.Windows.Forms.Button()
        Me.lblFileSendFile = New System.Windows.Forms.Label()
        Me.lblCommandSendFile = New System.Windows.Forms.Label()
        Me.txtSendFile = New System.Windows.Forms.TextBox()
        Me.btnBrowseSendFile = New System.Windows.Forms.Button()
        Me.txtCommandSendFile = New System.Windows.Forms.TextBox()
        Me.tbpReceiveBinary = New System.Windows.Forms.TabPage()
        Me.txtLogReceiveBinary = New System.Windows.Forms.TextBox()
        Me.btnClearReceiveBinary = New System.Windows.Forms.Button()
        Me.gpbReceiveBinary = New System.Windows.Forms.GroupBox()
        Me.txtCommandReceiveBinary = New System.Windows.Forms.TextBox()
        Me.btnSendReceiveBinary = New System.Windows.Forms.Button()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.btnBrowseReceiveBinary = New System.Windows.Forms.Button()
        Me.lblCommandReceiveBinary = New System.Windows.Forms.Label()
        Me.fbdOutputReceiveBinary = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.numDrivingValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbSelectMotor.SuspendLayout()
        Me.tabMaintenance.SuspendLayout()
        Me.tbpMotorDriving.SuspendLayout()
        Me.tbpLuminanceWaveform.SuspendLayout()
        Me.grbAutomaticBrightnessAdjustment.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grbDisplay.SuspendLayout()
        CType(Me.chaImageData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numSamplingLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numImageCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbBrightness.SuspendLayout()
        Me.grbImageData.SuspendLayout()
        Me.tbpReceiveText.SuspendLayout()
        Me.gpbReceiveText.SuspendLayout()
        Me.tbpSendFile.SuspendLayout()
        Me.gpbSendFile.SuspendLayout()
        Me.tbpReceiveBinary.SuspendLayout()
        Me.gpbReceiveBinary.SuspendLayout()
        Me.SuspendLayout()
        '
        'numDrivingValue
        '
        resources.ApplyResources(Me.numDrivingValue, "numDrivingValue")
        Me.numDrivingValue.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numDrivingValue.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numDrivingValue.Name = "numDrivingValue"
        Me.numDrivingValue.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'grbSelectMotor
        '
        Me.grbSelectMotor.Controls.Add(Me.radVrx)
        Me.grbSelectMotor.Controls.Add(Me.radZr)
        Me.grbSelectMotor.Controls.Add(Me.radZl)
        Me.grbSelectMotor.Controls.Add(Me.radVly)
        Me.grbSelectMotor.Controls.Add(Me.radMsx)
        Me.grbSelectMotor.Controls.Add(Me.radMsy)
        resources.ApplyResources(Me.grbSelectMotor, "grbSelectMotor")
        Me.grbSelectMotor.Name = "grbSelectMotor"
        Me.grbSelectMotor.TabStop = False
        '
        'radVrx
        '
        resources.ApplyResources(Me.radVrx, "radVrx")
        Me.radVrx.Name = "radVrx"
        Me.radVrx.UseVisualStyleBackColor = True
        '
        'radZr
        '
        resources.ApplyResources(Me.radZr, "radZr")
        Me.radZr.Checked = True
        Me.radZr.Name = "radZr"
        Me.radZr.TabStop = True
        Me.radZr.UseVisualStyleBackColor = True
        '
        'radZl
        '
        resources.ApplyResources(Me.radZl, "radZl")
        Me.radZl.Name = "radZl"
        Me.radZl.UseVisualStyleBackColor = True
        '
        'radVly
        '
        resources.ApplyResources(Me.radVly, "radVly")
        Me.radVly.Name = "radVly"
        Me.radVly.UseVisualStyleBackColor = True
        '
        'radMsx
        '
        resources.ApplyResources(Me.radMsx, "radMsx")
        Me.radMsx.Name = "radMsx"
        Me.radMsx.UseVisualStyleBackColor = True
        '
        'radMsy
        '
        resources.ApplyResources(Me.radMsy, "radMsy")
        Me.radMsy.Name = "radMsy"
        Me.radMsy.UseVisualStyleBackColor = True
        '
        'lblReverse
        '
        resources.ApplyResources(Me.lblReverse, "lblReverse")
        Me.lblReverse.Name = "lblReverse"
        '
        'lblForward
        '
        resources.ApplyResources(Me.lblForward, "lblForward")
        Me.lblForward.Name = "lblForward"
        '
        'btnMinusPulse
        '
        resources.ApplyResources(Me.btnMinusPulse, "btnMinusPulse")
        Me.btnMinusPulse.Name = "btnMinusPulse"
        Me.btnMinusPulse.UseVisualStyleBackColor = True
        '
        'btnMinusUm
        '
        resources.ApplyResources(Me.btnMinusUm, "btnMinusUm")
        Me.btnMinusUm.Name = "btnMinusUm"
        Me.btnMinusUm.UseVisualStyleBackColor = True
        '
        'btnPlusPulse
        '
        resources.ApplyResources(Me.btnPlusPulse, "btnPlusPulse")
        Me.btnPlusPulse.Name = "btnPlusPulse"
        Me.btnPlusPulse.UseVisualStyleBackColor = True
        '
        'btnPlusUm
        '
        resources.ApplyResources(Me.btnPlusUm, "btnPlusUm")
        Me.btnPlusUm.Name = "btnPlusUm"
        Me.btnPlusUm.UseVisualStyleBackColor = True
        '
        'btnInitializing
        '
        resources.ApplyResources(Me.btnInitializing, "btnInitializing")
        Me.btnInitializing.Name = "btnInitializing"
        Me.btnInitializing.UseVisualStyleBackColor = True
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
        'pnlOperationSplicerCapture
        '
        Me.pnlOperationSplicerCapture.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.pnlOperationSplicerCapture, "pnlOperationSplicerCapture")
        Me.pnlOperationSplicerCapture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOperationSplicerCapture.Name = "pnlOperationSplicerCapture"
        '
        'tabMaintenance
        '
        Me.tabMaintenance.Controls.Add(Me.tbpMotorDriving)
        Me.tabMaintenance.Controls.Add(Me.tbpLuminanceWaveform)
        Me.tabMaintenance.Controls.Add(Me.tbpReceiveText)
        Me.tabMaintenance.Controls.Add(Me.tbpSendFile)
        Me.tabMaintenance.Controls.Add(Me.tbpReceiveBinary)
        resources.ApplyResources(Me.tabMaintenance, "tabMaintenance")
        Me.tabMaintenance.Name = "tabMaintenance"
        Me.tabMaintenance.SelectedIndex = 0
        '
        'tbpMotorDriving
        '
        resources.ApplyResources(Me.tbpMotorDriving, "tbpMotorDriving")
        Me.tbpMotorDriving.BackColor = System.Drawing.SystemColors.Control
        Me.tbpMotorDriving.Controls.Add(Me.numDrivingValue)
        Me.tbpMotorDriving.Controls.Add(Me.lblLeft)
        Me.tbpMotorDriving.Controls.Add(Me.grbSelectMotor)
        Me.tbpMotorDriving.Controls.Add(Me.lblRight)
        Me.tbpMotorDriving.Controls.Add(Me.lblReverse)
        Me.tbpMotorDriving.Controls.Add(Me.lblFrameBorderCenter)
        Me.tbpMotorDriving.Controls.Add(Me.lblForward)
        Me.tbpMotorDriving.Controls.Add(Me.lblFrameBorderTop)
        Me.tbpMotorDriving.Controls.Add(Me.btnMinusPulse)
        Me.tbpMotorDriving.Controls.Add(Me.lblFrameBorderBottom)
        Me.tbpMotorDriving.Controls.Add(Me.btnMinusUm)
        Me.tbpMotorDriving.Controls.Add(Me.btnInitializing)
        Me.tbpMotorDriving.Controls.Add(Me.btnPlusPulse)
        Me.tbpMotorDriving.Controls.Add(Me.btnPlusUm)
        Me.tbpMotorDriving.Controls.Add(Me.pnlOperationSplicerCapture)
        Me.tbpMotorDriving.Name = "tbpMotorDriving"
        '
        'tbpLuminanceWaveform
        '
        resources.ApplyResources(Me.tbpLuminanceWaveform, "tbpLuminanceWaveform")
        Me.tbpLuminanceWaveform.BackColor = System.Drawing.SystemColors.Control
        Me.tbpLuminanceWaveform.Controls.Add(Me.grbAutomaticBrightnessAdjustment)
        Me.tbpLuminanceWaveform.Controls.Add(Me.Panel1)
        Me.tbpLuminanceWaveform.Controls.Add(Me.numSamplingLine)
        Me.tbpLuminanceWaveform.Controls.Add(Me.numImageCount)
        Me.tbpLuminanceWaveform.Controls.Add(Me.grbBrightness)
        Me.tbpLuminanceWaveform.Controls.Add(Me.grbImageData)
        Me.tbpLuminanceWaveform.Controls.Add(Me.lblSamplingLineLabel)
        Me.tbpLuminanceWaveform.Controls.Add(Me.lblImageCountLabel)
        Me.tbpLuminanceWaveform.Controls.Add(Me.btnGetImageData)
        Me.tbpLuminanceWaveform.Name = "tbpLuminanceWaveform"
        '
        'grbAutomaticBrightnessAdjustment
        '
        Me.grbAutomaticBrightnessAdjustment.Controls.Add(Me.btnBrightness)
        Me.grbAutomaticBrightnessAdjustment.Controls.Add(Me.txtBrightness)
        resources.ApplyResources(Me.grbAutomaticBrightnessAdjustment, "grbAutomaticBrightnessAdjustment")
        Me.grbAutomaticBrightnessAdjustment.Name = "grbAutomaticBrightnessAdjustment"
        Me.grbAutomaticBrightnessAdjustment.TabStop = False
        '
        'btnBrightness
        '
        resources.ApplyResources(Me.btnBrightness, "btnBrightness")
        Me.btnBrightness.Name = "btnBrightness"
        Me.btnBrightness.UseVisualStyleBackColor = True
        '
        'txtBrightness
        '
        resources.ApplyResources(Me.txtBrightness, "txtBrightness")
        Me.txtBrightness.Name = "txtBrightness"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.chkValueK)
        Me.Panel1.Controls.Add(Me.grbDisplay)
        Me.Panel1.Controls.Add(Me.lblDifferentialDetail)
        Me.Panel1.Controls.Add(Me.lblValueK)
        Me.Panel1.Controls.Add(Me.lblLineCcd)
        Me.Panel1.Controls.Add(Me.lblLuminanceDetail)
        Me.Panel1.Controls.Add(Me.chaImageData)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'chkValueK
        '
        resources.ApplyResources(Me.chkValueK, "chkValueK")
        Me.chkValueK.Name = "chkValueK"
        Me.chkValueK.UseVisualStyleBackColor = True
        '
        'grbDisplay
        '
        Me.grbDisplay.Controls.Add(Me.radDifferential)
        Me.grbDisplay.Controls.Add(Me.radLuminance)
        Me.grbDisplay.Controls.Add(Me.radDifference)
        resources.ApplyResources(Me.grbDisplay, "grbDisplay")
        Me.grbDisplay.Name = "grbDisplay"
        Me.grbDisplay.TabStop = False
        '
        'radDifferential
        '
        resources.ApplyResources(Me.radDifferential, "radDifferential")
        Me.radDifferential.Name = "radDifferential"
        Me.radDifferential.UseVisualStyleBackColor = True
        '
        'radLuminance
        '
        Me.radLuminance.Checked = True
        resources.ApplyResources(Me.radLuminance, "radLuminance")
        Me.radLuminance.Name = "radLuminance"
        Me.radLuminance.TabStop = True
        Me.radLuminance.UseVisualStyleBackColor = True
        '
        'radDifference
        '
        resources.ApplyResources(Me.radDifference, "radDifference")
        Me.radDifference.Name = "radDifference"
        Me.radDifference.UseVisualStyleBackColor = True
        '
        'lblDifferentialDetail
        '
        resources.ApplyResources(Me.lblDifferentialDetail, "lblDifferentialDetail")
        Me.lblDifferentialDetail.Name = "lblDifferentialDetail"
        '
        'lblValueK
        '
        resources.ApplyResources(Me.lblValueK, "lblValueK")
        Me.lblValueK.Name = "lblValueK"
        '
        'lblLineCcd
        '
        resources.ApplyResources(Me.lblLineCcd, "lblLineCcd")
        Me.lblLineCcd.Name = "lblLineCcd"
        '
        'lblLuminanceDetail
        '
        resources.ApplyResources(Me.lblLuminanceDetail, "lblLuminanceDetail")
        Me.lblLuminanceDetail.Name = "lblLuminanceDetail"
        '
        'chaImageData
        '
        ChartArea1.AxisX.Interval = 100.0R
        ChartArea1.AxisX.IsLabelAutoFit = False
        ChartArea1.AxisX.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisX.Maximum = 800.0R
        ChartArea1.AxisX.Minimum = 0.0R
        ChartArea1.AxisX.Title = "Line"
        ChartArea1.AxisY.Interval = 50.0R
        ChartArea1.AxisY.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea1.AxisY.Maximum = 300.0R
        ChartArea1.AxisY.Minimum = 0.0R
        ChartArea1.AxisY.Title = "Brightness"
        ChartArea1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ChartArea1.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.TopBottom
        ChartArea1.Name = Me.CHART_AREA_NAME_LUMINANCE
        ChartArea2.AxisX.LineColor = System.Drawing.Color.Silver
        ChartArea2.AxisX.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea2.AxisX.Title = "Line"
        ChartArea2.AxisY.LineColor = System.Drawing.Color.Silver
        ChartArea2.AxisY.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea2.AxisY.Title = "Brightness"
        ChartArea2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ChartArea2.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.TopBottom
        ChartArea2.Name = Me.CHART_AREA_NAME_DIFFERENCE
        ChartArea2.Visible = False
        ChartArea3.AxisX.LineColor = System.Drawing.Color.Silver
        ChartArea3.AxisX.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea3.AxisX.Title = "Line"
        ChartArea3.AxisY.LineColor = System.Drawing.Color.Silver
        ChartArea3.AxisY.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea3.AxisY.Title = "Brightness"
        ChartArea3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        ChartArea3.BackGradientStyle = System.Windows.Forms.DataVisualization.Charting.GradientStyle.TopBottom
        ChartArea3.Name = Me.CHART_AREA_NAME_DIFFERENTIAL
        ChartArea3.Visible = False
        Me.chaImageData.ChartAreas.Add(ChartArea1)
        Me.chaImageData.ChartAreas.Add(ChartArea2)
        Me.chaImageData.ChartAreas.Add(ChartArea3)
        Legend1.BackColor = System.Drawing.Color.Transparent
        Legend1.BorderColor = System.Drawing.Color.Silver
        Legend1.DockedToChartArea = Me.CHART_AREA_NAME_LUMINANCE
        Legend1.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
        Legend1.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend1.IsDockedInsideChartArea = False
        Legend1.IsTextAutoFit = False
        Legend1.Name = Me.LEGENDS_NAME_LUMINANCE
        Legend2.BackColor = System.Drawing.Color.Transparent
        Legend2.BorderColor = System.Drawing.Color.Silver
        Legend2.DockedToChartArea = Me.CHART_AREA_NAME_DIFFERENCE
        Legend2.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
        Legend2.IsDockedInsideChartArea = False
        Legend2.Name = Me.LEGENDS_NAME_DIFFERENCE
        Legend3.BackColor = System.Drawing.Color.Transparent
        Legend3.BorderColor = System.Drawing.Color.Silver
        Legend3.DockedToChartArea = Me.CHART_AREA_NAME_DIFFERENTIAL
        Legend3.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
        Legend3.IsDockedInsideChartArea = False
        Legend3.Name = Me.LEGENDS_NAME_DIFFERENTIAL
        Me.chaImageData.Legends.Add(Legend1)
        Me.chaImageData.Legends.Add(Legend2)
        Me.chaImageData.Legends.Add(Legend3)
        resources.ApplyResources(Me.chaImageData, "chaImageData")
        Me.chaImageData.Name = "chaImageData"
        Me.chaImageData.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.None
        '
        'numSamplingLine
        '
        resources.ApplyResources(Me.numSamplingLine, "numSamplingLine")
        Me.numSamplingLine.Maximum = New Decimal(New Integer() {Me.V_SAMPLING_LINE_MAX, 0, 0, 0})
        Me.numSamplingLine.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numSamplingLine.Name = "numSamplingLine"
        Me.numSamplingLine.Value = New Decimal(New Integer() {240, 0, 0, 0})
        '
        'numImageCount
        '
        resources.ApplyResources(Me.numImageCount, "numImageCount")
        Me.numImageCount.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.numImageCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numImageCount.Name = "numImageCount"
        Me.numImageCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'grbBrightness
        '
        Me.grbBrightness.Controls.Add(Me.radX)
        Me.grbBrightness.Controls.Add(Me.radY)
        resources.ApplyResources(Me.grbBrightness, "grbBrightness")
        Me.grbBrightness.Name = "grbBrightness"
        Me.grbBrightness.TabStop = False
        '
        'radX
        '
        resources.ApplyResources(Me.radX, "radX")
        Me.radX.Checked = True
        Me.radX.Name = "radX"
        Me.radX.TabStop = True
        Me.radX.UseVisualStyleBackColor = True
        '
        'radY
        '
        resources.ApplyResources(Me.radY, "radY")
        Me.radY.Name = "radY"
        Me.radY.TabStop = True
        Me.radY.UseVisualStyleBackColor = True
        '
        'grbImageData
        '
        Me.grbImageData.Controls.Add(Me.radH)
        Me.grbImageData.Controls.Add(Me.radV)
        resources.ApplyResources(Me.grbImageData, "grbImageData")
        Me.grbImageData.Name = "grbImageData"
        Me.grbImageData.TabStop = False
        '
        'radH
        '
        resources.ApplyResources(Me.radH, "radH")
        Me.radH.Checked = True
        Me.radH.Name = "radH"
        Me.radH.TabStop = True
        Me.radH.UseVisualStyleBackColor = True
        '
        'radV
        '
        resources.ApplyResources(Me.radV, "radV")
        Me.radV.Name = "radV"
        Me.radV.UseVisualStyleBackColor = True
        '
        'lblSamplingLineLabel
        '
        resources.ApplyResources(Me.lblSamplingLineLabel, "lblSamplingLineLabel")
        Me.lblSamplingLineLabel.Name = "lblSamplingLineLabel"
        '
        'lblImageCountLabel
        '
        resources.ApplyResources(Me.lblImageCountLabel, "lblImageCountLabel")
        Me.lblImageCountLabel.Name = "lblImageCountLabel"
        '
        'btnGetImageData
        '
        resources.ApplyResources(Me.btnGetImageData, "btnGetImageData")
        Me.btnGetImageData.Name = "btnGetImageData"
        Me.btnGetImageData.UseVisualStyleBackColor = True
        '
        'tbpReceiveText
        '
        resources.ApplyResources(Me.tbpReceiveText, "tbpReceiveText")
        Me.tbpReceiveText.BackColor = System.Drawing.SystemColors.Control
        Me.tbpReceiveText.Controls.Add(Me.btnClearReceiveText)
        Me.tbpReceiveText.Controls.Add(Me.txtLogReceiveText)
        Me.tbpReceiveText.Controls.Add(Me.gpbReceiveText)
        Me.tbpReceiveText.Name = "tbpReceiveText"
        '
        'btnClearReceiveText
        '
        resources.ApplyResources(Me.btnClearReceiveText, "btnClearReceiveText")
        Me.btnClearReceiveText.Name = "btnClearReceiveText"
        Me.btnClearReceiveText.UseVisualStyleBackColor = True
        '
        'txtLogReceiveText
        '
        resources.ApplyResources(Me.txtLogReceiveText, "txtLogReceiveText")
        Me.txtLogReceiveText.Name = "txtLogReceiveText"
        '
        'gpbReceiveText
        '
        Me.gpbReceiveText.Controls.Add(Me.btnSendReceiveText)
        Me.gpbReceiveText.Controls.Add(Me.lblCommandReceiveText)
        Me.gpbReceiveText.Controls.Add(Me.txtCommandReceiveText)
        resources.ApplyResources(Me.gpbReceiveText, "gpbReceiveText")
        Me.gpbReceiveText.Name = "gpbReceiveText"
        Me.gpbReceiveText.TabStop = False
        '
        'btnSendReceiveText
        '
        resources.ApplyResources(Me.btnSendReceiveText, "btnSendReceiveText")
        Me.btnSendReceiveText.Name = "btnSendReceiveText"
        Me.btnSendReceiveText.UseVisualStyleBackColor = True
        '
        'lblCommandReceiveText
        '
        resources.ApplyResources(Me.lblCommandReceiveText, "lblCommandReceiveText")
        Me.lblCommandReceiveText.Name = "lblCommandReceiveText"
        '
        'txtCommandReceiveText
        '
        resources.ApplyResources(Me.txtCommandReceiveText, "txtCommandReceiveText")
        Me.txtCommandReceiveText.Name = "txtCommandReceiveText"
        '
        'tbpSendFile
        '
        resources.ApplyResources(Me.tbpSendFile, "tbpSendFile")
        Me.tbpSendFile.BackColor = System.Drawing.SystemColors.Control
        Me.tbpSendFile.Controls.Add(Me.btnClearSendFile)
        Me.tbpSendFile.Controls.Add(Me.txtLogSendFile)
        Me.tbpSendFile.Controls.Add(Me.gpbSendFile)
        Me.tbpSendFile.Name = "tbpSendFile"
        '
        'btnClearSendFile
        '
        resources.ApplyResources(Me.btnClearSendFile, "btnClearSendFile")
        Me.btnClearSendFile.Name = "btnClearSendFile"
        Me.btnClearSendFile.UseVisualStyleBackColor = True
        '
        'txtLogSendFile
        '
        resources.ApplyResources(Me.txtLogSendFile, "txtLogSendFile")
        Me.txtLogSendFile.Name = "txtLogSendFile"
        '
        'gpbSendFile
        '
        Me.gpbSendFile.BackColor = System.Drawing.Color.Transparent
        Me.gpbSendFile.Controls.Add(Me.btnSendSendFile)
        Me.gpbSendFile.Controls.Add(Me.lblFileSendFile)
        Me.gpbSendFile.Controls.Add(Me.lblCommandSendFile)
        Me.gpbSendFile.Controls.Add(Me.txtSendFile)
        Me.gpbSendFile.Controls.Add(Me.btnBrowseSendFile)
        Me.gpbSendFile.Controls.Add(Me.txtCommandSendFile)
        resources.ApplyResources(Me.gpbSendFile, "gpbSendFile")
        Me.gpbSendFile.Name = "gpbSendFile"
        Me.gpbSendFile.TabStop = False
        '
        'btnSendSendFile
        '
        resources.ApplyResources(Me.btnSendSendFile, "btnSendSendFile")
        Me.btnSendSendFile.Name = "btnSendSendFile"
        Me.btnSendSendFile.UseVisualStyleBackColor = True
        '
        'lblFileSendFile
        '
        resources.ApplyResources(Me.lblFileSendFile, "lblFileSendFile")
        Me.lblFileSendFile.Name = "lblFileSendFile"
        '
        'lblCommandSendFile
        '
        resources.ApplyResources(Me.lblCommandSendFile, "lblCommandSendFile")
        Me.lblCommandSendFile.Name = "lblCommandSendFile"
        '
        'txtSendFile
        '
        resources.ApplyResources(Me.txtSendFile, "txtSendFile")
        Me.txtSendFile.Name = "txtSendFile"
        '
        'btnBrowseSendFile
        '
        resources.ApplyResources(Me.btnBrowseSendFile, "btnBrowseSendFile")
        Me.btnBrowseSendFile.Name = "btnBrowseSendFile"
        Me.btnBrowseSendFile.UseVisualStyleBackColor = True
        '
        'txtCommandSendFile
        '
        resources.ApplyResources(Me.txtCommandSendFile, "txtCommandSendFile")
        Me.txtCommandSendFile.Name = "txtCommandSendFile"
        '
        'tbpReceiveBinary
        '
        resources.ApplyResources(Me.tbpReceiveBinary, "tbpReceiveBinary")
        Me.tbpReceiveBinary.BackColor = System.Drawing.SystemColors.Control
        Me.tbpReceiveBinary.Controls.Add(Me.txtLogReceiveBinary)
        Me.tbpReceiveBinary.Controls.Add(Me.btnClearReceiveBinary)
        Me.tbpReceiveBinary.Controls.Add(Me.gpbReceiveBinary)
        Me.tbpReceiveBinary.Name = "tbpReceiveBinary"
        '
        'txtLogReceiveBinary
        '
        resources.ApplyResources(Me.txtLogReceiveBinary, "txtLogReceiveBinary")
        Me.txtLogReceiveBinary.Name = "txtLogReceiveBinary"
        '
        'btnClearReceiveBinary
        '
        resources.ApplyResources(Me.btnClearReceiveBinary, "btnClearReceiveBinary")
        Me.btnClearReceiveBinary.Name = "btnClearReceiveBinary"
        Me.btnClearReceiveBinary.UseVisualStyleBackColor = True
        '
        'gpbReceiveBinary
        '
        Me.gpbReceiveBinary.Controls.Add(Me.txtCommandReceiveBinary)
        Me.gpbReceiveBinary.Controls.Add(Me.btnSendReceiveBinary)
        Me.gpbReceiveBinary.Controls.Add(Me.lblOutput)
        Me.gpbReceiveBinary.Controls.Add(Me.txtOutput)
        Me.gpbReceiveBinary.Controls.Add(Me.btnBrowseReceiveBinary)
        Me.gpbReceiveBinary.Controls.Add(Me.lblCommandReceiveBinary)
        resources.ApplyResources(Me.gpbReceiveBinary, "gpbReceiveBinary")
        Me.gpbReceiveBinary.Name = "gpbReceiveBinary"
        Me.gpbReceiveBinary.TabStop = False
        '
        'txtCommandReceiveBinary
        '
        resources.ApplyResources(Me.txtCommandReceiveBinary, "txtCommandReceiveBinary")
        Me.txtCommandReceiveBinary.Name = "txtCommandReceiveBinary"
        '
        'btnSendReceiveBinary
        '
        resources.ApplyResources(Me.btnSendReceiveBinary, "btnSendReceiveBinary")
        Me.btnSendReceiveBinary.Name = "btnSendReceiveBinary"
        Me.btnSendReceiveBinary.UseVisualStyleBackColor = True
        '
        'lblOutput
        '
        resources.ApplyResources(Me.lblOutput, "lblOutput")
        Me.lblOutput.Name = "lblOutput"
        '
        'txtOutput
        '
        resources.ApplyResources(Me.txtOutput, "txtOutput")
        Me.txtOutput.Name = "txtOutput"
        '
        'btnBrowseReceiveBinary
        '
        resources.ApplyResources(Me.btnBrowseReceiveBinary, "btnBrowseReceiveBinary")
        Me.btnBrowseReceiveBinary.Name = "btnBrowseReceiveBinary"
        Me.btnBrowseReceiveBinary.UseVisualStyleBackColor = True
        '
        'lblCommandReceiveBinary
        '
        resources.ApplyResources(Me.lblCommandReceiveBinary, "lblCommandReceiveBinary")
        Me.lblCommandReceiveBinary.Name = "lblCommandReceiveBinary"
        '
        'uctMaintenance
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tabMaintenance)
        Me.Name = "uctMaintenance"
        CType(Me.numDrivingValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbSelectMotor.ResumeLayout(False)
        Me.grbSelectMotor.PerformLayout()
        Me.tabMaintenance.ResumeLayout(False)
        Me.tbpMotorDriving.ResumeLayout(False)
        Me.tbpMotorDriving.PerformLayout()
        Me.tbpLuminanceWaveform.ResumeLayout(False)
        Me.tbpLuminanceWaveform.PerformLayout()
        Me.grbAutomaticBrightnessAdjustment.ResumeLayout(False)
        Me.grbAutomaticBrightnessAdjustment.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grbDisplay.ResumeLayout(False)
        Me.grbDisplay.PerformLayout()
        CType(Me.chaImageData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numSamplingLine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numImageCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbBrightness.ResumeLayout(False)
        Me.grbBrightness.PerformLayout()
        Me.grbImageData.ResumeLayout(False)
        Me.grbImageData.PerformLayout()
        Me.tbpReceiveText.ResumeLayout(False)
        Me.tbpReceiveText.PerformLayout()
        Me.gpbReceiveText.ResumeLayout(False)
        Me.gpbReceiveText.PerformLayout()
        Me.tbpSendFile.ResumeLayout(False)
        Me.tbpSendFile.PerformLayout()
        Me.gpbSendFile.ResumeLayout(False)
        Me.gpbSendFile.PerformLayout()
        Me.tbpReceiveBinary.ResumeLayout(False)
        Me.tbpReceiveBinary.PerformLayout()
        Me.gpbReceiveBinary.ResumeLayout(False)
        Me.gpbReceiveBinary.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFrameBorderBottom As System.Windows.Forms.Label
    Friend WithEvents lblFrameBorderTop As System.Windows.Forms.Label
    Friend WithEvents lblFrameBorderCenter As System.Windows.Forms.Label
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents pnlOperationSplicerCapture As System.Windows.Forms.Panel
    Friend WithEvents radZr As System.Windows.Forms.RadioButton
    Friend WithEvents radZl As System.Windows.Forms.RadioButton
    Friend WithEvents radVrx As System.Windows.Forms.RadioButton
    Friend WithEvents radVly As System.Windows.Forms.RadioButton
    Friend WithEvents radMsx As System.Windows.Forms.RadioButton
    Friend WithEvents radMsy As System.Windows.Forms.RadioButton
    Friend WithEvents btnInitializing As System.Windows.Forms.Button
    Friend WithEvents btnPlusUm As System.Windows.Forms.Button
    Friend WithEvents btnPlusPulse As System.Windows.Forms.Button
    Friend WithEvents btnMinusUm As System.Windows.Forms.Button
    Friend WithEvents btnMinusPulse As System.Windows.Forms.Button
    Friend WithEvents lblForward As System.Windows.Forms.Label
    Friend WithEvents lblReverse As System.Windows.Forms.Label
    Friend WithEvents grbSelectMotor As System.Windows.Forms.GroupBox
    Friend WithEvents numDrivingValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents tabMaintenance As System.Windows.Forms.TabControl
    Friend WithEvents tbpMotorDriving As System.Windows.Forms.TabPage
    Friend WithEvents tbpLuminanceWaveform As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chaImageData As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents lblLuminanceDetail As System.Windows.Forms.Label
    Friend WithEvents numSamplingLine As System.Windows.Forms.NumericUpDown
    Friend WithEvents numImageCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents grbBrightness As System.Windows.Forms.GroupBox
    Friend WithEvents radX As System.Windows.Forms.RadioButton
    Friend WithEvents radY As System.Windows.Forms.RadioButton
    Friend WithEvents grbImageData As System.Windows.Forms.GroupBox
    Friend WithEvents radH As System.Windows.Forms.RadioButton
    Friend WithEvents radV As System.Windows.Forms.RadioButton
    Friend WithEvents lblSamplingLineLabel As System.Windows.Forms.Label
    Friend WithEvents lblImageCountLabel As System.Windows.Forms.Label
    Friend WithEvents chkValueK As System.Windows.Forms.CheckBox
    Friend WithEvents btnGetImageData As System.Windows.Forms.Button
    Friend WithEvents txtBrightness As System.Windows.Forms.TextBox
    Friend WithEvents btnBrightness As System.Windows.Forms.Button
    Friend WithEvents grbDisplay As System.Windows.Forms.GroupBox
    Friend WithEvents radDifferential As System.Windows.Forms.RadioButton
    Friend WithEvents radLuminance As System.Windows.Forms.RadioButton
    Friend WithEvents radDifference As System.Windows.Forms.RadioButton
    Friend WithEvents lblDifferentialDetail As System.Windows.Forms.Label
    Friend WithEvents lblValueK As System.Windows.Forms.Label
    Friend WithEvents lblLineCcd As System.Windows.Forms.Label
    Friend WithEvents tbpReceiveText As System.Windows.Forms.TabPage
    Friend WithEvents btnClearReceiveText As System.Windows.Forms.Button
    Friend WithEvents txtLogReceiveText As System.Windows.Forms.TextBox
    Friend WithEvents gpbReceiveText As System.Windows.Forms.GroupBox
    Friend WithEvents btnSendReceiveText As System.Windows.Forms.Button
    Friend WithEvents lblCommandReceiveText As System.Windows.Forms.Label
    Friend WithEvents txtCommandReceiveText As System.Windows.Forms.TextBox
    Friend WithEvents tbpSendFile As System.Windows.Forms.TabPage
    Friend WithEvents btnClearSendFile As System.Windows.Forms.Button
    Friend WithEvents txtLogSendFile As System.Windows.Forms.TextBox
    Friend WithEvents gpbSendFile As System.Windows.Forms.GroupBox
    Friend WithEvents btnSendSendFile As System.Windows.Forms.Button
    Friend WithEvents lblFileSendFile As System.Windows.Forms.Label
    Friend WithEvents lblCommandSendFile As System.Windows.Forms.Label
    Friend WithEvents txtSendFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseSendFile As System.Windows.Forms.Button
    Friend WithEvents txtCommandSendFile As System.Windows.Forms.TextBox
    Friend WithEvents tbpReceiveBinary As System.Windows.Forms.TabPage
    Friend WithEvents txtLogReceiveBinary As System.Windows.Forms.TextBox
    Friend WithEvents btnClearReceiveBinary As System.Windows.Forms.Button
    Friend WithEvents gpbReceiveBinary As System.Windows.Forms.GroupBox
    Friend WithEvents txtCommandReceiveBinary As System.Windows.Forms.TextBox
    Friend WithEvents btnSendReceiveBinary As System.Windows.Forms.Button
    Friend WithEvents lblOutput As System.Windows.Forms.Label
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseReceiveBinary As System.Windows.Forms.Button
    Friend WithEvents lblCommandReceiveBinary As System.Windows.Forms.Label
    Friend WithEvents fbdOutputReceiveBinary As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents grbAutomaticBrightnessAdjustment As System.Windows.Forms.GroupBox
End Class
