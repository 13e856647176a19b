' Turns a raw byte buffer of fixed 144-byte splice records into a list of clsSplicedataBinInfo
' objects, one per whole record. analyze walks each record with a running offset. It reads single
' bytes directly and reads multi-byte numbers and text through the imported modBinaryUtil helpers,
' passing its isLittleEndian flag to every one of those reads. Many raw integers are scaled into
' decimal units or shifted by a fixed bias on the way in. The version byte near the end of each
' record is read first, because it decides whether the last group of fields is parsed or left at
' the object's defaults.
Imports common.modBinaryUtil

''' <summary>
''' The class holds no fields, so each call to analyze depends only on its arguments and returns a
''' new list, and one instance can be reused.
''' </summary>
Public Class clsAnalyzeBinaryForSplicedataBinPlus
    '#Region "メソッド"

    ''' <summary>
    ''' バイナリデータのチェックと展開処理を行う
    ''' </summary>
    ''' <param name="binaryData">バイナリデータ</param>
    ''' <param name="isLittleEndian">リトルエンディアンならtrue（デフォルトtrue）</param>
    ''' <returns>SplicedataBinInfoオブジェクトの配列</returns>
    Public Function analyze(ByVal binaryData() As Byte, Optional ByVal isLittleEndian As Boolean = True) As List(Of clsSplicedataBinInfo)
        ' Integer division drops any trailing partial record: a 300-byte buffer gives 2 records
        ' (288 bytes), and its last 12 bytes are never read. A buffer shorter than 144 bytes,
        ' including an empty one, gives an empty list, while Nothing fails here on .Length.
        Dim dataCount As Integer = binaryData.Length \ 144  ' 全データ数=全バイト数/144
        Dim currentPos As Integer = 0
        Dim infoArray As New List(Of clsSplicedataBinInfo)

        ' Each pass builds one object from bytes i*144 through i*144+143, so record 2 starts at
        ' byte 288.
        For i As Integer = 0 To dataCount - 1
            Dim info As New clsSplicedataBinInfo

            ' The format byte sits at offset 142, near the end of the record, yet it is read
            ' before anything else because the branch after err_info_2 needs it; with i = 1 this
            ' reads byte 286.
            currentPos = i * 144 + 142
            info.format_ver = binaryData(currentPos)
            ' Rewinds to the record start. From here every read is followed by an advance matching
            ' its width, so the order of the statements below is the record layout.
            currentPos = i * 144
            info.status = binaryData(currentPos)
            currentPos += 1
            info.align_method = binaryData(currentPos)
            currentPos += 1
            ' correct_point and arc_count each advance the offset by two bytes, so year lands at
            ' offset 6.
            info.correct_point = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            info.arc_count = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            info.year = binaryData(currentPos)
            currentPos += 1
            info.month = binaryData(currentPos)
            currentPos += 1
            info.day = binaryData(currentPos)
            currentPos += 1
            info.hour = binaryData(currentPos)
            currentPos += 1
            info.min = binaryData(currentPos)
            currentPos += 1
            info.sec = binaryData(currentPos)
            currentPos += 1
            ' The 16-byte name field, offsets 12 to 27, is copied out and then decoded as
            ' US-ASCII.
            Dim nameBytes() As Byte = getByteArrayFromBytes(binaryData, 16, currentPos, isLittleEndian)
            currentPos += 16
            info.name = convBinaryToString(nameBytes, "us-ascii")
            info.data_no = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            ' Values stored in hundredths become Doubles by dividing by 100.0: a raw 1234 becomes
            ' 12.34.
            info.cleave_angle_left = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.cleave_angle_right = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.fiber_offset = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            ' core_angle uses the signed reader, unlike the unsigned neighbours around it, so a
            ' negative angle keeps its sign: a raw -250 gives -2.5.
            info.core_angle = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.concentricity_left = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.concentricity_right = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.core_left = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            info.core_right = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            ' Estimated loss is stored in thousandths rather than hundredths: a raw 25 gives
            ' 0.025.
            info.estimated_loss = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian) / 1000.0
            currentPos += 2
            info.core_offset = getUnsignedShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            ' The 12-byte memo field occupies offsets 50 to 61 and is also decoded as US-ASCII.
            Dim memoBytes() As Byte = getByteArrayFromBytes(binaryData, 12, currentPos, isLittleEndian)
            currentPos += 12
            info.memo = convBinaryToString(memoBytes, "us-ascii")
            ' From this field on, most two-byte values are read with the signed reader.
            info.arc_time = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.prefuse_time = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.gap = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.over_lap = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.arc_power_no = getShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            info.fiber_pulling_start = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.fiber_pulling_length = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.electrode_position = getShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            info.splice_method = binaryData(currentPos)
            currentPos += 1
            ' Offset 79 is skipped unread so that est_loss_limit starts at offset 80; dropping
            ' this step would shift every later field by one byte.
            currentPos += 1
            info.est_loss_limit = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.cleave_angle_limit = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.estimation_mode = binaryData(currentPos)
            currentPos += 1
            ' Offset 85 is skipped the same way, which keeps fiber_detection at offset 86.
            currentPos += 1
            info.fiber_detection = getShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            ' arc_power and gapset_position are stored with a bias of 100: a raw 100 gives 0 and a
            ' raw 95 gives -5. Both stay whole numbers, unlike the scaled fields.
            info.arc_power = getShortFromBytes(binaryData, currentPos, isLittleEndian) - 100
            currentPos += 2
            info.gapset_position = getShortFromBytes(binaryData, currentPos, isLittleEndian) - 100
            currentPos += 2
            info.temperature = getShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            info.air_pressure = getShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            info.power_supply = binaryData(currentPos)
            currentPos += 1
            info.template = binaryData(currentPos)
            currentPos += 1
            info.auto_power = binaryData(currentPos)
            currentPos += 1
            ' This single byte holds hundredths, so cleaning_arc_time ranges from 0 to 2.55: a raw
            ' 50 gives 0.5.
            info.cleaning_arc_time = binaryData(currentPos) / 100.0
            currentPos += 1
            info.rearc_time = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.fiber_offset_before = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.core_angle_before = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            ' target_loss is stored in tenths, not hundredths: a raw 15 gives 1.5.
            info.target_loss = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 10.0
            currentPos += 2
            info.attn_coef = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.core_angle_limit = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.fiber_pulling = binaryData(currentPos)
            currentPos += 1
            info.wavelength = binaryData(currentPos)
            currentPos += 1
            info.mfd_l = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.mfd_r = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.est_loss_coef = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.minimum_loss = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.mfd_mismatch_coef = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
            currentPos += 2
            info.err_info = getShortFromBytes(binaryData, currentPos, isLittleEndian)
            currentPos += 2
            ' After err_info_2 the offset stands at 128, where the optional extension block
            ' begins.
            info.err_info_1 = binaryData(currentPos)
            currentPos += 1
            info.err_info_2 = binaryData(currentPos)
            currentPos += 1
            ' When byte 142 is &HFF, the record has no extension block, and its detect, adjust, io
            ' and splice_time properties keep their default of 0. Any other value parses offsets
            ' 128 to 141, which still leaves byte 143 unread.
            If info.format_ver <> &HFF Then
                info.detect_l = binaryData(currentPos)
                currentPos += 1
                info.detect_r = binaryData(currentPos)
                currentPos += 1
                info.adjust_vx = binaryData(currentPos)
                currentPos += 1
                info.adjust_vy = binaryData(currentPos)
                currentPos += 1
                info.io_l_x = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
                currentPos += 2
                info.io_r_x = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
                currentPos += 2
                info.io_l_y = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
                currentPos += 2
                info.io_r_y = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
                currentPos += 2
                info.splice_time = getShortFromBytes(binaryData, currentPos, isLittleEndian) / 100.0
                currentPos += 2
            End If
            ' Objects are appended in buffer order, so list index i matches record index i.
            infoArray.Add(info)
        Next

        Return infoArray
    End Function

    ''' <summary>
    ''' One decoded record. Every property has a default, so a field that is never read keeps 0 or
    ''' an empty string rather than Nothing.
    ''' </summary>
    Public Class clsSplicedataBinInfo
        Public Property status As Integer = 0
        Public Property align_method As Integer = 0
        Public Property correct_point As Integer = 0
        Public Property arc_count As Integer = 0
        Public Property year As Integer = 0
        Public Property month As Integer = 0
        Public Property day As Integer = 0
        Public Property hour As Integer = 0
        Public Property min As Integer = 0
        Public Property sec As Integer = 0
        Public Property name As String = ""
        Public Property data_no As Integer = 0
        Public Property cleave_angle_left As Double = 0
        Public Property cleave_angle_right As Double = 0
        Public Property fiber_offset As Double = 0
        Public Property core_angle As Double = 0
        Public Property concentricity_left As Double = 0
        Public Property concentricity_right As Double = 0
        Public Property core_left As Integer = 0
        Public Property core_right As Integer = 0
        Public Property estimated_loss As Double = 0
        Public Property core_offset As Double = 0
        Public Property memo As String = ""
        Public Property arc_time As Double = 0
        Public Property prefuse_time As Double = 0
        Public Property gap As Double = 0
        Public Property over_lap As Double = 0
        Public Property arc_power_no As Integer = 0
        Public Property fiber_pulling_start As Double = 0
        Public Property fiber_pulling_length As Double = 0
        Public Property electrode_position As Integer = 0
        Public Property splice_method As Integer = 0          '(1modeとした)
        Public Property est_loss_limit As Double = 0
        Public Property cleave_angle_limit As Double = 0
        Public Property estimation_mode As Integer = 0        '(1modeとした)
        Public Property fiber_detection As Integer = 0        '(1中と仮定)
        Public Property arc_power As Integer = 0
        Public Property gapset_position As Integer = 0
        Public Property temperature As Integer = 0
        Public Property air_pressure As Integer = 0
        Public Property power_supply As Integer = 0           '(1固定)
        Public Property template As Integer = 0
        Public Property auto_power As Integer = 0
        Public Property cleaning_arc_time As Double = 0
        Public Property rearc_time As Double = 0
        Public Property fiber_offset_before As Double = 0
        Public Property core_angle_before As Double = 0       'JMVとは+↔-が真逆
        Public Property target_loss As Double = 0
        Public Property attn_coef As Double = 0
        Public Property core_angle_limit As Double = 0
        Public Property fiber_pulling As Integer = 0          '(7中と仮定)
        Public Property wavelength As Integer = 0             '(16中と仮定)
        Public Property mfd_l As Double = 0
        Public Property mfd_r As Double = 0
        Public Property est_loss_coef As Double = 0
        Public Property minimum_loss As Double = 0
        Public Property mfd_mismatch_coef As Double = 0
        Public Property err_info As Integer = 0
        Public Property err_info_1 As Integer = 0
        Public Property err_info_2 As Integer = 0
        Public Property detect_l As Integer = 0
        Public Property detect_r As Integer = 0
        Public Property adjust_vx As Integer = 0
        Public Property adjust_vy As Integer = 0
        Public Property io_l_x As Double = 0
        Public Property io_r_x As Double = 0
        Public Property io_l_y As Double = 0
        Public Property io_r_y As Double = 0
        Public Property splice_time As Double = 0
        ''' <summary>
        ''' Defaults to &amp;HFF, the same value that makes analyze skip the extension block, so a
        ''' freshly created object looks like a record without that block.
        ''' </summary>
        Public Property format_ver As Byte = &HFF

    End Class

End Class
