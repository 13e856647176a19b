Imports com_service
Imports common
Imports com_service.clsComFusionSplicer

''' <summary>
''' Runs one serial command against the connected fusion splicer per call. It resolves a receive or
''' send file path, copies the current serial settings into a port structure, builds the command
''' object through clsCommandFactory and executes it. All of this happens under a lock shared by
''' every instance, while any per-command timeout override is applied and then restored.
''' </summary>
Public Class clsComServiceHelper
    ''' <summary>
    ''' Supplies the fixed application settings, the serial settings and the timeout setter that
    ''' each command call reads and changes.
    ''' </summary>
    Protected settingInfoAccessHelper As New clsSettingInfoAccessHelper()

    ''' <summary>
    ''' Refilled by setSerialPortSetting inside the lock just before each command object is built,
    ''' so its values match the settings at that moment, including a temporary timeout.
    ''' </summary>
    Dim serialPortSetting As structSerialPortSettings = Nothing

    Dim remoteServiceHelper As New clsRemoteServiceHelper()

    ''' <summary>
    ''' Shared, so a single lock serializes commands across all instances of this class; a timeout
    ''' override from one command cannot apply to another command running at the same time.
    ''' </summary>
    Private Shared ReadOnly syncObject As New Object

    ''' <summary>
    ''' コマンド実行
    ''' </summary>
    ''' <param name="command">実行するコマンド文字列</param>
    ''' <param name="sendFile">送信ファイルを使用するコマンドの場合に値を渡す</param>
    ''' <param name="workDir">ワーキングディレクトリ（送信ファイル、受信ファイルはワーキングディレクトリ内に置く）</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function doCommand(ByVal command As String _
                              , Optional ByVal sendFile As String = Nothing _
                              , Optional ByVal workDir As String = Nothing _
                              , Optional ByVal dumpHandler As ComDumpHandler = Nothing _
                              , Optional ByVal afterOneSendhandler As AfterOneSendHandler = Nothing _
                              , Optional ByVal sendDrive As String = "0" _
                              ) As clsCmdResInfo

        ' A new factory is created for every call and is given Nothing as its argument.
        Dim commandFactory As New clsCommandFactory(Nothing)

        Dim commandInstance As clsCommandBase

        ' With workDir Nothing the configured temp folder is used; with workDir "C:\work" and
        ' sendFile "a.bin" the send path becomes "C:\work\a.bin".
        Dim tempFolderPath = If(workDir Is Nothing, settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, workDir)

        Dim isTimeoutSetted As Boolean = False
        ' The 30000 defaults never reach setSerialTimeout: the restore runs only when
        ' isTimeoutSetted is True, and the branch that sets it overwrites both values first.
        Dim oldReadTimeOut As Integer = 30000
        Dim oldWriteTimeOut As Integer = 30000

        ' These two splicer types go through doCommand_s4ct72c, which takes the same lock itself;
        ' the hand-off happens before this method locks, so the lock is not nested.
        If initFusionSplicerType = modUtil.FSType.FT_S4CT72C _
            OrElse initFusionSplicerType = modUtil.FSType.FT_eheater Then
            Return doCommand_s4ct72c(command, _
                              sendFile, _
                              workDir, _
                              dumpHandler, _
                              afterOneSendhandler, _
                              sendDrive)
        End If

        '既存('頭部タイムアウト'なし)　- s4ct72c スプライサー以外
        '並列実行制御 2016.12.02
        SyncLock syncObject

            'タイムアウト設定があるコマンドはタイムアウトを一時的に変更する('頭部タイムアウト'なし)
            If settingInfoAccessHelper.getFixedMainteAppInfo().commandTimeoutInfo.ContainsKey(command) Then
                ' The override is looked up by the exact command string and applies one value to
                ' both read and write timeouts; the current values are saved first so the Finally
                ' block can put them back.
                isTimeoutSetted = True
                oldReadTimeOut = settingInfoAccessHelper.getSerialComSettingInfo().readTimeout
                oldWriteTimeOut = settingInfoAccessHelper.getSerialComSettingInfo().writeTimeout
                settingInfoAccessHelper.setSerialTimeout(settingInfoAccessHelper.getFixedMainteAppInfo().commandTimeoutInfo(command) _
                                                         , settingInfoAccessHelper.getFixedMainteAppInfo().commandTimeoutInfo(command))

            End If


            ' Must come after the override, because the port structure copies readTimeout and
            ' writeTimeout from the settings at this point.
            setSerialPortSetting()

            Try

                ' A receive file takes precedence over sendFile: when the command maps to one,
                ' sendFile and sendDrive are ignored and drive "0" is passed.
                Dim receiveFileName As String = getReceiveFileName(command)

                If (receiveFileName IsNot Nothing) Then
                    Dim receiveFilePath = System.IO.Path.Combine(tempFolderPath, receiveFileName)
                    commandInstance = commandFactory.getCommandInstance(serialPortSetting, command, receiveFilePath, "0")
                ElseIf sendFile IsNot Nothing Then
                    Dim sendFilePath = System.IO.Path.Combine(tempFolderPath, sendFile)
                    commandInstance = commandFactory.getCommandInstance(serialPortSetting, command, sendFilePath, sendDrive)
                Else
                    ' Commands with neither file get an empty path and drive "0".
                    commandInstance = commandFactory.getCommandInstance(serialPortSetting, command, "", "0")
                End If

                ' Without a caller handler, traffic dumps go to the debug log through
                ' writeComDump.
                If dumpHandler Is Nothing Then
                    dumpHandler = AddressOf writeComDump
                End If

                commandInstance.setComDumpHandler(dumpHandler)

                If (afterOneSendhandler IsNot Nothing) Then
                    commandInstance.setAfterOneSendHandler(afterOneSendhandler)
                End If

                ' The Finally block runs before the lock is released, so the original timeouts are
                ' back in place before another thread can start a command.
                Return commandInstance.execute()

            Catch ex As System.Exception
                Throw
            Finally
                'タイムアウト設定があるコマンドはタイムアウトをもとに戻す('頭部タイムアウト'なし)
                If isTimeoutSetted Then
                    settingInfoAccessHelper.setSerialTimeout(oldReadTimeOut, oldWriteTimeOut)
                End If
            End Try

            '並列実行制御  2016.12.02
        End SyncLock

    End Function

    ''' <summary>
    ''' Same flow as doCommand, except that the current timeouts are always read inside the lock
    ''' before the override check, and any exception is logged as an error before being rethrown.
    ''' doCommand delegates here for FT_S4CT72C and FT_eheater splicers.
    ''' </summary>
    Public Function doCommand_s4ct72c(ByVal command As String _
                              , Optional ByVal sendFile As String = Nothing _
                              , Optional ByVal workDir As String = Nothing _
                              , Optional ByVal dumpHandler As ComDumpHandler = Nothing _
                              , Optional ByVal afterOneSendhandler As AfterOneSendHandler = Nothing _
                              , Optional ByVal sendDrive As String = "0" _
                              ) As clsCmdResInfo

        Dim commandFactory As New clsCommandFactory(Nothing)

        Dim commandInstance As clsCommandBase

        Dim tempFolderPath = If(workDir Is Nothing, settingInfoAccessHelper.getFixedMainteAppInfo().tempFolderPath, workDir)

        Dim oldReadTimeOut As New Integer
        Dim oldWriteTimeOut As New Integer

        Dim isTimeoutSetted As Boolean = False

        '並列実行制御 2016.12.02
        SyncLock syncObject
            ' Read inside the lock, so the saved values cannot be a temporary override set by a
            ' command running on another thread.
            oldReadTimeOut = settingInfoAccessHelper.getSerialComSettingInfo().readTimeout
            oldWriteTimeOut = settingInfoAccessHelper.getSerialComSettingInfo().writeTimeout

            'タイムアウト設定があるコマンドはタイムアウトを一時的に変更する('頭部タイムアウト'なし)
            If settingInfoAccessHelper.getFixedMainteAppInfo().commandTimeoutInfo.ContainsKey(command) Then
                '今のタイムアウトで以後のコマンドが動作してしまう。タイムアウトを変更する必要あり。
                isTimeoutSetted = True
                settingInfoAccessHelper.setSerialTimeout(settingInfoAccessHelper.getFixedMainteAppInfo().commandTimeoutInfo(command) _
                                                         , settingInfoAccessHelper.getFixedMainteAppInfo().commandTimeoutInfo(command))

            ElseIf command.StartsWith("FT00") _
                Or command.StartsWith("FT10") Then

                '頭部タイムアウト無
            End If

            ' Runs after any override, so the new timeouts are copied into the port structure.
            setSerialPortSetting()

            Try

                Dim receiveFileName As String = getReceiveFileName(command)

                If (receiveFileName IsNot Nothing) Then
                    Dim receiveFilePath = System.IO.Path.Combine(tempFolderPath, receiveFileName)
                    commandInstance = commandFactory.getCommandInstance(serialPortSetting, command, receiveFilePath, "0")
                ElseIf sendFile IsNot Nothing Then
                    Dim sendFilePath = System.IO.Path.Combine(tempFolderPath, sendFile)
                    commandInstance = commandFactory.getCommandInstance(serialPortSetting, command, sendFilePath, sendDrive)
                Else
                    commandInstance = commandFactory.getCommandInstance(serialPortSetting, command, "", "0")
                End If

                If dumpHandler Is Nothing Then
                    dumpHandler = AddressOf writeComDump
                End If

                commandInstance.setComDumpHandler(dumpHandler)

                If (afterOneSendhandler IsNot Nothing) Then
                    commandInstance.setAfterOneSendHandler(afterOneSendhandler)
                End If

                Return commandInstance.execute()

            Catch ex As System.Exception
                ' Logged here before the rethrow; the Finally block still restores the timeouts.
                pbLogWriter.writeError(ex)
                Throw
            Finally
                'タイムアウト設定があるコマンドはタイムアウトをもとにもどす('頭部タイムアウト'なし)
                If isTimeoutSetted Then
                    settingInfoAccessHelper.setSerialTimeout(oldReadTimeOut, oldWriteTimeOut)
                End If
            End Try

            '並列実行制御 2016.12.02
        End SyncLock

    End Function

    ''' <summary>
    ''' コマンドから受信ファイル名を取得
    ''' </summary>
    ''' <param name="command">発行コマンド文字列</param>
    ''' <returns>受信ファイル名</returns>
    ''' <remarks></remarks>
    Private Function getReceiveFileName(ByVal command As String) As String

        ' Nothing means the command has no receive file, which makes the callers fall back to
        ' sendFile or to an empty path.
        Dim receiveFileName As String = Nothing

        '以下、マッチする複数の条件のうち、上にある条件が優先される

        Dim receiveFileInfo As Specialized.StringDictionary = settingInfoAccessHelper.getFixedMainteAppInfo().receiveFileInfo
        ' A configured entry wins over the prefix rule below; StringDictionary compares its keys
        ' case-insensitively.
        If receiveFileInfo.ContainsKey(command) Then
            receiveFileName = receiveFileInfo(command)
        End If

        If receiveFileName Is Nothing Then

            'ファイル取得パターン
            'コマンドから取得
            If command.StartsWith("FT110") _
                OrElse command.StartsWith("FT111") Then
                ' The file name follows the five-character prefix, and if it contains a path only
                ' the part after the last "/" is kept: "FT110/logs/a.txt" gives "/logs/a.txt" and
                ' then "a.txt", while "FT111b.bin" gives "b.bin".
                receiveFileName = command.Substring(5)
                If receiveFileName.Contains("/") Then
                    Try
                        '最後の"/"の後ろをファイル名とする
                        receiveFileName = receiveFileName.Substring(receiveFileName.LastIndexOf("/") + 1)
                    Catch
                        ' Any failure while cutting the name leaves the command with no receive
                        ' file.
                        receiveFileName = Nothing
                    End Try
                End If
            End If

        End If

        Return receiveFileName

    End Function

    ''' <summary>
    ''' シリアルポート設定セット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setSerialPortSetting()

        ' Copies every field from the current serial settings, so a timeout changed by
        ' setSerialTimeout just before this call is carried into the command.
        Dim serialComSettingInfo As clsSettingInfo.clsSerialComSettingInfo = _
            settingInfoAccessHelper.getSerialComSettingInfo()

        serialPortSetting.portName = serialComSettingInfo.portName
        serialPortSetting.baudRate = serialComSettingInfo.baudRate
        serialPortSetting.dataBits = serialComSettingInfo.dataBits
        serialPortSetting.discardNull = serialComSettingInfo.discardNull
        serialPortSetting.dtrEnable = serialComSettingInfo.dtrEnable
        serialPortSetting.handshake = serialComSettingInfo.handshake
        serialPortSetting.parity = serialComSettingInfo.parity
        serialPortSetting.rtsEnable = serialComSettingInfo.rtsEnable
        serialPortSetting.stopBits = serialComSettingInfo.stopBits
        serialPortSetting.writeTimeout = serialComSettingInfo.writeTimeout
        serialPortSetting.readTimeout = serialComSettingInfo.readTimeout
        serialPortSetting.readBufferSize = serialComSettingInfo.readBufferSize
        serialPortSetting.writeBufferSize = serialComSettingInfo.writeBufferSize
        serialPortSetting.isLittleEndian = serialComSettingInfo.isLittleEndian
        serialPortSetting.sendInterval = serialComSettingInfo.sendInterval

    End Sub

    ''' <summary>
    ''' Com通信のデータダンプハンドラ
    ''' </summary>
    ''' <param name="msg">ダンプメッセージ</param>
    ''' <remarks></remarks>
    Private Sub writeComDump(ByVal msg As String)

        ' Default dump handler, used when a caller of doCommand passes none.
        pbLogWriter.writeDebug(msg)
    End Sub

End Class
