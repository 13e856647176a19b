Imports System.IO
Imports System.Net
Imports Ionic.Zip
Imports common

''' <summary>
''' Updates the firmware or fonts of a connected fusion splicer from a maintenance screen. Each
''' button starts its own BackgroundWorker, and that worker's DoWork handler disables controls and
''' calls firmwareUpdateProcess or fontUpdateProcess off the UI thread. The firmware path asks the
''' remote service whether an update is offered, downloads and unzips the package into a random temp
''' folder, and then runs one of several serial-command sequences: one for S4C, one for 72C, and
''' procedure 0 or 1 for other types. It finally reports the result to the server. Worker code
''' reaches the log box, detail label, progress bar and update button only through Invoke-based
''' helpers. Each run ends in one of three ways, and RunWorkerCompleted handles each differently:
''' e.Cancel restores the UI, a thrown exception shows an error dialog and may power the splicer
''' off, and a normal return closes the main form.
''' </summary>
Public Class uctSoftwareUpdate
    Inherits uctBase

    ''' <summary>
    ''' Shared type classifier used by processNewTypeHeater, updateSoftwareMethod0,
    ''' updateZInitialPosition, checkNewTypeHeater and the AlreTia routines. It is created once per
    ''' control instance and carries no per-run state, so the worker thread and the UI thread can
    ''' both call it.
    ''' </summary>
    Private fusionSplicerTypeLogic As clsFusionSplicerTypeLogic = New clsFusionSplicerTypeLogic

#Region "定数"

    ''' <summary>
    ''' 更新用バイナリファイル種別
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum FwType As Integer
        ''' <summary>
        ''' カーネルファイル
        ''' </summary>
        ''' <remarks></remarks>
        KERNEL = 0

        ''' <summary>
        ''' RFSファイル
        ''' </summary>
        ''' <remarks></remarks>
        RFS

        ''' <summary>
        ''' アプリファイル
        ''' </summary>
        ''' <remarks></remarks>
        APP

        ''' <summary>
        ''' フォントファイル
        ''' </summary>
        ''' <remarks></remarks>
        FONT

        ''' <summary>
        ''' U-BOOTファイル
        ''' </summary>
        ''' <remarks></remarks>
        UBOOT

        ''' <summary>
        ''' 拡張フォント
        ''' </summary>
        ''' <remarks></remarks>
        FONTEX

        ''' <summary>
        ''' 更新用バイナリファイル
        ''' </summary>
        ''' <remarks></remarks>
        UPDBIN

        ''' <summary>
        ''' Each FwType value doubles as an index into the nam arrays, which are sized with ReDim
        ''' nam(6). Those arrays therefore hold exactly KERNEL through UPDBIN, seven entries, and
        ''' LAST is one past the final index.
        ''' </summary>
        LAST
    End Enum

    ''' <summary>
    ''' 処理結果
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum processResult As Integer
        ''' <summary>
        ''' 何もしていない
        ''' </summary>
        ''' <remarks></remarks>
        DONOTHING = 0
        ''' <summary>
        ''' キャンセル
        ''' </summary>
        ''' <remarks></remarks>
        CANCEL
        ''' <summary>
        ''' 処理完了
        ''' </summary>
        ''' <remarks></remarks>
        COMPLETE
        ''' <summary>
        ''' アプリケーションを終了する
        ''' </summary>
        ''' <remarks></remarks>
        APPLICATION_EXIT
    End Enum

    ''' <summary>新型補強機判定プログラムが追加された融着機バージョン：LCD融着機（9.82)</summary>
    Private Const CHECK_NEW_HEATER_DISNABLE_VERSION As Double = 1.182
    ''' <summary>新型補強機判定プログラムが追加された融着機バージョン：T201型（1.06)</summary>
    Private Const CHECK_NEW_HEATER_DISNABLE_VERSION_T201 As Double = 1.06
    ''' <summary>新型補強機判定プログラムが追加された融着機バージョン：T201e型（1.04)</summary>
    Private Const CHECK_NEW_HEATER_DISNABLE_VERSION_T201e As Double = 1.04
    ''' <summary>新型補強機判定プログラムが追加された融着機バージョン：T71CP型（1.031)</summary>
    Private Const CHECK_NEW_HEATER_DISNABLE_VERSION_T71CP As Double = 1.031
    ''' <summary>新型補強機判定プログラムが追加されたZ1C+融着機バージョン：2.000</summary>
    Private Const CHECK_NEW_HEATER_DISNABLE_VERSION_Z1CP As Double = 2
    ''' <summary>Update.bin送信処理がなくなった融着機バージョン：LCD融着機（9.92)</summary>
    Private Const CHECK_UPDBIN_SEND_DISNABLE_VERSION As Double = 1.07

#End Region

#Region "フィールド・プロパティ"

    ''' <summary>
    ''' 更新情報サーバーの設経話機テーブル番号
    ''' </summary>
    ''' <remarks></remarks>
    Private serverDesignTableNumber As String = ""

    ''' <summary>リセット応答待ちタイムアウト 単位:msec</summary>
    Private Const RESET_WAIT_RES_TIMEOUT As Integer = 500000

    ''' <summary>
    ''' フェールセーフ対策 Afetr Resetフラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private flgAfetrReset As Boolean = False

    ''' <summary>
    ''' One extra file listed in SettingSendFile.bin for T72C updates. FILE is a path relative to
    ''' that list file's folder. TODIR is passed to FT10 as its destination argument. An empty TODIR
    ''' means the default destination "0" is used instead.
    ''' </summary>
    Public Structure SendFileInfo
        Public FILE As String
        Public TODIR As String
    End Structure

    ''' <summary>
    ''' Filled by updateSoftwareMethodT72C from SettingSendFile.bin and consumed later in the same
    ''' call. It is cleared at the start of every T72C run, so entries from an earlier update never
    ''' carry over into the next one.
    ''' </summary>
    Private SendFileInfoList As List(Of SendFileInfo) = New List(Of SendFileInfo)

#End Region

#Region "MM76発生時のエラーNo(1~99)"

    ''' <summary>エラーNo:01サーバー通信中にエラー発生（取得応答エラー）</summary>
    Private Const ERR_NO_1 As String = "01"

    ''' <summary>エラーNo:02サーバー通信中にエラー発生（取得例外） カーネルバージョン取得発生時</summary>
    Private Const ERR_NO_2 As String = "02"

    ''' <summary>エラーNo:03サーバー通信中にエラー発生（取得例外） RFSバージョン取得発生時</summary>
    Private Const ERR_NO_3 As String = "03"

    ''' <summary>エラーNo:04サーバー通信中にエラー発生（取得例外） アプリバージョン取得発生時</summary>
    Private Const ERR_NO_4 As String = "04"

    ''' <summary>エラーNo:05サーバー通信中にエラー発生（取得例外） フォントバージョン取得発生時</summary>
    Private Const ERR_NO_5 As String = "05"

    ''' <summary>エラーNo:06サーバー通信中にエラー発生（取得応答エラー）</summary>
    Private Const ERR_NO_6 As String = "06"

    ''' <summary>エラーNo:07サーバー通信中にエラー発生（取得例外）</summary>
    Private Const ERR_NO_7 As String = "07"

    ''' <summary>エラーNo:08サーバー通信中にエラー発生（更新通知応答エラー）</summary>
    Private Const ERR_NO_8 As String = "08"

    ''' <summary>エラーNo:09サーバー通信中にエラー発生（更新通知例外）</summary>
    Private Const ERR_NO_9 As String = "09"

    ''' <summary>エラーNo:99</summary>
    Private Const ERR_NO_99 As String = "99"

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' The owning main form is kept in frm; every progress-bar, menu-locking, busy-flag and close
    ''' call goes through it. Both buttons are routed through buttonCommonProc with the real click
    ''' handler wrapped in an EventHandler, so the click handlers below receive the original sender
    ''' and arguments.
    ''' </summary>
    Public Sub New(ByVal _frm As frmMainteApp)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.frm = _frm

        'Idleイベントハンドラの追加
        AddHandler Application.Idle, AddressOf Application_Idle

        'イベントハンドラの追加
        AddHandler btnUpdate.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(New EventHandler(AddressOf btnSoftwareUpdate_Click), sender, e, False)
        AddHandler btnFontUpdate.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(New EventHandler(AddressOf btnFontUpdate_Click), sender, e, False)

        '多言語化
        Me.lblLabelCurrentSoftwareVersion.Text = My.Resources.SOFTWAREUPDATE_LBL_CURRENT
        ' Label and button texts come from resources at construction time, so they follow the
        ' culture in effect when the control is built. The detail label starts empty and is
        ' written later only through setSoftwareUpdateDetail.
        Me.lblLabelLatestSoftwareVersion.Text = My.Resources.SOFTWAREUPDATE_LBL_LATEST
        Me.btnUpdate.Text = My.Resources.SOFTWAREUPDATE_BTN_UPDATE
        Me.lblSoftwareUpdateDetail.Text = ""
        Me.lblFontUpdate.Text = My.Resources.SOFTWAREUPDATE_LBL_FONTUPDATE
        Me.btnFontUpdate.Text = My.Resources.SOFTWAREUPDATE_BTN_FONTUPDATE

    End Sub

#End Region

#Region "ソフトウェアアップデートバックグランド処理 イベント"

    ''' <summary>フェールセーフ処理を行う</summary>
    Public IS_UPD_KERNEL_S4C As Boolean = False
    Public IS_UPD_RFS_S4C As Boolean = False
    Public IS_UPD_APP_S4C As Boolean = False
    Public IS_UPD_FONT_S4C As Boolean = False
    Public IS_SEND_UPDBIN_S4C As Boolean = False


    ''' <summary>
    ''' Runs on the worker thread. processingFlg is raised here and lowered only in the Finally of
    ''' RunWorkerCompleted, so the form sees the run as busy from start to finish. flgAfetrReset is
    ''' cleared so that a power-off after an error happens only if this run reaches a reset step.
    ''' The culture is set here so resource strings read on this thread use the configured language.
    ''' </summary>
    Private Sub bgwSoftwareUpdate_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwSoftwareUpdate.DoWork
        frm.processingFlg = True
        flgAfetrReset = False
        '現在のカルチャを設定する
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        'ボタンを使用不可にする
        changeUpdateButtonEnable(False)
        'フォントアップデートボタンを使用不可にする（ソフトウェアアップデートラジオボタンが選択されている時）
        modUtil.changeControlEnabled(btnFontUpdate, False)

        'プログレスバーを開始
        frm.startProgressBar(My.Resources.COMMON_TSL_SOFTWARE_UPDATE)

        'メイン処理
        firmwareUpdateProcess(frm, e)
    End Sub

    ''' <summary>
    ''' Raised through the context captured when RunWorkerAsync was called from the button click.
    ''' The percentage goes straight to the progress bar, so every ReportProgress value must lie
    ''' within the bar's Minimum..Maximum range, or the setter throws and an error dialog appears.
    ''' </summary>
    Private Sub bgwSoftwareUpdate_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwSoftwareUpdate.ProgressChanged
        Try
            setSoftwareUpdateProgress(e.ProgressPercentage)
        Catch ex As clsMainteAppException
            '自分で定義した例外の場合
            showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctSoftwareUpdate_1")
        Catch ex As Exception
            '予想外のエラーの場合
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctSoftwareUpdate_2")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the progress bar and detail label, then writes the whole log box text to the log
    ''' file. It then handles three outcomes. On e.Error (an exception escaped DoWork) it shows a
    ''' dialog and restores the UI. On e.Cancelled (DoWork set e.Cancel) it restores the UI
    ''' silently. On a normal return it closes the main form.
    ''' </summary>
    Private Sub bgwSoftwareUpdate_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwSoftwareUpdate.RunWorkerCompleted
        Try
            setSoftwareUpdateProgress(0)
            setSoftwareUpdateDetail("")

            'ファームウェアアップデートログ書込み
            pbLogWriter.writeInfomation("FirmwareUpdateLog :" & txtFirmwareUpdateLog.Text)

            ' Only clsMainteAppException messages are shown verbatim; any other exception shows
            ' the generic undefined-error text. Both kinds are logged with the original exception.
            ' After the UI is restored, if flgAfetrReset is set, a power-off command is sent. The
            ' flag is set by updateSoftwareMethod0 or updateSoftwareMethod1 once they reset the
            ' splicer, so a failure after that point also switches it off.
            If Not e.Error Is Nothing Then
                'エラー発生時
                If TypeOf e.Error Is clsMainteAppException Then
                    '自分で定義した例外の場合
                    pbLogWriter.writeError(e.Error)
                    showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSoftwareUpdate_3")
                ElseIf TypeOf e.Error Is Exception Then
                    '予想外のエラーの場合
                    pbLogWriter.writeError(e.Error)
                    showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSoftwareUpdate_4")
                End If

                'プログレスバーを停止
                frm.stopProgressBar()

                'ボタンを使用可にする
                changeUpdateButtonEnable(True)

                '設定ボタンをロック解除
                frm.tsbSettings.Enabled = True

                'フォントアップデートボタンを使用可にする（ソフトウェアアップデートラジオボタンが選択されている時）
                modUtil.changeControlEnabled(btnFontUpdate, True)

                'サイドメニュー全体を有効にする
                frm.changeEnableSidemenu(True)

                'フェールセーフ if
                If (flgAfetrReset) Then
                    '更新エラー発生時 フラグが立っている場合
                    pbLogWriter.writeDebug("bgwSoftwareUpdate_RunWorkerCompleted() " _
                                                  & "flgAfetrReset=" & flgAfetrReset)

                    '融着機の電源OFF PO00コマンド送信
                    commonLogic.sendPowerOffCommand()

                End If

            ElseIf e.Cancelled Then
                'プログレスバーを停止
                frm.stopProgressBar()
                'ボタンを使用可にする
                changeUpdateButtonEnable(True)
                '設定ボタンをロック解除
                frm.tsbSettings.Enabled = True
                'フォントアップデートボタンを使用可にする（ソフトウェアアップデートラジオボタンが選択されている時）
                modUtil.changeControlEnabled(btnFontUpdate, True)
                'サイドメニュー全体を有効にする
                frm.changeEnableSidemenu(True)
            Else
                '終了
                frm.closeForm()
            End If
        Catch ex As Exception
            'ここでは処理が最後のため何もしない
            pbLogWriter.writeError(ex)
        Finally
            ' Lowered in Finally so the busy flag drops even when closing the form, showing a
            ' dialog or re-enabling controls throws.
            frm.processingFlg = False
        End Try
    End Sub

#End Region

#Region "フォントアップデートバックグランド処理 イベント"

    ''' <summary>
    ''' Same preparation as the firmware worker, except that flgAfetrReset is not touched here. The
    ''' font completion handler never checks it either.
    ''' </summary>
    Private Sub bgwFontUpdate_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwFontUpdate.DoWork
        frm.processingFlg = True

        '現在のカルチャを設定する
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        'ボタンを使用不可にする
        changeUpdateButtonEnable(False)

        'フォントアップデートボタンを使用不可にする（ソフトウェアアップデートラジオボタンが選択されている時）
        modUtil.changeControlEnabled(btnFontUpdate, False)

        'プログレスバーを開始
        frm.startProgressBar(My.Resources.COMMON_TSL_FONT_UPDATE)

        'メイン処理
        fontUpdateProcess(frm, e)
    End Sub

    ''' <summary>
    ''' Font progress drives the same progress bar as the firmware worker. It differs only in the
    ''' tags attached to error dialogs.
    ''' </summary>
    Private Sub bgwFontUpdate_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwFontUpdate.ProgressChanged
        Try
            setSoftwareUpdateProgress(e.ProgressPercentage)
        Catch ex As clsMainteAppException
            '自分で定義した例外の場合
            showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctSoftwareUpdate_5")
        Catch ex As Exception
            '予想外のエラーの場合
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctSoftwareUpdate_6")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the firmware completion, this handler writes nothing to the log file on error and
    ''' sends no power-off. A normal completion likewise closes the main form.
    ''' </summary>
    Private Sub bgwFontUpdate_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwFontUpdate.RunWorkerCompleted
        Try
            setSoftwareUpdateProgress(0)
            setSoftwareUpdateDetail("")
            If Not e.Error Is Nothing Then
                'エラー発生時
                If TypeOf e.Error Is clsMainteAppException Then
                    '自分で定義した例外の場合
                    showErrMsgbox(frm, e.Error.Message, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSoftwareUpdate_7")
                ElseIf TypeOf e.Error Is Exception Then
                    '予想外のエラーの場合
                    showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "uctSoftwareUpdate_8")
                End If

                'プログレスバーを停止
                frm.stopProgressBar()
                'ボタンを使用可にする
                changeUpdateButtonEnable(True)
                'フォントアップデートボタンを使用可にする（ソフトウェアアップデートラジオボタンが選択されている時）
                modUtil.changeControlEnabled(btnFontUpdate, True)
                '設定ボタンをロック解除
                frm.tsbSettings.Enabled = True
                'サイドメニュー全体を有効にする
                frm.changeEnableSidemenu(True)
            ElseIf e.Cancelled Then
                'プログレスバーを停止
                frm.stopProgressBar()
                'ボタンを使用可にする
                changeUpdateButtonEnable(True)
                'フォントアップデートボタンを使用可にする（ソフトウェアアップデートラジオボタンが選択されている時）
                modUtil.changeControlEnabled(btnFontUpdate, True)
                '設定ボタンをロック解除
                frm.tsbSettings.Enabled = True
                'サイドメニュー全体を有効にする
                frm.changeEnableSidemenu(True)
            Else
                '終了
                frm.closeForm()
            End If
        Catch ex As Exception
            'ここでは何もしない
            pbLogWriter.writeError(ex)
        Finally
            frm.processingFlg = False
        End Try
    End Sub

#End Region

#Region "btnSoftwareUpdate クリックイベント"

    ''' <summary>
    ''' The IsBusy guard makes repeated clicks during a run do nothing. Settings and the side menu
    ''' are locked here on the UI thread before the worker starts. They are unlocked again only in
    ''' the error and cancel branches of RunWorkerCompleted, because a successful run closes the
    ''' form.
    ''' </summary>
    Private Sub btnSoftwareUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not bgwSoftwareUpdate.IsBusy Then
            '設定ボタンをロック
            frm.tsbSettings.Enabled = False
            'サイドメニュー全体を無効にする
            frm.changeEnableSidemenu(False)
            bgwSoftwareUpdate.RunWorkerAsync()
        End If
    End Sub

#End Region

