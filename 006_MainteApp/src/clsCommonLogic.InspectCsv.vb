' Turns an imported binary inspection record into a fixed-layout CSV report, with one method for
' the default data layout and one for the t72c layout. Each method passes the raw bytes and the
' serial-communication byte-order setting to its own analyzer, then writes the parsed X and Y
' values section by section. Sections cover LED, brightness, fiber angle, origin position, image,
' K values, core offset, electrode position and sensor information. The t72c method writes the
' same rows and labels, but reads difference and sum values precomputed by its analyzer instead of
' computing them here.
Imports System.Text
Imports System.IO
Imports com_service

Partial Public Class clsCommonLogic


    ''' <summary>
    ''' 検査画面からインポートしたバイナリデータをCSVファイルへ出力する
    ''' </summary>
    ''' <param name="data">バイナリデータ</param>
    ''' <param name="filePath">CSVファイルパス</param>
    Public Sub convertInspectToCsv(ByVal data() As Byte, ByVal filePath As String)
        Dim analyzer As New clsAnalyzeBinaryForInspect
        Dim inspectionDataInfo As New clsAnalyzeBinaryForInspect.clsInspectionDataInfo
        ' The byte order comes from the serial-communication settings, so the same bytes can parse
        ' to different numbers if that setting changes between capture and export.
        inspectionDataInfo = analyzer.analyze(data, settingInfoAccessHelper.getSerialComSettingInfo.isLittleEndian)

        'ファイル作成
        Using sw As New System.IO.StreamWriter(filePath, False, System.Text.Encoding.GetEncoding("UTF-8"))
            ' The file is opened for overwrite (append = False), so any existing file at filePath
            ' is replaced, and it is written as UTF-8 so the ℃ sign in the temperature row keeps
            ' its character. Each row is laid out as six comma-separated fields, with trailing
            ' empty fields as padding, so that columns line up in a spreadsheet.
            sw.WriteLine("LED,,,,,")
            sw.WriteLine(",X,Y,,,")
            ' The first field of each LED row is fixed label text; only the X and Y columns come
            ' from the parsed data.
            sw.WriteLine("0," & inspectionDataInfo.x.led0.ToString & "," & inspectionDataInfo.y.led0.ToString & ",,,")
            sw.WriteLine("320," & inspectionDataInfo.x.led1.ToString & "," & inspectionDataInfo.y.led1.ToString & ",,,")
            sw.WriteLine("1023," & inspectionDataInfo.x.led2.ToString & "," & inspectionDataInfo.y.led2.ToString & ",,,")
            sw.WriteLine(",,,,,")
            sw.WriteLine("Bright (9 point),,,,,")
            sw.WriteLine(",X,Y,,,")
            sw.WriteLine("Max-Min," & inspectionDataInfo.x.point.ToString & "," & inspectionDataInfo.y.point.ToString & ",,,")
            sw.WriteLine(",,,,,")
            sw.WriteLine("Fiber Angle,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            ' Angles are held as hundredths and are scaled here with floating division. For
            ' example, a raw 1234 becomes 12.34, formatted with two decimals as "12.34".
            sw.WriteLine("L R," & (inspectionDataInfo.x.leftFiberAngle / 100).ToString("F2") & "," & (inspectionDataInfo.x.rightFiberAngle / 100).ToString("F2") + "," & (inspectionDataInfo.y.leftFiberAngle / 100).ToString("F2") + "," & (inspectionDataInfo.y.rightFiberAngle / 100).ToString("F2") + ",")
            ' The difference is taken on the raw values before scaling. For example, left 250 and
            ' right 120 give 130 / 100, written as "1.30". The X result goes in the X(L) column
            ' and the Y result in the Y(L) column, leaving the R columns empty.
            sw.WriteLine("L-R," & ((inspectionDataInfo.x.leftFiberAngle - inspectionDataInfo.x.rightFiberAngle) / 100).ToString("F2") & ",," & ((inspectionDataInfo.y.leftFiberAngle - inspectionDataInfo.y.rightFiberAngle) / 100).ToString("F2") + ",,")
            sw.WriteLine(",,,,,")
            sw.WriteLine("Origin Position,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            ' Only the X right and Y left slots carry values; the other two columns hold the
            ' literal "----". Values are scaled by 100 and written with one decimal.
            sw.WriteLine("MS L R,----," & (inspectionDataInfo.x.rightMsIo / 100).ToString("F1") & "," & (inspectionDataInfo.y.leftMsIo / 100).ToString("F1") + ",----,")
            sw.WriteLine("V L R," & (inspectionDataInfo.x.leftFiberCenter / 100).ToString("F1") & "," & (inspectionDataInfo.x.rightFiberCenter / 100).ToString("F1") + "," & (inspectionDataInfo.y.leftFiberCenter / 100).ToString("F1") + "," & (inspectionDataInfo.y.rightFiberCenter / 100).ToString("F1") + ",")
            ' The absolute value is applied after scaling. For example, left 100 and right 350
            ' give -2.5, which is written as "2.5".
            sw.WriteLine("|L-R|," & Math.Abs((inspectionDataInfo.x.leftFiberCenter - inspectionDataInfo.x.rightFiberCenter) / 100).ToString("F1") & ",," + Math.Abs((inspectionDataInfo.y.leftFiberCenter - inspectionDataInfo.y.rightFiberCenter) / 100).ToString("F1") & ",,")
            sw.WriteLine(",,,,,")

            sw.WriteLine("Image,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            sw.WriteLine("B/W L R," & (inspectionDataInfo.x.leftAfterIo / 100).ToString("F1") & "," & (inspectionDataInfo.x.rightAfterIo / 100).ToString("F1") + "," & (inspectionDataInfo.y.leftAfterIo / 100).ToString("F1") + "," & (inspectionDataInfo.y.rightAfterIo / 100).ToString("F1") + ",")
            ' This row is a signed difference, unlike the |L-R| row above. For example, left 300
            ' and right 450 are written as "-1.5".
            sw.WriteLine("L-R," & ((inspectionDataInfo.x.leftAfterIo - inspectionDataInfo.x.rightAfterIo) / 100).ToString("F1") & ",," & (((inspectionDataInfo.y.leftAfterIo - inspectionDataInfo.y.rightAfterIo) / 100).ToString("F1")) & ",,")
            sw.WriteLine("B/B L R," & (inspectionDataInfo.x.leftBb / 100).ToString("F1") & "," & (inspectionDataInfo.x.rightBb / 100).ToString("F1") + "," & (inspectionDataInfo.y.leftBb / 100).ToString("F1") + "," & (inspectionDataInfo.y.rightBb / 100).ToString("F1") + ",")
            sw.WriteLine("L-R," & ((inspectionDataInfo.x.leftBb - inspectionDataInfo.x.rightBb) / 100).ToString("F1") & ",," & (((inspectionDataInfo.y.leftBb - inspectionDataInfo.y.rightBb) / 100).ToString("F1")) & ",,")
            ' C.B.Lv. values are written unscaled, with an "[X]:" or "[Y]:" tag inside the field
            ' itself.
            sw.WriteLine("C.B.Lv.,[X]:" & inspectionDataInfo.x.cblv.ToString() & ",,[Y]:" & inspectionDataInfo.y.cblv.ToString + ",,")
            sw.WriteLine(",,,,,")
            sw.WriteLine("K,,,,,")
            ' The five K values for each axis fill one row each, tagged [1] to [5] and written
            ' unscaled.
            sw.WriteLine("[X],[1]:" & inspectionDataInfo.x.valueK1.ToString() & ",[2]:" & inspectionDataInfo.x.valueK2.ToString() + ",[3]:" & inspectionDataInfo.x.valueK3.ToString() & ",[4]:" & inspectionDataInfo.x.valueK4.ToString() + ",[5]:" & inspectionDataInfo.x.valueK5.ToString())
            sw.WriteLine("[Y],[1]:" & inspectionDataInfo.y.valueK1.ToString() & ",[2]:" & inspectionDataInfo.y.valueK2.ToString + ",[3]:" & inspectionDataInfo.y.valueK3.ToString() & ",[4]:" & inspectionDataInfo.y.valueK4.ToString() + ",[5]:" & inspectionDataInfo.y.valueK5.ToString())
            sw.WriteLine(",,,,,")

            sw.WriteLine("Core Offset Measuring,,,,,")
            ' The average and standard deviation are both scaled by 100 and written with two
            ' decimals. "F2" and "0.00" give the same digits for these values.
            sw.WriteLine("[X],[Ave]:" & (inspectionDataInfo.x.coreOffsetDataAve / 100).ToString("F2") & ",[Std]:" & (inspectionDataInfo.x.coreOffsetDataStd / 100).ToString("0.00") + ",,,")
            sw.WriteLine("[Y],[Ave]:" & (inspectionDataInfo.y.coreOffsetDataAve / 100).ToString("F2") & ",[Std]:" & (inspectionDataInfo.y.coreOffsetDataStd / 100).ToString("0.00") + ",,,")
            sw.WriteLine(",,,,,")
            sw.WriteLine("Electrode Position,,,,,")
            ' The electrode position is taken from the X axis data only, and the arc power sits
            ' beside it in the same row with "dot" and "step" unit suffixes.
            sw.WriteLine("," & inspectionDataInfo.x.electrodePosition.ToString & "dot," & inspectionDataInfo.arcPower.ToString & "step,,,")
            sw.WriteLine("L R," & inspectionDataInfo.meltLeft.ToString & "," & inspectionDataInfo.meltRight.ToString() + ",,,")
            ' The total is summed from the raw left and right melt values before formatting; no
            ' scaling is applied.
            sw.WriteLine("L+R," & (inspectionDataInfo.meltLeft + inspectionDataInfo.meltRight).ToString + ",,,,")
            sw.WriteLine(",,,,,")

            sw.WriteLine("Information (Sensor),,,,,")
            sw.WriteLine("A-Pressure," & inspectionDataInfo.press.ToString & "hPa,,,,")
            sw.WriteLine("Temperature," & inspectionDataInfo.temp.ToString & "℃,,,,")
            ' The stored year is treated as an offset from 2000. Month, day, hour and minute are
            ' written without zero padding. For example, year 24, month 3, hour 9 and minute 5
            ' become "2024/3/… 9:5".
            sw.WriteLine("Date," & (2000 + inspectionDataInfo.longTime.year).ToString & "/" & inspectionDataInfo.longTime.month.ToString & "/" & inspectionDataInfo.longTime.day.ToString & " " & inspectionDataInfo.longTime.hour.ToString() & ":" & inspectionDataInfo.longTime.minute.ToString() + ",,,,")
        End Using
    End Sub

    ''' <summary>
    ''' 検査画面からインポートしたバイナリデータをCSVファイルへ出力する
    ''' t72cモデル
    ''' </summary>
    ''' <param name="data">バイナリデータ</param>
    ''' <param name="filePath">CSVファイルパス</param>
    Public Sub convertInspectToCsv_t72c(ByVal data() As Byte, ByVal filePath As String)
        Dim analyzer As New clsAnalyzeBinaryForInspect_t72c
        Dim inspectionDataInfo As New clsAnalyzeBinaryForInspect_t72c.clsInspectionDataInfo
        ' Same flow as the default method, but this analyzer's result type uses the snake_case
        ' field names read below.
        inspectionDataInfo = analyzer.analyze(data, settingInfoAccessHelper.getSerialComSettingInfo.isLittleEndian)

        'ファイル作成
        Using sw As New System.IO.StreamWriter(filePath, False, System.Text.Encoding.GetEncoding("UTF-8"))
            sw.WriteLine("LED,,,,,")
            sw.WriteLine(",X,Y,,,")
            sw.WriteLine("0," & inspectionDataInfo.x.led0.ToString & "," & inspectionDataInfo.y.led0.ToString & ",,,")
            sw.WriteLine("320," & inspectionDataInfo.x.led1.ToString & "," & inspectionDataInfo.y.led1.ToString & ",,,")
            sw.WriteLine("1023," & inspectionDataInfo.x.led2.ToString & "," & inspectionDataInfo.y.led2.ToString & ",,,")
            sw.WriteLine(",,,,,")
            sw.WriteLine("Bright (9 point),,,,,")
            sw.WriteLine(",X,Y,,,")
            ' The brightness spread is read from point_diff as an already computed value, rather
            ' than from a single point field.
            sw.WriteLine("Max-Min," & inspectionDataInfo.x.point_diff.ToString & "," & inspectionDataInfo.y.point_diff.ToString & ",,,")
            sw.WriteLine(",,,,,")
            sw.WriteLine("Fiber Angle,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            sw.WriteLine("L R," & (inspectionDataInfo.x.left_fiber_angle / 100).ToString("F2") & "," & (inspectionDataInfo.x.right_fiber_angle / 100).ToString("F2") + "," & (inspectionDataInfo.y.left_fiber_angle / 100).ToString("F2") + "," & (inspectionDataInfo.y.right_fiber_angle / 100).ToString("F2") + ",")
            ' The L-R angle row reads angle_diff from the analyzer instead of subtracting left and
            ' right here. It is still scaled by 100 and written with two decimals.
            sw.WriteLine("L-R," & (inspectionDataInfo.x.angle_diff / 100).ToString("F2") & ",," & (inspectionDataInfo.y.angle_diff / 100).ToString("F2") + ",,")
            sw.WriteLine(",,,,,")
            sw.WriteLine("Origin Position,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            sw.WriteLine("MS L R,----," & (inspectionDataInfo.x.right_ms_io / 100).ToString("F1") & "," & (inspectionDataInfo.y.left_ms_io / 100).ToString("F1") + ",----,")
            sw.WriteLine("V L R," & (inspectionDataInfo.x.left_fiber_center / 100).ToString("F1") & "," & (inspectionDataInfo.x.right_fiber_center / 100).ToString("F1") + "," & (inspectionDataInfo.y.left_fiber_center / 100).ToString("F1") + "," & (inspectionDataInfo.y.right_fiber_center / 100).ToString("F1") + ",")
            ' Math.Abs is applied to the precomputed center_diff after scaling, so the row is
            ' always non-negative, matching the default layout.
            sw.WriteLine("|L-R|," & Math.Abs((inspectionDataInfo.x.center_diff) / 100).ToString("F1") & ",," + Math.Abs((inspectionDataInfo.y.center_diff) / 100).ToString("F1") & ",,")
            sw.WriteLine(",,,,,")

            sw.WriteLine("Image,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            sw.WriteLine("B/W L R," & (inspectionDataInfo.x.left_after_io / 100).ToString("F1") & "," & (inspectionDataInfo.x.right_after_io / 100).ToString("F1") + "," & (inspectionDataInfo.y.left_after_io / 100).ToString("F1") + "," & (inspectionDataInfo.y.right_after_io / 100).ToString("F1") + ",")
            ' The B/W difference is the analyzer's after_io_diff, scaled by 100 and written with
            ' its sign kept.
            sw.WriteLine("L-R," & (inspectionDataInfo.x.after_io_diff / 100).ToString("F1") & ",," & (inspectionDataInfo.y.after_io_diff / 100).ToString("F1") + ",,")
            sw.WriteLine("B/B L R," & (inspectionDataInfo.x.left_bb / 100).ToString("F1") & "," & (inspectionDataInfo.x.right_bb / 100).ToString("F1") + "," & (inspectionDataInfo.y.left_bb / 100).ToString("F1") + "," & (inspectionDataInfo.y.right_bb / 100).ToString("F1") + ",")
            ' The B/B difference comes from bb_dif, and follows the same scaling and sign handling
            ' as the B/W row above.
            sw.WriteLine("L-R," & (inspectionDataInfo.x.bb_dif / 100).ToString("F1") & ",," & (inspectionDataInfo.y.bb_dif / 100).ToString("F1") + ",,")
            sw.WriteLine("C.B.Lv.,[X]:" & inspectionDataInfo.x.cblv.ToString() & ",,[Y]:" & inspectionDataInfo.y.cblv.ToString + ",,")
            sw.WriteLine(",,,,,")
            sw.WriteLine("K,,,,,")
            sw.WriteLine("[X],[1]:" & inspectionDataInfo.x.valueK1.ToString() & ",[2]:" & inspectionDataInfo.x.valueK2.ToString() + ",[3]:" & inspectionDataInfo.x.valueK3.ToString() & ",[4]:" & inspectionDataInfo.x.valueK4.ToString() + ",[5]:" & inspectionDataInfo.x.valueK5.ToString())
            sw.WriteLine("[Y],[1]:" & inspectionDataInfo.y.valueK1.ToString() & ",[2]:" & inspectionDataInfo.y.valueK2.ToString + ",[3]:" & inspectionDataInfo.y.valueK3.ToString() & ",[4]:" & inspectionDataInfo.y.valueK4.ToString() + ",[5]:" & inspectionDataInfo.y.valueK5.ToString())
            sw.WriteLine(",,,,,")
            sw.WriteLine("Core Offset Measuring,,,,,")
            sw.WriteLine("[X],[Ave]:" & (inspectionDataInfo.x.core_offset_data_ave / 100).ToString("F2") & ",[Std]:" & (inspectionDataInfo.x.core_offset_data_std / 100).ToString("0.00") + ",,,")
            sw.WriteLine("[Y],[Ave]:" & (inspectionDataInfo.y.core_offset_data_ave / 100).ToString("F2") & ",[Std]:" & (inspectionDataInfo.y.core_offset_data_std / 100).ToString("0.00") + ",,,")
            sw.WriteLine(",,,,,")
            sw.WriteLine("Electrode Position,,,,,")
            sw.WriteLine("," & inspectionDataInfo.x.electrode_posiiton.ToString & "dot," & inspectionDataInfo.after_arc_power.ToString & "step,,,")
            sw.WriteLine("L R," & inspectionDataInfo.melt_left.ToString & "," & inspectionDataInfo.melt_right.ToString() + ",,,")
            ' The L+R total is read from melt_lr as computed by the analyzer, rather than summed
            ' from melt_left and melt_right here.
            sw.WriteLine("L+R," & (inspectionDataInfo.melt_lr).ToString + ",,,,")
            sw.WriteLine(",,,,,")

            sw.WriteLine("Information (Sensor),,,,,")
            sw.WriteLine("A-Pressure," & inspectionDataInfo.press.ToString & "hPa,,,,")
            sw.WriteLine("Temperature," & inspectionDataInfo.temp.ToString & "℃,,,,")
            ' The date row uses the same 2000-based year and unpadded fields as the default
            ' layout, so both outputs stay comparable.
            sw.WriteLine("Date," & (2000 + inspectionDataInfo.longTime.year).ToString & "/" & inspectionDataInfo.longTime.month.ToString & "/" & inspectionDataInfo.longTime.day.ToString & " " & inspectionDataInfo.longTime.hour.ToString() & ":" & inspectionDataInfo.longTime.minute.ToString() + ",,,,")
        End Using
    End Sub

End Class
