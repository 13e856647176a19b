Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' 002 DriverSetupApp's form: Start runs the worker, which waits for the splicer's USB device
''' without its driver (WMI stand-in, ConfigManagerErrorCode 28), puts the certificate in the
''' LocalMachine Root store, runs the installer DriverSetup\x64\setup.exe (stubs/driversetup, laid out
''' by its install.sh in a folder that becomes the working folder, as Main makes the exe's folder) and
''' ends with exit code 0 once the device works. The form's message boxes are answered by a timer.
''' </summary>
<Collection("stand-in splicer")>
Public Class DriverSetupTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "DriverSetupTests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly wmiDir As String = Environment.GetEnvironmentVariable("WMI_STAND_IN_DIR")
    Private ReadOnly workDir As String = Directory.GetCurrentDirectory()

    Public Sub New()
        Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("WMI_STAND_IN_DIR", dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(workDir)
        Environment.SetEnvironmentVariable("WMI_STAND_IN_DIR", wmiDir)
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>Runs the form, clicking the button named by handler once it shows; returns its returnCode.</summary>
    Private Function run(ByVal handler As String) As Integer
        Dim form As New DriverSetupApp.frmConnectionVerification()
        Dim answer As New Timer With {.Interval = 500}
        AddHandler answer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        If box IsNot form Then box.Close()
                                    Next
                                End Sub
        AddHandler form.Shown, Sub()
                                   answer.Start()
                                   GetType(DriverSetupApp.frmConnectionVerification).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, EventArgs.Empty})
                               End Sub
        Application.Run(form)
        answer.Dispose()
        Return form.returnCode
    End Function

    <Fact>
    Public Sub StartInstallsTheDriverForTheDeviceWithoutItAndGives0()
        Dim install = Process.Start(New ProcessStartInfo("bash", """" & Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../stubs/driversetup/install.sh")) & """ """ & dir & """") With {.UseShellExecute = False})
        install.WaitForExit()
        Assert.Equal(0, install.ExitCode)
        Dim pnp As String = Path.Combine(dir, "Win32_PnPEntity.txt")
        File.WriteAllText(pnp, "DeviceID=USB\VID_1B58&PID_0110&MI_02\6&2A3B&0&0002" & vbTab & "Caption=USB Serial Device (COM3)" & vbTab & "ConfigManagerErrorCode=28" & vbLf)
        Directory.SetCurrentDirectory(dir)

        Assert.Equal(0, run("btnStart_Click"))
        Assert.Contains("ConfigManagerErrorCode=0", File.ReadAllText(pnp))
    End Sub

    <Fact>
    Public Sub CancelBeforeStartGives1()
        Assert.Equal(1, run("btnCancel_Click"))
    End Sub

End Class
