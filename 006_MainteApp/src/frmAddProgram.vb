Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports common
Imports common.clsCommon

''' <summary>
''' Copy dialog for a program column. Each s&lt;Item&gt;Val property of the copy data becomes one
''' row: a combo box when comboBox&lt;Item&gt; holds choices, a number box when n&lt;Item&gt;Min and
''' n&lt;Item&gt;Max give a range and the value is a number, otherwise a text box (n&lt;Item&gt;Max then limits its length). The
''' other copy dialogs inherit this one with their own copy data.
''' </summary>
Public Class frmAddProgram

    ''' <summary>コピーデータ情報</summary>
    Private _copyDataInfo As New clsCopyDataInfo
    ''' <summary>
    ''' Load reads this object, so the caller must fill it before the dialog is shown.
    ''' </summary>
    Public Property copyDataInfo As clsCopyDataInfo
        Get
            Return _copyDataInfo
        End Get
        Set(ByVal value As clsCopyDataInfo)
            _copyDataInfo = value
        End Set
    End Property

    ''' <summary>The copy data the rows are built from and written back to.</summary>
    Protected Overridable ReadOnly Property dataInfo As Object
        Get
            Return _copyDataInfo
        End Get
    End Property

    ''' <summary>Input control of each shown s...Val property, keyed by the property name.</summary>
    Private inputs As New Dictionary(Of String, Control)

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        btnOK.Text = My.Resources.ADDSPLICEPROGRAM_BTN_OK
        btnCancel.Text = My.Resources.ADDSPLICEPROGRAM_BTN_CANCEL

    End Sub

    ''' <summary>Whether the row of an item is shown. Items are the property names without s and Val.</summary>
    Protected Overridable Function isItemVisible(ByVal item As String) As Boolean
        Return True
    End Function

    ''' <summary>Whether the row of an item can be edited.</summary>
    Protected Overridable Function isItemEnabled(ByVal item As String) As Boolean
        Return True
    End Function

    ''' <summary>Choices of an item: the comboBox&lt;Item&gt; property, or Nothing.</summary>
    Protected Overridable Function getChoices(ByVal item As String) As String()
        Return TryCast(getValue("comboBox" & item), String())
    End Function

    Private Sub frmAddProgram_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call loadDetailSettings()
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' btnOK has DialogResult.OK; a program number already in use sets it back to None so the
    ''' dialog stays open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            saveDetailSettings()

            Dim programNumberList As Dictionary(Of String, Integer) = TryCast(getValue("programNumberList"), Dictionary(Of String, Integer))
            If programNumberList IsNot Nothing AndAlso programNumberList.ContainsKey(CStr(getValue("sProgramNumberVal"))) Then
                showInfoMsgbox(Me, My.Resources.COMMON_MSG_INFO_OVERLAP_NUMBER, My.Resources.COMMON_MSG_INFO_CAPTION)
                Me.DialogResult = DialogResult.None
            End If
        Catch ex As Exception
            If (TypeOf (ex) Is clsMainteAppException) Then
                pbLogWriter.writeError(ex)
                showErrMsgbox(ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            Else
                pbLogWriter.writeError(ex)
                showErrMsgbox(My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            End If
        End Try
    End Sub

    ''' <summary>Value of a property of the copy data, or Nothing when it has none of that name.</summary>
    Protected Function getValue(ByVal name As String) As Object
        Dim p As PropertyInfo = dataInfo.GetType().GetProperty(name)
        If p Is Nothing Then Return Nothing
        Return p.GetValue(dataInfo, Nothing)
    End Function

    Private Sub loadDetailSettings()
        Me.Text = CStr(getValue("sFormTxt"))
        tlpItems.Controls.Clear()
        inputs.Clear()

        For Each p As PropertyInfo In dataInfo.GetType().GetProperties()
            If Not (p.Name.StartsWith("s") AndAlso p.Name.EndsWith("Val")) Then Continue For
            Dim item As String = p.Name.Substring(1, p.Name.Length - 4)
            If Not isItemVisible(item) Then Continue For

            Dim text As String = CStr(p.GetValue(dataInfo, Nothing))
            Dim choices As String() = getChoices(item)
            Dim input As Control
            If choices IsNot Nothing AndAlso choices.Length > 0 Then
                Dim cmb As New ComboBox
                cmb.Items.AddRange(choices)
                cmb.Text = text
                input = cmb
            ElseIf getValue("n" & item & "Min") IsNot Nothing AndAlso getValue("n" & item & "Max") IsNot Nothing AndAlso
                   Decimal.TryParse(text, NumberStyles.Number, CultureInfo.InvariantCulture, Nothing) Then
                Dim nud As New NumericUpDown
                ' The number of decimals shown is the one the grid's value was written with.
                If text.IndexOf("."c) >= 0 Then nud.DecimalPlaces = text.Length - text.IndexOf("."c) - 1
                nud.Maximum = CDec(getValue("n" & item & "Max"))
                nud.Minimum = CDec(getValue("n" & item & "Min"))
                nud.Value = Math.Min(nud.Maximum, Math.Max(nud.Minimum, Decimal.Parse(text, NumberStyles.Number, CultureInfo.InvariantCulture)))
                input = nud
            Else
                ' A value that is no number (a row the program does not use, "----") is kept as its text.
                Dim txt As New TextBox
                If getValue("n" & item & "Max") IsNot Nothing Then txt.MaxLength = CInt(getValue("n" & item & "Max"))
                txt.Text = text
                input = txt
            End If
            input.Font = New Font("メイリオ", 12.0!)
            input.Width = 160
            input.Enabled = isItemEnabled(item)

            Dim lbl As New Label
            lbl.AutoSize = True
            lbl.Font = input.Font
            lbl.Anchor = AnchorStyles.Left
            ' "2ndArcTimeOn" is labelled "2nd Arc Time On".
            lbl.Text = Regex.Replace(item, "(?<=[a-z0-9])(?=[A-Z])", " ")
            tlpItems.Controls.Add(lbl)
            tlpItems.Controls.Add(input)
            inputs.Add(p.Name, input)
        Next
    End Sub

    Private Sub saveDetailSettings()
        For Each kv As KeyValuePair(Of String, Control) In inputs
            Dim value As String = kv.Value.Text
            If TypeOf kv.Value Is NumericUpDown Then
                ' Value checks the typed text against the range before it is read.
                Dim nud As NumericUpDown = DirectCast(kv.Value, NumericUpDown)
                value = nud.Value.ToString("F" & nud.DecimalPlaces, CultureInfo.InvariantCulture)
            End If
            dataInfo.GetType().GetProperty(kv.Key).SetValue(dataInfo, value, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Carries the source and proposed program numbers into the dialog and the chosen number out.
    ''' </summary>
    Public Class clsCopyDataInfo
        ''' <summary>Program numbers already in use, keyed by their text.</summary>
        Public Property programNumberList As New Dictionary(Of String, Integer)
        Public Property nProgramNumberMax As Decimal
        Public Property nProgramNumberMin As Decimal
        Public Property sProgramNumberVal As String
        ''' <summary>コピー元プログラム番号</summary>
        Public Property sCopyProgramNumber As String
    End Class

End Class
