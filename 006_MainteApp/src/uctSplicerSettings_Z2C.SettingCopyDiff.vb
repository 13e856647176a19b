' Checks, turns into device commands and highlights the value differences that settignCopyControl
' holds when settings are copied onto one of four grids. settingCopy_InputCheck,
' settingCopy_CreateCommand and settingCopy_DispDiffCell each walk the same diff list by index.
' Each dispatches on a format string ("SplicePrograms", "HeaterPrograms", "OperationSettings" or
' "FunctionSettings") to a per-format helper that takes the grid, row, column and new value.
' settingCopy_GetGridInfo maps the same strings to a tab, a grid and the counts of shown rows and
' columns. The splice-program check chooses a kind of test from the row's name in column 0, then
' tests the value against limits, a length or a cell's list. Failures are logged with row, column
' and value, then thrown as clsMainteAppException with code 12 or 13.
Imports common

Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase

    '20150104
    'Add 20150116 CHANGES_DUMMY

#Region "Setting Copy"

#Region "Input Check"
    ''' <summary>
    ''' Stops at the first diff entry whose new value fails its format's check, so later entries are
    ''' not examined; passing entries are only read, never changed.
    ''' </summary>
    Private Sub settingCopy_InputCheck(ByVal dgv As DataGridView, ByVal val_format As String)
        Dim isOK As Boolean = False
        Dim diffInfo As uctSplicerSettings_SettingCopy.t_diff_info
        ''セルチェック
        For idx As Integer = 0 To settignCopyControl.getDiffInfoCount - 1
            diffInfo = settignCopyControl.getDiffInfoByIdx(idx)
            Select Case val_format
                Case "SplicePrograms"
                    isOK = settingCopy_SpliceProgram_InputCheck(dgv, diffInfo.row_idx, diffInfo.clm_idx, diffInfo.aft_val)
                Case "HeaterPrograms"
                    isOK = settingCopy_HeaterProgram_InputCheck(dgv, diffInfo.row_idx, diffInfo.clm_idx, diffInfo.aft_val)
                Case "OperationSettings"
                    isOK = settingCopy_OperationSettings_InputCheck(dgv, diffInfo.row_idx, diffInfo.clm_idx, diffInfo.aft_val)
                Case "FunctionSettings"
                    isOK = settingCopy_Function_InputCheck(dgv, diffInfo.row_idx, diffInfo.clm_idx, diffInfo.aft_val)
            End Select
            ' isOK starts False and is only set inside a matching case, so an unknown val_format
            ' fails on the first entry; an empty diff list skips the loop and just logs success.
            If isOK = False Then
                pbLogWriter.writeWarning("ERR=" & 12 & "," & diffInfo.row_idx & "," & diffInfo.clm_idx & "," & diffInfo.aft_val)
                Throw New clsMainteAppException(CStr(12))
            End If
        Next
        pbLogWriter.writeDebug("settingCopy_InputCheck(OK)dgv=" & dgv.Name & ",val_format=" & val_format)
    End Sub
#End Region

#Region "Create Command"
    ''' <summary>
    ''' Builds one command per diff entry and writes it back at the same index, so the diff list and
    ''' the stored commands stay aligned one to one.
    ''' </summary>
    Private Sub settingCopy_CreateCommand(ByVal dgv As DataGridView, ByVal val_format As String)
        Dim cmd As String = ""
        Dim diffInfo As uctSplicerSettings_SettingCopy.t_diff_info
        ''セルチェック
        For idx As Integer = 0 To settignCopyControl.getDiffInfoCount - 1
            diffInfo = settignCopyControl.getDiffInfoByIdx(idx)
            Select Case val_format
                Case "SplicePrograms"
                    cmd = settingCopy_SpliceProgram_CreateCommand(dgv, diffInfo.row_idx, diffInfo.clm_idx, diffInfo.aft_val)
                Case "HeaterPrograms"
                    cmd = settingCopy_HeaterProgram_CreateCommand(dgv, diffInfo.row_idx, diffInfo.clm_idx, diffInfo.aft_val)
                Case "OperationSettings"
                    cmd = settingCopy_OperationSettings_CreateCommand(dgv, diffInfo.row_idx, diffInfo.clm_idx, diffInfo.aft_val)
                Case "FunctionSettings"
                    cmd = settingCopy_Function_CreateCommand(dgv, diffInfo.row_idx, diffInfo.clm_idx, diffInfo.aft_val)
            End Select
            ' An empty result counts as failure, so an unknown val_format fails on the first
            ' entry. Commands already stored for earlier entries are left in place when the
            ' exception is thrown.
            If cmd = "" Then
                pbLogWriter.writeWarning("ERR=" & 13 & "," & diffInfo.row_idx & "," & diffInfo.clm_idx & "," & diffInfo.aft_val)
                Throw New clsMainteAppException(CStr(13))
            End If
            ' Stored by idx, the same index used by getDiffInfoByIdx above, so each command
            ' belongs to the diff it was built from.
            settignCopyControl.setCommandByIdx(idx, cmd)
        Next
        pbLogWriter.writeDebug("settingCopy_CreateCommand(OK)dgv=" & dgv.Name & ",val_format=" & val_format)
    End Sub
