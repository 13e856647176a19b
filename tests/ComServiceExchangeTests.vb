Imports System.IO
Imports System.IO.Ports
Imports com_service
Imports Xunit

''' <summary>
''' Starts a socat pty pair and the stand-in splicer (stubs/splicer) on its far end once for the class.
''' The near end is a link named COMn, the name the program builds. This process must run with the
''' ioctl shim (stubs/ptyshim) in LD_PRELOAD, or Mono's SerialPort cannot open a pty.
''' </summary>
Public Class SplicerOnPty
    Implements IDisposable

    Public ReadOnly folder As String
    Public ReadOnly setting As New clsComFusionSplicer.structSerialPortSettings
    Private ReadOnly socat As Process
    Private ReadOnly splicer As Process

    Public Sub New()
        Me.New("73X000000123")
    End Sub

    ''' <summary>The stand-in with another serial number (its first two characters are its type) and options, in a folder of its own.</summary>
    Protected Sub New(ByVal serialNo As String, Optional ByVal options As String = "--busy MM999 --error XX", Optional ByVal folderPrefix As String = "splicer_")
        folder = Path.Combine(Path.GetTempPath(), folderPrefix & serialNo & "_" & Process.GetCurrentProcess().Id)
        If Not ("" & Environment.GetEnvironmentVariable("LD_PRELOAD")).Contains("ptyshim") Then
            Throw New InvalidOperationException("Run the tests with LD_PRELOAD naming stubs/ptyshim/ptyshim.so " &
                "(gcc -shared -fPIC -o stubs/ptyshim/ptyshim.so stubs/ptyshim/ptyshim.c -ldl).")
        End If
        Directory.CreateDirectory(folder)
        Dim near As String = Path.Combine(folder, "COM7"), far As String = Path.Combine(folder, "splicer_end")
        socat = Process.Start(New ProcessStartInfo("socat", "-d pty,raw,echo=0,link=" & near & " pty,raw,echo=0,link=" & far) With {.UseShellExecute = False})
        waitFor(Function() File.Exists(near) AndAlso File.Exists(far))
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "splicer.exe")
        splicer = Process.Start(New ProcessStartInfo("mono", """" & exe & """ --port " & far & " --dir " & Path.Combine(folder, "files") &
                                " --serial " & serialNo & " " & options) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim ready As New Threading.ManualResetEvent(False)
        AddHandler splicer.OutputDataReceived, Sub(sender, e) If e.Data IsNot Nothing AndAlso e.Data.StartsWith("splicer ") Then ready.Set()
        splicer.BeginOutputReadLine()
        If Not ready.WaitOne(20000) Then Throw New TimeoutException("the stand-in splicer did not start")
        With setting
            .portName = near : .baudRate = 57600 : .dataBits = 8 : .parity = Parity.None : .stopBits = StopBits.One
            .handshake = Handshake.None : .readTimeout = 5000 : .writeTimeout = 5000
            .readBufferSize = 4096 : .writeBufferSize = 2048 : .isLittleEndian = True : .sendInterval = 10
        End With
    End Sub

    Private Shared Sub waitFor(ByVal condition As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While Not condition()
            If sw.ElapsedMilliseconds > 20000 Then Throw New TimeoutException()
            Threading.Thread.Sleep(100)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Call New clsComFusionSplicer().close()
        For Each p As Process In {splicer, socat}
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

<Collection("stand-in splicer")>
Public Class ComServiceExchangeTests
    Implements IClassFixture(Of SplicerOnPty)

    Private ReadOnly splicer As SplicerOnPty
    Private Shared logCount As Integer

    Public Sub New(ByVal splicer As SplicerOnPty)
        Me.splicer = splicer
    End Sub

    Private Function run(ByVal command As String, Optional ByVal filePath As String = "", Optional ByVal drive As String = "0") As clsCmdResInfo
        ' Each exchange runs on a new thread, as the program's workers do, and logs into a folder of its own.
        Dim res As clsCmdResInfo = Nothing, log As common.clsLogWriter = common.modUtil.pbLogWriter
        Dim worker As New Threading.Thread(
            Sub()
                common.modUtil.pbLogWriter = New common.clsLogWriter(Path.Combine(splicer.folder, "log" & Threading.Interlocked.Increment(logCount)))
                res = New clsCommandFactory().getCommandInstance(splicer.setting, command, filePath, drive).execute()
            End Sub)
        worker.Start()
        worker.Join()
        common.modUtil.pbLogWriter = log
        Return res
    End Function

    <Fact>
    Public Sub TextCommandGivesTheReplyAfterOk()
        Dim res = run("MM888")
        Assert.Equal(0, res.result)
        Assert.Equal("MM888E1.30" & vbCrLf, res.resText)
    End Sub

    <Fact>
    Public Sub ReceiveChecksTheFileAgainstItsTrailer()
        Dim target As String = Path.Combine(splicer.folder, "recv", "Splicer1.alvaria")
        Dim res = run("FT01201", target)
        Assert.Equal(0, res.result)
        ' 6144 bytes: the file came in 13 blocks, and the trailer gave the same size.
        Assert.StartsWith("FT01E00001800", res.resText)
        Assert.Equal(File.ReadAllBytes(Path.Combine(splicer.folder, "files", "Splicer1")), File.ReadAllBytes(target))
    End Sub

    <Fact>
    Public Sub ReceiveOfAMissingFileGivesResult1()
        Dim res = run("FT01306", Path.Combine(splicer.folder, "recv", "InspectS.bin"))
        Assert.Equal(1, res.result)
        Assert.Equal("Result error. => FT01E01", res.resText)
    End Sub

    <Fact>
    Public Sub SendTransfersTheFileAfterOk()
        Dim source As String = Path.Combine(splicer.folder, "send", "20240102100705_1_x.jpg")
        Directory.CreateDirectory(Path.GetDirectoryName(source))
        Dim data As Byte() = Enumerable.Range(0, 1300).Select(Function(i) CByte(i * 7 Mod 256)).ToArray()
        File.WriteAllBytes(source, data)
        Dim res = run("FT10", source, "splice_cap")
        Assert.Equal(0, res.result)
        Assert.Equal("FT10E00", res.resText)
        Assert.Equal(data, File.ReadAllBytes(Path.Combine(splicer.folder, "files", "splice_cap", "20240102100705_1_x.jpg")))
    End Sub

    <Fact>
    Public Sub BusyReplyGivesResult2()
        Dim res = run("MM999")
        Assert.Equal(2, res.result)
        Assert.Equal("BUSY", res.errMsg)
    End Sub

    <Fact>
    Public Sub CommandErrorReplyGivesResult8()
        Dim res = run("XX01")
        Assert.Equal(8, res.result)
        Assert.Equal("COMMAND ERROR", res.errMsg)
    End Sub

End Class
