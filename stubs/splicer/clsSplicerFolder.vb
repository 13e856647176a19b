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
    ''' <summary>Splice records held (--splices); when that is given, the splice data files are written anew.</summary>
    Public splices As Integer = 12
    Public rewriteSplices As Boolean = False
    ''' <summary>True when --bid is given: the identification files are written anew.</summary>
    Public rewriteIdentification As Boolean = False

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
            put(name, ident, Now, rewriteIdentification)
        Next
        Dim layout As Integer = If(isType("plus144"), 144, If(isType("mass192"), 192, 94))
        put("splicedata.bin", spliceData(layout, splices), Now, rewriteSplices)
        put("splicedataPlus.bin", spliceData(144, splices), Now, rewriteSplices)
        put("splicedataPlus.csv", sjis.GetBytes(spliceCsv(splices)), Now, rewriteSplices)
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
        ' Four splices, at the times of the first four records: for the generic listing one image each
        ' (its X view left of its Y view) and an X and a Y image each for the connection history's photos,
        ' flat or in a day folder under image/ on the 71C+ and Z1C+; for the 72C family two X/Y pairs
        ' (numbered 1 and 2) under splice_cap/yyyy/MM/dd/, the same on the SD card (drive 1).
        For i As Integer = 0 To 3
            Dim t As DateTime = spliceTime(i)
            put(imageFolder(t) & t.ToString("yyyy_MM_dd_HHmmss") & ".jpg", image(i, {"x", "y"}), t)
            For Each axis As String In {"x", "y"}
                put(imageFolder(t) & t.ToString("yyyy_MM_dd_HHmmss") & "_" & axis & ".jpg", image(i, {axis}), t)
                For n As Integer = 1 To 2
                    Dim capName As String = t.ToString("yyyy/MM/dd/yyyyMMddHHmmss") & "_" & n & "_" & axis & ".jpg"
                    put("splice_cap/" & capName, image(i, {axis}, n), t)
                    put("drive1/SPLICE_APP/" & serialNo & "/splice_cap/" & capName, image(i, {axis}, n), t)
                Next
            Next
        Next
    End Sub

    ''' <summary>Where the generic listing's images of a day are: image/yyyyMMdd/ on the 71C+ and Z1C+, else the top.</summary>
    Public Function imageFolder(ByVal day As DateTime) As String
        Return If(isType("plus144"), "image/" & day.ToString("yyyyMMdd") & "/", "")
    End Function

    Private Sub put(ByVal relPath As String, ByVal data As Byte(), ByVal time As DateTime, Optional ByVal rewrite As Boolean = False)
        Dim path As String = fullPath(relPath)
        If IO.File.Exists(path) AndAlso Not rewrite Then Return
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

    ''' <summary>When splice i (0 the newest) was made: one a day back from today; the first four have images.</summary>
    Public Shared Function spliceTime(ByVal i As Integer) As DateTime
        Return Today.AddDays(-i).AddHours(10 + i Mod 8).AddMinutes(i * 7).AddSeconds(i * 13 Mod 60)
    End Function

    ''' <summary>Estimated loss of splice i in dB.</summary>
    Private Shared Function loss(ByVal i As Integer) As Double
        Return 0.01 * (1 + i Mod 5)
    End Function

    ''' <summary>Cleave angle of splice i in degrees, side 0 left, 1 right.</summary>
    Private Shared Function angle(ByVal i As Integer, ByVal side As Integer) As Double
        Return 0.1 * (1 + (i + side) Mod 4)
    End Function

    ''' <summary>
    ''' Splice records as the analyzers read them (little-endian). 94 bytes: status, align type at 1,
    ''' arc count at 4, date at 6..11, splice type at 12, data No. at 28, cleave angles at 30/32
    ''' (1/100 deg), offset at 34, loss at 46 (1/1000 dB), memo at 50, splice method at 78. 144
    ''' bytes: the same start, format version &amp;HFF at 142. 192 bytes (multi-core): status, date
    ''' at 1..6, fibre count at 7, name at 8, data No. at 32, 12 fibre entries of 8 bytes from 38
    ''' (angles 1/10 deg, interval, offset, loss at +6 in 1/100 dB), memo at 134.
    ''' </summary>
    Private Function spliceData(ByVal size As Integer, ByVal count As Integer) As Byte()
        Dim data(size * count - 1) As Byte
        For i As Integer = 0 To count - 1
            Dim r As Integer = i * size
            Dim t As DateTime = spliceTime(i)
            Dim dateAt As Integer = If(size = 192, 1, 6)
            data(r) = &HF
            Dim stamp As Byte() = {CByte(t.Year - 2000), CByte(t.Month), CByte(t.Day), CByte(t.Hour), CByte(t.Minute), CByte(t.Second)}
            Array.Copy(stamp, 0, data, r + dateAt, 6)
            If size = 192 Then
                data(r + 7) = 12
                putAscii(data, r + 8, "MM AUTO " & (i + 1))
                putShort(data, r + 32, i + 1)
                For f As Integer = 0 To 11
                    Dim e As Integer = r + 38 + 8 * f
                    data(e) = CByte(angle(i + f, 0) * 10)
                    data(e + 1) = CByte(angle(i + f, 1) * 10)
                    putShort(data, e + 2, 100 + f)
                    data(e + 4) = CByte(1 + f Mod 3)
                    putShort(data, e + 6, CInt(loss(i + f) * 100))
                Next
                putAscii(data, r + 134, "RIBBON " & (i + 1))
            Else
                data(r + 1) = CByte(1 + i Mod 3)
                putShort(data, r + 4, 100 + i)
                putAscii(data, r + 12, If(i Mod 2 = 0, "SM AUTO", "DS AUTO"))
                putShort(data, r + 28, i + 1)
                putShort(data, r + 30, CInt(angle(i, 0) * 100))
                putShort(data, r + 32, CInt(angle(i, 1) * 100))
                putShort(data, r + 34, 10 + i)
                putShort(data, r + 46, CInt(loss(i) * 1000))
                putAscii(data, r + 50, "SPLICE " & (i + 1))
                data(r + 78) = CByte(i Mod 3)
            End If
            If size = 144 Then data(r + 142) = &HFF
        Next
        Return data
    End Function

    Private Shared Sub putShort(ByVal data As Byte(), ByVal offset As Integer, ByVal value As Integer)
        data(offset) = CByte(value And &HFF)
        data(offset + 1) = CByte((value >> 8) And &HFF)
    End Sub

    ''' <summary>
    ''' splicedataPlus.csv of the 72C family (lines end in LF, as the S/N copy splits them): a header row, a units row, then a row a splice with the
    ''' image count (X/Y pairs) in the column the type's detail reads. T-72C: date, name, loss ... image at 12;
    ''' Z2C (and Z2C+): image at 7; T-502S (HCA off): image at 9; T-72M: data No., fibre setting,
    ''' date, fibre number, offsets, angles, gap, loss at 9, image at 13, and a second row (first
    ''' column empty) for its second fibre.
    ''' </summary>
    Private Function spliceCsv(ByVal count As Integer) As String
        Dim head As String(), units As String()
        If isType("t72m") Then
            head = {"Data No.", "Fiber", "Date", "Fiber No.", "Offset Before", "Offset After", "Angle L", "Angle R", "Gap", "Loss", "Arc Count", "Arc Time", "Arc Power", "Image"}
            units = {"", "", "", "", "um", "um", "deg", "deg", "um", "dB", "", "ms", "bit", ""}
        ElseIf isType("t502s") Then
            head = {"Date", "Splice Name", "Estimated Loss", "Cleave Angle L", "Cleave Angle R", "Offset", "Arc Count", "Arc Time", "Arc Power", "Image"}
            units = {"", "", "dB", "deg", "deg", "um", "", "ms", "bit", ""}
        ElseIf isType("z2c") Then
            head = {"Date", "Splice Name", "Estimated Loss", "Cleave Angle L", "Cleave Angle R", "Offset", "Arc Count", "Image"}
            units = {"", "", "dB", "deg", "deg", "um", "", ""}
        Else
            head = {"Date", "Splice Name", "Estimated Loss", "Cleave Angle L", "Cleave Angle R", "Core Angle", "Offset", "Arc Count", "Arc Time", "Arc Power", "Gap", "Overlap", "Image"}
            units = {"", "", "dB", "deg", "deg", "deg", "um", "", "ms", "bit", "um", "um", ""}
        End If
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim sb As New Text.StringBuilder()
        sb.Append(String.Join(",", head)).Append(vbLf).Append(String.Join(",", units)).Append(vbLf)
        For i As Integer = 0 To count - 1
            Dim stamp As String = spliceTime(i).ToString("yyyy/MM/dd HH:mm:ss", inv)
            Dim images As String = If(i < 4, "2", "0")
            Dim values As New List(Of String)
            If isType("t72m") Then
                values.AddRange({(i + 1).ToString(), "SM RIBBON", stamp, "1", "0.2", "0.1", angle(i, 0).ToString("0.0", inv), angle(i, 1).ToString("0.0", inv),
                                 "12", loss(i).ToString("0.00", inv), (100 + i).ToString(), "2000", "120", images})
                sb.Append(String.Join(",", values)).Append(vbLf)
                values = New List(Of String) From {"", "", "", "2", "0.3", "0.1", angle(i + 1, 0).ToString("0.0", inv), angle(i + 1, 1).ToString("0.0", inv),
                                                   "12", loss(i + 2).ToString("0.00", inv), "", "", "", ""}
            Else
                values.AddRange({stamp, If(i Mod 2 = 0, "SM AUTO", "DS AUTO"), loss(i).ToString("0.00", inv), angle(i, 0).ToString("0.0", inv), angle(i, 1).ToString("0.0", inv)})
                If head.Length = 13 Then values.Add("0.1")
                values.Add("0.2")
                values.Add((100 + i).ToString())
                If head.Length >= 10 Then values.AddRange({"2000", "120"})
                If head.Length = 13 Then values.AddRange({"15", "10"})
                values.Add(images)
            End If
            sb.Append(String.Join(",", values)).Append(vbLf)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>73 bytes, big-endian: AC and DC power (1/100 kW), DC remaining %, temperature C, pressure, force-out, 6 motor sensors.</summary>
    Private Function sensorData() As Byte()
        Dim data(72) As Byte
        Dim head As Byte() = {&H1, &H2C, &H0, &HC8, 80, 25, &H3, &HF5, 0, 1, 1, 1, 1, 1, 1}
        Array.Copy(head, data, head.Length)
        Return data
    End Function

    ''' <summary>A small JPEG, 320 x 240 a view: a fibre across a grey field, offset by the splice number and axis, labelled axis, splice and image number.</summary>
    Private Function image(ByVal n As Integer, ByVal axes As String(), Optional ByVal number As Integer = 1) As Byte()
        Using bmp As New Bitmap(320 * axes.Length, 240)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.FromArgb(40, 40, 40))
                For k As Integer = 0 To axes.Length - 1
                    Dim y As Integer = 96 + n * 6 + If(axes(k) = "y", 10, 0)
                    g.FillRectangle(Brushes.LightGray, 320 * k, y, 320, 32)
                    g.DrawString(axes(k).ToUpper() & (n + 1) & "-" & number, SystemFonts.DefaultFont, Brushes.White, 320 * k + 8, 28)
                Next
            End Using
            Using ms As New IO.MemoryStream()
                bmp.Save(ms, ImageFormat.Jpeg)
                Return ms.ToArray()
            End Using
        End Using
    End Function

End Class