#Region "btnFontUpdate クリックイベント"

    ''' <summary>
    ''' Same locking as the software button, but the guard checks only bgwFontUpdate.IsBusy.
    ''' </summary>
    Private Sub btnFontUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not bgwFontUpdate.IsBusy Then
            '設定ボタンをロック
            frm.tsbSettings.Enabled = False
            'サイドメニュー全体を無効にする
            frm.changeEnableSidemenu(False)
            bgwFontUpdate.RunWorkerAsync()
        End If
    End Sub

#End Region

#Region "プロセス表示(融着機選択処理から呼び出される)"

    ''' <summary>
    ''' Called when a splicer has been selected. It hides the font-update controls and then runs the
    ''' AlreTia transition step, which may already write parameters to the splicer on the UI thread.
    ''' Errors from either step show a dialog instead of propagating to the caller.
    ''' </summary>
    Public Sub showProcess()
        Try
            '融着機のファームウェアバージョンを取得
            Dim fusionSplicerVersion As String
            Dim fusionSplicerTypeLogic As New clsFusionSplicerTypeLogic
            fusionSplicerVersion = settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion
            If fusionSplicerVersion.Length >= 5 Then
                fusionSplicerVersion = fusionSplicerVersion.Substring(0, 5)
            End If

            '--T-15以外の場合ダウンロード選択ラジオボタンを非表示
            Me.lblFontUpdate.Visible = False
            ' The font label and button are hidden unconditionally at this point, whatever type is
            ' connected.
            Me.btnFontUpdate.Visible = False

            '--AlreTia向けパラメータ設定を行っていなければ行う
            processSetParametersAlreTiaForTransition()
        Catch ex As clsMainteAppException
            '自分で定義した例外の場合
            showErrMsgbox(frm, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctSoftwareUpdate_9")
        Catch ex As Exception
            '予想外のエラーの場合
            showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctSoftwareUpdate_10")
        End Try
    End Sub

#End Region

#Region "ソフトウェアバージョンの設定"

    ''' <summary>
    ''' ソフトウェアバージョンを設定する
    ''' </summary>
    ''' <param name="currentVersion">現在のソフトウェアバージョン</param>
    ''' <remarks></remarks>
    Public Sub setCurrentSoftwareVersion(ByVal currentVersion As String)
        ' Writes the label directly without Invoke, so callers must be on the UI thread.
        lblCurrentVersion.Text = currentVersion
    End Sub

    ''' <summary>
    ''' 最新のソフトウェアバージョンを設定する
    ''' </summary>
    ''' <param name="latestVersion">最新のソフトウェアバージョン</param>
    ''' <remarks></remarks>
    Public Sub setLatestSoftwareVersion(ByVal latestVersion As String)
        ' Same rule as setCurrentSoftwareVersion: the caller must be on the UI thread.
        lblLatestVersion.Text = latestVersion
    End Sub

#End Region

#Region "ソフトウェアアップデートメッセージの設定"

    ''' <summary>
    ''' ソフトウェアアップデートメッセージを設定する
    ''' </summary>
    ''' <param name="isLatest">trueの場合、最新版に更新されている場合のメッセージを設定する</param>
    ''' <remarks></remarks>
    Public Sub setSoftwareUpdateMessage(ByVal isLatest As Boolean)
        'アップデートメッセージ
        If isLatest Then
            ' isLatest only selects which of two resource messages is shown; no other state
            ' changes.
            lblFirmwareUpdateMessage.Text = My.Resources.SOFTWAREUPDATE_LBL_UPDATE_NEW
        Else
            lblFirmwareUpdateMessage.Text = My.Resources.SOFTWAREUPDATE_LBL_UPDATE_OLD
        End If
    End Sub

#End Region

#Region "ファームウェアアップデート処理"

    ''' <summary>
    ''' ファームウェアのアップデート処理をを行う
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <remarks></remarks>
    Private Sub firmwareUpdateProcess(ByVal frm As frmMainteApp, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Runs on the worker thread and ends in one of three ways that RunWorkerCompleted tells
        ' apart. Setting e.Cancel and returning restores the UI. Throwing clsMainteAppException
        ' shows an error dialog. Returning without setting Cancel closes the form. Each early exit
        ' below chooses one of these deliberately.
        Dim isLatest As Boolean
        Dim softwareFilePath, downloadFolderPath As String
        Dim resultProcess As processResult = processResult.DONOTHING
        ' Passed ByRef to updateSoftwareMethodT72C, which sets it for the 1.013 workaround. It is
        ' then read by updateSoftwareMethodT72C_After to append the extra completion text.
        Dim flg_t72c_ver1013_update As Boolean = False

        '共同利用センターへの接続許可チェック
        If Not canCenterService() Then
            ' If canCenterService refuses, an information box is shown and the run is cancelled
            ' before any network or serial traffic.
            showInfoMsgbox(frm, My.Resources.COMMON_MSG_INFO_CENTER_SERVICE_DISALLOWED, My.Resources.COMMON_MSG_INFO_CAPTION)
            e.Cancel = True
            Return
        End If

        '事前処理
        clearSoftwareUpdateLog()
        ' Log, progress and detail are reset through the Invoke helpers, because this code runs
        ' off the UI thread.
        setSoftwareUpdateProgress(0)
        setSoftwareUpdateDetail("")
        pbLogWriter.writeDebug("ソフトウェアアップデート前処理")
        Dim firmwareVersion As remote_service.clsGetFirmwareUpdateModel
        Try
            ' Server errors become numbered network messages: a clsMainteAppException becomes
            ' error 01, and any other exception is logged and becomes 02. The original exception
            ' is not passed on to the new one.
            firmwareVersion = remoteServiceHelper.getFirmwareUpdate(frm)
        Catch ex As clsMainteAppException
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_1))
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_2))
        End Try

        '更新情報サーバーの設経話機テーブル番号
        serverDesignTableNumber = firmwareVersion.designTableNumber

        'アップデートバージョンのチェック
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_VERSION)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_VERSION)
        ' isLatest holds canUpdate unchanged, so False here means the server offers no update.
        isLatest = firmwareVersion.canUpdate
        If (isLatest = False) Then
            '現在が最新バージョンの場合
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_LATEST)
            ' With no update offered, only AlreTia parameters may still be written. A COMPLETE
            ' result returns without setting e.Cancel, so the worker ends normally and the form
            ' closes. CANCEL or DONOTHING cancels and leaves the screen open.
            resultProcess = processSetParametersAlreTiaForLatestVersion()
            If resultProcess = processResult.CANCEL OrElse
                resultProcess = processResult.DONOTHING Then

                e.Cancel = True
                Return
            End If
            Return
        ElseIf firmwareVersion.isOutsideSalesArea Then
            '販売エリア外か？
            If firmwareVersion.updatePermissionFlg Then
                '更新権ありの場合は処理を続ける
            ElseIf firmwareVersion.updateLimitCount > 0 Then
                'yes/noメッセージを表示
                If DialogResult.Yes <> modUtil.showYesNoDialog(frm, String.Format(My.Resources.SOFTWAREUPDATE_MSG_INFO_OUTSIDE_UPDATE_YESNO, firmwareVersion.updateLimitCount), My.Resources.COMMON_MSG_INFO_CAPTION) Then
                    ' Outside the sales area the update goes ahead when the server grants
                    ' permission. Otherwise it goes ahead only if updateLimitCount is above zero
                    ' and the user answers Yes to a prompt that shows that count. Any other answer
                    ' cancels the run.
                    e.Cancel = True
                    Return
                End If
            Else
                '更新回数=0、更新権ない場合はアラートを表示し処理終了！
                showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_OUTSIDE_UPDATE_DISABLED, My.Resources.COMMON_MSG_INFO_CAPTION)
                'アップデートログを登録
                Try
                    ' With neither permission nor a remaining count, the server receives status
                    ' "2" with the current version as both old and new, and the run is cancelled.
                    ' If reporting fails, the user sees network error 08 or 09 instead of the
                    ' cancel.
                    remoteServiceHelper.firmwareUpdateStatus(frm, settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, "2")
                Catch ex As clsMainteAppException
                    '自分で定議した例外の場合はそのままthrow
                    Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_8))
                Catch ex As Exception
                    '予想外の箸外の場合、エラーログを出力して汎用IF例外
                    Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_9))
                End Try
                e.Cancel = True
                Return
            End If

        End If
        ' Read before anything is written, so the status report at the end can send the pre-update
        ' version as the old version.
        Dim fusinSplicerVersion As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion
        'フェールセーフ：S4C/72Cのみ実行
        If Me.frm.isS4C OrElse Me.frm.is72C Then

            '融着機のリセット
            Dim resultService = commonLogic.sendResetCommandWaitRes(RESET_WAIT_RES_TIMEOUT)
            'PU00Eコマンドレスポンス以外の時は中止する
            checkSerialComResult_forSoftwareUpdate(resultService)
        End If

        pbLogWriter.writeDebug("ソフトウェアダウンロード")
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_READY_DOWNLOAD)

        ' GetRandomFileName gives a fresh folder name on each run, so the Exists/Delete that
        ' follows matters only on a name collision. The folder is removed again on success and on
        ' most cancel paths.
        downloadFolderPath = System.IO.Path.GetRandomFileName
        softwareFilePath = System.IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, downloadFolderPath)

        '既にアップデートファイルが存在する場合は、フォルダごと消去
        If System.IO.Directory.Exists(softwareFilePath) Then
            System.IO.Directory.Delete(softwareFilePath, True)
        End If
        bgwSoftwareUpdate.ReportProgress(5)

        modUtil.makeDir(softwareFilePath)
        ' The relative path from the server is appended to the configured baseUrl by plain string
        ' concatenation, so the separator between them must come from one of the two values.
        Dim downloadUrl As New Uri(settingInfoAccessHelper.getFixedMainteAppInfo.baseUrl & firmwareVersion.downloadUrl)

        'ソフトウェアのダウンロード
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD)
        'ファームウェアのアップデートファイルをダウンロード
        Try
            ' A proxy is applied only when it is enabled and its URI is not blank. Credentials are
            ' added only when a non-blank user id exists. Any download failure, including a proxy
            ' error, becomes the generic download message and the cause is dropped.
            Using wc As New WebClient
                If settingInfoAccessHelper.getProxyInfo().proxyEnabled Then
                    If Trim(settingInfoAccessHelper.getProxyInfo().proxyUri) <> "" Then
                        Dim wproxy As New WebProxy(settingInfoAccessHelper.getProxyInfo().proxyUri)
                        wc.Proxy = wproxy
                        If Trim(settingInfoAccessHelper.getProxyInfo().proxyId) <> "" Then
                            wc.Proxy.Credentials = New NetworkCredential(settingInfoAccessHelper.getProxyInfo().proxyId, settingInfoAccessHelper.getProxyInfo().proxyPassword)
                        End If
                    End If
                End If
                ' The package is saved under the fixed name "billion" inside the temp folder and
                ' then unzipped into the same folder.
                wc.DownloadFile(downloadUrl, Path.Combine(softwareFilePath, "billion"))
            End Using
        Catch ex As Exception
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_DOWNLOAD)
        End Try
        bgwSoftwareUpdate.ReportProgress(15)

        'ソフトウェアファイルの解凍
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UNCOMPRESS)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UNCOMPRESS)
        ' unzipFirmware overwrites existing files silently. Any extraction error is not caught
        ' here, so it surfaces as an unexpected error in RunWorkerCompleted.
        unzipFirmware(Path.Combine(softwareFilePath, "billion"), softwareFilePath)
        bgwSoftwareUpdate.ReportProgress(20)

        'CF空き確認（S4Cの場合）
        If Me.frm.isS4C Then
            'S4CのP5(APP or FONT or 両方)の
            'CF空き確認
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_MEMORY)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_MEMORY)

            bgwSoftwareUpdate.ReportProgress(22)

            ' S4C only: before firmware is written, the splice-capture images on the splicer are
            ' counted and handled according to imgbkupType. The values are 0 = leave them, 1 =
            ' cancel the update, 2 = delete without backup, 3 = copy to the PC and then delete.
            Dim flSplCap(-1) As String
            Dim imgbkupType As Integer = 0
            Dim spcnt As Integer
            Dim isFsSize As Boolean
            spcnt = SpDtCntCheckBfrUpdate()

            isFsSize = FsSizeCheckBfrUpdate(flSplCap)
            ' A spcnt of 0 means no splice results, so images are deleted without a prompt. With
            ' results and 50 or more images (isFsSize False), the user picks backup (OK) or
            ' cancel. With results and fewer than 50 images, the type stays 0 and nothing is
            ' touched. For example, spcnt=12 with 60 png files prompts, while spcnt=12 with 10
            ' files leaves the images alone.
            If spcnt = 0 Then
                'bkup-none
                imgbkupType = 2
            ElseIf spcnt > 0 AndAlso Not isFsSize Then
                Dim retOc As DialogResult = modUtil.showOkCancelMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_CHECK_MEMORY3, My.Resources.COMMON_MSG_INFO_CAPTION)
                If retOc = DialogResult.OK Then
                    'bkup-copy
                    imgbkupType = 3
                Else
                    'bkup-cancel
                    imgbkupType = 1
                End If
            End If
            pbLogWriter.writeDebug("spcnt=" & spcnt & " isFsSize=" & isFsSize & " -> imgbkup_type=" & imgbkupType)

            Select Case imgbkupType
                Case 1
                    'bkup-cancel
                    e.Cancel = True
                    ' A cancel removes the temp package folder before returning, so nothing
                    ' remains under tempFolderPath.
                    System.IO.Directory.Delete(softwareFilePath, True)
                    addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CANCEL)
                    setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CANCEL)
                    Return
                Case 2
                    'bkup-none
                    bgwSoftwareUpdate.ReportProgress(24)
                    ' Deletes the names collected by FsSizeCheckBfrUpdate. When that query
                    ' answered "COMMAND ERROR" the list is empty and nothing is deleted.
                    deleteImgFiles(flSplCap)
                Case 3
                    'bkup-copy
                    addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER)
                    setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER)

                    bgwSoftwareUpdate.ReportProgress(24)
                    Dim result As Boolean
                    ' backupImgFiles shows its own message and returns False on any failure. The
                    ' run then cancels exactly like the user's cancel above.
                    result = backupImgFiles(flSplCap)
                    If result = False Then
                        'bkup-cancel
                        e.Cancel = True
                        System.IO.Directory.Delete(softwareFilePath, True)
                        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CANCEL)
                        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CANCEL)
                        Return
                    End If
                    addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_END)
                    setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_END)

            End Select

            '↓FTコマンド送信処理

            bgwSoftwareUpdate.ReportProgress(25)

            '新更新方法を使い、S4Cのファームウェアアップデートを行う
            updateSoftwareMethodS4C_New(frm, softwareFilePath, e)
            ' The S4C helper signals "nothing to install" or a user cancel through e.Cancel, which
            ' is passed ByRef. The temp folder is then removed and control returns so the UI is
            ' restored. Exceptions thrown by the helper skip this deletion.
            If e.Cancel Then
                System.IO.Directory.Delete(softwareFilePath, True)
                Return
            End If
        ElseIf Me.frm.is72C Then
            '↓T72C専用ファームウェアアップデート処理

            bgwSoftwareUpdate.ReportProgress(25)

            '新更新方法を使い、72Cのファームウェアアップデートを行う
            updateSoftwareMethodT72C(frm, softwareFilePath, e, flg_t72c_ver1013_update)
            ' Same handling as S4C, except that errors while deleting the folder are swallowed so
            ' the cancel still completes.
            If e.Cancel Then
                Try
                    System.IO.Directory.Delete(softwareFilePath, True)
                Catch ex As Exception

                End Try
                Return
            End If
        Else
            '↓S4C以外のファームウェアアップデート処理
            '融着機のドラム位置補正を行う
            updateZInitialPosition(frm)

            commonLogic.sendDummyCommand()

            ' softwareUpdateProcedure 0 handles the named files APP.bin, SystemData.bin, UBL.bin
            ' and Update.bin. Procedure 1 handles numerically named files in sorted order. Any
            ' other value runs neither procedure.
            If settingInfoAccessHelper.getMainteAppStatusInfo.softwareUpdateProcedure = 0 Then
                '現行手順でソフトウェアアップデートを行う
                updateSoftwareMethod0(frm, softwareFilePath)

            ElseIf settingInfoAccessHelper.getMainteAppStatusInfo.softwareUpdateProcedure = 1 Then
                '新更新方法を使ったソフトウェアアップデート
                updateSoftwareMethod1(frm, softwareFilePath)
            End If
        End If

        If Me.frm.is72C Then
            ' 72C completion is handled entirely by updateSoftwareMethodT72C_After, which shows
            ' its own message. Returning here skips the AlreTia step and the generic completion
            ' below.
            updateSoftwareMethodT72C_After(frm, softwareFilePath, flg_t72c_ver1013_update)
            Return
        Else
            ' The stored firmware version is set to latestFirmwareVersion from the status info,
            ' not read back from the splicer.
            Dim latestFirmwareVersion As String = settingInfoAccessHelper.getMainteAppStatusInfo.latestFirmwareVersion

            '融着機のファームウェアバージョンを最新のものに設定して書き込む
            settingInfoAccessHelper.setFirmwareVersion(latestFirmwareVersion)
            settingInfoAccessHelper.setLatestFirmwareVersion(latestFirmwareVersion, True)

            Try
                ' The server is queried again only to refresh designTableNumber for the AlreTia
                ' check that follows. Failures map to network errors 06 and 07.
                firmwareVersion = remoteServiceHelper.getFirmwareUpdate(frm)
            Catch ex As clsMainteAppException
                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_6))
            Catch ex As Exception
                pbLogWriter.writeError(ex)
                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_7))
            End Try

            '更新情報サーバーの設経話機テーブル番号更新
            serverDesignTableNumber = firmwareVersion.designTableNumber

            '一時作業フォルダ(アップデートフォルダ)を削除
            System.IO.Directory.Delete(softwareFilePath, True)
            bgwSoftwareUpdate.ReportProgress(95)

            'アップデートログを登録
            Try
                ' Reports status "1" on this success path (the refusal path uses "2"), with the
                ' version read before the update as the old version. A reporting failure turns the
                ' run into network error 08 or 09 even though the splicer has already been
                ' updated.
                remoteServiceHelper.firmwareUpdateStatus(frm, fusinSplicerVersion, settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, "1")
            Catch ex As clsMainteAppException
                '自分で定議した例外の場合はそのままthrow
                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_8))
            Catch ex As Exception
                '予想外の箸外の場合、エラーログを出力して汎用IF例外
                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_9))
            End Try

            'AlreTia向けパラメータ設定を行っていなければ行う
            resultProcess = processSetParametersAlreTiaAfterSoftwareUpdate(frm)
            ' APPLICATION_EXIT returns without setting e.Cancel, so the normal completion branch
            ' closes the main form. The completion message below is skipped because the AlreTia
            ' step has already shown its own messages.
            If resultProcess = processResult.APPLICATION_EXIT Then
                Return
            End If
        End If

        'ソフトウェアアップデート完了メッセージを出力する
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_COMPLETE)
        '現在のJOB表示をクリアする
        setSoftwareUpdateDetail("")

        'プログレスバー更新通知
        bgwSoftwareUpdate.ReportProgress(100)
        ' Reached by S4C and by the other non-72C types. The message box blocks the worker until
        ' it is dismissed, and only then does the form close.
        showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)
    End Sub

#End Region

#Region "T72C専用アップデート処理 アップデート後処理"

    ''' <summary>
    ''' T72C専用アップデート処理 アップデート後処理
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <remarks></remarks>
    Private Sub updateSoftwareMethodT72C_After(ByVal frm As frmMainteApp,
                                               ByVal softwareUpdateDirPath As String,
                                               ByVal flg_t72c_ver1013_update As Boolean)

        ' Same closing steps as the generic path, but temp-folder deletion errors are ignored and
        ' there is no AlreTia step. This version is read before setFirmwareVersion, so it is the
        ' value sent as the old version.
        Dim fusinSplicerVersion As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion

        Dim latestFirmwareVersion As String = settingInfoAccessHelper.getMainteAppStatusInfo.latestFirmwareVersion

        '融着機のファームウェアバージョンを最新のものに設定して書き込む
        settingInfoAccessHelper.setFirmwareVersion(latestFirmwareVersion)
        settingInfoAccessHelper.setLatestFirmwareVersion(latestFirmwareVersion, True)

        Dim firmwareVersion As remote_service.clsGetFirmwareUpdateModel
        Try
            firmwareVersion = remoteServiceHelper.getFirmwareUpdate(frm)
        Catch ex As clsMainteAppException
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_6))
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_7))
        End Try

        '更新情報サーバーの設経話機テーブル番号更新
        serverDesignTableNumber = firmwareVersion.designTableNumber

        '一時作業フォルダ(アップデートフォルダ)を削除
        Try
            System.IO.Directory.Delete(softwareUpdateDirPath, True)
        Catch ex As Exception

        End Try

        bgwSoftwareUpdate.ReportProgress(95)

        'アップデートログを登録
        Try
            remoteServiceHelper.firmwareUpdateStatus(frm, fusinSplicerVersion, settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion, "1")
        Catch ex As clsMainteAppException
            '自分で定議した例外の場合はそのままthrow
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_8))
        Catch ex As Exception
            '予想外の箸外の場合、エラーログを出力して汎用IF例外
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_9))
        End Try

        'ソフトウェアアップデート完了メッセージを出力する
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_COMPLETE)
        '現在のJOB表示をクリアする
        setSoftwareUpdateDetail("")

        'プログレスバー更新通知
        bgwSoftwareUpdate.ReportProgress(100)
        Dim compmsg As String = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_COMPLETE
        ' The 1.013 workaround appends a second resource line to the completion message after a
        ' line break.
        If flg_t72c_ver1013_update Then
            compmsg &= vbCrLf
            compmsg &= My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_COMPLETE_T72CADD
        End If
        showInfoMsgbox(frm, compmsg, My.Resources.COMMON_MSG_INFO_CAPTION)
    End Sub

#End Region

#Region "新しい更新方法でパッケージアップデート処理を行う S4C 2015/07/28"

    ''' <summary>
    ''' Per-component record used by the S4C and T72C flows. type is the key in the VERSION section
    ''' of UpdateList.bin; when empty, no version is read. fver is the version reported by the
    ''' splicer, and uver the version listed in the package. kekka is the install result digit,
    ''' where "1" passes. file_type is the server type code and subfolder name, file_name the image
    ''' inside that subfolder, and command the version query; when command is empty, no query is
    ''' sent.
    ''' </summary>
    Private Structure FwProperty

        Public type As String
        Public fver As String
        Public uver As String
        Public kekka As String
        Public flgInstall As Boolean
        Public file_type As String
        Public file_name As String
        Public command As String

        ''' <summary>
        ''' Both versions start at "0.000", so entries that are never queried or read compare equal
        ''' and are never flagged by a version mismatch. kekka starts at "1", so entries not read
        ''' from the install reply pass the final check.
        ''' </summary>
        Sub init()

            '種別名
            Me.type = ""
            'インストーラのバージョン
            Me.fver = "0.000"
            'ヘッダ定義されているバージョン
            Me.uver = "0.000"
            '処理フラグ
            Me.flgInstall = False
            'インストール結果
            Me.kekka = "1"

            Me.file_type = ""
            Me.file_name = ""
            Me.command = ""

        End Sub

    End Structure

    ''' <summary>
    ''' 新しい更新方法でパッケージアップデート処理を行う(S4Cのみ) ※2015/07/28
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <remarks></remarks>
    Private Sub updateSoftwareMethodS4C_New(ByVal frm As frmMainteApp, ByVal softwareUpdateDirPath As String, ByRef e As System.ComponentModel.DoWorkEventArgs)

        '【補足】
        '1)「BU010ファイル」はPV752とPV753両対応の製品であるため
        '「BU010ファイル」も種別増設する必要がある。
        '2)インストーラは「S4C専用」のため種別「BU010ファイル」は
        'ファイルが存在しているか否かでしか判断できない
        'ケースになるので「種別名」は設けない。
        ' ※UpdateList.binには「BU010ファイル」用のカテゴリーが
        ' 登録されない為、処理的にも区別する為

        'プログレスバーの値
        Dim pbar_value As Integer = 25

        '種別
        Dim fwTypeName() As String = {"kernel", "RFS", "APP", "FONT", "u-boot"}

        'インストーラファイル
        Dim fwFileName As String() = {"uImage-dtb.imx6s-s4c",
                                "rootfs.nand.squashfs",
                                "app.ubifs.img",
                                "fonts.nand.squashfs",
                                "u-boot.imx",
                                "fonts_temp.nand.squashfs",
                                "Update.bin"}

        ' S4C flow in order: read package versions from UpdateList.bin, query installed versions
        ' with MM88x, and flag components that differ. After user confirmation it downloads each
        ' flagged component's archive by type code, sends each image with FT10, and sends
        ' Update.bin if present. It then either powers off (when only Update.bin was sent) or
        ' triggers installation with PU00000 and checks the result digit of each component.
        Dim updateCmdRes As com_service.clsCmdResInfo = Nothing
        Dim updateReply As String = ""

        ' 初期化
        Dim nam() As FwProperty
        ' ReDim nam(6) gives indexes 0..6, one per FwType from KERNEL to UPDBIN.
        ReDim nam(6)

        'パラメータ設定
        For i As Integer = 0 To nam.Length - 1

            nam(i).init()
            ' Only KERNEL through UBOOT get a query command and a type name. FONTEX gets only the
            ' type code "06" and UPDBIN gets nothing, so neither is version-checked or
            ' version-queried.
            Select Case i

                Case FwType.KERNEL

                    nam(i).command = "MM881"
                    nam(i).file_type = "02"
                    nam(i).type = fwTypeName(i)

                Case FwType.RFS

                    nam(i).command = "MM882"
                    nam(i).file_type = "03"
                    nam(i).type = fwTypeName(i)

                Case FwType.APP

                    nam(i).command = "MM883"
                    nam(i).file_type = "04"
                    nam(i).type = fwTypeName(i)

                Case FwType.FONT

                    nam(i).command = "MM884"
                    nam(i).file_type = "05"
                    nam(i).type = fwTypeName(i)

                Case FwType.UBOOT

                    nam(i).command = "MM886"
                    nam(i).file_type = "07"
                    nam(i).type = fwTypeName(i)

                Case FwType.FONTEX

                    nam(i).file_type = "06"

                Case FwType.UPDBIN
            End Select

            ' fwFileName is ordered like FwType, so index i picks that component's image file. For
            ' FONTEX this is the extended-font image.
            nam(i).file_name = fwFileName(i)

        Next

        'リスト パス検索
        Dim U_LIST As String = checkFileExists("UpdateList.bin", softwareUpdateDirPath)
        Dim U_BIN As String = checkFileExists("Update.bin", softwareUpdateDirPath)

        '-------------------------------------------
        '本当は無いだろうけどリストが無ければ実行しない
        '※存在する場合バージョンはちゃんととれる
        If Not System.IO.File.Exists(U_LIST) Then

            ' File.Exists("") is False, so a missing or empty list file ends up here and aborts
            ' with the generic update error.
            pbLogWriter.writeWarning("FwUpdate(S4C) : UpdateList.bin does not exist.(" & U_LIST & ")")
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)
        End If

        'ヘッダ定義されているバージョンを取得
        For i As Integer = 0 To nam.Length - 1

            ' ※"01"ファイルの様な一部の種別以外は全てセットできる
            If nam(i).type = "" Then Continue For
            ' Reads the VERSION section of the list. A valid value is exactly five characters and
            ' numeric, such as "1.020"; "1.02" or a missing key aborts the whole update.
            nam(i).uver = modIniFile.readIniFile(U_LIST, "VERSION", nam(i).type)

            'フォーマットバージョン文字列のチェック
            If nam(i).uver.Length <> 5 OrElse Not IsNumeric(nam(i).uver) Then
                pbLogWriter.writeWarning("FwUpdate(S4C) : UpdateList.bin is invalid." _
                                         & "(" & nam(i).type & "," & nam(i).uver & ")")
                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

            End If

        Next

        'アップデートリストからu-bootバージョン情報を取得
        Dim ubootAppVersionsText As String = modIniFile.readIniFile(U_LIST, "UPD_U_BOOT", "APP_VER")

        'アップデートバージョンのチェック
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_VERSION)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_VERSION)

        '現在融着機にセットされているファームウェアバージョンの取得
        For i As Integer = 0 To nam.Length - 1

            ' One MM88x query per component that has a command. Progress steps by 2 from 25 and
            ' reaches 35 after the five queries.
            If nam(i).command = "" Then Continue For

            'プログレスバー更新通知
            pbar_value = pbar_value + 2
            Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

            'インストールファイルのバージョンを取得
            nam(i).fver = getFirmwareVersionEach(nam(i).command)

            ' An empty reply aborts the update, except for MM886 (u-boot). Its empty result is
            ' tolerated and handled by the APP_VER list further down.
            If nam(i).fver = "" Then

                pbLogWriter.writeWarning("FwUpdate(S4C) : Failed to get the version." _
                                         & "(" & nam(i).command & ")")

                'MM886の残骸=ファームウェアバージョン応答にMM886が無いので即死にならない為
                If nam(i).command = "MM886" Then
                    Continue For
                Else
                    Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

                End If

            End If

        Next
        'プログレスバー更新通知
        pbar_value = 35
        Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

        'カーネル、RFS、APP、FONT、UBOOTの処理フラグをセットする
        'As before updating Kernel, RFS
        'バージョンが異なる場合、実施フラグを立てる

        'App
        If nam(FwType.APP).fver <> nam(FwType.APP).uver Then

            'FONTと値が異なる場合は必ず実行
            nam(FwType.APP).flgInstall = True

        End If

        'kernel,RFS
        If nam(FwType.KERNEL).fver <> nam(FwType.KERNEL).uver OrElse Double.Parse(nam(FwType.APP).fver, System.Globalization.CultureInfo.InvariantCulture) < 1.02 Then

            '融着機バージョンが１.０２未満の時は強制的にtrue
            nam(FwType.KERNEL).flgInstall = True

        End If

        ' Kernel and RFS are flagged when their versions differ. Both are also flagged whenever
        ' the installed APP version parses (invariant culture) below 1.02; for example, an APP
        ' fver of "1.015" forces both. APP itself is flagged only on a version mismatch.
        If nam(FwType.RFS).fver <> nam(FwType.RFS).uver OrElse Double.Parse(nam(FwType.APP).fver, System.Globalization.CultureInfo.InvariantCulture) < 1.02 Then

            '融着機バージョンが１.０２未満の時は強制的にtrue
            nam(FwType.RFS).flgInstall = True

        End If

        '拡張フォントが実行対象ならフォントは実行しない
        If Double.Parse(nam(FwType.APP).fver, System.Globalization.CultureInfo.InvariantCulture) < 1.02 Then
            ' An installed APP version below 1.02 also selects the extended font (FONTEX). When
            ' FONTEX is flagged, FONT is skipped, so at most one font image is sent.
            nam(FwType.FONTEX).flgInstall = True
        End If

        If Not nam(FwType.FONTEX).flgInstall Then


            If nam(FwType.FONT).fver <> nam(FwType.FONT).uver Then

                nam(FwType.FONT).flgInstall = True

            End If

        End If

        ' For u-boot: if MM886 returned a version, u-boot is flagged on a mismatch. Otherwise it
        ' is flagged when the installed APP version appears in the comma-separated APP_VER value
        ' of section UPD_U_BOOT in UpdateList.bin.
        If nam(FwType.UBOOT).fver <> "" Then

            If nam(FwType.UBOOT).fver <> nam(FwType.UBOOT).uver Then

                nam(FwType.UBOOT).flgInstall = True

            End If

        Else

            ' For example, APP_VER "1.010,1.015" splits into two entries, and an installed APP
            ' version of "1.015" matches the second, which flags u-boot. The loop stops at the
            ' first match.
            Dim ubootAppVersions As String() = Split(ubootAppVersionsText, ",")
            If ubootAppVersions.Length > 0 Then

                For Each chkstr As String In ubootAppVersions

                    If chkstr = nam(FwType.APP).fver Then

                        nam(FwType.UBOOT).flgInstall = True
                        Exit For

                    End If

                Next
            End If

        End If

        'パッケージ更新プログラム(2015/07/30)
        If System.IO.File.Exists(U_BIN) Then

            ' Update.bin is flagged purely because it is present and non-empty in the package,
            ' never because of a version.
            nam(FwType.UPDBIN).flgInstall = True

        End If


        For i As Integer = 0 To nam.Length - 1

            pbLogWriter.writeDebug("[" & i.ToString() & "]" & nam(i).file_name & ",uver=" & nam(i).uver & ",fver=" & nam(i).fver _
                                   & ",flgInstall=" & nam(i).flgInstall _
                                   & "," & nam(i).command _
                                   & "," & nam(i).file_type)

        Next

        'アップデート対象が0件の場合、更新処理を行わない
        Dim target As Integer = 0
        ' target counts flagged entries from KERNEL to FONTEX only. Update.bin is tracked
        ' separately because sending it alone does not need the PU00000 install step.
        For i As Integer = 0 To FwType.FONTEX

            If nam(i).flgInstall Then
                target += 1
            End If
        Next

        ' With no component flagged and no Update.bin, the run cancels after a "latest" log line.
        ' The caller then deletes the temp folder and the UI is restored.
        If target = 0 AndAlso Not nam(FwType.UPDBIN).flgInstall Then
            '現行ファームウェアが最新の場合
            pbLogWriter.writeWarning("FwUpdate(S4C) : Update target does not exist.")
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_LATEST)
            e.Cancel = True
            Return
        End If

        '最後の確認
        Dim result As DialogResult = modUtil.showOkCancelMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_START_COMFIRM, My.Resources.COMMON_MSG_INFO_CAPTION)
        ' The last chance to stop before anything is written to the splicer. Cancel sets e.Cancel
        ' in the same way as the check above.
        If result = DialogResult.Cancel Then
            e.Cancel = True
            Return
        End If

        'ファイルダウンロード
        '更新用ファイルダウロード メッセージ通知
        If target <> 0 Then

            ' Downloads and transfers of component images happen only when at least one component
            ' is flagged.
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY)

            For i As Integer = 0 To FwType.FONTEX

                'プログレスバー更新通知
                pbar_value = pbar_value + 2
                Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

                ' Each flagged component's archive is fetched by its type code into
                ' softwareUpdateDirPath\<file_type> and unzipped there. A False result, meaning a
                ' non-service error inside getFusionSplicerTypeFile, aborts the update. Progress
                ' steps by 2 for every entry, flagged or not.
                If nam(i).flgInstall Then

                    'インストールファイル存在しているか確認なければダウンロード実行
                    If Not getFusionSplicerTypeFile(softwareUpdateDirPath, nam(i).file_type) Then

                        pbLogWriter.writeWarning("FwUpdate(S4C) : Failed to download the file." _
                                                     & "(" & nam(i).file_type & ")")

                        Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

                    End If

                End If

            Next

            '更新用ファイル転送 メッセージ通知
            pbar_value = 50
            Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY_END)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY_END)

            ' Sends the flagged images in FwType order: kernel, RFS, APP, FONT, u-boot, extended
            ' font. Progress rises by 3 for each flagged image, starting from 50, so six flagged
            ' images would reach 68.
            For i As Integer = 0 To FwType.FONTEX
                If nam(i).flgInstall Then

                    'プログレスバー更新通知
                    pbar_value = pbar_value + 3
                    Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

                    '転送対象ファイルパス取得
                    Dim sendFilePath As String = checkFileExists(nam(i).file_name,
                                                                 Path.Combine(softwareUpdateDirPath, nam(i).file_type))

                    'エラー処理追加
                    If sendFilePath = "" Then

                        pbLogWriter.writeWarning("FwUpdate(S4C) : Failed to get the file." _
                                                     & "(" & nam(i).file_name & ")")

                        Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

                    End If

                    '//★FT10コマンド送信メッセージ設定
                    Dim _tempMsg As String = ""
                    ' The message depends only on the component; FONT and FONTEX share the same
                    ' text. The image itself was looked up by file_name under its type folder, so
                    ' a download without that file name stops at the check above.
                    Select Case i

                        Case FwType.KERNEL
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_KNL

                        Case FwType.RFS
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_RFS

                        Case FwType.APP
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_NEW

                        Case FwType.FONT
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_NEW

                        Case FwType.FONTEX
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_NEW

                        Case FwType.UBOOT
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_UBT

                    End Select
                    ' sendCommandFT10_s4ct72c retries on FT10E99 and throws unless the final reply
                    ' begins with FT10E00. Component images go to the default destination "0".
                    addSoftwareUpdateLog(_tempMsg)
                    setSoftwareUpdateDetail(_tempMsg)

                    'FT10送信
                    sendCommandFT10_s4ct72c(nam(i).file_name, Path.GetDirectoryName(sendFilePath))

                    '//★FT10コマンド送信完了メッセージ設定
                    _tempMsg = ""
                    Select Case i

                        Case FwType.KERNEL
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_KNL_END

                        Case FwType.RFS
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_RFS_END

                        Case FwType.APP
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_NEW_COMPLETE

                        Case FwType.FONT
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_NEW_COMPLETE

                        Case FwType.FONTEX
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_NEW_COMPLETE

                        Case FwType.UBOOT
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_UBT_END

                    End Select
                    addSoftwareUpdateLog(_tempMsg)
                    setSoftwareUpdateDetail(_tempMsg)

                End If
            Next
        End If

        'プログレスバー更新通知
        pbar_value = 75
        Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

        'Update.bin送信 (2015/06/04)
        If nam(FwType.UPDBIN).flgInstall Then

            Dim _tempMsg As String = ""
            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_NEW
            addSoftwareUpdateLog(_tempMsg)
            setSoftwareUpdateDetail(_tempMsg)
            ' Update.bin is sent to the "system_data" destination instead of the default, from the
            ' folder where it was found in the package.
            sendCommandFT10_s4ct72c(nam(FwType.UPDBIN).file_name, Path.GetDirectoryName(U_BIN), "system_data")
            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_NEW_COMPLETE
            addSoftwareUpdateLog(_tempMsg)
            setSoftwareUpdateDetail(_tempMsg)

        End If

        'プログレスバー更新通知
        Me.bgwSoftwareUpdate.ReportProgress(80)

        'パッケージ更新 or 電源OFF (2015/01/30)
        If target = 0 Then

            '「パッケージ更新」がある場合
            '1.個々のファイル更新が無
            '2.新ファイル転送が行われていない
            '※融着機電源をOFF

            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF)

            '暫定処理(18/2/5)
            System.Threading.Thread.Sleep(5000)
            ' With only Update.bin sent there is no install command. After a fixed 5 s pause the
            ' splicer is switched off, and the caller then finishes as a completed update.
            commonLogic.sendPowerOffCommand()

            Me.bgwSoftwareUpdate.ReportProgress(90)
            pbLogWriter.writeDebug("FwUpdate : Power off")

        Else

            'PU00E
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP)

            '追加:(2016/03/30)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)

            ' PU00000 triggers installation of everything transferred, after a commandInterval
            ' pause. The reply is stripped of CR, LF and spaces and must begin with "PU00E00", or
            ' the update fails.
            updateCmdRes = comServiceHelper.doCommand("PU00000", Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(updateCmdRes)

            updateReply = updateCmdRes.resText.Replace(vbCr, "").Replace(vbLf, "").Replace(" ", "")

            '応答が"PU00E00"のレスポンスの場合は成功の可能性大
            If Not updateReply.StartsWith("PU00E00") Then

                'KERNEL,RFS,APPの内いずれかがレスポンス対象の可能性がある
                'K:0 R:0 A:0 U-BOOT:0 -> lst=PU00E00000000BU010 ノーマルパターン(00)

                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

            End If

            ' Everything after the first colon is kept; with no colon, IndexOf returns -1 and the
            ' whole reply is kept. Result digits are read from the right: 1st from the end is
            ' kernel, 2nd RFS, 3rd APP, 4th FONT and 7th u-boot. For a tail of "0001101" that
            ' gives kernel '1', RFS '0', APP '1', FONT '1' and u-boot '0'.
            updateReply = updateReply.Substring(updateReply.IndexOf(":") + 1)

            'BU010専用変数
            Dim _bu010 As Boolean = False

            ' Only flagged components read a digit from the reply. Unflagged ones keep the "1" set
            ' by init and therefore pass the loop below.
            If nam(FwType.KERNEL).flgInstall Then

                nam(FwType.KERNEL).kekka = updateReply.Substring(updateReply.Length - 1, 1)

            End If

            If nam(FwType.RFS).flgInstall Then
                nam(FwType.RFS).kekka = updateReply.Substring(updateReply.Length - 2, 1)
            End If

            If nam(FwType.APP).flgInstall Then
                nam(FwType.APP).kekka = updateReply.Substring(updateReply.Length - 3, 1)
            End If

            If nam(FwType.FONT).flgInstall Then
                nam(FwType.FONT).kekka = updateReply.Substring(updateReply.Length - 4, 1)
            End If

            If nam(FwType.UBOOT).flgInstall Then
                nam(FwType.UBOOT).kekka = updateReply.Substring(updateReply.Length - 7, 1)
            End If

            'アップデートの結果を確認
            For i As Integer = 0 To FwType.UPDBIN

                ' The loop also covers FONTEX and UPDBIN, but their kekka is never read from the
                ' reply, so they always pass. Any flagged component whose digit is not "1" aborts
                ' the update, with the stripped reply written to the log.
                If nam(i).kekka <> "1" Then

                    '0:起動後毎回再起動 (REBOOT)
                    pbLogWriter.writeWarning("FwUpdate(S4C) : The update failed.[" & updateReply & "]")
                    Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

                End If
            Next

            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP_COMPLETE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP_COMPLETE)

            Me.bgwSoftwareUpdate.ReportProgress(90)

            pbLogWriter.writeDebug("FwUpdate(S4C) : ALL updated")

            'UIから求める為STUZですべてのファイルを封止する
            Dim comFusionSplicer As New com_service.clsComFusionSplicer(Nothing)
            ' A fresh clsComFusionSplicer is created with Nothing only so that close can be called
            ' on the splicer port once installation has been reported.
            comFusionSplicer.close()

        End If

    End Sub

