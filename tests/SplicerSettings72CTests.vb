Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports MainteApp
Imports Xunit

''' <summary>
''' The T-72C settings page (uctSplicerSettings_T72, as frmMainteApp creates it) against the stand-in
''' splicer (a T-72C, type 73, firmware 1.30) after startupAuth: the grids (drop-down cells too) load from the splicer's
''' SpliceProgramPlus.csv, an edit and a program copy change it, a settings copy CSV is compared and
''' written, a CSV of another model is refused.
''' </summary>
<Collection("stand-in splicer")>
Public Class SplicerSettings72CTests
    Implements IClassFixture(Of SplicerOnPty)

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Private ReadOnly splicer As SplicerOnPty
    Private ReadOnly page As uctSplicerSettings_T72

    Public Sub New(ByVal splicer As SplicerOnPty)
        Me.splicer = splicer
        Try
            Dim frm As frmMainteApp = StartProgram(splicer, "ST_T72C")
            frm.discriminateSplicer()
            page = DirectCast(GetType(frmMainteApp).GetField("splicerSettingsControl_T72", Flags).GetValue(frm), uctSplicerSettings_T72)
        Finally
            common.modUtil.initFusionSplicerType = common.modUtil.FSType.OTHER
        End Try
    End Sub

    Private Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    Private Function Grid(ByVal name As String) As DataGridView
        Return DirectCast(GetType(uctSplicerSettings_T72).GetProperty(name, Flags).GetValue(page, Nothing), DataGridView)
    End Function

    ''' <summary>Loads the page as the Splicer Settings node does; no error is shown.</summary>
    Private Sub Load()
        Assert.Empty(AnsweringDialogs(Sub()
                                          page.updateData()
                                          WaitForReload(page)
                                      End Sub))
    End Sub

    ''' <summary>A row of the stand-in's SpliceProgramPlus.csv (its first line of that name).</summary>
    Private Function SplicerRow(ByVal name As String) As String()
        Return File.ReadAllLines(Path.Combine(splicer.folder, "files", "SpliceProgramPlus.csv")).Select(Function(l) l.Split(","c)).First(Function(f) f(0) = name)
    End Function

    ''' <summary>Runs action while a timer answers the modal dialogs it opens with their default button.</summary>
    Friend Shared Function AnsweringDialogs(ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.Modal Then
                                           seen.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                           If f.AcceptButton IsNot Nothing Then f.AcceptButton.PerformClick() Else f.Close()
                                       End If
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        Return seen
    End Function

    ''' <summary>Waits while a settings page's load worker runs (at most 20 s).</summary>
    Friend Shared Sub WaitForReload(ByVal page As Control)
        Dim worker As BackgroundWorker = DirectCast(page.GetType().GetProperty("bgwUpdateData", Flags).GetValue(page, Nothing), BackgroundWorker)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While worker.IsBusy AndAlso sw.ElapsedMilliseconds < 20000
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    Private Shared Function ValidatingArgs(ByVal column As Integer, ByVal row As Integer, ByVal value As Object) As DataGridViewCellValidatingEventArgs
        Dim ctor As ConstructorInfo = GetType(DataGridViewCellValidatingEventArgs).GetConstructors(Flags).First(Function(c) c.GetParameters().Length = 3)
        Return DirectCast(ctor.Invoke({column, row, value}), DataGridViewCellValidatingEventArgs)
    End Function

    <Fact>
    Public Sub TheGridsShowTheSplicersSettings()
        Load()
        Dim splice As DataGridView = Grid("dgvSpliceProgram")
        ' The file keeps program numbers one lower than shown; the heater temperatures (Fahrenheit) show in Celsius.
        Assert.Equal({"1", "2", "151"}, Enumerable.Range(4, 3).Select(Function(c) CStr(splice(c, 0).Value)).ToArray())
        Assert.Equal(SplicerRow("Arc Power")(6), CStr(splice(6, 5).Value))
        Assert.Equal("Degree C", CStr(Grid("dgvHeaterProgram")(1, 8).Value))
        Assert.Equal(SplicerRow("Auto Start")(4), CStr(Grid("dgvOperationSettings")(4, 2).Value))
    End Sub

    <Fact>
    Public Sub TheDropDownCellsShowTheSplicersValues()
        Load()
        Assert.Empty(DropDownMismatches(Grid("dgvSpliceProgram"), Path.Combine(splicer.folder, "files", "SpliceProgramPlus.csv"), "Splice Program"))
    End Sub

    ''' <summary>
    ''' The drop-down cells of a program grid that do not show the value the splicer's file holds in that
    ''' row and column (the grid's columns are the file's), as "row, column: shown &lt;&gt; held". A grid
    ''' without a drop-down cell is a mismatch itself.
    ''' </summary>
    Friend Shared Function DropDownMismatches(ByVal grid As DataGridView, ByVal file As String, ByVal section As String) As List(Of String)
        Dim rows As List(Of String()) = IO.File.ReadAllLines(file).Select(Function(l) l.Split(","c)).SkipWhile(Function(f) f(0) <> section).Skip(1).TakeWhile(Function(f) f(1) <> "Unit").ToList()
        Dim found As New List(Of String), checked As Integer = 0
        For Each row As DataGridViewRow In grid.Rows
            Dim held As String() = rows.FirstOrDefault(Function(f) f(0) = CStr(row.Cells(0).Value))
            For c As Integer = 4 To grid.ColumnCount - 1
                Dim combo As DataGridViewComboBoxCell = TryCast(row.Cells(c), DataGridViewComboBoxCell)
                If held Is Nothing OrElse combo Is Nothing Then Continue For
                ' The wavelength shows with its unit; a value its list does not offer is left blank (program 1's
                ' fibre detection offers Display ON/OFF).
                Dim expected As String = held(c) & If(held(0) = "Wavelength", "um", "")
                If Not combo.Items.Contains(expected) Then Continue For
                checked += 1
                If CStr(combo.Value) <> expected Then found.Add(held(0) & ", " & c & ": " & CStr(combo.Value) & " <> " & expected)
            Next
        Next
        If checked = 0 Then found.Add(section & ": no drop-down cell")
        Return found
    End Function

    <Fact>
    Public Sub AnEditedValueIsWrittenAndShownAfterAReload()
        Load()
        Dim splice As DataGridView = Grid("dgvSpliceProgram")
        Dim e As DataGridViewCellValidatingEventArgs = ValidatingArgs(6, 5, "Standard+4")
        Invoke(page, "dgv_CellValidating", splice, e)
        Assert.False(e.Cancel)
        Assert.Equal("Standard+4", SplicerRow("Arc Power")(6))
        Load()
        Assert.Equal("Standard+4", CStr(Grid("dgvSpliceProgram")(6, 5).Value))
    End Sub

    <Fact>
    Public Sub AWholePrefusePowerWrittenWithADecimalPointIsWritten()
        Load()
        Dim splice As DataGridView = Grid("dgvSpliceProgram")
        Dim row As Integer = splice.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "Prefuse Power").Index
        Dim e As DataGridViewCellValidatingEventArgs = ValidatingArgs(6, row, "31.0")
        Assert.Empty(AnsweringDialogs(Sub() Invoke(page, "dgv_CellValidating", splice, e)))
        Assert.False(e.Cancel)
        Assert.Equal("31", SplicerRow("Prefuse Power")(6))
    End Sub

    <Fact>
    Public Sub AProgramCopyAddsTheNextUserProgram()
        Load()
        Dim splice As DataGridView = Grid("dgvSpliceProgram")
        splice.ClearSelection()
        splice(6, 5).Selected = True
        Dim copyProcess As MethodInfo = GetType(uctSplicerSettings_T72).GetMethod("programCopyProcess", Flags)
        Dim splicePrograms As Object = [Enum].Parse(copyProcess.GetParameters()(0).ParameterType, "SP")
        AnsweringDialogs(Sub() copyProcess.Invoke(page, {splicePrograms}))
        WaitForReload(page)
        ' Program 151 copied to 152 (kept as 151 in the file), with its values.
        Assert.Equal("151", SplicerRow("Program Number").Last())
        Assert.Equal(SplicerRow("Arc Power")(6), SplicerRow("Arc Power").Last())
        Load()
        Assert.Equal("152", CStr(Grid("dgvSpliceProgram")(7, 0).Value))
    End Sub

    ''' <summary>A setting copy CSV of the operation settings as Save CSV writes it, with values replaced.</summary>
    Private Function SettingCsv(ByVal serial As String, ByVal ParamArray changes As String()) As String
        Dim lines As New List(Of String) From {"Format,OperationSettings", "S/N," & serial, "Ver,1.30", "Info,1,0,0,0", "", "Operation Settings,Unit,Value"}
        For Each row As DataGridViewRow In Grid("dgvOperationSettings").Rows
            If Not row.Visible Then Continue For
            Dim line As String = CStr(row.Cells(0).Value) & "," & CStr(row.Cells(1).Value) & "," & CStr(row.Cells(4).Value)
            For Each c As String In changes
                If line.StartsWith(c.Split(","c)(0) & ",") Then line = c
            Next
            lines.Add(line)
        Next
        Dim file As String = Path.Combine(splicer.folder, serial & "_operation.csv")
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    <Fact>
    Public Sub ASettingCopyShowsTheDifferenceAndWritesIt()
        Load()
        Dim before As String = SplicerRow("Arc Pause")(4)
        Dim after As String = If(before = "ON", "OFF", "ON")
        Dim csv As String = SettingCsv("73X000000001", "Arc Pause,," & after)
        Assert.True(CBool(Invoke(page, "settingCopy_DispDiff", csv)))
        Dim copy As uctSplicerSettings_SettingCopy = DirectCast(GetType(uctSplicerSettings_T72).GetField("settignCopyControl", Flags).GetValue(page), uctSplicerSettings_SettingCopy)
        Assert.Equal(1, copy.getDiffInfoCount())
        Assert.Equal(after & " <- " & before, CStr(Grid("dgvOperationSettings")(4, 0).Value))
        Assert.Equal(Grid("dgvOperationSettings").ColumnCount, Grid("dgvOperationSettings").Rows(0).Cells.Count)
        ' The copy control's worker sends the commands, each answered "SP1E0:…".
        Invoke(copy, "bgwSettingCopy_DoWork", New BackgroundWorker With {.WorkerReportsProgress = True}, New DoWorkEventArgs({copy.getDiffInfoByIdx(0).command}))
        Assert.Equal(after, SplicerRow("Arc Pause")(4))
    End Sub

    <Fact>
    Public Sub ASettingCopyOfAnotherModelIsRefused()
        Load()
        Dim change As String = "Auto Start,," & If(SplicerRow("Auto Start")(4) = "ON", "OFF", "ON")
        ' The same settings from a Z2C (type 84) are refused with a message; from a T-72C they are taken.
        Dim shown As List(Of String) = AnsweringDialogs(Sub() Assert.False(CBool(Invoke(page, "settingCopy_DispDiff", SettingCsv("84X000000001", change)))))
        WaitForReload(page)
        Assert.Single(shown)
        Dim copy As uctSplicerSettings_SettingCopy = DirectCast(GetType(uctSplicerSettings_T72).GetField("settignCopyControl", Flags).GetValue(page), uctSplicerSettings_SettingCopy)
        Assert.Equal(0, copy.getDiffInfoCount())
        Assert.True(CBool(Invoke(page, "settingCopy_DispDiff", SettingCsv("73X000000001", change))))
        Assert.Equal(1, copy.getDiffInfoCount())
        Invoke(page, "settingCopy_CsvCancel")
        WaitForReload(page)
    End Sub

