Option Strict On
''' <summary>
''' FUNCTION_CMD_GET and FUNCTION_CMD_SET are folded at compile time into "SP0" and "SP1"; changing
''' FUNCTION_CMD renames both.
''' </summary>
Module modSplicerSettingsConstants

#Region "Constants"

    '''<summary>result string of splicer</summary>
    Public Const RESULT_OK As String = "E0:"

    '''<summary>message of Running Results Query</summary>
    Public Const FUNCTION_CMD As String = "SP"
    ''' <summary>
    ''' This CMD is Splicer => PC 
    ''' PC is OP Mode and Acknoledgement data is exchange with the Splicer
    ''' </summary>
    Public Const FUNCTION_CMD_GET As String = FUNCTION_CMD & "0"
    ''' <summary>
    '''  Direction of a group is PC => Splicer The Splicer changes to OP mode.
    ''' </summary>
    Public Const FUNCTION_CMD_SET As String = FUNCTION_CMD & "1"
    Public Const FUNCTION_STR_SET As String = "BM1"

    '-------------------------
    Public Const RESULT_OK2 As String = "E0"

    ''' <summary>
    ''' Each command is a two-letter group plus a two-digit suffix, so "NS" &amp; "01" is just
    ''' "NS01". Across these groups 01 is the get and 02 the set, SC and HC also use 03 for copy,
    ''' and SC uses 04/05 for the newer get/set pair.
    ''' </summary>
    Public Const SP_CMD_NOTE_GET As String = "NS" & "01" '①
    Public Const SP_CMD_NOTE_SET As String = "NS" & "02" '②
    Public Const HT_CMD_NOTE_GET As String = "NH" & "01" '①
    Public Const HT_CMD_NOTE_SET As String = "NH" & "02" '②

    Public Const SP_CMD_AN_GET As String = "AN" & "01"
    Public Const SP_CMD_AN_SET As String = "AN" & "02"
    ''' <summary>
    ''' The maximum is read with the "AL" group, not "AN", so handling keyed on the "AN" prefix does
    ''' not cover it.
    ''' </summary>
    Public Const SP_CMD_AN_MAX_GET As String = "AL" & "01" '③

    Public Const SC_CMD_COPY As String = "SC" & "03"
    Public Const HC_CMD_COPY As String = "HC" & "03"

    Public Const SPLICE_CMD_GET_NEW As String = "SC" & "04"
    Public Const SPLICE_CMD_SET_NEW As String = "SC" & "05"
    '''<summary>Splice command (get)</summary>
    Public Const SPLICE_CMD_GET As String = "SC" & "01"
    ''' <summary>Splice command</summary>
    Public Const SPLICE_CMD_SET As String = "SC" & "02"

    ''' <summary>
    ''' Header labels are compared as written. SPST_CSV_HD_SN is the same "S/N" as CSV_HEADER_SN,
    ''' and SPST_INFO_ON/OFF are the text "1" and "0", not numbers.
    ''' </summary>
    Public Const SPST_CSV_HD_FORMAT As String = "Format"
    Public Const SPST_CSV_HD_SN As String = "S/N"
    Public Const SPST_CSV_HD_VER As String = "Ver"
    Public Const SPST_CSV_HD_INFO As String = "Info"
    Public Const SPST_INFO_ON As String = "1"
    Public Const SPST_INFO_OFF As String = "0"
    Public Const SPST_CSV_DETAIL_START_IDX As Integer = (SPST_CSV_HD_COUNT + 1)
    ''' <summary>
    ''' With SPST_CSV_HD_COUNT = 4, detail starts at index 5 and the program number is at 6. Both
    ''' follow any change to the header count, which is declared further down and still usable here
    ''' because constant references do not depend on declaration order.
    ''' </summary>
    Public Const SPST_CSV_DETAIL_PROGNO_IDX As Integer = (SPST_CSV_DETAIL_START_IDX + 1)

    ''' <summary>
    ''' Each SPST_*_NAME equals the matching CSV_*_NAME prefix below without the trailing "_". The
    ''' *_TAB values are kept exactly as spelled, including "tbpOperatinSettings".
    ''' </summary>
    Public Const SPST_SP_NAME As String = "SplicePrograms"
    Public Const SPST_HT_NAME As String = "HeaterPrograms"
    Public Const SPST_OP_NAME As String = "OperationSettings"
    Public Const SPST_FN_NAME As String = "FunctionSettings"
    Public Const SPST_MT_NAME As String = "Maintenance"
    Public Const SPST_SP_TAB As String = "tbpSpliceProgram"
    Public Const SPST_HT_TAB As String = "tbpHeaterProgram"
    Public Const SPST_OP_TAB As String = "tbpOperatinSettings"
    Public Const SPST_FN_TAB As String = "tbpFunction"
    Public Const SPST_MT_TAB As String = "tbpMaintenance"

    ''' <summary>
    ''' This counts FORMAT, SN, VER and INFO of SPST_CSV_HD_IDX. BLANK sits at index 4, and
    ''' SPST_CSV_DETAIL_START_IDX derives from this value.
    ''' </summary>
    Public Const SPST_CSV_HD_COUNT As Integer = 4
    ''' <summary>
    ''' The T72C_NEW and Z2C counts of 4 match the four members each of SPST_CSV_HD_INFO_IDX_T72C
    ''' and SPST_CSV_HD_INFO_IDX_Z2C, while the older T72C count of 2 covers only LOGIN and
    ''' IS2NDARCDISP. Adding an enum member needs the matching count raised.
    ''' </summary>
    Public Const SPST_CSV_HD_INFO_COUNT_T72C As Integer = 2
    Public Const SPST_CSV_HD_INFO_COUNT_T72C_NEW As Integer = 4
    Public Const SPST_CSV_HD_INFO_COUNT_Z2C As Integer = 4
    Public Const SPST_CSV_HD_INFO_COUNT_T72M As Integer = 1
    Public Const SPST_CSV_HD_INFO_COUNT_Z2CPlus As Integer = 1

    ''' <summary>Error The number of total pages does't match</summary>
    Public Const SPST_CSV_ERR_1 As Integer = 1
    ''' <summary> Error Item string is different < prog num </summary>
    Public Const SPST_CSV_ERR_2 As Integer = 2

    ''' <summary> Error Item string is different < <program name>> 02_Z2C</summary>
    Public Const SPST_CSV_ERR_3 As Integer = 3
    ''' <summary>'Error Item string is different < <program name>> 03_Z2C</summary>
    Public Const SPST_CSV_ERR_4 As Integer = 4

    ''' <summary>Error Item string is different < 05 > </summary>
    Public Const SPST_CSV_ERR_5 As Integer = 5
    ''' <summary>Error Item string is different < 06 > </summary>
    Public Const SPST_CSV_ERR_6 As Integer = 6
    ''' <summary>Error Item string is different < 07 > </summary>
    Public Const SPST_CSV_ERR_7 As Integer = 7
    ''' <summary>Error Item string is different < 08 > </summary>
    Public Const SPST_CSV_ERR_8 As Integer = 8
    ''' <summary>Error Item string is different < 09 > </summary>
    Public Const SPST_CSV_ERR_9 As Integer = 9
    ''' <summary>Error Item string is different < 10 > </summary>
    Public Const SPST_CSV_ERR_10 As Integer = 10
    ''' <summary>Error Item string over range < 05 >< min = > < max = ></summary>
    Public Const SPST_CSV_ERR_11 As Integer = 11
    ''' <summary>Error Item string over range < 06 >< min = > < max = ></summary>
    Public Const SPST_CSV_ERR_12 As Integer = 12
    ''' <summary>Error Item string over range < 07 >< min = > < max = ></summary>
    Public Const SPST_CSV_ERR_13 As Integer = 13
    ''' <summary>Error Item string over range < 08 >< min = > < max = ></summary>
    Public Const SPST_CSV_ERR_14 As Integer = 14
    ''' <summary>Error Item string over range < 09 >< min = > < max = ></summary>
    Public Const SPST_CSV_ERR_15 As Integer = 15
    ''' <summary>command is not executed</summary>
    Public Const SC_IDLE As Integer = 0
    ''' <summary>command was sent</summary>
    Public Const SC_DO As Integer = 1
    ''' <summary>response from splicer was recieved successfully</summary>
    Public Const SC_FIN As Integer = 2
    Public Const COMMAND_EXEC_TIME As Integer = 200
    ''' <summary>
    ''' These are fixed row positions in the settings list; inserting or removing a row above them
    ''' moves every later row, and these values must follow.
    ''' </summary>
    Public Const ROW_SOUND As Integer = 9
    Public Const SPST_SOUND_ROW_COUNT As Integer = 7
    Public Const ROW_PASS_FAIL_FUNCTION As Integer = 14
    Public Const SPLICE_PROGRAM As String = "Splice Program"
    Public Const PROGRAM_NUMBER As String = "Program Number"
    Public Const HEATER_PROGRAM As String = "Heater Program"
    Public Const OPERATION_SETTINGS As String = "Operation Settings"
    Public Const FUNCTION_SETTINGS As String = "Function Settings"
    Public Const SECURITY_SETTINGS As String = "Security Settings"
    Public Const PASSWORD_LOCK_SETTINGS As String = "Password Lock Settings"
    Public Const MAINTENANCE As String = "Maintenance"
    Public Const RECENT As String = "Recent"
    Public Const STANDARD As String = "Standard"

    Public Const DEGREE_C As String = "Degree C"
    Public Const DEGREE_F As String = "Degree F"
    Public Const TEMPERATURE_UNIT As String = "Temperature Unit"
    Public Const SOUND As String = "Sound"
    Public Const VOLUME As String = "Volume"

    Public Const TOUCH_SOUND As String = "Touch Sound"
    Public Const ERROR_SOUND As String = "Error Sound"

    Public Const SPLICE_SOUND As String = "Splice Sound"
    Public Const HEATER_SOUND As String = "Heater Sound"

    Public Const SHUTTER_SOUND As String = "Shutter Sound"
    Public Const STARTUP_SOUND As String = "Startup Sound"


    Public Const BUZZER_TOUCH As String = "Buzzer(Touch)"
    Public Const BUZZER_SPLICE As String = "Buzzer(Splice)"
    Public Const BUZZER_ERROR As String = "Buzzer(Error)"
    Public Const PASS_FAIL_FUNCTION As String = "Pass/Fail Function"
    Public Const ESTIMATED_LOSS_LIMIT As String = "Estimated Loss Limit"
    Public Const SHOW_EST_LOSS As String = "Show Estimated Loss"

    Public Const ONOFF_OFF As String = "OFF"
    Public Const ONOFF_ON As String = "ON"
    Public Const ONOFF_ON1 As String = "ON1"
    Public Const ONOFF_ON2 As String = "ON2"

    ''' <summary>
    ''' "ON 1" and "ON 2" differ from ONOFF_ON1/ONOFF_ON2 only by the space, so the two sets are not
    ''' interchangeable in a string comparison.
    ''' </summary>
    Public Const ONOFF_ON_1 As String = "ON 1"
    Public Const ONOFF_ON_2 As String = "ON 2"

    ''' <summary>
    ''' This is a second spelling of the unit beside DEGREE_C/DEGREE_F; "Centigrade" does not equal
    ''' "Degree C".
    ''' </summary>
    Public Const TEMP_UNIT_C As String = "Centigrade"
    Public Const TEMP_UNIT_F As String = "Fahrenheit"

    ''' <summary>name column number of common row of program list</summary>
    Public Const NAME_COL_NUM As Integer = 0
    ''' <summary>unit column number of common row of program list</summary>
    Public Const UNIT_COL_NUM As Integer = 1
    ''' <summary>min value column number of common row of program list</summary>
    Public Const MIN_VALUE_COL_NUM As Integer = 2
    ''' <summary>max value column number of common row of program list</summary>
    Public Const MAX_VALUE_COL_NUM As Integer = 3
    ''' <summary>row number of Program Number of program list</summary>
    Public Const PROGRAM_NUMBER_ROW_NUM As Integer = 0


    Public Const CSV_SP_NAME As String = "SplicePrograms" & "_"
    ''' <summary>
    ''' Prefix plus timestamp gives a name such as "HeaterPrograms_" followed by 14 digits. Both
    ''' date formats yield 14 digits, so a name alone does not show whether it is year-first
    ''' (CSV_DATE_FMT) or day-first (CSV_EN_DATE_FMT). HH is the 24-hour clock.
    ''' </summary>
    Public Const CSV_HT_NAME As String = "HeaterPrograms" & "_"
    Public Const CSV_OP_NAME As String = "OperationSettings" & "_"
    Public Const CSV_FN_NAME As String = "FunctionSettings" & "_"
    Public Const CSV_MT_NAME As String = "Maintenance" & "_"
    Public Const CSV_DATE_FMT As String = "yyyyMMddHHmmss"
    Public Const CSV_EN_DATE_FMT As String = "ddMMyyyyHHmmss"

    Public Const PRE_HEATING_QUICK As String = "Quick"
    Public Const CLEAVE_ANGLE_LIMIT_MIN_NANOTUNE As String = "3.50"
    Public Const CLEAVE_ANGLE_LIMIT_NAME As String = "Cleave Angle Limit"

    ''' <summary>item name of heat ID</summary>
    Public Const HEAT_ID_NAME As String = "Heat ID Name"
    Public Const ABBREVIATED_NAME As String = "Abbreviated name"
    Public Const PREHEATING_TEMPERATURE As String = "Preheating Temperature"

    ''' <summary>
    ''' These bounds are text. Compared as strings, "9" sorts after "10", and parsing with a culture
    ''' whose decimal separator is a comma does not yield 0.01 and 99.99.
    ''' </summary>
    Public Const ESTIMATED_LOSS_LIMIT_MIN As String = "0.01"
    Public Const ESTIMATED_LOSS_LIMIT_MAX As String = "99.99"

    Public Const FIBER_CORE_OFFSET_FOR_ATTN_NAME As String = "Fiber Core Offset for ATTN"

    Public Const ALIGN_METHOD_NAME As String = "Align Method"
    Public Const ALIGN_METHOD_VAL_ATTN As String = "ATTN"
    ''' <summary>
    ''' "Adaptive Core" contains "Core", so a Contains or EndsWith test for ALIGN_METHOD_VAL_CORE
    ''' also matches ALIGN_METHOD_VAL_ADAPTIVE_CORE; compare whole values.
    ''' </summary>
    Public Const ALIGN_METHOD_VAL_CORE As String = "Core"
    Public Const ALIGN_METHOD_VAL_ADAPTIVE_CORE As String = "Adaptive Core"
    Public Enum TYPE_INFO

        ''' <summary>
        ''' Numbering starts at 1, so a TYPE_INFO field left at its default of 0 matches no member.
        ''' </summary>
        SP = 1
        HP = 2
        OS = 3
        FS = 4
        MT = 5

    End Enum
