' Part of the System.Management stand-in (see ManagementObjectSearcher.vb), standing in for the
' host's other half of WMI's devices: Windows sends WM_DEVICECHANGE to the windows registered with
' user32 RegisterDeviceNotification when a device's interfaces arrive or go. Mono raises no such
' message, so from the first query on a background thread watches the state file
' Win32_PnPEntity.txt every half second: a device that starts working (ConfigManagerErrorCode 0;
' a line added, uncommented or set to 0) arrives, one that stops working (line removed, commented
' out or set to another code) is removed. Each change goes to every window the user32 stand-in
' (stubs/win32 user32.c) holds a registration for, as WM_DEVICECHANGE with WParam
' DBT_DEVICEARRIVAL or DBT_DEVICEREMOVECOMPLETE (LParam 0: no DEV_BROADCAST_* block), delivered
' on the window's thread (Control.BeginInvoke) to its WndProc through Control.WindowTarget, as the
' message loop would deliver a posted message.
Imports System.Runtime.InteropServices
Imports System.Threading

Friend Module DeviceChange
    Private Const WM_DEVICECHANGE As Integer = &H219
    Private Const DBT_DEVICEARRIVAL As Integer = &H8000
    Private Const DBT_DEVICEREMOVECOMPLETE As Integer = &H8004
    Private started As Integer

    <DllImport("user32.dll")>
    Private Function DeviceNotificationWindows(<Out> windows As IntPtr(), max As Integer) As Integer
    End Function

    ''' <summary>Starts the watcher once per process.</summary>
    Public Sub Watch()
        If Interlocked.Exchange(started, 1) = 1 Then Return
        Dim watcher As New Thread(AddressOf Run) With {.IsBackground = True, .Name = "WM_DEVICECHANGE stand-in"}
        watcher.Start()
    End Sub

    Private Function WorkingDevices() As HashSet(Of String)
        Dim ids As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each mo As ManagementObject In WmiInstances.InstancesOf("Win32_PnPEntity")
            If mo("DeviceID") IsNot Nothing AndAlso "" & CStr(mo("ConfigManagerErrorCode")) = "0" Then ids.Add(CStr(mo("DeviceID")))
        Next
        Return ids
    End Function

    Private Sub Run()
        Dim before As HashSet(Of String) = WorkingDevices()
        Do
            Thread.Sleep(500)
            Dim now As HashSet(Of String)
            Try
                now = WorkingDevices()
            Catch ex As IO.IOException
                Continue Do ' the file is being rewritten
            End Try
            If now.Except(before).Any() Then Send(DBT_DEVICEARRIVAL)
            If before.Except(now).Any() Then Send(DBT_DEVICEREMOVECOMPLETE)
            before = now
        Loop
    End Sub

    Private Sub Send(dbt As Integer)
        Dim windows(15) As IntPtr
        Dim count As Integer
        Try
            count = Math.Min(DeviceNotificationWindows(windows, windows.Length), windows.Length)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            Return ' no user32 stand-in loaded: nobody can have registered
        End Try
        For i As Integer = 0 To count - 1
            Dim hWnd As IntPtr = windows(i)
            Dim target As Control = Control.FromHandle(hWnd)
            If target Is Nothing OrElse target.IsDisposed OrElse Not target.IsHandleCreated Then Continue For
            Try
                target.BeginInvoke(New MethodInvoker(
                    Sub()
                        Dim m As Message = Message.Create(hWnd, WM_DEVICECHANGE, New IntPtr(dbt), IntPtr.Zero)
                        target.WindowTarget.OnMessage(m)
                    End Sub))
            Catch ex As InvalidOperationException
                ' the window was destroyed meanwhile
            End Try
        Next
    End Sub
End Module
