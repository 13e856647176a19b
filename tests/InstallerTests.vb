Imports System.Collections
Imports System.Configuration.Install
Imports System.IO
Imports MainteApp
Imports Xunit

''' <summary>
''' The installer class as Windows Installer runs it (stubs/installerhost does the same from MainteApp.exe):
''' Install with the Localization parameter writes LANG to app_setting.conf in %APPDATA% (XDG_CONFIG_HOME
''' under Mono); Uninstall deletes the update folder there. %ComSpec% is the cmd.exe stand-in, so the
''' registration steps run and fail (no regsvr32), which the class ignores; the codec setup is absent here,
''' so Install ends with its exception, as it would on Windows without the file.
''' </summary>
Public Class InstallerTests

    <Fact>
    Public Sub InstallWritesTheLanguageAndUninstallRemovesTheUpdateFolder()
        Dim appData As String = Path.Combine(Path.GetTempPath(), "installer-test-" & Guid.NewGuid().ToString("N"))
        Dim toolDir As String = Path.Combine(appData, "Fusion Splicer Maintenance Tool")
        Directory.CreateDirectory(Path.Combine(toolDir, "update", "firmware"))
        File.WriteAllText(Path.Combine(toolDir, "update", "firmware", "package.zip"), "zip")
        Dim exe As String = GetType(clsCustomActionInstaller).Assembly.Location
        Dim saved As String() = {Environment.GetEnvironmentVariable("XDG_CONFIG_HOME"), Environment.GetEnvironmentVariable("ComSpec")}
        Dim cultures As Globalization.CultureInfo() = {Threading.Thread.CurrentThread.CurrentCulture, Threading.Thread.CurrentThread.CurrentUICulture}
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", appData)
        Environment.SetEnvironmentVariable("ComSpec", Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "stubs", "installerhost", "cmd.sh")))
        Try
            Dim inst As New clsCustomActionInstaller()
            inst.Context = New InstallContext(Nothing, New String() {})
            inst.Context.Parameters("assemblypath") = exe
            inst.Context.Parameters("Localization") = "2052"
            Dim ex As Exception = Record.Exception(Sub() inst.Install(New Hashtable))
            Assert.IsType(Of ComponentModel.Win32Exception)(ex)
            Assert.Contains("LANG=zh", File.ReadAllText(Path.Combine(toolDir, "app_setting.conf")))

            inst.Uninstall(New Hashtable)
            Assert.False(Directory.Exists(Path.Combine(toolDir, "update")))
            Assert.True(File.Exists(Path.Combine(toolDir, "app_setting.conf")))
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", saved(0))
            Environment.SetEnvironmentVariable("ComSpec", saved(1))
            Threading.Thread.CurrentThread.CurrentCulture = cultures(0)
            Threading.Thread.CurrentThread.CurrentUICulture = cultures(1)
            Directory.Delete(appData, True)
        End Try
    End Sub

End Class
