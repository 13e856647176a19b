Imports System.Reflection
Imports Xunit

' The splicer settings pages of 006 (uctSplicerSettings, _T72, _Z2C) and their copy dialogs,
' without a splicer: the CSV the splicer sends is read from tests/data.
Public Class SplicerSettingsTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    Private Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetProperty(name, Flags).GetValue(target, Nothing)
    End Function

    ''' <summary>The input control beside the label of an item in a copy dialog.</summary>
    Private Shared Function InputOf(ByVal dlg As Form, ByVal label As String) As Control
        Dim items As TableLayoutPanel = DirectCast(Member(dlg, "tlpItems"), TableLayoutPanel)
        For i As Integer = 0 To items.Controls.Count - 2
            If TypeOf items.Controls(i) Is Label AndAlso items.Controls(i).Text = label Then Return items.Controls(i + 1)
        Next
        Return Nothing
    End Function

    Private Shared Function ValidatingArgs(ByVal column As Integer, ByVal row As Integer, ByVal value As Object) As DataGridViewCellValidatingEventArgs
        Dim ctor As ConstructorInfo = GetType(DataGridViewCellValidatingEventArgs).GetConstructors(Flags) _
            .First(Function(c) c.GetParameters().Length = 3)
        Return DirectCast(ctor.Invoke({column, row, value}), DataGridViewCellValidatingEventArgs)
    End Function

    <Fact>
    Public Sub CopyDialogShowsTheCopiedValuesAndWritesTheEnteredOnesBack()
        Using dlg As New MainteApp.frmAddSpliceProgramZ2C(Nothing)
            With dlg.copyDataInfo
                .programNumberList = New Dictionary(Of String, Integer) From {{"151", 4}}
                .nProgramNumberMax = 300 : .nProgramNumberMin = 151 : .sProgramNumberVal = "152"
                .nArcTimeMax = 9.99D : .nArcTimeMin = 0.1D : .sArcTimeVal = "1.50"
                .sNameNameVal = "SM" : .sNoteVal = "kept"
            End With
            dlg.isSupportFsmaVer250t72Cz2C = False
            dlg.Show()

            ' The note row is left out when the splicer has no notes.
            Assert.Null(InputOf(dlg, "Note"))
            Dim arcTime As NumericUpDown = DirectCast(InputOf(dlg, "Arc Time"), NumericUpDown)
            Assert.Equal(2, arcTime.DecimalPlaces)
            Assert.Equal(1.5D, arcTime.Value)
            arcTime.Value = 2.25D
            InputOf(dlg, "Name Name").Text = "MM"

            Dim ok As Button = dlg.AcceptButton
            ok.PerformClick()
            Assert.Equal("2.25", dlg.copyDataInfo.sArcTimeVal)
            Assert.Equal("MM", dlg.copyDataInfo.sNameNameVal)
            Assert.Equal("152", dlg.copyDataInfo.sProgramNumberVal)
            Assert.Equal("kept", dlg.copyDataInfo.sNoteVal)
        End Using
    End Sub

    <Theory>
    <InlineData("Standard+2", False)>
    <InlineData("Standard+2.5", True)>
    <InlineData("Standard+11", True)>
    <InlineData("2", True)>
    Public Sub ArcPowerMustBeAWholeStandardOffsetWithinTheRange(ByVal entered As String, ByVal refused As Boolean)
        Dim dgv As New DataGridView
        For Each header As String In {"Splice Program", "Unit", "Min.", "Max.", "Data 1"}
            dgv.Columns.Add(header, header)
        Next
        dgv.Rows.Add("Arc Power", "", "Standard-10", "Standard+10", "Standard+0")
        Dim e As DataGridViewCellValidatingEventArgs = ValidatingArgs(4, 0, entered)
        GetType(MainteApp.uctSplicerSettings_T72).GetMethod("spliceProgramValidatingProcess", Flags).Invoke(Nothing, {dgv, e})
        Assert.Equal(refused, e.Cancel)
    End Sub

    <Fact>
    Public Sub ACopiedGapsetPositionTakesItsOwnSign()
        ' A 71C+ copy with arc power 10 and gapset position -5, on a bare grid of a page built without its constructor.
        Dim page As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(MainteApp.uctSplicerSettings))
        Dim dgv As New DataGridView With {.AllowUserToAddRows = False}
        For Each header As String In {"Splice Program", "Unit", "Min.", "Max.", "Data 1"}
            dgv.Columns.Add("col" & (dgv.Columns.Count + 1), header)
        Next
        dgv.Rows.Add("Program Number", "", "0", "300", "1")
        dgv.Rows.Add("Arc Power", "", "Standard-50", "Standard+50", "Standard+10")
        dgv.Rows.Add("Gapset Position", "", "Standard-50", "Standard+50", "Standard-5")
        page.GetType().GetProperty("dgvSpliceProgram", Flags).SetValue(page, dgv, Nothing)
        Dim info As New MainteApp.frmAddSpliceProgramPlus.clsCopyDataInfoPlus With {.sProgramNumberVal = "152", .sArcPowerVal = "10", .sGapsetPositionVal = "-5"}
        page.GetType().GetMethod("setCopyDataRowValuePlus", Flags).Invoke(page, {info, New Dictionary(Of String, Integer), "col5"})
        Assert.Equal({"Standard+10", "Standard-5"}, {CStr(dgv(5, 1).Value), CStr(dgv(5, 2).Value)})
    End Sub

    <Fact>
    Public Sub Z2CPageReadsTheSplicerCsvIntoItsGrids()
        ' Built without its constructor (whose layout comes from the page's resources), with bare grids.
        Dim page As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(MainteApp.uctSplicerSettings_Z2C))
        For Each name As String In {"dgvSpliceProgram", "dgvHeaterProgram", "dgvOperationSettings", "dgvFunction"}
            page.GetType().GetProperty(name, Flags).SetValue(page, New DataGridView With {.AllowUserToAddRows = False}, Nothing)
        Next
        Dim path As String = IO.Path.Combine(AppContext.BaseDirectory, "data", "SpliceProgramPlus_Z2C.csv")
        page.GetType().GetMethod("dispSpliceProgramCsv", Flags).Invoke(page, {path})

        Dim splice As DataGridView = DirectCast(Member(page, "dgvSpliceProgram"), DataGridView)
        Dim heater As DataGridView = DirectCast(Member(page, "dgvHeaterProgram"), DataGridView)
        Dim func As DataGridView = DirectCast(Member(page, "dgvFunction"), DataGridView)
        ' Stored program numbers are shown one higher; the minimum and maximum stay.
        Assert.Equal({"Program Number", "", "0", "300", "1", "151"}, splice.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray())
        Assert.Equal("1.55um", splice(5, 1).Value)
        ' A Celsius unit shows the heater temperatures (sent in Fahrenheit) in Celsius.
        Assert.Equal({"Degree C", "100", "250", "200"}, heater.Rows(1).Cells.Cast(Of DataGridViewCell).Skip(1).Select(Function(c) CStr(c.Value)).ToArray())
        ' Sound OFF hides the sound rows; nothing after the security line is read.
        Assert.Equal(4, func.Rows.Count)
        Assert.False(func.Rows(2).Visible)
        Assert.True(func.Rows(1).Visible)
    End Sub

End Class
