Option Explicit On
Imports common.modBinaryUtil

''' <summary>
''' Splits a splice data buffer into fixed 94-byte records. The class holds no state, and each
''' analyze call builds and returns a new list.
''' </summary>
Public Class clsAnalyzeBinaryForSplicedataBin
    ''' <summary>
    ''' 融着データバイナリ解析
    ''' </summary>
    ''' <param name="binaryData">融着データバイナリ</param>
    ''' <returns>解析（分割）結果リスト</returns>
    Public Function analyze(binaryData As Byte(), Optional isLittleEndian As Boolean = True) As List(Of clsSplicedataBinInfo)
        '行数(94バイトで1行)
        Dim count As Integer = binaryData.Length \ 94
        ' idx runs across all records and is never reset. Each pass must advance it by exactly 94
        ' bytes, which is what the increments below add up to. If one pass moves it by any other
        ' amount, every later record is read from the wrong offset.
        Dim idx As Integer = 0

        Dim retList As New List(Of clsSplicedataBinInfo)

        ' The record count is the length integer-divided by 94, so a 940-byte
        ' buffer gives 10 records. An empty array gives a count of 0, the loop never runs, and an
        ' empty list is returned.
        For i As Integer = 0 To count - 1
            ' A new object is made for each record, so no two list entries share state.
            Dim w_Info As New clsSplicedataBinInfo
            'バイナリ情報から取得
            w_Info.status = binaryData(idx)
            idx += 1
            w_Info.adjust_type = binaryData(idx)
            idx += 1
            w_Info.correct_point = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.arc_count = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            ' The six date and time bytes at offsets 6 to 11 are copied as they are, with no range
            ' check. year keeps its 2000-based count, so a raw 24 stays 24.
            w_Info.year = binaryData(idx)
            idx += 1
            w_Info.month = binaryData(idx)
            idx += 1
            w_Info.day = binaryData(idx)
            idx += 1
            w_Info.hour = binaryData(idx)
            idx += 1
            w_Info.min = binaryData(idx)
            idx += 1
            w_Info.sec = binaryData(idx)
            idx += 1
            ' splice_type takes offsets 12 to 27 of the record, directly after the six date and
            ' time bytes.
            Dim w_splice_type As Byte() = getByteArrayFromBytes(binaryData, 16, idx, isLittleEndian)
            idx += 16
            w_Info.splice_type = convBinaryToString(w_splice_type, "us-ascii")
            w_Info.data_no = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            ' Dividing the two-byte raw value by an integer yields a Double, so a raw 150 becomes
            ' 1.5 degrees.
            w_Info.angle_left = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian) / 100
            idx += 2
            w_Info.angle_right = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian) / 100
            idx += 2
            w_Info.align = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian) / 100
            idx += 2
            ' deform is the only scaled field read with getShortFromBytes instead of
            ' getUnsignedShortFromBytes.
            w_Info.deform = getShortFromBytes(binaryData, idx, isLittleEndian) / 100
            idx += 2
            w_Info.eccentric_left = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian) / 100
            idx += 2
            w_Info.eccentric_right = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian) / 100
            idx += 2
            w_Info.core_left = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian) / 10
            idx += 2
            w_Info.core_right = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian) / 10
            idx += 2
            ' loss is scaled by 1000 rather than 100, so a raw 25 becomes 0.025 dB.
            w_Info.loss = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian) / 1000
            idx += 2
            w_Info.core_offset = getUnsignedShortFromBytes(binaryData, idx, isLittleEndian) / 100
            idx += 2
            ' memo takes offsets 50 to 61 of the record.
            Dim w_memo As Byte() = getByteArrayFromBytes(binaryData, 12, idx, isLittleEndian)
            idx += 12
            w_Info.memo = convBinaryToString(w_memo, "us-ascii")
            ' From here on the arc settings are kept as raw integers with no scaling. Their units
            ' are given on the matching properties.
            w_Info.fusion_time = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.prefusion_time = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.arc_gap = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.over_lap = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.arc_power = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.put_to_pull = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.pull = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.electrode_position = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.splice_type_method = binaryData(idx)
            idx += 1
            ' Byte 79 of the record is skipped unread. Dropping this step would shift
            ' standard_loss and every field after it by one byte.
            idx += 1
            w_Info.standard_loss = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.limit_cleave_angle = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.hdcm = binaryData(idx)
            idx += 1
            ' Byte 85 is skipped unread, so fiber_detection starts at offset 86 of the record.
            idx += 1
            w_Info.fiber_detection = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.arc_power_tuning = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            w_Info.electrode_position_tuning = getShortFromBytes(binaryData, idx, isLittleEndian)
            idx += 2
            ' Bytes 92 and 93 are not read. Skipping them completes the 94-byte record, so the
            ' next pass starts on the next record's status byte.
            idx += 1
            idx += 1

            ' Records are added in file order, so list index i holds the i-th 94-byte block.
            retList.Add(w_Info)
        Next

        Return retList

    End Function
     ''' <summary>
    ''' 融着データ１行内容情報
    ''' </summary>
    Public Class clsSplicedataBinInfo
        ''' <summary>
        ''' splice_type and memo start as empty strings rather than Nothing, so an object that was
        ''' never filled still returns strings.
        ''' </summary>
        Public Sub New()
            status = 0
            adjust_type = 0
            correct_point = 0
            arc_count = 0
            year = 0
            month = 0
            day = 0
            hour = 0
            min = 0
            sec = 0
            splice_type = ""
            data_no = 0
            angle_left = 0.0
            angle_right = 0.0
            align = 0.0
            deform = 0.0
            eccentric_left = 0.0
            eccentric_right = 0.0
            core_left = 0.0
            core_right = 0.0
            loss = 0.0
            core_offset = 0.0
            memo = ""
            fusion_time = 0
            prefusion_time = 0
            arc_gap = 0
            over_lap = 0
            arc_power = 0
            put_to_pull = 0
            pull = 0
            electrode_position = 0
            splice_type_method = 0
            standard_loss = 0
            limit_cleave_angle = 0
            hdcm = 0
            fiber_detection = 0
            arc_power_tuning = 0
            electrode_position_tuning = 0

        End Sub
        ''' <summary>
        ''' データステイタス(F:forward, B:backward, NG, M:not measuring, NP)
        ''' * isFrameUnsetがの場合、0xFF=NG
        '''		 	'0x20 (bit5) = 0 	'何もセットされていない
        ''' 	'0x1F (bit4..bit0)
        ''' 		if (abs(offset_loss) >= 5.00) then			'測定不能(5dB以上)
        ''' 			return	0x0D
        ''' 		END IF
        ''' 
        ''' 	    IF (g_selSPType = 1 || g_selSPType = -1) then      接続タイプ"融着OR固着 AND  選択SMに依存する項目の場合
        ''' 
        ''' 			IF  (   !isFrameUnsetが（type1003改ripotより） )  THEN		2コア一括 接続１かつ、フレーム枠がSETされたもの以外
        ''' 	
        ''' 				IF (fiber_select == 0) then	forward
        ''' 					return 0x00F
        ''' 				ELSE IF (fiber_select == 1) then  backward
        ''' 					return 0x0B
        '''					ELSE  未測定
        ''' 					return 0x0E 
        ''' 			   END IF
        ''' 
        '''     END IF
        ''' 
        ''' 	return 0x0F 		'設定されていなかった場合(融着データではないケース)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property status() As Integer
        ''' <summary>
        ''' 調心タイプ(0:回転FS, 1:マニュアル, 2:ドローFS)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property adjust_type() As Integer
        ''' <summary>
        ''' 融着位置(um)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property correct_point() As Integer
        ''' <summary>
        ''' アーク放電回数
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property arc_count() As Integer
        ''' <summary>
        ''' 融着年(2000年=0)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property year() As Integer
        ''' <summary>
        ''' 融着月(1月=1)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property month() As Integer
        ''' <summary>
        ''' 融着日（1日=1）
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property day() As Integer
        ''' <summary>
        ''' 融着時間(0h~23h)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property hour() As Integer
        ''' <summary>
        ''' 融着時間(分)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property min() As Integer
        ''' <summary>
        ''' 融着時間(秒)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property sec() As Integer
        ''' <summary>
        ''' 接続タイプ(融着,固着,VMM,UFS,PSM,OPT,簡易,省略,H-D,アダプタ,ローブ,ATT...)max16char
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property splice_type() As String
        ''' <summary>
        ''' データNO.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property data_no() As Integer
        ''' <summary>
        ''' 融着角度(左)deg
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property angle_left() As Double
        ''' <summary>
        ''' 融着角度(右)deg
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property angle_right() As Double
        ''' <summary>
        ''' 光軸ずれ(mm)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property align() As Double
        ''' <summary>
        ''' 端面ずれ(um)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property deform() As Double
        ''' <summary>
        ''' 偏心量(左)mm
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property eccentric_left() As Double
        ''' <summary>
        ''' 偏心量(右)mm
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property eccentric_right() As Double
        ''' <summary>
        ''' コア径(左)um
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property core_left() As Double
        ''' <summary>
        ''' コア径(右)um
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property core_right() As Double
        ''' <summary>
        ''' 純損失(dB)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property loss() As Double
        ''' <summary>
        ''' コアオフセット(um)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property core_offset() As Double
        ''' <summary>
        ''' メモ(接続箇所を表す) max10chars
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property memo() As String
        ''' <summary>
        ''' アーク放電時間(0.1s単位)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property fusion_time() As Integer
        ''' <summary>
        ''' プレフュージョン(0.1s単位)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property prefusion_time() As Integer
        ''' <summary>
        ''' アークギャップ(1um単位)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property arc_gap() As Integer
        ''' <summary>
        ''' オーバーラップ(1um単位)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property over_lap() As Integer
        ''' <summary>
        ''' アークパワー(0.1mA単位)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property arc_power() As Integer
        ''' <summary>
        ''' PtoP(1um単位)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property put_to_pull() As Integer
        ''' <summary>
        ''' プル(0.1s単位)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property pull() As Integer
        ''' <summary>
        ''' 電極位置(um単位)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property electrode_position() As Integer
        ''' <summary>
        ''' SM用(2bit単位)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property splice_type_method() As Integer
        ''' <summary>
        ''' 基準損失
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property standard_loss() As Integer
        ''' <summary>
        ''' 制限角
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property limit_cleave_angle() As Integer
        ''' <summary>
        ''' HDCM
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property hdcm() As Integer
        ''' <summary>
        ''' 光ファイバー検出感度
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property fiber_detection() As Integer
        ''' <summary>
        ''' アークパワーチューニング
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property arc_power_tuning() As Integer
        ''' <summary>
        ''' 電極位置チューニング
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property electrode_position_tuning() As Integer
    End Class

End Class
