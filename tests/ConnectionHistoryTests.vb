Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports MainteApp
Imports Xunit

''' <summary>The stand-in splicer as a generic single-core splicer (type 19): 94-byte splice records.</summary>
Public Class GenericSplicerOnPty
    Inherits SplicerOnPty

    Public Sub New()
        MyBase.New("19X000000123")
    End Sub
End Class

''' <summary>
''' The connection history pages as the program joins them: frmMainteApp after startupAuth against
''' the stand-in splicer (settings from app_setting.conf), its page control, and the page's worker
''' and handlers the menu, buttons and grid run.
''' </summary>
Friend Module ConnectionHistoryTestUtil
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = target.GetType().GetProperty(name, Flags)
        Return If(p IsNot Nothing, p.GetValue(target, Nothing), target.GetType().GetField(name, Flags).GetValue(target))
    End Function

    Public Sub Run(ByVal target As Object, ByVal method As String, ParamArray ByVal args As Object())
        target.GetType().GetMethod(method, Flags).Invoke(target, args)
    End Sub
End Module

<Collection("stand-in splicer")>
Public Class ConnectionHistoryTests
    Implements IClassFixture(Of GenericSplicerOnPty)

    Private ReadOnly splicer As GenericSplicerOnPty

    Public Sub New(ByVal splicer As GenericSplicerOnPty)
        Me.splicer = splicer
    End Sub

    ''' <summary>The page with the splicer's history read as the page's worker reads it (FT01010).</summary>
    Private Function ListedPage(ByRef frm As frmMainteApp) As Object
        frm = StartProgram(splicer, "OTHER")
        Dim page As Object = Member(frm, "connectionHistoryControl")
        Run(page, "bgwUpdateData_DoWork", Nothing, New DoWorkEventArgs(Nothing))
        Return page
    End Function

    <Fact>
    Public Sub ListShowsTheSplicerRecordsWithTheirValues()
        Try
            Dim frm As frmMainteApp = Nothing
            Dim grid As DataGridView = DirectCast(Member(ListedPage(frm), "dgvConnectionHistory"), DataGridView)
            Assert.Equal(12, grid.Rows.Count)
            ' The second record: a day back, 11:07, cladding alignment, "DS AUTO", memo "SPLICE 2".
            Dim cells As String() = grid.Rows(1).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)).ToArray()
            Assert.Equal({"0002", Today.AddDays(-1).ToString("dd/MM/yyyy"), "11:07", "Cladding alignment", "DS AUTO", "SPLICE 2"}, cells)
        Finally
            EndProgram(Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub CsvWithSerialNumberCarriesTheSerialAndTheRecordValues()
        Dim csv As String = Path.Combine(splicer.folder, "SpliceData.csv")
        Try
            Dim frm As frmMainteApp = Nothing
            Dim page As Object = ListedPage(frm)
            ' What "Output CSV (with serial number)" writes once the file is chosen.
            Call New clsSpliceDataLogic().outputCsvFile(csv, DirectCast(Member(page, "displayInfoList"), List(Of clsSpliceDataLogic.spliceDataDisplayInfo)), True)
            Dim lines As String() = File.ReadAllLines(csv)
            Assert.Equal(13, lines.Length)
            Assert.StartsWith("S/N,Data No.,Date,Time,", lines(0).TrimStart(ChrW(&HFEFF)))
            Assert.Equal("19X000000123,0001," & Today.ToString("dd/MM/yyyy") & ",10:00,Core alignment,SM AUTO,SPLICE 1,0.1,0.2,0.1,0.0,0.0,0.0,0.0,100,0.010", lines(1))
        Finally
            EndProgram(Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub DoubleClickedRowOpensItsDetail()
        Try
            Dim frm As frmMainteApp = Nothing
            Dim page As Object = ListedPage(frm)
            Dim grid As DataGridView = DirectCast(Member(page, "dgvConnectionHistory"), DataGridView)
            Run(page, "dispDetailForm", frm, grid.Rows(1))
            Using detail As frmConnectionHistoryDetail = Application.OpenForms.OfType(Of frmConnectionHistoryDetail)().Last()
                Assert.EndsWith("[0002]", detail.Text)
                Assert.Equal("0.020", DirectCast(Member(detail, "lblLoss"), Label).Text)
                Assert.Equal("----", DirectCast(Member(detail, "lblAlign"), Label).Text)
                Assert.Equal("0.3", DirectCast(Member(detail, "lblAngleRight"), Label).Text)
            End Using
        Finally
            EndProgram(Nothing)
        End Try
    End Sub
End Class

<Collection("stand-in splicer")>
Public Class ConnectionHistoryT72CTests
    Implements IClassFixture(Of SplicerOnPty)

    Private ReadOnly splicer As SplicerOnPty

    Public Sub New(ByVal splicer As SplicerOnPty)
        Me.splicer = splicer
    End Sub

    <Fact>
    Public Sub T72CListShowsTheSplicerCsvRows()
        Try
            Dim frm As frmMainteApp = StartProgram(splicer, "ST_T72C")
            Dim page As Object = Member(frm, "connectionHistoryControl_T72C_Z2C")
            ' What "Show List" runs for the internal memory: MM540, then FT110splicedataPlus.csv.
            Run(page, "bgwUpdateData_DoWork", Member(page, "bgwUpdateData"), New DoWorkEventArgs(Nothing))
            Dim grid As DataGridView = DirectCast(Member(page, "dgvConnectionHistory"), DataGridView)
            Assert.Equal(12, grid.Rows.Count)
            Dim cells As String() = grid.Rows(0).Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)).ToArray()
            Assert.Equal({Today.AddHours(10).ToString("yyyy/MM/dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture), "SM AUTO", "0.01 dB"}, cells)
        Finally
            EndProgram(Nothing)
        End Try
    End Sub
End Class
