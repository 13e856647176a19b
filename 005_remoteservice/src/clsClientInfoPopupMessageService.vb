Imports System.Xml

''' <summary>
''' Sends a popup message from the device as XML and checks only the common reply fields.
''' </summary>
Public Class clsClientInfoPopupMessageService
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
                             ByVal model As clsClientInfoPopupMessageModel) As Boolean
        ' baseUrl must end with its separator because the service name is appended directly.
        Dim url As String = baseUrl & "ClientInfoPopupMessage"

        '規定のエンコードでリクエストを生成する
        Dim req As String
        req = getReqXml(model)
        Dim resData As String
        resData = http.sendHttpRequest(url, req)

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
    Private Function getReqXml(ByVal model As clsClientInfoPopupMessageModel) As String
        Dim doc As New System.Xml.XmlDocument
        Dim reqEle As XmlElement

        ' This id must match the one checked in analyzeResXml, otherwise the reply is rejected.
        reqEle = getReqCommonXml(doc, "ClientInfoPopupMessage", model)

        Dim baseNodeEle As XmlElement
        baseNodeEle = doc.CreateElement("clientinfopopupmessage")
        reqEle.AppendChild(baseNodeEle)

        Dim messageEle As XmlElement
        messageEle = createXmlElement(doc, "message", model.msg)
        baseNodeEle.AppendChild(messageEle)

        ' InnerXml includes the XML declaration at the start of the string.
        Dim reqXml As String = doc.InnerXml()
        Return reqXml
    End Function

    '-----------------------------------------------------------------------
    '機能：XML応答電文の解析
    '引数：String 応答電文
    '     ：clsRegistClientModel　登録要求対象モデル
    '戻値：Boolean（成否）
    '-----------------------------------------------------------------------
    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsClientInfoPopupMessageModel) As Boolean
        Dim doc As New XmlDocument
        ' With no resolver, external DTDs and entities in the reply are not fetched.
        doc.XmlResolver = Nothing
        ' Leading whitespace would make LoadXml throw, so it is trimmed.
        If Not loadResXml(doc, resData) Then
            Return False
        End If
        Dim root As XmlElement = doc.DocumentElement

        If Not analyzeResCommonXml(root, "ClientInfoPopupMessage", model) Then
            log.writeDebug("analyzeResCommonXml() => false")
            Return False
        End If

        Return True
    End Function

End Class
