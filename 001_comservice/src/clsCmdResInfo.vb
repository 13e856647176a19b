''' <summary>
''' The result of one command: result code, error message, reply text and data, received file name.
''' </summary>
Public Class clsCmdResInfo

    Public Enum E_CMD_RES_INFO
        OK = 0
        COM_FILE_NOT_FOUND = 1
        FUSION_SPLICER_STATUS_BUSY = 2
        SERIAL_COM_IO_ERROR = 3
        SERIAL_COM_TIMEOUT = 7
    End Enum

    Public result As Integer = 0
    Public errMsg As String = ""
    Public resText As String = ""
    Public resData As Byte() = Nothing
    Public resFileName As String = ""
    Public cmdType As String = ""
End Class
