' Sends a file like the general send command, but its two overrides share the file through the
' binaryData field. getCommandBytes loads the file into the field and builds the same FT00/FT10
' header, so it must run before afterCommandProc for the same request. afterCommandProc sends that
' buffer through comFs.communicateCommand_s4ct72c, and the reply overwrites the buffer. If that
' reply starts with "OK", one more comFs.syncRecv replaces it. The final reply must match the end
' condition, while the OK condition only decides whether the file name is reported.
#Region "Option"

Option Explicit On
Option Strict On

#End Region

#Region "Import"

Imports System.IO
Imports System.Text
Imports common.modUtil
Imports com_service.clsComFusionSplicer

#End Region

''' <summary>
''' s4ct72c専用のファイル送信コマンドクラス
''' </summary>
''' <remarks></remarks>
Public Class clsCommandSend_s4ct72c : Inherits clsCommandBase
    ''' <summary>
    ''' Holds the file bytes from getCommandBytes, and later the latest reply. It is Nothing until
    ''' getCommandBytes first runs.
    ''' </summary>
    Private binaryData As Byte()

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="serialPortSetting">シリアルポート設定値</param>
    Public Sub New(ByVal serialPortSetting As structSerialPortSettings)
        MyBase.New(serialPortSetting)
        binaryData = Nothing
    End Sub

    ''' <summary>
    ''' コマンドの準備処理
    ''' </summary>
    ''' <param name="cmd">命令情報(入力)</param>
    ''' <remarks></remarks>
    Protected Overrides Function getCommandBytes(ByVal cmd As clsCmdReqInfo) As Byte()
        Dim strChecksum As String
        Dim commandString As String = ""
        Dim cmdPrefix As String = ""

        If cmd.cmdCommand.Length >= 4 Then
            cmdPrefix = cmd.cmdCommand.Substring(0, 4)
        End If

        Using fs As New FileStream(cmd.cmdFileName, _
                                   FileMode.Open, _
                                   FileAccess.Read)
            ReDim binaryData(CInt(fs.Length - 1))
            fs.Read(binaryData, 0, CInt(fs.Length))
        End Using

        ' The length and checksum come from the same bytes that are later sent. For example, 300
        ' bytes gives "12C", padded to "00012C" for FT00 or "0000012C" for FT10.
        Dim strLength As String = Hex(binaryData.Length)
        strChecksum = Hex(calculateCheckSum(binaryData))

        Select Case cmdPrefix

            Case clsComServiceCommandPrefix.COMMAND_PREFIX_FILE_SEND
                commandString = cmd.cmdCommand _
                    & strLength.PadLeft(6, "0"c) _
                    & strChecksum.PadLeft(2, "0"c)

            Case clsComServiceCommandPrefix.COMMAND_PREFIX_FILE_SEND_FILENAME
                ' A non-numeric drive "A" becomes "0A/" before the file name. A numeric or empty
                ' drive is prepended as it is.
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

            ' Other prefixes, including those of commands shorter than four characters, return an
            ' empty byte array.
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
        Dim resultString As String

        ' 前回結果を上書き
        binaryData = comFs.communicateCommand_s4ct72c(False, binaryData, isLittleEndian)

        resultString = Encoding.GetEncoding("shift-jis").GetString(binaryData)
        pbLogWriter.writeDebug("受信結果=[" & resultString & "]")

        ' 返事を返す場合に、受信プログラム側→送信プログラム側にOK\rを返すと、
        ' 送信プログラム側は、OK\r返事が返されたことを認識出来ずに、中途半端に残ったまま次の処理に進んでしまう場合があります。

        ' よって、OK\rを待つ処理をもう一回実施します。

        If (resultString.Substring(0, 2) = "OK") Then
            ' The second receive replaces both the buffer and the text, so the checks below apply
            ' only to it.
            binaryData = comFs.syncRecv(isLittleEndian)
            resultString = Encoding.GetEncoding("shift-jis").GetString(binaryData)
            pbLogWriter.writeDebug("受信結果(再)=[" & resultString & "]")
        End If


        ' A reply that fails this check throws an ApplicationException carrying the received text.
        If Not resultString.StartsWith(cmd.cmdEndCond) Then
            Throw New ApplicationException("Result error => " & resultString)
        End If

        If (resultString.StartsWith(cmd.cmdOkCond)) Then
            res.resData = binaryData
            res.resFileName = cmd.cmdFileName
            res.result = clsComServiceReturnCode.RETURN_OK
            res.resText = resultString
        Else
            ' A reply that meets cmdEndCond but not cmdOkCond still returns RETURN_OK, but with an
            ' empty resFileName.
            res.resData = binaryData
            res.resFileName = ""
            res.result = clsComServiceReturnCode.RETURN_OK
            res.resText = resultString
        End If

        Return res

    End Function

End Class
