<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectionHistoryDetailPlus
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnectionHistoryDetailPlus))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblLabelName = New System.Windows.Forms.Label()
        Me.lblLabelCoreOffset = New System.Windows.Forms.Label()
        Me.lblLabelCoreAngleTo = New System.Windows.Forms.Label()
        Me.lblLabelEstimatedLoss = New System.Windows.Forms.Label()
        Me.lblCoreAngleBefore = New System.Windows.Forms.Label()
        Me.lblLabelCleaveAngle = New System.Windows.Forms.Label()
        Me.lblLabelFiberOffset = New System.Windows.Forms.Label()
        Me.lblLabelCoreAngle = New System.Windows.Forms.Label()
        Me.lblLabelMemo = New System.Windows.Forms.Label()
        Me.lblFiberOffset = New System.Windows.Forms.Label()
        Me.lblCleaveAngleR = New System.Windows.Forms.Label()
        Me.lblEstimatedLoss = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblCoreAngle = New System.Windows.Forms.Label()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.lblErrInfo = New System.Windows.Forms.Label()
        Me.lblCoreOffset = New System.Windows.Forms.Label()
        Me.lblLabelCleaveAngleUnit = New System.Windows.Forms.Label()
        Me.lblLabelCoreOffsetUnit = New System.Windows.Forms.Label()
        Me.lblLabelFiberOffsetUnit = New System.Windows.Forms.Label()
        Me.lblLabelCoreAngleUnit = New System.Windows.Forms.Label()
        Me.lblLabelEstimatedLossUnit = New System.Windows.Forms.Label()
        Me.lblCleaveAngleL = New System.Windows.Forms.Label()
        Me.lblLabelL = New System.Windows.Forms.Label()
        Me.lblLabelR = New System.Windows.Forms.Label()
        Me.lblFiberOffsetBefore = New System.Windows.Forms.Label()
        Me.lblLabelFiberOffsetTo = New System.Windows.Forms.Label()
        Me.lblLabelConcentricity = New System.Windows.Forms.Label()
        Me.lblConcentricityR = New System.Windows.Forms.Label()
        Me.lblLabelConcentricityUnit = New System.Windows.Forms.Label()
        Me.lblConcentricityL = New System.Windows.Forms.Label()
        Me.lblLabelConcentricityL = New System.Windows.Forms.Label()
        Me.lblLabelConcentricityR = New System.Windows.Forms.Label()
        Me.lblLabelTemperature = New System.Windows.Forms.Label()
        Me.lblTemperature = New System.Windows.Forms.Label()
        Me.lblLabelTemperatureUnit = New System.Windows.Forms.Label()
        Me.lblLabelAirPressure = New System.Windows.Forms.Label()
        Me.lblAirPressure = New System.Windows.Forms.Label()
        Me.lblLabelAirPressureUnit = New System.Windows.Forms.Label()
        Me.lblLabelPowerSupply = New System.Windows.Forms.Label()
        Me.lblPowerSupply = New System.Windows.Forms.Label()
        Me.lblLabelArcCount = New System.Windows.Forms.Label()
        Me.lblArcCount = New System.Windows.Forms.Label()
        Me.lblLabelArcCountUnit = New System.Windows.Forms.Label()
        Me.lblImageSize = New System.Windows.Forms.Label()
        Me.lblLabelImageSize = New System.Windows.Forms.Label()
        Me.lblImageName = New System.Windows.Forms.Label()
        Me.lblLabelImageName = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.pnlImageHistory = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblRight = New System.Windows.Forms.Label()
        Me.lblLeft = New System.Windows.Forms.Label()
        Me.bgwUpdateData = New System.ComponentModel.BackgroundWorker()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlImageHistory.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelName)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelCoreOffset)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelCoreAngleTo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelEstimatedLoss)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblCoreAngleBefore)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelCleaveAngle)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelFiberOffset)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelCoreAngle)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelMemo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblFiberOffset)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblCleaveAngleR)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblEstimatedLoss)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblName)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblCoreAngle)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblMemo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblErrInfo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblCoreOffset)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelCleaveAngleUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelCoreOffsetUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelFiberOffsetUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelCoreAngleUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelEstimatedLossUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblCleaveAngleL)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelL)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelR)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblFiberOffsetBefore)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelFiberOffsetTo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelConcentricity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblConcentricityR)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelConcentricityUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblConcentricityL)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelConcentricityL)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelConcentricityR)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelTemperature)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTemperature)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelTemperatureUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelAirPressure)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAirPressure)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelAirPressureUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelPowerSupply)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPowerSupply)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelArcCount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblArcCount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblLabelArcCountUnit)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblImageSize)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblLabelImageSize)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblImageName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblLabelImageName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnNext)
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlImageHistory)
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        '
        'lblLabelName
        '
        resources.ApplyResources(Me.lblLabelName, "lblLabelName")
        Me.lblLabelName.Name = "lblLabelName"
        '
        'lblLabelCoreOffset
        '
        resources.ApplyResources(Me.lblLabelCoreOffset, "lblLabelCoreOffset")
        Me.lblLabelCoreOffset.Name = "lblLabelCoreOffset"
        '
        'lblLabelCoreAngleTo
        '
        resources.ApplyResources(Me.lblLabelCoreAngleTo, "lblLabelCoreAngleTo")
        Me.lblLabelCoreAngleTo.Name = "lblLabelCoreAngleTo"
        '
        'lblLabelEstimatedLoss
        '
        resources.ApplyResources(Me.lblLabelEstimatedLoss, "lblLabelEstimatedLoss")
        Me.lblLabelEstimatedLoss.Name = "lblLabelEstimatedLoss"
        '
        'lblCoreAngleBefore
        '
        Me.lblCoreAngleBefore.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblCoreAngleBefore, "lblCoreAngleBefore")
        Me.lblCoreAngleBefore.Name = "lblCoreAngleBefore"
        '
        'lblLabelCleaveAngle
        '
        resources.ApplyResources(Me.lblLabelCleaveAngle, "lblLabelCleaveAngle")
        Me.lblLabelCleaveAngle.Name = "lblLabelCleaveAngle"
        '
        'lblLabelFiberOffset
        '
        resources.ApplyResources(Me.lblLabelFiberOffset, "lblLabelFiberOffset")
        Me.lblLabelFiberOffset.Name = "lblLabelFiberOffset"
        '
        'lblLabelCoreAngle
        '
        resources.ApplyResources(Me.lblLabelCoreAngle, "lblLabelCoreAngle")
        Me.lblLabelCoreAngle.Name = "lblLabelCoreAngle"
        '
        'lblLabelMemo
        '
        resources.ApplyResources(Me.lblLabelMemo, "lblLabelMemo")
        Me.lblLabelMemo.Name = "lblLabelMemo"
        '
        'lblFiberOffset
        '
        Me.lblFiberOffset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblFiberOffset, "lblFiberOffset")
        Me.lblFiberOffset.Name = "lblFiberOffset"
        '
        'lblCleaveAngleR
        '
        Me.lblCleaveAngleR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblCleaveAngleR, "lblCleaveAngleR")
        Me.lblCleaveAngleR.Name = "lblCleaveAngleR"
        '
        'lblEstimatedLoss
        '
        Me.lblEstimatedLoss.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblEstimatedLoss, "lblEstimatedLoss")
        Me.lblEstimatedLoss.Name = "lblEstimatedLoss"
        '
        'lblName
        '
        Me.lblName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.Name = "lblName"
        '
        'lblCoreAngle
        '
        Me.lblCoreAngle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblCoreAngle, "lblCoreAngle")
        Me.lblCoreAngle.Name = "lblCoreAngle"
        '
        'lblMemo
        '
        Me.lblMemo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblMemo, "lblMemo")
        Me.lblMemo.Name = "lblMemo"
        '
        'lblErrInfo
        '
        Me.lblErrInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblErrInfo, "lblErrInfo")
        Me.lblErrInfo.Name = "lblErrInfo"
        '
        'lblCoreOffset
        '
        Me.lblCoreOffset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblCoreOffset, "lblCoreOffset")
        Me.lblCoreOffset.Name = "lblCoreOffset"
        '
        'lblLabelCleaveAngleUnit
        '
        resources.ApplyResources(Me.lblLabelCleaveAngleUnit, "lblLabelCleaveAngleUnit")
        Me.lblLabelCleaveAngleUnit.Name = "lblLabelCleaveAngleUnit"
        '
        'lblLabelCoreOffsetUnit
        '
        resources.ApplyResources(Me.lblLabelCoreOffsetUnit, "lblLabelCoreOffsetUnit")
        Me.lblLabelCoreOffsetUnit.Name = "lblLabelCoreOffsetUnit"
        '
        'lblLabelFiberOffsetUnit
        '
        resources.ApplyResources(Me.lblLabelFiberOffsetUnit, "lblLabelFiberOffsetUnit")
        Me.lblLabelFiberOffsetUnit.Name = "lblLabelFiberOffsetUnit"
        '
        'lblLabelCoreAngleUnit
        '
        resources.ApplyResources(Me.lblLabelCoreAngleUnit, "lblLabelCoreAngleUnit")
        Me.lblLabelCoreAngleUnit.Name = "lblLabelCoreAngleUnit"
        '
        'lblLabelEstimatedLossUnit
        '
        resources.ApplyResources(Me.lblLabelEstimatedLossUnit, "lblLabelEstimatedLossUnit")
        Me.lblLabelEstimatedLossUnit.Name = "lblLabelEstimatedLossUnit"
        '
        'lblCleaveAngleL
        '
        Me.lblCleaveAngleL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblCleaveAngleL, "lblCleaveAngleL")
        Me.lblCleaveAngleL.Name = "lblCleaveAngleL"
        '
        'lblLabelL
        '
        resources.ApplyResources(Me.lblLabelL, "lblLabelL")
        Me.lblLabelL.Name = "lblLabelL"
        '
        'lblLabelR
        '
        resources.ApplyResources(Me.lblLabelR, "lblLabelR")
        Me.lblLabelR.Name = "lblLabelR"
        '
        'lblFiberOffsetBefore
        '
        Me.lblFiberOffsetBefore.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblFiberOffsetBefore, "lblFiberOffsetBefore")
        Me.lblFiberOffsetBefore.Name = "lblFiberOffsetBefore"
        '
        'lblLabelFiberOffsetTo
        '
        resources.ApplyResources(Me.lblLabelFiberOffsetTo, "lblLabelFiberOffsetTo")
        Me.lblLabelFiberOffsetTo.Name = "lblLabelFiberOffsetTo"
        '
        'lblLabelConcentricity
        '
        resources.ApplyResources(Me.lblLabelConcentricity, "lblLabelConcentricity")
        Me.lblLabelConcentricity.Name = "lblLabelConcentricity"
        '
        'lblConcentricityR
        '
        Me.lblConcentricityR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblConcentricityR, "lblConcentricityR")
        Me.lblConcentricityR.Name = "lblConcentricityR"
        '
        'lblLabelConcentricityUnit
        '
        resources.ApplyResources(Me.lblLabelConcentricityUnit, "lblLabelConcentricityUnit")
        Me.lblLabelConcentricityUnit.Name = "lblLabelConcentricityUnit"
        '
        'lblConcentricityL
        '
        Me.lblConcentricityL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblConcentricityL, "lblConcentricityL")
        Me.lblConcentricityL.Name = "lblConcentricityL"
        '
        'lblLabelConcentricityL
        '
        resources.ApplyResources(Me.lblLabelConcentricityL, "lblLabelConcentricityL")
        Me.lblLabelConcentricityL.Name = "lblLabelConcentricityL"
        '
        'lblLabelConcentricityR
        '
        resources.ApplyResources(Me.lblLabelConcentricityR, "lblLabelConcentricityR")
        Me.lblLabelConcentricityR.Name = "lblLabelConcentricityR"
        '
        'lblLabelTemperature
        '
        resources.ApplyResources(Me.lblLabelTemperature, "lblLabelTemperature")
        Me.lblLabelTemperature.Name = "lblLabelTemperature"
        '
        'lblTemperature
        '
        Me.lblTemperature.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblTemperature, "lblTemperature")
        Me.lblTemperature.Name = "lblTemperature"
        '
        'lblLabelTemperatureUnit
        '
        resources.ApplyResources(Me.lblLabelTemperatureUnit, "lblLabelTemperatureUnit")
        Me.lblLabelTemperatureUnit.Name = "lblLabelTemperatureUnit"
        '
        'lblLabelAirPressure
        '
        resources.ApplyResources(Me.lblLabelAirPressure, "lblLabelAirPressure")
        Me.lblLabelAirPressure.Name = "lblLabelAirPressure"
        '
        'lblAirPressure
        '
        Me.lblAirPressure.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblAirPressure, "lblAirPressure")
        Me.lblAirPressure.Name = "lblAirPressure"
        '
        'lblLabelAirPressureUnit
        '
        resources.ApplyResources(Me.lblLabelAirPressureUnit, "lblLabelAirPressureUnit")
        Me.lblLabelAirPressureUnit.Name = "lblLabelAirPressureUnit"
        '
        'lblLabelPowerSupply
        '
        resources.ApplyResources(Me.lblLabelPowerSupply, "lblLabelPowerSupply")
        Me.lblLabelPowerSupply.Name = "lblLabelPowerSupply"
        '
        'lblPowerSupply
        '
        Me.lblPowerSupply.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblPowerSupply, "lblPowerSupply")
        Me.lblPowerSupply.Name = "lblPowerSupply"
        '
        'lblLabelArcCount
        '
        resources.ApplyResources(Me.lblLabelArcCount, "lblLabelArcCount")
        Me.lblLabelArcCount.Name = "lblLabelArcCount"
        '
        'lblArcCount
        '
        Me.lblArcCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblArcCount, "lblArcCount")
        Me.lblArcCount.Name = "lblArcCount"
        '
        'lblLabelArcCountUnit
        '
        resources.ApplyResources(Me.lblLabelArcCountUnit, "lblLabelArcCountUnit")
        Me.lblLabelArcCountUnit.Name = "lblLabelArcCountUnit"
        '
        'lblImageSize
        '
        resources.ApplyResources(Me.lblImageSize, "lblImageSize")
        Me.lblImageSize.Name = "lblImageSize"
        '
        'lblLabelImageSize
        '
        resources.ApplyResources(Me.lblLabelImageSize, "lblLabelImageSize")
        Me.lblLabelImageSize.Name = "lblLabelImageSize"
        '
        'lblImageName
        '
        resources.ApplyResources(Me.lblImageName, "lblImageName")
        Me.lblImageName.Name = "lblImageName"
        '
        'lblLabelImageName
        '
        resources.ApplyResources(Me.lblLabelImageName, "lblLabelImageName")
        Me.lblLabelImageName.Name = "lblLabelImageName"
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'pnlImageHistory
        '
        Me.pnlImageHistory.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.pnlImageHistory, "pnlImageHistory")
        Me.pnlImageHistory.Controls.Add(Me.Label3)
        Me.pnlImageHistory.Controls.Add(Me.Label1)
        Me.pnlImageHistory.Controls.Add(Me.Label4)
        Me.pnlImageHistory.Controls.Add(Me.lblRight)
        Me.pnlImageHistory.Controls.Add(Me.lblLeft)
        Me.pnlImageHistory.Name = "pnlImageHistory"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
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
        'bgwUpdateData
        '
        Me.bgwUpdateData.WorkerReportsProgress = True
        Me.bgwUpdateData.WorkerSupportsCancellation = True
        '
        'frmConnectionHistoryDetailPlus
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnectionHistoryDetailPlus"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlImageHistory.ResumeLayout(False)
        Me.pnlImageHistory.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLabelEstimatedLossUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelCoreAngleUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelFiberOffsetUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelCoreOffsetUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelCleaveAngleUnit As System.Windows.Forms.Label
    Friend WithEvents lblCoreOffset As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblCoreAngle As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblEstimatedLoss As System.Windows.Forms.Label
    Friend WithEvents lblCleaveAngleR As System.Windows.Forms.Label
    Friend WithEvents lblFiberOffset As System.Windows.Forms.Label
    Friend WithEvents lblLabelMemo As System.Windows.Forms.Label
    Friend WithEvents lblLabelCoreAngle As System.Windows.Forms.Label
    Friend WithEvents lblLabelFiberOffset As System.Windows.Forms.Label
    Friend WithEvents lblLabelEstimatedLoss As System.Windows.Forms.Label
    Friend WithEvents lblLabelName As System.Windows.Forms.Label
    Friend WithEvents lblLabelCoreOffset As System.Windows.Forms.Label
    Friend WithEvents lblLabelCleaveAngle As System.Windows.Forms.Label
    Friend WithEvents lblCleaveAngleL As System.Windows.Forms.Label
    Friend WithEvents lblLabelL As System.Windows.Forms.Label
    Friend WithEvents lblLabelR As System.Windows.Forms.Label
    Friend WithEvents lblFiberOffsetBefore As System.Windows.Forms.Label
    Friend WithEvents lblLabelFiberOffsetTo As System.Windows.Forms.Label
    Friend WithEvents lblConcentricityL As System.Windows.Forms.Label
    Friend WithEvents lblLabelConcentricityUnit As System.Windows.Forms.Label
    Friend WithEvents lblConcentricityR As System.Windows.Forms.Label
    Friend WithEvents lblLabelConcentricity As System.Windows.Forms.Label
    Friend WithEvents lblTemperature As System.Windows.Forms.Label
    Friend WithEvents lblLabelTemperature As System.Windows.Forms.Label
    Friend WithEvents lblLabelTemperatureUnit As System.Windows.Forms.Label
    Friend WithEvents lblLabelAirPressureUnit As System.Windows.Forms.Label
    Friend WithEvents lblAirPressure As System.Windows.Forms.Label
    Friend WithEvents lblLabelAirPressure As System.Windows.Forms.Label
    Friend WithEvents lblPowerSupply As System.Windows.Forms.Label
    Friend WithEvents lblLabelPowerSupply As System.Windows.Forms.Label
    Friend WithEvents lblLabelArcCountUnit As System.Windows.Forms.Label
    Friend WithEvents lblArcCount As System.Windows.Forms.Label
    Friend WithEvents lblLabelArcCount As System.Windows.Forms.Label
    Friend WithEvents lblLabelConcentricityR As System.Windows.Forms.Label
    Friend WithEvents lblLabelConcentricityL As System.Windows.Forms.Label
    Friend WithEvents lblLabelCoreAngleTo As System.Windows.Forms.Label
    Friend WithEvents lblCoreAngleBefore As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlImageHistory As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblImageSize As System.Windows.Forms.Label
    Friend WithEvents lblLabelImageSize As System.Windows.Forms.Label
    Friend WithEvents lblImageName As System.Windows.Forms.Label
    Friend WithEvents lblLabelImageName As System.Windows.Forms.Label
    Friend WithEvents bgwUpdateData As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblErrInfo As System.Windows.Forms.Label
End Class