#End Region

#Region "T72C専用アップデート処理"

    ''' <summary>
    ''' T72C専用アップデート処理
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <remarks></remarks>
    Private Sub updateSoftwareMethodT72C(ByVal frm As frmMainteApp, ByVal softwareUpdateDirPath As String, ByRef e As System.ComponentModel.DoWorkEventArgs, ByRef flg_t72c_ver1013_update As Boolean)

        '【補足】
        '1)「BU010ファイル」はPV752とPV753両対応の製品であるため
        '「BU010ファイル」も種別増設する必要がある。
        '2)インストーラは「S4C専用」のため種別「BU010ファイル」は
        'ファイルが存在しているか否かでしか判断できない
        'ケースになるので「種別名」は設けない。
        ' ※UpdateList.binには「BU010ファイル」用のカテゴリーが
        ' 登録されない為、処理的にも区別する為

        'プログレスバーの値
        Dim pbar_value As Integer = 25

        '種別
        Dim fwTypeName() As String = {"kernel", "RFS", "APP", "FONT", "u-boot"}

        'インストーラファイル
        Dim fwFileName As String() = {"uImage-dtb.imx6dl-billion2",
                                "rootfs.nand.squashfs.img",
                                "app.ubifs.img",
                                "fonts.nand.squashfs.img",
                                "u-boot.imx",
                                "", '★T72C拡張フォント対応
                                "Update.bin"}

        ' T72C flow. It differs from S4C in several ways: every component with a file name is
        ' compared generically, and installed versions must be numeric. An optional
        ' SettingSendFile.bin adds extra files, and a stored copy of an earlier download can
        ' replace a download. The 1.013 case rewrites Update.bin and switches to PU00003, and
        ' installed archives are copied to the backup store afterwards.
        Dim updateCmdRes As com_service.clsCmdResInfo = Nothing
        Dim updateReply As String = ""

        ' 初期化
        Dim nam() As FwProperty
        ' Indexes 0..6 match FwType, as in the S4C flow.
        ReDim nam(6)

        'パラメータ設定
        For i As Integer = 0 To nam.Length - 1

            nam(i).init()
            ' FONTEX and UPDBIN get no command and no type code here. FONTEX's file name is "", so
            ' it is skipped during flagging and never sent.
            Select Case i

                Case FwType.KERNEL

                    nam(i).command = "MM881"
                    nam(i).file_type = "02"
                    nam(i).type = fwTypeName(i)

                Case FwType.RFS

                    nam(i).command = "MM882"
                    nam(i).file_type = "03"
                    nam(i).type = fwTypeName(i)

                Case FwType.APP

                    nam(i).command = "MM883"
                    nam(i).file_type = "04"
                    nam(i).type = fwTypeName(i)

                Case FwType.FONT

                    nam(i).command = "MM884"
                    nam(i).file_type = "05"
                    nam(i).type = fwTypeName(i)

                Case FwType.UBOOT

                    nam(i).command = "MM886"
                    nam(i).file_type = "07"
                    nam(i).type = fwTypeName(i)

                Case FwType.FONTEX

                Case FwType.UPDBIN

            End Select

            ' fwFileName has the same order as FwType; the empty FONTEX entry excludes that slot
            ' from the version-mismatch loop.
            nam(i).file_name = fwFileName(i)

        Next

        'リスト パス検索
        Dim U_LIST As String = checkFileExists("UpdateList.bin", softwareUpdateDirPath)
        Dim U_BIN As String = checkFileExists("Update.bin", softwareUpdateDirPath)
        ' The optional list of extra files is found the same way, recursively, and is "" when
        ' absent.
        Dim SETTING_SEND_FILE_BIN As String = checkFileExists("SettingSendFile.bin", softwareUpdateDirPath) '★T72Cの任意ファイル送信

        '-------------------------------------------
        '本当は無いだろうけどリストが無ければ実行しない
        '※存在する場合バージョンはちゃんととれる
        If Not System.IO.File.Exists(U_LIST) Then

            pbLogWriter.writeWarning("FwUpdate(T72C) : UpdateList.bin does not exist.(" & U_LIST & ")")
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)
        End If

        'ヘッダ定義されているバージョンを取得
        For i As Integer = 0 To nam.Length - 1

            ' ※"01"ファイルの様な一部の種別以外は全てセットできる
            If nam(i).type = "" Then Continue For
            nam(i).uver = modIniFile.readIniFile(U_LIST, "VERSION", nam(i).type)

            'フォーマットバージョン文字列のチェック
            If nam(i).uver.Length <> 5 OrElse Not IsNumeric(nam(i).uver) Then
                pbLogWriter.writeWarning("FwUpdate(T72C) : UpdateList.bin is invalid." _
                                         & "(" & nam(i).type & "," & nam(i).uver & ")")
                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

            End If

        Next

        '★アップデート対象以外の任意のファイルを書き込む
        SendFileInfoList.Clear()
        ' Sections FILE_01 to FILE_99 are read, and sections whose FILE value is empty are
        ' skipped, so numbering may have gaps. Each file is taken relative to
        ' SettingSendFile.bin's folder and must pass checkSendFile. The first non-zero code aborts
        ' the run with that code in the message; a missing file, for example, gives 10.
        If System.IO.File.Exists(SETTING_SEND_FILE_BIN) Then
            pbLogWriter.writeInfomation("FwUpdate(T72C) : SettingSendFile.bin exists.(" & SETTING_SEND_FILE_BIN & ")")
            Dim sectionName As String
            Dim retCode As Integer
            For num As Integer = 1 To 99
                ' The D2 format pads the number to two digits, so 7 becomes "FILE_07" and 99
                ' becomes "FILE_99".
                sectionName = "FILE_" & num.ToString("D2")
                Dim si As SendFileInfo
                si.FILE = modIniFile.readIniFile(SETTING_SEND_FILE_BIN, sectionName, "FILE")
                If si.FILE = "" Then
                    'Fileが未設定の場合は何もしない
                    Continue For
                End If
                si.TODIR = modIniFile.readIniFile(SETTING_SEND_FILE_BIN, sectionName, "TODIR")
                retCode = checkSendFile(Path.GetDirectoryName(SETTING_SEND_FILE_BIN) & "\" & si.FILE, si.TODIR)
                If retCode = 0 Then
                    pbLogWriter.writeDebug("FILE = " & si.FILE & ", TODIR = " & si.TODIR & ".")
                    SendFileInfoList.Add(si)
                Else
                    ' エラーコードが0でない場合
                    Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_SEND_FILE.Replace("XX", retCode.ToString()))
                End If

            Next

        End If

        'アップデートバージョンのチェック
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_VERSION)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_VERSION)

        '現在融着機にセットされているファームウェアバージョンの取得
        For i As Integer = 0 To nam.Length - 1

            If nam(i).command = "" Then Continue For

            'プログレスバー更新通知
            pbar_value = pbar_value + 2
            Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

            'インストールファイルのバージョンを取得
            nam(i).fver = getFirmwareVersionEach(nam(i).command)

            ' Here every installed version must be numeric, including u-boot's, so an empty MM886
            ' reply aborts the update, unlike on the S4C path.
            If Not IsNumeric(nam(i).fver) Then

                pbLogWriter.writeWarning("FwUpdate(T72C) : Failed to get the version." _
                                         & "(" & nam(i).command & ")")
                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

            End If

        Next
        'プログレスバー更新通知
        pbar_value = 35
        Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

        'カーネル、RFS、APP、FONT、UBOOTの処理フラグをセットする
        'As before updating Kernel, RFS
        'バージョンが異なる場合、実施フラグを立てる

        For i As Integer = 0 To nam.Length - 1

            'ファイル存在チェック(U-BOOD t71C no exist.)
            If nam(i).file_name = "" Then Continue For

            ' Runs over all seven entries. Entries never queried or read keep "0.000" for both
            ' versions and stay unflagged; UPDBIN is flagged below by file presence only.
            If nam(i).fver <> nam(i).uver Then
                nam(i).flgInstall = True
            End If
        Next

        'パッケージ更新プログラム(2015/07/30)
        If System.IO.File.Exists(U_BIN) Then

            nam(FwType.UPDBIN).flgInstall = True

        End If


        For i As Integer = 0 To nam.Length - 1

            pbLogWriter.writeDebug("[" & i.ToString() & "]" & nam(i).file_name & ",uver=" & nam(i).uver & ",fver=" & nam(i).fver _
                                   & ",flgInstall=" & nam(i).flgInstall _
                                   & "," & nam(i).command _
                                   & "," & nam(i).file_type)

        Next

        'アップデート対象が0件の場合、更新処理を行わない
        Dim target As Integer = 0
        For i As Integer = 0 To FwType.FONTEX

            If nam(i).flgInstall Then
                target += 1
            End If
        Next

        If target = 0 AndAlso Not nam(FwType.UPDBIN).flgInstall Then

            ' With no component and no Update.bin to send, the run still continues if extra files
            ' are listed, so a package may carry only SettingSendFile.bin entries.
            If SendFileInfoList Is Nothing OrElse SendFileInfoList.Count = 0 Then
                '現行ファームウェアが最新で、かつ任意ファイル転送もない場合
                pbLogWriter.writeWarning("FwUpdate(T72C) : Update target does not exist.")
                addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_LATEST)
                e.Cancel = True
                Return
            End If
        End If

        '最後の確認
        Dim result As DialogResult = modUtil.showOkCancelMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_START_COMFIRM, My.Resources.COMMON_MSG_INFO_CAPTION)
        If result = DialogResult.Cancel Then
            e.Cancel = True
            Return
        End If

        ' Built from the splicer type and the package folder. It decides, component by component,
        ' whether a stored copy replaces the download, and afterwards it stores the files that
        ' were installed.
        Dim backupFirmwareInstanse As New clsBackupFirmFile(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType, softwareUpdateDirPath)

        'ファイルダウンロード
        '更新用ファイルダウンロード メッセージ通知
        If target <> 0 Then

            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY)

            'For Roop
            For i As Integer = 0 To FwType.FONTEX

                'プログレスバー更新通知
                pbar_value = pbar_value + 2
                Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

                ' The backup is checked with the package's listed version (uver) of each type, for
                ' every entry in the loop, flagged or not; the result is used only for flagged
                ' entries.
                Dim isBkup As Boolean = backupFirmwareInstanse.checkBackupFile(nam(i).file_type, nam(i).uver)
                pbLogWriter.writeDebug("isbkup:" & isBkup & " flgInstall:" & nam(i).flgInstall _
                                       & " file_type:" & nam(i).file_type & " uver:" & nam(i).uver)

                If nam(i).flgInstall Then
                    ' When a usable stored copy exists, the "billion" archive already in
                    ' softwareUpdateDirPath\<file_type> is unzipped in place. Otherwise the
                    ' archive is downloaded.
                    If isBkup Then
                        'bkup file and do update
                        pbLogWriter.writeInfomation("FwUpdate(T72C) : Using Backup files.(" & nam(i).file_type & ")")
                        Try
                            Dim bk_fr_folder As String = Path.Combine(softwareUpdateDirPath, nam(i).file_type)
                            unzipFirmware(Path.Combine(bk_fr_folder, "billion"), bk_fr_folder)
                        Catch ex As Exception
                            pbLogWriter.writeError(ex)
                            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)
                        End Try
                    Else
                        'insatrll file check and download
                        'インストールファイル存在しているか確認なければダウンロード実行
                        If Not getFusionSplicerTypeFile(softwareUpdateDirPath, nam(i).file_type) Then

                            pbLogWriter.writeWarning("FwUpdate(T72C) : Failed to download the file." _
                                                     & "(" & nam(i).file_type & ")")

                            ' A failed download here reports network error 04, whereas the S4C
                            ' path shows the generic update message.
                            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_4))

                        End If
                    End If

                End If

            Next

            '更新用ファイル転送 メッセージ通知
            pbar_value = 50
            Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY_END)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY_END)

            'For Send
            For i As Integer = 0 To FwType.FONTEX

                If nam(i).flgInstall Then

                    'プログレスバー更新通知
                    pbar_value = pbar_value + 3
                    Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

                    '転送対象ファイルパス取得
                    Dim sendFilePath As String = checkFileExists(nam(i).file_name,
                                                                 Path.Combine(softwareUpdateDirPath, nam(i).file_type))

                    'エラー処理追加
                    If sendFilePath = "" Then

                        pbLogWriter.writeWarning("FwUpdate(T72C) : Failed to get the file." _
                                                     & "(" & nam(i).file_name & ")")

                        Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

                    End If

                    '//★FT10コマンド送信メッセージ設定
                    Dim _tempMsg As String = ""
                    Select Case i

                        Case FwType.KERNEL
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_KNL

                        Case FwType.RFS
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_RFS

                        Case FwType.APP
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_NEW

                        Case FwType.FONT
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_NEW

                        Case FwType.UBOOT
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_UBT

                    End Select
                    addSoftwareUpdateLog(_tempMsg)
                    setSoftwareUpdateDetail(_tempMsg)

                    'FT10送信
                    sendCommandFT10_s4ct72c(nam(i).file_name, Path.GetDirectoryName(sendFilePath))

                    '//★FT10コマンド送信完了メッセージ設定
                    _tempMsg = ""
                    Select Case i

                        Case FwType.KERNEL
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_KNL_END

                        Case FwType.RFS
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_RFS_END

                        Case FwType.APP
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_NEW_COMPLETE

                        Case FwType.FONT
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_NEW_COMPLETE

                        Case FwType.UBOOT
                            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_UBT_END

                    End Select
                    addSoftwareUpdateLog(_tempMsg)
                    setSoftwareUpdateDetail(_tempMsg)

                End If
            Next
        End If

        'プログレスバー更新通知
        pbar_value = 75
        Me.bgwSoftwareUpdate.ReportProgress(pbar_value)

        'Update.binがない場合は作成(T72Cの1.013の不具合対応)
        'T72Cの1.013→1.014にアップデートする際に、Update.binがない場合1.013をインストールするため、
        'Update.binを空で作成して1.013用のパッケージ更新プログラムを走らせる
        If nam(FwType.APP).fver = "1.013" AndAlso Me.frm.is72CMinimal Then
            ' Workaround for T72C APP version exactly "1.013" on the minimal model. If the package
            ' has no Update.bin, one is created at the package root. A "PU00000" line is appended
            ' to it, it is flagged for sending, and the ByRef flag switches the install command to
            ' PU00003.
            If U_BIN = "" Then
                U_BIN = Path.Combine(softwareUpdateDirPath, "Update.bin")
            End If
            ' The second StreamWriter argument, True, appends; it writes to an existing Update.bin
            ' or creates a new one, using Shift-JIS encoding.
            Using sw As New StreamWriter(U_BIN, True, System.Text.Encoding.GetEncoding("shift-jis"))
                sw.WriteLine("PU00000")
            End Using
            nam(FwType.UPDBIN).flgInstall = True
            flg_t72c_ver1013_update = True
            pbLogWriter.writeInfomation("FwUpdate(T72C) : Update.bin has been edited.[PU00000]")

            'プログレスバー更新通知
            pbar_value = 77
            Me.bgwSoftwareUpdate.ReportProgress(pbar_value)
        End If

        'Update.bin送信 (2015/06/04)
        If nam(FwType.UPDBIN).flgInstall Then

            Dim _tempMsg As String = ""
            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_NEW
            addSoftwareUpdateLog(_tempMsg)
            setSoftwareUpdateDetail(_tempMsg)
            sendCommandFT10_s4ct72c(nam(FwType.UPDBIN).file_name, Path.GetDirectoryName(U_BIN), "system_data")
            _tempMsg = My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_NEW_COMPLETE
            addSoftwareUpdateLog(_tempMsg)
            setSoftwareUpdateDetail(_tempMsg)

        End If

        '★任意ファイル転送
        If SendFileInfoList IsNot Nothing AndAlso SendFileInfoList.Count > 0 Then
            ' Extra files are sent after Update.bin, from the folder containing
            ' SettingSendFile.bin, and strictly in list order.
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APPEND)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APPEND)
            For i As Integer = 0 To SendFileInfoList.Count - 1
                If SendFileInfoList(i).TODIR = "" Then
                    ' An empty TODIR uses the optional default destination "0". Otherwise TODIR is
                    ' passed as the destination argument of FT10.
                    sendCommandFT10_s4ct72c(SendFileInfoList(i).FILE, Path.GetDirectoryName(SETTING_SEND_FILE_BIN))
                Else
                    sendCommandFT10_s4ct72c(SendFileInfoList(i).FILE, Path.GetDirectoryName(SETTING_SEND_FILE_BIN), SendFileInfoList(i).TODIR)
                End If

            Next
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APPEND_COMPLETE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APPEND_COMPLETE)
        End If

        'プログレスバー更新通知
        Me.bgwSoftwareUpdate.ReportProgress(80)

        'パッケージ更新 or 電源OFF (2015/01/30)
        If target = 0 Then

            '「パッケージ更新」がある場合
            '1.個々のファイル更新が無
            '2.新ファイル転送が行われていない
            '※融着機電源をOFF

            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF)

            '暫定処理(18/2/5)
            System.Threading.Thread.Sleep(5000)
            commonLogic.sendPowerOffCommand()

            Me.bgwSoftwareUpdate.ReportProgress(90)
            pbLogWriter.writeDebug("FwUpdate : Power off")

        Else

            'PU00E
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP)

            '追加:(2016/03/30)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)

            ' PU00003 replaces PU00000 in the 1.013 case. Here the transport result is checked
            ' with checkSerialComResult_forSoftwareUpdate, whereas the S4C path uses
            ' checkSerialComResult.
            If flg_t72c_ver1013_update Then
                '1.013から1.014へのアップデートはPU00000ではなくPU00003を送信して1.013用のパッケージ更新を走らせる(T72C向け)
                updateCmdRes = comServiceHelper.doCommand("PU00003", Nothing, Nothing, Nothing, Nothing, "0")
            Else
                updateCmdRes = comServiceHelper.doCommand("PU00000", Nothing, Nothing, Nothing, Nothing, "0")
            End If
            ' Any non-OK transport result throws a software-update-specific message before the
            ' reply text is parsed.
            checkSerialComResult_forSoftwareUpdate(updateCmdRes)

            updateReply = updateCmdRes.resText.Replace(vbCr, "").Replace(vbLf, "").Replace(" ", "")

            '応答が"PU00E00"のレスポンスの場合は成功の可能性大
            If Not updateReply.StartsWith("PU00E00") Then

                'KERNEL,RFS,APPの内いずれかがレスポンス対象の可能性がある
                'K:0 R:0 A:0 U-BOOT:0 -> lst=PU00E00000000BU010 ノーマルパターン(00)

                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

            End If

            updateReply = updateReply.Substring(updateReply.IndexOf(":") + 1)

            'BU010専用変数
            Dim _bu010 As Boolean = False

            If nam(FwType.KERNEL).flgInstall Then

                nam(FwType.KERNEL).kekka = updateReply.Substring(updateReply.Length - 1, 1)

            End If

            If nam(FwType.RFS).flgInstall Then
                nam(FwType.RFS).kekka = updateReply.Substring(updateReply.Length - 2, 1)
            End If

            If nam(FwType.APP).flgInstall Then
                nam(FwType.APP).kekka = updateReply.Substring(updateReply.Length - 3, 1)
            End If

            If nam(FwType.FONT).flgInstall Then
                nam(FwType.FONT).kekka = updateReply.Substring(updateReply.Length - 4, 1)
            End If

            If nam(FwType.UBOOT).flgInstall Then
                nam(FwType.UBOOT).kekka = updateReply.Substring(updateReply.Length - 7, 1)
            End If

            '1.013から1.014へのアップデート時はPU00000ではなくPU00003を送信してCPパッケージ更新を走らせるため、チェックを分ける
            'アップデートの結果を確認
            If flg_t72c_ver1013_update Then
                ' In the 1.013 case only the APP digit must be "1". If APP was not flagged it
                ' keeps its initial "1" and passes.
                If nam(FwType.APP).kekka <> "1" Then
                    '0:起動後毎回再起動 (REBOOT)
                    pbLogWriter.writeWarning("FwUpdate(T72C) : The update failed.[" & updateReply & "]")
                    Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)
                End If
            Else
                'アップデートの結果を確認
                For i As Integer = 0 To FwType.UPDBIN

                    If nam(i).kekka <> "1" Then

                        '0:起動後毎回再起動 (REBOOT)
                        pbLogWriter.writeWarning("FwUpdate(T72C) : The update failed.[" & updateReply & "]")
                        Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

                    End If
                Next
            End If

            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP_COMPLETE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP_COMPLETE)

            Me.bgwSoftwareUpdate.ReportProgress(90)

            pbLogWriter.writeDebug("FwUpdate(T72C) : ALL updated")

            'UIから求める為STUZですべてのファイルを封止する
            Dim comFusionSplicer As New com_service.clsComFusionSplicer(Nothing)
            comFusionSplicer.close()

        End If

        '後処理
        If Not target = 0 Then
            ' Runs after an install (target not 0). The stored UpdateList.bin is replaced, and the
            ' files of each flagged component are copied to the backup store. Errors are only
            ' logged, so a backup failure never fails an update that has already succeeded.
            Try
                backupFirmwareInstanse.delBackupUpdateListBin()
                For i As Integer = 0 To FwType.FONTEX
                    If nam(i).flgInstall = True Then
                        backupFirmwareInstanse.copyUpdateFile(nam(i).file_type)
                    End If
                Next
                backupFirmwareInstanse.copyBackupUpdateListBin()
            Catch ex As Exception
                pbLogWriter.writeError(ex)
            End Try
        End If

    End Sub

