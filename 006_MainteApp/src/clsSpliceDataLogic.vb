Imports remote_service
Imports com_service
Imports System.IO
Imports System.Text
Imports Ionic.Zip
Imports common.modUtil

''' <summary>
''' Turns parsed splice records from three splicer families into display rows and CSV files.
''' Building the Plus list, building the Mass list and the S/N export all read the connected
''' splicer's settings or send it commands.
''' </summary>
Public Class clsSpliceDataLogic

    '----------------
    '--メンバ変数-----
    '----------------
    Protected settingInfoAccessHelper As New clsSettingInfoAccessHelper

    ''' <summary>
    ''' Created once per instance and used only by getFiberLossList, where isSmallFusionSplicer
    ''' picks between a scaled whole-number gap and a one-decimal gap for every fiber of a Mass
    ''' record.
    ''' </summary>
    Private fusionSplicerTypeLogic As New clsFusionSplicerTypeLogic
    ''' <summary>
    ''' Twelve is both the size of the default per-fiber array and the per-group column count when
    ''' no record supplies a fiberNum.
    ''' </summary>
    Private Const FIBER_LOSS_MAX As Integer = 12

    '-------------------------------------------------------------------------------
    ' 機能      : 表示情報作成
    ' 
    ' 返り値    : 表示項目を格納したクラス
    '
    ' 機能説明  : クラスを返す
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Function getDisplayInfo(data As List(Of clsAnalyzeBinaryForSplicedataBin.clsSplicedataBinInfo), languageCode As String) As List(Of spliceDataDisplayInfo)
        ' Rows are added in the same order as data, so row i of the result always describes
        ' data(i), and the padded dataNo of row i is i + 1.
        Dim displayInfoList As New List(Of spliceDataDisplayInfo)

        Dim i As Integer
        ' An empty data list returns an empty list; data itself must not be Nothing.
        For i = 0 To data.Count - 1 Step 1
            ' A new row is created for each record, so every string starts empty and nothing
            ' carries over from the previous record; any field this loop leaves unset stays empty.
            Dim displayInfo As New spliceDataDisplayInfo

            ' Numbering follows list position, not any number stored in the record, so the first
            ' record is "0001". PadLeft never truncates, so record 10000 shows five digits.
            displayInfo.dataNo = (i + 1).ToString.PadLeft(4, "0")

            ' The year is padded to two digits and prefixed with "20". Year 5, month 3, day 7
            ' gives "2005/03/07" for zh and ja, and "07/03/2005" for every other code, including
            ' Nothing.
            If languageCode = "zh" OrElse languageCode = "ja" Then
                ' The year field is taken as a two-digit count and "20" is put in front, so a
                ' stored year of 123 would give "20123", because PadLeft only pads and never
                ' trims.
                displayInfo.dateString = "20" + data(i).year.ToString.PadLeft(2, "0") + "/" + _
                                                data(i).month.ToString.PadLeft(2, "0") + "/" + _
                                                data(i).day.ToString.PadLeft(2, "0")
            Else
                ' Day first, then month, then the year with "20" inserted after the second slash;
                ' the separator is a slash whatever the language code is.
                displayInfo.dateString = data(i).day.ToString.PadLeft(2, "0") + "/" + _
                                               data(i).month.ToString.PadLeft(2, "0") + "/20" + _
                                               data(i).year.ToString.PadLeft(2, "0")
            End If

            ' Hour and minute are padded to two digits and seconds are dropped, so 9 and 5 give
            ' "09:05".
            displayInfo.timeString = data(i).hour.ToString.PadLeft(2, "0") + ":" + _
                                            data(i).min.ToString.PadLeft(2, "0")

            ' An unknown adjust_type shows six dashes, unlike the four dashes used for missing
            ' measurements.
            displayInfo.alignMethod = getAlignMethod(data(i).adjust_type)
            ' splice_type is copied as stored with no lookup, and it ends up in the column the CSV
            ' header calls Fiber.
            displayInfo.fiber = data(i).splice_type
            ' memo is copied raw here; only the CSV writer later passes it through CsvFieldCheck.
            displayInfo.memo = data(i).memo
            ' arc_count uses the default ToString of its type with no fixed decimals, unlike the
            ' F1 and F3 fields that follow, and it is dashed only when status is 0.
            displayInfo.arcCount = data(i).arc_count.ToString()
            ' F1 keeps one decimal, so a cut angle of 0.34 shows as "0.3"; setHyphen may still
            ' replace this text with dashes.
            displayInfo.cutL = data(i).angle_left.ToString("F1")
            displayInfo.cutR = data(i).angle_right.ToString("F1")
            ' offset survives the deform branch of setHyphen but is dashed for status 0 and for
            ' adjust_type 2.
            displayInfo.offset = data(i).align.ToString("F1")
            ' deform is formatted here even though setHyphen dashes it for status 0, adjust_type
            ' 2, or a stored deform of -0.01.
            displayInfo.deform = data(i).deform.ToString("F1")
            displayInfo.ectL = data(i).eccentric_left.ToString("F1")
            displayInfo.ectR = data(i).eccentric_right.ToString("F1")
            ' Loss keeps three decimals, so 0.02 gives "0.020"; the other measurements keep one
            ' decimal.
            displayInfo.estimationLoss = data(i).loss.ToString("F3")
            ' core_offset is dashed by every branch of setHyphen, so it shows a number only when
            ' none of the three conditions there holds.
            displayInfo.coreOffset = data(i).core_offset.ToString("F1")

            ' This must follow the formatting above, because it overwrites the formatted strings
            ' with dashes.
            displayInfo = setHyphen(data(i), displayInfo)

            ' The instance returned by setHyphen is the one added, so any dashes it wrote are part
            ' of the stored row.
            displayInfoList.Add(displayInfo)
        Next

        ' Assigning to the function name sets the return value; an input with no records returns
        ' the empty list created above.
        getDisplayInfo = displayInfoList
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 表示情報作成
    ' 
    ' 返り値    : 表示項目を格納したクラス
    '
    ' 機能説明  : クラスを返す
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Function getDisplayInfoForMass(data As List(Of clsAnalyzeBinaryForSplicedataBinMass.clsSplicedataBinInfo), languageCode As String) As List(Of spliceDataDisplayInfoForMass)
        ' Each input record gives exactly one output row, in input order.
        Dim displayInfoList As New List(Of spliceDataDisplayInfoForMass)

        Dim i As Integer
        ' data must not be Nothing; an empty list leaves the loop untouched and returns an empty
        ' list.
        For i = 0 To data.Count - 1 Step 1
            ' The row's constructor allocates twelve fiberLossList slots that are all Nothing;
            ' getFiberLossList replaces that array further down before anything writes to its
            ' elements.
            Dim displayInfo As New spliceDataDisplayInfoForMass

            ' Numbering follows list position here too, so the third record becomes "0003"
            ' whatever data number the record itself holds.
            displayInfo.dataNo = (i + 1).ToString.PadLeft(4, "0")

            '大容量融着機ではfiberターム割り当て
            displayInfo.fiber = data(i).splice_name

            ' The same date rule as getDisplayInfo: zh and ja put the year first with "20" in
            ' front, and every other code, including Nothing, puts the day first.
            If languageCode = "zh" OrElse languageCode = "ja" Then
                displayInfo.dateString = "20" + data(i).year.ToString.PadLeft(2, "0") + "/" + _
                                                data(i).month.ToString.PadLeft(2, "0") + "/" + _
                                                data(i).day.ToString.PadLeft(2, "0")
            Else
                displayInfo.dateString = data(i).day.ToString.PadLeft(2, "0") + "/" + _
                                               data(i).month.ToString.PadLeft(2, "0") + "/20" + _
                                               data(i).year.ToString.PadLeft(2, "0")
            End If

            ' Seconds are dropped, so two records a few seconds apart in the same minute show the
            ' same timeString.
            displayInfo.timeString = data(i).hour.ToString.PadLeft(2, "0") + ":" + _
                                            data(i).min.ToString.PadLeft(2, "0")

            ' memo is stored unchanged; escaping happens only when outputCsvFileForMass writes it.
            displayInfo.memo = data(i).memo

            '大容量融着機ではirregular表示追加
            displayInfo.irregularLeft = data(i).irregular_left.ToString.PadLeft(3, "0")
            ' Both irregular values pad to three digits, so 7 becomes "007". Longer values keep
            ' all their digits.
            displayInfo.irregularRight = data(i).irregular_right.ToString.PadLeft(3, "0")

            'fiber_loss取り込み変更
            displayInfo.fiberNum = data(i).fiber_num
            ' This must run before setHyphenForMass, which writes dashes into every element of
            ' fiberLossList. The default array holds only Nothing entries. The returned length
            ' follows fib_loss, not FIBER_LOSS_MAX.
            displayInfo.fiberLossList = getFiberLossList(data(i).fib_loss)

            ' Only status 0 changes anything here, and then only the per-fiber values; the date,
            ' memo, irregular values and fiberNum stay as set above.
            displayInfo = setHyphenForMass(data(i), displayInfo)

            ' The row keeps a reference to the fiberLoss array built for this record, so later
            ' dashing and the CSV export both read that same array.
            displayInfoList.Add(displayInfo)
        Next

        ' Assigning to the function name sets the returned list.
        getDisplayInfoForMass = displayInfoList
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : 表示情報作成(Z1C,Z1Plus用)
    ' 
    ' 返り値    : 表示項目を格納したクラス
    '
    ' 機能説明  : クラスを返す
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Function getDisplayInfoForPlus(data As List(Of clsAnalyzeBinaryForSplicedataBinPlus.clsSplicedataBinInfo), languageCode As String) As List(Of spliceDataDisplayInfoForPlus)
        ' getTemperatureUnit runs before the loop even when data is empty, so building an empty
        ' list still sends one command to the connected splicer.
        Dim displayInfoList As New List(Of spliceDataDisplayInfoForPlus)
        ' The unit is queried once before the loop and reused, so every record in the returned
        ' list carries the same unit.
        Dim temperatureUnit = getTemperatureUnit()

        Dim i As Integer
        ' data must not be Nothing; each record yields one row in input order.
        For i = 0 To data.Count - 1 Step 1
            ' Unlike the other two builders, this row type has no padded position string; the
            ' record's own data_no is copied as an integer at the end of the loop.
            Dim displayInfo As New spliceDataDisplayInfoForPlus

            ' The date rule is the same as in getDisplayInfo. This list has no sequential dataNo
            ' string; data_no is copied from the record further down.
            If languageCode = "zh" OrElse languageCode = "ja" Then
                displayInfo.dateString = "20" + data(i).year.ToString.PadLeft(2, "0") + "/" + _
                                                data(i).month.ToString.PadLeft(2, "0") + "/" + _
                                                data(i).day.ToString.PadLeft(2, "0")
            Else
                displayInfo.dateString = data(i).day.ToString.PadLeft(2, "0") + "/" + _
                                               data(i).month.ToString.PadLeft(2, "0") + "/20" + _
                                               data(i).year.ToString.PadLeft(2, "0")
            End If

            displayInfo.timeString = data(i).hour.ToString.PadLeft(2, "0") + ":" + _
                                            data(i).min.ToString.PadLeft(2, "0")

            ' arc_count uses the default ToString; setHyphenForPlus replaces it with dashes when
            ' status is 0.
            displayInfo.arc_count = data(i).arc_count.ToString()

            ' name starts as the stored text. For a format_ver other than 255 it then goes through
            ' name_auto_add_detect, which changes only a name equal to AUTO in any letter case.
            displayInfo.name = data(i).name
            'v3.820.8108 Z1Plus 自動Det追記対応
            If data(i).format_ver <> 255 Then
                ' With detect_l and detect_r both 1, a name of "Auto" becomes "Auto:SMF"; other
                ' names come back unchanged.
                displayInfo.name = name_auto_add_detect(data(i).name, data(i).detect_l, data(i).detect_r)
            End If

            ' Angles, offsets and concentricity pass through ToHalfAdjust with one digit before F1
            ' formatting. estimated_loss goes straight to three decimals.
            displayInfo.cleave_angle_left = ToHalfAdjust(data(i).cleave_angle_left, 1).ToString("F1")
            ' Each side of the cleave angle is rounded and formatted on its own, so left and right
            ' can differ in the last shown digit.
            displayInfo.cleave_angle_right = ToHalfAdjust(data(i).cleave_angle_right, 1).ToString("F1")
            displayInfo.fiber_offset = ToHalfAdjust(data(i).fiber_offset, 1).ToString("F1")
            displayInfo.core_angle = ToHalfAdjust(data(i).core_angle, 1).ToString("F1")
            displayInfo.concentricity_left = ToHalfAdjust(data(i).concentricity_left, 1).ToString("F1")
            displayInfo.concentricity_right = ToHalfAdjust(data(i).concentricity_right, 1).ToString("F1")
            ' estimated_loss goes through F3 alone, so 0.0123 shows as "0.012"; it is dashed only
            ' when status is 0.
            displayInfo.estimated_loss = data(i).estimated_loss.ToString("F3")
            displayInfo.core_offset = ToHalfAdjust(data(i).core_offset, 1).ToString("F1")
            ' memo is copied raw; outputCsvFileForPlus passes it through CsvFieldCheck when
            ' writing.
            displayInfo.memo = data(i).memo
            ' Codes 0 to 2 become localized text and any other code shows "----", even when status
            ' is nonzero.
            displayInfo.splice_method = getSpliceMethodPlus(data(i).splice_method)

            ' The same unit value is written onto every row next to the temperature text it
            ' governs.
            displayInfo.temperatureUnit = temperatureUnit

            ' Unit 0 sends the reading through ConvertCelsius; any other unit shows the raw value
            ' as text.
            If temperatureUnit = 0 Then
                ' ConvertCelsius gets the raw reading and its return value is stored as the
                ' display text.
                displayInfo.temperature = ConvertCelsius(data(i).temperature)
            Else
                ' Any unit other than 0 stores the raw reading as plain text with no scaling.
                displayInfo.temperature = data(i).temperature.ToString()
            End If

            ' air_pressure uses the default ToString and is never dashed by setHyphenForPlus.
            displayInfo.air_pressure = data(i).air_pressure.ToString()
            ' 0 gives "DC", 1 gives "AC", and any other code gives "----".
            displayInfo.power_supply = getPowerSupplyPlus(data(i).power_supply)
            ' The two before values share the dashing rule of fiber_offset: dashed for status 0
            ' and for align_method 2.
            displayInfo.fiber_offset_before = ToHalfAdjust(data(i).fiber_offset_before, 1).ToString("F1")
            displayInfo.core_angle_before = ToHalfAdjust(data(i).core_angle_before, 1).ToString("F1")
            ' Every err_info code yields a resource string; unknown codes get the same text as
            ' code 0.
            displayInfo.err_info = getErrInfoPlus(data(i).err_info)

            ' This runs after all formatting so the dashes overwrite formatted numbers. The
            ' integer fields copied below are never touched by it.
            displayInfo = setHyphenForPlus(data(i), displayInfo)

            ' These raw integers are kept beside the formatted date and time strings.
            ' setHyphenForPlus never changes them.
            displayInfo.data_no = data(i).data_no
            displayInfo.year = data(i).year
            displayInfo.month = data(i).month
            displayInfo.day = data(i).day
            displayInfo.hour = data(i).hour
            displayInfo.min = data(i).min
            ' sec is kept here although timeString drops it, so seconds remain available on the
            ' row as an integer.
            displayInfo.sec = data(i).sec

            ' The row is added after setHyphenForPlus and the integer copies, so it is complete at
            ' this point.
            displayInfoList.Add(displayInfo)
        Next

        ' Returns the list directly, unlike the other two builders, which assign to the function
        ' name; either way the caller receives the filled list.
        Return displayInfoList
    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : CSVファイル作成(S,C機種)
    ' 
    ' 返り値    : 無し
    '
    ' 機能説明  : 
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Sub outputCsvFile(filePath As String, displayInfo As List(Of spliceDataDisplayInfo), Optional isSn As Boolean = False)

        ' The False argument replaces any existing file rather than appending. The UTF-8 encoding
        ' obtained here writes a byte order mark at the start.
        Dim enc As Encoding = Encoding.GetEncoding("UTF-8")
        ' A new clsCommonLogic is created for each export and used only for CsvFieldCheck on the
        ' text columns.
        Dim commonLogic As New clsCommonLogic

        ' The Using block disposes the writer, which flushes and closes the file even when a write
        ' throws; an error opening filePath reaches the caller before anything is written.
        Using writer As New StreamWriter(filePath, False, enc)
            ' With isSn, the header and every row gain a leading S/N column. The serial comes from
            ' the splicer connected at write time, is read again for each row, and is written
            ' without CsvFieldCheck.
            If isSn = True Then
                ' Write has no line break, so "S/N" and its comma share the header line that
                ' WriteLine finishes next.
                writer.Write("S/N" + ",")
            End If

            ' Fifteen names in a fixed order; each row written below must supply the same fifteen
            ' fields in this order, plus the S/N field when isSn is set.
            writer.WriteLine("Data No." + "," + _
                             "Date" + "," + _
                             "Time" + "," + _
                             "Align Method" + "," + _
                             "Fiber" + "," + _
                             "Memo" + "," + _
                             "Cut(L)" + "," + _
                             "Cut(R)" + "," + _
                             "Offset" + "," + _
                             "Deform" + "," + _
                             "Ect(L)" + "," + _
                             "Ect(R)" + "," + _
                             "Core Offset" + "," + _
                             "Arc Count" + "," + _
                             "Estimation Loss")

            Dim i As Integer
            ' An empty displayInfo leaves the file with the header line alone.
            For i = 0 To displayInfo.Count - 1 Step 1

                If isSn = True Then
                    ' The serial is written without a line break, so it becomes the first field of
                    ' the row written next.
                    writer.Write(settingInfoAccessHelper.getConnectedFusionSplicerInfo().serialNo + ",")
                End If

                ' Only alignMethod, fiber and memo pass through CsvFieldCheck; the other fields
                ' are formatted numbers or dashes. The 15 fields must stay in the header's order.
                writer.WriteLine(displayInfo(i).dataNo + "," + _
                                 displayInfo(i).dateString + "," + _
                                 displayInfo(i).timeString + "," + _
                                 commonLogic.CsvFieldCheck(displayInfo(i).alignMethod) + "," + _
                                 commonLogic.CsvFieldCheck(displayInfo(i).fiber) + "," + _
                                 commonLogic.CsvFieldCheck(displayInfo(i).memo) + "," + _
                                 displayInfo(i).cutL + "," + _
                                 displayInfo(i).cutR + "," + _
                                 displayInfo(i).offset + "," + _
                                 displayInfo(i).deform + "," + _
                                 displayInfo(i).ectL + "," + _
                                 displayInfo(i).ectR + "," + _
                                 displayInfo(i).coreOffset + "," + _
                                 displayInfo(i).arcCount + "," + _
                                 displayInfo(i).estimationLoss)
            Next
        End Using

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : CSVファイル作成(Z1C,Z1Plus用)
    ' 
    ' 返り値    : 無し
    '
    ' 機能説明  : 
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Sub outputCsvFileForZ1CPlus(filePath As String, displayInfo As List(Of spliceDataDisplayInfoForPlus))

        ' Like the other exports, this replaces any file at filePath.
        Dim enc As Encoding = Encoding.GetEncoding("UTF-8")
        Dim commonLogic As New clsCommonLogic

        ' The writer is disposed at End Using, which flushes the text and closes the file.
        Using writer As New StreamWriter(filePath, False, enc)
            ' This export has nine columns and no S/N option. name fills the Fiber column.
            writer.WriteLine("Date" + "," + _
                             "Time" + "," + _
                             "Fiber" + "," + _
                             "Memo" + "," + _
                             "Cut(L)" + "," + _
                             "Cut(R)" + "," + _
                             "Offset" + "," + _
                             "Arc Count" + "," + _
                             "Estimation Loss")

            Dim i As Integer
            ' An empty list produces a file holding only the header line.
            For i = 0 To displayInfo.Count - 1 Step 1

                ' dataNo is not part of the Plus row type, so this file has no data number column
                ' and starts with the date.
                writer.WriteLine(displayInfo(i).dateString + "," + _
                                 displayInfo(i).timeString + "," + _
                                 commonLogic.CsvFieldCheck(displayInfo(i).name) + "," + _
                                 commonLogic.CsvFieldCheck(displayInfo(i).memo) + "," + _
                                 displayInfo(i).cleave_angle_left + "," + _
                                 displayInfo(i).cleave_angle_right + "," + _
                                 displayInfo(i).fiber_offset + "," + _
                                 displayInfo(i).arc_count + "," + _
                                 displayInfo(i).estimated_loss)
            Next
        End Using

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : CSVファイル作成
    ' 
    ' 返り値    : 無し
    '
    ' 機能説明  : 
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Sub outputCsvFileForMass(filePath As String, displayInfo As List(Of spliceDataDisplayInfoForMass))

        ' The encoding matches the other exports, so all four CSV files are written the same way.
        Dim enc As Encoding = Encoding.GetEncoding("UTF-8")
        Dim header As String
        Dim commonLogic As New clsCommonLogic
        ' fiber_num ends up as the widest fiberNum among all rows and fixes the column count for
        ' the whole file.
        Dim fiber_num As Integer = 0
        'v3.820.5107 Offset1からOffset8対応
        For Each info As spliceDataDisplayInfoForMass In displayInfo
            ' A file with rows of 1, 4 and 12 fibers gets twelve columns per group. Rows with
            ' fiberNum 0 add nothing, and if every row has 0 the fallback below gives twelve
            ' columns that stay empty in every row.
            If fiber_num < info.fiberNum Then
                fiber_num = info.fiberNum
            End If
        Next
        '空ファイル出力の場合、FIBER_LOSS_MAXまでの項目をfiber_num=FIBER_LOSS_MAXとして出力する。
        If fiber_num = 0 Then
            ' With no rows at all, the file has the full twelve-column header and nothing else.
            fiber_num = FIBER_LOSS_MAX
        End If
        ' The header has 5 fixed columns, then five groups of fiber_num columns, then 2 irregular
        ' columns. With fiber_num 12 that is 67 columns, and each row below must produce the same
        ' count.
        header = "Data No." + "," + _
                    "Date" + "," + _
                    "Time" + "," + _
                    "Fiber" + "," + _
                    "Memo"
        ' Each group lists all fibers before the next group starts: Offset1 to Offset12, then
        ' CutL1 to CutL12, and so on. Row fields follow the same grouping.
        For ii As Integer = 1 To fiber_num
            ' The & operator turns ii into text, so the first name is "Offset1", with no padding.
            header += ",Offset" & ii
        Next
        For ii As Integer = 1 To fiber_num
            header += ",CutL" & ii
        Next
        For ii As Integer = 1 To fiber_num
            header += ",CutR" & ii
        Next
        For ii As Integer = 1 To fiber_num
            header += ",Gap" & ii
        Next
        For ii As Integer = 1 To fiber_num
            header += ",Loss" & ii
        Next
        ' The two irregular columns always close the header, whatever fiber_num is.
        header += ",IrregularL" + "," + _
                    "IrregularR"

        ' Any file at filePath is replaced; the header is fully built before the file is opened.
        Using writer As New StreamWriter(filePath, False, enc)
            writer.WriteLine(header)

            Dim iii As Integer
            ' iii indexes rows, while ii below indexes fiber columns within one row.
            For iii = 0 To displayInfo.Count - 1 Step 1
                ' The five group strings start empty for each row and are joined in group order
                ' when the row is written.
                Dim line_offset As String = ""
                Dim line_cutL As String = ""
                Dim line_cutR As String = ""
                Dim line_gap As String = ""
                Dim line_loss As String = ""
                ' ii covers every column of the widest row: with fiberNum 4 and fiber_num 12,
                ' indices 0 to 3 write values and 4 to 11 write bare commas.
                For ii = 0 To fiber_num - 1
                    ' A record writes values only for its own first fiberNum fibers, so
                    ' fiberLossList must hold at least fiberNum entries. Every field, filled or
                    ' empty, ends with a comma, so line_loss already supplies the separator before
                    ' the irregular columns.
                    If displayInfo(iii).fiberNum > ii Then
                        ' All five values for fiber ii come from the same fiberLoss entry, which
                        ' is either formatted numbers or dashes set by setHyphenForMass.
                        line_offset += displayInfo(iii).fiberLossList(ii).offset + ","
                        line_cutL += displayInfo(iii).fiberLossList(ii).cutL + ","
                        line_cutR += displayInfo(iii).fiberLossList(ii).cutR + ","
                        line_gap += displayInfo(iii).fiberLossList(ii).gap + ","
                        line_loss += displayInfo(iii).fiberLossList(ii).loss + ","
                    Else
                        ' Empty fields keep the columns aligned for rows with fewer fibers than
                        ' the widest row.
                        line_offset += ","
                        line_cutL += ","
                        line_cutR += ","
                        line_gap += ","
                        line_loss += ","
                    End If
                Next

                'v3.810.4902 Irregurarはシングルモード融着の場合のみ表示
                Dim line_irregularL As String = ""
                Dim line_irregularR As String = ""
                ' Records with fiberNum 1 leave both irregular fields empty; all others write the
                ' padded values. The comma between the two irregular fields is written either way,
                ' so the column count stays fixed.
                If displayInfo(iii).fiberNum <> 1 Then
                    ' The irregular text is already padded to three digits when the row was built,
                    ' so 7 is written as "007".
                    line_irregularL = displayInfo(iii).irregularLeft
                    line_irregularR = displayInfo(iii).irregularRight
                End If
                ' Only fiber and memo are escaped; dataNo, date and time come from padded numbers
                ' and need no CsvFieldCheck.
                writer.WriteLine(displayInfo(iii).dataNo + "," + _
                                 displayInfo(iii).dateString + "," + _
                                 displayInfo(iii).timeString + "," + _
                                 commonLogic.CsvFieldCheck(displayInfo(iii).fiber) + "," + _
                                 commonLogic.CsvFieldCheck(displayInfo(iii).memo) + "," + _
                                 line_offset + _
                                 line_cutL + _
                                 line_cutR + _
                                 line_gap + _
                                 line_loss + _
                                 line_irregularL + "," + _
                                 line_irregularR)
            Next
        End Using

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : CSVファイル作成
    ' 
    ' 返り値    : 無し
    '
    ' 機能説明  : 
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Public Sub outputCsvFileForPlus(filePath As String, displayInfo As List(Of spliceDataDisplayInfoForPlus), Optional isSn As Boolean = False)

        ' Same encoding as the other exports; any file at filePath is replaced.
        Dim enc As Encoding = Encoding.GetEncoding("UTF-8")
        Dim commonLogic As New clsCommonLogic

        ' The writer is disposed at End Using, so the file is flushed and closed even if a write
        ' throws.
        Using writer As New StreamWriter(filePath, False, enc)
            ' When isSn is set, "S/N" takes the first header position and every row gains a
            ' matching leading field.
            If isSn = True Then
                writer.Write("S/N" + ",")
            End If

            ' This header has twenty columns, in a different order from the build in
            ' getDisplayInfoForPlus, and the row below must keep this order. Temperature also
            ' passes through CsvFieldCheck along with the free text fields.
            writer.WriteLine("Date" + "," + _
                                "Time" + "," + _
                                "Splice Method" + "," + _
                                "Arc Count" + "," + _
                                "Name" + "," + _
                                "Cleave Angle Left" + "," + _
                                "Cleave Angle Right" + "," + _
                                "Fiber Offset" + "," + _
                                "Core Angle" + "," + _
                                "Concentricity Left" + "," + _
                                "Concentricity Right" + "," + _
                                "Estimated Loss" + "," + _
                                "Core Offset" + "," + _
                                "Memo" + "," + _
                                "Temperature" + "," + _
                                "Air Pressure" + "," + _
                                "Power Supply" + "," + _
                                "Fiber Offset Before" + "," + _
                                "Core Angle Before" + "," + _
                                "Err Info")

            Dim i As Integer
            ' An empty list writes only the header, with or without the S/N name.
            For i = 0 To displayInfo.Count - 1 Step 1
                ' Each row gets the serial of the splicer connected at write time, not a value
                ' stored with the record.
                If isSn = True Then
                    writer.Write(settingInfoAccessHelper.getConnectedFusionSplicerInfo().serialNo + ",")
                End If

                ' Twenty fields, written as built; splice_method, power_supply and the number
                ' fields are not escaped, and err_info is always resource text.
                writer.WriteLine(displayInfo(i).dateString + "," + _
                                    displayInfo(i).timeString + "," + _
                                    displayInfo(i).splice_method + "," + _
                                    displayInfo(i).arc_count + "," + _
                                    commonLogic.CsvFieldCheck(displayInfo(i).name) + "," + _
                                    displayInfo(i).cleave_angle_left + "," + _
                                    displayInfo(i).cleave_angle_right + "," + _
                                    displayInfo(i).fiber_offset + "," + _
                                    displayInfo(i).core_angle + "," + _
                                    displayInfo(i).concentricity_left + "," + _
                                    displayInfo(i).concentricity_right + "," + _
                                    displayInfo(i).estimated_loss + "," + _
                                    displayInfo(i).core_offset + "," + _
                                    commonLogic.CsvFieldCheck(displayInfo(i).memo) + "," + _
                                    commonLogic.CsvFieldCheck(displayInfo(i).temperature) + "," + _
                                    displayInfo(i).air_pressure + "," + _
                                    displayInfo(i).power_supply + "," + _
                                    displayInfo(i).fiber_offset_before + "," + _
                                    displayInfo(i).core_angle_before + "," + _
                                    commonLogic.CsvFieldCheck(displayInfo(i).err_info))
            Next
        End Using

    End Sub

    '-------------------------------------------------------------------------------
    ' 機能      : データなし項目をハイフン置換
    ' 
    ' 返り値    : 無し
    '
    ' 機能説明  : 
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Function setHyphen(data As clsAnalyzeBinaryForSplicedataBin.clsSplicedataBinInfo, displayInfo As spliceDataDisplayInfo) As spliceDataDisplayInfo

        ' The branches are exclusive and checked in order. Status 0 dashes every measured value.
        ' adjust_type 2 keeps the cut angles, arc count and loss. A deform of -0.01 also keeps
        ' offset. A record matching several conditions gets only the first branch.
        If data.status = 0 Then
            ' Every measured value and the arc count are dashed; alignMethod, fiber, memo, date
            ' and time keep their text.
            displayInfo.cutL = "----"
            displayInfo.cutR = "----"
            displayInfo.offset = "----"
            displayInfo.deform = "----"
            displayInfo.ectL = "----"
            displayInfo.ectR = "----"
            displayInfo.coreOffset = "----"
            displayInfo.arcCount = "----"
            displayInfo.estimationLoss = "----"

        ''v3.820.4702 PAS対応
        ElseIf data.adjust_type = 2 Then
            ' adjust_type 2 keeps the two cut angles, the arc count and the loss, and dashes the
            ' five position and shape values.
            displayInfo.offset = "----"
            displayInfo.deform = "----"
            displayInfo.ectL = "----"
            displayInfo.ectR = "----"
            displayInfo.coreOffset = "----"

        'v3.18.3410 v3.18.3134 deform=0.01でなくdeform=-0.01としているようだったので修正、 deformも表示
        ElseIf data.deform = -0.01 Then
            ' The test is exact equality on the stored value, so only a deform of exactly -0.01
            ' reaches this branch; offset, cut angles, arc count and loss stay.
            displayInfo.deform = "----"
            displayInfo.ectL = "----"
            displayInfo.ectR = "----"
            displayInfo.coreOffset = "----"
        End If

        ' The same instance that came in is returned, changed in place or not.
        setHyphen = displayInfo

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : データなし項目をハイフン置換
    ' 
    ' 返り値    : 無し
    '
    ' 機能説明  : 
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Function setHyphenForMass(data As clsAnalyzeBinaryForSplicedataBinMass.clsSplicedataBinInfo, displayInfo As spliceDataDisplayInfoForMass) As spliceDataDisplayInfoForMass

        ' Only per-fiber values are dashed; date, memo and irregular fields keep their values.
        ' Every element is written, so none may be Nothing here.
        If data.status = 0 Then
            ' The loop covers the whole array, including entries past fiberNum, even though the
            ' CSV export shows only the first fiberNum of them.
            For ii As Integer = 0 To displayInfo.fiberLossList.Count - 1
                displayInfo.fiberLossList(ii).cutL = "----"
                displayInfo.fiberLossList(ii).cutR = "----"
                displayInfo.fiberLossList(ii).gap = "----"
                displayInfo.fiberLossList(ii).loss = "----"
                displayInfo.fiberLossList(ii).offset = "----"
            Next
        End If

        ' The same row is returned; the fiberLoss objects it holds were changed in place.
        setHyphenForMass = displayInfo

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : データなし項目をハイフン置換
    ' 
    ' 返り値    : 無し
    '
    ' 機能説明  : 
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Function setHyphenForPlus(data As clsAnalyzeBinaryForSplicedataBinPlus.clsSplicedataBinInfo, displayInfo As spliceDataDisplayInfoForPlus) As spliceDataDisplayInfoForPlus

        ' The first block dashes only the four values tied to the splice result itself.
        If data.status = 0 Then
            displayInfo.arc_count = "----"
            displayInfo.estimated_loss = "----"
            displayInfo.cleave_angle_left = "----"
            displayInfo.cleave_angle_right = "----"

        End If

        ' This block runs independently of the one above. Status 0 dashes both sets of fields,
        ' while align_method 2 alone keeps arc count, loss and both cleave angles. Or evaluates
        ' both operands; neither has side effects.
        If data.status = 0 Or data.align_method = 2 Then
            ' Seven alignment values are dashed together, so they either all show numbers or all
            ' show "----".
            displayInfo.fiber_offset = "----"
            displayInfo.core_angle = "----"
            displayInfo.concentricity_left = "----"
            displayInfo.concentricity_right = "----"
            displayInfo.core_offset = "----"
            displayInfo.fiber_offset_before = "----"
            displayInfo.core_angle_before = "----"
        End If

        ' The row returned is the one that came in, changed in place.
        setHyphenForPlus = displayInfo

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : アライメント方法コードを文字列に変換
    ' 
    ' 返り値    : 無し
    '
    ' 機能説明  : 
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Function getAlignMethod(adjustType As Integer) As String

        ' adjust_type 1 to 5 map to localized strings; any other value gives "------".
        getAlignMethod = ""
        ' The empty start is overwritten by every branch, so the result is never empty unless a
        ' resource string is.
        Select Case adjustType
            Case 1
                ' Resource strings follow the current UI culture, so the same code can show
                ' different text per language.
                getAlignMethod = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_1
            Case 2
                getAlignMethod = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_2
            Case 3
                getAlignMethod = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_3
            Case 4
                getAlignMethod = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_4
            Case 5
                getAlignMethod = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_5
            Case Else
                ' Six dashes here, while missing measurements use four, so the two cases stay
                ' distinguishable in a row.
                getAlignMethod = "------"
        End Select

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : アライメント方法コードを文字列に変換
    ' 
    ' 返り値    : 無し
    '
    ' 機能説明  : 
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Function getAlignMethodPlus(adjustType As Integer) As String

        ' This variant accepts 1 to 6 with its own resource strings; any other value gives
        ' "------".
        getAlignMethodPlus = ""
        ' Same shape as getAlignMethod but with separate _PLUS resources and a sixth code.
        Select Case adjustType
            Case 1
                getAlignMethodPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_1_PLUS
            Case 2
                getAlignMethodPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_2_PLUS
            Case 3
                getAlignMethodPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_3_PLUS
            Case 4
                getAlignMethodPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_4_PLUS
            Case 5
                getAlignMethodPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_5_PLUS
            Case 6
                getAlignMethodPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_6_PLUS
            Case Else
                getAlignMethodPlus = "------"
        End Select

    End Function

    '-------------------------------------------------------------------------------
    ' 機能      : FIBER_LOSS情報を整形して返す
    ' 
    ' 返り値    : 無し
    '
    ' 機能説明  : 
    '     
    ' 備考      : 
    '-------------------------------------------------------------------------------
    Private Function getFiberLossList(dFromFibLoss As clsAnalyzeBinaryForSplicedataBinMass.D_FROM_FIB_LOSS()) As fiberLoss()

        ' The type is read from the settings helper on every call, which means once per record
        ' converted.
        Dim fusionSplicerType = settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType
        ' The small-splicer flag is decided once per call and applies to every fiber of this
        ' record.
        Dim isSmallFusuinSplicer = fusionSplicerTypeLogic.isSmallFusionSplicer(fusionSplicerType)

        ' An empty fib_loss gives an empty array, because the upper bound is -1.
        Dim fiberlist(dFromFibLoss.Length - 1) As fiberLoss
        ' Each slot gets a newly created fiberLoss, so no two entries share an object and dashing
        ' one leaves the others alone.
        For i = 0 To dFromFibLoss.Length - 1
            Dim wkfiber As New fiberLoss
            ' index is one-based, so the slot at position 0 holds "1".
            wkfiber.index = (i + 1).ToString
            ' align becomes offset and the two angles become cutL and cutR, each with one decimal.
            wkfiber.offset = dFromFibLoss(i).align.ToString("F1")
            wkfiber.cutL = dFromFibLoss(i).angle_left.ToString("F1")
            wkfiber.cutR = dFromFibLoss(i).angle_right.ToString("F1")
            ' Per-fiber loss uses two decimals, while the single-record lists use three.
            wkfiber.loss = dFromFibLoss(i).estimate.ToString("F2")
            ' Small splicers show the gap multiplied by ten with no decimals; others use one
            ' decimal. An interval of 1.23 gives "12" on a small splicer and "1.2" otherwise.
            If isSmallFusuinSplicer Then
                ' The interval is scaled by ten before F0 rounding, so 0.87 becomes 8.7 and shows
                ' as "9".
                Dim value = dFromFibLoss(i).interval * 10
                wkfiber.gap = value.ToString("F0")
            Else
                ' Without scaling, 0.87 shows as "0.9".
                wkfiber.gap = dFromFibLoss(i).interval.ToString("F1")
            End If
            fiberlist(i) = wkfiber
        Next

        ' Assigning to the function name returns the array; its length always equals the length of
        ' dFromFibLoss.
        getFiberLossList = fiberlist

    End Function

    ''' <summary>
    ''' 0 gives "OFF" and 1 gives "ON"; anything else stays "----".
    ''' </summary>
    Private Function getOffOn(code As Integer) As String
        ' "----" stays for any code other than 0 and 1.
        getOffOn = "----"
        Select Case code
            Case 0
                getOffOn = "OFF"
            Case 1
                getOffOn = "ON"
        End Select
    End Function
    ''' <summary>
    ''' Code 0 gives "Auto" without a device call. Other codes send "FN01" plus the code padded to
    ''' three digits, so 7 becomes "FN01007". The result is the text after the first "=" of a reply
    ''' starting "FN01E0:"; any other reply leaves "----".
    ''' </summary>
    Private Function getTemplate(code As Integer) As String
        getTemplate = "----"
        ' Code 0 returns "Auto" without contacting the splicer.
        If code = 0 Then
            getTemplate = "Auto"
        Else
            'コマンド実行
            Dim comLogic As New clsComServiceHelper
            ' Codes over 999 keep all their digits, so 1234 gives "FN011234".
            Dim cmd = "FN01" & code.ToString().PadLeft(3, "0"c)
            ' Only resText of the reply is read; every call is a separate command to the connected
            ' splicer.
            Dim res = comLogic.doCommand(cmd, Nothing, Nothing, Nothing, Nothing, "0")
            ' CR and LF are stripped so neither the prefix check nor the returned text carries
            ' line endings.
            Dim convertString = res.resText.Replace(vbCr, "").Replace(vbLf, "")
            ' A reply that does not start with this prefix, including an empty one, leaves "----".
            If convertString.StartsWith("FN01E0:") Then
                ' IndexOf returns -1 when there is no "=", so Substring(0) returns the whole
                ' stripped reply.
                getTemplate = convertString.Substring(convertString.IndexOf("=") + 1)
            End If
        End If
    End Function

    ''' <summary>
    ''' This sends "SP00009" to the connected splicer. It keeps the text after the first "=" only
    ''' when the reply starts with "SP0E0:". Any other reply leaves the result at 0, since False
    ''' converts to 0. Each call is a device round trip.
    ''' </summary>
    Private Function getTemperatureUnit() As Integer
        ' 0 stays the result when the reply does not match, the same value that selects
        ' ConvertCelsius in getDisplayInfoForPlus.
        getTemperatureUnit = 0
        'コマンド実行
        Dim comLogic As New clsComServiceHelper
        Dim cmd = "SP00009"
        ' Each call is a separate round trip, which is why getDisplayInfoForPlus calls this once
        ' before its loop.
        Dim res = comLogic.doCommand(cmd, Nothing, Nothing, Nothing, Nothing, "0")
        Dim convertString = res.resText.Replace(vbCr, "").Replace(vbLf, "")
        If convertString.StartsWith("SP0E0:") Then
            ' The text after "=" is assigned to the Integer result by implicit conversion, so a
            ' reply ending "=1" gives 1.
            getTemperatureUnit = convertString.Substring(convertString.IndexOf("=") + 1)
        End If
    End Function

    ''' <summary>
    ''' Codes 0 to 2 map to localized strings; anything else stays "----".
    ''' </summary>
    Private Function getSpliceMethodPlus(code As Integer) As String
        ' Unknown codes stay at "----".
        getSpliceMethodPlus = "----"
        Select Case code
            Case 0
                getSpliceMethodPlus = My.Resources.SPLICEDATA_DGV_DETAIL_SPLICE_METHOD_0
            Case 1
                getSpliceMethodPlus = My.Resources.SPLICEDATA_DGV_DETAIL_SPLICE_METHOD_1
            Case 2
                getSpliceMethodPlus = My.Resources.SPLICEDATA_DGV_DETAIL_SPLICE_METHOD_2
        End Select
    End Function
    ''' <summary>
    ''' Codes 0 and 1 map to localized strings; anything else stays "----".
    ''' </summary>
    Private Function getEstimationModePlus(code As Integer) As String
        ' Any code other than 0 and 1 stays at "----".
        getEstimationModePlus = "----"
        Select Case code
            Case 0
                getEstimationModePlus = My.Resources.SPLICEDATA_DGV_DETAIL_ESTIMATION_MODE_0
            Case 1
                getEstimationModePlus = My.Resources.SPLICEDATA_DGV_DETAIL_ESTIMATION_MODE_1
        End Select
    End Function
    ''' <summary>
    ''' 0 gives "DC" and 1 gives "AC"; anything else stays "----".
    ''' </summary>
    Private Function getPowerSupplyPlus(code As Integer) As String
        ' Four dashes remain for any code but 0 and 1.
        getPowerSupplyPlus = "----"
        Select Case code
            Case 0
                getPowerSupplyPlus = "DC"
            Case 1
                getPowerSupplyPlus = "AC"
        End Select
    End Function
    ''' <summary>
    ''' 1 gives "1.31" and 2 gives "1.55"; 0 and every other code stay "----".
    ''' </summary>
    Private Function getWavelengthPlus(code As Integer) As String
        ' Only 1 and 2 are mapped; everything else, including 0, keeps the dashes.
        getWavelengthPlus = "----"
        Select Case code
            Case 1
                getWavelengthPlus = "1.31"
            Case 2
                getWavelengthPlus = "1.55"
        End Select
    End Function
    ''' <summary>
    ''' Case Else overwrites the "----" default, so this never returns dashes. Codes listed together
    ''' share one message, for example 1084 and 1085.
    ''' </summary>
    Private Function getErrInfoPlus(code As Integer) As String
        ' This start value is always replaced, because Case Else also assigns.
        getErrInfoPlus = "----"
        Select Case code
            'v3.820.5302 CS261A-53888
            Case 0
                ' Code 0 and every unlisted code share this one resource string.
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_0
            Case 1081
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1081
            Case 1082
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1082
            Case 1083
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1083
            ' Grouped codes such as 1084 and 1085 share one message, and the resource name lists
            ' the whole group.
            Case 1084, 1085
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1084_1085
            Case 1086
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1086
            Case 1111
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1111
            Case 1112
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1112
            Case 1114
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1114
            Case 1121
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1121
            Case 1122
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1122
            Case 1124
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1124
            Case 1181
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1181
            Case 1201, 1202
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1201_1202
            Case 1207, 1208
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1207_1208
            Case 1231
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1231
            Case 1232
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1232
            Case 1234
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1234
            Case 1241
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1241
            Case 1242
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1242
            Case 1244
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1244
            Case 1301
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1301
            Case 1302
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1302
            Case 1307
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1307
            Case 1308
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1308
            Case 1311
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1311
            Case 1312
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1312
            Case 1314
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1314
            Case 1321
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1321
            Case 1322
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1322
            Case 1324
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1324
            Case 1401
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1401
            Case 1471
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1471
            Case 1472
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1472
            Case 1473
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1473
            Case 1476
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1476
            Case 1477
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1477
            Case 1478
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1478
            Case 1491
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1491
            Case 1492
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1492
            Case 1493
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1493
            Case 1501
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1501
            Case 1502
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1502
            ' Three adjacent codes share a message here; the resource name shows the range.
            Case 1504, 1505, 1506
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1504_1506
            Case 1507, 1508
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1507_1508
            Case 1531
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1531
            Case 1532
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1532
            Case 1534
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1534
            Case 1541
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1541
            Case 1542
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1542
            Case 1544
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1544
            Case 1601, 1602
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1601_1602
            Case 1604, 1605, 1606
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1604_1606
            Case 1607, 1608
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1607_1608
            Case 1901
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1901
            Case 1904, 1905, 1906
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1904_1906
            Case 1907, 1908, 1909
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1907_1909
            Case 1951
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1951
            Case 1952
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1952
            Case 1954
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1954
            Case 1961
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1961
            Case 1962
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1962
            Case 1964
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_1964
            Case 2004, 2005, 2006
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_2004_2006
            Case 2007, 2008
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_2007_2008
            Case 2068, 2069
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_2068_2069
            Case 2100
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_2100
            Case Else
                ' Unknown codes fall here and show the code 0 text, not dashes.
                getErrInfoPlus = My.Resources.SPLICEDATA_DGV_DETAIL_ERR_0
        End Select
    End Function
    'v3.820.8108 Z1Plus 自動Det追記対応start
    Private Function name_auto_add_detect(name As String, detect_l As Integer, detect_r As Integer) As String
        ' The name is upper-cased only for the test; the appended text is added to the name as
        ' stored, so "auto" becomes "auto:SMF".
        If name.ToUpper() = "AUTO" Then
            ' Equal codes give one suffix: both 255 gives "Auto:OTHER"; both 0 gives no suffix at
            ' all.
            If detect_l = detect_r Then
                Dim value = detect_to_str(detect_l)
                If value <> "" Then
                    name = name & ":" & value
                End If
            Else
                ' Different codes always append both sides joined by a dash, even when one side
                ' has no mapping.
                Dim value_l = detect_to_str(detect_l)
                If value_l = "" Then
                    ' An unmapped side becomes a single space, so detect_l 0 and detect_r 2 give
                    ' "Auto: -MMF".
                    value_l = " "
                End If
                Dim value_r = detect_to_str(detect_r)
                If value_r = "" Then
                    value_r = " "
                End If
                ' The colon and dash are always written in this branch, so the two sides stay
                ' distinguishable.
                name = name & ":" & value_l & "-" & value_r
            End If
        End If
        ' Names other than AUTO come back unchanged.
        Return name
    End Function
    ''' <summary>
    ''' Code 0 and any unmapped code both return an empty string. name_auto_add_detect uses that
    ''' empty string to decide whether to append anything.
    ''' </summary>
    Private Function detect_to_str(detect As Integer) As String
        ' Code 0 and any code outside 1 to 10 and 255 give an empty string.
        Select Case detect
            Case 0
                Return ""
            Case 1
                Return "SMF"
            Case 2
                Return "MMF"
            Case 3
                Return "DSF"
            Case 4
                Return "NZDS"
            Case 5
                Return "BIF"
            Case 6
                Return "CSF"
            Case 7
                Return "EDF"
            Case 8
                Return "PSCF"
            Case 9
                Return "HAF"
            Case 10
                Return "PHF"
            Case 255
                ' 255 is the only code above 10 with a label.
                Return "OTHER"
            Case Else
                Return ""
        End Select
    End Function
    'v3.820.8108 Z1Plus 自動Det追記対応end

    Public Class spliceDataDisplayInfo
        ''' <summary>
        ''' Every field is a string defaulting to empty, so a row holds only what the logic above
        ''' formatted or dashed.
        ''' </summary>
        Private _dataNo As String = ""
        Private _cutL As String = ""
        Private _cutR As String = ""
        Private _offset As String = ""
        Private _deform As String = ""
        Private _ectL As String = ""
        Private _ectR As String = ""
        Private _coreOffset As String = ""
        Private _arcCount As String = ""
        Private _estimationLoss As String = ""
        Private _alignMethod As String = ""
        Private _fiber As String = ""
        Private _dateString As String = ""
        Private _timeString As String = ""
        Private _memo As String = ""

        ''' <summary>
        ''' Holds the padded list position such as "0001", not a number from the record.
        ''' </summary>
        Property dataNo() As String
            Get
                Return _dataNo
            End Get
            Set(ByVal value As String)
                _dataNo = value
            End Set
        End Property
        ''' <summary>
        ''' cutL and cutR hold F1 text or "----" when setHyphen dashed them.
        ''' </summary>
        Property cutL() As String
            Get
                Return _cutL
            End Get
            Set(ByVal value As String)
                _cutL = value
            End Set
        End Property
        Property cutR() As String
            Get
                Return _cutR
            End Get
            Set(ByVal value As String)
                _cutR = value
            End Set
        End Property
        Property offset() As String
            Get
                Return _offset
            End Get
            Set(ByVal value As String)
                _offset = value
            End Set
        End Property
        Property deform() As String
            Get
                Return _deform
            End Get
            Set(ByVal value As String)
                _deform = value
            End Set
        End Property
        Property ectL() As String
            Get
                Return _ectL
            End Get
            Set(ByVal value As String)
                _ectL = value
            End Set
        End Property
        Property ectR() As String
            Get
                Return _ectR
            End Get
            Set(ByVal value As String)
                _ectR = value
            End Set
        End Property
        Property coreOffset() As String
            Get
                Return _coreOffset
            End Get
            Set(ByVal value As String)
                _coreOffset = value
            End Set
        End Property
        ''' <summary>
        ''' Default ToString text of arc_count, or "----" for status 0.
        ''' </summary>
        Property arcCount() As String
            Get
                Return _arcCount
            End Get
            Set(ByVal value As String)
                _arcCount = value
            End Set
        End Property
        ''' <summary>
        ''' F3 text such as "0.020", or "----" for status 0.
        ''' </summary>
        Property estimationLoss() As String
            Get
                Return _estimationLoss
            End Get
            Set(ByVal value As String)
                _estimationLoss = value
            End Set
        End Property
        ''' <summary>
        ''' Localized text for adjust_type 1 to 5, or "------" for any other code.
        ''' </summary>
        Property alignMethod() As String
            Get
                Return _alignMethod
            End Get
            Set(ByVal value As String)
                _alignMethod = value
            End Set
        End Property
        ''' <summary>
        ''' Holds the record's splice_type, shown under the Fiber header.
        ''' </summary>
        Property fiber() As String
            Get
                Return _fiber
            End Get
            Set(ByVal value As String)
                _fiber = value
            End Set
        End Property
        ''' <summary>
        ''' Year-first or day-first depending on the language code given to getDisplayInfo.
        ''' </summary>
        Property dateString() As String
            Get
                Return _dateString
            End Get
            Set(ByVal value As String)
                _dateString = value
            End Set
        End Property
        Property timeString() As String
            Get
                Return _timeString
            End Get
            Set(ByVal value As String)
                _timeString = value
            End Set
        End Property
        ''' <summary>
        ''' Raw memo text; escaping happens only in outputCsvFile.
        ''' </summary>
        Property memo() As String
            Get
                Return _memo
            End Get
            Set(ByVal value As String)
                _memo = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A Plus row holds formatted strings plus raw date, time and data number integers;
    ''' getDisplayInfoForPlus sets only part of the string properties, leaving template, wavelength,
    ''' auto_power and several limit properties empty, and outputCsvFileForPlus writes twenty of
    ''' them.
    ''' </summary>
    Public Class spliceDataDisplayInfoForPlus
        ''' <summary>
        ''' Properties that getDisplayInfoForPlus does not assign keep their empty or zero default.
        ''' </summary>
        Private _align_method As String = ""
        Private _dateString As String = ""
        Private _timeString As String = ""
        Private _arc_count As String = ""
        Private _name As String = ""
        Private _cleave_angle_left As String = ""
        Private _cleave_angle_right As String = ""
        Private _fiber_offset As String = ""
        Private _core_angle As String = ""
        Private _concentricity_left As String = ""
        Private _concentricity_right As String = ""
        Private _estimated_loss As String = ""
        Private _core_offset As String = ""
        Private _memo As String = ""
        Private _arc_time As String = ""
        Private _prefuse_time As String = ""
        Private _gap As String = ""
        Private _over_lap As String = ""
        Private _fiber_pulling_start As String = ""
        Private _fiber_pulling_length As String = ""
        Private _splice_method As String = ""
        Private _est_loss_limit As String = ""
        Private _cleave_angle_limit As String = ""
        Private _estimation_mode As String = ""
        Private _fiber_detection As String = ""
        Private _arc_power As String = ""
        Private _gapset_position As String = ""
        Private _temperature As String = ""
        Private _air_pressure As String = ""
        Private _power_supply As String = ""
        Private _template As String = ""
        Private _auto_power As String = ""
        Private _cleaning_arc_time As String = ""
        Private _rearc_time As String = ""
        Private _fiber_offset_before As String = ""
        Private _core_angle_before As String = ""
        Private _target_loss As String = ""
        Private _attn_coef As String = ""
        Private _core_angle_limit As String = ""
        Private _fiber_pulling As String = ""
        Private _wavelength As String = ""
        Private _mfd_l As String = ""
        Private _mfd_r As String = ""
        Private _est_loss_coef As String = ""
        Private _minimum_loss As String = ""
        Private _mfd_mismatch_coef As String = ""
        Private _err_info As String = ""

        ''' <summary>
        ''' The integer fields copy the record's raw values, so the row still has the seconds and
        ''' the stored data number that the strings omit.
        ''' </summary>
        Private _data_no As Integer = 0
        Private _year As Integer = 0
        Private _month As Integer = 0
        Private _day As Integer = 0
        Private _hour As Integer = 0
        Private _min As Integer = 0
        Private _sec As Integer = 0
        ''' <summary>
        ''' Keeps the unit read from the splicer when the list was built; 0 means temperature went
        ''' through ConvertCelsius.
        ''' </summary>
        Private _temperatureUnit As Integer = 0


        ''' <summary>
        ''' getDisplayInfoForPlus does not set this; the record's align_method is used only to
        ''' choose dashes in setHyphenForPlus.
        ''' </summary>
        Property align_method() As String
            Get
                Return _align_method
            End Get
            Set(ByVal value As String)
                _align_method = value
            End Set
        End Property
        Property dateString() As String
            Get
                Return _dateString
            End Get
            Set(ByVal value As String)
                _dateString = value
            End Set
        End Property
        Property timeString() As String
            Get
                Return _timeString
            End Get
            Set(ByVal value As String)
                _timeString = value
            End Set
        End Property
        Property arc_count() As String
            Get
                Return _arc_count
            End Get
            Set(ByVal value As String)
                _arc_count = value
            End Set
        End Property
        ''' <summary>
        ''' May carry a detection suffix such as "Auto:SMF" added by name_auto_add_detect.
        ''' </summary>
        Property name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property
        Property cleave_angle_left() As String
            Get
                Return _cleave_angle_left
            End Get
            Set(ByVal value As String)
                _cleave_angle_left = value
            End Set
        End Property
        Property cleave_angle_right() As String
            Get
                Return _cleave_angle_right
            End Get
            Set(ByVal value As String)
                _cleave_angle_right = value
            End Set
        End Property
        Property fiber_offset() As String
            Get
                Return _fiber_offset
            End Get
            Set(ByVal value As String)
                _fiber_offset = value
            End Set
        End Property
        Property core_angle() As String
            Get
                Return _core_angle
            End Get
            Set(ByVal value As String)
                _core_angle = value
            End Set
        End Property
        Property concentricity_left() As String
            Get
                Return _concentricity_left
            End Get
            Set(ByVal value As String)
                _concentricity_left = value
            End Set
        End Property
        Property concentricity_right() As String
            Get
                Return _concentricity_right
            End Get
            Set(ByVal value As String)
                _concentricity_right = value
            End Set
        End Property
        Property estimated_loss() As String
            Get
                Return _estimated_loss
            End Get
            Set(ByVal value As String)
                _estimated_loss = value
            End Set
        End Property
        Property core_offset() As String
            Get
                Return _core_offset
            End Get
            Set(ByVal value As String)
                _core_offset = value
            End Set
        End Property
        Property memo() As String
            Get
                Return _memo
            End Get
            Set(ByVal value As String)
                _memo = value
            End Set
        End Property
        Property arc_time() As String
            Get
                Return _arc_time
            End Get
            Set(ByVal value As String)
                _arc_time = value
            End Set
        End Property
        Property prefuse_time() As String
            Get
                Return _prefuse_time
            End Get
            Set(ByVal value As String)
                _prefuse_time = value
            End Set
        End Property
        Property gap() As String
            Get
                Return _gap
            End Get
            Set(ByVal value As String)
                _gap = value
            End Set
        End Property
        Property over_lap() As String
            Get
                Return _over_lap
            End Get
            Set(ByVal value As String)
                _over_lap = value
            End Set
        End Property
        Property fiber_pulling_start() As String
            Get
                Return _fiber_pulling_start
            End Get
            Set(ByVal value As String)
                _fiber_pulling_start = value
            End Set
        End Property
        Property fiber_pulling_length() As String
            Get
                Return _fiber_pulling_length
            End Get
            Set(ByVal value As String)
                _fiber_pulling_length = value
            End Set
        End Property
        Property splice_method() As String
            Get
                Return _splice_method
            End Get
            Set(ByVal value As String)
                _splice_method = value
            End Set
        End Property
        Property est_loss_limit() As String
            Get
                Return _est_loss_limit
            End Get
            Set(ByVal value As String)
                _est_loss_limit = value
            End Set
        End Property
        Property cleave_angle_limit() As String
            Get
                Return _cleave_angle_limit
            End Get
            Set(ByVal value As String)
                _cleave_angle_limit = value
            End Set
        End Property
        Property estimation_mode() As String
            Get
                Return _estimation_mode
            End Get
            Set(ByVal value As String)
                _estimation_mode = value
            End Set
        End Property
        Property fiber_detection() As String
            Get
                Return _fiber_detection
            End Get
            Set(ByVal value As String)
                _fiber_detection = value
            End Set
        End Property
        Property arc_power() As String
            Get
                Return _arc_power
            End Get
            Set(ByVal value As String)
                _arc_power = value
            End Set
        End Property
        Property gapset_position() As String
            Get
                Return _gapset_position
            End Get
            Set(ByVal value As String)
                _gapset_position = value
            End Set
        End Property
        ''' <summary>
        ''' Text from ConvertCelsius or the raw reading, depending on temperatureUnit.
        ''' </summary>
        Property temperature() As String
            Get
                Return _temperature
            End Get
            Set(ByVal value As String)
                _temperature = value
            End Set
        End Property
        Property air_pressure() As String
            Get
                Return _air_pressure
            End Get
            Set(ByVal value As String)
                _air_pressure = value
            End Set
        End Property
        Property power_supply() As String
            Get
                Return _power_supply
            End Get
            Set(ByVal value As String)
                _power_supply = value
            End Set
        End Property
        Property template() As String
            Get
                Return _template
            End Get
            Set(ByVal value As String)
                _template = value
            End Set
        End Property
        Property auto_power() As String
            Get
                Return _auto_power
            End Get
            Set(ByVal value As String)
                _auto_power = value
            End Set
        End Property
        Property cleaning_arc_time() As String
            Get
                Return _cleaning_arc_time
            End Get
            Set(ByVal value As String)
                _cleaning_arc_time = value
            End Set
        End Property
        Property rearc_time() As String
            Get
                Return _rearc_time
            End Get
            Set(ByVal value As String)
                _rearc_time = value
            End Set
        End Property
        Property fiber_offset_before() As String
            Get
                Return _fiber_offset_before
            End Get
            Set(ByVal value As String)
                _fiber_offset_before = value
            End Set
        End Property
        Property core_angle_before() As String
            Get
                Return _core_angle_before
            End Get
            Set(ByVal value As String)
                _core_angle_before = value
            End Set
        End Property
        Property target_loss() As String
            Get
                Return _target_loss
            End Get
            Set(ByVal value As String)
                _target_loss = value
            End Set
        End Property
        Property attn_coef() As String
            Get
                Return _attn_coef
            End Get
            Set(ByVal value As String)
                _attn_coef = value
            End Set
        End Property
        Property core_angle_limit() As String
            Get
                Return _core_angle_limit
            End Get
            Set(ByVal value As String)
                _core_angle_limit = value
            End Set
        End Property
        Property fiber_pulling() As String
            Get
                Return _fiber_pulling
            End Get
            Set(ByVal value As String)
                _fiber_pulling = value
            End Set
        End Property
        Property wavelength() As String
            Get
                Return _wavelength
            End Get
            Set(ByVal value As String)
                _wavelength = value
            End Set
        End Property
        Property mfd_l() As String
            Get
                Return _mfd_l
            End Get
            Set(ByVal value As String)
                _mfd_l = value
            End Set
        End Property
        Property mfd_r() As String
            Get
                Return _mfd_r
            End Get
            Set(ByVal value As String)
                _mfd_r = value
            End Set
        End Property
        Property est_loss_coef() As String
            Get
                Return _est_loss_coef
            End Get
            Set(ByVal value As String)
                _est_loss_coef = value
            End Set
        End Property
        Property minimum_loss() As String
            Get
                Return _minimum_loss
            End Get
            Set(ByVal value As String)
                _minimum_loss = value
            End Set
        End Property
        Property mfd_mismatch_coef() As String
            Get
                Return _mfd_mismatch_coef
            End Get
            Set(ByVal value As String)
                _mfd_mismatch_coef = value
            End Set
        End Property
        ''' <summary>
        ''' Always resource text when set by getDisplayInfoForPlus, because unknown codes fall back
        ''' to the code 0 message.
        ''' </summary>
        Property err_info() As String
            Get
                Return _err_info
            End Get
            Set(ByVal value As String)
                _err_info = value
            End Set
        End Property

        ''' <summary>
        ''' Copied from the record, not derived from list position.
        ''' </summary>
        Property data_no() As Integer
            Get
                Return _data_no
            End Get
            Set(ByVal value As Integer)
                _data_no = value
            End Set
        End Property
        Property year() As Integer
            Get
                Return _year
            End Get
            Set(ByVal value As Integer)
                _year = value
            End Set
        End Property
        Property month() As Integer
            Get
                Return _month
            End Get
            Set(ByVal value As Integer)
                _month = value
            End Set
        End Property
        Property day() As Integer
            Get
                Return _day
            End Get
            Set(ByVal value As Integer)
                _day = value
            End Set
        End Property
        Property hour() As Integer
            Get
                Return _hour
            End Get
            Set(ByVal value As Integer)
                _hour = value
            End Set
        End Property
        Property min() As Integer
            Get
                Return _min
            End Get
            Set(ByVal value As Integer)
                _min = value
            End Set
        End Property
        ''' <summary>
        ''' The only place in the row where seconds are kept.
        ''' </summary>
        Property sec() As Integer
            Get
                Return _sec
            End Get
            Set(ByVal value As Integer)
                _sec = value
            End Set
        End Property
        ''' <summary>
        ''' The same value on every row of one list, since it is read once per build.
        ''' </summary>
        Property temperatureUnit() As Integer
            Get
                Return _temperatureUnit
            End Get
            Set(ByVal value As Integer)
                _temperatureUnit = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A Mass row holds one record's shared fields and a per-fiber array; fiberNum tells the CSV
    ''' export how many array entries carry values.
    ''' </summary>
    Public Class spliceDataDisplayInfoForMass
        ''' <summary>
        ''' The CSV export reads only the first fiberNum entries of fiberLossList.
        ''' </summary>
        Private _irregularLeft As String = ""
        Private _irregularRight As String = ""
        Private _fiber As String = ""
        Private _dateString As String = ""
        Private _timeString As String = ""
        Private _dataNo As String = ""
        Private _memo As String = ""
        'fiber_loss取り込み変更 start
        Private _fiberNum As Integer = 0
        ''' <summary>
        ''' Starts as Nothing, then the constructor replaces it with a twelve-slot array through the
        ''' property.
        ''' </summary>
        Private _fiberLossList() As fiberLoss = Nothing

        Sub New()
            ' The constructor makes twelve slots that are all Nothing. getDisplayInfoForMass
            ' replaces the whole array through getFiberLossList. Code that reads element fields on
            ' an untouched instance fails.
            ReDim Me.fiberLossList(FIBER_LOSS_MAX - 1)
        End Sub
        'fiber_loss取り込み変更 start end

        Property irregularLeft() As String
            Get
                ' Holds a three-digit padded value such as "007"; outputCsvFileForMass writes it
                ' only when fiberNum is not 1.
                Return _irregularLeft
            End Get
            Set(ByVal value As String)
                _irregularLeft = value
            End Set
        End Property
        Property irregularRight() As String
            Get
                Return _irregularRight
            End Get
            Set(ByVal value As String)
                _irregularRight = value
            End Set
        End Property
        ''' <summary>
        ''' For this family it holds splice_name, shown under the Fiber header.
        ''' </summary>
        Property fiber() As String
            Get
                Return _fiber
            End Get
            Set(ByVal value As String)
                _fiber = value
            End Set
        End Property
        Property dateString() As String
            Get
                Return _dateString
            End Get
            Set(ByVal value As String)
                _dateString = value
            End Set
        End Property
        Property timeString() As String
            Get
                Return _timeString
            End Get
            Set(ByVal value As String)
                _timeString = value
            End Set
        End Property
        ''' <summary>
        ''' Padded list position such as "0001", assigned by getDisplayInfoForMass.
        ''' </summary>
        Property dataNo() As String
            Get
                Return _dataNo
            End Get
            Set(ByVal value As String)
                _dataNo = value
            End Set
        End Property
        Property memo() As String
            Get
                Return _memo
            End Get
            Set(ByVal value As String)
                _memo = value
            End Set
        End Property

        'fiber_loss取り込み変更
        Property fiberNum() As Integer
            Get
                ' Copied from the record's fiber_num; outputCsvFileForMass reads fiberLossList
                ' entries 0 to fiberNum - 1.
                Return _fiberNum
            End Get
            Set(ByVal value As Integer)
                _fiberNum = value
            End Set
        End Property
        Property fiberLossList() As fiberLoss()
            Get
                ' Returns the array itself, so setHyphenForMass writes its dashes into the same
                ' fiberLoss objects this row holds.
                Return _fiberLossList
            End Get
            Set(ByVal value As fiberLoss())
                _fiberLossList = value
            End Set
        End Property
    End Class

    'fiber_loss取り込み変更
    Public Class fiberLoss
        ''' <summary>
        ''' index is one-based text, so the first fiber is "1".
        ''' </summary>
        Private _index As String = ""
        ''' <summary>
        ''' Each value is text: F1 for offset and the cut angles, F2 for loss, F0 or F1 for gap, or
        ''' "----" after dashing.
        ''' </summary>
        Private _offset As String = ""
        Private _cutL As String = ""
        Private _cutR As String = ""
        Private _gap As String = ""
        Private _loss As String = ""

        ''' <summary>
        ''' Set by getFiberLossList, but outputCsvFileForMass does not write it and numbers its
        ''' columns itself.
        ''' </summary>
        Property index() As String
            Get
                Return _index
            End Get
            Set(ByVal value As String)
                _index = value
            End Set
        End Property
        Property offset() As String
            Get
                Return _offset
            End Get
            Set(ByVal value As String)
                _offset = value
            End Set
        End Property
        Property cutL() As String
            Get
                Return _cutL
            End Get
            Set(ByVal value As String)
                _cutL = value
            End Set
        End Property
        Property cutR() As String
            Get
                Return _cutR
            End Get
            Set(ByVal value As String)
                _cutR = value
            End Set
        End Property
        ''' <summary>
        ''' The scale depends on the splicer type at build time: ten times the interval with no
        ''' decimals on a small splicer, the interval with one decimal otherwise.
        ''' </summary>
        Property gap() As String
            Get
                Return _gap
            End Get
            Set(ByVal value As String)
                _gap = value
            End Set
        End Property
        ''' <summary>
        ''' Two decimals, for example 0.05 shows as "0.05", or "----" when status is 0.
        ''' </summary>
        Property loss() As String
            Get
                Return _loss
            End Get
            Set(ByVal value As String)
                _loss = value
            End Set
        End Property
    End Class
End Class
