Imports System.Text
Imports System.Xml

''' <summary>
''' Uploads a screen capture as multipart form data and reads remote control settings from the XML
''' reply.
''' </summary>
Public Class clsClientCaptureService
    Inherits clsAbstractBaseService

    '-----------------------------------------------------------------------
    '機能：コンストラクタ
    '戻値：なし
    '-----------------------------------------------------------------------
    Public Sub New(Optional ByVal proxyUri As String = "",
                   Optional ByVal proxyId As String = "",
                   Optional ByVal proxyPassword As String = "")
        http = New clsHttp(proxyUri, proxyId, proxyPassword)
    End Sub

    '-----------------------------------------------------------------------
    '機能：通信要求をASPサーバへ送信する
    '引数：baseUrl（ベースURL）
    '     ：clsRegistClientModel 登録要求対象モデル
    '戻値：Boolean(成否）
    '-----------------------------------------------------------------------
    Public Function sendHttp(ByVal baseUrl As String,
                             ByVal model As clsClientCaptureModel) As Boolean
        Dim url As String = baseUrl & "ClientCapture"

        Dim boundary As String = getBoundary()
        Dim req As String = getReqData(boundary, model)
        ' The request text ends at the capture part header; the capture bytes are passed
        ' separately in model.capture.
        Dim resData As String = http.sendHttpRequestForBinary(url, req, boundary, model.capture)

        ' Only zero length is caught here. A whitespace-only reply goes on to LoadXml.
        If (resData.Length <= 0) Then
            log.writeDebug("empty resData")
            Return False
        End If

        If Not analyzeResXml(resData, model, http.getLastResBoundary) Then
            log.writeDebug("analyzeResXml() => false")
            Return False
        End If

        Return True
    End Function

    '-----------------------------------------------------------------------
    '機能：リクエストの各サービス個別の電文を生成する
    '引数：XmlElement 電文を格納するXmlElementクラス
    '     ：XmlDocument
    '戻値：String 電文
    '-----------------------------------------------------------------------
    Private Function getReqData(ByVal boundary As String, ByVal model As clsClientCaptureModel) As String
        Dim sb As New StringBuilder

        getReqCommonData(sb, "ClientCapture", boundary, model)

        ' This vbCrLf ends the last common value, which getReqCommonData leaves open.
        sb.Append(vbCrLf & "--" & boundary & vbCrLf)
        sb.Append("Content-Disposition: form-data; name=""commandexecutionflg""" & vbCrLf & vbCrLf)
        sb.Append(model.commandExecutionFlg)
        sb.Append(vbCrLf & "--" & boundary & vbCrLf)
        ' The header ends with a blank line and no closing boundary is written here, so the
        ' capture bytes follow as this part's body.
        sb.Append("Content-Disposition: form-data; name=""capture""; filename=""capture""" & vbCrLf)
        sb.Append("Content-Type: application/x-www-form-urlencoded" & vbCrLf & vbCrLf)

        Dim req As String = sb.ToString
        Return req
    End Function

    '-----------------------------------------------------------------------
    '機能：XML応答電文の解析
    '引数：String 応答電文
    '     ：clsRegistClientModel　登録要求対象モデル
    '戻値：Boolean（成否）
    '-----------------------------------------------------------------------
    Private Function analyzeResXml(ByVal resData As String,
                                    ByVal model As clsClientCaptureModel,
                                   ByVal boundary As String) As Boolean

        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        If Not loadResXml(doc, resData) Then
            Return False
        End If
        Dim root As XmlElement = doc.DocumentElement

        If Not analyzeResCommonXml(root, "ClientCapture", model) Then
            log.writeDebug("analyzeResCommonXml() => false")
            Return False
        End If

        Dim rcstatus As String = getElementText(root, "rcstatus")
        Dim operatorKind As String = getElementText(root, "operatorkind")
        Dim startInterval As String = getElementText(root, "startinterval")
        Dim pollingInterval As String = getElementText(root, "pollinginterval")
        Dim captureInterval As String = getElementText(root, "captureinterval")

        ' Only "0", "1", "8" or "9" are accepted, and a missing element ("") fails with "CERR".
        ' The trimmed value is stored.
        Select Case rcstatus.Trim
            Case "0", "1", "8", "9"
                model.remoteControlStatus = rcstatus.Trim
            Case Else
                setLastErrorMsg("XML解析 [クライアントキャプチャ通知応答ステータス異常] => " & rcstatus.Trim)
                model.resStatus = "CERR"
                Return False
        End Select

        ' operatorKind is stored untrimmed and may be "".
        model.operatorKind = operatorKind
        ' Each interval is optional: a missing or non-numeric value keeps the model's previous
        ' setting.
        If startInterval <> "" AndAlso IsNumeric(startInterval) Then
            model.startInterval = Integer.Parse(startInterval)
        End If
        If pollingInterval <> "" AndAlso IsNumeric(pollingInterval) Then
            model.pollingInterval = Integer.Parse(pollingInterval)
        End If
        If captureInterval <> "" AndAlso IsNumeric(captureInterval) Then
            model.captureInterval = Integer.Parse(captureInterval)
        End If

        
        Return True
    End Function
End Class