#End Region

#Region "文字列による引数のFT10送信処理"

    ''' <summary>
    ''' Sends one file with FT10. Every attempt is preceded by a dummy command and a commandInterval
    ''' pause.
    ''' </summary>
    Private Sub sendCommandFT10_s4ct72c(ByVal sendFile As String, ByVal workDir As String, Optional ByVal sendDrive As String = "0")
        '★T72C,S4Cで共用かつ繰り返しFT10送信処理
        Dim sendCmdRes As com_service.clsCmdResInfo = Nothing
        Dim sendReply As String = ""

        System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)

        ' Up to 10 attempts. A reply starting with FT10E00 ends the loop as success, FT10E99 waits
        ' 1 s and tries again, and any other reply stops immediately.
        For i = 0 To 9 'FT10 10回実行の繰り返し

            commonLogic.sendDummyCommand()
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            sendCmdRes = comServiceHelper.doCommand("FT10", sendFile, workDir, Nothing, Nothing, sendDrive)

            checkSerialComResult_forSoftwareUpdate(sendCmdRes)
            sendReply = sendCmdRes.resText.Replace(vbCr, "").Replace(vbLf, "").Replace(" ", "")

            ' The reply has already been stripped of CR, LF and spaces, so only its leading
            ' characters decide the branch.
            If sendReply.StartsWith("FT10E00") Then
                pbLogWriter.writeDebug("Send " & sendFile & " count=" & (i + 1) & " resText=" & sendReply)
                Exit For
            ElseIf sendReply.StartsWith("FT10E99") Then
                pbLogWriter.writeInfomation("Send " & sendFile & " count=" & (i + 1) & " resText=" & sendReply)
                System.Threading.Thread.Sleep(1000)
            Else
                pbLogWriter.writeDebug("Send " & sendFile & " count=" & (i + 1) & " resText=" & sendReply)
                Exit For
            End If

        Next

        'EComを除き更新失敗
        If Not sendReply.StartsWith("FT10E00") Then

            ' Any final reply other than FT10E00 throws serial error 05, so ten FT10E99 replies in
            ' a row also fail the update.
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE.Replace("XX", ERR_NO_5))

        End If
    End Sub

#End Region

