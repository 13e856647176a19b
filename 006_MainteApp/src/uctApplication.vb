' Uploads a connected splicer's settings, splice data, error log, images and logs to the center
' server, and sets the splicer clock from the server's time. Two BackgroundWorkers run the
' uploads. bgwUpload runs a fixed four-step sequence. bgwUpload_T72C_Z2C runs a confirmed sequence
' whose steps report PRGRESS_PER stages, and the ProgressChanged handler turns these into per-item
' status labels. Each step sends a command through comServiceHelper, converts or zips the result
' in the temp folder and posts it with remoteServiceHelper.clientInfo; it throws on a bad serial
' or server result, so the RunWorkerCompleted handlers report every failure. Time sync reads the
' server time, then sends MM60 with that time and UD00 with the local clock.
Imports com_service
Imports remote_service
Imports common.modBillion
Imports System.ComponentModel
Imports System.IO.Path
Imports System.IO
Imports System.Text.RegularExpressions
Imports Ionic.Zip
Imports System.Text
Imports Ionic.Zlib
Imports common
Imports Microsoft.VisualBasic.FileIO

Public Class uctApplication
    Inherits uctBase

    ''' <summary>
    ''' Position and total of the file being fetched in the image or log download loops. The worker
    ''' writes them before each ReportProgress, and the ProgressChanged handler reads them to fill
    ''' the X and Y placeholders of the progress label.
    ''' </summary>
    Private DisplayImageProgressIndex As Integer = 0
    Private DisplayImageProgressListCount As Integer = 0
    ''' <summary>
    ''' Source of the received and total byte counts that timerFileCmd_Tick writes to the status bar
    ''' while splice data is being received.
    ''' </summary>
    Private comFs As New clsComFusionSplicer(Nothing)


    ''' <summary>
    ''' Stage numbers passed to ReportProgress by the T72 sequences.
    ''' bgwUpload_T72C_Z2C_ProgressChanged matches them against the same numbers written as literals
    ''' in its Select Case, so changing a value here needs the matching Case changed too.
    ''' </summary>
    Public Enum PRGRESS_PER
        START = 5
        SPST = 20
        SPST_RECV_START = 30
        SPST_RECV_END = 35
        SPDT = 40
        ERLG = 60
        IMGHT_FLGET = 70
        IMGHT_UPLOAD = 75
        IMGHT = 80
        LOG_FLGET = 85
        LOG_UPLOAD = 88
        LOG = 90
    End Enum

    '******************************************************************************
    ' 機能:   
    ' 引数:   frm frmMainteApp
    '　　　　Command String
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Public Sub New(ByVal _frm As frmMainteApp)

        ' この呼び出しは、デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        frm = _frm
        ' The Idle handler clears the shared _IsEventProcessing flag. btnTimeSync_Click uses that
        ' flag to drop clicks that arrive before the message loop next goes idle.
        AddHandler Application.Idle, AddressOf Me.Application_Idle
        ' イベント処理追加

        AddHandler btnUpload.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnUploadAllInfo_Click, sender, e, True)
        ' The radio buttons and the check box are wired on Click, not CheckedChanged. The Checked
        ' values restored from settings at the end of this constructor therefore do not run these
        ' handlers and do not write the settings back.
        AddHandler radPermit.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf radPermitCenterService_CheckedChanged, sender, e, False)
        AddHandler radDeny.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf radDisallowCenterService_CheckedChanged, sender, e, False)
        AddHandler btnTimeSync.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnTimeSync_Click, sender, e, False)
        AddHandler chkAutoMode.Click, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf chkAutoMode_CheckedChanged, sender, e, False)
        AddHandler btnUpload_T72_Z2C.Click, Sub(sender As Object, e As EventArgs) buttonCommonProc(AddressOf btnUploadAllInfo_T72_Z2C_Click, sender, e, True)
        ' Each tick refreshes the received byte count in the status bar. Progress stages 30 and 35
        ' start and stop the timer around the splice data download.
        AddHandler timerFileCmd.Tick, Sub(sender As Object, e As EventArgs) eventCommonProc(AddressOf timerFileCmd_Tick, sender, e, False)


        ' Add any initialization after the InitializeComponent() call.
        '表示内容の初期化
        lblImportant.Text = My.Resources.APPLICATION_LBL_IMPORTANT
        lblUpload.Text = My.Resources.APPLICATION_LBL_UPLOAD
        lblUploadDetail.Text = My.Resources.APPLICATION_LBL_UPLOAD_FILE_DETAIL
        radPermit.Text = My.Resources.APPLICATION_RAD_PERMIT
        radDeny.Text = My.Resources.APPLICATION_RAD_DENY
        gpbImportant.Text = My.Resources.APPLICATION_GPB_IMPORTANT
        gpbUpload.Text = My.Resources.APPLICATION_GPB_UPLOAD
        btnUpload.Text = My.Resources.APPLICATION_BTN_UPLOAD
        btnTimeSync.Text = My.Resources.APPLICATION_BTN_TIME_SYNC
        chkAutoMode.Text = My.Resources.APPLICATION_CHK_AUTOMODE
        gpbSyncServer.Text = My.Resources.APPLICATION_GPB_SYNC_TIME
        lblSynchronized.Text = My.Resources.APPLICATION_LBL_SYNCHRONIZED
        gpbUpload_T72_Z2C.Text = My.Resources.APPLICATION_GPB_UPLOAD
        btnUpload_T72_Z2C.Text = My.Resources.APPLICATION_BTN_UPLOAD
        lblUpload_T72_Z2C.Text = My.Resources.APPLICATION_LBL_UPLOAD
        lblUploadDetail_T72_Z2C.Text = My.Resources.APPLICATION_LBL_UPLOAD_FILE_DETAIL

        ' Clears every per-item status label, hides the image sub-label and leaves the byte-count
        ' timer stopped before the screen is first shown.
        InitProgress()

        ' The T72 sequences rely on progress reports to update labels and the timer. They also
        ' rely on cancellation support for the CancellationPending checks between commands.
        bgwUpload_T72C_Z2C.WorkerReportsProgress = True
        bgwUpload_T72C_Z2C.WorkerSupportsCancellation = True


        ' Must run after the resource texts are set, because it only changes visibility and
        ' position.
        LayoutInit()

        ' Restores the saved auto-mode and center-service choices. When the service is denied, the
        ' sync button starts disabled.
        Dim mainteAppStatusInfo As clsSettingInfo.clsMainteAppStatusInfo _
            = settingInfoAccessHelper.getMainteAppStatusInfo()
        chkAutoMode.Checked = mainteAppStatusInfo.syncTimeAutoMode
        If mainteAppStatusInfo.centerServicePermission Then
            radPermit.Checked = True
        Else
            radDeny.Checked = True
            btnTimeSync.Enabled = False
        End If
    End Sub

    '******************************************************************************
    ' 機能:   Private Shared _IsEventProcessing As Boolean
    ' 引数:   None
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************

    ''描画処理中フラグ
    Private Shared _IsEventProcessing As Boolean = False


    '******************************************************************************
    ' 機能:   LayoutInit
    ' 引数:   None
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub LayoutInit()

        ' The T72 group starts hidden and is placed exactly over gpbUpload, so one group can be
        ' shown in place of the other without moving anything.
        gpbUpload.Visible = True

        gpbUpload_T72_Z2C.Visible = False
        gpbUpload_T72_Z2C.Top = gpbUpload.Top
        gpbUpload_T72_Z2C.Left = gpbUpload.Left

    End Sub

    '******************************************************************************
    ' 機能:   LayoutInit_GpbUpload_T72_Z2C
    ' 引数:   None
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private _isUpdLog As Boolean = False
    ''' <summary>
    ''' Decides whether the T72 sequences fetch the splicer logs and whether the log status label is
    ''' shown. Set it before calling LayoutInit_GpbUpload_T72_Z2C and before starting an upload.
    ''' </summary>
    Property isUpdLog() As Boolean
        Get
            Return _isUpdLog
        End Get
        Set(ByVal value As Boolean)
            _isUpdLog = value
        End Set
    End Property
    ''' <summary>
    ''' With logs on, appends the log line to the detail text, shows the log status label and puts
    ''' the image sub-label 100 pixels to its right. With logs off, hides the log label and puts the
    ''' sub-label 102 pixels below and 15 to the right of the detail text. The text is appended, not
    ''' replaced, on each call with isUpdLog set.
    ''' </summary>
    Sub LayoutInit_GpbUpload_T72_Z2C()
        If Me.isUpdLog = True Then
            Me.lblUploadDetail_T72_Z2C.Text += vbCrLf + My.Resources.APPLICATION_LBL_UPLOAD_FILE_DETAIL_LOG
            Me.lblUploadDetailProgressLog.Visible = True
            Me.lblUploadDetailProgressImg_sub.Top = Me.lblUploadDetailProgressLog.Top
            Me.lblUploadDetailProgressImg_sub.Left = Me.lblUploadDetailProgressLog.Left + 100
        Else
            Me.lblUploadDetailProgressLog.Visible = False
            Me.lblUploadDetailProgressImg_sub.Top = Me.lblUploadDetail_T72_Z2C.Top + 102
            Me.lblUploadDetailProgressImg_sub.Left = Me.lblUploadDetail_T72_Z2C.Left + 15
        End If

    End Sub
    '******************************************************************************
    ' 機能:   btnUploadAllInfo_Click
    ' 引数:   None
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub btnUploadAllInfo_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' A click while the worker is running is ignored rather than queued.
        If Not bgwUpload.IsBusy Then
            ' Start the asynchronous operation.
            bgwUpload.RunWorkerAsync()
        End If
    End Sub
    '76専用
    '******************************************************************************
    ' 機能:   btnUploadAllInfo_T72_Z2C_Click
    ' 引数:   None
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub btnUploadAllInfo_T72_Z2C_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' The side menu is disabled for the whole run. The T72 RunWorkerCompleted handler
        ' re-enables it in its Finally block, so it comes back on success, cancel and error alike.
        If Not bgwUpload_T72C_Z2C.IsBusy Then
            frm.changeEnableSidemenu(False)
            ' Clears the labels of any earlier run before the first progress report arrives.
            Me.InitProgress()
            ' Start the asynchronous operation.
            bgwUpload_T72C_Z2C.RunWorkerAsync()
        End If
    End Sub
    '******************************************************************************
    ' 機能:   radPermitCenterService_CheckedChanged
    ' 引数:   None
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub radPermitCenterService_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Stores the Permit button's state and then recomputes whether the sync button may be
        ' enabled.
        settingInfoAccessHelper.setCenterServicePermission(Me.radPermit.Checked)
        setSyncTimeButton()
    End Sub
    '******************************************************************************
    ' 機能:   radDisallowCenterService_CheckedChanged
    ' 引数:   None
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub radDisallowCenterService_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Checking Deny stores False, so both radio handlers store the same permission for the
        ' same selection.
        settingInfoAccessHelper.setCenterServicePermission(Me.radDeny.Checked = False)
        setSyncTimeButton()
    End Sub
    '******************************************************************************
    ' 機能:   chkAutoMode_CheckedChanged
    ' 引数:   None
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub chkAutoMode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Only stores the flag. Nothing else in this code reads it back.
        settingInfoAccessHelper.setAutoMode(Me.chkAutoMode.Checked)
    End Sub

    Private Sub timerFileCmd_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Appends the counts as "[received/total]" to the receiving text, for example "
        ' [2048/8192]" with 2048 of 8192 bytes received.
        frm.msgProgressBar(My.Resources.COMMON_TSL_SPDT_RECEIVING + " [" + CStr(comFs.getFileRecvRecvSize()) + "/" + CStr(comFs.getFileRecvTotalSize()) + "]")

    End Sub
    '******************************************************************************
    ' 機能:   bgwUpload_DoWork
    ' 引数:   None
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub bgwUpload_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles bgwUpload.DoWork

        ' Called first, so the My.Resources strings read by the upload steps on this worker thread
        ' are looked up after the configured language has been applied.
        setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo().language)

        frm.startProgressBar(My.Resources.COMMON_TSL_UPLOADING)

        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        ' Exceptions from the steps are not caught here. BackgroundWorker hands them to
        ' bgwUpload_RunWorkerCompleted as e.Error.
        Call uploadAllInformation(worker, e)
    End Sub
    '******************************************************************************
    ' 機能:   bgwUpload_RunWorkerCompleted
    ' 引数:   None
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub bgwUpload_RunWorkerCompleted(ByVal sender As Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
    Handles bgwUpload.RunWorkerCompleted
        Try
            ' A clsMainteAppException carries a message meant for the user and shows it. Any other
            ' exception shows the generic undefined-error text. Both are logged. Cancellation and
            ' normal completion show nothing here, because the success box is shown by the worker
            ' itself.
            If (e.Error IsNot Nothing) Then
                If (TypeOf e.Error Is clsMainteAppException) Then
                    ' ロジックエラー
                    pbLogWriter.writeError(e.Error)
                    common.modUtil.showErrMsgbox(frm, e.Error.Message, _
                                              My.Resources.COMMON_MSG_ERR_CAPTION, e.Error)
                ElseIf (TypeOf e.Error Is Exception) Then
                    ' 未定義エラー
                    pbLogWriter.writeError(e.Error)
                    common.modUtil.showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, _
                                              My.Resources.COMMON_MSG_ERR_CAPTION, e.Error)
                End If
            Else
                If e.Cancelled = True Then
                    ' The user canceled the operation.
                Else
                    ' The operation completed normally.

                End If
            End If
        Catch ex As Exception
            ' A failure while reporting is only logged, so the Finally block still stops the
            ' progress bar.
            pbLogWriter.writeError(ex)
        Finally
            ' Runs on every outcome, including a failure in the error display itself.
            frm.stopProgressBar()
        End Try
    End Sub


    '******************************************************************************
    ' 機能:   bgwUpload_T72C_Z2C_DoWork
    ' 引数:   None
    '
    ' 機能説明  T72用
    '       
    ' 備考:   none
    '******************************************************************************
    Private Sub bgwUpload_T72C_Z2C_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) _
        Handles bgwUpload_T72C_Z2C.DoWork

        ' The language is applied to the worker thread before any resource text is read, as in
        ' bgwUpload_DoWork.
        setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo().language)

        frm.startProgressBar(My.Resources.COMMON_TSL_UPLOADING)

        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

        ' is72M selects the sequence in which isUpdSpdt can skip the splice data. Any other model
        ' runs the sequence that always asks for splice data.
        If frm.is72M = True Then
            Call uploadAllInformationFor_T72M(worker, e)
        Else
            Call uploadAllInformationFor_T72C_Z2C(worker, e)
        End If

    End Sub
  

    '******************************************************************************
    ' 機能:   bgwUpload_T72C_Z2C_ProgressChanged
    ' 引数:   None
    '
    ' 機能説明　T72用
    ' 備考:   none
    '******************************************************************************
    Private Sub bgwUpload_T72C_Z2C_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles bgwUpload_T72C_Z2C.ProgressChanged

        Try
            ' The percentage is used only as a stage number (see PRGRESS_PER), not as a real
            ' percentage.
            Dim perInfo As Integer = e.ProgressPercentage
            Dim successFlg As Boolean = False
            Try
                ' UserState holds the Boolean passed to ReportProgress. Reports made without one
                ' carry Nothing, which converts to False. A state that cannot convert also ends up
                ' False through the Catch, so these stages show the "none" text.
                successFlg = e.UserState
            Catch ex As Exception
                successFlg = False
            End Try

            Dim uploadingFlge As String = ""
            If successFlg = True Then
                uploadingFlge = My.Resources.APPLICATION_LBL_UPLOADING_OK
            Else
                uploadingFlge = My.Resources.APPLICATION_LBL_UPLOADING_NONE
            End If
            ' Each stage writes OK or none on the item just finished and marks the next item as
            ' uploading. For example, stage 40 with True puts OK on the splice data label and sets
            ' the error log label to uploading.
            Select Case perInfo
                Case 5 '開始
                    Me.lblUploadDetailProgressSpSetting.Text = My.Resources.APPLICATION_LBL_UPLOADING

                Case 20 'スプライス条件
                    Me.lblUploadDetailProgressSpSetting.Text = uploadingFlge

                    Me.lblUploadDetailProgressSpDt.Text = My.Resources.APPLICATION_LBL_UPLOADING
                    frm.msgProgressBar(My.Resources.COMMON_TSL_SPDT_RECEIVING + My.Resources.COMMON_TSL_SPDT_RECEIVING_DOTS)

                Case 30 'スプライスデータ開始
                    ' Stage 30 is reported just before the blocking splice data download, so the
                    ' timer shows the byte count while that download runs.
                    timerFileCmd.Start()
                Case 35 'スプライスデータ終了
                    ' Stage 35 stops the timer and puts the plain uploading text back in the
                    ' status bar.
                    timerFileCmd.Stop()
                    frm.msgProgressBar(My.Resources.COMMON_TSL_UPLOADING)

                Case 40 'スプライスデータ
                    Me.lblUploadDetailProgressSpDt.Text = uploadingFlge

                    Me.lblUploadDetailProgressErLg.Text = My.Resources.APPLICATION_LBL_UPLOADING
                Case 60 'エラー
                    Me.lblUploadDetailProgressErLg.Text = uploadingFlge

                    Me.lblUploadDetailProgressImg.Text = My.Resources.APPLICATION_LBL_UPLOADING
                Case 70 '画像読み込み開始
                    ' Stage 70 is reported once per image file, so the sub-label is refreshed for
                    ' every download.
                    Me.lblUploadDetailProgressImg_sub.Visible = True

                    Dim tmpStr As String = My.Resources.APPLICATION_LBL_UPLOADING_FLGET
                    ' Every "X" becomes the current index and every "Y" the file count. For
                    ' example, the third of 12 files gives 3 and 12.
                    tmpStr = tmpStr.Replace("X", DisplayImageProgressIndex).Replace("Y", DisplayImageProgressListCount)
                    Me.lblUploadDetailProgressImg_sub.Text = tmpStr
                Case 75 '画像読み込み終了　→　画像書き込み開始
                    Me.lblUploadDetailProgressImg_sub.Visible = True
                    Me.lblUploadDetailProgressImg_sub.Text = My.Resources.APPLICATION_IMAGES_UPLOAD

                Case 80 'スプライス画像　操作結果
                    ' The sub-label is hidden again once the image result is known, so the log
                    ' stages can reuse it.
                    Me.lblUploadDetailProgressImg_sub.Visible = False
                    Me.lblUploadDetailProgressImg.Text = uploadingFlge


                    ' The log label is set to uploading only when logs will be fetched, because it
                    ' is hidden otherwise.
                    If isUpdLog Then
                        Me.lblUploadDetailProgressLog.Text = My.Resources.APPLICATION_LBL_UPLOADING

                    End If


                Case 85 'ログ読み込み開始

                    Me.lblUploadDetailProgressImg_sub.Visible = True
                    ' The log stages reuse the same index and count fields, which
                    ' uploadLogs_T72C_Z2C resets before its loop.
                    Dim tmpStr As String = My.Resources.APPLICATION_LBL_UPLOADING_FLGET_LOG
                    tmpStr = tmpStr.Replace("X", DisplayImageProgressIndex).Replace("Y", DisplayImageProgressListCount)
                    Me.lblUploadDetailProgressImg_sub.Text = tmpStr
                Case 88 'ログ読み込み終了　→　ログ書き込み開始
                    Me.lblUploadDetailProgressImg_sub.Visible = True
                    Me.lblUploadDetailProgressImg_sub.Text = My.Resources.APPLICATION_IMAGES_UPLOAD

                Case 90 'ログ　操作結果
                    Me.lblUploadDetailProgressImg_sub.Visible = False
                    ' Stage 90 is reported only when isUpdLog is set, so the log label is not
                    ' updated otherwise.
                    Me.lblUploadDetailProgressLog.Text = uploadingFlge

            End Select
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles the end of a T72 run in the same way as bgwUpload_RunWorkerCompleted, then resets
    ''' the screen for the next run.
    ''' </summary>
    Private Sub bgwUpload_T72C_Z2C_RunWorkerCompleted(ByVal sender As Object, _
    ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
    Handles bgwUpload_T72C_Z2C.RunWorkerCompleted
        Try
            ' A thrown step error arrives here as e.Error. A clsMainteAppException shows its own
            ' message, and anything else shows the generic text.
            If (e.Error IsNot Nothing) Then
                If (TypeOf e.Error Is clsMainteAppException) Then
                    ' ロジックエラー
                    pbLogWriter.writeError(e.Error)
                    common.modUtil.showErrMsgbox(frm, e.Error.Message, _
                                              My.Resources.COMMON_MSG_ERR_CAPTION, e.Error)
                ElseIf (TypeOf e.Error Is Exception) Then
                    ' 未定義エラー
                    pbLogWriter.writeError(e.Error)
                    common.modUtil.showErrMsgbox(frm, My.Resources.COMMON_MSG_ERR_UNDEFINED, _
                                              My.Resources.COMMON_MSG_ERR_CAPTION, e.Error)
                End If
            Else
                If e.Cancelled = True Then
                    ' The user canceled the operation.
                Else
                    ' The operation completed normally.

                End If
            End If
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally
            ' Clears all per-item labels and stops the timer right after each run, whatever the
            ' outcome, and re-enables the side menu that the click handler disabled.
            Me.InitProgress()

            frm.stopProgressBar()
            frm.changeEnableSidemenu(True)
        End Try
    End Sub
    '******************************************************************************
    ' 機能:   btnTimeSync_Click
    '         Change Focus Button click
    ' 引数:   なし
    '
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Protected Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        ' The only place the flag is cleared. It is cleared on the first idle after any click,
        ' whether or not the sync has finished.
        _IsEventProcessing = False
    End Sub
    Private Sub btnTimeSync_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Drops a second click that arrives before the application has gone idle since the last
        ' accepted one.
        If _IsEventProcessing Then
            Return
        End If
        _IsEventProcessing = True
        ' The button is disabled while the synchronous sync runs. It is enabled again at the end
        ' on both success and failure.
        Me.btnTimeSync.Enabled = False

        Dim msg As String
        Dim caption As String
        ' True makes syncServerTime and SyncSplicer show their own error boxes. This handler only
        ' adds the success box or the failure text in the sync-date area.
        Dim messageType As Boolean = True
        ' False also covers a denied center service. In that case the info box from syncServerTime
        ' is followed by the failure text here.
        If Me.syncServerTime(messageType) = True Then
            msg = My.Resources.COMMAND_MSG_INFO_SPLICER_SYNC_SUCCESS
            caption = My.Resources.COMMON_MSG_INFO_CAPTION


            common.modUtil.showInfoMsgbox(msg, caption)

        Else
            Dim errMsg As String
            errMsg = My.Resources.COMMAND_MSG_ERR_SYNC_FAILED
            frm.setSyncDateMessage(errMsg)
        End If
        Me.btnTimeSync.Enabled = True
    End Sub
    '******************************************************************************
    ' 機能:  syncServerTime
    '   サーバから時間を取得してスプライサの時間を設定する処理
    ' 引数:    
    '          
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Public Function syncServerTime(ByRef msgType As Boolean) As Boolean
        ' Starts False, so every early exit reports failure. Only the two SyncSplicer results can
        ' make it True.
        syncServerTime = False
        Dim caption As String
        Dim errMsg As String = ""

        Dim svDatetime As Date

        Dim baseUrl As String = settingInfoAccessHelper.getFixedMainteAppInfo().baseUrl
        ' Proxy settings are read in any case and blanked further down when the proxy is disabled,
        ' so clsGetServerDateTime receives empty strings then.
        Dim proxy As String = settingInfoAccessHelper.getProxyInfo().proxyUri
        Dim login As String = settingInfoAccessHelper.getProxyInfo().proxyId
        Dim pwd As String = settingInfoAccessHelper.getProxyInfo().proxyPassword
        Dim center As String = ""
        Dim capFlag As String = ""


        ' Checked before any network call. A denied service shows an info box and returns False
        ' without contacting the server or the splicer.
        If Not (canCenterService()) Then
            common.modUtil.showInfoMsgbox(frm, My.Resources.COMMON_MSG_INFO_CENTER_SERVICE_DISALLOWED, My.Resources.COMMON_MSG_INFO_CAPTION)
            Return False
        End If

        If Not (settingInfoAccessHelper.getProxyInfo().proxyEnabled) Then
            proxy = ""
            login = ""
            pwd = ""
        End If

        Try
            Dim getServerDateTimeImpl As New clsGetServerDateTime(baseUrl, proxy, login, pwd)
            ' Any failure to get the server time is logged and, when msgType is True, shown with
            ' the "(3)" suffix. It returns False before any splicer command is sent.
            svDatetime = getServerDateTimeImpl.ServerDateTime(capFlag)
        Catch ex As Exception

            pbLogWriter.writeError(ex)
            If msgType Then

                errMsg = My.Resources.COMMAND_MSG_ERR_GET_TIME_FAILED + "(3)" + vbCrLf + My.Resources.COMMAND_MSG_ERR_RETRY_SYNC
                common.modUtil.showErrMsgbox(errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, ex)
            End If
            Return False
        Finally

        End Try
        ' The server time is shown even if the splicer commands that follow fail.
        Me.lblServerDateTime.Text = svDatetime.ToString()
        ' MM60 時刻修正
        syncServerTime = SyncSplicer("MM60", svDatetime, msgType)
        ' UDO0 更新

        If syncServerTime Then
            ' UD00 is sent only after MM60 succeeded, and it carries the local clock Now rather
            ' than the server time. Its result becomes the function's result.
            syncServerTime = SyncSplicer("UD00", Now, msgType)
        End If

    End Function

    ''' <summary>
    ''' Sends one time command through sendDateTime and maps the returned code. -1 counts as success
    ''' without a message. 0 counts as success and writes the time and success text to the sync-date
    ''' area. Any other code is turned into an exception whose text includes the code. It is logged,
    ''' shown when msgType is True, and makes the function return False.
    ''' </summary>
    Private Function SyncSplicer(ByVal command As String, _
                                   ByVal svDatetime As Date, _
                                   ByVal msgType As Boolean) As Boolean
        Dim errMsg As String
        Dim result As Boolean = False


        Dim caption As String
        Dim msg As String = ""
        errMsg = ""
        Try
            Dim retResult As Integer = Me.sendDateTime(command, svDatetime)
            If retResult = -1 Then  'COM control Error
                ' -1 is kept as success so a future code can use it (see the original Japanese
                ' note). sendDateTime itself starts from 1 or 2.
                result = True '拡張性を残す為にTrue

            ElseIf retResult = 0 Then
                ' The time is formatted with a 24-hour clock. For example, 9:05 in the evening
                ' gives "21:05 " followed by the success text.
                msg = svDatetime.ToString("HH:mm") + " " + My.Resources.COMMAND_MSG_INFO_SYNC_SUCCESS
                frm.setSyncDateMessage(msg)
                result = True


            Else
                ' For example, a failed MM60 returns 1 from sendDateTime and gives the failure
                ' text with "(1)", a line break, then the retry text.
                errMsg = My.Resources.COMMAND_MSG_ERR_SPLICER_SYNC_FAILED + "(" + retResult.ToString() + ")" + vbCrLf
                errMsg += My.Resources.COMMAND_MSG_ERR_RETRY_SYNC
                Throw New Exception(errMsg)
            End If

        Catch ex As Exception

            pbLogWriter.writeError(ex)
            If msgType Then

                ' errMsg holds the text built just before the throw. It is empty when sendDateTime
                ' itself threw.
                common.modUtil.showErrMsgbox(errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, ex)

            End If

        End Try
        Return result

    End Function

    Public Sub cancelProcess()
        ' Requests cancellation of bgwUpload only. Its steps check CancellationPending after each
        ' serial transfer and stop with e.Cancel set.
        If bgwUpload.IsBusy Then
            ' Cancel the asynchronous operation.
            bgwUpload.CancelAsync()
        End If

    End Sub
    '******************************************************************************
    ' 機能:   一式アップロード
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub uploadAllInformation(ByVal worker As BackgroundWorker, _
                                     ByVal e As DoWorkEventArgs)
        ' The center-service check runs on the worker thread before any splicer command. When it
        ' fails, the run ends without an error, so RunWorkerCompleted shows nothing more.
        If Not (canCenterService()) Then
            common.modUtil.showInfoMsgbox(frm, My.Resources.COMMON_MSG_INFO_CENTER_SERVICE_DISALLOWED, My.Resources.COMMON_MSG_INFO_CAPTION)
            Return
        End If

        ' Sent once before the first file command of the sequence.
        commonLogic.sendDummyCommand()

        ' Each step returns False only when cancellation is pending. Errors are thrown instead. So
        ' a False ends the sequence without the completion message, and a throw reaches
        ' RunWorkerCompleted.
        If Not uploadSplicerSettings(worker, e) Then
            Return
        End If
        If Not uploadSpliceData(worker, e) Then
            Return
        End If
        If Not uploadErrorLog(worker, e) Then
            Return
        End If
        If Not uploadImages(worker, e) Then
            Return
        End If

        ' Reached only when all four steps returned True, including steps that found no file and
        ' uploaded nothing.
        common.modUtil.showInfoMsgbox(frm, My.Resources.APPLICATION_MSG_INFO_UPLOAD_ALL_INFO_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)

    End Sub
    '******************************************************************************
    ' 機能:   スプライス条件アップロード
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Function uploadSplicerSettings(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Boolean
        ' Starts True, so both the not-found path and the success path return True. Only the
        ' cancellation path returns False.
        uploadSplicerSettings = True
        ' コマンドを実行する
        Dim cmd As String = "FT01014" '76
        ' The Plus models use FT01015. Every other model uses FT01014.
        If frm.is71CPlus OrElse frm.isZ1CPlus Then
            cmd = "FT01015"
        End If
        Dim cmdResInfo As clsCmdResInfo _
            = comServiceHelper.doCommand(cmd)
        ' A file the splicer does not have is treated as nothing to upload. The step succeeds
        ' without calling the server.
        If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.COM_FILE_NOT_FOUND Then
            Return uploadSplicerSettings
        End If
        ' Any other non-success result throws inside checkSerialComResult, and the sequence stops
        ' there.
        checkSerialComResult(cmdResInfo) ' エラーならExceptionが発生

        ' Checked after the serial transfer and before the server call, so a cancel requested
        ' during the transfer still prevents the upload.
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If

        'サーバに登録する
        Dim clientInfoRes As clsClientInfoModel _
            = remoteServiceHelper.clientInfo(frm, getFileName(cmdResInfo.resFileName), cmdResInfo.resData)
        checkClientInfoResponseStatus(clientInfoRes.resStatus)
        Return uploadSplicerSettings
    End Function
    '******************************************************************************
    ' 機能:   スプライスデータアップロード
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************

    Private Function uploadSpliceData(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Boolean
        uploadSpliceData = True
        Dim cmd As String = ""
        ' The Plus models use FT01016. Every other model uses FT01010. The branch below must use a
        ' parser for the same format.
        If frm.is71CPlus OrElse frm.isZ1CPlus Then
            cmd = "FT01016"
        Else
            cmd = "FT01010" '76
        End If

        Dim cmdResInfo As clsCmdResInfo _
            = comServiceHelper.doCommand(cmd)
        ' As in uploadSplicerSettings, a missing file counts as success with nothing uploaded.
        If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.COM_FILE_NOT_FOUND Then
            Return uploadSpliceData
        End If
        checkSerialComResult(cmdResInfo) ' エラーならExceptionが発生
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If

        Dim spliceDataLogic As New clsSpliceDataLogic

        ' The type string is only consulted when neither Plus flag is set. Because of this order,
        ' a Plus model never reaches the isMassBillion test.
        Dim _fusionSplicerType As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType
        Dim fsTypeLogic As New clsFusionSplicerTypeLogic()

        ' All four branches write to this one temp path, which is then posted. Each run writes the
        ' file again before it is uploaded.
        Dim csvFilePath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "splicedata.csv")
        If frm.is71CPlus Then
            '2017 z プラス

            Dim splicedataInfoAnalyzerPlus As New clsAnalyzeBinaryForSplicedataBinPlus
            ' The byte order for parsing comes from the serial settings. The same flag is passed
            ' to each of the three analyzers.
            Dim SplicedataBinInfoPlus As List(Of clsAnalyzeBinaryForSplicedataBinPlus.clsSplicedataBinInfo) = splicedataInfoAnalyzerPlus.analyze(cmdResInfo.resData, settingInfoAccessHelper.getSerialComSettingInfo().isLittleEndian)
            Dim displayInfosplicedataBinInfoPlus As List(Of clsSpliceDataLogic.spliceDataDisplayInfoForPlus) = spliceDataLogic.getDisplayInfoForPlus(SplicedataBinInfoPlus, settingInfoAccessHelper.getFixedMainteAppInfo().language)
            spliceDataLogic.outputCsvFileForPlus(csvFilePath, displayInfosplicedataBinInfoPlus)

        ElseIf frm.isZ1CPlus Then
            '20180320 z z1 プラス専用

            Dim splicedataInfoAnalyzerPlus As New clsAnalyzeBinaryForSplicedataBinPlus
            Dim SplicedataBinInfoPlus As List(Of clsAnalyzeBinaryForSplicedataBinPlus.clsSplicedataBinInfo) = splicedataInfoAnalyzerPlus.analyze(cmdResInfo.resData, settingInfoAccessHelper.getSerialComSettingInfo().isLittleEndian)
            Dim displayInfosplicedataBinInfoPlus As List(Of clsSpliceDataLogic.spliceDataDisplayInfoForPlus) = spliceDataLogic.getDisplayInfoForPlus(SplicedataBinInfoPlus, settingInfoAccessHelper.getFixedMainteAppInfo().language)
            ' Uses the same analyzer and display info as the 71C Plus branch. Only the CSV writer
            ' differs.
            spliceDataLogic.outputCsvFileForZ1CPlus(csvFilePath, displayInfosplicedataBinInfoPlus)

        ElseIf fsTypeLogic.isMassBillion(_fusionSplicerType) Then
            'スプライスデータをcsvに変換する
            '2015 Mass Filter
            Dim splicedataInfoAnalyzerMass As New clsAnalyzeBinaryForSplicedataBinMass
            Dim SplicedataBinInfoMass As List(Of clsAnalyzeBinaryForSplicedataBinMass.clsSplicedataBinInfo) = splicedataInfoAnalyzerMass.analyze(cmdResInfo.resData, settingInfoAccessHelper.getSerialComSettingInfo().isLittleEndian)
            Dim displayInfoMass As List(Of clsSpliceDataLogic.spliceDataDisplayInfoForMass) = spliceDataLogic.getDisplayInfoForMass(SplicedataBinInfoMass, settingInfoAccessHelper.getFixedMainteAppInfo().language)

            ' Uses the Mass analyzer, Mass display info and Mass CSV writer together. Mixing them
            ' with another branch's types would not compile, because the list types differ.
            spliceDataLogic.outputCsvFileForMass(csvFilePath, displayInfoMass)

        Else
            'スプライスデータをcsvに変換する

            Dim splicedataInfoAnalyzer As New clsAnalyzeBinaryForSplicedataBin
            Dim SplicedataBinInfo As List(Of clsAnalyzeBinaryForSplicedataBin.clsSplicedataBinInfo) = splicedataInfoAnalyzer.analyze(cmdResInfo.resData, settingInfoAccessHelper.getSerialComSettingInfo().isLittleEndian)
            Dim displayInfo As List(Of clsSpliceDataLogic.spliceDataDisplayInfo) = spliceDataLogic.getDisplayInfo(SplicedataBinInfo, settingInfoAccessHelper.getFixedMainteAppInfo().language)

            spliceDataLogic.outputCsvFile(csvFilePath, displayInfo)

        End If
        ' スプライスデータアップロード
        ' サーバにcsvファイルがアップロードされればOK(BinaryFileNumberは更新されない)
        Dim clientInfoRes As clsClientInfoModel _
            = remoteServiceHelper.clientInfo(frm, csvFilePath)
        ' Unlike the settings upload, which sends bytes with a name, this posts the CSV by its
        ' path. Any status other than "0000" throws.
        checkClientInfoResponseStatus(clientInfoRes.resStatus)
        Return uploadSpliceData
    End Function
    '******************************************************************************
    ' 機能:   エラーログアップロード
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************

    Private Function uploadErrorLog(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Boolean
        ' Follows the same pattern: a missing file counts as success, a serial error throws, and
        ' cancellation returns False.
        uploadErrorLog = True
        ' エラーログを取得する
        Dim cmdResError As clsCmdResInfo _
            = comServiceHelper.doCommand("FT01012")
        If cmdResError.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.COM_FILE_NOT_FOUND Then
            Return uploadErrorLog
        End If
        checkSerialComResult(cmdResError) ' エラーならExceptionが発生
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If

        ' エラーログをcsvファイルに変換する
        Dim csvFilePath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "spliceerrlog.csv")
        ' resFileName is the local copy received from the splicer. It is rewritten as a UTF-8 CSV
        ' at the temp path and then uploaded from there.
        convertErrorLog(cmdResError.resFileName, csvFilePath)

        ' サーバにcsvファイルがアップロードされればOK(BinaryFileNumberは更新されない)
        Dim clientInfoRes As clsClientInfoModel _
            = remoteServiceHelper.clientInfo(frm, csvFilePath)
        checkClientInfoResponseStatus(clientInfoRes.resStatus)
        Return uploadErrorLog
    End Function
    '******************************************************************************
    ' 機能:   画像ファイルアップロード
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************

    Private Function uploadImages(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Boolean
        uploadImages = True
        ' コマンドを実行する
        Dim cmdbaseNmae As String = "FT01" 'ファイルコマンド
        ' Commands FT01501 through FT01564 are sent in order, at most 64. The first not-found
        ' result, or result 8, ends the fetching early without an error. Any other failure throws.
        Dim cmdIndex As Integer = 501
        Dim tmpFilelist As List(Of String)

        Do Until cmdIndex > 564
            Dim cmdResInfo As clsCmdResInfo = comServiceHelper.doCommand(cmdbaseNmae & cmdIndex.ToString())

            If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.COM_FILE_NOT_FOUND OrElse cmdResInfo.result = 8 Then
                'スプライスデータ数=0
                Exit Do
            End If

            checkSerialComResult(cmdResInfo)

            If worker.CancellationPending Then
                e.Cancel = True
                Return False
            End If
            cmdIndex = cmdIndex + 1

        Loop
        tmpFilelist = New List(Of String)
        ' This second pass does not use the responses. It maps each of the same 64 command names
        ' through receiveFileInfo to a temp file name and collects the files that exist.
        Dim cmdIndex2 As Integer = 501
        Do Until cmdIndex2 > 564

            Dim filepath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, settingInfoAccessHelper.getFixedMainteAppInfo().receiveFileInfo(cmdbaseNmae & cmdIndex2.ToString()))
            If System.IO.File.Exists(filepath) Then
                tmpFilelist.Add(filepath)
            End If
            cmdIndex2 = cmdIndex2 + 1
        Loop

        Dim arrayListFile As String() = tmpFilelist.ToArray
        Dim zipfilepath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "Images.zip")

        ' A cancel is honoured after all transfers and before the zip is built, so nothing is
        ' uploaded.
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If

        ' The zip is built and posted only when at least one file was found. Otherwise the step
        ' returns True without contacting the server.
        If arrayListFile.Length > 0 Then
            '取得ファイルがある場合
            '画像ファイルをZip圧縮する
            archiveFile(arrayListFile, zipfilepath)
            ' アップロード
            ' サーバにzipファイルがアップロードされればOK(BinaryFileNumberは更新されない)
            Dim clientInfoRes As clsClientInfoModel _
             = remoteServiceHelper.clientInfo(frm, zipfilepath)
            checkClientInfoResponseStatus(clientInfoRes.resStatus)

        End If

        Return uploadImages
    End Function

    '******************************************************************************
    ' 機能:  　 スプライスデータ を csvに変換する
    ' 引数:     filePath, dataList
    ' 機能説明
    ' 備考:   none
    '******************************************************************************

    Private Sub convertSpliceData(ByVal filePath As String, _
                             ByVal dataList As List(Of clsAnalyzeBinaryForSplicedataBin.clsSplicedataBinInfo))

        ' Writes the splice data list as a UTF-8 CSV with a fixed English header. The target file
        ' is overwritten, because the writer is opened with append set to False.
        Dim encode As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")

        Dim spliceDataLogic As New clsSpliceDataLogic()
        Dim displayInfoList As List(Of clsSpliceDataLogic.spliceDataDisplayInfo) _
            = spliceDataLogic.getDisplayInfo(dataList, settingInfoAccessHelper.getFixedMainteAppInfo().language)

        Using sw As StreamWriter = New StreamWriter(filePath, False, encode)
            ' ヘッダーの出力
            sw.WriteLine("Data No.,Date,Time,Align Method,Fiber,Memo")
            ' データ行の出力
            Dim targetCount As Integer = 0
            Dim n As Integer = 0
            ' targetCount is 0, so every row is written. Only the three free-text fields go
            ' through CsvFieldCheck. Number, date and time are written as given.
            For n = targetCount To displayInfoList.Count - 1
                sw.WriteLine( _
                    displayInfoList(n).dataNo + "," _
                    + displayInfoList(n).dateString + "," _
                    + displayInfoList(n).timeString + "," _
                    + commonLogic.CsvFieldCheck(displayInfoList(n).alignMethod) + "," _
                    + commonLogic.CsvFieldCheck(displayInfoList(n).fiber) + "," _
                    + commonLogic.CsvFieldCheck(displayInfoList(n).memo) _
                    )
            Next n
        End Using
    End Sub
    '******************************************************************************
    ' 機能:    エラーログ をcsvに変換する
    ' 引数:   inputFilePath, outputFilePath
    ' 機能説明
    ' 備考:   none
    '******************************************************************************

    Private Sub convertErrorLog(ByVal inputFilePath As String, ByVal outputFilePath As String)
        ' Reads the splicer's Shift-JIS comma-separated log and writes a UTF-8 CSV with one header
        ' line and two columns per row.
        Dim encode As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")

        Using sw As StreamWriter = New StreamWriter(outputFilePath, False, encode)
            Using parser As TextFieldParser = New TextFieldParser(inputFilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
                ' データ行の変換出力
                Dim row As String()
                Dim index As Integer = 0
                Dim count As Integer = 1
                Dim year As String
                Dim month As String
                Dim month_mae As String
                Dim day As String
                Dim day_mae As String
                Dim time As String
                Dim time_mae As String
                Dim year_mae As String

                ' Only commas split fields. TextFieldParser treats quoted fields by its own
                ' default rules.
                parser.Delimiters = New String() {","}
                Do
                    row = parser.ReadFields()
                    ' Null rows and rows with fewer than two fields are skipped without advancing
                    ' index. Continue Do jumps to the Loop Until test, so the end of data still
                    ' ends the loop. An empty input file therefore gives an output file with no
                    ' header at all.
                    If row Is Nothing OrElse row.Length < 2 Then
                        '複数条件の取得を想定しない（２カラムのみ）
                        Continue Do
                    End If
                    count = 1
                    ' The first row that passes the check is replaced by the header and its own
                    ' fields are not written. The header depends on the language: zh and ja get
                    ' the year-first form, others the day-first form.
                    If index = 0 Then
                        '先頭行
                        Dim errlogheader As String = ""
                        If settingInfoAccessHelper.getFixedMainteAppInfo().language = "zh" OrElse settingInfoAccessHelper.getFixedMainteAppInfo().language = "ja" Then
                            errlogheader = "yyyy/mm/dd hh:mm:ss,ErrorID"
                        Else
                            errlogheader = "dd/mm/yyyy hh:mm:ss,ErrorID"
                        End If
                        sw.WriteLine(errlogheader)
                    Else
                        ' A leading NUL character is removed before the date field is split, so
                        ' the first date part is not prefixed by it.
                        If row(0).StartsWith(vbNullChar, StringComparison.Ordinal) Then
                            row(0) = row(0).Substring(1)
                        End If

                        ' The reordering runs only for zh and ja. Other languages keep the field
                        ' as received, which matches their day-first header.
                        If settingInfoAccessHelper.getFixedMainteAppInfo().language = "zh" OrElse settingInfoAccessHelper.getFixedMainteAppInfo().language = "ja" Then
                            Dim year_month_day As String = row(0).Split(New Char() {" "c})(0)
                            time_mae = row(0).Split(New Char() {" "c})(1)
                            year_mae = year_month_day.Split(New Char() {"/"c})(0)
                            month_mae = year_month_day.Split(New Char() {"/"c})(1)
                            day_mae = year_month_day.Split(New Char() {"/"c})(2)
                            ' Reorders the splicer's "dd/mm/yyyy hh:mm:ss" field into "yyyy/mm/dd hh:mm:ss",
                            ' as the header says: year_mae takes the day and day_mae the year.
                            ' The field needs a space and two slashes to split this way.
                            row(0) = (day_mae & "/" & (month_mae & ("/" & (year_mae & (" " & time_mae)))))
                        End If
                        ' Only the first two columns are written. Any further columns in the row
                        ' are dropped.
                        sw.WriteLine(row(0) & "," & row(1))
                    End If
                    index = index + 1

                Loop Until parser.EndOfData
            End Using
        End Using
    End Sub
    '******************************************************************************
    ' 機能:   　zip 圧縮
    ' 引数:   filePath, zipPath
    ' 機能説明
    ' 備考:   none
    '******************************************************************************

    Private Sub archiveFile(ByVal filePaths As String(), ByVal zipPath As String)
        ' Builds a zip of the given files with DotNetZip, using the highest compression level and
        ' Unicode entry names where a name needs them.
        Using zip As ZipFile = New ZipFile()
            zip.UseUnicodeAsNecessary = True
            zip.CompressionLevel = CompressionLevel.Level9
            ' The empty directory argument places every file at the root of the archive, dropping
            ' their folders.
            zip.AddFiles(filePaths, "")
            zip.Save(zipPath)
        End Using
    End Sub
    '******************************************************************************
    ' 機能:   サーバへの登録結果チェック
    ' 引数:   resStatus
    ' 機能説明
    ' 備考:   none
    '******************************************************************************

    Private Sub checkClientInfoResponseStatus(ByVal resStatus As String)
        ' Any status other than "0000", including an empty one, is a failure. The exception's
        ' message is what the RunWorkerCompleted handlers show.
        If resStatus <> "0000" Then
            Throw New clsMainteAppException(My.Resources.APPLICATION_MSG_ERR_CLIENT_INFO)
        End If
    End Sub

    '******************************************************************************
    ' 機能:   一式アップロード１（76, 72C, Z2C)   
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub uploadAllInformationFor_T72C_Z2C(ByVal worker As BackgroundWorker, _
                                     ByVal e As DoWorkEventArgs)
        ' The steps below run in a fixed order. Each step reports the result of the item it just
        ' handled, and the ProgressChanged handler uses that to advance the labels.
        If Not (canCenterService()) Then
            common.modUtil.showInfoMsgbox(frm, My.Resources.COMMON_MSG_INFO_CENTER_SERVICE_DISALLOWED, My.Resources.COMMON_MSG_INFO_CAPTION)
            Return
        End If

        ' Message
        Dim strMsgTmp As String = My.Resources.APPLICATION_UPLOAD_INFO
        ' Answering No ends the run with no progress report and no message. RunWorkerCompleted
        ' still clears the labels and re-enables the side menu.
        Dim result As DialogResult = common.modUtil.showYesNoDialog(frm, strMsgTmp, My.Resources.COMMON_MSG_INFO_CAPTION)
        If result = Windows.Forms.DialogResult.No Then
            Return
        End If

        '表示　0%
        worker.ReportProgress(PRGRESS_PER.START)

        ' Sent once after the START report and before the first file command.
        commonLogic.sendDummyCommand()


        If Not uploadSplicerSettings_T72C_Z2C(worker, e) Then
            Return
        End If

        ' The settings stage is always reported as True, because a failure would have thrown and a
        ' cancel would have returned before this point.
        worker.ReportProgress(PRGRESS_PER.SPST, True)


        Dim isDtSize As Boolean = False
        ' isDtSize stays False when MM540 reports incomplete data or no data. Only a completed
        ' download and server upload set it.
        If Not uploadSpliceData_T72C_Z2C(worker, e, isDtSize) Then
            Return
        End If
        worker.ReportProgress(PRGRESS_PER.SPDT, isDtSize)
        Dim isEr As Boolean = False
        If Not uploadErrorLog_T72C_Z2C(worker, e, isEr) Then
            Return
        End If
        ' isEr is False when the splicer had no error log file and True once the converted log was
        ' accepted.
        worker.ReportProgress(PRGRESS_PER.ERLG, isEr)

        Dim isImg As Boolean = False
        ' Without splice data there are no images, so the image step is skipped. The next report
        ' then carries False.
        If isDtSize = True Then 'スプライスデータなしの場合は画像等はないので飛ばす
            If Not uploadImages_T72C_Z2C(worker, e, isImg) Then
                Return
            End If
        End If
        ' IMGHT is reported even when images were skipped, so the image label changes from
        ' uploading to the none text.
        worker.ReportProgress(PRGRESS_PER.IMGHT, isImg)

        ' The log stage runs, and LOG is reported, only when isUpdLog is set. This matches the log
        ' label being visible only then.
        If Me.isUpdLog Then 'ログが必要な場合のみ
            Dim isLg As Boolean = False
            If Not uploadLogs_T72C_Z2C(worker, e, isLg) Then
                Return
            End If
            worker.ReportProgress(PRGRESS_PER.LOG, isLg)
        End If

        ' Shown even when some items had nothing to upload. The per-item labels show which ones
        ' were uploaded.
        common.modUtil.showInfoMsgbox(frm, My.Resources.APPLICATION_MSG_INFO_UPLOAD_ALL_INFO_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)

    End Sub

    '******************************************************************************
    ' 機能:   一式アップロード２　(76, 72c,z2c )   
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private _isUpdSpdt As Boolean = True
    ''' <summary>
    ''' Read only by uploadAllInformationFor_T72M, to decide whether splice data and images are
    ''' fetched.
    ''' </summary>
    Public Property isUpdSpdt() As Boolean
        Get
            Return _isUpdSpdt
        End Get
        Set(ByVal value As Boolean)
            _isUpdSpdt = value
        End Set
    End Property
    ''' <summary>
    ''' Uploads only the settings and the error log. It reports the receive-end, splice data and
    ''' image stages with False so the labels still advance past them.
    ''' </summary>
    Private Sub uploadAllInformationFor_T72M_old(ByVal worker As BackgroundWorker, _
                        ByVal e As DoWorkEventArgs)
        If Not (canCenterService()) Then
            common.modUtil.showInfoMsgbox(frm, My.Resources.COMMON_MSG_INFO_CENTER_SERVICE_DISALLOWED, My.Resources.COMMON_MSG_INFO_CAPTION)
            Return
        End If


        '表示　0%
        worker.ReportProgress(PRGRESS_PER.START)

        commonLogic.sendDummyCommand()


        If Not uploadSplicerSettings_T72C_Z2C(worker, e) Then
            Return
        End If

        worker.ReportProgress(PRGRESS_PER.SPST, True)
        ' Receive-end stops the timer and restores the status text. This has no effect when the
        ' timer was never started.
        worker.ReportProgress(PRGRESS_PER.SPST_RECV_END, False)
        worker.ReportProgress(PRGRESS_PER.SPDT, False)

        Dim isEr As Boolean = False
        If Not uploadErrorLog_T72C_Z2C(worker, e, isEr) Then
            Return
        End If
        worker.ReportProgress(PRGRESS_PER.ERLG, isEr)

        worker.ReportProgress(PRGRESS_PER.IMGHT, False)
        common.modUtil.showInfoMsgbox(frm, My.Resources.APPLICATION_MSG_INFO_UPLOAD_ALL_INFO_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)

    End Sub


    ''' <summary>
    ''' Follows the same order as uploadAllInformationFor_T72C_Z2C, except that isUpdSpdt can skip
    ''' the splice data step and with it the images.
    ''' </summary>
    Private Sub uploadAllInformationFor_T72M(ByVal worker As BackgroundWorker, _
                         ByVal e As DoWorkEventArgs)
        If Not (canCenterService()) Then
            common.modUtil.showInfoMsgbox(frm, My.Resources.COMMON_MSG_INFO_CENTER_SERVICE_DISALLOWED, My.Resources.COMMON_MSG_INFO_CAPTION)
            Return
        End If
        'Message


        Dim strMsgTmp As String = My.Resources.APPLICATION_UPLOAD_INFO
        Dim result As DialogResult = common.modUtil.showYesNoDialog(frm, strMsgTmp, My.Resources.COMMON_MSG_INFO_CAPTION)
        If result = Windows.Forms.DialogResult.No Then
            Return
        End If

        '表示　0%
        worker.ReportProgress(PRGRESS_PER.START)

        commonLogic.sendDummyCommand()


        If Not uploadSplicerSettings_T72C_Z2C(worker, e) Then
            Return
        End If

        worker.ReportProgress(PRGRESS_PER.SPST, True)

        Dim isDtSize As Boolean = False
        '最新のデータがある場合
        If Me.isUpdSpdt Then
            If Not uploadSpliceData_T72C_Z2C(worker, e, isDtSize) Then
                Return
            End If
        Else
            ' Reported so the status bar text returns to uploading, as it would after a real
            ' receive. SPDT then reports False.
            worker.ReportProgress(PRGRESS_PER.SPST_RECV_END, False)
            'スプライスデータ不要の場合は、ログのみアップロード　：ログ不要画面参照
        End If
        worker.ReportProgress(PRGRESS_PER.SPDT, isDtSize)

        Dim isEr As Boolean = False
        If Not uploadErrorLog_T72C_Z2C(worker, e, isEr) Then
            Return
        End If
        worker.ReportProgress(PRGRESS_PER.ERLG, isEr)

        Dim isImg As Boolean = False
        '画像データは、再動作の場合のみ
        If Me.isUpdSpdt AndAlso isDtSize = True Then
            If Not uploadImages_T72C_Z2C(worker, e, isImg) Then
                Return
            End If

        End If
        worker.ReportProgress(PRGRESS_PER.IMGHT, isImg)


        ' With isUpdLog off, the log step is skipped and no LOG stage is reported, so the hidden
        ' log label is never touched.
        If Me.isUpdLog Then 'ログが必要場合のみ　ex.76であればtrue、：ログ不要画面参照
            Dim isLg As Boolean = False
            If Not uploadLogs_T72C_Z2C(worker, e, isLg) Then
                Return
            End If
            worker.ReportProgress(PRGRESS_PER.LOG, isLg)
        End If

        common.modUtil.showInfoMsgbox(frm, My.Resources.APPLICATION_MSG_INFO_UPLOAD_ALL_INFO_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)

    End Sub

    '******************************************************************************
    ' 機能:    スプライス条件アップロード　for T72C_Z2C
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************

    Private Function uploadSplicerSettings_T72C_Z2C(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs) As Boolean
        ' There is no Return at the end. The function returns the True assigned here, unless
        ' cancellation returns False first.
        uploadSplicerSettings_T72C_Z2C = True

        ' Unlike uploadSplicerSettings, a not-found result is not treated as an empty result here.
        ' It goes straight to checkSerialComResult.
        Dim cmd As String = "FT110SpliceProgramPlus.csv"
        Dim cmdResInfo As clsCmdResInfo _
        = comServiceHelper.doCommand(cmd)

        checkSerialComResult(cmdResInfo) ' エラーならExceptionが発生
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If

        ' サーバに登録する
        Dim clientInfoRes As clsClientInfoModel _
        = remoteServiceHelper.clientInfo(frm, getFileName(cmdResInfo.resFileName), cmdResInfo.resData)
        ' A rejected upload throws here. Success falls through to the implicit return of True.
        checkClientInfoResponseStatus(clientInfoRes.resStatus)


    End Function
    '******************************************************************************
    ' 機能:   スプライスデータアップロード
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none for T72_Z2C
    '******************************************************************************
    Private Function uploadSpliceData_T72C_Z2C_old(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs, ByRef isDt As Boolean, ByRef cntDt As Integer) As Boolean
        ' isDt is cleared on entry, so every early return leaves it False. cntDt is set only after
        ' a successful upload.
        uploadSpliceData_T72C_Z2C_old = True
        isDt = False
        Dim cmd As String = "FT110splicedataPlus.csv"
        Dim cmdResInfo As clsCmdResInfo _
        = comServiceHelper.doCommand(cmd)
        If cmdResInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.COM_FILE_NOT_FOUND Then
            Return uploadSpliceData_T72C_Z2C_old
        End If
        ' Result 10 is also treated as "no such file", the same as not-found.
        If cmdResInfo.result = 10 Then
            '該当ファイルがない場合
            Return uploadSpliceData_T72C_Z2C_old
        End If

        checkSerialComResult(cmdResInfo) ' エラーならExceptionが発生
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If

        ' サーバに登録する
        Dim clientInfoRes As clsClientInfoModel _
            = remoteServiceHelper.clientInfo(frm, getFileName(cmdResInfo.resFileName), cmdResInfo.resData)
        checkClientInfoResponseStatus(clientInfoRes.resStatus)


        Using sr As System.IO.StreamReader = New System.IO.StreamReader(cmdResInfo.resFileName)
            ' 全て読み込む
            Dim s As String = sr.ReadToEnd()
            Dim lineStr As String()
            ' The line count is the number of LF-separated pieces minus one. For example, "a" LF
            ' "b" LF splits into three pieces and gives 2.
            lineStr = Split(s, vbLf)

            cntDt = lineStr.Length - 1
        End Using

        isDt = True
        Return uploadSpliceData_T72C_Z2C_old
    End Function

    ''' <summary>
    ''' Asks the splicer with MM540 whether splice data is ready and downloads and posts it only
    ''' when it is. isDt reports whether an upload actually happened.
    ''' </summary>
    Private Function uploadSpliceData_T72C_Z2C(ByVal worker As BackgroundWorker,
     ByVal e As DoWorkEventArgs, ByRef isDt As Boolean) As Boolean
        uploadSpliceData_T72C_Z2C = True
        isDt = False
        Dim responcedatastart As clsCmdResInfo = Nothing
        Dim responcedataend As clsCmdResInfo = Nothing
        Dim responsedata As String = ""

        Dim cmdstart As String = "MM540"
        Dim cmdend As String = "FT110splicedataPlus.csv"

        ' A failed MM540 throws before any download is attempted.
        responcedatastart = comServiceHelper.doCommand(cmdstart)
        checkSerialComResult(responcedatastart)

        '終了チェック
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If

        ' CR and LF are removed so the exact comparisons below work. For example, "MM54E11"
        ' followed by CR LF becomes "MM54E11". Only the data-present code is matched with
        ' StartsWith, so extra text after it still counts.
        responsedata = responcedatastart.resText.Replace(vbCr, "").Replace(vbLf, "")

        'MM54E00
        'MM54E10
        'MM54E01
        'MM54E11
        'MM3500 【機種】　未完了応答
        'MM3501 【機種】　完了応答

        If responsedata.StartsWith("MM54E00") Then
            'データあり

        ElseIf responsedata = "MM54E10" OrElse responsedata = "MM54E01" Then
            '未完了：次の設定登録へ進む
            Return uploadSpliceData_T72C_Z2C


        ElseIf responsedata = "MM54E11" Then
            'データなし
            Return uploadSpliceData_T72C_Z2C
        Else
            'エラー応答等
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM)


        End If

        ' Stage 30 starts the byte-count timer on the UI thread just before the blocking download.
        worker.ReportProgress(PRGRESS_PER.SPST_RECV_START)

        ' The download takes several empty optional arguments and "0" as the sixth one, the same
        ' argument the image downloads pass.
        responcedataend = comServiceHelper.doCommand(cmdend, , , , , "0")
        ' Stage 35 is reported before the result check, so the timer stops even when the download
        ' failed and the check then throws.
        worker.ReportProgress(PRGRESS_PER.SPST_RECV_END)
        checkSerialComResult(responcedataend)
        '終了チェック
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If
        Dim clientInfoRes As clsClientInfoModel _
        = remoteServiceHelper.clientInfo(frm, getFileName(responcedataend.resFileName), responcedataend.resData)
        checkClientInfoResponseStatus(clientInfoRes.resStatus)

        ' isDt becomes True only after the server accepted the file.
        isDt = True
        Return uploadSpliceData_T72C_Z2C

    End Function
    '******************************************************************************
    ' 機能:    エラーログアップロード　　for T72C_Z2C
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************

    Private Function uploadErrorLog_T72C_Z2C(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs, ByRef isDt As Boolean) As Boolean
        ' isDt stays False when the splicer has no error log file. It is set only after the
        ' converted log was accepted.
        uploadErrorLog_T72C_Z2C = True
        isDt = False
        ' エラーログを取得する
        Dim cmd As String = "FT110spliceerrlog.csv"

        Dim cmdResError As clsCmdResInfo = comServiceHelper.doCommand(cmd)
        If cmdResError.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.COM_FILE_NOT_FOUND Then
            Return uploadErrorLog_T72C_Z2C
        End If

        checkSerialComResult(cmdResError) ' エラーならExceptionが発生
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If

        ' エラーログをcsvファイルに変換する
        Dim tmppath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "tmp")
        common.modUtil.makeDir(tmppath)
        Dim csvFilePath As String = Path.Combine(tmppath, "spliceerrlog.csv")
        convertErrorLog(cmdResError.resFileName, csvFilePath)

        ' サーバにcsvファイルがアップロードされればOK(BinaryFileNumberは更新されない)
        Dim clientInfoRes As clsClientInfoModel _
        = remoteServiceHelper.clientInfo(frm, csvFilePath)

        checkClientInfoResponseStatus(clientInfoRes.resStatus)
        isDt = True
        Return uploadErrorLog_T72C_Z2C
    End Function

    '******************************************************************************
    ' 機能:    画像ファイルアップロード　for T72C_Z2C
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Function uploadImages_T72C_Z2C(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs, ByRef isDt As Boolean) As Boolean
        ' Lists the splicer's splice_cap images, downloads each one into a fresh temp folder, zips
        ' what arrived and posts the zip. isDt is True only when a zip was accepted.
        uploadImages_T72C_Z2C = True
        isDt = False
        ' コマンドを実行する
        Dim cmdHeader As String
        Dim cmdResInfo As clsCmdResInfo
        Dim cmdResInfo2 As clsCmdResInfo

        cmdHeader = "FL000splice_cap" ' d81, c81 dirのため、１マス

        ' Two listings are taken: the folder itself, and the pattern four levels deep. Their texts
        ' are joined and parsed together by getimgFileList.
        cmdResInfo = comServiceHelper.doCommand(cmdHeader, , , , , "0") '間隔広さ ９、画像の枚数
        checkSerialComResult(cmdResInfo) ' エラーならExceptionが発生

        cmdHeader = "FL000splice_cap" & "/*/*/*/*" ' 画像データ

        cmdResInfo2 = comServiceHelper.doCommand(cmdHeader, , , , , "0") '間隔広さ 12、画像
        checkSerialComResult(cmdResInfo2) ' エラーならExceptionが発生

        Dim fileList As List(Of String)
        fileList = Me.getimgFileList(cmdResInfo.resText & cmdResInfo2.resText)

        ' An empty listing returns True with isDt False, so the image label shows the none text.
        If fileList.Count = 0 Then
            Return uploadImages_T72C_Z2C
        End If
        ' Sets the X and Y values for the stage 70 label before the first report of the loop.
        Me.DisplayImageProgressListCount = fileList.Count
        Me.DisplayImageProgressIndex = 0

        Dim firstPath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "splice_cap")

        ' The folder is deleted and recreated, so only files downloaded in this run are zipped.
        If Directory.Exists(firstPath) Then
            Directory.Delete(firstPath, True)
        End If
        common.modUtil.makeDir(firstPath)

        Dim tmpFilelist As List(Of String)
        tmpFilelist = New List(Of String)

        Try
            For Each imgName In fileList

                pbLogWriter.writeDebug("zipImgFiles : File=" & imgName)

                ' Incremented before the report, so the label counts from 1. For example, "1" of
                ' "12" for the first file.
                Me.DisplayImageProgressIndex += 1
                worker.ReportProgress(PRGRESS_PER.IMGHT_FLGET)

                ' A dummy command is sent before each file download, not only once per sequence.
                commonLogic.sendDummyCommand()

                ' The listed name replaces the **** placeholder. The download is saved into
                ' firstPath.
                cmdResInfo = comServiceHelper.doCommand( _
                                "FT110splice_cap/****".Replace("****", imgName), _
                                   , firstPath, , , "0")

                checkSerialComResult(cmdResInfo) ' エラーならExceptionが発生

                Dim fname As String
                ' Only the leaf name is looked for. For example, "a/b/c/d/x.bmp" is expected at
                ' x.bmp directly inside firstPath. A file that did not arrive is skipped without
                ' an error.
                fname = Path.Combine(firstPath, Path.GetFileName(imgName))

                If File.Exists(fname) Then
                    tmpFilelist.Add(fname)
                End If
                ' Waits commandInterval milliseconds between downloads.
                System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo().commandInterval)
            Next
        Catch ex As Exception
            ' On any failure the partial folder is removed, a failure to remove it is ignored, and
            ' the original exception is thrown on to RunWorkerCompleted.
            pbLogWriter.writeError(ex)
            Try
                If Directory.Exists(firstPath) Then
                    Directory.Delete(firstPath, True)
                End If
            Catch ex2 As Exception

            End Try
            Throw ex
        End Try
        ' Stage 75 switches the sub-label from the per-file count to the uploading text while the
        ' zip is built and posted.
        worker.ReportProgress(PRGRESS_PER.IMGHT_UPLOAD)

        Dim arrayListFile As String() = tmpFilelist.ToArray
        Dim zipfilepath As String = ""

        zipfilepath = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "Images.zip")

        ' A cancel is honoured after all downloads and before zipping, so nothing is posted.
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If

        If arrayListFile.Length > 0 Then

            '取得ファイルがある場合
            '画像ファイルをZip圧縮する
            archiveFile(arrayListFile, zipfilepath)

            ' アップロード
            ' サーバにzipファイルがアップロードされればOK(BinaryFileNumberは更新されない)

            Dim clientInfoRes As clsClientInfoModel _
               = remoteServiceHelper.clientInfo(frm, zipfilepath)

            checkClientInfoResponseStatus(clientInfoRes.resStatus)

        Else
            ' Files were listed but none reached the folder. This is logged as a warning and
            ' returns True with isDt False.
            pbLogWriter.writeWarning("zip file size = 0 ," & zipfilepath)
            Return True
        End If
        isDt = True
        Return uploadImages_T72C_Z2C
    End Function

    '******************************************************************************
    ' 機能:    ログアップロード　　for T72C_Z2C
    ' 引数:   worker, e
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Function uploadLogs_T72C_Z2C(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs, ByRef isDt As Boolean) As Boolean
        ' Works like uploadImages_T72C_Z2C, with the log folder, its own temp folder and logs.zip.
        ' isDt is True only when the zip was accepted.
        uploadLogs_T72C_Z2C = True
        isDt = False
        ' コマンドを実行する
        Dim cmdResInfo As clsCmdResInfo

        ' A single listing of the log folder is taken, with no deeper pattern as for images.
        cmdResInfo = comServiceHelper.doCommand("FL000log")
        checkSerialComResult(cmdResInfo) ' エラーならExceptionが発生

        Dim fileList As List(Of String)
        ' The same parser as for images is used, so the nine-field and directory rules apply to
        ' log entries too.
        fileList = Me.getimgFileList(cmdResInfo.resText)

        If fileList.Count = 0 Then
            Return uploadLogs_T72C_Z2C
        End If
        Me.DisplayImageProgressListCount = fileList.Count
        ' Resets the shared X and Y values left over from the image loop.
        Me.DisplayImageProgressIndex = 0

        Dim firstPath As String = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "logs")
        If Directory.Exists(firstPath) Then
            Directory.Delete(firstPath, True)
        End If

        common.modUtil.makeDir(firstPath)

        Dim tmpFilelist As List(Of String)
        tmpFilelist = New List(Of String)

        Try
            For Each imgName In fileList

                pbLogWriter.writeDebug("zipLogFiles : File=" & imgName)

                Me.DisplayImageProgressIndex += 1

                ' Stage 85 shows the per-file count, using the same sub-label as the image loop.
                worker.ReportProgress(PRGRESS_PER.LOG_FLGET)

                commonLogic.sendDummyCommand()

                ' Unlike the image downloads, no sixth argument is passed here.
                cmdResInfo = comServiceHelper.doCommand( _
                                "FT110log/****".Replace("****", imgName), , firstPath)
                checkSerialComResult(cmdResInfo) ' エラーならExceptionが発生

                ' The full listed name is joined to firstPath, unlike the image loop, which uses
                ' only the leaf name.
                Dim fname As String = Path.Combine(firstPath, imgName)
                If File.Exists(fname) Then
                    tmpFilelist.Add(fname)
                End If
                System.Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo().commandInterval)

            Next
        Catch ex As Exception
            ' A failure removes the partial log folder and throws the original exception on, as in
            ' the image loop.
            pbLogWriter.writeError(ex)
            Try
                If Directory.Exists(firstPath) Then
                    Directory.Delete(firstPath, True)
                End If
            Catch ex2 As Exception

            End Try
            Throw ex
        End Try
        worker.ReportProgress(PRGRESS_PER.LOG_UPLOAD)

        Dim arrayListFile As String() = tmpFilelist.ToArray
        Dim zipfilepath As String = ""

        zipfilepath = Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, "logs.zip")

        ' A cancel is honoured after all downloads and before zipping.
        If worker.CancellationPending Then
            e.Cancel = True
            Return False
        End If

        If arrayListFile.Length > 0 Then

            '取得ファイルがある場合
            'ログファイルをZip圧縮する
            archiveFile(arrayListFile, zipfilepath)

            ' アップロード
            ' サーバにzipファイルがアップロードされればOK(BinaryFileNumberは更新されない)

            Dim clientInfoRes As clsClientInfoModel _
               = remoteServiceHelper.clientInfo(frm, zipfilepath)

            checkClientInfoResponseStatus(clientInfoRes.resStatus)

        Else
            ' Files were listed but none reached the folder. This is logged as a warning and
            ' returns True with isDt False.
            pbLogWriter.writeWarning("zip file size = 0 ," & zipfilepath)
            Return True
        End If
        isDt = True
        Return uploadLogs_T72C_Z2C
    End Function

    '******************************************************************************
    ' 機能:   プログレスステータス初期化　for T72C_Z2C
    ' 引数:   なし
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Sub InitProgress()
        ' Also called before each T72 run and after each run ends, so labels never carry over
        ' between runs.
        Me.lblUploadDetailProgressSpSetting.Text = String.Empty
        Me.lblUploadDetailProgressSpDt.Text = String.Empty
        Me.lblUploadDetailProgressErLg.Text = String.Empty
        Me.lblUploadDetailProgressImg.Text = String.Empty

        Me.lblUploadDetailProgressImg_sub.Text = String.Empty
        Me.lblUploadDetailProgressImg_sub.Visible = False

        Me.lblUploadDetailProgressLog.Text = String.Empty

        ' The timer is stopped, and its interval is set to 1000 ms so the byte count refreshes
        ' once a second after stage 30 starts it.
        timerFileCmd.Enabled = False
        timerFileCmd.Interval = 1000
    End Sub
    '******************************************************************************
    ' 機能:   画像ファイルリスト作成
    ' 引数:   responceText 
    ' 機能説明
    ' 備考:   none
    '******************************************************************************
    Private Function getimgFileList(ByVal responceText As String) As List(Of String)
        '戻り値：画像リスト
        '引数：splice_capコマンドの応答
        '空白文字でスプリットし、9要素以外の場合は除外、上記以外なら、最後の要素をリストに追加して返す

        Dim pattern As String = responceText
        Dim lineStr As String()

        ' Lines are split on CR LF only. A response using bare LF would arrive as one line and
        ' fail the nine-field check.
        lineStr = Split(responceText, vbCrLf)

        '１行に複数の空白文字がある場合は、「"\s+"」を指定するようにする
        Dim spaceRegex As New Regex("\s+")
        Dim eleStr As String() = {}
        Dim fileList As List(Of String) = New List(Of String)
        Dim l As Integer
        For l = 0 To lineStr.Length - 1
            ' The exact line "FLE00" is skipped before splitting.
            If lineStr(l) = "FLE00" Then
                Continue For
            End If
            eleStr = spaceRegex.Split(lineStr(l))
            ' For example, "-rw x x x x x x x /opt/data/splice_cap/a/b.bmp" splits into nine
            ' fields and yields "a/b.bmp". A name containing a space gives ten fields and is
            ' dropped.
            If eleStr.Length <> 9 Then
                Continue For
            End If

            'ディレクトリは除外
            If eleStr(0).Chars(0) = "d"c Then
                Continue For
            End If

            ' The splice_cap prefix is removed wherever it appears. Names without it, such as log
            ' entries, pass through unchanged.
            eleStr(8) = eleStr(8).Replace("/opt/data/splice_cap/", "")
            fileList.Add(eleStr(8))

        Next
        Return fileList

    End Function
    '******************************************************************************
    ' 機能:   sendDateTime
    ' 引数:   Date and Time
    ' 機能説明
    '					Response = 0 : IF AT0
    '					Response = 1 : IF AT1
    '					Response = -1 : can't connect on COM port
    ' 備考:   Some device can't receive timedate command click at the same time.
    '******************************************************************************
    Public Function sendDateTime(ByVal Command As String, ByVal sndDt As Date) As Integer
        ' Sends the command followed by the formatted time and returns 0 only for the standard
        ' reply. Otherwise it returns 1 for MM60 and 2 for any other command. A failed serial
        ' check is logged, not thrown.
        Const EXEC_RES_KEY As String = "E"
        Dim comResult As Integer = -1
        Dim resultDetail = ""
        pbLogWriter.writeDebug("sendDateTime")
        ' These starting codes are what SyncSplicer receives on failure, so it can tell from the
        ' code which command failed.
        If Command = "MM60" Then
            comResult = 1

        Else
            comResult = 2


        End If

        Dim dateTimeStr As String
        ' Models other than is72C, isZ2C and isS4C get ten digits (yyMMddHHmm). Those three get
        ' twelve digits, with seconds. For example, "MM60" is followed by ten digits on the other
        ' models.
        If frm.is72C = False AndAlso frm.isZ2C = False AndAlso frm.isS4C = False Then '76plus

            pbLogWriter.writeDebug("sendDateTime : Other than T72C/Z4C/T400S ")
            dateTimeStr = sndDt.ToString("yyMMddHHmm") 'Format like "1709261558"

        Else  '72C
            pbLogWriter.writeDebug("sendDateTime : T72C/Z2C/T400S ")
            dateTimeStr = sndDt.ToString("yyMMddHHmmss") 'Format like "170926155800"

        End If
        Dim command2 As String = Command & dateTimeStr


        pbLogWriter.writeDebug("sendDateTime : COMMAND " & command2)

        ' A new local helper is used for this one command, in place of the comServiceHelper used
        ' by the upload steps.
        Dim comServiceHelper As New clsComServiceHelper
        Dim cmdResInfo As clsCmdResInfo = comServiceHelper.doCommand(command2)

        ' A failed check is logged as a warning instead of being thrown. The non-empty
        ' resultDetail then skips the reply comparison, so the starting code is returned.
        Try
            checkSerialComResult(cmdResInfo)
        Catch ex As Exception
            resultDetail = ex.Message


            pbLogWriter.writeWarning("Response Error！　" & resultDetail & " " & cmdResInfo.errMsg)
        End Try

        If 0 = resultDetail.Length Then
            ' The first seven characters must equal the command followed by "E00". For example,
            ' "UD00E00" for UD00. Any other reply leaves the code at 1 or 2.
            If cmdResInfo.resText.Substring(0, 7) = Command & EXEC_RES_KEY & "00" Then
                'Standard Response


                comResult = 0

            Else


                pbLogWriter.writeWarning("Response Error！　" & cmdResInfo.resText)

            End If
        End If

        Return comResult
    End Function

    '******************************************************************************
    ' 機能:   setSyncTimeButton
    ' 引数:   なし
    '
    ' 機能説明  時刻同期ボタンの初期化
    ' 備考:   none
    '******************************************************************************
    Public Sub setSyncTimeButton(Optional ByVal btnEnabled As Boolean = True)
        ' Passing False always disables the button. The default True enables it only when
        ' canCenterService allows it.
        If (btnEnabled = False) Then
            Me.btnTimeSync.Enabled = btnEnabled
        Else
            Me.btnTimeSync.Enabled = canCenterService()
        End If
    End Sub


    '******************************************************************************
    ' 機能:   LayoutNoSync
    ' 引数:   None
    '
    ' 機能説明　時間同期しない場合の 画面レイアウト
    ' 備考:   none
    '******************************************************************************
    Public Sub LayoutNoSync()
        ' Hides the time-sync group and moves the remaining controls into the freed space with
        ' fixed pixel bounds. Only the standard upload group is repositioned here.
        Me.gpbSyncServer.Visible = False

        ' The pixel values place the important-notice group at the top and the upload group below
        ' it.
        Me.gpbImportant.SetBounds(29, 33, 693, 182)



        Me.gpbUpload.SetBounds(29, 237, 693, 258)
        Me.radDeny.Left = 580
        Me.radDeny.Top = 143
        Me.radPermit.Left = 480
        Me.radPermit.Top = 143

        Me.lblImportant.SetBounds(12, 27, 662, 113)

        Me.lblUpload.SetBounds(12, 37, 611, 24)

        Me.lblUploadDetail.SetBounds(39, 63, 140, 96)
        Me.btnUpload.SetBounds(535, 213, 123, 33)

    End Sub
End Class
