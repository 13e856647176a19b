' Turns edits in the T72 settings grids into device commands, and loads a settings-copy CSV to
' show how it differs from the current settings. functionCommandSendProcess runs for one validated
' function-grid cell. It takes the item name from column 0, picks a parameter number and builds an
' option code through the value-to-code tables and FMT4 padding, then calls sendCommand.
' settingCopy_CsvRead asks for a file and passes it to settingCopy_DispDiff, which checks the
' header, detail and firmware version before it searches, checks and displays differences. Only a
' True result marks settignCopyControl as read OK, and that field must be assigned before any copy
' step runs.
Imports System.IO
Imports System.Text
Imports common

''' <summary>
''' T72å°‚ç”¨ã€€è¨­å®šå€¤åƒç…§ãƒ»å¤‰æ›´ç”»é¢
''' </summary>
Partial Public Class uctSplicerSettings_T72
    Inherits uctBase


#Region "æ–‡å­—åˆ—å®šæ•°"

    ''' <summary>
    ''' Functionã‚«ãƒ†ã‚´ãƒª
    ''' </summary>
    Private Const FUNCTION_SETTINGS As String = "Function Settings"
    ''' <summary>
    ''' Item labels are matched exactly against the text in column 0 of the function grid, so a
    ''' change in case or spacing here means that row no longer sends a command.
    ''' </summary>
    Private Const ECO_MODE As String = "ECO Mode"
    Private Const SLEEP_BATTERY As String = "Sleep(Battery)"
    Private Const AUTO_POWER_OFF_BATTERY As String = "Auto Power Off(Battery)"
    Private Const SLEEP_AC As String = "Sleep(AC)"
    Private Const AUTO_POWER_OFF_AC As String = "Auto Power Off(AC)"
    Private Const SCREEN_BRIGHTNESS As String = "Screen Brightness"
    Private Const DATE_YYYY_MM_DD_HH_MM As String = "Date(yyyy/mm/dd hh:mm)"
    Private Const LANGUAGE As String = "Language"
    Private Const TEMPERATURE_UNIT As String = "Temperature Unit"
    Private Const SOUND As String = "Sound"
    Private Const LIGHT_FOR_V_GROOVE As String = "Light for V-groove"
    Private Const SCREEN_ROTATION As String = "Screen Rotation"
    Private Const CAUTION_FOR_ARC_COUNT As String = "Caution for Arc Count"
    Private Const WARNING_FOR_ARC_COUNT As String = "Warning for Arc Count"
    Private Const ARC_TEST_DIALOG_SETTINGS As String = "Arc Test Dialog Settings"



    ''' <summary>
    ''' ã‚¢ãƒ©ã‚¤ãƒ¡ãƒ³ãƒˆæ–¹æ³•
    ''' </summary>
    Private Const ALIGN_METHOD_CORE As String = "Core"
    ''' <summary>
    ''' Alignment method texts are mapped by SplicePlogramPlus_StrToCode to "0001", "0002", "0004"
    ''' and "0005"; AIAS takes "0003".
    ''' </summary>
    Private Const ALIGN_METHOD_DIAMETER As String = "Diameter"
    Private Const ALIGN_METHOD_ATTN As String = "ATTN"
    Private Const ALIGN_METHOD_ADAPTIVE As String = "Adaptive"

    ''' <summary>
    ''' èžç€ºæ–¹æ³•
    ''' </summary>
    Private Const SPLICE_METHOD_AUTOMATIC As String = "Automatic"
    Private Const SPLICE_METHOD_MANUAL As String = "Manual"

    ''' <summary>
    ''' Estimating Mode
    ''' </summary>
    Private Const ESTIMATING_MODE_HDCM As String = "High(HDCM)"

    ''' <summary>
    ''' æ³¢é•·é¸æŠž
    ''' </summary>
    Private Const WAVELENGTH_1310 As String = "1.31um"
    Private Const WAVELENGTH_1550 As String = "1.55um"

    ''' <summary>
    ''' DISPLAY
    ''' </summary>
    Private Const DISPLAY_ON As String = "Display ON"
    Private Const DISPLAY_OFF As String = "Display OFF"

    ''' <summary>
    ''' ON,OFF,ON1,ON2
    ''' </summary>
    Private Const ONOFF_ON As String = "ON"
    ''' <summary>
    ''' ON1 and ON2 count as on in the buzzer loop, and for the error sound they also choose which
    ''' bit is set: bit 1 for ON1 and bit 2 for ON2.
    ''' </summary>
    Private Const ONOFF_ON1 As String = "ON1"
    Private Const ONOFF_ON2 As String = "ON2"


    ''' <summary>
    ''' SCREEN ROTATION
    ''' </summary>
    Private Const DISPLAY_MONIOTOR_FRONT As String = "FRONT"
    ''' <summary>
    ''' The constant named BACK holds the text "REAR", and StrToCode maps it to "0001".
    ''' </summary>
    Private Const DISPLAY_MONIOTOR_BACK As String = "REAR"
    Private Const DISPLAY_MONIOTOR_AUTO As String = "AUTO"

    ''' <summary>
    ''' Temperature unit is a two-way switch: only this exact text sends "0001", and any other text
    ''' sends "0000".
    ''' </summary>
    Private Const TEMP_UNIT_F As String = "Fahrenheit"

    ''' <summary>
    ''' OPENING TITLE
    ''' </summary>
    Private Const X_OR_Y_ONLY As String = "X or Y only"
    ''' <summary>
    ''' This constant named BWSIDE holds "X above Y" and maps to "0001", while X_BESIDE_Y maps to
    ''' "0002".
    ''' </summary>
    Private Const X_BWSIDE_Y As String = "X above Y"
    Private Const X_BESIDE_Y As String = "X beside Y"

    ''' <summary>
    ''' POST SPLICE DISPLAY
    ''' </summary>
    Private Const POST_SPLICE_NONE_OPEN As String = "None-Open"
    Private Const POST_SPLICE_AUTO_OPEN As String = "Auto-Open"
    Private Const POST_SPLICE_NONE_KEY As String = "None-Key"


    ''' <summary>
    ''' SLEEP
    ''' </summary>
    Private Const SLEEP_10_SEC As String = "10sec"
    ''' <summary>
    ''' Sleep and auto-power-off labels are converted by SpliceProgramPlus_SleepStrToCode, where
    ''' seconds and minutes use separate code ranges.
    ''' </summary>
    Private Const SLEEP_20_SEC As String = "20sec"
    Private Const SLEEP_30_SEC As String = "30sec"
    Private Const SLEEP_40_SEC As String = "40sec"
    Private Const SLEEP_50_SEC As String = "50sec"
    Private Const SLEEP_1_MIN As String = "1min"
    Private Const SLEEP_2_MIN As String = "2min"
    Private Const SLEEP_3_MIN As String = "3min"
    Private Const SLEEP_4_MIN As String = "4min"
    Private Const SLEEP_5_MIN As String = "5min"
    Private Const SLEEP_6_MIN As String = "6min"
    Private Const SLEEP_7_MIN As String = "7min"
    Private Const SLEEP_8_MIN As String = "8min"
    Private Const SLEEP_9_MIN As String = "9min"
    Private Const SLEEP_10_MIN As String = "10min"

#End Region

#Region "ãƒ•ã‚£ãƒ¼ãƒ«ãƒ‰"
    ''' <summary>
    ''' è¨­å®šå€¤ã‚³ãƒ”ãƒ¼ã®è¨­å®šå€¤è¡¨ç¤º&amp;å¤‰æ›´ç”¨ã®ãƒ¦ãƒ¼ã‚¶ãƒ¼ã‚³ãƒ³ãƒˆãƒ­ãƒ¼ãƒ«
    ''' </summary>
    Private settignCopyControl As uctSplicerSettings_SettingCopy

