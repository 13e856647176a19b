''' <summary>
''' One command request, as clsCommandFactory splits it from its setting line
''' (type, command, end condition, OK condition, file name, send drive).
''' </summary>
Public Class clsCmdReqInfo
    Public cmdType As String = ""
    Public cmdCommand As String = ""
    Public cmdEndCond As String = ""
    Public cmdOkCond As String = ""
    Public cmdFileName As String = ""
    Public cmdSendDrive As String = ""
End Class
