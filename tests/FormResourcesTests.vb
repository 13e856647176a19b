Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Resources
Imports Xunit

' Every form and user control whose InitializeComponent calls ComponentResourceManager.ApplyResources
' (the 32 of 006 and 002's frmConnectionVerification, listed by hand from the designer files) is
' created through the constructor the program calls: the pages and frmSettings get a main form, as
' frmMainteApp passes itself; frmDownload's folder, file and URL are only stored by its constructor,
' so any string does. A missing .resx or entry throws from InitializeComponent. Then each label,
' button, box and tab page the .resx places must show a text unless the .resx gives it an empty one
' (separator lines). The constructors blank status labels the program fills later, so the texts are
' read after a second InitializeComponent, which lays the .resx values onto fresh controls.
Public Class FormResourcesTests

    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Private Shared mainForm As MainteApp.frmMainteApp

    Private Shared Function Create(ByVal type As Type) As Control
        Dim ctor As ConstructorInfo = type.GetConstructors().First()
        Dim args As New List(Of Object)
        For Each p As ParameterInfo In ctor.GetParameters()
            If p.ParameterType Is GetType(MainteApp.frmMainteApp) Then
                If mainForm Is Nothing Then mainForm = New MainteApp.frmMainteApp()
                args.Add(mainForm)
            Else
                args.Add(IO.Path.GetTempPath())
            End If
        Next
        Return DirectCast(ctor.Invoke(args.ToArray()), Control)
    End Function

    <Theory>
    <InlineData("frmConnectionHistoryDetail")>
    <InlineData("frmConnectionHistoryDetailImage_T72")>
    <InlineData("frmConnectionHistoryDetailImage_T72M")>
    <InlineData("frmConnectionHistoryDetailImage_Z2C")>
    <InlineData("frmConnectionHistoryDetailMass")>
    <InlineData("frmConnectionHistoryDetailPlus")>
    <InlineData("frmConnectionHistoryDetailZ1CPlus")>
    <InlineData("frmConnectionHistoryDetail_T72M")>
    <InlineData("frmConnectionHistoryDetail_T72_Z2C")>
    <InlineData("frmConnectionVerification")>
    <InlineData("frmDownload")>
    <InlineData("frmErrorLogDetail")>
    <InlineData("frmMainteApp")>
    <InlineData("frmSettings")>
    <InlineData("frmSplash")>
    <InlineData("uctApplication")>
    <InlineData("uctBase")>
    <InlineData("uctConnectionHistory")>
    <InlineData("uctConnectionVerificationChecking")>
    <InlineData("uctConnectionVerificationRetry")>
    <InlineData("uctConnectionVerificationStart")>
    <InlineData("uctErrorLog")>
    <InlineData("uctHardware")>
    <InlineData("uctImageHistory")>
    <InlineData("uctImageHistory_T72")>
    <InlineData("uctImageHistory_T72M")>
    <InlineData("uctImageHistory_Z2C")>
    <InlineData("uctMaintenance")>
    <InlineData("uctMonitorRemote")>
    <InlineData("uctOperation")>
    <InlineData("uctSoftwareUpdate")>
    <InlineData("uctSplicerSettings")>
    <InlineData("uctSplicerSettings_Z2C")>
    <InlineData("DriverSetupApp.frmConnectionVerification")>
    Public Sub OpensWithItsResourcesAndLabelsEveryControl(ByVal name As String)
        Dim type As Type = If(name.Contains("."), GetType(DriverSetupApp.frmConnectionVerification).Assembly.GetType(name),
                              GetType(MainteApp.frmMainteApp).Assembly.GetType("MainteApp." & name))
        Using ctl As Control = Create(type)
            type.GetMethod("InitializeComponent", Flags).Invoke(ctl, Nothing)
            Dim unlabelled As New List(Of String)
            Dim keys As List(Of DictionaryEntry) = New ComponentResourceManager(type).GetResourceSet(CultureInfo.InvariantCulture, True, True).Cast(Of DictionaryEntry)().ToList()
            Dim blank As IEnumerable(Of String) = keys.Where(Function(e) CStr(e.Key).EndsWith(".Text") AndAlso "".Equals(e.Value)).Select(Function(e) CStr(e.Key))
            For Each owner As String In keys.Select(Function(e) CStr(e.Key)).Where(Function(k) Not k.StartsWith(">>") AndAlso Not k.StartsWith("$this.")) _
                                            .Select(Function(k) k.Substring(0, k.LastIndexOf("."c))).Distinct().Where(Function(o) Not blank.Contains(o & ".Text"))
                ' Designer fields are WithEvents properties.
                Dim target As Object = type.GetProperty(owner, Flags)?.GetValue(ctl, Nothing)
                If TypeOf target Is Label OrElse TypeOf target Is ButtonBase OrElse TypeOf target Is GroupBox OrElse TypeOf target Is TabPage Then
                    If DirectCast(target, Control).Text = "" Then unlabelled.Add(owner)
                End If
            Next
            Assert.Empty(unlabelled)
        End Using
    End Sub
End Class