#Region "S4C以外のアップデート処理"

    ''' <summary>
    ''' アップデート処理を行う
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <remarks></remarks>
    Private Sub updateSoftwareMethod0(ByVal frm As frmMainteApp, ByVal softwareUpdateDirPath As String)
        ' Procedure 0 for other types, run in four stages: transfer every file present, apply each
        ' with its PU code, delete each from the splicer, then power off. Every command's
        ' transport result is checked, followed by a commandInterval pause. This local
        ' clsComServiceHelper shadows the shared comServiceHelper used elsewhere in the class.
        Dim comServiceHelper As New clsComServiceHelper
        Dim fusionSplicerType As String
        Dim isApp As Boolean = False
        Dim isSysData As Boolean = False
        Dim isUbl As Boolean = False
        Dim isUpdateBin As Boolean = False
        ' Presence comes from checkFileExists, which ignores zero-length files, so an empty
        ' APP.bin counts as absent and is neither sent nor applied.
        Dim appFilePath As String = checkFileExists("APP.bin", softwareUpdateDirPath)
        Dim resultComService As com_service.clsCmdResInfo
        Dim sdFilePath As String = checkFileExists("SystemData.bin", softwareUpdateDirPath)
        Dim uBlFilePath As String = checkFileExists("UBL.bin", softwareUpdateDirPath)
        Dim updateFilePath As String = checkFileExists("Update.bin", softwareUpdateDirPath)
        Dim fusinSplicerVersion As String = ""
        Dim fusionSplicerVersion_Parts As String

        If Not appFilePath = "" Then
            isApp = True
        End If
        If Not sdFilePath = "" Then
            isSysData = True
        End If
        If Not uBlFilePath = "" Then
            isUbl = True
        End If
        If Not updateFilePath = "" Then
            isUpdateBin = True
        End If

        '新型補強機判定
        processNewTypeHeater(softwareUpdateDirPath, sdFilePath, isSysData)

        'フェールセーフ - FT9001 追加
        commonLogic.sendResetCommand(settingInfoAccessHelper.getFixedMainteAppInfo.resetCommandTimeout)
        ' processNewTypeHeater runs first because it may create SystemData.bin from
        ' SystemDataNew.bin or SystemDataOld.bin and update sdFilePath and isSysData by reference.
        ' The reset follows, and flgAfetrReset is set, so from here on any exception makes
        ' RunWorkerCompleted send a power-off.
        flgAfetrReset = True

        'U-BOOT
        If isUbl Then

            'UBL.binのファームウェアアップデート
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UBL)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UBL)
            ' Transfer codes are FT0002 for UBL.bin, FT0001 for APP.bin, FT0004 for SystemData.bin
            ' and FT10 for Update.bin. File name and folder are passed as separate arguments.
            resultComService = comServiceHelper.doCommand("FT0002", Path.GetFileName(uBlFilePath), Path.GetDirectoryName(uBlFilePath), Nothing, Nothing, "0")
            pbLogWriter.writeDebug("FwUpdate : Send UBL.bin")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UBL_COMPLETE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UBL_COMPLETE)

        End If
        bgwSoftwareUpdate.ReportProgress(30)

        'APP
        If isApp Then

            '融着接続機メイン処理バイナリファイルのアップデート
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP)
            resultComService = comServiceHelper.doCommand("FT0001", Path.GetFileName(appFilePath), Path.GetDirectoryName(appFilePath), Nothing, Nothing, "0")
            pbLogWriter.writeDebug("FwUpdate : Send APP.bin")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_COMPLETE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_COMPLETE)

        End If
        bgwSoftwareUpdate.ReportProgress(40)

        'SystemData
        If isSysData Then

            '融着システムデータのアップデート
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_SYSDATA)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_SYSDATA)
            resultComService = comServiceHelper.doCommand("FT0004", Path.GetFileName(sdFilePath), Path.GetDirectoryName(sdFilePath), Nothing, Nothing, "0")
            pbLogWriter.writeDebug("FwUpdate : Send SystemData.bin")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_SYSDATA_COMPLETE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_SYSDATA_COMPLETE)

        End If
        bgwSoftwareUpdate.ReportProgress(50)

        'パッケージ更新プログラム(2015/08/18)
        fusionSplicerVersion_Parts = settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion
        ' Only the first five characters of the stored version are compared, parsed with invariant
        ' culture.
        If fusionSplicerVersion_Parts.Length >= 5 Then
            fusionSplicerVersion_Parts = fusionSplicerVersion_Parts.Substring(0, 5)
        End If
        fusionSplicerType = settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType
        ' Update.bin is skipped for a 71C type that is not Z1C+ when that prefix is at most
        ' CHECK_UPDBIN_SEND_DISNABLE_VERSION (1.07). For example, "1.0650" gives 1.065, which is
        ' at most 1.07, so Update.bin is not sent; "1.0800" gives 1.08 and it is sent.
        If fusionSplicerTypeLogic.is71CFusionSplicer(fusionSplicerType) AndAlso
                Not Me.frm.isZ1CPlus AndAlso
                Double.Parse(fusionSplicerVersion_Parts, System.Globalization.CultureInfo.InvariantCulture) <= CHECK_UPDBIN_SEND_DISNABLE_VERSION Then
            'LCD融着機の場合、単基板対応してなければ何もしないで処理を終える（融着機のR/W摩耗を考慮）
            isUpdateBin = False
            pbLogWriter.writeDebug("FwUpdate : Send Update.bin --> Skip(Type " & fusionSplicerType & " Ver " & fusionSplicerVersion_Parts & ")")
        End If

        If isUpdateBin Then

            'パッケージ更新プログラムのアップデート(2015/06/04)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE)
            resultComService = comServiceHelper.doCommand("FT10", Path.GetFileName(updateFilePath), Path.GetDirectoryName(updateFilePath), Nothing, Nothing, "0")
            pbLogWriter.writeDebug("FwUpdate : Send Update.bin")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_COMPLETE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_COMPLETE)

        End If
        bgwSoftwareUpdate.ReportProgress(60)

        'U-BOOT
        If isUbl Then

            'UBL.binのアップデート
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_UBL)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_UBL)
            ' Apply codes mirror the transfer codes: PU00002 for UBL, PU00001 for APP, PU00004 for
            ' SystemData. checkResUpdateCommand requires exactly "PU00E00". Update.bin has no
            ' apply step in this procedure.
            resultComService = comServiceHelper.doCommand("PU00002", Nothing, Nothing, Nothing, Nothing, "0")
            pbLogWriter.writeDebug("FwUpdate : Update UBL.bin")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            checkResUpdateCommand(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_UBL_COMPLETE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_UBL_COMPLETE)

        End If
        bgwSoftwareUpdate.ReportProgress(70)

        'APP
        If isApp Then

            '融着接続機メイン処理バイナリファイルのアップデート
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP)
            resultComService = comServiceHelper.doCommand("PU00001", Nothing, Nothing, Nothing, Nothing, "0")
            pbLogWriter.writeDebug("FwUpdate : Update APP.bin")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            checkResUpdateCommand(resultComService) 'FwUpdateEにてエラー処理済みのため
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP_COMPLETE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP_COMPLETE)

        End If
        bgwSoftwareUpdate.ReportProgress(80)

        'SystemData
        If isSysData Then

            '融着システムデータのアップデート
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_SYSDATA)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_SYSDATA)
            resultComService = comServiceHelper.doCommand("PU00004", Nothing, Nothing, Nothing, Nothing, "0")
            pbLogWriter.writeDebug("FwUpdate : Update SystemData.bin")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            checkResUpdateCommand(resultComService) 'FwUpdateEにてエラー処理済みのため
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_SYSDATA_COMPLETE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_SYSDATA_COMPLETE)

        End If

        'U-BOOT
        If isUbl Then

            'UBL.binファイルの削除
            resultComService = comServiceHelper.doCommand("FT040UBL.bin", Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            checkResFileDeleteCommand(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)

        End If

        'APP
        If isApp Then

            '融着接続用機メイン処理バイナリファイルの削除
            resultComService = comServiceHelper.doCommand("FT040APP.bin", Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            checkResFileDeleteCommand(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)

        End If

        'SystemData
        If isSysData Then

            '融着システムデータの削除
            resultComService = comServiceHelper.doCommand("FT040SystemData.bin", Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            checkResFileDeleteCommand(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)

        End If
        bgwSoftwareUpdate.ReportProgress(90)

        '電源OFF
        If isApp OrElse isSysData OrElse isUbl Then

            ' Power-off is sent only if one of the three main files was handled, after a fixed 5 s
            ' pause. A run that sent only Update.bin leaves the splicer on and the port open.
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF)
            System.Threading.Thread.Sleep(5000)
            resultComService = comServiceHelper.doCommand("PO00", Nothing, Nothing, Nothing, Nothing, "0")
            pbLogWriter.writeDebug("FwUpdate : Power off")
            checkSerialComResult_forSoftwareUpdate(resultComService) 'PO00Eの場合、正常応答の場合もあるため

            ' 融着機ポートの解放 切断処理
            Dim comFusionSplicer As New com_service.clsComFusionSplicer(Nothing)
            ' The port is closed with a fresh clsComFusionSplicer created with Nothing, right
            ' after PO00 is acknowledged.
            comFusionSplicer.close()

        End If

    End Sub

#End Region

#Region "新更新方法によるアップデート処理"

    ''' <summary>
    ''' 新更新方法(SOFTWARE_UPDATE_PROCEDURE_1)でアップデート処理を行う。
    ''' 番号名のファイル(例 01.bin)を番号で送信(FT00nn)し、番号で更新(PU000nn)して削除(FT040)する
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <param name="softwareUpdateDirPath">解凍したソフトウェアのフォルダ</param>
    Private Sub updateSoftwareMethod1(ByVal frm As frmMainteApp, ByVal softwareUpdateDirPath As String)
        ' Procedure 1: numerically named files are transferred, applied and deleted in three
        ' separate passes, each in key order. A reset at the start sets flgAfetrReset, so a later
        ' failure leads to a power-off in RunWorkerCompleted.
        Dim comServiceHelper As New clsComServiceHelper
        Dim resultComService As com_service.clsCmdResInfo
        ' Keys are the numeric base names, and SortedList orders them as strings, so "10" comes
        ' before "2". Two files with the same base name, such as "01.bin" and "01.dat", make Add
        ' throw before anything is sent.
        Dim softwareFileList As SortedList(Of String, String) = getSoftwareFileList(softwareUpdateDirPath)

        'フェールセーフ
        commonLogic.sendResetCommand(settingInfoAccessHelper.getFixedMainteAppInfo.resetCommandTimeout)
        ' The reset and flag happen before the first transfer, so even a failure on the first file
        ' triggers the fail-safe power-off.
        flgAfetrReset = True

        'ファイル転送
        For Each softwareFile As KeyValuePair(Of String, String) In softwareFileList
            Dim fileName As String = Path.GetFileName(softwareFile.Value)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_FILE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_FILE)
            ' The key is appended to a shared command prefix. For example, file "03.bin" is sent
            ' with the send prefix plus "03", applied with the update prefix plus "03", and
            ' deleted with the delete prefix plus "03.bin".
            resultComService = comServiceHelper.doCommand(COMMAND_COMMON_PART_FILE_SEND & softwareFile.Key, fileName, Path.GetDirectoryName(softwareFile.Value), Nothing, Nothing, "0")
            pbLogWriter.writeDebug("FwUpdate : Send " & fileName)
            checkSerialComResult_forSoftwareUpdate(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_FILE_COMPLETE)
        Next
        bgwSoftwareUpdate.ReportProgress(50)

        'アップデート
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATING)
        For Each softwareFile As KeyValuePair(Of String, String) In softwareFileList
            Dim fileName As String = Path.GetFileName(softwareFile.Value)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_FILE)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_FILE)
            resultComService = comServiceHelper.doCommand(COMMAND_COMMON_PART_UPDATE & softwareFile.Key, Nothing, Nothing, Nothing, Nothing, "0")
            pbLogWriter.writeDebug("FwUpdate : Update " & fileName)
            checkSerialComResult_forSoftwareUpdate(resultComService)
            checkResUpdateCommand(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_FILE_COMPLETE)
        Next

        'ファイル削除
        For Each softwareFile As KeyValuePair(Of String, String) In softwareFileList
            ' Deletion uses the full file name, extension included, unlike the transfer and update
            ' passes, which use only the key.
            resultComService = comServiceHelper.doCommand(COMMAND_COMMON_PART_DELETE_FILE & Path.GetFileName(softwareFile.Value), Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult_forSoftwareUpdate(resultComService)
            checkResFileDeleteCommand(resultComService)
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
        Next
        bgwSoftwareUpdate.ReportProgress(90)

        '電源OFF
        If softwareFileList.Count > 0 Then
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF)
            ' Power-off is sent only when at least one file was handled; an empty list leaves the
            ' splicer on.
            commonLogic.sendPowerOffCommand()
            pbLogWriter.writeDebug("FwUpdate : Power off")
        End If

    End Sub

#End Region

#Region "ソフトウェアアップデートログ追加"

    Private Delegate Sub addSoftwareUpdateLog_Delegate(ByVal message As String)

    ''' <summary>
    ''' Marshals to the UI thread with a synchronous Invoke, so the worker waits until the line has
    ''' been appended.
    ''' </summary>
    Private Sub addSoftwareUpdateLog(ByVal message As String)
        If (Me.txtFirmwareUpdateLog.InvokeRequired) Then
            Dim del As New addSoftwareUpdateLog_Delegate(AddressOf addSoftwareUpdateLog)
            ' Re-enters this same method on the UI thread, where InvokeRequired is False.
            Me.Invoke(del, New Object() {message})
        Else
            Me.txtFirmwareUpdateLog.Text &= message & vbCrLf
            ' The caret moves to the end of the text and ScrollToCaret keeps the newest line
            ' visible. Update forces an immediate repaint while the worker is still busy.
            Me.txtFirmwareUpdateLog.SelectionStart = Me.txtFirmwareUpdateLog.Text.Length
            Me.txtFirmwareUpdateLog.Focus()
            Me.txtFirmwareUpdateLog.ScrollToCaret()
            Me.txtFirmwareUpdateLog.Update()
        End If
    End Sub

#End Region

#Region "ソフトウェアアップデート処理の詳細を設定"

    Private Delegate Sub setSoftwareUpdateDetail_Delegate(ByVal msg As String)

    ''' <summary>
    ''' Also writes each detail message to the debug log on the UI thread, including the empty
    ''' string used to clear the label.
    ''' </summary>
    Private Sub setSoftwareUpdateDetail(ByVal msg As String)
        If (Me.lblSoftwareUpdateDetail.InvokeRequired()) Then
            Dim del As New setSoftwareUpdateDetail_Delegate(AddressOf setSoftwareUpdateDetail)
            Me.Invoke(del, New Object() {msg})
        Else
            Me.lblSoftwareUpdateDetail.Text = msg
            pbLogWriter.writeDebug("setSoftwareUpdateDetail :" & lblSoftwareUpdateDetail.Text)
        End If
    End Sub

#End Region

#Region "ソフトウェアアップデートログのクリア"

    ''' <summary>
    ''' MethodInvoker is enough here because clearing the log needs no arguments.
    ''' </summary>
    Private Sub clearSoftwareUpdateLog()
        If (Me.txtFirmwareUpdateLog.InvokeRequired()) Then
            Dim del As New System.Windows.Forms.MethodInvoker(AddressOf clearSoftwareUpdateLog)
            Me.Invoke(del)
        Else
            Me.txtFirmwareUpdateLog.Text = ""
        End If
    End Sub

#End Region

#Region "ファームウェアパッケージの解凍"

    ''' <summary>
    ''' Every entry is extracted with overwrite, so files from an earlier extraction into the same
    ''' folder are replaced silently. The archive file itself is left in place.
    ''' </summary>
    Private Sub unzipFirmware(ByVal zipFilePath As String, ByVal outputDirPath As String)
        Using zip As ZipFile = ZipFile.Read(zipFilePath)
            Dim e As ZipEntry
            For Each e In zip
                e.Extract(outputDirPath, ExtractExistingFileAction.OverwriteSilently)
            Next
        End Using
    End Sub

#End Region

#Region "ソフトウェアファイルの存在チェック"

    ''' <summary>
    ''' Returns the full path of the first file anywhere under dirPath whose name equals fileName
    ''' and whose length is above zero, and "" when there is none. Callers treat "" as "absent".
    ''' </summary>
    Private Function checkFileExists(ByVal fileName As String, ByVal dirPath As String) As String
        Dim retString As String = ""
        Dim filePath As String
        ' Searches all subdirectories, so a file of the same name in a type subfolder can be found
        ' as well. The first match in enumeration order wins.
        For Each filePath In Directory.GetFiles(dirPath, "*", SearchOption.AllDirectories)
            If (Path.GetFileName(filePath) = fileName) Then
                Dim fi As New IO.FileInfo(filePath)
                If fi.Length > 0 Then
                    retString = filePath
                    Exit For
                End If
            End If
        Next
        Return retString
    End Function

#End Region

#Region "ソフトウェアアップデートプログレスバーの設定"

    Private Delegate Sub setSoftwareUpdateProgress_Delegate(ByVal value As Integer)

    ''' <summary>
    ''' Same Invoke pattern as the log helper. The value must stay within the bar's range.
    ''' </summary>
    Private Sub setSoftwareUpdateProgress(ByVal value As Integer)
        If (Me.pgbSoftwareUpdate.InvokeRequired) Then
            Dim del As New setSoftwareUpdateProgress_Delegate(AddressOf setSoftwareUpdateProgress)
            Me.Invoke(del, New Object() {value})
        Else
            Me.pgbSoftwareUpdate.Value = value
        End If
    End Sub

#End Region

#Region "ソフトウェアファイルのリスト作成"

    ''' <summary>
    ''' Builds the file list for procedure 1 from every file under dirPath, in any subfolder, whose
    ''' base name is numeric.
    ''' </summary>
    Private Function getSoftwareFileList(ByVal dirPath As String) As SortedList(Of String, String)
        Dim retSoftwareFileList As New SortedList(Of String, String)
        Dim filePath As String
        For Each filePath In Directory.GetFiles(dirPath, "*", SearchOption.AllDirectories)
            'debug log出力部（ソフトウェアアップデートテストをする場合のみ）
            pbLogWriter.writeDebug("[getSoftwareFileList] ソフトウェアファイル：" & filePath)
            ' IsNumeric on the base name means that "01.bin" qualifies while "APP.bin" does not.
            If (IsNumeric(Path.GetFileNameWithoutExtension(filePath))) Then
                retSoftwareFileList.Add(Path.GetFileNameWithoutExtension(filePath), filePath)
            End If
        Next
        Return retSoftwareFileList
    End Function

#End Region

#Region "ファームウェアアップデートコマンドのレスポンスチェック"

    ''' <summary>
    ''' Compares the whole reply, after removing CR and LF, with "PU00E00". Spaces or any trailing
    ''' text make the check fail.
    ''' </summary>
    Private Sub checkResUpdateCommand(ByVal retModel As com_service.clsCmdResInfo)
        Dim retText As String = retModel.resText
        retText = retText.Replace(vbCr, "").Replace(vbLf, "")

        If Not retText = "PU00E00" Then
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)
        End If
    End Sub

#End Region

#Region "ファイル削除コマンドのレスポンスチェック"

    ''' <summary>
    ''' A delete counts as successful for the reply FT04E00 or FT04E121. Every other reply aborts
    ''' the update.
    ''' </summary>
    Private Sub checkResFileDeleteCommand(ByVal result As com_service.clsCmdResInfo)
        Dim retText As String = result.resText
        retText = retText.Replace(vbCr, "").Replace(vbLf, "")

        ' The same CR/LF stripping as in checkResUpdateCommand is applied before the comparison.
        If Not retText = "FT04E00" AndAlso Not retText = "FT04E121" Then '融着システムデータ.bin追加のため(2016/05/19)
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)
        End If
    End Sub

#End Region

#Region "アップデートボタンの使用可/不可を変更"

    Private Delegate Sub changeUpdateButtonEnable_Delegate(ByVal [bool] As Boolean)

    ''' <summary>
    ''' Unlike the other helpers, this one queues the change with frm.BeginInvoke and returns
    ''' without waiting.
    ''' </summary>
    Private Sub changeUpdateButtonEnable(ByVal [bool] As Boolean)
        If Me.InvokeRequired Then
            Dim del As New changeUpdateButtonEnable_Delegate(AddressOf changeUpdateButtonEnable)
            ' The delegate re-enters this method on the UI thread, where the button state is
            ' finally applied.
            frm.BeginInvoke(del, New Object() {[bool]})
        Else
            Me.btnUpdate.Enabled = [bool]
        End If
    End Sub

#End Region

#Region "ペルシャ語のインストール済みをチェック"

    ''' <summary>
    ''' Sends PE00: the reply PE00E00 returns True and PE00E01 returns False. Any other reply or
    ''' error counts as a failed attempt. After three failed attempts the loop ends and False is
    ''' returned.
    ''' </summary>
    Private Function checkPercianInstalled() As Boolean
        Dim retPercianInstalled As Boolean = False
        Dim retryCount As Integer = 0
        Dim retText As String = ""
        pbLogWriter.writeDebug("ペルシャ語インストール済みチェック")
        ' retryCount is raised only in the Catch block, so each failed attempt adds exactly one
        ' before the next try.
        While retryCount < 3
            Try
                Dim resultModel As com_service.clsCmdResInfo = comServiceHelper.doCommand("PE00", Nothing, Nothing, Nothing, Nothing, "0")
                checkSerialComResult(resultModel)
                retText = resultModel.resText
                retText = retText.Replace(vbCr, "").Replace(vbLf, "")
                If retText = "PE00E00" Then
                    retPercianInstalled = True
                    Exit While
                ElseIf retText = "PE00E01" Then
                    retPercianInstalled = False
                    Exit While
                Else
                    Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_FONT_UPDATE)
                End If
            Catch ex As Exception
                ' A failure increments the counter, and the While condition then ends the loop
                ' after the third failure.
                If retryCount < 3 Then
                    retryCount = retryCount + 1
                Else
                    Throw
                End If
            End Try
        End While
        Return retPercianInstalled
    End Function

#End Region

#Region "【フォントアップデート】バックグランド処理"

    ''' <summary>
    ''' Font update. It uses the same center-service check and download steps as the firmware path,
    ''' but server errors are not mapped to numbered messages and there is no version or sales-area
    ''' check. The reset is sent without setting flgAfetrReset, and the run always ends with the
    ''' font completion message.
    ''' </summary>
    Private Sub fontUpdateProcess(ByVal frm As frmMainteApp, ByVal e As System.ComponentModel.DoWorkEventArgs)

        '共同利用センターへの接続許可チェック
        If Not canCenterService() Then
            showInfoMsgbox(frm, My.Resources.COMMON_MSG_INFO_CENTER_SERVICE_DISALLOWED, My.Resources.COMMON_MSG_INFO_CAPTION)
            e.Cancel = True
            Return
        End If

        '事前処理
        clearSoftwareUpdateLog()
        setSoftwareUpdateProgress(0)
        setSoftwareUpdateDetail("")
        pbLogWriter.writeDebug("フォントアップデート前処理")

        ' The download URL comes from the same getFirmwareUpdate call as the firmware path. The
        ' package must contain a non-empty FONT.bin for updateFontMethod.
        Dim firmwareVersion As remote_service.clsGetFirmwareUpdateModel = remoteServiceHelper.getFirmwareUpdate(frm)

        '融着機のリセット
        commonLogic.sendResetCommand(settingInfoAccessHelper.getFixedMainteAppInfo.resetCommandTimeout)

        ' From here on, the download follows the same steps as the firmware path, but errors are
        ' left to the worker's generic handling.
        pbLogWriter.writeDebug("ソフトウェアダウンロード")
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_READY_DOWNLOAD)

        Dim downloadFolderPath As String = System.IO.Path.GetRandomFileName
        Dim softwareFilePath As String = System.IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, downloadFolderPath)
        '既にアップデートファイルが存在する場合は、フォルダごと消去
        If System.IO.Directory.Exists(softwareFilePath) Then
            System.IO.Directory.Delete(softwareFilePath, True)
        End If
        Me.bgwFontUpdate.ReportProgress(5)
        modUtil.makeDir(softwareFilePath)

        Dim downloadUrl As New Uri(settingInfoAccessHelper.getFixedMainteAppInfo.baseUrl & firmwareVersion.downloadUrl)

        'フォントファームウェアのダウンロード
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD)
        'ファームウェアのアップデートファイルをダウンロード
        Using wc As New WebClient
            If settingInfoAccessHelper.getProxyInfo().proxyEnabled Then
                If Trim(settingInfoAccessHelper.getProxyInfo().proxyUri) <> "" Then
                    Dim wproxy As New WebProxy(settingInfoAccessHelper.getProxyInfo().proxyUri)
                    wc.Proxy = wproxy
                    If Trim(settingInfoAccessHelper.getProxyInfo().proxyId) <> "" Then
                        wc.Proxy.Credentials = New NetworkCredential(settingInfoAccessHelper.getProxyInfo().proxyId, settingInfoAccessHelper.getProxyInfo().proxyPassword)
                    End If
                End If
            End If
            ' A download failure is not converted here, so it appears as the generic
            ' undefined-error dialog.
            wc.DownloadFile(downloadUrl, Path.Combine(softwareFilePath, "billion"))
        End Using
        Me.bgwFontUpdate.ReportProgress(15)

        'ソフトウェアファイルの解凍
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UNCOMPRESS)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UNCOMPRESS)
        unzipFirmware(Path.Combine(softwareFilePath, "billion"), softwareFilePath)
        Me.bgwFontUpdate.ReportProgress(20)

        commonLogic.sendDummyCommand()

        updateFontMethod(frm, softwareFilePath)

        ' The temp folder is deleted only on success; any exception above leaves it behind.
        System.IO.Directory.Delete(softwareFilePath, True)
        Me.bgwFontUpdate.ReportProgress(95)

        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_COMPLETE)
        setSoftwareUpdateDetail("")
        Me.bgwFontUpdate.ReportProgress(100)
        showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)

    End Sub

    ''' <summary>
    ''' Sends FONT.bin with FT0003, applies it with PU00003 (which requires exactly PU00E00),
    ''' deletes it with FT040FONT.bin, waits 5 s, sends PO00 and closes the port. Transport results
    ''' use checkSerialComResult, so error texts come from the shared checker. The progress calls at
    ''' 32, 44, 56, 68 and 80 follow each other without work in between.
    ''' </summary>
    Private Sub updateFontMethod(ByVal frm As frmMainteApp, ByVal softwareUpdateDirPath As String)
        Dim comServiceHelper As New clsComServiceHelper
        Dim fontFilePath As String = checkFileExists("FONT.bin", softwareUpdateDirPath)
        Dim versionModel As com_service.clsCmdResInfo

        ' A package without FONT.bin stops here, before any serial command.
        If fontFilePath = "" Then
            'フォントバイナリファイルが存在しない場合
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_FONT_UPDATE_FONT_FILE_NOT_FOUND)
        End If

        'フォントファイルのアップデート作業(2015/02/23)
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT)
        versionModel = comServiceHelper.doCommand("FT0003", Path.GetFileName(fontFilePath), Path.GetDirectoryName(fontFilePath), Nothing, Nothing, "0")
        pbLogWriter.writeDebug("FontUpdate : Send FONT.bin")
        checkSerialComResult(versionModel)
        System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_COMPLETE)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_COMPLETE)

        Me.bgwFontUpdate.ReportProgress(32)

        Me.bgwFontUpdate.ReportProgress(44)

        Me.bgwFontUpdate.ReportProgress(56)

        'フォントファイルのアップデート(2015/02/23)
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_UPDATE_FONT)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_UPDATE_FONT)
        ' PU00003 applies the font that has just been transferred.
        versionModel = comServiceHelper.doCommand("PU00003", Nothing, Nothing, Nothing, Nothing, "0")
        pbLogWriter.writeDebug("FontUpdate : Update FONT.bin")
        checkSerialComResult(versionModel)
        checkResUpdateCommand(versionModel)
        System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_UPDATE_FONT_COMPLETE)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_UPDATE_FONT_COMPLETE)

        Me.bgwFontUpdate.ReportProgress(68)

        Me.bgwFontUpdate.ReportProgress(80)

        'フォントファイルの削除(2015/02/23)
        versionModel = comServiceHelper.doCommand("FT040FONT.bin", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(versionModel)
        checkResFileDeleteCommand(versionModel)
        System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)

        Me.bgwFontUpdate.ReportProgress(90)
        '電源OFF
        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF)
        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF)
        System.Threading.Thread.Sleep(5000)
        ' Power-off follows a fixed 5 s pause after the delete.
        versionModel = comServiceHelper.doCommand("PO00", Nothing, Nothing, Nothing, Nothing, "0")
        pbLogWriter.writeDebug("FontUpdate : Power off")
        checkSerialComResult(versionModel)

        ' 融着機ポートの解放 切断処理(2015/02/23)
        Dim comFusionSplicer As New com_service.clsComFusionSplicer(Nothing)
        comFusionSplicer.close()

    End Sub

#End Region

