' Declares the enums this settings control uses and handles the settings-copy side of the control.
' Button and menu clicks wrap a CSV save, read, cancel or write procedure in an EventHandler and
' pass it to eventCommonProc. The operation-settings grid is handled by a validate-then-build
' pair. Both methods pick the setting from the text in column 0 of the edited row, so their label
' strings must match the grid's labels exactly. The check decides whether an entered value is
' allowed, and the builder turns it into a FUNCTION_CMD_SET command string.
Partial Public Class uctSplicerSettings_T72
    Inherits uctBase

#Region "except Copy setting"

    ''' <summary>
    ''' No member has an explicit value, so NONE is 0 and OTHER is 5; inserting a member renumbers
    ''' every later one.
    ''' </summary>
    Public Enum CHK
        NONE

        NUM ' 小数点含まない数
        FMT_STD ' argがsettings(CODE)と一致
        MAX ' max set when reading by SpliceProgramPlus.exe

        NUM_OWN ' num,  小数点含まない数, setting数ではない値

        OTHER
    End Enum
    ''' <summary>
    ''' Starts at 1, so AFTER_COPY is 2 and a PRM holding 0 matches no named member.
    ''' </summary>
    Public Enum PRM
        CANCEL_SETTEING_COPY = 1
        AFTER_COPY
    End Enum
    ''' <summary>
    ''' Numbered 0 to 2 in declaration order.
    ''' </summary>
    Public Enum SP_COND_TYPE
        AUTO_FULL = 0
        AUTO_PERSONAL
        PERSONAL
    End Enum
