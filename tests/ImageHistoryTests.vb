Imports System.IO
Imports System.Reflection
Imports MainteApp
Imports Xunit

''' <summary>
''' An image history page as the program runs it: settings from app_setting.conf naming the stand-in
''' splicer's port, the main form, the page on a shown form. update runs the page's worker (the side
''' menu's updateData) and pumps messages until it is done; dialogs that open meanwhile are noted by
''' their caption and answered with their OK button (a folder dialog on its top folder), as a user would.
''' </summary>
Friend Class ImageHistoryPage
    Implements IDisposable

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Public ReadOnly frm As frmMainteApp
    Public ReadOnly page As UserControl
    Public ReadOnly dialogs As New List(Of String)
    Private ReadOnly host As New Form
    Private WithEvents answer As New Timer With {.Interval = 200}
    ''' <summary>The log writer before the page's own (its folder goes with the splicer's).</summary>
    Private ReadOnly log As common.clsLogWriter = common.modUtil.pbLogWriter

    Public Sub New(ByVal splicer As SplicerOnPty, ByVal create As Func(Of frmMainteApp, UserControl), Optional ByVal is71CPlus As Boolean = False)
        WithSettings(splicer, Nothing, "CENTER_SERVICE_PERMISSION=False")
        common.modUtil.pbLogWriter = New common.clsLogWriter(Path.Combine(splicer.folder, "log-image-history"))
        frm = New frmMainteApp()
        frm.is71CPlus = is71CPlus
        Dim handle As IntPtr = frm.Handle
        page = create(frm)
        host.Controls.Add(page)
        host.Show()
        answer.Start()
    End Sub

    Public Shared ReadOnly Property tempFolder As String
        Get
            Return New clsSettingInfoAccessHelper().getFixedMainteAppInfo().tempFolderPath
        End Get
    End Property

    Public Function member(Of T)(ByVal name As String) As T
        Return DirectCast(page.GetType().GetProperty(name, Flags).GetValue(page, Nothing), T)
    End Function

    Public ReadOnly Property list As ListView
        Get
            Return member(Of ListView)("lsvImageList")
        End Get
    End Property

    ''' <summary>The side menu's update of the page, until its worker has finished.</summary>
    Public Sub update()
        page.GetType().GetMethod("updateData").Invoke(page, Nothing)
        Dim worker As ComponentModel.BackgroundWorker = member(Of ComponentModel.BackgroundWorker)("bgwUpdateData")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While worker.IsBusy AndAlso sw.ElapsedMilliseconds < 60000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Application.DoEvents()
    End Sub

    Public Sub clickSave()
        member(Of Button)("btnSaveFiles").PerformClick()
        Application.DoEvents()
    End Sub

    Private Sub answer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles answer.Tick
        For Each dlg As Form In Application.OpenForms.Cast(Of Form).ToList()
            If dlg Is host OrElse dlg Is frm OrElse Not dlg.Visible Then Continue For
            Dim ok As Button = controls(dlg).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "OK")
            If ok Is Nothing Then Continue For
            dialogs.Add(dlg.Text)
            ' A folder dialog: the user picks its top folder (the desktop).
            Dim tree As TreeView = controls(dlg).OfType(Of TreeView).FirstOrDefault()
            If tree IsNot Nothing Then tree.SelectedNode = tree.Nodes(0)
            ok.PerformClick()
        Next
    End Sub

    Private Shared Function controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(controls(c)))
    End Function

    Public Shared Function resource(ByVal name As String) As String
        Return New Resources.ResourceManager("MainteApp.Resources", GetType(frmMainteApp).Assembly).GetString(name)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        answer.Stop()
        host.Dispose()
        frm.Dispose()
        Call New com_service.clsComFusionSplicer().close()
        common.modUtil.pbLogWriter = log
    End Sub
End Class

