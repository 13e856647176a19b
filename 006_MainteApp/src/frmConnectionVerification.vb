Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports common
Imports System.IO.Ports

Imports com_service

''' <summary>
''' Wizard-style form that waits for a USB serial device to appear. The UI thread moves between
''' START, CHECKING and RETRY pages, and a BackgroundWorker polls the serial port list. When a port
''' is found, the worker records its name and closes the form through Invoke. When the wait times
''' out or fails, the form switches to the RETRY page.
''' </summary>
Public Class frmConnectionVerification

    ''' <summary>
    ''' Holds the detected port as "COM" plus a number from getUsbComNumber, or as the name from
    ''' getPortNameAdded. It is written on the worker thread just before the form is closed and
    ''' stays empty if the form closes any other way.
    ''' </summary>
    Public Property findConnectPortName As String = ""

    ''' <summary>
    ''' START is only the field default, because init immediately switches to CHECKING, so the form
    ''' opens on the checking page.
    ''' </summary>
    Private cvStatus As enmCvStatus = enmCvStatus.START

    'COM一覧(検査前、検査後)
    Private portNameListBefore As String() = New String(-1) {}
    ''' <summary>
    ''' Snapshots compared by getPortNameAdded and the worker loop. Before is taken on the UI thread
    ''' when a check is armed, and After is overwritten on every worker poll.
    ''' </summary>
    Private portNameListAfter As String() = New String(-1) {}

    'ユーザコントロール
    Dim userControlStart As uctConnectionVerificationStart = Nothing
    Dim userControlChecking As uctConnectionVerificationChecking = Nothing
    Dim userControlRetry As uctConnectionVerificationRetry = Nothing

    'USB検出タイムアウト時間
    Private Const CONNECTION_TIMEOUT As Integer = 20 * 1000 'ミリ秒

    Private settingInfoAccessHelper As New clsSettingInfoAccessHelper
    Private commonLogic As New clsCommonLogic

    'コンストラクタ
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        init()

    End Sub

    ''' <summary>
    ''' Nextボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' 処理中の場合は処理を実行しない
        If bgwConnectionVerification.IsBusy Then
            ' Starting the worker again while it is running would make RunWorkerAsync throw, so
            ' repeated clicks during a check are ignored.
            Exit Sub
        End If

        transitNext()
    End Sub

    ''' <summary>
    ''' Previousボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        transitPrevious()
    End Sub

    ''' <summary>
    ''' Cancelボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' CancelAsync only sets CancellationPending, and the polling loop sees it on its next
        ' pass, at most about 100 ms later unless it is sleeping the 1 s before a close.
        If bgwConnectionVerification.IsBusy Then
            bgwConnectionVerification.CancelAsync()
            bgwConnectionVerification.Dispose()
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Next遷移処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub transitNext()

        ' START and RETRY take a fresh port snapshot and enter CHECKING. CHECKING verifies the
        ' driver and then starts the worker, so Next must be pressed once on the CHECKING page to
        ' begin polling.
        Select Case cvStatus

            Case enmCvStatus.START

                ' COM一覧(検査前)を取得
                portNameListBefore = SerialPort.GetPortNames()
                ' After is cleared so a list from an earlier attempt cannot be compared against
                ' the new Before snapshot.
                portNameListAfter = New String(-1) {}

                cvStatus = enmCvStatus.CHECKING
                updateView(cvStatus)

            Case enmCvStatus.CHECKING

                '次へボタン押下不能
                btnNext.Enabled = False

                'ｸﾞﾗﾌ更新
                If Not modUtil.ChkDriverSetuped(False, False) Then
                    System.Threading.Thread.Sleep(500)
                    If Not modUtil.ChkDriverSetuped(True, False) Then
                        cvStatus = enmCvStatus.RETRY
                        updateView(cvStatus)
                        Exit Sub
                    End If
                End If
                ' Marquee animates without a known end for the open-ended wait, and updateView
                ' puts it back to Blocks whenever CHECKING is entered.
                userControlChecking.pgbConnectionVerification.Style = ProgressBarStyle.Marquee


                ' バックグラウンド処理実行
                bgwConnectionVerification.RunWorkerAsync()

            Case enmCvStatus.RETRY
                '次画面設定
                portNameListBefore = SerialPort.GetPortNames()
                portNameListAfter = New String(-1) {}

                cvStatus = enmCvStatus.CHECKING
                updateView(cvStatus)

        End Select

    End Sub

    ''' <summary>
    ''' Previous遷移処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub transitPrevious()

        ' Only CHECKING has a way back. It stops the worker, clears both snapshots and returns to
        ' the START page.
        Select Case cvStatus

            Case enmCvStatus.START
                'NOP

            Case enmCvStatus.CHECKING

                ' バックグラウンド処理キャンセル
                If bgwConnectionVerification.IsBusy Then
                    bgwConnectionVerification.CancelAsync()
                    bgwConnectionVerification.Dispose()
                End If

                ' COM一覧(検査前, 検査後)を初期化
                portNameListBefore = New String(-1) {}
                portNameListAfter = New String(-1) {}

                cvStatus = enmCvStatus.START
                updateView(cvStatus)

            Case enmCvStatus.RETRY
                'NOP

        End Select

    End Sub


    ''' <summary>
    ''' 画面更新
    ''' </summary>
    ''' <param name="cvStatus">USB接続検証ステータス</param>
    ''' <remarks></remarks>
    Private Sub updateView(ByVal cvStatus As enmCvStatus)
        '画面更新

        Select Case cvStatus

            ' Each state shows exactly one of the three docked user controls and sets the buttons
            ' for that page.
            Case enmCvStatus.START

                userControlStart.Visible = True
                userControlChecking.Visible = False
                userControlRetry.Visible = False

                btnPrevious.Enabled = False
                btnNext.Enabled = True
                btnCancel.Enabled = True

            Case enmCvStatus.CHECKING

                userControlChecking.pgbConnectionVerification.Style = ProgressBarStyle.Blocks

                userControlStart.Visible = False
                userControlChecking.Visible = True
                userControlRetry.Visible = False

                ' CHECKING hides Previous instead of disabling it, and no branch sets Visible back
                ' to True.
                btnPrevious.Visible = False
                btnNext.Enabled = True
                btnCancel.Enabled = True

            Case enmCvStatus.RETRY

                userControlStart.Visible = False
                userControlChecking.Visible = False
                userControlRetry.Visible = True

                btnPrevious.Enabled = False
                btnNext.Enabled = True
                btnCancel.Enabled = True

        End Select

        ' The form is repainted now because transitNext can block the UI thread right afterwards,
        ' for example in the 500 ms sleep.
        Me.Update()
    End Sub

    ''' <summary>
    ''' 増加したシリアルポート名を取得
    ''' </summary>
    ''' <returns>増加したシリアルポート名</returns>
    ''' <remarks></remarks>
    Private Function getPortNameAdded() As String
        ' Returns the first name in After that is missing from Before, or "" if there is none. For
        ' example, Before {COM1} and After {COM1, COM5} gives "COM5".
        Dim adds As String = ""

        For Each After As String In portNameListAfter

            If Not portNameListBefore.Contains(After) Then
                adds = After
                Exit For
            End If

        Next After

        Return adds
    End Function

    ''' <summary>
    ''' バックグラウンド処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwConnectionVerification.DoWork
        ' DoWork runs on a thread-pool thread, so closing or restarting must go through Invoke on
        ' the form.
        Dim sw As New Stopwatch

        Try

            '言語設定
            commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)
            '使用するドライバを変更する処理
            Dim OS_Version As String = GetOSVersion()
            ' The driver swap only happens when GetOSVersion returns exactly "Windows 10".
            If (OS_Version = "Windows 10") = True Then
                '初期支給のドライバを読みこんでいる場合
                If modUtil.ChkDriverSetuped(False, False) = True Then
                    '新しいドライバが入っていない場合は、古いドライバを削除し、アプリを再起動する
                    If modUtil.ChkDriverSetuped(False, True) = False Then
                        pbLogWriter.writeDebug("(frmConVerifi)Application.Restar")
                        Try
                            ' The temp folder is removed before Application.Restart, and any
                            ' delete failure is ignored so the restart still happens.
                            Directory.Delete(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, True)
                        Catch ex As Exception
                        End Try
                        Application.Restart()
                    End If
                End If
            End If

            ' The stopwatch starts after the driver handling, so the 20 s timeout covers only the
            ' polling loop.
            sw.Start()

            ' USB接続検証フォームを閉じるためのループ
            While (True)

                ' キャンセル要求をチェック
                If bgwConnectionVerification.CancellationPending = True Then
                    e.Cancel = True
                    Exit While
                End If

                ' COM一覧(検査後)を取得
                portNameListAfter = SerialPort.GetPortNames()

                ' Billion USB接続検出 (COM一覧(検査前)に変化分がある) 
                Dim cCl As New clsCommonLogic
                ' getUsbComNumber is tried first on each pass. Any value other than -1 wins, so a
                ' result of 3 gives "COM3", the form closes, and the port count comparison is
                ' skipped.
                Dim port As Integer = cCl.getUsbComNumber()
                If port <> -1 Then
                    findConnectPortName = "COM" & port.ToString()
                    Invoke(New MethodInvoker(AddressOf Me.Close))
                    Exit While
                End If

                ' ドライバチェック
                If modUtil.ChkDriverSetuped(True, False) Then
                    Try
                        Directory.Delete(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, True)
                    Catch ex As Exception
                    End Try
                    Invoke(New MethodInvoker(AddressOf Application.Restart))
                    Exit While
                End If

                ' The count must grow by exactly one. Going from 2 to 3 ports matches, but two new
                ' ports, or one removed and one added (a difference of 0), do not.
                If (portNameListAfter.Length - portNameListBefore.Length) = 1 Then
                    '検出したUSBインターフェースの名前を取得
                    Dim nameAdded As String = getPortNameAdded()
                    findConnectPortName = nameAdded

                    ' The loop waits 1 s after detection before closing the form.
                    System.Threading.Thread.Sleep(1000)
                    Invoke(New MethodInvoker(AddressOf Me.Close))
                    Exit While

                End If

                System.Threading.Thread.Sleep(100)

                ' 検出経過時間が20秒を超えていた場合、ループを抜ける
                If sw.ElapsedMilliseconds > CONNECTION_TIMEOUT Then
                    Exit While
                End If

            End While

        Catch mainteEx As clsMainteAppException
            ' An exception rethrown here ends DoWork and arrives in RunWorkerCompleted as e.Error.
            Throw mainteEx

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            Throw ex

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' バックグラウンド処理完了イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwConnectionVerification.RunWorkerCompleted
        ' When the worker has already closed the form after detection, or the check was cancelled,
        ' nothing more is done. Only a timeout or an error reaches the RETRY page.
        If Me.IsDisposed OrElse Not Me.Visible OrElse e.Cancelled Then
            Exit Sub
        End If
        If e.Error IsNot Nothing Then
            ' After an error the message is shown first and the form still falls through to RETRY
            ' so the user can try again.
            showErrMsgbox(Me, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error)
        End If
        '画面更新 (タイムアウト)
        cvStatus = enmCvStatus.RETRY
        updateView(cvStatus)
    End Sub

    ''' <summary>
    ''' Builds the three pages once, docks them to fill the panel, and takes the Before snapshot
    ''' before showing CHECKING.
    ''' </summary>
    Private Sub init()
        '初期設定

        'ユーザコントロール作成
        userControlStart = New uctConnectionVerificationStart()
        userControlChecking = New uctConnectionVerificationChecking()
        userControlRetry = New uctConnectionVerificationRetry()

        'ユーザコントロール配置
        pnlContents.Controls.Add(userControlStart)
        pnlContents.Controls.Add(userControlChecking)
        pnlContents.Controls.Add(userControlRetry)

        userControlStart.Dock = DockStyle.Fill
        userControlChecking.Dock = DockStyle.Fill
        userControlRetry.Dock = DockStyle.Fill

        portNameListBefore = SerialPort.GetPortNames()
        cvStatus = enmCvStatus.CHECKING
        updateView(cvStatus)

        'タイトル
        Me.lblTitleConnectionVerification.Text = My.Resources.CONNECTION_LBL_TITLE

        'ボタン
        Me.btnNext.Text = My.Resources.CONNECTION_BTN_NEXT
        Me.btnPrevious.Text = My.Resources.CONNECTION_BTN_PREVIOUS
        Me.btnCancel.Text = My.Resources.CONNECTION_BTN_CANCEL

        'Focusを設定
        Me.ActiveControl = btnNext

    End Sub


    'USB接続検証開始制御用enum
    Private Enum enmCvStatus
        ''' <summary>
        ''' The numeric values are not used by the shown code, which compares only the names.
        ''' </summary>
        START = 0
        CHECKING = 1
        RETRY = 2
    End Enum

End Class
