' Defines the shared request and response cycle for commands sent to a fusion splicer over a
' serial port. A caller stores a parsed request with setCommandRequest and any callbacks with the
' set handler methods, then calls execute. execute opens a fresh connection, sends the command
' bytes and checks the two-byte acknowledgement. Only on OK does it hand off to the subclass's
' afterCommandProc to read the rest of the reply. Exceptions raised during the exchange are turned
' into a result object carrying an error code, so failures come back as results.
Imports common

Public MustInherit Class clsCommandBase

    ''' <summary>
    ''' Created anew by connect on each execute; subclasses read further replies through it in
    ''' afterCommandProc.
    ''' </summary>
    Protected comFs As clsComFusionSplicer = Nothing
    Protected outputFilePath As String = ""
    ''' <summary>
    ''' Copied from the port settings in connect and passed to the send and receive calls on comFs.
    ''' </summary>
    Protected isLittleEndian As Boolean = False
    Protected logWriter As clsComServiceLogWriter = clsComServiceLogWriter.getInstance()

    ''' <summary>
    ''' Callbacks stored here are attached to the connection only when connect runs, so they have to
    ''' be set before execute to take effect.
    ''' </summary>
    Protected comDumpHandler As clsComFusionSplicer.ComDumpHandler = Nothing
    Protected afterOneSendHandler As clsComFusionSplicer.AfterOneSendHandler = Nothing
    Protected afterOneRecvHandler As clsComFusionSplicer.AfterOneRecvHandler = Nothing

    Protected serialPortSetting As clsComFusionSplicer.structSerialPortSettings
    ''' <summary>
    ''' Must be set with setCommandRequest before execute, which reads its fields for logging and
    ''' copies its type onto the result.
    ''' </summary>
    Protected cmd As clsCmdReqInfo = Nothing
    Protected ReadOnly syncObject As New Object

    ''' <summary>
    ''' Reads whatever follows the OK acknowledgement and builds the final result; execute calls it
    ''' only when commandProc returned True.
    ''' </summary>
    MustOverride Protected Function afterCommandProc(ByVal cmd As clsCmdReqInfo) As clsCmdResInfo

    Public Sub New(ByVal serialPortSetting As clsComFusionSplicer.structSerialPortSettings)
        Me.serialPortSetting = serialPortSetting
    End Sub

    Public Sub setCommandRequest(ByVal reqCmd As clsCmdReqInfo)
        cmd = reqCmd
    End Sub

    Public Sub setComDumpHandler(ByVal handler As clsComFusionSplicer.ComDumpHandler)
        comDumpHandler = handler
    End Sub
    Public Sub setAfterOneSendHandler(ByVal handler As clsComFusionSplicer.AfterOneSendHandler)
        afterOneSendHandler = handler
    End Sub
    Public Sub setAfterOneRecvHandler(ByVal handler As clsComFusionSplicer.AfterOneRecvHandler)
        afterOneRecvHandler = handler
    End Sub

    ''' <summary>
    ''' Builds a new connection from the stored settings and attaches only the callbacks that were
    ''' supplied. It does this before open so they are in place for the first exchange.
    ''' </summary>
    Private Sub connect()

        isLittleEndian = serialPortSetting.isLittleEndian


        comFs = New clsComFusionSplicer(Nothing)
        If afterOneSendHandler IsNot Nothing Then
            comFs.setAfterOneSendHandlerCallBack(afterOneSendHandler)
        End If
        If afterOneRecvHandler IsNot Nothing Then
            comFs.setAfterOneRecvHandlerCallBack(afterOneRecvHandler)
        End If
        If comDumpHandler IsNot Nothing Then
            comFs.setComDumpHandlerCallBack(comDumpHandler)
        End If
        comFs.open(serialPortSetting)

    End Sub

    Private Sub disconnect()

    End Sub

    ''' <summary>
    ''' Returns the subclass result on OK, a BUSY or COMMAND ERROR result built by checkOkResponse,
    ''' or an error result from a catch block. IOException and TimeoutException are caught before
    ''' the general Exception so they keep their own codes. An ApplicationException thrown by a
    ''' response check ends up as RETURN_SYSTEM_ERROR.
    ''' </summary>
    Public Overridable Function execute() As clsCmdResInfo

        Dim retModel As New clsCmdResInfo

        Try

            connect()

            modUtil.pbLogWriter.writeInfomation("before execute ->cmdType[" & cmd.cmdType & "]cmd[" & cmd.cmdCommand & "]")
            ' commandProc can replace retModel through ByRef with a BUSY or COMMAND ERROR result;
            ' it then returns False and that result is returned unchanged.
            If commandProc(cmd, retModel) Then
                retModel = afterCommandProc(cmd)
                modUtil.pbLogWriter.writeInfomation("after execute ->resText[" & retModel.resText.Replace(vbCrLf, "") & "]result[" & retModel.result & "]")
            End If

        Catch ex As IO.IOException

            modUtil.pbLogWriter.writeInfomation(ex.Message & " > RETURN_IO_ERROR " & _
                            "[CmdReqInfo][1]" & cmd.cmdType & "[2]" & cmd.cmdCommand & "[3]" & cmd.cmdEndCond & "[4]" & cmd.cmdOkCond & "[5]" & cmd.cmdFileName & "[6]" & cmd.cmdSendDrive & _
                            "[SerialPortInfo][1]" & serialPortSetting.portName & "[2]" & serialPortSetting.readTimeout & "[3]" & serialPortSetting.writeTimeout & _
                            "[4]" & serialPortSetting.readBufferSize & "[5]" & serialPortSetting.writeBufferSize & "[6]" & serialPortSetting.sendInterval & _
                            "[FsType]" & modUtil.initFusionSplicerType)
            retModel = New clsCmdResInfo
            retModel.errMsg = ex.Message
            retModel.result = clsComServiceReturnCode.RETURN_IO_ERROR

        Catch ex As TimeoutException

            modUtil.pbLogWriter.writeInfomation(ex.Message & " > RETURN_TIMEOUT_ERROR " & _
                            "[CmdReqInfo][1]" & cmd.cmdType & "[2]" & cmd.cmdCommand & "[3]" & cmd.cmdEndCond & "[4]" & cmd.cmdOkCond & "[5]" & cmd.cmdFileName & "[6]" & cmd.cmdSendDrive & _
                            "[SerialPortInfo][1]" & serialPortSetting.portName & "[2]" & serialPortSetting.readTimeout & "[3]" & serialPortSetting.writeTimeout & _
                            "[4]" & serialPortSetting.readBufferSize & "[5]" & serialPortSetting.writeBufferSize & "[6]" & serialPortSetting.sendInterval & _
                            "[FsType]" & modUtil.initFusionSplicerType)
            retModel = New clsCmdResInfo
            retModel.errMsg = ex.Message
            retModel.result = clsComServiceReturnCode.RETURN_TIMEOUT_ERROR

        Catch ex As Exception
            modUtil.pbLogWriter.writeInfomation(ex.Message & " > RETURN_SYSTEM_ERROR " & _
                            "[CmdReqInfo][1]" & cmd.cmdType & "[2]" & cmd.cmdCommand & "[3]" & cmd.cmdEndCond & "[4]" & cmd.cmdOkCond & "[5]" & cmd.cmdFileName & "[6]" & cmd.cmdSendDrive & _
                            "[SerialPortInfo][1]" & serialPortSetting.portName & "[2]" & serialPortSetting.readTimeout & "[3]" & serialPortSetting.writeTimeout & _
                            "[4]" & serialPortSetting.readBufferSize & "[5]" & serialPortSetting.writeBufferSize & "[6]" & serialPortSetting.sendInterval & _
                            "[FsType]" & modUtil.initFusionSplicerType)
            retModel = New clsCmdResInfo
            retModel.errMsg = ex.Message
            retModel.result = clsComServiceReturnCode.RETURN_SYSTEM_ERROR

        Finally
            disconnect()
        End Try

        ' Placed after the Try so that error results also carry the request type.
        retModel.cmdType = cmd.cmdType
        Return retModel

    End Function

    ''' <summary>
    ''' Sends the encoded command through the connection and returns True only if the first reply
    ''' begins with OK.
    ''' </summary>
    Private Function commandProc(ByVal cmd As clsCmdReqInfo, ByRef retModel As clsCmdResInfo) As Boolean

        Dim cmd_str As String = ""
        Dim data As Byte() = getCommandBytes(cmd)

        data = comFs.communicateCommand(True, data, isLittleEndian)

        Dim flag As Boolean = checkOkResponse(data, retModel)

        Return flag

    End Function

    ''' <summary>
    ''' Default encoding is the raw command text in Shift-JIS, with no terminator or checksum added
    ''' here; subclasses can override this to frame the command differently.
    ''' </summary>
    Protected Overridable Function getCommandBytes(ByVal cmd As clsCmdReqInfo) As Byte()
        Dim data As Byte() = System.Text.Encoding.GetEncoding("shift-jis").GetBytes(cmd.cmdCommand)
        Return data
    End Function

    ''' <summary>
    ''' Only the first two bytes are compared, against O K, B U or C O. For example the reply BUSY
    ''' matches B U, sets RETURN_BUSY_ERROR and returns False. A reply shorter than two bytes, or
    ''' with any other prefix, throws instead.
    ''' </summary>
    Protected Function checkOkResponse(ByVal byteData As Byte(), ByRef retModel As clsCmdResInfo) As Boolean
        Dim result As Boolean = False

        Dim ok As Byte() = System.Text.Encoding.GetEncoding("shift-jis").GetBytes("OK")
        Dim busy As Byte() = System.Text.Encoding.GetEncoding("shift-jis").GetBytes("BUSY")
        Dim cmdError As Byte() = System.Text.Encoding.GetEncoding("shift-jis").GetBytes("COMMAND ERROR")


        If byteData.Length < 2 Then
            Throw New ApplicationException("OK response length error =>" & byteData.Length.ToString())
        Else
            If byteData(0) = ok(0) AndAlso byteData(1) = ok(1) Then
                result = True
            ElseIf byteData(0) = busy(0) AndAlso byteData(1) = busy(1) Then
                retModel = New clsCmdResInfo
                retModel.result = clsComServiceReturnCode.RETURN_BUSY_ERROR
                retModel.errMsg = "BUSY"
            ElseIf byteData(0) = cmdError(0) AndAlso byteData(1) = cmdError(1) Then
                retModel = New clsCmdResInfo
                retModel.result = clsComServiceReturnCode.RETURN_COMMAND_ERROR
                retModel.errMsg = "COMMAND ERROR"
            Else
                Throw New ApplicationException("OK response error => " & System.Text.Encoding.GetEncoding("shift-jis").GetString(byteData))
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' XOR of every byte, so empty input gives 0. For example bytes 0x01, 0x02 and 0x04 give 0x07,
    ''' and a byte that appears twice cancels out.
    ''' </summary>
    Protected Function calculateCheckSum(ByVal byteData As Byte()) As Byte
        Dim checkSumCode As Byte = 0


        For i As Integer = 0 To byteData.Length - 1
            checkSumCode = checkSumCode Xor byteData(i)
        Next

        Return checkSumCode

    End Function

End Class
