' Sets the lock state, grey colouring, placeholder value and tooltip of each cell in a
' splice-program grid whose columns are programs and whose rows are parameters. Columns 0 to 3
' hold row-level data, with the minimum and maximum in columns 2 and 3. setDataReadOnlySpDetail
' decides each cell from several inputs: switch rows in the same column, the program number in row
' 0, and lookup tables keyed by login type. For one row's upper bound it calls getAnMax, which
' queries the device. setDataSpFiberPulling and setDataSp2ndArc redo rows 18–20 and 40–44 of one
' column for a given switch value, unlocking and reloading those rows from the device when the
' switch is not "OFF".
Imports com_service.clsCmdResInfo

Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase


    ''' <summary>
    ''' Gives each row a flag: -1 leaves the cell untouched, 0 locks it as unchangeable, 1 locks it
    ''' and replaces its value with NOT_USE_STR, and 2 sets a range tooltip. Switch rules come
    ''' first, and only rows they leave at -1 consult the tables.
    ''' </summary>
    Private Sub setDataReadOnlySpDetail(dgv As DataGridView, Optional addCol As Integer = -1)

        Dim splice_number As Integer

        Dim second_arc_sw As String
        Dim sp_name As String

        For Each col As DataGridViewColumn In dgv.Columns
            ' Columns 0 to 3 are row-level columns, so only program columns from index 4 are
            ' processed.
            If col.Index <= 3 Then
                Continue For
            End If
            ' A positive addCol restricts the work to that one column; the default -1, or 0,
            ' processes every program column.
            If addCol > 0 AndAlso col.Index <> addCol Then
                Continue For
            End If

            ' Row 0 holds the program number, which picks the table column below; CInt needs a
            ' numeric cell here.
            splice_number = CInt(dgv.Item(col.Index, 0).Value.ToString)
            sp_name = dgv.Item(col.Index, 3).Value.ToString
            ' The switches are compared with the literal "OFF", so any other text, NOT_USE_STR
            ' included, counts as on.
            second_arc_sw = dgv.Item(col.Index, 39).Value.ToString
            Dim fiber_pulling_sw As String = dgv.Item(col.Index, 17).Value.ToString

            Dim spSpliceMethod As String = dgv.Item(col.Index, 23).Value.ToString

            For Each dgvR As DataGridViewRow In dgv.Rows
                ' -1 means no rule has decided this row yet.
                Dim option_flg As Integer = -1

                Select Case dgvR.Index
                    Case 40, 41, 42, 43, 44
                        If second_arc_sw = "OFF" Then
                            option_flg = 1
                        End If
                    ' Fiber-pulling rows are disabled here only for programs above 10 whose row-17
                    ' switch is "OFF": program 12 with "OFF" gets flag 1, while program 5 with
                    ' "OFF" falls through to the tables.
                    Case 18, 19, 20
                        If splice_number > 10 AndAlso fiber_pulling_sw = "OFF" Then
                            option_flg = 1
                        End If

                    ' Row 22 never reaches the tables: it is unchangeable (0) for the
                    ' splcie_name_AIAS program and not used (1) for every other program.
                    Case 22
                        If sp_name = splcie_name_AIAS Then
                            option_flg = 0
                        Else
                            option_flg = 1
                        End If

                    ' Other splice methods leave row 23 at -1, so the tables decide it.
                    Case 23
                        If spSpliceMethod = SPLICE_METHOD_QUICK OrElse spSpliceMethod = NOT_USE_STR Then
                            option_flg = 1
                        End If
                End Select

                If option_flg < 0 Then
                    ' Each table row holds a grid row index in column 0 and flags in columns 1–8.
                    ' Non-manager logins use columns 1–4 and manager logins use 5–8. Within each
                    ' group the choice is program 1, then up to 10, then by whether the name
                    ' differs from splcie_name_ATTN. For example, a manager viewing program 7
                    ' reads column 6.
                    For mR As Integer = 0 To UBound(TBL_SP_TYPE)
                        If dgvR.Index = TBL_SP_TYPE(mR, 0) Then
                            If Not (isMgrLogin) Then
                                If splice_number = 1 Then
                                    option_flg = TBL_SP_TYPE(mR, 1)
                                ElseIf splice_number <= 10 Then
                                    option_flg = TBL_SP_TYPE(mR, 2)
                                ElseIf sp_name <> splcie_name_ATTN Then
                                    option_flg = TBL_SP_TYPE(mR, 3)
                                Else
                                    option_flg = TBL_SP_TYPE(mR, 4)
                                End If
                            Else
                                If splice_number = 1 Then
                                    option_flg = TBL_SP_TYPE(mR, 5)
                                ElseIf splice_number <= 10 Then
                                    option_flg = TBL_SP_TYPE(mR, 6)
                                ElseIf sp_name <> splcie_name_ATTN Then
                                    option_flg = TBL_SP_TYPE(mR, 7)
                                Else
                                    option_flg = TBL_SP_TYPE(mR, 8)
                                End If
                            End If
                            Exit For
                        End If
                    Next

                    ' When frm.isSupportFsmaVer250t72Cz2C is true, the second table is searched as
                    ' well and a match there overwrites the flag from TBL_SP_TYPE. A row found in
                    ' neither table keeps -1 and its cell is not touched.
                    If frm.isSupportFsmaVer250t72Cz2C Then
                        For mR As Integer = 0 To UBound(TBL_SP_TYPE_AFT_VER2_50)
                            If dgvR.Index = TBL_SP_TYPE_AFT_VER2_50(mR, 0) Then
                                If Not (isMgrLogin) Then
                                    If splice_number = 1 Then
                                        option_flg = TBL_SP_TYPE_AFT_VER2_50(mR, 1)
                                    ElseIf splice_number <= 10 Then
                                        option_flg = TBL_SP_TYPE_AFT_VER2_50(mR, 2)
                                    ElseIf sp_name <> splcie_name_ATTN Then
                                        option_flg = TBL_SP_TYPE_AFT_VER2_50(mR, 3)
                                    Else
                                        option_flg = TBL_SP_TYPE_AFT_VER2_50(mR, 4)
                                    End If
                                Else
                                    If splice_number = 1 Then
                                        option_flg = TBL_SP_TYPE_AFT_VER2_50(mR, 5)
                                    ElseIf splice_number <= 10 Then
                                        option_flg = TBL_SP_TYPE_AFT_VER2_50(mR, 6)
                                    ElseIf sp_name <> splcie_name_ATTN Then
                                        option_flg = TBL_SP_TYPE_AFT_VER2_50(mR, 7)
                                    Else
                                        option_flg = TBL_SP_TYPE_AFT_VER2_50(mR, 8)
                                    End If
                                End If
                                Exit For
                            End If
                        Next

                    End If

                End If

                ' Flags 0 and 1 set ReadOnly to True and flag 2 leaves it unchanged;
                ' setDataSpFiberPulling and setDataSp2ndArc are what set it back to False for
                ' their rows.
                Select Case option_flg
                    Case 0
                        dgv.Item(col.Index, dgvR.Index).ReadOnly = True
                        dgv.Item(col.Index, dgvR.Index).Style.ForeColor = Color.Gray
                        dgv.Item(col.Index, dgvR.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                    Case 1
                        dgv.Item(col.Index, dgvR.Index).ReadOnly = True
                        dgv.Item(col.Index, dgvR.Index).Style.ForeColor = Color.Gray
                        ' The device value is overwritten, so showing it again needs a fresh read,
                        ' as the setDataSp methods do.
                        dgv.Item(col.Index, dgvR.Index).Value = NOT_USE_STR
                        dgv.Item(col.Index, dgvR.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                    Case 2
                        ' "---" in column 2 or 3 marks a missing bound, but the tooltip shows both
                        ' columns once either is set. For example, min "0" and max "---" produce
                        ' the min label with 0 and the max label with ---.
                        If dgvR.Cells(2).Value.ToString <> "---" Or dgvR.Cells(3).Value.ToString <> "---" Then
                            dgv.Item(col.Index, dgvR.Index).ToolTipText =
                                    My.Resources.SPLICERSETTINGS_DGV_MIN & ":" & dgvR.Cells(2).Value.ToString _
                                    & " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & dgvR.Cells(3).Value.ToString
                        Else
                            ' When neither bound is in the grid, only rows 1, 2, 4 and 26 get a
                            ' tooltip here; all other rows keep theirs.
                            Select Case dgvR.Index
                                Case 1
                                    dgv.Item(col.Index, dgvR.Index).ToolTipText =
                                         " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & 20.ToString _
                                         & My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH

                                Case 2 'Abbreviated name
                                    dgv.Item(col.Index, dgvR.Index).ToolTipText =
                                         " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & 13.ToString _
                                         & My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH

                                Case 4 'Note
                                    dgv.Item(col.Index, dgvR.Index).ToolTipText =
                                         " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & 21.ToString _
                                         & My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH
                                ' getAnMax sends a device command, so each processed column costs
                                ' one round trip for this row.
                                Case 26
                                    If frm.isSupportFsmaVer250t72Cz2C Then
                                        dgv.Item(col.Index, dgvR.Index).ToolTipText =
                                            My.Resources.SPLICERSETTINGS_DGV_MIN & ":0.0 " _
                                         & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" _
                                            & getAnMax(dgv, col.Index)
                                    End If
                            End Select
                        End If
                End Select

            Next

        Next

    End Sub

    ''' <summary>
    ''' Returns the device-reported bound with one decimal; a reply that does not start with
    ''' "AL01E0:" leaves "0.0".
    ''' </summary>
    Private Function getAnMax(dgv As DataGridView, columnIndex As Integer) As String
        Dim serv As New clsComServiceHelper
        Dim cmd As String = ""
        Dim res As com_service.clsCmdResInfo = Nothing
        Dim adrs As String

        Dim anMax As String = "0.0"

        ' The program number is padded to three digits, so "7" gives "007" and the command
        ' "AL01007".
        adrs = dgv.Item(columnIndex, 0).Value.ToString.PadLeft(3, "0"c)
        cmd = "AL01" + adrs
        res = serv.doCommand(cmd, Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(res)

        If res.resText.StartsWith("AL01E0:") Then
            ' Takes the four characters after the first "=" and divides by 10, so a reply ending
            ' "=0125" gives 125 / 10 = "12.5". This needs at least four digits after the "=".
            Dim anString As String = res.resText.Substring(res.resText.IndexOf("=") + 1, 4)
            anMax = Format(CInt(anString) / 10, "#0.0")
        End If

        Return anMax
    End Function

    ''' <summary>
    ''' Unlike setDataReadOnlySpDetail, this ignores the program number, so "OFF" locks rows 18–20
    ''' for every program.
    ''' </summary>
    Private Sub setDataSpFiberPulling(dgv As DataGridView, addCol As Integer, fiberpulling As String)
        Dim splicenumber As Integer = CInt(dgv.Item(addCol, 0).Value.ToString)

        For Each dgvR As DataGridViewRow In dgv.Rows

            Select Case dgvR.Index
                Case 18, 19, 20
                    If fiberpulling = "OFF" Then
                        dgv.Item(addCol, dgvR.Index).ReadOnly = True
                        dgv.Item(addCol, dgvR.Index).Style.ForeColor = Color.Gray
                        dgv.Item(addCol, dgvR.Index).Value = NOT_USE_STR
                        dgv.Item(addCol, dgvR.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                    Else
                        dgv.Item(addCol, dgvR.Index).ReadOnly = False
                        dgv.Item(addCol, dgvR.Index).Style.ForeColor = Color.Black
                        Dim cmd As String = ""
                        Dim adrs As String = splicenumber.ToString.PadLeft(3, "0"c)
                        Select Case dgvR.Index
                            Case 18
                                ' Rows 18, 19 and 20 read parameters 35, 36 and 37, each passed
                                ' through FMT2 after the padded program number.
                                cmd = SPLICE_CMD_GET & adrs & FMT2(35)
                            Case 19
                                cmd = SPLICE_CMD_GET & adrs & FMT2(36)
                            Case 20
                                cmd = SPLICE_CMD_GET & adrs & FMT2(37)
                        End Select

                        Dim retVal As String = getCommandValue(cmd)

                        Select Case dgvR.Index
                            Case 18, 19
                                ' Rows 18 and 19 arrive in hundredths, so 150 becomes "1.50"; row
                                ' 20 stays a whole number.
                                retVal = Format(CInt(retVal) / 100, "#0.00")
                            Case 20
                                retVal = Format(CInt(retVal), "#0")
                        End Select

                        dgv.Item(addCol, dgvR.Index).Value = retVal

                        ' Replaces the "not use" tooltip with the range; if both bounds are "---",
                        ' the tooltip is not changed.
                        If dgvR.Cells(2).Value.ToString <> "---" Or dgvR.Cells(3).Value.ToString <> "---" Then
                            dgv.Item(addCol, dgvR.Index).ToolTipText =
                                     My.Resources.SPLICERSETTINGS_DGV_MIN & ":" & dgvR.Cells(2).Value.ToString _
                                     & " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & dgvR.Cells(3).Value.ToString
                        End If
                    End If


            End Select
        Next

    End Sub

    ''' <summary>
    ''' Refreshes second-arc rows 40–44 of column addCol with the same lock-or-reload pattern as
    ''' setDataSpFiberPulling.
    ''' </summary>
    Private Sub setDataSp2ndArc(dgv As DataGridView, addCol As Integer, s2ndArc As String)
        Dim splicenumber As Integer = CInt(dgv.Item(addCol, 0).Value.ToString)

        For Each dgvR As DataGridViewRow In dgv.Rows

            Select Case dgvR.Index
                Case 40, 41, 42, 43, 44
                    If s2ndArc = "OFF" Then
                        dgv.Item(addCol, dgvR.Index).ReadOnly = True
                        dgv.Item(addCol, dgvR.Index).Style.ForeColor = Color.Gray
                        dgv.Item(addCol, dgvR.Index).Value = NOT_USE_STR
                        dgv.Item(addCol, dgvR.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                    Else
                        dgv.Item(addCol, dgvR.Index).ReadOnly = False
                        dgv.Item(addCol, dgvR.Index).Style.ForeColor = Color.Black
                        Dim cmd As String = ""
                        Dim adrs As String = splicenumber.ToString.PadLeft(3, "0"c)

                        Select Case dgvR.Index
                            Case 40
                                ' Rows 40, 41, 42 and 43 read parameters 66, 67, 68 and 65.
                                cmd = SPLICE_CMD_GET & adrs & FMT2(66)
                            Case 41
                                cmd = SPLICE_CMD_GET & adrs & FMT2(67)
                            Case 42
                                cmd = SPLICE_CMD_GET & adrs & FMT2(68)
                            Case 43
                                cmd = SPLICE_CMD_GET & adrs & FMT2(65)
                            Case 44
                                ' Row 44 is read with FUNCTION_CMD_GET and carries no program
                                ' address, so the same value is read whichever column is
                                ' refreshed.
                                cmd = FUNCTION_CMD_GET & FMT4(Z2C_SP_PARAM.SP_2ND_ARC_WAITING_TIME)
                        End Select

                        Dim retVal As String = getCommandValue(cmd)

                        Select Case dgvR.Index
                            Case 40, 41, 42
                                ' Rows 40–42 arrive in hundredths, so 250 becomes "2.50".
                                retVal = Format(CInt(retVal) / 100, "#0.00")
                            Case 43
                                ' Row 43 is stored offset by 100 and shown relative to "Standard".
                                ' For example, 103 gives "Standard+3" and 100 gives "Standard+0",
                                ' while 95 gives "Standard-5" because the negative number brings
                                ' its own minus sign.
                                Dim ret As Integer = Convert.ToInt32(retVal) - 100
                                If 0 <= ret Then
                                    retVal = "Standard+" & ret
                                Else
                                    retVal = "Standard" & ret
                                End If

                            Case 44
                                retVal = Format(CInt(retVal), "#0")
                        End Select


                        dgv.Item(addCol, dgvR.Index).Value = retVal

                        If dgvR.Cells(2).Value.ToString <> "---" Or dgvR.Cells(3).Value.ToString <> "---" Then
                            dgv.Item(addCol, dgvR.Index).ToolTipText =
                                     My.Resources.SPLICERSETTINGS_DGV_MIN & ":" & dgvR.Cells(2).Value.ToString _
                                     & " " & My.Resources.SPLICERSETTINGS_DGV_MAX & ":" & dgvR.Cells(3).Value.ToString
                        End If
                    End If


            End Select
        Next

    End Sub









End Class
