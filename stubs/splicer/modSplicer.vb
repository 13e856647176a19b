' Stands in for the fusion splicer at the far end of its USB serial link: run with mono on one end
' of a pty pair made by socat, it speaks com_service's block framing and command kinds and holds its
' files in a folder built at start (clsSplicerFolder).
' Options: --port PATH (required) --dir FOLDER (splicer_files) --serial 12 chars (39X000000001; its
' first two characters are the type) --bid 16 chars --firmware VER (what an update installed, else 1.30) --usb 2.0|1.1
' --busy [PREFIX,...] (answer BUSY; no list: every command) --error PREFIX,... (answer COMMAND ERROR)
' --big-endian (block lengths big-endian, as IS_LITTLE_ENDIAN=False) --splices N (splice records held, 12;
' when given, the splice data files are written anew, so 0 empties the history).
Module modSplicer

    Function Main(ByVal args As String()) As Integer
        Dim opt As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 0 To args.Length - 1
            If args(i).StartsWith("--") Then
                opt(args(i).Substring(2)) = If(i + 1 < args.Length AndAlso Not args(i + 1).StartsWith("--"), args(i + 1), Nothing)
            End If
        Next
        If Not opt.ContainsKey("port") Then
            Console.Error.WriteLine("usage: mono splicer.exe --port PTY [--dir FOLDER] [--serial SN] [--bid BID] [--firmware VER] [--usb 2.0|1.1] [--busy [PREFIXES]] [--error PREFIXES] [--big-endian] [--splices N]")
            Return 2
        End If
        Dim serialNo As String = getOpt(opt, "serial", "39X000000001")
        Dim usb As String = getOpt(opt, "usb", "2.0")
        If serialNo.Length <> 12 OrElse (usb <> "2.0" AndAlso usb <> "1.1") Then
            Console.Error.WriteLine("--serial takes 12 characters, --usb 2.0 or 1.1")
            Return 2
        End If
        Dim dataDir As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        Dim folder As New clsSplicerFolder(IO.Path.GetFullPath(getOpt(opt, "dir", "splicer_files")), dataDir, serialNo,
                                           getOpt(opt, "bid", ("B" & serialNo).PadRight(16, "0"c)))
        If opt.ContainsKey("splices") Then folder.splices = CInt(opt("splices")) : folder.rewriteSplices = True
        folder.build()

        Dim link As New clsLink(opt("port"), Not opt.ContainsKey("big-endian"))
        Dim dev As New clsSplicer(link, folder, getOpt(opt, "firmware", Nothing))
        If folder.isType("spp72c") Then
            dev.settingsFile = New clsSpliceProgramPlus(folder.fullPath("SpliceProgramPlus.csv"), IO.Path.Combine(dataDir, "SpliceProgramPlus_72C.map"))
        End If
        If opt.ContainsKey("busy") Then dev.busyPrefixes = split(opt("busy"))
        If opt.ContainsKey("error") Then dev.errorPrefixes = split(opt("error"))
        Console.WriteLine("splicer " & serialNo & " (type " & serialNo.Substring(0, 2) & ", firmware " & dev.firmware &
                          ", USB " & usb & ") on " & opt("port") & ", files in " & folder.root)
        dev.serve()
        Return 0
    End Function

    Private Function getOpt(ByVal opt As Dictionary(Of String, String), ByVal name As String, ByVal def As String) As String
        Return If(opt.ContainsKey(name) AndAlso opt(name) IsNot Nothing, opt(name), def)
    End Function

    ' A missing list means every command; otherwise the commands starting with one of the prefixes.
    Private Function split(ByVal list As String) As String()
        Return If(list Is Nothing, New String() {""}, list.Split(","c))
    End Function

End Module
