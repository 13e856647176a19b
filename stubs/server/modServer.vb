' Stands in for the maintenance center server that 005_remoteservice talks to: an HttpListener on
' 127.0.0.1 that answers the actions posted to BASE_URI & "coop/" & ACTION from the state it keeps
' (clsServerState: settings, known serials, latest versions, packages; clsRemoteSessions: remote
' control), serves the packages built at start under BASE_URI & "download/", and answers any other
' GET (getServerDateTime reads the root URL) with its own clock in the Date header.
' Every request is logged to DATA/actions.log; each upload, message, capture, luminance data and
' status post is kept as one file in DATA/posts/.
' Options: --port N (8080) --config FILE (server.conf) --serials FILE (serials.txt)
' --packages DIR (packages) --data DIR (data) --operator FILE (DATA/operator.txt)
' --clock-offset SECONDS (0) --set KEY=VALUE (repeatable: overrides a line of the config).
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Module modServer

    Private state As clsServerState
    Private sessions As clsRemoteSessions
    Private dataDir As String
    Private postsDir As String
    Private clockOffset As Double = 0
    Private postSeq As Integer
    Private ReadOnly gate As New Object

    ' Posts whose content is kept as a file.
    Private ReadOnly STORED_ACTIONS As String() = {"ClientInfo", "ClientInfoMessage", "ClientInfoPopupMessage", "ClientCapture",
                                                   "LuminanceDataRegist", "FirmwareUpdateStatus", "MaintenanceStatus"}
    Private ReadOnly COMMON_FIELDS As String() = {"id", "bid", "serialno", "type", "firmwareversion", "mainteaplversion"}

    Function Main(ByVal args As String()) As Integer
        Dim opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim overrideLines As New List(Of String)
        For i As Integer = 0 To args.Length - 2 Step 2
            If args(i) = "--set" Then overrideLines.Add(args(i + 1)) Else opt(args(i).TrimStart("-"c)) = args(i + 1)
        Next
        If args.Length Mod 2 <> 0 Then
            Console.Error.WriteLine("usage: mono server.exe [--port N] [--config FILE] [--serials FILE] [--packages DIR] [--data DIR] [--operator FILE] [--clock-offset SECONDS] [--set KEY=VALUE]...")
            Return 2
        End If
        Dim port As Integer = CInt(getOpt(opt, "port", "8080"))
        dataDir = getOpt(opt, "data", "data")
        postsDir = Path.Combine(dataDir, "posts")
        Directory.CreateDirectory(postsDir)
        postSeq = Directory.GetFiles(postsDir).Length
        clockOffset = Double.Parse(getOpt(opt, "clock-offset", "0"), Globalization.CultureInfo.InvariantCulture)

        state = New clsServerState(getOpt(opt, "config", "server.conf"), getOpt(opt, "serials", "serials.txt"), overrideLines,
                                   Path.GetFullPath(Path.Combine(dataDir, "download")))
        state.buildPackages(getOpt(opt, "packages", "packages"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "installer.exe"))
        sessions = New clsRemoteSessions(state)

        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()

        Dim operatorFile As String = getOpt(opt, "operator", Path.Combine(dataDir, "operator.txt"))
        Dim watcher As New Thread(Sub() watchOperatorFile(operatorFile)) With {.IsBackground = True}
        watcher.Start()
        Dim reader As New Thread(AddressOf readStdin) With {.IsBackground = True}
        reader.Start()
        Console.WriteLine("BASE_URI=http://127.0.0.1:" & port & "/  operator lines: " & Path.GetFullPath(operatorFile) & " or stdin")

        While True
            Dim ctx As HttpListenerContext = listener.GetContext()
            SyncLock gate
                handle(ctx)
            End SyncLock
        End While
        Return 0
    End Function

    Private Function getOpt(ByVal opt As Dictionary(Of String, String), ByVal key As String, ByVal def As String) As String
        Dim v As String = Nothing
        If opt.TryGetValue(key, v) Then Return v
        Return def
    End Function

    Private Function serverNow() As DateTime
        Return DateTime.UtcNow.AddSeconds(clockOffset)
    End Function

    Private Sub handle(ByVal ctx As HttpListenerContext)
        Dim path As String = ctx.Request.Url.AbsolutePath.TrimStart("/"c)
        Try
            If ctx.Request.HttpMethod = "POST" AndAlso path.StartsWith("coop/") Then
                Dim body As Byte()
                Using ms As New MemoryStream
                    ctx.Request.InputStream.CopyTo(ms)
                    body = ms.ToArray()
                End Using
                Dim r As New clsRequest(path.Substring(5), ctx.Request.RemoteEndPoint.Address.ToString, ctx.Request.ContentType, body)
                send(ctx, 200, "text/xml; charset=UTF-8", Encoding.UTF8.GetBytes(answer(r)))
            ElseIf ctx.Request.HttpMethod = "GET" AndAlso path.StartsWith("download/") Then
                Dim file As String = IO.Path.Combine(state.downloadDir, path.Substring(9))
                If IO.File.Exists(file) Then
                    writeLog("GET " & path & " -> 200")
                    send(ctx, 200, "application/octet-stream", IO.File.ReadAllBytes(file))
                Else
                    writeLog("GET " & path & " -> 404")
                    send(ctx, 404, "text/plain", Encoding.UTF8.GetBytes("not found"))
                End If
            Else
                writeLog(ctx.Request.HttpMethod & " /" & path & " -> Date " & serverNow().ToString("r"))
                send(ctx, 200, "text/plain", Encoding.UTF8.GetBytes("maintenance server stand-in"))
            End If
        Catch ex As Exception
            writeLog(ctx.Request.HttpMethod & " /" & path & " failed: " & ex.Message)
            Try
                send(ctx, 500, "text/plain", Encoding.UTF8.GetBytes(ex.Message))
            Catch
            End Try
        End Try
    End Sub

    Private Sub send(ByVal ctx As HttpListenerContext, ByVal code As Integer, ByVal contentType As String, ByVal bytes As Byte())
        ctx.Response.StatusCode = code
        ctx.Response.ContentType = contentType
        ctx.Response.Headers.Set("Date", serverNow().ToString("r", Globalization.CultureInfo.InvariantCulture))
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    ''' <summary>The reply XML for one posted action.</summary>
    Private Function answer(ByVal r As clsRequest) As String
        state.reload()
        Dim serialNo As String = r.field("serialno")
        Dim type As String = r.field("type").Trim
        Dim res As New List(Of XElement)
        Dim status As String = state.checkClient(r.address, serialNo)
        If status = "0000" Then
            Select Case r.action
                Case "SerialLogin"
                    If state.value("baseuri") <> "" Then res.Add(New XElement("baseuri", state.value("baseuri")))
                Case "GetMaintenanceApplication"
                    Dim latest As String = state.latestMainteApp(type)
                    Dim older As Boolean = clsServerState.isOlder(r.field("mainteaplversion"), latest)
                    res.Add(New XElement("islatestmainteapl", If(older, "0", "1")))
                    res.Add(New XElement("latestmainteaplversion", If(older, latest, r.field("mainteaplversion"))))
                    res.Add(New XElement("url", "download/mainteapl/installer.exe"))
                Case "GetFirmwareUpdate"
                    res.Add(New XElement("url", state.firmwareUrl(type)))
                    res.Add(New XElement("mainteaplversionupflg", If(clsServerState.isOlder(r.field("mainteaplversion"), state.latestMainteApp(type)), "1", "0")))
                    res.Add(New XElement("updatepermissionflg", state.value("updatepermissionflg")))
                    res.Add(New XElement("updatelimitcount", state.value("updatelimitcount")))
                    res.Add(New XElement("designtablenumber", state.forType("designtablenumber", type)))
                Case "GetFusionSplicerTypeFile"
                    Dim url As String = state.packageUrl("typefile/" & r.field("filetype").Trim)
                    If url = "" Then status = "0404" Else res.Add(New XElement("url", url))
                Case "RemoteControl"
                    status = sessions.remoteControl(serialNo, r.field("remotecontrolreq").Trim, res)
                Case "GetRemoteControlStatus"
                    sessions.remoteControlStatus(serialNo, res)
                Case "ClientCapture"
                    sessions.clientCapture(serialNo, res)
                Case "ClientInfo", "ClientInfoMessage", "ClientInfoPopupMessage", "LuminanceDataRegist", "FirmwareUpdateStatus", "MaintenanceStatus"
                Case Else
                    status = "0404"
            End Select
        End If

        Dim stored As String = ""
        If status = "0000" AndAlso STORED_ACTIONS.Contains(r.action) Then stored = storePost(r)

        Dim response As New XElement("response", New XElement("status", status), New XElement("id", r.field("id")))
        If status = "0000" Then
            ' The common part every service checks: firmware/islatest is required, the rest optional.
            Dim fw As String = state.latestFirmware(type)
            If clsServerState.isOlder(r.field("firmwareversion"), fw) Then
                response.Add(New XElement("firmware", New XElement("islatest", "0"), New XElement("latestversion", fw)))
            Else
                response.Add(New XElement("firmware", New XElement("islatest", "1")))
            End If
            Dim app As String = state.latestMainteApp(type)
            If clsServerState.isOlder(r.field("mainteaplversion"), app) Then
                response.Add(New XElement("mainteapl", New XElement("islatest", "0"), New XElement("latestversion", app)))
            Else
                response.Add(New XElement("mainteapl", New XElement("islatest", "1")))
            End If
            If state.value("isoutsidesalesarea") <> "" Then response.Add(New XElement("isoutsidesalesarea", state.value("isoutsidesalesarea")))
            response.Add(res)
        End If

        writeLog(r.address & " " & r.action & " serial=" & serialNo & " type=" & type & " fw=" & r.field("firmwareversion") &
                 " app=" & r.field("mainteaplversion") & describe(r.fields.Where(Function(f) Not COMMON_FIELDS.Contains(f.Key))) &
                 stored & " -> " & status & describe(res.Select(Function(e) New KeyValuePair(Of String, String)(e.Name.LocalName, e.Value))))
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & New XElement("billion", response).ToString(SaveOptions.DisableFormatting)
    End Function

    Private Function describe(ByVal pairs As IEnumerable(Of KeyValuePair(Of String, String))) As String
        Dim sb As New StringBuilder
        For Each p In pairs
            Dim v As String = p.Value.Replace(vbCr, "\r").Replace(vbLf, "\n")
            sb.Append(" " & p.Key & "=""" & If(v.Length > 60, v.Substring(0, 60) & "…", v) & """")
        Next
        Return sb.ToString
    End Function

    ''' <summary>Keeps one post as a file: the uploaded file of a multipart form, else the request XML.</summary>
    Private Function storePost(ByVal r As clsRequest) As String
        postSeq += 1
        Dim name As String = postSeq.ToString("000000") & "_" & r.action
        Dim data As Byte() = r.body
        If r.fileData IsNot Nothing Then
            data = r.fileData
            name &= "_" & Path.GetFileName(r.fileName)
            If data.Length > 2 AndAlso data(0) = &HFF AndAlso data(1) = &HD8 AndAlso Not name.EndsWith(".jpg") Then name &= ".jpg"
        Else
            name &= ".xml"
        End If
        File.WriteAllBytes(Path.Combine(postsDir, name), data)
        Return " stored=" & name
    End Function

    Private Sub writeLog(ByVal line As String)
        line = serverNow().ToLocalTime.ToString("yyyy-MM-dd HH:mm:ss") & " " & line
        Console.WriteLine(line)
        File.AppendAllText(Path.Combine(dataDir, "actions.log"), line & vbLf)
    End Sub

    Private Sub operate(ByVal line As String)
        If line.Trim = "" Then Return
        SyncLock gate
            Dim result As String
            Try
                result = sessions.operate(line)
            Catch ex As Exception
                result = "failed: " & ex.Message
            End Try
            writeLog("operator: " & line & vbLf & result)
        End SyncLock
    End Sub

    ''' <summary>Carries out the lines appended to the operator file after the start.</summary>
    Private Sub watchOperatorFile(ByVal file As String)
        Dim pos As Long = If(IO.File.Exists(file), New FileInfo(file).Length, 0)
        Dim pending As String = ""
        While True
            If IO.File.Exists(file) Then
                Using fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    If fs.Length < pos Then pos = 0
                    fs.Seek(pos, SeekOrigin.Begin)
                    Dim buf(CInt(fs.Length - pos) - 1) As Byte
                    Dim n As Integer = fs.Read(buf, 0, buf.Length)
                    pos += n
                    pending &= Encoding.UTF8.GetString(buf, 0, n)
                End Using
                Dim nl As Integer = pending.IndexOf(vbLf)
                While nl >= 0
                    operate(pending.Substring(0, nl).TrimEnd(vbCr))
                    pending = pending.Substring(nl + 1)
                    nl = pending.IndexOf(vbLf)
                End While
            End If
            Thread.Sleep(300)
        End While
    End Sub

    Private Sub readStdin()
        Dim line As String = Console.ReadLine()
        While line IsNot Nothing
            operate(line)
            line = Console.ReadLine()
        End While
    End Sub

End Module
