' Stand-in splicer (stands in for the fusion splicer on the USB serial link): its file system.
Imports System.Drawing.Imaging

''' <summary>
''' The splicer's file system: a folder built at start from the sources in data/ and from files
''' generated here (identification data, splice data in the layout of the type, sensor data, images),
''' written only when absent so that what the program sends and deletes stays.
''' </summary>
Public Class clsSplicerFolder
    Public ReadOnly root As String
    Public ReadOnly serialNo As String
    Public ReadOnly bid As String
    Public ReadOnly dataDir As String
    Private ReadOnly types As New Dictionary(Of String, String())
    Private ReadOnly sjis As Text.Encoding = Text.Encoding.GetEncoding("shift-jis")

    Public Sub New(ByVal root As String, ByVal dataDir As String, ByVal serialNo As String, ByVal bid As String)
        Me.root = root
        Me.dataDir = dataDir
        Me.serialNo = serialNo
        Me.bid = bid
        For Each line As String In IO.File.ReadAllLines(IO.Path.Combine(dataDir, "types.txt"))
            If line.Contains(":") AndAlso Not line.StartsWith("#") Then
                types(line.Split(":"c)(0).Trim()) = line.Split(":"c)(1).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            End If
        Next
    End Sub

    Public ReadOnly Property type As String
        Get
            Return serialNo.Substring(0, 2)
        End Get
    End Property

    ''' <summary>True when the type is in the named list of data/types.txt.</summary>
    Public Function isType(ByVal list As String) As Boolean
        Return types.ContainsKey(list) AndAlso Array.IndexOf(types(list), type) >= 0
    End Function

    Public Function fullPath(ByVal relPath As String) As String
        Return IO.Path.Combine(root, relPath.Replace("\"c, "/"c).TrimStart("/"c))
    End Function

    Public Sub build()
        IO.Directory.CreateDirectory(root)
        Dim ident As Byte() = identification()
        For Each name As String In {"Splicer1", "Splicer2", "Splicer3", "system_data/Splicer.bin"}
            put(name, ident, Now)
        Next
        Dim layout As Integer = If(isType("plus144"), 144, If(isType("mass192"), 192, 94))
        put("splicedata.bin", spliceData(layout, 12), Now)
        put("splicedataPlus.bin", spliceData(144, 12), Now)
        put("sensor.bin", sensorData(), Now)
        For Each src As String In IO.Directory.GetFiles(dataDir, "*.csv")
            Dim text As Byte() = sjis.GetBytes(IO.File.ReadAllText(src).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
            put(IO.Path.GetFileName(src), text, Now)
        Next
        put("spliceerrlog.bin", IO.File.ReadAllBytes(fullPath("spliceerrlog.csv")), Now)
        put("spliceprogramPlus.csv", IO.File.ReadAllBytes(fullPath("spliceprogram.csv")), Now)
        If isType("spp72c") Then
            ' A splicer outside the sattn list has no attenuation rows in its file: the page adds them itself.
            Dim attn As String() = {"Target Loss,", "Fiber Core Offset for ATTN,", "ATTN Coef.,"}
            Dim csv As IEnumerable(Of String) = IO.File.ReadAllLines(IO.Path.Combine(dataDir, "SpliceProgramPlus_72C.csv"))
            If Not isType("sattn") Then csv = csv.Where(Function(l) Not attn.Any(Function(a) l.StartsWith(a)))
            ' The T-72C+ has the NanoTune rows after AIAS (the others' pages put two placeholder rows there).
            If isType("nanotune") Then csv = csv.SelectMany(Function(l) If(l.StartsWith("AIAS,"), {l, "NanoTune,,---,---,OFF,OFF,OFF", "NanoTune Threshold,,0,9,5,5,5"}, {l}))
            put("SpliceProgramPlus.csv", sjis.GetBytes(String.Join(vbCrLf, csv) & vbCrLf), Now)
        End If
        put("SpliceProgramPlus.csv", IO.File.ReadAllBytes(fullPath("spliceprogram.csv")), Now)
        put("log/splice.log", sjis.GetBytes("splicer " & serialNo & " started" & vbCrLf), Now)
        ' Four splices, each with an X and a Y image: flat names for the generic listing, and
        ' splice_cap/yyyy/MM/dd/ for the 72C family.
        For i As Integer = 0 To 3
            Dim t As DateTime = Today.AddDays(-i).AddHours(10).AddMinutes(i * 7)
            For Each axis As String In {"x", "y"}
                Dim img As Byte() = image(i, axis)
                put(t.ToString("yyyy_MM_dd_HHmmss") & "_" & axis & ".jpg", img, t)
                put("splice_cap/" & t.ToString("yyyy/MM/dd/yyyyMMddHHmmss") & "_" & (i + 1) & "_" & axis & ".jpg", img, t)
            Next
        Next
    End Sub

    Private Sub put(ByVal relPath As String, ByVal data As Byte(), ByVal time As DateTime)
        Dim path As String = fullPath(relPath)
        If IO.File.Exists(path) Then Return
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        IO.File.WriteAllBytes(path, data)
        IO.File.SetLastWriteTime(path, time)
    End Sub

    ''' <summary>6144 bytes as clsAnalyzeBinaryForSplicerAlvaria reads them.</summary>
    Private Function identification() As Byte()
        Dim data(6143) As Byte
        Text.Encoding.ASCII.GetBytes(bid.PadRight(16).Substring(0, 16), 0, 16, data, &HF0)
        For i As Integer = 0 To 11
            data(&H10F + 16 * i) = CByte(AscW(serialNo(i)))
        Next
        putAscii(data, &H200, ("TYPE-" & type).PadRight(16))
        putAscii(data, &H220, ("ORD" & serialNo.Substring(3)).PadRight(16))
        putAscii(data, &H250, Today.AddYears(-1).ToString("yyyy/MM/dd").PadRight(16))
        For i As Integer = 0 To 63
            putAscii(data, &H1000 + 32 * i, If(i < 4, ("PART" & (i + 1) & "-" & serialNo.Substring(3)).PadRight(32), New String(" "c, 32)))
        Next
        Return data
    End Function

    Private Shared Sub putAscii(ByVal data As Byte(), ByVal offset As Integer, ByVal s As String)
        Text.Encoding.ASCII.GetBytes(s, 0, s.Length, data, offset)
    End Sub

    ''' <summary>
    ''' Splice records of 94 bytes (status, align type, correct point, arc count, date at 6..11, splice
    ''' type at 12), 144 bytes (same start, format version &amp;HFF at 142) or 192 bytes (status,
    ''' date at 1..6, name at 8), one splice a day back from today.
    ''' </summary>
    Private Function spliceData(ByVal size As Integer, ByVal count As Integer) As Byte()
        Dim data(size * count - 1) As Byte
        For i As Integer = 0 To count - 1
            Dim r As Integer = i * size
            Dim t As DateTime = Today.AddDays(-i).AddHours(9 + i Mod 8).AddMinutes(i * 5)
            Dim dateAt As Integer = If(size = 192, 1, 6)
            data(r) = &HF
            Dim stamp As Byte() = {CByte(t.Year - 2000), CByte(t.Month), CByte(t.Day), CByte(t.Hour), CByte(t.Minute), CByte(t.Second)}
            Array.Copy(stamp, 0, data, r + dateAt, 6)
            If size = 192 Then
                putAscii(data, r + 8, "MM AUTO " & (i + 1))
            Else
                data(r + 5) = CByte(1 + i Mod 3)
                putAscii(data, r + 12, "SM AUTO")
                data(r + 28) = CByte(i + 1)
            End If
            If size = 144 Then data(r + 142) = &HFF
        Next
        Return data
    End Function

    ''' <summary>73 bytes, big-endian: AC and DC power (1/100 kW), DC remaining %, temperature C, pressure, force-out, 6 motor sensors.</summary>
    Private Function sensorData() As Byte()
        Dim data(72) As Byte
        Dim head As Byte() = {&H1, &H2C, &H0, &HC8, 80, 25, &H3, &HF5, 0, 1, 1, 1, 1, 1, 1}
        Array.Copy(head, data, head.Length)
        Return data
    End Function

    ''' <summary>A small JPEG: a fibre across a grey field, offset by the splice number and axis.</summary>
    Private Function image(ByVal n As Integer, ByVal axis As String) As Byte()
        Using bmp As New Bitmap(160, 120)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.FromArgb(40, 40, 40))
                Dim y As Integer = 50 + n * 3 + If(axis = "y", 5, 0)
                g.FillRectangle(Brushes.LightGray, 0, y, 160, 16)
                g.DrawString(axis.ToUpper() & (n + 1), SystemFonts.DefaultFont, Brushes.White, 4, 4)
            End Using
            Using ms As New IO.MemoryStream()
                bmp.Save(ms, ImageFormat.Jpeg)
                Return ms.ToArray()
            End Using
        End Using
    End Function

End Class
