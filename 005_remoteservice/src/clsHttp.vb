Imports System.IO
Imports System.Net
Imports System.Text

''' <summary>
''' HTTP exchange with the center server. A WebException (e.g. 407 from the proxy) is passed on
''' to the caller unchanged.
''' </summary>
Public Class clsHttp

    Private proxy As IWebProxy = Nothing
    Private lastResBoundary As String = ""

    '-----------------------------------------------------------------------
    '機能：コンストラクタ（proxyUriが空ならプロキシを使わない）
    '-----------------------------------------------------------------------
    Public Sub New(ByVal proxyUri As String, ByVal proxyId As String, ByVal proxyPassword As String)
        If proxyUri <> "" Then
            Dim wp As New WebProxy(proxyUri)
            If proxyId <> "" Then
                wp.Credentials = New NetworkCredential(proxyId, proxyPassword)
            End If
            proxy = wp
        End If
    End Sub

    '-----------------------------------------------------------------------
    '機能：XMLをPOSTし、応答本文を返す
    '-----------------------------------------------------------------------
    Public Function sendHttpRequest(ByVal url As String, ByVal xml As String) As String
        Return post(url, "text/xml; charset=UTF-8", Encoding.UTF8.GetBytes(xml))
    End Function

    '-----------------------------------------------------------------------
    '機能：マルチパートをPOSTする（reqTextはファイル部のヘッダまで）
    '-----------------------------------------------------------------------
    Public Function sendHttpRequestForBinary(ByVal url As String, ByVal reqText As String,
                                             ByVal boundary As String, ByVal bytes As Byte()) As String
        Using body As New MemoryStream
            Dim head As Byte() = Encoding.UTF8.GetBytes(reqText)
            Dim tail As Byte() = Encoding.UTF8.GetBytes(vbCrLf & "--" & boundary & "--" & vbCrLf)
            body.Write(head, 0, head.Length)
            body.Write(bytes, 0, bytes.Length)
            body.Write(tail, 0, tail.Length)
            Return post(url, "multipart/form-data; boundary=" & boundary, body.ToArray)
        End Using
    End Function

    '-----------------------------------------------------------------------
    '機能：直前の応答のContent-Typeにあるboundary（なければ""）
    '-----------------------------------------------------------------------
    Public Function getLastResBoundary() As String
        Return lastResBoundary
    End Function

    '-----------------------------------------------------------------------
    '機能：サーバ応答のDateヘッダを指定タイムゾーンの日時で返す
    '-----------------------------------------------------------------------
    Public Function getServerDateTime(ByVal url As String, ByVal timeZoneId As String) As DateTime
        Dim req As HttpWebRequest = createRequest(url)
        req.Method = "GET"
        Dim utc As DateTime
        Using res As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            utc = DateTime.Parse(res.Headers(HttpResponseHeader.Date), Globalization.CultureInfo.InvariantCulture,
                                 Globalization.DateTimeStyles.AdjustToUniversal)
        End Using
        Dim tz As TimeZoneInfo
        Try
            tz = TimeZoneInfo.FindSystemTimeZoneById(timeZoneId)
        Catch ex As TimeZoneNotFoundException
            ' Mono knows IANA ids only
            tz = TimeZoneInfo.FindSystemTimeZoneById("Asia/Tokyo")
        End Try
        Return TimeZoneInfo.ConvertTimeFromUtc(DateTime.SpecifyKind(utc, DateTimeKind.Utc), tz)
    End Function

    Private Function createRequest(ByVal url As String) As HttpWebRequest
        Dim req As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        req.Proxy = proxy
        Return req
    End Function

    Private Function post(ByVal url As String, ByVal contentType As String, ByVal body As Byte()) As String
        Dim req As HttpWebRequest = createRequest(url)
        req.Method = "POST"
        req.ContentType = contentType
        req.ContentLength = body.Length
        Using rs As Stream = req.GetRequestStream()
            rs.Write(body, 0, body.Length)
        End Using
        Using res As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            lastResBoundary = ""
            For Each p As String In Split(res.ContentType, ";")
                If p.Trim.StartsWith("boundary=", StringComparison.OrdinalIgnoreCase) Then
                    lastResBoundary = p.Trim.Substring(9).Trim(""""c)
                End If
            Next
            Using sr As New StreamReader(res.GetResponseStream(), Encoding.UTF8)
                Return sr.ReadToEnd()
            End Using
        End Using
    End Function

End Class
