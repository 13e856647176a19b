Imports common
Partial Public Class uctOperation
    Inherits uctBase


#Region "定数宣言"

    ''' <summary>
    ''' デリゲート定義：リスト追加アクション
    ''' </summary>
    ''' <param name="messsage"></param>
    ''' <remarks></remarks>
    Private Delegate Sub addOperationMessage_Delegate(ByVal messsage As String)

    ''' <summary>
    ''' デリゲート定義：ボタンの有効無効制御
    ''' </summary>
    ''' <param name="btn">対象Button</param>
    ''' <param name="enable">変更後状態</param>
    ''' <remarks></remarks>
    Private Delegate Sub changeButtonEnable_Delegate(ByVal btn As Button, ByVal enable As Boolean)

    ''' <summary>
    ''' デリゲート定義：コンボボックスの有効無効制御
    ''' </summary>
    ''' <param name="cmb1">対象コンボボックス</param>
    ''' <param name="enable">変更後状態</param>
    ''' <remarks></remarks>
    Private Delegate Sub changeCmbboxEnable_Delegate(ByVal cmb1 As ComboBox, ByVal cmb2 As ComboBox, ByVal enable As Boolean)

    ''' <summary>
    ''' デリゲート定義：表示のアークテスト/スプライス切り替え
    ''' </summary>
    ''' <param name="mode">ArcTest/FusionSplice</param>
    ''' <remarks></remarks>
    Private Delegate Sub changeDisplayMode_Delegate(ByVal mode As fusionSplicerMode)

#End Region

