' Stand-in splicer (stands in for the fusion splicer on the USB serial link): the SpliceProgramPlus.csv of the
' 72C family, kept in step with the values the program writes.
''' <summary>
''' The settings file the 72C family gives by FT110SpliceProgramPlus.csv: sections Splice Program, Heater
''' Program (one column a program, "Program Number" holding the program number less one), Operation and
''' Function Settings (one value column). A written value (SC02/SC05/HC02/SP1 and the name commands) is put in
''' its row as data/SpliceProgramPlus_72C.map says (a program without a column gets one first, its other values
''' the first program's), a copy (SC03/HC03) copies a program's column; a read (SC01/HC01) answers from the row
''' its write (SC02/HC02) sets.
''' </summary>
Public Class clsSpliceProgramPlus
    Private ReadOnly path As String
    Private ReadOnly rules As New List(Of String())
    Private ReadOnly sjis As Text.Encoding = Text.Encoding.GetEncoding("shift-jis")
    Private Shared ReadOnly sections As String() = {"Splice Program", "Heater Program", "Operation Settings", "Function Settings", "Security Settings"}

    Public Sub New(ByVal path As String, ByVal mapPath As String)
        Me.path = path
        For Each line As String In IO.File.ReadAllLines(mapPath)
            If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
            Dim head As String() = line.Split(New Char() {" "c}, 3)
            rules.Add(New String() {head(0), head(1)}.Concat(head(2).Split("|"c)).ToArray())
        Next
    End Sub

    ''' <summary>Applies a write or copy command; others leave the file as it is.</summary>
    Public Sub apply(ByVal command As String)
        If command.Length < 7 Then Return
        Dim cmd As String = If(command.StartsWith("SP1"), "SP1", command.Substring(0, 4))
        Dim lines As List(Of String()) = IO.File.ReadAllLines(path, sjis).Select(Function(l) l.Split(","c)).ToList()
        If (cmd = "SC03" OrElse cmd = "HC03") AndAlso command.Length >= 10 Then
            copy(lines, If(cmd = "SC03", sections(0), sections(1)), CInt(command.Substring(4, 3)), CInt(command.Substring(7, 3)))
        Else
            For Each r As String() In rules.Where(Function(x) x(0) = cmd)
                Dim value As String, col As Integer
                Dim rows As List(Of String()) = section(lines, r(2))
                If cmd = "SP1" Then
                    If command.Substring(3, 4) <> r(1) Then Continue For
                    value = command.Substring(7)
                    col = rows(0).Length - 1
                Else
                    Dim item As Integer = If(r(1) = "--", 0, r(1).Length)
                    If item > 0 AndAlso (command.Length < 7 + item OrElse command.Substring(7, item) <> r(1)) Then Continue For
                    value = command.Substring(7 + item)
                    col = addedColumn(lines, r(2), CInt(command.Substring(4, 3)))
                    rows = section(lines, r(2))
                End If
                Dim row As String() = rows.FirstOrDefault(Function(x) x(0) = r(3))
                If row Is Nothing OrElse col < 0 OrElse col >= row.Length Then Exit For
                row(col) = shown(value, r(4))
                Exit For
            Next
        End If
        IO.File.WriteAllText(path, String.Join(vbCrLf, lines.Select(Function(l) String.Join(",", l))) & vbCrLf, sjis)
    End Sub

    ''' <summary>
    ''' The value a read (SC01 ppp ii, HC01 ppp ii 0) gives from the row its write (SC02, HC02) sets, as
    ''' the write sends it; Nothing when the map has no row for it or the cell holds no value of its kind.
    ''' </summary>
    Public Function read(ByVal command As String) As String
        If command.Length < 9 OrElse Not (command.StartsWith("SC01") OrElse command.StartsWith("HC01")) Then Return Nothing
        Dim lines As List(Of String()) = IO.File.ReadAllLines(path, sjis).Select(Function(l) l.Split(","c)).ToList()
        For Each r As String() In rules.Where(Function(x) x(0) = command.Substring(0, 2) & "02" AndAlso x(1) = command.Substring(7, 2))
            Dim rows As List(Of String()) = section(lines, r(2))
            Dim col As Integer = programColumn(rows, CInt(command.Substring(4, 3)))
            Dim row As String() = rows.FirstOrDefault(Function(x) x(0) = r(3))
            If row Is Nothing OrElse col < 0 OrElse col >= row.Length Then Return Nothing
            Return code(row(col), r(4))
        Next
        Return Nothing
    End Function

    ''' <summary>A value as the file shows it in the command's form (4 digits), Nothing when it is none of its kind ("----").</summary>
    Private Shared Function code(ByVal shown As String, ByVal kind As String) As String
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim number As Double
        Select Case kind.Split(" "c)(0)
            Case "std"
                If Not shown.StartsWith("Standard") OrElse Not Double.TryParse(shown.Substring(8), Globalization.NumberStyles.Float, inv, number) Then Return Nothing
                Return (CInt(number) + 100).ToString("0000")
            Case "x100", "x10", "int"
                If Not Double.TryParse(shown, Globalization.NumberStyles.Float, inv, number) Then Return Nothing
                Return CInt(number * If(kind = "x100", 100, If(kind = "x10", 10, 1))).ToString("0000")
            Case "list"
                Dim index As Integer = Array.IndexOf(kind.Substring(5).Split(","c), shown)
                Return If(index < 0, Nothing, index.ToString("0000"))
        End Select
        Return Nothing
    End Function

    ''' <summary>A command value as the file shows it.</summary>
    Private Shared Function shown(ByVal value As String, ByVal kind As String) As String
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Select Case kind.Split(" "c)(0)
            Case "std"
                Dim d As Integer = CInt(value) - 100
                Return "Standard" & If(d >= 0, "+", "") & d.ToString()
            Case "x100"
                Return (CInt(value) / 100).ToString("0.00", inv)
            Case "x10"
                Return (CInt(value) / 10).ToString("0.0", inv)
            Case "int"
                ' A heater copy sends durations signed (HC02 ppp ii 0+0020).
                Return CInt(value.Replace("+", "")).ToString()
            Case "list"
                Return kind.Substring(5).Split(","c)(CInt(value))
        End Select
        Return value
    End Function

    ''' <summary>The lines of a section, its header line first.</summary>
    Private Shared Function section(ByVal lines As List(Of String()), ByVal name As String) As List(Of String())
        Dim start As Integer = lines.FindIndex(Function(l) l(0) = name)
        If start < 0 Then Return New List(Of String()) From {New String() {}}
        Dim [end] As Integer = lines.FindIndex(start + 1, Function(l) sections.Contains(l(0)))
        Return lines.GetRange(start, If([end] < 0, lines.Count, [end]) - start)
    End Function

    ''' <summary>The column of program n (shown number; the file keeps n - 1), or -1.</summary>
    Private Shared Function programColumn(ByVal rows As List(Of String()), ByVal n As Integer) As Integer
        Dim numbers As String() = rows.FirstOrDefault(Function(x) x(0) = "Program Number")
        If numbers Is Nothing Then Return -1
        For c As Integer = 4 To numbers.Length - 1
            If numbers(c) = (n - 1).ToString() Then Return c
        Next
        Return -1
    End Function

    ''' <summary>The column of program n in a section, added first (with the first program's values) when it has none; -1 without programs.</summary>
    Private Shared Function addedColumn(ByVal lines As List(Of String()), ByVal name As String, ByVal n As Integer) As Integer
        Dim numbers As String() = section(lines, name).FirstOrDefault(Function(x) x(0) = "Program Number")
        If numbers Is Nothing OrElse numbers.Length < 5 Then Return -1
        If programColumn(section(lines, name), n) < 0 Then copy(lines, name, CInt(numbers(4)) + 1, n)
        Return programColumn(section(lines, name), n)
    End Function

    ''' <summary>Copies program from to program to, replacing its column or adding one at the end.</summary>
    Private Shared Sub copy(ByVal lines As List(Of String()), ByVal name As String, ByVal from As Integer, ByVal [to] As Integer)
        Dim start As Integer = lines.FindIndex(Function(l) l(0) = name)
        Dim rows As List(Of String()) = section(lines, name)
        Dim src As Integer = programColumn(rows, from)
        If src < 0 Then Return
        Dim dst As Integer = programColumn(rows, [to])
        For i As Integer = 0 To rows.Count - 1
            Dim row As String() = rows(i)
            Dim value As String = If(i = 0, "Data " & (row.Length - 3), If(row(0) = "Program Number", ([to] - 1).ToString(), row(src)))
            If dst < 0 Then
                lines(start + i) = row.Concat({value}).ToArray()
            ElseIf i > 0 Then
                row(dst) = value
            End If
        Next
    End Sub

End Class
