Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports MainteApp
Imports Xunit

''' <summary>
''' Remote support (uctMonitorRemote with clsRemoteControlLogic, clsRemoteControlLogic_T72 on the 72C family):
''' the program started the way it starts (app_setting.conf, startupAuth) on the stand-in splicer, its
''' remote-control steps run against a local HTTP peer playing the center server's operator.
''' </summary>
<Collection("stand-in splicer")>
Public Class RemoteSupportTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Private Shared ReadOnly texts As New Resources.ResourceManager("MainteApp.Resources", GetType(frmMainteApp).Assembly)

    ''' <summary>The stand-in splicer with another serial, in a folder of its own.</summary>
    Private Class TypedSplicer
        Inherits SplicerOnPty
        Public Sub New(ByVal serialNo As String)
            MyBase.New(serialNo, folderPrefix:="remote_")
        End Sub
    End Class

    ''' <summary>A local HTTP peer that answers each action (the last part of the path) with status
    ''' 0000, or another status, and the elements the test gives for it; keeps the actions and requests.</summary>
    Private NotInheritable Class ActionPeer
        Implements IDisposable
        Private ReadOnly listener As New HttpListener
        Public ReadOnly BaseUrl As String
        Public ReadOnly Requests As New List(Of KeyValuePair(Of String, String))
        ''' <summary>action -> replies in turn (the last one repeats): "status|elements" or "elements"</summary>
        Public ReadOnly Replies As New Dictionary(Of String, Queue(Of String))

        Public Sub New()
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            BaseUrl = "http://127.0.0.1:" & port & "/"
            listener.Prefixes.Add(BaseUrl)
            listener.Start()
            Dim t As New Threading.Thread(AddressOf serve) With {.IsBackground = True}
            t.Start()
        End Sub

        Public Sub answer(ByVal action As String, ByVal ParamArray replies As String())
            SyncLock Requests
                Me.Replies(action) = New Queue(Of String)(replies)
            End SyncLock
        End Sub

        Private Sub serve()
            Try
                While True
                    Dim ctx = listener.GetContext()
                    Dim body As String
                    Using ms As New MemoryStream
                        ctx.Request.InputStream.CopyTo(ms)
                        body = Text.Encoding.UTF8.GetString(ms.ToArray())
                    End Using
                    Dim action As String = ctx.Request.Url.AbsolutePath.Split("/"c).Last()
                    Dim reply As String = ""
                    SyncLock Requests
                        Requests.Add(New KeyValuePair(Of String, String)(action, body))
                        Dim q As Queue(Of String) = Nothing
                        If Replies.TryGetValue(action, q) AndAlso q.Count > 0 Then reply = If(q.Count > 1, q.Dequeue(), q.Peek())
                    End SyncLock
                    Dim status As String = "0000"
                    If reply.Contains("|") Then status = reply.Split("|"c)(0) : reply = reply.Substring(reply.IndexOf("|"c) + 1)
                    Dim bytes = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""UTF-8""?><billion><response><status>" & status &
                        "</status><id>" & action & "</id><firmware><islatest>1</islatest></firmware>" & reply & "</response></billion>")
                    ctx.Response.ContentType = "text/xml; charset=UTF-8"
                    ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                    ctx.Response.Close()
                End While
            Catch ex As Exception When TypeOf ex Is HttpListenerException OrElse TypeOf ex Is ObjectDisposedException
            End Try
        End Sub

        Public Function actions() As String()
            SyncLock Requests
                Return Requests.Select(Function(r) r.Key).Where(Function(a) a <> "ClientCapture").ToArray()
            End SyncLock
        End Function

        Public Function bodies(ByVal action As String) As String()
            SyncLock Requests
                Return Requests.Where(Function(r) r.Key = action).Select(Function(r) r.Value).ToArray()
            End SyncLock
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Close()
        End Sub
    End Class

    Private Const Intervals As String = "<pollinginterval>100</pollinginterval><captureinterval>100</captureinterval><imagequality>30</imagequality>"

    ''' <summary>Runs body on the program's main form started (offline) on a stand-in splicer of that serial, with
    ''' BASE_URI at a new peer and the user's permission to use the center service standing; then ends it all.</summary>
    Private Shared Sub inSession(ByVal serialNo As String, ByVal fsVariant As String, ByVal body As Action(Of frmMainteApp, ActionPeer))
        Using splicer As New TypedSplicer(serialNo), peer As New ActionPeer()
            Dim frm As frmMainteApp = StartProgram(splicer, fsVariant, "BASE_URI=" & peer.BaseUrl)
            Dim helper As New clsSettingInfoAccessHelper()
            helper.setCenterServicePermission(True)
            helper.setCenterServiceConnected(False)
            Try
                body(frm, peer)
            Finally
                ' The answering timer would otherwise go on closing the next tests' message boxes.
                boxTimer?.Dispose()
                boxTimer = Nothing
                EndProgram(frm)
            End Try
        End Using
    End Sub

    Private Shared Function page(ByVal frm As frmMainteApp) As uctMonitorRemote
        Return DirectCast(GetType(frmMainteApp).GetField("monitorRemoteControl", Flags).GetValue(frm), uctMonitorRemote)
    End Function

    ''' <summary>The page's logic for the connected model, as the page picks it.</summary>
    Private Shared Function logic(ByVal frm As frmMainteApp) As clsRemoteControlLogic
        Return DirectCast(GetType(uctMonitorRemote).GetField(If(frm.is72C, "remoteControlLogic_t72", "remoteControlLogic"), Flags).GetValue(page(frm)), clsRemoteControlLogic)
    End Function

    Private Shared Function run(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Try
            Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    Private Shared boxTimer As Timer

    ''' <summary>Answers every message box shown on this thread with its default button, as a user who
    ''' reads it and clicks OK; keeps their texts.</summary>
    Private Shared Function answerMessageBoxes() As List(Of String)
        Dim shown As New List(Of String)
        boxTimer?.Dispose()
        Dim timer As New Timer With {.Interval = 200}
        boxTimer = timer
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name.Contains("MessageBox")).ToList()
                    shown.Add(String.Join(" ", box.GetType().GetFields(Flags).Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(box)))))
                    box.DialogResult = DialogResult.OK
                    box.Close()
                Next
            End Sub
        timer.Start()
        Return shown
    End Function

    Public Shared ReadOnly Models As New TheoryData(Of String, String) From {{"39X000000125", "OTHER"}, {"73X000000125", "ST_T72C"}}

    <Theory>
    <MemberData(NameOf(Models))>
    Public Sub WaitingLogsInThenPollsTheStatus(ByVal serialNo As String, ByVal fsVariant As String)
        inSession(serialNo, fsVariant,
            Sub(frm, peer)
                Try
                    peer.answer("GetRemoteControlStatus", "<rcstatus>9</rcstatus><startinterval>10000</startinterval>" & Intervals)
                    run(page(frm), "remoteControlProcess", frm)

                    Assert.Equal({"SerialLogin", "GetRemoteControlStatus"}, peer.actions())
                    Assert.True(DirectCast(GetType(uctMonitorRemote).GetProperty("timRemoteControl", Flags).GetValue(page(frm), Nothing), Timer).Enabled)
                Finally
                    page(frm).hideProcess()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub PollThatTurnsToDenyStopsPolling()
        inSession("39X000000125", "OTHER",
            Sub(frm, peer)
                Dim timer As Timer = DirectCast(GetType(uctMonitorRemote).GetProperty("timRemoteControl", Flags).GetValue(page(frm), Nothing), Timer)
                Try
                    peer.answer("GetRemoteControlStatus", "<rcstatus>9</rcstatus><startinterval>10000</startinterval>" & Intervals)
                    Call New clsSettingInfoAccessHelper().setCenterServicePermission(False)
                    answerMessageBoxes()
                    timer.Start()
                    run(page(frm), "timRemoteControl_Tick", timer, EventArgs.Empty)

                    Assert.True(DirectCast(GetType(uctMonitorRemote).GetProperty("radDeny", Flags).GetValue(page(frm), Nothing), RadioButton).Checked)
                    Assert.False(timer.Enabled)
                Finally
                    Call New clsSettingInfoAccessHelper().setCenterServicePermission(True)
                    page(frm).hideProcess()
                End Try
            End Sub)
    End Sub

    <Theory>
    <MemberData(NameOf(Models))>
    Public Sub StartIsAcceptedThenMaintenanceBegins(ByVal serialNo As String, ByVal fsVariant As String)
        inSession(serialNo, fsVariant,
            Sub(frm, peer)
                peer.answer("RemoteControl", "<remotecontrolres>1</remotecontrolres>" & Intervals)
                answerMessageBoxes()
                run(logic(frm), "remoteControlStart", frm)

                Assert.Equal({"RemoteControl", "MaintenanceStatus"}, peer.actions())
                Assert.Contains("<remotecontrolreq>1</remotecontrolreq>", peer.bodies("RemoteControl")(0))
                Assert.Contains("<maintenancestatus>1</maintenancestatus>", peer.bodies("MaintenanceStatus")(0))
            End Sub)
    End Sub

    ''' <summary>One polling cycle of the session with the operator's command queued.</summary>
    Private Shared Function poll(ByVal frm As frmMainteApp, ByVal peer As ActionPeer, ByVal commandText As String) As Boolean
        peer.answer("GetRemoteControlStatus", "<rcstatus>0</rcstatus><startinterval>10000</startinterval>" & Intervals)
        peer.answer("RemoteControl", "<remotecontrolres>0</remotecontrolres><commandtext>" & commandText & "</commandtext>" & Intervals)
        Return CBool(run(logic(frm), "remoteCotrolMain", frm))
    End Function

    <Theory>
    <MemberData(NameOf(Models))>
    Public Sub SingleCommandRepliesByClientInfoMessage(ByVal serialNo As String, ByVal fsVariant As String)
        inSession(serialNo, fsVariant,
            Sub(frm, peer)
                Assert.True(poll(frm, peer, " MM888"))

                Assert.Equal({"GetRemoteControlStatus", "RemoteControl", "ClientInfoMessage"}, peer.actions())
                Assert.Contains("MM888E1.30", peer.bodies("ClientInfoMessage")(0))
            End Sub)
    End Sub

    <Theory>
    <MemberData(NameOf(Models))>
    Public Sub CommandSetEndsWithPopupMessage(ByVal serialNo As String, ByVal fsVariant As String)
        inSession(serialNo, fsVariant,
            Sub(frm, peer)
                Dim shown As List(Of String) = answerMessageBoxes()
                Assert.True(poll(frm, peer, "@FUSION_SPLICE"))

                Assert.Contains(texts.GetString("REMOTE_MSG_INFO_COMMANDSET_SET_FIBER"), String.Join(vbLf, shown))
                Assert.Contains("ClientInfoMessage", peer.actions())
                Dim popup As String = peer.bodies("ClientInfoPopupMessage").Single()
                Assert.Contains("dB", popup)
            End Sub)
    End Sub

    <Theory>
    <MemberData(NameOf(Models))>
    Public Sub LuminanceJobRegistersItsData(ByVal serialNo As String, ByVal fsVariant As String)
        inSession(serialNo, fsVariant,
            Sub(frm, peer)
                Assert.True(poll(frm, peer, "LMM180,MM09105240"))

                Dim lines As String() = peer.bodies("LuminanceDataRegist").Single().Split(ChrW(10))
                Assert.Contains("LUMINANCE_DATA", lines(0))
                Assert.Equal("0", lines(1))
            End Sub)
    End Sub

    <Theory>
    <MemberData(NameOf(Models))>
    Public Sub EndFromTheServerClosesTheSession(ByVal serialNo As String, ByVal fsVariant As String)
        inSession(serialNo, fsVariant,
            Sub(frm, peer)
                peer.answer("GetRemoteControlStatus", "<rcstatus>0</rcstatus><startinterval>10000</startinterval>" & Intervals)
                peer.answer("RemoteControl", "<remotecontrolres>1</remotecontrolres>" & Intervals, "<remotecontrolres>2</remotecontrolres>" & Intervals)
                Dim shown As List(Of String) = answerMessageBoxes()
                run(logic(frm), "remoteControlMainLoop", frm)

                Assert.Contains(texts.GetString("REMOTE_MSG_INFO_TERMINATED"), String.Join(vbLf, shown))
                Assert.Equal(texts.GetString("REMOTE_MSG_INFO_STATUS_MISMATCH"), DirectCast(GetType(uctMonitorRemote).GetProperty("lblRemoteControlStatus", Flags).GetValue(page(frm), Nothing), Label).Text)
                Assert.Equal({"RemoteControl", "MaintenanceStatus", "GetRemoteControlStatus", "RemoteControl"}, peer.actions())
            End Sub)
    End Sub

    <Theory>
    <InlineData("9", "REMOTE_MSG_ERR_REMOTE_CONTROL_MISMATCH")>
    <InlineData("1003|", "REMOTE_MSG_ERR_REMOTE_CONTROL_CONNECTION_OVER")>
    Public Sub RefusedStartShowsTheReason(ByVal reply As String, ByVal message As String)
        inSession("39X000000125", "OTHER",
            Sub(frm, peer)
                peer.answer("RemoteControl", If(reply.EndsWith("|"), reply, "") & "<remotecontrolres>" & reply.TrimEnd("|"c) & "</remotecontrolres>" & Intervals)
                Dim ex = Assert.Throws(Of clsMainteAppException)(Sub() run(logic(frm), "remoteControlStart", frm))
                Assert.Equal(texts.GetString(message), ex.Message)
            End Sub)
    End Sub

    <Fact>
    Public Sub CaptureButtonShowsTheCameraSnapshot()
        inSession("39X000000125", "OTHER",
            Sub(frm, peer)
                Dim dShow As clsDShowLibLogic = clsDShowLibLogic.getInstance()
                Try
                    run(logic(frm), "startCameraCapture", frm)
                    Threading.Thread.Sleep(1000)
                    run(page(frm), "btnSnap_Click", Nothing, EventArgs.Empty)

                    Using snap As frmCameraSnap = Application.OpenForms.OfType(Of frmCameraSnap).Single()
                        Dim image = DirectCast(DirectCast(GetType(frmCameraSnap).GetProperty("pbxSnap", Flags).GetValue(snap, Nothing), PictureBox).Image, Bitmap)
                        ' The stand-in camera's frame: colour bars, white then yellow first, over a dark band.
                        Assert.Equal(Color.White.ToArgb(), image.GetPixel(0, 0).ToArgb())
                        Assert.Equal(Color.FromArgb(255, 255, 0).ToArgb(), image.GetPixel(image.Width * 3 \ 16, 0).ToArgb())
                        Assert.Equal(Color.FromArgb(40, 40, 40).ToArgb(), image.GetPixel(0, image.Height - 1).ToArgb())
                    End Using
                Finally
                    dShow.stopCapture(frm)
                    dShow.removeVideoRendererOwner(DirectCast(GetType(uctMonitorRemote).GetProperty("pnlSplicerCapture", Flags).GetValue(page(frm), Nothing), Control))
                End Try
            End Sub)
    End Sub

End Class