#End Region

#Region "Enum"

    ''' <summary>Each batch number is sequentially assigned (00～99).</summary>
    Public Enum SP_COND_TYPE

        ''' <summary>Full Auto</summary>
        AUTO_FULL

        ''' <summary>Personal Auto</summary>
        AUTO_PERSONAL

        ''' <summary>Personal</summary>
        PERSONAL


    End Enum

#End Region

#Region "Utils"

    ''' <summary>checks whether the parameter of 'AN01' is same as the string value</summary>
    ''' <param name="param">string value corrresponding to boolean value</param>
    ''' <param name="param_str">string value of parameter of 'AN01'</param>
    ''' <returns>checks whether the parameter of 'AN01' is same as the string value</returns>
    ''' <remarks></remarks>
    Public Function checkParam(ByVal param As Boolean, _
                               ByVal param_str As String) As Boolean

        ' Only a True/"0" or False/"1" pair is a mismatch. Any other text, including "", "2" or
        ' Nothing (which VB string equality treats as ""), returns True.
        If ((param = True) AndAlso (param_str = "0")) OrElse _
           ((param = False) AndAlso (param_str = "1")) Then

            checkParam = False
        Else
            checkParam = True

        End If

    End Function

    ''' <summary>checks whether the parameter of 'SC01' is same as the string value</summary>
    ''' <param name="param">integer value of parameter</param>
    ''' <param name="param_str">string value of parameter of 'SC01'</param>
    ''' <returns>checks whether the parameter of 'SC01' is same as the string value</returns>
    ''' <remarks></remarks>
    Public Function checkParam(ByVal param As Integer, _
                               ByVal param_str As String) As Boolean

        ' -1 is tested before CInt runs, so in that case param_str is never parsed and may hold
        ' anything.
        If param = -1 Then
            '変更前のパラメータに対して設定不要の場合

            checkParam = True

        ElseIf param <> CInt(param_str) Then

            ' A non-numeric or empty param_str throws from CInt in the ElseIf rather than reaching
            ' here. CInt also rounds half to even, so "2.5" equals 2 and "3.5" equals 4.
            checkParam = False
        Else
            checkParam = True

        End If

    End Function

    ''' <summary>add padding zero of leading 1 digit number</summary>
    ''' <param name="obj">integer value</param>
    ''' <returns>string value of object</returns>
    ''' <remarks></remarks>
    Public Function FMT2(ByVal obj As Object) As String

        ' PadLeft only adds characters: 5 gives "05", 123 stays "123", and -5 stays "-5" because
        ' it already has two characters.
        Return CStr(obj).PadLeft(2, CChar("0"))

    End Function

    ''' <summary>pad with leading zeros to 4 digits</summary>
    ''' <param name="obj">integer value</param>
    ''' <returns>string value of object</returns>
    ''' <remarks></remarks>
    Public Function FMT4(ByVal obj As Object) As String
        ' 7 gives "0007" and 12345 stays "12345". For negatives the zeros go before the sign, so
        ' -7 gives "00-7".
        Return CStr(obj).PadLeft(4, CChar("0"))
    End Function

    ''' <summary>True when the number has a fractional part, e.g. 2.5; the whole-number rows refuse it.</summary>
    Public Function IsDecimal(ByVal value As Double) As Boolean
        Return value <> Math.Truncate(value)
    End Function

#End Region

    ''' <summary>
    ''' Members number from 0: FORMAT 0, SN 1, VER 2, INFO 3, BLANK 4. The first four match
    ''' SPST_CSV_HD_COUNT, and detail starts at index 5.
    ''' </summary>
    Public Enum SPST_CSV_HD_IDX

        ''' <summary>Format Information</summary>
        FORMAT

        ''' <summary>Splicer Type Information such as Q102-vss</summary>
        SN

        ''' <summary>Version Information Such as 01.00.000</summary>
        VER
        ''' <summary>Splicer Information such as Login Case</summary>
        INFO

        BLANK

    End Enum

    ''' <summary>Splicer Information such as Login Case</summary>
    Public Enum SPST_CSV_HD_INFO_IDX_T72C
        ''' <summary>Login Enable/Disable</summary>
        LOGIN
        ''' <summary>2nd Arc Disp.</summary>
        IS2NDARCDISP

        ''' <summary>Arc Test Dialog Setting</summary>
        ARCTESTDIALOGSETTING
        ''' <summary>Pass/Fail Disp.</summary>
        PASSFAILDISPSW

    End Enum

    ''' <summary>Splicer Information such as Login Case</summary>
    Public Enum SPST_CSV_HD_INFO_IDX_Z2C
        ''' <summary>Login Enable/Disable</summary>
        LOGIN
        ''' <summary>2nd Arc Disp.</summary>
        IS2NDARCDISP

        '(old means align method not display)
        ''' <summary>Align Method Disp.</summary>
        ISALIGNMETHODISP
        '(old means Core not display)

        ''' <summary>Core Disp.</summary>
        ISCOREDISP
    End Enum


End Module
