' Part of the stand-in for the maintenance center server: the remote-control sessions, one per
' serial number. An operator drives them with lines (from the operator file or stdin):
'   start SERIAL            ask for a session (rcstatus 1) and make a new one-time password
'   send SERIAL CMD         queue a splicer command (commandtext " CMD")
'   sendfile SERIAL PATH CMD  the same with PATH sent as commandfilename/commandfiledata
'   set SERIAL NAME [/R]    queue a command set (commandtext "@NAME [/R]")
'   lum SERIAL TEXT         queue a luminance request (commandtext "LTEXT")
'   msg SERIAL TEXT         queue a server message
'   end SERIAL              end the session (next poll gets "2", rcstatus 2 until then)
'   mismatch SERIAL         server and client disagree from now on ("9") until the client resets
'   status                  print the sessions
' The client posts RemoteControl "1" (start), "0" (poll), "R" (reset) and GetRemoteControlStatus.
Imports System.IO

Public Class clsRemoteSessions

    Private Class clsSession
        Public active As Boolean
        Public startRequested As Boolean
        Public endRequested As Boolean
        Public mismatch As Boolean
        Public password As String = ""
        Public ReadOnly commands As New Queue(Of String())    ' commandtext, file name, file data (Base64)
        Public ReadOnly messages As New Queue(Of String)

        ''' <summary>0 normal (a session runs), 1 start requested, 2 end requested, 9 mismatch or no session</summary>
        Public Function rcStatus() As String
            If mismatch Then Return "9"
            If endRequested Then Return "2"
            If startRequested Then Return "1"
            Return If(active, "0", "9")
        End Function
    End Class

    Private ReadOnly state As clsServerState
    Private ReadOnly sessions As New Dictionary(Of String, clsSession)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly rnd As New Random

    Public Sub New(ByVal state As clsServerState)
        Me.state = state
    End Sub

    Private Function session(ByVal serialNo As String) As clsSession
        Dim s As clsSession = Nothing
        If Not sessions.TryGetValue(serialNo, s) Then
            s = New clsSession
            s.password = rnd.Next(0, 1000000).ToString("000000")
            sessions(serialNo) = s
        End If
        Return s
    End Function

    ''' <summary>Carries out one operator line; returns what to print.</summary>
    Public Function operate(ByVal line As String) As String
        Dim w As String() = line.Trim.Split(New Char() {" "c}, 3, StringSplitOptions.RemoveEmptyEntries)
        If w.Length = 0 Then Return ""
        If w(0) = "status" Then
            Return String.Join(vbLf, sessions.Select(Function(p) p.Key & ": rcstatus " & p.Value.rcStatus & If(p.Value.active, " active", "") &
                                                      ", password " & p.Value.password & ", " & p.Value.commands.Count & " command(s) queued"))
        End If
        If w.Length < 2 Then Return "? " & line
        Dim s As clsSession = session(w(1))
        Dim rest As String = If(w.Length > 2, w(2), "")
        Select Case w(0)
            Case "start"
                s.startRequested = True
                s.password = rnd.Next(0, 1000000).ToString("000000")
                Return w(1) & ": start requested, one-time password " & s.password
            Case "send"
                s.commands.Enqueue(New String() {" " & rest, "", ""})
            Case "sendfile"
                Dim pc As String() = rest.Split(New Char() {" "c}, 2)
                s.commands.Enqueue(New String() {" " & If(pc.Length > 1, pc(1), ""), Path.GetFileName(pc(0)),
                                                 Convert.ToBase64String(File.ReadAllBytes(pc(0)))})
            Case "set"
                s.commands.Enqueue(New String() {"@" & rest, "", ""})
            Case "lum"
                s.commands.Enqueue(New String() {"L" & rest, "", ""})
            Case "msg"
                s.messages.Enqueue(rest)
            Case "end"
                s.endRequested = True
            Case "mismatch"
                s.mismatch = True
            Case Else
                Return "? " & line
        End Select
        Return w(1) & ": rcstatus " & s.rcStatus & ", " & s.commands.Count & " command(s) queued"
    End Function

    ''' <summary>RemoteControl: returns the status and adds the reply elements.</summary>
    Public Function remoteControl(ByVal serialNo As String, ByVal req As String, ByVal res As List(Of XElement)) As String
        Dim s As clsSession = session(serialNo)
        Dim answer As String
        Select Case req
            Case "1"
                Dim others As Integer = sessions.Where(Function(p) p.Value.active AndAlso Not p.Key.Equals(serialNo, StringComparison.OrdinalIgnoreCase)).Count
                If s.mismatch Then
                    answer = "9"
                ElseIf others >= CInt(Val(state.value("maxremotesessions"))) Then
                    Return "1003"
                Else
                    s.active = True
                    s.startRequested = False
                    s.endRequested = False
                    answer = "1"
                End If
            Case "0"
                If s.mismatch OrElse Not s.active Then
                    answer = "9"
                ElseIf s.endRequested Then
                    s.active = False
                    s.endRequested = False
                    s.commands.Clear()
                    answer = "2"
                Else
                    answer = "0"
                    If s.commands.Count > 0 Then
                        Dim c As String() = s.commands.Dequeue()
                        res.Add(New XElement("commandtext", c(0)))
                        If c(1) <> "" Then
                            res.Add(New XElement("commandfilename", c(1)))
                            res.Add(New XElement("commandfiledata", c(2)))
                        End If
                    End If
                    If s.messages.Count > 0 Then res.Add(New XElement("servermessage", s.messages.Dequeue()))
                End If
            Case "R"
                s.active = False
                s.startRequested = False
                s.endRequested = False
                s.mismatch = False
                s.commands.Clear()
                answer = "2"
            Case Else
                answer = "9"
        End Select
        res.Insert(0, New XElement("remotecontrolres", answer))
        addIntervals(res)
        res.Add(New XElement("imagequality", state.value("imagequality")))
        Return "0000"
    End Function

    ''' <summary>GetRemoteControlStatus reply elements.</summary>
    Public Sub remoteControlStatus(ByVal serialNo As String, ByVal res As List(Of XElement))
        Dim s As clsSession = session(serialNo)
        res.Add(New XElement("rcstatus", s.rcStatus))
        res.Add(New XElement("onetimepassword", s.password))
        res.Add(New XElement("startinterval", state.value("startinterval")))
        addIntervals(res)
        res.Add(New XElement("maintenancepermissionflg", state.value("maintenancepermissionflg")))
        res.Add(New XElement("maintenancelimitcount", state.value("maintenancelimitcount")))
    End Sub

    ''' <summary>ClientCapture reply elements: its rcstatus takes 0, 1, 8 or 9 (1 while a session runs).</summary>
    Public Sub clientCapture(ByVal serialNo As String, ByVal res As List(Of XElement))
        Dim s As clsSession = session(serialNo)
        res.Add(New XElement("rcstatus", If(s.mismatch, "9", If(s.active, "1", "0"))))
        res.Add(New XElement("startinterval", state.value("startinterval")))
        addIntervals(res)
    End Sub

    Private Sub addIntervals(ByVal res As List(Of XElement))
        res.Add(New XElement("pollinginterval", state.value("pollinginterval")))
        res.Add(New XElement("captureinterval", state.value("captureinterval")))
    End Sub

End Class