End Class

''' <summary>The stand-in splicer as a Z2C (type 84).</summary>
Public Class Z2CSplicerOnPty
    Inherits SplicerOnPty
    Public Sub New()
        MyBase.New("84X000000123")
    End Sub
End Class

''' <summary>
''' The Z2C settings page (uctSplicerSettings_Z2C, as frmMainteApp creates it; also the T-502S and Z2C+
''' pages) against the stand-in splicer as a Z2C after startupAuth: the grids load from the splicer's
''' SpliceProgramPlus.csv, a program copy gives a copy of its source.
''' </summary>
<Collection("stand-in splicer")>
Public Class SplicerSettingsZ2CTests
    Implements IClassFixture(Of Z2CSplicerOnPty)

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Private ReadOnly splicer As SplicerOnPty
    Private ReadOnly page As uctSplicerSettings_Z2C

    Public Sub New(ByVal splicer As Z2CSplicerOnPty)
        Me.splicer = splicer
        ' The port of another stand-in may still be open.
        Call New com_service.clsComFusionSplicer().close()
        Try
            Dim frm As frmMainteApp = StartProgram(splicer, "ST_T72C")
            frm.discriminateSplicer()
            page = DirectCast(GetType(frmMainteApp).GetField("splicerSettingsControl_Z2C", Flags).GetValue(frm), uctSplicerSettings_Z2C)
            ' Its load worker invokes on the page, which needs its window for that.
            page.CreateControl()
        Finally
            common.modUtil.initFusionSplicerType = common.modUtil.FSType.OTHER
        End Try
    End Sub

    Private Function Grid(ByVal name As String) As DataGridView
        Return DirectCast(GetType(uctSplicerSettings_Z2C).GetProperty(name, Flags).GetValue(page, Nothing), DataGridView)
    End Function

    Private ReadOnly Property SettingsFile As String
        Get
            Return Path.Combine(splicer.folder, "files", "SpliceProgramPlus.csv")
        End Get
    End Property

    ''' <summary>Loads the page as the Splicer Settings node does, with a timer answering its dialogs with their default button.</summary>
    Private Sub Load()
        Assert.Empty(SplicerSettings72CTests.AnsweringDialogs(Sub()
                                                                  page.updateData()
                                                                  SplicerSettings72CTests.WaitForReload(page)
                                                              End Sub))
    End Sub

    <Fact>
    Public Sub TheDropDownCellsShowTheSplicersValues()
        Load()
        Assert.Empty(SplicerSettings72CTests.DropDownMismatches(Grid("dgvSpliceProgram"), SettingsFile, "Splice Program"))
    End Sub

    ''' <summary>The rows of a program section of the splicer's file, its header row first.</summary>
    Private Function SplicerSection(ByVal name As String) As List(Of String())
        Return File.ReadAllLines(SettingsFile).Select(Function(l) l.Split(","c)).SkipWhile(Function(f) f(0) <> name).
            TakeWhile(Function(f) f(0) = name OrElse f(1) <> "Unit").ToList()
    End Function

    ''' <summary>Runs a copy of the page on the column of program n of a grid, its dialog accepted as it opens, and waits for the reload.</summary>
    Private Sub CopyProgram(ByVal copyProcess As String, ByVal gridName As String, ByVal n As String)
        Load()
        Dim dgv As DataGridView = Grid(gridName)
        dgv.ClearSelection()
        dgv(Enumerable.Range(0, dgv.ColumnCount).First(Function(c) CStr(dgv(c, 0).Value) = n), 9).Selected = True
        SplicerSettings72CTests.AnsweringDialogs(Sub() GetType(uctSplicerSettings_Z2C).GetMethod(copyProcess, Flags).Invoke(page, {dgv}))
        Load()
    End Sub

    <Fact>
    Public Sub ASpliceProgramCopyHoldsItsSourcesValues()
        CopyProgram("spliceProgramCopyProcess", "dgvSpliceProgram", "151")
        ' The new program (kept as 151, one less) is the last column; the drop-down values and the fibre
        ' pulling values (read from the splicer while fibre pulling is off) and the rows it does not use ("----") are its source's.
        Dim rows As List(Of String()) = SplicerSection("Splice Program")
        Dim source As Integer = Array.IndexOf(rows(1), "150")
        Assert.Equal("151", rows(1).Last())
        Assert.Empty(rows.Skip(2).Where(Function(f) f(source) <> f.Last()).Select(Function(f) f(0) & ": " & f.Last() & " <> " & f(source)))
        Assert.Equal("152", CStr(Grid("dgvSpliceProgram")(Grid("dgvSpliceProgram").ColumnCount - 1, 0).Value))
    End Sub

    <Fact>
    Public Sub AHeaterProgramCopyIsKept()
        CopyProgram("heaterProgramCopyProcess", "dgvHeaterProgram", "51")
        ' The copy writes each value of the new program 52 (kept as 51); the preheating rows it does not send.
        Dim rows As List(Of String()) = SplicerSection("Heater Program")
        Dim source As Integer = Array.IndexOf(rows(1), "50")
        Assert.Equal("51", rows(1).Last())
        Assert.Empty(rows.Skip(2).Where(Function(f) Not f(0).StartsWith("Preheating") AndAlso f(source) <> f.Last()).Select(Function(f) f(0) & ": " & f.Last() & " <> " & f(source)))
        Assert.Equal("52", CStr(Grid("dgvHeaterProgram")(Grid("dgvHeaterProgram").ColumnCount - 1, 0).Value))
    End Sub

End Class
