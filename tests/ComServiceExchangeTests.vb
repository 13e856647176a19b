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

    Public ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "splicer_" & Process.GetCurrentProcess().Id)
    Public ReadOnly setting As New clsComFusionSplicer.structSerialPortSettings
    Private ReadOnly socat As Process
    Private ReadOnly splicer As Process

    Public Sub New()
        Directory.CreateDirectory(folder)
        Dim near As String = Path.Combine(folder, "COM7"), far As String = Path.Combine(folder, "splicer_end")
        socat = Process.Start(New ProcessStartInfo("socat", "-d pty,raw,echo=0,link=" & near & " pty,raw,echo=0,link=" & far) With {.UseShellExecute = False})
        waitFor(Function() File.Exists(near) AndAlso File.Exists(far))
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "splicer.exe")
        splicer = Process.Start(New ProcessStartInfo("mono", """" & exe & """ --port " & far & " --dir " & Path.Combine(folder, "files") &
                                " --serial 73X000000123 --busy MM999 --error XX") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        waitFor(Function() splicer.StandardOutput.ReadLine().StartsWith("splicer "))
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
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        Next
        Directory.Delete(folder, True)
    End Sub
End Class

Public Class ComServiceExchangeTests
    Implements IClassFixture(Of SplicerOnPty)

    Private ReadOnly splicer As SplicerOnPty

    Public Sub New(ByVal splicer As SplicerOnPty)
        Me.splicer = splicer
    End Sub

    Private Function run(ByVal command As String, Optional ByVal filePath As String = "", Optional ByVal drive As String = "0") As clsCmdResInfo
        ' My.Application.Log is per thread, and under Mono a second thread's writer cannot open the
        ' log file the first one holds: this thread logs into a folder of its own.
        common.modUtil.pbLogWriter = New common.clsLogWriter(Path.Combine(splicer.folder, "log" & Threading.Thread.CurrentThread.ManagedThreadId))
        Return New clsCommandFactory().getCommandInstance(splicer.setting, command, filePath, drive).execute()
    End Function

    <Fact>
    Public Sub TextCommandGivesTheReplyAfterOk()
        Dim res = run("MM888")
        Assert.Equal("", res.errMsg)
        Assert.Equal(0, res.result)
        Assert.Equal("MM888E1.30" & vbCrLf, res.resText)
    End Sub

End Class
