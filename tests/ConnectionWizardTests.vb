Imports System.IO
Imports System.Reflection
Imports MainteApp
Imports Xunit

''' <summary>
''' The connection wizard (006 frmConnectionVerification) that Main runs when checkComPort finds no
''' port: Next on its Checking page starts the worker, which finds the splicer's USB serial device
''' that the WMI stand-in announces (stubs/wmi, state file in $WMI_STAND_IN_DIR) and closes the form
''' with the port name that Main then stores. And the main window's handling of WM_DEVICECHANGE,
''' which the WMI stand-in sends to the window frmMainteApp registers at Load when the device's line
''' appears in the state file: with the port closed, the port found is set for the next command.
''' </summary>
<Collection("stand-in splicer")>
Public Class ConnectionWizardTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "ConnectionWizardTests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly wmiDir As String = Environment.GetEnvironmentVariable("WMI_STAND_IN_DIR")

    Public Sub New()
        Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("WMI_STAND_IN_DIR", dir)
    End Sub

    Private ReadOnly pnp As String = Path.Combine(dir, "Win32_PnPEntity.txt")
    Private Const DEVICE As String = "DeviceID=USB\VID_1B58&PID_0110&MI_02\6&2A3B&0&0002" & vbTab & "Caption=USB Serial Device (COM12)" & vbTab & "ConfigManagerErrorCode=0" & vbLf

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("WMI_STAND_IN_DIR", wmiDir)
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub NextFindsTheAnnouncedSplicerAndClosesWithItsPort()
        File.WriteAllText(pnp, DEVICE)
        Dim wizard As New frmConnectionVerification()
        AddHandler wizard.Shown, Sub() GetType(frmConnectionVerification).GetMethod("btnNext_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(wizard, {wizard, EventArgs.Empty})
        Application.Run(wizard)
        Assert.Equal("COM12", wizard.findConnectPortName)
    End Sub

    <Fact>
    Public Sub PluggingInWithThePortClosedSetsTheFoundPortOnTheMainWindow()
        Dim settings As New clsSettingInfoAccessHelper()
        Assert.Equal(-1, New clsCommonLogic().getUsbComNumber())
        ' The port an earlier test used may still be open.
        Call New com_service.clsComFusionSplicer().close()
        settings.setComPortName("")
        Dim frm As New frmMainteApp()
        Dim watch As New Timer With {.Interval = 300}
        Dim ticks As Integer = 0
        AddHandler watch.Tick, Sub()
                                    ticks += 1
                                    ' Plugged in once the stand-in's watcher (every 0.5 s) has seen this test's empty device list.
                                    If ticks = 3 Then File.WriteAllText(pnp, DEVICE)
                                    If settings.getSerialComSettingInfo().portName <> "" OrElse ticks > 60 Then frm.Close()
                                End Sub
        AddHandler frm.Shown, Sub() watch.Start()
        Application.Run(frm)
        watch.Dispose()
        Assert.Equal("COM12", settings.getSerialComSettingInfo().portName)
    End Sub

End Class
