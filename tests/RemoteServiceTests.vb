Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Xml
Imports remote_service
Imports Xunit

Public Class RemoteServiceTests

    ''' <summary>A local HTTP peer on 127.0.0.1: answers each request with the next reply and keeps what it got.</summary>
    Friend NotInheritable Class LocalPeer
        Implements IDisposable
        Private ReadOnly listener As New HttpListener
        Public ReadOnly BaseUrl As String
        Public ReadOnly Paths As New List(Of String)
        Public ReadOnly ContentTypes As New List(Of String)
        Public ReadOnly Bodies As New List(Of Byte())

        Public Sub New(ParamArray replies As String())
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            BaseUrl = "http://127.0.0.1:" & port & "/"
            listener.Prefixes.Add(BaseUrl)
            listener.Start()
            Task.Run(Sub()
                         For Each answer In replies
                             Dim ctx = listener.GetContext()
                             Using ms As New MemoryStream
                                 ctx.Request.InputStream.CopyTo(ms)
                                 Bodies.Add(ms.ToArray())
                             End Using
                             Paths.Add(ctx.Request.Url.AbsolutePath)
                             ContentTypes.Add(ctx.Request.ContentType)
                             Dim bytes = Text.Encoding.UTF8.GetBytes(answer)
                             ctx.Response.ContentType = "text/xml; charset=UTF-8"
                             ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                             ctx.Response.Close()
                         Next
                     End Sub)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Close()
        End Sub
    End Class

    Friend Shared Function Reply(id As String, status As String, body As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?><billion><response><status>" & status & "</status><id>" & id &
               "</id><firmware><islatest>1</islatest></firmware>" & body & "</response></billion>"
    End Function

    Private Shared Function NewModel(req As String) As clsRemoteControlModel
        Return New clsRemoteControlModel With {.bid = "B1", .serialNo = "73X000000123", .fusionSplicerType = "73",
                                               .nowFirmwareVersion = "1.10", .remoteControlReq = req}
    End Function

    <Fact>
    Public Sub RemoteControlPostsRequestXmlAndFillsModelFromReply()
        Dim file = Text.Encoding.ASCII.GetBytes("SET1")
        Using peer As New LocalPeer(Reply("RemoteControl", "0000",
                "<remotecontrolres>0</remotecontrolres><commandtext>@SET1 /R</commandtext>" &
                "<commandfilename>set1.txt</commandfilename><commandfiledata>" & Convert.ToBase64String(file) & "</commandfiledata>" &
                "<servermessage>hello &amp; bye</servermessage><pollinginterval>3000</pollinginterval><imagequality>80</imagequality>"))
            Dim model = NewModel("0")

            Assert.True(New clsRemoteControlService().sendHttp(peer.BaseUrl & "coop/", model))

            Assert.Equal("/coop/RemoteControl", peer.Paths(0))
            Dim req As New XmlDocument
            req.LoadXml(Text.Encoding.UTF8.GetString(peer.Bodies(0)))
            Assert.Equal("RemoteControl", req.SelectSingleNode("/billion/request/id").InnerText)
            Assert.Equal("73X000000123", req.SelectSingleNode("/billion/request/serialno").InnerText)
            Assert.Equal("0", req.SelectSingleNode("/billion/request/remotecontrol/remotecontrolreq").InnerText)

            Assert.Equal("0", model.remoteControlRes)
            Assert.Equal("@SET1 /R", model.commandText)
            Assert.Equal("set1.txt", model.commandFileName)
            Assert.Equal(file, model.commandFileData)
            Assert.Equal("hello & bye", model.serverMessage)
            Assert.Equal(3000, model.pollingInterval)
            Assert.Equal(80, model.imageQuality)
        End Using
    End Sub

    <Fact>
    Public Sub RemoteControlRejectsErrorStatusAndForeignId()
        Using peer As New LocalPeer(Reply("RemoteControl", "1003", "<remotecontrolres>1</remotecontrolres>"),
                                    Reply("SerialLogin", "0000", "<remotecontrolres>1</remotecontrolres>"))
            Dim service As New clsRemoteControlService()
            Dim busy = NewModel("1")
            Assert.False(service.sendHttp(peer.BaseUrl, busy))
            Assert.Equal("1003", busy.resStatus)
            Assert.Equal("", busy.remoteControlRes)

            Dim foreign = NewModel("1")
            Assert.False(service.sendHttp(peer.BaseUrl, foreign))
            Assert.Equal("CERR", foreign.resStatus)
            Assert.Equal("", foreign.remoteControlRes)
        End Using
    End Sub

    <Fact>
    Public Sub ClientInfoUploadEndsTheMultipartBodyAfterTheFileBytes()
        Using peer As New LocalPeer(Reply("ClientInfo", "0000", ""))
            Dim model As New clsClientInfoModel With {.serialNo = "73X000000123", .fileName = "info.zip",
                                                       .clientInfo = New Byte() {0, 255, 13, 10}}

            Assert.True(New clsClientInfoService().sendHttp(peer.BaseUrl, model))

            Dim boundary = peer.ContentTypes(0).Split({"boundary="}, StringSplitOptions.None)(1)
            Assert.StartsWith("multipart/form-data", peer.ContentTypes(0))
            Dim body = peer.Bodies(0)
            Dim tail = Text.Encoding.ASCII.GetBytes(vbCrLf & "--" & boundary & "--" & vbCrLf)
            Assert.Equal(New Byte() {0, 255, 13, 10}.Concat(tail), body.Skip(body.Length - tail.Length - 4))
            Dim sent = Text.Encoding.ASCII.GetString(body)
            Assert.StartsWith("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""id""" & vbCrLf & vbCrLf & "ClientInfo", sent)
            Assert.Contains("filename=""info.zip""", sent)
        End Using
    End Sub

End Class