#End Region

#Region "Disp Diff Cell"
    ''' <summary>
    ''' Marks each changed cell by putting an aqua text box cell in its place that shows "after
    ''' &lt;- before". For example, an after value of 10 and a before value of 8 display as "10
    ''' &lt;- 8".
    ''' </summary>
    Private Sub settingCopy_DispDiffCell(ByVal dgv As DataGridView)
        Dim aftChangedCell As DataGridViewTextBoxCell
        Dim diffInfo As uctSplicerSettings_SettingCopy.t_diff_info


        ''設定値変更があったセルの色を変える。 Add 20150113 Changed_Specification_20150105
        ''変更後の値を表示  <- 変更前の値
        For idx As Integer = 0 To settignCopyControl.getDiffInfoCount - 1
            diffInfo = settignCopyControl.getDiffInfoByIdx(idx)
            dgv(diffInfo.clm_idx, diffInfo.row_idx).Dispose()
            With dgv(diffInfo.clm_idx, diffInfo.row_idx)
                ' A fresh text box cell is built for each entry, so the shown text is the combined
                ' string even where the grid had a list cell at that position.
                aftChangedCell = New DataGridViewTextBoxCell
                aftChangedCell.Style.BackColor = Color.Aqua
                aftChangedCell.Value = diffInfo.aft_val & " <- " & diffInfo.bfr_val
                replaceCell(dgv, diffInfo.clm_idx, diffInfo.row_idx, aftChangedCell)
            End With
        Next
        pbLogWriter.writeDebug("settingCopy_DispDiffCell(OK)dgv=" & dgv.Name)
    End Sub
#End Region

#Region "Get Disp Info"

    ''' <summary>
    ''' Returns False for an unknown format, leaving dgv as Nothing and both counts at -1. On
    ''' success it also switches tabSplicerSettings to the matching tab as a side effect.
    ''' </summary>
    Private Function settingCopy_GetGridInfo(ByVal val_format As String, _
                            ByRef dgv As DataGridView, _
                            ByRef dgv_disp_row_cnt As Integer, _
                            ByRef dgv_disp_column_cnt As Integer) As Boolean

        dgv_disp_row_cnt = -1
        dgv_disp_column_cnt = -1
        dgv = Nothing

        Select Case val_format
            Case "SplicePrograms"
                tabSplicerSettings.SelectedIndex = 0
                dgv = dgvSpliceProgram
                dgv_disp_row_cnt = dgv.RowCount
                ' Rows in each hidden-row list are taken off the total. For example, 40 rows, 5 in
                ' the Mgr list, 6 in the 2nd-arc list while is2ndArcDisp is False, and 2 in the
                ' align list while isAlignMethodDisp is False give 40-5-6-2+1 = 28.
                dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListSpliceProgramMgr.Length
                If is2ndArcDisp = False Then  'Add 20150105
                    dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListSpliceProgram2nd.Length
                End If
                If isAlignMethodDisp = False Then  ''Add 20150105
                    dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListSpliceProgramAlignMethod.Length
                End If
                ' The same +1 is added for every format, while the column counts below get no such
                ' adjustment.
                dgv_disp_row_cnt = dgv_disp_row_cnt + 1

                ' Column count is the grid's column total minus the hidden-column list, e.g. 6
                ' columns with 2 hidden give 4.
                dgv_disp_column_cnt = dgv.ColumnCount
                dgv_disp_column_cnt = dgv_disp_column_cnt - invisibleColumnListSpliceProgram.Length

            Case "HeaterPrograms"
                tabSplicerSettings.SelectedIndex = 1
                dgv = dgvHeaterProgram
                dgv_disp_row_cnt = dgv.RowCount
                dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListHeaterProgramMgr.Length
                dgv_disp_row_cnt = dgv_disp_row_cnt + 1

                dgv_disp_column_cnt = dgv.ColumnCount
                dgv_disp_column_cnt = dgv_disp_column_cnt - invisibleColumnListHeaterProgram.Length

            Case "OperationSettings"
                tabSplicerSettings.SelectedIndex = 2
                dgv = dgvOperationSettings
                dgv_disp_row_cnt = dgv.RowCount
                dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListOperationSettingsMgr.Length
                dgv_disp_row_cnt = dgv_disp_row_cnt + 1

                dgv_disp_column_cnt = dgv.ColumnCount
                dgv_disp_column_cnt = dgv_disp_column_cnt - invisibleColumnListOperationSettings.Length

            Case "FunctionSettings"
                tabSplicerSettings.SelectedIndex = 3
                dgv = dgvFunction
                dgv_disp_row_cnt = dgv.RowCount
                dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListFunctionMgr.Length
                dgv_disp_row_cnt = dgv_disp_row_cnt + 1

                dgv_disp_column_cnt = dgv.ColumnCount
                dgv_disp_column_cnt = dgv_disp_column_cnt - invisibleColumnListFunction.Length

            Case Else
                Return False
        End Select

        Return True

    End Function

#End Region

    ''' <summary>
    ''' Returns True when formattedValue suits the setting named in column 0 of rowIndex. The name
    ''' picks a kind of check, and the second Select then applies that check.
    ''' </summary>
    Private Function settingCopy_SpliceProgram_InputCheck(ByVal dgv As DataGridView, _
                                                 ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByVal formattedValue As String) As Boolean

        'RecoveryDBの先頭カラムの設定項目名を取得する
        Dim val_check As CHK
        Dim max_len As Integer
        Dim dispName As String = dgv(0, rowIndex).Value.ToString()
        Dim isOK As Boolean = True

        ' max_len only matters for CHK.MAX, so it is set just by the three text-length rows.
        val_check = CHK.NONE
        max_len = 0
        ''設定値チェック
        Select Case dispName
            Case SPLICE_PROGRAM '"Splice Program"
                val_check = CHK.NONE
            Case "Program Number"
                val_check = CHK.NONE
            Case NAME_NAME '"Name"
                val_check = CHK.MAX
                max_len = 20
            Case "Abbreviated name"
                max_len = 13
                val_check = CHK.MAX
            Case "Template"
                val_check = CHK.NONE
            Case "Note"
                max_len = 21
                val_check = CHK.MAX
            Case ARC_POWER '"Arc Power"
                val_check = CHK.FMT_STD
            Case AUTO_POWER '"Auto Power"
                val_check = CHK.NONE
            Case GAPSET_POSITION '"Gapset Position"
                val_check = CHK.FMT_STD
            Case CLEANING_ARC_TIME '"Cleaning Arc Time"
                val_check = CHK.NUM
            Case GAP '"Gap"
                val_check = CHK.NUM
            Case CLEAVE_ANGLE_LIMIT '"Cleave Angle Limit"
                val_check = CHK.NUM
            Case FIBER_DETECTION '"Fiber Detection"
                val_check = CHK.NONE
            Case CORE_ANGLE_LIMIT '"Core Angle Limit"
                val_check = CHK.NUM
            Case ARC_TIME '"Arc Time"
                val_check = CHK.NUM
            Case PREFUSE_TIME '"Prefuse Time"
                val_check = CHK.NUM
            Case PREFUSE_POWER '"Prefuse Power"
                val_check = CHK.NUM
            Case OVERLAP '"Overlap"
                val_check = CHK.NUM
            Case FIBER_PULLING '"Fiber Pulling"
                val_check = CHK.NONE
            Case FIBER_PULLING_START '"Fiber Pulling Start"
                val_check = CHK.NUM
            Case FIBER_PULLING_LENGTH '"Fiber Pulling Length"
                val_check = CHK.NUM
            Case FIBER_PULLING_SPEED '"Fiber Pulling Speed"
                val_check = CHK.NUM
            Case ALIGN_METHOD '"Align Method"
                val_check = CHK.NONE
            Case AIAS '"AIAS" ''Add 20141216 AIAS
                val_check = CHK.NONE
            Case SPLICE_METHOD '"Splice Method"
                val_check = CHK.NONE
            Case MFD_MISMATCH_COEF '"MFD Mismatch Coef."
                val_check = CHK.NUM
            Case WAVELENGTH '"Wavelength"
                val_check = CHK.NONE
            Case MFD_L '"MFD-L"
                val_check = CHK.NUM
            Case MFD_R '"MFD-R"
                val_check = CHK.NUM
            Case EST_LOSS_COEF '"Est. Loss Coef."
                val_check = CHK.NUM
            Case MINIMUM_LOSS '"Minimum Loss"
                val_check = CHK.NUM
            Case EST_LOSS_LIMIT '"Est. Loss Limit"
                val_check = CHK.NUM
            Case REARC_TIME '"Rearc Time"
                val_check = CHK.NUM
            Case ESTIMATION_MODE '"Estimation Mode"
                val_check = CHK.NONE
            Case REARC_POWER '"Rearc Power"
                val_check = CHK.FMT_STD
            Case PROOF_TEST '"Proof Test"
                val_check = CHK.NONE
            Case BUBBLE_CHECK '"Bubble Check"
                val_check = CHK.NONE
            Case _2ND_ARC '"2nd. Arc"
                val_check = CHK.NONE
            Case _2ND_ARC_TIME '"2nd. Arc Time"
                val_check = CHK.NUM
            Case _2ND_ARC_TIME_ON '"2nd. Arc Time(ON)"
                val_check = CHK.NUM
            Case _2ND_ARC_TIME_OFF '"2nd. Arc Time(OFF)"
                val_check = CHK.NUM
            Case _2ND_ARC_POWER '"2nd. Arc Power"
                val_check = CHK.FMT_STD
            Case _2ND_ARC_WAITING_TIME '"2nd. Arc Waiting Time"
                val_check = CHK.NUM
            Case TARGET_LOSS '"Target Loss"
                val_check = CHK.NUM
            Case FIBER_CORE_OFFSET_FOR_ATTN '"Fiber Core Offset for ATTN"
                val_check = CHK.NUM_OWN
            Case ATTN_COEF '"ATTN Coef."
                val_check = CHK.NUM
            ' CHK.OTHER has no case in the check below, so values for unlisted names keep isOK
            ' True and pass.
            Case Else
                val_check = CHK.OTHER
        End Select

        ''設定値チェック:OKの場合、、trueが返る
        Select Case val_check
            ' The value must parse as a Double and lie between the lower limit in column 2 and the
            ' upper limit in column 3 of dgvSpliceProgram, ends included. With limits 0 and 30,
            ' 12.5 passes and 31 fails; parse or conversion errors land in the Catch and give
            ' False.
            Case CHK.NUM
                Try
                    Double.Parse(formattedValue)    '数値型以外であれば例外発生
                    If IsNumeric(formattedValue) = False OrElse _
                       (System.Convert.ToDouble(formattedValue) < System.Convert.ToDouble(dgvSpliceProgram.Item(2, rowIndex).Value) OrElse _
                        System.Convert.ToDouble(dgvSpliceProgram.Item(3, rowIndex).Value) < System.Convert.ToDouble(formattedValue)) Then
                        isOK = False
                    End If
                    ''小数点チェック
                    If isOK = True Then
                        ''小数点が入力不可項目の場合　小数点エラー
                        If dispName = _2ND_ARC_WAITING_TIME _
                                OrElse dispName = FIBER_PULLING_SPEED _
                                OrElse dispName = PREFUSE_POWER Then
                            ''小数点以下が0以外の場合小数エラー
                            If CDbl(formattedValue) - System.Math.Floor(CDbl(formattedValue)) <> 0 Then
                                ' Only whole numbers are accepted for 2nd Arc Waiting Time, Fiber
                                ' Pulling Speed and Prefuse Power. For example, 12.5 - Floor(12.5)
                                ' = 0.5, so it fails, while 12 passes.
                                isOK = False
                            End If
                        End If
                    End If
                Catch ex As Exception
                    isOK = False
                End Try
            ' The value must begin with "Standard+" or "Standard-". "Standard" is then stripped
            ' from the value and from both limit cells, so "Standard+5" becomes "+5" and is
            ' compared through Val with the stripped limits, e.g. -10 and +10.
            Case CHK.FMT_STD
                '文字列比較
                If formattedValue.StartsWith("Standard+") = False _
                    AndAlso formattedValue.StartsWith("Standard-") = False Then
                    ''Standardで始まっていない場合
                    isOK = False
                Else
                    '"Standard" 文字短縮後数値チェック
                    Dim formattedValue2 As String = formattedValue.Replace("Standard", "")
                    Dim formattedValueMama As String = dgvSpliceProgram(3, rowIndex).Value.ToString().Replace("Standard", "") '上限数値
                    Dim formattedValueMini As String = dgvSpliceProgram(2, rowIndex).Value.ToString().Replace("Standard", "") '下限数値
                    '数値変換チェック
                    Try
                        ' A leftover such as "+abc" makes Double.Parse throw, which the Catch
                        ' turns into False before any limit comparison.
                        Double.Parse(formattedValue2)    '数値型以外であれば例外発生
                        'VB6.0互換機能で判断
                        If IsNumeric(formattedValue2) = False AndAlso IsNumeric(formattedValueMama) AndAlso IsNumeric(formattedValueMini) Then
                            isOK = False
                        Else
                            'Modify 2020/03/10 FEBS-926 修正時、整合確認のコードでエラーになる対応
                            '10進数小数点の箇所で、入力された値がIsDecimal値と同じの場合false になる
                            If IsDecimal(Val(formattedValue2)) Or _
                                Val(formattedValue2) < Val(formattedValueMini) Or _
                                Val(formattedValueMama) < Val(formattedValue2) Then
                                isOK = False
                            End If
                        End If
                    Catch ex As Exception
                        isOK = False
                    End Try
                End If
            ' Length is compared with max_len (20 for Name, 13 for Abbreviated name, 21 for Note);
            ' a value exactly max_len characters long passes.
            Case CHK.MAX
                If max_len < formattedValue.Length Then
                    ''長さチェック
                    isOK = False
                End If
            Case CHK.NUM_OWN
                ''数字チェック
                If IsNumeric(formattedValue) = False Then
                    ''数値チェック
                    isOK = False
                Else
                    ' Limits come from the cell's tooltip. min is the text between the first ":"
                    ' and the first space, and max is everything after the last ":". For example,
                    ' "Min:-5 Max:5" gives min "-5" and max "5", and the value must lie in that
                    ' range, ends included.
                    Try
                        Dim tooltip_msg As String = dgv(columnIndex, rowIndex).ToolTipText
                        Dim max As String = tooltip_msg.Substring(tooltip_msg.LastIndexOf(":") + 1)
                        Dim min As String = tooltip_msg.Substring(tooltip_msg.IndexOf(":") + 1, tooltip_msg.IndexOf(" ") - 1 - tooltip_msg.IndexOf(":"))
                        If System.Convert.ToDouble(formattedValue) < System.Convert.ToDouble(min) OrElse _
                            System.Convert.ToDouble(max) < System.Convert.ToDouble(formattedValue) Then

                            isOK = False
                        End If
                    Catch ex As Exception
                        pbLogWriter.writeError(ex)
                        isOK = False
                    End Try
                End If
            ' The cell must be a DataGridViewComboBoxCell whose item list contains formattedValue.
            ' A cell of another type makes CType throw, which is caught and treated as failure.
            Case CHK.NONE
                '項目の選択可能範囲に存在しなければエラー
                Try
                    Dim dgvCombo As DataGridViewComboBoxCell

                    dgvCombo = CType(dgv(columnIndex, rowIndex), DataGridViewComboBoxCell)
                    If dgvCombo.Items.Contains(formattedValue) = False Then
                        isOK = False
                    End If
                Catch ex As Exception
                    isOK = False
                End Try
        End Select
        ' isOK starts True, so a value is rejected only when one of the branches above cleared it.
        Return isOK

    End Function

#End Region

End Class
