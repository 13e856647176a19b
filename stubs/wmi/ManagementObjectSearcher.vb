' Stand-in for System.Management.ManagementObjectSearcher / ManagementClass /
' ManagementObjectCollection / ManagementObject (WMI) under Mono, with the members the parts call.
' A WQL query "SELECT * FROM <class> [WHERE <cond>]" (cond: <property> LIKE|= '<text>' joined by
' AND / OR and parentheses; LIKE takes % and _) is answered from these instances:
'   Win32_Process          this machine's processes (/proc): Name (file name of argv[0]),
'                          CommandLine (argv joined by spaces; Nothing for kernel threads), ProcessId.
'   Win32_OperatingSystem  this machine: Caption (PRETTY_NAME of /etc/os-release),
'                          Version (kernel release, "major.minor.patch"), OSType 36 (LINUX).
'   any other class        the state file <dir>/<class>.txt, where <dir> is $WMI_STAND_IN_DIR or
'                          <temp>/wmi-stand-in. One instance a line, its properties as
'                          Name=Value separated by TABs; blank lines and lines starting with #
'                          are skipped. E.g. Win32_PnPEntity.txt, written by start.sh (the
'                          splicer's USB device plugged in or, commented out, unplugged) and the
'                          stand-in driver installer stubs/driversetup (driver state 28 -> 0):
'   DeviceID=USB\VID_1B58&PID_0110&MI_02\6&2A3B&0&0002<TAB>Caption=USB Serial Device (COM3)<TAB>ConfigManagerErrorCode=0
' Property names compare without case, as in WMI; a property an instance lacks reads as Nothing.
' Changes of Win32_PnPEntity.txt reach registered windows as WM_DEVICECHANGE (DeviceChange.vb).
Imports System.Text.RegularExpressions

Public Class ManagementObjectSearcher
    Private ReadOnly query As String

    ''' <summary>scope is the WMI namespace; every class here lives in root\CIMV2.</summary>
    Public Sub New(scope As String, queryString As String)
        If Not String.Equals(scope, "root\CIMV2", StringComparison.OrdinalIgnoreCase) Then
            Throw New ArgumentException("Invalid namespace " & scope)
        End If
        query = queryString
    End Sub

    Public Function [Get]() As ManagementObjectCollection
        Dim m As Match = Regex.Match(query, "^\s*SELECT\s+\*\s+FROM\s+(\w+)(?:\s+WHERE\s+(.+?))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success Then Throw New ArgumentException("Invalid query " & query)
        Dim found As New List(Of ManagementObject)
        For Each mo As ManagementObject In WmiInstances.InstancesOf(m.Groups(1).Value)
            If Not m.Groups(2).Success OrElse New WqlCondition(m.Groups(2).Value).Matches(mo) Then found.Add(mo)
        Next
        Return New ManagementObjectCollection(found)
    End Function
End Class

Public Class ManagementClass
    Implements IDisposable
    Private ReadOnly className As String

    Public Sub New(path As String)
        className = path
    End Sub

    Public Function GetInstances() As ManagementObjectCollection
        Return New ManagementObjectCollection(WmiInstances.InstancesOf(className))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class ManagementObjectCollection
    Implements IEnumerable, IDisposable
    Private ReadOnly items As List(Of ManagementObject)

    Friend Sub New(objects As List(Of ManagementObject))
        items = objects
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return items.GetEnumerator()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        items.Clear()
    End Sub
End Class

Public Class ManagementObject
    Private ReadOnly properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Default Public ReadOnly Property Item(propertyName As String) As Object
        Get
            Dim value As Object = Nothing
            properties.TryGetValue(propertyName, value)
            Return value
        End Get
    End Property

    Friend Sub SetProperty(name As String, value As Object)
        properties(name) = value
    End Sub
End Class
