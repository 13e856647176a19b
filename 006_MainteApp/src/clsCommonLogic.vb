Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Imports com_service
Imports common
Imports remote_service

Partial Public Class clsCommonLogic

#Region "Dependency logic"
    Dim settingInfoAccessHelper As clsSettingInfoAccessHelper = New clsSettingInfoAccessHelper
    Dim comServiceHelper As New clsComServiceHelper
    Dim fusionSplicerTypeLogic As New clsFusionSplicerTypeLogic
#End Region

#Region "Public method area"
    ''' <summary>メインボードのROMバージョンを返す</summary>
    Public Function getFirmwareVersion(ByVal frm As frmMainteApp) As String
        ' Stays empty unless the command succeeds, so callers get "" both on busy and on any other
        ' failure.
        Dim ret As String = ""
        Dim comService As clsComServiceHelper
        comService = New clsComServiceHelper()

        Dim resInfo As clsCmdResInfo
        Dim msg As String

        ' Uses its own helper instance rather than the shared field, and sends the same command
        ' that the dummy-command methods use.
        resInfo = comService.doCommand("MM888", Nothing, Nothing, Nothing, Nothing, "0")
        If resInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            ' For a response "MM888E12" followed by CR LF, the two Replace calls below leave "12".
            ret = resInfo.resText
            'MM888E[XX]　から｢MM888E｣及び crlf を除去。

            ret = ret.Replace("MM888E", "")
            ' Replace strips every occurrence, not just a leading prefix, so the marker text
            ' inside the version would also vanish.
            ret = ret.Replace(vbCrLf, "")
        Else
            ' Only result 2 (busy) shows a message; any other nonzero result returns an empty
            ' string silently.
            If (resInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.FUSION_SPLICER_STATUS_BUSY) Then
                'ビジー中
                msg = My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY
                ' The tag "clsCommonLogic_1" is passed along with a new exception that wraps the
                ' same message text.
                common.modUtil.showErrMsgbox(frm, msg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(msg), "clsCommonLogic_1")
            End If
        End If

        getFirmwareVersion = ret

    End Function

    ''' <summary>USBケーブルのCOMポート名の存在するかのチェック</summary>
    Public Function checkComPort() As Boolean

        Dim ret As Boolean = False

        Dim comNumber As Integer

        '＊＊＊USBケーブルのとき＊＊＊
        'USBのデバイス情報(FSKS)が存在する場合、そのCOMポートのベースを取得する
        comNumber = getUsbComNumber()
        ' -1 means no USB device was found; the stored COM port name is then left unchanged and
        ' False is returned.
        If comNumber <> -1 Then
            'データスプライサのCOM番号を設定値にダミーセット
            settingInfoAccessHelper.setComPortName("COM" & comNumber.ToString)
            '成功
            ret = True
        End If

        checkComPort = ret

    End Function

    ''' <summary>クライアント情報メッセージのアップロード
    ''' </summary>
    Public Sub sendClientInfoMessage(ByVal frm As frmMainteApp, ByVal message As String)

        Dim paramIn As New remote_service.clsClientInfoMessageModel
        Dim remoteServiceHelper As New clsRemoteServiceHelper

        ' The instance created above is replaced by the value returned here.
        paramIn = remoteServiceHelper.sendClientInfoMessage(frm, message)

        ' The log entry is written only after the remote call returns, so a failing upload that
        ' throws leaves no debug line.
        Call modBillion.pbLogWriter.writeDebug("クライアント情報メッセージアップロード：" & message)

    End Sub

    ''' <summary>言語切替(common.modUtil.setCurrentCulture)</summary>
    Public Sub setCurrentCulture(ByVal language As String)
        common.modUtil.setCurrentCulture(language)
    End Sub

    ''' <summary>ダミーコマンド送信(MM888)。シリアルポートを開き、応答は問わない</summary>
    Public Sub sendDummyCommand()
        ' Only the result code is logged; the response text is discarded, so this works as a
        ' fire-and-forget open of the port.
        Dim resInfo As clsCmdResInfo = comServiceHelper.doCommand("MM888", Nothing, Nothing, Nothing, Nothing, "0")
        pbLogWriter.writeDebug("ダミーコマンド送信 result=" & resInfo.result)
    End Sub

    ''' <summary>融着機の起動待ち：ダミーコマンドが応答するまで送信を繰り返す</summary>
    ''' <returns>True:応答あり False:タイムアウト(commandTimeoutInfo("SPLASH"))</returns>
    Public Function sendDummyCommandforWait() As Boolean
        ' The deadline is fixed once, from the "SPLASH" timeout in milliseconds. Because the loop
        ' tests at the bottom, at least one attempt is made even when that timeout is zero or
        ' negative.
        Dim limit As DateTime = DateTime.Now.AddMilliseconds(settingInfoAccessHelper.getFixedMainteAppInfo().commandTimeoutInfo("SPLASH"))

        Do
            ' Returns on the first OK response; busy or error results just lead to another try
            ' after the interval.
            If comServiceHelper.doCommand("MM888", Nothing, Nothing, Nothing, Nothing, "0").result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
                Return True
            End If
            ' The interval is read again on every pass. With a 30000 ms timeout and a 500 ms
            ' interval, roughly 60 attempts fit, fewer when each command itself blocks.
            Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo().commandInterval)
        Loop While DateTime.Now < limit

        Return False
    End Function

    ''' <summary>融着機の電源OFF(PO00)。直前のコマンドから BEFORE_POWER_OFF_INTERVAL 待ってから送信する</summary>
    Public Sub sendPowerOffCommand()
        ' Blocks the calling thread before sending, so calling this from the UI thread freezes the
        ' form for that time.
        Threading.Thread.Sleep(BEFORE_POWER_OFF_INTERVAL)
        Dim resInfo As clsCmdResInfo = comServiceHelper.doCommand(COMMAND_POWER_OFF, Nothing, Nothing, Nothing, Nothing, "0")
        pbLogWriter.writeDebug("電源OFF result=" & resInfo.result & " " & resInfo.resText)

        ' 融着機ポートの解放
        Dim comFusionSplicer As New clsComFusionSplicer(Nothing)
        ' The port is closed only after the power-off response has been logged, so the command
        ' completes on an open port first.
        comFusionSplicer.close()
    End Sub

    ''' <summary>融着機のリセット(FT9001)。応答は問わない</summary>
    ''' <param name="timeout">応答待ちタイムアウト(ms)</param>
    Public Sub sendResetCommand(ByVal timeout As Integer)
        ' Any result, including failure, is only logged; callers that need the outcome use
        ' sendResetCommandWaitRes.
        Dim resInfo As clsCmdResInfo = sendResetCommandWaitRes(timeout)
        pbLogWriter.writeDebug("リセット result=" & resInfo.result & " " & resInfo.resText)
    End Sub

    ''' <summary>融着機のリセット(FT9001)を送信し、応答を返す</summary>
    ''' <param name="timeout">応答待ちタイムアウト(ms)</param>
    Public Function sendResetCommandWaitRes(ByVal timeout As Integer) As clsCmdResInfo
        ' Both current timeouts are captured before being overwritten, so the Finally block can
        ' put back exactly what was configured.
        Dim oldReadTimeOut As Integer = settingInfoAccessHelper.getSerialComSettingInfo().readTimeout
        Dim oldWriteTimeOut As Integer = settingInfoAccessHelper.getSerialComSettingInfo().writeTimeout

        ' リセットの間だけタイムアウトを変更する
        settingInfoAccessHelper.setSerialTimeout(timeout, timeout)
        ' Finally runs after the Return value is computed and also when doCommand throws, so the
        ' shortened timeouts never outlive this call.
        Try
            Return comServiceHelper.doCommand("FT9001", Nothing, Nothing, Nothing, Nothing, "0")
        Finally
            settingInfoAccessHelper.setSerialTimeout(oldReadTimeOut, oldWriteTimeOut)
        End Try
    End Function

    ''' <summary>遠隔診断モード(PCからの制御)へ切り替える(MM630)</summary>
    ''' <returns>True:切替成功</returns>
    Public Function changeRemoteDiagnosisMode() As Boolean
        Dim resInfo As clsCmdResInfo = comServiceHelper.doCommand("MM630", Nothing, Nothing, Nothing, Nothing, "0")
        pbLogWriter.writeDebug("遠隔診断モード切替 result=" & resInfo.result & " " & resInfo.resText)

        ' Both conditions are required, and AndAlso keeps resText from being examined when the
        ' result is not OK.
        Return resInfo.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK AndAlso resInfo.resText.StartsWith("MM63E00")
    End Function

    ''' <summary>融着機(USB)のCOMポート番号を取得する</summary>
    ''' <returns>COM番号(見つからない場合 -1)</returns>
    Public Function getUsbComNumber() As Integer
        ' ChkDriverSetuped と同じ融着機のデバイス。名前は「～ (COMn)」
        Dim findDeviceId() As String = {"VID_1B58&PID_0001", "VID_0525&PID_A4A7", "VID_1B58&PID_0110&MI_02", "VID_1B58&PID_0002"}
        ' The WMI query only narrows the search to two vendor IDs; the exact device match happens
        ' in the loop against findDeviceId.
        Dim moc As New Management.ManagementObjectSearcher _
            ("root\CIMV2", "SELECT * FROM Win32_PnPEntity Where (DeviceId like '%VID_1B58%')or (DeviceId like '%VID_0525%')")

        For Each mo As Management.ManagementObject In moc.Get()
            Dim deviceId As String = CStr(mo("DeviceId"))
            ' Appending "" turns a missing Caption into an empty string so Match does not receive
            ' Nothing. A caption ending in "(COM7)" yields group 1 = "7".
            Dim m = Text.RegularExpressions.Regex.Match(CStr(mo("Caption")) & "", "\(COM(\d+)\)")
            ' String.Contains is case-sensitive, so a device ID must use the same letter case as
            ' the entries in findDeviceId.
            If m.Success AndAlso findDeviceId.Any(Function(id) deviceId.Contains(id)) Then
                ' The first matching device in WMI enumeration order wins; any other connected
                ' splicer is ignored.
                Return CInt(m.Groups(1).Value)
            End If
        Next

        Return -1
    End Function

    ''' <summary>CSVの項目に区切り文字・引用符・改行が含まれる場合、引用符で囲む</summary>
    Public Function CsvFieldCheck(ByVal field As String) As String
        If field Is Nothing Then
            Return ""
        End If
        ' A field with none of comma, quote, CR or LF is returned unchanged.
        If field.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then
            Return field
        End If
        ' Inner quotes are doubled before wrapping. For example, ab"c,d becomes "ab""c,d".
        Return """" & field.Replace("""", """""") & """"
    End Function

    ''' <summary>一覧の内容をCSVに保存する(保存先は保存ダイアログで選ぶ)</summary>
    ''' <param name="frm">親フォーム</param>
    ''' <param name="dgv">出力する一覧</param>
    ''' <param name="fileName">初期ファイル名</param>
    ''' <param name="withSN">True:先頭列に接続中の融着機のS/Nを付加</param>
    Public Sub OutputCsv(ByVal frm As Form, ByVal dgv As DataGridView, ByVal fileName As String, ByVal withSN As Boolean)
        Using dialog As New SaveFileDialog()
        dialog.FileName = fileName
        dialog.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        dialog.Filter = "CSV Files(Comma Separated)(*.csv)|*.CSV|All Files(*.*)|*.*"
        dialog.FilterIndex = 1
        dialog.Title = My.Resources.COMMON_FRM_OUTPUT_CSV_CAPTION
        dialog.RestoreDirectory = True

        ' A cancelled dialog returns before any file is created or touched.
        If dialog.ShowDialog(frm) <> DialogResult.OK Then
            Exit Sub
        End If

        ' The serial number is read once and reused on every row. It is fetched even when withSN
        ' is False.
        Dim serialNo As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.serialNo
        ' The second argument False overwrites an existing file rather than appending to it.
        Using writer As New System.IO.StreamWriter(dialog.FileName, False, System.Text.Encoding.GetEncoding("UTF-8"))
            Dim fields As New List(Of String)
            If withSN Then
                fields.Add(CSV_HEADER_SN)
            End If
            For Each column As DataGridViewColumn In dgv.Columns
                ' Hidden columns are skipped here and again in each row, which keeps header and
                ' data fields aligned. Both loops follow the collection index, not the on-screen
                ' display order.
                If Not column.Visible Then Continue For
                fields.Add(CsvFieldCheck(column.HeaderText))
            Next
            writer.WriteLine(String.Join(",", fields))

            For Each row As DataGridViewRow In dgv.Rows
                ' The placeholder row that the grid shows for adding new data is left out.
                If row.IsNewRow Then
                    Continue For
                End If
                ' The header list is reused for each row, so it must be cleared before the first
                ' field is added.
                fields.Clear()
                If withSN Then
                    fields.Add(CsvFieldCheck(serialNo))
                End If
                For Each cell As DataGridViewCell In row.Cells
                    If Not cell.OwningColumn.Visible Then Continue For
                    ' FormattedValue writes the text as the grid displays it. An empty cell gives
                    ' Nothing, which CsvFieldCheck turns into an empty field.
                    fields.Add(CsvFieldCheck(CStr(cell.FormattedValue)))
                Next
                writer.WriteLine(String.Join(",", fields))
            Next
        End Using
        End Using
    End Sub

#End Region

End Class
