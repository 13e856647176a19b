' Starts the maintenance tool as a single instance, prepares the environment and runs the main
' form only if every startup check passes. Main holds a named mutex, opens the shared log writer
' and calls beforeStartingProcess, which loads settings, checks the driver setup, COM port and USB
' version, and runs startup authentication. Application.Run on the main form happens only when
' that function returns True. Main's Finally block and both unhandled-exception handlers close the
' COM connection and the log, and the handlers then call Application.Exit.
Imports System.IO
Imports common
Imports common.modUtil
Imports com_service
Imports remote_service
Imports System.Threading

Module modBillion


#Region "属性"

    ''' <summary>
    ''' clsLogWriterオブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Public pbLogWriter As New clsLogWriter("")

    ''' <summary>
    ''' メイン画面
    ''' </summary>
    ''' <remarks></remarks>
    Private mainForm As frmMainteApp = Nothing

    ''' <summary>
    ''' 設定ファイル情報扱いクラス
    ''' </summary>
    ''' <remarks></remarks>
    Private settingInfoAccessHelper As New clsSettingInfoAccessHelper

    ''' <summary>
    ''' 起動時認証ロジック
    ''' </summary>
    ''' <remarks></remarks>
    Private startupAuthLogic As New clsStartupAuthLogic

    ''' <summary>
    ''' 共通ロジック
    ''' </summary>
    ''' <remarks></remarks>
    Private commonLogic As New clsCommonLogic
#End Region

