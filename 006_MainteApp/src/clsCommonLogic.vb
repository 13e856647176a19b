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
        Dim ret As String = ""
        Dim comService As clsComServiceHelper
        comService = New clsComServiceHelper()

        Dim resInfo As clsCmdResInfo
        Dim msg As String

        resInfo = comService.doCommand("MM888", Nothing, Nothing, Nothing, Nothing, "0")
        If resInfo.result = 0 Then
            ret = resInfo.resText
            'MM888E[XX]　から｢MM888E｣及び crlf を除去。

            ret = ret.Replace("MM888E", "")
            ' Replace strips every occurrence, not just a leading prefix, so the marker text
            ' inside the version would also vanish.
            ret = ret.Replace(vbCrLf, "")
        Else
            ' Only result 2 (busy) shows a message; any other nonzero result returns an empty
            ' string silently.
            If (resInfo.result = 2) Then
                'ビジー中
                msg = My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY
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

        Call modBillion.pbLogWriter.writeDebug("クライアント情報メッセージアップロード：" & message)

    End Sub

#End Region

End Class
