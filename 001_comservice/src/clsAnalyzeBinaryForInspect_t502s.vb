' Decodes a fixed-layout binary inspection record into a clsInspectionDataInfo object tree. The
' single method analyze walks one byte array with a running index. It reads 2-byte Short, 8-byte
' Long and 8-byte Double values through the modBinaryUtil helpers and assigns each one to the
' result, its X and Y inspectionDataXy blocks, or its longTime stamp. The order of reads is the
' record layout, so every field's position depends on the reads before it. At three points the
' index is set to an absolute offset (24, 416, 808) instead of being advanced, which skips the
' bytes between sections.
Imports common.modBinaryUtil

Public Class clsAnalyzeBinaryForInspect_t502s
    ''' <summary>
    ''' Returns a new clsInspectionDataInfo built from binaryData. isLittleEndian is passed
    ''' unchanged to every read, so the whole record is decoded in a single byte order. The last
    ''' field read, press, ends at byte 848, so the array must hold at least 848 bytes. analyze does
    ''' no length check of its own, and bytes after 848 are ignored.
    ''' </summary>
    Public Function analyze(binaryData As Byte(), Optional isLittleEndian As Boolean = True) As clsInspectionDataInfo
        Dim xRightFiberAngle As Byte = 0
        Dim msg As String = ""
        Dim str5 As Byte() = New Byte(2) {}
        Dim buf2 As Byte() = New Byte(4) {}
        Dim buf3 As Byte() = New Byte(8) {}
        Dim crlf As String = ""
        Dim index As Integer = 0
        Dim ret As New clsInspectionDataInfo()
        ' index is the read cursor. The helpers are given index as a position, and the cursor is
        ' advanced here after each read by the field width: 2 for Short, 8 for Long or Double.
        index = 0

        ' 日付
        Dim dateData As New longTime
        ' The timestamp is six consecutive Shorts at offsets 0 to 11, in the order year, month,
        ' day, hour, minute, second. The values are stored as read, with no range validation.
        dateData.year = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        dateData.month = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        dateData.day = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        dateData.hour = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        dateData.minute = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        dateData.second = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.longTime = dateData

        ' ソフト・アダプタ・温度・電圧
        ret.ver = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.adapter = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.volt = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.temp = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' The header reads end at 20, but the cursor is set to 24, so bytes 20 to 23 are never
        ' read. The X block is located by this absolute offset, not by the header length, so
        ' adding a header read does not shift it.
        index = 24

        ' X軸目視検査データ
        Dim xData As New inspectionDataXy
        ' The X block starts with 19 Shorts from offset 24: LED times, nine points and their
        ' difference, fiber angles and ms_io values. These end at 62.
        xData.led0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.led1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.led2 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.point0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.point1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.point2 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.point3 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.point4 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.point5 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.point6 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.point7 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.point8 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.point_diff = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.left_fiber_angle = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.right_fiber_angle = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.angle_diff = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.left_ms_io = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.right_ms_io = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.ms_io_diff = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' Bytes 62 and 63 are skipped, so the first Long starts at 64, a multiple of 8. Without
        ' this advance, every later field in the block would be read two bytes early.
        index += 2
        ' Three 8-byte Longs occupy offsets 64 to 87.
        xData.left_fiber_center = getLongFromBytes(binaryData, index, isLittleEndian)
        index += 8
        xData.right_fiber_center = getLongFromBytes(binaryData, index, isLittleEndian)
        index += 8
        xData.center_diff = getLongFromBytes(binaryData, index, isLittleEndian)
        index += 8
        xData.left_after_io = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.right_after_io = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.after_io_diff = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.left_bb = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.right_bb = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.bb_dif = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' cblv is read through the unsigned helper into a UShort, so it covers 0 to 65535 rather
        ' than the signed range of the neighbouring Short fields.
        xData.cblv = getUnsignedShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.valueK0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.valueK1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.valueK2 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.valueK3 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.valueK4 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.valueK5 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.core_offset_data_ave = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' core_offset_data_ave occupies 114 to 115. This advance and the next skip bytes 116 to
        ' 119, which puts the Double at 120, again a multiple of 8.
        index += 2
        index += 2
        ' The Double spans 120 to 127. Electrode position, four sabun values and errPixel follow
        ' as Shorts, so the X block ends at 140.
        xData.core_offset_data_std = getDoubleFromBytes(binaryData, index, isLittleEndian)
        index += 8
        xData.electrode_posiiton = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.left_sabun_0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.left_sabun_1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.right_sabun_0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.right_sabun_1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        xData.errPixel = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' The finished X block is attached before the cursor jump, so ret.x is complete even
        ' though later reads never return to it.
        ret.x = xData
        ' The cursor jumps from 140 to the absolute offset 416, so bytes 140 to 415 are not read.
        ' The Y block must start exactly here.
        index = 416


        ' Y軸目視検査データ
        Dim yData As New inspectionDataXy
        ' The Y block repeats the X block's 116-byte layout and skips, shifted to start at 416.
        ' Its Longs therefore start at 456 and its Double at 512, both multiples of 8, and it ends
        ' at 532. Both blocks are read by identical sequences, so any layout change to
        ' inspectionDataXy needs the same edit in both.
        yData.led0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.led1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.led2 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.point0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.point1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.point2 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.point3 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.point4 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.point5 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.point6 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.point7 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.point8 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.point_diff = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.left_fiber_angle = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.right_fiber_angle = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.angle_diff = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.left_ms_io = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.right_ms_io = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.ms_io_diff = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        index += 2
        yData.left_fiber_center = getLongFromBytes(binaryData, index, isLittleEndian)
        index += 8
        yData.right_fiber_center = getLongFromBytes(binaryData, index, isLittleEndian)
        index += 8
        yData.center_diff = getLongFromBytes(binaryData, index, isLittleEndian)
        index += 8
        yData.left_after_io = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.right_after_io = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.after_io_diff = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.left_bb = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.right_bb = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.bb_dif = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.cblv = getUnsignedShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.valueK0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.valueK1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.valueK2 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.valueK3 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.valueK4 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.valueK5 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.core_offset_data_ave = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        index += 2
        index += 2
        yData.core_offset_data_std = getDoubleFromBytes(binaryData, index, isLittleEndian)
        index += 8
        yData.electrode_posiiton = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.left_sabun_0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.left_sabun_1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.right_sabun_0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.right_sabun_1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        yData.errPixel = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.y = yData
        ' The cursor jumps from 532 to 808, skipping bytes 532 to 807.
        index = 808


        ' アライメントデータ
        ret.align_data_0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.align_data_1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.align_data_2 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' モータードライブ
        ret.motor_drive_time_0 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.motor_drive_time_1 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.motor_drive_time_2 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.motor_drive_time_3 = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2


        ' ファイバーレッジ位置
        ret.left_fibins_pos = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.right_fibins_pos = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' 融着電力
        ret.befor_arc_power = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.after_arc_power = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.arc_power_diff = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' 融着位置
        ret.befort_arc_center = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.after_arc_center = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.arc_center_diff = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' 融着後長さ
        ret.melt_left = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.melt_right = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ret.melt_lr = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' 接続係数
        ret.kp_value = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2
        ' 融着圧
        ret.press = getShortFromBytes(binaryData, index, isLittleEndian)
        index += 2


        ' ret is a new object on each call, so results of separate calls share no state.
        Return ret
    End Function

    ''' <summary>
    ''' Holds one decoded record: header values, the X and Y blocks and the trailing Shorts. The
    ''' properties are plain auto-properties with no validation, and x, y and longTime stay Nothing
    ''' until analyze assigns them.
    ''' </summary>
    Public Class clsInspectionDataInfo ' 目視検査結果データ
        '日付
        Public Property longTime As longTime
        'ソフトバージョン
        Public Property ver As Short
        'アダプタバージョン
        Public Property adapter As Short
        '電圧
        Public Property volt As Short
        '温度
        Public Property temp As Short

        ''' <summary>
        ''' x holds the block read from offset 24 and y the block read from 416; both use the same
        ''' inspectionDataXy layout.
        ''' </summary>
        Public Property x As inspectionDataXy
        Public Property y As inspectionDataXy

        '*アライメントデータ
        Public Property align_data_0 As Short
        Public Property align_data_1 As Short
        Public Property align_data_2 As Short

        '*モータードライブ
        Public Property motor_drive_time_0 As Short
        Public Property motor_drive_time_1 As Short
        Public Property motor_drive_time_2 As Short
        Public Property motor_drive_time_3 As Short
        Public Property motor_drive_time_4 As Short
        Public Property motor_drive_time_5 As Short
        '*ファイバインズ位置
        Public Property left_fibins_pos As Short
        Public Property right_fibins_pos As Short
        '*融着電力
        Public Property befor_arc_power As Short
        Public Property after_arc_power As Short
        Public Property arc_power_diff As Short
        '*融着位置
        Public Property befort_arc_center As Short
        Public Property after_arc_center As Short
        Public Property arc_center_diff As Short
        '*融着後長さ
        Public Property melt_left As Short
        Public Property melt_right As Short
        Public Property melt_lr As Short
        '*kp値
        Public Property kp_value As Short
        '*融着圧
        Public Property press As Short
    End Class

    ''' <summary>
    ''' Holds one per-axis set of values, read as a single 116-byte block. The three centre values
    ''' are Long and core_offset_data_std is Double, so their widths determine the 8-byte advances
    ''' in analyze.
    ''' </summary>
    Public Class inspectionDataXy
        '*LED点灯時間
        Public Property led0 As Short
        Public Property led1 As Short
        Public Property led2 As Short

        '*追加LED_SP
        Public Property point0 As Short
        Public Property point1 As Short
        Public Property point2 As Short
        Public Property point3 As Short
        Public Property point4 As Short
        Public Property point5 As Short
        Public Property point6 As Short
        Public Property point7 As Short
        Public Property point8 As Short
        Public Property point_diff As Short
        '*ファイバ角度
        Public Property left_fiber_angle As Short
        Public Property right_fiber_angle As Short
        Public Property angle_diff As Short
        '*追加ファイバ入力
        Public Property left_ms_io As Short
        Public Property right_ms_io As Short
        Public Property ms_io_diff As Short
        '*芯線位置
        Public Property left_fiber_center As Long
        Public Property right_fiber_center As Long
        Public Property center_diff As Long

        '*融着後入力信号
        Public Property left_after_io As Short
        Public Property right_after_io As Short
        Public Property after_io_diff As Short
        '*BB
        Public Property left_bb As Short
        Public Property right_bb As Short
        Public Property bb_dif As Short
        '*CBLV
        Public Property cblv As UShort
        '*k値
        Public Property valueK0 As Short
        Public Property valueK1 As Short
        Public Property valueK2 As Short
        Public Property valueK3 As Short
        Public Property valueK4 As Short
        Public Property valueK5 As Short
        '*取り付け式偏芯量
        Public Property core_offset_data_ave As Short
        '*追加偏芯ばらつき
        Public Property core_offset_data_std As Double
        '*電極位置調整結果
        Public Property electrode_posiiton As Short
        '*左右差(扱い不要)
        Public Property left_sabun_0 As Short
        Public Property left_sabun_1 As Short
        Public Property right_sabun_0 As Short
        Public Property right_sabun_1 As Short
        '*PIXELエラー
        Public Property errPixel As Short
    End Class

    ''' <summary>
    ''' Holds the timestamp as six raw Shorts read from offsets 0 to 11; no conversion to a date
    ''' type is made here.
    ''' </summary>
    Public Class longTime
        Public Property year As Short
        Public Property month As Short
        Public Property day As Short
        Public Property hour As Short
        Public Property minute As Short
        Public Property second As Short
    End Class
End Class
