' Validates and sends edits made in a splice-program grid, where column 0 of each row holds a
' parameter key, row 0 of each column holds a program number, and the columns at
' SP_MIN_VALUE_COL_NUM and SP_MAX_VALUE_COL_NUM hold each row's limits. The validating routine
' sets e.Cancel to reject a value: numbers must fall in the row's range, and power-style values
' must read "Standard+" or "Standard-" followed by a number. The two send routines build a command
' from a prefix constant, the zero-padded three-digit program number, a two-digit item code and a
' four-digit value, then pass it to sendCommand. Neither routine calls the other, and all three
' read the grid and the pending FormattedValue of the same CellValidating event.
Partial Public Class uctSplicerSettings
    Inherits uctBase

#Region "Constant Value"

    ''' <summary>
    '''ARCパラメータ
    ''' </summary>

    ''' <summary>
    '''MFD
    ''' </summary>

    ''' <summary>
    '''2nd. Arc
    ''' </summary>



#End Region

#Region "Interface"

#Region "Compare Method"

    ''' <summary>
    '''SPライングラムのValidatingイベント処理（メインから移植）Z1C-SR11/Z1D-SR11/Z1C-SR12用
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <param name="e"></param>
    Private Sub spliceProgramValidatingProcessPlus(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs)
        ' The row's column 0 names the parameter, so the key decides which rule applies; rows with
        ' any other key are not checked.
        Dim key As String = dgv.Item(0, e.RowIndex).Value.ToString
        '値範囲チェック
        Select Case key
            Case ARC_TIME, PREFUSION_TIME, GAP, OVERLAP, CLEANING_ARC_TIME, REARC_TIME, FOCUS_L, FOCUS_R, CLEAVE_ANGLE_LIMIT, CORE_ANGLE_LIMIT,
                EST_LOSS_LIMIT, FIBER_PULLING_START, FIBER_PULLING_LENGTH, MFD_L, MFD_R, MINIMUM_LOSS, EST_LOSS_COEF, MFD_MISMATCH_COEF,
                TARGET_LOSS, ATTN_COEF, SECOND_ARC_TIME, SECOND_ARC_TIME_ON, SECOND_ARC_TIME_OFF, SECOND_ARC_WAITING_TIME,
                ADD_ARC_TIME, ADD_ARC_TIME_ON, ADD_ARC_TIME_OFF, ADD_ARC_WAITING_TIME
                ' 数値であること
                If Not IsNumeric(e.FormattedValue.ToString) Then
                    ' Setting Cancel keeps the grid in edit mode and does not commit the typed
                    ' text. Return skips the range test, which would throw on text that is not
                    ' numeric.
                    e.Cancel = True
                    Return

                ElseIf Not (Convert.ToDouble(e.FormattedValue) >= Convert.ToDouble(dgv.Item(SP_MIN_VALUE_COL_NUM, e.RowIndex).Value) AndAlso _
                    Convert.ToDouble(dgv.Item(SP_MAX_VALUE_COL_NUM, e.RowIndex).Value) >= Convert.ToDouble(e.FormattedValue)) Then
                    ' 範囲内（Min <= e.FormattedValue <= Max）  ※こちらを使用する
                    e.Cancel = True
                    Return
                End If
                'リコーティング待ち時間チェック
                If (key = SECOND_ARC_WAITING_TIME) Then
                    ' Accepts only whole numbers. For 3.5 the fractional part is 0.5, so the edit
                    ' is cancelled; 3.0 leaves 0 and passes.
                    If CDbl(e.FormattedValue) - Math.Floor(CDbl(e.FormattedValue)) <> 0 Then
                        e.Cancel = True
                    End If
                End If
            Case ARC_POWER, GAPSET_POSITION, SECOND_ARC_POWER, ADD_ARC_POWER
                ' Power-style values must carry an explicit sign after "Standard". "Standard+5"
                ' passes, while "5" or "Standard5" is cancelled.
                If Not (e.FormattedValue.ToString.StartsWith("Standard+") OrElse e.FormattedValue.ToString.StartsWith("Standard-")) Then
                    e.Cancel = True
                    Return
                End If

                ' Removing "Standard" leaves the signed offset, so "Standard-3" becomes "-3". The
                ' stored min and max are stripped the same way, so all three compare as numbers.
                Dim eString As String = e.FormattedValue.ToString.Replace("Standard", "")
                Dim maxString As String = dgv.Item(SP_MAX_VALUE_COL_NUM, e.RowIndex).Value.ToString.Replace("Standard", "")
                Dim minString As String = dgv.Item(SP_MIN_VALUE_COL_NUM, e.RowIndex).Value.ToString.Replace("Standard", "")
                If Not (IsNumeric(eString)) AndAlso IsNumeric(maxString) AndAlso IsNumeric(minString) Then
                    e.Cancel = True
                    Return
                End If

                ' Val reads "-3" as -3. The offset is rejected when IsDecimal returns true for it
                ' or when it falls outside the inclusive min/max range.
                If (IsDecimal(Val(eString))) _
                    Or (Val(eString) < Val(minString)) _
                    Or (Val(maxString) < Val(eString)) Then
                    e.Cancel = True
                    Return
                End If
            Case NAME_NAME
                ' Only the length is checked here: a name longer than SPLICE_ID_NAME_MAX
                ' characters is cancelled.
                If (e.FormattedValue.ToString.Length() > SPLICE_ID_NAME_MAX) Then
                    e.Cancel = True
                End If
            Case Else
                Return
        End Select
    End Sub

    ''' <summary>
    ''' SPライングラムのCellValidating処理へのコマンドパラメータ設定（メインから移植）Z1C-SR11/Z1D-SR11/12用
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <param name="e"></param>
    Private Sub spliceProgramCommandSendProcess(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs)
        ' Row 0 of the edited column holds that column's program number, which every command below
        ' embeds.
        Dim key As String = dgv.Item(0, e.RowIndex).Value.ToString
        Dim result As String = ""
        Select Case key
#Region "ARCパラメータ"
            Case FUSION_TIME
                'Fusion Time：SC02／[Program No.]／14／[秒/100]
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "14" & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))

            Case PREFUSION_TIME
                'Prefusion Time:SC02／[Program No.]／15／[秒/100]
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "15" & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))

            Case ARC_GAP
                'Arc Gap:SC02／[Program No.]／16／[um]
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "16" & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))

            Case OVER_LAP
                'Over Lap:SC02／[Program No.]／17／[um]
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "17" & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))

            Case ARC_POWER
                'Arc Power:SC02／[Program No.]／54／[0.1%]
                'Arc Power:SC02／[Program No.]／61／[0.1%]
                If (isMultiCore) Then
                    ' The signed offset is shifted by 500 so the field stays non-negative.
                    ' "Standard-3" gives -3 + 500 = 497, sent as "0497". isMultiCore selects item
                    ' 61 instead of 54.
                    result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "61" & String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", ""))) + 500)
                Else
                    result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "54" & String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", ""))) + 500)
                End If

            Case ARC_CENTER
                'Arc Center:SC02／[Program No.]／55／[0.1%]
                'Arc Center:SC02／[Program No.]／62／[0.1%]
                If (isMultiCore) Then
                    ' Same 500 shift as arc power. isMultiCore selects item 62 instead of 55.
                    result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "62" & String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", ""))) + 500)
                Else
                    result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "55" & String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", ""))) + 500)
                End If

            Case ALIGN_METHOD
                'Align Method：SC02／[Program No.]／13／[Dataコード]
                Dim dataCode As String = ""
                If e.FormattedValue.ToString = ALIGN_METHOD_DIAMETER Then
                    dataCode = "0002"
                ElseIf e.FormattedValue.ToString = ALIGN_METHOD_AIAS Then
                    dataCode = "0003"
                ElseIf e.FormattedValue.ToString = ALIGN_METHOD_ATTN Then
                    dataCode = "0004"
                ElseIf e.FormattedValue.ToString = ALIGN_METHOD_ADAPTIVE Then
                    dataCode = "0005"
                Else
                    ' Any text not matching the four named methods falls through to "0001".
                    dataCode = "0001"
                End If
                ' dataCode is already four characters, so it is appended without further
                ' formatting.
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "13" & dataCode

            Case SPLICE_ID_NAME
                'Splice ID Name：FN02／[Program No.]／ [Name]
                result = SPLICE_NAME_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & e.FormattedValue.ToString()
#End Region

        End Select

        ' When the key matches no case, result is still the empty string it started with, and that
        ' string is passed to sendCommand.
        sendCommand(result)
    End Sub

    ''' <summary>
    ''' SPライングラムのCellValidating処理へのコマンドパラメータ設定（メインから移植）Z1C-SR11/Z1D-SR11/Z1C-SR12用
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <param name="e"></param>
    Private Sub spliceProgramCommandSendProcessZ1CPlus(ByVal dgv As DataGridView, ByVal e As DataGridViewCellValidatingEventArgs)
        ' Same layout as the routine above. It differs in the power offset base, the fixed item
        ' codes and the early return for unknown keys.
        Dim key As String = dgv.Item(0, e.RowIndex).Value.ToString
        Dim result As String = ""
        Select Case key
#Region "ARCパラメータ"
            Case FUSION_TIME
                'Fusion Time：SC02／[Program No.]／14／[秒/100]
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "14" & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))

            Case PREFUSION_TIME
                'Prefusion Time:SC02／[Program No.]／15／[秒/100]
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "15" & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            Case ARC_GAP
                'Arc Gap:SC02／[Program No.]／16／[um]
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "16" & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))

            Case OVER_LAP
                'Over Lap:SC02／[Program No.]／17／[um]
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "17" & String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))

            Case ARC_POWER
                'Arc Power:SC02／[Program No.]／54／[0.1%]
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "54" & String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))

            Case ARC_CENTER
                'Arc Center:SC02／[Program No.]／55／[0.1%]
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "55" & String.Format("{0:D4}", Convert.ToInt32(Val(e.FormattedValue.ToString.Replace("Standard", "")) + 100))

            Case ALIGN_METHOD
                'Align Method：SC02／[Program No.]／13／[Dataコード]
                Dim dataCode As String = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString())
                result = SPLICE_CMD_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & "13" & dataCode

            Case SPLICE_ID_NAME
                'Splice ID Name：FN02／[Program No.]／ [Name]
                result = SPLICE_NAME_SET & dgv.Item(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c) & e.FormattedValue.ToString()
#End Region
            Case Else
                ' Unknown keys return before sendCommand, so no command is sent for them.
                Return
        End Select

        sendCommand(result)
    End Sub

#End Region

#End Region

End Class
