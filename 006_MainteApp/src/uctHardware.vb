' Shows a live hardware status screen for the connected fusion splicer, with captions loaded from
' localized resources when the control is built. Calling updateData first hides motor rows that do
' not apply to the connected model, then starts the bgwUpdateData BackgroundWorker. On its worker
' thread, that worker sends one command through the communication service, checks the result, and
' passes the response bytes to updateSencorInfo. updateSencorInfo moves onto the UI thread so that
' processDispSencorInfo can parse the bytes and fill every value label. The parent form frm is
' shared by all steps: it supplies the isZ1CPlus flag, owns the progress bar that DoWork starts
' and RunWorkerCompleted stops, and is the owner of error message boxes.
Imports common

''' <summary>
''' ハードウェア情報画面 ユーザーコントロールクラス
''' </summary>
Public Class uctHardware

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="_frm">参照元の親フォーム</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _frm As frmMainteApp)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        frm = _frm

        ' Application.Idle is a static event, so this subscription keeps the control referenced
        ' for as long as the handler stays attached, and Application_Idle runs each time the
        ' message loop empties its queue.
        AddHandler Application.Idle, AddressOf Application_Idle

        ' Captions are assigned after InitializeComponent so that resource text replaces designer
        ' text; each lookup uses the current UI culture.
        gpbArc.Text = My.Resources.HARDWARE_GPB_ARC
        gpbBattery.Text = My.Resources.HARDWARE_GPB_BATTERY
        gpbHeaterClampSensor.Text = My.Resources.HARDWARE_GPB_HEATER_CLAMP_SENSOR
        gpbHeaterControl.Text = My.Resources.HARDWARE_GPB_HEATER_CONTROL
        gpbHeaterFan.Text = My.Resources.HARDWARE_GPB_HEATER_FAN
        gpbLed.Text = My.Resources.HARDWARE_GPB_LED
        gpbMotorPulse.Text = My.Resources.HARDWARE_GPB_MOTOR_PULSE
        gpbMotorSensor.Text = My.Resources.HARDWARE_GPB_MOTOR_SENSOR
        gpbPower.Text = My.Resources.HARDWARE_GPB_POWER
        gpbSensorInfo.Text = My.Resources.HARDWARE_GPB_SENSOR_INFO
        gpbSwitch.Text = My.Resources.HARDWARE_GPB_SWITCH
        gpbTemperaturePressure.Text = My.Resources.HARDWARE_GPB_TEMPERATURE_PRESSURE

        ' Several resource keys are shared between groups, for example HARDWARE_LBL_V for both the
        ' AC and DC unit labels and HARDWARE_LBL_HT1 for the heater, LED and switch HT1 captions,
        ' so editing one key changes all of them.
        lblLabel1.Text = My.Resources.HARDWARE_LBL_1
        lblLabel2.Text = My.Resources.HARDWARE_LBL_2
        lblLabel3.Text = My.Resources.HARDWARE_LBL_3
        lblLabel4.Text = My.Resources.HARDWARE_LBL_4
        lblLabel5v33v.Text = My.Resources.HARDWARE_LBL_5V33V
        lblLabelAc.Text = My.Resources.HARDWARE_LBL_AC
        lblLabelAcV.Text = My.Resources.HARDWARE_LBL_V
        lblLabelC.Text = My.Resources.HARDWARE_LBL_C
        lblLabelDc.Text = My.Resources.HARDWARE_LBL_DC
        lblLabelDcIn.Text = My.Resources.HARDWARE_LBL_DC_IN
        lblLabelDcOut.Text = My.Resources.HARDWARE_LBL_DC_OUT
        lblLabelDcV.Text = My.Resources.HARDWARE_LBL_V
        lblLabelF.Text = My.Resources.HARDWARE_LBL_F
        lblLabelH12v.Text = My.Resources.HARDWARE_LBL_H12V
        lblLabelHpa.Text = My.Resources.HARDWARE_LBL_HPA
        lblLabelHt1.Text = My.Resources.HARDWARE_LBL_HT1
        lblLabelHt1Inside.Text = My.Resources.HARDWARE_LBL_HT1_INSIDE
        lblLabelHt1Outside.Text = My.Resources.HARDWARE_LBL_HT1_OUTSIDE
        lblLabelHt2.Text = My.Resources.HARDWARE_LBL_HT2
        lblLabelHt2Inside.Text = My.Resources.HARDWARE_LBL_HT2_INSIDE
        lblLabelHt2Outside.Text = My.Resources.HARDWARE_LBL_HT2_OUTSIDE
        lblLabelInclination.Text = My.Resources.HARDWARE_LBL_INCLINATION
        lblLabelLedBrx.Text = My.Resources.HARDWARE_LBL_BRX
        lblLabelLedBry.Text = My.Resources.HARDWARE_LBL_BRY
        lblLabelLedHt1.Text = My.Resources.HARDWARE_LBL_HT1
        lblLabelLedHt2.Text = My.Resources.HARDWARE_LBL_HT2
        lblLabelLedLedX.Text = My.Resources.HARDWARE_LBL_LEDX
        lblLabelLedLedY.Text = My.Resources.HARDWARE_LBL_LEDY
        lblLabelLedPower.Text = My.Resources.HARDWARE_LBL_POWER_LED
        lblLabelLedVgroove.Text = My.Resources.HARDWARE_LBL_VGROOVE
        lblLabelMotorPulseMsx.Text = My.Resources.HARDWARE_LBL_MSX
        lblLabelMotorPulseMsy.Text = My.Resources.HARDWARE_LBL_MSY
        lblLabelMotorPulseVx.Text = My.Resources.HARDWARE_LBL_VX
        lblLabelMotorPulseVy.Text = My.Resources.HARDWARE_LBL_VY
        lblLabelMotorPulseZl.Text = My.Resources.HARDWARE_LBL_ZL
        lblLabelMotorPulseZr.Text = My.Resources.HARDWARE_LBL_ZR
        lblLabelMotorSensorMsx.Text = My.Resources.HARDWARE_LBL_MSX
        lblLabelMotorSensorMsy.Text = My.Resources.HARDWARE_LBL_MSY
        lblLabelMotorSensorVx.Text = My.Resources.HARDWARE_LBL_VX
        lblLabelMotorSensorVy.Text = My.Resources.HARDWARE_LBL_VY
        lblLabelMotorSensorZl.Text = My.Resources.HARDWARE_LBL_ZL
        lblLabelMotorSensorZr.Text = My.Resources.HARDWARE_LBL_ZR
        lblLabelPercent.Text = My.Resources.HARDWARE_LBL_PERCENT
        lblLabelRemainingDc.Text = My.Resources.HARDWARE_LBL_REMAINING_DC
        lblLabelSwitchBatsu.Text = My.Resources.HARDWARE_LBL_CROSS
        lblLabelSwitchHt1.Text = My.Resources.HARDWARE_LBL_HT1
        lblLabelSwitchHt2.Text = My.Resources.HARDWARE_LBL_HT2
        lblLabelSwitchMaru.Text = My.Resources.HARDWARE_LBL_CIRCLE
        lblLabelSwitchPower.Text = My.Resources.HARDWARE_LBL_SWITCH_POWER
        lblLabelSwitchSel.Text = My.Resources.HARDWARE_LBL_SEL
        lblLabelWindshield.Text = My.Resources.HARDWARE_LBL_WINDSHIELD

    End Sub

#End Region

#Region "定数定義"
    ''' <summary>
    ''' 非同期処理実行中の状態を更新するデリゲートです。
    ''' </summary>
    ''' <remarks></remarks>
    Private Delegate Sub updateSencorInfo_Delegate(ByVal binaryData() As Byte)
#End Region

#Region "センサー情報取得"
    ''' <summary>
    ''' センサー情報を表示する為の処理を呼び出します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub updateData()
        ' Any exception raised while hiding rows or starting the worker is only logged, and no
        ' message is shown to the user.
        Try
            Dim fusionSplicerTypeLogic As New clsFusionSplicerTypeLogic
            ' When isMassBillion returns True for the connected splicer type, the VX, VY, MSX and
            ' MSY rows are hidden in both the sensor and pulse groups, including captions and
            ' values. Nothing in this class makes them visible again.
            If fusionSplicerTypeLogic.isMassBillion(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True Then
                lblLabelMotorSensorVx.Visible = False
                lblLabelMotorSensorVy.Visible = False
                lblLabelMotorSensorMsx.Visible = False
                lblLabelMotorSensorMsy.Visible = False
                lblMotorSensorVy.Visible = False
                lblMotorSensorVx.Visible = False
                lblMotorSensorMsx.Visible = False
                lblMotorSensorMsy.Visible = False
                lblMotorPulseVy.Visible = False
                lblMotorPulseVx.Visible = False
                lblMotorPulseMsy.Visible = False
                lblMotorPulseMsx.Visible = False
                lblLabelMotorPulseVy.Visible = False
                lblLabelMotorPulseVx.Visible = False
                lblLabelMotorPulseMsy.Visible = False
                lblLabelMotorPulseMsx.Visible = False
            End If

            ' This check is separate from the one above and hides only the MSX row, so both may
            ' apply; hiding a label that is already hidden has no further effect.
            If frm.isZ1CPlus = True Then
                lblLabelMotorSensorMsx.Visible = False
                lblMotorSensorMsx.Visible = False
                lblMotorPulseMsx.Visible = False
                lblLabelMotorPulseMsx.Visible = False
            End If

            ' RunWorkerAsync throws if the worker is already running, so calls made while a
            ' refresh is in progress are dropped rather than queued.
            If bgwUpdateData.IsBusy = False Then
                bgwUpdateData.RunWorkerAsync()
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' センサー情報更新処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bgwUpdateData_DoWork(ByVal sender As Object,
                                     ByVal e As System.ComponentModel.DoWorkEventArgs) _
    Handles bgwUpdateData.DoWork
        'スレッドのカレントカルチャ設定
        setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        '処理中表示開始
        frm.startProgressBar(My.Resources.COMMON_TSL_UPDATING)

        ' DoWork runs on a thread-pool thread, which is why the culture is set first; that way
        ' resource strings and number formatting on this thread follow the configured app
        ' language.
        Dim commandInfo As New clsComServiceHelper   'センサー情報取得処理

        Dim cmdResInfo As com_service.clsCmdResInfo  'コマンド用レスポンス格納先

        'コマンド結果の取得
        cmdResInfo = commandInfo.doCommand("FT01011", Nothing, Nothing, Nothing, Nothing, "0")

        'コマンド実行結果のチェック
        checkSerialComResult(cmdResInfo)

        ' This is reached only if checkSerialComResult returned normally. Any exception thrown in
        ' this method ends DoWork and reaches RunWorkerCompleted as e.Error.
        updateSencorInfo(cmdResInfo.resData)

    End Sub

    ''' <summary>
    ''' センサー情報を更新処理終了
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bgwUpdateData_RunWorkerCompleted(ByVal sender As Object, _
                                                 ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
                                             Handles bgwUpdateData.RunWorkerCompleted
        ' This handler runs after DoWork ends on every path, whether it succeeded, was cancelled
        ' or failed. e.Error holds any exception thrown by the command, by the result check or by
        ' the parsing done through Invoke.
        Try
            If e.Error IsNot Nothing Then
                ' For a clsMainteAppException, the exception's own message is shown to the user.
                ' For any other exception, the generic undefined-error text is shown. Both cases
                ' write the error to the log first.
                If TypeOf e.Error Is clsMainteAppException Then
                    '処理失敗

                    'エラーログを書き込み
                    pbLogWriter.writeError(e.Error)

                    'エラーMSGをメッセージボックスで表示
                    showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")

                ElseIf TypeOf e.Error Is Exception Then
                    '処理失敗

                    'エラーログを書き込み
                    pbLogWriter.writeError(e.Error)

                    'エラーMSGをメッセージボックスで表示
                    showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")

                End If
            ElseIf e.Cancelled Then
                '処理キャンセル

            Else
                '処理成功

            End If
        Catch ex As Exception
            ' If the error handling itself fails, the failure is only logged. The Finally block
            ' still stops the progress bar that DoWork started, so the bar ends on every outcome.
            pbLogWriter.writeError(ex)
        Finally
            '処理中表示終了
            frm.stopProgressBar()
        End Try
    End Sub

    ''' <summary>
    ''' センサー情報を更新します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub updateSencorInfo(ByVal binaryData() As Byte)
        ' GUIスレッドでの実行が必要な処理があるかを調べます。
        If Me.InvokeRequired Then
            ' GUIスレッドでの実行が必要な場合は
            ' デリゲートを作成しInvokeメソッドを呼び出します。
            ' これでこのメソッドは常にGUIスレッドで実行されます。
            Dim d As New updateSencorInfo_Delegate(AddressOf updateSencorInfo)
            ' Invoke is synchronous, so the worker thread waits until the labels are written. An
            ' exception thrown while parsing or updating on the UI thread is rethrown here on the
            ' worker thread and so ends up in e.Error.
            Me.Invoke(d, New Object() {binaryData})

        Else
            'GUIスレッドでの実行が不要な場合は
            '実際の処理を実行

            processDispSencorInfo(binaryData)
        End If

    End Sub
    ''' <summary>
    ''' Parses the response bytes and writes every reading into its label. This touches controls, so
    ''' it must run on the UI thread, which updateSencorInfo ensures. Labels hidden by updateData
    ''' are still updated.
    ''' </summary>
    Private Sub processDispSencorInfo(ByVal binaryData() As Byte)

        '取得したバイナリデータをセンサー情報として解析し、オブジェクトに設定
        Dim analyze As New com_service.clsAnalyzeBinaryForSencorBin
        Dim sencorInfo As com_service.clsAnalyzeBinaryForSencorBin.clsSencorInfo
        ' The byte order comes from the serial communication settings. If it does not match the
        ' device, multi-byte values are read with their bytes reversed.
        sencorInfo = analyze.analyze(binaryData, settingInfoAccessHelper.getSerialComSettingInfo.isLittleEndian)

        ' ===出力データを更新する。
        ' Power
        lblACV.Text = sencorInfo.acPower.ToString()             'AC電圧
        ' Numeric readings are shown with plain ToString, so the decimal format follows the thread
        ' culture set for the UI thread.
        lblDCV.Text = sencorInfo.dcPower.ToString()             'DC電圧
        lblDCpercent.Text = sencorInfo.dcRemaining.ToString()   'DC残量
        lblDegC.Text = sencorInfo.temperatureDegC.ToString()    '温度(℃)
        lblDegF.Text = sencorInfo.temperatureDegF.ToString()    '温度(℉)
        lblAPressure.Text = sencorInfo.aPressure.ToString()     'Pressure

        ' Each displayed power and temperature value is also written to the debug log with a
        ' tab-separated name, one line per value.
        pbLogWriter.writeDebug("ACV" & vbTab & ":" & sencorInfo.acPower.ToString())
        pbLogWriter.writeDebug("DCV" & vbTab & ":" & sencorInfo.dcPower.ToString())
        pbLogWriter.writeDebug("DC%" & vbTab & ":" & sencorInfo.dcRemaining.ToString())
        pbLogWriter.writeDebug("DegC" & vbTab & ":" & sencorInfo.temperatureDegC.ToString())
        pbLogWriter.writeDebug("DegF" & vbTab & ":" & sencorInfo.temperatureDegF.ToString())
        pbLogWriter.writeDebug("APressure" & vbTab & ":" & sencorInfo.aPressure.ToString())

        'モータセンサー
        changeSencorStatus(lblFO, sencorInfo.fo)                            'FO
        ' Motor sensor indices run 0 to 5 in the order ZL, ZR, VY, VX, MSY, MSX. motorPalse below
        ' uses the same order, so index 5 is always the MSX row.
        changeSencorStatus(lblMotorSensorZl, sencorInfo.motorSencor(0))     'ZL
        changeSencorStatus(lblMotorSensorZr, sencorInfo.motorSencor(1))     'ZR
        changeSencorStatus(lblMotorSensorVy, sencorInfo.motorSencor(2))     'VY
        changeSencorStatus(lblMotorSensorVx, sencorInfo.motorSencor(3))     'VX
        changeSencorStatus(lblMotorSensorMsy, sencorInfo.motorSencor(4))    'MSY
        changeSencorStatus(lblMotorSensorMsx, sencorInfo.motorSencor(5))    'MSX

        'Switch
        changeSencorStatus(lblSwitchInfo1Status, sencorInfo.switch(0))
        ' Switch indices 0 to 5 map in order to status labels 1 to 6; for example, switch(3)
        ' drives lblSwitchInfo4Status.
        changeSencorStatus(lblSwitchInfo2Status, sencorInfo.switch(1))
        changeSencorStatus(lblSwitchInfo3Status, sencorInfo.switch(2))
        changeSencorStatus(lblSwitchInfo4Status, sencorInfo.switch(3))
        changeSencorStatus(lblSwitchInfo5Status, sencorInfo.switch(4))
        changeSencorStatus(lblSwitchInfo6Status, sencorInfo.switch(5))

        ' HeaterClamp
        changeSencorStatus(lblHeaterClamp1Status, sencorInfo.hClamp(0))     'Heater Clamp 1
        ' Heater clamp indices 0 to 3 map to clamp status labels 1 to 4.
        changeSencorStatus(lblHeaterClamp2Status, sencorInfo.hClamp(1))     'Heater Clamp 2
        changeSencorStatus(lblHeaterClamp3Status, sencorInfo.hClamp(2))     'Heater Clamp 3
        changeSencorStatus(lblHeaterClamp4Status, sencorInfo.hClamp(3))     'Heater Clamp 4

        ' Sensor Info
        If sencorInfo.monitor Then                          'Monitor
            ' A monitor value of True shows the back caption and False shows the front caption.
            lblMonitor.Text = My.Resources.HARDWARE_LBL_MONITOR_BACK
        Else
            lblMonitor.Text = My.Resources.HARDWARE_LBL_MONITOR_FRONT
        End If

        If sencorInfo.dcOut = True Then                     'DC Out
            ' dcOut and dcIn are each shown as connected when True and unconnected when False.
            lblDcOut.Text = My.Resources.HARDWARE_LBL_CONNECTED
        Else
            lblDcOut.Text = My.Resources.HARDWARE_LBL_UNCONNECTED
        End If

        If sencorInfo.dcIn = True Then                      'DC In
            lblDcIn.Text = My.Resources.HARDWARE_LBL_CONNECTED
        Else
            lblDcIn.Text = My.Resources.HARDWARE_LBL_UNCONNECTED
        End If

        ' Motor Pulse
        lblMotorPulseZl.Text = sencorInfo.motorPalse(0).ToString()      'ZL
        ' Pulse counts are shown as numbers, not ON/OFF, and use the same index order as the motor
        ' sensors.
        lblMotorPulseZr.Text = sencorInfo.motorPalse(1).ToString()      'ZR
        lblMotorPulseVy.Text = sencorInfo.motorPalse(2).ToString()      'VY
        lblMotorPulseVx.Text = sencorInfo.motorPalse(3).ToString()      'VX
        lblMotorPulseMsy.Text = sencorInfo.motorPalse(4).ToString()     'MSY
        lblMotorPulseMsx.Text = sencorInfo.motorPalse(5).ToString()     'MSX

        pbLogWriter.writeDebug("MotorPulse ZL" & vbTab & ":" & sencorInfo.motorPalse(0).ToString())
        pbLogWriter.writeDebug("MotorPulse ZR" & vbTab & ":" & sencorInfo.motorPalse(1).ToString())
        pbLogWriter.writeDebug("MotorPulse VY" & vbTab & ":" & sencorInfo.motorPalse(2).ToString())
        pbLogWriter.writeDebug("MotorPulse VX" & vbTab & ":" & sencorInfo.motorPalse(3).ToString())
        pbLogWriter.writeDebug("MotorPulse MSY" & vbTab & ":" & sencorInfo.motorPalse(4).ToString())
        pbLogWriter.writeDebug("MotorPulse MSX" & vbTab & ":" & sencorInfo.motorPalse(5).ToString())

        ' LED
        changeSencorStatus(lblLedPowerStatus, sencorInfo.led(0))    'Power
        ' LED indices 0 to 5 map to Power, Heater1, Heater2, VGroove, Light 1 and Light 2, and
        ' each is also logged as True or False.
        changeSencorStatus(lblLedHeater1Status, sencorInfo.led(1))  'Heater1
        changeSencorStatus(lblLedHeater2Status, sencorInfo.led(2))  'Heater2
        changeSencorStatus(lblLedVGrooveStatus, sencorInfo.led(3))  'VGroove
        changeSencorStatus(lblLedLight1Status, sencorInfo.led(4))   'Light 1
        changeSencorStatus(lblLedLight2Status, sencorInfo.led(5))   'Light 2

        pbLogWriter.writeDebug("LED Power" & vbTab & ":" & sencorInfo.led(0).ToString())
        pbLogWriter.writeDebug("LED Heater1" & vbTab & ":" & sencorInfo.led(1).ToString())
        pbLogWriter.writeDebug("LED Heater2" & vbTab & ":" & sencorInfo.led(2).ToString())
        pbLogWriter.writeDebug("LED VGroove" & vbTab & ":" & sencorInfo.led(3).ToString())
        pbLogWriter.writeDebug("LED Light1" & vbTab & ":" & sencorInfo.led(4).ToString())
        pbLogWriter.writeDebug("LED Light2" & vbTab & ":" & sencorInfo.led(5).ToString())

        'Bright
        lblLedBrx.Text = sencorInfo.ledBrx.ToString()
        ' The BRX and BRY brightness values are shown and logged as plain numbers.
        lblLedBry.Text = sencorInfo.ledBry.ToString()
        pbLogWriter.writeDebug("LED BRX" & vbTab & ":" & sencorInfo.ledBrx.ToString())
        pbLogWriter.writeDebug("LED BRY" & vbTab & ":" & sencorInfo.ledBry.ToString())

        'Fan / HT
        changeSencorStatus(lblFan1Status, sencorInfo.fan(0))        'Fan1
        ' fan holds two flags and ht holds four, mapped in order to Fan1, Fan2 and HT1 to HT4.
        changeSencorStatus(lblFan2Status, sencorInfo.fan(1))        'Fan2
        changeSencorStatus(lblHT1, sencorInfo.ht(0))                'HT1
        changeSencorStatus(lblHT2, sencorInfo.ht(1))                'HT2
        changeSencorStatus(lblHT3, sencorInfo.ht(2))                'HT3
        changeSencorStatus(lblHT4, sencorInfo.ht(3))                'HT4

        'Power
        If sencorInfo.pov = True Then
            '5V
            lbl5v33vPowerStatus.Text = My.Resources.HARDWARE_LBL_5V
        Else
            '3.3V
            lbl5v33vPowerStatus.Text = My.Resources.HARDWARE_LBL_33V
        End If

        ' The meaning is inverted here: h12v True shows disabled and False shows enabled. By
        ' contrast, pov above shows 5V for True and 3.3V for False.
        If sencorInfo.h12v = True Then
            'disable
            lblH12vPowerStatus.Text = My.Resources.HARDWARE_LBL_DISABLED
        Else
            'enable
            lblH12vPowerStatus.Text = My.Resources.HARDWARE_LBL_ENABLED
        End If

        'ARC
        changeSencorStatus(lblArc, sencorInfo.arc)        'ARC

    End Sub

    ''' <summary>
    ''' センサーの状態を示すラベルのプロパティを変更します。
    ''' </summary>
    ''' <param name="label">Labelオブジェクト</param>
    ''' <param name="bool">更新する値(True or False)</param>
    ''' <remarks></remarks>
    Private Sub changeSencorStatus( _
    ByRef label As Label, _
    ByVal bool As Boolean)

        ' Every ON/OFF status label on the screen is set through this method. For example, True
        ' gives the ON text on LightSteelBlue and False gives the OFF text on Gray, with black
        ' text in both cases. Only the label's properties change, so passing it ByRef has no
        ' effect on the caller's reference.
        If bool = True Then
            label.Text = My.Resources.HARDWARE_LBL_ON
            label.BackColor = System.Drawing.Color.LightSteelBlue
            label.ForeColor = System.Drawing.Color.Black
        Else
            label.Text = My.Resources.HARDWARE_LBL_OFF
            label.BackColor = System.Drawing.Color.Gray
            label.ForeColor = System.Drawing.Color.Black
        End If

    End Sub
#End Region

End Class
