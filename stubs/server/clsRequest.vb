' Part of the stand-in for the maintenance center server: one request posted to coop/ACTION, read
' from the XML that clsAbstractBaseService builds (<billion><request>…) or from the multipart form
' of ClientInfo and ClientCapture (the same fields as parts, then one file part).
Imports System.Text
Imports System.Text.RegularExpressions

Public Class clsRequest

    Public ReadOnly action As String
    Public ReadOnly address As String
    ''' <summary>Element (or form part) name -> text; the first of each name wins.</summary>
    Public ReadOnly fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public fileName As String = Nothing
    Public fileData As Byte() = Nothing
    Public ReadOnly body As Byte()

    Public Sub New(ByVal action As String, ByVal address As String, ByVal contentType As String, ByVal body As Byte())
        Me.action = action
        Me.address = address
        Me.body = body
        Dim m As Match = Regex.Match(If(contentType, ""), "boundary=""?([^"";]+)")
        If contentType IsNot Nothing AndAlso contentType.StartsWith("multipart/", StringComparison.OrdinalIgnoreCase) AndAlso m.Success Then
            readMultipart(m.Groups(1).Value)
        Else
            For Each el As XElement In XDocument.Parse(Encoding.UTF8.GetString(body).TrimStart(ChrW(&HFEFF))).Root.Descendants()
                If Not el.HasElements AndAlso Not fields.ContainsKey(el.Name.LocalName) Then fields(el.Name.LocalName) = el.Value
            Next
        End If
    End Sub

    Public Function field(ByVal name As String) As String
        Dim v As String = Nothing
        If fields.TryGetValue(name, v) Then Return v
        Return ""
    End Function

    Private Sub readMultipart(ByVal boundary As String)
        ' Latin-1 maps each byte to one char, so the file part's bytes come back unchanged.
        Dim latin As Encoding = Encoding.GetEncoding(28591)
        For Each part As String In latin.GetString(body).Split(New String() {"--" & boundary}, StringSplitOptions.None).Skip(1)
            If part.StartsWith("--") Then Exit For
            If part.StartsWith(vbCrLf) Then part = part.Substring(2)
            Dim headEnd As Integer = part.IndexOf(vbCrLf & vbCrLf)
            If headEnd < 0 Then Continue For
            Dim head As String = part.Substring(0, headEnd)
            Dim content As String = part.Substring(headEnd + 4)
            If content.EndsWith(vbCrLf) Then content = content.Substring(0, content.Length - 2)
            Dim name As Match = Regex.Match(head, "\bname=""([^""]*)""")
            Dim file As Match = Regex.Match(head, "\bfilename=""([^""]*)""")
            If file.Success Then
                fileName = Encoding.UTF8.GetString(latin.GetBytes(file.Groups(1).Value))
                fileData = latin.GetBytes(content)
            ElseIf name.Success AndAlso Not fields.ContainsKey(name.Groups(1).Value) Then
                fields(name.Groups(1).Value) = Encoding.UTF8.GetString(latin.GetBytes(content))
            End If
        Next
    End Sub

End Class
