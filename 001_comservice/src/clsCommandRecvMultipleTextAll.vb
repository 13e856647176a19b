''' <summary>
''' Collects a multi-message reply, appending bytes and text, and stops once the latest message ends
''' with the end condition, such as FLE00 plus CRLF or a bare CRLF. It also stops when the latest
''' message starts with COMMAND ERROR. Only the latest message is tested, so the end condition has
''' to arrive at the end of a single message. The result is always RETURN_OK.
''' </summary>
Public Class clsCommandRecvMultipleTextAll
    Inherits clsCommandBase

    Public Sub New(ByVal serialPortSetting As clsComFusionSplicer.structSerialPortSettings)
        MyBase.New(serialPortSetting)

    End Sub

    Protected Overrides Function afterCommandProc(ByVal cmd As clsCmdReqInfo) As clsCmdResInfo

        Dim retModel As New clsCmdResInfo
        Dim resText As String = ""
        Dim resData As Byte() = New Byte() {}
        Dim byteData As Byte() = New Byte() {}
        Dim byteText As String = ""
        Do Until byteText.EndsWith(cmd.cmdEndCond) OrElse byteText.StartsWith("COMMAND ERROR")
            byteData = comFs.syncRecv(isLittleEndian)
            Array.Resize(resData, resData.Length + byteData.Length)
            Array.Copy(byteData, 0, resData, resData.Length - byteData.Length, byteData.Length)
            byteText = System.Text.Encoding.GetEncoding("shift-jis").GetString(byteData)

            resText = resText & byteText
        Loop

        retModel.resData = resData
        retModel.resText = resText
        retModel.result = clsComServiceReturnCode.RETURN_OK

        Return retModel

    End Function

End Class
