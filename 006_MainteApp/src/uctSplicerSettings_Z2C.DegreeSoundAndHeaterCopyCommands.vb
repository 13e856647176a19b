' Switches the heater-program grid's temperature rows to Celsius, shows or hides the sound rows of
' the Function grid, and builds the command strings that copy one heater program from a source
' slot to a destination slot. Both grid helpers find rows by the item key in column 0 and leave
' every other row as it is. The copy builder takes temperatures, durations, names and the note
' from the copy data. It fills every other page with the value getCommandValue returns for that
' page of the source slot, and hands back an ordered list for the caller.
Imports common
Imports common.clsCommon
Imports System.Collections.Generic
Imports CmnDataAccess

Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase

#Region "定数定義"
    '-------------------------------------------------------
    ' High Heat 項目名定数定義
    '-------------------------------------------------------

    '-------------------------------------------------------
    ' Function 項目名定数定義
    '-------------------------------------------------------

    '-------------------------------------------------------
    ' 単位定数定義
    '-------------------------------------------------------

    '-------------------------------------------------------
    ' コマンド定数定義
    '-------------------------------------------------------

#End Region

#Region "その他"


#End Region

#Region "共通処理"

    ''' <summary>
    ''' 温度単位を変更する
    ''' </summary>
    ''' <param name="degreeFlg">摂氏or華氏（true:摂氏,false:華氏)</param>
    ''' <remarks></remarks>
    Private Sub changeDegreeDisplay(ByVal degreeFlg As Boolean)

        ' Each matched cell is converted on every call without checking the unit in column 1. The
        ' caller must therefore call this only while the grid still holds values in the other
        ' unit, because a second call would convert the already converted numbers again.
        Dim iRow As Integer
        Dim iColumn As Integer
        ' The converted value is held as an Integer, so each cell is written back as a
        ' whole-number string.
        Dim iPData As Integer
        Dim iDegree As Double

        '---------------------------------------------------
        '　High Heatタグ
        '---------------------------------------------------
        With dgvHeaterProgram
            '1.温度の変換
            For iRow = 0 To (.Rows.Count - 1)
                ' Column 0 holds the item key on every row; a row whose key cell is Nothing makes
                ' ToString throw, so each row needs a key.
                Select Case .Rows(iRow).Cells(0).Value.ToString
                    ' Only these four temperature rows are converted; duration and other rows keep
                    ' their values and their unit labels.
                    Case HEAT_UP_TEMPERATURE_A, HEAT_UP_TEMPERATURE_B, _
                         FINISH_TEMPERATURE, ADD_COOLING_FINISH_TEMPERATURE
                        For iColumn = 2 To (.Columns.Count - 1)
                            'データを変換するプリセットデータ値の取得
                            iDegree = Convert.ToDouble(.Rows(iRow).Cells(iColumn).Value)
                            'プリセットデータ値を摂氏に変換する
                            iPData = modUtil.ConvertCelsius(iDegree)
                            'キーに一致した行のコントロールに値を設定
                            .Rows(iRow).Cells(iColumn).Value = iPData.ToString
                        Next iColumn
                        '単位レベルの設定
                        .Rows(iRow).Cells(1).Value = DEGREE_C
                    ' Rows with any other key are skipped untouched.
                    Case Else
                        Continue For
                End Select
            Next iRow
        End With

    End Sub

    ''' <summary>
    ''' Function画面の音種を有効にする
    ''' </summary>
    ''' <param name="soundFlg">音が含まれるか(true:含まれる、false:含まない)</param>
    ''' <remarks></remarks>
    Private Sub changeSound(ByVal soundFlg As Boolean)

        ' Rows are hidden rather than removed, so their values stay in the grid and a later call
        ' with True shows them again.
        With dgvFunction
            For Each cRow As DataGridViewRow In .Rows
                ' As with the heater grid, every row needs a non-Nothing key in column 0 or
                ' ToString throws.
                Select Case cRow.Cells(0).Value.ToString
                    ' These seven sound-related rows follow soundFlg; every other row keeps
                    ' whatever visibility it already has.
                    Case VOLUME, TOUCH_SOUND, _
                            ERROR_SOUND, SPLICE_SOUND, _
                            HEATER_SOUND, SHUTTER_SOUND, _
                            STARTUP_SOUND
                        cRow.Visible = soundFlg
                    Case Else
                        Continue For
                End Select
            Next
        End With
    End Sub

    ''' <summary>
    ''' ヒータープログラムを1件コピーする為のコマンドリストを作成する
    ''' </summary>
    ''' <param name="copyDataInfo">コピーデータ情報</param>
    ''' <param name="sCopyProgramNumber">コピーするスロット番号文字列</param>
    ''' <returns name="strCmdList">コマンドリスト</returns>
    ''' <remarks></remarks>
    Private Function getCommandValueList(ByVal copyDataInfo As frmAddHeaterProgramZ2C.clsCopyDataInfo _
                                       , ByVal sCopyProgramNumber As String, ByVal isDegC As Boolean) As List(Of String)

        ' Entries are kept in the order they are added here. Without the note command the list
        ' holds 66 entries: 63 page-set commands (pages 1, 4, 6 to 38 and 40 to 67) plus the
        ' heater, sleeve and abbreviated name commands. With the note it holds 67.
        Dim strCmdList As New List(Of String)
        Dim srcSlotNo As String
        Dim destSlotNo As String


        ' Slot numbers are left-padded with zeros to three characters, so "7" becomes "007"; a
        ' string already three or more characters long is kept unchanged.
        destSlotNo = copyDataInfo.sProgramNumberVal.PadLeft(3, "0"c)

        ' The source slot is padded the same way and is used only inside the get commands that
        ' read pages not supplied by copyDataInfo.
        srcSlotNo = sCopyProgramNumber.PadLeft(3, "0"c)

        Dim sCmd As String = ""
        Dim sStrPageNo As String = ""

        With copyDataInfo
            'ヒータープログラム名、スリーブIDをコピーの対象外とする
            'コピーコマンドを作成
            sStrPageNo = FMT2(17)
            ' Each set command is HEATER_CMD_SET, the destination slot, the page string, a literal
            ' "0" and the value. Temperature pages 17, 27 and 35 take their value from
            ' copyDataInfo and pass it through getCommandTempValue with isDegC instead of reading
            ' the source slot.
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandTempValue(.sHeatUpTempAVal, isDegC))
            sStrPageNo = FMT2(21)
            ' Duration pages 21 and 31 also come from copyDataInfo. Convert.ToInt32 on a string
            ' throws FormatException for empty text or a decimal such as "12.5", so these fields
            ' must hold whole numbers before changeFormatPlusMinus formats them.
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + clsSpliceProgramPlusInfo.changeFormatPlusMinus(Convert.ToInt32(.sHeatingDurationAVal)))

            sStrPageNo = FMT2(27)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandTempValue(.sHeatUpTempBVal, isDegC))
            sStrPageNo = FMT2(31)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + clsSpliceProgramPlusInfo.changeFormatPlusMinus(Convert.ToInt32(.sHeatingDurationBVal)))
            sStrPageNo = FMT2(35)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandTempValue(.sFinishTempVal, isDegC))

            '---追加---
            strCmdList.Add(HEATER_NAME_SET + destSlotNo + .sHeaterIDNameVal)
            sStrPageNo = FMT2(3)
            ' Name commands carry no page string and no "0". The heater ID name and sleeve ID name
            ' are appended exactly as given in copyDataInfo, so they come from the copy data, not
            ' from the source slot.
            strCmdList.Add(SLEEVE_NAME_SET + destSlotNo + .sSleeveIDNameVal)
            '------
            sStrPageNo = FMT2(4)
            ' Every page without a copy-data field is filled the same way. The get command for
            ' that page on the source slot is passed to getCommandValue, and its result is used as
            ' the value. All these calls run while the list is being built, so every read finishes
            ' before the caller receives any set command.
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))

            ' The note command is added only when frm reports isSupportFsmaVer250t72Cz2C as True.
            ' It uses the fixed prefix "NH02" and, like the name commands, has no page string.
            If frm.isSupportFsmaVer250t72Cz2C Then
                strCmdList.Add("NH02" & destSlotNo & .sNoteVal)
            End If

            ' Pages 6 to 16 are copied one by one from the source slot in ascending order,
            ' continuing past each page that copyDataInfo supplies.
            sStrPageNo = FMT2(6)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(7)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(8)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(9)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(10)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(11)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(12)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(13)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(14)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(15)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(16)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(18)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(19)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(20)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(22)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(23)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(24)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(25)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(26)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(28)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(29)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(30)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(32)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(33)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(34)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(36)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(37)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(38)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            ' The abbreviated name is placed between pages 38 and 40 in the list and, like the
            ' other names, is taken from copyDataInfo.
            strCmdList.Add(HEATER_ABB_NAME_SET + destSlotNo + .sAbbreviatedNameVal)
            sStrPageNo = FMT2(40)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(41)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(42)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(43)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(44)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(45)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(46)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(47)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(48)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(49)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(50)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(51)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(52)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(53)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(54)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(55)
            ' Page 55 is the fourth temperature taken from copyDataInfo and converted through
            ' getCommandTempValue with isDegC; its neighbours are still read from the source slot.
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandTempValue(.sAddCoolingFinishTempVal, isDegC))
            sStrPageNo = FMT2(56)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(57)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(58)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(59)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(60)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(61)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(62)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(63)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(64)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(65)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(66)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            sStrPageNo = FMT2(67)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
            ' Page 1 is read and set last, after every other page in the list.
            sStrPageNo = FMT2(1)
            strCmdList.Add(HEATER_CMD_SET + destSlotNo + sStrPageNo + "0" + getCommandValue(HEATER_CMD_GET + srcSlotNo + sStrPageNo + "0"))
        End With

        ' Only the list is returned; none of the set commands built here is sent by this function.
        Return strCmdList
    End Function

#End Region

End Class
