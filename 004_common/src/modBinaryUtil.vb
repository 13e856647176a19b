' Converts between byte buffers and fixed-width numbers in a chosen byte order, and renders bytes
' as space-separated hex or as text. Each reader copies its width of bytes from data at offset
' into a scratch array, reverses it when the machine's order differs from the requested one, then
' decodes it with BitConverter; each writer encodes first and then reverses the same way. The size
' constants give byte widths so callers can advance an offset after each read. Reading past the
' end of data makes Array.Copy throw rather than return a partial value.
Imports System.Text
Public Module modBinaryUtil
    'バイナリデータ中の各変数のサイズ定数
    Public Const LEN_BYTE_SIZE_CHAR As Integer = 1
    Public Const LEN_BYTE_SIZE_SHORT As Integer = 2
    Public Const LEN_BYTE_SIZE_INT As Integer = 4
    Public Const LEN_BYTE_SIZE_LONG As Integer = 8
    Public Const LEN_BYTE_SIZE_DOUBLE As Integer = 8
    Public Const getShortByteUnit As Integer = LEN_BYTE_SIZE_SHORT
    Public Const getIntByteUnit As Integer = LEN_BYTE_SIZE_INT
    Public Const getLongByteUnit As Integer = LEN_BYTE_SIZE_LONG
    Public Const getDoubleByteUnit As Integer = LEN_BYTE_SIZE_DOUBLE

    Public Function getCharFromBytes(data As Byte(), offset As Integer, Optional isLittleEndian As Boolean = True) As String
        Dim buf As Byte() = New Byte(0) {}
        Dim rtnData As String

        'バイト配列から文字列にする
        rtnData = ChrW(data(offset)).ToString()

        Return rtnData
    End Function

    Public Function getShortFromBytes(data As Byte(), offset As Integer, Optional isLittleEndian As Boolean = True) As Int16
        Dim buf As Byte() = New Byte(1) {}
        Dim resShort As Int16
        Array.Copy(data, offset, buf, 0, 2)
        ' Example: bytes 01 02 read little-endian give 0x0201 = 513; with isLittleEndian False the
        ' copy is reversed on a little-endian machine and gives 0x0102 = 258.
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        resShort = BitConverter.ToInt16(buf, 0)

        Return resShort
    End Function

    Public Function getUnsignedShortFromBytes(data As Byte(), offset As Integer, Optional isLittleEndian As Boolean = True) As UInt16
        Dim buf As Byte() = New Byte(1) {}
        Dim resUShort As UInt16
        Array.Copy(data, offset, buf, 0, 2)
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        ' Same bytes as getShortFromBytes, but FF FF gives 65535 here where the signed reader
        ' gives -1.
        resUShort = BitConverter.ToUInt16(buf, 0)

        Return resUShort
    End Function

    Public Function getByteArrayFromBytes(data As Byte(), length As Integer, offset As Integer, Optional isLittleEndian As Boolean = True) As Byte()
        Dim buf As Byte() = New Byte(length - 1) {}
        Dim resByteArray As Byte()
        Array.Copy(data, offset, buf, 0, length)
        ' The whole copied range is reversed as one unit, so a length of 4 swaps a single 32-bit
        ' value, while a range holding several fields would have their order reversed too.
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        resByteArray = buf

        Return resByteArray
    End Function

    Public Function getIntFromBytes(data As Byte(), offset As Integer, Optional isLittleEndian As Boolean = True) As Int32
        Dim buf As Byte() = New Byte(3) {}
        Dim resInt As Int32

        Array.Copy(data, offset, buf, 0, 4)
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        ' ToInt32 treats the top bit as the sign: FF FF FF FF gives -1, while
        ' getUnsignedIntFromBytes reads the same bytes as 4294967295.
        resInt = BitConverter.ToInt32(buf, 0)

        Return resInt
    End Function

    Public Function getUnsignedIntFromBytes(data As Byte(), offset As Integer, Optional isLittleEndian As Boolean = True) As UInt32
        Dim buf As Byte() = New Byte(3) {}
        Dim resUInt As UInt32

        Array.Copy(data, offset, buf, 0, 4)
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        resUInt = BitConverter.ToUInt32(buf, 0)

        Return resUInt
    End Function

    Public Function getLongFromBytes(data As Byte(), offset As Integer, Optional isLittleEndian As Boolean = True) As Int64
        Dim buf As Byte() = New Byte(7) {}
        Dim resLong As Int64

        Array.Copy(data, offset, buf, 0, 8)
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        resLong = BitConverter.ToInt64(buf, 0)

        Return resLong
    End Function

    Public Function getUnsignedLongFromBytes(data As Byte(), offset As Integer, Optional isLittleEndian As Boolean = True) As UInt64
        Dim buf As Byte() = New Byte(7) {}
        Dim resULong As UInt64

        Array.Copy(data, offset, buf, 0, 8)
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        resULong = BitConverter.ToUInt64(buf, 0)

        Return resULong
    End Function

    Public Function getDoubleFromBytes(data As Byte(), offset As Integer, Optional isLittleEndian As Boolean = True) As Double
        Dim buf As Byte() = New Byte(7) {}
        Dim resDouble As Double

        Array.Copy(data, offset, buf, 0, 8)
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        ' The eight bytes are reinterpreted as an IEEE 754 double bit pattern, not converted from
        ' an integer.
        resDouble = BitConverter.ToDouble(buf, 0)

        Return resDouble
    End Function

    Public Function getBytesFromShort(data As Short, Optional isLittleEndian As Boolean = True) As Byte()
        Dim buf As Byte() = BitConverter.GetBytes(data)
        ' BitConverter emits machine order, so reversal is needed only when that differs from the
        ' requested order; e.g. 258 as a big-endian Short becomes 01 02.
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        Return buf
    End Function

    Public Function getBytesFromInt(data As Integer, Optional isLittleEndian As Boolean = True) As Byte()
        Dim buf As Byte() = BitConverter.GetBytes(data)
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        Return buf
    End Function

    Public Function getBytesFromLong(data As Long, Optional isLittleEndian As Boolean = True) As Byte()
        Dim buf As Byte() = BitConverter.GetBytes(data)
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        Return buf
    End Function

    Public Function getBytesFromDouble(data As Double, Optional isLittleEndian As Boolean = True) As Byte()
        Dim buf As Byte() = BitConverter.GetBytes(data)
        If BitConverter.IsLittleEndian <> isLittleEndian Then
            Array.Reverse(buf)
        End If
        Return buf
    End Function

    '//-------------------------------------------------------------------------
    '// バッファデータをHEX文字列に変換(半角スペース区切り)
    '//-------------------------------------------------------------------------
    Public Function convByteToHexStr(byteData As Byte()) As String
        Dim strHex As String = ""
        For i As Integer = 0 To byteData.Length - 1
            If i > 0 Then
                strHex &= " "
            End If
            ' Hex drops leading zeros, so PadLeft restores two digits: 10 becomes "A" then "0A",
            ' and bytes 0A FF give "0A FF".
            strHex &= Hex(byteData(i)).PadLeft(2, "0"c)
        Next
        Return strHex
    End Function

    '//-------------------------------------------------------------------------
    '// 文字列データをHEX文字列に変換(半角スペース区切り)
    '//-------------------------------------------------------------------------
    Public Function convByteToHexStr(strData As String) As String
        Dim strHex As String = ""
        ' Multibyte characters expand to several hex pairs, e.g. "é" gives "C3 A9".
        Dim tmpByteData As Byte() = Text.Encoding.GetEncoding("UTF-8").GetBytes(strData)

        For i As Integer = 0 To tmpByteData.Length - 1
            If i > 0 Then
                strHex &= " "
            End If
            strHex &= Hex(tmpByteData(i)).PadLeft(2, "0"c)
        Next
        Return strHex
    End Function

    '//-----------------------------------------------------------------------
    '// バッファデータをHEX文字列に変換
    '//-----------------------------------------------------------------------
    Public Function debugPrintByteData(ByVal data As Byte(), ByVal offset As Integer, ByVal length As Integer) As String
        Dim byteList As New List(Of Byte)
        For i As Integer = 0 To length - 1
            ' Reads data(offset) through data(offset + length - 1); length 0 returns an empty
            ' string, and a range past the end throws.
            byteList.Add(data(i + offset))
        Next
        Return convByteToHexStr(byteList.ToArray())
    End Function

    '//-----------------------------------------------------------------------
    '// バイナリデータを文字列に変換
    '//-----------------------------------------------------------------------
    Public Function convBinaryToString(binary() As Byte, encoding As String) As String
        Dim str As String = ""
        ' GetEncoding throws for an unknown encoding name.
        str = System.Text.Encoding.GetEncoding(encoding).GetString(binary)
        ' Keeps only the text before the first NUL, so a zero-padded fixed-width field, or "AB"
        ' NUL "C", yields "AB"; with no NUL the whole string is returned.
        str = str.Split(Chr(0))(0)
        Return str
    End Function

End Module
