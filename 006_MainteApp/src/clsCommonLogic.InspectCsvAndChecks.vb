' Parses fusion-splicer inspection bytes into fixed-layout CSV reports for two splicer models, and
' holds small helpers used around serial command handling, USB checks, grid sorting and zipping.
' Each converter parses the bytes with the byte order from the serial-com settings, then writes
' titled sections of comma-padded rows. Every numeric cell in those rows goes through
' convertNumString, which scales a raw integer by a power of ten and pads it.
' checkTextReceiveCommandResult, checkErrorCodeForAT1 and checkSerialComResult each judge a
' splicer reply or error code. checkErrorCodeForAT1 and both converters read
' settingInfoAccessHelper, so it has to be set before they run.
Partial Public Class clsCommonLogic

#Region "クラスメンバ"
#End Region

    '---------------------------------------------------------------------------
#Region "クラスで使用する定数、列挙型"
#End Region

    '---------------------------------------------------------------------------
#Region "メソッド"
#Region "publicメソッド"
    ''' <summary>
    ''' コア観察のバイナリデータをCSVに変換する(T-502S用)
    ''' </summary>
    ''' <param name="data">バイナリデータ</param>
    ''' <param name="filePath">変換後のファイルパス</param>
    ''' <remarks></remarks>
    Public Sub convertInspectToCsv_t502s(ByVal data As Byte(), ByVal filePath As String)
        Dim analyzeInspect = New com_service.clsAnalyzeBinaryForInspect_t502s
        Dim inspectionData = New com_service.clsAnalyzeBinaryForInspect_t502s.clsInspectionDataInfo
        ' The byte order used to parse the buffer comes from the serial communication settings, so
        ' the same bytes give different values if that flag is wrong for the connected splicer.
        inspectionData = analyzeInspect.analyze(data, settingInfoAccessHelper.getSerialComSettingInfo.isLittleEndian)

        ' The file is opened with append set to False, so an existing report at filePath is
        ' overwritten. Using closes it even if parsing or a write throws partway, which can leave
        ' a partial file.
        Using sw As New System.IO.StreamWriter(filePath, False, System.Text.Encoding.GetEncoding("UTF-8"))
            '出力処理
            ' LED出力
            sw.WriteLine("LED,,,,,")
            ' Rows are padded with trailing commas to six fields, so sections with two, four or
            ' five values still line up as columns in a spreadsheet.
            sw.WriteLine(",X,Y,,,")
            ' With dcml 0 the raw value is not scaled, only zero-padded to three digits: led0 = 7
            ' gives "007". The labels 0, 320 and 1023 are literal text written as the first cell.
            sw.WriteLine("0," & Me.convertNumString(inspectionData.x.led0, 0, 3, False) & "," & Me.convertNumString(inspectionData.y.led0, 0, 3, False) & ",,,")
            sw.WriteLine("320," & Me.convertNumString(inspectionData.x.led1, 0, 3, False) & "," & Me.convertNumString(inspectionData.y.led1, 0, 3, False) & ",,,")
            sw.WriteLine("1023," & Me.convertNumString(inspectionData.x.led2, 0, 3, False) & "," & Me.convertNumString(inspectionData.y.led2, 0, 3, False) & ",,,")

            ' Bright (9 point)出力
            sw.WriteLine(",,,,,")
            ' Each section starts with an all-comma blank row and a title row.
            sw.WriteLine("Bright (9 point),,,,,")
            sw.WriteLine(",X,Y,,,")
            ' point_diff is written unscaled and padded to three digits, with the same X/Y column
            ' pair as the LED section.
            sw.WriteLine("Max-Min," & Me.convertNumString(inspectionData.x.point_diff, 0, 3, False) & "," & Me.convertNumString(inspectionData.y.point_diff, 0, 3, False) & ",,,")

            ' Fiber Angle出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Fiber Angle,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            ' dcml 2 divides by 100 and showSign adds "+" to non-negative values: 25 becomes 0.25,
            ' then "+0.25"; -5 becomes "-0.05".
            sw.WriteLine("L R," & Me.convertNumString(inspectionData.x.left_fiber_angle, 2, 4, True) & "," & Me.convertNumString(inspectionData.x.right_fiber_angle, 2, 4, True) & "," & Me.convertNumString(inspectionData.y.left_fiber_angle, 2, 4, True) & "," & Me.convertNumString(inspectionData.y.right_fiber_angle, 2, 4, True) & ",")
            ' Difference rows fill only the X(L) and Y(L) columns; the doubled commas leave the R
            ' columns empty.
            sw.WriteLine("L-R," & Me.convertNumString(inspectionData.x.angle_diff, 2, 4, True) & ",," & Me.convertNumString(inspectionData.y.angle_diff, 2, 4, True) & ",,")

            ' Origin Position出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Origin Position,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            ' fixedFloat 1 rounds to one decimal after scaling by 100: 567 gives 5.67, then 5.7,
            ' padded to four characters as "05.7". The "----" cells fill X(L) and Y(R); X(R) takes
            ' right_ms_io and Y(L) takes left_ms_io.
            sw.WriteLine("MS L R,----," & Me.convertNumString(inspectionData.x.right_ms_io, 2, 4, False, 1) & "," & Me.convertNumString(inspectionData.y.left_ms_io, 2, 4, False, 1) & ",----,")
            ' Width 5 pads the whole string, decimal point included: 1234 gives 12.34, rounded to
            ' 12.3, then "012.3".
            sw.WriteLine("V L R," & Me.convertNumString(inspectionData.x.left_fiber_center, 2, 5, False, 1) & "," & Me.convertNumString(inspectionData.x.right_fiber_center, 2, 5, False, 1) & "," & Me.convertNumString(inspectionData.y.left_fiber_center, 2, 5, False, 1) & "," & Me.convertNumString(inspectionData.y.right_fiber_center, 2, 5, False, 1) & ",")
            sw.WriteLine("|L-R|," & Me.convertNumString(inspectionData.x.center_diff, 2, 3, False, 1) & ",," & Me.convertNumString(inspectionData.y.center_diff, 2, 3, False, 1) & ",,")

            ' Image出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Image,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            ' Image values use the same scaling and rounding as Origin Position: two implied
            ' decimals, shown to one place.
            sw.WriteLine("B/W L R," & Me.convertNumString(inspectionData.x.left_after_io, 2, 4, False, 1) & "," & Me.convertNumString(inspectionData.x.right_after_io, 2, 4, False, 1) & "," & Me.convertNumString(inspectionData.y.left_after_io, 2, 4, False, 1) & "," & Me.convertNumString(inspectionData.y.right_after_io, 2, 4, False, 1) & ",")
            sw.WriteLine("L-R," & Me.convertNumString(inspectionData.x.after_io_diff, 2, 3, False, 1) & ",," & Me.convertNumString(inspectionData.y.after_io_diff, 2, 3, False, 1) & ",,")
            sw.WriteLine("B/B L R," & Me.convertNumString(inspectionData.x.left_bb, 2, 5, False, 1) & "," & Me.convertNumString(inspectionData.x.right_bb, 2, 5, False, 1) & "," & Me.convertNumString(inspectionData.y.left_bb, 2, 5, False, 1) & "," & Me.convertNumString(inspectionData.y.right_bb, 2, 5, False, 1) & ",")
            sw.WriteLine("L-R," & Me.convertNumString(inspectionData.x.bb_dif, 2, 3, False, 1) & ",," & Me.convertNumString(inspectionData.y.bb_dif, 2, 3, False, 1) & ",,")
            ' C.B.Lv. is an unscaled integer padded to three digits, filled only in the L columns.
            sw.WriteLine("C.B.Lv.," & Me.convertNumString(inspectionData.x.cblv, 0, 3, False) & ",," & Me.convertNumString(inspectionData.y.cblv, 0, 3, False) & ",,")
            sw.WriteLine("Diff.," & Me.convertNumString(inspectionData.x.left_sabun_0, 0, 3, False) & "," & Me.convertNumString(inspectionData.x.right_sabun_0, 0, 3, False) & "," & Me.convertNumString(inspectionData.y.left_sabun_0, 0, 3, False) & "," & Me.convertNumString(inspectionData.y.right_sabun_0, 0, 3, False) & ",")
            ' The second Diff. row has an empty label cell so its values sit under the first
            ' row's.
            sw.WriteLine("," & Me.convertNumString(inspectionData.x.left_sabun_1, 0, 3, False) & "," & Me.convertNumString(inspectionData.x.right_sabun_1, 0, 3, False) & "," & Me.convertNumString(inspectionData.y.left_sabun_1, 0, 3, False) & "," & Me.convertNumString(inspectionData.y.right_sabun_1, 0, 3, False) & ",")

            ' Clad Offset Measuring出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Clad Offset Measuring,,,,,")
            ' Average and deviation are written inside a labelled cell ("[Ave]:+0.12"), not as
            ' bare numbers, so the row cannot be parsed as plain numeric columns.
            sw.WriteLine("[X],[Ave]:" & Me.convertNumString(inspectionData.x.core_offset_data_ave, 2, 4, True) & ",[Std]:" & Me.convertNumString(inspectionData.x.core_offset_data_std, 2, 4, True) & ",,,")
            sw.WriteLine("[Y],[Ave]:" & Me.convertNumString(inspectionData.y.core_offset_data_ave, 2, 4, True) & ",[Std]:" & Me.convertNumString(inspectionData.y.core_offset_data_std, 2, 4, True) & ",,,")

            ' Information出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Information,,,,,")
            ' The version uses three implied decimals with no fixedFloat: 1203 gives "1.203"; 12
            ' gives "0.012".
            sw.WriteLine("Ver.," & Me.convertNumString(inspectionData.ver, 3, 5) & ",,,,")
            ' Pressure and temperature use plain ToString, so their format follows the current
            ' culture rather than convertNumString.
            sw.WriteLine("A-Pressure," & inspectionData.press.ToString() & " hPa,,,,")
            sw.WriteLine("Temperature," + String.Format("{0} ℃ / {1} F", inspectionData.temp.ToString(), common.modUtil.ConvertFahrenheit(inspectionData.temp)) + ",,,,")
            ' The stored year is an offset that gets 2000 added and is padded to four digits.
            ' Month, day, hour and minute are padded to two digits, so 5 becomes "05".
            sw.WriteLine("Date," & String.Format("{0}/{1}/{2} {3}:{4}", Me.convertNumString(inspectionData.longTime.year + 2000, 0, 4, False), Me.convertNumString(inspectionData.longTime.month, 0, 2, False), Me.convertNumString(inspectionData.longTime.day, 0, 2, False), Me.convertNumString(inspectionData.longTime.hour, 0, 2, False), Me.convertNumString(inspectionData.longTime.minute, 0, 2, False)) & ",,,,")
        End Using

    End Sub

    ''' <summary>
    ''' 放電観察のバイナリデータをCSVに変換する(融着接続機機種はZ-2CP用)
    ''' </summary>
    ''' <param name="data">バイナリデータ</param>
    ''' <param name="filePath">変換後のファイルパス</param>
    ''' <remarks>CSVファイルを作成します。</remarks>
    Public Sub convertInspectToCsv_z2cp(ByVal data As Byte(), ByVal filePath As String)
        Dim analyze = New com_service.clsAnalyzeBinaryForInspect_t72c
        Dim inspectionData = New com_service.clsAnalyzeBinaryForInspect_t72c.clsInspectionDataInfo
        ' The Z-2CP report uses the T-72C analyzer's analyze_z2cp entry point, with the same
        ' byte-order setting as the T-502S converter.
        inspectionData = analyze.analyze_z2cp(data, settingInfoAccessHelper.getSerialComSettingInfo.isLittleEndian)

        ' The layout matches the T-502S report, except for an added K section, an offset section
        ' titled Core instead of Clad, and a Fiber Data section after Information.
        Using sw As New System.IO.StreamWriter(filePath, False, System.Text.Encoding.GetEncoding("UTF-8"))
            '出力処理
            ' LED出力
            sw.WriteLine("LED,,,,,")
            sw.WriteLine(",X,Y,,,")
            sw.WriteLine("0," & convertNumString(inspectionData.x.led0, 0, 3, False) & "," & convertNumString(inspectionData.y.led0, 0, 3, False) & ",,,")
            sw.WriteLine("320," & convertNumString(inspectionData.x.led1, 0, 3, False) & "," & convertNumString(inspectionData.y.led1, 0, 3, False) & ",,,")
            sw.WriteLine("1023," & convertNumString(inspectionData.x.led2, 0, 3, False) & "," & convertNumString(inspectionData.y.led2, 0, 3, False) & ",,,")

            ' Bright (9 point)出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Bright (9 point),,,,,")
            sw.WriteLine(",X,Y,,,")
            sw.WriteLine("Max-Min," & convertNumString(inspectionData.x.point_diff, 0, 3, False) & "," & convertNumString(inspectionData.y.point_diff, 0, 3, False) & ",,,")

            ' Fiber Angle出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Fiber Angle,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            sw.WriteLine("L R," & convertNumString(inspectionData.x.left_fiber_angle, 2, 4, True) & "," & convertNumString(inspectionData.x.right_fiber_angle, 2, 4, True) & "," & convertNumString(inspectionData.y.left_fiber_angle, 2, 4, True) & "," & convertNumString(inspectionData.y.right_fiber_angle, 2, 4, True) & ",")
            sw.WriteLine("L-R," & convertNumString(inspectionData.x.angle_diff, 2, 4, True) & ",," & convertNumString(inspectionData.y.angle_diff, 2, 4, True) & ",,")

            ' Origin Position出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Origin Position,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            sw.WriteLine("MS L R,----," & convertNumString(inspectionData.x.right_ms_io, 2, 4, False, 1) & "," & convertNumString(inspectionData.y.left_ms_io, 2, 4, False, 1) & ",----,")
            sw.WriteLine("V L R," & convertNumString(inspectionData.x.left_fiber_center, 2, 5, False, 1) & "," & convertNumString(inspectionData.x.right_fiber_center, 2, 5, False, 1) & "," & convertNumString(inspectionData.y.left_fiber_center, 2, 5, False, 1) & "," & convertNumString(inspectionData.y.right_fiber_center, 2, 5, False, 1) & ",")
            sw.WriteLine("|L-R|," & convertNumString(inspectionData.x.center_diff, 2, 3, False, 1) & ",," & convertNumString(inspectionData.y.center_diff, 2, 3, False, 1) & ",,")

            ' Image出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Image,,,,,")
            sw.WriteLine(",X(L),X(R),Y(L),Y(R),")
            sw.WriteLine("B/W L R," & convertNumString(inspectionData.x.left_after_io, 2, 4, False, 1) & "," & convertNumString(inspectionData.x.right_after_io, 2, 4, False, 1) & "," & convertNumString(inspectionData.y.left_after_io, 2, 4, False, 1) & "," & convertNumString(inspectionData.y.right_after_io, 2, 4, False, 1) & ",")
            sw.WriteLine("L-R," & convertNumString(inspectionData.x.after_io_diff, 2, 3, False, 1) & ",," & convertNumString(inspectionData.y.after_io_diff, 2, 3, False, 1) & ",,")
            sw.WriteLine("B/B L R," & convertNumString(inspectionData.x.left_bb, 2, 5, False, 1) & "," & convertNumString(inspectionData.x.right_bb, 2, 5, False, 1) & "," & convertNumString(inspectionData.y.left_bb, 2, 5, False, 1) & "," & convertNumString(inspectionData.y.right_bb, 2, 5, False, 1) & ",")
            sw.WriteLine("L-R," & convertNumString(inspectionData.x.bb_dif, 2, 3, False, 1) & ",," & convertNumString(inspectionData.y.bb_dif, 2, 3, False, 1) & ",,")
            sw.WriteLine("C.B.Lv.," & convertNumString(inspectionData.x.cblv, 0, 3, False) & ",," & convertNumString(inspectionData.y.cblv, 0, 3, False) & ",,")
            sw.WriteLine("Diff.," & convertNumString(inspectionData.x.left_sabun_0, 0, 3, False) & "," & convertNumString(inspectionData.x.right_sabun_0, 0, 3, False) & "," & convertNumString(inspectionData.y.left_sabun_0, 0, 3, False) & "," & convertNumString(inspectionData.y.right_sabun_0, 0, 3, False) & ",")
            sw.WriteLine("," & convertNumString(inspectionData.x.left_sabun_1, 0, 3, False) & "," & convertNumString(inspectionData.x.right_sabun_1, 0, 3, False) & "," & convertNumString(inspectionData.y.left_sabun_1, 0, 3, False) & "," & convertNumString(inspectionData.y.right_sabun_1, 0, 3, False) & ",")

            ' K出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("K,,,,,")
            ' K values are unscaled, padded to two digits and signed: 3 gives "+03", -3 gives
            ' "-03". These rows carry no trailing padding commas, so they have five fields.
            sw.WriteLine("[X],[1]:" & convertNumString(inspectionData.x.valueK1, 0, 2, True) & ",[2]:" & convertNumString(inspectionData.x.valueK2, 0, 2, True) & _
                            ",[3]:" & convertNumString(inspectionData.x.valueK3, 0, 2, True) & ",[4]:" & convertNumString(inspectionData.x.valueK4, 0, 2, True) & _
                            ",[5]:" & convertNumString(inspectionData.x.valueK5, 0, 2, True))
            sw.WriteLine("[Y],[1]:" & convertNumString(inspectionData.y.valueK1, 0, 2, True) & ",[2]:" & convertNumString(inspectionData.y.valueK2, 0, 2, True) & _
                            ",[3]:" & convertNumString(inspectionData.y.valueK3, 0, 2, True) & ",[4]:" & convertNumString(inspectionData.y.valueK4, 0, 2, True) & _
                            ",[5]:" & convertNumString(inspectionData.y.valueK5, 0, 2, True))

            ' Core Offset Measuring出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Core Offset Measuring,,,,,")
            sw.WriteLine("[X],[Ave]:" & convertNumString(inspectionData.x.core_offset_data_ave, 2, 4, True) & ",[Std]:" & convertNumString(inspectionData.x.core_offset_data_std, 2, 4, True) & ",,,")
            sw.WriteLine("[Y],[Ave]:" & convertNumString(inspectionData.y.core_offset_data_ave, 2, 4, True) & ",[Std]:" & convertNumString(inspectionData.y.core_offset_data_std, 2, 4, True) & ",,,")

            ' Information出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Information,,,,,")
            ' This line joins strings with +, which gives the same result as & here because every
            ' operand is a String.
            sw.WriteLine("Ver.," + convertNumString(inspectionData.ver, 3, 5) + ",,,,")
            sw.WriteLine("A-Pressure," & inspectionData.press.ToString() & " hPa,,,,")
            sw.WriteLine("Temperature," + String.Format("{0} ℃ / {1} F", inspectionData.temp.ToString(), common.modUtil.ConvertFahrenheit(inspectionData.temp)) + ",,,,")
            sw.WriteLine("Date," & String.Format("{0}/{1}/{2} {3}:{4}", convertNumString(inspectionData.longTime.year + 2000, 0, 4, False), convertNumString(inspectionData.longTime.month, 0, 2, False), convertNumString(inspectionData.longTime.day, 0, 2, False), convertNumString(inspectionData.longTime.hour, 0, 2, False), convertNumString(inspectionData.longTime.minute, 0, 2, False)) & ",,,,")

            ' Fiber Data出力
            sw.WriteLine(",,,,,")
            sw.WriteLine("Fiber Data,,,,,")
            sw.WriteLine(",Wave,Core,Width,Height,")
            ' Fiber Data uses two implied decimals and the default rounding: 1234 gives "12.34"
            ' and 5 gives "0.05".
            sw.WriteLine("L," & convertNumString(inspectionData.detect_left.wave, 2, 4, False) & "," & convertNumString(inspectionData.detect_left.core, 2, 4, False) & "," & convertNumString(inspectionData.detect_left.width, 2, 4, False) & "," & convertNumString(inspectionData.detect_left.height, 2, 4, False) & ",")
            sw.WriteLine("R," & convertNumString(inspectionData.detect_right.wave, 2, 4, False) & "," & convertNumString(inspectionData.detect_right.core, 2, 4, False) & "," & convertNumString(inspectionData.detect_right.width, 2, 4, False) & "," & convertNumString(inspectionData.detect_right.height, 2, 4, False) & ",")

        End Using

    End Sub

    ''' <summary>
    ''' 数値を文字列に変換する
    ''' </summary>
    ''' <param name="val">変換する数値</param>
    ''' <param name="dcml"></param>
    ''' <param name="fixed">桁数</param>
    ''' <param name="showSign">符号表示フラグ</param>
    ''' <param name="spaceFlg">スペースの有無</param>
    ''' <returns>数値を表わす文字列</returns>
    Private Function convertNumString(ByVal val As Double, ByVal dcml As Integer, _
                                    Optional ByVal fixed As Integer = 0, _
                                    Optional ByVal showSign As Boolean = False, _
                                    Optional ByVal fixedFloat As Integer = -1,
                                    Optional ByVal spaceFlg As Boolean = True) As String

        ' The absolute value is formatted and padded first, and the sign is prefixed afterwards,
        ' so the width in fixed never counts the sign: -7 with fixed 3 gives "-007".
        Dim v As Double
        Dim retStr As String = ""
        Dim absStr As String = ""

        v = Math.Abs(val)
        If dcml <= 0 Then
            ' With no implied decimals the double's default ToString is used, which follows the
            ' current culture. Padding only adds zeros, so values longer than fixed are not cut.
            absStr = v.ToString().PadLeft(fixed, "0"c)
        Else
            Dim tmp = Math.Pow(10, dcml)
            Dim digit = dcml
            ' fixedFloat overrides the displayed decimal count only when positive; the default -1
            ' and 0 both keep dcml places.
            If 0 < fixedFloat Then
                digit = fixedFloat
            End If

            Dim tmpVal = v / tmp
            ' Math.Round defaults to round-half-to-even, so 12.25 rounded to one place gives 12.2,
            ' not 12.3.
            tmpVal = Math.Round(tmpVal, digit)

            ' Formats for one to three places force that many decimals plus one optional digit,
            ' which stays empty because the value is already rounded. Other counts fall back to
            ' ToString, which drops trailing zeros.
            Select Case digit
                Case 1
                    absStr = tmpVal.ToString("0.0#")
                Case 2
                    absStr = tmpVal.ToString("0.00#")
                Case 3
                    absStr = tmpVal.ToString("0.000#")
                Case Else
                    absStr = tmpVal.ToString()
            End Select
            absStr = absStr.PadLeft(fixed, "0"c)
        End If

        ' The sign test uses the original val, so a small negative input that rounds to zero still
        ' prints "-": -1 with dcml 2 and fixedFloat 1 gives "-00.0" at width 4.
        If val < 0 Then
            retStr = String.Format("-{0}", absStr)
        Else
            retStr = String.Format("{0}{1}", IIf(showSign, "+", ""), absStr)
        End If
        Return retStr
    End Function

    ''' <summary>
    ''' テキストで受信したコマンドの実行結果を判定する
    ''' </summary>
    ''' <param name="sendCommand">送信コマンド</param>
    ''' <param name="commandResult">コマンド実行結果</param>
    ''' <returns>True:コマンド実行結果成功 False:コマンド実行結果失敗</returns>
    Public Function checkTextReceiveCommandResult(ByVal sendCommand As String, ByVal commandResult As String) As Boolean
        ' Replies count as successful by default. Only the two listed command strings are
        ' examined; any other command returns True whatever the reply.
        Dim retVal = True

        '受信結果確認
        If sendCommand = "AA101000" OrElse sendCommand = "AA101002" Then
            ' Without Multiline, the reply must start with AA10E01 and hold no line break except a
            ' final one. A null reply makes Regex.IsMatch throw ArgumentNullException.
            If System.Text.RegularExpressions.Regex.IsMatch(commandResult, "^AA10E01.*$") Then
                retVal = False
            End If
        End If

        Return retVal
    End Function


    ''' <summary>
    ''' ファイバ位置、指定ファイバ位置、軸合わせを実行時にエラー発生か判定する
    ''' </summary>
    ''' <param name="errorCode">エラーコード</param>
    ''' <returns>判定結果</returns>
    Public Function checkErrorCodeForAT1(ByVal errorCode As String) As Boolean
        Dim retVal = False
        ' Convert.ToInt32 throws FormatException on non-numeric text and turns Nothing into 0,
        ' which matches no range and so returns False.
        Dim errCode = Convert.ToInt32(errorCode)
        Dim logic = New clsFusionSplicerTypeLogic

        ' Single-core models count codes 1471–1493 or 1996–1998 inclusive as errors; 1480 gives
        ' True and 1995 gives False. The empty If branch falls through to set True.
        If logic.isMultiCoreFusionSplicer(Me.settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = False Then
            If 1471 <= errCode AndAlso errCode <= 1493 Then
            ElseIf (1996 <= errCode AndAlso errCode <= 1998) = False Then
                Return retVal
            End If

            retVal = True
        Else
            ' マルチコア仕様
            If 103 <= errCode AndAlso errCode <= 113 Then
            Else
                Return retVal
            End If

            retVal = True
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' ドライバをUSB1.1ドライバを使用するかチェックする
    ''' </summary>
    ''' <returns>チェック結果</returns>
    ''' <remarks></remarks>
    Public Function checkUsbVer11() As Boolean
        Dim ret As Boolean = False

        ' The device name and both numeric arguments are fixed here. The library's answer is
        ' returned unchanged, and Using disposes the helper afterwards.
        Using usbInfo As New UsbInfoLib.UsbInfo()
            ret = usbInfo.CheckUsbVer11Device("USB Composite Device", 7000UI, 272UI)
        End Using

        Return ret
    End Function


    ''' <summary>
    ''' タイムスタンプを比較する
    ''' </summary>
    ''' <param name="e">e</param>
    ''' <returns>比較結果(0:等しい、1:aがbより大きい、-1: aがbより小さい)</returns>
    Public Function sortDateTime(ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) As Integer
        ' Only the comparison result is returned; the caller must copy it into e.SortResult and
        ' set e.Handled for the grid to use it.
        Dim ret As Integer = 0

        Try
            ' a,b切り分け
            Dim a As DateTime = CDate(e.CellValue1)
            Dim b As DateTime = CDate(e.CellValue2)

            If a > b Then
                ret = 1
            ElseIf a < b Then
                ret = -1
            Else
                ret = 0
            End If

        Catch ex As Exception
            Throw ex
        End Try

        Return ret
    End Function


    ''' <summary>
    ''' コマンド通信の結果を確認する
    ''' </summary>
    ''' <param name="result">コマンド実行結果</param>
    Public Sub checkSerialComResult(ByVal result As com_service.clsCmdResInfo)

        ' Acts as a guard after each serial command: OK returns silently, and every other result
        ' raises clsMainteAppException with a resource message.
        If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.OK Then
            Return
        End If

        If result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.FUSION_SPLICER_STATUS_BUSY Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY)
        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.SERIAL_COM_IO_ERROR Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_IO_ERROR)
        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.SERIAL_COM_TIMEOUT Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_TIMEOUT)
        ElseIf result.result = com_service.clsCmdResInfo.E_CMD_RES_INFO.COM_FILE_NOT_FOUND Then
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_FILE_NOT_FOUND)
        Else
            ' Result values not listed above fall back to the generic serial communication
            ' message.
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM)
        End If

    End Sub

    ''' <summary>
    ''' ファイルの圧縮を実施する。
    ''' </summary>
    ''' <param name="filePaths">対象のファイルパス</param>
    ''' <param name="zipPath">圧縮後のファイルパス</param>
    ''' <remarks></remarks>
    Public Sub archiveFile(ByVal filePaths As String(), ByVal zipPath As String)
        ' AddFiles is called with an empty directory path, so every file goes into the archive
        ' root without its folder path.
        Using zip = New Ionic.Zip.ZipFile
            '日本語のファイル名が文字化けしないようにする
            zip.UseUnicodeAsNecessary = True
            '圧縮率を最大にする
            zip.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
            'ZIPに追加する
            zip.AddFiles(filePaths, "")
            'ZIPファイルを書き込む
            zip.Save(zipPath)
        End Using

    End Sub
#End Region

#Region "privateメソッド"
#End Region
#End Region
End Class
