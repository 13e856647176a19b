' Stand-in splicer (stands in for the fusion splicer on the USB serial link): its splice and heater
' programs and function settings, kept in the program CSV files it sends.
Imports System.Globalization

''' <summary>
''' The rows of spliceprogram.csv / spliceprogramPlus.csv that commands read and write, listed in
''' data/programs.txt (file|section|row|store:item|conversion). A write (SC02, HC02, FN02, SN02, HN02,
''' SP1, BM1) changes the cell of its row in the program's column (a new column for a new program); a
''' read (SC01, HC01, SP0) answers from that cell. So the file fetched next (FT01014/FT01015) shows
''' what was written.
''' </summary>
Public Class clsProgramTable
    Private ReadOnly folder As clsSplicerFolder
    Private ReadOnly sjis As Text.Encoding = Text.Encoding.GetEncoding("shift-jis")
    Private ReadOnly items As New List(Of String())
    ''' <summary>Stored program numbers count from 0 on single-core splicers (command number - 1), from the command number on multi-core ones.</summary>
    Private ReadOnly numberShift As Integer

    Public Sub New(ByVal folder As clsSplicerFolder)
        Me.folder = folder
        For Each line As String In IO.File.ReadAllLines(IO.Path.Combine(folder.dataDir, "programs.txt"))
            If line.Contains("|") AndAlso Not line.StartsWith("#") Then items.Add(line.Split("|"c))
        Next
        numberShift = If(folder.isType("mass192"), 0, 1)
    End Sub

    ''' <summary>The command value a read of store and key (e.g. "SC01", "00114") gives, Nothing when no CSV row holds it.</summary>
    Public Function read(ByVal store As String, ByVal key As String) As String
        For Each item As String() In matching(store, key)
            Dim rows As List(Of String()) = load(item(0))
            Dim cell As Integer() = locate(rows, item, program(store, key), False)
            If cell IsNot Nothing Then Return toCommand(rows(cell(0))(cell(1)), item(4))
        Next
        Return Nothing
    End Function

    Public Sub write(ByVal store As String, ByVal key As String, ByVal value As String)
        For Each item As String() In matching(store, key)
            Dim rows As List(Of String()) = load(item(0))
            Dim cell As Integer() = locate(rows, item, program(store, key), True)
            If cell Is Nothing Then Continue For
            rows(cell(0))(cell(1)) = toCsv(value, item(4))
            IO.File.WriteAllBytes(folder.fullPath(item(0)), sjis.GetBytes(String.Join(vbCrLf, rows.Select(Function(r) String.Join(",", r))) & vbCrLf))
        Next
    End Sub

    ''' <summary>Program stores (SC01, HC01, FN, SN, HN) key a program number (3 digits) and the item after it; the others the item only.</summary>
    Private Shared Function program(ByVal store As String, ByVal key As String) As String
        Return If(store.StartsWith("SP") OrElse store.StartsWith("BM"), Nothing, key.Substring(0, 3))
    End Function

    Private Function matching(ByVal store As String, ByVal key As String) As IEnumerable(Of String())
        If Not items.Any(Function(i) i(3).StartsWith(store & ":")) Then Return New List(Of String())
        Dim item As String = If(program(store, key) Is Nothing, key, key.Substring(3))
        Return items.Where(Function(i) i(3) = store & ":" & item AndAlso IO.File.Exists(folder.fullPath(i(0)))).ToList()
    End Function

    Private Function load(ByVal name As String) As List(Of String())
        Return sjis.GetString(IO.File.ReadAllBytes(folder.fullPath(name))).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries) _
            .Select(Function(l) l.Split(","c)).ToList()
    End Function

    ''' <summary>Row and column of an item's cell: column 1 for a setting, else the program's column, added when create is set.</summary>
    Private Function locate(ByVal rows As List(Of String()), ByVal item As String(), ByVal number As String, ByVal create As Boolean) As Integer()
        Dim sections As String() = items.Select(Function(i) i(1)).Distinct().ToArray()
        Dim first As Integer = rows.FindIndex(Function(r) r(0) = item(1))
        If first < 0 Then Return Nothing
        Dim last As Integer = rows.FindIndex(first + 1, Function(r) sections.Contains(r(0)))
        If last < 0 Then last = rows.Count
        Dim row As Integer = rows.FindIndex(first, last - first, Function(r) r(0) = item(2))
        If row < 0 Then Return Nothing
        If number Is Nothing Then Return {row, 1}
        Dim numbers As String() = rows.Skip(first).Take(last - first).First(Function(r) r(0) = "Program Number")
        Dim stored As String = (CInt(number) - numberShift).ToString()
        Dim col As Integer = Array.FindIndex(numbers, 4, Function(n) n = stored)
        If col < 0 AndAlso create Then
            ' A new program: a column whose other values start as the first program's.
            For r As Integer = first To last - 1
                Dim cells As New List(Of String)(rows(r))
                cells.Add(If(r = first, "Data " & (cells.Count - 3), If(rows(r)(0) = "Program Number", stored, cells(4))))
                rows(r) = cells.ToArray()
            Next
            col = rows(first).Length - 1
        End If
        Return If(col < 0, Nothing, {row, col})
    End Function

    ''' <summary>Conversions: /100 or /10 (hundredths, tenths), stdN (Standard+n sent as n+N), list:A,B,.. (codes from 1), list0:.. (codes from 0), int, text.</summary>
    Private Shared Function toCsv(ByVal value As String, ByVal conversion As String) As String
        Dim kind As String = conversion.Split(":"c)(0)
        Select Case kind
            Case "/100", "/10"
                Return (CInt(value) / CInt(kind.Substring(1))).ToString(If(kind = "/100", "0.00", "0.0"), CultureInfo.InvariantCulture)
            Case "std500", "std100"
                Return "Standard" & (CInt(value) - CInt(kind.Substring(3))).ToString("+0;-0;+0")
            Case "list", "list0"
                Return conversion.Substring(kind.Length + 1).Split(","c)(CInt(value) - If(kind = "list", 1, 0))
            Case "int"
                Return CInt(value).ToString()
            Case Else
                Return value
        End Select
    End Function

    Private Shared Function toCommand(ByVal csv As String, ByVal conversion As String) As String
        Dim kind As String = conversion.Split(":"c)(0)
        Select Case kind
            Case "/100", "/10"
                Return CInt(Double.Parse(csv, CultureInfo.InvariantCulture) * CInt(kind.Substring(1))).ToString("0000")
            Case "std500", "std100"
                Return (CInt(Val(csv.Replace("Standard", ""))) + CInt(kind.Substring(3))).ToString("0000")
            Case "list", "list0"
                Return (Array.IndexOf(conversion.Substring(kind.Length + 1).Split(","c), csv) + If(kind = "list", 1, 0)).ToString("0000")
            Case "int"
                Return CInt(csv).ToString("0000")
            Case Else
                Return csv
        End Select
    End Function

End Class
