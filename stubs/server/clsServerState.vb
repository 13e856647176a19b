' Part of the stand-in for the maintenance center server: the settings it answers from
' (server.conf plus the --set overrides), the serial numbers it knows (serials.txt), the version rules
' and the packages it builds at start and serves under BASE_URI & "download/".
Imports System.IO
Imports System.IO.Compression

Public Class clsServerState

    Private ReadOnly configPath As String
    Private ReadOnly serialsPath As String
    Private ReadOnly overrideLines As List(Of String)
    Private values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private serials As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly downloadDir As String

    Public Sub New(ByVal configPath As String, ByVal serialsPath As String, ByVal overrideLines As List(Of String), ByVal downloadDir As String)
        Me.configPath = configPath
        Me.serialsPath = serialsPath
        Me.overrideLines = overrideLines
        Me.downloadDir = downloadDir
        reload()
    End Sub

    ''' <summary>Reads server.conf, the --set overrides and serials.txt again.</summary>
    Public Sub reload()
        Dim v As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each line As String In File.ReadAllLines(configPath).Concat(overrideLines)
            Dim eq As Integer = line.IndexOf("="c)
            If line.TrimStart.StartsWith("#") OrElse eq < 0 Then Continue For
            v(line.Substring(0, eq).Trim) = line.Substring(eq + 1).Trim
        Next
        Dim s As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each line As String In File.ReadAllLines(serialsPath)
            If line.Trim <> "" AndAlso Not line.TrimStart.StartsWith("#") Then s.Add(line.Trim)
        Next
        values = v
        serials = s
    End Sub

    Public Function value(ByVal key As String) As String
        Dim v As String = Nothing
        If values.TryGetValue(key, v) Then Return v
        Return ""
    End Function

    ''' <summary>KEY.type, else KEY.*</summary>
    Public Function forType(ByVal key As String, ByVal type As String) As String
        Dim v As String = Nothing
        If values.TryGetValue(key & "." & type, v) Then Return v
        Return value(key & ".*")
    End Function

    ''' <summary>"0000", or the status refusing this client: 0451 for an address not permitted,
    ''' unknownserialstatus for a serial number not in serials.txt.</summary>
    Public Function checkClient(ByVal address As String, ByVal serialNo As String) As String
        Dim permitted As String = value("permittedaddresses")
        If permitted <> "" AndAlso Not permitted.Split(","c).Select(Function(a) a.Trim).Contains(address) Then Return "0451"
        If Not serials.Contains(serialNo.Trim) Then Return value("unknownserialstatus")
        Return "0000"
    End Function

    Public Function latestFirmware(ByVal type As String) As String
        Return forType("firmware", type).Split(" "c)(0)
    End Function

    ''' <summary>Relative URL of the firmware package named for this type ("" when none is named; a
    ''' package that was not built is offered all the same, and its download fails with 404).</summary>
    Public Function firmwareUrl(ByVal type As String) As String
        Dim words As String() = forType("firmware", type).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        If words.Length < 2 Then Return ""
        Return "download/" & words(1).Trim("/"c) & ".zip"
    End Function

    Public Function latestMainteApp(ByVal type As String) As String
        Return forType("mainteapl", type)
    End Function

    ''' <summary>Relative URL of packages/NAME's zip, "" when there is none.</summary>
    Public Function packageUrl(ByVal name As String) As String
        Dim url As String = "download/" & name.Trim("/"c) & ".zip"
        If File.Exists(Path.Combine(downloadDir, url.Substring(9))) Then Return url
        Return ""
    End Function

    ''' <summary>True when version now is older than latest: compared as numbers (as the program
    ''' compares firmware versions), else as text. An empty latest is never newer.</summary>
    Public Shared Function isOlder(ByVal now As String, ByVal latest As String) As Boolean
        If latest = "" Then Return False
        Dim n, l As Double
        Dim inv = Globalization.CultureInfo.InvariantCulture
        If Double.TryParse(now, Globalization.NumberStyles.Float, inv, n) AndAlso
           Double.TryParse(latest, Globalization.NumberStyles.Float, inv, l) Then
            Return n < l
        End If
        Return String.CompareOrdinal(now, latest) < 0
    End Function

    ''' <summary>Zips each folder packages/KIND/NAME into download/KIND/NAME.zip and copies the
    ''' installer stand-in to download/mainteapl/installer.exe.</summary>
    Public Sub buildPackages(ByVal packagesDir As String, ByVal installerPath As String)
        For Each kindDir As String In Directory.GetDirectories(packagesDir)
            For Each pkg As String In Directory.GetDirectories(kindDir)
                Dim zip As String = Path.Combine(downloadDir, Path.GetFileName(kindDir), Path.GetFileName(pkg) & ".zip")
                Directory.CreateDirectory(Path.GetDirectoryName(zip))
                If File.Exists(zip) Then File.Delete(zip)
                ZipFile.CreateFromDirectory(pkg, zip)
                Console.WriteLine("package " & zip)
            Next
        Next
        Dim installer As String = Path.Combine(downloadDir, "mainteapl", "installer.exe")
        Directory.CreateDirectory(Path.GetDirectoryName(installer))
        File.Copy(installerPath, installer, True)
        Console.WriteLine("package " & installer)
    End Sub

End Class
