Imports System.Text
Imports System.IO
Imports com_service

Partial Public Class uctMaintenance
    Inherits MainteApp.uctBase

    '20130711 START -------------------------------------------------
    '   目的：スプライサータイプ処理クラス
    '   革新ポイント：IF-FUSION-01
    '------------------------------------------------------------
    Dim fusionSplicerTypeLogic As New clsFusionSplicerTypeLogic
    '20130711 END ---------------------------------------------------

    ''' <summary>接続ロジック</summary>
    Private dShowLibLogic As clsDShowLibLogic = clsDShowLibLogic.getInstance()

    ''' <summary>接続済フラグ</summary>
    Private isRimplusMode As Boolean = False

#Region " 定数 "

    ''' <summary>コマンドUM ZL</summary>
    Private Const COMMAND_UM_ZL As String = "MC1031"
    ''' <summary>コマンドUM ZR</summary>
    Private Const COMMAND_UM_ZR As String = "MC2031"
    ''' <summary>コマンドUM VL</summary>
    Private Const COMMAND_UM_VL As String = "MC3031"
    ''' <summary>コマンドUM VX</summary>
    Private Const COMMAND_UM_VX As String = "MC4031"
    ''' <summary>コマンドUM MSY</summary>
    Private Const COMMAND_UM_MSY As String = "MC5031"
    ''' <summary>コマンドUM MSX</summary>
    Private Const COMMAND_UM_MSX As String = "MC6031"
    ''' <summary>コマンドパルス ZL</summary>
    Private Const COMMAND_PULSE_ZL As String = "MC1051"
    ''' <summary>コマンドパルス ZR</summary>
    Private Const COMMAND_PULSE_ZR As String = "MC2051"
    ''' <summary>コマンドパルス VL</summary>
    Private Const COMMAND_PULSE_VL As String = "MC3051"
    ''' <summary>コマンドパルス VX</summary>
    Private Const COMMAND_PULSE_VX As String = "MC4051"
    ''' <summary>コマンドパルス MSY</summary>
    Private Const COMMAND_PULSE_MSY As String = "MC5051"
    ''' <summary>コマンドパルス MSX</summary>
    Private Const COMMAND_PULSE_MSX As String = "MC6051"
    ''' <summary>コマンド初期化 ZL</summary>
    Private Const COMMAND_INIT_ZL As String = "MC106"
    ''' <summary>コマンド初期化 ZR</summary>
    Private Const COMMAND_INIT_ZR As String = "MC206"
    ''' <summary>コマンド初期化 VL</summary>
    Private Const COMMAND_INIT_VL As String = "MC306"
    ''' <summary>コマンド初期化 VX</summary>
    Private Const COMMAND_INIT_VX As String = "MC406"
    ''' <summary>コマンド初期化 MSY</summary>
    Private Const COMMAND_INIT_MSY As String = "MC506"
    ''' <summary>コマンド初期化 MSX</summary>
    Private Const COMMAND_INIT_MSX As String = "MC606"

    ''' <summary>コマンドプレフィクス ZL</summary>
    Private Const COMMAND_PREFIX_ZL As String = "MC1"
    ''' <summary>コマンドプレフィクス ZR</summary>
    Private Const COMMAND_PREFIX_ZR As String = "MC2"
    ''' <summary>コマンドプレフィクス VL</summary>
    Private Const COMMAND_PREFIX_VL As String = "MC3"
    ''' <summary>コマンドプレフィクス VX</summary>
    Private Const COMMAND_PREFIX_VX As String = "MC4"
    ''' <summary>コマンドプレフィクス MSY</summary>
    Private Const COMMAND_PREFIX_MSY As String = "MC5"
    ''' <summary>コマンドプレフィクス MSX</summary>
    Private Const COMMAND_PREFIX_MSX As String = "MC6"

    ''' <summary>CCD面X</summary>
    Private Const SIDE_X As Integer = 1
    ''' <summary>CCD面Y</summary>
    Private Const SIDE_Y As Integer = 0

    ''' <summary>コマンドプレフィックス 自動調光確認</summary>
    Private Const COMMAND_PREFIX_BRIGHTNESS_CHECK As String = "IP00"
    ''' <summary>コマンドプレフィックス 表示切替</summary>
    Private Const COMMAND_PREFIX_CHANGE_DISPLAY As String = "MM18"
    ''' <summary>コマンドプレフィックス 輝度データ取得</summary>
    Private Const COMMAND_PREFIX_GET_IMAGE_DATA As String = "MM09"

    ''' <summary>SAMPLING　DIRECTION H</summary>
    Private Const SAMPLING_DIRECTION_H As Integer = 1
    ''' <summary>SAMPLING　DIRECTION V</summary>
    Private Const SAMPLING_DIRECTION_V As Integer = 0

    ''' <summary>結果戻り </summary>
    Private Const RESULT_OK As String = "E00"
    ''' <summary>結果NG </summary>
    Private Const RESULT_NG As String = "E01"

    ''' <summary>H方向の場合、最大サンプリングライン</summary>
    Private Const H_SAMPLING_LINE_MAX As Integer = 752
    ''' <summary>V方向の場合、最大サンプリングライン</summary>
    Private Const V_SAMPLING_LINE_MAX As Integer = 480
    ''' <summary>輝度データ 最大件数</summary>
    Private Const LUMINANCE_DATA_MAX As Integer = 752

    ''' <summary>表示モード</summary>
    Private Enum DisplayFormat
        ''' <summary>
        ''' Selects which one of the three chart areas changeChartVisible shows; LUMINANCE is the
        ''' zero value, so an unassigned variable of this type means the luminance view.
        ''' </summary>
        LUMINANCE
        DIFFERENCE
        DIFFERENTIAL
    End Enum

    ''' <summary>選択したモータ種類</summary>
    Private Enum SelectedMotor
        ''' <summary>
        ''' Values are mapped by getSelectedMotor from the radio buttons and by the Select Case
        ''' blocks to the MC1 to MC6 command families; ZL is also the fallback in each Case Else.
        ''' </summary>
        ZL
        ZR
        ''' <summary>
        ''' VY is the value for the radVly button and maps to the COMMAND_*_VL constants, not to a
        ''' VY-named constant.
        ''' </summary>
        VY
        VX
        MSY
        MSX
    End Enum

    ''' <summary>チャートエリア名称 輝度波形</summary>
    Private Const CHART_AREA_NAME_LUMINANCE As String = "ChartAreaLuminance"
    ''' <summary>チャートエリア名称 二乗差分和</summary>
    Private Const CHART_AREA_NAME_DIFFERENCE As String = "ChartAreaDifference"
    ''' <summary>チャートエリア名称 微分</summary>
    Private Const CHART_AREA_NAME_DIFFERENTIAL As String = "ChartAreaDifferential"

    ''' <summary>チャートシリーズ名称 サンプリングライン</summary>
    Private Const SERIES_NAME_LINE As String = "SeriesLine"
    ''' <summary>チャートシリーズ名称 輝度波形</summary>
    Private Const SERIES_NAME_LUMINANCE As String = "SeriesLuminance"
    ''' <summary>チャートシリーズ名称 二乗差分和</summary>
    Private Const SERIES_NAME_DIFFERENCE As String = "SeriesDifference"
    ''' <summary>チャートシリーズ名称 輝度微分</summary>
    Private Const SERIES_NAME_LUMINANCE_DIFFERENTIAL As String = "SeriesLuminanceDifferential"
    ''' <summary>チャートシリーズ名称 1次微分</summary>
    Private Const SERIES_NAME_DIFFERENTIAL_FIRST As String = "SeriesDifferentialFirst"
    ''' <summary>チャートシリーズ名称 2次微分</summary>
    Private Const SERIES_NAME_DIFFERENTIAL_SECOND As String = "SeriesDifferentialSecond"
    ''' <summary>チャートシリーズ名称 K1</summary>
    Private Const SERIES_NAME_VALUE_K1 As String = "SeriesValueK1"
    ''' <summary>チャートシリーズ名称 K2</summary>
    Private Const SERIES_NAME_VALUE_K2 As String = "SeriesValueK2"
    ''' <summary>チャートシリーズ名称 K3</summary>
    Private Const SERIES_NAME_VALUE_K3 As String = "SeriesValueK3"
    ''' <summary>チャートシリーズ名称 K4</summary>
    Private Const SERIES_NAME_VALUE_K4 As String = "SeriesValueK4"
    ''' <summary>チャートシリーズ名称 5</summary>
    Private Const SERIES_NAME_VALUE_K5 As String = "SeriesValueK5"

    ''' <summary>チャート凡例名称 輝度波形</summary>
    Private Const LEGENDS_NAME_LUMINANCE As String = "LegendLuminance"
    ''' <summary>チャート凡例名称 二乗差分和</summary>
    Private Const LEGENDS_NAME_DIFFERENCE As String = "LegendDifference"
    ''' <summary>チャート凡例名称 微分</summary>
    Private Const LEGENDS_NAME_DIFFERENTIAL As String = "LegendDifferential"
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="_frm"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _frm As frmMainteApp)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Stored before the handlers and init run, because every handler passes frm as the owner
        ' of its message boxes and to the command routines.
        frm = _frm

        ' すべての初期化処理は、InitializeComponent() 呼び出しの後で追加します。
        AddHandler btnPlusUm.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnPlusUm_Click, sender, e, True)
        ' Each button is routed through buttonCommonProc with its real handler; the last argument
        ' is True for buttons that send to the splicer and False for the browse and clear buttons
        ' that only touch local controls.
        AddHandler btnPlusPulse.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnPlusPulse_Click, sender, e, True)
        AddHandler btnMinusUm.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnMinusUm_Click, sender, e, True)
        AddHandler btnMinusPulse.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnMinusPulse_Click, sender, e, True)
        AddHandler btnInitializing.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnInitializing_Click, sender, e, True)

        AddHandler btnBrightness.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnBrightness_Click, sender, e, True)
        AddHandler btnGetImageData.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnGetImageData_Click, sender, e, True)

        AddHandler btnSendReceiveText.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnSendReceiveText_Click, sender, e, True)
        AddHandler btnClearReceiveText.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnClearReceiveText_Click, sender, e, False)
        ' KeyDown is attached directly rather than through buttonCommonProc; the handler calls
        ' PerformClick, so the work still arrives through the wrapped Click handler.
        AddHandler txtCommandReceiveText.KeyDown, AddressOf txtCommandReceiveText_KeyDown

        AddHandler btnSendSendFile.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnSendSendFile_Click, sender, e, True)
        AddHandler btnBrowseSendFile.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnBrowseSendFile_Click, sender, e, False)
        AddHandler btnClearSendFile.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnClearSendFile_Click, sender, e, False)
        AddHandler txtCommandSendFile.KeyDown, AddressOf txtCommandSendFile_KeyDown

        AddHandler btnSendReceiveBinary.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnSendReceiveBinary_Click, sender, e, True)
        AddHandler btnBrowseReceiveBinary.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnBrowseReceiveBinary_Click, sender, e, False)
        AddHandler btnClearReceiveBinary.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnClearReceiveBinary_Click, sender, e, False)
        AddHandler txtCommandReceiveBinary.KeyDown, AddressOf txtCommandReceiveBinary_KeyDown

        ' Runs after the handlers are attached, so setting radH.Checked inside init also fires
        ' radH_CheckedChanged through its Handles clause.
        init()
    End Sub

#Region "モーター駆動"

    ''' <summary>
    ''' UMプラスボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPlusUm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Convert.ToInt32 on the Decimal value rounds to the nearest integer, halves to even,
        ' before the range check.
        Dim param As Integer = Convert.ToInt32(numDrivingValue.Value)
        ' Only 0 to 9999 passes, which keeps the value within the four digits that
        ' processMotorDriving pads; the sign is added here by calling with the value as is for
        ' plus.
        If validateDrivingValue(param) Then
            ' Exceptions thrown by processUm and its result checks are not caught here and leave
            ' through buttonCommonProc.
            processUm(getSelectedMotor(), Convert.ToInt32(param))
        Else
            Dim errMsg As String = My.Resources.MOTORDRIVING_MSG_ERR_INPUT_VALUE
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
        End If
        ' Puts focus back on the pressed button after the command or the error message box.
        Me.ActiveControl = btnPlusUm
    End Sub

    ''' <summary>
    ''' パルスプラスボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPlusPulse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same rounding and range rule as the UM buttons; only the command family differs, pulse
        ' instead of UM.
        Dim param As Integer = Convert.ToInt32(numDrivingValue.Value)
        If validateDrivingValue(param) Then
            processPulse(getSelectedMotor(), Convert.ToInt32(param))
        Else
            Dim errMsg As String = My.Resources.MOTORDRIVING_MSG_ERR_INPUT_VALUE
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
        End If
        Me.ActiveControl = btnPlusPulse
    End Sub

    ''' <summary>
    ''' UMマイナスボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnMinusUm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The validated value is negated before the call, so processMotorDriving writes a minus
        ' sign, for example 25 becomes MC1031-0025 when ZL is selected.
        Dim param As Integer = Convert.ToInt32(numDrivingValue.Value)
        If validateDrivingValue(param) Then
            processUm(getSelectedMotor(), Convert.ToInt32(param) * -1)
        Else
            Dim errMsg As String = My.Resources.MOTORDRIVING_MSG_ERR_INPUT_VALUE
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
        End If
        Me.ActiveControl = btnMinusUm
    End Sub

    ''' <summary>
    ''' パルスマイナスボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnMinusPulse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Negated like the UM minus button, producing a pulse command with a minus sign.
        Dim param As Integer = Convert.ToInt32(numDrivingValue.Value)
        If validateDrivingValue(param) Then
            processPulse(getSelectedMotor(), Convert.ToInt32(param) * -1)
        Else
            Dim errMsg As String = My.Resources.MOTORDRIVING_MSG_ERR_INPUT_VALUE
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
        End If
        Me.ActiveControl = btnMinusPulse
    End Sub

    ''' <summary>
    ''' 初期化ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnInitializing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Initialization sends a command without any numeric parameter, so the driving value is
        ' neither read nor validated here.
        processInitializing(getSelectedMotor())
        ' Focus is moved to the value box and then ActiveControl is set to the button, leaving the
        ' button as the active control.
        numDrivingValue.Focus()
        Me.ActiveControl = btnInitializing
    End Sub

#End Region

#Region "輝度波形"

    ''' <summary>
    ''' 輝度データ取得ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnGetImageData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' side and direction are built from the radio buttons as the integers SIDE_X or SIDE_Y and
        ' SAMPLING_DIRECTION_H or SAMPLING_DIRECTION_V, which are later written straight into
        ' command strings.
        Dim side As Integer = 0
        Dim direction As Integer = 0
        Dim imageCount As Integer = 0

        Dim samplingLine As Integer = 0

        ' Left at the enum default, LUMINANCE, if none of the three format buttons is checked.
        Dim visibleChart As DisplayFormat
        Dim valueKVisible As Boolean = False

        '面確認
        If radX.Checked Then
            side = SIDE_X
        Else
            side = SIDE_Y
        End If

        '方向確認
        If radH.Checked Then
            direction = SAMPLING_DIRECTION_H
        Else
            direction = SAMPLING_DIRECTION_V
        End If

        '撮像枚数値確認
        imageCount = Convert.ToInt32(numImageCount.Value)
        ' Accepts 1 to 8 images; anything else shows an informational box and stops before any
        ' command is sent.
        If Not validateImageCount(imageCount) Then
            modUtil.showInfoMsgbox(frm, My.Resources.LUMINANCEWAVEFORM_MSG_ERR_INPUT_IMAGE_COUNT_ERROR, My.Resources.COMMON_MSG_ERR_CAPTION)
            Exit Sub
        End If

        'サンプリングライン値確認
        samplingLine = Convert.ToInt32(numSamplingLine.Value)
        ' The upper limit depends on the direction read above, 752 for H and 480 for V, so the
        ' direction must be decided first.
        If Not validateSamplingLine(direction, samplingLine) Then
            modUtil.showInfoMsgbox(frm, My.Resources.LUMINANCEWAVEFORM_MSG_ERR_INPUT_SAMPLING_LINE_ERROR, My.Resources.COMMON_MSG_ERR_CAPTION)
            Exit Sub
        End If

        'チャート表示形式確認
        If radLuminance.Checked Then
            ' The chosen format is applied only after the data has been fetched, at the end of
            ' processGetImageData.
            visibleChart = DisplayFormat.LUMINANCE
        ElseIf radDifference.Checked Then
            visibleChart = DisplayFormat.DIFFERENCE
        ElseIf radDifferential.Checked Then
            visibleChart = DisplayFormat.DIFFERENTIAL
        End If

        'K値表示確認
        If chkValueK.Checked Then
            ' The checkbox value is passed on to processGetImageData together with the other
            ' inputs.
            valueKVisible = True
        Else
            valueKVisible = False
        End If

        ' All inputs are validated before this call, so processGetImageData assumes in-range
        ' values.
        processGetImageData(side, direction, imageCount, samplingLine, visibleChart, valueKVisible)
    End Sub

    ''' <summary>
    ''' 自動調光　調光値読み込みボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBrightness_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The brightness command uses only the camera side; direction, count and line are not
        ' involved.
        Dim side As Integer = 0

        '面確認
        If radX.Checked Then
            side = SIDE_X
        Else
            side = SIDE_Y
        End If

        ' Blanks the box before sending; checkBrightnessCommandResult writes the value or "---",
        ' but if an earlier step throws the box stays blank.
        txtBrightness.Text = "   "

        processBrightness(side)
    End Sub

    ''' <summary>
    ''' 方向選択ラジオボタンチェック変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub radH_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radH.CheckedChanged

        Try

            ' Fired by the H and V pair through radH; when H is unchecked, V is the selected
            ' direction.
            If radH.Checked Then
                numSamplingLine.Maximum = H_SAMPLING_LINE_MAX '752
            Else
                ' 480 lines in V against 752 in H; validateSamplingLine applies the same limits
                ' when the button is pressed.
                numSamplingLine.Maximum = V_SAMPLING_LINE_MAX '480
            End If

        Catch ex As Exception
            ' Errors are logged only, with no message box, so a failure leaves the previous
            ' maximum in place.
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' チャート表示形式選択ラジオボタンチェック変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub radLuminance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radLuminance.CheckedChanged, radDifferential.CheckedChanged, radDifference.CheckedChanged

        ' Handles all three format buttons, so one switch raises the event twice, once for the
        ' button being unchecked and once for the one checked; both read the same final state.
        Try

            ' Starts as LUMINANCE so the variable is set even if no button is checked.
            Dim visibleChart As DisplayFormat = DisplayFormat.LUMINANCE

            If radLuminance.Checked Then
                visibleChart = DisplayFormat.LUMINANCE
            ElseIf radDifference.Checked Then
                visibleChart = DisplayFormat.DIFFERENCE
            ElseIf radDifferential.Checked Then
                visibleChart = DisplayFormat.DIFFERENTIAL
            End If

            ' Only the visibility of existing areas changes; no command is sent and no data is
            ' recalculated.
            changeChartVisible(visibleChart)

        Catch ex As Exception
            ' Logged only; a failure here leaves the previous chart areas visible.
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' K値表示チェックボックス変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkValueK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkValueK.CheckedChanged

        Try

            ' K series exist only after a fetch in the H direction whose differential result is
            ' set, so each one is checked by name before it is touched.
            If chkValueK.Checked Then
                ' IsUniqueName is True when the name is not yet in use, so the negation means the
                ' series exists.
                If Not Me.chaImageData.Series.IsUniqueName(SERIES_NAME_VALUE_K1) Then
                    ' Reattaching the series to the differential area makes its dashed marker line
                    ' part of that area again.
                    Me.chaImageData.Series(SERIES_NAME_VALUE_K1).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                End If
                If Not Me.chaImageData.Series.IsUniqueName(SERIES_NAME_VALUE_K2) Then
                    Me.chaImageData.Series(SERIES_NAME_VALUE_K2).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                End If
                If Not Me.chaImageData.Series.IsUniqueName(SERIES_NAME_VALUE_K3) Then
                    Me.chaImageData.Series(SERIES_NAME_VALUE_K3).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                End If
                If Not Me.chaImageData.Series.IsUniqueName(SERIES_NAME_VALUE_K4) Then
                    Me.chaImageData.Series(SERIES_NAME_VALUE_K4).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                End If
                If Not Me.chaImageData.Series.IsUniqueName(SERIES_NAME_VALUE_K5) Then
                    Me.chaImageData.Series(SERIES_NAME_VALUE_K5).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                End If

            Else
                ' Unchecking clears the area assignment of every existing K series instead of
                ' removing it, so checking again can restore it without refetching.
                If Not Me.chaImageData.Series.IsUniqueName(SERIES_NAME_VALUE_K1) Then
                    Me.chaImageData.Series(SERIES_NAME_VALUE_K1).ChartArea = ""
                End If
                If Not Me.chaImageData.Series.IsUniqueName(SERIES_NAME_VALUE_K2) Then
                    Me.chaImageData.Series(SERIES_NAME_VALUE_K2).ChartArea = ""
                End If
                If Not Me.chaImageData.Series.IsUniqueName(SERIES_NAME_VALUE_K3) Then
                    Me.chaImageData.Series(SERIES_NAME_VALUE_K3).ChartArea = ""
                End If
                If Not Me.chaImageData.Series.IsUniqueName(SERIES_NAME_VALUE_K4) Then
                    Me.chaImageData.Series(SERIES_NAME_VALUE_K4).ChartArea = ""
                End If
                If Not Me.chaImageData.Series.IsUniqueName(SERIES_NAME_VALUE_K5) Then
                    Me.chaImageData.Series(SERIES_NAME_VALUE_K5).ChartArea = ""
                End If
            End If

        Catch ex As Exception
            ' Logged only; the series keep whatever areas were set before the failure.
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 輝度波形チャートデータポイントの注釈表示設定イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chaImageData_GetToolTipText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles chaImageData.GetToolTipText

        ' Only hits on data points get a tooltip; hits on axes, legends or empty space leave the
        ' text unchanged.
        If e.HitTestResult.ChartElementType = DataVisualization.Charting.ChartElementType.DataPoint Then
            ' The point index from the hit test is used to read the exact point of the series
            ' under the cursor.
            Dim idx As Integer = e.HitTestResult.PointIndex
            Dim dataPoint As DataVisualization.Charting.DataPoint = e.HitTestResult.Series.Points(idx)
            e.Text = String.Format("{0}:({1},{2})", e.HitTestResult.Series.LegendText, dataPoint.XValue.ToString(), dataPoint.YValues(0))
        End If
    End Sub
#End Region

#Region "コマンド入力 > テキスト送信"
    ''' <summary>
    ''' 送信（テキスト送信）ボタンのクリックイベント。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSendReceiveText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The Finally block runs even on the early Exit Sub, so focus and selection always return
        ' to the command box.
        Try
            ' An empty command sends nothing, not even the dummy command.
            If txtCommandReceiveText.Text = "" Then
                Exit Sub
            End If

            ' addCommandLog moves focus to the log box; the Finally below then puts it back on the
            ' command box with its text selected for the next command.
            textSendCommandProcess(frm)
        Finally
            ' TextBoxのフォーカスを設定
            txtCommandReceiveText.Focus()
            ' TextBox入力内容の全選択
            txtCommandReceiveText.SelectAll()
        End Try
    End Sub

    ''' <summary>
    ''' クリア（テキスト送信）ボタンのクリックイベント。テキスト送信の内容をクリアする。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClearReceiveText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' テキストクリア
        txtLogReceiveText.Text = ""
    End Sub

    ''' <summary>
    ''' テキスト送信コマンドテキストボックスのEnterキーのイベント。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCommandReceiveText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter acts as the send button; PerformClick raises Click, so the send passes through
        ' buttonCommonProc like a mouse click.
        If e.KeyCode = Keys.Enter Then
            btnSendReceiveText.PerformClick()
        End If
    End Sub

#End Region

#Region "コマンド入力 > ファイル送信"
    ''' <summary>
    ''' ファイルの参照ボタンのクリックイベント。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBrowseSendFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A blank return leaves the current path untouched, so cancelling the dialog keeps the
        ' previous file.
        Dim fileName As String = modUtil.openCommonFileDialog("", "All Files (*.*)|*.*")
        ' Only a non-blank file name replaces the path box text.
        If fileName <> "" Then
            txtSendFile.Text = fileName
        End If
    End Sub

    ''' <summary>
    ''' 送信（ファイル送信）ボタンのクリックイベント。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSendSendFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' As with text send, the Finally block refocuses and selects the command box on every
        ' exit.
        Try
            ' The command box must be filled; the file path is checked next.
            If txtCommandSendFile.Text = "" Then
                Exit Sub
            End If

            ' ファイル(txtSendFile)の存在確認
            If Not File.Exists(txtSendFile.Text) Then
                ' A path that File.Exists rejects, including a blank path, stops here with an
                ' error box before any dummy command is sent.
                Dim errMsg As String = My.Resources.COMMAND_MSG_ERR_FILE_SEND_FILE_NOT_FOUND
                modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
                Exit Sub
            End If

            ' Reads both the command and the file path from the boxes itself; frm is passed only
            ' for message boxes.
            fileSendCommandProcess(frm)
        Finally
            ' TextBoxのフォーカスを設定
            txtCommandSendFile.Focus()
            ' TextBox入力内容の全選択
            txtCommandSendFile.SelectAll()
        End Try
    End Sub

    ''' <summary>
    ''' クリア（ファイル送信）ボタンのクリックイベント。ファイル送信の内容をクリアする。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClearSendFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' テキストクリア
        txtLogSendFile.Text = ""
    End Sub

    ''' <summary>
    ''' ファイル送信コマンドテキストボックスのEnterキーのイベント。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCommandSendFile_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter sends the file command through the wrapped Click handler.
        If e.KeyCode = Keys.Enter Then
            btnSendSendFile.PerformClick()
        End If
    End Sub
#End Region

#Region "コマンド入力 > バイナリ受信"
    ''' <summary>
    ''' 送信（バイナリ受信)ボタンのクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSendReceiveBinary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The Finally block returns focus to the command box on every exit, including the
        ' empty-command exit.
        Try
            ' An empty command sends nothing; the output folder is not checked here.
            If txtCommandReceiveBinary.Text = "" Then
                Exit Sub
            End If

            ' The output folder in txtOutput is read inside processBinaryReceiveCommand at send
            ' time.
            processBinaryReceiveCommand(frm)
        Finally
            ' TextBoxのフォーカスを設定
            txtCommandReceiveBinary.Focus()
            ' TextBox入力内容の全選択
            txtCommandReceiveBinary.SelectAll()
        End Try
    End Sub

    ''' <summary>
    ''' 出力先の参照ボタンのクリックイベント。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnBrowseReceiveBinary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' 出力ディレクトリを表示
        If fbdOutputReceiveBinary.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only the OK result updates the folder; cancelling keeps the previous one.
            txtOutput.Text = fbdOutputReceiveBinary.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' クリア（バイナリ受信）ボタンのクリックイベント。受信の内容をクリアする。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClearReceiveBinary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clears only the log area; the command box and output folder keep their text.
        txtLogReceiveBinary.Text = ""
    End Sub

    ''' <summary>
    ''' バイナリ受信コマンドテキストボックスのEnterキーのイベント。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCommandReceiveBinary_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter sends the binary receive command through the wrapped Click handler.
        If e.KeyCode = Keys.Enter Then
            btnSendReceiveBinary.PerformClick()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' 可視処理（コントロールの表示イベント）
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub showProcess()
        ' Any exception aborts the remaining steps, so a failure before startCapture leaves
        ' capture unstarted; clsMainteAppException shows its own text, other errors a generic one.
        Try
            Dim model As com_service.clsCmdResInfo = Nothing

            '20130711 START -------------------------------------------------
            '   目的：マルチコア対応
            '   革新ポイント：URS-MAINTE-013
            '------------------------------------------------------------
            Dim tmpFirmwareVersion As String
            ' A fresh instance is used here, while processGetImageData uses the
            ' fusionSplicerTypeLogic field; both answer the same multi-core question.
            Dim logic As New clsFusionSplicerTypeLogic()


            ' The splicer type comes from the connection settings and is looked up again at the
            ' firmware check below.
            If logic.isMultiCoreFusionSplicer _
            (settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) Then
                ' For multi-core splicers the top and bottom frame labels are hidden and the
                ' centre label is stretched to the full height of the capture panel.
                lblFrameBorderTop.Hide()
                lblFrameBorderBottom.Hide()

                ' Point is a structure, so the location is copied, changed and assigned back;
                ' changing loc alone would not move the label.
                Dim loc As Point = lblFrameBorderCenter.Location

                loc.Y = pnlOperationSplicerCapture.Location.Y
                lblFrameBorderCenter.Location = loc

                lblFrameBorderCenter.Height = pnlOperationSplicerCapture.Height
            End If
            ' On Z1C+ the MSX motor button is hidden.
            If frm.isZ1CPlus Then
                radMsx.Visible = False
            End If
            ' Double.Parse below runs only for a splicer that is not multi-core, 71C+ or Z1C+,
            ' because AndAlso stops at the first False. It uses the invariant culture, and text
            ' it cannot parse throws into the general handler at the end.
            tmpFirmwareVersion = settingInfoAccessHelper.getConnectedFusionSplicerInfo().firmwareVersion
            ' Keeps at most five characters, for example 1.0412 becomes 1.041, which parses to
            ' below 1.05; shorter text such as 1.1 is used whole.
            If 5 <= tmpFirmwareVersion.Length Then
                ' 5文字目までの取り出し
                tmpFirmwareVersion = tmpFirmwareVersion.Substring(0, 5)
            End If
            ' A dummy command precedes the mode decision, as before every other command sent from
            ' this control.
            commonLogic.sendDummyCommand()
            ' スプライサータイプがマルチコア、71C+の場合は外す
            If Not logic.isMultiCoreFusionSplicer _
            (settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) _
                    AndAlso Not frm.is71CPlus AndAlso Not frm.isZ1CPlus _
                    AndAlso Double.Parse(tmpFirmwareVersion, System.Globalization.CultureInfo.InvariantCulture) < 1.05 Then
                ' ファームウエアVer1.05未満（NetSplicerの場合）
                modUtil.showInfoMsgbox(frm, My.Resources.COMMON_MSG_INFO_CHANGE_RIM_PLUS, My.Resources.COMMON_MSG_INFO_CAPTION)

                ' On this branch no mode change command is sent, yet the flag is still set so that
                ' hideProcess later stops capture and sends the reset command.
                isRimplusMode = True
            Else
                ' クロックあわせモードに移行
                isRimplusMode = commonLogic.changeRemoteDiagnosisMode()
            End If
            ' Another dummy command follows the mode change before video is attached.
            commonLogic.sendDummyCommand()
            ' The capture panel is registered as the video owner before startCapture, so the video
            ' has a place to render when capture begins.
            dShowLibLogic.addVideoRendererOwner(pnlOperationSplicerCapture)

            ' 映像キャプチャを開始します。
            dShowLibLogic.startCapture(frm)
            '------------------------------------------------------------
            '20130711 END ---------------------------------------------------
        Catch ex As clsMainteAppException
            ' Application exceptions carry a message meant for the user, so it is shown as is.
            pbLogWriter.writeError(ex)
            modUtil.showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        Catch ex As Exception
            ' Any other exception is logged in full but shown with the generic undefined-error
            ' text.
            pbLogWriter.writeError(ex)
            modUtil.showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' 不可視処理（コントロールの非表示イベント）
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub hideProcess()
        ' Errors are only logged here; nothing is shown to the user while the control is being
        ' hidden.
        Try
            ' Nothing is stopped or reset unless showProcess set the flag, so calling this twice
            ' is harmless.
            If isRimplusMode Then
                ' The wait cursor is set before the slow stop, reset and dummy steps, and the
                ' Finally restores the default cursor on every path.
                commonLogic.sendDummyCommand()
                frm.Cursor = Cursors.WaitCursor
                ' Capture is stopped before its video owner is removed and before the reset
                ' command is sent.
                dShowLibLogic.stopCapture(frm)
                dShowLibLogic.removeVideoRendererOwner(frm.operationControl.pnlOperationSplicerCapture)
                ' The reset command waits up to the resetCommandTimeout from the fixed application
                ' settings.
                commonLogic.sendResetCommand(settingInfoAccessHelper.getFixedMainteAppInfo.resetCommandTimeout)
                commonLogic.sendDummyCommand()

                ' Cleared only after every step succeeds; if a step throws, the flag stays True
                ' and the next hideProcess repeats the sequence.
                isRimplusMode = False
            End If
        Catch ex As Exception
            ' Swallowed after logging, so the caller continues hiding the control even if the
            ' splicer did not answer.
            pbLogWriter.writeError(ex)
        Finally
            ' Runs on every path, including when the flag was False and no cursor change was made.
            frm.Cursor = Cursors.Default
        End Try
    End Sub


#Region "初期処理"
    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub init()
        '多言語対応
        grbSelectMotor.Text = My.Resources.MOTORDRIVING_GPB_SELECT_MOTOR
        ' All captions come from resources, so the displayed language follows the resource set in
        ' use.
        radMsx.Text = My.Resources.MOTORDRIVING_RAD_MSX
        radMsy.Text = My.Resources.MOTORDRIVING_RAD_MSY
        radVly.Text = My.Resources.MOTORDRIVING_RAD_VLY
        radVrx.Text = My.Resources.MOTORDRIVING_RAD_VRX
        radZl.Text = My.Resources.MOTORDRIVING_RAD_ZL
        radZr.Text = My.Resources.MOTORDRIVING_RAD_ZR
        btnInitializing.Text = My.Resources.MOTORDRIVING_BTN_INITIALIZING
        btnPlusUm.Text = My.Resources.MOTORDRIVING_BTN_PLUS_UM
        btnPlusPulse.Text = My.Resources.MOTORDRIVING_BTN_PLUS_PULSE
        btnMinusUm.Text = My.Resources.MOTORDRIVING_BTN_MINUS_UM
        btnMinusPulse.Text = My.Resources.MOTORDRIVING_BTN_MINUS_PULSE
        lblForward.Text = My.Resources.MOTORDRIVING_LBL_FORWARD
        lblReverse.Text = My.Resources.MOTORDRIVING_LBL_REVERSE
        tbpMotorDriving.Text = My.Resources.MOTORDRIVING_TBP_MOTOR_DRIVING
        grbBrightness.Text = My.Resources.LUMINANCEWAVEFORM_GRB_BRIGHTNESS
        grbImageData.Text = My.Resources.LUMINANCEWAVEFORM_GRB_IMAGE_DATA
        radX.Text = My.Resources.LUMINANCEWAVEFORM_RAD_X
        radY.Text = My.Resources.LUMINANCEWAVEFORM_RAD_Y
        radH.Text = My.Resources.LUMINANCEWAVEFORM_RAD_H
        radV.Text = My.Resources.LUMINANCEWAVEFORM_RAD_V
        grbAutomaticBrightnessAdjustment.Text = My.Resources.LUMINANCEWAVEFORM_GRB_AUTOMATIC_BRIGHTNESS_ADJUSTMENT
        btnBrightness.Text = My.Resources.LUMINANCEWAVEFORM_BTN_BRIGHTNESS
        lblImageCountLabel.Text = My.Resources.LUMINANCEWAVEFORM_LBL_IMAGE_COUNT
        lblSamplingLineLabel.Text = My.Resources.LUMINANCEWAVEFORM_LBL_SAMPLING_LINE
        chkValueK.Text = My.Resources.LUMINANCEWAVEFORM_CHK_VALUE_K
        btnGetImageData.Text = My.Resources.LUMINANCEWAVEFORM_BTN_GET_IMAGE_DATA
        tbpLuminanceWaveform.Text = My.Resources.LUMINANCEWAVEFORM_TBP_LUMINANCE_WAVEFORM
        grbDisplay.Text = My.Resources.LUMINANCEWAVEFORM_GRB_DISPLAY
        radLuminance.Text = My.Resources.LUMINANCEWAVEFORM_RAD_LUMINANCE
        radDifference.Text = My.Resources.LUMINANCEWAVEFORM_RAD_DIFFERENCE
        radDifferential.Text = My.Resources.LUMINANCEWAVEFORM_RAD_DIFFERENTIAL
        'デフォルト選択
        radH.Checked = True
        ' Set here as well because CheckedChanged fires only when the checked state changes; if
        ' radH starts checked, the handler would not run.
        numSamplingLine.Maximum = H_SAMPLING_LINE_MAX
        '輝度データを全てクリア
        clearImageDataDetail()

        '多言語対応
        tbpReceiveText.Text = My.Resources.COMMAND_TAB_RECEIVE_TEXT
        ' Tab captions for the three command input modes, each with its own log box.
        tbpReceiveBinary.Text = My.Resources.COMMAND_TAB_RECEIVE_BINARY
        tbpSendFile.Text = My.Resources.COMMAND_TAB_SEND_FILE

        gpbReceiveText.Text = My.Resources.COMMAND_GPB_RECEIVE_TEXT
        lblCommandReceiveText.Text = My.Resources.COMMAND_LBL_OMMAND
        btnSendReceiveText.Text = My.Resources.COMMAND_BTN_SEND
        btnClearReceiveText.Text = My.Resources.COMMAND_BTN_CLEAR

        gpbSendFile.Text = My.Resources.COMMAND_GPB_SEND_FILE
        lblCommandSendFile.Text = My.Resources.COMMAND_LBL_OMMAND
        btnSendSendFile.Text = My.Resources.COMMAND_BTN_SEND
        lblFileSendFile.Text = My.Resources.COMMAND_LBL_FILE
        btnBrowseSendFile.Text = My.Resources.COMMAND_BTN_BROWSE
        btnClearSendFile.Text = My.Resources.COMMAND_BTN_CLEAR

        gpbReceiveBinary.Text = My.Resources.COMMAND_GPB_RECEIVE_BINARY
        lblCommandReceiveBinary.Text = My.Resources.COMMAND_LBL_OMMAND
        btnSendReceiveBinary.Text = My.Resources.COMMAND_BTN_SEND
        lblOutput.Text = My.Resources.COMMAND_LBL_OUTPUT
        btnBrowseReceiveBinary.Text = My.Resources.COMMAND_BTN_BROWSE
        btnClearReceiveBinary.Text = My.Resources.COMMAND_BTN_CLEAR
    End Sub
#End Region

#Region "モーター駆動"
    ''' <summary>
    ''' モーター駆動の入力値チェック
    ''' </summary>
    ''' <param name="inputValue">入力値</param>
    ''' <returns>True：問題なし、False：問題あり</returns>
    ''' <remarks></remarks>
    Private Function validateDrivingValue(ByVal inputValue As Integer) As Boolean
        ' Starts as False, so only an explicitly accepted value returns True.
        Dim ret As Boolean = False

        Try

            ' Inclusive range 0 to 9999; 10000 would need five digits and could not fit the
            ' four-digit padding in processMotorDriving.
            If 0 <= inputValue AndAlso inputValue <= 9999 Then
                ret = True
            End If

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            ' Kept False if anything throws, so a failed check counts as invalid input.
            ret = False
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' 選択したモーターを取得
    ''' </summary>
    ''' <returns>選択モーター</returns>
    ''' <remarks></remarks>
    Private Function getSelectedMotor() As SelectedMotor
        ' ZR is returned if no motor button is checked, and also by the first test.
        Dim ret As SelectedMotor = SelectedMotor.ZR

        ' The buttons are tested in this order, so the first checked one wins.
        If radZr.Checked Then
            ret = SelectedMotor.ZR
        ElseIf radZl.Checked Then
            ret = SelectedMotor.ZL
        ElseIf radVrx.Checked Then
            ret = SelectedMotor.VX
        ElseIf radVly.Checked Then
            ret = SelectedMotor.VY
        ElseIf radMsx.Checked Then
            ret = SelectedMotor.MSX
        ElseIf radMsy.Checked Then
            ret = SelectedMotor.MSY
        End If

        ' The value feeds processUm, processPulse and processInitializing, which each map it to
        ' one of their six command constants.
        Return ret
    End Function

    ''' <summary>
    ''' UMプラスボタンを押下した際の処理
    ''' </summary>
    ''' <param name="motor">選択モーター</param>
    ''' <param name="inputValue">入力値</param>
    ''' <remarks></remarks>
    Private Sub processUm(ByVal motor As SelectedMotor, ByVal inputValue As Integer)

        ' Filled by the Select Case below; ZL is used for any value outside the six motors.
        Dim commandString As String = ""

        ' Chooses the UM family constant for the motor, for example ZR gives MC2031.
        Select Case motor
            Case SelectedMotor.ZL
                commandString = COMMAND_UM_ZL
            Case SelectedMotor.ZR
                commandString = COMMAND_UM_ZR
            Case SelectedMotor.VY
                commandString = COMMAND_UM_VL
            Case SelectedMotor.VX
                commandString = COMMAND_UM_VX
            Case SelectedMotor.MSY
                commandString = COMMAND_UM_MSY
            Case SelectedMotor.MSX
                commandString = COMMAND_UM_MSX
            Case Else
                commandString = COMMAND_UM_ZL
        End Select

        ' The dummy command goes out before the driving command, the same order used for every
        ' device command here.
        commonLogic.sendDummyCommand()
        ' The signed value is passed on; the sign decides the plus or minus in the command text.
        processMotorDriving(commandString, inputValue)
    End Sub

    ''' <summary>
    ''' パルスプラスボタンを押下した際の処理
    ''' </summary>
    ''' <param name="motor">選択モーター</param>
    ''' <param name="inputValue">入力値</param>
    ''' <remarks></remarks>
    Private Sub processPulse(ByVal motor As SelectedMotor, ByVal inputValue As Integer)

        ' Filled by the Select Case with the pulse family constant for the motor.
        Dim commandString As String = ""

        ' Chooses the pulse constant, for example MSY gives MC5051.
        Select Case motor
            Case SelectedMotor.ZL
                commandString = COMMAND_PULSE_ZL
            Case SelectedMotor.ZR
                commandString = COMMAND_PULSE_ZR
            Case SelectedMotor.VY
                commandString = COMMAND_PULSE_VL
            Case SelectedMotor.VX
                commandString = COMMAND_PULSE_VX
            Case SelectedMotor.MSY
                commandString = COMMAND_PULSE_MSY
            Case SelectedMotor.MSX
                commandString = COMMAND_PULSE_MSX
            Case Else
                commandString = COMMAND_PULSE_ZL
        End Select

        ' Dummy command first, then the driving command.
        commonLogic.sendDummyCommand()
        ' Same formatting and result check as UM; only the command constant differs.
        processMotorDriving(commandString, inputValue)
    End Sub

    ''' <summary>
    ''' 初期化ボタンを押下した際の処理
    ''' </summary>
    ''' <param name="motor">選択モーター</param>
    ''' <remarks></remarks>
    Private Sub processInitializing(ByVal motor As SelectedMotor)

        ' Filled by the Select Case with the initialization constant for the motor.
        Dim commandString As String = ""

        ' Chooses the initialization constant, for example VX gives MC406.
        Select Case motor
            Case SelectedMotor.ZL
                commandString = COMMAND_INIT_ZL
            Case SelectedMotor.ZR
                commandString = COMMAND_INIT_ZR
            Case SelectedMotor.VY
                commandString = COMMAND_INIT_VL
            Case SelectedMotor.VX
                commandString = COMMAND_INIT_VX
            Case SelectedMotor.MSY
                commandString = COMMAND_INIT_MSY
            Case SelectedMotor.MSX
                commandString = COMMAND_INIT_MSX
            Case Else
                commandString = COMMAND_INIT_ZL
        End Select

        ' Dummy command first, then the initialization command with no parameter.
        commonLogic.sendDummyCommand()
        ' Initialization shares the result check with driving, using the first three characters of
        ' the command as the reply prefix.
        processMotorInitializing(commandString)
    End Sub

    ''' <summary>
    ''' モーター駆動コマンドを実行します。
    ''' </summary>
    ''' <param name="commandString">コマンド文字列</param>
    ''' <param name="commandParam">
    ''' コマンドパラメータ。符号に応じて駆動値の符号も変化します。
    ''' </param>
    ''' <remarks></remarks>
    Private Sub processMotorDriving(ByVal commandString As String, ByVal commandParam As Integer)

        ' Built as a sign followed by four zero-padded digits, for example 150 gives +0150 and
        ' -150 gives -0150.
        Dim tmpCommandString As String = ""
        ' Only strictly positive values get a plus sign; zero falls to the else branch and becomes
        ' -0000.
        If 0 < commandParam Then
            tmpCommandString = "+" & commandParam.ToString().PadLeft(4, "0"c)
        Else
            ' The value is negated back to positive before padding, so the minus sign is written
            ' once, in front.
            tmpCommandString = "-" & (commandParam * -1).ToString().PadLeft(4, "0"c)
        End If
        ' Joins the family constant and the signed value, for example MC2031 and -0150 give
        ' MC2031-0150.
        Dim command As String = commandString & tmpCommandString

        ' Sent with no file, folder or dump handlers; the reply text is checked below.
        Dim result = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")

        ' The communication result is checked before the reply text is read.
        checkSerialComResult(result)

        ' Throws unless the reply begins with the motor prefix followed by E00.
        checkMotorDrivingCommandResult(command, result)
    End Sub

    ''' <summary>
    ''' モーター初期化コマンドを実行します。
    ''' </summary>
    ''' <param name="commandString">コマンド文字列</param>
    ''' <remarks></remarks>
    Private Sub processMotorInitializing(ByVal commandString As String)

        ' Initialization commands are sent exactly as the constant, with no sign or value.
        Dim command As String = commandString

        ' Sent with no file, folder or dump handlers, like the driving command.
        Dim result = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")

        ' The communication result is checked before the reply text is read.
        checkSerialComResult(result)

        ' Same reply rule as driving; any failure leaves as a clsMainteAppException.
        checkMotorDrivingCommandResult(command, result)
    End Sub

    ''' <summary>
    ''' コマンド結果判定処理（モーター駆動）
    ''' </summary>
    ''' <param name="sendCommand">送信コマンド文字列</param>
    ''' <param name="retModel">戻り値クラス</param>
    ''' <remarks></remarks>
    Private Sub checkMotorDrivingCommandResult(ByVal sendCommand As String, ByVal retModel As clsCmdResInfo)
        ' The first three characters identify the motor family, for example MC1031+0025 gives MC1,
        ' and the reply must start with that prefix.
        Dim resultPrefix = sendCommand.Substring(0, 3)
        ' The whole reply text is taken; CR and LF are removed next so a trailing line end does
        ' not affect the prefix tests.
        Dim resultText = retModel.resText
        ' Removes every CR and LF, including any inside the text, before the prefix tests.
        resultText = resultText.Replace(vbCr, "").Replace(vbLf, "")
        ' For MC1 the success reply must begin with MC1E00; anything after it is ignored.
        If resultText.StartsWith(resultPrefix & RESULT_OK) Then
            Exit Sub
        ElseIf resultText.StartsWith(resultPrefix & RESULT_NG) Then
            ' エラー値ありの結果が返された場合の処理。
            throwMotorDrivingCommandError(resultText.Replace(resultPrefix & RESULT_NG, ""))
            ' Reached only after throwMotorDrivingCommandError, which throws on both of its
            ' branches.
            Exit Sub
        Else
            ' 予期せぬ結果の場合、エラー用例外をthrowする。
            Throw New clsMainteAppException(My.Resources.MOTORDRIVING_MSG_ERR_ERROR)
        End If
    End Sub

    ''' <summary>
    ''' モーター駆動コマンドの異常時の処理をします。
    ''' </summary>
    ''' <param name="errorValue">エラー値</param>
    ''' <remarks></remarks>
    Private Sub throwMotorDrivingCommandError(ByVal errorValue As String)
        ' The text after the prefix and E01 must be exactly five characters; for example
        ' MC1E0100011 leaves 00011 and passes this test.
        If errorValue.Length <> 5 Then
            ' エラー値のフォーマットがおかしい場合、エラー用例外をthrowする。
            Throw New clsMainteAppException(My.Resources.MOTORDRIVING_MSG_ERR_ERROR)
        Else
            ' 機能部値を元に、エラーメッセージを取得し、エラー用例外をthrowする。
            Dim errorMsg As String = getErrorMessageByFunctionValue(errorValue.Substring(2))

            ' The message chosen from the code becomes the exception text, which the caller shows
            ' to the user.
            Throw New clsMainteAppException(errorMsg)
        End If
    End Sub

    ''' <summary>
    ''' 機能を元に、エラーメッセージを取得します。
    ''' </summary>
    ''' <param name="functionValue">機能値</param>
    ''' <returns>エラーメッセージ</returns>
    ''' <remarks></remarks>
    Private Function getErrorMessageByFunctionValue(ByVal functionValue As String) As String
        ' Takes the last three characters passed by throwMotorDrivingCommandError, for example
        ' 00011 gives 011.
        Dim errorMessage As String = ""

        ' Each motor has three codes, ending in 1, 2 and 4, for forward limit, reverse limit and
        ' timeout, judged by the resource names they map to.
        Select Case functionValue
            Case "011"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_ZL_FORWARD_LIMIT
            Case "012"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_ZL_REVERSE_LIMIT
            Case "014"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_ZL_TIMEOUT

            Case "021"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_ZR_FORWARD_LIMIT
            Case "022"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_ZR_REVERSE_LIMIT
            Case "024"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_ZR_TIMEOUT

            Case "031"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_VLY_FORWARD_LIMIT
            Case "032"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_VLY_REVERSE_LIMIT
            Case "034"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_VLY_TIMEOUT

            Case "041"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_VRX_FORWARD_LIMIT
            Case "042"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_VRX_REVERSE_LIMIT
            Case "044"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_VRX_TIMEOUT

            Case "561"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_MSY_FORWARD_LIMIT
            Case "562"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_MSY_REVERSE_LIMIT
            Case "564"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_MSY_TIMEOUT

            Case "571"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_MSX_FORWARD_LIMIT
            Case "572"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_MSX_REVERSE_LIMIT
            Case "574"
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_MSX_TIMEOUT

            ' Any code not listed falls back to the generic motor driving error message.
            Case Else
                errorMessage = My.Resources.MOTORDRIVING_MSG_ERR_ERROR

        End Select

        ' Always returns a message, so the caller never throws with empty text.
        Return errorMessage
    End Function

#End Region

#Region "輝度波形"
    ''' <summary>
    ''' 自動調光　調光値読み込みの処理
    ''' </summary>
    ''' <param name="side">面(X=1/Y=0)</param>
    ''' <remarks></remarks>
    Private Sub processBrightness(ByVal side As Integer)

        ' The integer side is concatenated as text, so X gives IP0011 and Y gives IP0001.
        Dim command As String = COMMAND_PREFIX_BRIGHTNESS_CHECK & side & "1"

        ' Dummy command before the brightness command, as for every device command here.
        commonLogic.sendDummyCommand()

        ' Sent with no file, folder or dump handlers; the reply text is parsed by
        ' checkBrightnessCommandResult.
        Dim result = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")

        ' The communication result is checked before the reply text is parsed.
        checkSerialComResult(result)

        ' Writes the value or "---" into txtBrightness, and throws on an error reply or an
        ' unexpected reply.
        checkBrightnessCommandResult(result)
    End Sub


    ''' <summary>
    ''' 輝度コマンドを実行します。
    ''' </summary>
    ''' <param name="side">面(X=1/Y=0)</param>
    ''' <param name="direction">サンプリング方向（H=1/V=0）</param>
    ''' <param name="imageCount">撮像枚数</param>
    ''' <param name="samplingLine">サンプリングライン</param>
    ''' <param name="visibleChart">チャート表示</param>
    ''' <param name="valueKVisible">K値表示有無</param>
    ''' <remarks></remarks>
    Private Sub processGetImageData(ByVal side As Integer, ByVal direction As Integer, ByVal imageCount As Integer, ByVal samplingLine As Integer, ByVal visibleChart As DisplayFormat, ByVal valueKVisible As Boolean)

        '表示内容クリア
        clearImageDataDetail()
        ' Removes all series, strip lines and axes from the previous fetch, so a failure later in
        ' this method leaves an empty chart instead of stale data.
        clearChart()

        ' Dummy command before the display switch command.
        commonLogic.sendDummyCommand()

        '表示切替コマンド実行
        Dim command As String = COMMAND_PREFIX_CHANGE_DISPLAY & side

        ' The switch command is the prefix plus the side digit, for example MM181 for X.
        Dim result = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")

        ' The communication result is checked before the switch reply.
        checkSerialComResult(result)

        ' Throws unless the reply starts with MM18E00, so no luminance data is requested after a
        ' failed switch.
        checkChangeDisplayCommandResult(result)

        ' Another dummy command before the luminance data command.
        commonLogic.sendDummyCommand()

        'ラインセンサー位置取得コマンド実行
        Dim direction2 As String = direction.ToString
        '20130711 START -------------------------------------------------
        '   目的：マルチコア対応
        '   革新ポイント：URS-MAINTE-013
        '------------------------------------------------------------
        If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) Then
            ' On multi-core splicers the direction sent is swapped, H sends 0 and V sends 1, while
            ' the unswapped direction is still stored in the result and used for display.
            If direction = SAMPLING_DIRECTION_H Then
                direction2 = SAMPLING_DIRECTION_V.ToString
            Else
                direction2 = SAMPLING_DIRECTION_H.ToString
            End If
        End If

        command = COMMAND_PREFIX_GET_IMAGE_DATA & direction2 & imageCount.ToString("00") & (samplingLine - 1).ToString("000")

        ' The same result variable is reused for the second command.
        result = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")

        ' The communication result is checked before the data reply.
        checkSerialComResult(result)

        ' Only requires MM09E00 somewhere in the reply before the values are parsed.
        checkGetImageDataCommandResult(result)

        '輝度データリスト取得
        Dim sourceDataList As Integer() = getImageDataList(result)

        '輝度データリストから輝度情報を計算する
        Dim lumiLogic As New clsLuminanceDataLogic()
        ' The raw values are passed to clsLuminanceDataLogic.calculate, which returns the computed
        ' luminance information used by the display methods.
        Dim luminanceDataInfo As clsLuminanceDataLogic.luminanceDataInfo = lumiLogic.calculate(sourceDataList)

        ' The request parameters are copied into the result because displayDetails and
        ' displayChart read them from there, not from the controls.
        luminanceDataInfo.camera = side
        luminanceDataInfo.samplingDirection = direction
        luminanceDataInfo.samplingLine = samplingLine
        luminanceDataInfo.imageCount = imageCount


        '輝度情報表示
        displayDetails(luminanceDataInfo)

        '輝度波形描画
        displayChart(luminanceDataInfo)

        'チャート表示
        changeChartVisible(visibleChart)
    End Sub


    ''' <summary>
    ''' チャート表示形式を変更します。
    ''' </summary>
    ''' <param name="selectedFormat">表示形式</param>
    ''' <remarks></remarks>
    Private Sub changeChartVisible(ByVal selectedFormat As DisplayFormat)

        ' Exactly one of the three areas is made visible; each area is checked by name first so a
        ' missing area is skipped instead of raising an error.
        If selectedFormat = DisplayFormat.LUMINANCE Then

            ' IsUniqueName is True when no area has that name, so the negation means the area
            ' exists.
            If Not Me.chaImageData.ChartAreas.IsUniqueName(CHART_AREA_NAME_LUMINANCE) Then
                Me.chaImageData.ChartAreas(CHART_AREA_NAME_LUMINANCE).Visible = True
            End If
            If Not Me.chaImageData.ChartAreas.IsUniqueName(CHART_AREA_NAME_DIFFERENCE) Then
                Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENCE).Visible = False
            End If
            If Not Me.chaImageData.ChartAreas.IsUniqueName(CHART_AREA_NAME_DIFFERENTIAL) Then
                Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).Visible = False
            End If

            ' The luminance view shows the luminance details and the K value text, and hides the
            ' differential details.
            lblDifferentialDetail.Visible = False
            lblValueK.Visible = True
            lblLuminanceDetail.Visible = True
        ElseIf selectedFormat = DisplayFormat.DIFFERENCE Then

            If Not Me.chaImageData.ChartAreas.IsUniqueName(CHART_AREA_NAME_LUMINANCE) Then
                Me.chaImageData.ChartAreas(CHART_AREA_NAME_LUMINANCE).Visible = False
            End If
            If Not Me.chaImageData.ChartAreas.IsUniqueName(CHART_AREA_NAME_DIFFERENCE) Then
                Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENCE).Visible = True
            End If
            If Not Me.chaImageData.ChartAreas.IsUniqueName(CHART_AREA_NAME_DIFFERENTIAL) Then
                Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).Visible = False
            End If

            ' The difference view hides all three detail labels.
            lblDifferentialDetail.Visible = False
            lblValueK.Visible = False
            lblLuminanceDetail.Visible = False
        ElseIf selectedFormat = DisplayFormat.DIFFERENTIAL Then

            If Not Me.chaImageData.ChartAreas.IsUniqueName(CHART_AREA_NAME_LUMINANCE) Then
                Me.chaImageData.ChartAreas(CHART_AREA_NAME_LUMINANCE).Visible = False
            End If
            If Not Me.chaImageData.ChartAreas.IsUniqueName(CHART_AREA_NAME_DIFFERENCE) Then
                Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENCE).Visible = False
            End If
            If Not Me.chaImageData.ChartAreas.IsUniqueName(CHART_AREA_NAME_DIFFERENTIAL) Then
                Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).Visible = True
            End If

            ' The differential view shows the differential details and K values but hides the
            ' luminance details.
            lblDifferentialDetail.Visible = True
            lblValueK.Visible = True
            lblLuminanceDetail.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' コマンド結果判定処理（自動調光確認）
    ''' </summary>
    ''' <param name="retModel">戻り値クラス</param>
    ''' <remarks></remarks>
    Private Sub checkBrightnessCommandResult(ByVal retModel As clsCmdResInfo)

        ' CR and LF are removed so the value after the prefix has no line ends.
        Dim resultText As String = retModel.resText.Replace(vbCr, "").Replace(vbLf, "")
        Dim errorCode As String = ""

        ' On success the text after IP00E00 is shown as is, for example IP00E00123 shows 123.
        If resultText.StartsWith("IP00E00") Then
            errorCode = resultText.Replace("IP00E00", "")
            txtBrightness.Text = errorCode
        ElseIf resultText.StartsWith("IP00E01") Then
            ' The remaining text is passed to commonLogic.getCommandErrorMessage, whose first two
            ' elements are joined on two lines as the exception message.
            errorCode = resultText.Replace("IP00E01", "")
            txtBrightness.Text = "---"
            Dim errMsg = commonLogic.getCommandErrorMessage(errorCode)
            Throw New clsMainteAppException(errMsg(0) & vbCrLf & errMsg(1))
        Else
            ' Any other reply shows "---" and throws the brightness check error.
            txtBrightness.Text = "---"
            '応答結果が指示されたものでないため、エラーを送出する
            Throw New clsMainteAppException(My.Resources.LUMINANCEWAVEFORM_MSG_ERR_BRIGHTNESS_CHECK)
        End If

    End Sub

    ''' <summary>
    ''' コマンド結果判定処理（表示切替）
    ''' </summary>
    ''' <param name="retModel">戻り値クラス</param>
    ''' <remarks></remarks>
    Private Sub checkChangeDisplayCommandResult(ByVal retModel As clsCmdResInfo)

        ' CR and LF are removed before the prefix test, as for the other single-line replies.
        Dim resultText As String = retModel.resText.Replace(vbCr, "").Replace(vbLf, "")

        ' Only a reply starting with MM18E00 lets processGetImageData continue; any other text
        ' stops it before the data command.
        If resultText.StartsWith("MM18E00") Then
            '正常に画面切り替えできた場合、何もしない
        Else
            '切り替え失敗 エラーを送出する
            Throw New clsMainteAppException(My.Resources.LUMINANCEWAVEFORM_MSG_ERR_SCREEN_SWITCHING)
        End If
    End Sub

    ''' <summary>
    ''' コマンド結果判定処理（輝度データ取得）
    ''' </summary>
    ''' <param name="retModel">戻り値クラス</param>
    ''' <remarks></remarks>
    Private Sub checkGetImageDataCommandResult(ByVal retModel As clsCmdResInfo)

        ' Line ends are kept here because getImageDataList removes the header together with its CR
        ' LF.
        Dim resultText As String = retModel.resText

        '正常に輝度データ取得できた場合、何もしない
        If resultText.Contains("MM09E00") Then
        Else
            '取得失敗 エラーを送出する
            Throw New clsMainteAppException(My.Resources.LUMINANCEWAVEFORM_MSG_ERR_GET_IMAGE_DATA)
        End If
    End Sub

    ''' <summary>
    ''' 撮像枚数値チェック
    ''' </summary>
    ''' <param name="inputValue">入力値</param>
    ''' <returns>True：問題なし、False：問題あり</returns>
    ''' <remarks></remarks>
    Private Function validateImageCount(ByVal inputValue As Integer) As Boolean
        ' Starts as False, so only the accepted range returns True.
        Dim ret As Boolean = False

        ' Accepts 1 to 8, which fits the two-digit field written with format 00.
        If 0 < inputValue AndAlso 8 >= inputValue Then
            ret = True
        End If

        Return ret

    End Function

    ''' <summary>
    ''' サンプリングライン値チェック
    ''' </summary>
    ''' <param name="direction"></param>
    ''' <param name="inputValue">入力値</param>
    ''' <returns>True：問題なし、False：問題あり</returns>
    ''' <remarks></remarks>
    Private Function validateSamplingLine(ByVal direction As Integer, ByVal inputValue As Integer) As Boolean
        ' Starts as False; the range depends on the direction argument.
        Dim ret As Boolean = False

        ' Lines are 1-based here, while processGetImageData sends the line minus one; H allows 1
        ' to 752 and V allows 1 to 480.
        If direction = SAMPLING_DIRECTION_H Then
            If 0 < inputValue AndAlso H_SAMPLING_LINE_MAX >= inputValue Then
                ret = True
            End If
        Else
            If 0 < inputValue AndAlso V_SAMPLING_LINE_MAX >= inputValue Then
                ret = True
            End If
        End If

        Return ret

    End Function

    ''' <summary>
    ''' 与えられたコマンド戻り値から輝度データを抽出する。
    ''' </summary>
    ''' <param name="retModel">輝度データをすべて含んでいるデータモデル</param>
    ''' <returns>輝度データリスト</returns>
    ''' <remarks></remarks>
    Private Function getImageDataList(ByVal retModel As clsCmdResInfo) As Integer()

        ' A fixed buffer of 752 values, the same count required below regardless of the sampling
        ' direction.
        Dim imgData(LUMINANCE_DATA_MAX - 1) As Integer
        ' Counts the values accepted so far; it is also the index of the next slot in imgData.
        Dim cnt As Integer = 0

        ' Removes every MM09E00 header followed by CR LF, leaving only the value lines.
        Dim resultText As String = retModel.resText.Replace("MM09" & RESULT_OK & vbCrLf, "")
        ' The raw data is written to the debug log between marker lines, before any parsing.
        pbLogWriter.writeDebug("---------------------------------------- 輝度データ" & vbCrLf & resultText & vbCrLf & _
        "---------------------------------------- 輝度データ END" & vbCrLf)

        ' Split on CR only, so a following LF stays at the start of the next line; Convert.ToInt32
        ' tolerates surrounding white space in the value part.
        Dim lines As String() = resultText.Split(Convert.ToChar(vbCr))

        For Each line As String In lines
            ' Each line is split on commas, and each part must be one key and one value joined by
            ' an equals sign.
            Dim values As String() = line.Split(","c)
            For index As Integer = 0 To values.Count - 1 Step 1

                Dim value As String() = Trim(values(index)).Split("="c)

                ' Parts without exactly one equals sign are skipped, so headers and blank pieces
                ' do not count; only the text right of the sign is parsed.
                If value.Length = 2 Then

                    ' A value that is not an integer throws a FormatException here, which leaves
                    ' through the caller.
                    imgData(cnt) = Convert.ToInt32(value(1))
                    cnt = cnt + 1

                End If

            Next index

        Next line

        'データ数が期待値以外は異常終了
        If cnt <> H_SAMPLING_LINE_MAX Then
            ' Any count other than 752 is treated as a failed fetch, so a short reply cannot be
            ' charted.
            Throw New clsMainteAppException(My.Resources.LUMINANCEWAVEFORM_MSG_ERR_GET_IMAGE_DATA)
        End If

        ' The buffer is returned with exactly 752 parsed values in reply order.
        Return imgData

    End Function

    ''' <summary>
    ''' 輝度波形　輝度データ詳細表示部分を全てクリアする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub clearImageDataDetail()
        ' Clears the four detail labels; it runs at startup, before each fetch and when
        ' displayDetails fails.
        lblLineCcd.Text = ""
        ' Emptying the text does not change visibility, which only changeChartVisible sets.
        lblLuminanceDetail.Text = ""
        lblValueK.Text = ""
        lblDifferentialDetail.Text = ""
    End Sub

    ''' <summary>
    ''' チャート表示部分をクリアし、ストリップ、データポイントも一括削除する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub clearChart()
        '全てのデータを削除
        Me.chaImageData.Series.Clear()

        '全てのストリップ削除
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENCE).AxisY.StripLines.Clear()
        ' displayChart adds new strip lines on every fetch, so clearing them here keeps lines from
        ' earlier fetches from piling up.
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).AxisX.StripLines.Clear()
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).AxisY.StripLines.Clear()

        '軸を見えなくする
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_LUMINANCE).AxisX.Enabled = DataVisualization.Charting.AxisEnabled.False
        ' Axes stay disabled until displayChart enables them for the new data.
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_LUMINANCE).AxisY.Enabled = DataVisualization.Charting.AxisEnabled.False
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENCE).AxisX.Enabled = DataVisualization.Charting.AxisEnabled.False
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENCE).AxisY.Enabled = DataVisualization.Charting.AxisEnabled.False
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).AxisX.Enabled = DataVisualization.Charting.AxisEnabled.False
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).AxisY.Enabled = DataVisualization.Charting.AxisEnabled.False

        '背景レイヤーを見えなくする
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_LUMINANCE).Visible = False
        ' All three areas are hidden; changeChartVisible shows one of them after a successful
        ' fetch.
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENCE).Visible = False
        Me.chaImageData.ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).Visible = False
    End Sub

    ''' <summary>
    ''' 輝度データ詳細を表示する
    ''' </summary>
    ''' <param name="model">輝度データ情報クラス</param>
    ''' <remarks></remarks>
    Private Sub displayDetails(ByVal model As clsLuminanceDataLogic.luminanceDataInfo)
        ' On any error the labels are cleared and the exception is rethrown, so partial text from
        ' a failed build is not left on screen.
        Try
            Dim lineInfoString As String = ""
            Dim kInfoString As String = ""
            Dim diffInfoString As String = ""
            Dim detailInfoString As String = ""

            'サンプリングライン、方向表示用文字列
            If model.samplingDirection = SAMPLING_DIRECTION_H Then
                lineInfoString = String.Concat(lineInfoString, _
                                               "- ", My.Resources.LUMINANCEWAVEFORM_LBL_LINE, " : ", My.Resources.LUMINANCEWAVEFORM_LBL_H, ":", model.samplingLine.ToString("000"), vbCrLf)
            Else
                lineInfoString = String.Concat(lineInfoString, _
                                               "- ", My.Resources.LUMINANCEWAVEFORM_LBL_LINE, " : ", My.Resources.LUMINANCEWAVEFORM_LBL_V, ":", model.samplingLine.ToString("000"), vbCrLf)
            End If

            'ラインセンサー表示用文字列
            If model.camera = SIDE_X Then
                ' Adds the camera line, X or Y, below the sampling line entry.
                lineInfoString = String.Concat(lineInfoString, _
                                               "- ", My.Resources.LUMINANCEWAVEFORM_LBL_CCD, " : ", My.Resources.LUMINANCEWAVEFORM_LBL_X, vbCrLf)
            Else
                lineInfoString = String.Concat(lineInfoString, _
                                               "- ", My.Resources.LUMINANCEWAVEFORM_LBL_CCD, " : ", My.Resources.LUMINANCEWAVEFORM_LBL_Y, vbCrLf)
            End If

            ' Both the line and camera entries go into one label.
            lblLineCcd.Text = lineInfoString

            'K値表示用文字列
            If model.samplingDirection = SAMPLING_DIRECTION_H Then
                ' K values are built only for the H direction; in V the K label is left empty.
                If model.resultDifferential Then
                    ' Each of the five values is rounded by the ##0 format and followed by the
                    ' fixed reference range printed in parentheses.
                    kInfoString = String.Concat(kInfoString, _
                                                "- K1 : ", Format(model.msngK(0), "##0"), " ( <=20 )", vbCrLf, _
                                                "- K2 : ", Format(model.msngK(1), "##0"), " ( -15～40 )", vbCrLf, _
                                                "- K3 : ", Format(model.msngK(2), "##0"), " ( <=18 )", vbCrLf, _
                                                "- K4 : ", Format(model.msngK(3), "##0"), " ( >=20 )", vbCrLf, _
                                                "- K5 : ", Format(model.msngK(4), "##0"), " ( >=9  )", vbCrLf)
                Else
                    'K値表示
                    kInfoString = "- K1 : --" & vbCrLf & _
                                  "- K2 : --" & vbCrLf & _
                                  "- K3 : --" & vbCrLf & _
                                  "- K4 : --" & vbCrLf & _
                                  "- K5 : --" & vbCrLf
                End If
            End If

            ' Assigned even when empty, so a V fetch clears any K text from before.
            lblValueK.Text = kInfoString


            '微分詳細
            If model.resultDifferential Then
                diffInfoString = String.Concat(diffInfoString, _
                                               "- ", My.Resources.LUMINANCEWAVEFORM_LBL_NUMBER_OF_PEAKS, " : ", Int((model.pcct + 1) / 2).ToString, vbCrLf)
                ' A NaN contrast is shown as "--" instead of the text NaN.
                If Not Single.IsNaN(model.ctrst) Then
                    diffInfoString = String.Concat(diffInfoString, _
                                                   "- ", My.Resources.LUMINANCEWAVEFORM_LBL_CONTRAST, " : ", model.ctrst.ToString(), " %")
                Else
                    ' The contrast line has no trailing line end because it is the last entry in
                    ' the label.
                    diffInfoString = String.Concat(diffInfoString, _
                                                   "- ", My.Resources.LUMINANCEWAVEFORM_LBL_CONTRAST, " : --")
                End If
            Else
                '微分結果が算出されない場合（異常系)の場合は全て-を格納する
                diffInfoString = String.Concat(diffInfoString, _
                                               "- ", My.Resources.LUMINANCEWAVEFORM_LBL_NUMBER_OF_PEAKS, " : --", vbCrLf)
                ' Both entries show "--" when no differential result is available.
                diffInfoString = String.Concat(diffInfoString, _
                                               "- ", My.Resources.LUMINANCEWAVEFORM_LBL_CONTRAST, " : --")
            End If

            ' Set whether or not the differential result is available, so older text is replaced.
            lblDifferentialDetail.Text = diffInfoString

            '輝度分析詳細
            detailInfoString = String.Concat(detailInfoString, _
                                             "- ", My.Resources.LUMINANCEWAVEFORM_LBL_CENTER_OUTER_DIAMETER, " : ", model.ed_dat(4), " ( 190～300 )", vbCrLf, _
                                             "- ", My.Resources.LUMINANCEWAVEFORM_LBL_IO, " : ", model.io_asp, " ( 23.5～24.5 )", vbCrLf, _
                                             "- ", My.Resources.LUMINANCEWAVEFORM_LBL_BB, " : ", Format(model.bb_asp, "##0"), " ( 97～103 )")

            ' Shows ed_dat(4), io_asp and the rounded bb_asp, each beside its fixed reference
            ' range.
            lblLuminanceDetail.Text = detailInfoString
        Catch ex As Exception

            ' Logged here and rethrown, so the caller's handling also runs.
            pbLogWriter.writeError(ex)

            '輝度データ詳細表示部分の情報をクリアする
            clearImageDataDetail()

            '例外再送
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' グラフ描画をする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub displayChart(ByVal model As clsLuminanceDataLogic.luminanceDataInfo)
        ' On error all series are cleared and the exception is rethrown, so a half-built chart is
        ' not left on screen.
        Try
            'ChartにBindingするデータセットの作製
            Dim ds As DataSet = getDataSet(model)

            With Me.chaImageData
                ' The series added below take their X and Y values from columns of this data set
                ' by name.
                .DataSource = ds
                ' Removes any series left from an earlier fetch before new ones with the same
                ' names are added.
                .Series.Clear()

                'サンプリングラインの設定
                With .ChartAreas(CHART_AREA_NAME_LUMINANCE).AxisX
                    .Title = My.Resources.LUMINANCEWAVEFORM_LBL_LINE
                    .Enabled = DataVisualization.Charting.AxisEnabled.True
                    .Minimum = 0
                    ' The luminance X axis runs 0 to 479, with labels and gridlines every 100
                    ' lines.
                    .Maximum = V_SAMPLING_LINE_MAX - 1
                    .IntervalOffset = 0
                    .Interval = 100
                    .LabelStyle.IntervalOffset = 0
                    .LabelStyle.Interval = 100
                    .MinorGrid.Enabled = False
                End With


                '輝度の設定
                With .ChartAreas(0).AxisY
                    ' Index 0 is used instead of the area name for the luminance Y axis.
                    .Title = My.Resources.LUMINANCEWAVEFORM_LBL_LUMINANCE
                    .Enabled = DataVisualization.Charting.AxisEnabled.True
                    ' For Japanese or Chinese settings the axis title text is stacked so the
                    ' characters read top to bottom.
                    If settingInfoAccessHelper.getFixedMainteAppInfo().language = "ja" _
                        OrElse settingInfoAccessHelper.getFixedMainteAppInfo().language = "zh" Then
                        .TextOrientation = DataVisualization.Charting.TextOrientation.Stacked
                    End If
                    .Minimum = 0
                    ' Luminance is plotted from 0 to 300, with gridlines and labels every 50.
                    .Maximum = 300
                    .IntervalOffset = 0
                    .Interval = 50
                    .LabelStyle.IntervalOffset = 0
                    .LabelStyle.Interval = 50
                End With

                '二乗差分和の設定
                With .ChartAreas(CHART_AREA_NAME_DIFFERENCE).AxisX
                    .Title = My.Resources.LUMINANCEWAVEFORM_LBL_LINE
                    .Enabled = DataVisualization.Charting.AxisEnabled.True
                    .Minimum = 0
                    ' The difference X axis uses the same 0 to 479 range as the luminance view.
                    .Maximum = 479
                    .IntervalOffset = 0
                    .Interval = 100
                    .LabelStyle.IntervalOffset = 0
                    .LabelStyle.Interval = 100
                    .MinorGrid.Enabled = False
                End With

                With .ChartAreas(CHART_AREA_NAME_DIFFERENCE).AxisY
                    .Title = My.Resources.LUMINANCEWAVEFORM_LBL_DIFFERENCE
                    .Enabled = DataVisualization.Charting.AxisEnabled.True
                    If settingInfoAccessHelper.getFixedMainteAppInfo().language = "ja" _
                        OrElse settingInfoAccessHelper.getFixedMainteAppInfo().language = "zh" Then
                        .TextOrientation = DataVisualization.Charting.TextOrientation.Stacked
                    End If
                    ' The difference axis is symmetric, -128 to 128, with gridlines and labels
                    ' every 25 starting 3 units in.
                    .Minimum = -128
                    .Maximum = 128
                    .IntervalOffset = 3
                    .Interval = 25
                    .LabelStyle.IntervalOffset = 3
                    .LabelStyle.Interval = 25

                    'ストリップの設定
                    Dim sp1 As New DataVisualization.Charting.StripLine
                    sp1.StripWidth = 2
                    ' One strip two units wide repeats every 140 units from an offset of 58,
                    ' shaded from left to right.
                    sp1.Interval = 140
                    sp1.IntervalOffset = 58
                    sp1.BackColor = Color.Khaki
                    sp1.BackSecondaryColor = Color.Green
                    sp1.BackGradientStyle = DataVisualization.Charting.GradientStyle.LeftRight
                    .StripLines.Add(sp1)
                End With

                '微分の設定
                With .ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).AxisX
                    .Title = My.Resources.LUMINANCEWAVEFORM_LBL_LINE
                    .Enabled = DataVisualization.Charting.AxisEnabled.True
                    ' The differential window is 100 lines wide and shifted by model.hosei, for
                    ' example hosei 15 gives 215 to 315.
                    .Minimum = 200 + model.hosei
                    .Maximum = 300 + model.hosei
                    .IntervalOffset = 0
                    .Interval = 10
                    .LabelStyle.IntervalOffset = 0
                    ' Gridlines every 10 lines but labels only every 20.
                    .LabelStyle.Interval = 20

                    'ストリップの設定
                    Dim sp1 As New DataVisualization.Charting.StripLine
                    sp1.StripWidth = 1
                    ' An interval of 0 draws the strip once, at kd_mxd, instead of repeating it.
                    sp1.Interval = 0
                    sp1.IntervalOffset = model.kd_mxd
                    sp1.BackColor = Color.Khaki
                    sp1.BackSecondaryColor = Color.Green
                    sp1.BackGradientStyle = DataVisualization.Charting.GradientStyle.TopBottom
                    .StripLines.Add(sp1)

                    Dim sp2 As New DataVisualization.Charting.StripLine
                    sp2.StripWidth = 1
                    sp2.Interval = 0
                    ' A second single strip marks ed_dat(4), the same value shown in the luminance
                    ' details.
                    sp2.IntervalOffset = model.ed_dat(4)
                    sp2.BackColor = Color.Khaki
                    sp2.BackSecondaryColor = Color.Green
                    sp2.BackGradientStyle = DataVisualization.Charting.GradientStyle.TopBottom
                    .StripLines.Add(sp2)
                End With

                With .ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).AxisY
                    .Title = My.Resources.LUMINANCEWAVEFORM_LBL_LUMINANCE
                    If settingInfoAccessHelper.getFixedMainteAppInfo().language = "ja" _
                        OrElse settingInfoAccessHelper.getFixedMainteAppInfo().language = "zh" Then
                        .TextOrientation = DataVisualization.Charting.TextOrientation.Stacked
                    End If
                    .Enabled = DataVisualization.Charting.AxisEnabled.True
                    ' The differential Y axis runs -250 to 250, with gridlines every 50 and labels
                    ' every 100 starting 50 in.
                    .Minimum = -250
                    .Maximum = 250
                    .Interval = 50
                    .LabelStyle.IntervalOffset = 50
                    .LabelStyle.Interval = 100

                    'ストリップの設定
                    Dim sp As New DataVisualization.Charting.StripLine
                    sp.StripWidth = 1
                    sp.Interval = 0
                    ' A single black strip one unit wide at offset 0 draws a reference line.
                    sp.IntervalOffset = 0
                    sp.BackColor = Color.Black
                    .StripLines.Add(sp)
                End With


                '-----------------------------------------------------------------------------------------
                'シリーズの作製
                '-----------------------------------------------------------------------------------------
                'viewSource
                .Series.Add(SERIES_NAME_LUMINANCE)
                ' The luminance series is bound to the first column for X and to the luminance
                ' column for Y.
                .Series(SERIES_NAME_LUMINANCE).ChartType = DataVisualization.Charting.SeriesChartType.Line
                .Series(SERIES_NAME_LUMINANCE).XValueMember = ds.Tables(0).Columns(0).ColumnName.ToString()
                .Series(SERIES_NAME_LUMINANCE).YValueMembers = SERIES_NAME_LUMINANCE
                .Series(SERIES_NAME_LUMINANCE).Color = Color.DimGray
                .Series(SERIES_NAME_LUMINANCE).BorderWidth = 2
                .Series(SERIES_NAME_LUMINANCE).ChartArea = CHART_AREA_NAME_LUMINANCE
                .Series(SERIES_NAME_LUMINANCE).Legend = LEGENDS_NAME_LUMINANCE
                .Series(SERIES_NAME_LUMINANCE).LegendText = My.Resources.LUMINANCEWAVEFORM_LBL_LUMINANCE

                'difference
                .Series.Add(SERIES_NAME_DIFFERENCE)
                .Series(SERIES_NAME_DIFFERENCE).ChartType = DataVisualization.Charting.SeriesChartType.Line
                .Series(SERIES_NAME_DIFFERENCE).XValueMember = ds.Tables(0).Columns(0).ColumnName.ToString()
                .Series(SERIES_NAME_DIFFERENCE).YValueMembers = SERIES_NAME_DIFFERENCE
                .Series(SERIES_NAME_DIFFERENCE).Color = Color.DimGray
                .Series(SERIES_NAME_DIFFERENCE).BorderWidth = 2
                .Series(SERIES_NAME_DIFFERENCE).ChartArea = CHART_AREA_NAME_DIFFERENCE
                .Series(SERIES_NAME_DIFFERENCE).Legend = LEGENDS_NAME_DIFFERENCE
                .Series(SERIES_NAME_DIFFERENCE).LegendText = My.Resources.LUMINANCEWAVEFORM_LBL_DIFFERENCE

                'differential
                .Series.Add(SERIES_NAME_LUMINANCE_DIFFERENTIAL)
                .Series(SERIES_NAME_LUMINANCE_DIFFERENTIAL).ChartType = DataVisualization.Charting.SeriesChartType.Line
                .Series(SERIES_NAME_LUMINANCE_DIFFERENTIAL).XValueMember = ds.Tables(0).Columns(0).ColumnName.ToString()
                ' The luminance column is plotted a second time in the differential area so the
                ' derivatives can be read against the raw curve.
                .Series(SERIES_NAME_LUMINANCE_DIFFERENTIAL).YValueMembers = SERIES_NAME_LUMINANCE
                .Series(SERIES_NAME_LUMINANCE_DIFFERENTIAL).Color = Color.DimGray
                .Series(SERIES_NAME_LUMINANCE_DIFFERENTIAL).BorderWidth = 2
                .Series(SERIES_NAME_LUMINANCE_DIFFERENTIAL).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                .Series(SERIES_NAME_LUMINANCE_DIFFERENTIAL).Legend = LEGENDS_NAME_DIFFERENTIAL
                .Series(SERIES_NAME_LUMINANCE_DIFFERENTIAL).LegendText = My.Resources.LUMINANCEWAVEFORM_LBL_LUMINANCE

                'differential
                If model.resultDifferential Then
                    .Series.Add(SERIES_NAME_DIFFERENTIAL_FIRST)
                    .Series(SERIES_NAME_DIFFERENTIAL_FIRST).ChartType = DataVisualization.Charting.SeriesChartType.Line
                    .Series(SERIES_NAME_DIFFERENTIAL_FIRST).XValueMember = ds.Tables(0).Columns(0).ColumnName.ToString()
                    ' Bound to the first-derivative column, which getDataSet fills from bd_dat.
                    .Series(SERIES_NAME_DIFFERENTIAL_FIRST).YValueMembers = SERIES_NAME_DIFFERENTIAL_FIRST
                    .Series(SERIES_NAME_DIFFERENTIAL_FIRST).Color = Color.MediumBlue
                    .Series(SERIES_NAME_DIFFERENTIAL_FIRST).BorderWidth = 1
                    .Series(SERIES_NAME_DIFFERENTIAL_FIRST).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                    .Series(SERIES_NAME_DIFFERENTIAL_FIRST).Legend = LEGENDS_NAME_DIFFERENTIAL
                    .Series(SERIES_NAME_DIFFERENTIAL_FIRST).LegendText = My.Resources.LUMINANCEWAVEFORM_LBL_DIFFERENTIAL_FIRST

                    .Series.Add(SERIES_NAME_DIFFERENTIAL_SECOND)
                    .Series(SERIES_NAME_DIFFERENTIAL_SECOND).ChartType = DataVisualization.Charting.SeriesChartType.Line
                    .Series(SERIES_NAME_DIFFERENTIAL_SECOND).XValueMember = ds.Tables(0).Columns(0).ColumnName.ToString()
                    ' Bound to the second-derivative column, which getDataSet fills from ld_dat.
                    .Series(SERIES_NAME_DIFFERENTIAL_SECOND).YValueMembers = SERIES_NAME_DIFFERENTIAL_SECOND
                    .Series(SERIES_NAME_DIFFERENTIAL_SECOND).Color = Color.DeepPink
                    .Series(SERIES_NAME_DIFFERENTIAL_SECOND).BorderWidth = 1
                    .Series(SERIES_NAME_DIFFERENTIAL_SECOND).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                    .Series(SERIES_NAME_DIFFERENTIAL_SECOND).Legend = LEGENDS_NAME_DIFFERENTIAL
                    .Series(SERIES_NAME_DIFFERENTIAL_SECOND).LegendText = My.Resources.LUMINANCEWAVEFORM_LBL_DIFFERENTIAL_SECOND

                    ' K markers are drawn only for the H direction, matching the K values built in
                    ' displayDetails.
                    If model.samplingDirection = SAMPLING_DIRECTION_H Then

                        ' Each K marker is a two-point dashed line added directly to its series
                        ' rather than bound to the data set, and none appears in the legend.
                        .Series.Add(SERIES_NAME_VALUE_K1)
                        Dim dp11 As New DataVisualization.Charting.DataPoint
                        Dim dp12 As New DataVisualization.Charting.DataPoint
                        ' K1 is a vertical line at cppos rising from 0 to cpeek.
                        dp11.SetValueXY(model.cppos, 0)
                        dp12.SetValueXY(model.cppos, model.cpeek)
                        .Series(SERIES_NAME_VALUE_K1).Points.Add(dp11)
                        .Series(SERIES_NAME_VALUE_K1).Points.Add(dp12)
                        .Series(SERIES_NAME_VALUE_K1).ChartType = DataVisualization.Charting.SeriesChartType.Line
                        .Series(SERIES_NAME_VALUE_K1).Color = Color.DimGray
                        .Series(SERIES_NAME_VALUE_K1).BorderWidth = 2
                        .Series(SERIES_NAME_VALUE_K1).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                        .Series(SERIES_NAME_VALUE_K1).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                        .Series(SERIES_NAME_VALUE_K1).IsVisibleInLegend = False

                        .Series.Add(SERIES_NAME_VALUE_K2)
                        Dim dp21 As New DataVisualization.Charting.DataPoint
                        Dim dp22 As New DataVisualization.Charting.DataPoint
                        ' K2 is a vertical line at lcpos from 0 to lcave.
                        dp21.SetValueXY(model.lcpos, 0)
                        dp22.SetValueXY(model.lcpos, model.lcave)
                        .Series(SERIES_NAME_VALUE_K2).Points.Add(dp21)
                        .Series(SERIES_NAME_VALUE_K2).Points.Add(dp22)
                        .Series(SERIES_NAME_VALUE_K2).ChartType = DataVisualization.Charting.SeriesChartType.Line
                        .Series(SERIES_NAME_VALUE_K2).Color = Color.DimGray
                        .Series(SERIES_NAME_VALUE_K2).BorderWidth = 2
                        .Series(SERIES_NAME_VALUE_K2).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                        .Series(SERIES_NAME_VALUE_K2).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                        .Series(SERIES_NAME_VALUE_K2).IsVisibleInLegend = False

                        .Series.Add(SERIES_NAME_VALUE_K3)
                        Dim dp31 As New DataVisualization.Charting.DataPoint
                        Dim dp32 As New DataVisualization.Charting.DataPoint
                        ' K3 is a vertical line at rcpos from 0 to rcave.
                        dp31.SetValueXY(model.rcpos, 0)
                        dp32.SetValueXY(model.rcpos, model.rcave)
                        .Series(SERIES_NAME_VALUE_K3).Points.Add(dp31)
                        .Series(SERIES_NAME_VALUE_K3).Points.Add(dp32)
                        .Series(SERIES_NAME_VALUE_K3).ChartType = DataVisualization.Charting.SeriesChartType.Line
                        .Series(SERIES_NAME_VALUE_K3).Color = Color.DimGray
                        .Series(SERIES_NAME_VALUE_K3).BorderWidth = 2
                        .Series(SERIES_NAME_VALUE_K3).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                        .Series(SERIES_NAME_VALUE_K3).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                        .Series(SERIES_NAME_VALUE_K3).IsVisibleInLegend = False

                        .Series.Add(SERIES_NAME_VALUE_K4)
                        Dim dp41 As New DataVisualization.Charting.DataPoint
                        Dim dp42 As New DataVisualization.Charting.DataPoint
                        ' K4 is a horizontal line at height lpeek from the window's left edge, the
                        ' minimum just set from hosei, to lppos.
                        dp41.SetValueXY(.ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).AxisX.Minimum, model.lpeek)
                        dp42.SetValueXY(model.lppos, model.lpeek)
                        .Series(SERIES_NAME_VALUE_K4).Points.Add(dp41)
                        .Series(SERIES_NAME_VALUE_K4).Points.Add(dp42)
                        .Series(SERIES_NAME_VALUE_K4).ChartType = DataVisualization.Charting.SeriesChartType.Line
                        .Series(SERIES_NAME_VALUE_K4).Color = Color.DimGray
                        .Series(SERIES_NAME_VALUE_K4).BorderWidth = 2
                        .Series(SERIES_NAME_VALUE_K4).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                        .Series(SERIES_NAME_VALUE_K4).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                        .Series(SERIES_NAME_VALUE_K4).IsVisibleInLegend = False

                        .Series.Add(SERIES_NAME_VALUE_K5)
                        Dim dp51 As New DataVisualization.Charting.DataPoint
                        Dim dp52 As New DataVisualization.Charting.DataPoint
                        ' K5 is a horizontal line at height rpeek from rppos to the window's right
                        ' edge.
                        dp51.SetValueXY(model.rppos, model.rpeek)
                        dp52.SetValueXY(.ChartAreas(CHART_AREA_NAME_DIFFERENTIAL).AxisX.Maximum, model.rpeek)
                        .Series(SERIES_NAME_VALUE_K5).Points.Add(dp51)
                        .Series(SERIES_NAME_VALUE_K5).Points.Add(dp52)
                        .Series(SERIES_NAME_VALUE_K5).ChartType = DataVisualization.Charting.SeriesChartType.Line
                        .Series(SERIES_NAME_VALUE_K5).Color = Color.DimGray
                        .Series(SERIES_NAME_VALUE_K5).BorderWidth = 2
                        .Series(SERIES_NAME_VALUE_K5).ChartArea = CHART_AREA_NAME_DIFFERENTIAL
                        .Series(SERIES_NAME_VALUE_K5).BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                        .Series(SERIES_NAME_VALUE_K5).IsVisibleInLegend = False
                    End If
                End If

            End With

        Catch ex As Exception

            '念のため全てのデータを削除
            Me.chaImageData.Series.Clear()

            ' Logged after the series are cleared, then rethrown.
            pbLogWriter.writeError(ex)

            '例外再送
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' データセットの作成（繊維長以外の項目を格納）
    ''' </summary>
    ''' <param name="model">輝度データ情報クラス</param>
    ''' <returns>data set</returns>
    ''' <remarks></remarks>
    Private Function getDataSet(ByVal model As clsLuminanceDataLogic.luminanceDataInfo) As DataSet
        ' Builds one table with a line column, luminance, difference and the two derivatives, in
        ' that column order.
        Dim ds As DataSet = New DataSet()  'データセットの宣言
        Dim dt As DataTable = New DataTable() 'データテーブルの宣言

        'カラム作製
        dt.Columns.Add(SERIES_NAME_LINE, Type.GetType("System.Int32"))
        dt.Columns.Add(SERIES_NAME_LUMINANCE, Type.GetType("System.Int32"))
        dt.Columns.Add(SERIES_NAME_DIFFERENCE, Type.GetType("System.Int32"))

        dt.Columns.Add(SERIES_NAME_DIFFERENTIAL_FIRST, Type.GetType("System.Int32"))
        dt.Columns.Add(SERIES_NAME_DIFFERENTIAL_SECOND, Type.GetType("System.Int32"))

        ' displayChart reads column names through ds.Tables(0), so this table must be the first
        ' one.
        ds.Tables.Add(dt)

        ' Always 752 rows, so model.sourceData, bd_dat and ld_dat must hold at least 752 values
        ' each.
        For index As Integer = 0 To H_SAMPLING_LINE_MAX - 1
            Dim dr As DataRow = ds.Tables(0).NewRow()

            ' The index is stored as text into an Int32 column, where the DataRow converts it back
            ' to a number.
            dr(0) = index.ToString()
            dr(1) = model.sourceData(index)
            'assemble model.difference
            If 8 <= index AndAlso index <= 489 Then
                dr(2) = model.difference(index)
            Else
                dr(2) = DBNull.Value
            End If

            ' Both derivative columns are filled on every row, even when the differential series
            ' are not added.
            dr(3) = model.bd_dat(index)
            dr(4) = model.ld_dat(index)

            ' Rows are added in index order, so the line number in column 0 equals the row
            ' position.
            ds.Tables(0).Rows.Add(dr)
        Next

        Return ds
    End Function
