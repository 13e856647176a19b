Imports System.Text
Imports System.Xml

''' <summary>
''' Base for services that authenticate by account id and password rather than by device identity.
''' The root and request layout matches the device-based base class.
''' </summary>
Public MustInherit Class clsAbstractBaseSubstrateReplaceService

    Protected http As clsHttp = Nothing
    Private Const XML_PROJCT_NAME As String = "billion"
    Private Const BOUNDARY_PREFIX As String = "----------"

    ''' <summary>
    ''' Only setLastErrorMsg writes this and nothing clears it, so it is meaningful only after a
    ''' False result.
    ''' </summary>
    Private lastErrorMsg As String = ""
    Protected log As clsRemoteServiceLogWriter = clsRemoteServiceLogWriter.getInstance

    '-----------------------------------------------------------------------
    '機能：エラー発生時の処理（内部処理のみで呼び出される
    '引数：String msg(エラーメッセージ)
    '戻値：なし
    '備考：なし
    '-----------------------------------------------------------------------
    Protected Sub setLastErrorMsg(ByVal msg As String)
        log.writeDebug("setLastErrorMsg():" & msg)
        lastErrorMsg = msg
    End Sub

    '-----------------------------------------------------------------------
    '機能：WebサービスのエラーメッセージのGETTER
    '引数：なし
    '戻値：String
    '備考：なし
    '-----------------------------------------------------------------------
    Public Function getLastErrorMsg() As String
        log.writeDebug("getLastErrorMsg():" & lastErrorMsg)
        Return lastErrorMsg
    End Function

    '-----------------------------------------------------------------------
    '機能：webサービスの共通ヘッダ部を作成する
    '引数：XmlDocument doc
    '戻値：XmlElement
    '-----------------------------------------------------------------------
    Protected Function getReqCommonXml(ByVal doc As System.Xml.XmlDocument,
                                       ByVal id As String,
                                       ByVal model As clsBaseSubstrateReplaceModel) As XmlElement
        ' The declaration must be the first node, so it is appended before the billion root.
        Dim xmlDec As XmlDeclaration = doc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        doc.AppendChild(xmlDec)

        Dim billionEle As XmlElement = doc.CreateElement(XML_PROJCT_NAME)
        doc.AppendChild(billionEle)

        Dim reqEle As XmlElement = doc.CreateElement("request")
        billionEle.AppendChild(reqEle)

        Dim reqIdEle As XmlElement
        reqIdEle = createXmlElement(doc, "id", id)
        reqEle.AppendChild(reqIdEle)

        Dim accountIdEle As XmlElement
        ' The common request fields are sent in this order: id, accountid, password.
        accountIdEle = createXmlElement(doc, "accountid", model.accountId)
        reqEle.AppendChild(accountIdEle)

        Dim passwordEle As XmlElement
        passwordEle = createXmlElement(doc, "password", model.password)
        reqEle.AppendChild(passwordEle)

        Return reqEle
    End Function

    '-----------------------------------------------------------------------
    '機能：webサービスのボディ部を作成する
    '引数：XmlDocument doc
    '戻値：XmlElement
    '-----------------------------------------------------------------------
    Protected Function createXmlElement(ByVal doc As XmlDocument,
                                        ByVal xmlId As String,
                                        ByVal text As String) As XmlElement
        ' Text nodes are escaped when serialized, so a password holding & or < stays text.
        Dim ele As XmlElement = doc.CreateElement(xmlId)
        Dim article As XmlText = doc.CreateTextNode(text)
        ele.AppendChild(article)
        Return ele
    End Function

    '-----------------------------------------------------------------------
    '機能：HTTPリクエストデータ（共通）を生成する
    '引数：String 電文を格納するStringBuilderクラス
    '戻値：なし（データはStringBuilderクラスに追記される）
    '-----------------------------------------------------------------------
    Protected Sub getReqCommonData(ByVal sb As StringBuilder,
                                   ByVal id As String,
                                   ByVal boundary As String,
                                   ByVal model As clsBaseSubstrateReplaceModel)
        'リクエストデータ生成
        sb.Append("--" & boundary & vbCrLf)
        sb.Append("Content-Disposition: form-data; name=""id""" & vbCrLf & vbCrLf)
        sb.Append(id)
        sb.Append(vbCrLf & "--" & boundary & vbCrLf)
        ' The multipart field name is spelled accountId, unlike the lowercase XML element
        ' accountid.
        sb.Append("Content-Disposition: form-data; name=""accountId""" & vbCrLf & vbCrLf)
        sb.Append(model.accountId)
        sb.Append(vbCrLf & "--" & boundary & vbCrLf)
        sb.Append("Content-Disposition: form-data; name=""password""" & vbCrLf & vbCrLf)
        ' The last value has no trailing CRLF, so the caller must open its next part with vbCrLf &
        ' "--" & boundary.
        sb.Append(model.password)


    End Sub

    ''' <summary>
    ''' Not Overridable, and only status and the echoed id are checked. A server error keeps its
    ''' status code in resStatus, while an id mismatch sets "CERR".
    ''' </summary>
    Protected Function analyzeResCommonXml(ByVal root As System.Xml.XmlElement,
                                        ByVal id As String,
                                        ByVal model As clsBaseSubstrateReplaceModel) As Boolean

        Dim status As String = getElementText(root, "status")
        model.resStatus = status

        If Trim(status) <> "0000" Then
            setLastErrorMsg("XML解析 [処理ステータスエラー] " & status)
            model.resStatus = status
            Return False
        End If

        Dim resId As String = getElementText(root, "id")
        If Trim(resId) <> id Then
            setLastErrorMsg("XML解析 [ID不正] " & id & " -> " & resId)
            model.resStatus = "CERR"
            Return False
        End If

        Return True
    End Function

    '-----------------------------------------------------------------------
    '機能：バウンダリーを生成する
    '引数：なし
    '戻値：String（バウンダリー）
    '-----------------------------------------------------------------------
    Protected Function getBoundary() As String
        ' This uses the same prefix and tick count scheme as the device-based base class.
        Dim sb As New System.Text.StringBuilder
        sb.Append(BOUNDARY_PREFIX)
        sb.Append(Environment.TickCount.ToString())
        Return sb.ToString
    End Function

    Protected Function getElementText(ByVal root As XmlElement, ByVal tagName As String) As String
        Dim res As String = ""
        ' The first element with this tag name at any depth is used. Without a match the result is
        ' "", never Nothing.
        Dim ndl As XmlNodeList = root.GetElementsByTagName(tagName)
        If ndl.Count > 0 Then
            res = ndl.Item(0).InnerText
        End If
        Return res
    End Function

End Class
