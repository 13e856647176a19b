Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports MainteApp
Imports Xunit

''' <summary>
''' The application page (uctApplication) of the program, started the way the program starts
''' (settings from app_setting.conf, startupAuth) against the stand-in splicer, with the server
''' a local peer (RemoteServiceTests.LocalPeer) that the page reaches once the centre service is on.
''' </summary>
<Collection("stand-in splicer")>
Public Class ApplicationTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Private Shared ReadOnly texts As New Resources.ResourceManager("MainteApp.Resources", GetType(frmMainteApp).Assembly)

    ''' <summary>The stand-in splicer with another serial and options, in a folder of its own.</summary>
    Private Class TypedSplicer
        Inherits SplicerOnPty
        Public Sub New(ByVal serialNo As String, Optional ByVal options As String = "--busy MM999 --error XX")
            MyBase.New(serialNo, options, "appl_")
        End Sub

        ''' <summary>A value the stand-in keeps in its params.txt.</summary>
        Public Function param(ByVal key As String) As String
            Return File.ReadAllLines(Path.Combine(folder, "files", "params.txt")).Single(Function(l) l.StartsWith(key & "=")).Substring(key.Length + 1)
        End Function
    End Class

    Private oldBaseUrl As String
    Private configHome As String
    Private ReadOnly shown As New List(Of String)
    Private WithEvents answering As New Timer With {.Interval = 200}

    ''' <summary>Answers every message box as a user who reads it and clicks Yes or OK; keeps their texts.</summary>
    Private Sub answerMessageBoxes() Handles answering.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
            shown.Add(CStr(box.GetType().GetField("msgbox_text", Flags).GetValue(box)))
            Dim buttons = box.Controls.OfType(Of Button)()
            Dim button As Button = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes"), buttons.First())
            button.PerformClick()
        Next
    End Sub

    ''' <summary>Starts the program's main form on the splicer offline, then turns the centre service on
    ''' at the peer (as an online start does) and gives the application page.</summary>
    Private Function startPage(ByVal splicer As SplicerOnPty, ByVal fsVariant As String, ByVal peer As RemoteServiceTests.LocalPeer) As uctApplication
        Dim appData As String = Path.Combine(splicer.folder, "appdata")
        Directory.CreateDirectory(Path.Combine(appData, "Fusion Splicer Maintenance Tool"))
        File.WriteAllText(Path.Combine(appData, "Fusion Splicer Maintenance Tool", "app_setting.conf"),
                          "[APP_SETTING]" & vbCrLf & "CENTER_SERVICE_PERMISSION=False" & vbCrLf & "AUTO_MODE=False" & vbCrLf & "FUSION_SPLICER_VARIANT=" & fsVariant & vbCrLf &
                          "[SERIAL_COM]" & vbCrLf & "PORT_NAME=" & splicer.setting.portName & vbCrLf)
        configHome = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", appData)
        Dim helper As New clsSettingInfoAccessHelper()
        oldBaseUrl = helper.getFixedMainteAppInfo().baseUrl
        ' A program starts knowing no splicer; one test process runs several.
        helper.setIdentificationData("", "", "", "")
        helper.loadIniFile()
        Directory.CreateDirectory(helper.getFixedMainteAppInfo().tempFolderPath)
        Dim frm As New frmMainteApp()
        Assert.True(New clsStartupAuthLogic().startupAuth(frm))
        ' What the form's Load does for the connected type: the upload group and whether logs go too.
        For Each stage As String In {"initControl", "limitFunction"}
            GetType(frmMainteApp).GetMethod(stage, Flags).Invoke(frm, Nothing)
        Next
        helper.setBaseUrl_ex(peer.BaseUrl)
        helper.setCenterServicePermission(True)
        helper.setCenterServiceConnected(True)
        answering.Start()
        Return DirectCast(GetType(frmMainteApp).GetField("applicationControl", Flags).GetValue(frm), uctApplication)
    End Function

    Private Sub closeAll(ByVal page As uctApplication)
        answering.Stop()
        Dim helper As New clsSettingInfoAccessHelper()
        helper.setCenterServicePermission(False)
        helper.setCenterServiceConnected(False)
        helper.setBaseUrl_ex(oldBaseUrl)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", configHome)
        common.modUtil.initFusionSplicerType = common.modUtil.FSType.OTHER
        Call New com_service.clsComFusionSplicer().close()
        page.FindForm()?.Dispose()
    End Sub

    ''' <summary>Clicks the page's button and waits, as the user does, until its worker has finished.</summary>
    Private Shared Sub clickAndWait(ByVal page As uctApplication, ByVal handler As String, ByVal worker As String)
        GetType(uctApplication).GetMethod(handler, Flags).Invoke(page, {Nothing, EventArgs.Empty})
        Dim bgw As BackgroundWorker = DirectCast(GetType(uctApplication).GetField(worker, Flags)?.GetValue(page), BackgroundWorker)
        If bgw Is Nothing Then bgw = DirectCast(GetType(uctApplication).GetProperty(worker, Flags).GetValue(page, Nothing), BackgroundWorker)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While bgw.IsBusy AndAlso sw.ElapsedMilliseconds < 60000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.False(bgw.IsBusy)
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>The file part of the n-th post: its file name and content (Latin-1, so bytes stay bytes).</summary>
    Private Shared Function posted(ByVal peer As RemoteServiceTests.LocalPeer, ByVal n As Integer) As String
        Return Encoding.GetEncoding("iso-8859-1").GetString(peer.Bodies(n))
    End Function

    Private Shared Function zipEntries(ByVal body As String) As String()
        Dim start As Integer = body.IndexOf("PK" & Chr(3) & Chr(4))
        Dim bytes As Byte() = Encoding.GetEncoding("iso-8859-1").GetBytes(body.Substring(start))
        Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(New MemoryStream(bytes))
            Return zip.Entries.Select(Function(en) en.FileName).ToArray()
        End Using
    End Function

    ''' <summary>A user's click on a check box: it toggles and raises Click.</summary>
    Private Shared Sub click(ByVal box As Object)
        GetType(Control).GetMethod("OnClick", Flags).Invoke(box, {EventArgs.Empty})
    End Sub

    Private Shared Function replies(ByVal count As Integer) As String()
        Return Enumerable.Repeat(RemoteServiceTests.Reply("ClientInfo", "0000", ""), count).ToArray()
    End Function

    <Fact>
    Public Sub UploadAllSendsSettingsSpliceDataErrorLogAndImages()
        Using splicer As New TypedSplicer("39X000000126"), peer As New RemoteServiceTests.LocalPeer(replies(8))
            Dim page As uctApplication = startPage(splicer, "OTHER", peer)
            Try
                clickAndWait(page, "btnUploadAllInfo_Click", "bgwUpload")
                Assert.Equal(texts.GetString("APPLICATION_MSG_INFO_UPLOAD_ALL_INFO_COMPLETE"), shown.Last())
                Assert.Equal(Enumerable.Repeat("/coop/ClientInfo", 4), peer.Paths)
                Assert.Contains("spliceprogramPlus.csv", posted(peer, 0))
                Assert.Contains("SM AUTO", posted(peer, 0))
                Assert.Contains(vbLf & Today.ToString("dd/MM/yyyy") & ",10:00,Normal,100,SM AUTO,", posted(peer, 1).Replace(vbCr, ""))
                Assert.Contains(vbLf & "02/01/2024 10:07:05,1081" & vbLf & "03/01/2024 11:20:41,2010" & vbLf, posted(peer, 2).Replace(vbCr, ""))
                Assert.Contains("Images.zip", posted(peer, 3))
                Assert.NotEmpty(zipEntries(posted(peer, 3)).Where(Function(n) n.EndsWith(".jpg")))
                ' A log without a line of data: the upload goes on without entries.
                File.WriteAllText(Path.Combine(splicer.folder, "files", "spliceerrlog.bin"), vbCrLf)
                clickAndWait(page, "btnUploadAllInfo_Click", "bgwUpload")
                Assert.Equal(texts.GetString("APPLICATION_MSG_INFO_UPLOAD_ALL_INFO_COMPLETE"), shown.Last())
                Assert.Equal(8, peer.Paths.Count)
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub UploadAllOfThe72CSendsItsFilesImagesAndLogs()
        Using splicer As New TypedSplicer("73X000000126"), peer As New RemoteServiceTests.LocalPeer(replies(5))
            Dim page As uctApplication = startPage(splicer, "ST_T72C", peer)
            Try
                clickAndWait(page, "btnUploadAllInfo_T72_Z2C_Click", "bgwUpload_T72C_Z2C")
                Assert.Equal(texts.GetString("APPLICATION_MSG_INFO_UPLOAD_ALL_INFO_COMPLETE"), shown.Last())
                Assert.Equal(5, peer.Paths.Count)
                Dim files As String = Path.Combine(splicer.folder, "files")
                Assert.Contains(File.ReadAllText(Path.Combine(files, "SpliceProgramPlus.csv"), Encoding.GetEncoding("iso-8859-1")), posted(peer, 0))
                Assert.Contains(File.ReadAllText(Path.Combine(files, "splicedataPlus.csv"), Encoding.GetEncoding("iso-8859-1")), posted(peer, 1))
                Assert.Contains(vbLf & "02/01/2024 10:07:05,1081" & vbLf, posted(peer, 2).Replace(vbCr, ""))
                Assert.Contains("Images.zip", posted(peer, 3))
                Assert.Equal(Directory.GetFiles(Path.Combine(files, "splice_cap"), "*.jpg", SearchOption.AllDirectories).Length, zipEntries(posted(peer, 3)).Length)
                Assert.Contains("logs.zip", posted(peer, 4))
                Assert.Contains("splice.log", zipEntries(posted(peer, 4)))
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub T72MPlusBelow104StartsWithoutSettingsAndConnectionHistory()
        Using splicer As New TypedSplicer("AH0000000126", "--busy MM999 --error XX --firmware 1.02"), peer As New RemoteServiceTests.LocalPeer(replies(0))
            Dim page As uctApplication = startPage(splicer, "ST_T72C", peer)
            Try
                Dim menu As TreeView = DirectCast(GetType(frmMainteApp).GetProperty("trvSidemenu", Flags).GetValue(page.FindForm(), Nothing), TreeView)
                Assert.True(menu.Nodes.ContainsKey("nodErrorLog"))
                Assert.False(menu.Nodes.ContainsKey("nodSplicerSettings") OrElse menu.Nodes.ContainsKey("nodConnectionHistory"))
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub UploadOnABusySplicerShowsTheBusyMessageAndSendsNothing()
        Using splicer As New TypedSplicer("39X000000126", "--busy FT01015"), peer As New RemoteServiceTests.LocalPeer(replies(4))
            Dim page As uctApplication = startPage(splicer, "OTHER", peer)
            Try
                clickAndWait(page, "btnUploadAllInfo_Click", "bgwUpload")
                Assert.Equal(texts.GetString("COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY"), shown.Last())
                Assert.Empty(peer.Paths)
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TimeSyncSetsTheSplicerClockToTheServerTimeThenThePcTime()
        Using splicer As New TypedSplicer("39X000000126"), peer As New RemoteServiceTests.LocalPeer(RemoteServiceTests.Reply("", "0000", ""))
            Dim page As uctApplication = startPage(splicer, "OTHER", peer)
            Try
                GetType(uctApplication).GetMethod("btnTimeSync_Click", Flags).Invoke(page, {Nothing, EventArgs.Empty})
                Assert.Equal(texts.GetString("COMMAND_MSG_INFO_SPLICER_SYNC_SUCCESS"), shown.Last())
                Dim serverTime As Date = Date.Parse(DirectCast(GetType(uctApplication).GetProperty("lblServerDateTime", Flags).GetValue(page, Nothing), Label).Text)
                Assert.Equal(serverTime.ToString("yyyy/MM/dd HH:mm"), splicer.param("clock:MM60").Substring(0, 16))
                Assert.InRange(Date.Parse(splicer.param("clock:UD00")), Now.AddMinutes(-2), Now)
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DenyPermitAndAutoSyncAreReadAtTheNextStart()
        Using splicer As New TypedSplicer("39X000000126"), peer As New RemoteServiceTests.LocalPeer()
            Dim page As uctApplication = startPage(splicer, "OTHER", peer)
            Try
                Dim control = Function(name As String) GetType(uctApplication).GetProperty(name, Flags).GetValue(page, Nothing)
                Dim helper As New clsSettingInfoAccessHelper()
                DirectCast(control("radPermit"), RadioButton).PerformClick()
                click(control("chkAutoMode"))
                helper.loadIniFile()
                Assert.True(helper.getMainteAppStatusInfo().centerServicePermission)
                Assert.True(helper.getMainteAppStatusInfo().syncTimeAutoMode)

                DirectCast(control("radDeny"), RadioButton).PerformClick()
                click(control("chkAutoMode"))
                helper.loadIniFile()
                Assert.False(helper.getMainteAppStatusInfo().centerServicePermission)
                Assert.False(helper.getMainteAppStatusInfo().syncTimeAutoMode)
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

End Class
