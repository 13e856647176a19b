''' <summary>
''' Reads one reply message and returns its bytes and Shift-JIS text as RETURN_OK. For MM54 commands
''' the reply must start with the end condition, or an exception is thrown. If it also matches the
''' OK regex, the eight-hex-digit size is handed to the connection as the total for a following
''' transfer, and the received count is reset to zero. A size above Int32.MaxValue makes CInt throw,
''' which execute reports as RETURN_SYSTEM_ERROR.
''' </summary>
Public Class clsCommandRecvText
    Inherits clsCommandBase

    Public Sub New(ByVal serialPortSetting As clsComFusionSplicer.structSerialPortSettings)
        MyBase.New(serialPortSetting)
    End Sub

    Protected Overrides Function afterCommandProc(ByVal cmd As clsCmdReqInfo) As clsCmdResInfo

        Dim retModel As New clsCmdResInfo
        Dim byteData As Byte()
        Dim resText As String = ""

        byteData = comFs.syncRecv(isLittleEndian)
        resText = System.Text.Encoding.GetEncoding("shift-jis").GetString(byteData)

        retModel.resData = byteData
        retModel.resText = resText
        retModel.result = clsComServiceReturnCode.RETURN_OK

        If cmd.cmdCommand.StartsWith("MM54") Then
            Dim matcher As System.Text.RegularExpressions.MatchCollection = Nothing
            Dim fileSize As Int64 = 0
            Dim checkSumCode As Byte = 0
            If Not resText.StartsWith(cmd.cmdEndCond) Then
                Throw New ApplicationException("Result error => " & resText)
            End If

            matcher = System.Text.RegularExpressions.Regex.Matches(resText, cmd.cmdOkCond)
            If matcher.Count <= 0 Then
                Return retModel
            End If

            fileSize = Convert.ToInt64("00" & matcher(0).Groups("filesize").Value, 16)
            checkSumCode = Convert.ToByte(matcher(0).Groups("checksum").Value, 16)
            comFs.setFileRecvTotalSize(CInt(fileSize))
            comFs.setFileRecvRecvSize(0)

        End If


        Return retModel

    End Function

End Class