#Region "AlreTia向けパラメータ設定"

    ''' <summary>
    ''' AlreTia向けパラメータ設定(ソフトウェアアップデート後)
    ''' </summary>
    ''' <param name="frm">MainteApp Form</param>
    ''' <remarks></remarks>
    Private Function processSetParametersAlreTiaAfterSoftwareUpdate(ByVal frm As frmMainteApp) As processResult
        ' AlreTia step after a non-72C firmware update. Returns DONOTHING when the type is
        ' excluded or the table number does not match. Returns APPLICATION_EXIT on reconnection
        ' failure or when the version is too old. Returns COMPLETE after parameters have been
        ' written or when no write is needed.
        Dim result As processResult = processResult.DONOTHING

        'T-17S/Z1C+/S4/T72CはAlreTia向けパラメータ設定処理を行わない
        If Me.frm.is71CPlus OrElse
            Me.frm.isZ1CPlus OrElse
            Me.frm.isS4C OrElse
            Me.frm.is72C Then
            Return result
        End If

        ' Small types never take this path, even if the table number matches.
        If fusionSplicerTypeLogic.isSmallFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then Return result

        ' Continues only when the cached server table number equals one of the two fixed numbers;
        ' an empty number never matches.
        If checkAlreTiaForSingleCore(serverDesignTableNumber) OrElse
                checkAlreTiaForMultiCore(serverDesignTableNumber) Then

            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_START & " " & My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_POWER_ON)
            showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_START & " " & My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_POWER_ON, My.Resources.COMMON_MSG_INFO_CAPTION)

            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_WAITING_CONNECTION)
            setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_WAITING_CONNECTION)
            ' The user is told to power the splicer on. checkUsbConnectionRetry then polls with
            ' MM888 up to three times, each time for up to 30 s. Failure returns APPLICATION_EXIT
            ' so the form closes.
            If Not checkUsbConnectionRetry() Then
                '融着機との通信エラー発生時
                showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_CONNECTION_FAILED, My.Resources.COMMON_MSG_INFO_CAPTION)
                Return processResult.APPLICATION_EXIT
            End If

            'スプライサーデータを取得できるまで待ち
            System.Threading.Thread.Sleep(10000)

            ' Runs after a fixed 10 s wait. A dummy command precedes reloading the identification
            ' data and firmware version.
            commonLogic.sendDummyCommand()

            ' bid and serial number are stored before reloading. If either differs afterwards, the
            ' run is handled like a connection failure and the application exits.
            Dim befBid As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.bid
            Dim befSerialNo As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.serialNo
            '個体識別情報、ファームウェアバージョン読込み
            If Not loadFusionSplicerInfo(frm) Then
                '融着機との通信エラー発生時
                showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_CONNECTION_FAILED, My.Resources.COMMON_MSG_INFO_CAPTION)
                Return processResult.APPLICATION_EXIT
            Else
                If befBid <> settingInfoAccessHelper.getConnectedFusionSplicerInfo.bid OrElse befSerialNo <> settingInfoAccessHelper.getConnectedFusionSplicerInfo.serialNo Then
                    '融着機との通信エラー発生時
                    showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_CONNECTION_FAILED, My.Resources.COMMON_MSG_INFO_CAPTION)
                    Return processResult.APPLICATION_EXIT
                End If
            End If

            ' Branch by core type. Parameters are written only when the table number matches that
            ' type's value and the firmware version is high enough. A non-matching table number
            ' gives COMPLETE with just a message, and a version that is too low gives
            ' APPLICATION_EXIT.
            If fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
                If fusionSplicerTypeLogic.isSmallFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
                    result = processResult.APPLICATION_EXIT
                Else
                    If checkAlreTiaForMultiCore(serverDesignTableNumber) Then
                        If checkEnableSettingParamForBCMultiCore() Then
                            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_PROGRESS)
                            processSetParametersForBCMultiCore()
                            ' PO00 switches the splicer off after the parameters have been
                            ' written, so the new values take effect on the next power-up.
                            Dim _versionModel = comServiceHelper.doCommand("PO00", Nothing, Nothing, Nothing, Nothing, "0")
                            checkSerialComResult(_versionModel)
                            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE)
                            showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)
                            result = processResult.COMPLETE
                        Else
                            showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_VERSION_CHECK, My.Resources.COMMON_MSG_INFO_CAPTION)
                            result = processResult.APPLICATION_EXIT
                        End If
                    Else
                        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE)
                        showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)
                        result = processResult.COMPLETE
                    End If
                End If
            Else
                If checkAlreTiaForSingleCore(serverDesignTableNumber) Then
                    If checkEnableSettingParamForBCSingleCore() Then
                        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_PROGRESS)
                        setSoftwareUpdateDetail(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_PROGRESS)
                        processSetParametersForBCSingleCore()
                        Dim _versionModel = comServiceHelper.doCommand("PO00", Nothing, Nothing, Nothing, Nothing, "0")
                        checkSerialComResult(_versionModel)
                        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE)
                        showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)
                        result = processResult.COMPLETE
                    Else
                        showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_VERSION_CHECK, My.Resources.COMMON_MSG_INFO_CAPTION)
                        result = processResult.APPLICATION_EXIT
                    End If
                Else
                    addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE)
                    showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)
                    result = processResult.COMPLETE
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' AlreTia向けパラメータ設定(最新バージョンの場合)
    ''' </summary>
    ''' <remarks></remarks>
    Private Function processSetParametersAlreTiaForLatestVersion() As processResult
        ' Variant for the case where no update was offered, so no reconnection is needed. When
        ' parameters are written, progress goes to 100 and COMPLETE is returned. A version that is
        ' too low returns CANCEL. Anything else returns DONOTHING, for example an unmatched table
        ' number or a small multi-core type.
        Dim result As processResult = processResult.DONOTHING

        'T-17S/Z1C+/S4/T72CはAlreTia向けパラメータ設定処理を行わない
        If frm.is71CPlus OrElse
            frm.isZ1CPlus OrElse
            frm.isS4C OrElse
            frm.is72C Then
            Return result
        End If

        ' Uses the table number cached by firmwareUpdateProcess from the same run.
        If checkAlreTiaForSingleCore(serverDesignTableNumber) OrElse
                checkAlreTiaForMultiCore(serverDesignTableNumber) Then

            If Not fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
                addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_START)
                addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_PROGRESS)
                If checkEnableSettingParamForBCSingleCore() Then
                    processSetParametersForBCSingleCore()
                    Dim _versionModel = comServiceHelper.doCommand("PO00", Nothing, Nothing, Nothing, Nothing, "0")
                    checkSerialComResult(_versionModel)
                    ' Progress reaches 100 only on this write path, because the firmware update
                    ' itself was skipped.
                    Me.bgwSoftwareUpdate.ReportProgress(100)
                    addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE)
                    showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)
                    result = processResult.COMPLETE
                Else
                    showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_VERSION_CHECK, My.Resources.COMMON_MSG_INFO_CAPTION)
                    result = processResult.CANCEL
                End If
            Else
                If Not fusionSplicerTypeLogic.isSmallFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
                    addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_START)
                    addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_PROGRESS)
                    If checkEnableSettingParamForBCMultiCore() Then
                        processSetParametersForBCMultiCore()
                        Dim _versionModel = comServiceHelper.doCommand("PO00", Nothing, Nothing, Nothing, Nothing, "0")
                        checkSerialComResult(_versionModel)
                        Me.bgwSoftwareUpdate.ReportProgress(100)
                        addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE)
                        showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)
                        result = processResult.COMPLETE
                    Else
                        showInfoMsgbox(frm, My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_VERSION_CHECK, My.Resources.COMMON_MSG_INFO_CAPTION)
                        result = processResult.CANCEL
                    End If
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' AlreTia向けパラメータ設定(ソフトウェアアップデート移行時)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub processSetParametersAlreTiaForTransition()
        'T-17S/Z1C+/S4/T72CはAlreTia向けパラメータ設定処理を行わない
        If frm.is71CPlus OrElse
           frm.isZ1CPlus OrElse
           frm.isS4C OrElse
           frm.is72C Then
            ' Transition variant, called from showProcess on the UI thread. A server error is
            ' swallowed and leaves the table number empty, so nothing matches and nothing is
            ' written.
            Return
        End If

        '更新設経話機テーブル番号を求める
        serverDesignTableNumber = ""
        ' serverDesignTableNumber is cleared first, so a failed query cannot leave a number from
        ' an earlier connection.
        Try
            Dim firmwareVersion As remote_service.clsGetFirmwareUpdateModel = remoteServiceHelper.getFirmwareUpdate(frm)
            serverDesignTableNumber = firmwareVersion.designTableNumber
        Catch ex As Exception

        End Try

        ' When the version allows it, parameters are written silently, the log is cleared and the
        ' up-to-date line is added. The firmware version check still applies.
        If Not fusionSplicerTypeLogic.isMultiCoreFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
            If checkAlreTiaForSingleCore(serverDesignTableNumber) Then
                If checkEnableSettingParamForBCSingleCore() Then
                    clearSoftwareUpdateLog()
                    processSetParametersForBCSingleCore()
                    addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_UP_TO_DATE)
                End If
            End If
        Else
            If fusionSplicerTypeLogic.isSmallFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
                Return
            End If
            If checkAlreTiaForMultiCore(serverDesignTableNumber) Then
                If checkEnableSettingParamForBCMultiCore() Then
                    clearSoftwareUpdateLog()
                    processSetParametersForBCMultiCore()
                    addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_UP_TO_DATE)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' AlreTia向け単心機かどうか
    ''' </summary>
    ''' <param name="designTableNumber">設経話機テーブル番号</param>
    ''' <returns>AlreTia向け単心機ならtrue</returns>
    ''' <remarks></remarks>
    Private Function checkAlreTiaForSingleCore(ByVal designTableNumber As String) As Boolean
        Dim result As Boolean = False
        ' True only for an exact match with one fixed table number.
        If designTableNumber = "FDS1124015051" Then
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' AlreTia向け多心機かどうか
    ''' </summary>
    ''' <param name="designTableNumber">設経話機テーブル番号</param>
    ''' <returns>AlreTia向け多心機ならtrue</returns>
    ''' <remarks></remarks>
    Private Function checkAlreTiaForMultiCore(ByVal designTableNumber As String) As Boolean
        Dim result As Boolean = False

        ' Same kind of exact match, against the multi-core table number.
        If designTableNumber = "FDS1224041001" Then
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' AlreTia向け単心機パラメータ設定が適用可能バージョンかどうか
    ''' </summary>
    ''' <returns>適用可能バージョンならtrue</returns>
    ''' <remarks></remarks>
    Private Function checkEnableSettingParamForBCSingleCore() As Boolean
        Dim result As Boolean = False
        '現在のバージョンが1.16以上の場合はTrue
        If Convert.ToDouble(settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion) >= 1.16 Then
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' AlreTia向け多心機パラメータ設定が適用可能バージョンかどうか
    ''' </summary>
    ''' <returns>適用可能バージョンならtrue</returns>
    ''' <remarks></remarks>
    Private Function checkEnableSettingParamForBCMultiCore() As Boolean
        Dim result As Boolean = False
        '現在のバージョンが1.04以上の場合はTrue
        If Convert.ToDouble(settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion) >= CHECK_NEW_HEATER_DISNABLE_VERSION_T201e Then
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' AlreTia向け単心機パラメータ設定が設定済みかどうか
    ''' </summary>
    ''' <returns>設定済みならtrue</returns>
    ''' <remarks></remarks>
    Private Function hasSetParameterForBCSingleCore() As Boolean
        Dim result As Boolean = False
        'SP00351を送信し、応答がSP0E0:0351=0001の場合設定済み
        Dim resultModel As com_service.clsCmdResInfo = comServiceHelper.doCommand("SP00351", Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(resultModel)
        Dim retText As String = resultModel.resText
        retText = retText.Replace(vbCr, "").Replace(vbLf, "")
        If retText = "SP0E0:0351=0001" Then
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' AlreTia向け多心機パラメータ設定が設定済みかどうか
    ''' </summary>
    ''' <returns>設定済みならtrue</returns>
    ''' <remarks></remarks>
    Private Function hasSetParameterForBCMultiCore() As Boolean
        Dim result As Boolean = False
        'SP00070を送信し、応答がSP0E0:0070=0001の場合設定済み
        Dim resultModel As com_service.clsCmdResInfo = comServiceHelper.doCommand("SP00070", Nothing, Nothing, Nothing, Nothing, "0")
        ' Same pattern with parameter 0070: an exact match means the multi-core set is already
        ' present.
        checkSerialComResult(resultModel)
        Dim retText As String = resultModel.resText
        retText = retText.Replace(vbCr, "").Replace(vbLf, "")
        If retText = "SP0E0:0070=0001" Then
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' AlreTia向け単心機パラメータ設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub processSetParametersForBCSingleCore()
        pbLogWriter.writeDebug("AlreTia向け単心機パラメータ設定処理")
        Try
            ' If the marker parameter is already set, individual values are verified and repaired;
            ' otherwise the full set is written.
            If hasSetParameterForBCSingleCore() Then
                checkSetParametersForBCSingleCore()
            Else
                setParametersForBCSingleCore()
            End If
        Catch ex As Exception
            ' Any exception is logged, a failure line is added to the UI log and the error is
            ' rethrown as the AlreTia failure message, so the caller shows one consistent text.
            pbLogWriter.writeError(ex)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_FAILED)
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_FAILED)
        End Try
    End Sub

    ''' <summary>
    ''' AlreTia向け多心機パラメータ設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub processSetParametersForBCMultiCore()
        pbLogWriter.writeDebug("AlreTia向け多心機パラメータ設定処理")
        Try
            If hasSetParameterForBCMultiCore() Then
                checkSetParametersForBCMultiCore()
            Else
                setParametersForBCMultiCore()
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            addSoftwareUpdateLog(My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_FAILED)
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_FAILED)
        End Try
    End Sub

    ''' <summary>
    ''' AlreTia向け単心機パラメータ設定チェック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub checkSetParametersForBCSingleCore()
        ' Each check runs on its own rather than short-circuiting. Every item that reads "0005" is
        ' rewritten with the value given, and MM931 is sent once at the end if anything was
        ' rewritten.
        Dim sendMM931 As Boolean = False

        'SC01コマンドでチェックし、SC02コマンドで再設定する
        '発熱開始温度（前半　予約加熱1-11または1については加熱再開除く） SC02002
        '　　　　　（後半　予約加熱1) SC02005
        '　　　　　（後半　予約加熱2) SC02006
        If checkAndSendCommandSC("00529", "0020") Then sendMM931 = True    '発熱開始温度　加熱1
        ' Each call issues SC01 plus the parameter code and, if needed, SC02 plus the code and new
        ' value.
        If checkAndSendCommandSC("00629", "0020") Then sendMM931 = True    '発熱開始温度　加熱2
        If checkAndSendCommandSC("03429", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱1-2
        If checkAndSendCommandSC("03529", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱1-3
        If checkAndSendCommandSC("03629", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱1-4
        If checkAndSendCommandSC("03729", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱1-5
        If checkAndSendCommandSC("03829", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱1-6
        If checkAndSendCommandSC("03929", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱1-7
        If checkAndSendCommandSC("04029", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱1-8
        If checkAndSendCommandSC("04229", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱1-10
        If checkAndSendCommandSC("04329", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱1-11
        If checkAndSendCommandSC("04429", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱2-1
        If checkAndSendCommandSC("04529", "0020") Then sendMM931 = True    '発熱開始温度　予約加熱2-2
        If checkAndSendCommandSC("04729", "2000") Then sendMM931 = True    '冷却温度
        If checkAndSendCommandSC("04829", "2000") Then sendMM931 = True    '冷却2温度

        '再設定が必要ならMM931実行
        If sendMM931 = True Then sendCommandMM931("MM931")
    End Sub

    ''' <summary>
    ''' AlreTia向け単心機パラメータ設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setParametersForBCSingleCore()
        'SC02コマンドでパラメータを設定後、MM931を実行する
        'SC02コマンド
        '発熱開始温度
        ' 加熱1
        sendCommandSC02("SC02002290005")
        ' 加熱2
        sendCommandSC02("SC02003290005")
        ' 予約加熱1-1
        sendCommandSC02("SC02004290005")
        ' 予約加熱1-2
        sendCommandSC02("SC02005290020")
        ' 予約加熱1-3
        sendCommandSC02("SC02006290020")
        ' 予約加熱1-4
        sendCommandSC02("SC02007290002")
        ' 予約加熱1-5
        sendCommandSC02("SC02011290005")
        ' 予約加熱1-6
        sendCommandSC02("SC02015290005")
        ' 予約加熱1-7
        sendCommandSC02("SC02017290005")
        ' 予約加熱1-8
        sendCommandSC02("SC02018290005")
        ' 予約加熱1-9
        sendCommandSC02("SC02020290005")
        ' 予約加熱1-10
        sendCommandSC02("SC02022290005")
        ' 予約加熱1-11
        sendCommandSC02("SC02023290005")
        ' 予約加熱2-1
        sendCommandSC02("SC02024290005")
        ' 予約加熱2-2
        sendCommandSC02("SC02025290005")
        ' 予約加熱2-3
        sendCommandSC02("SC02026290005")
        ' 予約加熱2-4
        sendCommandSC02("SC02027290005")
        ' 予約加熱2-5
        sendCommandSC02("SC02028290005")
        ' 予約加熱2-6
        sendCommandSC02("SC02029290005")
        ' 予約加熱2-7
        sendCommandSC02("SC02030290005")
        ' 予約加熱2-8
        sendCommandSC02("SC02031290005")
        ' 予約加熱2-9
        sendCommandSC02("SC02032290005")
        ' 予約加熱2-10
        sendCommandSC02("SC02033290005")
        ' 予約加熱2-11
        sendCommandSC02("SC02034290020")
        ' 予約加熱2-12
        sendCommandSC02("SC02035290020")
        ' 予約加熱2-13
        sendCommandSC02("SC02036290020")
        ' 予約加熱2-14
        sendCommandSC02("SC02037290020")
        ' 予約加熱2-15
        sendCommandSC02("SC02038290020")
        ' 予約加熱2-16
        sendCommandSC02("SC02039290020")
        ' 予約冷却-1
        sendCommandSC02("SC02040290020")
        ' 予約冷却-2
        sendCommandSC02("SC02042290020")
        ' 予約冷却-3
        sendCommandSC02("SC02043290020")
        ' 予約冷却-4
        sendCommandSC02("SC02044290020")
        ' 予約冷却-5
        sendCommandSC02("SC02045290020")
        ' 冷却温度
        sendCommandSC02("SC02047292000")
        ' 冷却2温度
        sendCommandSC02("SC02048292000")

        'SP10コマンド
        ' 単心機改修 No.2(21)
        sendCommandSP1("SP103490000")
        ' These writes follow the SC02 list and precede MM931. Each send throws on a reply that
        ' lacks its expected prefix, so a failure part-way leaves earlier writes in place and
        ' MM931 unsent.
        sendCommandSP1("SP103500001")
        sendCommandSP1("SP103510001")

        'MM931コマンド 
        sendCommandMM931("MM931")
    End Sub

    ''' <summary>
    ''' AlreTia向け多心機パラメータ設定チェック処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub checkSetParametersForBCMultiCore()
        ' The multi-core check covers a single item, so its result alone decides whether MM931 is
        ' sent.
        Dim sendMM931 As Boolean = False

        'SC01コマンドでチェックし、SC02コマンドで再設定する
        'トーチ洗浄中隔時間
        sendMM931 = checkAndSendCommandSC("03629", "0015")  'トーチ洗浄中隔時間

        '再設定が必要ならMM931実行
        If sendMM931 = True Then sendCommandMM931("MM931")
    End Sub

    ''' <summary>
    ''' AlreTia向け多心機パラメータ設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setParametersForBCMultiCore()
        'SC02コマンドでパラメータを設定後、MM931を実行する
        'SC02コマンド
        ' 予約加熱-1
        sendCommandSC02("SC02006290005")
        ' 予約加熱-2
        sendCommandSC02("SC02007290005")
        ' 予約加熱-3
        sendCommandSC02("SC02008290005")
        ' 予約加熱-4
        sendCommandSC02("SC02009290005")
        ' 予約加熱-5
        sendCommandSC02("SC02010290005")
        ' 予約加熱-6
        sendCommandSC02("SC02011290005")
        ' 予約加熱-7
        sendCommandSC02("SC02012290005")
        ' 予約加熱-8
        sendCommandSC02("SC02013290005")
        ' 予約加熱-9
        sendCommandSC02("SC02014290005")
        ' 予約加熱-10
        sendCommandSC02("SC02015290002")
        ' 予約加熱-11
        sendCommandSC02("SC02016290002")
        ' 予約加熱-12
        sendCommandSC02("SC02017290002")
        ' 予約加熱-13
        sendCommandSC02("SC02018290002")
        ' 予約加熱-14
        sendCommandSC02("SC02019290002")
        ' 予約加熱-15
        sendCommandSC02("SC02020290002")
        ' 予約加熱-16
        sendCommandSC02("SC02021290002")
        ' 予約加熱-17
        sendCommandSC02("SC02022290005")
        ' 予約加熱-18
        sendCommandSC02("SC02023290005")
        ' 予約加熱-19
        sendCommandSC02("SC02024290005")
        ' 予約加熱-20
        sendCommandSC02("SC02025290005")
        ' 予約加熱-21
        sendCommandSC02("SC02026290005")
        ' 予約加熱-22
        sendCommandSC02("SC02027290005")
        ' 予約加熱-23
        sendCommandSC02("SC02028290005")
        ' 予約加熱-24
        sendCommandSC02("SC02029290005")
        ' 予約加熱-25
        sendCommandSC02("SC02030290005")
        ' 予約加熱-26
        sendCommandSC02("SC02031290005")
        ' 予約加熱-27
        sendCommandSC02("SC02032290005")
        ' 予約加熱-28
        sendCommandSC02("SC02033290005")
        ' 予約加熱-29
        sendCommandSC02("SC02034290005")
        ' 予約加熱-30
        sendCommandSC02("SC02035290005")
        ' 発熱開始時間
        sendCommandSC02("SC02036290015")

        'SP10コマンド
        ' 単心機改修 No.2(20)
        sendCommandSP1("SP100680000")
        ' Same order as the single-core set: SC02 writes, then three SP10 writes, then MM931, each
        ' stopping the sequence on a bad reply.
        sendCommandSP1("SP100690001")
        sendCommandSP1("SP100700001")


        'MM931コマンド 
        sendCommandMM931("MM931")
    End Sub

    ''' <summary>
    ''' SC01コマンド送信(チェック)
    ''' </summary>
    ''' <param name="command">コマンド文字列</param>
    ''' <remarks></remarks>
    Private Function sendCommandSC01(ByVal command As String) As com_service.clsCmdResInfo
        ' Checks the transport result with checkSerialComResult and then the reply prefix. Any
        ' exception is logged with the command text and rethrown unchanged with Throw.
        Dim resultModel As com_service.clsCmdResInfo = Nothing
        Try
            resultModel = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(resultModel)
            checkResponseCommandSC01(resultModel)
        Catch ex As Exception
            pbLogWriter.writeWarning("sendCommandSC01で例外発生。コマンド:[" & command & "]")
            ' A bare Throw keeps the original exception and stack trace for the caller's wrapper.
            Throw
        End Try
        Return resultModel
    End Function

    ''' <summary>
    ''' SC02コマンド送信(設定)
    ''' </summary>
    ''' <param name="command">コマンド文字列</param>
    ''' <remarks></remarks>
    Private Function sendCommandSC02(ByVal command As String) As com_service.clsCmdResInfo
        ' Same pattern as sendCommandSC01, with the SC02 reply check.
        Dim resultModel As com_service.clsCmdResInfo = Nothing
        Try
            resultModel = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(resultModel)
            checkResponseCommandSC02(resultModel)
        Catch ex As Exception
            pbLogWriter.writeWarning("sendCommandSC02で例外発生。コマンド:[" & command & "]")
            Throw
        End Try
        Return resultModel
    End Function

    ''' <summary>
    ''' SP1コマンド送信
    ''' </summary>
    ''' <param name="command">コマンド文字列</param>
    ''' <remarks></remarks>
    Private Function sendCommandSP1(ByVal command As String) As com_service.clsCmdResInfo
        ' Same pattern, with the SP1 reply check.
        Dim resultModel As com_service.clsCmdResInfo = Nothing
        Try
            resultModel = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(resultModel)
            checkResponseCommandSP1(resultModel)
        Catch ex As Exception
            pbLogWriter.writeWarning("sendCommandSP1で例外発生。コマンド:[" & command & "]")
            Throw
        End Try
        Return resultModel
    End Function

    ''' <summary>
    ''' MM931コマンド送信
    ''' </summary>
    ''' <param name="command">コマンド文字列</param>
    ''' <remarks></remarks>
    Private Function sendCommandMM931(ByVal command As String) As com_service.clsCmdResInfo
        ' Same pattern, with the MM931 reply check.
        Dim resultModel As com_service.clsCmdResInfo = Nothing
        Try
            resultModel = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(resultModel)
            checkResponseCommandMM931(resultModel)
        Catch ex As Exception
            pbLogWriter.writeWarning("sendCommandMM931で例外発生。コマンド:[" & command & "]")
            Throw
        End Try
        Return resultModel
    End Function

    ''' <summary>
    ''' SC01送信、パラメータチェック、必要ならSC02送信
    ''' </summary>
    ''' <param name="commandParam">SC02コマンドパラメータ</param>
    ''' <param name="setParameter">設定パラメータ値</param>
    ''' <returns>戻り値trueの場合、MM931コマンドの実行が必要</returns>
    ''' <remarks></remarks>
    Private Function checkAndSendCommandSC(ByVal commandParam As String, ByVal setParameter As String) As Boolean
        ' Reads one parameter and rewrites it only when it currently reads "0005". For example,
        ' commandParam "00529" with setParameter "0020" sends SC0100529. If the value after "=" is
        ' "0005", it then sends SC02005290020 and returns True.
        Dim sendMM931 As Boolean
        Dim resultModel As com_service.clsCmdResInfo

        Dim cmdParamSC01 As String = "SC01" & commandParam
        Dim cmdParamSC02 As String = "SC02" & commandParam & setParameter
        Dim setParameterChk As String
        ' sendCommandSC01 has already rejected replies that do not start with SC01E0.
        resultModel = sendCommandSC01(cmdParamSC01)
        Dim resText As String = resultModel.resText
        resText = resText.Replace(vbCr, "").Replace(vbLf, "")
        Dim itemsSC01() As String = resText.Split("="c)
        ' Takes the text between the first and the second "=" as the current value.
        setParameterChk = itemsSC01(1)

        'パラメータは適切か？->SC02で現行バージョンに必要な設定値を設定する
        sendMM931 = False   'MM931要不要フラグ
        ' Only the exact value "0005" triggers a rewrite; every other value is left unchanged.
        If setParameterChk = "0005" Then
            sendCommandSC02(cmdParamSC02)
            sendMM931 = True
        End If

        Return sendMM931
    End Function

#End Region

#Region "コマンドレスポンスチェック処理"

    ''' <summary>
    ''' SC01応答チェック処理
    ''' </summary>
    ''' <param name="retModel">com. RCサービスの戻り値</param>
    ''' <remarks></remarks>
    Private Sub checkResponseCommandSC01(ByVal retModel As com_service.clsCmdResInfo)
        Dim result As String '結果ステータス
        result = retModel.resText
        'SC01Eのレスポンス以外の時は中止する
        If Not result.StartsWith("SC01E0") Then
            ' The error text includes the command type and the raw reply, and is thrown as
            ' ApplicationException, not clsMainteAppException.
            Dim msg As String = "コマンド応答エラー：" & retModel.cmdType & "　応答内容：" & retModel.resText
            Throw New ApplicationException(msg)
        End If
    End Sub

    ''' <summary>
    ''' SC02応答チェック処理
    ''' </summary>
    ''' <param name="retModel">com. RCサービスの戻り値</param>
    ''' <remarks></remarks>
    Private Sub checkResponseCommandSC02(ByVal retModel As com_service.clsCmdResInfo)
        ' Success requires the reply to start with SC02E0.
        Dim result As String '結果ステータス
        result = retModel.resText
        'SC02Eのレスポンス以外の時は中止する
        If Not result.StartsWith("SC02E0") Then
            Throw New ApplicationException("コマンド応答エラー 応答内容：" & retModel.resText)
        End If
    End Sub

    ''' <summary>
    ''' SP1応答チェック処理
    ''' </summary>
    ''' <param name="retModel">com. RCサービスの戻り値</param>
    ''' <remarks></remarks>
    Private Sub checkResponseCommandSP1(ByVal retModel As com_service.clsCmdResInfo)
        ' Success requires the reply to start with SP1E0.
        Dim result As String '結果ステータス
        result = retModel.resText
        'SP1Eのレスポンス以外の時は中止する
        If Not result.StartsWith("SP1E0") Then
            Throw New ApplicationException("コマンド応答エラー 応答内容：" & retModel.resText)
        End If
    End Sub

    ''' <summary>
    ''' MM931応答チェック処理
    ''' </summary>
    ''' <param name="retModel">com. RCサービスの戻り値</param>
    ''' <remarks></remarks>
    Private Sub checkResponseCommandMM931(ByVal retModel As com_service.clsCmdResInfo)
        ' Success requires the reply to start with MM93E0.
        Dim result As String '結果ステータス
        result = retModel.resText
        'MM93Eのレスポンス以外の時は中止する
        If Not result.StartsWith("MM93E0") Then
            Throw New ApplicationException("コマンド応答エラー 応答内容：" & retModel.resText)
        End If
    End Sub

#End Region

#Region "USB接続チェック"

    ''' <summary>
    ''' USB接続チェック
    ''' </summary>
    ''' <returns>結果</returns>
    ''' <remarks></remarks>
    Private Function checkUsbConnection() As Boolean
        ' Polls with MM888 every second until a reply reports OK or 30 s have passed. The serial
        ' timeouts are shortened to 500 ms for the polling and restored in Finally, even if an
        ' exception occurs.
        Dim retBool As Boolean = False

        '現在のタイムアウト値を退避
        Dim backupReadTimeout As Integer = settingInfoAccessHelper.getSerialComSettingInfo.readTimeout
        Dim backupWriteTimeout As Integer = settingInfoAccessHelper.getSerialComSettingInfo.writeTimeout
        Try
            'タイムアウト値の変更
            settingInfoAccessHelper.setSerialTimeout(500, 500)

            ' A local helper instance is used for the polling instead of the shared
            ' comServiceHelper.
            Dim command As String = "MM888"
            Dim comServiceHelper As New clsComServiceHelper

            '応答があれば接続完了
            Dim watch As New Stopwatch
            watch.Start()
            Do
                Dim resultModel As com_service.clsCmdResInfo = comServiceHelper.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")
                ' Elapsed time is checked before the result, so a reply arriving after 30 s is
                ' discarded even when it is OK.
                If watch.ElapsedMilliseconds > 30000 Then '30s経過でタイムアウト
                    Exit Do
                ElseIf resultModel.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                    retBool = True
                    Exit Do
                End If
                System.Threading.Thread.Sleep(1000)
            Loop
        Finally
            'タイムアウト値の復帰
            settingInfoAccessHelper.setSerialTimeout(backupReadTimeout, backupWriteTimeout)
        End Try

        ' False means no OK reply within the 30 s window.
        Return retBool
    End Function

    ''' <summary>
    ''' USB接続チェック(3回リトライ付き)
    ''' </summary>
    ''' <returns>結果</returns>
    ''' <remarks></remarks>
    Private Function checkUsbConnectionRetry() As Boolean
        ' Calls checkUsbConnection up to three times, so the whole wait can last roughly 90 s.
        Dim retBool As Boolean = False
        Dim retryCount As Integer = 0
        pbLogWriter.writeDebug("USB接続チェック（リトライ付き）")
        Do
            If checkUsbConnection() Then
                retBool = True
                Exit Do
            End If
            ' The counter rises only after a failed window; a success exits at once.
            retryCount = retryCount + 1
        Loop Until retryCount >= 3
        pbLogWriter.writeDebug("USB接続チェック（リトライ付き）結果:" & retBool.ToString)
        Return retBool
    End Function

#End Region

#Region "個体識別情報、ファームウェアバージョン読込み"

    ''' <summary>
    ''' 融着接続機の個体識別情報の読み込み処理
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <returns>True:正常終了</returns>
    ''' <remarks></remarks>
    Private Function loadIdentificationData(ByVal frm As frmMainteApp) As Boolean
        ' Reads identification data with FT01201 and stores type, serial number, bid and trimmed
        ' shipping info. A non-OK result returns False, while an unsupported type throws.
        Dim result = False

        Dim binLoader As New com_service.clsAnalyzeBinaryForSplicerAlvaria()

        Dim tempfile As String = ""

        Try
            ' 個体識別データの取得（FT012）
            Dim infoModel As com_service.clsCmdResInfo =
                comServiceHelper.doCommand("FT01201",
                                           Nothing,
                                           Nothing,
                                           Nothing,
                                           Nothing,
                                           "0")

            ' The response file path is kept so that Finally can delete it whether the analysis
            ' succeeds or throws.
            tempfile = infoModel.resFileName

            If infoModel.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                Dim data As com_service.clsAnalyzeBinaryForSplicerAlvaria.clsSplicerAlvariaDataInfo =
                    binLoader.analyze(infoModel.resData, True)

                Dim fusionSplicerType As String =
                    settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType
                ' Only when no type is stored yet is the detected type checked against
                ' supportFusionSplicerType. Otherwise the stored type is kept and the detected one
                ' is ignored.
                If fusionSplicerType = "" Then
                    '何も融着接続機が選択されていない場合

                    '接続対象の融着接続機の種類の限定を行う（L17A1A,L17AS1A,L14A2A,L14AS)
                    If settingInfoAccessHelper.getFixedMainteAppInfo.supportFusionSplicerType.Contains(data.splicerType) Then
                        fusionSplicerType = data.splicerType
                    Else
                        Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SPLICER_TYPE_NOT_SUPPORTED)
                    End If
                End If

                ' The shipping info is trimmed before storing; the other values are stored as
                ' analyzed.
                settingInfoAccessHelper.setIdentificationData(fusionSplicerType, data.serialNo, data.bid, Trim(data.shipppingInfo))

                result = True
            End If

        Finally
            ' The temp file is removed even on a non-OK result, provided the path exists.
            If IO.File.Exists(tempfile) Then
                IO.File.Delete(tempfile)
            End If
        End Try

        Return result

    End Function

    ''' <summary>
    ''' 融着接続機ファームウェアバージョンの読み込み処理
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <returns>True:正常終了</returns>
    ''' <remarks></remarks>
    Private Function loadFirmwareVersion(ByVal frm As frmMainteApp) As Boolean
        ' Returns True whenever getFirmwareVersion returns, so a failure shows up only as an
        ' exception.
        Dim result = False

        '戻り値のファームウェアバージョンデータ加工用変数
        Dim firmwareVersion As String = ""

        firmwareVersion = commonLogic.getFirmwareVersion(frm)
        settingInfoAccessHelper.setFirmwareVersion(firmwareVersion)
        result = True

        Return result
    End Function

    ''' <summary>
    ''' 融着機のファームウェアバージョンと
    ''' 個体識別情報の読み込み処理
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <returns>True:正常終了</returns>
    ''' <remarks></remarks>
    Private Function loadFusionSplicerInfo(ByVal frm As frmMainteApp) As Boolean
        ' Tries identification up to three times with 1 s pauses, then the firmware version up to
        ' three times. Exceptions are not caught here and escape on the first failure.
        Dim result As Boolean = False

        Dim retryCount As Integer = 0

        pbLogWriter.writeDebug("個体識別情報の取得")

        Do
            '融着接続機の個体識別情報の読み込みをする
            If loadIdentificationData(frm) Then
                result = True
                Exit Do
            End If
            retryCount = retryCount + 1
            Threading.Thread.Sleep(1000)
        Loop Until retryCount >= 3

        ' The firmware version is read only after identification has succeeded.
        If result Then
            '融着接続機のファームウェアバージョンの読み込みをする
            retryCount = 0
            result = False
            Do
                If loadFirmwareVersion(frm) Then
                    result = True
                    Exit Do
                End If
                retryCount = retryCount + 1
                Threading.Thread.Sleep(1000)
            Loop Until retryCount >= 3
        End If

        pbLogWriter.writeDebug("個体識別情報の取得結果:" & result.ToString)
        Return result
    End Function

#End Region

#Region "新タイプ補強機判定処理"

    ''' <summary>
    ''' 新タイプ補強機判定（SystemDataの書換が必要かどうか）
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <returns>True:新型補強機（SystemData書換必要）</returns>
    ''' <remarks></remarks>
    Private Function checkNewTypeHeater(ByVal frm As frmMainteApp) As Boolean
        ' Asks the splicer whether a new-type heater is fitted. The result decides whether
        ' SystemDataNew.bin or SystemDataOld.bin becomes SystemData.bin.
        Dim result As Boolean = False

        Dim comResultInfo As com_service.clsCmdResInfo
        Dim strResult As String = ""
        Dim resultCommand As String = ""

        ' The query depends on the type: SP00355 for Z1C, SP00495 for small types and SP00352 for
        ' all others. The three branches interpret their replies the same way.
        If Me.fusionSplicerTypeLogic.isZ1C(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
            'Z1C/Z1C+機による新型補強機判定コマンド追加 2020/09/09
            'Z1Cの場合
            '新型補強機判定
            comResultInfo = comServiceHelper.doCommand("SP00355",
                                                      Nothing,
                                                      Nothing,
                                                      Nothing,
                                                      Nothing,
                                                      "0")
            checkSerialComResult_forSoftwareUpdate(comResultInfo)

            resultCommand = comResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' "=0000" gives False, "=0001" gives True, and the key without a value (e.g.
            ' "SP0E0:0355") gives False. Any other reply throws ApplicationException.
            If resultCommand = "SP0E0:0355=0000" Then
                result = False
            ElseIf resultCommand = "SP0E0:0355=0001" Then
                result = True
            ElseIf resultCommand = "SP0E0:0355" Then
                '2020/04/20 未契約に関して、成功フラグを立てる
                result = False
            Else
                pbLogWriter.writeWarning("新型補強機判定コマンドエラー: ErrorCommand[" & resultCommand & "]")
                '新型補強機判定コマンドエラー
                Throw New ApplicationException("新型補強機判定コマンドエラー")
            End If

        ElseIf Me.fusionSplicerTypeLogic.isSmallFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
            'Slim機による新型補強機判定コマンド追加 2023/12/15
            'Slimの場合
            '新型補強機判定
            comResultInfo = comServiceHelper.doCommand("SP00495",
                                                      Nothing,
                                                      Nothing,
                                                      Nothing,
                                                      Nothing,
                                                      "0")
            checkSerialComResult_forSoftwareUpdate(comResultInfo)

            resultCommand = comResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' Same rules for the small-type parameter 0495.
            If resultCommand = "SP0E0:0495=0000" Then
                result = False
            ElseIf resultCommand = "SP0E0:0495=0001" Then
                result = True
            ElseIf resultCommand = "SP0E0:0495" Then
                '2023/12/15 未契約に関して、成功フラグを立てる
                result = False
            Else
                pbLogWriter.writeWarning("新型補強機判定コマンドエラー: ErrorCommand[" & resultCommand & "]")
                '新型補強機判定コマンドエラー
                Throw New ApplicationException("新型補強機判定コマンドエラー")
            End If

        Else
            'それ以外の場合
            '新型補強機判定
            comResultInfo = comServiceHelper.doCommand("SP00352",
                                                      Nothing,
                                                      Nothing,
                                                      Nothing,
                                                      Nothing,
                                                      "0")
            checkSerialComResult_forSoftwareUpdate(comResultInfo)

            resultCommand = comResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            ' Same rules for the default parameter 0352.
            If resultCommand = "SP0E0:0352=0000" Then
                result = False
            ElseIf resultCommand = "SP0E0:0352=0001" Then
                result = True
            ElseIf resultCommand = "SP0E0:0352" Then
                '2020/04/20 未契約に関して、成功フラグを立てる
                result = False
            Else
                pbLogWriter.writeWarning("新型補強機判定コマンドエラー: ErrorCommand[" & resultCommand & "]")
                '新型補強機判定コマンドエラー
                Throw New ApplicationException("新型補強機判定コマンドエラー")
            End If
        End If

        Return result

    End Function

#End Region

#Region "Z位置補正処理(S4C以外)"

    ''' <summary>
    ''' アップデート前の融着機に対してドラム位置の補正処理を行う
    ''' </summary>
    ''' <param name="frm">MainteAppメイン画面のインスタンス</param>
    ''' <remarks>T201-e、S4C以外の融着機に対する処理</remarks>
    Private Sub updateZInitialPosition(ByVal frm As frmMainteApp)

        'バージョン番号のメジャー部を取得
        Dim CheckVariable_Major As Double = 0
        ' Only the first five characters of the stored version are parsed, with the current
        ' culture. A shorter version leaves the value at 0, so a small type then always gets the
        ' correction.
        Dim _fusionSplicerVersion As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion
        If _fusionSplicerVersion.Length >= 5 Then
            ' For example, "1.0210" becomes 1.021.
            CheckVariable_Major = Convert.ToDouble(_fusionSplicerVersion.Substring(0, 5))
        End If

        '-------- 古い融着機バージョンに対する処理 --------

        If fusionSplicerTypeLogic.is201eFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
            'T201-eならドラムZ棒の位置補正はしない
            Return
        End If

        'T-12S/L16A4Aの場合は原点移動処理を行う
        If fusionSplicerTypeLogic.isSmallFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) AndAlso CheckVariable_Major <= 1.022 Then
            ' Small types at version 1.022 or below get two MC02 commands, and each must be
            ' answered with its exact expected text. For example, 1.021 sends both, while 1.030
            ' skips them. T201-e has already returned above.
            Dim comResultInfo As com_service.clsCmdResInfo = Nothing
            Dim resultCommand As String = ""

            'ZL棒(T12S/L16A4Aは基板を使わないが応答は必要）
            comResultInfo = comServiceHelper.doCommand("MC020103+0000", Nothing, Nothing, Nothing, Nothing, "0")

            'レスポンス応答チェック
            checkSerialComResult_forSoftwareUpdate(comResultInfo)
            ' The exact reply comparison happens only after the transport result has been
            ' accepted.
            resultCommand = comResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            'レスポンス内容チェック
            If resultCommand <> "MC02E0:0103=+0000" Then

                pbLogWriter.writeWarning("ZLソフト原点位置設定エラー: ErrorCommand[" & resultCommand & "]")

                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

            End If

            ' R棒(T12S/L16A4Aは基板を使わない）
            comResultInfo = comServiceHelper.doCommand("MC020203+0000", Nothing, Nothing, Nothing, Nothing, "0")

            'レスポンス応答チェック
            checkSerialComResult_forSoftwareUpdate(comResultInfo)
            resultCommand = comResultInfo.resText.Replace(vbCr, "").Replace(vbLf, "")

            'レスポンス内容チェック
            If resultCommand <> "MC02E0:0203=+0000" Then

                pbLogWriter.writeWarning("ZRソフト原点位置設定エラー: ErrorCommand[" & resultCommand & "]")

                Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE)

            End If

        End If

    End Sub

