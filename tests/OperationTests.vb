Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports MainteApp
Imports Xunit

''' <summary>The stand-in splicer as a generic splicer (type 39, a 71C+) in a folder of its own.</summary>
Public Class GenericSplicer
    Inherits SplicerOnPty

    Public Sub New()
        MyBase.New("39X000000150", "--busy MM999 --error XX", "operation_")
    End Sub

    Protected Sub New(ByVal serialNo As String, ByVal options As String, ByVal folderPrefix As String)
        MyBase.New(serialNo, options, folderPrefix)
    End Sub

    ''' <summary>A value the stand-in keeps in its params.txt.</summary>
    Public Function param(ByVal key As String) As String
        Return File.ReadAllLines(Path.Combine(folder, "files", "params.txt")).Where(Function(l) l.StartsWith(key & "=")) _
            .Select(Function(l) l.Substring(key.Length + 1)).FirstOrDefault()
    End Function
End Class

''' <summary>A generic stand-in splicer that answers BUSY when a splice starts (AT1).</summary>
Public Class BusySplicer
    Inherits GenericSplicer

    Public Sub New()
        MyBase.New("39X000000151", "--busy AT1", "operation_busy_")
    End Sub
End Class

''' <summary>
''' The operation page (uctOperation) of the program on a generic splicer: the program is started as
''' it starts (app_setting.conf, startupAuth), the page is opened with showProcess and driven through
''' the handlers and workers its buttons run. The page's message boxes are answered in turn.
''' </summary>
<Collection("stand-in splicer")>
Public Class OperationTests
    Implements IClassFixture(Of GenericSplicer)

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Private Shared ReadOnly res As New Resources.ResourceManager("MainteApp.Resources", GetType(frmMainteApp).Assembly)

    Private ReadOnly splicer As GenericSplicer
    ''' <summary>The buttons to press in the next message boxes ("OK" when none is left), and the texts they showed.</summary>
    Private ReadOnly answers As New Queue(Of String)
    Private ReadOnly shown As New List(Of String)
    Private WithEvents answering As Windows.Forms.Timer
    Private outerContext As Threading.SynchronizationContext
    ''' <summary>VIDEO_CODEC for the next openPage (the settings persist between loads, so it is always written).</summary>
    Private videoCodec As String = "Microsoft Windows Media Video 9"

    ''' <summary>
    ''' The UI thread's context for the workers' completion. Mono's WindowsFormsSynchronizationContext posts to
    ''' the thread that first used it, which in a test host is some earlier test's thread.
    ''' </summary>
    Private Class FormContext
        Inherits Threading.SynchronizationContext
        Private ReadOnly frm As Form
        Public Sub New(ByVal frm As Form)
            Me.frm = frm
        End Sub
        Public Overrides Sub Post(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
            frm.BeginInvoke(d, state)
        End Sub
    End Class

    Public Sub New(ByVal splicer As GenericSplicer)
        Me.splicer = splicer
    End Sub

    Private Sub answerMessageBoxes() Handles answering.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
            shown.Add(CStr(box.GetType().GetField("msgbox_text", Flags).GetValue(box)))
            Dim answer As String = If(answers.Count > 0, answers.Dequeue(), "OK")
            Dim buttons = box.Controls.OfType(Of Button)()
            Dim button As Button = If(buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = answer), buttons.First())
            button.PerformClick()
        Next
    End Sub

    ''' <summary>Starts the program on the stand-in, sends the setup commands and opens the page (answering its dialog Yes).</summary>
    Private Function openPage(ByVal dev As SplicerOnPty, ByRef frm As frmMainteApp, ByVal ParamArray setup As String()) As uctOperation
        frm = StartProgram(dev, "OTHER", "VIDEO_CODEC=" & videoCodec)
        frm.discriminateSplicer()
        Assert.NotEqual(IntPtr.Zero, frm.Handle)
        For Each command As String In setup
            Assert.Equal(0, New clsComServiceHelper().doCommand(command, Nothing, Nothing, Nothing, Nothing, "0").result)
        Next
        ' Workers report back to this thread, as to the program's UI thread.
        outerContext = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New FormContext(frm))
        answering = New Windows.Forms.Timer With {.Interval = 200}
        answering.Start()
        answers.Enqueue("Yes")
        Dim page As uctOperation = DirectCast(GetType(frmMainteApp).GetField("operationControl", Flags).GetValue(frm), uctOperation)
        Assert.True(page.showProcess())
        Return page
    End Function

    ''' <summary>Stops the camera and frees the port (what closing the page does, without the power off).</summary>
    Private Sub closePage(ByVal page As uctOperation, ByVal frm As frmMainteApp)
        If page IsNot Nothing Then
            clsDShowLibLogic.getInstance().stopCapture(frm)
            clsDShowLibLogic.getInstance().removeVideoRendererOwner(DirectCast(member(page, "pnlOperationSplicerCapture"), Control))
        End If
        answering?.Stop()
        Threading.SynchronizationContext.SetSynchronizationContext(outerContext)
        EndProgram(frm)
    End Sub

    Private Shared Function member(ByVal page As uctOperation, ByVal name As String) As Object
        Return GetType(uctOperation).GetProperty(name, Flags).GetValue(page, Nothing)
    End Function

    Private Shared Sub invoke(ByVal page As uctOperation, ByVal method As String, ByVal ParamArray args As Object())
        Try
            GetType(uctOperation).GetMethod(method, Flags).Invoke(page, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ''' <summary>Runs a worker's DoWork on this thread, as the worker runs it, with the combo index it is given.</summary>
    Private Shared Sub runWorker(ByVal page As uctOperation, ByVal worker As String, ByVal argument As Object)
        invoke(page, worker & "_DoWork", member(page, worker), New DoWorkEventArgs(argument))
    End Sub

    ''' <summary>Pumps this (the UI) thread until the condition holds.</summary>
    Private Shared Sub pumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            Assert.True(sw.Elapsed.TotalSeconds < seconds, "timed out")
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function messages(ByVal page As uctOperation) As String
        Return DirectCast(member(page, "txtOperationMessage"), TextBox).Text
    End Function

    <Fact>
    Public Sub OpenFillsTheProgramsFromTheSplicerAndStartsTheCamera()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            page = openPage(splicer, frm, "RM01010151", "RM01030016")
            Dim splice As ComboBox = DirectCast(member(page, "cmbSpliceProgram"), ComboBox)
            Dim heater As ComboBox = DirectCast(member(page, "cmbHeaterProgram"), ComboBox)
            ' The 71C+ list (FT01015): program names from the Name row, the splicer's program 151 (file number 150) selected.
            Assert.Equal({"SM AUTO", "ATTN 8DB", "USER SM"}, splice.Items.Cast(Of String)())
            Assert.Equal(1, splice.SelectedIndex)
            Assert.Equal({"STANDARD", "MICRO"}, heater.Items.Cast(Of String)())
            Assert.Equal(0, heater.SelectedIndex)
            Assert.Equal(res.GetString("OPERATION_LBL_MODE_ARCTEST"), DirectCast(member(page, "lblMode"), Label).Text)
            Assert.True(clsDShowLibLogic.getInstance().isRunningCapture())
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub SplicePrintsTheLossTheSplicerMeasured()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            page = openPage(splicer, frm, "RM01030000")
            ' Start: OK; additional arc: No; the completion message.
            answers.Enqueue("OK") : answers.Enqueue("No") : answers.Enqueue("OK")
            runWorker(page, "bgwSplice", 0)
            Dim loss As Double = CInt(splicer.param("CMD:IP080")) / 1000
            Assert.Contains(res.GetString("OPERATION_MSG_INFO_LOSS") & " : " & loss.ToString() & " dB", messages(page))
            Assert.EndsWith(res.GetString("OPERATION_MSG_INFO_SPLICE_COMPLETE") & vbCrLf, messages(page))
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub SpliceWithStopBeforeArcingArcsOnAT3()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            ' Stop before arcing turned on through the splicer's function setting.
            page = openPage(splicer, frm, "SP100010001", "RM01030000")
            Dim arcs As String = splicer.param("AT:arcs")
            answers.Enqueue("OK") : answers.Enqueue("No") : answers.Enqueue("OK")
            runWorker(page, "bgwSplice", 0)
            Assert.Contains(res.GetString("OPERATION_MSG_INFO_STOP_BEFORE_ARCING"), messages(page))
            Assert.Equal(CInt(If(arcs, "0")) + 1, CInt(splicer.param("AT:arcs")))
            Assert.EndsWith(res.GetString("OPERATION_MSG_INFO_SPLICE_COMPLETE") & vbCrLf, messages(page))
        Finally
            If page IsNot Nothing Then Call New clsComServiceHelper().doCommand("SP100010000", Nothing, Nothing, Nothing, Nothing, "0")
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub ArcTestPrintsTheResultAndReturnsToSpliceMode()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            page = openPage(splicer, frm, "RM01010001", "RM01030016")
            answers.Enqueue("OK") : answers.Enqueue("OK")
            runWorker(page, "bgwArcTest", 0)
            Assert.Contains("Arc Count: " & splicer.param("TD:arcs") & vbCrLf, messages(page))
            Assert.Equal("000", splicer.param("RM:03"))
            Assert.Equal(res.GetString("OPERATION_LBL_MODE_SPLICE"), DirectCast(member(page, "lblMode"), Label).Text)
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub ModeChangeSwitchesTheSplicerToArcTestAndBack()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            page = openPage(splicer, frm, "RM01030000")
            invoke(page, "btnModeChange_Click", Nothing, EventArgs.Empty)
            Assert.Equal("016", splicer.param("RM:03"))
            Assert.Equal(res.GetString("OPERATION_LBL_MODE_ARCTEST"), DirectCast(member(page, "lblMode"), Label).Text)
            invoke(page, "btnModeChange_Click", Nothing, EventArgs.Empty)
            Assert.Equal("000", splicer.param("RM:03"))
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub ChosenProgramIsSetOnTheSplicerInSpliceMode()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            page = openPage(splicer, frm, "RM01010001", "RM01030016")
            DirectCast(member(page, "cmbSpliceProgram"), ComboBox).SelectedIndex = 1
            Assert.Equal("151", splicer.param("RM:01"))
            Assert.Equal("000", splicer.param("RM:03"))
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub FirstChoiceIsSetWhenTheSplicersProgramIsNotListed()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            page = openPage(splicer, frm, "RM01010999", "RM01030016")
            DirectCast(member(page, "cmbSpliceProgram"), ComboBox).SelectedIndex = 1
            Assert.Equal("151", splicer.param("RM:01"))
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub HeatingReportsDone()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            page = openPage(splicer, frm)
            answers.Enqueue("OK") : answers.Enqueue("OK")
            invoke(page, "btnReinforcement1_Click", Nothing, EventArgs.Empty)
            Assert.EndsWith(res.GetString("OPERATION_MSG_INFO_REINFORCEMENT_1_COMPLETE") & vbCrLf, messages(page))
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub ResetBringsTheCameraBack()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            page = openPage(splicer, frm)
            clsDShowLibLogic.getInstance().stopCapture(frm)
            Assert.False(clsDShowLibLogic.getInstance().isRunningCapture())
            invoke(page, "btnReset_Click", Nothing, EventArgs.Empty)
            Assert.True(clsDShowLibLogic.getInstance().isRunningCapture())
            Assert.DoesNotContain(res.GetString("REMOTE_MSG_INFO_REMOTE_DIAGNOSIS_MODE_ERROR"), messages(page))
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub RecordingWritesItsFileAndTheCameraComesBack()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Dim file As String = Path.Combine(splicer.folder, "rec.avi")
        Try
            page = openPage(splicer, frm)
            ' What btnRec runs once the file is chosen; Stop after a moment; the completion message: OK.
            Dim rec As BackgroundWorker = DirectCast(member(page, "bgwRec"), BackgroundWorker)
            rec.RunWorkerAsync(file)
            pumpUntil(Function() clsDShowLibLogic.getInstance().isRunningRecoding())
            invoke(page, "btnStop_Click", Nothing, EventArgs.Empty)
            pumpUntil(Function() Not rec.IsBusy AndAlso shown.Contains(res.GetString("REMOTE_MSG_INFO_REC_COMPLETE")))
            pumpUntil(Function() clsDShowLibLogic.getInstance().isRunningCapture(), 5)
            Assert.Equal("RIFF", System.Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(file), 0, 4))
            Assert.False(DirectCast(member(page, "lblRec"), Label).Visible)
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub RecordIsRefusedWithoutTheCodec()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            videoCodec = "No Such Codec"
            page = openPage(splicer, frm)
            invoke(page, "btnRec_Click", Nothing, EventArgs.Empty)
            Assert.Contains(res.GetString("OPERATION_MSG_ERR_VIDEOCODEC") & "No Such Codec", shown)
            Assert.False(DirectCast(member(page, "bgwRec"), BackgroundWorker).IsBusy)
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub CloseStopsTheCameraAndPowersTheSplicerOff()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Try
            page = openPage(splicer, frm)
            Dim offs As Integer = CInt(If(splicer.param("PO:count"), "0"))
            answers.Enqueue("Yes")
            invoke(page, "btnClose_Click", Nothing, EventArgs.Empty)
            Assert.Equal((offs + 1).ToString(), splicer.param("PO:count"))
            Assert.False(clsDShowLibLogic.getInstance().isRunningCapture())
        Finally
            closePage(page, frm)
        End Try
    End Sub

    <Fact>
    Public Sub BusySplicerShowsTheBusyMessage()
        Dim frm As frmMainteApp = Nothing, page As uctOperation = Nothing
        Using busy As New BusySplicer()
            Try
                page = openPage(busy, frm, "RM01030000")
                answers.Enqueue("OK")
                Dim splice As BackgroundWorker = DirectCast(member(page, "bgwSplice"), BackgroundWorker)
                splice.RunWorkerAsync(0)
                pumpUntil(Function() Not splice.IsBusy)
                pumpUntil(Function() shown.Contains(res.GetString("COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY")))
            Finally
                closePage(page, frm)
            End Try
        End Using
    End Sub

End Class
