Imports common

''' <summary>
''' Webサーバの日時を取得する
''' </summary>
''' <remarks>
''' Webサーバの日時を取得する
''' </remarks>
Public Class clsGetServerDateTime
    Inherits clsAbstractBaseService

    Public pbLogWriter As New common.clsLogWriter("")     '警報ログ出力　クラス

    Private m_URL_base As String = ""
    Private m_http As clsHttp = Nothing

    ''' <summary>
    ''' Webサーバ日時取得用URL
    ''' </summary>
    Public Property URL_base() As String
        Get
            Return m_URL_base
        End Get
        Set(ByVal Value As String)
            m_URL_base = Value
        End Set
    End Property

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="Url_base">Webサーバ日時取得用URL</param>
    ''' <remarks></remarks>
    Public Sub New(Optional ByVal Url_base As String = "", Optional ByVal proxyUri As String = "", Optional ByVal proxyId As String = "", Optional ByVal proxyPassword As String = "")

        ' An empty argument leaves m_URL_base as an empty string until URL_base is set.
        If (Url_base.Length > 0) Then
            m_URL_base = Url_base
        End If

        ' 通信クラス
        m_http = New clsHttp(proxyUri, proxyId, proxyPassword)

    End Sub

    ''' <summary>
    ''' 現在のサーバー日時を連絡する
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ServerDateTime(Optional ByVal Url_base As String = "") As DateTime

        Dim LC_URL_base As String = ""

        ' A non-empty argument overrides URL_base for this call only. The stored value is not
        ' changed.
        If Url_base.Length = 0 Then
            LC_URL_base = Me.m_URL_base
        Else
            LC_URL_base = Url_base
        End If

        pbLogWriter.writeInfomation("ServerDateTime : Server URL = " + LC_URL_base)
        ' The time zone ID is handed to clsHttp as is, and the conversion applied is decided
        ' there.
        Return m_http.getServerDateTime(LC_URL_base, "Tokyo Standard Time")

    End Function

End Class
