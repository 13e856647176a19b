Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports MainteApp
Imports Xunit

''' <summary>
''' The Settings dialog (frmMainteApp.tsbSettings_Click) and About (pbxAbout_Click), with the program's
''' settings loaded from an app_setting.conf of the test's own (XDG_CONFIG_HOME). The proxy is a local
''' peer that acts as proxy and server: it answers 407 unless the right Proxy-Authorization comes, and
''' answers the SerialLogin itself otherwise. In the stand-in splicer's collection: the settings are the
''' program's one shared object.
''' </summary>
<Collection("stand-in splicer")>
Public Class SettingsDialogTests

    Private Shared ReadOnly resources As New Resources.ResourceManager("MainteApp.Resources", GetType(frmMainteApp).Assembly)
    Private Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public

    ''' <summary>A proxy answering 407 (Basic) unless user:pass comes, else the SerialLogin reply.</summary>
    Private NotInheritable Class ProxyPeer
        Implements IDisposable
        Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
        Public ReadOnly RequestLines As New List(Of String)
        Public ReadOnly Port As Integer

        Public Sub New(ByVal credentials As String)
            listener.Start()
            Port = CType(listener.LocalEndpoint, IPEndPoint).Port
            Dim expected As String = "Basic " & Convert.ToBase64String(Text.Encoding.ASCII.GetBytes(credentials))
            Task.Run(Sub()
                         Try
                             Do
                                 Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                                     Dim reader As New StreamReader(stream, Text.Encoding.ASCII)
                                     Dim headers As New List(Of String)
                                     Dim line As String = reader.ReadLine()
                                     Do While Not String.IsNullOrEmpty(line)
                                         headers.Add(line)
                                         line = reader.ReadLine()
                                     Loop
                                     SyncLock RequestLines
                                         RequestLines.Add(headers(0))
                                     End SyncLock
                                     Dim length = headers.Where(Function(h) h.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase)).Select(Function(h) CInt(h.Substring(15).Trim())).FirstOrDefault()
                                     Dim body(length - 1) As Char
                                     reader.ReadBlock(body, 0, length)
                                     Dim reply As String
                                     If headers.Contains("Proxy-Authorization: " & expected) Then
                                         Dim xml = RemoteServiceTests.Reply("SerialLogin", "0000", "")
                                         reply = "HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/xml; charset=UTF-8" & vbCrLf & "Content-Length: " & Text.Encoding.UTF8.GetByteCount(xml) & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & xml
                                     Else
                                         reply = "HTTP/1.1 407 Proxy Authentication Required" & vbCrLf & "Proxy-Authenticate: Basic realm=""proxy""" & vbCrLf & "Content-Length: 0" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
                                     End If
                                     Dim bytes = Text.Encoding.UTF8.GetBytes(reply)
                                     stream.Write(bytes, 0, bytes.Length)
                                 End Using
                             Loop
                         Catch ex As Exception
                             ' the listener was stopped
                         End Try
                     End Sub)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Stop()
        End Sub
    End Class

    ''' <summary>Loads the given app_setting.conf, runs the body, then restores the environment and the shared settings.</summary>
    Private Shared Sub withSettings(ByVal conf As String, ByVal run As Action(Of clsSettingInfoAccessHelper, String))
        Dim helper As New clsSettingInfoAccessHelper()
        Dim before = helper.getFixedMainteAppInfo()
        Dim proxy = helper.getProxyInfo()
        Dim permission = helper.getMainteAppStatusInfo().centerServicePermission
        Dim appData As String = Path.Combine(Path.GetTempPath(), "settings_dialog_" & Process.GetCurrentProcess().Id)
        Dim confPath As String = Path.Combine(appData, "Fusion Splicer Maintenance Tool", "app_setting.conf")
        Directory.CreateDirectory(Path.GetDirectoryName(confPath))
        File.WriteAllText(confPath, "[APP_SETTING]" & vbCrLf & conf)
        Dim configHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", appData)
        Try
            helper.loadIniFile()
            helper.setIdentificationData("39", "39X000000001", "B1", "")
            helper.setFirmwareVersion("1.30")
            run(helper, confPath)
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", configHome)
            helper.setProxyInfo(proxy.proxyEnabled, proxy.proxyUri, proxy.proxyId, proxy.proxyPassword)
            helper.setCaptureDevice(before.captureDevice)
            helper.setCenterServicePermission(permission)
            helper.setCenterServiceConnected(False)
            helper.setBaseUrl_ex(before.baseUrl)
            helper.setMainteAppVersion(before.version)
        End Try
    End Sub

    Private Shared Function ctl(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Runs a button's handler as its click does, closing and collecting the message boxes it shows.</summary>
    Private Shared Function click(ByVal frm As Form, ByVal handler As String) As List(Of String)
        Dim shown As New List(Of String)
        Using answering As New Timer With {.Interval = 100}
            AddHandler answering.Tick, Sub()
                                           For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
                                               shown.Add(CStr(box.GetType().GetField("msgbox_text", Flags).GetValue(box)))
                                               box.Controls.OfType(Of Button)().First().PerformClick()
                                           Next
                                       End Sub
            answering.Start()
            frm.GetType().GetMethod(handler, Flags).Invoke(frm, {frm, EventArgs.Empty})
        End Using
        Return shown
    End Function

    <Fact>
    Public Sub ProxySavedByApplyCarriesTheLoginAndWrongCredentialsShowTheProxyMessage()
        Using peer As New ProxyPeer("user:secret")
            withSettings("BASE_URI=http://maintenance.invalid/" & vbCrLf & "CENTER_SERVICE_PERMISSION=True" & vbCrLf & "PROXY_ENABLED=False" & vbCrLf,
                         Sub(helper, confPath)
                             Using settings As New frmSettings(New frmMainteApp())
                                 ctl(Of CheckBox)(settings, "chkEnableProxyServer").Checked = True
                                 ctl(Of TextBox)(settings, "txtProxyServerAddress").Text = "127.0.0.1"
                                 ctl(Of TextBox)(settings, "txtProxyPort").Text = peer.Port.ToString()
                                 ctl(Of TextBox)(settings, "txtProxyUsername").Text = "user"
                                 ctl(Of TextBox)(settings, "txtProxyPassword").Text = "wrong"
                                 Assert.Equal({resources.GetString("COMMON_MSG_ERR_PROXY_AUTH")}, click(settings, "btnApply_Click"))
                                 Assert.False(helper.getMainteAppStatusInfo().centerServiceConnected)

                                 ctl(Of TextBox)(settings, "txtProxyPassword").Text = "secret"
                                 Assert.Empty(click(settings, "btnApply_Click"))
                                 Assert.True(helper.getMainteAppStatusInfo().centerServiceConnected)
                             End Using
                             Assert.Contains("POST http://maintenance.invalid/coop/SerialLogin HTTP/1.1", peer.RequestLines)
                             Dim conf = File.ReadAllText(confPath)
                             Assert.Contains("PROXY_ENABLED=True", conf)
                             Assert.Contains("PROXY_URI=127.0.0.1:" & peer.Port, conf)
                             ' the next start reads them back, and the dialog shows them
                             helper.setProxyInfo(False, "", "", "")
                             File.WriteAllText(confPath, conf)
                             helper.loadIniFile()
                             Using again As New frmSettings(New frmMainteApp())
                                 Assert.True(ctl(Of CheckBox)(again, "chkEnableProxyServer").Checked)
                                 Assert.Equal(peer.Port.ToString(), ctl(Of TextBox)(again, "txtProxyPort").Text)
                                 Assert.Equal("secret", ctl(Of TextBox)(again, "txtProxyPassword").Text)
                             End Using
                         End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SystemProxyButtonTakesTheHttpEntryOfTheInternetSettings()
        Const keyName As String = "Software\Microsoft\Windows\CurrentVersion\Internet Settings"
        Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(keyName)
            Dim oldServer = key.GetValue("ProxyServer")
            Dim oldEnable = key.GetValue("ProxyEnable")
            Try
                key.SetValue("ProxyServer", "http=proxy.example:3128;https=secure.example:443;")
                key.SetValue("ProxyEnable", 1, Microsoft.Win32.RegistryValueKind.DWord)
                withSettings("PROXY_ENABLED=True" & vbCrLf & "PROXY_URI=old.example:8080" & vbCrLf & "CENTER_SERVICE_PERMISSION=False" & vbCrLf,
                             Sub(helper, confPath)
                                 Using settings As New frmSettings(New frmMainteApp())
                                     Assert.Equal("old.example", ctl(Of TextBox)(settings, "txtProxyServerAddress").Text)
                                     Assert.Empty(click(settings, "btnProxy_Click"))
                                     Assert.Equal("proxy.example", ctl(Of TextBox)(settings, "txtProxyServerAddress").Text)
                                     Assert.Equal("3128", ctl(Of TextBox)(settings, "txtProxyPort").Text)
                                 End Using
                             End Sub)
            Finally
                If oldServer Is Nothing Then key.DeleteValue("ProxyServer", False) Else key.SetValue("ProxyServer", oldServer)
                If oldEnable Is Nothing Then key.DeleteValue("ProxyEnable", False) Else key.SetValue("ProxyEnable", oldEnable)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CaptureDeviceChosenInTheDialogIsReadBackAtTheNextStart()
        withSettings("CAPTURE_DEVICE=Unplugged Camera" & vbCrLf & "CENTER_SERVICE_PERMISSION=False" & vbCrLf,
                     Sub(helper, confPath)
                         Assert.Equal("Unplugged Camera", helper.getFixedMainteAppInfo().captureDevice)
                         Using settings As New frmSettings(New frmMainteApp())
                             Dim device = ctl(Of ComboBox)(settings, "cmbDevice")
                             Assert.Equal("USB Video Device", CStr(device.SelectedItem))
                             click(settings, "btnOk_Click")
                         End Using
                         Assert.Contains("CAPTURE_DEVICE=USB Video Device", File.ReadAllText(confPath))
                         helper.loadIniFile()
                         Assert.Equal("USB Video Device", helper.getFixedMainteAppInfo().captureDevice)
                     End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramVersionAndItsLibraries()
        withSettings("",
                     Sub(helper, confPath)
                         Dim fvi = FileVersionInfo.GetVersionInfo(GetType(frmMainteApp).Assembly.Location)
                         helper.setMainteAppVersion(fvi.FileMajorPart & "." & fvi.FileMinorPart.ToString().PadLeft(3, "0"c))
                         Using about As New frmAbout()
                             Assert.Equal(resources.GetString("ABOUT_FRM_TITLE"), about.Text)
                             Assert.Equal("Version 1.000", ctl(Of Label)(about, "lblVersion").Text)
                             Assert.Contains("DShowLib", ctl(Of Label)(about, "lblLibrary").Text)
                         End Using
                     End Sub)
    End Sub

End Class
