Imports System.Text
Imports System.Xml

''' <summary>
''' Uploads device information as a file in multipart form data and checks only the common reply
''' fields.
''' </summary>
Public Class clsClientInfoService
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
                             ByVal model As clsClientInfoModel) As Boolean

        Dim url As String = baseUrl & "ClientInfo"

        Dim boundary As String = getBoundary()

        Dim req As String = getReqData(boundary, model)
        Dim resData As String
        ' The request text ends at the file part header, and the file bytes are passed separately
        ' in model.clientInfo.
        resData = http.sendHttpRequestForBinary(url, req, boundary, model.clientInfo)

        ' A blank or whitespace-only reply fails before parsing, without setting lastErrorMsg.
        If (Trim(resData) = "") Then
            log.writeDebug("empty resData")
            Return False
        End If

        If Not analyzeResXml(resData, model) Then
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
    Private Function getReqData(ByVal boundary As String, ByVal model As clsClientInfoModel) As String
        Dim sb As New StringBuilder

        getReqCommonData(sb, "ClientInfo", boundary, model)

        ' This vbCrLf ends the last common value, which getReqCommonData leaves open.
        sb.Append(vbCrLf & "--" & boundary & vbCrLf)
        ' model.fileName is written between the quotes exactly as given, so a quote or line break
        ' in it changes the header.
        sb.Append("Content-Disposition: form-data; name=""clientinfo""; filename=""")
        sb.Append(model.fileName)
        sb.Append("""" & vbCrLf)
        ' The header ends with a blank line and no closing boundary is written, so the file bytes
        ' follow as this part's body.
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
    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsClientInfoModel) As Boolean
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        ' With no resolver, external entities are not fetched. Trimming stops leading whitespace
        ' from making LoadXml throw.
        If Not loadResXml(doc, resData) Then
            Return False
        End If
        Dim root As XmlElement = doc.DocumentElement

        If Not analyzeResCommonXml(root, "ClientInfo", model) Then
            log.writeDebug("analyzeResCommonXml() => return false")
            Return False
        End If

        Return True
    End Function

End Class
