' Stand-in for the USB driver vendor's installer DriverSetup\x64|x86\setup.exe, which 002
' DriverSetupApp runs silently ("/S /v/qn") after putting the publisher's certificate seicert.cer
' into the LocalMachine Root store. Installing the driver leaves two traces that the program reads:
'   - its Uninstall entry HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\... with
'     DisplayName "Fusion Splicer Driver Setup" and DWORD Version 16842752 (common.modUtil.
'     ChkDriverSetupedFromReg; Mono keeps HKLM under /etc/mono/registry, needs write access);
'   - the driver bound to the splicer's USB devices that were waiting for it: in the WMI
'     stand-in's Win32_PnPEntity.txt (in $WMI_STAND_IN_DIR, else <temp>/wmi-stand-in) a device of
'     the driver's hardware IDs with ConfigManagerErrorCode=28 (no driver) gets 0 (working).
' Exit code 0 when installed; 1603 (the installer's "fatal error") when a step fails.
Imports System.IO
Imports System.Text
Imports Microsoft.Win32

Module Setup
    Const UninstallKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
    Const EntryName As String = "FusionSplicerDriverSetup"
    Const DriverVersion As Integer = 16842752
    ' The hardware IDs the driver's INF names.
    ReadOnly hardwareIds As String() = {"VID_1B58&PID_0001", "VID_1B58&PID_0002", "VID_1B58&PID_0110&MI_02", "VID_0525&PID_A4A7"}

    Function Main(args As String()) As Integer
        Try
            Using uninstall As RegistryKey = Registry.LocalMachine.CreateSubKey(UninstallKey),
                  entry As RegistryKey = uninstall.CreateSubKey(EntryName)
                entry.SetValue("DisplayName", "Fusion Splicer Driver Setup", RegistryValueKind.String)
                entry.SetValue("Version", DriverVersion, RegistryValueKind.DWord)
            End Using

            Dim dir As String = Environment.GetEnvironmentVariable("WMI_STAND_IN_DIR")
            If String.IsNullOrEmpty(dir) Then dir = Path.Combine(Path.GetTempPath(), "wmi-stand-in")
            Dim stateFile As String = Path.Combine(dir, "Win32_PnPEntity.txt")
            Dim bound As Integer = 0
            If File.Exists(stateFile) Then
                Dim lines As String() = File.ReadAllLines(stateFile, Encoding.UTF8)
                For i As Integer = 0 To lines.Length - 1
                    Dim fields As String() = lines(i).Split(ControlChars.Tab)
                    Dim deviceId As String = fields.FirstOrDefault(Function(f) f.StartsWith("DeviceID=", StringComparison.OrdinalIgnoreCase))
                    If lines(i).StartsWith("#") OrElse deviceId Is Nothing OrElse Not hardwareIds.Any(Function(id) deviceId.Contains(id)) Then Continue For
                    For j As Integer = 0 To fields.Length - 1
                        If fields(j).Equals("ConfigManagerErrorCode=28", StringComparison.OrdinalIgnoreCase) Then fields(j) = "ConfigManagerErrorCode=0" : bound += 1
                    Next
                    lines(i) = String.Join(ControlChars.Tab, fields)
                Next
                ' Written beside and moved over, so a reader never sees half a file.
                File.WriteAllLines(stateFile & ".new", lines, New UTF8Encoding(False))
                File.Copy(stateFile & ".new", stateFile, True)
                File.Delete(stateFile & ".new")
            End If
            Console.WriteLine("driver " & DriverVersion & " installed (" & String.Join(" ", args) & "), bound to " & bound & " device(s)")
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("setup: " & ex.Message)
            Return 1603
        End Try
    End Function
End Module