#Region "Sleep関連定数"
    ''' <summary>
    ''' Win32 execution-state flags passed to SetThreadExecutionState in beforeStartingProcess;
    ''' combining ES_CONTINUOUS with ES_SYSTEM_REQUIRED keeps the system from sleeping while this
    ''' thread runs.
    ''' </summary>
    Private Const ES_SYSTEM_REQUIRED As Integer = &H1
    Private Declare Auto Function SetThreadExecutionState Lib "kernel32.dll" (ByVal esFlags As Integer) As Integer
    Private Const ES_CONTINUOUS As Integer = &H80000000
#End Region


#Region "メイン処理"
    ''' <summary>
    ''' メイン処理
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread>
    Sub Main()
        ' The mutex name is machine-visible, so a second launch fails WaitOne with a zero timeout
        ' and returns at once, before any log or form is created.
        Dim mtx As New System.Threading.Mutex(False, "MainteApp")
        If mtx.WaitOne(0, False) = False Then
            'Application is already started 
            Return
        End If

        ' The log is opened before the Try so that the Finally block's close always matches a
        ' completed open.
        pbLogWriter.open()
        Try
            ' UI-thread exceptions go to Application_ThreadException and exceptions on other
            ' threads go to Application_UnhandledException; both must be attached before any form
            ' runs.
            AddHandler Application.ThreadException, AddressOf Application_ThreadException
            AddHandler Thread.GetDomain().UnhandledException, AddressOf Application_UnhandledException

            ' Relative paths used later by settings and helper calls then resolve against the
            ' executable's folder instead of the launching directory.
            Directory.SetCurrentDirectory(Application.StartupPath)

            '起動前処理 
            If beforeStartingProcess() = True Then
                'メイン画面起動
                Application.Run(mainForm)
            End If
        Catch ex As System.Exception
            showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            pbLogWriter.writeError(ex)
        Finally
            'COM-split close
            Dim clsComFusionSplicer As New clsComFusionSplicer(Nothing)
            ' Runs on every exit path, including a failed startup check, so the splicer connection
            ' is closed whether or not the main form ever opened.
            clsComFusionSplicer.close()

            'テンポラリフォルダ削除
            Try
                ' The temporary folder is removed with its contents; any failure is ignored so
                ' that the log close and mutex release below still run.
                Directory.Delete(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, True)
            Catch ex As Exception

            End Try

            pbLogWriter.close()
            mtx.ReleaseMutex()
        End Try

    End Sub

    ''' <summary>
    ''' 起動前処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function beforeStartingProcess() As Boolean

        ' Stays False until the very end, so every early "Return isOK" reports a failed startup
        ' and Main skips Application.Run.
        Dim isOK As Boolean = False
        '視覚効果を有効にする 
        Application.EnableVisualStyles()

        '設定ファイルの読み込み
        settingInfoAccessHelper.loadIniFile()

        'カルチャ情報取得
        commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)

        'メイン画面生成
        mainForm = New frmMainteApp()

        'downloadフォルダの削除
        Dim subdirectory As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Fusion Splicer Maintenance Tool", "download")

        ' A failed delete of the per-user download folder is ignored and does not stop startup.
        Try
            If Directory.Exists(subdirectory) Then
                Directory.Delete(subdirectory, True)
            End If
        Catch
        End Try

        'テンポラリフォルダ作成
        If Not Directory.Exists(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath) Then
            ' The folder is created when absent and then emptied with the "*" pattern, so each run
            ' starts with no leftover files.
            makeDir(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath)
        End If

        'テンポラリフォルダクリア
        clearFolder(settingInfoAccessHelper.getFixedMainteAppInfo.tempFolderPath, "*")

        ' Both service libraries get the log writer opened in Main, so their messages land in the
        ' same log as this module's.
        Dim clsRemoteServiceLogWriter As clsRemoteServiceLogWriter = clsRemoteServiceLogWriter.getInstance()
        Dim clsComServiceLogWriter As clsComServiceLogWriter = clsComServiceLogWriter.getInstance

        'LogWriterを設定
        clsRemoteServiceLogWriter.setLogWriter(pbLogWriter)
        clsComServiceLogWriter.setLogWriter(pbLogWriter)

        Dim retValue As Integer = ChkDriverSetupedFromReg()
        Dim isSetup As Boolean = False
        Dim osversion As String = GetOSVersion()

        ' 0 and 2 continue startup, 1 stops it with a message, and any other value throws to
        ' Main's Catch.
        Select Case retValue
            Case 0, 2
                'ドライバ未設定の場合メッセージを出さないで起動
                If osversion = "Windows 10" Then
                    ' On Windows 10 the setup runs when ChkDriverSetuped(False, False) is True and
                    ' ChkDriverSetuped(False, True) is False; on other versions it runs when
                    ' (False, False) is False and (True, False) is True.
                    If ChkDriverSetuped(False, False) Then
                        If Not ChkDriverSetuped(False, True) Then
                            isSetup = True
                        End If
                    End If
                Else
                    If Not ChkDriverSetuped(False, False) Then
                        If ChkDriverSetuped(True, False) Then
                            isSetup = True
                        End If
                    End If
                End If
                If isSetup Then
                    'ドライバセットアップ実行
                    pbLogWriter.writeDebug("DriverSetup start " + osversion + " " + CStr(retValue))
                    ' Blocks until the setup program exits; any nonzero exit code ends startup
                    ' after an information message.
                    Using objProcess As Process = Process.Start(settingInfoAccessHelper.getFixedMainteAppInfo.driverSetupAppPath)
                        objProcess.WaitForExit()
                        Dim returnCode As Integer = objProcess.ExitCode
                        pbLogWriter.writeDebug("DriverSetup returnCode[" + returnCode.ToString + "]")
                        'キャンセルが押されたらプログラム終了
                        If returnCode <> 0 Then
                            showInfoMsgbox(My.Resources.COMMON_MSG_INFO_DRIVER_SETUP_CANCELED, My.Resources.COMMON_MSG_INFO_CAPTION)
                            Return isOK
                        End If
                    End Using
                End If
            Case 1
                'いいえが押されたらプログラム終了
                showInfoMsgbox(My.Resources.COMMON_MSG_INFO_DRIVER_SETUP_REJECT, My.Resources.COMMON_MSG_INFO_CAPTION)
                Return False
            Case Else
                Throw New System.Exception("ChkDriverSetupedFromReg Error.")
        End Select


        'COMポート確認
        If Not commonLogic.checkComPort() Then
            ' 接続確認画面オープン
            Dim connectionVerification As New frmConnectionVerification()
            ' Runs the verification form as its own message loop before the main form exists;
            ' closing it returns here.
            Application.Run(connectionVerification)

            ' An empty or Nothing port name means no splicer port was found, so startup stops
            ' without updating the settings file.
            If (String.IsNullOrEmpty(connectionVerification.findConnectPortName)) Then
                Return isOK
            End If

            '設定ファイルにポート名を更新
            settingInfoAccessHelper.setComPortName(connectionVerification.findConnectPortName)

        End If

        'メンテナンスアプリケーションバージョンを設定
        Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
        ' The minor part is padded to three digits, so major 2 and minor 5 give "2.005"; minor
        ' 1234 gives "2.1234" since PadLeft never truncates.
        Dim mainteAppVersion As String = fvi.FileMajorPart.ToString() + "." + fvi.FileMinorPart.ToString().PadLeft(3, "0"c)
        settingInfoAccessHelper.setMainteAppVersion(mainteAppVersion)

        'スプラッシュ画面表示
        frmSplash.ShowSplash()

        'USBバージョンチェック
        If commonLogic.checkUsbVer11() Then
            showInfoMsgbox(My.Resources.COMMON_MSG_INFO_USB_VER_11, My.Resources.COMMON_MSG_INFO_CAPTION)
            Return isOK
        End If


        ' Called after the splash screen and USB check, so sleep is blocked only once startup has
        ' got this far.
        SetThreadExecutionState(ES_CONTINUOUS Or ES_SYSTEM_REQUIRED)

        '起動時認証処理
        Dim retFlg As Boolean = startupAuthLogic.startupAuth(mainForm)

        ' Authentication failure shows the splicer-not-found error and returns False.
        If Not retFlg Then
            '接続できない場合メンテナンスを起動しない
            Dim message As String = My.Resources.COMMON_MSG_ERR_SERIAL_COM_SPLICER_NOT_FOUND
            showErrMsgbox(message, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(message), "")
            Return isOK
        Else
            pbLogWriter.writeDebug("メンテナンスアプリケーションアップデート要否[" & CStr(startupAuthLogic.isUpdateMainteApp) & "]")
            ' 1 stops startup, 2 marks the main form to perform a tool update, and any other value
            ' clears that mark.
            Select Case startupAuthLogic.isUpdateMainteApp
                Case 1
                    'ユーザーがキャンセルを選択した場合、メンテナンスアプリケーション起動しないこととする。
                    Return isOK
                Case 2
                    mainForm.isUpdateMainteApp = True
                Case Else
                    mainForm.isUpdateMainteApp = False
            End Select

            isOK = True
        End If

        Return isOK

    End Function


    ''' <summary>
    ''' 未ハンドル例外検出処理（UIスレッド）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)

        Try
            ' The message, log entry and cleanup all happen here, so an exception thrown on the UI
            ' thread does not reach Main's Catch.
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_THREAD_EXCEPTION, My.Resources.COMMON_MSG_ERR_CAPTION, e.Exception, "")
            pbLogWriter.writeError(e.Exception)
        Finally
            'COM-split close
            Dim clsComFusionSplicer As New clsComFusionSplicer(Nothing)
            clsComFusionSplicer.close()

            pbLogWriter.close()

            ' Exit ends the running message loop, so Application.Run in Main returns and Main's
            ' Finally block follows.
            Application.Exit()
        End Try

    End Sub

    ''' <summary>
    ''' 未ハンドル例外検出処理（UI以外のスレッド）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub Application_UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Try
            ' The exception object is cast before use; the message and log entry are skipped when
            ' it is Nothing, but cleanup in Finally still runs.
            Dim ex As Exception = CType(e.ExceptionObject, Exception)
            If ex IsNot Nothing Then
                showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNHANDLED_EXCEPTION, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
                pbLogWriter.writeError(ex)
            End If
        Finally
            'COM-split close
            Dim clsComFusionSplicer As New clsComFusionSplicer(Nothing)
            clsComFusionSplicer.close()

            pbLogWriter.close()

            Application.Exit()
        End Try


    End Sub

#End Region

End Module
