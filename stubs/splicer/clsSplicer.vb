' Stand-in splicer (stands in for the fusion splicer on the USB serial link): its command handling.
''' <summary>
''' Answers com_service's commands. Every command is answered "OK" first (or "BUSY" / "COMMAND ERROR"),
''' then as its kind asks: a file and its size trailer (FT01/FT11), the data message taken and
''' acknowledged (FT00/FT10), text messages up to an end line (MM27/MM70/MM65/MM19, IP65, FL), the status line and the line of MM09, or
''' one text reply. Values set by commands are kept in params.txt of the folder (program and function
''' values also in its program CSV files, clsProgramTable), files sent are stored in the folder.
''' </summary>
Public Class clsSplicer
    Public busyPrefixes As String() = {}
    Public errorPrefixes As String() = {}
    Public firmware As String
    ''' <summary>The SpliceProgramPlus.csv the 72C family keeps in step with the values written (else Nothing).</summary>
    Public settingsFile As clsSpliceProgramPlus

    Private ReadOnly link As clsLink
    Private ReadOnly folder As clsSplicerFolder
    Private ReadOnly sjis As Text.Encoding = Text.Encoding.GetEncoding("shift-jis")
    Private ReadOnly params As New SortedDictionary(Of String, String)
    Private ReadOnly programs As clsProgramTable
    ''' <summary>Files received since the last update (PU00) or power off.</summary>
    Private ReadOnly received As New List(Of String)
    ''' <summary>The splicer's clock, set by MM60/UD00, as an offset from this machine's.</summary>
    Private clockOffset As TimeSpan = TimeSpan.Zero
    Private ReadOnly ft01Names As New Dictionary(Of String, String) From {
        {"001", "APP.bin"}, {"002", "UBL.bin"}, {"003", "FONT.bin"}, {"004", "SystemData.bin"}, {"005", "FactoryData.bin"},
        {"006", "LanguageData.bin"}, {"007", "system_data/Splicer.bin"}, {"010", "splicedata.bin"}, {"011", "sensor.bin"},
        {"012", "spliceerrlog.bin"}, {"013", "deviceerrlog.bin"}, {"014", "spliceprogram.csv"}, {"015", "spliceprogramPlus.csv"},
        {"016", "splicedataPlus.bin"}, {"201", "Splicer1"}, {"202", "Splicer2"}, {"203", "Splicer3"}, {"400", "splicedata.bin"}}
    ''' <summary>The version command of the part an update file installs, by the start of its name.</summary>
    Private ReadOnly partCommands As New Dictionary(Of String, String) From {
        {"uimage", "MM881"}, {"rootfs", "MM882"}, {"app", "MM883"}, {"font", "MM884"}, {"u-boot", "MM886"}, {"ubl", "MM886"}}

    Public Sub New(ByVal link As clsLink, ByVal folder As clsSplicerFolder, ByVal firmware As String)
        Me.link = link
        Me.folder = folder
        programs = New clsProgramTable(folder)
        Dim saved As String = folder.fullPath("params.txt")
        For Each line As String In IO.File.ReadAllLines(If(IO.File.Exists(saved), saved, IO.Path.Combine(folder.dataDir, "params.txt")))
            If line.Contains("=") AndAlso Not line.StartsWith("#") Then params(line.Substring(0, line.IndexOf("="c))) = line.Substring(line.IndexOf("="c) + 1)
        Next
        ' Without --firmware, the firmware an update (PU00) installed, else 1.30.
        Me.firmware = If(firmware, getParam("MM888", "1.30"))
    End Sub

    Public Sub serve()
        Do
            Dim isData As Boolean
            Dim command As String = sjis.GetString(link.readMessage(isData))
            Console.WriteLine("<- " & If(isData, "(data, ignored)", command))
            Try
                If Not isData Then handle(command)
            Catch ex As Exception When Not TypeOf ex Is IO.IOException
                ' A command the stand-in cannot take apart is refused, as the splicer does.
                Console.WriteLine("   " & ex.Message)
                answer("COMMAND ERROR")
            End Try
        Loop
    End Sub

    Private Sub handle(ByVal command As String)
        If listed(busyPrefixes, command) Then answer("BUSY") : Return
        If listed(errorPrefixes, command) Then answer("COMMAND ERROR") : Return
        Dim kind As String = If(command.Length >= 4, command.Substring(0, 4), command)
        answer("OK")
        Select Case kind
            Case "FT01"
                Dim code As String = command.Substring(4)
                Dim name As String = If(ft01Names.ContainsKey(code), ft01Names(code), code)
                If code.StartsWith("5") Then name = imageByIndex(CInt(code) - 501)
                sendFile(name, "FT01", 6)
            Case "FT11"
                sendFile(drivePath(command.Substring(4)), "FT11", 8)
            Case "FT00", "FT10"
                receiveFile(command)
            Case "FT04"
                Dim rel As String = drivePath(command.Substring(4))
                ' A part's file may be named by its number (01.bin: the file FT0001 sent).
                Dim number As String = IO.Path.GetFileNameWithoutExtension(rel)
                If number.Length = 2 AndAlso IsNumeric(number) AndAlso ft01Names.ContainsKey("0" & number) Then rel = ft01Names("0" & number)
                Dim path As String = folder.fullPath(rel)
                Dim found As Boolean = IO.File.Exists(path)
                If found Then IO.File.Delete(path)
                answer(If(found, "FT04E00", "FT04E01"))
            Case "FL00", "FL01", "FL02", "FL03", "FL10", "FL11", "FL12", "FL13"
                For Each line As String In listing(drivePath(command.Substring(4)), command)
                    answer(line & vbCrLf)
                Next
                answer("FLE00" & vbCrLf)
            Case "MM09"
                imageLine(command)
            Case "MM27", "MM70", "MM65", "MM19"
                measure(kind, command)
            Case "IP65"
                answer("IP65E0:" & String.Join(",", Enumerable.Range(0, 8).Select(Function(i) (20 + 3 * i).ToString("+00000"))) & vbCrLf)
            Case Else
                If settingsFile IsNot Nothing Then settingsFile.apply(command)
                answer(reply(command))
        End Select
    End Sub

    ''' <summary>The single text reply of every other command.</summary>
    Private Function reply(ByVal command As String) As String
        Dim group As String = command.Substring(0, Math.Min(2, command.Length))
        Dim op As String = If(command.Length >= 4, command.Substring(2, 2), "")
        Select Case True
            Case command.StartsWith("MM888")
                Return "MM888E" & firmware & vbCrLf
            Case command.StartsWith("MM53")
                Return "MM53E00:" & getParam("MM53:login", "0")
            Case command.StartsWith("MM60"), command.StartsWith("UD00")
                Dim t As DateTime
                Dim stamp As String = command.Substring(4)
                If Not DateTime.TryParseExact(stamp, If(stamp.Length = 12, "yyMMddHHmmss", "yyMMddHHmm"), Nothing, Globalization.DateTimeStyles.None, t) Then
                    Return command.Substring(0, 4) & "E01"
                End If
                clockOffset = t - Now
                setParam("clock:" & command.Substring(0, 4), t.ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture))
                Return command.Substring(0, 4) & "E00"
            Case command.StartsWith("MM54")
                ' Makes the splice data file fetched next by FT110splicedataPlus.csv and gives its size.
                Dim path As String = folder.fullPath("splicedataPlus.csv")
                If Not IO.File.Exists(path) Then Return "MM54E11"
                Dim data As Byte() = IO.File.ReadAllBytes(path)
                ' Only the header and units rows: no splice data.
                If IO.File.ReadAllLines(path).Count(Function(l) l <> "") <= 2 Then Return "MM54E10"
                Return "MM54E00" & data.Length.ToString("X8") & xor8(data).ToString("X2")
            Case command Like "MM88[1-6]"
                ' The version of one part (kernel, RFS, application, font, -, u-boot), set by an update.
                Return command & "E" & getParam(command, firmware.PadRight(5, "0"c)) & vbCrLf
            Case command = "MM51"
                ' Information number and the number of splices with capture images.
                Dim count As Integer = IO.Directory.GetFiles(folder.fullPath("splice_cap"), "*_x.jpg", IO.SearchOption.AllDirectories).Length
                Return "MM51E000001" & count.ToString("0000")
            Case command.StartsWith("PU00")
                Return update(command)
            Case group = "AT" OrElse command = "AF1"
                ' AT10ppp00 starts a splice of program ppp, or an arc test in arc test mode (RM:03=016),
                ' and arcs unless stop before arcing (function setting 0001, as SP00001 answers it) is on;
                ' AT3 continues with the arc, AF1 arcs once more, AT2 ends.
                If command.StartsWith("AT1") Then setParam("AT:program", command.Substring(4, Math.Min(3, command.Length - 4)))
                If command.StartsWith("AT3") OrElse command = "AF1" OrElse (command.StartsWith("AT1") AndAlso functionSetting("0001") <> "0001") Then
                    arc(command = "AF1")
                End If
                Return statusId(command) & "E00"
            Case command.StartsWith("TD00")
                ' The result of the last arc test, line by line, ended by its status line.
                If Not params.ContainsKey("TD:arcs") Then Return "TD00E01" & vbCrLf
                Dim rnd As New Random(CInt(params("TD:arcs")))
                Return "Program: " & getParam("AT:program", "") & vbCrLf & "Arc Count: " & params("TD:arcs") & vbCrLf &
                       "Arc Center: " & rnd.Next(-8, 9) & " um" & vbCrLf & "Arc Power: " & rnd.Next(-3, 4).ToString("+0;-0;0") & " bit" & vbCrLf &
                       "TD00E00" & vbCrLf
            Case command.StartsWith("MM73")
                ' The proof test passes.
                Return "MM73E0"
            Case command.StartsWith("PO00")
                received.Clear()
                params("MM53:login") = "0"
                setParam("PO:count", (CInt(getParam("PO:count", "0")) + 1).ToString())
                Return "PO00E00"
            Case group = "SP" AndAlso command.Length >= 7
                ' SP0nnnn reads, SP1nnnnvvvv writes a function setting.
                Dim key As String = "SP:" & command.Substring(3, 4)
                If command(2) = "1"c Then setParam(key, command.Substring(7)) : programs.write("SP", command.Substring(3, 4), command.Substring(7))
                Return "SP" & command(2) & "E0:" & command.Substring(3, 4) & "=" & functionSetting(command.Substring(3, 4))
            Case command.StartsWith("BM1") AndAlso command.Length >= 4
                ' BM1n<text> sets opening title n.
                setParam("BM1:" & command(3), command.Substring(4))
                programs.write("BM1", command.Substring(3, 1), command.Substring(4))
                Return "BM1E0:" & command(3) & "=" & command.Substring(4)
            Case group = "RM" AndAlso command.Length >= 6
                ' RM00kk reads, RM01kkvvvv sets a mode value.
                Dim key As String = "RM:" & command.Substring(4, 2)
                If op = "01" Then setParam(key, command.Substring(6).Substring(Math.Min(1, command.Length - 6))) : Return "RM01E000"
                Return "RM00E" & getParam(key, "000")
            Case {"FN", "SB", "HN", "HB", "SN"}.Contains(group)
                ' FN01ppp reads, FN02ppp<name> sets a program name; SB (abbreviated splice name), HN/HB
                ' (heater name, abbreviated) and SN (sleeve name) likewise.
                Dim program As String = command.Substring(4, Math.Min(3, command.Length - 4))
                If op = "02" Then setParam(group & ":" & program, command.Substring(4 + program.Length))
                If op = "02" Then programs.write(group, program, command.Substring(4 + program.Length))
                If Not params.ContainsKey(group & ":" & program) Then Return group & op & "E01"
                Return group & op & "E0:" & program & "=" & params(group & ":" & program)
            Case op = "03" AndAlso (group = "SC" OrElse group = "HC") AndAlso command.Length >= 10
                ' Copies a program: every value and the name of program fff to ttt.
                Dim from As String = command.Substring(4, 3), [to] As String = command.Substring(7, 3)
                For Each k As String In params.Keys.Where(Function(p) p.StartsWith(group) AndAlso p.Contains(":" & from)).ToList()
                    If k.Substring(k.IndexOf(":"c) + 1).StartsWith(from) Then setParam(k.Substring(0, k.IndexOf(":"c) + 1) & [to] & k.Substring(k.IndexOf(":"c) + 4), params(k))
                Next
                If params.ContainsKey("FN:" & from) AndAlso group = "SC" Then setParam("FN:" & [to], params("FN:" & from))
                Return group & "03E0:" & from & "=" & [to]
            Case {"SC", "HC", "NS", "NH", "AN", "AL", "MC"}.Contains(group) AndAlso {"01", "02", "04", "05"}.Contains(op)
                ' 01/04 read a value, 02/05 write one of the 01/04 store. The key is program and item
                ' (SC01 3+2, SC04 and HC01 3+3 digits); elsewhere the value is the last 4 characters.
                Dim store As String = group & If(op = "01" OrElse op = "02", "01", "04")
                Dim isSet As Boolean = op = "02" OrElse op = "05"
                Dim keyLength As Integer = If(store = "SC01", 5, If(store = "SC04" OrElse store = "HC01", 6, If(group = "MC", 4, command.Length - 8)))
                Dim key As String = If(isSet, command.Substring(4, keyLength), command.Substring(4))
                If isSet Then setParam(store & ":" & key, command.Substring(4 + keyLength))
                If isSet Then programs.write(store, key, command.Substring(4 + keyLength))
                ' The 72C family reads SC01/HC01 from its SpliceProgramPlus.csv where the map names the row.
                Dim held As String = If(isSet OrElse settingsFile Is Nothing, Nothing, settingsFile.read(command))
                Return group & op & "E0:" & key & "=" & If(held, If(programs.read(store, key), getParam(store & ":" & key, "0000")))
            Case Else
                Return statusId(command) & "E00" & getParam("CMD:" & command, "")
        End Select
    End Function

    ''' <summary>Function setting nnnn: its cell in the program CSV where one holds it, else the value SP1 set (params).</summary>
    Private Function functionSetting(ByVal number As String) As String
        Return If(programs.read("SP", number), getParam("SP:" & number, "0000"))
    End Function

    ''' <summary>
    ''' One arc, counted (AT:arcs). In arc test mode it is the arc test that TD00 reports; otherwise it
    ''' gives the splice its estimated loss (IP080's reply, in thousandths of a dB), which a re-arc halves.
    ''' </summary>
    Private Sub arc(ByVal rearc As Boolean)
        Dim arcs As Integer = CInt(getParam("AT:arcs", "0")) + 1
        setParam("AT:arcs", arcs.ToString())
        If getParam("RM:03", "000") = "016" Then
            setParam("TD:arcs", arcs.ToString())
        ElseIf rearc Then
            setParam("CMD:IP080", (CInt(getParam("CMD:IP080", "0")) \ 2).ToString("00000"))
        Else
            setParam("CMD:IP080", New Random(arcs).Next(5, 120).ToString("00000"))
        End If
    End Sub

    ''' <summary>
    ''' The status prefix of a reply: the letters and two digits ("MM181" -> "MM18", "TD00"), one digit
    ''' for the AT/AF groups ("AT1000100" -> "AT1"), none for RF ("RF1001" -> "RF"), three for MM8xx/MM9xx ("MM999") but MM93x.
    ''' </summary>
    Private Function statusId(ByVal command As String) As String
        Dim letters As Integer = 0
        While letters < command.Length AndAlso Char.IsLetter(command(letters))
            letters += 1
        End While
        Dim digits As Integer = 2
        If {"AT", "AF"}.Contains(command.Substring(0, letters)) Then digits = 1
        If command.StartsWith("RF") Then digits = 0
        If command.StartsWith("MM8") OrElse command.StartsWith("MM9") Then digits = 3
        If command.StartsWith("MM93") Then digits = 2 ' MM931 -> MM93E0, as the software update page reads it
        Return command.Substring(0, Math.Min(command.Length, letters + digits))
    End Function

    ''' <summary>
    ''' PU000nn installs the file sent for part nn (FT00nn), PU00000 / PU00003 every file sent since the last
    ''' update; each part is reported done ("1") when a file was sent for it. A file whose first line is
    ''' VERSION=v sets the version of its part (MM881-MM886, by its name); the application's is also the
    ''' firmware MM888 reports, kept in params.txt for the next start.
    ''' </summary>
    Private Function update(ByVal command As String) As String
        Dim all As Boolean = command = "PU00000" OrElse command = "PU00003"
        Dim code As String = "0" & command.Substring(Math.Min(5, command.Length))
        Dim part As String = If(ft01Names.ContainsKey(code), ft01Names(code), code & ".bin")
        Dim files As List(Of String) = received.Where(Function(n) all OrElse n = part).ToList()
        For Each name As String In files
            install(name)
            received.Remove(name)
        Next
        If all Then Return "PU00E00:" & New String(If(files.Count > 0, "1"c, "0"c), 7)
        Return If(files.Count > 0, "PU00E00", "PU00E01")
    End Function

    Private Sub install(ByVal name As String)
        Dim path As String = folder.fullPath(name)
        Dim first As String = If(IO.File.Exists(path), IO.File.ReadLines(path).FirstOrDefault(), Nothing)
        If first Is Nothing OrElse Not first.StartsWith("VERSION=") Then Return
        Dim file As String = IO.Path.GetFileName(name).ToLowerInvariant()
        Dim part = partCommands.FirstOrDefault(Function(p) file.StartsWith(p.Key))
        If part.Key Is Nothing Then Return
        setParam(part.Value, first.Substring(8).Trim())
        If part.Value = "MM883" Then
            firmware = first.Substring(8).Trim()
            setParam("MM888", firmware)
        End If
        Console.WriteLine("   installed " & name & ": " & part.Value & " " & first.Substring(8).Trim())
    End Sub

    ''' <summary>A measurement reported line by line, ended by its status line.</summary>
    Private Sub measure(ByVal kind As String, ByVal command As String)
        Dim rnd As New Random(command.GetHashCode())
        Dim lines As Integer = 3
        For i As Integer = 1 To lines
            answer(String.Join(",", Enumerable.Range(0, 9).Select(Function(n) rnd.Next(100, 240).ToString())) & vbCrLf)
        Next
        answer(kind & If(kind = "MM65", "E0", "E00") & vbCrLf)
    End Sub

    ''' <summary>MM09: the status line, then the luminance of 752 pixels along the sampling line as "n=value"
    ''' pairs on one line: bright background, the fibre's dark shadow with its bright core in the middle.</summary>
    Private Sub imageLine(ByVal command As String)
        Dim rnd As New Random(command.GetHashCode())
        Dim pairs = Enumerable.Range(0, 752).Select(Function(i) i & "=" & (If(i < 160 OrElse i > 350, 200, If(Math.Abs(i - 255) < 20, 220, 30)) + rnd.Next(0, 6)))
        answer("MM09E00" & vbCrLf & String.Join(",", pairs) & vbCrLf)
    End Sub

    Private Sub sendFile(ByVal relPath As String, ByVal kind As String, ByVal sizeDigits As Integer)
        Dim path As String = folder.fullPath(relPath)
        ' An empty file has no data message to send (a block holds 1..508 bytes): it is refused as missing.
        If relPath = "" OrElse Not IO.File.Exists(path) OrElse New IO.FileInfo(path).Length = 0 Then
            answer(kind & "E01")
            Return
        End If
        Dim data As Byte() = IO.File.ReadAllBytes(path)
        link.writeMessage(data, True)
        answer(kind & "E00" & data.Length.ToString("X" & sizeDigits) & xor8(data).ToString("X2"))
    End Sub

    ''' <summary>FT00cc&lt;size6&gt;&lt;xor2&gt; or FT10&lt;size8&gt;&lt;xor2&gt;&lt;drive&gt;&lt;name&gt;: takes the data message that follows the OK.</summary>
    Private Sub receiveFile(ByVal command As String)
        Dim isFt10 As Boolean = command.StartsWith("FT10")
        Dim sizeDigits As Integer = If(isFt10, 8, 6)
        Dim at As Integer = If(isFt10, 4, 6)
        Dim size As Integer = Convert.ToInt32(command.Substring(at, sizeDigits), 16)
        Dim check As Integer = Convert.ToInt32(command.Substring(at + sizeDigits, 2), 16)
        Dim code As String = "0" & command.Substring(4, 2)
        Dim name As String = If(isFt10, drivePath(command.Substring(at + sizeDigits + 2)), If(ft01Names.ContainsKey(code), ft01Names(code), code & ".bin"))
        Dim isData As Boolean
        Dim data As Byte() = link.readMessage(isData)
        Dim kind As String = command.Substring(0, 4)
        If data.Length <> size OrElse xor8(data) <> check Then
            answer(kind & "E01")
            Return
        End If
        Dim path As String = folder.fullPath(name)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        IO.File.WriteAllBytes(path, data)
        received.Add(name)
        Console.WriteLine("   stored " & name & " (" & data.Length & " bytes)")
        answer(kind & "E00")
    End Sub

    ''' <summary>"0path" is the internal drive (the folder); another drive digit is its subfolder driveN.</summary>
    Private Function drivePath(ByVal drive As String) As String
        If drive = "" Then Return ""
        Return If(drive(0) = "0"c, "", "drive" & drive(0) & "/") & drive.Substring(1)
    End Function

    ''' <summary>
    ''' The 72C family answers like ls -l (9 fields, full /opt/data paths when a wildcard is given);
    ''' the 71C+ and Z1C+ list a top-level pattern folder by folder (dayListing); the others a header
    ''' line, then "yyyy/MM/dd HH:mm size name".
    ''' </summary>
    Private Function listing(ByVal pattern As String, ByVal command As String) As List(Of String)
        If folder.isType("plus144") AndAlso Not pattern.Contains("/") Then Return dayListing(pattern)
        Dim lines As New List(Of String)
        Dim linux As Boolean = folder.isType("linux")
        Dim hasWildcard As Boolean = pattern.Contains("*")
        If Not linux Then lines.Add(command)
        For Each path As String In matches(pattern)
            Dim rel As String = path.Substring(folder.root.Length + 1).Replace("\"c, "/"c)
            Dim isDir As Boolean = IO.Directory.Exists(path)
            Dim t As DateTime = If(isDir, IO.Directory.GetLastWriteTime(path), IO.File.GetLastWriteTime(path)) + clockOffset
            Dim size As Long = If(isDir, 4096, New IO.FileInfo(path).Length)
            Dim name As String = If(hasWildcard, If(linux, "/opt/data/" & rel, rel), IO.Path.GetFileName(path))
            If linux Then
                lines.Add(If(isDir, "drwxr-xr-x", "-rw-r--r--") & " 1 root root " & size & " " &
                          t.ToString("MMM d HH:mm", Globalization.CultureInfo.InvariantCulture) & " " & name)
            ElseIf Not isDir Then
                lines.Add(t.ToString("yyyy/MM/dd HH:mm", Globalization.CultureInfo.InvariantCulture) & " " & size & " " & name)
            End If
        Next
        Return lines
    End Function

    ''' <summary>
    ''' The 71C+ and Z1C+ list their images folder by folder under image/, without a header: a line
    ''' "&lt;directory&gt; 0:\path/" for each folder holding matches, then those files as "yyyy/MM/dd HH:mm size name".
    ''' </summary>
    Private Function dayListing(ByVal pattern As String) As List(Of String)
        Dim lines As New List(Of String)
        Dim top As String = folder.fullPath("image")
        If Not IO.Directory.Exists(top) Then Return lines
        For Each dir As String In IO.Directory.GetDirectories(top, "*", IO.SearchOption.AllDirectories).OrderBy(Function(d) d, StringComparer.Ordinal)
            Dim files As String() = IO.Directory.GetFiles(dir, pattern).OrderBy(Function(p) p, StringComparer.Ordinal).ToArray()
            If files.Length = 0 Then Continue For
            lines.Add("<directory> 0:\" & dir.Substring(folder.root.Length + 1).Replace("\"c, "/"c) & "/")
            For Each path As String In files
                lines.Add((IO.File.GetLastWriteTime(path) + clockOffset).ToString("yyyy/MM/dd HH:mm", Globalization.CultureInfo.InvariantCulture) &
                          " " & New IO.FileInfo(path).Length & " " & IO.Path.GetFileName(path))
            Next
        Next
        Return lines
    End Function

    ''' <summary>Entries matching a path whose segments may hold * and ?; a folder lists its entries.</summary>
    Private Function matches(ByVal pattern As String) As List(Of String)
        Dim found As New List(Of String) From {folder.root}
        For Each segment As String In pattern.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            found = found.Where(Function(d) IO.Directory.Exists(d)).SelectMany(Function(d) IO.Directory.GetFileSystemEntries(d, segment)).ToList()
        Next
        If found.Count = 1 AndAlso IO.Directory.Exists(found(0)) Then found = IO.Directory.GetFileSystemEntries(found(0)).ToList()
        found.Sort(StringComparer.Ordinal)
        Return found
    End Function

    ''' <summary>FT01501.. give the splice images of the generic listing (flat, or under image/ on the 71C+ and Z1C+) in name order.</summary>
    Private Function imageByIndex(ByVal index As Integer) As String
        Dim plus As Boolean = folder.isType("plus144")
        Dim top As String = If(plus, folder.fullPath("image"), folder.root)
        If Not IO.Directory.Exists(top) Then Return ""
        Dim images As String() = IO.Directory.GetFiles(top, "*.jpg", If(plus, IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly)) _
            .OrderBy(Function(p) p, StringComparer.Ordinal).ToArray()
        Return If(index >= 0 AndAlso index < images.Length, images(index).Substring(folder.root.Length + 1), "")
    End Function

    Private Sub answer(ByVal s As String)
        Console.WriteLine("-> " & s.TrimEnd())
        link.writeMessage(sjis.GetBytes(s), False)
    End Sub

    Private Function getParam(ByVal key As String, ByVal def As String) As String
        Return If(params.ContainsKey(key), params(key), def)
    End Function

    Private Sub setParam(ByVal key As String, ByVal value As String)
        params(key) = value
        IO.File.WriteAllLines(folder.fullPath("params.txt"), params.Select(Function(p) p.Key & "=" & p.Value))
    End Sub

    Private Shared Function listed(ByVal prefixes As String(), ByVal command As String) As Boolean
        Return prefixes.Any(Function(p) command.StartsWith(p))
    End Function

    Private Shared Function xor8(ByVal data As Byte()) As Integer
        Dim x As Integer = 0
        For Each b As Byte In data
            x = x Xor b
        Next
        Return x
    End Function

End Class
