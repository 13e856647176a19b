Imports System.IO
Imports Microsoft.Win32
Imports Xunit

' common.modIniFile and common.modUtil against the stand-ins for kernel32 (stubs/win32, loaded with
' LD_PRELOAD), WMI (stubs/wmi, state file in $WMI_STAND_IN_DIR) and Mono's registry.
<Collection("stand-in splicer")>
Public Class NativeStandInTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "NativeStandInTests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("WMI_STAND_IN_DIR", dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub IniValueWrittenIsReadBackAndMissingKeyReadsEmpty()
        Dim ini = Path.Combine(dir, "app_setting.conf")
        common.modIniFile.writeIniFile(ini, "APP_SETTING", "LANG", "ja")
        common.modIniFile.writeIniFile(ini, "SERIAL_COM", "BAUD_RATE", "57600")
        common.modIniFile.writeIniFile(ini, "APP_SETTING", "LANG", "en")
        Assert.Equal("en", common.modIniFile.readIniFile(ini, "APP_SETTING", "LANG"))
        Assert.Equal("57600", common.modIniFile.readIniFile(ini, "SERIAL_COM", "BAUD_RATE"))
        Assert.Equal("", common.modIniFile.readIniFile(ini, "APP_SETTING", "BID"))
    End Sub

    <Fact>
    Public Sub IniSectionReadGivesItsKeyValuePairsAndNothingForAMissingSection()
        Dim ini = Path.Combine(dir, "list.bin")
        File.WriteAllText(ini, "[VERSION]" & vbCrLf & "T72C = 1.10" & vbCrLf & "Z2C=2.00" & vbCrLf & "[OTHER]" & vbCrLf & "X=1" & vbCrLf)
        Assert.Equal({"T72C=1.10", "Z2C=2.00"}, common.modIniFile.readIniFileSection(ini, "VERSION"))
        Assert.Null(common.modIniFile.readIniFileSection(ini, "MISSING"))
    End Sub

    Private Sub announceDevice(deviceId As String, errorCode As Integer)
        File.WriteAllText(Path.Combine(dir, "Win32_PnPEntity.txt"),
                          "DeviceID=" & deviceId & vbTab & "Caption=USB Serial Device (COM3)" & vbTab & "ConfigManagerErrorCode=" & errorCode & vbLf)
    End Sub

    <Fact>
    Public Sub DriverCheckFollowsTheDeviceErrorCode()
        Assert.False(common.modUtil.ChkDriverSetuped(False))
        announceDevice("USB\VID_1B58&PID_0110&MI_02\6&2A3B&0&0002", 0)
        Assert.True(common.modUtil.ChkDriverSetuped(False))
        Assert.False(common.modUtil.ChkDriverSetuped(True))
        announceDevice("USB\VID_1B58&PID_0110&MI_02\6&2A3B&0&0002", 28)
        Assert.False(common.modUtil.ChkDriverSetuped(False))
        Assert.True(common.modUtil.ChkDriverSetuped(True))
    End Sub

    <Fact>
    Public Sub DriverCheckIgnoresADeviceOfTheVendorNotListed()
        announceDevice("USB\VID_1B58&PID_0110&MI_00\6&2A3B&0&0000", 0)
        Assert.False(common.modUtil.ChkDriverSetuped(False))
    End Sub

    <Fact>
    Public Sub DriverRegistryEntryGivesCurrentOldOrNone()
        ' The entry stubs/registry/DriverRegistry writes; put back as it was afterwards.
        Const entryName = "FusionSplicerDriverSetup"
        Using uninstall = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall")
            Dim saved As Object = Nothing
            Using entry = uninstall.OpenSubKey(entryName)
                If entry IsNot Nothing Then saved = entry.GetValue("Version")
            End Using
            Try
                Using entry = uninstall.CreateSubKey(entryName)
                    entry.SetValue("DisplayName", "Fusion Splicer Driver Setup")
                    entry.SetValue("Version", 16842752, RegistryValueKind.DWord)
                    Assert.Equal(2, common.modUtil.ChkDriverSetupedFromReg())
                    entry.SetValue("Version", 16842751, RegistryValueKind.DWord)
                    Assert.Equal(1, common.modUtil.ChkDriverSetupedFromReg())
                End Using
                uninstall.DeleteSubKeyTree(entryName)
                Assert.Equal(0, common.modUtil.ChkDriverSetupedFromReg())
            Finally
                uninstall.DeleteSubKeyTree(entryName, False)
                If saved IsNot Nothing Then
                    Using entry = uninstall.CreateSubKey(entryName)
                        entry.SetValue("DisplayName", "Fusion Splicer Driver Setup")
                        entry.SetValue("Version", saved, RegistryValueKind.DWord)
                    End Using
                End If
            End Try
        End Using
    End Sub

End Class
