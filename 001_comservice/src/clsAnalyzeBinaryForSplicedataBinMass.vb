' Decodes a byte buffer of fixed-size 192-byte records into a list of clsSplicedataBinInfo
' objects, one per whole record. analyze moves a single byte cursor through each record in a fixed
' field order. It uses helpers from common.modBinaryUtil for multi-byte integers and ASCII text,
' and fills twelve nested D_FROM_FIB_LOSS entries per record. The reads must stay in this exact
' order and add up to 192 bytes, because each record starts where the cursor stopped after the
' previous one.
Option Strict Off
Option Explicit On

Imports common.modBinaryUtil

Public Class clsAnalyzeBinaryForSplicedataBinMass

    ''' <summary>
    ''' Sets both the number of loss entries per record and the byte length of the memo text, so
    ''' changing it shifts the record layout in two places.
    ''' </summary>
    Private Const FIB_LOSS_NUM As Integer = 12

    ''' <summary>
    ''' Holds one decoded record; its integer fields keep the raw values, and scaling to decimals
    ''' happens only in the nested loss entries.
    ''' </summary>
    Public Class clsSplicedataBinInfo
        Public Property status As Integer = 0
        Public Property year As Integer = 0
        Public Property month As Integer = 0
        Public Property day As Integer = 0
        Public Property hour As Integer = 0
        Public Property min As Integer = 0
        Public Property sec As Integer = 0
        Public Property fiber_num As Integer = 0
        Public Property splice_name As String = ""
        Public Property data_no As Integer = 0
        Public Property irregular_left As Integer = 0
        Public Property irregular_right As Integer = 0

        Public Property fib_loss As D_FROM_FIB_LOSS()
        Public Property memo As String = ""

        Public Property fusion_time As Integer = 0
        Public Property prefusion_time As Integer = 0
        Public Property arc_gap As Integer = 0
        Public Property over_lap As Integer = 0
        Public Property arc_power As Integer = 0
        Public Property limit_err_offset As Integer = 0
        Public Property limit_cleave_angle As Integer = 0

        Public Property limit_err_gap As Integer = 0
        Public Property limit_err_irregular As Integer = 0
        Public Property standard_loss As Integer = 0
        Public Property electrode_position As Integer = 0

        Public Property arc_power_tuning As Integer = 0
        Public Property electrode_position_tuning As Integer = 0

        Public Sub New()
            ' An upper bound of FIB_LOSS_NUM - 1 gives 12 slots, which stay Nothing until analyze
            ' assigns each one.
            fib_loss = New D_FROM_FIB_LOSS(FIB_LOSS_NUM - 1) {}
        End Sub
    End Class

    ''' <summary>
    ''' One 8-byte loss entry: three single-byte values, one unsigned 16-bit interval, one padding
    ''' byte and one unsigned 16-bit estimate, all scaled to Double as they are read.
    ''' </summary>
    Public Class D_FROM_FIB_LOSS
        Public Property angle_left As Double = 0
        Public Property angle_right As Double = 0
        Public Property interval As Double = 0
        Public Property align As Double = 0
        Public Property estimate As Double = 0
    End Class

    ''' <summary>
    ''' A null array fails at Length, and an array shorter than 192 bytes returns an empty list.
    ''' </summary>
    Public Function analyze(ByVal binaryData As Byte(), Optional ByVal isLittleEndian As Boolean = True) As List(Of clsSplicedataBinInfo)

        ' Integer division drops any trailing partial record; for example, 400 bytes gives 2
        ' records and the last 16 bytes are ignored.
        Dim counter As Integer = binaryData.Length \ 192
        ' A single cursor is shared across all records, so each iteration must advance it by
        ' exactly 192.
        Dim pos As Integer = 0

        Dim result As New List(Of clsSplicedataBinInfo)

        Dim i As Integer
        For i = 0 To counter - 1

            Dim splicedataBinInfo As New clsSplicedataBinInfo

            ' The eight leading single-byte fields take offsets 0 to 7 of the record.
            splicedataBinInfo.status = binaryData(pos) : pos += 1
            splicedataBinInfo.year = binaryData(pos) : pos += 1
            splicedataBinInfo.month = binaryData(pos) : pos += 1
            splicedataBinInfo.day = binaryData(pos) : pos += 1
            splicedataBinInfo.hour = binaryData(pos) : pos += 1
            splicedataBinInfo.min = binaryData(pos) : pos += 1
            splicedataBinInfo.sec = binaryData(pos) : pos += 1
            splicedataBinInfo.fiber_num = binaryData(pos) : pos += 1

            ' The 24-byte ASCII name covers offsets 8 to 31, and the three unsigned shorts that
            ' follow end at offset 37.
            Dim byteBuffer1() As Byte = getByteArrayFromBytes(binaryData, 24, pos, isLittleEndian) : pos += 24
            splicedataBinInfo.splice_name = convBinaryToString(byteBuffer1, "us-ascii")

            splicedataBinInfo.data_no = getUnsignedShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.irregular_left = getUnsignedShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.irregular_right = getUnsignedShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2

            Dim j As Integer
            ' Each pass consumes 8 bytes, so the twelve entries cover offsets 38 to 133.
            For j = 0 To FIB_LOSS_NUM - 1

                Dim d_from_fib_loss As New D_FROM_FIB_LOSS
                ' Dividing by 10 gives one decimal place: a raw byte of 25 becomes 2.5.
                d_from_fib_loss.angle_left = binaryData(pos) / 10 : pos += 1
                d_from_fib_loss.angle_right = binaryData(pos) / 10 : pos += 1
                d_from_fib_loss.interval = getUnsignedShortFromBytes(binaryData, pos, isLittleEndian) / 10 : pos += 2 'interval=dsec4
                d_from_fib_loss.align = binaryData(pos) / 10 : pos += 1
                pos += 1 'dummy
                ' This value is scaled by 100 rather than 10, so a raw value of 3 becomes 0.03.
                d_from_fib_loss.estimate = getUnsignedShortFromBytes(binaryData, pos, isLittleEndian) / 100 : pos += 2
                splicedataBinInfo.fib_loss(j) = d_from_fib_loss
            Next

            ' The memo occupies offsets 134 to 145.
            Dim byteBuffer As Byte() = getByteArrayFromBytes(binaryData, FIB_LOSS_NUM, pos, isLittleEndian) : pos += FIB_LOSS_NUM
            splicedataBinInfo.memo = convBinaryToString(byteBuffer, "us-ascii")

            ' Thirteen signed shorts, read without scaling, fill offsets 146 to 171.
            splicedataBinInfo.fusion_time = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.prefusion_time = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.arc_gap = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.over_lap = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.arc_power = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.limit_err_offset = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.limit_cleave_angle = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.limit_err_gap = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.limit_err_irregular = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.standard_loss = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.electrode_position = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2

            splicedataBinInfo.arc_power_tuning = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2
            splicedataBinInfo.electrode_position_tuning = getShortFromBytes(binaryData, pos, isLittleEndian) : pos += 2

            ' Skipping these 20 bytes moves the cursor from 172 to 192, the start of the next
            ' record.
            pos += 18
            pos += 1 'sensor_type
            pos += 1 'sensor_loss_degree

            result.Add(splicedataBinInfo)

        Next

        ' Assigning to the function name returns the list.
        analyze = result

    End Function


End Class
