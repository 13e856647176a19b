Imports System.IO
Imports System.Reflection
Imports System.Text
Imports MainteApp
Imports Xunit

''' <summary>
''' The error log page (uctErrorLog) of the program, started the way the program starts (settings
''' from app_setting.conf, startupAuth) against the stand-in splicer of each type, with a log of
''' the test's own written into the stand-in's folder.
''' </summary>
<Collection("stand-in splicer")>
Public Class ErrorLogTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Private Const LogHeader As String = "dd/mm/yyyy hh:mm:ss,ErrorID,Program,Message"
    Private Shared ReadOnly texts As New Resources.ResourceManager("MainteApp.Resources", GetType(frmMainteApp).Assembly)

    ''' <summary>The stand-in splicer with another serial, in a folder of its own.</summary>
    Private Class TypedSplicer
        Inherits SplicerOnPty
        Public Sub New(ByVal serialNo As String)
            MyBase.New(serialNo, "--busy MM999 --error XX", "errlog_")
        End Sub

        ''' <summary>The splicer's error log as FT01012 and FT110spliceerrlog.csv send it (Shift-JIS).</summary>
        Public Sub writeLog(ByVal ParamArray lines As String())
            For Each name As String In {"spliceerrlog.bin", "spliceerrlog.csv"}
                File.WriteAllText(Path.Combine(folder, "files", name), String.Join(vbCrLf, lines) & vbCrLf, Encoding.GetEncoding("shift-jis"))
            Next
        End Sub
    End Class

    ''' <summary>Starts the program's main form on the splicer and gives its error log page.</summary>
    Private Shared Function startPage(ByVal splicer As SplicerOnPty, ByVal fsVariant As String) As uctErrorLog
        Dim frm As frmMainteApp = StartProgram(splicer, fsVariant)
        Return DirectCast(GetType(frmMainteApp).GetField("errorLogControl", Flags).GetValue(frm), uctErrorLog)
    End Function

    ''' <summary>What the page's worker does when the page is shown: fetch the log and fill the grid.</summary>
    Private Shared Sub fetch(ByVal page As uctErrorLog)
        Try
            GetType(uctErrorLog).GetMethod("bgwUpdateData_DoWork", Flags).Invoke(page, {Nothing, Nothing})
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    Private Shared Sub closeAll(ByVal page As uctErrorLog)
        EndProgram(page.FindForm())
    End Sub

    Private Shared Function grid(ByVal page As uctErrorLog) As DataGridView
        Return DirectCast(GetType(uctErrorLog).GetProperty("dgvErrorLog", Flags).GetValue(page, Nothing), DataGridView)
    End Function

    ''' <summary>The grid as the user sees it: the shown columns' headers, then each row, comma-joined.</summary>
    Private Shared Function shown(ByVal dgv As DataGridView) As String()
        Dim cols = dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).ToList()
        Dim lines As New List(Of String) From {String.Join(",", cols.Select(Function(c) c.HeaderText))}
        For Each row As DataGridViewRow In dgv.Rows
            lines.Add(String.Join(",", cols.Select(Function(c) CStr(row.Cells(c.Index).Value))))
        Next
        Return lines.ToArray()
    End Function

    ''' <summary>Answers the next save dialog with a path, as a user who types it and presses Save.</summary>
    Private Shared Sub answerSaveDialog(ByVal path As String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim form As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) TypeOf f.GetType().GetField("owner", Flags)?.GetValue(f) Is FileDialog)
                If form Is Nothing Then Return
                timer.Stop()
                Dim dlg As Object = form.GetType().GetField("owner", Flags).GetValue(form)
                DirectCast(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(dlg), ComboBox).Text = path
                DirectCast(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(dlg), Button).PerformClick()
            End Sub
        timer.Start()
    End Sub

    <Theory>
    <InlineData("39X000000124", "OTHER")>
    <InlineData("73X000000124", "ST_T72C")>
    <InlineData("51X000000124", "ST_T72C")>
    <InlineData("A0X000000124", "ST_T72C")>
    Public Sub LogIsListedByDateAndErrorId(ByVal serialNo As String, ByVal fsVariant As String)
        Using splicer As New TypedSplicer(serialNo)
            splicer.writeLog(LogHeader, "02/01/2024 10:07:05,1081,001,a", "03/01/2024 11:20:41,2010,002,b")
            Dim page As uctErrorLog = startPage(splicer, fsVariant)
            Try
                fetch(page)
                Assert.Equal({"dd/mm/yyyy hh:mm:ss,ErrorID", "02/01/2024 10:07:05,1081", "03/01/2024 11:20:41,2010"}, shown(grid(page)))
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

    <Theory>
    <InlineData("39X000000124", "OTHER", "OPERATION_MSG_ERR_IP00_1")>
    <InlineData("73X000000124", "ST_T72C", "OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_1")>
    <InlineData("51X000000124", "ST_T72C", "OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_1")>
    <InlineData("A0X000000124", "ST_T72C", "OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_1")>
    Public Sub DoubleClickShowsTheMessageOfTheTypeForTheId(ByVal serialNo As String, ByVal fsVariant As String, ByVal message As String)
        Using splicer As New TypedSplicer(serialNo)
            splicer.writeLog(LogHeader, "03/01/2024 11:20:41,2010,002,b", "02/01/2024 10:07:05,1081,001,a")
            Dim page As uctErrorLog = startPage(splicer, fsVariant)
            Try
                fetch(page)
                Dim dgv As DataGridView = grid(page)
                dgv.Rows(1).Selected = True
                GetType(uctErrorLog).GetMethod("dgvErrorLog_CellDoubleClick", Flags).Invoke(page, {dgv, New DataGridViewCellEventArgs(0, 1)})
                Using detail As frmErrorLogDetail = Application.OpenForms.OfType(Of frmErrorLogDetail).Single()
                    Assert.Equal("02/01/2024 10:07:05", detail.Text)
                    Assert.Equal(texts.GetString(message & "_DETAIL") & " (Error No.1081)" & vbCrLf & texts.GetString(message & "_STEP"),
                                 DirectCast(GetType(frmErrorLogDetail).GetProperty("txtErrorMessage", Flags).GetValue(detail, Nothing), TextBox).Text)
                End Using
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub CsvWithSerialNumberHoldsWhatTheGridShows()
        Using splicer As New TypedSplicer("39X000000124")
            splicer.writeLog(LogHeader, "02/01/2024 10:07:05,1081,001,""a, b""", "03/01/2024 11:20:41,2010,002,c")
            Dim page As uctErrorLog = startPage(splicer, "OTHER")
            Try
                fetch(page)
                Dim csv As String = Path.Combine(splicer.folder, "errorlog.csv")
                answerSaveDialog(csv)
                GetType(uctErrorLog).GetMethod("cmiOutputCsvAddSn_Click", Flags).Invoke(page, {Nothing, EventArgs.Empty})
                Assert.Equal(shown(grid(page)).Select(Function(line, i) If(i = 0, "S/N", "39X000000124") & "," & line).ToArray(), File.ReadAllLines(csv))
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnTheHeaderOfALogWithoutEntriesOpensNothing()
        Using splicer As New TypedSplicer("39X000000124")
            splicer.writeLog(LogHeader)
            Dim page As uctErrorLog = startPage(splicer, "OTHER")
            Try
                fetch(page)
                GetType(uctErrorLog).GetMethod("dgvErrorLog_CellDoubleClick", Flags).Invoke(page, {grid(page), New DataGridViewCellEventArgs(0, -1)})
                Assert.Empty(Application.OpenForms.OfType(Of frmErrorLogDetail))
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LogWithoutEntriesListsNothingAndAMissingLogGivesTheFileMessage()
        Using splicer As New TypedSplicer("39X000000124")
            splicer.writeLog(LogHeader)
            Dim page As uctErrorLog = startPage(splicer, "OTHER")
            Try
                fetch(page)
                Assert.Equal({"dd/mm/yyyy hh:mm:ss,ErrorID"}, shown(grid(page)))

                File.Delete(Path.Combine(splicer.folder, "files", "spliceerrlog.bin"))
                Dim ex As clsMainteAppException = Assert.Throws(Of clsMainteAppException)(Sub() fetch(page))
                Assert.Equal(texts.GetString("COMMON_MSG_ERR_SERIAL_COM_FILE_NOT_FOUND"), ex.Message)
            Finally
                closeAll(page)
            End Try
        End Using
    End Sub

End Class
