' Turns one edited cell of a splice-program grid into a single text command and passes it to
' sendCommand. The edited column selects the program, whose node number comes from that column's
' row-0 cell. The row selects which parameter is set and how the typed text is encoded. Most rows
' build SPLICE_CMD_SET, the node, a parameter code passed through FMT2, and a four-digit value.
' Other rows use name commands, literal prefixes that depend on frm.isSupportFsmaVer250t72Cz2C, or
' FUNCTION_CMD_SET. Rows that leave the string empty send nothing.
Imports System.Net.Sockets

Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase




    ''' <summary>
    ''' Reads the pending text from e.FormattedValue, which during CellValidating is the value not
    ''' yet committed to the cell, so the device receives the new value before the grid stores it.
    ''' </summary>
    Private Sub spliceProgramCommandSendProcess(ByVal dgv As DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        Dim sendStr As String = ""
        ' Starts as the raw typed text; most cases overwrite it with an encoded form.
        Dim sendValue As String = e.FormattedValue.ToString
        ' Row 0 of the edited column must hold a value, or ToString throws. For example, "7"
        ' becomes "007". PadLeft never shortens, so "1234" stays four characters.
        Dim nodeStr As String = dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c)

        ' Rows -1, 0 and 3, and any row above 44, match no command, so sendStr stays empty and
        ' nothing is sent.
        Select Case e.RowIndex
            Case -1
            Case 0 '手动接续模式

            Case 1
                ' Names are sent exactly as typed, with no padding or encoding.
                sendStr = SPLICE_NAME_SET & nodeStr & e.FormattedValue.ToString
            Case 2
                sendStr = SPLICE_ABB_NAME_SET & nodeStr & e.FormattedValue.ToString
            Case 3 ' Equalize Pwr

            Case 4
                ' When the flag is false, this row sends nothing.
                If frm.isSupportFsmaVer250t72Cz2C Then
                    sendStr = "NS02" & nodeStr & e.FormattedValue.ToString
                End If
            Case 5
                ' The offset rule strips "Standard", lets Val read the leading signed number, adds
                ' 100 and pads to four digits. "Standard+5" gives 105, which is sent as "0105".
                ' "Standard" alone gives Val("") = 0, which is sent as "0100". "Standard-3" gives
                ' "0097".
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H9) & sendValue
            Case 6
                ' Text choices go through SplicePlogramPlus_StrToCode, and its result is sent
                ' unchanged.
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H3B) & sendValue
            Case 7
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&HB) & sendValue
            Case 8
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H13) & sendValue
            Case 9
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H19) & sendValue
            Case 10
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H1A) & sendValue
            Case 11
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H40) & sendValue
            Case 12
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H29) & sendValue
            Case 13
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H1B) & sendValue
            Case 14
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H1E) & sendValue
            Case 15
                ' There is no scaling here. The text must be a whole number: "3" becomes "0003",
                ' and text with a decimal point throws a FormatException.
                sendValue = String.Format("{0:D4}", Convert.ToInt32((e.FormattedValue)))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H1D) & sendValue
            Case 16
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H1F) & sendValue
            Case 17
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H22) & sendValue
            Case 18
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H23) & sendValue
            Case 19
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H24) & sendValue
            Case 20
                sendValue = String.Format("{0:D4}", Convert.ToInt32((e.FormattedValue)))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H25) & sendValue
            Case 21
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H39) & sendValue
            Case 22
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H55) & sendValue
            Case 23
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H7) & sendValue
            Case 24
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H2D) & sendValue
            Case 25
                ' This row scales by 10 instead of 100, so "2.5" becomes "0025".
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 10))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H51) & sendValue
            Case 26
                ' When the flag is set, the value is scaled by 10 and follows the node directly,
                ' with no FMT2 parameter code.
                If frm.isSupportFsmaVer250t72Cz2C Then
                    sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 10))
                    sendStr = "AN02" & nodeStr & sendValue
                End If

            Case 27
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H52) & sendValue
            Case 28
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H2A) & sendValue
            Case 29
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H2B) & sendValue
            Case 30
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H2C) & sendValue
            Case 31
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H30) & sendValue
            Case 32
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H31) & sendValue
            Case 33
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H32) & sendValue
            Case 34
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H33) & sendValue
            Case 35
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H38) & sendValue

            Case 36
                ' Same "Standard" offset rule as rows 5, 7 and 43, with the result sent under
                ' parameter code &H34.
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H34) & sendValue
            Case 37
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H35) & sendValue
            Case 38
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H56) & sendValue
            Case 39
                sendValue = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H46) & sendValue
            Case 40
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H42) & sendValue
            Case 41
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H43) & sendValue
            Case 42
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H44) & sendValue
            Case 43
                sendValue = String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))
                sendStr = SPLICE_CMD_SET & nodeStr & FMT2(&H41) & sendValue
            Case 44
                ' This is the only row whose command carries no node number. It builds
                ' FUNCTION_CMD_SET, then the enum parameter id passed through FMT4, then the typed
                ' text passed through FMT4.
                sendValue = FMT4(e.FormattedValue.ToString)
                sendStr = FUNCTION_CMD_SET & FMT4(modConstants_Z2C.Z2C_SP_PARAM.SP_2ND_ARC_WAITING_TIME) & sendValue
        End Select

        ' Each validated edit sends at most one command, and an empty string means the row has
        ' nothing to send.
        If sendStr <> "" Then
            Me.sendCommand(sendStr)
        End If
    End Sub

End Class
