' Writes timestamped debug, information, warning and error entries through the application's one
' shared Log, and lets a constructor argument move that log to a custom folder. Each write method
' stamps the message with the current time via addTimeString, then passes it to the Log with its
' severity. close shuts the shared file writer for every instance at once. A private routine
' deletes log files whose name-embedded date is more than 30 days old.
Imports System.Management
''' <summary>
''' Every instance drives the one shared appLog writer, so the last instance built with
''' a folder sets the log location for all of them.
''' </summary>
Public Class clsLogWriter

    ' My.Application is one object per thread, and under Mono a second thread's Log opens the same
    ' file again and fails with a sharing violation: every thread writes through this one Log.
    Private Shared ReadOnly appLog As Logging.Log = My.Application.Log

    Private pvLogDir As String
    Private pvDateNow As DateTime = DateTime.Now
    '//-----------------------------------------------------------------------
    '// コンストラクタ
    '//-----------------------------------------------------------------------
    Public Sub New(Optional logDir As String = "")
        pvLogDir = logDir
        ' A blank or spaces-only folder skips redirection, so such an instance writes wherever the
        ' shared Log last pointed.
        If Trim(pvLogDir) <> "" Then
            makeDir(pvLogDir)

            With appLog.DefaultFileLogWriter
                .Location = Logging.LogFileLocation.Custom
                .CustomLocation = pvLogDir
            End With
        End If

    End Sub

    '//-----------------------------------------------------------------------
    '// ログファイルをオープンする(廃止)
    '//-----------------------------------------------------------------------
    Public Function open() As Boolean
        Dim bRet As Boolean = False
        Dim msg As String = ""
        ' Only refreshes pvDateNow; the file writer opens its own file on the first entry, so
        ' nothing is opened here.
        pvDateNow = DateTime.Now
        bRet = True

        Return bRet
    End Function

    '//-----------------------------------------------------------------------
    '// ログファイルをクローズする
    '//-----------------------------------------------------------------------
    Public Sub close()
        ' Closes the writer shared by every instance, not just this one.
        appLog.DefaultFileLogWriter.Close()
    End Sub

    '//-----------------------------------------------------------------------
    '// デバッグログ出力
    '//-----------------------------------------------------------------------
    Public Sub writeDebug(msg As String)
        Dim appMsg As String = addTimeString(msg)
        ' Whether Verbose entries reach the file depends on the switch level configured for the
        ' log.
        appLog.WriteEntry(appMsg, TraceEventType.Verbose)
    End Sub

    '//-----------------------------------------------------------------------
    '// インフォメーションログ出力
    '//-----------------------------------------------------------------------
    Public Sub writeInfomation(msg As String)
        Dim appMsg As String = addTimeString(msg)
        appLog.WriteEntry(appMsg, TraceEventType.Information)
    End Sub

    '//-----------------------------------------------------------------------
    '// ワーニングログ出力
    '//-----------------------------------------------------------------------
    Public Sub writeWarning(msg As String)
        Dim appMsg As String = addTimeString(msg)
        appLog.WriteEntry(appMsg, TraceEventType.Warning)
    End Sub

    '//-----------------------------------------------------------------------
    '// エラーログ出力
    '//-----------------------------------------------------------------------
    Public Sub writeError(ex As Exception)
        ' The stamped full exception text goes in as additional information, so the entry holds
        ' the exception message followed by that text.
        Dim msg As String = addTimeString(ex.ToString())
        appLog.WriteException(ex, TraceEventType.Error, msg)
    End Sub

    '//-----------------------------------------------------------------------
    '// 古いログを削除する（公開しない）
    '//-----------------------------------------------------------------------
    Private Sub logCleaning()
        Dim curFile As String
        Dim dateStringOfLogName As String
        Try

            Dim targetDir As String = appLog.DefaultFileLogWriter.CustomLocation
            Dim baseFileName As String = appLog.DefaultFileLogWriter.BaseFileName & "-"
            Dim extentionFileName As String = ".log"
            Dim targetFileFormat As String = baseFileName & "*" & extentionFileName
            ' Only files in the folder itself named BaseFileName, a hyphen, anything, then .log
            ' are considered.
            Dim targetFiles() As String = System.IO.Directory.GetFiles(targetDir, targetFileFormat, System.IO.SearchOption.TopDirectoryOnly)
            For Each Item As String In targetFiles
                curFile = Dir(Item, vbNormal)
                ' Mid is 1-based: for base name "app" the prefix "app-" is 4 characters, so a
                ' 19-character name yields 11 characters from position 5, the text between the
                ' prefix and ".log".
                dateStringOfLogName = Mid(curFile, baseFileName.Length + 1, curFile.Length - baseFileName.Length - extentionFileName.Length)
                ' A middle part that is not a parseable date throws and ends the loop, so the
                ' remaining files are not checked.
                Dim logDate As DateTime = DateTime.Parse(dateStringOfLogName)
                Dim nowDate As DateTime = DateTime.Now
                Dim diffDay As Long = DateDiff(DateInterval.Day, logDate, nowDate)
                ' DateDiff counts day boundaries crossed, so only files 31 or more calendar days
                ' old are deleted.
                If diffDay > 30 Then
                    '30日より古い場合は削除する
                    System.IO.File.Delete(Item)
                End If
            Next
        Catch ex As Exception
            writeWarning("クリーニング失敗：クリーニング処理中に例外が発生しました。")
            writeError(ex)
        End Try
    End Sub

    '//-----------------------------------------------------------------------
    '// ログ文字列に現在時刻を追加する(公開しない)
    '//-----------------------------------------------------------------------
    Private Function addTimeString(msg As String) As String
        Dim time As DateTime = DateTime.Now
        Dim stackFrame As New StackFrame(1)
        ' "/" in the format is the culture's date separator, and HH gives a 24-hour clock.
        Dim logMsg As String = "[" & time.ToString("yyyy/MM/dd HH:mm:ss") & "] " & msg

        Return logMsg
    End Function
End Class
