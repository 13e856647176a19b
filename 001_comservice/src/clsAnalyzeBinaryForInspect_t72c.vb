' Decodes one fixed-layout binary inspection record into a tree of plain property objects:
' clsInspectionDataInfo holds the header, the process values, a longTime timestamp, one
' inspectionDataXy per view (X and Y) and, optionally, two fibDetectData records. The two parsers,
' analyze and analyze_z2cp, walk the same byte array with a running offset p. Each value is read
' through a modBinaryUtil helper, and p then advances by that helper's unit size. Every section
' starts at a hard-coded absolute offset (24, 416, 808, and for analyze_z2cp also 856 and 928), so
' the sections can be changed independently. The outer class has no fields, so the parsers keep no
' state between calls and each call builds a new result.
Imports common
Imports common.modBinaryUtil

''' <summary>
''' Holds the record types and both parsers. The nested classes are Public, so callers name them
''' through this class, for example clsAnalyzeBinaryForInspect_t72c.inspectionDataXy. An instance
''' has no state of its own, so one instance can parse any number of buffers in turn.
''' </summary>
Public Class clsAnalyzeBinaryForInspect_t72c
    ''' <summary>
    ''' Top-level result returned by both parsers. Every numeric property holds the raw value read
    ''' from the buffer, with no scaling, masking or range check, so its unit is whatever the
    ''' recording device wrote. Both parsers assign x, y and longTime. Only analyze_z2cp assigns
    ''' detect_left and detect_right; after analyze those two stay Nothing.
    ''' </summary>
    Public Class clsInspectionDataInfo

        ''' <summary>
        ''' Filled from the first six Short values of the record, starting at byte 0. Offsets in
        ''' these notes assume two-byte Short, four-byte Int and eight-byte Long and Double units,
        ''' which agree with the fixed jumps in the parsers: 20 bytes of header plus a four-byte gap
        ''' gives 24.
        ''' </summary>
        Private _longTime As longTime
        ''' <summary>
        ''' Seventh Short of the record (byte 12 with two-byte units), read right after the six
        ''' timestamp fields by both parsers.
        ''' </summary>
        Private _ver As Short
        ''' <summary>
        ''' Eighth Short of the record (byte 14). It is kept as a plain number; nothing here maps it
        ''' to an adapter type.
        ''' </summary>
        Private _adapter As Short
        ''' <summary>
        ''' Ninth Short (byte 16), stored unscaled.
        ''' </summary>
        Private _volt As Short
        ''' <summary>
        ''' Tenth and last header Short (byte 18). Reading ends at byte 20, and the parsers then
        ''' jump to 24, so bytes 20 to 23 are never decoded.
        ''' </summary>
        Private _temp As Short
        ''' <summary>
        ''' Built from the block that starts at byte 24.
        ''' </summary>
        Private _x As inspectionDataXy
        ''' <summary>
        ''' Built from the block at byte 416. The field order is identical to X, so each Y field
        ''' sits exactly 392 bytes (416 minus 24) after its X counterpart.
        ''' </summary>
        Private _y As inspectionDataXy

        ''' <summary>
        ''' The first Short of the section at byte 808. The three align values and then the six
        ''' motor values are read in index order, so index 0 has the lowest address (808 for
        ''' align_data_0, 814 for motor_drive_time_0).
        ''' </summary>
        Private _align_data_0 As Short
        Private _align_data_1 As Short
        Private _align_data_2 As Short
        Private _motor_drive_time_0 As Short
        Private _motor_drive_time_1 As Short
        Private _motor_drive_time_2 As Short
        Private _motor_drive_time_3 As Short
        Private _motor_drive_time_4 As Short
        Private _motor_drive_time_5 As Short
        ''' <summary>
        ''' Read at byte 826. No 10-bit mask is applied, so any upper bits or sign bit present in
        ''' the two-byte field are kept as they are.
        ''' </summary>
        Private _left_fibins_pos As Short
        Private _right_fibins_pos As Short
        ''' <summary>
        ''' The before, after and diff values (bytes 830, 832 and 834) are each read from the
        ''' buffer. arc_power_diff is not computed from the other two, so the stored values are
        ''' returned even if they do not agree.
        ''' </summary>
        Private _befor_arc_power As Short
        Private _after_arc_power As Short
        Private _arc_power_diff As Short
        ''' <summary>
        ''' Read at byte 836, followed by after_arc_center at 838 and arc_center_diff at 840. As
        ''' with the power values, the diff is taken as stored and not recomputed.
        ''' </summary>
        Private _befort_arc_center As Short
        Private _after_arc_center As Short
        Private _arc_center_diff As Short
        ''' <summary>
        ''' The melt trio occupies bytes 842, 844 and 846, in left, right, lr order.
        ''' </summary>
        Private _melt_left As Short
        Private _melt_right As Short
        Private _melt_lr As Short
        ''' <summary>
        ''' kp_value (848) and press (850) are the last Shorts of the 808 section, so that section
        ''' ends at byte 852.
        ''' </summary>
        Private _kp_value As Short
        Private _press As Short

        ''' <summary>
        ''' Assigned only by analyze_z2cp, from the 72-byte record at byte 856. After analyze it is
        ''' Nothing, so any reader of detect_left must test for Nothing first.
        ''' </summary>
        Private _detect_left As fibDetectData
        ''' <summary>
        ''' Assigned only by analyze_z2cp, from byte 928, directly after the left record. It is
        ''' Nothing after analyze.
        ''' </summary>
        Private _detect_right As fibDetectData


        '' longtime 変換
        Public Property longTime() As longTime
            Get
                ' Returns the stored longTime instance itself. Because longTime is a class,
                ' changing its fields through this reference also changes the timestamp held here.
                Return _longTime
            End Get
            Set(ByVal Value As longTime)

                ' Stores the reference as given, with no copy and no null check; assigning Nothing
                ' leaves the result without a timestamp.
                _longTime = Value
            End Set

        End Property

        ''prototype のバージョン
        Public Property ver() As Short
            Get
                Return _ver
            End Get
            Set(ByVal Value As Short)

                _ver = Value
            End Set
        End Property

        '' アダプター
        Public Property adapter() As Short
            Get
                Return _adapter
            End Get
            Set(ByVal Value As Short)
                _adapter = Value
            End Set
        End Property

        ''' <summary>
        ''' Header voltage value at byte 16, returned unscaled.
        ''' </summary>
        Public Property volt() As Short
            Get
                Return _volt
            End Get
            Set(ByVal Value As Short)
                _volt = Value
            End Set
        End Property

        ''' <summary>
        ''' Header temperature value at byte 18, returned unscaled.
        ''' </summary>
        Public Property temp() As Short
            Get
                Return _temp
            End Get
            Set(ByVal Value As Short)
                _temp = Value
            End Set
        End Property

        ''' X面の外径検査結果
        Public Property x() As inspectionDataXy
            Get
                ' Returns the shared inspectionDataXy reference; edits made through it change this
                ' result object.
                Return _x
            End Get
            Set(ByVal Value As inspectionDataXy)
                _x = Value
            End Set
        End Property

        ''' Y面の外径検査結果
        Public Property y() As inspectionDataXy
            Get
                Return _y
            End Get
            Set(ByVal Value As inspectionDataXy)
                _y = Value
            End Set
        End Property

        '' アライメント中の1秒前の値
        Public Property align_data_0() As Short
            Get
                Return _align_data_0
            End Get
            Set(ByVal Value As Short)
                _align_data_0 = Value
            End Set
        End Property
        '' アライメント中の２秒前の値
        Public Property align_data_1() As Short
            Get
                Return _align_data_1
            End Get
            Set(ByVal Value As Short)
                _align_data_1 = Value
            End Set
        End Property
        '' アライメント中の３秒前の値
        Public Property align_data_2() As Short
            Get
                Return _align_data_2
            End Get
            Set(ByVal Value As Short)
                _align_data_2 = Value
            End Set
        End Property
        '' モーター中の1秒前のデーター
        Public Property motor_drive_time_0() As Short
            Get
                Return _motor_drive_time_0
            End Get
            Set(ByVal Value As Short)
                _motor_drive_time_0 = Value
            End Set
        End Property
        '' モーター中の2秒前のデーター
        Public Property motor_drive_time_1() As Short
            Get
                Return _motor_drive_time_1
            End Get
            Set(ByVal Value As Short)
                _motor_drive_time_1 = Value
            End Set
        End Property

        '' モーター中の3秒前のデーター
        Public Property motor_drive_time_2() As Short
            Get
                Return _motor_drive_time_2
            End Get
            Set(ByVal Value As Short)
                _motor_drive_time_2 = Value
            End Set
        End Property

        '' モーター中の4秒前のデーター
        Public Property motor_drive_time_3() As Short
            Get
                Return _motor_drive_time_3
            End Get
            Set(ByVal Value As Short)
                _motor_drive_time_3 = Value
            End Set
        End Property

        '' モーター中の5秒前のデーター
        Public Property motor_drive_time_4() As Short
            Get
                Return _motor_drive_time_4
            End Get
            Set(ByVal Value As Short)
                _motor_drive_time_4 = Value
            End Set
        End Property

        '' モーター中の6秒前のデーター
        Public Property motor_drive_time_5() As Short
            Get
                Return _motor_drive_time_5
            End Get
            Set(ByVal Value As Short)
                _motor_drive_time_5 = Value
            End Set
        End Property

        '' ファイバー位置 左 (10bit)
        Public Property left_fibins_pos() As Short
            Get
                Return _left_fibins_pos
            End Get
            Set(ByVal Value As Short)
                _left_fibins_pos = Value
            End Set
        End Property

        '' ファイバー位置 右 (10bit)
        Public Property right_fibins_pos() As Short
            Get
                Return _right_fibins_pos
            End Get
            Set(ByVal Value As Short)
                _right_fibins_pos = Value
            End Set
        End Property

        ''アーク放電前の電力
        Public Property befor_arc_power() As Short
            Get
                Return _befor_arc_power
            End Get
            Set(ByVal Value As Short)
                _befor_arc_power = Value
            End Set
        End Property

        '' アーク放電後の電力
        Public Property after_arc_power() As Short
            Get
                Return _after_arc_power
            End Get
            Set(ByVal Value As Short)
                _after_arc_power = Value
            End Set
        End Property

        ''アーク放電前の電力と後の電力の差分
        Public Property arc_power_diff() As Short
            Get
                Return _arc_power_diff
            End Get
            Set(ByVal Value As Short)
                _arc_power_diff = Value
            End Set
        End Property

        '' アークの中心位置「前」
        Public Property befort_arc_center() As Short
            Get
                Return _befort_arc_center
            End Get
            Set(ByVal Value As Short)
                _befort_arc_center = Value
            End Set
        End Property
        '' アークの中心位置「後」
        Public Property after_arc_center() As Short
            Get
                Return _after_arc_center
            End Get
            Set(ByVal Value As Short)
                _after_arc_center = Value
            End Set
        End Property
        '' アークの中心が何処にずれているかを示す数値
        Public Property arc_center_diff() As Short
            Get
                Return _arc_center_diff
            End Get
            Set(ByVal Value As Short)
                _arc_center_diff = Value
            End Set
        End Property

        ''' 融着時点の左側マニピュレータ調芯位置
        Public Property melt_left() As Short
            Get
                Return _melt_left
            End Get
            Set(ByVal Value As Short)
                _melt_left = Value
            End Set
        End Property

        ''' 融着時点の右側マニピュレータ調芯位置
        Public Property melt_right() As Short
            Get
                Return _melt_right
            End Get
            Set(ByVal Value As Short)
                _melt_right = Value
            End Set
        End Property

        ''' <summary>
        ''' Read at byte 846, immediately after melt_right. The parsers store it as read and do not
        ''' derive it from melt_left and melt_right.
        ''' </summary>
        Public Property melt_lr() As Short
            Get
                Return _melt_lr
            End Get
            Set(ByVal Value As Short)
                _melt_lr = Value
            End Set
        End Property

        ''放電時間や電源だけでは求められない、融着接続を行うためのアーク放電時間を決定する際に、重要な指標となる物理量を記録する(温度や気圧と屈折率の変化)
        Public Property kp_value() As Short
            Get
                Return _kp_value
            End Get
            Set(ByVal Value As Short)
                _kp_value = Value
            End Set
        End Property

        ''' 気圧センサーの値
        Public Property press() As Short
            Get
                Return _press
            End Get
            Set(ByVal Value As Short)
                _press = Value
            End Set
        End Property

        ''' <summary>
        ''' Nothing unless the object came from analyze_z2cp.
        ''' </summary>
        Public Property detect_left() As fibDetectData
            Get
                Return _detect_left
            End Get
            Set(ByVal Value As fibDetectData)
                _detect_left = Value
            End Set
        End Property

        ''' <summary>
        ''' Nothing unless the object came from analyze_z2cp.
        ''' </summary>
        Public Property detect_right() As fibDetectData
            Get
                Return _detect_right
            End Get
            Set(ByVal Value As fibDetectData)
                _detect_right = Value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' One view's measurement block. Both parsers fill it field by field in declaration order, from
    ''' led0 through right_sabun_1, and analyze also reads errPixel. There are two unread gaps: one
    ''' Short after ms_io_diff and four bytes after core_offset_data_ave. The reads are written out
    ''' by hand four times (X and Y in each parser), so adding, removing or reordering a field means
    ''' editing all four sequences in step.
    ''' </summary>
    Public Class inspectionDataXy

        Private _led0 As Short
        Private _led1 As Short
        Private _led2 As Short
        Private _point0 As Short
        Private _point1 As Short
        Private _point2 As Short
        Private _point3 As Short
        Private _point4 As Short
        Private _point5 As Short
        Private _point6 As Short
        Private _point7 As Short
        Private _point8 As Short
        ''' <summary>
        ''' point_diff is read as the thirteenth Short of the block (relative byte 24), after led0
        ''' to led2 and point0 to point8. It is not computed from the points.
        ''' </summary>
        Private _point_diff As Short
        Private _left_fiber_angle As Short
        Private _right_fiber_angle As Short
        Private _angle_diff As Short
        Private _left_ms_io As Short
        Private _right_ms_io As Short
        Private _ms_io_diff As Short
        ''' <summary>
        ''' A 64-bit Long, unlike its Short neighbours. It is read with getLongFromBytes and p
        ''' advances by getLongByteUnit. With two- and eight-byte units it begins 40 bytes into the
        ''' block (38 bytes of Shorts plus the skipped Short): byte 64 for X and 456 for Y, both
        ''' multiples of eight.
        ''' </summary>
        Private _left_fiber_center As Long
        Private _right_fiber_center As Long
        ''' <summary>
        ''' The third Long (relative byte 56), read as stored rather than computed from the left and
        ''' right centres.
        ''' </summary>
        Private _center_diff As Long
        Private _left_after_io As Short
        Private _right_after_io As Short
        Private _after_io_diff As Short
        Private _left_bb As Short
        Private _right_bb As Short
        Private _bb_dif As Short
        ''' <summary>
        ''' Unsigned, read with getUnsignedShortFromBytes while p still advances by
        ''' getShortByteUnit. A stored bit pattern above 32767 therefore comes back as a large
        ''' positive value instead of a negative one. It sits at relative byte 76.
        ''' </summary>
        Private _cblv As UShort
        Private _valueK0 As Short
        Private _valueK1 As Short
        Private _valueK2 As Short
        Private _valueK3 As Short
        Private _valueK4 As Short
        Private _valueK5 As Short
        Private _core_offset_data_ave As Short
        ''' <summary>
        ''' A Double read with getDoubleFromBytes at relative byte 96, after a four-byte unread gap.
        ''' That puts it at byte 120 for X and 512 for Y, both multiples of eight.
        ''' </summary>
        Private _core_offset_data_std As Double
        ''' <summary>
        ''' Kept as the raw Short read at relative byte 104; no Boolean conversion is applied by the
        ''' parsers.
        ''' </summary>
        Private _electrode_posiiton As Short
        Private _left_sabun_0 As Short
        Private _left_sabun_1 As Short
        Private _right_sabun_0 As Short
        Private _right_sabun_1 As Short
        ''' <summary>
        ''' Only analyze reads this, at relative byte 114. analyze_z2cp never assigns it, so there
        ''' it keeps the Short default of 0, which callers cannot tell apart from a recorded 0.
        ''' </summary>
        Private _errPixel As Short

        ''' LED 0.0mm を0cntとしたときの位置[ｃnt] [0.1cnt]
        Public Property led0() As Short
            Get
                Return _led0
            End Get
            Set(ByVal Value As Short)
                _led0 = Value
            End Set
        End Property

        ''' LED 0.1mm を0cntとしたときの位置[ｃnt] [0.1cnt]
        Public Property led1() As Short
            Get
                Return _led1
            End Get
            Set(ByVal Value As Short)
                _led1 = Value
            End Set
        End Property

        ''' LED 0.2mm を0cntとしたときの位置[ｃnt] [0.1cnt]
        Public Property led2() As Short
            Get
                Return _led2
            End Get
            Set(ByVal Value As Short)
                _led2 = Value
            End Set
        End Property

        ''' ラインセンサーを基準とした外径値(距離データ)[0.5cnt]
        Public Property point0() As Short
            Get
                Return _point0
            End Get
            Set(ByVal Value As Short)
                _point0 = Value
            End Set
        End Property

        '' point1
        Public Property point1() As Short
            Get
                Return _point1
            End Get
            Set(ByVal Value As Short)
                _point1 = Value
            End Set
        End Property

        ''point2
        Public Property point2() As Short
            Get
                Return _point2
            End Get
            Set(ByVal Value As Short)
                _point2 = Value
            End Set
        End Property

        ''point3
        Public Property point3() As Short
            Get
                Return _point3
            End Get
            Set(ByVal Value As Short)
                _point3 = Value
            End Set
        End Property

        ''point4
        Public Property point4() As Short
            Get
                Return _point4
            End Get
            Set(ByVal Value As Short)
                _point4 = Value
            End Set
        End Property
        ''point5
        Public Property point5() As Short
            Get
                Return _point5
            End Get
            Set(ByVal Value As Short)
                _point5 = Value
            End Set
        End Property
        ''point6
        Public Property point6() As Short
            Get
                Return _point6
            End Get
            Set(ByVal Value As Short)
                _point6 = Value
            End Set
        End Property
        ''point7
        Public Property point7() As Short
            Get
                Return _point7
            End Get
            Set(ByVal Value As Short)
                _point7 = Value
            End Set
        End Property
        ''point8
        Public Property point8() As Short
            Get
                Return _point8
            End Get
            Set(ByVal Value As Short)
                _point8 = Value
            End Set
        End Property
        ''point_diff
        Public Property point_diff() As Short
            Get
                Return _point_diff
            End Get
            Set(ByVal Value As Short)
                _point_diff = Value
            End Set
        End Property
        ''' ファイバー外径 0-360
        Public Property left_fiber_angle() As Short
            Get
                Return _left_fiber_angle
            End Get
            Set(ByVal Value As Short)
                _left_fiber_angle = Value
            End Set
        End Property

        ''' ファイバー外径 360-180
        Public Property right_fiber_angle() As Short
            Get
                Return _right_fiber_angle
            End Get
            Set(ByVal Value As Short)
                _right_fiber_angle = Value
            End Set
        End Property

        ''' 0-360,360-180の差分
        Public Property angle_diff() As Short
            Get
                Return _angle_diff
            End Get
            Set(ByVal Value As Short)
                _angle_diff = Value
            End Set
        End Property

        ''' [0.71cnt*2] ファイバー外径 0-360
        Public Property left_ms_io() As Short
            Get
                Return _left_ms_io
            End Get
            Set(ByVal Value As Short)
                _left_ms_io = Value
            End Set
        End Property

        ' [0.71cnt*2] ファイバー外径 360-180
        Public Property right_ms_io() As Short
            Get
                Return _right_ms_io
            End Get
            Set(ByVal Value As Short)
                _right_ms_io = Value
            End Set
        End Property


        ''' <summary>
        ''' Third of the ms_io trio (relative byte 36), taken as stored. The Short right after it is
        ''' skipped by both parsers.
        ''' </summary>
        Public Property ms_io_diff() As Short
            Get
                Return _ms_io_diff
            End Get
            Set(ByVal Value As Short)
                _ms_io_diff = Value
            End Set
        End Property

        ''' クラッド中心位置
        Public Property left_fiber_center() As Long
            Get
                Return _left_fiber_center
            End Get
            Set(ByVal Value As Long)
                _left_fiber_center = Value
            End Set
        End Property

        ''' <summary>
        ''' The second Long of the block (relative byte 48), same width and reader as
        ''' left_fiber_center.
        ''' </summary>
        Public Property right_fiber_center() As Long
            Get
                Return _right_fiber_center
            End Get
            Set(ByVal Value As Long)
                _right_fiber_center = Value
            End Set
        End Property


        ''' 0-360,360-180の差分
        Public Property center_diff() As Long
            Get
                Return _center_diff
            End Get
            Set(ByVal Value As Long)
                _center_diff = Value
            End Set
        End Property

        '' Ms/Io
        Public Property left_after_io() As Short
            Get
                Return _left_after_io
            End Get
            Set(ByVal Value As Short)
                _left_after_io = Value
            End Set
        End Property

        ''Ms/Io
        Public Property right_after_io() As Short
            Get
                Return _right_after_io
            End Get
            Set(ByVal Value As Short)
                _right_after_io = Value
            End Set
        End Property


        ''' <summary>
        ''' Third of the after_io trio (relative byte 68), read as stored rather than computed.
        ''' </summary>
        Public Property after_io_diff() As Short
            Get
                Return _after_io_diff
            End Get
            Set(ByVal Value As Short)
                _after_io_diff = Value
            End Set
        End Property

        ''左右の外径 8bit [0.1cnt]
        Public Property left_bb() As Short
            Get
                Return _left_bb
            End Get
            Set(ByVal Value As Short)
                _left_bb = Value
            End Set
        End Property
        ''' <summary>
        ''' Relative byte 72, between left_bb (70) and bb_dif (74). It is held in a Short even
        ''' though the value is described as 8-bit; no mask is applied.
        ''' </summary>
        Public Property right_bb() As Short
            Get
                Return _right_bb
            End Get
            Set(ByVal Value As Short)
                _right_bb = Value
            End Set
        End Property
        ''' <summary>
        ''' Read as stored at relative byte 74; not recomputed from left_bb and right_bb.
        ''' </summary>
        Public Property bb_dif() As Short
            Get
                Return _bb_dif
            End Get
            Set(ByVal Value As Short)
                _bb_dif = Value
            End Set
        End Property

        ''未記録
        Public Property cblv() As UShort
            Get
                Return _cblv
            End Get
            Set(ByVal Value As UShort)
                _cblv = Value
            End Set
        End Property

        ''LED(0点目):外径最大値(Ms)
        Public Property valueK0() As Short
            Get
                Return _valueK0
            End Get
            Set(ByVal Value As Short)
                _valueK0 = Value
            End Set
        End Property
        '' LED(1点目):外径最大値(Ms)
        Public Property valueK1() As Short
            Get
                Return _valueK1
            End Get
            Set(ByVal Value As Short)
                _valueK1 = Value
            End Set
        End Property
        ''LED(2点目):外径最大値(Ms)
        Public Property valueK2() As Short
            Get
                Return _valueK2
            End Get
            Set(ByVal Value As Short)
                _valueK2 = Value
            End Set
        End Property
        ''LED(0点目):外径徴小値(Io)
        Public Property valueK3() As Short
            Get
                Return _valueK3
            End Get
            Set(ByVal Value As Short)
                _valueK3 = Value
            End Set
        End Property
        ''LED(1点目):外径徴小値(Io)
        Public Property valueK4() As Short
            Get
                Return _valueK4
            End Get
            Set(ByVal Value As Short)
                _valueK4 = Value
            End Set
        End Property
        ''LED(2点目):外径徴小値(Io)
        Public Property valueK5() As Short
            Get
                Return _valueK5
            End Get
            Set(ByVal Value As Short)
                _valueK5 = Value
            End Set
        End Property

        ''検査中の噴射タイミングに置いてクラッド検出されなかった数
        Public Property core_offset_data_ave() As Short
            Get
                Return _core_offset_data_ave
            End Get
            Set(ByVal Value As Short)
                _core_offset_data_ave = Value
            End Set
        End Property

        ''検査中の画像オフセットの平均標準偏差
        Public Property core_offset_data_std() As Double
            Get
                Return _core_offset_data_std
            End Get
            Set(ByVal Value As Double)
                _core_offset_data_std = Value
            End Set
        End Property

        ''電極合成マウス作動が検査中とリンク
        ''(true)
        ''LED値取得+通常のクラッド検出(false) LED値を取得しない通常の噴射
        Public Property electrode_posiiton() As Short
            Get
                Return _electrode_posiiton
            End Get
            Set(ByVal Value As Short)
                _electrode_posiiton = Value
            End Set
        End Property

        ''差分
        Public Property left_sabun_0() As Short
            Get
                Return _left_sabun_0
            End Get
            Set(ByVal Value As Short)
                _left_sabun_0 = Value
            End Set
        End Property

        ''差分
        Public Property left_sabun_1() As Short
            Get
                Return _left_sabun_1
            End Get
            Set(ByVal Value As Short)
                _left_sabun_1 = Value
            End Set
        End Property

        ''差分
        Public Property right_sabun_0() As Short
            Get
                Return _right_sabun_0
            End Get
            Set(ByVal Value As Short)
                _right_sabun_0 = Value
            End Set
        End Property

        ''差分
        Public Property right_sabun_1() As Short
            Get
                Return _right_sabun_1
            End Get
            Set(ByVal Value As Short)
                _right_sabun_1 = Value
            End Set
        End Property

        ''どんな検査をして0.5pixelなのかはわからないが、ここ値が２以上になった場合には、検出エラーが発生しているので要注意
        Public Property errPixel() As Short
            Get
                Return _errPixel
            End Get
            Set(ByVal Value As Short)
                _errPixel = Value
            End Set
        End Property


    End Class

    ''' <summary>
    ''' Timestamp kept as six separate Shorts in year, month, day, hour, minute, second order,
    ''' matching the first 12 bytes of the record. There is no validation or conversion to DateTime,
    ''' so out-of-range combinations such as month 0 pass through. A caller that builds a DateTime
    ''' from these fields must handle that itself.
    ''' </summary>
    Public Class longTime
        Private _year As Short
        Private _month As Short
        Private _day As Short
        Private _hour As Short
        Private _minute As Short
        Private _second As Short

        Public Property year() As Short
            Get

                Return _year
            End Get

            Set(ByVal Value As Short)

                _year = Value

            End Set

        End Property

        Public Property month() As Short
            Get

                Return _month
            End Get

            Set(ByVal Value As Short)

                _month = Value

            End Set

        End Property

        Public Property day() As Short
            Get

                Return _day
            End Get

            Set(ByVal Value As Short)

                _day = Value

            End Set

        End Property

        Public Property hour() As Short
            Get

                Return _hour
            End Get

            Set(ByVal Value As Short)

                _hour = Value

            End Set

        End Property

        Public Property minute() As Short
            Get
                Return _minute
            End Get

            Set(ByVal Value As Short)

                _minute = Value

            End Set

        End Property

        Public Property second() As Short
            Get

                Return _second
            End Get

            Set(ByVal Value As Short)

                _second = Value

            End Set

        End Property
    End Class


    ''' <summary>
    ''' Per-side fiber detection record, decoded only by analyze_z2cp. The layout is seven UInt32
    ''' values, a four-byte gap, an Int64, then five UInt32 values, another four-byte gap and a
    ''' final Int64. That is 72 bytes in total, which is why the left record at 856 ends exactly
    ''' where the right one starts at 928.
    ''' </summary>
    Public Class fibDetectData
        ''' <summary>
        ''' The unsigned fields are read with getUnsignedIntFromBytes, so a stored high bit yields a
        ''' large positive number rather than a negative one.
        ''' </summary>
        Private _ln As UInt32
        Private _core_up As UInt32
        Private _core_low As UInt32
        Private _wave As UInt32
        Private _core As UInt32
        Private _width As UInt32
        Private _height As UInt32
        ''' <summary>
        ''' An Int64 read with getLongFromBytes at record byte 32 (888 on the left side). It follows
        ''' the unread four bytes after height, which places it on a multiple of eight.
        ''' </summary>
        Private _bright_sum As Int64

        ''' <summary>
        ''' Second group of the record, starting at record byte 40. Unlike the first group it has no
        ''' wave or width; ln2, core_up2, core_low2, core2 and height2 are read consecutively.
        ''' </summary>
        Private _ln2 As UInt32
        Private _core_up2 As UInt32
        Private _core_low2 As UInt32
        Private _core2 As UInt32
        Private _height2 As UInt32
        ''' <summary>
        ''' The final Int64 at record byte 64 (920 on the left side), again preceded by an unread
        ''' four-byte gap. Reading it ends the record at byte 72.
        ''' </summary>
        Private _core_bright As Int64

        Public Property ln() As UInt32
            Get
                Return _ln
            End Get
            Set(ByVal Value As UInt32)
                _ln = Value
            End Set
        End Property


        Public Property core_up() As UInt32
            Get
                Return _core_up
            End Get
            Set(ByVal Value As UInt32)
                _core_up = Value
            End Set
        End Property

        Public Property core_low() As UInt32
            Get
                Return _core_low
            End Get
            Set(ByVal Value As UInt32)
                _core_low = Value
            End Set
        End Property

        Public Property wave() As UInt32
            Get
                Return _wave
            End Get
            Set(ByVal Value As UInt32)
                _wave = Value
            End Set
        End Property

        Public Property core() As UInt32
            Get
                Return _core
            End Get
            Set(ByVal Value As UInt32)
                _core = Value
            End Set
        End Property

        Public Property width() As UInt32
            Get
                Return _width
            End Get
            Set(ByVal Value As UInt32)
                _width = Value
            End Set
        End Property

        Public Property height() As UInt32
            Get
                Return _height
            End Get
            Set(ByVal Value As UInt32)
                _height = Value
            End Set
        End Property

        Public Property bright_sum() As Int64
            Get
                Return _bright_sum
            End Get
            Set(ByVal Value As Int64)
                _bright_sum = Value
            End Set
        End Property

        Public Property ln2() As UInt32
            Get
                Return _ln2
            End Get
            Set(ByVal Value As UInt32)
                _ln2 = Value
            End Set
        End Property

        Public Property core_up2() As UInt32
            Get
                Return _core_up2
            End Get
            Set(ByVal Value As UInt32)
                _core_up2 = Value
            End Set
        End Property

        Public Property core_low2() As UInt32
            Get
                Return _core_low2
            End Get
            Set(ByVal Value As UInt32)
                _core_low2 = Value
            End Set
        End Property

        Public Property core2() As UInt32
            Get
                Return _core2
            End Get
            Set(ByVal Value As UInt32)
                _core2 = Value
            End Set
        End Property

        Public Property height2() As UInt32
            Get
                Return _height2
            End Get
            Set(ByVal Value As UInt32)
                _height2 = Value
            End Set
        End Property

        Public Property core_bright() As Int64
            Get
                Return _core_bright
            End Get
            Set(ByVal Value As Int64)
                _core_bright = Value
            End Set
        End Property

    End Class


    ''' <summary>
    ''' Parses a record laid out with errPixel and no fiber detection records. The order of work is:
    ''' header from byte 0, X block from 24, Y block from 416, then process values from 808. It
    ''' returns a new clsInspectionDataInfo whose detect_left and detect_right are Nothing.
    ''' isLittleEndian is passed to every read and defaults to True. With two-, four- and eight-byte
    ''' units the last byte read is 851, so the caller must supply at least 852 bytes; this method
    ''' does no length check of its own.
    ''' </summary>
    Public Overloads Function analyze(binaryData As Byte(), Optional isLittleEndian As Boolean = True) As clsInspectionDataInfo

        ' Running byte offset shared by every read below. Each read uses p and is then followed by
        ' an advance of the matching unit size.
        Dim p As Integer = 0
        Dim inspectionDataInfo As New clsInspectionDataInfo

        ' Declared once and assigned a fresh object for X and again for Y, so the two views never
        ' share an instance.
        Dim tmpDataInfo As clsAnalyzeBinaryForInspect_t72c.inspectionDataXy

        p = 0
        Dim tmpLongtime As New longTime
        ' Timestamp fields occupy bytes 0, 2, 4, 6, 8 and 10. The order of these six reads must
        ' match the order in the buffer, because each read relies on the advance before it.
        tmpLongtime.year = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpLongtime.month = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpLongtime.day = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpLongtime.hour = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpLongtime.minute = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpLongtime.second = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' The finished longTime is attached only after all six fields are read.
        inspectionDataInfo.longTime = tmpLongtime
        ' ver, adapter, volt and temp follow at bytes 12 to 18 and leave p at 20.
        inspectionDataInfo.ver = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.adapter = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.volt = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.temp = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '' X

        p = 24
        ' The jump to 24 just above sets the X start outright, so bytes 20 to 23 are never read.
        ' It also means that a header change cannot shift the X block.
        tmpDataInfo = New clsAnalyzeBinaryForInspect_t72c.inspectionDataXy
        tmpDataInfo.led0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.led1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.led2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point3 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point4 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point5 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point6 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point7 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point8 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' Thirteenth Short of the block. At this point p has advanced 13 units, to byte 50 for X.
        tmpDataInfo.point_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' Angle and ms_io trios follow at relative bytes 26 to 36.
        tmpDataInfo.left_fiber_angle = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_fiber_angle = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.angle_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_ms_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_ms_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.ms_io_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' This second advance, with no read, skips the Short after ms_io_diff. Without it, the
        ' Long reads would start two bytes early and every later X field would be misread. With
        ' two-byte units, p moves from 62 to 64.
        p += modBinaryUtil.getShortByteUnit

        ' Three Longs from byte 64 to 87. Each advance uses getLongByteUnit, not the Short unit,
        ' so the following Shorts resume at byte 88.
        tmpDataInfo.left_fiber_center = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit
        tmpDataInfo.right_fiber_center = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit
        tmpDataInfo.center_diff = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit

        ' after_io trio at bytes 88, 90 and 92, then the bb trio at 94, 96 and 98.
        tmpDataInfo.left_after_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_after_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.after_io_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_bb = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_bb = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.bb_dif = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' Uses the unsigned reader but still advances by one Short unit, because the field has the
        ' same width as its neighbours.
        tmpDataInfo.cblv = getUnsignedShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit


        ' valueK0 to valueK5 are read consecutively at bytes 102 to 112 for X.
        tmpDataInfo.valueK0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK3 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK4 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK5 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' Read at byte 114 for X, leaving p at 116.
        tmpDataInfo.core_offset_data_ave = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' Two Short advances with no read skip four bytes (116 to 120 for X), so the Double starts
        ' on a multiple of eight. analyze_z2cp skips the same four bytes with one Int advance.
        p += modBinaryUtil.getShortByteUnit
        p += modBinaryUtil.getShortByteUnit

        ' The Double occupies bytes 120 to 127 for X.
        tmpDataInfo.core_offset_data_std = getDoubleFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getDoubleByteUnit

        ' electrode_posiiton at 128, then the four sabun values at 130 to 136, in left_0, left_1,
        ' right_0, right_1 order.
        tmpDataInfo.electrode_posiiton = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.left_sabun_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_sabun_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_sabun_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_sabun_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' errPixel at byte 138 ends the X block at 140. Bytes 140 to 415 are not read by this
        ' method.
        tmpDataInfo.errPixel = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' Attaches the finished X block before the same variable is pointed at a new object for Y.
        inspectionDataInfo.x = tmpDataInfo


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Y

        p = 416

        ' The jump to 416 above makes Y independent of where X reading stopped. From here on the
        ' sequence repeats the X reads exactly, so any later offset is 392 more than the X one.
        tmpDataInfo = New clsAnalyzeBinaryForInspect_t72c.inspectionDataXy
        tmpDataInfo.led0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.led1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.led2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit


        tmpDataInfo.point0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point3 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point4 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point5 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point6 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point7 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point8 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.point_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.left_fiber_angle = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_fiber_angle = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.angle_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_ms_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_ms_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.ms_io_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' Same unread Short as in X, moving p from 454 to 456 before the Longs.
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_fiber_center = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit
        tmpDataInfo.right_fiber_center = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit
        tmpDataInfo.center_diff = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit
        tmpDataInfo.left_after_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_after_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.after_io_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_bb = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_bb = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.bb_dif = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' Unsigned read at byte 492, as in X.
        tmpDataInfo.cblv = getUnsignedShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.valueK0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK3 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK4 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK5 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit


        tmpDataInfo.core_offset_data_ave = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' These two Short advances skip bytes 508 to 511, so the Double is read at 512.
        p += modBinaryUtil.getShortByteUnit
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.core_offset_data_std = getDoubleFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getDoubleByteUnit

        tmpDataInfo.electrode_posiiton = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.left_sabun_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_sabun_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_sabun_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_sabun_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' errPixel at byte 530 ends the Y block at 532. Bytes 532 to 807 are not read.
        tmpDataInfo.errPixel = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.y = tmpDataInfo

        ''''''''
        'other
        p = 808
        ' The process section starts at the fixed offset 808 set above. It holds 22 consecutive
        ' Shorts: align 808 to 812, motor 814 to 824, then fiber positions, arc values, melt
        ' values, kp_value and press.
        inspectionDataInfo.align_data_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.align_data_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.align_data_2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' The six motor values are read in index order at 814, 816, 818, 820, 822 and 824.
        inspectionDataInfo.motor_drive_time_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_3 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_4 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_5 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' The fiber positions are at 826 and 828. Each is read as a full signed Short.
        inspectionDataInfo.left_fibins_pos = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        inspectionDataInfo.right_fibins_pos = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' Arc power trio at 830, 832 and 834; the arc centre trio follows at 836, 838 and 840.
        inspectionDataInfo.befor_arc_power = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.after_arc_power = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        inspectionDataInfo.arc_power_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit


        inspectionDataInfo.befort_arc_center = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.after_arc_center = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        inspectionDataInfo.arc_center_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' Melt values at 842, 844 and 846.
        inspectionDataInfo.melt_left = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.melt_right = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.melt_lr = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.kp_value = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' press at byte 850 is the last value this method reads.
        inspectionDataInfo.press = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' The object is returned with every field assigned except detect_left and detect_right.
        Return inspectionDataInfo
    End Function

    ''' <summary>
    ''' Parses the variant record that has no errPixel but has two fiber detection records. Header,
    ''' X (24), Y (416) and process (808) are read as in analyze, except that errPixel is skipped in
    ''' both views. The left and right fibDetectData records are then decoded from 856 and 928. With
    ''' two-, four- and eight-byte units the last byte read is 999, so the buffer must hold at least
    ''' 1000 bytes. isLittleEndian applies to every read and defaults to True.
    ''' </summary>
    Public Function analyze_z2cp(binaryData As Byte(), Optional isLittleEndian As Boolean = True) As clsInspectionDataInfo

        Dim p As Integer = 0
        Dim inspectionDataInfo As New clsInspectionDataInfo

        Dim tmpDataInfo As clsAnalyzeBinaryForInspect_t72c.inspectionDataXy

        ' Reused for the left and then the right record; a new instance is created before each, so
        ' detect_left and detect_right are separate objects.
        Dim tmpFibDetectData As fibDetectData
        p = 0
        Dim tmpLongtime As New longTime

        ' Same six-field timestamp at bytes 0 to 11 as in analyze.
        tmpLongtime.year = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpLongtime.month = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpLongtime.day = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpLongtime.hour = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpLongtime.minute = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpLongtime.second = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.longTime = tmpLongtime

        ' ver, adapter, volt and temp at bytes 12 to 18, leaving p at 20.
        inspectionDataInfo.ver = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.adapter = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.volt = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.temp = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ''for Speared
        p += modBinaryUtil.getIntByteUnit

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '' X

        p = 24
        ' The Int advance and the reset to 24 just above both reach byte 24 with four-byte Ints.
        ' It is the reset that fixes the position, so the skipped four bytes are never decoded.
        tmpDataInfo = New clsAnalyzeBinaryForInspect_t72c.inspectionDataXy
        tmpDataInfo.led0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.led1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.led2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point3 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point4 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point5 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point6 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point7 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point8 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.left_fiber_angle = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_fiber_angle = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.angle_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_ms_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_ms_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.ms_io_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' Skips the Short after ms_io_diff so that the Longs start at byte 64, exactly as in
        ' analyze.
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.left_fiber_center = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit
        tmpDataInfo.right_fiber_center = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit
        tmpDataInfo.center_diff = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit

        tmpDataInfo.left_after_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_after_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.after_io_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_bb = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_bb = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.bb_dif = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' Unsigned read at byte 100 for X, advancing one Short unit.
        tmpDataInfo.cblv = getUnsignedShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit


        tmpDataInfo.valueK0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK3 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK4 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK5 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.core_offset_data_ave = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' One Int advance skips the four bytes from 116 to 120. analyze covers the same gap with
        ' two Short advances.
        p += modBinaryUtil.getIntByteUnit

        ' The Double at bytes 120 to 127; its offset must match analyze for the later X fields to
        ' line up.
        tmpDataInfo.core_offset_data_std = getDoubleFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getDoubleByteUnit

        tmpDataInfo.electrode_posiiton = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.left_sabun_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_sabun_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_sabun_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' The last X read is right_sabun_1 at byte 136. No errPixel read follows, so x.errPixel
        ' stays 0.
        tmpDataInfo.right_sabun_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' Attaches the X block before the variable is reassigned for Y.
        inspectionDataInfo.x = tmpDataInfo


        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Y

        p = 416

        ' The Y block at 416 repeats the X sequence, again without errPixel.
        tmpDataInfo = New clsAnalyzeBinaryForInspect_t72c.inspectionDataXy
        tmpDataInfo.led0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.led1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.led2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit


        tmpDataInfo.point0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point3 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point4 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point5 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point6 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point7 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.point8 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.point_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.left_fiber_angle = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_fiber_angle = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.angle_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_ms_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_ms_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.ms_io_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_fiber_center = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit
        tmpDataInfo.right_fiber_center = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit
        tmpDataInfo.center_diff = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit
        tmpDataInfo.left_after_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_after_io = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.after_io_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_bb = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_bb = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.bb_dif = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.cblv = getUnsignedShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.valueK0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK3 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK4 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.valueK5 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit


        tmpDataInfo.core_offset_data_ave = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' Four-byte gap from 508 to 512 before the Y Double.
        p += modBinaryUtil.getIntByteUnit
        tmpDataInfo.core_offset_data_std = getDoubleFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getDoubleByteUnit

        tmpDataInfo.electrode_posiiton = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        tmpDataInfo.left_sabun_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.left_sabun_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_sabun_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        tmpDataInfo.right_sabun_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' Y reading ends with right_sabun_1 at 528.
        inspectionDataInfo.y = tmpDataInfo

        ''''''''
        'other
        p = 808
        ' Process section at 808, identical in order and width to analyze: 22 Shorts ending at
        ' byte 852.
        inspectionDataInfo.align_data_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.align_data_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.align_data_2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_0 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_1 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_2 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_3 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_4 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.motor_drive_time_5 = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        inspectionDataInfo.left_fibins_pos = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        inspectionDataInfo.right_fibins_pos = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.befor_arc_power = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.after_arc_power = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        inspectionDataInfo.arc_power_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit


        inspectionDataInfo.befort_arc_center = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.after_arc_center = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        inspectionDataInfo.arc_center_diff = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        inspectionDataInfo.melt_left = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.melt_right = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.melt_lr = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        inspectionDataInfo.kp_value = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit
        ' press at 850 is the last Short. It leaves p at 852.
        inspectionDataInfo.press = getShortFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getShortByteUnit

        ' Advances one Int unit to 856, the same value the fixed assignment below sets. The
        ' detection records therefore start at 856 either way.
        p += modBinaryUtil.getIntByteUnit


        p = 856


        ' Left detection record. ln through height are seven UInt32 values at 856 to 883.
        tmpFibDetectData = New fibDetectData

        tmpFibDetectData.ln = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core_up = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core_low = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.wave = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.width = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.height = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        ' This advance skips the four bytes from 884 to 887 without a read, so bright_sum starts
        ' at 888, a multiple of eight.
        p += modBinaryUtil.getIntByteUnit
        ' The Int64 is read with the same Long reader used for the fiber centres, and p advances
        ' by one Long unit to 896.
        tmpFibDetectData.bright_sum = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit

        ' Second group: ln2, core_up2, core_low2 and core2 at 896, 900, 904 and 908. This group
        ' has no wave or width field.
        tmpFibDetectData.ln2 = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core_up2 = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core_low2 = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core2 = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit

        ' height2 at 912, then a four-byte skip from 916 to 919.
        tmpFibDetectData.height2 = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        p += modBinaryUtil.getIntByteUnit
        ' core_bright at 920 to 927 ends the left record at 928, which is exactly where the right
        ' record begins.
        tmpFibDetectData.core_bright = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit

        ' Attached before tmpFibDetectData is replaced, so the left record keeps its own instance.
        inspectionDataInfo.detect_left = tmpFibDetectData

        p = 928

        ' Right detection record from byte 928, with the same 72-byte layout: seven UInt32 values,
        ' a gap, bright_sum at 960, five more UInt32 values, a gap, and core_bright at 992.
        tmpFibDetectData = New fibDetectData

        tmpFibDetectData.ln = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core_up = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core_low = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.wave = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.width = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.height = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        ' Unread four bytes at 956 to 959, mirroring the left gap at 884.
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.bright_sum = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit

        ' ln2 at byte 968 starts the second group of the right record.
        tmpFibDetectData.ln2 = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit

        tmpFibDetectData.core_up2 = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core_low2 = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core2 = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit

        tmpFibDetectData.height2 = getUnsignedIntFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getIntByteUnit
        ' Skips 988 to 991 before the final Int64.
        p += modBinaryUtil.getIntByteUnit
        tmpFibDetectData.core_bright = getLongFromBytes(binaryData, p, isLittleEndian)
        p += modBinaryUtil.getLongByteUnit

        ' The right record ends at byte 1000, the end of the data this method reads.
        inspectionDataInfo.detect_right = tmpFibDetectData

        ' Returns the result with both detection records set; errPixel in x and y stays at its
        ' default of 0.
        Return inspectionDataInfo
    End Function


End Class
