' Part of the System.Management stand-in (see ManagementObjectSearcher.vb): where the instances of
' each WMI class come from, and the WHERE clause of a WQL query.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Friend Module WmiInstances

    Public Function InstancesOf(className As String) As List(Of ManagementObject)
        DeviceChange.Watch()
        Select Case className.ToUpperInvariant()
            Case "WIN32_PROCESS"
                Return Processes()
            Case "WIN32_OPERATINGSYSTEM"
                Return New List(Of ManagementObject) From {OperatingSystem()}
            Case Else
                Return FromStateFile(className)
        End Select
    End Function

    Private Function Processes() As List(Of ManagementObject)
        Dim list As New List(Of ManagementObject)
        For Each dir As String In Directory.GetDirectories("/proc")
            Dim pid As UInteger
            If Not UInteger.TryParse(Path.GetFileName(dir), pid) Then Continue For
            Try
                Dim args As String() = File.ReadAllText(Path.Combine(dir, "cmdline")).TrimEnd(ChrW(0)).Split(ChrW(0))
                Dim mo As New ManagementObject
                mo.SetProperty("ProcessId", pid)
                If args(0) = "" Then
                    mo.SetProperty("Name", File.ReadAllText(Path.Combine(dir, "comm")).TrimEnd(ControlChars.Lf))
                Else
                    mo.SetProperty("Name", Path.GetFileName(args(0)))
                    mo.SetProperty("CommandLine", String.Join(" ", args))
                End If
                list.Add(mo)
            Catch ex As IOException
                ' The process ended while being read.
            End Try
        Next
        Return list
    End Function

    Private Function OperatingSystem() As ManagementObject
        Dim mo As New ManagementObject
        For Each line As String In File.ReadAllLines("/etc/os-release")
            If line.StartsWith("PRETTY_NAME=") Then mo.SetProperty("Caption", line.Substring(12).Trim(""""c))
        Next
        mo.SetProperty("Version", Regex.Match(File.ReadAllText("/proc/sys/kernel/osrelease"), "^\d+(\.\d+)*").Value)
        mo.SetProperty("OSType", CUShort(36))
        Return mo
    End Function

    Private Function FromStateFile(className As String) As List(Of ManagementObject)
        Dim dir As String = Environment.GetEnvironmentVariable("WMI_STAND_IN_DIR")
        If String.IsNullOrEmpty(dir) Then dir = Path.Combine(Path.GetTempPath(), "wmi-stand-in")
        Dim file As String = Path.Combine(dir, className & ".txt")
        Dim list As New List(Of ManagementObject)
        If Not IO.File.Exists(file) Then Return list
        For Each line As String In IO.File.ReadAllLines(file, Encoding.UTF8)
            If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
            Dim mo As New ManagementObject
            For Each field As String In line.Split(ControlChars.Tab)
                Dim eq As Integer = field.IndexOf("="c)
                If eq > 0 Then mo.SetProperty(field.Substring(0, eq).Trim(), field.Substring(eq + 1))
            Next
            list.Add(mo)
        Next
        Return list
    End Function
End Module

''' <summary>A WQL WHERE clause: comparisons (LIKE, =) joined by AND, OR and parentheses.</summary>
Friend Class WqlCondition
    Private ReadOnly tokens As New List(Of String)
    Private pos As Integer
    Private target As ManagementObject

    Public Sub New(text As String)
        For Each m As Match In Regex.Matches(text, "'(?:[^']|'')*'|\(|\)|=|[^\s()=']+")
            tokens.Add(m.Value)
        Next
    End Sub

    Public Function Matches(mo As ManagementObject) As Boolean
        target = mo
        pos = 0
        Dim result As Boolean = OrExpr()
        If pos <> tokens.Count Then Throw New ArgumentException("Invalid query near " & tokens(pos))
        Return result
    End Function

    Private Function Peek(word As String) As Boolean
        Return pos < tokens.Count AndAlso String.Equals(tokens(pos), word, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function OrExpr() As Boolean
        Dim result As Boolean = AndExpr()
        While Peek("OR")
            pos += 1
            result = AndExpr() Or result
        End While
        Return result
    End Function

    Private Function AndExpr() As Boolean
        Dim result As Boolean = Term()
        While Peek("AND")
            pos += 1
            result = Term() And result
        End While
        Return result
    End Function

    Private Function Term() As Boolean
        If Peek("(") Then
            pos += 1
            Dim inner As Boolean = OrExpr()
            If Not Peek(")") Then Throw New ArgumentException("Invalid query: ) expected")
            pos += 1
            Return inner
        End If
        If pos + 2 >= tokens.Count Then Throw New ArgumentException("Invalid query: comparison expected")
        Dim value As Object = target(tokens(pos))
        Dim op As String = tokens(pos + 1).ToUpperInvariant()
        Dim literal As String = tokens(pos + 2)
        pos += 3
        If literal.StartsWith("'") Then literal = literal.Substring(1, literal.Length - 2).Replace("''", "'")
        If value Is Nothing Then Return False
        Select Case op
            Case "LIKE"
                Dim pattern As String = "^" & Regex.Escape(literal).Replace("%", ".*").Replace("_", ".") & "$"
                Return Regex.IsMatch(value.ToString(), pattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Case "="
                Return String.Equals(value.ToString(), literal, StringComparison.OrdinalIgnoreCase)
            Case Else
                Throw New ArgumentException("Invalid query: operator " & op)
        End Select
    End Function
End Class