#End Region

#Region "è¨­å®šå€¤æ›´æ–°ã‚³ãƒãƒ³ãƒ‰é€ä¿¡æ™‚ã®å‡¦ç†"
    ''' <summary>
    ''' è¨­å®šå€¤æ›´æ–°ã‚³ãƒžãƒ³ãƒ‰ã‚’é€ä¿¡ã™ã‚‹
    ''' </summary>
    Private Sub functionCommandSendProcess(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs)

        '###################################################
        '## 1. åˆæœŸåŒ–
        '###################################################
        Dim itemName As String '### é …ç›®å
        ' strCMD stays empty for items that have no command, and the send step at the end skips an
        ' empty command.
        Dim strCMD As String   '### ã‚³ãƒžãƒ³ãƒ‰
        Dim optionCode As String

        '### é …ç›®åã‚’å–å¾—ã™ã‚‹
        itemName = dgv.Item(0, e.RowIndex).Value.ToString
        ' Column 0 holds the item name, so the same handler serves every row and branches on the
        ' label rather than on the row index.
        strCMD = ""
        optionCode = ""


        '###################################################
        '## 2. é …ç›®åˆ¥ã‚³ãƒžãƒ³ãƒ‰ç”Ÿæˆ
        '###################################################
        If itemName = FUNCTION_SETTINGS Then
            '### Function Setting
        ElseIf itemName = ECO_MODE Then
            '### ECO MODE

            If e.FormattedValue.ToString() = ONOFF_ON Then
                ' e.FormattedValue is the value being validated, because during CellValidating the
                ' cell's Value still holds the old entry.
                optionCode = "0001"
            Else
                optionCode = "0000"
            End If
            ' Each function command is FUNCTION_CMD_SET followed by the parameter number padded to
            ' four characters and a four-character option code, so ECO on gives FUNCTION_CMD_SET &
            ' FMT4(OP_ECO_MODE) & "0001".
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_ECO_MODE) & optionCode

        ElseIf itemName = SLEEP_BATTERY Then
            '### SLEEP BATTERY
            optionCode = SpliceProgramPlus_SleepStrToCode(e.FormattedValue.ToString())
            ' The four sleep and auto-power-off items share one code table and differ only in the
            ' parameter number, which separates battery from AC.
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SLEEP_TIME_DC) & optionCode

        ElseIf itemName = AUTO_POWER_OFF_BATTERY Then
            '### AUTO POWER OFF BATTERY
            optionCode = SpliceProgramPlus_SleepStrToCode(e.FormattedValue.ToString())
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_AUTO_POWER_OFF_TIME_DC) & optionCode

        ElseIf itemName = SLEEP_AC Then
            '### SLEEP AC
            optionCode = SpliceProgramPlus_SleepStrToCode(e.FormattedValue.ToString())
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SLEEP_TIME_AC) & optionCode

        ElseIf itemName = AUTO_POWER_OFF_AC Then
            '### AUTO POWER OFF AC
            optionCode = SpliceProgramPlus_SleepStrToCode(e.FormattedValue.ToString())
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_AUTO_POWER_OFF_TIME_AC) & optionCode

        ElseIf itemName = SCREEN_BRIGHTNESS Then
            '### SCREEN BRIGHTNESS
            optionCode = FMT4(e.FormattedValue)
            ' Brightness is sent as the entered number zero-padded, so 5 becomes "0005"; the
            ' number is not scaled.
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_MONITOR_BRIGHTNESS) & optionCode

        ElseIf itemName = DATE_YYYY_MM_DD_HH_MM Then
            '### DATE(YYYY/MM/DD HH:MM:SS) ä½¿ç”¨ã—ãªã„
        ElseIf itemName = LANGUAGE Then
            '### LANGUAGE ä½¿ç”¨ã—ãªã„
        ElseIf itemName = TEMPERATURE_UNIT Then
            If e.FormattedValue.ToString() = TEMP_UNIT_F Then
                optionCode = "0001"
            Else
                optionCode = "0000"
            End If
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_TEMP_UNIT) & optionCode

        ElseIf itemName = SOUND Then
            '### SOUND
            optionCode = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
            ' Sound, V-groove light, screen rotation and the arc test dialog all go through the
            ' shared text table, so the parameter number decides what a code such as "0001" means.
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SPEAKER) & optionCode

        ElseIf itemName = VOLUME Then
            '### VOLUME
            optionCode = FMT4(e.FormattedValue)
            ' Volume is padded like brightness, so 12 becomes "0012".
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_AUDIO_VOLUME) & optionCode

        ElseIf itemName = TOUCH_SOUND OrElse _
               itemName = ERROR_SOUND OrElse _
               itemName = SPLICE_SOUND OrElse _
               itemName = HEATER_SOUND OrElse _
               itemName = SHUTTER_SOUND OrElse _
               itemName = STARTUP_SOUND Then
            '### Buzzerè¨­å®š
            Dim optionValue As Integer = 0
            ' All six buzzer items share one parameter, so a change to any of them rebuilds the
            ' whole bit mask from every sound row.
            Dim optionName As String = ""
            Dim onoffValue As String = ""
            Dim onoff As Integer = 0

            '------------------------------------
            '-- å…¨é …ç›®ç·¨é›†ã—ã¦ãã‚‹ã®ã§ã€ã™ã¹ã¦ã®é …ç›®ã§ãƒ«ãƒ¼ãƒ—ã™ã‚‹
            '------------------------------------
            For ix As Integer = 0 To dgv.RowCount - 1
                ' Rows that are not sound items also pass through here, but no Select Case branch
                ' matches them, so they add nothing.
                optionName = dgv.Item(0, ix).Value.ToString()
                onoffValue = ""
                onoff = 0

                '------------------------------
                '-- ç·¨é›†æ¸ˆã¿é …ç›®ã®å€¤ã¯æˆ»ã‚‰ãªã„ã‹ã‚‰ã€ã‚»ãƒ«ã®å€¤ã‚’å…¨é …ç›®å–å¾—ã™ã‚‹
                '------------------------------
                If itemName = optionName Then
                    '### ç·¨é›†é …ç›®ã®å€¤
                    onoffValue = e.FormattedValue.ToString()
                Else
                    '### ç·¨é›†é …ç›®ã¨é•ã†è¡Œã®å€¤
                    Try
                        ' Other rows are read from the same column as the edited cell, and an
                        ' empty cell throws on ToString and counts as off.
                        onoffValue = dgv.Item(e.ColumnIndex, ix).Value.ToString()
                    Catch
                        onoffValue = ""
                    End Try
                End If

                '------------------------------
                '-- ãƒ“ãƒƒãƒˆãŒç«‹ã£ã¦ã„ã‚‹ãªã‚‰1, OFF(0)ãªã‚‰0ã‚’ã‚»ãƒƒãƒˆ
                '------------------------------
                If onoffValue = ONOFF_ON OrElse _
                   onoffValue = ONOFF_ON1 OrElse _
                   onoffValue = ONOFF_ON2 Then
                    ' Example: touch ON, error ON2, splice ON and the rest OFF gives 1 + 4 + 8 =
                    ' 13, which is sent as decimal "0013".
                    onoff = 1
                Else
                    onoff = 0
                End If

                '-----------------------------
                '-- ãƒ“ãƒƒãƒˆã®ãƒ•ãƒ©ã‚°ã‚’ã‚»ãƒƒãƒˆ
                '-----------------------------
                Dim bitseq As Integer = 0
                ' Each sound item owns its own bit, so adding values here gives the same result as
                ' a bitwise Or.
                Select Case optionName
                    Case TOUCH_SOUND
                        optionValue += onoff
                    Case ERROR_SOUND
                        ' For the error sound only ON1 or ON2 sets a bit; any other text adds
                        ' nothing.
                        If (onoffValue = ONOFF_ON1) Then
                            optionValue += (onoff << 1)
                        ElseIf (onoffValue = ONOFF_ON2) Then
                            optionValue += (onoff << 2)
                        End If
                    Case SPLICE_SOUND
                        optionValue += (onoff << 3)
                    Case HEATER_SOUND
                        optionValue += (onoff << 4)
                    Case SHUTTER_SOUND
                        optionValue += (onoff << 5)
                    Case STARTUP_SOUND
                        optionValue += (onoff << 6)
                        ' The loop ends at the startup-sound row, so rows below it are never read.
                        Exit For
                End Select


            Next

            ' The mask is written in decimal and padded to four digits, so a value of 127 becomes
            ' "0127".
            optionCode = FMT4(optionValue)
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_BUZZER) & optionCode

        ElseIf itemName = LIGHT_FOR_V_GROOVE Then
            '### LIGHT FOR V GROOVE
            optionCode = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_HAND_LAMP) & optionCode

        ElseIf itemName = SCREEN_ROTATION Then
            '### SCREEN_ROTATION
            optionCode = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_MONITOR_POSITION) & optionCode

        ElseIf itemName = OPENING_TITLE1 Then
            '### OPENING TITLE1
            strCMD = "BM11" & e.FormattedValue.ToString()

        ElseIf itemName = OPENING_TITLE2 Then
            '### OPENING TITLE2
            strCMD = "BM12" & e.FormattedValue.ToString()

        ElseIf itemName = CAUTION_FOR_ARC_COUNT Then
            '### CAUTION FOR ARC COUNT ä½¿ç”¨ã—ãªã„
        ElseIf itemName = WARNING_FOR_ARC_COUNT Then
            '### WARNING FOR ARC COUNT ä½¿ç”¨ã—ãªã„
        ElseIf itemName = ARC_TEST_DIALOG_SETTINGS Then
            '### ARC TEST DIALOG SETTINGS
            optionCode = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
            ' Opening title rows (BM11, BM12) skip the code tables and send the raw text after a
            ' fixed prefix, with no padding.
            strCMD = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_ARCTEST_DIALOG_SW) & optionCode

        End If


        '###################################################
        '## 3. ã‚³ãƒžãƒ³ãƒ‰é€ä¿¡
        '###################################################
        If strCMD <> "" Then
            ' Items marked as not used, and the Function Settings header row, leave strCMD empty,
            ' so nothing is sent for them.
            sendCommand(strCMD)
        End If

        '### TEMP_UNIT_C, TEMP_UNIT_FãŒæ­£ã—ãæ›´æ–°ã§ããªã„ã®ã§ã€å†å–å¾—ã™ã‚‹
        If itemName = TEMPERATURE_UNIT OrElse _
           itemName = SOUND Then
            ' After a temperature unit or sound change, updateData() is called so the grid is
            ' loaded again rather than kept as typed.
            updateData()
        End If

    End Sub
#End Region

#Region "å„é …ç›®ã®å€¤ã‹ã‚‰ã‚³ãƒ¼ãƒ‰ã¸ã®å¤‰æ›"
    ''' <summary>
    ''' Fusion Splicer Plus èžç€ºãƒ—ãƒ­ã‚°ãƒ©ãƒ 
    ''' å€¤ -> ã‚³ãƒ¼ãƒ‰ å¤‰æ›
    ''' </summary>
    Private Function SplicePlogramPlus_StrToCode(ByVal Str As String) As String
        ' Returns an empty string for text that no Case matches, and callers append that as the
        ' option code.
        Dim Ret As String = ""

        ' One table serves several settings, so the same code repeats across groups; the parameter
        ' number chosen by the caller tells them apart.
        Select Case Str
            '### Alignment Method
            Case ALIGN_METHOD_CORE
                ' Select Case stops at the first match, so every label in this table must be
                ' unique or the later entry is never reached.
                Ret = "0001"
            Case ALIGN_METHOD_DIAMETER
                Ret = "0002"
            Case AIAS
                Ret = "0003"
            Case ALIGN_METHOD_ATTN
                Ret = "0004"
            Case ALIGN_METHOD_ADAPTIVE
                Ret = "0005"

                '### Splice Method
            Case SPLICE_METHOD_AUTOMATIC
                ' Splice method codes start at "0000" for Automatic, while alignment codes start
                ' at "0001".
                Ret = "0000"
            Case SPLICE_METHOD_MANUAL
                Ret = "0001"
            Case "Quick"
                Ret = "0002"

                '### Estimating Mode
            Case ESTIMATING_MODE_HDCM
                Ret = "0001"
            Case "Standard"
                Ret = "0000"

                '### Wave Length
            Case WAVELENGTH_1310
                Ret = "0001"
            Case WAVELENGTH_1550
                Ret = "0002"

                '### Display OFF/ON
            Case "OFF"
                ' "OFF" and "ON" are shared by every simple on/off item, and the Display OFF/ON
                ' labels map to the same "0000" and "0001".
                Ret = "0000"
            Case ONOFF_ON
                Ret = "0001"
            Case DISPLAY_OFF
                Ret = "0000"
            Case DISPLAY_ON
                Ret = "0001"

                '### Opening Title
            Case X_OR_Y_ONLY
                Ret = "0000"
            Case X_BWSIDE_Y
                Ret = "0001"
            Case X_BESIDE_Y
                Ret = "0002"


                '### Post Splice Display
            Case POST_SPLICE_NONE_OPEN
                Ret = "0000"
            Case POST_SPLICE_AUTO_OPEN
                Ret = "0001"
            Case POST_SPLICE_NONE_KEY
                Ret = "0002"

                '### on,off,on1,on2
                '### Screen Rotation
            Case DISPLAY_MONIOTOR_FRONT
                Ret = "0000"
            Case DISPLAY_MONIOTOR_BACK
                Ret = "0001"
            Case DISPLAY_MONIOTOR_AUTO
                Ret = "0002"

            ' Unknown text leaves Ret empty.
            Case Else
                '### NOP

        End Select

        ' The result is always a four-character code or an empty string.
        Return Ret
    End Function

    ''' <summary>
    ''' SPLICER PROGRAM PLUSã§ç”¨ã„ã‚‹SLEEPè¨­å®šå€¤ã‹ã‚‰ã€è¨­å®šå€¤æ›´æ–°ã‚³ãƒ¼ãƒ‰ã¸ã®å¤‰æ›
    ''' </summary>
    ''' <param name="Str">å€¤</param>
    ''' <returns>è¨­å®šå€¤æ›´æ–°ã‚³ãƒ¼ãƒ‰</returns>
    Private Function SpliceProgramPlus_SleepStrToCode(ByVal Str As String) As String
        ' An unmatched label returns an empty string.
        Dim Ret As String = ""

        ' Minutes use codes "0001" to "0010" and the seconds settings come after them, so "3min"
        ' gives "0003" and "30sec" gives "0014".
        Select Case Str
            Case "OFF"
                ' OFF takes "0011", just after the ten minute codes, not "0000".
                Ret = "0011"
            Case SLEEP_10_SEC
                Ret = "0012"
            Case SLEEP_20_SEC
                Ret = "0013"
            Case SLEEP_30_SEC
                Ret = "0014"
            Case SLEEP_40_SEC
                Ret = "0015"
            Case SLEEP_50_SEC
                Ret = "0016"
            Case SLEEP_1_MIN
                ' One minute starts the minute range at "0001".
                Ret = "0001"
            Case SLEEP_2_MIN
                Ret = "0002"
            Case SLEEP_3_MIN
                Ret = "0003"
            Case SLEEP_4_MIN
                Ret = "0004"
            Case SLEEP_5_MIN
                Ret = "0005"
            Case SLEEP_6_MIN
                Ret = "0006"
            Case SLEEP_7_MIN
                Ret = "0007"
            Case SLEEP_8_MIN
                Ret = "0008"
            Case SLEEP_9_MIN
                Ret = "0009"
            Case SLEEP_10_MIN
                Ret = "0010"
        End Select

        ' Callers append this code without checking it.
        Return Ret
    End Function

    ''' <summary>
    ''' æ•°å€¤ 1.00 ã‹ã‚‰ ã‚³ãƒ¼ãƒ‰ "0100" ã¸ã®å¤‰æ›
    ''' </summary>
    Private Function SplicePlogramPlus_NumToCode(ByVal strNum As String) As String
        ' Turns a decimal text into hundredths padded to four digits, so "1.00" becomes 100 and
        ' then "0100"; non-numeric text returns "".
        Dim Ret As String = ""

        ' IsNumeric guards the conversions below, which would throw on text that is not a number.
        If IsNumeric(strNum) = True Then
            ' Convert.ToInt16 rounds the scaled Double to the nearest integer, so "1.005" becomes
            ' 100 or 101 depending on how the Double is stored, and the text is then padded to
            ' four digits.
            Ret = Convert.ToInt16(Convert.ToDouble(strNum) * 100).ToString.PadLeft(4, "0")
        End If

        Return Ret
    End Function

    ''' <summary>
    ''' 2æ¡ã€0åŸ‹ã‚
    ''' </summary>
    Private Function FMT2(ByVal obj As Object) As String
        Dim Ret As String

        ' PadLeft only adds characters, so text that is already two or more characters long is
        ' returned unchanged.
        Ret = CType(obj, String).PadLeft(2, "0")

        Return Ret
    End Function

    ''' <summary>
    ''' 3æ¡ã€0åŸ‹ã‚
    ''' </summary>
    Private Function FMT3(ByVal obj As Object) As String
        Dim Ret As String

        ' Same padding as FMT2 with width three, so 7 becomes "007".
        Ret = CType(obj, String).PadLeft(3, "0")

        Return Ret
    End Function

    ''' <summary>
    ''' 4æ¡ã€0åŸ‹ã‚
    ''' </summary>
    Private Function FMT4(ByVal obj As Object) As String
        Dim Ret As String

        ' Numbers and enum parameters are turned into text and left-padded with zeros, so 5
        ' becomes "0005"; text longer than four characters is not cut.
        Ret = CType(obj, String).PadLeft(4, "0")

        Return Ret
    End Function
