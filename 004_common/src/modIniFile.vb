''' <summary>
''' Reads and writes Windows INI files through the kernel32 private-profile API, returning a single
''' key's value or every entry of a section.
''' </summary>
Public Module modIniFile

    'iniファイル認証を行うメソッド
    Public Function readIniFile(iniFilePath As String, section As String, key As String) As String
        Dim value As String = ""
        Dim sb As New System.Text.StringBuilder
        ' Values longer than 255 characters are cut, since the size passed includes the
        ' terminating NUL; a missing key or file yields the "" default.
        sb.Capacity = 256
        'iniを取得
        GetPrivateProfileString(section, key, "", sb, sb.Capacity, iniFilePath)
        value = sb.ToString()
        Return value
    End Function

    'iniファイル書込を行うメソッド
    Public Sub writeIniFile(iniFilePath As String, section As String, key As String, value As String)
        'iniを更新
        WritePrivateProfileString(section, key, value, iniFilePath)
    End Sub

    'iniファイルのセクション内一覧を取得するメソッド
    Public Function readIniFileSection(iniFilePath As String, section As String) As String()

        Dim itemList() As String = Nothing
        Dim returnValue As String = New String(Chr(0), 4096)
        ' The API fills the buffer with key=value entries separated by NULs; Ret is the count of
        ' characters copied, 0 for a missing or empty section.
        Dim Ret As Integer = GetPrivateProfileSection(section, returnValue, returnValue.Length, iniFilePath)

        If Ret > 0 Then
            ' Trailing NUL padding is trimmed before splitting, so entries come back as
            ' "key=value" strings; when Ret is 0 the result is Nothing, not an empty array.
            itemList = returnValue.TrimEnd(Chr(0)).Split(Chr(0))
        End If

        Return itemList
    End Function

    Private Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileString" _
    (ByVal lpAppName As String, ByVal lpKeyName As String, _
    ByVal lpString As String, ByVal lpFileName As String) As Integer

    Private Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileString" _
    (ByVal lpAppName As String, ByVal lpKeyName As String, _
    ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, _
    ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Private Declare Auto Function GetPrivateProfileSection Lib "kernel32.DLL" Alias "GetPrivateProfileSection" _
    (ByVal appName As String, ByVal returnedString As String, _
    ByVal bufferSize As Integer, ByVal fileName As String) As Integer
End Module