#End Region

#Region "コマンド入力"
    ''' <summary>
    ''' コマンド入力＞テキスト送信の際の送信処理。
    ''' </summary>
    ''' <param name="frm">メインフォーム。</param>
    ''' <remarks></remarks>
    Private Sub textSendCommandProcess(ByVal frm As frmMainteApp)
        ' コマンドの取得
        Dim command As String = txtCommandReceiveText.Text

        '20121022--START ------------------------------------------
        ' シリアル通信処理系に振り替え、処理を見直し
        Dim comService As New clsComServiceHelper()
        ' A new clsComServiceHelper instance is created here, while the binary receive path uses
        ' the shared comServiceHelper.
        Dim result As com_service.clsCmdResInfo
        ' デバッグ用にダミーコマンドを投げる
        commonLogic.sendDummyCommand()
        ' コマンド実行
        result = comService.doCommand(command, Nothing, Nothing, _
                    AddressOf comDumpHandler, AddressOf textReceiveComDumpHandler, "0")

        ' On OK the reply bytes are decoded as Shift-JIS and logged with the result prefix.
        If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            Dim resStr As String = System.Text.Encoding.GetEncoding("shift-jis").GetString(result.resData)
            addCommandLog(txtLogReceiveText, My.Resources.COMMAND_MSG_INFO_RESULT + resStr)

        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.FUSION_SPLICER_STATUS_BUSY Then
            ' A busy splicer is logged with the service error text and then reported with the busy
            ' message.
            addCommandLog(txtLogReceiveText, My.Resources.COMMAND_MSG_INFO_ERROR + result.errMsg)
            Dim errMsg As String = My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")

        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.SERIAL_COM_IO_ERROR Then
            ' A serial I/O error is logged and then reported with the I/O message.
            addCommandLog(txtLogReceiveText, My.Resources.COMMAND_MSG_INFO_ERROR + result.errMsg)
            Dim errMsg As String = My.Resources.COMMON_MSG_ERR_SERIAL_COM_IO_ERROR
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
        Else
            ' Any other result is logged and reported with the generic text send error.
            addCommandLog(txtLogReceiveText, My.Resources.COMMAND_MSG_INFO_ERROR + result.errMsg)
            Dim errMsg As String = My.Resources.COMMAND_MSG_ERR_TEXT_SEND_COMMAND
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
        End If
    End Sub

    ''' <summary>
    ''' コマンドのログ出力
    ''' </summary>
    ''' <param name="transType">送信データタイプ</param>
    ''' <param name="transStatus">ステータス</param>
    ''' <param name="transId">連番</param>
    ''' <param name="transLength">送信データサイズ</param>
    ''' <param name="data">送信データ</param>
    ''' <remarks></remarks>
    Private Sub textReceiveComDumpHandler(ByVal transType As Byte, ByVal transStatus As Byte, ByVal transId As Byte, _
                ByVal transLength As Short, ByVal data As Byte())
        ' textReceiveComDumpHandler is the dump callback given to doCommand for text send; only
        ' type 0 transfers are logged, as Shift-JIS text in the text log.
        Dim logMsg As String = My.Resources.COMMAND_MSG_INFO_SEND
        If &H0 = transType Then
            logMsg = logMsg + System.Text.Encoding.GetEncoding("shift-jis").GetString(data)
            addCommandLog(txtLogReceiveText, logMsg)
        End If
    End Sub

    ''' <summary>
    ''' コマンドのログ出力
    ''' </summary>
    ''' <param name="transType">送信データタイプ</param>
    ''' <param name="transStatus">ステータス</param>
    ''' <param name="transId">連番</param>
    ''' <param name="transLength">送信データサイズ</param>
    ''' <param name="data">送信データ</param>
    ''' <remarks></remarks>
    Private Sub fileReceiveComDumpHandler(ByVal transType As Byte, ByVal transStatus As Byte, ByVal transId As Byte, _
                ByVal transLength As Short, ByVal data As Byte())
        ' Dump callback for binary receive: only type 0 transfers are decoded as Shift-JIS and
        ' written to the binary log.
        Dim logMsg As String = My.Resources.COMMAND_MSG_INFO_SEND
        If &H0 = transType Then
            logMsg = logMsg + System.Text.Encoding.GetEncoding("shift-jis").GetString(data)
            addCommandLog(txtLogReceiveBinary, logMsg)
        End If
    End Sub

    ''' <summary>
    ''' コマンドログエリアにメッセージを追加する。
    ''' </summary>
    ''' <param name="textBox">ログエリアのインスタンス。</param>
    ''' <param name="msg">メッセージ。</param>
    ''' <remarks></remarks>
    Private Sub addCommandLog(ByVal textBox As TextBox, ByVal msg As String)
        ' Appends a line of the form yyyy/MM/dd HH:mm:ss.fff >message, rewriting the whole Text
        ' each time, so the log grows until it is cleared.
        With textBox
            ' 最新ログを表示する
            .Text = .Text & DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fff") & " >" & msg & vbCrLf
            ' 末尾へのカーソル設定
            .SelectionStart = textBox.Text.Length
            ' Focus is needed for ScrollToCaret to bring the new line into view; the send handlers
            ' restore focus to their command boxes afterwards.
            .Focus()
            .ScrollToCaret()
        End With
    End Sub


    ''' <summary>
    ''' ファイル送信コマンドの際の送信処理。
    ''' </summary>
    ''' <param name="frm">メインフォーム。</param>
    ''' <remarks></remarks>
    Private Sub fileSendCommandProcess(ByVal frm As frmMainteApp)
        ' デバッグ用にダミーコマンドを投げる
        commonLogic.sendDummyCommand()

        ' A new helper instance is used, and the file path from txtSendFile is passed as the
        ' second argument to doCommand.
        Dim comService As New clsComServiceHelper()
        Dim result As clsCmdResInfo = comService.doCommand(txtCommandSendFile.Text, txtSendFile.Text, Nothing, _
                    AddressOf comDumpHandler, AddressOf fileSendComDumpHandler, "0")

        ' On OK the reply bytes are decoded as Shift-JIS and logged in the send file log.
        If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            Dim resStr As String = System.Text.Encoding.GetEncoding("shift-jis").GetString(result.resData)
            addCommandLog(txtLogSendFile, My.Resources.COMMAND_MSG_INFO_RESULT + resStr)

        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.FUSION_SPLICER_STATUS_BUSY Then
            ' A busy splicer is logged and reported with the busy message.
            addCommandLog(txtLogSendFile, My.Resources.COMMAND_MSG_INFO_ERROR + result.errMsg)
            Dim errMsg As String = My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")

        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.SERIAL_COM_IO_ERROR Then
            ' A serial I/O error is logged and reported with the I/O message.
            addCommandLog(txtLogSendFile, My.Resources.COMMAND_MSG_INFO_ERROR + result.errMsg)
            Dim errMsg As String = My.Resources.COMMON_MSG_ERR_SERIAL_COM_IO_ERROR
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
        Else
            ' Any other result is logged and reported with the file send error.
            addCommandLog(txtLogSendFile, My.Resources.COMMAND_MSG_INFO_ERROR + result.errMsg)
            Dim errMsg As String = My.Resources.COMMAND_MSG_ERR_FILE_SEND_COMMAND_ERROR
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
        End If
    End Sub

    ''' <summary>
    ''' コマンドのログ出力
    ''' </summary>
    ''' <param name="transType">送信データタイプ</param>
    ''' <param name="transStatus">ステータス</param>
    ''' <param name="transId">連番</param>
    ''' <param name="transLength">送信データサイズ</param>
    ''' <param name="data">送信データ</param>
    ''' <remarks></remarks>
    Private Sub fileSendComDumpHandler(ByVal transType As Byte, ByVal transStatus As Byte, ByVal transId As Byte, _
                ByVal transLength As Short, ByVal data As Byte())
        ' Dump callback for file send: only type 0 transfers are logged, in the send file log.
        Dim logMsg As String = My.Resources.COMMAND_MSG_INFO_SEND
        If &H0 = transType Then
            logMsg = logMsg + System.Text.Encoding.GetEncoding("shift-jis").GetString(data)
            addCommandLog(txtLogSendFile, logMsg)
        End If
    End Sub

    ''' <summary>
    ''' コマンド入力＞バイナリ受信の際の送信処理。
    ''' </summary>
    ''' <param name="frm">メインフォーム。</param>
    ''' <remarks></remarks>
    Private Sub processBinaryReceiveCommand(ByVal frm As frmMainteApp)
        ' コマンドの取得
        Dim command As String = txtCommandReceiveBinary.Text
        '20121022--START ------------------------------------------
        ' シリアル通信処理系に振り替え、処理を見直し
        Dim result As com_service.clsCmdResInfo
        ' The output folder is read from txtOutput at send time and passed as the third argument
        ' to doCommand.
        Dim fileDir As String = txtOutput.Text

        ' デバッグ用にダミーコマンドを投げる
        commonLogic.sendDummyCommand()
        ' Uses the shared comServiceHelper, with the binary dump callback writing to the binary
        ' log.
        result = comServiceHelper.doCommand(command, Nothing, fileDir, _
        AddressOf comDumpHandler, AddressOf fileReceiveComDumpHandler, "0")

        ' On OK the reply text, not the raw bytes, is logged.
        If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            Dim resStr As String = result.resText
            addCommandLog(txtLogReceiveBinary, My.Resources.COMMAND_MSG_INFO_RESULT + resStr)

            ' 受信データのアップロード確認
            If canCenterService() AndAlso Windows.Forms.DialogResult.Yes = MessageBox.Show(frm, My.Resources.COMMAND_MSG_INFO_UPLOAD_DATA_CONFIRM, "Information", MessageBoxButtons.YesNo) Then
                ' The received file name and bytes are handed to remoteServiceHelper.clientInfo.
                remoteServiceHelper.clientInfo(frm, result.resFileName, result.resData)
                ' Only the file name part of the received path is logged after the upload.
                addCommandLog(txtLogReceiveBinary, My.Resources.COMMAND_MSG_INFO_BINARY_RECEIVE_CLIENT_INFO & Path.GetFileName(result.resFileName) & vbCrLf)
            End If

        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.FUSION_SPLICER_STATUS_BUSY Then
            ' A busy splicer is logged and reported with the busy message.
            addCommandLog(txtLogReceiveBinary, My.Resources.COMMAND_MSG_INFO_ERROR + result.errMsg)
            Dim errMsg As String = My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")

        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.SERIAL_COM_IO_ERROR Then
            ' A serial I/O error is logged and reported with the I/O message.
            addCommandLog(txtLogReceiveBinary, My.Resources.COMMAND_MSG_INFO_ERROR + result.errMsg)
            Dim errMsg As String = My.Resources.COMMON_MSG_ERR_SERIAL_COM_IO_ERROR
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")

        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.COM_FILE_NOT_FOUND Then
            ' For a missing file the reply text, not errMsg, is logged before the file-not-found
            ' message is shown.
            addCommandLog(txtLogReceiveBinary, My.Resources.COMMAND_MSG_INFO_RESULT + result.resText)
            Dim errMsg As String = My.Resources.COMMON_MSG_ERR_SERIAL_COM_FILE_NOT_FOUND
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
        Else
            ' Any other result is logged and reported with the binary receive error.
            addCommandLog(txtLogReceiveBinary, My.Resources.COMMAND_MSG_INFO_ERROR + result.errMsg)
            Dim errMsg As String = My.Resources.COMMAND_MSG_ERR_BINARY_RECEIVE
            modUtil.showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errMsg), "")
        End If
    End Sub

#End Region

End Class