''' <summary>The stand-in splicer as a T-72C whose listing of the dated folders (splice_cap/*/*/*/*) fails.</summary>
Public Class DatedListingFailsOnPty
    Inherits SplicerOnPty
    Public Sub New()
        MyBase.New("73X000000123", "--error FL000splice_cap/", "listing_")
    End Sub
End Class

<Collection("stand-in splicer")>
Public Class ImageHistoryGenericTests
    Implements IClassFixture(Of GenericSplicerOnPty)

    Private ReadOnly splicer As GenericSplicerOnPty

    Public Sub New(ByVal splicer As GenericSplicerOnPty)
        Me.splicer = splicer
    End Sub

    <Fact>
    Public Sub GenericPageListsAndDownloadsEveryImage()
        Using p As New ImageHistoryPage(splicer, Function(frm) New uctImageHistory(frm))
            p.update()
            Dim images As String() = Directory.GetFiles(Path.Combine(splicer.folder, "files"), "*.jpg").OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
            Assert.Equal(images.Select(Function(f) Path.GetFileName(f)), p.list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            For Each item As ListViewItem In p.list.Items
                Assert.Equal(File.ReadAllBytes(Path.Combine(splicer.folder, "files", item.Text)), File.ReadAllBytes(CStr(item.Tag)))
            Next
            Assert.Empty(p.dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub SavingWithNoneCheckedOpensNoFolderDialogAndEndsTheSelection()
        Using p As New ImageHistoryPage(splicer, Function(frm) New uctImageHistory(frm))
            p.update()
            p.clickSave()
            Assert.True(p.list.CheckBoxes)
            p.clickSave()
            Assert.False(p.list.CheckBoxes)
            Assert.Equal(ImageHistoryPage.resource("IMAGEHISTORY_BTN_SAVE_FILE_SELECT"), p.member(Of Button)("btnSaveFiles").Text)
            Assert.Empty(p.dialogs)
        End Using
    End Sub

End Class

<Collection("stand-in splicer")>
Public Class ImageHistoryT72Tests
    Implements IClassFixture(Of SplicerOnPty)

    Private ReadOnly splicer As SplicerOnPty

    Public Sub New(ByVal splicer As SplicerOnPty)
        Me.splicer = splicer
    End Sub

    <Fact>
    Public Sub T72PageDownloadsTheSpliceCapImagesAndPairsXWithY()
        Using p As New ImageHistoryPage(splicer, Function(frm) New uctImageHistory_T72(frm))
            p.update()
            Dim images As String() = Directory.GetFiles(Path.Combine(splicer.folder, "files", "splice_cap"), "*.jpg", SearchOption.AllDirectories)
            Assert.Equal(images.Length, p.list.Items.Count)
            For Each item As ListViewItem In p.list.Items
                Assert.Equal(File.ReadAllBytes(images.Single(Function(f) Path.GetFileName(f) = item.Text)), File.ReadAllBytes(CStr(item.Tag)))
                ' Each image's partner is the other axis of the same splice.
                Dim partner As String = If(item.Text.EndsWith("_x.jpg"), item.Text.Replace("_x.", "_y."), item.Text.Replace("_y.", "_x."))
                Assert.Equal(Path.Combine(ImageHistoryPage.tempFolder, partner), item.SubItems(3).Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SavingCopiesTheCheckedImageAndItsPartner()
        Dim desktop As String = Path.Combine(splicer.folder, "desktop")
        Directory.CreateDirectory(desktop)
        Dim before As String = Environment.GetEnvironmentVariable("XDG_DESKTOP_DIR")
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop)
        Try
            Using p As New ImageHistoryPage(splicer, Function(frm) New uctImageHistory_T72(frm))
                p.update()
                p.clickSave()
                Dim x As ListViewItem = p.list.Items.Cast(Of ListViewItem).First(Function(i) i.Text.EndsWith("_x.jpg"))
                x.Checked = True
                p.clickSave()
                ' The folder dialog opens on the desktop, and OK saves there.
                Assert.Single(p.dialogs)
                Dim saved As String() = Directory.GetFiles(desktop).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
                Assert.Equal({x.Text, x.Text.Replace("_x.", "_y.")}, saved)
                For Each name As String In saved
                    Assert.Equal(File.ReadAllBytes(Path.Combine(ImageHistoryPage.tempFolder, name)), File.ReadAllBytes(Path.Combine(desktop, name)))
                Next
            End Using
        Finally
            Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", before)
        End Try
    End Sub

End Class

<Collection("stand-in splicer")>
Public Class ImageHistoryListingErrorTests
    Implements IClassFixture(Of DatedListingFailsOnPty)

    Private ReadOnly splicer As DatedListingFailsOnPty

    Public Sub New(ByVal splicer As DatedListingFailsOnPty)
        Me.splicer = splicer
    End Sub

    <Fact>
    Public Sub AFailedListingOfTheDatedFoldersIsReported()
        Using p As New ImageHistoryPage(splicer, Function(frm) New uctImageHistory_T72(frm))
            p.update()
            Assert.Equal({ImageHistoryPage.resource("COMMON_MSG_ERR_CAPTION")}, p.dialogs)
            Assert.Equal(0, p.list.Items.Count)
        End Using
    End Sub

End Class
