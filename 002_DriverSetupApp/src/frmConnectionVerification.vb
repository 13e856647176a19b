' Waits on a background worker until the connected device's driver state shows that installation
' should go ahead, then re-adds a certificate to the local machine root store, starts the silent
' driver installer and polls until the driver check passes, the installer fails or time runs out.
' The worker reports its outcome through e.Cancel or e.Result. RunWorkerCompleted maps that
' outcome to returnCode, shows a message and closes the form. FormClosing turns the initial -1
' into RESULT_INSTALLER_CANCEL, so a form closed with no outcome still gives a nonzero code.
' OS_VER, set once in init, picks which driver checks each loop uses.
Imports System.ComponentModel
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports common.modUtil
Imports UsbInfoLib

Public Class frmConnectionVerification

    ''' <summary>
    ''' The caller sets this before the form is shown. DoWork applies it again because culture
    ''' belongs to each thread, and the worker runs on its own thread.
    ''' </summary>
    Public Property languageCode As String = "en"

    ''' <summary>
    ''' -1 means no outcome yet. The completed handler sets 0 only on success. FormClosing replaces
    ''' a remaining -1 with RESULT_INSTALLER_CANCEL.
    ''' </summary>
    Public Property returnCode As Integer = -1

    ''' <summary>
    ''' These paths are relative, so they resolve against the current directory, which Main sets to
    ''' the exe folder.
    ''' </summary>
    Private driverSetupx86Path As String = ""
    Private driverSetupx64Path As String = ""
    Private driverCertx86Path As String = ""
    Private driverCertx64Path As String = ""

    ''' <summary>
    ''' 30 000 ms. With the 100 ms sleep, the first loop makes roughly 300 passes before timing out,
    ''' plus the time each check takes.
    ''' </summary>
    Const CHECK_TIMEOUT As Integer = 30 * 1000
    Const CHECK_INTERVAL As Integer = 100

    Const FILE_NAME_DRIVER_SETUP_X86 As String = "setup.exe"
    Const FILE_NAME_DRIVER_SETUP_X64 As String = "setup.exe"
    Const FILE_NAME_DRIVER_CERT_X86 As String = "seicert.cer"
    Const FILE_NAME_DRIVER_CERT_X64 As String = "seicert.cer"

    ''' <summary>
    ''' These values are used both as worker e.Result and as returnCode, but the completed handler
    ''' does not map them one to one. For example, a worker result of 1 becomes returnCode 3.
    ''' </summary>
    Const RESULT_TIMEOUT As Integer = 1
    Const RESULT_INSTALLER_CANCEL As Integer = 2
    Const RESULT_INSTALLER_CANCEL_UNINSTALL_REQUIRED As Integer = 3

    ''' <summary>
    ''' Compared against the exact string "Windows 10". Any other value takes the older-Windows
    ''' branches.
    ''' </summary>
    Dim OS_VER As String = ""

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        init()
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click

        Try

            ' Disabled before the busy check so a second click cannot queue another run. The
            ' completed handler's Finally enables it again.
            btnStart.Enabled = False

            If bgwConnectionVerification.IsBusy Then
                Exit Sub
            End If
            Me.pgbConnectionVerification.Style = ProgressBarStyle.Marquee

            ' BackgroundWorker を実行します。
            bgwConnectionVerification.RunWorkerAsync()

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            common.modUtil.showErrMsgbox(Me, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Try

            ' While the worker runs, this only requests cancellation and the form stays open until
            ' RunWorkerCompleted closes it. When the worker is idle, the form closes at once with
            ' returnCode 1.
            If bgwConnectionVerification.IsBusy Then

                ' CancelAsync only sets CancellationPending. The worker checks it at the top of
                ' each pass of either loop.
                Me.bgwConnectionVerification.CancelAsync()
                bgwConnectionVerification.Dispose()
                Exit Sub
            End If

            returnCode = RESULT_TIMEOUT
            Me.Close()

        Catch ex As Exception
            pbLogWriter.writeError(ex)
            common.modUtil.showErrMsgbox(Me, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try

    End Sub

    Private Sub frmConnectionVerification_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If returnCode = -1 Then
            returnCode = RESULT_INSTALLER_CANCEL
        End If
        pbLogWriter.writeDebug("DriverSetupApp returnCode:" & CStr(returnCode) & " CloseReason:" & CStr(e.CloseReason))

    End Sub

    ''' <summary>
    ''' Two phases run here. The first loop waits for the driver state. After installer launch, the
    ''' second loop waits for the driver to register. Leaving with e.Result still Nothing is
    ''' reported as success.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwConnectionVerification.DoWork

        Dim IsMsgboxShown As Boolean = False

        ' Sets the worker thread's culture so resource strings shown from this thread use the
        ' chosen language.
        setCurrentCulture(Me.languageCode)
        Dim sw As New Stopwatch
        sw.Reset()
        sw.Start()

        Do

            ' キャンセルされているかどうか調べる    
            If bgwConnectionVerification.CancellationPending Then
                ' キャンセルされていればフラグを立てて終了
                e.Cancel = True
                Exit Do
            End If

            ' Read on each pass, but only the Windows 10 branch compares it, against 2.
            Dim reg_setup = ChkDriverSetupedFromReg()   '前回のインストーラー結果（1=辞退）

            If OS_VER = "Windows 10" Then

                'Win10の場合
                '
                '①ドライバーが登録済みの場合、インストール完了

                If ChkDriverSetuped(False, True) Then
                    pbLogWriter.writeDebug(My.Resources.CONNECTION_MSG_INFO_ALREADY_INSTALLED & "(win10)")
                    Exit Sub
                ElseIf ChkDriverSetuped(False, False) Then

                    '②ドライバーが登録されていなくて、
                    ' 「Microsoft」で登録されているときインストーラー処理へ進む
                    pbLogWriter.writeDebug("｢Microsoft」で登録されている。(win10)")

                    ' If the stored value is 2, the run ends with result 3 and the installer is
                    ' never started.
                    If reg_setup = RESULT_INSTALLER_CANCEL Then

                        e.Result = RESULT_INSTALLER_CANCEL_UNINSTALL_REQUIRED
                        Exit Sub

                    End If

                    ' Leaving the loop, rather than the Sub, moves on to the install phase.
                    Exit Do
                End If

            Else

                'Win7以前の場合
                '
                '①ドライバーが登録済みの場合、インストール完了

                If ChkDriverSetuped(False, False) Then
                    pbLogWriter.writeDebug(My.Resources.CONNECTION_MSG_INFO_ALREADY_INSTALLED)
                    Exit Sub
                ElseIf ChkDriverSetuped(True, False) Then

                    '②ドライバーが登録されていなくて、
                    '「ほかのデバイス」に追加されているときインストーラー処理へ進む
                    pbLogWriter.writeDebug("｢ほかのデバイス」に表示されている。")
                    Exit Do
                End If

            End If

            ' Neither condition became true within 30 s, so the run ends with result 1.
            If sw.ElapsedMilliseconds > CHECK_TIMEOUT Then

                pbLogWriter.writeDebug("タイムアウト1")
                e.Result = RESULT_TIMEOUT
                Exit Sub

            End If

            Thread.Sleep(CHECK_INTERVAL)

        Loop

        ' Reset then Stop leaves the watch at zero and not running. The second loop depends on
        ' IsRunning being False so it can start timing only after the installer exits.
        sw.Reset()
        sw.Stop()

        If Not e.Cancel Then

            Dim p As Process = Nothing

            ' Cancel stays disabled while the installer runs and is enabled again once the process
            ' has exited.
            changeControlEnabled(btnCancel, False)

            If System.Environment.Is64BitOperatingSystem Then

                ' The certificate is removed and then added, so the root store ends up holding
                ' this file's copy. Opening a LocalMachine store for ReadWrite needs administrator
                ' rights.
                Dim cert = New X509Certificate2(driverCertx64Path)
                Dim store = New X509Store(StoreName.Root, StoreLocation.LocalMachine)
                store.Open(OpenFlags.ReadWrite)
                store.Remove(cert)
                Thread.Sleep(10)
                store.Add(cert)
                store.Close()

                pbLogWriter.writeDebug("64bit installer :" + driverSetupx64Path + " Cert:" + driverCertx64Path + " Store:" + CStr(StoreName.Root))
                ' Runs the installer with the fixed silent switches " /S /v/qn".
                p = Diagnostics.Process.Start(driverSetupx64Path, " /S /v/qn")

            Else

                Dim cert = New X509Certificate2(driverCertx86Path)
                Dim store = New X509Store(StoreName.Root, StoreLocation.LocalMachine)
                store.Open(OpenFlags.ReadWrite)
                store.Remove(cert)
                Thread.Sleep(10)
                store.Add(cert)
                store.Close()

                pbLogWriter.writeDebug("32bit installer :" + driverSetupx86Path + " Cert:" + driverCertx86Path + " Store:" + CStr(StoreName.Root))
                p = Diagnostics.Process.Start(driverSetupx86Path, " /S /v/qn")

            End If


            Do
                '*** インストーラー処理

                '　キャンセルされているかどうか調べる    
                If bgwConnectionVerification.CancellationPending Then
                    ' キャンセルされていればフラグを立てて終了
                    e.Cancel = True
                    ' Close frees this Process object's handle only and does not stop the
                    ' installer.
                    p.Close()
                    Exit Do
                End If


                If OS_VER = "Windows 10" Then

                    'Win10の場合
                    '
                    '③ドライバーが登録された場合、インストーラーを終了
                    If ChkDriverSetuped(False, True) Then
                        p.Close()
                        Exit Do
                    End If

                Else

                    '③ドライバーが登録された場合、インストーラーを終了
                    If ChkDriverSetuped(False, False) Then
                        p.Close()
                        Exit Do
                    End If

                End If

                KillFoundNewHardwareWizard()

                ' Runs only on the first pass after the installer exits, because the watch is
                ' running from then on. The 30 s windows below count from that exit.
                If Not sw.IsRunning AndAlso p.HasExited Then
                    sw.Restart()
                    changeControlEnabled(btnCancel, True)
                End If

                ' Exit code 0 does not end the loop: polling continues until the driver check
                ' passes or time runs out.
                If (p.HasExited AndAlso p.ExitCode <> 0) Then
                    e.Result = RESULT_INSTALLER_CANCEL
                    pbLogWriter.writeDebug("ドライバはインストールされませんでした。:" + p.ExitCode.ToString())
                    p.Close()
                    Exit Sub

                End If

                ' ③まで完了してなければタイムアウト
                If sw.ElapsedMilliseconds > CHECK_TIMEOUT Then

                    Dim code As String = ""
                    ' ExitCode can only be read after the process has exited, so it is left empty
                    ' while the installer still runs.
                    If p.HasExited Then
                        code = p.ExitCode.ToString
                    End If
                    pbLogWriter.writeDebug("タイムアウト2 :" + code)
                    If Not IsMsgboxShown Then
                        IsMsgboxShown = True
                        showInfoMsgbox(Me, My.Resources.CONNECTION_MSG_INFO_RECONNECT_USB, My.Resources.COMMON_MSG_INFO_CAPTION)
                        pbLogWriter.writeDebug(My.Resources.CONNECTION_MSG_INFO_RECONNECT_USB)
                        sw.Restart()
                    Else
                        'Win10の場合は登録時に別のデバイスとして登録されます。
                        'この時点で別の名称で追加されている場合は、登録完了としMSもsetup.exeも追加がなされている場合は完了とします
                        If OS_VER = "Windows 10" Then
                            If ChkDriverSetuped(False, False) Then
                                p.Close()
                                Exit Sub
                            End If
                        End If
                        e.Result = RESULT_TIMEOUT
                        p.Close()
                        Exit Sub

                    End If

                End If

                '　USBが抜き差しされても検知するようにする
                Dim hardwareInfo As UsbInfo = New UsbInfo

                Try
                    '現在インストールされているUSBデバイスのリスト更新を行う
                    Dim ret = hardwareInfo.ScanForHardwareChanges
                    pbLogWriter.writeDebug("ScanForHardwareChanges ret=" + CStr(ret))

                Finally
                    If hardwareInfo IsNot Nothing Then
                        hardwareInfo.Dispose()
                    End If
                End Try

                Thread.Sleep(CHECK_INTERVAL)

            Loop

        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Mapping: error gives 2, cancel gives 1, result 1 gives 3, result 2
    ''' gives 1, result 3 gives 1, no result gives 0.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwConnectionVerification.RunWorkerCompleted

        Try

            Me.pgbConnectionVerification.Style = ProgressBarStyle.Blocks

            ' Error and Cancelled are checked first because reading e.Result throws when either is
            ' set.
            If Not e.Error Is Nothing Then

                '
                'バックグラウンド処理でエラー発生時
                'エラーダイアログを表示する。
                '
                pbLogWriter.writeDebug("backgroundworker error")
                Me.returnCode = RESULT_INSTALLER_CANCEL
                pbLogWriter.writeError(e.Error)
                common.modUtil.showErrMsgbox(Me, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, e.Error, "")

            ElseIf e.Cancelled Then

                '
                'バックグラウンド処理がキャンセルされた場合
                'キャンセルのダイアログを表示する。
                '
                pbLogWriter.writeDebug("backgroundworker cancel")
                Me.returnCode = RESULT_TIMEOUT
                common.modUtil.showInfoMsgbox(Me, My.Resources.CONNECTION_MSG_INFO_CANCEL, My.Resources.COMMON_MSG_INFO_CAPTION)

            ElseIf e.Result IsNot Nothing AndAlso CInt(e.Result) = RESULT_TIMEOUT Then
                '
                'タイムアウトエラー
                'ダイアログを表示する。
                '
                pbLogWriter.writeDebug("backgroundworker timeout")
                Me.returnCode = RESULT_INSTALLER_CANCEL_UNINSTALL_REQUIRED
                common.modUtil.showInfoMsgbox(Me, My.Resources.COMMON_MSG_ERR_SERIAL_COM_SPLICER_NOT_FOUND, My.Resources.COMMON_MSG_INFO_CAPTION)

            ElseIf e.Result IsNot Nothing AndAlso CInt(e.Result) = RESULT_INSTALLER_CANCEL Then
                '
                'インストーラー中の処理完了 （何かキーをおせの時点)
                'アプリ終了する
                pbLogWriter.writeDebug("backgroundworker installer cancel")
                Me.returnCode = RESULT_TIMEOUT
                common.modUtil.showInfoMsgbox(Me, My.Resources.CONNECTION_MSG_ERR_DRIVER_NOT_INSTALLED, My.Resources.COMMON_MSG_INFO_CAPTION)

            ElseIf e.Result IsNot Nothing AndAlso CInt(e.Result) = RESULT_INSTALLER_CANCEL_UNINSTALL_REQUIRED Then
                '
                'インストーラー中の処理完了 （何かキーをおせの時点)
                '　Microsoftにインストールされているので、アンインストールが必要
                pbLogWriter.writeDebug("backgroundworker installer cancel (Uninstallation required)")
                Me.returnCode = RESULT_TIMEOUT
                common.modUtil.showInfoMsgbox(Me, My.Resources.CONNECTION_MSG_ERR_DRIVER_NOT_INSTALLED_UNINSTALL_REQUIRED, My.Resources.COMMON_MSG_INFO_CAPTION)

            Else
                '
                'バックグラウンド処理が正常完了した場合
                '完了のダイアログを表示する。
                '
                pbLogWriter.writeDebug("backgroundworker complete")
                Me.returnCode = 0
                common.modUtil.showInfoMsgbox(Me, My.Resources.CONNECTION_MSG_INFO_DRIVER_SETUP_COMPLETE, My.Resources.COMMON_MSG_INFO_CAPTION)
                ' Sleeps on the UI thread, so the form stays unresponsive for 3 s before closing.
                Thread.Sleep(3000)

            End If

            ' Every branch closes the form. FormClosing then keeps returnCode, because it is no
            ' longer -1.
            Me.Close()

        Catch ex As Exception
            pbLogWriter.writeError(ex)
        Finally

            btnStart.Enabled = True

        End Try

    End Sub

    ''' <summary>
    ''' Called from the constructor after InitializeComponent, because it writes to controls that
    ''' must already exist.
    ''' </summary>
    Private Sub init()

        btnStart.Text = My.Resources.CONNECTION_BTN_START
        btnCancel.Text = My.Resources.CONNECTION_BTN_CANCEL
        Me.Text = My.Resources.CONNECTION_FRM_TITLE
        Me.lblPart1.Text = My.Resources.CONNECTION_LBL_PART1
        Me.lblPart2.Text = My.Resources.CONNECTION_LBL_PART2
        Me.lblPart3.Text = My.Resources.CONNECTION_LBL_PART3
        driverSetupx86Path = "DriverSetup\x86\" & FILE_NAME_DRIVER_SETUP_X86
        driverSetupx64Path = "DriverSetup\x64\" & FILE_NAME_DRIVER_SETUP_X64
        driverCertx86Path = "DriverSetup\x86\" & FILE_NAME_DRIVER_CERT_X86
        driverCertx64Path = "DriverSetup\x64\" & FILE_NAME_DRIVER_CERT_X64
        Me.ActiveControl = btnStart
        OS_VER = common.modUtil.GetOSVersion()

    End Sub

End Class
