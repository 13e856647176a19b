Imports System.IO
Imports System.Reflection
Imports MainteApp
Imports Xunit

''' <summary>The stand-in splicer as a generic single-core splicer (a 71C, type 09).</summary>
Public Class Type09SplicerOnPty
    Inherits SplicerOnPty
    Public Sub New()
        MyBase.New("09X000000123")
    End Sub
End Class

''' <summary>
''' The generic splicer settings page (uctSplicerSettings) against the stand-in splicer: the program
''' connects as at start-up (startupAuth), the page runs its load worker, its cell check and
''' command, its copy menu with the copy dialog accepted, and loads again.
''' </summary>
Public Module SplicerSettingsPage

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Function connect(ByVal splicer As SplicerOnPty) As frmMainteApp
        ' The port of another stand-in may still be open.
        Call New com_service.clsComFusionSplicer().close()
        Dim frm As frmMainteApp = StartProgram(splicer, "OTHER")
        frm.discriminateSplicer()
        Return frm
    End Function

    ''' <summary>The page on a shown form, loaded by its worker.</summary>
    Public Function open(ByVal frm As frmMainteApp) As uctSplicerSettings
        Dim page As New uctSplicerSettings(frm) With {.Dock = DockStyle.Fill}
        Dim host As New Form With {.Width = 1000, .Height = 700}
        host.Controls.Add(page)
        host.Show()
        reload(page)
        Return page
    End Function

    Public Sub reload(ByVal page As uctSplicerSettings)
        GetType(uctSplicerSettings).GetMethod("bgwUpdateData_DoWork", Flags).Invoke(page, {Nothing, Nothing})
        Application.DoEvents()
    End Sub

    Public Function grid(ByVal page As uctSplicerSettings, ByVal name As String) As DataGridView
        Return DirectCast(GetType(uctSplicerSettings).GetProperty(name, Flags).GetValue(page, Nothing), DataGridView)
    End Function

    ''' <summary>The shown text of the row named in column 0, in the column with that header.</summary>
    Public Function shown(ByVal dgv As DataGridView, ByVal row As String, ByVal column As String) As String
        Dim r As DataGridViewRow = dgv.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells(0).Value) = row)
        Return CStr(r.Cells(dgv.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = column).Index).FormattedValue)
    End Function

    ''' <summary>The value of the stand-in's program CSV in the row and column (0 = name).</summary>
    Public Function kept(ByVal splicer As SplicerOnPty, ByVal file As String, ByVal section As String, ByVal row As String, ByVal column As Integer) As String
        Dim lines As String() = System.IO.File.ReadAllLines(Path.Combine(splicer.folder, "files", file), Text.Encoding.GetEncoding("shift-jis"))
        Dim first As Integer = Array.FindIndex(lines, Function(l) l.StartsWith(section & ","))
        Return Array.Find(lines.Skip(first).ToArray(), Function(l) l.StartsWith(row & ",")).Split(","c)(column)
    End Function

    ''' <summary>Types a value into a cell and leaves it, as a user does; False when the page's check refused it.</summary>
    Public Function edit(ByVal dgv As DataGridView, ByVal row As String, ByVal column As String, ByVal text As String) As Boolean
        Dim r As DataGridViewRow = dgv.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells(0).Value) = row)
        dgv.CurrentCell = r.Cells(dgv.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = column).Index)
        dgv.BeginEdit(True)
        dgv.EditingControl.Text = text
        Dim ok As Boolean = dgv.EndEdit()
        If Not ok Then dgv.CancelEdit()
        Return ok
    End Function

    ''' <summary>Runs the page's Copy menu item on a cell of the tab, accepting the copy dialog it opens.</summary>
    Public Sub copy(ByVal page As uctSplicerSettings, ByVal tab As Integer, ByVal dgv As DataGridView, ByVal column As String)
        DirectCast(GetType(uctSplicerSettings).GetProperty("tabSplicerSettings", Flags).GetValue(page, Nothing), TabControl).SelectedIndex = tab
        dgv.CurrentCell = dgv(dgv.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.HeaderText = column).Index, 1)
        dgv.ClearSelection()
        dgv.CurrentCell.Selected = True
        Dim accept As EventHandler = Sub(s, e)
                                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                             Dim ok As Control() = f.Controls.Find("btnOK", True)
                                             If f.Visible AndAlso ok.Length > 0 Then DirectCast(ok(0), Button).PerformClick()
                                             ' A message box (an error) is closed, so that the test fails instead of waiting.
                                             If f.Visible AndAlso f.Modal AndAlso ok.Length = 0 Then f.Close()
                                         Next
                                     End Sub
        AddHandler Application.Idle, accept
        Try
            GetType(uctSplicerSettings).GetMethod("cmiCopy_Click", Flags).Invoke(page, {Nothing, EventArgs.Empty})
        Finally
            RemoveHandler Application.Idle, accept
        End Try
    End Sub

End Module

<Collection("stand-in splicer")>
Public Class SplicerSettingsGenericTests
    Implements IClassFixture(Of Type09SplicerOnPty)

    Private ReadOnly splicer As SplicerOnPty

    Public Sub New(ByVal splicer As Type09SplicerOnPty)
        Me.splicer = splicer
    End Sub

    <Fact>
    Public Sub LoadShowsTheSplicersProgramsAndFunctions()
        Dim page As uctSplicerSettings = open(connect(splicer))
        Dim splice As DataGridView = grid(page, "dgvSpliceProgram")
        ' Stored program numbers are shown one higher on a single-core splicer.
        Assert.Equal("2", shown(splice, "Program Number", "Data 2"))
        Assert.Equal(kept(splicer, "spliceprogram.csv", "Splice Program", "Fusion Time", 5), shown(splice, "Fusion Time", "Data 2"))
        Assert.Equal(kept(splicer, "spliceprogram.csv", "Heater Program", "Sleeve ID Name", 4), shown(grid(page, "dgvHeaterProgram"), "Sleeve ID Name", "Data 1"))
        ' The CSV unit Deg.F is shown as the choice Fahrenheit.
        Assert.Equal("Fahrenheit", shown(grid(page, "dgvFunction"), "Temperature Unit", "Value"))
    End Sub

    <Fact>
    Public Sub AnEditIsSentAndShownAfterReload()
        Dim page As uctSplicerSettings = open(connect(splicer))
        Assert.True(edit(grid(page, "dgvSpliceProgram"), "Fusion Time", "Data 2", "3.10"))
        Assert.Equal("3.10", kept(splicer, "spliceprogram.csv", "Splice Program", "Fusion Time", 5))
        reload(page)
        Assert.Equal("3.10", shown(grid(page, "dgvSpliceProgram"), "Fusion Time", "Data 2"))
    End Sub

    <Theory>
    <InlineData("Fusion Time", "10.00")>
    <InlineData("Arc Power", "Standard+60")>
    <InlineData("Arc Center", "+5")>
    Public Sub AValueOutsideItsRowIsRefusedAndNotSent(ByVal row As String, ByVal value As String)
        Dim page As uctSplicerSettings = open(connect(splicer))
        Dim before As String = kept(splicer, "spliceprogram.csv", "Splice Program", row, 5)
        Assert.False(edit(grid(page, "dgvSpliceProgram"), row, "Data 2", value))
        Assert.Equal(before, kept(splicer, "spliceprogram.csv", "Splice Program", row, 5))
    End Sub

    <Fact>
    Public Sub ACopiedSpliceProgramIsAUserProgramAfterReload()
        Dim page As uctSplicerSettings = open(connect(splicer))
        copy(page, 0, grid(page, "dgvSpliceProgram"), "Data 1")
        reload(page)
        Dim splice As DataGridView = grid(page, "dgvSpliceProgram")
        Dim last As String = splice.Columns(splice.Columns.Count - 1).HeaderText
        ' The dialog proposes the first user program number.
        Assert.Equal("101", shown(splice, "Program Number", last))
        Assert.Equal(shown(splice, "Fusion Time", "Data 1"), shown(splice, "Fusion Time", last))
        Assert.Equal(shown(splice, "Splice ID Name", "Data 1"), shown(splice, "Splice ID Name", last))
        ' Each combo box cell keeps its own column's value.
        Assert.Equal(shown(splice, "Align Method", "Data 1"), shown(splice, "Align Method", last))
        Assert.All(splice.Rows.Cast(Of DataGridViewRow), Sub(r) Assert.Equal(splice.Columns.Count, r.Cells.Count))
    End Sub

    <Fact>
    Public Sub ACopiedHeaterProgramIsShownAfterReload()
        Dim page As uctSplicerSettings = open(connect(splicer))
        copy(page, 1, grid(page, "dgvHeaterProgram"), "Data 1")
        reload(page)
        Dim heater As DataGridView = grid(page, "dgvHeaterProgram")
        Dim last As String = heater.Columns(heater.Columns.Count - 1).HeaderText
        Assert.Equal("51", shown(heater, "Program Number", last))
        Assert.Equal(shown(heater, "Heating Duration A", "Data 1"), shown(heater, "Heating Duration A", last))
        Assert.Equal(shown(heater, "Heater ID Name", "Data 1"), shown(heater, "Heater ID Name", last))
    End Sub

End Class
