Imports common

''' <summary>
''' Same file receive as clsCommandReceive, but read through syncRecv_s4ct72c and with an extra
''' error rule for FT11 replies.
''' </summary>
Public Class clsCommandReceive_s4ct72c
    Inherits clsCommandBase

    ''' <summary>
    ''' Port settings go straight to the base constructor, and no state of its own is kept.
    ''' </summary>
    Public Sub New(ByVal serialPortSetting As clsComFusionSplicer.structSerialPortSettings)
        MyBase.New(serialPortSetting)

    End Sub

    ''' <summary>
    ''' Reads two frames in order: the file data, then a text trailer. The trailer must start with
    ''' cmdEndCond and match the cmdOkCond pattern, whose named groups "filesize" and "checksum" are
    ''' read as hex. A failed trailer check throws instead of returning an error code, so the partly
    ''' filled reply is lost to the caller.
    ''' </summary>
    Protected Overrides Function afterCommandProc(ByVal cmd As clsCmdReqInfo) As clsCmdResInfo

        Dim retModel As New clsCmdResInfo

        Dim firstMessage As Byte()
        Dim secondMessage As Byte()
        Dim errorFlag As Integer

        Dim matcher As System.Text.RegularExpressions.MatchCollection = Nothing
        Dim fileSize As Int64 = 0
        Dim checkSumCode As Byte = 0
        Dim fileTotalSize As Int64 = 0
        Dim count As Byte = 0

        ' The first frame is either the file body or an error reply, so it is checked before being
        ' used as data.
        firstMessage = comFs.syncRecv_s4ct72c(isLittleEndian)

        errorFlag = checkErrorCommand(cmd, firstMessage)
        ' A non-zero flag returns the error reply as the result and also writes it to the debug
        ' log. The trailer is not read.
        If errorFlag <> 0 Then
            Dim firstMessageStr As String = System.Text.Encoding.GetEncoding("shift-jis").GetString(firstMessage)
            modUtil.pbLogWriter.writeDebug("受信結果(１個目)=[" & firstMessageStr & "]")
            retModel.resText = "Result error. => " & firstMessageStr
            retModel.result = errorFlag
            Return retModel
        End If

        ' With no file name, nothing is saved, but the data is still returned in resData.
        If Not String.IsNullOrEmpty(cmd.cmdFileName) Then
            modUtil.makeDir(IO.Path.GetDirectoryName(cmd.cmdFileName))
            ' Written before verification, so a size or checksum failure still leaves the received
            ' data on disk.
            Using fs As New IO.FileStream(cmd.cmdFileName, IO.FileMode.Create, IO.FileAccess.Write)
                fs.Write(firstMessage, 0, firstMessage.Length)
            End Using
        End If

        retModel.resData = firstMessage
        retModel.resFileName = cmd.cmdFileName

        ' The trailer is read only after the first frame passed the error check.
        secondMessage = comFs.syncRecv_s4ct72c(isLittleEndian)
        Dim secondMessageStr As String = System.Text.Encoding.GetEncoding("shift-jis").GetString(secondMessage)

        retModel.resText = secondMessageStr

        ' The trailer is decoded as Shift-JIS, so both conditions are matched against text, not
        ' bytes.
        If Not secondMessageStr.StartsWith(cmd.cmdEndCond) Then
            Throw New ApplicationException("Result error => " & secondMessageStr)
        End If

        matcher = System.Text.RegularExpressions.Regex.Matches(secondMessageStr, cmd.cmdOkCond)
        If matcher.Count <= 0 Then
            Throw New ApplicationException("Result error => " & secondMessageStr)
        End If

        ' Example: trailer "FT11E00000002003C" gives size &H200 = 512 and checksum &H3C. The data
        ' must then be exactly 512 bytes whose XOR is &H3C.
        fileSize = Convert.ToInt64("00" & matcher(0).Groups("filesize").Value, 16)
        ' The checksum group must parse as a single hex byte, or Convert throws.
        checkSumCode = Convert.ToByte(matcher(0).Groups("checksum").Value, 16)

        ' The byte count must match exactly. The checksum is only compared once the size agrees.
        If fileSize <> firstMessage.GetLength(0) Then
            Throw New ApplicationException("File size error.")
        End If
        If checkSumCode <> calculateCheckSum(firstMessage) Then
            Throw New ApplicationException("Check sum error.")
        End If

        retModel.result = clsComServiceReturnCode.RETURN_OK
        Return retModel

    End Function


    ''' <summary>
    ''' Returns 0 when the reply starts with none of the error prefixes, otherwise a return code.
    ''' Only the first bytes are decoded: the longer of cmdEndCond and "COMMAND ERROR", capped at
    ''' the reply length.
    ''' </summary>
    Private Function checkErrorCommand(ByVal cmd As clsCmdReqInfo, ByVal byteData As Byte()) As Integer
        Dim result As Integer = 0

        Dim arraySize As Integer = 0
        Dim bytearray As Byte()
        Dim byteStr As String = ""

        If cmd.cmdEndCond.Length > "COMMAND ERROR".Length Then
            arraySize = cmd.cmdEndCond.Length
        Else
            arraySize = "COMMAND ERROR".Length
        End If
        If arraySize > byteData.Length Then
            arraySize = byteData.Length
        End If

        ' ReDim with upper bound arraySize gives arraySize + 1 elements, and the extra byte stays
        ' zero.
        ReDim bytearray(arraySize)

        Array.Copy(byteData, 0, bytearray, 0, arraySize)

        byteStr = System.Text.Encoding.GetEncoding("shift-jis").GetString(bytearray)

        ' The prefixes are tested in order. Example: "FT01E01..." gives file-nothing, and "COMMAND
        ' ERROR" gives command error.
        If byteStr.StartsWith("FT01E01") Then
            result = clsComServiceReturnCode.RETURN_FILE_NOTHING_ERROR
        ElseIf byteStr.StartsWith("COMMAND ERROR") Then
            result = clsComServiceReturnCode.RETURN_COMMAND_ERROR
        ElseIf byteStr.StartsWith("FT11E") AndAlso byteStr.Substring(0, 7) <> "FT11E00" Then
            result = clsComServiceReturnCode.RETURN_FILE_NOTHING_ERROR
        End If

        Return result
    End Function


End Class
