' Stand-in splicer (stands in for the fusion splicer on the USB serial link): block framing of its link.
''' <summary>
''' The splicer's end of the block framing: 4-byte header (type|status, transId, Int16 length),
''' 1..508 payload bytes; a message is one block (status 3) or start(1), more(0)…, end(2).
''' </summary>
Public Class clsLink
    Private Const LEN_MAX_COM_DATA As Integer = 508
    ' Two streams: Mono's FileStream writes back its read buffer on the next Write to a pty.
    Private ReadOnly reader As IO.FileStream
    Private ReadOnly writer As IO.FileStream
    Private ReadOnly littleEndian As Boolean

    Public Sub New(ByVal path As String, ByVal littleEndian As Boolean)
        reader = New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, 512)
        writer = New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite, 1)
        Me.littleEndian = littleEndian
    End Sub

    ''' <summary>Reads one whole message; isData tells a data message (type &amp;H10) from text.</summary>
    Public Function readMessage(ByRef isData As Boolean) As Byte()
        Dim all As New List(Of Byte)
        Do
            Dim header As Byte() = readExact(4)
            Dim status As Integer = header(0) And &HF
            isData = (header(0) And &HF0) = &H10
            Dim length As Integer = If(littleEndian, header(2) Or (CInt(header(3)) << 8), (CInt(header(2)) << 8) Or header(3))
            all.AddRange(readExact(length))
            If status = 3 OrElse status = 2 Then Return all.ToArray()
        Loop
    End Function

    Public Sub writeMessage(ByVal data As Byte(), ByVal isData As Boolean)
        Dim pos As Integer = 0
        Do
            Dim length As Integer = Math.Min(LEN_MAX_COM_DATA, data.Length - pos)
            Dim last As Boolean = pos + length >= data.Length
            Dim status As Integer = If(pos = 0, If(last, 3, 1), If(last, 2, 0))
            Dim block(3 + length) As Byte
            block(0) = CByte(If(isData, &H10, 0) Or status)
            block(2) = CByte(If(littleEndian, length And &HFF, length >> 8))
            block(3) = CByte(If(littleEndian, length >> 8, length And &HFF))
            Array.Copy(data, pos, block, 4, length)
            writer.Write(block, 0, block.Length)
            pos += length
            If last Then Exit Do
        Loop
        writer.Flush()
    End Sub

    Private Function readExact(ByVal count As Integer) As Byte()
        Dim buf(count - 1) As Byte
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = reader.Read(buf, got, count - got)
            If n <= 0 Then Throw New IO.EndOfStreamException("link closed")
            got += n
        End While
        Return buf
    End Function

End Class
