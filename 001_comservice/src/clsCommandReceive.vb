' Handles file downloads: after the OK acknowledgement, the device sends the file content as one
' message and then a trailer line. The content is returned and optionally written to disk. The
' trailer's size and checksum, parsed with the request's OK regex, must agree with the received
' bytes or an exception is thrown for execute to map to an error code.
Imports common

Public Class clsCommandReceive
    Inherits clsCommandBase

    Public Sub New(ByVal serialPortSetting As clsComFusionSplicer.structSerialPortSettings)
        MyBase.New(serialPortSetting)

    End Sub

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

        firstMessage = comFs.syncRecv(isLittleEndian)

        ' A nonzero code from checkErrorCommand returns early with that code, before any file is
        ' written or the trailer is read.
        errorFlag = checkErrorCommand(cmd, firstMessage)
        If errorFlag <> 0 Then
            Dim firstMessageStr As String = System.Text.Encoding.GetEncoding("shift-jis").GetString(firstMessage)
            retModel.resText = "Result error. => " & firstMessageStr
            retModel.result = errorFlag
            Return retModel
        End If

        ' The file is created or overwritten before the trailer is validated, so a later size or
        ' checksum failure leaves it on disk.
        If Not String.IsNullOrEmpty(cmd.cmdFileName) Then
            modUtil.makeDir(IO.Path.GetDirectoryName(cmd.cmdFileName))
            Using fs As New IO.FileStream(cmd.cmdFileName, IO.FileMode.Create, IO.FileAccess.Write)
                fs.Write(firstMessage, 0, firstMessage.Length)
            End Using
        End If

        retModel.resData = firstMessage
        retModel.resFileName = cmd.cmdFileName

        secondMessage = comFs.syncRecv(isLittleEndian)
        Dim secondMessageStr As String = System.Text.Encoding.GetEncoding("shift-jis").GetString(secondMessage)

        retModel.resText = secondMessageStr

        If Not secondMessageStr.StartsWith(cmd.cmdEndCond) Then
            Throw New ApplicationException("Result error => " & secondMessageStr)
        End If

        matcher = System.Text.RegularExpressions.Regex.Matches(secondMessageStr, cmd.cmdOkCond)
        If matcher.Count <= 0 Then
            Throw New ApplicationException("Result error => " & secondMessageStr)
        End If

        ' The 00 prefix keeps an empty group parsing as 0. For example the trailer FT01E0000001A3F
        ' gives size 0x1A = 26 and checksum 0x3F, so the first message must be 26 bytes whose XOR
        ' is 0x3F.
        fileSize = Convert.ToInt64("00" & matcher(0).Groups("filesize").Value, 16)
        checkSumCode = Convert.ToByte(matcher(0).Groups("checksum").Value, 16)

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
    ''' Decodes only a prefix of the data, as long as the longer of the end condition and COMMAND
    ''' ERROR and capped at the data length. Returns 0 when neither error prefix is found.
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

        ReDim bytearray(arraySize)

        Array.Copy(byteData, 0, bytearray, 0, arraySize)

        byteStr = System.Text.Encoding.GetEncoding("shift-jis").GetString(bytearray)

        If byteStr.StartsWith("FT01E01") Then
            result = clsComServiceReturnCode.RETURN_FILE_NOTHING_ERROR
        ElseIf byteStr.StartsWith("COMMAND ERROR") Then
            result = clsComServiceReturnCode.RETURN_COMMAND_ERROR
        End If

        Return result
    End Function


End Class
