Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports MainteApp
Imports Xunit

''' <summary>
''' The software update page (uctSoftwareUpdate) of the program started as it starts (app_setting.conf,
''' startupAuth online) against the stand-in splicer of a type and a local server peer, the update run
''' by the page's own worker method (firmwareUpdateProcess) with its message boxes answered.
''' </summary>
<Collection("stand-in splicer")>
Public Class SoftwareUpdateTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Private Shared ReadOnly res As New Resources.ResourceManager("MainteApp.Resources", GetType(frmMainteApp).Assembly)

    ''' <summary>The stand-in splicer of one serial number on a socat pty pair, in a folder of its own; keeps the commands it got.</summary>
    Private NotInheritable Class Splicer
        Implements IDisposable
        Public ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "softwareupdate_" & Guid.NewGuid().ToString("N"))
        Public ReadOnly port As String = Path.Combine(folder, "COM7")
        Public ReadOnly commands As New List(Of String)
        Private ReadOnly processes As New List(Of Process)

        Public Sub New(ByVal serialNo As String, Optional ByVal options As String = "")
            Directory.CreateDirectory(folder)
            Dim far As String = Path.Combine(folder, "splicer_end")
            processes.Add(Process.Start(New ProcessStartInfo("socat", "-d pty,raw,echo=0,link=" & port & " pty,raw,echo=0,link=" & far) With {.UseShellExecute = False}))
            Dim sw As Stopwatch = Stopwatch.StartNew()
            While Not (File.Exists(port) AndAlso File.Exists(far)) AndAlso sw.ElapsedMilliseconds < 20000
                Threading.Thread.Sleep(100)
            End While
            Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "splicer.exe")
            Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ --port " & far & " --dir " & Path.Combine(folder, "files") &
                                             " --serial " & serialNo & " " & options) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            processes.Add(p)
            Dim ready As New Threading.ManualResetEvent(False)
            AddHandler p.OutputDataReceived, Sub(sender, e)
                                                 If e.Data Is Nothing Then Return
                                                 If e.Data.StartsWith("splicer ") Then ready.Set()
                                                 If e.Data.StartsWith("<- ") Then SyncLock commands : commands.Add(e.Data.Substring(3)) : End SyncLock
                                             End Sub
            p.BeginOutputReadLine()
            If Not ready.WaitOne(20000) Then Throw New TimeoutException("the stand-in splicer did not start")
        End Sub

        ''' <summary>A value the stand-in keeps in its params.txt.</summary>
        Public Function param(ByVal key As String) As String
            Return File.ReadAllLines(Path.Combine(folder, "files", "params.txt")).Where(Function(l) l.StartsWith(key & "=")) _
                .Select(Function(l) l.Substring(key.Length + 1)).FirstOrDefault()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Call New com_service.clsComFusionSplicer().close()
            For Each p As Process In processes
                ' socat may end by itself between the check and the kill, when its other side closes
                Try
                    If Not p.HasExited Then p.Kill()
                Catch ex As ComponentModel.Win32Exception
                End Try
                p.WaitForExit()
            Next
            Directory.Delete(folder, True)
        End Sub
    End Class

    ''' <summary>
    ''' The server's side: answers each action posted to coop/ (firmware LATEST offered to an older splicer,
    ''' the package at download/firmware.zip and each part file type at download/typefile/NN.zip), serves
    ''' the zips it was given and keeps the posts.
    ''' </summary>
    Private NotInheritable Class Server
        Implements IDisposable
        Public Const LATEST As String = "1.31"
        Private ReadOnly listener As New HttpListener
        Public ReadOnly BaseUrl As String
        Public ReadOnly Posts As New List(Of String)
        Public ReadOnly Files As New Dictionary(Of String, Byte())
        Public outsideSalesArea As String = "0", permission As String = "1", limitCount As String = "3", designTableNumber As String = ""

        Public Sub New()
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            BaseUrl = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
            probe.Stop()
            listener.Prefixes.Add(BaseUrl)
            listener.Start()
            Task.Run(Sub()
                         While listener.IsListening
                             Try
                                 answer(listener.GetContext())
                             Catch ex As Exception When Not listener.IsListening OrElse TypeOf ex Is ObjectDisposedException
                                 Exit While
                             End Try
                         End While
                     End Sub)
        End Sub

        Private Sub answer(ByVal ctx As HttpListenerContext)
            Dim body As String
            Using reader As New StreamReader(ctx.Request.InputStream)
                body = reader.ReadToEnd()
            End Using
            Dim path As String = ctx.Request.Url.AbsolutePath.TrimStart("/"c)
            Dim bytes As Byte() = Nothing
            If path.StartsWith("download/") Then
                If Not Files.TryGetValue(path.Substring(9), bytes) Then ctx.Response.StatusCode = 404 : bytes = {}
            Else
                SyncLock Posts : Posts.Add(body) : End SyncLock
                Dim action As String = path.Substring(path.LastIndexOf("/"c) + 1)
                Dim firmware As String = field(body, "firmwareversion")
                Dim extra As String = ""
                Select Case action
                    Case "GetMaintenanceApplication" : extra = "<islatestmainteapl>1</islatestmainteapl>"
                    Case "GetFirmwareUpdate"
                        extra = "<url>download/firmware.zip</url><mainteaplversionupflg>0</mainteaplversionupflg><updatepermissionflg>" & permission & "</updatepermissionflg><updatelimitcount>" &
                                limitCount & "</updatelimitcount><designtablenumber>" & designTableNumber & "</designtablenumber>"
                    Case "GetFusionSplicerTypeFile" : extra = "<url>download/typefile/" & field(body, "filetype") & ".zip</url>"
                End Select
                Dim older As Boolean = Double.Parse(If(firmware = "", "0", firmware), Globalization.CultureInfo.InvariantCulture) < Double.Parse(LATEST, Globalization.CultureInfo.InvariantCulture)
                bytes = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""UTF-8""?><billion><response><status>0000</status><id>" & action & "</id>" &
                        If(older, "<firmware><islatest>0</islatest><latestversion>" & LATEST & "</latestversion></firmware>", "<firmware><islatest>1</islatest></firmware>") &
                        "<isoutsidesalesarea>" & outsideSalesArea & "</isoutsidesalesarea>" & extra & "</response></billion>")
            End If
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        End Sub

        Private Shared Function field(ByVal xml As String, ByVal name As String) As String
            Dim m As Match = Regex.Match(xml, "<" & name & ">([^<]*)</" & name & ">")
            Return If(m.Success, m.Groups(1).Value.Trim(), "")
        End Function

        ''' <summary>The FirmwareUpdateStatus posts' updatestatus values.</summary>
        Public Function statuses() As List(Of String)
            SyncLock Posts
                Return Posts.Where(Function(p) p.Contains("<id>FirmwareUpdateStatus</id>")).Select(Function(p) field(p, "updatestatus")).ToList()
            End SyncLock
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Close()
        End Sub
    End Class

    Private Shared Function zip(ByVal ParamArray entries As String()) As Byte()
        Using z As New Ionic.Zip.ZipFile, ms As New MemoryStream
            For i As Integer = 0 To entries.Length - 1 Step 2
                z.AddEntry(entries(i), Text.Encoding.ASCII.GetBytes(entries(i + 1)))
            Next
            z.Save(ms)
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>The firmware package every procedure reads from, and the part files of the T400S and the 72C family.</summary>
    Private Shared Sub addPackages(ByVal server As Server)
        Dim ver As String = "VERSION=1.310" & vbCrLf
        server.Files("firmware.zip") = zip("APP.bin", "VERSION=1.31" & vbCrLf, "01.bin", "VERSION=1.31" & vbCrLf, "Update.bin", "update" & vbCrLf,
                                           "SystemDataOld.bin", "system data" & vbCrLf, "SystemDataNew.bin", "system data new" & vbCrLf,
                                           "UpdateList.bin", "[VERSION]" & vbCrLf & "kernel=1.310" & vbCrLf & "RFS=1.310" & vbCrLf & "APP=1.310" & vbCrLf &
                                           "FONT=1.310" & vbCrLf & "u-boot=1.310" & vbCrLf)
        server.Files("typefile/02.zip") = zip("uImage-dtb.imx6s-s4c", ver, "uImage-dtb.imx6dl-billion2", ver)
        server.Files("typefile/03.zip") = zip("rootfs.nand.squashfs", ver, "rootfs.nand.squashfs.img", ver)
        server.Files("typefile/04.zip") = zip("app.ubifs.img", ver)
        server.Files("typefile/05.zip") = zip("fonts.nand.squashfs", ver, "fonts.nand.squashfs.img", ver)
        server.Files("typefile/07.zip") = zip("u-boot.imx", ver)
    End Sub

    Private answering As Windows.Forms.Timer
    Private ReadOnly shown As New List(Of String)
    Private configHome As String

    ''' <summary>Presses the first button (OK) of every message box the page shows, and keeps their texts.</summary>
    Private Sub answerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
            shown.Add(CStr(box.GetType().GetField("msgbox_text", Flags).GetValue(box)))
            box.Controls.OfType(Of Button)().First().PerformClick()
        Next
    End Sub

    ''' <summary>Starts the program online on the splicer (as it starts) and gives its software update page.</summary>
    Private Function openPage(ByVal dev As Splicer, ByVal server As Server, ByVal fsVariant As String, ByVal procedure As Integer, ByRef frm As frmMainteApp) As uctSoftwareUpdate
        Dim appData As String = Path.Combine(dev.folder, "appdata")
        Directory.CreateDirectory(Path.Combine(appData, "Fusion Splicer Maintenance Tool"))
        File.WriteAllText(Path.Combine(appData, "Fusion Splicer Maintenance Tool", "app_setting.conf"),
                          "[APP_SETTING]" & vbCrLf & "BASE_URI=" & server.BaseUrl & vbCrLf & "CENTER_SERVICE_PERMISSION=True" & vbCrLf &
                          "FUSION_SPLICER_VARIANT=" & fsVariant & vbCrLf & "SOFTWARE_UPDATE_PROCEDURE=" & procedure & vbCrLf & "COMMAND_INTERVAL=10" & vbCrLf &
                          "[SERIAL_COM]" & vbCrLf & "PORT_NAME=" & dev.port & vbCrLf)
        configHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", appData)
        Dim helper As New clsSettingInfoAccessHelper()
        helper.setIdentificationData("", "", "", "")
        helper.loadIniFile()
        Directory.CreateDirectory(helper.getFixedMainteAppInfo().tempFolderPath)
        frm = New frmMainteApp()
        Assert.True(New clsStartupAuthLogic().startupAuth(frm))
        frm.discriminateSplicer()
        Assert.NotEqual(IntPtr.Zero, frm.Handle)
        answering = New Windows.Forms.Timer With {.Interval = 200}
        AddHandler answering.Tick, AddressOf answerMessageBoxes
        answering.Start()
        Return DirectCast(GetType(frmMainteApp).GetField("softwareUpdateControl", Flags).GetValue(frm), uctSoftwareUpdate)
    End Function

    Private Sub closePage(ByVal frm As frmMainteApp)
        answering?.Stop()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", configHome)
        common.modUtil.initFusionSplicerType = common.modUtil.FSType.OTHER
        Call New clsSettingInfoAccessHelper().setIdentificationData("", "", "", "")
        Call New clsSettingInfoAccessHelper().setCenterServiceConnected(False)
        Call New com_service.clsComFusionSplicer().close()
        frm?.Dispose()
    End Sub

    ''' <summary>
    ''' The UI thread's context for the worker's completion (Mono's WindowsFormsSynchronizationContext posts
    ''' to the thread that first used it, in a test host some earlier test's thread).
    ''' </summary>
    Private Class FormContext
        Inherits Threading.SynchronizationContext
        Private ReadOnly frm As Form
        Public Sub New(ByVal frm As Form)
            Me.frm = frm
        End Sub
        Public Overrides Sub Post(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
            frm.BeginInvoke(d, state)
        End Sub
    End Class

    ''' <summary>What Update runs on the page's worker: firmwareUpdateProcess; its exception, if any, is returned.</summary>
    Private Shared Function update(ByVal page As uctSoftwareUpdate, ByVal frm As frmMainteApp, ByVal e As DoWorkEventArgs) As Exception
        Try
            GetType(uctSoftwareUpdate).GetMethod("firmwareUpdateProcess", Flags).Invoke(page, New Object() {frm, e})
            Return Nothing
        Catch ex As TargetInvocationException
            Return ex.InnerException
        End Try
    End Function

    ''' <summary>Runs the update of a splicer to the server's firmware and gives the version it reports afterwards.</summary>
    Private Function updateTo(ByVal serialNo As String, ByVal fsVariant As String, ByVal procedure As Integer, ByRef dev As Splicer, ByVal server As Server) As String
        Dim frm As frmMainteApp = Nothing
        addPackages(server)
        dev = New Splicer(serialNo)
        Try
            Dim page As uctSoftwareUpdate = openPage(dev, server, fsVariant, procedure, frm)
            Dim e As New DoWorkEventArgs(Nothing)
            Assert.Null(update(page, frm, e))
            Assert.False(e.Cancel)
            Assert.Equal(res.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_COMPLETE"), shown.Last())
            Assert.Equal(Server.LATEST, New clsSettingInfoAccessHelper().getConnectedFusionSplicerInfo().firmwareVersion)
            Assert.Equal({"1"}, server.statuses())
        Finally
            closePage(frm)
        End Try
        Return dev.param("MM888")
    End Function

    <Fact>
    Public Sub GenericSplicerUpdatesByProcedure0()
        Dim dev As Splicer = Nothing
        Using server As New Server
            Try
                Assert.Equal("1.31", updateTo("39X000000001", "OTHER", 0, dev, server))
                Assert.Equal({"FT0001", "FT0004", "PU00001", "PU00004", "FT040APP.bin", "FT040SystemData.bin", "PO00"},
                             dev.commands.Where(Function(c) Regex.IsMatch(c, "^(FT00|PU|FT04|PO)")).Select(Function(c) If(c.StartsWith("FT00"), c.Substring(0, 6), c)))
            Finally
                dev?.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub GenericSplicerUpdatesByProcedure1AndDeletesTheSentFiles()
        Dim dev As Splicer = Nothing
        Using server As New Server
            Try
                Assert.Equal("1.31", updateTo("39X000000001", "OTHER", 1, dev, server))
                Assert.Equal({"FT0001", "PU00001", "FT04001.bin", "PO00"},
                             dev.commands.Where(Function(c) Regex.IsMatch(c, "^(FT00|PU|FT04|PO)")).Select(Function(c) If(c.StartsWith("FT00"), c.Substring(0, 6), c)))
                Assert.False(File.Exists(Path.Combine(dev.folder, "files", "APP.bin")))
            Finally
                dev?.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub T72CUpdatesItsPartsAndKeepsThemForTheNextUpdate()
        Dim dev As Splicer = Nothing
        Using server As New Server
            Try
                Assert.Equal("1.310", updateTo("73X000000001", "ST_T72C", 0, dev, server))
                Assert.Contains("PU00000", dev.commands)
                Assert.Equal("1.310", dev.param("MM881"))
                Dim backup As String = Path.Combine(dev.folder, "appdata", "Fusion Splicer Maintenance Tool", "update", "73")
                Assert.True(File.Exists(Path.Combine(backup, "UpdateList.bin")))
                Assert.True(File.Exists(Path.Combine(backup, "04", "billion")))
            Finally
                dev?.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub T400SUpdatesItsParts()
        Dim dev As Splicer = Nothing
        Using server As New Server
            Try
                Assert.Equal("1.310", updateTo("72X000000001", "ST_U7C", 0, dev, server))
                Assert.Contains("MM51", dev.commands)
                Assert.Contains("PU00000", dev.commands)
                Assert.True(File.Exists(Path.Combine(dev.folder, "files", "system_data", "Update.bin")))
            Finally
                dev?.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub OutsideTheSalesAreaWithoutPermissionIsRefusedWithStatus2()
        Dim frm As frmMainteApp = Nothing
        Using server As New Server With {.permission = "0", .limitCount = "0"}, dev As New Splicer("39X000000001")
            addPackages(server)
            Try
                Dim page As uctSoftwareUpdate = openPage(dev, server, "OTHER", 0, frm)
                ' (At start-up the program tells of the sales area on its splash form, which a test has not.)
                server.outsideSalesArea = "1"
                Dim e As New DoWorkEventArgs(Nothing)
                Assert.Null(update(page, frm, e))
                Assert.True(e.Cancel)
                Assert.Equal(res.GetString("SOFTWAREUPDATE_MSG_INFO_OUTSIDE_UPDATE_DISABLED"), shown.Last())
                Assert.Equal({"2"}, server.statuses())
                Assert.DoesNotContain(dev.commands, Function(c) Regex.IsMatch(c, "^(FT00|FT10|FT90|PU|PO)"))
                Assert.Equal("1.30", New clsSettingInfoAccessHelper().getConnectedFusionSplicerInfo().firmwareVersion)
            Finally
                closePage(frm)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub FailedDownloadGivesTheDownloadMessage()
        Dim frm As frmMainteApp = Nothing
        Using server As New Server, dev As New Splicer("39X000000001")
            Try
                Dim page As uctSoftwareUpdate = openPage(dev, server, "OTHER", 0, frm)
                Dim ex As Exception = update(page, frm, New DoWorkEventArgs(Nothing))
                Assert.IsType(Of clsMainteAppException)(ex)
                Assert.Equal(res.GetString("SOFTWAREUPDATE_MSG_ERR_UPDATE_DOWNLOAD"), ex.Message)
                Assert.Empty(server.statuses())
            Finally
                closePage(frm)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AnUpdateFailingAfterTheResetShowsItsMessageAndPowersTheSplicerOff()
        Dim frm As frmMainteApp = Nothing
        Dim outer As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Using server As New Server, dev As New Splicer("39X000000001", "--error PU00001")
            addPackages(server)
            Try
                Dim page As uctSoftwareUpdate = openPage(dev, server, "OTHER", 0, frm)
                Threading.SynchronizationContext.SetSynchronizationContext(New FormContext(frm))
                Dim button As Button = DirectCast(GetType(uctSoftwareUpdate).GetProperty("btnUpdate", Flags).GetValue(page, Nothing), Button)
                button.PerformClick()
                Dim sw As Stopwatch = Stopwatch.StartNew()
                While Not (button.Enabled AndAlso dev.commands.Contains("PO00")) AndAlso sw.ElapsedMilliseconds < 60000
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                End While
                Assert.Equal(res.GetString("COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE_COMMAND"), shown.Last())
                Assert.Equal({"FT9001", "PU00001", "PO00"}, dev.commands.Where(Function(c) Regex.IsMatch(c, "^(FT90|PU|PO)")))
                Assert.True(button.Enabled)
                Assert.Empty(server.statuses())
            Finally
                Threading.SynchronizationContext.SetSynchronizationContext(outer)
                closePage(frm)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub OpeningThePageWritesTheParametersOfItsDesignTable()
        Dim frm As frmMainteApp = Nothing
        Using server As New Server With {.designTableNumber = "FDS1124015051"}, dev As New Splicer("09X000000001")
            Try
                Dim page As uctSoftwareUpdate = openPage(dev, server, "OTHER", 0, frm)
                page.showProcess()
                Assert.Empty(shown)
                Assert.Equal("0005", dev.param("SC01:00229"))
                Assert.Equal("2000", dev.param("SC01:04829"))
                Assert.Equal("0001", dev.param("SP:0351"))
                Assert.Equal("MM931", dev.commands.Last())
            Finally
                closePage(frm)
            End Try
        End Using
    End Sub

End Class
