' Entry point. It allows one running instance through a named mutex, moves the working directory
' to the exe folder, picks a settings folder depending on whether SubstrateApp.exe is present, and
' reads the UI language. It then checks the stored driver state and either exits early or runs the
' form modally, returning the form's returnCode as the process exit code. pbLogWriter is shared
' with the form, and both global exception handlers log, close it and exit the application.
Imports System.IO
Imports System.Threading
Imports common
Imports common.modUtil

Module modBillion
    ''' <summary>
    ''' Shared by this module and the form. It is closed in Main's Finally and in both exception
    ''' handlers.
    ''' </summary>
    Public pbLogWriter As clsLogWriter = New clsLogWriter("")

    Private languageCode As String = "en"

    ''' <summary>
    ''' 1 by default, and 2 when SubstrateApp.exe sits beside the exe. It only chooses the folder
    ''' loadIniFile reads.
    ''' </summary>
    Private appMode As Integer = 1

    ''' <summary>
    ''' メイン
    ''' </summary>
    ''' <returns>プロセス終了コード</returns>
    Function Main() As Integer


        ' WaitOne(0) returns at once. A second instance skips everything and exits with 0.
        Dim appMutex As Mutex = New Mutex(False, "DriverSetupApp")

        Dim result As Integer = 0

        ' まだ実行中でない場合、アプリケーションを実行する。 
        If appMutex.WaitOne(0, False) Then

            Try

                ' アプリケーションにコントロールを与える（実際には処理はここでメインルーチンに移る)。
                '　この時点までがインストール状態を変えずにコントロールを戻せる期間
                Application.EnableVisualStyles()
                AddHandler Application.ThreadException, AddressOf Application_ThreadException
                ' Covers exceptions on non-UI threads, which ThreadException does not catch.
                AddHandler Thread.GetDomain().UnhandledException, AddressOf Application_UnhandledException

                Dim dirPath As String = Application.StartupPath

                ' Change the starting path.
                ' Makes the relative paths .\SubstrateApp.exe and DriverSetup\ resolve against the
                ' exe folder however the app is started.
                Directory.SetCurrentDirectory(dirPath)

                ' Must run before loadIniFile, because appMode picks the settings folder.
                If File.Exists(".\SubstrateApp.exe") Then
                    appMode = 2
                End If

                '言語リソースの設定
                loadIniFile()

                setCurrentCulture(languageCode)

                ' A value of 2 only logs and continues to the form. A value of 1 shows a message
                ' and returns 0, and Finally still closes the log and releases the mutex.
                If ChkDriverSetupedFromReg() = 2 Then
                    pbLogWriter.writeInfomation("The driver is already installed.")
                Else
                    '辞退している場合は終了
                    If ChkDriverSetupedFromReg() = 1 Then
                        showInfoMsgbox(My.Resources.COMMON_MSG_INFO_DRIVER_SETUP_REJECT, My.Resources.COMMON_MSG_INFO_CAPTION)
                        Return 0
                    End If
                End If

                If File.Exists(".\SubstrateApp.exe") Then
                    appMode = 2
                End If

                Dim frmConnectionVerification As frmConnectionVerification = New frmConnectionVerification
                frmConnectionVerification.languageCode = languageCode

                ' Blocks until the form closes, so returnCode is read after FormClosing has
                ' replaced any -1.
                Application.Run(frmConnectionVerification)

                result = frmConnectionVerification.returnCode

            Catch ex As Exception
                ' Any exception during setup or while the form runs makes the exit code 2.
                result = 2
                pbLogWriter.writeError(ex)
                common.modUtil.showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            Finally
                pbLogWriter.close()
                ' Releasing is valid here because this Try is only entered after WaitOne
                ' succeeded.
                appMutex.ReleaseMutex()
            End Try


        End If

        ' 後処理

        Return result

    End Function

    Public Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Try
            ' スレッドでキャッチされなかった例外を処理... 
            common.modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_THREAD_EXCEPTION, My.Resources.COMMON_MSG_ERR_CAPTION, e.Exception, "")
            pbLogWriter.writeError(e.Exception)

        Finally
            pbLogWriter.close()
            ' Finally ensures the log is closed and the application exits even if showing the
            ' message throws.
            Application.[Exit]()
        End Try
    End Sub

    Public Sub Application_UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Try
            ' アプリケーションの非スレッド例外を処理... 

            Dim ex As Exception = DirectCast(e.ExceptionObject, Exception)

            If ex IsNot Nothing Then
                common.modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNHANDLED_EXCEPTION, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
                pbLogWriter.writeError(ex)
            End If

        Finally
            pbLogWriter.close()
            Application.[Exit]()
        End Try
    End Sub

    ''' <summary>
    ''' Reads LANG from section APP_SETTING of app_setting.conf in a folder under roaming
    ''' ApplicationData. The folder name depends on appMode. A blank or whitespace-only value falls
    ''' back to "en".
    ''' </summary>
    Private Sub loadIniFile()

        Dim confPath As String = ""
        If appMode = 1 Then
            confPath = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "Fusion Splicer Maintenance Tool")
        Else
            confPath = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), "Serial number transfer application")
        End If


        Dim settingPath = System.IO.Path.Combine(confPath, "app_setting.conf")

        languageCode = common.modIniFile.readIniFile(settingPath, "APP_SETTING", "LANG")

        If String.IsNullOrWhiteSpace(languageCode) Then
            languageCode = "en"
        End If

    End Sub

End Module
