' Sends a file to the device in two steps through clsCommandBase overrides. getCommandBytes reads
' the whole named file only to measure its length and checksum, and encodes them with the command
' text as a Shift-JIS header. afterCommandProc reads the file again and passes the raw bytes to
' comFs.communicateCommand. It accepts the reply only if it begins with the request's OK
' condition. The file must not change between the two calls, because the header describes the
' first read and the body comes from the second.
#Region "Option"

Option Explicit On
Option Strict On

#End Region

#Region "Import"

Imports System.IO
Imports System.Text
Imports System.Threading
Imports common.modUtil
Imports com_service.clsComFusionSplicer

#End Region

''' <summary>
''' ファイル送信コマンドクラス
''' </summary>
''' <remarks></remarks>
Public Class clsCommandSend : Inherits clsCommandBase

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="serialPortSetting">シリアルポート設定値</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal serialPortSetting As structSerialPortSettings)
        MyBase.New(serialPortSetting)
    End Sub

    ''' <summary>
    ''' コマンドの準備処理
    ''' </summary>
    ''' <param name="cmd">命令情報(入力)</param>
    ''' <remarks></remarks>
    Protected Overrides Function getCommandBytes(ByVal cmd As clsCmdReqInfo) As Byte()
        Dim commandData As Byte() = Nothing
        Dim strChecksum As String
        Dim commandString As String = ""
        Dim cmdPrefix As String = ""

        ' A command shorter than four characters keeps an empty prefix and falls to Case Else.
        If cmd.cmdCommand.Length >= 4 Then
            cmdPrefix = cmd.cmdCommand.Substring(0, 4)
        End If

        Using fs As New FileStream(cmd.cmdFileName, _
                                   FileMode.Open, _
                                   FileAccess.Read)
            ' Sizing to Length - 1 matches the file length, so an empty file gives a zero-length
            ' array and a length field of all zeros.
            ReDim commandData(CInt(fs.Length - 1))
            fs.Read(commandData, 0, CInt(fs.Length))
        End Using

        ' Hex gives unpadded uppercase digits, so a 300-byte file yields "12C". PadLeft below
        ' widens this value but never truncates it.
        Dim strLength As String = Hex(commandData.Length)
        strChecksum = Hex(calculateCheckSum(commandData))

        Select Case cmdPrefix
            Case clsComServiceCommandPrefix.COMMAND_PREFIX_FILE_SEND
                commandString = cmd.cmdCommand _
                    & strLength.PadLeft(6, "0"c) _
                    & strChecksum.PadLeft(2, "0"c)

            Case clsComServiceCommandPrefix.COMMAND_PREFIX_FILE_SEND_FILENAME
                ' FT10 pads the length to 8 digits. A non-numeric drive such as "A" is appended as
                ' "0A/name.dat". A numeric drive such as "1" gives "1name.dat", and an empty drive
                ' gives "name.dat".
                If cmd.cmdSendDrive <> "" AndAlso Not IsNumeric(cmd.cmdSendDrive) Then
                    commandString = cmd.cmdCommand _
                        & strLength.PadLeft(8, "0"c) _
                        & strChecksum.PadLeft(2, "0"c) _
                        & "0" _
                        & cmd.cmdSendDrive & "/" & IO.Path.GetFileName(cmd.cmdFileName)
                Else
                    commandString = cmd.cmdCommand _
                        & strLength.PadLeft(8, "0"c) _
                        & strChecksum.PadLeft(2, "0"c) _
                        & cmd.cmdSendDrive & IO.Path.GetFileName(cmd.cmdFileName)
                End If

            ' Any other prefix leaves commandString empty, so an empty byte array is returned.
            Case Else
        End Select


        Return Encoding.GetEncoding("shift-jis").GetBytes(commandString)
    End Function

    ''' <summary>
    ''' コマンド実行後の処理
    ''' </summary>
    ''' <param name="cmd">命令情報(入力)</param>
    ''' <returns>実行結果</returns>
    ''' <remarks></remarks>
    Protected Overrides Function afterCommandProc(ByVal cmd As clsCmdReqInfo) As clsCmdResInfo
        Dim res As New clsCmdResInfo
        Dim commandData As Byte()
        Dim resultString As String

        Thread.Sleep(100)

        Using fs As New FileStream(cmd.cmdFileName, _
                                   FileMode.Open, _
                                   FileAccess.Read)
            ReDim commandData(CInt(fs.Length - 1))
            fs.Read(commandData, 0, CInt(fs.Length))
        End Using


        ' The returned bytes replace the file content and are decoded as the device's reply.
        commandData = comFs.communicateCommand(False, commandData, isLittleEndian)

        resultString = Encoding.GetEncoding("shift-jis").GetString(commandData)

        ' On a mismatch an ApplicationException carries the decoded reply; no error code is
        ' returned.
        If Not resultString.StartsWith(cmd.cmdOkCond) Then
            Throw New ApplicationException("Result error => " & resultString)
        End If

        res.resData = commandData
        res.resFileName = cmd.cmdFileName
        res.result = clsComServiceReturnCode.RETURN_OK
        res.resText = resultString

        Return res

    End Function

End Class