#Region "インスタンス変数/列挙体定義"

    ''' <summary>コマンドセットクラス</summary>
    Private commandSet As New clsCommandSet

    ''' <summary>DirectShowライブラリロジッククラス</summary>
    Private dShowLibLogic As clsDShowLibLogic = clsDShowLibLogic.getInstance()

    ''' <summary>RimPlusモードかを示すFlg</summary>
    Private isRimplusMode As Boolean = False

    ''' <summary>
    ''' 融着接続機のモウド
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum fusionSplicerMode
        ''' <summary>
        ''' Local copy of the mode. btnSplice_Click compares it with the RM0003 reply to choose
        ''' between a splice and an arc test, and resets it when the two disagree; 0 is also the
        ''' field's starting value.
        ''' </summary>
        FUSION_SPLICE = 0
        ARC_TEST = 1
    End Enum
    ''' <summary>アークテスト/スプライス切り替え</summary>
    Private spliceMode As fusionSplicerMode = fusionSplicerMode.FUSION_SPLICE

    ''' <summary>
    ''' 融着接続機の融着結果
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum fusionSpliceResult
        ''' <summary>
        ''' Outcome of fusionSplicing and fusionSplicingContinue. execSplice and execArcTest treat
        ''' only NORMAL, or CAN_CONTINUE followed by a NORMAL retry, as success; every other value
        ''' sets their error flag but still lets the completion step run.
        ''' </summary>
        NORMAL = 0
        CAN_CONTINUE = 1
        CANNOT_CONTINUE = 2
        CANCEL = 3
    End Enum
    ''' <summary>スプライス条件一覧(key:programNo バリュー:ConditionIDName</summary>
    Private spliceProgram As New Dictionary(Of String, String)
    ''' <summary>ヒーター条件一覧(key:programNo バリュー:ConditionIDName</summary>
    Private heaterProgram As New Dictionary(Of String, String)

    ''' <summary>放電停止状態</summary>
    Private stopStatusBeforeArcing As Boolean = False

    ''' <summary>融着接続機種別/型番ロジッククラス</summary>
    Private fusionSplicerTypeLogic As New clsFusionSplicerTypeLogic


    ''' <summary>
    ''' Threshold compared with the parsed firmware version in showProcess; for example "1.075"
    ''' (1.075) counts as old and "1.080" does not, and this applies to single-core, non-small,
    ''' non-71CPlus models only.
    ''' </summary>
    Private Const VERSION_LIMIT As Double = 1.08

    ''' <summary>
    ''' Set by showProcess. When True, the current program and mode are not read back from the
    ''' device, splice keys use two digits and drop numbers of 100 or more, arc test is unavailable,
    ''' the splice button runs a splice without querying the mode, and combo changes are not sent to
    ''' the device.
    ''' </summary>
    Private oldVersionFlg As Boolean = False
    ''' <summary>
    ''' Set by showProcess from the connected splicer type. It hides the top and bottom frame
    ''' borders, stops the +1 shift of program numbers in setSpliceProgram, selects IP61 instead of
    ''' IP070/IP071 for post-splice inspection, and takes part in the firmware checks.
    ''' </summary>
    Private isMultiCore As Boolean = False

    ''' <summary>
    ''' Set by showProcess; a small splicer is exempt from oldVersionFlg and from the multi-core
    ''' 1.03 arc-test cutoff.
    ''' </summary>
    Private isSmall As Boolean = False

    ''' <summary>Falseの場合アークテスト実行、アークテスト結果取得ができない</summary>
    Private enableArcTest As Boolean = True
    ''' <summary>
    ''' Starts True and is set True again by showProcess before the splice program is read back;
    ''' either the combo handler or showProcess clears it, whichever comes first.
    ''' </summary>
    Private flg_kaisi As Boolean = True
#End Region

#Region "コンストラクタ/初期化処理"

    ''' <summary>
    ''' Takes the owning form and keeps it in frm, which every later dialog, capture, progress-bar
    ''' and side-menu call uses. init runs last, after all handlers are attached, to set the
    ''' starting label and button text.
    ''' </summary>
    Public Sub New(ByVal _frm As frmMainteApp)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        frm = _frm
        ''イベントハンドラを追加するための処理
        'Idleイベントに、ハンドラを追加する
        AddHandler Application.Idle, AddressOf Me.Application_Idle

        ' Clicks go through buttonCommonProc with the real handler passed as a delegate; the last
        ' argument is True for the device-operation buttons here and False for the two recording
        ' buttons below.
        AddHandler btnReinforcement1.Click, Sub(sender, e) buttonCommonProc(New EventHandler(AddressOf btnReinforcement1_Click), sender, e, True)
        AddHandler btnReinforcement2.Click, Sub(sender, e) buttonCommonProc(New EventHandler(AddressOf btnReinforcement2_Click), sender, e, True)

        AddHandler btnModeChange.Click, Sub(sender, e) buttonCommonProc(New EventHandler(AddressOf btnModeChange_Click), sender, e, True)
        ' The mouse handlers only swap the pressed and normal images of the discharge button; the
        ' action itself runs on Click.
        AddHandler btnModeChange.MouseDown, AddressOf btnModeChange_MouseDown
        AddHandler btnModeChange.MouseUp, AddressOf btnModeChange_MouseUp
        AddHandler btnModeChange.MouseLeave, AddressOf btnModeChange_MouseLeave

        AddHandler btnSplice.Click, Sub(sender, e) buttonCommonProc(New EventHandler(AddressOf btnSplice_Click), sender, e, True)
        AddHandler btnSplice.MouseDown, AddressOf btnSplice_MouseDown
        AddHandler btnSplice.MouseUp, AddressOf btnSplice_MouseUp
        AddHandler btnSplice.MouseLeave, AddressOf btnSplice_MouseLeave

        AddHandler btnReset.Click, Sub(sender, e) buttonCommonProc(New EventHandler(AddressOf btnReset_Click), sender, e, True)
        AddHandler btnReset.MouseDown, AddressOf btnReset_MouseDown
        AddHandler btnReset.MouseUp, AddressOf btnReset_MouseUp
        AddHandler btnReset.MouseLeave, AddressOf btnReset_MouseLeave


        ' Splice and arc test each run on their own worker; the RunWorkerCompleted handlers report
        ' errors or cancellation and stop the progress bar that execSplice or execArcTest started.
        AddHandler bgwSplice.DoWork, AddressOf bgwSplice_DoWork
        AddHandler bgwSplice.RunWorkerCompleted, AddressOf bgwSplice_RunWorkerCompleted
        AddHandler bgwArcTest.DoWork, AddressOf bgwArcTest_DoWork
        AddHandler bgwArcTest.RunWorkerCompleted, AddressOf bgwArcTest_RunWorkerCompleted

        AddHandler cmbSpliceProgram.SelectionChangeCommitted, AddressOf cmbSpliceProgram_SelectionChangeCommitted

        '録画ボタン
        AddHandler bgwRec.DoWork, AddressOf bgwRec_DoWork
        ' bgwRec has no completion handler: bgwRec_DoWork shows its own messages and restores the
        ' buttons and the REC label in its Finally block.
        AddHandler btnRec.Click, Sub(sender, e) buttonCommonProc(New EventHandler(AddressOf btnRec_Click), sender, e, False)
        AddHandler btnStop.Click, Sub(sender, e) buttonCommonProc(New EventHandler(AddressOf btnStop_Click), sender, e, False)


        ' Sets the mode label to splice, matching the starting value of spliceMode.
        init()

    End Sub


#End Region

#Region "画面操作イベント"

    ''' <summary>
    ''' 融着補強1ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnReinforcement1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '未選択チェック
        If cmbHeaterProgram.SelectedItem Is Nothing Then
            '未選択エラー
            modUtil.showInfoMsgbox(frm, My.Resources.Resources.OPERATION_MSG_INFO_SELECT_HEATER_SETTINGS, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
            ' With no heater selection there is no heaterProgram key to send, so nothing is sent
            ' to the device.
            Return
        End If
        ' The discharge button and both combos are disabled while heating runs, so neither the
        ' mode nor the selected programs can change; Finally re-enables them even if
        ' execReinforcement1 throws.
        Try
            changeButtonEnable(btnModeChange, False)
            changeCmbboxEnable(cmbSpliceProgram, cmbHeaterProgram, False)
            execReinforcement1(frm)
        Finally
            changeButtonEnable(btnModeChange, True)
            changeCmbboxEnable(cmbSpliceProgram, cmbHeaterProgram, True)
        End Try
    End Sub

    ''' <summary>
    ''' 融着補強2ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnReinforcement2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '未選択チェック
        If cmbHeaterProgram.SelectedItem Is Nothing Then
            '未選択エラー
            modUtil.showInfoMsgbox(frm, My.Resources.Resources.OPERATION_MSG_INFO_SELECT_HEATER_SETTINGS, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
            Return
        End If
        ' Same bracket as for heater 1; btnReinforcement2 is hidden by showProcess when the
        ' splicer type has no second heater.
        Try
            changeButtonEnable(btnModeChange, False)
            changeCmbboxEnable(cmbSpliceProgram, cmbHeaterProgram, False)
            execReinforcement2(frm)
        Finally
            changeButtonEnable(btnModeChange, True)
            changeCmbboxEnable(cmbSpliceProgram, cmbHeaterProgram, True)
        End Try
    End Sub

    ''' <summary>
    ''' 放電ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnModeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Toggles the device between splice and arc-test mode and updates the label. The button is
        ' hidden by showProcess whenever arc test is unavailable.
        execFusionSplicerModeChange()

    End Sub

    Private Sub btnModeChange_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        btnModeChange.Image = My.Resources.IMG_OPERATION_DISCHARGE_PRESS
    End Sub

    Private Sub btnModeChange_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        btnModeChange.Image = My.Resources.IMG_OPERATION_DISCHARGE
    End Sub

    Private Sub btnModeChange_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Restores the normal image only if the pointer leaves while the left button is held, so
        ' dragging off the button does not leave the pressed image showing.
        If Control.MouseButtons = MouseButtons.Left Then
            btnModeChange.Image = My.Resources.IMG_OPERATION_DISCHARGE
        End If
    End Sub

    ''' <summary>
    ''' スプライスボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnSplice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' 未選択チェック
        If cmbSpliceProgram.SelectedItem Is Nothing Then
            ' 未選択エラー
            modUtil.showInfoMsgbox(frm, My.Resources.Resources.OPERATION_MSG_INFO_SELECT_SPLICE_SETTINGS, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
            ' With no selected program there is no key to build the AT10 command from.
            Return
        End If

        commonLogic.sendDummyCommand()

        ' On old firmware, or when arc test is unavailable, there is only one mode, so the splice
        ' starts at once without asking the device. The selected index is passed as the worker
        ' argument, so execSplice reads it without touching the combo from the worker thread.
        If oldVersionFlg OrElse enableArcTest = False Then
            ' IsBusy keeps a second run from starting while one is in progress; a press during a
            ' run is ignored without a message.
            If Not bgwSplice.IsBusy Then
                Call bgwSplice.RunWorkerAsync(cmbSpliceProgram.SelectedIndex)
            End If
            Return
        End If

        Dim res As com_service.clsCmdResInfo = Nothing
        ' Asks the device for its current mode; the reply decides whether this press starts a
        ' splice, starts an arc test, or only re-syncs spliceMode.
        res = comServiceHelper.doCommand("RM0003", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(res)

        Dim resText As String = res.resText.Replace(vbCrLf, "")
        '放電モードを切り替える
        If resText = "RM00E000" And spliceMode = fusionSplicerMode.FUSION_SPLICE Then
            '融着ボタンがONでスプライスを実行する
            If Not bgwSplice.IsBusy Then
                Call bgwSplice.RunWorkerAsync(cmbSpliceProgram.SelectedIndex)
            End If
        ElseIf resText = "RM00E016" And spliceMode = fusionSplicerMode.ARC_TEST Then
            If Not bgwArcTest.IsBusy Then
                Call bgwArcTest.RunWorkerAsync(cmbSpliceProgram.SelectedIndex)
            End If
        Else
            ' Local mode and reply disagree here. For example, spliceMode is FUSION_SPLICE but the
            ' reply is RM00E016: spliceMode becomes ARC_TEST, the label turns yellow, and nothing
            ' runs until the button is pressed again. Any reply other than RM00E000 selects
            ' ARC_TEST.
            If resText = "RM00E000" Then
                spliceMode = fusionSplicerMode.FUSION_SPLICE
            Else
                spliceMode = fusionSplicerMode.ARC_TEST
            End If
            changeDisplayMode(spliceMode)
        End If

    End Sub

    Private Sub btnSplice_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        btnSplice.Image = My.Resources.IMG_OPERATION_START_PRESS
    End Sub

    Private Sub btnSplice_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        btnSplice.Image = My.Resources.IMG_OPERATION_START
    End Sub
    Private Sub btnSplice_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same pressed-image reset as for the discharge button.
        If Control.MouseButtons = MouseButtons.Left Then
            btnSplice.Image = My.Resources.IMG_OPERATION_START
        End If

    End Sub

    ''' <summary>
    ''' リセットボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs on the UI thread and can block for up to about 101 seconds while it waits for a
        ' running splice or arc test to stop.
        execReset()
    End Sub
    Private Sub btnReset_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        btnReset.Image = My.Resources.IMG_OPERATION_RESET_PRESS
    End Sub

    Private Sub btnReset_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        btnReset.Image = My.Resources.IMG_OPERATION_RESET
    End Sub
    Private Sub btnReset_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same pressed-image reset as for the other operation buttons.
        If Control.MouseButtons = MouseButtons.Left Then
            btnReset.Image = My.Resources.IMG_OPERATION_RESET
        End If
    End Sub

    ''' <summary>
    ''' スプライス 実行部分
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwSplice_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        '別スレッド設定
        Call commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        ' Controls are disabled through the Invoke helpers because this runs on the worker thread.
        ' Finally re-enables them whether execSplice returns, cancels or throws, and a thrown
        ' exception then reaches RunWorkerCompleted as e.Error.
        Try
            '画面のボタンを使用不可に設定
            changeButtonEnable(btnModeChange, False)
            changeCmbboxEnable(cmbSpliceProgram, cmbHeaterProgram, False)
            ' execSplice needs the worker to poll CancellationPending, and needs e to set Cancel
            ' and to read the selected index from Argument.
            Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
            execSplice(worker, e)
        Finally
            changeButtonEnable(btnModeChange, True)
            changeCmbboxEnable(cmbSpliceProgram, cmbHeaterProgram, True)

        End Try
    End Sub
    ''' <summary>
    ''' UIスレッド プログレスバー制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwSplice_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            ' A clsMainteAppException message is shown as it stands; any other exception shows the
            ' generic undefined-error text, with the exception passed along. Each call site passes
            ' its own identifier string.
            If Not e.Error Is Nothing Then                              'If an exception occurred, notify the user of the error.
                If TypeOf e.Error Is clsMainteAppException Then         'Ensure Exception is an instance of AppException ...
                    modUtil.showErrMsgbox(frm, e.Error.Message, My.Resources.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctOperation_1")
                ElseIf TypeOf e.Error Is Exception Then
                    modUtil.showErrMsgbox(frm, My.Resources.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctOperation_2")
                End If
            ElseIf e.Cancelled Then
                ' Cancelled is True only when a step saw CancellationPending and set e.Cancel,
                ' which follows a CancelAsync from execReset.
                pbLogWriter.writeInfomation("bgwSplice_RunWorkerCompleted() e.Cancelled")
                addOperationMessage(My.Resources.Resources.OPERATION_MSG_INFO_CANCEL)
            Else
                ' Nothing
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
            ' Always stops the progress bar, also when execSplice returned early because the start
            ' prompt was declined.
            frm.stopProgressBar()
        End Try
    End Sub

    ''' <summary>
    ''' アークテスト 実行部分
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwArcTest_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        '別スレッド設定
        Call commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        Try
            '画面のボタンを使用不可に設定
            changeButtonEnable(btnModeChange, False)
            ' Same disable and re-enable bracket as the splice worker, around execArcTest.
            changeCmbboxEnable(cmbSpliceProgram, cmbHeaterProgram, False)
            Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
            execArcTest(worker, e)
        Finally
            changeButtonEnable(btnModeChange, True)
            changeCmbboxEnable(cmbSpliceProgram, cmbHeaterProgram, True)
        End Try
    End Sub
    ''' <summary>
    ''' UIスレッド プログレスバー制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgwArcTest_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            ' Same reporting as the splice worker, with its own identifier strings.
            If Not e.Error Is Nothing Then                              'If an exception occurred, notify the user of the error.
                If TypeOf e.Error Is clsMainteAppException Then         'Ensure Exception is an instance of AppException ...
                    modUtil.showErrMsgbox(frm, e.Error.Message, My.Resources.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctOperation_3")
                ElseIf TypeOf e.Error Is Exception Then
                    modUtil.showErrMsgbox(frm, My.Resources.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctOperation_4")
                End If
            ElseIf e.Cancelled Then
                pbLogWriter.writeInfomation("bgwArcTest_RunWorkerCompleted() e.Cancelled")
                addOperationMessage(My.Resources.Resources.OPERATION_MSG_INFO_CANCEL)
            Else
                ' Nothing
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
            ' Stops the progress bar that execArcTest started, on every outcome.
            frm.stopProgressBar()
        End Try
    End Sub

    ''' <summary>
    ''' 接続ファイル選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cmbSpliceProgram_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpliceProgram.SelectionChangeCommitted

    End Sub
    ''' <summary>
    ''' 録画ボタンを押下
    ''' フILE保存先選択ダイアログ表示後、録画プロセスを呼び出す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' delegateIdx stays -1 unless a compressor's name equals the configured videoCodec
        ' exactly. It serves only as a found flag, and with duplicate names the last index is
        ' kept.
        Dim idx As Integer = 0
        Dim delegateIdx As Integer = -1

        Dim allCodecs As List(Of DShowLib.DSUtility.FILTERINFORMATION)
        ' Lists the installed DirectShow video compressors; every name is logged at debug level,
        ' so a missing codec can be diagnosed from the log.
        allCodecs = DShowLib.DSUtility.EnumFilters(DShowLib.DSConst.FilterCategoryGUID.CLSID_VideoCompressorCategory)

        pbLogWriter.writeDebug("== インストールされているコーデック start =======")
        For Each info As DShowLib.DSUtility.FILTERINFORMATION In allCodecs
            If info.Name = settingInfoAccessHelper.getFixedMainteAppInfo.videoCodec Then
                delegateIdx = idx
            End If
            pbLogWriter.writeDebug(info.Name)
            idx = idx + 1
        Next

        pbLogWriter.writeDebug("== インストールされているコーデック end   =======")

        ' Recording is refused when the configured codec is not installed; the message appends the
        ' configured codec name.
        If delegateIdx = -1 Then
            Dim codecName As String = My.Resources.OPERATION_MSG_ERR_VIDEOCODEC & settingInfoAccessHelper.getFixedMainteAppInfo.videoCodec
            modUtil.showInfoMsgbox(frm, codecName, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
            Return
        End If

        ' A press during recording does nothing; bgwRec_DoWork also disables btnRec while it
        ' records.
        If bgwRec.IsBusy = False Then
            ' The default name is the current local time formatted as
            ' year_month_day_hourminutesecond followed by .avi.
            sfdRec.FileName = System.DateTime.Now.ToString("yyyy_MM_dd_HHmmss") & ".avi"
            If sfdRec.ShowDialog(frm) = Windows.Forms.DialogResult.OK Then
                ' A chosen file that is open elsewhere is rejected before capture is touched.
                If modUtil.checkFileUsingByExclutionFileOpen(sfdRec.FileName) = True Then
                    ' ファイルが開かれている場合
                    modUtil.showInfoMsgbox(My.Resources.COMMON_MSG_INFO_RECORDING_FILE_USING, My.Resources.COMMON_MSG_INFO_CAPTION)
                    Return
                End If
                ' Live capture is stopped before the worker starts recording to the chosen path,
                ' and bgwRec_DoWork restarts it afterwards.
                dShowLibLogic.stopCapture(frm)
                dispRecStart()
                ' The full path is the worker argument and later the source for the upload.
                bgwRec.RunWorkerAsync(sfdRec.FileName)
            End If
        End If

    End Sub

    ''' <summary>
    ''' ストップボタンを押下　録画停止処理呼び出し
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only asks for cancellation; the recording loop sees CancellationPending on its next pass
        ' and stops.
        If bgwRec.IsBusy Then
            bgwRec.CancelAsync()
        End If

    End Sub

    ''' <summary>
    ''' 終了ボタンを押下
    ''' 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Declining keeps the control open. Accepting forces isRimplusMode True, so hideProcess
        ' performs the full capture stop and power-off even if the mode switch in showProcess
        ' returned False.
        If Windows.Forms.DialogResult.Yes <> modUtil.showYesNoDialog(frm, My.Resources.OPERATION_MSG_INFO_MENU_END, My.Resources.Resources.COMMON_MSG_INFO_CAPTION) Then
            Return
        End If
        isRimplusMode = True
        hideProcess()
    End Sub

#End Region

#Region "録画処理"
    ''' <summary>
    ''' 録画時処理bgwRecスレッド内にて実行
    ''' Aviファイルの書き込み終了はユーザーがstopボタンを押すか1分経過するまで
    ''' 録画が終わればビデオキャプチャを再開
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub bgwRec_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim sw As New Stopwatch
        Dim filename As String = ""

        ' Recording stops after REC_TIME = 1 × 60 × 1000 = 60000 ms, or on CancelAsync, whichever
        ' comes first.
        Const REC_TIME As Long = 1 * 60 * 1000  'ミリ秒

        Call commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        Try

            Try
                '録画開始
                modUtil.changeControlEnabled(btnRec, False)
                modUtil.changeControlEnabled(btnStop, True)

                ' Recording starts here, and the loop below only polls its two exit conditions,
                ' without sleeping between checks.
                dShowLibLogic.startRecording(frm, CStr(e.Argument))
                sw.Start()
                Do

                    If bgwRec.CancellationPending OrElse sw.ElapsedMilliseconds > REC_TIME Then
                        Exit Do
                    End If

                Loop

                sw.Stop()
            Catch ex As Exception
                ' Rethrows unchanged so the outer handlers choose the message; the Finally below
                ' still restarts capture first.
                Throw
            Finally
                ' Stopping and then starting capture returns the panel to live view after
                ' recording, whether recording ended normally or failed.
                dShowLibLogic.stopCapture(frm)
                dShowLibLogic.startCapture(frm)
                sw = Nothing
                commonLogic.sendDummyCommand()
            End Try

            ' Reached only when recording finished without an exception; the message is shown from
            ' the worker thread.
            modUtil.showInfoMsgbox(frm, My.Resources.REMOTE_MSG_INFO_REC_COMPLETE, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)


            '録画完了

            If canCenterService() Then
                ' Upload is offered only when canCenterService allows it; uploadAviFile copies the
                ' file to a fixed temp name before sending.
                If Windows.Forms.DialogResult.Yes = modUtil.showYesNoDialog(frm, My.Resources.COMMAND_MSG_INFO_UPLOAD_DATA_CONFIRM, My.Resources.Resources.COMMON_MSG_INFO_CAPTION) Then
                    '画像送信実行
                    uploadAviFile(frm, CStr(e.Argument))
                End If
            End If

        Catch ex As clsMainteAppException
            ' A clsMainteAppException, including the one uploadAviFile throws when the recording
            ' file does not exist, shows its own message; other errors show the recording-failed
            ' text.
            modUtil.showErrMsgbox(frm, ex.Message, My.Resources.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctOperation_5")
        Catch ex As Exception
            modUtil.showErrMsgbox(frm, My.Resources.REMOTE_MSG_ERR_REC, My.Resources.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctOperation_6")
        Finally
            'ボタンの録画可否制御
            modUtil.changeControlEnabled(btnRec, True)
            ' Buttons and the REC label are restored on every exit path; dispRecStop posts its
            ' change with BeginInvoke, so it can apply after this worker has finished.
            modUtil.changeControlEnabled(btnStop, False)

            'RecLabel非可視
            dispRecStop()

        End Try
    End Sub


#End Region

#Region "プロセス"


    ''' <summary>
    ''' 表示プロセス
    ''' </summary>
    ''' <remarks></remarks>
    Public Function showProcess() As Boolean

        ' Order matters: type flags first, then firmware flags, then the program list
        ' (setSpliceProgram needs isMultiCore and oldVersionFlg), then the device read-backs, then
        ' the start prompt and capture. Returns False only when the start prompt is declined;
        ' after a reported error it still returns True.
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim ans As Boolean

        Try

            btnClose.Enabled = False

            isMultiCore = fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)
            isSmall = fusionSplicerTypeLogic.isSmallFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType)

            '2コアの場合、境界線を隠す
            If isMultiCore Then
                lblFrameBorderTop.Hide()
                lblFrameBorderBottom.Hide()

                ' With the outer borders hidden, the centre border is moved to the top of the
                ' capture panel and given the panel's full height.
                Dim lbl As Point = lblFrameBorderCenter.Location
                lbl.Y = pnlOperationSplicerCapture.Location.Y
                lblFrameBorderCenter.Location = lbl
                lblFrameBorderCenter.Height = pnlOperationSplicerCapture.Height
            End If

            ' Only the first five characters are parsed, e.g. "1.0712" becomes "1.071" = 1.071.
            ' Double.Parse uses the invariant culture and throws on text that is not a number, which
            ' ends in the general error handler below.
            Dim firmVersion As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion
            If firmVersion.Length >= 5 Then
                firmVersion = firmVersion.Substring(0, 5)
            End If

            ' Example: version "1.071" on a single-core, non-small, non-71CPlus splicer gives
            ' 1.071 < 1.08, so oldVersionFlg is True; the same text on a multi-core splicer gives
            ' False.
            If Double.Parse(firmVersion, System.Globalization.CultureInfo.InvariantCulture) < VERSION_LIMIT AndAlso Not isMultiCore AndAlso Not isSmall AndAlso Not frm.is71CPlus Then
                oldVersionFlg = True
            Else
                oldVersionFlg = False
            End If

            '補強2ボタンを表示するか非表示にするか決める

            If fusionSplicerTypeLogic.isExistsHeater2(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = False Then
                ' Only hidden here and never shown again; the visibility follows the connected
                ' splicer type.
                btnReinforcement2.Visible = False
            End If

            ' Arc test is turned off for old firmware and for non-small multi-core splicers below
            ' 1.03, for example a multi-core unit reporting "1.021". Hiding btnModeChange removes
            ' the only way to switch modes, and btnSplice_Click then starts splices directly.
            If oldVersionFlg OrElse (isMultiCore AndAlso isSmall = False AndAlso Double.Parse(firmVersion, System.Globalization.CultureInfo.InvariantCulture) < 1.03) Then
                enableArcTest = False
                btnModeChange.Visible = False
            Else
                enableArcTest = True
                btnModeChange.Visible = True
            End If

            commonLogic.sendDummyCommand()
            ' Set before the combos are filled and read back, so the index change raised while
            ' loading is not sent to the device.
            flg_kaisi = True

            ' 71CPlus units use a different program-list command. The reply's resFileName is the
            ' CSV path that setSpliceProgram parses, and setSpliceProgram throws if that file does
            ' not exist.
            Dim cmd As String = "FT01014"
            If frm.is71CPlus Then
                cmd = "FT01015"
            End If
            res = comServiceHelper.doCommand(cmd, Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(res)
            setSpliceProgram(res.resFileName)

            ' On old firmware the combos keep no selection, because the current programs and mode
            ' are not read back.
            If oldVersionFlg = False Then
                getSpliceProgram()
            End If
            ' Cleared here too, in case getSpliceProgram found no matching key and raised no index
            ' change.
            flg_kaisi = False
            If oldVersionFlg = False Then
                getHeaterProgram()
            End If

            If oldVersionFlg = False Then
                getFusionSplicerMode()
            End If

            'プリヒート初期化
            res = comServiceHelper.doCommand("MM170", Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(res)

            commonLogic.sendDummyCommand()
            ' Declining returns False with capture not started and the side menu still enabled.
            If Windows.Forms.DialogResult.Yes <> modUtil.showYesNoDialog(frm, My.Resources.OPERATION_MSG_INFO_MENU_START, My.Resources.Resources.COMMON_MSG_INFO_CAPTION) Then
                Return False
            End If
            frm.changeEnableSidemenu(False)
            btnClose.Enabled = True

            ' Non-multi-core, non-71CPlus splicers below 1.05 (for example "1.040") are not
            ' switched by changeRemoteDiagnosisMode; an information message is shown instead and
            ' isRimplusMode is forced True. Otherwise isRimplusMode takes the result of the
            ' switch, and False makes hideProcess skip the capture stop and power-off.
            If isMultiCore = False AndAlso frm.is71CPlus = False AndAlso Double.Parse(firmVersion, System.Globalization.CultureInfo.InvariantCulture) < 1.05 Then
                'ディスプレイモード 通常MODE（PC）に切り替える
                modUtil.showInfoMsgbox(frm, My.Resources.COMMON_MSG_INFO_CHANGE_RIM_PLUS, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
                isRimplusMode = True
            Else
                isRimplusMode = commonLogic.changeRemoteDiagnosisMode()
            End If
            commonLogic.sendDummyCommand()

            '画像取込開始
            dShowLibLogic.addVideoRendererOwner(pnlOperationSplicerCapture)
            ' The capture output is attached to the panel before capture starts; hideProcess and
            ' execReset stop capture and remove the owner again.
            dShowLibLogic.startCapture(frm)

        Catch ex As clsMainteAppException
            ' Errors are reported here and not rethrown, so the caller still receives True.
            modUtil.showErrMsgbox(frm, ex.Message, My.Resources.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctOperation_7")
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            modUtil.showErrMsgbox(frm, My.Resources.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctOperation_8")
        End Try

        Return True
    End Function

    ''' <summary>
    ''' 非表示プロセス
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub hideProcess()
        ' Does nothing unless isRimplusMode is True, and clears it after the power-off, so a
        ' second call, such as finalizeProcess after btnClose, does nothing.
        Try
            If isRimplusMode = True Then
                'レコードボタンを押して録画中の場合
                If dShowLibLogic.isRunningRecoding() AndAlso bgwRec.IsBusy Then
                    ' Requests the cancel, then pumps messages while waiting for bgwRec to finish,
                    ' so its own capture restart is done before capture is stopped below.
                    bgwRec.CancelAsync()
                    ' Up to 101 checks one second apart, about 101 seconds in all; if bgwRec is
                    ' still busy after that, shutdown goes on anyway.
                    For cnt1 As Integer = 0 To 100
                        System.Windows.Forms.Application.DoEvents()
                        If bgwRec.IsBusy Then
                            System.Threading.Thread.Sleep(1000)
                        Else
                            Exit For
                        End If
                    Next
                End If

                commonLogic.sendDummyCommand()

                'デフォルトカーソル（砂時計）
                frm.Cursor = System.Windows.Forms.Cursors.WaitCursor

                '画像取込停止
                dShowLibLogic.stopCapture(frm)
                dShowLibLogic.removeVideoRendererOwner(frm.operationControl.pnlOperationSplicerCapture)

                '電源OFF
                commonLogic.sendPowerOffCommand()

                ' Cleared only when every step above has completed; an exception leaves the flag
                ' set.
                isRimplusMode = False
            End If
        Catch ex As Exception
            ' Any failure is only logged; the cursor is restored whether or not shutdown finished.
            pbLogWriter.writeError(ex)
        Finally
            'カーソルを元に戻す

            frm.Cursor = System.Windows.Forms.Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' 終了プロセス
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub finalizeProcess()
        ' Same shutdown as hiding, guarded by the same isRimplusMode flag.
        Call hideProcess()
    End Sub

#End Region

#Region "画面初期化"

    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub init()
        ' The starting text matches the starting value of spliceMode; the label colours are set
        ' only by changeDisplayMode.
        lblMode.Text = My.Resources.OPERATION_LBL_MODE_SPLICE
        btnClose.Text = My.Resources.OPERATION_BTN_CLOSE

    End Sub

#End Region

#Region "スプライス処理"

    ''' <summary>
    ''' スプライス処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub execSplice(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim messageBoxResult As DialogResult = Windows.Forms.DialogResult.None
        ' The worker argument is the combo's SelectedIndex. It picks the key at the same position
        ' in spliceProgram, which lines up because the combo items were added by enumerating the
        ' same dictionary. For example, index 2 with keys 001, 002, 003 gives programNo "003".
        Dim programNo As String = spliceProgram.Keys(Convert.ToInt32(e.Argument))
        Dim errorOccured As Boolean = False
        ' Assigning Nothing to a Boolean stores False; checkStopStatusBeforeArcing sets it True
        ' only when the device reports the stop state as on.
        stopStatusBeforeArcing = Nothing

        '「処理中...」をタイトルバーに表示
        frm.startProgressBar(My.Resources.COMMON_TSL_OPERATION_FUSION_SPLICE)

        ' 確認メッセイージボックスでスプライス開始かを問う
        messageBoxResult = modUtil.showOkCancelMsgbox(frm, My.Resources.OPERATION_MSG_INFO_START_SPLICING, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
        ' A declined prompt returns before any device command is sent; RunWorkerCompleted still
        ' stops the progress bar.
        If messageBoxResult <> Windows.Forms.DialogResult.OK Then
            Return
        End If

        '作業用テキストボックスをクリア
        clearOperationMessage()

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_START_SPLICING)

        '放電前停止状態の確認
        If checkStopStatusBeforeArcing(worker, e) = False Then
            ' When the stop state cannot be read, nothing is spliced, and the completion command
            ' in the Finally below is not sent either.
            Exit Sub
        End If

        ' The Finally guarantees that the AT2 completion is sent after AT10 whatever its outcome,
        ' including cancel and exceptions; a failed completion marks the run as failed.
        Try
            'チルトタイプ‐融着処理
            Select Case (fusionSplicing(programNo, worker, e))
                    ' 正常終了
                Case fusionSpliceResult.NORMAL

                    ' 再実行可能(エラー発生)
                Case fusionSpliceResult.CAN_CONTINUE
                    ' 処理続行（再実行）
                    Dim result As fusionSpliceResult = fusionSplicingContinue(worker, e)
                    If result = fusionSpliceResult.CANNOT_CONTINUE Then
                        errorOccured = True
                    ElseIf result = fusionSpliceResult.CANCEL Then
                        '再キャンセル押下
                        errorOccured = True
                    Else
                        ' Nothing
                    End If

                    ' 再実行不可能(エラー発生)    
                Case fusionSpliceResult.CANNOT_CONTINUE
                    ' 処理続行（再実行）せず
                    errorOccured = True

                    ' キャンセル押下    
                Case fusionSpliceResult.CANCEL
                    ' 処理続行（再実行）せず
                    errorOccured = True

                    ' 不明エラー発生
                Case Else
                    ' 処理続行（再実行）せず
                    errorOccured = True
            End Select
        Finally
            '融着完了処理
            If fusionSplicingComplete(worker, e) = False Then
                errorOccured = True
            End If
        End Try

        ' Loss measurement, additional discharge and proof test run only after a clean splice and
        ' a clean completion.
        If errorOccured = False Then
            '融着完了後検査
            'チルトタイプ‐融着完了後検査実施
            getEstimatedLoss(programNo, worker, e)

            ' A cancel request seen after the loss reading ends the run here, before the user is
            ' asked about additional discharge.
            If worker.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If
            ' Repeats while the user answers Yes: each round sends AF1, inspects again, and
            ' measures loss again if inspection passed. No leaves the loop for the proof test; any
            ' other answer, or an AF1 failure, ends the run without the proof test.
            Do
                '追加放電実施の確認
                messageBoxResult = modUtil.showYesNoDialog(frm, My.Resources.OPERATION_MSG_INFO_ADDITIONAL_DISCHARGE_CONFIRM, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)

                'チルトタイプ‐追加放電実施しますか　YESボタン処理（追加放電実施）
                If messageBoxResult = Windows.Forms.DialogResult.Yes Then
                    ' Reset each round, so a failed inspection in an earlier round does not block
                    ' this round's loss measurement; after No, the value left by the last round
                    ' decides whether the proof test runs.
                    errorOccured = False
                    '追加憲放電実施
                    If reArcing(worker, e) = False Then
                        Exit Sub
                    End If

                    ' Multi-core splicers use a single IP61 inspection; others inspect with IP070
                    ' and then IP071, and both run even if the first fails.
                    If isMultiCore Then
                        '4020条件の場合
                        '融着後検査
                        addOperationMessage(My.Resources.OPERATION_MSG_INFO_AFTER_INSPECTION)
                        '作業用テキストボックスにメッセージ追加
                        If checkAfterFusionSplice("IP61", worker, e) = False Then
                            errorOccured = True
                        End If
                    Else
                        '融着後検査(X軸)
                        '融着後検査(Y軸)
                        '作業用テキストボックスにメッセージ追加
                        addOperationMessage(My.Resources.OPERATION_MSG_INFO_AFTER_INSPECTION_Y)
                        If checkAfterFusionSplice("IP070", worker, e) = False Then
                            errorOccured = True
                        End If
                        '作業用テキストボックスにメッセージ追加
                        addOperationMessage(My.Resources.OPERATION_MSG_INFO_AFTER_INSPECTION_X)
                        If checkAfterFusionSplice("IP071", worker, e) = False Then
                            errorOccured = True
                        End If
                    End If

                    If worker.CancellationPending Then
                        e.Cancel = True
                        Exit Sub
                    End If

                    '融着完了後検査(損失測定(1回目))
                    If errorOccured = False Then
                        getEstimatedLoss(programNo, worker, e)
                    End If

                    'チルトタイプ‐追加放電実施しますか　YESボタン処理（追加放電実施せず）
                ElseIf messageBoxResult = Windows.Forms.DialogResult.No Then
                    Exit Do
                Else
                    Exit Sub
                End If
            Loop While messageBoxResult <> Windows.Forms.DialogResult.No
        End If

        ' The proof test runs only if no step failed; a failed proof test ends the run without the
        ' completion message.
        If errorOccured = False Then
            'プルーフテスト
            If proofTest(worker, e) = False Then
                Exit Sub
            End If
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_SPLICE_COMPLETE)
            modUtil.showInfoMsgbox(frm, My.Resources.OPERATION_MSG_INFO_SPLICE_COMPLETE, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
        End If

    End Sub

    ''' <summary>
    ''' アーク処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub execArcTest(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim messageBoxResult As DialogResult = Windows.Forms.DialogResult.None
        ' Uses the same selected splice program and the same AT10/AT3 sequence as a splice; the
        ' differences are AT2 reported as arc-test completion, the TD00 result read-out, and the
        ' switch back to splice mode.
        Dim programNo As String = spliceProgram.Keys(Convert.ToInt32(e.Argument))
        Dim errorOccured As Boolean = False
        stopStatusBeforeArcing = Nothing

        '「処理中...」をタイトルバーに表示
        frm.startProgressBar(My.Resources.COMMON_TSL_OPERATION_ARC_TEST)

        ' 確認メッセイージボックスでアークテスト開始かを問う
        messageBoxResult = modUtil.showOkCancelMsgbox(frm, My.Resources.OPERATION_MSG_INFO_START_ARC_TEST, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
        If messageBoxResult <> Windows.Forms.DialogResult.OK Then
            Return
        End If

        '作業用テキストボックスをクリア
        clearOperationMessage()

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_START_ARC_TEST)

        '放電前停止状態の確認
        If checkStopStatusBeforeArcing(worker, e) = False Then
            Exit Sub
        End If

        ' As in execSplice, the Finally sends AT2 whatever AT10 returned, and a failed completion
        ' marks the run as failed.
        Try
            'チルトタイプ‐融着処理
            Select Case (fusionSplicing(programNo, worker, e))
                    ' 正常終了
                Case fusionSpliceResult.NORMAL

                    ' 再実行可能(エラー発生)
                Case fusionSpliceResult.CAN_CONTINUE
                    ' 処理続行（再実行）
                    Dim result As fusionSpliceResult = fusionSplicingContinue(worker, e)
                    If result = fusionSpliceResult.CANNOT_CONTINUE Then
                        errorOccured = True
                    ElseIf result = fusionSpliceResult.CANCEL Then
                        '再キャンセル押下
                        errorOccured = True
                    Else
                        ' Nothing
                    End If

                    ' 再実行不可能(エラー発生)    
                Case fusionSpliceResult.CANNOT_CONTINUE
                    ' 処理続行（再実行）せず
                    errorOccured = True

                    ' キャンセル押下    
                Case fusionSpliceResult.CANCEL
                    ' 処理続行（再実行）せず
                    errorOccured = True

                    ' 不明エラー発生
                Case Else
                    ' 処理続行（再実行）せず
                    errorOccured = True
            End Select
        Finally
            '融着完了処理
            If arcTestComplete(worker, e) = False Then
                errorOccured = True
            End If
        End Try

        If errorOccured = False Then
            ' On success the result text is added to the message box, the device is switched back
            ' to splice mode and spliceMode follows, so the next press splices; a failed TD00 read
            ' returns before the MM170 send at the end.
            If getArcTestResult(worker, e) = False Then
                Exit Sub
            End If
            '作業用テキストボックスにメッセージ追加
            '	プロセス：融着動作条件の勘合パラメータを設定し終える
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_ARC_TEST_COMPLETE)
            modUtil.showInfoMsgbox(frm, My.Resources.OPERATION_MSG_INFO_ARC_TEST_COMPLETE, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
            '放電モードを切り替える
            changeFusionSplicerMode(worker, e)
        End If

        'プリヒート初期化
        comServiceHelper.doCommand("MM170", Nothing, Nothing, Nothing, Nothing, "0")

    End Sub

    ''' <summary>
    ''' 補強1処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub execReinforcement1(ByVal frm As frmMainteApp)

        Dim messageBoxResult As DialogResult = Windows.Forms.DialogResult.None
        Dim res As com_service.clsCmdResInfo = Nothing

        'ダミーコマンド送信
        commonLogic.sendDummyCommand()

        ' 確認メッセイージボックスで融着処理開始かを問う
        messageBoxResult = modUtil.showOkCancelMsgbox(frm, My.Resources.OPERATION_MSG_INFO_START_REINFORCEMENT1, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
        ' Two prompts must both be accepted, first the start and then the fiber placement;
        ' declining either one sends no heater command.
        If messageBoxResult <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        '作業用テキストボックスをクリア
        clearOperationMessage()

        messageBoxResult = modUtil.showOkCancelMsgbox(frm, My.Resources.OPERATION_MSG_INFO_REINFORCEMENT1_SET_FIBERS, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
        If messageBoxResult <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' The heater combo index maps to the key at the same position in heaterProgram; for
        ' example, index 0 with first key "001" sends "RF1001".
        Dim programNo As String = heaterProgram.Keys(cmbHeaterProgram.SelectedIndex)

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_REINFORCEMENT_1_EXECUTE)

        '融着補強1(ヒーターID名称=* * * 条件)
        res = comServiceHelper.doCommand("RF1" & programNo, Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(res)

        Dim resText As String = res.resText.Replace(vbCrLf, "")
        ' Any reply other than exactly RFE00 adds the command-error message and stops before the
        ' completion message.
        If resText = "RFE00" Then
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
        Else
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
            Exit Sub
        End If

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_REINFORCEMENT_1_COMPLETE)

    End Sub

    ''' <summary>
    ''' 補強2処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub execReinforcement2(ByVal frm As frmMainteApp)

        Dim messageBoxResult As DialogResult = Windows.Forms.DialogResult.None
        Dim res As com_service.clsCmdResInfo = Nothing

        'ダミーコマンド送信
        commonLogic.sendDummyCommand()

        ' 確認メッセイージボックスで融着処理開始かを問う
        messageBoxResult = modUtil.showOkCancelMsgbox(frm, My.Resources.OPERATION_MSG_INFO_START_REINFORCEMENT2, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
        If messageBoxResult <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        '作業用テキストボックスをクリア
        clearOperationMessage()

        messageBoxResult = modUtil.showOkCancelMsgbox(frm, My.Resources.OPERATION_MSG_INFO_REINFORCEMENT2_SET_FIBERS, My.Resources.Resources.COMMON_MSG_INFO_CAPTION)
        If messageBoxResult <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' Same mapping as heater 1, with the RF2 prefix, for example "RF2001".
        Dim programNo As String = heaterProgram.Keys(cmbHeaterProgram.SelectedIndex)

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_REINFORCEMENT_2_EXECUTE)

        '融着補強2(ヒーターID名称=* * * 条件)
        res = comServiceHelper.doCommand("RF2" & programNo, Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(res)

        Dim resText As String = res.resText.Replace(vbCrLf, "")
        If resText = "RFE00" Then
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
        Else
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
            Exit Sub
        End If

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_REINFORCEMENT_2_COMPLETE)

    End Sub

    ''' <summary>
    ''' リセット処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub execReset()

        ' CancelAsync only asks for a stop; each worker sees it at its next CancellationPending
        ' check, which comes after the current device reply.
        If bgwSplice.IsBusy Then
            bgwSplice.CancelAsync()
        End If

        If bgwArcTest.IsBusy Then
            bgwArcTest.CancelAsync()
        End If

        Dim cnt1 As Integer
        For cnt1 = 0 To 100
            ' DoEvents lets the UI thread process the workers' Invoke calls and their completion;
            ' without it IsBusy could not clear while this loop sleeps. There are up to 101 passes
            ' of one second each.
            System.Windows.Forms.Application.DoEvents()
            If bgwSplice.IsBusy Then
                System.Threading.Thread.Sleep(1000)
            ElseIf bgwArcTest.IsBusy Then
                System.Threading.Thread.Sleep(1000)
            Else
                Exit For
            End If
        Next

        'バックグラウンドが稼働中の場合
        If bgwSplice.IsBusy OrElse bgwArcTest.IsBusy Then
            ' If a worker is still running after the wait, the reset is abandoned and only a
            ' warning is logged.
            pbLogWriter.writeWarning("bgwSplice or bgwArcTest is busy. Reset exit.")
            Exit Sub
        End If

        'ダミーコマンド送信
        commonLogic.sendDummyCommand()

        '画像取込停止
        dShowLibLogic.stopCapture(frm)
        ' Capture is stopped and its owner removed before the reset command; both are restored at
        ' the end only if the remote diagnosis mode switch succeeds.
        dShowLibLogic.removeVideoRendererOwner(frm.operationControl.pnlOperationSplicerCapture)

        'リセット
        commonLogic.sendResetCommand(settingInfoAccessHelper.getFixedMainteAppInfo.resetCommandTimeout)

        'ダミーコマンド送信
        commonLogic.sendDummyCommand()

        'ディスプレイモード 融着接続機制御に切り替える
        If commonLogic.changeRemoteDiagnosisMode() = False Then
            ' On failure the splicer is powered off and the method returns with capture left
            ' stopped.
            addOperationMessage(My.Resources.REMOTE_MSG_INFO_REMOTE_DIAGNOSIS_MODE_ERROR)
            pbLogWriter.writeInfomation(My.Resources.REMOTE_MSG_INFO_REMOTE_DIAGNOSIS_MODE_ERROR)
            '電源OFF
            commonLogic.sendPowerOffCommand()
            Return
        End If

        'プリヒート初期化
        Try
            ' An MM170 failure is only logged, so capture still restarts.
            comServiceHelper.doCommand("MM170", Nothing, Nothing, Nothing, Nothing, "0")
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try


        'ダミーコマンド送信
        commonLogic.sendDummyCommand()
        '画像取込開始
        dShowLibLogic.addVideoRendererOwner(frm.operationControl.pnlOperationSplicerCapture)
        dShowLibLogic.startCapture(frm)


    End Sub

    ''' <summary>
    ''' 放電モード変更
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub execFusionSplicerModeChange()

        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        'ダミーコマンド送信
        commonLogic.sendDummyCommand()

        ' From splice it sends RM01030016, and from arc test it sends RM01030000. Only an RM01E000
        ' reply updates spliceMode and the label; any other reply leaves both unchanged.
        If spliceMode = fusionSplicerMode.FUSION_SPLICE Then
            'アーク実行中に状態変更（ON)

            res = execProcGetResult("RM01030016")
            resText = res.resText.Replace(vbCrLf, "")
            If resText = "RM01E000" Then
                spliceMode = fusionSplicerMode.ARC_TEST
                changeDisplayMode(spliceMode)
            Else
                ' The exception leaves this method and the click handler that called it.
                Throw New clsMainteAppException(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
            End If
        Else
            'スプライス実行中に状態変更（OFF)

            res = execProcGetResult("RM01030000")
            resText = res.resText.Replace(vbCrLf, "")
            If resText = "RM01E000" Then
                spliceMode = fusionSplicerMode.FUSION_SPLICE
                changeDisplayMode(spliceMode)
            Else
                Throw New clsMainteAppException(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
            End If
        End If

    End Sub

    ''' <summary>
    ''' コマンドの実行(結果を返す)
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <returns>結果</returns>
    ''' <remarks></remarks>
    Private Function execProcGetResult(ByVal command As String) As com_service.clsCmdResInfo
        ' Adds a debug log of the command and a checkSerialComResult call on the reply before
        ' returning it; most device steps in this class go through here.
        Dim res As com_service.clsCmdResInfo = Nothing
        pbLogWriter.writeDebug("コマンド実行：" & command)
        res = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(res)
        Return res
    End Function

    ''' <summary>
    ''' 作業用テキストボックス追加
    ''' </summary>
    ''' <param name="message">追加メッセージ</param>
    ''' <remarks></remarks>
    Private Sub addOperationMessage(ByVal message As String)
        ' Called from both the UI thread and the workers. Invoke waits, so a worker continues only
        ' after the text has been added.
        If txtOperationMessage.InvokeRequired Then
            Dim d As New addOperationMessage_Delegate(AddressOf addOperationMessage)
            Me.Invoke(d, New Object() {message})
        Else
            txtOperationMessage.Text &= message & vbCrLf
            ' Moving the caret to the end, focusing and scrolling keeps the newest line in view.
            txtOperationMessage.SelectionStart = txtOperationMessage.Text.Length
            txtOperationMessage.Focus()
            txtOperationMessage.ScrollToCaret()
        End If
    End Sub

    ''' <summary>
    ''' 作業用テキストボックスの内容をクリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub clearOperationMessage()
        ' Same marshalling as addOperationMessage, through a MethodInvoker.
        If txtOperationMessage.InvokeRequired Then
            Dim d As New System.Windows.Forms.MethodInvoker(AddressOf clearOperationMessage)
            Me.Invoke(d)
        Else
            txtOperationMessage.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' 放電モードを切り替えて
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub changeDisplayMode(ByVal mode As fusionSplicerMode)
        If Me.InvokeRequired Then
            Dim d As New changeDisplayMode_Delegate(AddressOf changeDisplayMode)
            Me.Invoke(d, New Object() {mode})
        Else
            ' ARC_TEST shows black on yellow; any other mode shows white on blue with the splice
            ' text.
            If mode = fusionSplicerMode.ARC_TEST Then
                lblMode.Text = My.Resources.OPERATION_LBL_MODE_ARCTEST
                lblMode.BackColor = Color.Yellow
                lblMode.ForeColor = Color.Black
            Else
                lblMode.Text = My.Resources.OPERATION_LBL_MODE_SPLICE
                lblMode.BackColor = Color.Blue
                lblMode.ForeColor = Color.White
            End If

        End If
    End Sub

    ''' <summary>
    ''' コンボボックスに融着動作条件をセットする
    ''' </summary>
    ''' <param name="filePath"></param>
    ''' <remarks></remarks>
    Private Sub setSpliceProgram(ByVal filePath As String)

        ' filePath comes from the program-list reply; a missing file throws ApplicationException,
        ' which showProcess reports as an undefined error.
        If IO.File.Exists(filePath) = False Then
            Throw New ApplicationException
        End If


        Dim currentRows() As String
        Dim bSplice As Boolean = False
        Dim bHeater As Boolean = False

        Dim listProgramNo As New List(Of String)

        Dim programNo As Integer = 0

        ' Both combos and both dictionaries are emptied first, so a second call rebuilds the lists
        ' instead of adding to them.
        cmbSpliceProgram.Items.Clear()
        cmbHeaterProgram.Items.Clear()

        spliceProgram.Clear()
        heaterProgram.Clear()

        ' Reads comma-separated fields as Shift-JIS. Rows are handled in order, so a section's
        ' Program Number row must come before its name row.
        Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(filePath, System.Text.Encoding.GetEncoding("Shift-JIS"))

            With parser
                .Delimiters = New String() {","}
                Do While Not .EndOfData
                    currentRows = .ReadFields()

                    ' A section header switches which dictionary later rows feed and forgets the
                    ' previous section's program numbers.
                    If currentRows(0) = "Splice Program" Then
                        bSplice = True
                        bHeater = False
                        listProgramNo.Clear()
                    ElseIf currentRows(0) = "Heater Program" Then
                        bSplice = False
                        bHeater = True
                        listProgramNo.Clear()
                    End If

                    If bSplice Then
                        ' The whole row is stored, label included, so index i of listProgramNo
                        ' lines up with column i of the name row.
                        If currentRows(0) = "Program Number" Then
                            For Each currentFiled As String In currentRows
                                listProgramNo.Add(currentFiled)
                            Next
                        ElseIf (currentRows(0) = "Splice ID Name" Or
                                (frm.is71CPlus And currentRows(0) = "Name")) Then
                            ' Columns 0 to 3 are skipped, and from column 4 on each name is paired
                            ' with the program number in the same column. For example, a number
                            ' field "4" gives 5 on a non-multi-core splicer and 4 on a multi-core
                            ' one.
                            For i As Integer = 0 To currentRows.Length - 1
                                If i >= 4 Then
                                    '融着条件名称を取得
                                    '0から始まるので、１を加算
                                    If isMultiCore = False Then
                                        programNo = Convert.ToInt32(listProgramNo.Item(i)) + 1
                                    Else
                                        programNo = Convert.ToInt32(listProgramNo.Item(i))
                                    End If
                                    ' Old firmware keeps two-digit keys and drops numbers of 100
                                    ' or more, so 7 becomes "07" and 100 is skipped; newer
                                    ' firmware pads to three digits, so 7 becomes "007".
                                    ' Dictionary.Add throws on a repeated key.
                                    If oldVersionFlg Then
                                        If programNo < 100 Then
                                            spliceProgram.Add(programNo.ToString.PadLeft(2, "0"c), currentRows(i))
                                            pbLogWriter.writeDebug("◆Splice Program◆ Program Number[" & programNo.ToString.PadLeft(2, "0"c) & "] Splice ID Name[" & currentRows(i) & "]")
                                        Else
                                            'チルトにて3桁の番号がきたら使用しない
                                            pbLogWriter.writeDebug("×Splice Program× Program Number[" & programNo.ToString.PadLeft(2, "0"c) & "] Splice ID Name[" & currentRows(i) & "] (3桁以上なので除外)")
                                        End If
                                    Else
                                        spliceProgram.Add(programNo.ToString.PadLeft(3, "0"c), currentRows(i))
                                        pbLogWriter.writeDebug("◆Splice Program◆ Program Number[" & programNo.ToString.PadLeft(3, "0"c) & "] Splice ID Name[" & currentRows(i) & "]")

                                    End If
                                End If
                            Next
                        End If
                    ElseIf bHeater Then
                        If currentRows(0) = "Program Number" Then
                            For Each currentFiled As String In currentRows
                                listProgramNo.Add(currentFiled)

                            Next
                        ElseIf (currentRows(0) = "Heater ID Name") OrElse
                             (currentRows(0) = "Heat ID Name") Then
                            ' Heater names come from rows labelled Heater ID Name or Heat ID Name.
                            ' They always get three-digit keys, with the same column pairing and
                            ' +1 shift as splice programs.
                            For i As Integer = 0 To currentRows.Length - 1
                                '条件リスト用取得
                                If i >= 4 Then
                                    If isMultiCore = False Then
                                        programNo = Convert.ToInt32(listProgramNo.Item(i)) + 1
                                    Else
                                        programNo = Convert.ToInt32(listProgramNo.Item(i))
                                    End If
                                    heaterProgram.Add(programNo.ToString.PadLeft(3, "0"c), currentRows(i))
                                    pbLogWriter.writeDebug("■Heater Program■ Program Number[" & programNo.ToString.PadLeft(3, "0"c) & "] Heat ID Name[" & currentRows(i) & "]")
                                End If


                            Next
                        End If


                    End If
                Loop
            End With

            'コンボボックスに優先放電条件をセットする
            For Each currentRow As String In spliceProgram.Values
                ' Combo items are added in the dictionary's order; this is what lets a combo index
                ' be mapped back to a key elsewhere.
                cmbSpliceProgram.Items.Add(currentRow)
            Next

            'コンボボックスにヒーター条件をセットする
            For Each currentRow As String In heaterProgram.Values
                cmbHeaterProgram.Items.Add(currentRow)
            Next
        End Using

    End Sub

    ''' <summary>
    ''' 融着
    ''' </summary>
    ''' <param name="conditionNo">条件番号（0から始まる）</param>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function fusionSplicing(ByVal conditionNo As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As fusionSpliceResult

        Dim ret As fusionSpliceResult = fusionSpliceResult.CANNOT_CONTINUE
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_FUSION_SPLICE)

        ' conditionNo is a key from spliceProgram, so key "005" sends "AT1000500". The reply is
        ' checked in this order: cancel request, exact AT1E00, AT1E01 prefix, anything else.
        res = execProcGetResult("AT10" & conditionNo & "00")
        resText = res.resText.Replace(vbCrLf, "")
        ' Cancellation wins even over a successful reply; the result is CANCEL and e.Cancel is
        ' set.
        If worker.CancellationPending Then
            e.Cancel = True
            ret = fusionSpliceResult.CANCEL
        ElseIf resText = "AT1E00" Then
            ' When the stop-before-arcing state is on, AT1E00 alone is not success; the AT3
            ' continuation must also succeed.
            If stopStatusBeforeArcing = False Then
                '通常：正常終了
                '作業用テキストボックスにメッセージ追加
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
                ret = fusionSpliceResult.NORMAL
            Else
                '放電前停止状態：ONの場合
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_STOP_BEFORE_ARCING)
                Dim contRes As Boolean = fusionSplicingContinueForStopBeforeArcing(worker, e)
                If contRes Then
                    ret = fusionSpliceResult.NORMAL
                Else
                    'キャンセル以外の場合
                    ret = fusionSpliceResult.CANNOT_CONTINUE
                End If
            End If

        ElseIf resText.StartsWith("AT1E01") Then
            '1:エラー
            resText = resText.Replace("AT1E01", "")
            ' The rest after AT1E01 is the error code; for example "AT1E01123" gives "123". A
            ' retryable code returns CAN_CONTINUE with a short message; any other code keeps the
            ' starting CANNOT_CONTINUE and shows the message with its step text.
            If commonLogic.checkErrorCodeForAT1(resText) Then
                '	再実行可能なエラーの場合
                '	プロセス：融着処理開始ができない　ＯＫボタン処理（「融着(AT10）」処理成功 NO）
                ret = fusionSpliceResult.CAN_CONTINUE
                addOperationMessage(getErrorMessage(resText, False))
            Else
                '上記以外
                addOperationMessage(getErrorMessage(resText, True))
            End If
        Else
            ' An unrecognised reply is reported as CANCEL.
            ret = fusionSpliceResult.CANCEL
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        End If

        Return ret

    End Function

    ''' <summary>
    ''' 融着(再実行)
    ''' </summary>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function fusionSplicingContinue(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As fusionSpliceResult

        Dim ret As fusionSpliceResult = fusionSpliceResult.CANCEL
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        Dim retry As Boolean = False
        Dim count As Integer = 0

        ' Sends AT3 again while the reply is a retryable AT3E01 error, at most 10 times in all. A
        ' retryable error does not change ret, so after ten retryable errors it still holds the
        ' starting CANCEL.
        Do
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_CONTINUE_FUSION_SPLICE)
            retry = False
            res = execProcGetResult("AT3")
            resText = res.resText.Replace(vbCrLf, "")
            If worker.CancellationPending Then
                e.Cancel = True
                ret = fusionSpliceResult.CANCEL
            ElseIf resText = "AT3E00" Then
                If stopStatusBeforeArcing = False Then
                    '通常：正常終了
                    '作業用テキストボックスにメッセージ追加
                    addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
                    ret = fusionSpliceResult.NORMAL
                Else
                    '放電前停止状態：ONの場合
                    Dim contRes As Boolean = fusionSplicingContinueForStopBeforeArcing(worker, e)
                    If contRes Then
                        ret = fusionSpliceResult.NORMAL
                    Else
                        'キャンセル以外の場合
                        ret = fusionSpliceResult.CANNOT_CONTINUE
                    End If
                End If

            ElseIf resText.StartsWith("AT3E01") Then
                '1:エラー
                resText = resText.Replace("AT3E01", "")
                ' Whether the AT3 error code is retryable is decided by the same check used for
                ' AT1 replies.
                If commonLogic.checkErrorCodeForAT1(resText) Then
                    '	再実行可能なエラーの場合
                    '	プロセス：融着処理開始ができない　ＯＫボタン処理（「融着(AT10）」処理成功 NO）
                    retry = True
                    addOperationMessage(getErrorMessage(resText, False))
                Else
                    ret = fusionSpliceResult.CANNOT_CONTINUE
                    addOperationMessage(getErrorMessage(resText, True))
                End If
            Else
                ret = fusionSpliceResult.CANCEL
                '作業用テキストボックスにメッセージ追加
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
            End If

            count = count + 1
            If count >= 10 Then
                Exit Do
            End If
        Loop While retry

        Return ret

    End Function


    ''' <summary>
    ''' 融着(放電前停止状態：ONの時の再実行)
    ''' </summary>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function fusionSplicingContinueForStopBeforeArcing(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean

        Dim ret As Boolean = False
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_CONTINUE_FUSION_SPLICE)
        ' A single AT3 send. AT3E00 succeeds and an AT3E01 error fails with its message; any other
        ' reply counts as success on multi-core or small splicers but as a command error on other
        ' models. The splicer type is read from settings again on each call.
        res = execProcGetResult("AT3")
        resText = res.resText.Replace(vbCrLf, "")
        If worker.CancellationPending Then
            e.Cancel = True
        ElseIf resText = "AT3E00" Then
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
            ret = True
        ElseIf resText.StartsWith("AT3E01") Then          '放電が停止された
            resText = resText.Replace("AT3E01", "")
            addOperationMessage(getErrorMessage(resText, True))

        ElseIf fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) OrElse fusionSplicerTypeLogic.isSmallFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
            ret = True
        Else
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        End If
        Return ret

    End Function

    ''' <summary>
    ''' 融着完了処理
    ''' </summary>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function fusionSplicingComplete(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean

        Dim ret As Boolean = False
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMPLETE_FUSION_SPLICING)

        ' AT2 must answer exactly AT2E00; a cancel request seen after the reply returns False and
        ' sets e.Cancel.
        res = execProcGetResult("AT2")
        resText = res.resText.Replace(vbCrLf, "")
        If worker.CancellationPending Then
            e.Cancel = True
        ElseIf resText = "AT2E00" Then
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
            ret = True
        Else
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        End If
        Return ret

    End Function

    ''' <summary>
    ''' アークテスト完了処理
    ''' </summary>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function arcTestComplete(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean

        Dim ret As Boolean = False
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMPLETE_ARC_TEST)
        ' Same AT2 exchange as fusionSplicingComplete, preceded by the arc-test completion
        ' message.
        res = execProcGetResult("AT2")

        resText = res.resText.Replace(vbCrLf, "")
        If worker.CancellationPending Then
            e.Cancel = True
        ElseIf resText = "AT2E00" Then
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
            ret = True
        Else
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        End If
        Return ret

    End Function

    ''' <summary>
    ''' 融着後検査処理
    ''' </summary>
    ''' <param name="command">融着後検査コマンド(X軸,Y軸)</param>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function checkAfterFusionSplice(ByVal command As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean

        Dim ret As Boolean = False
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        ' command is IP61 for multi-core splicers, and IP070 or IP071 otherwise.
        res = execProcGetResult(command)
        resText = res.resText.Replace(vbCrLf, "")

        Try
            ' Checks run in order: an IP61E0 prefix passes, an IP61E1 prefix fails as undefined,
            ' then characters 4 to 6 equal to E00 pass (for example "IP07E00"), and an IP07E01
            ' prefix yields the error code after it. A reply shorter than seven characters that
            ' reaches the Substring check raises an exception; the Catch turns it into a
            ' command-error message and False.
            If worker.CancellationPending Then
                e.Cancel = True
            ElseIf resText.StartsWith("IP61E0") Then
                '作業用テキストボックスにメッセージ追加
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
                ret = True

            ElseIf resText.StartsWith("IP61E1") Then
                addOperationMessage(My.Resources.Resources.COMMON_MSG_ERR_UNDEFINED)
            ElseIf resText.Substring(4, 3) = "E00" Then
                '作業用テキストボックスにメッセージ追加
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
                ret = True
            ElseIf resText.StartsWith("IP07E01") Then
                resText = resText.Replace("IP07E01", "")
                addOperationMessage(getErrorMessage(resText, True))

            Else
                '作業用テキストボックスにメッセージ追加
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
            End If
        Catch
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 融着完了後検査(損失測定1回目)
    ''' </summary>
    ''' <param name="conditionNo">条件番号（0から始まる）</param>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <remarks></remarks>
    Private Sub getEstimatedLoss(ByVal conditionNo As String, ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""
        Dim loss As String = ""
        Dim rimNum As Integer = 0

        ' Non-multi-core splicers read one loss value with IP080; multi-core splicers first get
        ' from SC01 the number of values to show, then read the values with IP65.
        If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = False Then
            '４核以外
            res = execProcGetResult("IP080")
            resText = res.resText.Replace(vbCrLf, "")
            If resText.StartsWith("IP08E00") Then
                resText = res.resText.Replace(vbCrLf, "")
                resText = resText.Replace("IP08E00", "")
                ' The value after IP08E00 is divided by 1000 before display; for example
                ' "IP08E00250" gives 0.25 dB, and 0 is shown as 0. Text that is not a number
                ' throws out of this method.
                Dim lossDouble As Double = Convert.ToDouble(resText)

                If lossDouble <> 0 Then
                    lossDouble = Convert.ToDouble(resText) / 1000
                End If
                '作業用テキストボックスにメッセージ追加
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_LOSS & " : " & lossDouble.ToString & " dB")
            Else
                '作業用テキストボックスにメッセージ追加
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
            End If

        Else

            ' conditionNo is the splice key, so "005" sends "SC0100560". The count is the text
            ' after the first '=', so a reply "SC01E0...=2" gives 2; if the reply does not start
            ' with SC01E0, the count stays 0 and the loss text stays empty.
            res = comServiceHelper.doCommand("SC01" & conditionNo & "60", Nothing, Nothing, Nothing, Nothing, "0")
            resText = res.resText.Replace(vbCr, "").Replace(vbLf, "")

            If resText.StartsWith("SC01E0") Then
                rimNum = Convert.ToInt32(resText.Split("="c)(1))
                '作業用テキストボックスにメッセージ追加
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
            Else
                '作業用テキストボックスにメッセージ追加
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
            End If

            res = comServiceHelper.doCommand("IP65", Nothing, Nothing, Nothing, Nothing, "0")
            resText = res.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' An IP65E1 reply uses the loss-error text instead of the loss text. Only the first
            ' rimNum comma-separated values are shown; for example rimNum 2 and
            ' "IP65E0:0.02,0.03,0.01" give "0.02,0.03".
            If resText.StartsWith("IP65E0") OrElse resText.StartsWith("IP65E1") Then
                Dim errorEffect As String = ""
                Dim isError As Boolean = False
                If resText.StartsWith("IP65E0") Then
                    errorEffect = "IP65E0:"
                    isError = False
                Else
                    errorEffect = "IP65E1:"
                    isError = True
                End If
                Dim losses() As String = resText.Replace(errorEffect, "").Split(","c)

                For i As Integer = 0 To rimNum - 1
                    If i = 0 Then
                        loss = losses(i)
                    Else
                        loss = loss & "," & losses(i)
                    End If

                Next
                If isError Then
                    addOperationMessage(My.Resources.OPERATION_MSG_INFO_LOSS_ERROR & " : " & loss & " [dB]")
                Else
                    addOperationMessage(My.Resources.OPERATION_MSG_INFO_LOSS & " : " & loss & " [dB]")
                End If
            Else
                addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
            End If

        End If

    End Sub

    ''' <summary>
    ''' 再実行
    ''' </summary>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <remarks></remarks>
    Private Function reArcing(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean

        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""
        Dim ret As Boolean = False

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_ADDITIONAL_DISCHARGE)
        ' AF1 must return exactly AF1E00. An AF1E01 prefix shows the error code's message with its
        ' step text, and AF1E09 or any other reply shows the command-error text; False makes
        ' execSplice return without the proof test.
        res = execProcGetResult("AF1")
        resText = res.resText.Replace(vbCrLf, "")
        If worker.CancellationPending Then
            e.Cancel = True
        ElseIf resText = "AF1E00" Then
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
            ret = True
        ElseIf resText.StartsWith("AF1E01") Then          '放電が停止された
            resText = resText.Replace("AF1E01", "")
            addOperationMessage(getErrorMessage(resText, True))
        ElseIf resText = "AF1E09" Then          '時間をおいての融着作業をこえる
            '作業用テキストボックスにメッセージ追加へ「コマンド失敗」の文言
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        Else
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        End If
        Return ret

    End Function

    ''' <summary>
    ''' プルーフテスト
    ''' </summary>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <remarks></remarks>
    Private Function proofTest(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean

        Dim ret As Boolean = False
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_PROOF_TEST)
        ' MM73 succeeds only on exactly MM73E0. MM73E09 and unknown replies show the command-error
        ' text, and an MM73E1 prefix yields an error code whose message is shown.
        res = execProcGetResult("MM73")
        resText = res.resText.Replace(vbCrLf, "")
        If worker.CancellationPending Then
            e.Cancel = True
        ElseIf resText = "MM73E0" Then
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_COMPLETE)
            ret = True
        ElseIf resText = "MM73E09" Then
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        ElseIf resText.StartsWith("MM73E1") Then
            resText = resText.Replace("MM73E1", "")
            addOperationMessage(getErrorMessage(resText, True))
        Else
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        End If
        Return ret
    End Function


    ''' <summary>
    ''' エラーコードに対応するメッセージを取得
    ''' </summary>
    ''' <param name="errorCode"></param>
    ''' <param name="dispStepMessage"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getErrorMessage(ByVal errorCode As String, Optional ByVal dispStepMessage As Boolean = True) As String
        ' getCommandErrorMessage gives an array whose first entry is the message and second the
        ' step text. An empty first entry falls back to the generic text followed by the code in
        ' parentheses, such as "(123)"; dispStepMessage False leaves out the second line and is
        ' used for retryable errors.
        Dim ret As String = ""
        Dim arrMessage As String()
        '作業用テキストボックスにメッセージ追加(エラーコードに応じたメッセージ内容)
        arrMessage = commonLogic.getCommandErrorMessage(errorCode)


        If arrMessage(0) <> "" Then
            If dispStepMessage Then
                ret = arrMessage(0) & " (Error No." & errorCode & ")" & vbCrLf & arrMessage(1)
            Else
                ret = arrMessage(0) & " (Error No." & errorCode & ")"
            End If
        Else
            ret = My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR_ERRCODE & "(" & errorCode & ")"
        End If

        Return ret
    End Function

    Private Function checkStopStatusBeforeArcing(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean
        Dim ret As Boolean = False
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        pbLogWriter.writeDebug("◆放電前停止状態確認◆")
        ' Only the exact replies "SP0E0:0001=0000" (off) and "SP0E0:0001=0001" (on) are accepted,
        ' and only the second sets stopStatusBeforeArcing. Any other reply returns False, which
        ' stops execSplice and execArcTest before AT10.
        res = execProcGetResult("SP00001")

        resText = res.resText.Replace(vbCrLf, "")
        If worker.CancellationPending Then
            e.Cancel = True
        ElseIf resText = "SP0E0:0001=0000" Then
            pbLogWriter.writeDebug("放電前停止状態：OFF")
            '放電前停止状態OFFでリターン
            ret = True
        ElseIf resText = "SP0E0:0001=0001" Then
            pbLogWriter.writeDebug("放電前停止状態：ON")
            '放電前停止状態ONでリターン
            stopStatusBeforeArcing = True
            ret = True
        Else
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        End If

        Return ret
    End Function

    Private Function changeStopStatusBeforeArcingOff(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean
        Dim ret As Boolean = False
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        pbLogWriter.writeDebug("◆放電前停止状態をOFFに設定◆")
        ' Sends SP100010000 and succeeds only on the exact reply SP1E0:0001=0000; other replies
        ' add the command-error text.
        res = execProcGetResult("SP100010000")

        resText = res.resText.Replace(vbCrLf, "")
        If worker.CancellationPending Then
            e.Cancel = True
        ElseIf resText = "SP1E0:0001=0000" Then
            ret = True
        Else
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        End If

        Return ret
    End Function

    Private Function changeStopStatusBeforeArcingOn(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean
        Dim ret As Boolean = False
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""
        pbLogWriter.writeDebug("◆放電前停止状態をONに設定◆")
        ' Counterpart that sends SP100010001 and expects SP1E0:0001=0001; unlike the Off variant
        ' it adds no message on failure.
        res = execProcGetResult("SP100010001")

        resText = res.resText.Replace(vbCrLf, "")
        If worker.CancellationPending Then
            e.Cancel = True

        ElseIf resText = "SP1E0:0001=0001" Then
            ret = True

        End If

        Return ret
    End Function


    ''' <summary>
    ''' アークテスト結果取得処理
    ''' </summary>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function getArcTestResult(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean

        Dim ret As Boolean = False
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        '作業用テキストボックスにメッセージ追加
        addOperationMessage(My.Resources.OPERATION_MSG_INFO_GET_RESULT_ARC_TEST)
        res = execProcGetResult("TD00")

        ' The reply keeps its line breaks. It succeeds when it ends with TD00E00 plus CRLF, and
        ' the text shown is the reply with CRLF, TD00E00, CRLF removed; for example "A=1" CRLF
        ' "TD00E00" CRLF shows "A=1".
        resText = res.resText
        If worker.CancellationPending Then
            e.Cancel = True
        ElseIf resText.EndsWith("TD00E00" & vbCrLf) Then
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(resText.Replace(vbCrLf & "TD00E00" & vbCrLf, ""))
            ret = True
        Else
            '作業用テキストボックスにメッセージ追加
            addOperationMessage(My.Resources.OPERATION_MSG_INFO_COMMAND_ERROR)
        End If
        Return ret

    End Function

    ''' <summary>
    ''' 放電モード変更
    ''' </summary>
    ''' <param name="worker">BackgroundWorker</param>
    ''' <param name="e">DoWorkEventArgs</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function changeFusionSplicerMode(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As Boolean

        Dim ret As Boolean = False
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""

        ' A cancel request seen before sending returns True with e.Cancel set and leaves the mode
        ' unchanged. After RM01030000, only RM01E000 switches spliceMode and the label to splice.
        If worker.CancellationPending Then
            e.Cancel = True
            Return True
        End If
        res = execProcGetResult("RM01030000")
        resText = res.resText.Replace(vbCrLf, "")
        If worker.CancellationPending Then
            e.Cancel = True
        ElseIf resText = "RM01E000" Then
            spliceMode = fusionSplicerMode.FUSION_SPLICE
            changeDisplayMode(spliceMode)
            ret = True
        End If
        Return ret
    End Function

    ''' <summary>
    ''' 放電モード獲得
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub getFusionSplicerMode()

        'ダミーコマンド送信
        commonLogic.sendDummyCommand()

        Dim res As com_service.clsCmdResInfo = Nothing


        ' Only RM00E016 selects ARC_TEST; any other reply, including an error text, selects
        ' FUSION_SPLICE.
        res = execProcGetResult("RM0003")
        checkSerialComResult(res)

        Dim resText As String = res.resText.Replace(vbCrLf, "")
        '放電モードを切り替える
        If resText = "RM00E016" Then
            spliceMode = fusionSplicerMode.ARC_TEST
        Else
            spliceMode = fusionSplicerMode.FUSION_SPLICE
        End If
        changeDisplayMode(spliceMode)

    End Sub


    ''' <summary>
    ''' 融着条件名獲得
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub getSpliceProgram()


        Dim res As com_service.clsCmdResInfo = Nothing


        ' The part of the reply after its first five characters is matched against the keys; for
        ' example "RM00E005" gives "005". Keys have three digits here because this runs only when
        ' oldVersionFlg is False.
        res = execProcGetResult("RM0001")

        Dim resText As String = res.resText.Replace(vbCrLf, "")
        If resText.StartsWith("RM00E") Then
            Dim telegram As String = res.resText.Substring(5).Replace(vbCrLf, "")
            For i As Integer = 0 To spliceProgram.Keys.Count - 1
                If telegram = spliceProgram.Keys(i) Then
                    cmbSpliceProgram.SelectedIndex = i
                End If
            Next


        End If

    End Sub
    ''' <summary>
    ''' ヒーター名獲得
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub getHeaterProgram()


        Dim res As com_service.clsCmdResInfo = Nothing


        ' Same read-back for the heater combo using RM0002; the heater's SelectedIndexChanged
        ' handler is empty, so selecting it sends nothing.
        res = execProcGetResult("RM0002")

        Dim resText As String = res.resText.Replace(vbCrLf, "")
        If resText.StartsWith("RM00E") Then
            Dim telegram As String = res.resText.Substring(5).Replace(vbCrLf, "")
            For i As Integer = 0 To heaterProgram.Keys.Count - 1
                If telegram = heaterProgram.Keys(i) Then
                    cmbHeaterProgram.SelectedIndex = i
                End If
            Next

        End If

    End Sub

#End Region

#Region "ボタンの有効無効制御"

    ''' <summary>
    ''' ボタンの有効無効制御
    ''' </summary>
    ''' <param name="btn">対象Button</param>
    ''' <param name="enable">変更後状態</param>
    ''' <remarks></remarks>
    Private Sub changeButtonEnable(ByVal btn As Button, ByVal enable As Boolean)
        ' Marshals with Invoke, which waits, so the button state has already changed when a worker
        ' continues.
        If Me.InvokeRequired Then
            Dim d As New changeButtonEnable_Delegate(AddressOf changeButtonEnable)
            Me.Invoke(d, New Object() {btn, enable})
        Else
            btn.Enabled = enable
        End If
    End Sub

    ''' <summary>
    ''' コンボボックスの有効無効制御
    ''' </summary>
    ''' <param name="cmb1">対象コンボボックス1</param>
    ''' <param name="cmb2">対象コンボボックス2</param>
    ''' <param name="enable">変更後状態</param>
    ''' <remarks></remarks>
    Private Sub changeCmbboxEnable(ByVal cmb1 As ComboBox, ByVal cmb2 As ComboBox, ByVal enable As Boolean)
        ' Both combos always change together; every caller passes the splice and heater combos.
        If Me.InvokeRequired Then
            Dim d As New changeCmbboxEnable_Delegate(AddressOf changeCmbboxEnable)
            Me.Invoke(d, New Object() {cmb1, cmb2, enable})
        Else
            cmb1.Enabled = enable
            cmb2.Enabled = enable
        End If
    End Sub


#End Region


#Region "録画関連処理"

    ''' <summary>
    ''' 録画開始時処理　Labelを表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dispRecStart()

        ' Posted to the form with BeginInvoke, so this returns without waiting; the REC label
        ' appears once the UI thread processes it.
        If lblRec.InvokeRequired Then
            Dim d As New MethodInvoker(AddressOf dispRecStart)
            frm.BeginInvoke(d)
        Else
            lblRec.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' 録画終了時処理　Labelを非表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dispRecStop()

        ' Posted with BeginInvoke like dispRecStart, so the label is hidden asynchronously.
        If (Me.InvokeRequired) Then
            Dim d As MethodInvoker = New MethodInvoker(AddressOf dispRecStop)
            frm.BeginInvoke(d)
        Else
            lblRec.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' AVIファイルのアップロード送信
    ''' </summary>
    ''' <param name="frm"></param>
    ''' <param name="filePath"></param>
    ''' <remarks></remarks>
    Private Sub uploadAviFile(ByVal frm As frmMainteApp, ByVal filePath As String)

        ' The recording is copied to a fixed name in the configured temp folder, replacing any
        ' earlier copy (File.Delete does nothing if none exists). That copy is what
        ' remoteServiceHelper.clientInfo receives, and the original stays where the user saved it.
        If IO.File.Exists(filePath) Then
            Dim aviPath As String = IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, "SplicerMaintenance.avi")
            IO.File.Delete(aviPath)

            IO.File.Copy(filePath, aviPath)

            remoteServiceHelper.clientInfo(frm, aviPath)
        Else
            ' Caught by bgwRec_DoWork, which shows this message.
            Throw New clsMainteAppException(My.Resources.REMOTE_MSG_ERR_REC)
        End If

    End Sub

#End Region

#Region "接続ファイル選択のインデックス変更イベント"

    Private Sub cmbSpliceProgram_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSpliceProgram.SelectedIndexChanged
        ' While showProcess loads the lists with flg_kaisi set, an index change is swallowed without
        ' contacting the device. getSpliceProgram sets SelectedIndex while loading, which raises this event.
        ' With oldVersionFlg set, no change is ever sent.
        If oldVersionFlg OrElse flg_kaisi Then
            flg_kaisi = False
            Return
        End If

        Dim res As com_service.clsCmdResInfo = Nothing
        Dim resText As String = ""
        Try
            ''融着条件を送る
            Dim programNo As String = spliceProgram.Keys(Convert.ToInt32(cmbSpliceProgram.SelectedIndex))

            commonLogic.sendDummyCommand()

            ' Key to command: "005" becomes 5, formatted "0005", which sends "RM01010005". A reply
            ' other than RM01E000 only logs a warning and leaves the combo on the new selection.
            res = execProcGetResult("RM0101" & Format(CInt(programNo), "0000"))
            resText = res.resText.Replace(vbCrLf, "")
            If resText <> "RM01E000" Then
                pbLogWriter.writeWarning("cmbSpliceProgram_SelectionChangeCommitted：接続条件変更エラー：戻り値[" & resText & "]")
                Exit Sub
            End If


            'ダミーコマンド送信
            commonLogic.sendDummyCommand()
            '放電をスプライスにする
            res = execProcGetResult("RM01030000")
            resText = res.resText.Replace(vbCrLf, "")
            ' Changing the program also puts the device into splice mode; spliceMode and the label
            ' change only if they showed arc test.
            If resText = "RM01E000" Then
                If spliceMode = fusionSplicerMode.ARC_TEST Then
                    spliceMode = fusionSplicerMode.FUSION_SPLICE
                    changeDisplayMode(spliceMode)
                End If
            Else
                pbLogWriter.writeWarning("cmbSpliceProgram_SelectionChangeCommitted：モード変更エラー：戻り値[" & resText & "]")
            End If

        Catch ex As clsMainteAppException
            ' Errors from the sends are shown in a dialog and not rethrown.
            modUtil.showErrMsgbox(frm, ex.Message, My.Resources.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctOperation_9")
        Catch ex As Exception
            modUtil.showErrMsgbox(frm, My.Resources.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctOperation_10")
        End Try

    End Sub

    ''' <summary>
    ''' Heater selection is not sent when it changes; the heater key is read from the combo when a
    ''' reinforcement button is pressed.
    ''' </summary>
    Private Sub cmbHeaterProgram_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHeaterProgram.SelectedIndexChanged


    End Sub

#End Region

End Class