#Region "定数定義 SP"
    ''' <summary>
    ''' ROW_NUM_SPLICE_PROGRAM is set to -1, so ROW_NUM_PROGRAM_NUMBER is 0 and later members count
    ''' up by one: ROW_NUM_TEMPLATE is 3, ROW_NUM_ARC_POWER is 5 and ROW_NUM__2ND_ARC_WAITING_TIME
    ''' is 46; adding a member shifts every value after it.
    ''' </summary>
    Enum SP_ROW
        ROW_NUM_SPLICE_PROGRAM = -1
        ROW_NUM_PROGRAM_NUMBER = 0
        ROW_NUM_NAME_NAME
        ROW_NUM_ABBREVIATED_NAME

        ROW_NUM_TEMPLATE
        ROW_NUM_NOTE

        ROW_NUM_ARC_POWER
        ROW_NUM_AUTO_POWER
        ROW_NUM_GAPSET_POSITION
        ROW_NUM_CLEANING_ARC_TIME
        ROW_NUM_GAP
        ROW_NUM_CLEAVE_ANGLE_LIMIT
        ROW_NUM_FIBER_DETECTION
        ROW_NUM_CORE_ANGLE_LIMIT
        ROW_NUM_ARC_TIME
        ROW_NUM_PREFUSE_TIME
        ROW_NUM_PREFUSE_POWER
        ROW_NUM_OVERLAP
        ROW_NUM_FIBER_PULLING
        ROW_NUM_FIBER_PULLING_START
        ROW_NUM_FIBER_PULLING_LENGTH
        ROW_NUM_FIBER_PULLING_SPEED


        ROW_NUM_ALIGN_METHOD
        ROW_NUM_AIAS
        ROW_NUM_NANO_TUNE
        ROW_NUM_NANO_TUNE_THRESHOLD

        ROW_NUM_SPLICE_METHOD
        ROW_NUM_MFD_MISMATCH_COEF
        ROW_NUM_TARGET_LOSS

        ROW_NUM_FIBER_CORE_OFFSET_FOR_ATTN
        ROW_NUM_ATTN_COEF

        ROW_NUM_WAVELENGTH
        ROW_NUM_MFD_L
        ROW_NUM_MFD_R
        ROW_NUM_EST_LOSS_COEF
        ROW_NUM_MINIMUM_LOSS
        ROW_NUM_EST_LOSS_LIMIT

        ROW_NUM_REARC_TIME
        ROW_NUM_ESTIMATION_MODE
        ROW_NUM_REARC_POWER

        ROW_NUM_PROOF_TEST
        ROW_NUM_BUBBLE_CHECK

        ROW_NUM__2ND_ARC
        ROW_NUM__2ND_ARC_TIME
        ROW_NUM__2ND_ARC_TIME_ON
        ROW_NUM__2ND_ARC_TIME_OFF
        ROW_NUM__2ND_ARC_POWER
        ROW_NUM__2ND_ARC_WAITING_TIME

    End Enum
#End Region

    ''' <summary>
    ''' Each handler runs its procedure through eventCommonProc. Only the context menu entry passes
    ''' True.
    ''' </summary>
    Private Sub cmiOutputCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        eventCommonProc(New EventHandler(AddressOf settingCopy_CsvSave), sender, e, True)
    End Sub
    Private Sub btnOutputCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        eventCommonProc(New EventHandler(AddressOf settingCopy_CsvSave), sender, e, False)
    End Sub
    Private Sub btnReadCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        eventCommonProc(New EventHandler(AddressOf settingCopy_CsvRead), sender, e, False)
    End Sub
    Private Sub btnCsvCopyCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        eventCommonProc(New EventHandler(AddressOf settingCopy_CsvCancel), sender, e, False)
    End Sub
    Private Sub btnCsvCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        eventCommonProc(New EventHandler(AddressOf settingCopy_CsvWrite), sender, e, False)
    End Sub

#End Region ' ----------------------------------------------------------------------------------------------------------------------

#Region "Check提供SpliceProgramPluDM_CHKParam"

    Private Delegate Sub updateFusionSplicerSettings_Delegate(ByVal filePath As String, _
                                                              ByVal param As Integer)

    ''' <summary>
    ''' Returns True when formattedValue is allowed for the row's setting. The "Estimated Loss
    ''' Limit" row gets a numeric range check. Every other row requires the value to be one of the
    ''' items in its combo box cell.
    ''' </summary>
    Private Function settingCopy_OperationSettings_InputCheck(ByVal dgv As DataGridView, _
                                                              ByVal rowIndex As Integer, ByVal columnIndex As Integer, _
                                                              ByVal formattedValue As String) As Boolean

        ' Read before the Try, so an exception raised here reaches the caller instead of becoming
        ' False.
        Dim cell_row_item As String = dgv.Item(0, rowIndex).Value.ToString
        Dim ret_val As Boolean = True

        Try
            If cell_row_item = "Estimated Loss Limit" Then

                If Not IsNumeric(formattedValue) Then

                    ret_val = False

                Else
                    ' unit: dB (Estimated Loss Limit)
                    Dim str_ As String = dgv.Item(1, rowIndex).ToolTipText
                    ' The range comes from the tooltip of column 1: for a tooltip like "min:0.00
                    ' max:1.00", ele_to takes the text between the first colon and the first space
                    ' ("0.00") and ele_from takes the text after the last colon ("1.00").
                    Dim ele_from As String
                    Dim ele_to As String
                    ele_from = str_.Substring(str_.LastIndexOf(":") + 1)
                    ele_to = str_.Substring(str_.IndexOf(":") + 1, (str_.IndexOf(" ") - 1 - str_.IndexOf(":")))

                    ' ele_to works as the lower bound and ele_from as the upper bound, and both
                    ' ends are inclusive. With the range above, 0.00 and 1.00 pass and 1.01 fails.
                    If Convert.ToDouble(formattedValue) < Convert.ToDouble(ele_to) OrElse _
                        Convert.ToDouble(ele_from) < Convert.ToDouble(formattedValue) Then

                        ret_val = False
                    End If
                End If

            Else

                ' If the cell is not a combo box cell, DirectCast throws and the Catch turns that
                ' into False.
                Dim cmb As DataGridViewComboBoxCell = _
                        DirectCast(dgv(columnIndex, rowIndex), DataGridViewComboBoxCell)

                ' Contains compares the typed string with the stored items, so the value must
                ' match an item exactly, including case.
                If Not cmb.Items.Contains(formattedValue) Then

                    ret_val = False

                End If
            End If

        Catch
            ' Any parse, substring or cast failure above means rejection rather than an exception.
            ret_val = False ' not throw
        End Try

        Return ret_val

    End Function


    ''' <summary>
    ''' Builds the command for one edited row: FUNCTION_CMD_SET, then FMT4 of the setting's
    ''' parameter id, then the value. The row is chosen by its column-0 label. The
    ''' OPERATION_SETTINGS row and any label not listed return an empty string.
    ''' </summary>
    Private Function settingCopy_OperationSettings_CreateCommand(ByVal dgv As DataGridView, ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByVal formattedValue As String) As String
        Dim cell_row_item As String = dgv.Item(0, rowIndex).Value.ToString
        Dim splice_param As String = ""
        Dim val As String = formattedValue

        ' The OPERATION_SETTINGS branch is empty, so that row produces no command.
        If cell_row_item = OPERATION_SETTINGS Then
        ElseIf cell_row_item = ARC_PAUSE Then
            ' Displayed choices are turned into device codes by SplicePlogramPlus_StrToCode before
            ' being appended, so the grid text must be a string that function recognises.
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + _
                            FMT4(T72_OP_PARAM.OP_ARC_PAUSE) + val

        ElseIf cell_row_item = RE_ALIGN_AFTER_ARC_PAUSE Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_REALIINE_AFTER_PAUSE) + val

        ElseIf cell_row_item = AUTO_START Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_AUTO_START) + val

        ElseIf cell_row_item = HEATER_AUTO_START Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_HEATER_AUTO_START) + val

        ElseIf cell_row_item = ADD_ARC Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_ARC_ADD) + val

        ElseIf cell_row_item = ADD_ARC_SETTINGS Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_ARC_ADD_ENT) + val

        ElseIf cell_row_item = IGNORE_CLEAVE_ANGLE_LIMIT Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_EDGE_ANGLE) + val

        ElseIf cell_row_item = IGNORE_CLEAVE_ERRORS Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_EDGE_FIGURE) + val

        ElseIf cell_row_item = FIBER_INSERTION_SCREEN Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_SCREEN_TYPE_FIBER_INSERT) + val

        ElseIf cell_row_item = PRE_FUSION_SCREEN Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_SCREEN_TYPE_PRE_FUSION) + val

        ElseIf cell_row_item = ARC_SCREEN Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_SCREEN_TYPE_ARC) + val

        ElseIf cell_row_item = POST_FUSION_SCREEN Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_SCREEN_TYPE_POST_FUSION) + val

        ElseIf cell_row_item = EST_LOSS_SCREEN Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + FMT4(T72_OP_PARAM.OP_SCREEN_TYPE_LOSS) + val

        ElseIf cell_row_item = POSTSPLICE_ACTION_PROOF_RESET Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            ' Unlike the other rows, this one takes its id from T72_SP_PARAM instead of
            ' T72_OP_PARAM.
            splice_param = FUNCTION_CMD_SET + FMT4(T72_SP_PARAM.SP_END_SPLICE_PROCESS) + val

        ElseIf cell_row_item = "Pass/Fail Function" Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + _
                            FMT4(T72_OP_PARAM.OP_PASS_FAIL_SW) + val

        ElseIf cell_row_item = "Estimated Loss Limit" Then
            ' unit: dB (Estimated Loss Limit)
            ' float型
            val = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(formattedValue) * 100))
            ' The loss limit is sent as hundredths of a dB in four zero-padded digits: 0.25
            ' becomes 25, then "0025". Convert.ToInt32 rounds to the nearest integer, with halves
            ' going to the even value, so 0.125 gives 12. Values of 100 dB or more give more than
            ' four digits.
            splice_param = FUNCTION_CMD_SET + _
                            FMT4(T72_OP_PARAM.OP_PASS_FAIL_THRESHOLD) + val

        ElseIf cell_row_item = "Show Estimated Loss" Then
            val = SplicePlogramPlus_StrToCode(formattedValue)
            splice_param = FUNCTION_CMD_SET + _
                            FMT4(T72_OP_PARAM.OP_PASS_FAIL_EST_LOSS_SW) + val
        End If
        ' An empty result means nothing was matched, so callers can treat "" as "no command to
        ' send".
        Return (splice_param)

    End Function


#End Region ' ----------------------------------------------------------------------------------------------------------------------

End Class
