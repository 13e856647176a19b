Imports System.Xml

''' <summary>
''' Reports a firmware update result, with the old and new versions, and checks the common reply
''' fields.
''' </summary>
Public Class clsFirmwareUpdateStatusService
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
                             ByVal model As clsFirmwareUpdateStatusModel) As Boolean
        ' baseUrl must end with its separator because the service name is appended directly.
        Dim url As String = baseUrl & "FirmwareUpdateStatus"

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
    Private Function getReqXml(ByVal model As clsFirmwareUpdateStatusModel) As String
        Dim doc As New System.Xml.XmlDocument
        Dim reqEle As XmlElement

        ' The common header also sends nowFirmwareVersion, separately from the update versions in
        ' the block below.
        reqEle = getReqCommonXml(doc, "FirmwareUpdateStatus", model)
        Dim baseNodeEle As XmlElement
        baseNodeEle = doc.CreateElement("firmwareupdatestatus")
        reqEle.AppendChild(baseNodeEle)

        Dim oldFirmwareVersionEle As XmlElement
        ' The update versions come from the fus-prefixed fields, not from the header's current
        ' version.
        oldFirmwareVersionEle = createXmlElement(doc, "oldfirmwareversion", model.fusOldFirmwareVersion)
        baseNodeEle.AppendChild(oldFirmwareVersionEle)

        Dim newFirmwareVersionEle As XmlElement
        newFirmwareVersionEle = createXmlElement(doc, "newfirmwareversion", model.fusNewFirmwareVersion)
        baseNodeEle.AppendChild(newFirmwareVersionEle)

        Dim updateStatusEle As XmlElement
        updateStatusEle = createXmlElement(doc, "updatestatus", model.updateStatus)
        baseNodeEle.AppendChild(updateStatusEle)

        Dim reqXml As String = doc.InnerXml()
        Return reqXml
    End Function

    '-----------------------------------------------------------------------
    '機能：XML応答電文の解析
    '引数：String 応答電文
    '     ：clsRegistClientModel　登録要求対象モデル
    '戻値：Boolean（成否）
    '-----------------------------------------------------------------------
    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsFirmwareUpdateStatusModel) As Boolean
        Dim doc As New XmlDocument
        ' With no resolver, external entities are not fetched. Trimming stops leading whitespace
        ' from making LoadXml throw.
        doc.XmlResolver = Nothing
        If Not loadResXml(doc, resData) Then
            Return False
        End If
        Dim root As XmlElement = doc.DocumentElement

        ' A rejected reply returns False here without its own log line; the reason is in
        ' lastErrorMsg or resStatus.
        If Not analyzeResCommonXml(root, "FirmwareUpdateStatus", model) Then
            Return False
        End If

        Return True
    End Function

End Class
