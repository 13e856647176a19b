''' <summary>
''' Collects a reply that arrives as several messages, appending each message's bytes and decoded
''' text. Reading stops when a message starts with the end condition or with COMMAND ERROR, or when
''' the accumulated text already contains the end condition, which catches a marker split across
''' messages. The result is RETURN_OK in every case, including after COMMAND ERROR.
''' </summary>
Public Class clsCommandRecvMultipleText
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
        Do Until byteText.StartsWith(cmd.cmdEndCond) OrElse byteText.StartsWith("COMMAND ERROR")
            If resText.Contains(cmd.cmdEndCond) Then
                Exit Do
            End If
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
