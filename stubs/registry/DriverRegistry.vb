' Stand-in for what the driver's Windows installer leaves in the registry: its Uninstall entry
' under HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall, which common.modUtil.
' ChkDriverSetupedFromReg reads (DisplayName "Fusion Splicer Driver Setup", DWORD Version).
' Mono keeps HKLM under /etc/mono/registry/LocalMachine (needs write access there).
'   mono DriverRegistry.exe <Version>   entry with that Version (16842752 = the current driver)
'   mono DriverRegistry.exe none        no entry (the Uninstall key itself is kept)
' It also stands in for the user's Internet Settings proxy (HKCU\Software\Microsoft\Windows\
' CurrentVersion\Internet Settings, under ~/.mono/registry), which frmSettings' btnProxy reads:
'   mono DriverRegistry.exe proxy <ProxyServer> <ProxyEnable>   e.g. proxy http=10.0.0.1:3128 1
Imports Microsoft.Win32

Module DriverRegistry
    Const UninstallKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
    Const EntryName As String = "FusionSplicerDriverSetup"

    Function Main(args As String()) As Integer
        Dim version As Integer
        If args.Length = 3 AndAlso args(0) = "proxy" AndAlso Integer.TryParse(args(2), version) Then
            Using settings As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings")
                settings.SetValue("ProxyServer", args(1), RegistryValueKind.String)
                settings.SetValue("ProxyEnable", version, RegistryValueKind.DWord)
            End Using
            Return 0
        End If
        If args.Length <> 1 OrElse Not (args(0) = "none" OrElse Integer.TryParse(args(0), version)) Then
            Console.Error.WriteLine("usage: mono DriverRegistry.exe <Version> | none | proxy <ProxyServer> <ProxyEnable>")
            Return 2
        End If
        Using uninstall As RegistryKey = Registry.LocalMachine.CreateSubKey(UninstallKey)
            uninstall.DeleteSubKeyTree(EntryName, False)
            If args(0) <> "none" Then
                Using entry As RegistryKey = uninstall.CreateSubKey(EntryName)
                    entry.SetValue("DisplayName", "Fusion Splicer Driver Setup", RegistryValueKind.String)
                    entry.SetValue("Version", version, RegistryValueKind.DWord)
                End Using
            End If
        End Using
        Return 0
    End Function
End Module
