<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctHardware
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctHardware))
        Me.gpbHeaterFan = New System.Windows.Forms.GroupBox
        Me.lblFan2Status = New System.Windows.Forms.Label
        Me.lblLabelHt2 = New System.Windows.Forms.Label
        Me.lblLabelHt1 = New System.Windows.Forms.Label
        Me.lblFan1Status = New System.Windows.Forms.Label
        Me.gpbTemperaturePressure = New System.Windows.Forms.GroupBox
        Me.lblLabelF = New System.Windows.Forms.Label
        Me.lblDegF = New System.Windows.Forms.Label
        Me.lblLabelHpa = New System.Windows.Forms.Label
        Me.lblLabelC = New System.Windows.Forms.Label
        Me.lblAPressure = New System.Windows.Forms.Label
        Me.lblDegC = New System.Windows.Forms.Label
        Me.gpbPower = New System.Windows.Forms.GroupBox
        Me.lblLabelH12v = New System.Windows.Forms.Label
        Me.lblH12vPowerStatus = New System.Windows.Forms.Label
        Me.lblLabel5v33v = New System.Windows.Forms.Label
        Me.lbl5v33vPowerStatus = New System.Windows.Forms.Label
        Me.gpbBattery = New System.Windows.Forms.GroupBox
        Me.lblLabelDcV = New System.Windows.Forms.Label
        Me.lblLabelRemainingDc = New System.Windows.Forms.Label
        Me.lblLabelPercent = New System.Windows.Forms.Label
        Me.lblDCpercent = New System.Windows.Forms.Label
        Me.lblLabelDc = New System.Windows.Forms.Label
        Me.lblDCV = New System.Windows.Forms.Label
        Me.lblLabelAc = New System.Windows.Forms.Label
        Me.lblLabelAcV = New System.Windows.Forms.Label
        Me.lblACV = New System.Windows.Forms.Label
        Me.gpbArc = New System.Windows.Forms.GroupBox
        Me.lblArc = New System.Windows.Forms.Label
        Me.gpbLed = New System.Windows.Forms.GroupBox
        Me.lblLabelLedBry = New System.Windows.Forms.Label
        Me.lblLabelLedBrx = New System.Windows.Forms.Label
        Me.lblLedBrx = New System.Windows.Forms.Label
        Me.lblLedBry = New System.Windows.Forms.Label
        Me.lblLedHeater2Status = New System.Windows.Forms.Label
        Me.lblLedHeater1Status = New System.Windows.Forms.Label
        Me.lblLabelLedPower = New System.Windows.Forms.Label
        Me.lblLabelLedHt2 = New System.Windows.Forms.Label
        Me.lblLabelLedLedY = New System.Windows.Forms.Label
        Me.lblLabelLedHt1 = New System.Windows.Forms.Label
        Me.lblLedPowerStatus = New System.Windows.Forms.Label
        Me.lblLedLight1Status = New System.Windows.Forms.Label
        Me.lblLedVGrooveStatus = New System.Windows.Forms.Label
        Me.lblLedLight2Status = New System.Windows.Forms.Label
        Me.lblLabelLedVgroove = New System.Windows.Forms.Label
        Me.lblLabelLedLedX = New System.Windows.Forms.Label
        Me.gpbMotorPulse = New System.Windows.Forms.GroupBox
        Me.lblLabelMotorPulseMsx = New System.Windows.Forms.Label
        Me.lblLabelMotorPulseMsy = New System.Windows.Forms.Label
        Me.lblMotorPulseMsx = New System.Windows.Forms.Label
        Me.lblMotorPulseMsy = New System.Windows.Forms.Label
        Me.lblMotorPulseVx = New System.Windows.Forms.Label
        Me.lblLabelMotorPulseVx = New System.Windows.Forms.Label
        Me.lblMotorPulseVy = New System.Windows.Forms.Label
        Me.lblLabelMotorPulseVy = New System.Windows.Forms.Label
        Me.lblMotorPulseZr = New System.Windows.Forms.Label
        Me.lblMotorPulseZl = New System.Windows.Forms.Label
        Me.lblLabelMotorPulseZr = New System.Windows.Forms.Label
        Me.lblLabelMotorPulseZl = New System.Windows.Forms.Label
        Me.gpbHeaterControl = New System.Windows.Forms.GroupBox
        Me.lblHT4 = New System.Windows.Forms.Label
        Me.lblLabelHt2Outside = New System.Windows.Forms.Label
        Me.lblHT3 = New System.Windows.Forms.Label
        Me.lblLabelHt2Inside = New System.Windows.Forms.Label
        Me.lblHT2 = New System.Windows.Forms.Label
        Me.lblLabelHt1Inside = New System.Windows.Forms.Label
        Me.lblLabelHt1Outside = New System.Windows.Forms.Label
        Me.lblHT1 = New System.Windows.Forms.Label
        Me.gpbSensorInfo = New System.Windows.Forms.GroupBox
        Me.lblLabelWindshield = New System.Windows.Forms.Label
        Me.lblFO = New System.Windows.Forms.Label
        Me.lblLabelInclination = New System.Windows.Forms.Label
        Me.lblMonitor = New System.Windows.Forms.Label
        Me.lblLabelDcIn = New System.Windows.Forms.Label
        Me.lblLabelDcOut = New System.Windows.Forms.Label
        Me.lblDcIn = New System.Windows.Forms.Label
        Me.lblDcOut = New System.Windows.Forms.Label
        Me.gpbMotorSensor = New System.Windows.Forms.GroupBox
        Me.lblMotorSensorZl = New System.Windows.Forms.Label
        Me.lblMotorSensorZr = New System.Windows.Forms.Label
        Me.lblMotorSensorVy = New System.Windows.Forms.Label
        Me.lblMotorSensorVx = New System.Windows.Forms.Label
        Me.lblLabelMotorSensorZl = New System.Windows.Forms.Label
        Me.lblLabelMotorSensorZr = New System.Windows.Forms.Label
        Me.lblLabelMotorSensorVy = New System.Windows.Forms.Label
        Me.lblLabelMotorSensorVx = New System.Windows.Forms.Label
        Me.lblMotorSensorMsx = New System.Windows.Forms.Label
        Me.lblLabelMotorSensorMsy = New System.Windows.Forms.Label
        Me.lblMotorSensorMsy = New System.Windows.Forms.Label
        Me.lblLabelMotorSensorMsx = New System.Windows.Forms.Label
        Me.gpbHeaterClampSensor = New System.Windows.Forms.GroupBox
        Me.lblLabel1 = New System.Windows.Forms.Label
        Me.lblHeaterClamp4Status = New System.Windows.Forms.Label
        Me.lblLabel2 = New System.Windows.Forms.Label
        Me.lblHeaterClamp3Status = New System.Windows.Forms.Label
        Me.lblLabel3 = New System.Windows.Forms.Label
        Me.lblLabel4 = New System.Windows.Forms.Label
        Me.lblHeaterClamp2Status = New System.Windows.Forms.Label
        Me.lblHeaterClamp1Status = New System.Windows.Forms.Label
        Me.gpbSwitch = New System.Windows.Forms.GroupBox
        Me.lblLabelSwitchPower = New System.Windows.Forms.Label
        Me.lblLabelSwitchBatsu = New System.Windows.Forms.Label
        Me.lblSwitchInfo6Status = New System.Windows.Forms.Label
        Me.lblLabelSwitchMaru = New System.Windows.Forms.Label
        Me.lblLabelSwitchHt1 = New System.Windows.Forms.Label
        Me.lblLabelSwitchHt2 = New System.Windows.Forms.Label
        Me.lblLabelSwitchSel = New System.Windows.Forms.Label
        Me.lblSwitchInfo5Status = New System.Windows.Forms.Label
        Me.lblSwitchInfo1Status = New System.Windows.Forms.Label
        Me.lblSwitchInfo2Status = New System.Windows.Forms.Label
        Me.lblSwitchInfo4Status = New System.Windows.Forms.Label
        Me.lblSwitchInfo3Status = New System.Windows.Forms.Label
        Me.bgwUpdateData = New System.ComponentModel.BackgroundWorker
        Me.gpbHeaterFan.SuspendLayout()
        Me.gpbTemperaturePressure.SuspendLayout()
        Me.gpbPower.SuspendLayout()
        Me.gpbBattery.SuspendLayout()
        Me.gpbArc.SuspendLayout()
        Me.gpbLed.SuspendLayout()
        Me.gpbMotorPulse.SuspendLayout()
        Me.gpbHeaterControl.SuspendLayout()
        Me.gpbSensorInfo.SuspendLayout()
        Me.gpbMotorSensor.SuspendLayout()
        Me.gpbHeaterClampSensor.SuspendLayout()
        Me.gpbSwitch.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbHeaterFan
        '
        resources.ApplyResources(Me.gpbHeaterFan, "gpbHeaterFan")
        Me.gpbHeaterFan.Controls.Add(Me.lblFan2Status)
        Me.gpbHeaterFan.Controls.Add(Me.lblLabelHt2)
        Me.gpbHeaterFan.Controls.Add(Me.lblLabelHt1)
        Me.gpbHeaterFan.Controls.Add(Me.lblFan1Status)
        Me.gpbHeaterFan.Name = "gpbHeaterFan"
        Me.gpbHeaterFan.TabStop = False
        '
        'lblFan2Status
        '
        resources.ApplyResources(Me.lblFan2Status, "lblFan2Status")
        Me.lblFan2Status.BackColor = System.Drawing.Color.Gray
        Me.lblFan2Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFan2Status.Name = "lblFan2Status"
        '
        'lblLabelHt2
        '
        resources.ApplyResources(Me.lblLabelHt2, "lblLabelHt2")
        Me.lblLabelHt2.Name = "lblLabelHt2"
        '
        'lblLabelHt1
        '
        resources.ApplyResources(Me.lblLabelHt1, "lblLabelHt1")
        Me.lblLabelHt1.Name = "lblLabelHt1"
        '
        'lblFan1Status
        '
        resources.ApplyResources(Me.lblFan1Status, "lblFan1Status")
        Me.lblFan1Status.BackColor = System.Drawing.Color.Gray
        Me.lblFan1Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFan1Status.Name = "lblFan1Status"
        '
        'gpbTemperaturePressure
        '
        resources.ApplyResources(Me.gpbTemperaturePressure, "gpbTemperaturePressure")
        Me.gpbTemperaturePressure.Controls.Add(Me.lblLabelF)
        Me.gpbTemperaturePressure.Controls.Add(Me.lblDegF)
        Me.gpbTemperaturePressure.Controls.Add(Me.lblLabelHpa)
        Me.gpbTemperaturePressure.Controls.Add(Me.lblLabelC)
        Me.gpbTemperaturePressure.Controls.Add(Me.lblAPressure)
        Me.gpbTemperaturePressure.Controls.Add(Me.lblDegC)
        Me.gpbTemperaturePressure.Name = "gpbTemperaturePressure"
        Me.gpbTemperaturePressure.TabStop = False
        '
        'lblLabelF
        '
        resources.ApplyResources(Me.lblLabelF, "lblLabelF")
        Me.lblLabelF.Name = "lblLabelF"
        '
        'lblDegF
        '
        resources.ApplyResources(Me.lblDegF, "lblDegF")
        Me.lblDegF.BackColor = System.Drawing.Color.Transparent
        Me.lblDegF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDegF.Name = "lblDegF"
        '
        'lblLabelHpa
        '
        resources.ApplyResources(Me.lblLabelHpa, "lblLabelHpa")
        Me.lblLabelHpa.Name = "lblLabelHpa"
        '
        'lblLabelC
        '
        resources.ApplyResources(Me.lblLabelC, "lblLabelC")
        Me.lblLabelC.Name = "lblLabelC"
        '
        'lblAPressure
        '
        resources.ApplyResources(Me.lblAPressure, "lblAPressure")
        Me.lblAPressure.BackColor = System.Drawing.Color.Transparent
        Me.lblAPressure.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAPressure.Name = "lblAPressure"
        '
        'lblDegC
        '
        resources.ApplyResources(Me.lblDegC, "lblDegC")
        Me.lblDegC.BackColor = System.Drawing.Color.Transparent
        Me.lblDegC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDegC.Name = "lblDegC"
        '
        'gpbPower
        '
        resources.ApplyResources(Me.gpbPower, "gpbPower")
        Me.gpbPower.Controls.Add(Me.lblLabelH12v)
        Me.gpbPower.Controls.Add(Me.lblH12vPowerStatus)
        Me.gpbPower.Controls.Add(Me.lblLabel5v33v)
        Me.gpbPower.Controls.Add(Me.lbl5v33vPowerStatus)
        Me.gpbPower.Name = "gpbPower"
        Me.gpbPower.TabStop = False
        '
        'lblLabelH12v
        '
        resources.ApplyResources(Me.lblLabelH12v, "lblLabelH12v")
        Me.lblLabelH12v.Name = "lblLabelH12v"
        '
        'lblH12vPowerStatus
        '
        resources.ApplyResources(Me.lblH12vPowerStatus, "lblH12vPowerStatus")
        Me.lblH12vPowerStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblH12vPowerStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblH12vPowerStatus.Name = "lblH12vPowerStatus"
        '
        'lblLabel5v33v
        '
        resources.ApplyResources(Me.lblLabel5v33v, "lblLabel5v33v")
        Me.lblLabel5v33v.Name = "lblLabel5v33v"
        '
        'lbl5v33vPowerStatus
        '
        resources.ApplyResources(Me.lbl5v33vPowerStatus, "lbl5v33vPowerStatus")
        Me.lbl5v33vPowerStatus.BackColor = System.Drawing.Color.Transparent
        Me.lbl5v33vPowerStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl5v33vPowerStatus.Name = "lbl5v33vPowerStatus"
        '
        'gpbBattery
        '
        resources.ApplyResources(Me.gpbBattery, "gpbBattery")
        Me.gpbBattery.Controls.Add(Me.lblLabelDcV)
        Me.gpbBattery.Controls.Add(Me.lblLabelRemainingDc)
        Me.gpbBattery.Controls.Add(Me.lblLabelPercent)
        Me.gpbBattery.Controls.Add(Me.lblDCpercent)
        Me.gpbBattery.Controls.Add(Me.lblLabelDc)
        Me.gpbBattery.Controls.Add(Me.lblDCV)
        Me.gpbBattery.Controls.Add(Me.lblLabelAc)
        Me.gpbBattery.Controls.Add(Me.lblLabelAcV)
        Me.gpbBattery.Controls.Add(Me.lblACV)
        Me.gpbBattery.Name = "gpbBattery"
        Me.gpbBattery.TabStop = False
        '
        'lblLabelDcV
        '
        resources.ApplyResources(Me.lblLabelDcV, "lblLabelDcV")
        Me.lblLabelDcV.Name = "lblLabelDcV"
        '
        'lblLabelRemainingDc
        '
        resources.ApplyResources(Me.lblLabelRemainingDc, "lblLabelRemainingDc")
        Me.lblLabelRemainingDc.Name = "lblLabelRemainingDc"
        '
        'lblLabelPercent
        '
        resources.ApplyResources(Me.lblLabelPercent, "lblLabelPercent")
        Me.lblLabelPercent.Name = "lblLabelPercent"
        '
        'lblDCpercent
        '
        resources.ApplyResources(Me.lblDCpercent, "lblDCpercent")
        Me.lblDCpercent.BackColor = System.Drawing.Color.Transparent
        Me.lblDCpercent.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDCpercent.Name = "lblDCpercent"
        '
        'lblLabelDc
        '
        resources.ApplyResources(Me.lblLabelDc, "lblLabelDc")
        Me.lblLabelDc.Name = "lblLabelDc"
        '
        'lblDCV
        '
        resources.ApplyResources(Me.lblDCV, "lblDCV")
        Me.lblDCV.BackColor = System.Drawing.Color.Transparent
        Me.lblDCV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDCV.Name = "lblDCV"
        '
        'lblLabelAc
        '
        resources.ApplyResources(Me.lblLabelAc, "lblLabelAc")
        Me.lblLabelAc.Name = "lblLabelAc"
        '
        'lblLabelAcV
        '
        resources.ApplyResources(Me.lblLabelAcV, "lblLabelAcV")
        Me.lblLabelAcV.Name = "lblLabelAcV"
        '
        'lblACV
        '
        resources.ApplyResources(Me.lblACV, "lblACV")
        Me.lblACV.BackColor = System.Drawing.Color.Transparent
        Me.lblACV.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblACV.Name = "lblACV"
        '
        'gpbArc
        '
        resources.ApplyResources(Me.gpbArc, "gpbArc")
        Me.gpbArc.Controls.Add(Me.lblArc)
        Me.gpbArc.Name = "gpbArc"
        Me.gpbArc.TabStop = False
        '
        'lblArc
        '
        resources.ApplyResources(Me.lblArc, "lblArc")
        Me.lblArc.BackColor = System.Drawing.Color.Gray
        Me.lblArc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArc.Name = "lblArc"
        '
        'gpbLed
        '
        resources.ApplyResources(Me.gpbLed, "gpbLed")
        Me.gpbLed.Controls.Add(Me.lblLabelLedBry)
        Me.gpbLed.Controls.Add(Me.lblLabelLedBrx)
        Me.gpbLed.Controls.Add(Me.lblLedBrx)
        Me.gpbLed.Controls.Add(Me.lblLedBry)
        Me.gpbLed.Controls.Add(Me.lblLedHeater2Status)
        Me.gpbLed.Controls.Add(Me.lblLedHeater1Status)
        Me.gpbLed.Controls.Add(Me.lblLabelLedPower)
        Me.gpbLed.Controls.Add(Me.lblLabelLedHt2)
        Me.gpbLed.Controls.Add(Me.lblLabelLedLedY)
        Me.gpbLed.Controls.Add(Me.lblLabelLedHt1)
        Me.gpbLed.Controls.Add(Me.lblLedPowerStatus)
        Me.gpbLed.Controls.Add(Me.lblLedLight1Status)
        Me.gpbLed.Controls.Add(Me.lblLedVGrooveStatus)
        Me.gpbLed.Controls.Add(Me.lblLedLight2Status)
        Me.gpbLed.Controls.Add(Me.lblLabelLedVgroove)
        Me.gpbLed.Controls.Add(Me.lblLabelLedLedX)
        Me.gpbLed.Name = "gpbLed"
        Me.gpbLed.TabStop = False
        '
        'lblLabelLedBry
        '
        resources.ApplyResources(Me.lblLabelLedBry, "lblLabelLedBry")
        Me.lblLabelLedBry.Name = "lblLabelLedBry"
        '
        'lblLabelLedBrx
        '
        resources.ApplyResources(Me.lblLabelLedBrx, "lblLabelLedBrx")
        Me.lblLabelLedBrx.Name = "lblLabelLedBrx"
        '
        'lblLedBrx
        '
        resources.ApplyResources(Me.lblLedBrx, "lblLedBrx")
        Me.lblLedBrx.BackColor = System.Drawing.Color.Transparent
        Me.lblLedBrx.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLedBrx.Name = "lblLedBrx"
        '
        'lblLedBry
        '
        resources.ApplyResources(Me.lblLedBry, "lblLedBry")
        Me.lblLedBry.BackColor = System.Drawing.Color.Transparent
        Me.lblLedBry.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLedBry.Name = "lblLedBry"
        '
        'lblLedHeater2Status
        '
        resources.ApplyResources(Me.lblLedHeater2Status, "lblLedHeater2Status")
        Me.lblLedHeater2Status.BackColor = System.Drawing.Color.Gray
        Me.lblLedHeater2Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLedHeater2Status.Name = "lblLedHeater2Status"
        '
        'lblLedHeater1Status
        '
        resources.ApplyResources(Me.lblLedHeater1Status, "lblLedHeater1Status")
        Me.lblLedHeater1Status.BackColor = System.Drawing.Color.Gray
        Me.lblLedHeater1Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLedHeater1Status.Name = "lblLedHeater1Status"
        '
        'lblLabelLedPower
        '
        resources.ApplyResources(Me.lblLabelLedPower, "lblLabelLedPower")
        Me.lblLabelLedPower.Name = "lblLabelLedPower"
        '
        'lblLabelLedHt2
        '
        resources.ApplyResources(Me.lblLabelLedHt2, "lblLabelLedHt2")
        Me.lblLabelLedHt2.Name = "lblLabelLedHt2"
        '
        'lblLabelLedLedY
        '
        resources.ApplyResources(Me.lblLabelLedLedY, "lblLabelLedLedY")
        Me.lblLabelLedLedY.Name = "lblLabelLedLedY"
        '
        'lblLabelLedHt1
        '
        resources.ApplyResources(Me.lblLabelLedHt1, "lblLabelLedHt1")
        Me.lblLabelLedHt1.Name = "lblLabelLedHt1"
        '
        'lblLedPowerStatus
        '
        resources.ApplyResources(Me.lblLedPowerStatus, "lblLedPowerStatus")
        Me.lblLedPowerStatus.BackColor = System.Drawing.Color.Gray
        Me.lblLedPowerStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLedPowerStatus.Name = "lblLedPowerStatus"
        '
        'lblLedLight1Status
        '
        resources.ApplyResources(Me.lblLedLight1Status, "lblLedLight1Status")
        Me.lblLedLight1Status.BackColor = System.Drawing.Color.Gray
        Me.lblLedLight1Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLedLight1Status.Name = "lblLedLight1Status"
        '
        'lblLedVGrooveStatus
        '
        resources.ApplyResources(Me.lblLedVGrooveStatus, "lblLedVGrooveStatus")
        Me.lblLedVGrooveStatus.BackColor = System.Drawing.Color.Gray
        Me.lblLedVGrooveStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLedVGrooveStatus.Name = "lblLedVGrooveStatus"
        '
        'lblLedLight2Status
        '
        resources.ApplyResources(Me.lblLedLight2Status, "lblLedLight2Status")
        Me.lblLedLight2Status.BackColor = System.Drawing.Color.Gray
        Me.lblLedLight2Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLedLight2Status.Name = "lblLedLight2Status"
        '
        'lblLabelLedVgroove
        '
        resources.ApplyResources(Me.lblLabelLedVgroove, "lblLabelLedVgroove")
        Me.lblLabelLedVgroove.Name = "lblLabelLedVgroove"
        '
        'lblLabelLedLedX
        '
        resources.ApplyResources(Me.lblLabelLedLedX, "lblLabelLedLedX")
        Me.lblLabelLedLedX.Name = "lblLabelLedLedX"
        '
        'gpbMotorPulse
        '
        resources.ApplyResources(Me.gpbMotorPulse, "gpbMotorPulse")
        Me.gpbMotorPulse.Controls.Add(Me.lblLabelMotorPulseMsx)
        Me.gpbMotorPulse.Controls.Add(Me.lblLabelMotorPulseMsy)
        Me.gpbMotorPulse.Controls.Add(Me.lblMotorPulseMsx)
        Me.gpbMotorPulse.Controls.Add(Me.lblMotorPulseMsy)
        Me.gpbMotorPulse.Controls.Add(Me.lblMotorPulseVx)
        Me.gpbMotorPulse.Controls.Add(Me.lblLabelMotorPulseVx)
        Me.gpbMotorPulse.Controls.Add(Me.lblMotorPulseVy)
        Me.gpbMotorPulse.Controls.Add(Me.lblLabelMotorPulseVy)
        Me.gpbMotorPulse.Controls.Add(Me.lblMotorPulseZr)
        Me.gpbMotorPulse.Controls.Add(Me.lblMotorPulseZl)
        Me.gpbMotorPulse.Controls.Add(Me.lblLabelMotorPulseZr)
        Me.gpbMotorPulse.Controls.Add(Me.lblLabelMotorPulseZl)
        Me.gpbMotorPulse.Name = "gpbMotorPulse"
        Me.gpbMotorPulse.TabStop = False
        '
        'lblLabelMotorPulseMsx
        '
        resources.ApplyResources(Me.lblLabelMotorPulseMsx, "lblLabelMotorPulseMsx")
        Me.lblLabelMotorPulseMsx.Name = "lblLabelMotorPulseMsx"
        '
        'lblLabelMotorPulseMsy
        '
        resources.ApplyResources(Me.lblLabelMotorPulseMsy, "lblLabelMotorPulseMsy")
        Me.lblLabelMotorPulseMsy.Name = "lblLabelMotorPulseMsy"
        '
        'lblMotorPulseMsx
        '
        resources.ApplyResources(Me.lblMotorPulseMsx, "lblMotorPulseMsx")
        Me.lblMotorPulseMsx.BackColor = System.Drawing.Color.Transparent
        Me.lblMotorPulseMsx.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorPulseMsx.Name = "lblMotorPulseMsx"
        '
        'lblMotorPulseMsy
        '
        resources.ApplyResources(Me.lblMotorPulseMsy, "lblMotorPulseMsy")
        Me.lblMotorPulseMsy.BackColor = System.Drawing.Color.Transparent
        Me.lblMotorPulseMsy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorPulseMsy.Name = "lblMotorPulseMsy"
        '
        'lblMotorPulseVx
        '
        resources.ApplyResources(Me.lblMotorPulseVx, "lblMotorPulseVx")
        Me.lblMotorPulseVx.BackColor = System.Drawing.Color.Transparent
        Me.lblMotorPulseVx.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorPulseVx.Name = "lblMotorPulseVx"
        '
        'lblLabelMotorPulseVx
        '
        resources.ApplyResources(Me.lblLabelMotorPulseVx, "lblLabelMotorPulseVx")
        Me.lblLabelMotorPulseVx.Name = "lblLabelMotorPulseVx"
        '
        'lblMotorPulseVy
        '
        resources.ApplyResources(Me.lblMotorPulseVy, "lblMotorPulseVy")
        Me.lblMotorPulseVy.BackColor = System.Drawing.Color.Transparent
        Me.lblMotorPulseVy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorPulseVy.Name = "lblMotorPulseVy"
        '
        'lblLabelMotorPulseVy
        '
        resources.ApplyResources(Me.lblLabelMotorPulseVy, "lblLabelMotorPulseVy")
        Me.lblLabelMotorPulseVy.Name = "lblLabelMotorPulseVy"
        '
        'lblMotorPulseZr
        '
        resources.ApplyResources(Me.lblMotorPulseZr, "lblMotorPulseZr")
        Me.lblMotorPulseZr.BackColor = System.Drawing.Color.Transparent
        Me.lblMotorPulseZr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorPulseZr.Name = "lblMotorPulseZr"
        '
        'lblMotorPulseZl
        '
        resources.ApplyResources(Me.lblMotorPulseZl, "lblMotorPulseZl")
        Me.lblMotorPulseZl.BackColor = System.Drawing.Color.Transparent
        Me.lblMotorPulseZl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorPulseZl.Name = "lblMotorPulseZl"
        '
        'lblLabelMotorPulseZr
        '
        resources.ApplyResources(Me.lblLabelMotorPulseZr, "lblLabelMotorPulseZr")
        Me.lblLabelMotorPulseZr.Name = "lblLabelMotorPulseZr"
        '
        'lblLabelMotorPulseZl
        '
        resources.ApplyResources(Me.lblLabelMotorPulseZl, "lblLabelMotorPulseZl")
        Me.lblLabelMotorPulseZl.Name = "lblLabelMotorPulseZl"
        '
        'gpbHeaterControl
        '
        resources.ApplyResources(Me.gpbHeaterControl, "gpbHeaterControl")
        Me.gpbHeaterControl.Controls.Add(Me.lblHT4)
        Me.gpbHeaterControl.Controls.Add(Me.lblLabelHt2Outside)
        Me.gpbHeaterControl.Controls.Add(Me.lblHT3)
        Me.gpbHeaterControl.Controls.Add(Me.lblLabelHt2Inside)
        Me.gpbHeaterControl.Controls.Add(Me.lblHT2)
        Me.gpbHeaterControl.Controls.Add(Me.lblLabelHt1Inside)
        Me.gpbHeaterControl.Controls.Add(Me.lblLabelHt1Outside)
        Me.gpbHeaterControl.Controls.Add(Me.lblHT1)
        Me.gpbHeaterControl.Name = "gpbHeaterControl"
        Me.gpbHeaterControl.TabStop = False
        '
        'lblHT4
        '
        resources.ApplyResources(Me.lblHT4, "lblHT4")
        Me.lblHT4.BackColor = System.Drawing.Color.Gray
        Me.lblHT4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHT4.Name = "lblHT4"
        '
        'lblLabelHt2Outside
        '
        resources.ApplyResources(Me.lblLabelHt2Outside, "lblLabelHt2Outside")
        Me.lblLabelHt2Outside.Name = "lblLabelHt2Outside"
        '
        'lblHT3
        '
        resources.ApplyResources(Me.lblHT3, "lblHT3")
        Me.lblHT3.BackColor = System.Drawing.Color.Gray
        Me.lblHT3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHT3.Name = "lblHT3"
        '
        'lblLabelHt2Inside
        '
        resources.ApplyResources(Me.lblLabelHt2Inside, "lblLabelHt2Inside")
        Me.lblLabelHt2Inside.Name = "lblLabelHt2Inside"
        '
        'lblHT2
        '
        resources.ApplyResources(Me.lblHT2, "lblHT2")
        Me.lblHT2.BackColor = System.Drawing.Color.Gray
        Me.lblHT2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHT2.Name = "lblHT2"
        '
        'lblLabelHt1Inside
        '
        resources.ApplyResources(Me.lblLabelHt1Inside, "lblLabelHt1Inside")
        Me.lblLabelHt1Inside.Name = "lblLabelHt1Inside"
        '
        'lblLabelHt1Outside
        '
        resources.ApplyResources(Me.lblLabelHt1Outside, "lblLabelHt1Outside")
        Me.lblLabelHt1Outside.Name = "lblLabelHt1Outside"
        '
        'lblHT1
        '
        resources.ApplyResources(Me.lblHT1, "lblHT1")
        Me.lblHT1.BackColor = System.Drawing.Color.Gray
        Me.lblHT1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHT1.Name = "lblHT1"
        '
        'gpbSensorInfo
        '
        resources.ApplyResources(Me.gpbSensorInfo, "gpbSensorInfo")
        Me.gpbSensorInfo.Controls.Add(Me.lblLabelWindshield)
        Me.gpbSensorInfo.Controls.Add(Me.lblFO)
        Me.gpbSensorInfo.Controls.Add(Me.lblLabelInclination)
        Me.gpbSensorInfo.Controls.Add(Me.lblMonitor)
        Me.gpbSensorInfo.Controls.Add(Me.lblLabelDcIn)
        Me.gpbSensorInfo.Controls.Add(Me.lblLabelDcOut)
        Me.gpbSensorInfo.Controls.Add(Me.lblDcIn)
        Me.gpbSensorInfo.Controls.Add(Me.lblDcOut)
        Me.gpbSensorInfo.Name = "gpbSensorInfo"
        Me.gpbSensorInfo.TabStop = False
        '
        'lblLabelWindshield
        '
        resources.ApplyResources(Me.lblLabelWindshield, "lblLabelWindshield")
        Me.lblLabelWindshield.Name = "lblLabelWindshield"
        '
        'lblFO
        '
        resources.ApplyResources(Me.lblFO, "lblFO")
        Me.lblFO.BackColor = System.Drawing.Color.Gray
        Me.lblFO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFO.Name = "lblFO"
        '
        'lblLabelInclination
        '
        resources.ApplyResources(Me.lblLabelInclination, "lblLabelInclination")
        Me.lblLabelInclination.Name = "lblLabelInclination"
        '
        'lblMonitor
        '
        resources.ApplyResources(Me.lblMonitor, "lblMonitor")
        Me.lblMonitor.BackColor = System.Drawing.Color.Transparent
        Me.lblMonitor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMonitor.Name = "lblMonitor"
        '
        'lblLabelDcIn
        '
        resources.ApplyResources(Me.lblLabelDcIn, "lblLabelDcIn")
        Me.lblLabelDcIn.Name = "lblLabelDcIn"
        '
        'lblLabelDcOut
        '
        resources.ApplyResources(Me.lblLabelDcOut, "lblLabelDcOut")
        Me.lblLabelDcOut.Name = "lblLabelDcOut"
        '
        'lblDcIn
        '
        resources.ApplyResources(Me.lblDcIn, "lblDcIn")
        Me.lblDcIn.BackColor = System.Drawing.Color.Transparent
        Me.lblDcIn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDcIn.Name = "lblDcIn"
        '
        'lblDcOut
        '
        resources.ApplyResources(Me.lblDcOut, "lblDcOut")
        Me.lblDcOut.BackColor = System.Drawing.Color.Transparent
        Me.lblDcOut.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDcOut.Name = "lblDcOut"
        '
        'gpbMotorSensor
        '
        resources.ApplyResources(Me.gpbMotorSensor, "gpbMotorSensor")
        Me.gpbMotorSensor.Controls.Add(Me.lblMotorSensorZl)
        Me.gpbMotorSensor.Controls.Add(Me.lblMotorSensorZr)
        Me.gpbMotorSensor.Controls.Add(Me.lblMotorSensorVy)
        Me.gpbMotorSensor.Controls.Add(Me.lblMotorSensorVx)
        Me.gpbMotorSensor.Controls.Add(Me.lblLabelMotorSensorZl)
        Me.gpbMotorSensor.Controls.Add(Me.lblLabelMotorSensorZr)
        Me.gpbMotorSensor.Controls.Add(Me.lblLabelMotorSensorVy)
        Me.gpbMotorSensor.Controls.Add(Me.lblLabelMotorSensorVx)
        Me.gpbMotorSensor.Controls.Add(Me.lblMotorSensorMsx)
        Me.gpbMotorSensor.Controls.Add(Me.lblLabelMotorSensorMsy)
        Me.gpbMotorSensor.Controls.Add(Me.lblMotorSensorMsy)
        Me.gpbMotorSensor.Controls.Add(Me.lblLabelMotorSensorMsx)
        Me.gpbMotorSensor.Name = "gpbMotorSensor"
        Me.gpbMotorSensor.TabStop = False
        '
        'lblMotorSensorZl
        '
        resources.ApplyResources(Me.lblMotorSensorZl, "lblMotorSensorZl")
        Me.lblMotorSensorZl.BackColor = System.Drawing.Color.Gray
        Me.lblMotorSensorZl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorSensorZl.Name = "lblMotorSensorZl"
        '
        'lblMotorSensorZr
        '
        resources.ApplyResources(Me.lblMotorSensorZr, "lblMotorSensorZr")
        Me.lblMotorSensorZr.BackColor = System.Drawing.Color.Gray
        Me.lblMotorSensorZr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorSensorZr.Name = "lblMotorSensorZr"
        '
        'lblMotorSensorVy
        '
        resources.ApplyResources(Me.lblMotorSensorVy, "lblMotorSensorVy")
        Me.lblMotorSensorVy.BackColor = System.Drawing.Color.Gray
        Me.lblMotorSensorVy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorSensorVy.Name = "lblMotorSensorVy"
        '
        'lblMotorSensorVx
        '
        resources.ApplyResources(Me.lblMotorSensorVx, "lblMotorSensorVx")
        Me.lblMotorSensorVx.BackColor = System.Drawing.Color.Gray
        Me.lblMotorSensorVx.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorSensorVx.Name = "lblMotorSensorVx"
        '
        'lblLabelMotorSensorZl
        '
        resources.ApplyResources(Me.lblLabelMotorSensorZl, "lblLabelMotorSensorZl")
        Me.lblLabelMotorSensorZl.Name = "lblLabelMotorSensorZl"
        '
        'lblLabelMotorSensorZr
        '
        resources.ApplyResources(Me.lblLabelMotorSensorZr, "lblLabelMotorSensorZr")
        Me.lblLabelMotorSensorZr.Name = "lblLabelMotorSensorZr"
        '
        'lblLabelMotorSensorVy
        '
        resources.ApplyResources(Me.lblLabelMotorSensorVy, "lblLabelMotorSensorVy")
        Me.lblLabelMotorSensorVy.Name = "lblLabelMotorSensorVy"
        '
        'lblLabelMotorSensorVx
        '
        resources.ApplyResources(Me.lblLabelMotorSensorVx, "lblLabelMotorSensorVx")
        Me.lblLabelMotorSensorVx.Name = "lblLabelMotorSensorVx"
        '
        'lblMotorSensorMsx
        '
        resources.ApplyResources(Me.lblMotorSensorMsx, "lblMotorSensorMsx")
        Me.lblMotorSensorMsx.BackColor = System.Drawing.Color.Gray
        Me.lblMotorSensorMsx.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorSensorMsx.Name = "lblMotorSensorMsx"
        '
        'lblLabelMotorSensorMsy
        '
        resources.ApplyResources(Me.lblLabelMotorSensorMsy, "lblLabelMotorSensorMsy")
        Me.lblLabelMotorSensorMsy.Name = "lblLabelMotorSensorMsy"
        '
        'lblMotorSensorMsy
        '
        resources.ApplyResources(Me.lblMotorSensorMsy, "lblMotorSensorMsy")
        Me.lblMotorSensorMsy.BackColor = System.Drawing.Color.Gray
        Me.lblMotorSensorMsy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMotorSensorMsy.Name = "lblMotorSensorMsy"
        '
        'lblLabelMotorSensorMsx
        '
        resources.ApplyResources(Me.lblLabelMotorSensorMsx, "lblLabelMotorSensorMsx")
        Me.lblLabelMotorSensorMsx.Name = "lblLabelMotorSensorMsx"
        '
        'gpbHeaterClampSensor
        '
        resources.ApplyResources(Me.gpbHeaterClampSensor, "gpbHeaterClampSensor")
        Me.gpbHeaterClampSensor.Controls.Add(Me.lblLabel1)
        Me.gpbHeaterClampSensor.Controls.Add(Me.lblHeaterClamp4Status)
        Me.gpbHeaterClampSensor.Controls.Add(Me.lblLabel2)
        Me.gpbHeaterClampSensor.Controls.Add(Me.lblHeaterClamp3Status)
        Me.gpbHeaterClampSensor.Controls.Add(Me.lblLabel3)
        Me.gpbHeaterClampSensor.Controls.Add(Me.lblLabel4)
        Me.gpbHeaterClampSensor.Controls.Add(Me.lblHeaterClamp2Status)
        Me.gpbHeaterClampSensor.Controls.Add(Me.lblHeaterClamp1Status)
        Me.gpbHeaterClampSensor.Name = "gpbHeaterClampSensor"
        Me.gpbHeaterClampSensor.TabStop = False
        '
        'lblLabel1
        '
        resources.ApplyResources(Me.lblLabel1, "lblLabel1")
        Me.lblLabel1.Name = "lblLabel1"
        '
        'lblHeaterClamp4Status
        '
        resources.ApplyResources(Me.lblHeaterClamp4Status, "lblHeaterClamp4Status")
        Me.lblHeaterClamp4Status.BackColor = System.Drawing.Color.Gray
        Me.lblHeaterClamp4Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeaterClamp4Status.Name = "lblHeaterClamp4Status"
        '
        'lblLabel2
        '
        resources.ApplyResources(Me.lblLabel2, "lblLabel2")
        Me.lblLabel2.Name = "lblLabel2"
        '
        'lblHeaterClamp3Status
        '
        resources.ApplyResources(Me.lblHeaterClamp3Status, "lblHeaterClamp3Status")
        Me.lblHeaterClamp3Status.BackColor = System.Drawing.Color.Gray
        Me.lblHeaterClamp3Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeaterClamp3Status.Name = "lblHeaterClamp3Status"
        '
        'lblLabel3
        '
        resources.ApplyResources(Me.lblLabel3, "lblLabel3")
        Me.lblLabel3.Name = "lblLabel3"
        '
        'lblLabel4
        '
        resources.ApplyResources(Me.lblLabel4, "lblLabel4")
        Me.lblLabel4.Name = "lblLabel4"
        '
        'lblHeaterClamp2Status
        '
        resources.ApplyResources(Me.lblHeaterClamp2Status, "lblHeaterClamp2Status")
        Me.lblHeaterClamp2Status.BackColor = System.Drawing.Color.Gray
        Me.lblHeaterClamp2Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeaterClamp2Status.Name = "lblHeaterClamp2Status"
        '
        'lblHeaterClamp1Status
        '
        resources.ApplyResources(Me.lblHeaterClamp1Status, "lblHeaterClamp1Status")
        Me.lblHeaterClamp1Status.BackColor = System.Drawing.Color.Gray
        Me.lblHeaterClamp1Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHeaterClamp1Status.Name = "lblHeaterClamp1Status"
        '
        'gpbSwitch
        '
        resources.ApplyResources(Me.gpbSwitch, "gpbSwitch")
        Me.gpbSwitch.Controls.Add(Me.lblLabelSwitchPower)
        Me.gpbSwitch.Controls.Add(Me.lblLabelSwitchBatsu)
        Me.gpbSwitch.Controls.Add(Me.lblSwitchInfo6Status)
        Me.gpbSwitch.Controls.Add(Me.lblLabelSwitchMaru)
        Me.gpbSwitch.Controls.Add(Me.lblLabelSwitchHt1)
        Me.gpbSwitch.Controls.Add(Me.lblLabelSwitchHt2)
        Me.gpbSwitch.Controls.Add(Me.lblLabelSwitchSel)
        Me.gpbSwitch.Controls.Add(Me.lblSwitchInfo5Status)
        Me.gpbSwitch.Controls.Add(Me.lblSwitchInfo1Status)
        Me.gpbSwitch.Controls.Add(Me.lblSwitchInfo2Status)
        Me.gpbSwitch.Controls.Add(Me.lblSwitchInfo4Status)
        Me.gpbSwitch.Controls.Add(Me.lblSwitchInfo3Status)
        Me.gpbSwitch.Name = "gpbSwitch"
        Me.gpbSwitch.TabStop = False
        '
        'lblLabelSwitchPower
        '
        resources.ApplyResources(Me.lblLabelSwitchPower, "lblLabelSwitchPower")
        Me.lblLabelSwitchPower.Name = "lblLabelSwitchPower"
        '
        'lblLabelSwitchBatsu
        '
        resources.ApplyResources(Me.lblLabelSwitchBatsu, "lblLabelSwitchBatsu")
        Me.lblLabelSwitchBatsu.Name = "lblLabelSwitchBatsu"
        '
        'lblSwitchInfo6Status
        '
        resources.ApplyResources(Me.lblSwitchInfo6Status, "lblSwitchInfo6Status")
        Me.lblSwitchInfo6Status.BackColor = System.Drawing.Color.Gray
        Me.lblSwitchInfo6Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSwitchInfo6Status.Name = "lblSwitchInfo6Status"
        '
        'lblLabelSwitchMaru
        '
        resources.ApplyResources(Me.lblLabelSwitchMaru, "lblLabelSwitchMaru")
        Me.lblLabelSwitchMaru.Name = "lblLabelSwitchMaru"
        '
        'lblLabelSwitchHt1
        '
        resources.ApplyResources(Me.lblLabelSwitchHt1, "lblLabelSwitchHt1")
        Me.lblLabelSwitchHt1.Name = "lblLabelSwitchHt1"
        '
        'lblLabelSwitchHt2
        '
        resources.ApplyResources(Me.lblLabelSwitchHt2, "lblLabelSwitchHt2")
        Me.lblLabelSwitchHt2.Name = "lblLabelSwitchHt2"
        '
        'lblLabelSwitchSel
        '
        resources.ApplyResources(Me.lblLabelSwitchSel, "lblLabelSwitchSel")
        Me.lblLabelSwitchSel.Name = "lblLabelSwitchSel"
        '
        'lblSwitchInfo5Status
        '
        resources.ApplyResources(Me.lblSwitchInfo5Status, "lblSwitchInfo5Status")
        Me.lblSwitchInfo5Status.BackColor = System.Drawing.Color.Gray
        Me.lblSwitchInfo5Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSwitchInfo5Status.Name = "lblSwitchInfo5Status"
        '
        'lblSwitchInfo1Status
        '
        resources.ApplyResources(Me.lblSwitchInfo1Status, "lblSwitchInfo1Status")
        Me.lblSwitchInfo1Status.BackColor = System.Drawing.Color.Gray
        Me.lblSwitchInfo1Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSwitchInfo1Status.Name = "lblSwitchInfo1Status"
        '
        'lblSwitchInfo2Status
        '
        resources.ApplyResources(Me.lblSwitchInfo2Status, "lblSwitchInfo2Status")
        Me.lblSwitchInfo2Status.BackColor = System.Drawing.Color.Gray
        Me.lblSwitchInfo2Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSwitchInfo2Status.Name = "lblSwitchInfo2Status"
        '
        'lblSwitchInfo4Status
        '
        resources.ApplyResources(Me.lblSwitchInfo4Status, "lblSwitchInfo4Status")
        Me.lblSwitchInfo4Status.BackColor = System.Drawing.Color.Gray
        Me.lblSwitchInfo4Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSwitchInfo4Status.Name = "lblSwitchInfo4Status"
        '
        'lblSwitchInfo3Status
        '
        resources.ApplyResources(Me.lblSwitchInfo3Status, "lblSwitchInfo3Status")
        Me.lblSwitchInfo3Status.BackColor = System.Drawing.Color.Gray
        Me.lblSwitchInfo3Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSwitchInfo3Status.Name = "lblSwitchInfo3Status"
        '
        'bgwUpdateData
        '
        Me.bgwUpdateData.WorkerReportsProgress = True
        Me.bgwUpdateData.WorkerSupportsCancellation = True
        '
        'uctHardware
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.gpbMotorSensor)
        Me.Controls.Add(Me.gpbSwitch)
        Me.Controls.Add(Me.gpbHeaterFan)
        Me.Controls.Add(Me.gpbHeaterClampSensor)
        Me.Controls.Add(Me.gpbTemperaturePressure)
        Me.Controls.Add(Me.gpbMotorPulse)
        Me.Controls.Add(Me.gpbPower)
        Me.Controls.Add(Me.gpbBattery)
        Me.Controls.Add(Me.gpbLed)
        Me.Controls.Add(Me.gpbArc)
        Me.Controls.Add(Me.gpbHeaterControl)
        Me.Controls.Add(Me.gpbSensorInfo)
        Me.Name = "uctHardware"
        Me.gpbHeaterFan.ResumeLayout(False)
        Me.gpbHeaterFan.PerformLayout()
        Me.gpbTemperaturePressure.ResumeLayout(False)
        Me.gpbTemperaturePressure.PerformLayout()
        Me.gpbPower.ResumeLayout(False)
        Me.gpbPower.PerformLayout()
        Me.gpbBattery.ResumeLayout(False)
        Me.gpbBattery.PerformLayout()
        Me.gpbArc.ResumeLayout(False)
        Me.gpbLed.ResumeLayout(False)
        Me.gpbLed.PerformLayout()
        Me.gpbMotorPulse.ResumeLayout(False)
        Me.gpbMotorPulse.PerformLayout()
        Me.gpbHeaterControl.ResumeLayout(False)
        Me.gpbHeaterControl.PerformLayout()
        Me.gpbSensorInfo.ResumeLayout(False)
        Me.gpbSensorInfo.PerformLayout()
        Me.gpbMotorSensor.ResumeLayout(False)
        Me.gpbMotorSensor.PerformLayout()
        Me.gpbHeaterClampSensor.ResumeLayout(False)
        Me.gpbHeaterClampSensor.PerformLayout()
        Me.gpbSwitch.ResumeLayout(False)
        Me.gpbSwitch.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gpbHeaterFan As System.Windows.Forms.GroupBox
    Friend WithEvents lblFan2Status As System.Windows.Forms.Label
    Friend WithEvents lblLabelHt2 As System.Windows.Forms.Label
    Friend WithEvents lblLabelHt1 As System.Windows.Forms.Label
    Friend WithEvents lblFan1Status As System.Windows.Forms.Label
    Friend WithEvents gpbTemperaturePressure As System.Windows.Forms.GroupBox
    Friend WithEvents lblLabelF As System.Windows.Forms.Label
    Friend WithEvents lblDegF As System.Windows.Forms.Label
    Friend WithEvents lblLabelHpa As System.Windows.Forms.Label
    Friend WithEvents lblLabelC As System.Windows.Forms.Label
    Friend WithEvents lblAPressure As System.Windows.Forms.Label
    Friend WithEvents lblDegC As System.Windows.Forms.Label
    Friend WithEvents gpbPower As System.Windows.Forms.GroupBox
    Friend WithEvents lblLabelH12v As System.Windows.Forms.Label
    Friend WithEvents lblH12vPowerStatus As System.Windows.Forms.Label
    Friend WithEvents lblLabel5v33v As System.Windows.Forms.Label
    Friend WithEvents lbl5v33vPowerStatus As System.Windows.Forms.Label
    Friend WithEvents gpbBattery As System.Windows.Forms.GroupBox
    Friend WithEvents lblLabelRemainingDc As System.Windows.Forms.Label
    Friend WithEvents lblLabelPercent As System.Windows.Forms.Label
    Friend WithEvents lblDCpercent As System.Windows.Forms.Label
    Friend WithEvents lblLabelDc As System.Windows.Forms.Label
    Friend WithEvents lblDCV As System.Windows.Forms.Label
    Friend WithEvents lblLabelAc As System.Windows.Forms.Label
    Friend WithEvents lblLabelAcV As System.Windows.Forms.Label
    Friend WithEvents lblACV As System.Windows.Forms.Label
    Friend WithEvents gpbArc As System.Windows.Forms.GroupBox
    Friend WithEvents lblArc As System.Windows.Forms.Label
    Friend WithEvents gpbLed As System.Windows.Forms.GroupBox
    Friend WithEvents lblLabelLedBry As System.Windows.Forms.Label
    Friend WithEvents lblLabelLedBrx As System.Windows.Forms.Label
    Friend WithEvents lblLedBrx As System.Windows.Forms.Label
    Friend WithEvents lblLedBry As System.Windows.Forms.Label
    Friend WithEvents lblLedHeater2Status As System.Windows.Forms.Label
    Friend WithEvents lblLedHeater1Status As System.Windows.Forms.Label
    Friend WithEvents lblLabelLedPower As System.Windows.Forms.Label
    Friend WithEvents lblLabelLedHt2 As System.Windows.Forms.Label
    Friend WithEvents lblLabelLedLedY As System.Windows.Forms.Label
    Friend WithEvents lblLabelLedHt1 As System.Windows.Forms.Label
    Friend WithEvents lblLedPowerStatus As System.Windows.Forms.Label
    Friend WithEvents lblLedLight1Status As System.Windows.Forms.Label
    Friend WithEvents lblLedLight2Status As System.Windows.Forms.Label
    Friend WithEvents lblLabelLedVgroove As System.Windows.Forms.Label
    Friend WithEvents lblLedVGrooveStatus As System.Windows.Forms.Label
    Friend WithEvents lblLabelLedLedX As System.Windows.Forms.Label
    Friend WithEvents gpbMotorPulse As System.Windows.Forms.GroupBox
    Friend WithEvents lblLabelMotorPulseMsx As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorPulseMsy As System.Windows.Forms.Label
    Friend WithEvents lblMotorPulseMsx As System.Windows.Forms.Label
    Friend WithEvents lblMotorPulseMsy As System.Windows.Forms.Label
    Friend WithEvents lblMotorPulseVx As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorPulseVx As System.Windows.Forms.Label
    Friend WithEvents lblMotorPulseVy As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorPulseVy As System.Windows.Forms.Label
    Friend WithEvents lblMotorPulseZr As System.Windows.Forms.Label
    Friend WithEvents lblMotorPulseZl As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorPulseZr As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorPulseZl As System.Windows.Forms.Label
    Friend WithEvents gpbHeaterControl As System.Windows.Forms.GroupBox
    Friend WithEvents lblHT4 As System.Windows.Forms.Label
    Friend WithEvents lblLabelHt2Outside As System.Windows.Forms.Label
    Friend WithEvents lblHT3 As System.Windows.Forms.Label
    Friend WithEvents lblLabelHt2Inside As System.Windows.Forms.Label
    Friend WithEvents lblHT2 As System.Windows.Forms.Label
    Friend WithEvents lblLabelHt1Inside As System.Windows.Forms.Label
    Friend WithEvents lblLabelHt1Outside As System.Windows.Forms.Label
    Friend WithEvents lblHT1 As System.Windows.Forms.Label
    Friend WithEvents gpbSensorInfo As System.Windows.Forms.GroupBox
    Friend WithEvents gpbMotorSensor As System.Windows.Forms.GroupBox
    Friend WithEvents lblMotorSensorZl As System.Windows.Forms.Label
    Friend WithEvents lblMotorSensorZr As System.Windows.Forms.Label
    Friend WithEvents lblMotorSensorVy As System.Windows.Forms.Label
    Friend WithEvents lblMotorSensorVx As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorSensorZl As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorSensorZr As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorSensorVy As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorSensorVx As System.Windows.Forms.Label
    Friend WithEvents lblMotorSensorMsx As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorSensorMsy As System.Windows.Forms.Label
    Friend WithEvents lblMotorSensorMsy As System.Windows.Forms.Label
    Friend WithEvents lblLabelMotorSensorMsx As System.Windows.Forms.Label
    Friend WithEvents gpbHeaterClampSensor As System.Windows.Forms.GroupBox
    Friend WithEvents lblLabel1 As System.Windows.Forms.Label
    Friend WithEvents lblHeaterClamp4Status As System.Windows.Forms.Label
    Friend WithEvents lblLabel2 As System.Windows.Forms.Label
    Friend WithEvents lblHeaterClamp3Status As System.Windows.Forms.Label
    Friend WithEvents lblLabel3 As System.Windows.Forms.Label
    Friend WithEvents lblLabel4 As System.Windows.Forms.Label
    Friend WithEvents lblHeaterClamp2Status As System.Windows.Forms.Label
    Friend WithEvents lblHeaterClamp1Status As System.Windows.Forms.Label
    Friend WithEvents lblLabelWindshield As System.Windows.Forms.Label
    Friend WithEvents gpbSwitch As System.Windows.Forms.GroupBox
    Friend WithEvents lblLabelSwitchPower As System.Windows.Forms.Label
    Friend WithEvents lblLabelSwitchBatsu As System.Windows.Forms.Label
    Friend WithEvents lblSwitchInfo6Status As System.Windows.Forms.Label
    Friend WithEvents lblLabelSwitchMaru As System.Windows.Forms.Label
    Friend WithEvents lblLabelSwitchHt1 As System.Windows.Forms.Label
    Friend WithEvents lblLabelSwitchHt2 As System.Windows.Forms.Label
    Friend WithEvents lblLabelSwitchSel As System.Windows.Forms.Label
    Friend WithEvents lblSwitchInfo5Status As System.Windows.Forms.Label
    Friend WithEvents lblSwitchInfo1Status As System.Windows.Forms.Label
    Friend WithEvents lblSwitchInfo2Status As System.Windows.Forms.Label
    Friend WithEvents lblSwitchInfo4Status As System.Windows.Forms.Label
    Friend WithEvents lblSwitchInfo3Status As System.Windows.Forms.Label
    Friend WithEvents lblFO As System.Windows.Forms.Label
    Friend WithEvents lblLabelInclination As System.Windows.Forms.Label
    Friend WithEvents lblMonitor As System.Windows.Forms.Label
    Friend WithEvents lblLabelDcIn As System.Windows.Forms.Label
    Friend WithEvents lblLabelDcOut As System.Windows.Forms.Label
    Friend WithEvents lblDcIn As System.Windows.Forms.Label
    Friend WithEvents lblDcOut As System.Windows.Forms.Label
    Friend WithEvents lblLabelDcV As System.Windows.Forms.Label
    Friend WithEvents bgwUpdateData As System.ComponentModel.BackgroundWorker

End Class