#End Region

#Region "新型補強機判定処理(S4C以外)"

    ''' <summary>
    ''' アップデート前の融着機に対して新型補強機判定を行う
    ''' </summary>
    ''' <remarks>S4C以外の融着機を想定した処理</remarks>
    Private Sub processNewTypeHeater(
        softwareUpdateDirPath As String,
        ByRef sdFilePath As String,
        ByRef isExistsSd As Boolean)

        ' serialNumber and orgNumber hold the paths of SystemDataNew.bin and SystemDataOld.bin, or
        ' "" when those files are absent or empty.
        Dim serialNumber As String = checkFileExists("SystemDataNew.bin", softwareUpdateDirPath)	'新型融着機用システムデータのアップデートファイル
        Dim orgNumber As String = checkFileExists("SystemDataOld.bin", softwareUpdateDirPath)		'旧型融着機用システムデータのアップデートファイル
        Dim _fusionSplicerType As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType

        ' Only 71C, 71CPlus and small types are handled. For all other types sdFilePath and
        ' isExistsSd keep the values the caller found.
        If fusionSplicerTypeLogic.is71CFusionSplicer(_fusionSplicerType) Or fusionSplicerTypeLogic.is71CPlusFusionSplicer(_fusionSplicerType) Or fusionSplicerTypeLogic.isSmallFusionSplicer(_fusionSplicerType) Then

            'L17A1Aと17AS1A 新型補強機判定
            'Z1C/Z1C+ 新型補強機判定
            'T-12S/L16A4A 新型補強機判定
            Dim isNewType As Boolean = False
            sdFilePath = Path.Combine(softwareUpdateDirPath, "SystemData.bin")

            Dim _fusionSplicerVersion As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion
            If _fusionSplicerVersion.Length >= 5 Then
                _fusionSplicerVersion = _fusionSplicerVersion.Substring(0, 5)
            End If

            ' LCD融着機の場合、単基板対応でなく新型補強機判定誤作動バージョン内の場合何もしない（融着機の書込回数 R/W摩耗を考慮）
            Dim _checkNewTypeDisnableVersion As Double = 0.000
            ' The threshold depends on the type: 2 for a Z1C+ 71C, 1.182 for other 71C, 1.031 for
            ' 71CPlus, 1.04 for 201e, and 1.06 otherwise.
            If fusionSplicerTypeLogic.is71CFusionSplicer(_fusionSplicerType) Then
                If frm.isZ1CPlus Then
                    _checkNewTypeDisnableVersion = CHECK_NEW_HEATER_DISNABLE_VERSION_Z1CP
                Else
                    _checkNewTypeDisnableVersion = CHECK_NEW_HEATER_DISNABLE_VERSION
                End If
            ElseIf fusionSplicerTypeLogic.is71CPlusFusionSplicer(_fusionSplicerType) Then
                _checkNewTypeDisnableVersion = CHECK_NEW_HEATER_DISNABLE_VERSION_T71CP
            ElseIf fusionSplicerTypeLogic.is201eFusionSplicer(_fusionSplicerType) Then
                _checkNewTypeDisnableVersion = CHECK_NEW_HEATER_DISNABLE_VERSION_T201e
            Else
                _checkNewTypeDisnableVersion = CHECK_NEW_HEATER_DISNABLE_VERSION_T201
            End If

            ' Below the threshold the heater query is skipped and the old file is used. For
            ' example, a non-Z1C+ 71C at "1.1800" gives 1.180, which is below 1.182, so
            ' SystemDataOld.bin is copied without asking the splicer.
            If Double.Parse(_fusionSplicerVersion, System.Globalization.CultureInfo.InvariantCulture) < _checkNewTypeDisnableVersion Then
                isNewType = False
                pbLogWriter.writeDebug("processNewTypeHeater : " _
                              & "checkNewTypeHeater --> Skip(Type " & _fusionSplicerType & " Ver " & _fusionSplicerVersion & ")")
            Else
                ' At or above the threshold the splicer is asked. A query error throws
                ' ApplicationException and stops the update before anything is transferred.
                isNewType = checkNewTypeHeater(frm)
                pbLogWriter.writeDebug("processNewTypeHeater : checkNewTypeHeater (Type " & _fusionSplicerType & ") --> " & isNewType)
            End If

            If isNewType Then
                If Not serialNumber = "" Then
                    '新型補強機用のアップデートファイルをSystemData.binにコピーする
                    File.Copy(serialNumber, sdFilePath, True)
                    ' The chosen file is copied over SystemData.bin at the package root, replacing
                    ' any copy there, and isExistsSd becomes True so it is transferred even if the
                    ' package had none. A missing source file throws.
                    isExistsSd = True
                Else
                    Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UPDATE_FILE_NOT_FOUND)
                End If
            Else
                If Not orgNumber = "" Then
                    '旧型(現行の)補強機用のアップデートファイルをSystemData.binにコピーする
                    File.Copy(orgNumber, sdFilePath, True)
                    isExistsSd = True
                Else
                    Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_UPDATE_FILE_NOT_FOUND)
                End If
            End If
        End If
    End Sub

#End Region

#Region "ファームウェアバージョン取得"

    ''' <summary>
    ''' ファームウェアのバージョン情報（各）をFontUpdate専用に取得（各種制御に使用）
    ''' </summary>
    Public Function getFirmwareVersionEach(ByVal command As String) As String

        ' Sends the given version query and returns the reply with every occurrence of the command
        ' name plus "E" removed and CRLF stripped.
        Dim comService As New clsComServiceHelper

        Dim resultModel As com_service.clsCmdResInfo = comService.doCommand(command, Nothing, Nothing, Nothing, Nothing, "0")
        'クライアントにてPUコマンドのPOSTでエラーが発生した場合の処理
        checkSerialComResult_forSoftwareUpdate(resultModel)

        Try

            Dim tempData As String = resultModel.resText
            ' For example, command MM883 with the reply "MM883E1.020" plus CRLF returns "1.020".
            tempData = tempData.Replace(command & "E", "")
            tempData = tempData.Replace(vbCrLf, "")

            ' Replies carrying only a bare CR or LF keep that character, because only the CRLF
            ' pair is removed.
            Return tempData

        Catch ex As Exception

            ' Any exception while cleaning the reply returns "". The S4C caller treats that as a
            ' failure unless the command is MM886.
            Return ""

        End Try
    End Function

#End Region

#Region "ファームウェアファイル（各種）のダウンロード処理"

    ''' <summary>
    ''' Downloads one component archive by type code into unzipFolder\&lt;file_type&gt; and unzips
    ''' it there. Returns True on success and False on non-service errors, and throws on service
    ''' errors.
    ''' </summary>
    Private Function getFusionSplicerTypeFile(ByVal unzipFolder As String, ByVal file_type As String) As Boolean
        pbLogWriter.writeDebug("融着接続機種別ファイルダウンロード " & file_type)
        Dim result As Boolean
        Try

            'サーバーからの情報取得を行う
            Dim firmwareVersion = remoteServiceHelper.getFusionSplicerTypeFile(file_type)

            '--フォルダ作成--
            Dim subfolder As String
            ' The folder name is the type code, such as "04" for APP, matching where
            ' checkFileExists later looks for images.
            Dim downloadFolderPath As String = System.IO.Path.Combine(unzipFolder, file_type)
            ' An existing folder is emptied rather than removed, and then the folder is made again
            ' if needed.
            If System.IO.Directory.Exists(downloadFolderPath) Then
                ' ファイルがある場合は削除
                For Each fileName As String In System.IO.Directory.GetFiles(downloadFolderPath)
                    System.IO.File.Delete(fileName)
                Next
                ' サブディレクトリがある場合は削除
                For Each subfolder In System.IO.Directory.GetDirectories(downloadFolderPath)
                    System.IO.Directory.Delete(subfolder, True)
                Next
            End If
            modUtil.makeDir(downloadFolderPath)

            'url設定
            Dim downloadUrl As New Uri(settingInfoAccessHelper.getFixedMainteAppInfo.baseUrl & firmwareVersion.downloadUrl)

            'S4C向けバイナリのダウンロード
            Using wc As New WebClient
                If settingInfoAccessHelper.getProxyInfo().proxyEnabled Then
                    If Trim(settingInfoAccessHelper.getProxyInfo().proxyUri) <> "" Then
                        Dim wproxy As New WebProxy(settingInfoAccessHelper.getProxyInfo().proxyUri)
                        wc.Proxy = wproxy
                        If Trim(settingInfoAccessHelper.getProxyInfo().proxyId) <> "" Then
                            wc.Proxy.Credentials = New NetworkCredential(settingInfoAccessHelper.getProxyInfo().proxyId, settingInfoAccessHelper.getProxyInfo().proxyPassword)
                        End If
                    End If
                End If
                ' Uses the same proxy rules as the main package download, and the same fixed name
                ' "billion".
                wc.DownloadFile(downloadUrl, Path.Combine(downloadFolderPath, "billion"))
            End Using

            '解凍
            unzipFirmware(Path.Combine(downloadFolderPath, "billion"), downloadFolderPath)

            result = True

        Catch ex As clsMainteAppException

            ' A clsMainteAppException from the service becomes network error 03.
            Throw New clsMainteAppException(My.Resources.SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK.Replace("XX", ERR_NO_3))

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            ' Other errors are logged and return False, so the caller chooses the message.
            result = False
        End Try

        Return result

    End Function

#End Region