#End Region

#Region "è¨­å®šå€¤ã‚³ãƒ””ãƒ¼"

    ''' <summary>
    ''' Writing the CSV is done entirely by the settings-copy control.
    ''' </summary>
    Private Sub settingCopy_CsvWrite()
        ' Needs settignCopyControl to have been assigned beforehand.
        settignCopyControl.CsvWrite()
    End Sub

    ''' <summary>
    ''' Lets the user pick a CSV, shows how it differs from the current settings, and marks the copy
    ''' control as read OK only when the comparison succeeds.
    ''' </summary>
    Private Sub settingCopy_CsvRead()

        '####################################
        '## CSVèª­è¾¼
        '####################################
        Dim ofd As New OpenFileDialog()
        ' The dialog opens on the desktop with the CSV filter selected, and RestoreDirectory puts
        ' the process's current directory back after the dialog closes.
        ofd.FileName = ""
        ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        ofd.Filter = "CSV Files(Comma Separated)(*.csv)|*.CSV|All Files(*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.Title = My.Resources.SPLICERSETTINGS_READ_CSV
        ofd.RestoreDirectory = True

        Dim path As String = ""
        ' Cancelling the dialog returns before any grid is hidden.
        If ofd.ShowDialog() = DialogResult.OK Then
            path = ofd.FileName
        Else
            Exit Sub
        End If

        '####################################
        '## è¨­å®šå€¤å·®åˆ†è¡¨ç¤º
        '####################################
        Try
            ' All four grids are hidden while the comparison runs, and the Finally block below
            ' shows them again.
            dgvSpliceProgram.Visible = False
            dgvHeaterProgram.Visible = False
            dgvFunction.Visible = False
            dgvOperationSettings.Visible = False

            ' A False result means cancellation, no difference or an error that has already been
            ' reported, so the read-OK step is skipped.
            If settingCopy_DispDiff(path) = False Then
                Exit Sub
            End If

            '## OKã ã£ãŸå ´åˆã€èª­è¾¼æˆåŠŸå‡¦ç†å®Ÿæ–½
            Me.settignCopyControl.setSettingCopyControlWriteOK()
        Finally
            ' Finally also runs after the Exit Sub above and after an exception, so the grids are
            ' never left hidden.
            dgvSpliceProgram.Visible = True
            dgvHeaterProgram.Visible = True
            dgvFunction.Visible = True
            dgvOperationSettings.Visible = True

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the file passes the header, detail and version checks, has at least
    ''' one difference, and the differences have been checked, turned into commands and displayed.
    ''' </summary>
    Private Function settingCopy_DispDiff(ByVal path As String) As Boolean
        '######################################
        '## åˆæœŸåŒ–
        '######################################
        Dim ret As Boolean = True
        ' targetDgv starts as Nothing and the counts start at -1; the header check works from
        ' these variables, and the later steps read them.
        Dim csvLines As String() = Nothing
        Dim targetDgv As DataGridView
        Dim initCount As Integer
        Dim fileCount As Integer
        Dim programKind As String = ""
        Dim programNumber As String = ""
        Dim targetFusionVersion As String = ""
        Dim editFusionVersion As String = ""
        Dim csvVersion As String = ""
        targetDgv = Nothing
        initCount = -1
        fileCount = -1
        ' The path is logged before the file is read, so a failed read can still be traced back to
        ' its file.
        pbLogWriter.writeDebug("settingCopy_DispDiff() path=" + path)


        ' The order matters: the header check picks the grid and program kind that the detail
        ' check, diff search, input check and command creation all use.
        Try
            '######################################
            '## CSVãƒã‚§ãƒƒã‚¯ 1
            '######################################
            '## 1. CSVèª­è¾¼
            csvLines = File.ReadAllLines(path, Encoding.GetEncoding("UTF-8"))

            '## 2. æœ«å°¾ã®ç©ºè¡Œã®é™¤åŽ»
            For ix As Integer = csvLines.Length - 1 To 1 Step -1
                If csvLines(ix) = "" Then
                    '### ç©ºè¡Œ
                    ReDim Preserve csvLines(ix - 1)
                Else
                    '### æ–‡å­—åˆ—ã‚ã‚Š
                    Exit For
                End If
            Next

            '## 2. CSVã®å®šåž‹è¡Œãƒã‚§ãƒƒã‚¯
            settingCopy_CheckCsvHedder(targetDgv, initCount, fileCount, csvLines, programKind, programNumber, editFusionVersion, csvVersion)

            '## 3. 2è¡Œç›®ï¼ˆè¨­å®šé …ç›®ï¼‰ã‚’ãƒã‚§ãƒƒã‚¯
            settingCopy_CheckCsvDetail(targetDgv, programKind, initCount, fileCount, csvLines)

            '######################################
            '## CSVãƒã‚§ãƒƒã‚¯ 2
            '#####################################
            '## ãƒ•ã‚¡ãƒ¼ãƒ ã‚¦ã‚§ã‚¢ç‰ˆæ•°ãƒã‚§ãƒƒã‚¯
            targetFusionVersion = settingInfoAccessHelper.getConnectedFusionSplicerInfo().firmwareVersion
            ' Both versions are cut to their first four characters before comparing, so "1.23a" is
            ' compared as 1.23.
            If targetFusionVersion.Length > 4 Then targetFusionVersion = targetFusionVersion.Substring(0, 4)   '## T72ã®å ´åˆã«ï¼”æ¡ã‚ã£ãŸã¨ã¡ã‚ƒã‚“ã¨å‹•ãã‚ˆã†ã«
            If editFusionVersion.Length > 4 Then editFusionVersion = editFusionVersion.Substring(0, 4)           'ï¼“æ¡ã®å ´åˆã®ã‚¬ãƒ¼ãƒ‰


            Dim dlg As DialogResult
            ' CDbl throws on non-numeric version text; that exception is not a
            ' clsMainteAppException, so it goes to the second Catch.
            If CDbl(targetFusionVersion) > CDbl(editFusionVersion) Then
                '## ä¿å­˜ã‚¢ãƒ—ãƒªãƒãƒ¼ã‚¸ãƒ§ãƒ³ < èª­è¾¼ã‚¢ãƒ—ãƒªãƒãƒ¼ã‚¸ãƒ§ãƒ³
                dlg = showOkCancelMsgbox(frm, My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_VERSION_1, My.Resources.COMMON_MSG_INFO_CAPTION)
                ' A device newer than the CSV asks for confirmation, and Cancel stops here; a
                ' device older than the CSV always stops after an info message, and equal versions
                ' carry on.
                If dlg = DialogResult.Cancel Then
                    Return False
                End If

            ElseIf CDbl(targetFusionVersion) < CDbl(editFusionVersion) Then
                '## ä¿å­˜ã‚¢ãƒ—ãƒªãƒãƒ¼ã‚¸ãƒ§ãƒ³ > èª­è¾¼ã‚¢ãƒ—ãƒªãƒãƒ¼ã‚¸ãƒ§ãƒ³
                showInfoMsgbox(My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_VERSION_2, My.Resources.COMMON_MSG_INFO_CAPTION)
                ' This return passes through no Catch, so the caller gets False without an error
                ' dialog.
                Return False
            End If

            '######################################
            '## CSVãƒã‚§ãƒƒã‚¯é€šéŽ
            '######################################

            '## è¨­å®šå€¤å·®åˆ†ãƒã‚§ãƒƒã‚¯
            settingCopy_SearchDiffCell(targetDgv, programKind, csvLines)
            ' The diff search stores its results in settignCopyControl, and a count of 0 means the
            ' file matches the current settings.
            If settignCopyControl.getDiffInfoCount() = 0 Then
                '### å·®åˆ†ãªã— ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ### ####
                showInfoMsgbox(My.Resources.SPLICERSETTINGS_MSG_INFO_CSV_COPY_NONE_DIFF, My.Resources.COMMON_MSG_INFO_CAPTION)
                '## 1.1å¯¾æ‡‰ 20180926 SOUND OFFã«ã—ã¦ã€å·®åˆ†å­˜åœ¨ã—ãªã„å ´åˆã¯ã€æˆ»ã—ã¦ã‚„ã‚‹
                If programKind = "FunctionSettings" AndAlso targetDgv.Item(1, 9).Value.ToString = "OFF" Then
                    changeSound(False)
                End If

                '## 1.1å¯¾æ‡‰ 20180926 SOUND Fail/Passé …ç›®ã‚’OFFã«ã—ã¦ã€å·®åˆ†ãŒæ›´æ–°ã•ã‚Œã¾ãšå·®åˆ†å­˜åœ¨ã—ãªã„å ´åˆã¯ã€æˆ»ã—ã¦ã‚„ã‚‹
                If programKind = "OperationSettings" AndAlso (targetDgv.RowCount > 14) AndAlso targetDgv.Item(1, 14).Value.ToString = "OFF" Then
                    ' The RowCount > 14 check above keeps row index 14 in range before it is read.
                    changePassFail(False)
                End If

                ' A file with no difference counts as not loaded, so the caller does not mark the
                ' copy control as OK.
                Return False
            End If


            '######################################
            '## å…¥åŠ›ãƒã‚§ãƒƒã‚¯
            '######################################
            settingCopy_InputCheck(targetDgv, programKind)

            '######################################
            '## ã‚³ãƒžãƒ³ãƒ‰ä½œæˆ
            '######################################
            settingCopy_CreateCommand(targetDgv, programKind)

            '######################################
            '## å·®åˆ†ã‚»ãƒ«è¡¨ç¤º
            '######################################
            '## ç·¨é›†ç”¨ãƒ‡ãƒ¼ã‚¿ã‚°ãƒªãƒƒãƒ‰ãƒ“ãƒ¥ãƒ¼ã‚’ä¸€æ™‚çš„ã«é€šå¸¸åˆ—å¹…ã«ã™ã‚‹
            Call setDataGridAutoSizeSetOFF(targetDgv)

            '## å·®åˆ†ã‚»ãƒ«è¡¨ç¤º
            settingCopy_DispDiffCell(targetDgv)

            '## ç·¨é›†ç”¨ãƒ‡ãƒ¼ã‚¿ã‚°ãƒªãƒƒãƒ‰ãƒ“ãƒ¥ãƒ¼ã‚’å…ƒã«æˆ»ã™
            Call setDataGridAutoSizeSetON(targetDgv)

        Catch ex As clsMainteAppException
            ' errMsg stays empty when the exception message is not a number.
            Dim errMsg As String = ""
            ' The checks report failures by throwing clsMainteAppException with a numeric code in
            ' Message, and that code picks one of three messages.
            If IsNumeric(ex.Message) = True Then
                Select Case CInt(ex.Message)
                    ' The code replaces "*" in the chosen resource text, so code 9 shows message 1
                    ' with "9" in place of the asterisk.
                    Case 1, 8, 9, 10, 11
                        errMsg = My.Resources.SPLICERSETTINGS_MSG_ERR_CSV_COPY_1.Replace("*", ex.Message)
                    Case 2, 3, 4, 5, 6, 7, 14
                        errMsg = My.Resources.SPLICERSETTINGS_MSG_ERR_CSV_COPY_2.Replace("*", ex.Message)
                    Case 15
                        errMsg = My.Resources.SPLICERSETTINGS_MSG_ERR_CSV_COPY_2.Replace("*", ex.Message)
                    Case 12, 13
                        errMsg = My.Resources.SPLICERSETTINGS_MSG_ERR_CSV_COPY_3.Replace("*", ex.Message)
                    Case Else
                        errMsg = My.Resources.COMMON_MSG_ERR_UNDEFINED
                End Select
            End If

            ' The file path is logged at information level beside the error dialog, so the
            ' rejected file can be found again.
            pbLogWriter.writeInfomation("File=" + path)
            Call showErrMsgbox(frm, errMsg, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "uctSplicerSetting_T72_5")
            ' After a rejected file, ReUpdateData is called so the screen does not keep anything
            ' from the partial comparison.
            Call ReUpdateData()

            ' Errors handled here give False, so settingCopy_CsvRead skips its read-OK step.
            ret = False
        Catch ex As Exception
            ' Any other exception goes up to settingCopy_CsvRead, whose Finally still shows the
            ' grids again.
            Throw ex
        End Try

        ' Reaching this line without a Catch means every check passed and ret is still True.
        Return ret
    End Function
#End Region

End Class
