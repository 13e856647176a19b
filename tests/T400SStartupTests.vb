Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports MainteApp
Imports Xunit

''' <summary>A T400S (type 72) whose identification data carries a BID other than the serial-to-BID table's.</summary>
Public Class T400SWithWrongBid
    Inherits SplicerOnPty
    Public Const SerialNo As String = "724323236015"
    Public Const TableBid As String = "0100000081100019"
    Public Sub New()
        MyBase.New(SerialNo, "--bid 0000000000000000", "t400s_")
    End Sub
End Class

''' <summary>A T-72C carrying the error-code table test serial.</summary>
Public Class ErrCodeTestSplicer
    Inherits SplicerOnPty
    Public Sub New()
        MyBase.New("73X999999991", "", "errcode_")
    End Sub
End Class

''' <summary>Runs startupAuth as the program does (splash shown, settings from app_setting.conf) and answers its message boxes.</summary>
Public Module StartupRunner
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>%APPDATA%\Fusion Splicer Maintenance Tool of the run (XDG_CONFIG_HOME under Mono).</summary>
    Public Function toolFolder(ByVal dev As SplicerOnPty) As String
        Return Path.Combine(dev.folder, "appdata", "Fusion Splicer Maintenance Tool")
    End Function

    Public Function startupAuthAnswering(ByVal dev As SplicerOnPty, ByVal fsVariant As String, ByVal answer As String, ByVal shown As List(Of String)) As Boolean
        Directory.CreateDirectory(toolFolder(dev))
        File.WriteAllText(Path.Combine(toolFolder(dev), "app_setting.conf"),
                          "[APP_SETTING]" & vbCrLf & "CENTER_SERVICE_PERMISSION=False" & vbCrLf & "FUSION_SPLICER_VARIANT=" & fsVariant & vbCrLf &
                          "[SERIAL_COM]" & vbCrLf & "PORT_NAME=" & dev.setting.portName & vbCrLf)
        Dim configHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.GetDirectoryName(toolFolder(dev)))
        ' The boxes open on the splash's thread: answered from another one.
        Dim answering As New Threading.Timer(
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
                    box.Invoke(Sub()
                                   SyncLock shown
                                       shown.Add(CStr(box.GetType().GetField("msgbox_text", Flags).GetValue(box)))
                                   End SyncLock
                                   Dim buttons = box.Controls.OfType(Of Button)()
                                   Dim button As Button = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = answer), buttons.First())
                                   button.PerformClick()
                               End Sub)
                Next
            End Sub, Nothing, 300, 300)
        Try
            Dim helper As New clsSettingInfoAccessHelper()
            helper.setIdentificationData("", "", "", "")
            helper.loadIniFile()
            Dim frm As New frmMainteApp()
            frmSplash.ShowSplash(frm)
            Return New clsStartupAuthLogic().startupAuth(frm)
        Finally
            answering.Dispose()
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", configHome)
            common.modUtil.initFusionSplicerType = common.modUtil.FSType.OTHER
            Call New com_service.clsComFusionSplicer().close()
        End Try
    End Function

    ''' <summary>Forgets the splicer of the run, as a new program knows none.</summary>
    Public Sub forgetSplicer()
        Call New clsSettingInfoAccessHelper().setIdentificationData("", "", "", "")
    End Sub
End Module

<Collection("stand-in splicer")>
Public Class T400SStartupTests
    Implements IDisposable
    Implements IClassFixture(Of T400SWithWrongBid)

    Private ReadOnly dev As T400SWithWrongBid

    Public Sub New(ByVal dev As T400SWithWrongBid)
        Me.dev = dev
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        forgetSplicer()
    End Sub

    <Fact>
    Public Sub WrongBidIsRecoveredAndSavedImagesGoBackOnYes()
        Dim backPath As String = Path.Combine(toolFolder(dev), T400SWithWrongBid.SerialNo)
        Directory.CreateDirectory(backPath)
        File.WriteAllBytes(Path.Combine(backPath, "20261201103000_1_x.jpg"), {&HFF, &HD8, &HFF, &HD9})
        Dim shown As New List(Of String)

        Assert.True(startupAuthAnswering(dev, "ST_U7C", "Yes", shown))

        Dim ident As Byte() = File.ReadAllBytes(Path.Combine(dev.folder, "files", "system_data", "Splicer.bin"))
        Assert.Equal(T400SWithWrongBid.TableBid, Text.Encoding.ASCII.GetString(ident, 240, 16))
        Assert.Equal(T400SWithWrongBid.TableBid, New clsSettingInfoAccessHelper().getConnectedFusionSplicerInfo().bid)
        Assert.Equal({&HFF, &HD8, &HFF, &HD9}, File.ReadAllBytes(Path.Combine(dev.folder, "files", "splice_cap", "20261201103000_1_x.jpg")))
        Assert.False(Directory.Exists(backPath))
        Assert.Single(shown)
    End Sub

    <Fact>
    Public Sub SavedImagesAreNotSentOnNoAndStayOnCancel()
        Dim backPath As String = Path.Combine(toolFolder(dev), T400SWithWrongBid.SerialNo)
        Directory.CreateDirectory(backPath)
        File.WriteAllBytes(Path.Combine(backPath, "20261202103000_1_y.jpg"), {1, 2, 3})

        Assert.True(startupAuthAnswering(dev, "ST_U7C", "Cancel", New List(Of String)))
        Assert.True(File.Exists(Path.Combine(backPath, "20261202103000_1_y.jpg")))

        Assert.True(startupAuthAnswering(dev, "ST_U7C", "No", New List(Of String)))
        Assert.False(Directory.Exists(backPath))
        Assert.False(File.Exists(Path.Combine(dev.folder, "files", "splice_cap", "20261202103000_1_y.jpg")))
    End Sub

End Class

<Collection("stand-in splicer")>
Public Class DiagnosticSerialTests
    Implements IDisposable
    Implements IClassFixture(Of ErrCodeTestSplicer)

    Private ReadOnly dev As ErrCodeTestSplicer

    Public Sub New(ByVal dev As ErrCodeTestSplicer)
        Me.dev = dev
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        forgetSplicer()
    End Sub

    <Fact>
    Public Sub ErrCodeTestSerialWritesTheTableFile()
        Dim file As String = Path.Combine(toolFolder(dev), "errcode_table_test.txt")
        If IO.File.Exists(file) Then IO.File.Delete(file)

        Assert.True(startupAuthAnswering(dev, "ST_T72C", "OK", New List(Of String)))

        Dim lines As String() = IO.File.ReadAllLines(file)
        Assert.Equal("FusionSplicer Type:73", lines(4))
        Assert.Equal("Table Count:21104", lines(5))
        Assert.Equal("T72C ErrCode", lines(6))
        ' One line for each code of the table between the two separators.
        Assert.Equal(21104 + 9, lines.Length)
        Assert.StartsWith("Errcode,-1,Ret(0),", lines(8))
    End Sub

End Class
