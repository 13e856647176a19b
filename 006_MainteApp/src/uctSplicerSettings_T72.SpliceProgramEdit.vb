' Handles the splice program grid: it checks each edited cell, turns accepted edits into device
' command strings, and copies a splice or heater program to a new program number. Validation is
' Shared and picks its check from the row label in column 0. It reads limits from columns 2 and 3,
' or from the cell tooltip. Sending is keyed on the row index instead and builds each command from
' a prefix, the edited column's three-digit program number from row 0, a parameter number and an
' encoded value. Sending assumes the value already passed validation, since its numeric
' conversions throw on non-numeric text. Copying shows a dialog seeded from the program number
' row, sends one copy command and then reloads the data.
Partial Public Class uctSplicerSettings_T72
    Inherits uctBase

    ''' <summary>
    ''' One column per program. Column 0 holds the row label, columns 2 and 3 hold each row's
    ''' minimum and maximum, and row 0 of a program column holds that program's number.
    ''' </summary>
    Friend WithEvents dgvSpliceProgram As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Used here only by the copy routine, with the HC03 prefix and a lowest user number of 51.
    ''' </summary>
    Friend WithEvents dgvHeaterProgram As System.Windows.Forms.DataGridView

#Region "Constant Definition"
    ''' <summary>
    ''' These strings must match the labels in column 0 exactly, because validation switches on
    ''' them. A label that matches no case falls to Case Else and gets no check at all.
    ''' </summary>
    Public Const SPLICE_PROGRAM As String = "Splice Program"
    Public Const NAME_NAME As String = "Name"
    Public Const ARC_POWER As String = "Arc Power"
    Public Const AUTO_POWER As String = "Auto Power"
    Public Const GAPSET_POSITION As String = "Gapset Position"
    Public Const CLEANING_ARC_TIME As String = "Cleaning Arc Time"
    Public Const GAP As String = "Gap"
    Public Const CLEAVE_ANGLE_LIMIT As String = "Cleave Angle Limit"
    Public Const FIBER_DETECTION As String = "Fiber Detection"
    Public Const CORE_ANGLE_LIMIT As String = "Core Angle Limit"
    Public Const ARC_TIME As String = "Arc Time"
    Public Const PREFUSE_TIME As String = "Prefuse Time"
    Public Const PREFUSE_POWER As String = "Prefuse Power"
    Public Const OVERLAP As String = "Overlap"
    Public Const FIBER_PULLING As String = "Fiber Pulling"
    Public Const FIBER_PULLING_START As String = "Fiber Pulling Start"
    Public Const FIBER_PULLING_LENGTH As String = "Fiber Pulling Length"
    Public Const FIBER_PULLING_SPEED As String = "Fiber Pulling Speed"
    Public Const ALIGN_METHOD As String = "Align Method"
    Public Const AIAS As String = "AIAS"
    Public Const SPLICE_METHOD As String = "Splice Method"
    Public Const MFD_MISMATCH_COEF As String = "MFD Mismatch Coef."
    Public Const WAVELENGTH As String = "Wavelength"
    Public Const MFD_L As String = "MFD-L"
    Public Const MFD_R As String = "MFD-R"
    Public Const EST_LOSS_COEF As String = "Est. Loss Coef."
    Public Const MINIMUM_LOSS As String = "Minimum Loss"
    Public Const EST_LOSS_LIMIT As String = "Est. Loss Limit"
    Public Const REARC_TIME As String = "Rearc Time"
    Public Const ESTIMATION_MODE As String = "Estimation Mode"
    Public Const REARC_POWER As String = "Rearc Power"
    Public Const PROOF_TEST As String = "Proof Test"
    Public Const BUBBLE_CHECK As String = "Bubble Check"
    Public Const _2ND_ARC As String = "2nd. Arc"
    Public Const _2ND_ARC_TIME As String = "2nd. Arc Time"
    Public Const _2ND_ARC_TIME_ON As String = "2nd. Arc Time(ON)"
    Public Const _2ND_ARC_TIME_OFF As String = "2nd. Arc Time(OFF)"
    Public Const _2ND_ARC_POWER As String = "2nd. Arc Power"
    Public Const _2ND_ARC_WAITING_TIME As String = "2nd. Arc Waiting Time"

    ''' <summary>
    ''' Labels that only the validation switch needs.
    ''' </summary>
    Private Const TARGET_LOSS As String = "Target Loss"
    Private Const FIBER_CORE_OFFSET_FOR_ATTN As String = "Fiber Core Offset for ATTN"
    Private Const ATTN_COEF As String = "ATTN Coef."
    Private Const NANO_TUNE As String = "NanoTune"
    Private Const NANO_TUNE_THRESHOLD As String = "NanoTune Threshold"

    ''' <summary>
    ''' Every built command starts with one of these prefixes. SC02, SB02 and FN02 are followed by
    ''' the padded program number.
    ''' </summary>
    Private Const SPLICE_CMD_SET As String = "SC02"
    Private Const SPLICE_ABB_NAME_SET As String = "SB02"
    Private Const SPLICE_NAME_SET As String = "FN02"
    Private Const FUNCTION_CMD_SET As String = "SP1"
    ''' <summary>
    ''' Paired with FMT3 parameter numbers (101, 103), where SC02 is paired with FMT2 ones.
    ''' </summary>
    Private Const SPLICE_CMD_SET_NEW As String = "SC05"
#End Region

#Region "Local value Deefinition"
    ''' <summary>
    ''' Lowest user program number. The copy routine uses it as the floor for the proposed new
    ''' number.
    ''' </summary>
    Private Const SPLICE_USER_PGNUM = 151
    Private Const HEATER_USER_PGNUM = 51
#End Region

    ''' <summary>
    ''' Any failed check sets e.Cancel and returns at once, so the DataGridView keeps the cell in
    ''' edit mode. A value is accepted only by reaching the end with Cancel still False. The method
    ''' is Shared and reads only the grid and the event arguments.
    ''' </summary>
    Friend Shared Sub spliceProgramValidatingProcess(ByVal dgv As DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        ' The label is read from column 0 of the edited row, so that cell must hold a non-Nothing
        ' value or ToString throws.
        Dim sPropaName As String = dgv(0, e.RowIndex).Value.ToString()
        Dim chkKind As CHK = CHK.NONE
        Dim iMaxLength As Integer = 0

        Select Case sPropaName
            Case SPLICE_PROGRAM
                chkKind = CHK.NONE
            Case "Program Number"
                chkKind = CHK.NONE
            Case NAME_NAME
                ' Text limits counted on the formatted text: Name 20, Abbreviated name 13, Note 21
                ' characters.
                chkKind = CHK.MAX : iMaxLength = 20
            Case "Abbreviated name"
                iMaxLength = 13 : chkKind = CHK.MAX
            Case "Template"
                chkKind = CHK.NONE
            Case "Note"
                iMaxLength = 21 : chkKind = CHK.MAX
            Case ARC_POWER
                chkKind = CHK.FMT_STD
            Case AUTO_POWER
                chkKind = CHK.NONE
            Case GAPSET_POSITION
                chkKind = CHK.FMT_STD
            Case CLEANING_ARC_TIME
                chkKind = CHK.NUM
            Case GAP
                chkKind = CHK.NUM
            Case CLEAVE_ANGLE_LIMIT
                ' NUM_OWN, used only for Cleave Angle Limit and Fiber Core Offset for ATTN, takes
                ' its range from the cell tooltip rather than from columns 2 and 3.
                chkKind = CHK.NUM_OWN
            Case FIBER_DETECTION
                chkKind = CHK.NONE
            Case CORE_ANGLE_LIMIT
                chkKind = CHK.NUM
            Case ARC_TIME
                chkKind = CHK.NUM
            Case PREFUSE_TIME
                chkKind = CHK.NUM
            Case PREFUSE_POWER
                chkKind = CHK.NUM
            Case OVERLAP
                chkKind = CHK.NUM
            Case FIBER_PULLING
                chkKind = CHK.NONE
            Case FIBER_PULLING_START
                chkKind = CHK.NUM
            Case FIBER_PULLING_LENGTH
                chkKind = CHK.NUM
            Case FIBER_PULLING_SPEED
                chkKind = CHK.NUM
            Case ALIGN_METHOD
                chkKind = CHK.NONE
            Case AIAS
                chkKind = CHK.NONE
            Case NANO_TUNE
                chkKind = CHK.NONE
            Case NANO_TUNE_THRESHOLD
                chkKind = CHK.NUM
            Case SPLICE_METHOD
                chkKind = CHK.NONE
            Case MFD_MISMATCH_COEF
                chkKind = CHK.NUM
            Case WAVELENGTH
                chkKind = CHK.NONE
            Case MFD_L
                chkKind = CHK.NUM
            Case MFD_R
                chkKind = CHK.NUM
            Case EST_LOSS_COEF
                chkKind = CHK.NUM
            Case MINIMUM_LOSS
                chkKind = CHK.NUM
            Case EST_LOSS_LIMIT
                chkKind = CHK.NUM
            Case REARC_TIME
                chkKind = CHK.NUM
            Case ESTIMATION_MODE
                chkKind = CHK.NONE
            Case REARC_POWER
                chkKind = CHK.FMT_STD
            Case PROOF_TEST
                chkKind = CHK.NONE
            Case BUBBLE_CHECK
                chkKind = CHK.NONE
            Case _2ND_ARC
                chkKind = CHK.NONE
            Case _2ND_ARC_TIME
                chkKind = CHK.NUM
            Case _2ND_ARC_TIME_ON
                chkKind = CHK.NUM
            Case _2ND_ARC_TIME_OFF
                chkKind = CHK.NUM
            Case _2ND_ARC_POWER
                chkKind = CHK.FMT_STD
            Case _2ND_ARC_WAITING_TIME
                chkKind = CHK.NUM
            Case TARGET_LOSS
                chkKind = CHK.NUM
            Case FIBER_CORE_OFFSET_FOR_ATTN
                chkKind = CHK.NUM_OWN
            Case ATTN_COEF
                chkKind = CHK.NUM
            Case Else
                chkKind = CHK.NONE
        End Select

        Select Case chkKind
            Case CHK.NUM
                If Not IsNumeric(e.FormattedValue.ToString) Then e.Cancel = True : Return
                ' judge range
                If Convert.ToDouble(e.FormattedValue) < Convert.ToDouble(dgv(2, e.RowIndex).Value) OrElse _
                    Convert.ToDouble(dgv(3, e.RowIndex).Value) < Convert.ToDouble(e.FormattedValue) Then e.Cancel = True : Return

                Select Case sPropaName
                    ' These rows are sent as whole numbers through Convert.ToInt32 or through FMT4,
                    ' with no scaling, so a fractional entry is rejected here. For example, 2.5
                    ' fails while 3 passes.
                    Case _2ND_ARC_WAITING_TIME, FIBER_PULLING_SPEED, PREFUSE_POWER, NANO_TUNE_THRESHOLD
                        ' Negative values are caught as well. For -2.5, Math.Floor gives -3,
                        ' leaving 0.5, so the entry is rejected.
                        If CDbl(e.FormattedValue) - Math.Floor(CDbl(e.FormattedValue)) <> 0 Then
                            e.Cancel = True
                            Return
                        End If
                End Select

            Case CHK.FMT_STD
                ' Offset rows must be typed as "Standard+n" or "Standard-n". A bare number such as
                ' "5" is rejected even if it is in range.
                If Not e.FormattedValue.ToString.StartsWith("Standard+") AndAlso Not e.FormattedValue.ToString.StartsWith("Standard-") Then
                    e.Cancel = True
                    Return
                Else
                    ' Removing "Standard" leaves a signed number, so "Standard-3" becomes "-3" and
                    ' Val gives -3.
                    Dim sFmtStr As String = e.FormattedValue.ToString.Replace("Standard", "")
                    Dim smaxStr As String = dgv(3, e.RowIndex).Value.ToString.Replace("Standard", "")
                    ' The minimum and maximum cells get the same prefix removed, so all three
                    ' compare as plain numbers. With limits Standard-10 and Standard+10, an entry
                    ' of Standard+12 becomes 12 and is rejected.
                    Dim sMinStr As String = dgv(2, e.RowIndex).Value.ToString.Replace("Standard", "")

                    If Not IsNumeric(sFmtStr) AndAlso IsNumeric(smaxStr) AndAlso IsNumeric(sMinStr) Then
                        e.Cancel = True
                        Return
                    Else

                        ' judge range
                        If IsDecimal(Val(sFmtStr)) Or Val(sFmtStr) < Val(sMinStr) Or Val(smaxStr) < Val(sFmtStr) Then
                            e.Cancel = True
                            Return
                        End If
                    End If

                End If

            Case CHK.MAX
                ' Only text longer than the limit fails. A 20-character name passes and a
                ' 21-character one is cancelled.
                If iMaxLength < e.FormattedValue.ToString.Length Then
                    e.Cancel = True
                    Return
                End If
            Case CHK.NUM_OWN
                If Not IsNumeric(e.FormattedValue.ToString) Then e.Cancel = True : Return
                Dim sMax As String
                Dim sMin As String
                Try
                    ' The minimum is the text between the first ':' and the first space, and the
                    ' maximum is everything after the last ':'. For a tip like "Min:0.5 Max:3.0",
                    ' IndexOf(":") is 3 and IndexOf(" ") is 7, so the minimum is "0.5" and the
                    ' maximum is "3.0".
                    Dim sTip As String = dgv(e.ColumnIndex, e.RowIndex).ToolTipText
                    sMax = sTip.Substring(sTip.LastIndexOf(":") + 1)
                    sMin = sTip.Substring(sTip.IndexOf(":") + 1, sTip.IndexOf(" ") - 1 - sTip.IndexOf(":"))

                    If Convert.ToDouble(e.FormattedValue) < Convert.ToDouble(sMin) OrElse _
                        Convert.ToDouble(sMax) < Convert.ToDouble(e.FormattedValue) Then e.Cancel = True : Return
                Catch ex As Exception
                    ' A tooltip that does not split this way makes Substring or Convert throw. The
                    ' error is logged and the entry is refused rather than accepted unchecked.
                    pbLogWriter.writeError(ex)
                    e.Cancel = True
                    Return
                End Try

        End Select

    End Sub
    ''' <summary>
    ''' Rows without a branch, and branches whose feature flag is off, leave cmd empty, so nothing
    ''' is sent. The NanoTune switch row is the only one that sends two commands.
    ''' </summary>
    Private Sub spliceProgramCommandSendProcess(ByVal dgv As DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        Dim cmd As String = ""
        Dim param As String = e.FormattedValue.ToString
        ' The program number comes from row 0 of the edited column and is padded to three digits,
        ' so 7 becomes "007" and 151 stays "151".
        Dim nprStr As String = dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c)

        Select Case e.RowIndex
            ' Program Number, Template and this row have empty branches, so editing them sends
            ' nothing.
            Case SP_INFO_PROPERTY.SPLICE_PRG, SP_INFO_PROPERTY.PROGRAM_NUMBER
            Case SP_INFO_PROPERTY.NAME
                cmd = SPLICE_NAME_SET & nprStr & e.FormattedValue.ToString
            Case SP_INFO_PROPERTY.ABB_NAME
                cmd = SPLICE_ABB_NAME_SET & nprStr & e.FormattedValue.ToString
            Case SP_INFO_PROPERTY.TEMPLATE

            Case SP_INFO_PROPERTY.NOTE
                ' The note is sent only when frm.isSupportFsmaVer250t72Cz2C is true. Otherwise cmd
                ' stays empty and the edit goes nowhere.
                If frm.isSupportFsmaVer250t72Cz2C Then
                    cmd = "NS02" & nprStr & e.FormattedValue.ToString
                End If
            Case SP_INFO_PROPERTY.ARC_POWER
                ' Standard-offset encoding adds 100 to the signed offset. "Standard-5" gives 95
                ' and is sent as "0095", and "Standard+5" gives 105 and is sent as "0105".
                param = String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(9) & param
            Case SP_INFO_PROPERTY.AUTO_POWER
                ' The code returned for the selected text is appended unchanged, with no {0:D4}
                ' padding.
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(59) & param
            Case SP_INFO_PROPERTY.GAPSET_POSITION
                param = String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(11) & param
            Case SP_INFO_PROPERTY.CLEANING_ARC_TIME
                ' Decimal rows are multiplied by 100 and sent as four digits, so 0.15 becomes
                ' "0015". Convert.ToInt32 rounds halves to even, so 0.125 becomes 12, not 13.
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(19) & param
            Case SP_INFO_PROPERTY.GAP
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(25) & param

            Case SP_INFO_PROPERTY.ARC_TIME
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                Dim isFullAutoNanoTuneEn As Boolean
                ' The same arc time goes to parameter 94 instead of 26 only when frm.is72CPlus is
                ' true and getFullAutoNanoTuneSw reports the switch on for this program column.
                If frm.is72CPlus Then
                    isFullAutoNanoTuneEn = getFullAutoNanoTuneSw(dgv, e.ColumnIndex)
                    If isFullAutoNanoTuneEn Then
                        cmd = SPLICE_CMD_SET & nprStr & FMT2(94) & param
                    Else
                        cmd = SPLICE_CMD_SET & nprStr & FMT2(26) & param
                    End If
                Else
                    cmd = SPLICE_CMD_SET & nprStr & FMT2(26) & param
                End If
            Case SP_INFO_PROPERTY.FIBER_DETECTION
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(64) & param
            Case SP_INFO_PROPERTY.CLEANING_ANGLE_LIMIT
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(41) & param
            Case SP_INFO_PROPERTY.CORE_ANGLE_LIMIT
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(27) & param
            Case SP_INFO_PROPERTY.PREFUSE_TIME
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(30) & param
            Case SP_INFO_PROPERTY.PREFUSE_POWER
                ' Prefuse power is sent unscaled, so 20 goes out as "0020". Validation has already
                ' refused fractions for this row.
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue)))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(29) & param
            Case SP_INFO_PROPERTY.OVERLAP
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(31) & param
            Case SP_INFO_PROPERTY.FIBER_PULLING
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(34) & param
            Case SP_INFO_PROPERTY.FIBER_PULLING_START
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(35) & param
            Case SP_INFO_PROPERTY.FIBER_PULLING_LENGTH
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(36) & param
            Case SP_INFO_PROPERTY.FIBER_PULLING_SPEED
                ' Fiber pulling speed is also sent unscaled, like prefuse power.
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue)))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(37) & param
            Case SP_INFO_PROPERTY.ALIGN_METHOD
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(57) & param
            Case SP_INFO_PROPERTY.AIAS
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(85) & param

            ' The switch is sent twice with the same code: here at once under SC02 parameter 93,
            ' then under SC05 parameter 101 by the common send at the end.
            Case SP_INFO_PROPERTY.NANO_TUNE_SW
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(93) & param
                sendCommand(cmd)
                cmd = SPLICE_CMD_SET_NEW & nprStr & FMT3(101) & param
            Case SP_INFO_PROPERTY.NANO_TUNE_THRESHOLD
                ' The threshold is sent unscaled from the formatted text under SC05 parameter 103,
                ' so 30 goes out as "0030".
                cmd = SPLICE_CMD_SET_NEW & nprStr & FMT3(103) & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(param)))

            Case SP_INFO_PROPERTY.SPLICE_METHOD
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(7) & param
            Case SP_INFO_PROPERTY.MFD_MISMATCH_COEG
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(45) & param

            Case SP_INFO_PROPERTY.TARGET_LOSS
                ' Target loss is scaled by 10, not 100, so 0.3 becomes 3 and is sent as "0003".
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 10))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(81) & param

            Case SP_INFO_PROPERTY.FIBER_CORE_OFFSET_FOR_ATTN
                If frm.isSupportFsmaVer250t72Cz2C Then
                    ' This row is also scaled by 10, but it uses its own AN02 prefix with no
                    ' parameter number, and it is built only when the support flag is set.
                    param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 10))
                    cmd = "AN02" & nprStr & param
                End If

            Case SP_INFO_PROPERTY.ATTN_COEF
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(82) & param

            Case SP_INFO_PROPERTY.WAVELENGTH
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(42) & param
            Case SP_INFO_PROPERTY.MFD_L
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(43) & param
            Case SP_INFO_PROPERTY.MFD_R
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(44) & param
            Case SP_INFO_PROPERTY.EST_LOSS_COEF
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(48) & param
            Case SP_INFO_PROPERTY.MINIMUM_LOSS
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(49) & param
            Case SP_INFO_PROPERTY.EST_LOSS_LIMIT
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(50) & param
            Case SP_INFO_PROPERTY.REARC_TIME
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(51) & param
            Case SP_INFO_PROPERTY.ESTIMATION_MODE
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(56) & param
            Case SP_INFO_PROPERTY.REARC_POWER
                ' Rearc power uses the same "+100" offset encoding as arc power.
                param = String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(52) & param
            Case SP_INFO_PROPERTY.PROOF_TEST_SW
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(53) & param
            Case SP_INFO_PROPERTY.BUBBLE_CHECK_SW
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(86) & param
            Case SP_INFO_PROPERTY.SECOND_ARC_SW
                param = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                cmd = SPLICE_CMD_SET & nprStr & FMT2(70) & param
            Case SP_INFO_PROPERTY._2ND_ARC_TIME
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(66) & param
            Case SP_INFO_PROPERTY._2ND_ARC_TIME_ON
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(67) & param
            Case SP_INFO_PROPERTY._2ND_ARC_TIME_OFF
                param = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(68) & param
            Case SP_INFO_PROPERTY._2ND_ARC_POWER
                ' Second arc power uses the same offset encoding as arc power.
                param = String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
                cmd = SPLICE_CMD_SET & nprStr & FMT2(65) & param
            Case SP_INFO_PROPERTY._2ND_ARC_WAITING_TIME
                ' This is the only command without the program number. It goes under SP1 with the
                ' FMT4 form of the parameter id, so the value applies regardless of which column
                ' was edited.
                param = FMT4(e.FormattedValue.ToString)
                cmd = FUNCTION_CMD_SET & FMT4(T72_SP_PARAM.SP_2ND_ARC_WAITING_TIME) & param
        End Select

        ' Rows that built no command skip the send entirely.
        If cmd <> "" Then
            sendCommand(cmd)
        End If
    End Sub
    ''' <summary>
    ''' Both copy targets follow the same path. Only the grid, the lowest user number and the
    ''' command prefix differ, and any other type returns without doing anything.
    ''' </summary>
    Private Sub programCopyProcess(ByVal tp As TYPE_INFO)
        Dim copyDataGridView As DataGridView = Nothing
        Dim sendCmdStr As String = ""
        Dim grProgramMin As Integer = 0
        Dim programNumberList As New Dictionary(Of String, Integer)


        Select Case tp
            Case TYPE_INFO.SP
                copyDataGridView = Me.dgvSpliceProgram
                grProgramMin = SPLICE_USER_PGNUM
                sendCmdStr = "SC03"
            Case TYPE_INFO.HP
                copyDataGridView = Me.dgvHeaterProgram
                grProgramMin = HEATER_USER_PGNUM
                sendCmdStr = "HC03"
            Case Else
                Return
        End Select

        ' The source program is the column of the first selected cell, so at least one cell must
        ' be selected. A read-only column ends the copy with no dialog shown.
        Dim x As Integer = copyDataGridView.SelectedCells(0).ColumnIndex()
        If copyDataGridView.Columns(x).ReadOnly = True Then Return

        Dim copyProgramForm As frmAddProgram = Nothing
        copyProgramForm = New frmAddProgram
        Try
            With copyProgramForm.copyDataInfo
                ' The existing program numbers and the allowed range come from the SPLICE_PRG row
                ' and are handed to the dialog before it is shown.
                programNumberList = getProgramNumberList(copyDataGridView.Rows(SP_INFO_PROPERTY.SPLICE_PRG))
                .programNumberList = programNumberList
                ' The upper limit comes from column 3 of that row, and the lower limit from the
                ' type's user-program constant.
                .nProgramNumberMax = Convert.ToInt32(copyDataGridView(3, SP_INFO_PROPERTY.SPLICE_PRG).Value)
                .nProgramNumberMin = grProgramMin
                .sCopyProgramNumber = copyDataGridView(x, SP_INFO_PROPERTY.SPLICE_PRG).Value.ToString
                ' The proposed new number is one past the program in the last column, but never
                ' below the minimum. For splice, a last value of 120 is raised to 150, giving a
                ' proposal of 151. A last value of 160 proposes 161.
                Dim grProgramCurrent As Integer = Convert.ToInt32(copyDataGridView(copyDataGridView.Columns.Count - 1, SP_INFO_PROPERTY.SPLICE_PRG).Value)
                If grProgramCurrent < grProgramMin Then grProgramCurrent = grProgramMin - 1
                .sProgramNumberVal = (grProgramCurrent + 1).ToString

                ' The copy runs only if the source column has a program number and the user
                ' confirms with OK. Cancelling sends nothing.
                If .sCopyProgramNumber <> "" AndAlso copyProgramForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Dim copyNum As String = .sProgramNumberVal.PadLeft(3, "0"c)
                    Dim orgNum As String = .sCopyProgramNumber.PadLeft(3, "0"c)
                    ' The source number comes before the new number, both padded to three digits.
                    ' For example, copying splice program 5 to 161 sends "SC03005161".
                    Dim sndCmd As String = sendCmdStr & orgNum & copyNum
                    sendCommand(sndCmd)
                    ' The data is reloaded after the copy so the grid shows the new program.
                    ReUpdateDataAfterCopy()
                End If
            End With

        Finally
            ' The dialog is disposed even if building the data or sending throws.
            If copyProgramForm IsNot Nothing Then
                copyProgramForm.Dispose()
            End If
        End Try

    End Sub


End Class