#Region "CF空き確認のためのデータ数確認処理"

    ''' <summary>
    ''' CF空き確認のためのデータ数確認処理
    ''' </summary>
    ''' <returns>MM51 ｽﾌﾟﾗｲｽｷｬﾌﾟﾁｬ画像 ｽﾌﾟﾗｲｽ結果ページ数</returns>
    ''' <remarks>アップデートのための事前チェック</remarks>
    Private Function SpDtCntCheckBfrUpdate() As Integer
        ' Returns the splice-result count from MM51. The reply MM51E01 gives 0, and any error is
        ' logged and rethrown.
        Dim result As Integer = 0

        Try
            Dim resultModel As com_service.clsCmdResInfo = comServiceHelper.doCommand("MM51", Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(resultModel)

            '結果を加工する
            If resultModel.resText.Contains("MM51E01") Then
                pbLogWriter.writeDebug("splice_data cnt=" & 0)
                Return 0
            End If
            ' The reply is read at fixed offsets, characters 7–10 and 11–14. For example,
            ' "MM51E0000030012" gives a count of "0012", i.e. 12, and a shorter reply throws.
            Dim stNO As String = resultModel.resText.Substring(7, 4)' 4ケタの情報No.
            Dim stCNT As String = resultModel.resText.Substring(11, 4)' 4ケタのスプライス数

            'スプライス数を返す
            result = CInt(stCNT)

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            ' The exception is rethrown after logging, so the caller's run ends with an error
            ' dialog.
            Throw ex

        End Try

        Return result
    End Function

    ''' <summary>
    ''' CF空き確認のためのサイズ数確認処理
    ''' </summary>
    ''' <returns>FL000splice_cap CF空き</returns>
    ''' <remarks>アップデートのための事前チェック</remarks>
    Private Function FsSizeCheckBfrUpdate(ByRef arList() As String) As Boolean
        ' Lists the png files in splice_cap through FL000splice_cap and collects their names into
        ' arList. It returns False when there are 50 or more, the list being filled either way.
        Dim result As Boolean = False
        arList = {}

        Try
            Dim resultModel As com_service.clsCmdResInfo = comServiceHelper.doCommand("FL000splice_cap", Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(resultModel)

            'ALL ファイル数
            If resultModel.resText.Contains("COMMAND ERROR") Then
                pbLogWriter.writeDebug("splice_cap cnt=" & 0)
                Return True
            End If

            ' The listing is processed line by line, split on CRLF.
            Dim stArr() As String = Split(resultModel.resText, vbCrLf)

            Dim fileCount As Integer = 0
            For Each tstr As String In stArr
                ' A line ending with FLE00 marks the end of the listing; nothing after it is read.
                If tstr.EndsWith("FLE00") Then
                    Exit For
                End If
                If tstr.Contains(".png") Then
                    fileCount += 1
                    '取得したPNGファイルのファイル部を切り出して返す
                    Dim f_s As Integer = tstr.LastIndexOf(" ") + 1
                    Dim f_e As Integer = tstr.Length()
                    Dim nFile As String = tstr.Substring(f_s, f_e - f_s)
                    ' The array grows by one element with ReDim Preserve for each file, keeping
                    ' earlier entries.
                    ReDim Preserve arList(arList.Length)
                    arList(arList.Length - 1) = nFile
                End If
            Next

            pbLogWriter.writeDebug("splice_cap cnt=" & fileCount)

            ' For example, 49 files returns True and 50 returns False; the list holds all of them
            ' in both cases.
            If fileCount >= 50 Then
                Return False
            End If

            result = True

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            Throw ex

        End Try

        Return result
    End Function


#End Region

#Region "CF空き確認処理(Backup)"

    ''' <summary>
    ''' CF空き確認処理(画像Bakup)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>アップデートのための事前チェック</remarks>
    Private Function backupImgFiles(ByRef arList() As String) As Boolean
        ' Copies each listed image from the splicer into a fresh tempimg folder, then replaces the
        ' backup folder named after the splicer serial number with it. Only after that are the
        ' images deleted from the splicer. Returns False after showing a message on any failure.
        Dim result As Boolean = False

        Dim resultModel As com_service.clsCmdResInfo = Nothing

        ' The backup lives under applicationDataPath in a folder named after the serial number, so
        ' each splicer keeps one backup.
        Dim backupFolderPath As String = System.IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.applicationDataPath, settingInfoAccessHelper.getConnectedFusionSplicerInfo.serialNo)
        Dim tempFolderPath As String = System.IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.applicationDataPath, "tempimg")
        Dim isMoved As Boolean = False
        ' Any leftover tempimg folder is removed first, so only files from this run are moved.
        If System.IO.Directory.Exists(tempFolderPath) Then
            System.IO.Directory.Delete(tempFolderPath, True)
        End If
        modUtil.makeDir(tempFolderPath)

        Try
            For Each tstr11 As String In arList
                pbLogWriter.writeDebug("backupImgFiles : File=" & tstr11)
                commonLogic.sendDummyCommand()
                ' "****" is replaced by the file name, so "cap001.png" becomes
                ' FT110splice_cap/cap001.png, received into the temp folder.
                resultModel = comServiceHelper.doCommand("FT110splice_cap/****".Replace("****", tstr11), Nothing, tempFolderPath, Nothing, Nothing, "0")
                checkSerialComResult(resultModel)

                System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            Next

            If System.IO.Directory.Exists(backupFolderPath) Then
                System.IO.Directory.Delete(backupFolderPath, True)
            End If
            ' The old backup is replaced only after every file has arrived in the temp folder.
            System.IO.Directory.Move(tempFolderPath, backupFolderPath)
            isMoved = True

            ' Device copies are deleted only after the move has succeeded, so a failed copy never
            ' loses images.
            deleteImgFiles(arList)

        Catch ex As Exception
            ' The failure is logged and shown, then the cleanup below removes the partial copy
            ' before False is returned.
            pbLogWriter.writeError(ex)
            showInfoMsgbox(My.Resources.SOFTWAREUPDATE_MSG_CHECK_MEMORY4, My.Resources.COMMON_MSG_ERR_CAPTION)
            Try
                If System.IO.Directory.Exists(tempFolderPath) Then
                    System.IO.Directory.Delete(tempFolderPath, True)
                End If
                ' The backup folder is removed in cleanup only if the move had not happened yet.
                If Not isMoved AndAlso System.IO.Directory.Exists(backupFolderPath) Then
                    System.IO.Directory.Delete(backupFolderPath, True)
                End If
            Catch
            End Try
            Return False
        End Try

        result = True
        Return result
    End Function

    ''' <summary>
    ''' CF空き確認処理(Delete)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>アップデートのための事前チェック</remarks>
    Private Function deleteImgFiles(ByRef arList() As String) As Boolean
        ' Deletes each listed image from splice_cap on the splicer. It returns True unless a
        ' command throws, in which case the exception propagates.
        Dim result As Boolean = False

        Dim resultModel As com_service.clsCmdResInfo = Nothing

        For Each tstr11 As String In arList
            pbLogWriter.writeDebug("deleteImgFiles : File=" & tstr11)
            commonLogic.sendDummyCommand()
            System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
            ' Uses the same "****" replacement as the backup, with FT040 instead of FT110.
            resultModel = comServiceHelper.doCommand("FT040splice_cap/****".Replace("****", tstr11), Nothing, Nothing, Nothing, Nothing, "0")
            checkSerialComResult(resultModel)
        Next

        result = True
        Return result
    End Function

#End Region

#Region "新更新方法「SendFile指定アップデート」に対する項目の確認"

    ''' <summary>
    ''' 新更新方法「SendFile指定アップデート」に対する項目の確認
    ''' </summary>
    ''' <param name="fname">アップデートファイル</param>
    ''' <param name="toDir">融着機のフォルダ</param>
    ''' <returns>エラーコード、0なら正常</returns>
    ''' <remarks></remarks>
    Private Function checkSendFile(ByVal fname As String, ByVal toDir As String) As Integer

        ' Checks a file listed in SettingSendFile.bin before sending it. The codes are 0 for OK,
        ' 10 for a missing file, 21–26 for png, 31–33 for bmp, 41–43 for gif, and 50 for a name
        ' that is too long.
        Dim result As Integer = 0
        Dim logStr As String = ""

        If Not File.Exists(fname) Then
            '指定されたファイルが存在しない
            logStr = "CheckSendFile() Error(1) fname=" & fname
            pbLogWriter.writeWarning(logStr)
            result = 10
            Return result
        End If

        Dim ext As String
        'ファイル拡張子の確認
        ext = Path.GetExtension(fname)
        ' The extension comparison ignores case. Any other extension skips the content checks and
        ' goes straight to the length check.
        If ext.ToUpper = ".PNG" Then
            result = CheckPngFile(fname)
        ElseIf ext.ToUpper = ".BMP" Then
            result = CheckBmpFile(fname)
        ElseIf ext.ToUpper = ".GIF" Then
            result = CheckGifFile(fname)
        End If

        ' A non-zero Integer is treated as True, so any code from the format checks is returned at
        ' once.
        If result Then
            'ここでエラーの場合そのまま戻す
            Return result
        End If

        'ファイル名の長さの確認

        If toDir = "" AndAlso System.Text.Encoding.GetEncoding("Shift-JIS").GetByteCount(Path.GetFileName(fname)) > 50 Then

            ' Length rule: the Shift-JIS byte count of the file name, or of TODIR & "\" & name,
            ' must not exceed 50. For example, TODIR "img" with "logo.png" counts 12 bytes, while
            ' 26 full-width characters count 52 and give 50.
            logStr = "CheckSendFile() Error(2) fname=" & System.IO.Path.GetFileName(fname)
            pbLogWriter.writeWarning(logStr)
            result = 50
            Return result

        ElseIf toDir <> "" AndAlso System.Text.Encoding.GetEncoding("Shift-JIS").GetByteCount(toDir & "\" & Path.GetFileName(fname)) > 50 Then
            logStr = "CheckSendFile() Error(3) toDir =" & toDir & ", fname=" & System.IO.Path.GetFileName(fname)
            pbLogWriter.writeWarning(logStr)
            result = 50
            Return result

        End If

        Return result

    End Function

#End Region

#Region "PNGファイルの確認"

    ''' <summary>
    ''' checkSendFile() 内で使用するための関数
    ''' </summary>
    ''' <param name="fname">ファイル名指定</param>
    ''' <returns>エラーコード、0なら正常</returns>
    ''' <remarks></remarks>
    Private Function CheckPngFile(ByVal fname As String) As Integer
        ' Checks that a png starts with the signature, then an IHDR chunk of length 13 whose CRC
        ' matches. It returns 0 or one code from 21 to 26.
        Dim result As Integer = 0       'エラーコード
        Dim ErrorCode As Integer = 0    'エラーコード
        Dim logStr As String = ""       'デバグ文字列

        Dim buff(32) As Byte            '読み込みバッファ（IHDRチャンク内容付きで最大33バイト）
        Dim readSize As Integer = 0     'データ読み込みサイズ

        '<PNG file signature> の確認
        '!/*************************************************
        '! 89 50 4E 47 0D 0A 1A 0A だった場合
        Dim sig() As Byte
        Dim IhdrLength() As Byte
        Dim IhdrType() As Byte

        ' FileShare.None makes the open fail if another process has the file open. Only the first
        ' 33 bytes are read.
        Using strm As New FileStream(fname, FileMode.Open, FileAccess.Read, FileShare.None)

            readSize = strm.Read(buff, 0, buff.Length)

        End Using

        With Me
            sig = {&H89, &H50, &H4E, &H47, &HD, &HA, &H1A, &HA} 'PNGデータのシグネチャ

            ' Fewer than 8 bytes returns 21 before any comparison.
            If readSize < 8 Then
                logStr = "CheckPngFile() Error(1) <PNG file signature> " _
                                           & "readSize=" & readSize _
                                           & " fname=" & fname
                pbLogWriter.writeWarning(logStr)
                ErrorCode = &H15    '21
                result = ErrorCode
                Return result
            End If

            ' The first differing byte of the signature returns 22 and logs its index.
            For i As Integer = 0 To sig.Length - 1
                If Not sig(i).Equals(buff(i)) Then
                    logStr = "CheckPngFile() Error(2) <PNG file signature> NG Byte idx=" & i _
                                           & " hex=" & Hex(buff(i)).PadLeft(2, "0"c) _
                                           & " fname=" & fname
                    pbLogWriter.writeWarning(logStr)
                    ErrorCode = &H16    '22
                    result = ErrorCode
                    Return result
                End If
            Next

            '<IHDR Chunk> チャンクタイプの確認
            '!/*************************************************
            '! Length=13 Type='IHDR' の場合
            IhdrLength = {&H0, &H0, &H0, &HD}
            IhdrType = {&H49, &H48, &H44, &H52}
            ' The header needs 33 bytes: signature 8, chunk length 4, type 4, data 13 and CRC 4.
            If readSize < 8 + 4 + 4 + 13 + 4 Then
                logStr = "CheckPngFile() Error(3) <IHDR Chunk> " _
                                           & "readSize=" & readSize _
                                           & " fname=" & fname
                pbLogWriter.writeWarning(logStr)
                ErrorCode = &H17    '23
                result = ErrorCode
                Return result
            End If

            ' The chunk length bytes follow the signature at offset 8; a mismatch returns 24.
            For i As Integer = 0 To IhdrLength.Length - 1
                If Not IhdrLength(i).Equals(buff(8 + i)) Then
                    logStr = "CheckPngFile() Error(4) <IHDR Chunk:Length> NG Byte idx=" & i _
                                           & " hex=" & Hex(buff(8 + i)).PadLeft(2, "0"c) _
                                           & " fname=" & fname
                    pbLogWriter.writeWarning(logStr)
                    ErrorCode = &H18    '24
                    result = ErrorCode
                    Return result
                End If
            Next

            ' The chunk type bytes follow at offset 12; a mismatch returns 25.
            For i As Integer = 0 To IhdrType.Length - 1
                If Not IhdrType(i).Equals(buff(8 + 4 + i)) Then
                    logStr = "CheckPngFile() Error(5) <IHDR Chunk:Type> NG Byte idx=" & i _
                                           & " hex=" & Hex(buff(8 + 4 + i)).PadLeft(2, "0"c) _
                                           & " fname=" & fname
                    pbLogWriter.writeWarning(logStr)
                    ErrorCode = &H19    '25
                    result = ErrorCode
                    Return result
                End If
            Next

            '<IHDR Chunk> CRC32の確認
            '!/*************************************************
            Dim crcData(16) As Byte
            ' Takes the 17 bytes from offset 12, i.e. the 4 type bytes plus 13 data bytes. That is
            ' the span a PNG chunk CRC covers.
            For i As Integer = 0 To 16
                crcData(i) = buff(12 + i)
            Next
            ' The computed CRC is padded to 8 characters so it can be compared as text.
            Dim crc32_calc As String = modUtil.update_crc(crcData, 17)
            crc32_calc = crc32_calc.PadLeft(8, "0"c)

            Dim crc32_diff As String = ""
            ' The stored CRC at bytes 29–32 is turned into two hex digits per byte, in file order.
            For i As Integer = 0 To 3
                crc32_diff = crc32_diff & Hex(buff(29 + i)).PadLeft(2, "0"c)
            Next

            pbLogWriter.writeDebug("CheckPngLogoFile() crc32_calc=" & crc32_calc _
                                           & " crc32_diff=" & crc32_diff _
                                           & " fname=" & fname)
            ' A text mismatch between stored and computed CRC returns 26.
            If Not crc32_calc = crc32_diff Then
                logStr = "CheckPngFile() Error(6) <IHDR Chunk:CRC> " _
                                           & "crc32=" & crc32_diff _
                                           & " crc32_calc=" & crc32_calc _
                                           & " fname=" & fname
                pbLogWriter.writeWarning(logStr)
                ErrorCode = &H1A    '26
                result = ErrorCode
                Return result

            End If

            Return result

        End With

    End Function

#End Region

#Region "BMPファイルの確認"

    ''' <summary>
    ''' checkSendFile() 内で使用するための関数
    ''' </summary>
    ''' <param name="fname">ファイル名指定</param>
    ''' <returns>エラーコード、0なら正常</returns>
    ''' <remarks></remarks>
    Private Function CheckBmpFile(ByVal fname As String) As Integer
        ' Checks that a bmp starts with the two type bytes and that its header size field equals
        ' the real file length. Returns 0 or 31–33.
        Dim result As Integer = 0       'エラーコード
        Dim ErrorCode As Integer = 0    'エラーコード
        Dim logStr As String = ""       'デバグ文字列

        Dim buff(13) As Byte            '読み込みバッファ
        Dim readSize As Integer = 0     'データ読み込みサイズ

        Dim bfSize As Integer
        Dim fileSize As Long

        '<BMP file type> の確認
        '!/*************************************************
        '! 42 4D('BM') だった場合
        Dim bmptype() As Byte

        ' Reads only the 14-byte file header, with the same exclusive open as the png check.
        Using strm As New FileStream(fname, FileMode.Open, FileAccess.Read, FileShare.None)

            readSize = strm.Read(buff, 0, buff.Length)

        End Using

        bmptype = {&H42, &H4D}  'BMPデータ

        ' Fewer than 14 bytes returns 31.
        If readSize < 14 Then
            logStr = "CheckBmpFile() Error(1) <BMP file type> " _
                           & "readSize=" & readSize _
                           & " fname=" & fname
            pbLogWriter.writeWarning(logStr)
            ErrorCode = &H1F    '31
            result = ErrorCode
            Return result
        End If

        ' A wrong type byte returns 32.
        For i As Integer = 0 To bmptype.Length - 1
            If Not bmptype(i).Equals(buff(i)) Then
                logStr = "CheckBmpFile() Error(2) <BMP file type> NG Byte idx=" & i _
                                           & " hex=" & Hex(buff(i)).PadLeft(2, "0"c) _
                                           & " fname=" & fname
                pbLogWriter.writeWarning(logStr)
                ErrorCode = &H20    '32
                result = ErrorCode
                Return result
            End If
        Next

        'bfSizeと実ファイルサイズの確認
        '!/*************************************************
        '! bfsize = fileSize
        bfSize = modBinaryUtil.getIntFromBytes(buff, 2, True)
        ' bfSize is the integer at offset 2 as returned by getIntFromBytes. It must equal the real
        ' file length, so a truncated copy, for example, returns 33.
        Dim fi As New System.IO.FileInfo(fname)
        fileSize = fi.Length
        If Not bfSize = fileSize Then
            logStr = "CheckBmpFile() Error(3) <BMP file size> " _
                                           & "fileSize=" & fileSize _
                                           & " bfSize=" & bfSize _
                                           & " fname=" & fname
            pbLogWriter.writeWarning(logStr)
            ErrorCode = &H21    '33
            result = ErrorCode
            Return result
        End If

        Return result

    End Function

#End Region

#Region "アップロードするGIFファイルの確認"

    ''' <summary>
    ''' checkSendFile() 内で使用するための関数
    ''' </summary>
    ''' <param name="fname">ファイル名指定</param>
    ''' <returns>エラーコード、0なら正常</returns>
    ''' <remarks></remarks>
    Private Function CheckGifFile(ByVal fname As String) As Integer
        ' Checks that a gif starts with either allowed header and ends with the trailer byte.
        ' Returns 0 or 41–43.
        Dim result As Integer = 0       'エラーコード
        Dim ErrorCode As Integer = 0    'エラーコード
        Dim logStr As String = ""       'デバグ文字列

        Dim buff(5) As Byte            '読み込みバッファ
        Dim readSize As Integer = 0     'データ読み込みサイズ

        '<GIF file type> の確認
        '!/***********************************
        '! 'GIF87a' または 'GIF89a'
        Dim giftype87a() As Byte
        Dim giftype89a() As Byte

        Using strm As New FileStream(fname, FileMode.Open, FileAccess.Read, FileShare.None)

            readSize = strm.Read(buff, 0, buff.Length)

        End Using

        giftype87a = {&H47, &H49, &H46, &H38, &H37, &H61}  'GIF '87'データ
        giftype89a = {&H47, &H49, &H46, &H38, &H39, &H61}  'GIF '89'データ

        ' Fewer than 6 bytes returns 41, which also covers an empty file before the end check.
        If readSize < 6 Then
            logStr = "CheckGifFile() Error(1) <GIF file type> " _
                           & "readSize=" & readSize _
                           & " fname=" & fname
            pbLogWriter.writeWarning(logStr)
            ErrorCode = &H29    '41
            result = ErrorCode
            Return result
        End If

        Dim i As Integer = 0
        Dim NG As Boolean = False
        ' The 87a header is tried first and the 89a header only if it fails. NG stays True only
        ' when both differ, which returns 42.
        For i = 0 To giftype87a.Length - 1
            If Not giftype87a(i).Equals(buff(i)) Then
                NG = True
                Exit For
            End If
        Next
        ' NG is reset before the second comparison, so only the 89a result decides.
        If (NG) Then

            NG = False
            For i = 0 To giftype89a.Length - 1
                If Not giftype89a(i).Equals(buff(i)) Then
                    NG = True
                    Exit For
                End If
            Next
        End If

        ' The log line shows the six header bytes as hex.
        If (NG) Then
            logStr = "CheckGifFile() Error(2) <GIF file header> [" _
                           & System.BitConverter.ToString(buff) & "] fname=" & fname
            pbLogWriter.writeWarning(logStr)
            ErrorCode = &H2A    '42
            result = ErrorCode
            Return result

        End If

        Dim endbuf(0) As Byte
        Dim endCode As Byte

        ' The file is opened a second time to read its final byte.
        Using strm As New FileStream(fname, FileMode.Open, FileAccess.Read, FileShare.None)

            ' The stream starts at position 0, so seeking Length-1 from Current lands on the last
            ' byte.
            strm.Seek(strm.Length - 1, SeekOrigin.Current)
            readSize = strm.Read(endbuf, 0, 1)

        End Using

        'GIFファイルの終端 3B
        endCode = &H3B
        ' A last byte other than the trailer returns 43.
        If Not endCode = endbuf(0) Then
            logStr = "CheckGifFile() Error(3) <GIF file end> [" & System.BitConverter.ToString(endbuf) & "] fname=" & fname
            pbLogWriter.writeWarning(logStr)
            ErrorCode = &H2B    '43
            result = ErrorCode
            Return result
        End If

        Return result

    End Function

#End Region

#Region "シリアルポートコマンド応答チェック処理 S4C以外"

    ''' <summary>
    ''' Returns silently only for an OK result; every other outcome throws a
    ''' software-update-specific clsMainteAppException. Transport states are checked first, then the
    ''' error kind taken from the reply text.
    ''' </summary>
    Protected Sub checkSerialComResult_forSoftwareUpdate(ByVal result As com_service.clsCmdResInfo)
        '通信エラーなし true
        If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            Return
        End If

        '融着機ステータス異常（年.5以降）true
        If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.FUSION_SPLICER_STATUS_BUSY Then
            ' Busy, I/O error and timeout each map to their own message.
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY_SOFTWAREUPDATE)
        End If

        'シリアルポートI/Oエラーtrue
        If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.SERIAL_COM_IO_ERROR Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_IO_ERROR_SOFTWAREUPDATE)
        End If

        'シリアルポートタイムアウトエラーtrue
        If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.SERIAL_COM_TIMEOUT Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_TIMEOUT_SOFTWAREUPDATE) 'タイムアウトは応答なし
        End If

        'コマンド応答異常
        If result.result = 8 Then
            ' A result value of 8 has its own command-response message.
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE_COMMAND)
        End If

        ' The error kind is characters 4–6 of the reply. For example, "FT10E03" gives "E03".
        Dim errKind As String = ""
        ' Replies shorter than 7 characters leave the error kind empty unless the fallback below
        ' applies.
        If result.resText.Length >= 7 Then
            errKind = result.resText.Substring(4, 3)
        ElseIf result.resText = "" AndAlso result.errMsg.Contains("Result error => ") Then
            ' With an empty reply, an errMsg containing "Result error => " supplies the text
            ' instead, with the same offsets.
            errKind = result.errMsg.Replace("Result error => ", "")
            ' The fallback text also needs at least 7 characters, or it is compared as a whole.
            If errKind.Length >= 7 Then
                errKind = errKind.Substring(4, 3)
            End If
        End If

        'E01, E02    フォーマットエラー（該当パラメータがセットされていない）
        '            SC03（発熱開始温度0.5℃刻み設定）
        If errKind.Equals("E01") OrElse errKind.Equals("E02") Then
            'SC02, SC03 追加
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE.Replace("XX", ERR_NO_5))
        End If

        'E03         コマンド名で完結していない不適当なフォーマット
        If errKind.Equals("E03") Then
            ' E01, E02 and E03 all map to serial error 05.
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE.Replace("XX", ERR_NO_5))
        End If

        'E99         強制中断
        If errKind.Equals("E99") Then
            ' E99 maps to serial error 99.
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE.Replace("XX", ERR_NO_99))
        End If

        ' Any other kind, including an empty one, gives the generic other-error message.
        Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE_OTHER)
    End Sub

#End Region

End Class
