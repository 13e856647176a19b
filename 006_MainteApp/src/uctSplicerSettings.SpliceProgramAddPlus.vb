' Builds and sends the command sequence that writes one splice program on the splicer. Each
' parameter comes either from a value entered for the new program or, where none is usable, from a
' source program read back from the device. spliceProgramAddProcessPlus reads every source value
' through getCommandValue while it fills commandList. It sends the program name on its own, then
' sends the collected set commands one at a time through sendCommand, logging each one. Parameters
' are addressed by a three-digit program number plus a two-digit parameter number, and optional
' sub-function settings use a separate command with four-digit numbers.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Math
Imports MainteApp.com_service

Partial Public Class uctSplicerSettings
    Inherits uctBase

    '// 関数@TLグラフ用
#Region "機種別一部項目のみに反映"
    ' スプライシングプログラムの登録、上書き（複数機種一括処理）
    Private Sub spliceProgramAddProcessPlus(ByVal copyDataInfo As frmAddSpliceProgramPlus.clsCopyDataInfoPlus, ByVal sCopyProgramNumber As String)
        ' Holds every set command in send order. Nothing in this list reaches the device until the
        ' loop at the end, so every source read made through getCommandValue while the list is
        ' built happens before any listed parameter is written.
        Dim commandList As New List(Of String)

        ' Target program number, always three characters after padding unless the entry was
        ' already longer.
        Dim sProgramNumber As String
        ' Source program number whose values fill every parameter that has no usable entry.
        Dim sCopyNumber As String
        ' Parameter number appended after the program number; program 5 and parameter 14 give
        ' "005" & "14". In the sub-function block it holds four-digit numbers instead.
        Dim sSetProgramNumber As String
        ' Converted value for the current parameter. An empty string here means no usable entry
        ' and selects the copy-from-source branch.
        Dim sSetValue As String

        ' Zero-pads both program numbers to three digits, so "5" becomes "005" and "12" becomes
        ' "012"; input of three or more characters is left unchanged.
        sProgramNumber = copyDataInfo.sProgramNumberVal.PadLeft(3, "0")
        sCopyNumber = sCopyProgramNumber.PadLeft(3, "0")
        sSetValue = ""
        sSetProgramNumber = "00"

        ' 何故か値が大きいものを先に送らないと他のコマンドの反転が実施されているので問答無用に0003から実施します

        sSetProgramNumber = "03" '  スプライスデータ裸ファイバー判別
        ' Pattern for copied parameters: read parameter 03 of the source program with a get
        ' command and write the returned text unchanged to parameter 03 of the target. Parameters
        ' 02, 12 and 31 get no command anywhere, and 01 is held back until the end.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "04" '  巻取ロール接続
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "05"
        ' Pattern for entered parameters: the text entry is converted by
        ' SplicePlogramPlus_StrToCode. If that yields an empty string, the source program's value
        ' for 05 is copied instead, so a blank field keeps the source setting.
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sWavelengthVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            ' Fallback branch: same get-and-copy as the plain copied parameters, used only when
            ' the entry produced no code.
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "06"
        ' Numeric entries go through SplicePlogramPlus_NumToCode rather than StrToCode; the same
        ' empty-means-copy fallback applies.
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sMinimumLossVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        ' Parameters 07 and 08 have no entry in copyDataInfo and are always copied from the
        ' source.
        sSetProgramNumber = "07" '  最小損失モード
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "08" '  基本パラメータ
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "09"
        ' Same numeric conversion and fallback as 06.
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sMFDMismatchCoefVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        ' Parameters 10 and 11 are always copied; number 12 is skipped entirely, so the next
        ' command is 13.
        sSetProgramNumber = "10" '  アライメント株位置（RIGHTSIDE / LEFTSIDE）
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "11" '  アライメント微調整（±） 単独
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "13"
        ' The alignment method entry uses the string conversion rather than the numeric one.
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sAlignMethodVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "14"
        ' Parameters 14 to 19 each take their own numeric entry in ascending order, each falling
        ' back to the source value on an empty code.
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sArcTimeVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "15"
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sPrefuseTimeVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "16"
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sGapVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "17"
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sOverlapVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "18"
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sFiberPullingLengthVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "19"
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sFiberPullingStartVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        '
        '// 未使用
        '
        sSetProgramNumber = "20"
        ' Parameters 20 to 25 are always copied from the source, because no field of copyDataInfo
        ' is read for them.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "21"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "22"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "23"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "24"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "25"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "26"
        ' Cleaning arc time uses the numeric conversion with the usual copy fallback.
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sCleaningArcTimeVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If
        sSetProgramNumber = "27"
        ' Parameter 27 has no entry and is copied, keeping the ascending order between 26 and 28.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "28"
        ' Splice method uses the string conversion.
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sSpliceMethodVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If
        sSetProgramNumber = "29"
        ' Parameters 29 and 30 use the numeric conversion; 31 is skipped, so the sequence jumps
        ' from 30 to 32.
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sEstLossLimitVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "30"
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sCleaveAngleLimitVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "32"
        ' Loss estimation mode uses the string conversion.
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sLossEstimationModeVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        '
        '// 未使用
        '
        sSetProgramNumber = "33"
        ' Parameters 33 to 49 are copied one after another from the source with no entries
        ' involved.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "34"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "35"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "36"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "37"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "38"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "39"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "40"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "41"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "42"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "43"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "44"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "45"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "46"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "47"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "48"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "49"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "50" '  目標損失（機能の使用）
        ' Parameters 50, 51 and 52 all go through the string conversion, each with its own copy
        ' fallback.
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sTargetLossVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "51"
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sAttnCoefVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "52"
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sFiberDetectionVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        '
        '// 未使用
        '
        sSetProgramNumber = "53"
        ' Parameter 53 is always copied.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "54"
        ' Arc power is encoded here rather than by a helper. The signed entry is offset by 100 and
        ' zero-padded to four digits, so "-20" gives 80 and "0080", and "15" gives "0115". Empty
        ' or non-numeric text falls back to copying the source value.
        If IsNumeric(copyDataInfo.sArcPowerVal) Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & (Convert.ToInt16(copyDataInfo.sArcPowerVal) + 100).ToString().PadLeft(4, "0"))
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        '
        '// 未使用
        '
        sSetProgramNumber = "55"
        ' Parameter 55 is first copied from the source.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        ' The gap-set position is also written under number 55, because sSetProgramNumber is still
        ' "55". It is sent right after the copied 55 value and uses the same +100 four-digit
        ' encoding, so "3" gives "0103".
        If IsNumeric(copyDataInfo.sGapsetPositionVal) Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & (Convert.ToInt16(copyDataInfo.sGapsetPositionVal) + 100).ToString().PadLeft(4, "0"))
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "56"
        ' Parameters 56 and 57 are always copied.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "57"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "58"
        ' Parameters 58 and 59 use the string conversion with the copy fallback.
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sAutoPowerVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "59" '  ファイバープリング
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sFiberPullingVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "60"
        ' Parameter 60 is copied; the number then moves to 61 for the entry below.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "61"

        ' The core angle limit is written to 61 through the string conversion.
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sCoreAngleLimitVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "62"
        ' Parameter 62 also uses the string conversion, although its entry is a time.
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sRearcTimeVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        '
        '// 未使用
        '
        sSetProgramNumber = "63"
        ' Parameters 63 and 64 are always copied.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "64"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "65"
        ' Parameters 65, 66 and 67 use the string conversion.
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sMFDLVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "66"
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sMFDRVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "67"
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.sEstLossCoefVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "68"
        ' Second arc power uses the same +100 offset as 54, so "-5" gives 95 and "0095".
        ' Non-numeric text copies the source value.
        If IsNumeric(copyDataInfo.s2ndArcPowerVal) Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & (Convert.ToInt16(copyDataInfo.s2ndArcPowerVal) + 100).ToString().PadLeft(4, "0"))
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "69"
        ' Parameters 69, 70 and 71 take the three second-arc time entries through the numeric
        ' conversion.
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.s2ndArcTimeVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "70"
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.s2ndArcTimeOnVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "71"
        sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.s2ndArcTimeOffVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        '
        '// 未使用
        '
        sSetProgramNumber = "72"
        ' Parameters 72 to 74 are always copied.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "73"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "74"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        sSetProgramNumber = "75"
        ' Parameter 75 takes the second-arc entry through the string conversion.
        sSetValue = SplicePlogramPlus_StrToCode(copyDataInfo.s2ndArcVal)
        If (sSetValue <> "") Then
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & sSetValue)
        Else
            commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        End If

        sSetProgramNumber = "76"
        ' Parameters 76 to 78 are always copied and close the two-digit sequence; only 01 is still
        ' to be added after the sub-function block.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "77"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))
        sSetProgramNumber = "78"
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & sSetProgramNumber & getCommandValue(SPLICE_CMD_GET & sCopyNumber & sSetProgramNumber))

        ' サブファンクション用
        If (copyDataInfo.is2ndArcEnabled) Then
            ' Sub-function settings are queued only when is2ndArcEnabled is true. They use
            ' FUNCTION_CMD_SET with a four-digit number and no program number. Unlike the
            ' parameters above, they have no copy fallback, so an empty or non-numeric entry sends
            ' nothing for that number.
            sSetProgramNumber = "0403" '  加熱後待機時間
            If IsNumeric(copyDataInfo.s2ndArcWaitingTimeVal) Then
                ' D4 pads the integer to four digits, so "7" gives "0007"; values above 9999 keep
                ' all their digits.
                sSetValue = String.Format("{0:D4}", Convert.ToInt32(copyDataInfo.s2ndArcWaitingTimeVal))
                commandList.Add(FUNCTION_CMD_SET & sSetProgramNumber & sSetValue)
            End If
            sSetProgramNumber = "0400" '  2次加熱時間（OFF+ON）
            ' The three arc-time entries use the numeric conversion and are queued in the order
            ' 0400, 0398, 0399 as written.
            sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sAddArcTimeVal)
            If (sSetValue <> "") Then
                commandList.Add(FUNCTION_CMD_SET & sSetProgramNumber & sSetValue)
            End If
            sSetProgramNumber = "0398" '  2次加熱時間（ON）
            sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sAddArcTimeOnVal)
            If (sSetValue <> "") Then
                commandList.Add(FUNCTION_CMD_SET & sSetProgramNumber & sSetValue)
            End If
            sSetProgramNumber = "0399" '  2次加熱時間（OFF）
            sSetValue = SplicePlogramPlus_NumToCode(copyDataInfo.sAddArcTimeOffVal)
            If (sSetValue <> "") Then
                commandList.Add(FUNCTION_CMD_SET & sSetProgramNumber & sSetValue)
            End If
            sSetProgramNumber = "0401" '  2次加熱パワー
            ' Removes the plus sign from the field itself before the numeric check, so "+10" is
            ' encoded as "0110". A leading minus is kept, so "-10" gives "0090".
            copyDataInfo.sAddArcPowerVal = copyDataInfo.sAddArcPowerVal.Replace("+", "")
            If IsNumeric(copyDataInfo.sAddArcPowerVal) Then
                sSetValue = (Convert.ToInt16(copyDataInfo.sAddArcPowerVal) + 100).ToString().PadLeft(4, "0")
                commandList.Add(FUNCTION_CMD_SET & sSetProgramNumber & sSetValue)
            End If
            sSetProgramNumber = "0020"
            ' 0020 takes a second waiting-time entry with the same four-digit formatting as 0403.
            If IsNumeric(copyDataInfo.sAddArcWaitingTimeVal) Then
                sSetValue = String.Format("{0:D4}", Convert.ToInt32(copyDataInfo.sAddArcWaitingTimeVal))
                commandList.Add(FUNCTION_CMD_SET & sSetProgramNumber & sSetValue)
            End If
        End If

        ' スプライスプログラムの名前
        sendCommand(SPLICE_NAME_SET & sProgramNumber & copyDataInfo.sNameNameVal)

        ' Parameter 01 is copied from the source last. Its read happens after the name command has
        ' already been sent, and it goes out as the final command in the list.
        commandList.Add(SPLICE_CMD_SET & sProgramNumber & "01" & getCommandValue(SPLICE_CMD_GET & sCopyNumber & "01"))

        ' Sends in list order: 03 upward, then any sub-function settings, then 01. Each command is
        ' written to the debug log before it is sent.
        For Each cmd As String In commandList
            pbLogWriter.writeDebug(cmd)
            sendCommand(cmd)
        Next

    End Sub
#End Region

End Class
