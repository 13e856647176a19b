Imports common

''' <summary>
''' 輝度閾値反映サービス
''' </summary>
Public Class clsLuminanceDataRegistService
    Inherits clsAbstractBaseService

    ' ===========================================================================
    ' メンバー関数
    ' ===========================================================================
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="proxyUri">プロクシサーバURL [ex) http://proxy-service.local:10080]</param>
    ''' <param name="proxyId">プロクシログインID</param>
    ''' <param name="proxyPassword">プロクシパスワード</param>
    '''<remarks></remarks>
    Public Sub New(Optional ByVal proxyUri As String = "", Optional ByVal proxyId As String = "", Optional ByVal proxyPassword As String = "")
        MyBase.New()
        http = New clsHttp(proxyUri, proxyId, proxyPassword)

    End Sub

    ''' <summary>
    ''' サーバとHTTP送受信(XML)実施
    ''' </summary>
    ''' <param name="baseUrl">サーバURL</param>
    ''' <param name="model">API固有モデル</param>
    ''' <returns>True  ：サーバ間通信結果正常
    '''          False ：サーバ間通信結果異常 詳細は model.resStatus（およびmodel.xxxx）を参照</returns>
    '''<remarks></remarks>
    Public Function sendHttp(ByVal baseUrl As String, ByVal model As clsLuminanceDataRegistModel) As Boolean


        ' The operation name must match the id checked in analyzeResCommonXml. baseUrl must end
        ' with the path separator.
        Dim url As String = baseUrl + "LuminanceDataRegist"
        Dim boundary As String = getBoundary()
        Dim reqData As String = getReqData(boundary, model)
        Dim resData As String = http.sendHttpRequest(url, reqData)

        ' Trim turns a Nothing response into an empty string, so both cases return False with
        ' resStatus unchanged.
        If Trim(resData) = "" Then
            log.writeDebug("empty resData")
            Return False
        End If

        If Not analyzeResXml(resData, model) Then
            log.writeDebug("analyzeResXml() => false")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' サーバ送信用リクエストXML編集
    ''' </summary>
    ''' <param name="boundary">バウンダリー文字列</param>
    ''' <param name="model">API固有モデル</param>
    ''' <returns>送信用リクエストデータ</returns>
    '''<remarks></remarks>

    Private Function getReqData(ByVal boundary As String, ByVal model As clsLuminanceDataRegistModel) As String
        Dim xd As New System.Xml.XmlDocument
        Dim reqData As String

        ' 共通リクエストXML作成
        Dim root As System.Xml.XmlElement = getReqCommonXml(xd, "LuminanceDataRegist", model)

        Dim LuminanceDataRegistElement As System.Xml.XmlElement = xd.CreateElement("luminancedataregist")
        root.AppendChild(LuminanceDataRegistElement)

        ' The threshold data is sent as the text of a single luminancedata element inside
        ' luminancedataregist.
        Dim luminanceDataElement As System.Xml.XmlElement = createXmlElement(xd, "luminancedata", model.luminanceData)
        LuminanceDataRegistElement.AppendChild(luminanceDataElement)

        reqData = xd.InnerXml

        Return reqData

    End Function

    ''' <summary>
    ''' サーバ応答XML解析
    ''' </summary>
    ''' <param name="resData">サーバ応答XML</param>
    ''' <param name="model">API固有モデル</param>
    ''' <returns>True  ：サーバ間通信・アプリケーション処理正常
    '''          False ：サーバ間通信・アプリケーション処理異常 詳細は model.resStatus(ZYYY形式)を参照</returns>
    '''<remarks></remarks>
    Private Function analyzeResXml(ByVal resData As String, ByVal model As clsLuminanceDataRegistModel) As Boolean
        Dim xd As New System.Xml.XmlDocument
        If Not loadResXml(xd, resData) Then
            Return False
        End If

        ' [response]
        Dim root As System.Xml.XmlElement = xd.DocumentElement

        '/////////////////////////////////////////////////////
        ' ヘッダ解析
        '/////////////////////////////////////////////////////
        If Not analyzeResCommonXml(root, "LuminanceDataRegist", model) Then
            log.writeDebug("analyzeResCommonXml() => return false")
            ' analyzeResCommonXml()内でmodel.resStatusは設定済み
            Return False
        End If

        ' Only the header is checked. Success means the status trims to 0000 and the id matches.
        Return True

    End Function

    ''' <summary>
    ''' Because this method overrides, calls made through the base class also reach this version.
    ''' Status is checked before id.
    ''' </summary>
    Protected Overloads Overrides Function analyzeResCommonXml(ByVal root As System.Xml.XmlElement, ByVal id As String, ByVal model As clsBaseModel) As Boolean

        Dim wk As String

        '----------------------------------------------------------
        ' status
        '----------------------------------------------------------
        wk = getElementText(root, "status")
        ' resStatus receives the raw status text even on success, without trimming. For example, "
        ' 0000 " passes the check below but is stored with its spaces.
        model.resStatus = wk
        If Trim(wk) <> "0000" Then
            ' 処理ステータス異常
            setLastErrorMsg("XML解析 [処理ステータスエラー] " + wk)
            model.resStatus = wk
            Return False
        End If

        '----------------------------------------------------------
        ' id
        '----------------------------------------------------------
        wk = getElementText(root, "id")
        ' An id mismatch overwrites the server status with CERR, so resStatus no longer shows what
        ' the server sent.
        If Trim(wk) <> id Then
            ' ID不一致異常
            setLastErrorMsg("XML解析 [ID不正] " + id + " -> " + wk)
            model.resStatus = "CERR"
            Return False
        End If

        Return True

    End Function


End Class
