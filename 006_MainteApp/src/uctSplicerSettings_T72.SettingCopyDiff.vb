' Validates, converts and highlights the differences recorded by settignCopyControl when settings
' are copied onto the splicer settings grids. settingCopy_InputCheck, settingCopy_CreateCommand
' and settingCopy_DispDiffCell each walk that shared diff list by index, from 0 to
' getDiffInfoCount - 1. The first two dispatch on the settings kind string ("SplicePrograms",
' "HeaterPrograms", "OperationSettings" or "FunctionSettings") and throw clsMainteAppException at
' the first entry that fails. settingCopy_CreateCommand writes each built command back at the same
' index as its diff. settingCopy_GetGridInfo picks the tab and grid for a kind and works out how
' many rows and columns are shown, using the hidden row and column lists below.
Imports System
Partial Public Class uctSplicerSettings_T72
    Inherits uctBase

#Region "Class : Common"

#End Region

#Region "Class : Field"

    ''' <summary>
    '''   非表示対象の列リスト (splice program 用)
    '''   @note 可変要素(機種依存)を含む.
    ''' </summary>
    Private invisibleColumnListSpliceProgram As String()

    ''' <summary>
    '''   非表示対象の列リスト (heater program 用)
    '''   @note 可変要素(機種依存)を含む.
    ''' </summary>
    Private invisibleColumnListHeaterProgram As String()

    ''' <summary>
    '''   非表示対象の列リスト (operation settings 用)
    '''   @note 可変要素(機種依存)を含む.
    ''' </summary>
    Private invisibleColumnListOperationSettings As String()

    ''' <summary>
    '''   非表示対象の列リスト (function 用)
    '''   @note 可変要素(機種依存)を含む.
    ''' </summary>
    Private invisibleColumnListFunction As String()

    ''' <summary>
    '''   非表示対象の行リスト (splice program 用)
    '''   @note 斜線表示等によりAppSettingに記載がない状態で呼ばれる.
    ''' </summary>
    Private invisibleRowListSpliceProgramMgr As String()

    ''' <summary>
    '''   非表示対象の行リスト (splice program 2nd 用)
    '''   @note 斜線表示等によりAppSettingに記載がない状態で呼ばれる.
    ''' </summary>
    Private invisibleRowListSpliceProgram2nd As String()

    ''' <summary>
    '''   非表示対象の行リスト (heater program 用)
    '''   @note 斜線表示等によりAppSettingに記載がない状態で呼ばれる.
    ''' </summary>
    Private invisibleRowListHeaterProgramMgr As String()

    ''' <summary>
    '''   非表示対象の行リスト (operation settings 用)
    '''   @note 斜線表示等によりAppSettingに記載がない状態で呼ばれる.
    ''' </summary>
    Private invisibleRowListOperationSettingsMgr As String()

    ''' <summary>
    '''   非表示対象の行リスト (function 用)
    '''   @note 斜線表示等によりAppSettingに記載がない状態で呼ばれる.
    ''' </summary>
    Private invisibleRowListFunctionMgr As String()

    ''' <summary>
    ''' settingCopy_GetGridInfo finds these pages by their Name through TabPages.IndexOfKey, so each
    ''' page name must stay equal to the key string used there.
    ''' </summary>
    Friend WithEvents tabSplicerSettings As System.Windows.Forms.TabControl
    Friend WithEvents tbpSpliceProgram As System.Windows.Forms.TabPage
    Friend WithEvents tbpHeaterProgram As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The key string in settingCopy_GetGridInfo uses the same "tbpOperatinSettings" spelling, so
    ''' renaming one requires renaming the other.
    ''' </summary>
    Friend WithEvents tbpOperatinSettings As System.Windows.Forms.TabPage
    Friend WithEvents tbpFunction As System.Windows.Forms.TabPage

#End Region

#Region "Class : Private Method"


    ''' <summary>
    '''   入力チェック処理
    ''' </summary>
    ''' <param name="dgv">データグリッドビュー</param>
    ''' <param name="val_format"></param>
    ''' <remarks></remarks>
    Private Sub settingCopy_InputCheck(ByVal dgv As DataGridView, ByVal val_format As String)
        ' bufOk starts False, so a val_format that matches no Case fails the first diff with error
        ' 12. An empty diff list skips the loop and only writes the OK log.
        Dim bufOk As Boolean = False
        Dim diff As uctSplicerSettings_SettingCopy.t_diff_info = Nothing

        ' Checking stops at the first invalid entry because of the Throw, so entries after it are
        ' never checked.
        For idx = 0 To settignCopyControl.getDiffInfoCount - 1
            '《差異情報取得》
            diff = settignCopyControl.getDiffInfoByIdx(idx)

            '比較対象値設定
            Select Case val_format
                Case "SplicePrograms"
                    bufOk = settingCopy_SpliceProgram_InputCheck(dgv, diff.row_idx, diff.clm_idx, diff.aft_val)

                Case "HeaterPrograms"
                    bufOk = settingCopy_HeaterProgram_InputCheck(dgv, diff.row_idx, diff.clm_idx, diff.aft_val)

                Case "OperationSettings"
                    bufOk = settingCopy_OperationSettings_InputCheck(dgv, diff.row_idx, diff.clm_idx, diff.aft_val)

                Case "FunctionSettings"
                    bufOk = settingCopy_Function_InputCheck(dgv, diff.row_idx, diff.clm_idx, diff.aft_val)
            End Select

            '入力チェック結果判定
            If bufOk = False Then
                ' Logs code 12 with the diff's row, column and after-value before throwing; the
                ' exception carries the code only as the string "12".
                pbLogWriter.writeWarning("ERR=" & 12 _
                    & "," & diff.row_idx & "," & diff.clm_idx & "," & diff.aft_val)
                Throw New clsMainteAppException(CStr(12))
            End If
        Next idx

        '呼出し終了ログ
        pbLogWriter.writeDebug("settingCopy_InputCheck(OK)" _
            & "dgv=" & dgv.Name _
            & ",val_format=" & val_format)
    End Sub

    ''' <summary>
    '''   実行文作成処理
    ''' </summary>
    ''' <param name="dgv">データグリッドビュー</param>
    ''' <param name="val_format"></param>
    ''' <remarks></remarks>
    Private Sub settingCopy_CreateCommand(ByVal dgv As DataGridView, ByVal val_format As String)
        ' An empty string means failure, so an unmatched val_format gives error 13 on the first
        ' diff.
        Dim bufCmd As String = ""
        Dim diff As uctSplicerSettings_SettingCopy.t_diff_info = Nothing

        For idx = 0 To settignCopyControl.getDiffInfoCount - 1
            '《差異情報取得》
            diff = settignCopyControl.getDiffInfoByIdx(idx)

            '比較対象値設定
            Select Case val_format
                Case "SplicePrograms"
                    bufCmd = settingCopy_SpliceProgram_CreateCommand(dgv, diff.row_idx, diff.clm_idx, diff.aft_val)

                Case "HeaterPrograms"
                    bufCmd = settingCopy_HeaterProgram_CreateCommand(dgv, diff.row_idx, diff.clm_idx, diff.aft_val)

                Case "OperationSettings"
                    bufCmd = settingCopy_OperationSettings_CreateCommand(dgv, diff.row_idx, diff.clm_idx, diff.aft_val)

                Case "FunctionSettings"
                    bufCmd = settingCopy_Function_CreateCommand(dgv, diff.row_idx, diff.clm_idx, diff.aft_val)
            End Select

            '実行文作成結果判定
            If bufCmd = "" Then
                pbLogWriter.writeWarning("ERR=" & 13 _
                    & "," & diff.row_idx & "," & diff.clm_idx & "," & diff.aft_val)
                Throw New clsMainteAppException(CStr(13))
            End If

            ' Stores the command at the diff's own index, which keeps each command paired with the
            ' diff it came from.
            settignCopyControl.setCommandByIdx(idx, bufCmd)
        Next

        '呼出し終了ログ
        pbLogWriter.writeDebug("settingCopy_CreateCommand(OK)" _
            & "dgv=" & dgv.Name _
            & ",val_format=" & val_format)
    End Sub

    ''' <summary>
    '''   変更判定されたセルの色変更処理
    ''' </summary>
    ''' <param name="dgv">データグリッドビュー</param>
    ''' <remarks></remarks>
    Private Sub settingCopy_DispDiffCell(ByVal dgv As DataGridView)
        Dim diff As uctSplicerSettings_SettingCopy.t_diff_info = Nothing
        Dim dgCell As DataGridViewTextBoxCell = Nothing
        ' The DataGridView indexer takes (column, row), hence dgv(diff.clm_idx, diff.row_idx).
        For idx = 0 To settignCopyControl.getDiffInfoCount - 1
            diff = settignCopyControl.getDiffInfoByIdx(idx)
            dgv(diff.clm_idx, diff.row_idx).Dispose()
            With dgv(diff.clm_idx, diff.row_idx)
                ' Each changed position gets a fresh aqua text box cell showing the new and old
                ' values; for example, after "10" and before "8" displays "10 <- 8". The new cell
                ' is handed to replaceCell after the old cell is disposed.
                dgCell = New DataGridViewTextBoxCell
                dgCell.Style.BackColor = Color.Aqua
                dgCell.Value = diff.aft_val & " <- " & diff.bfr_val
                replaceCell(dgv, diff.clm_idx, diff.row_idx, dgCell)
            End With
        Next

        '呼出し終了ログ
        pbLogWriter.writeDebug("settingCopy_DispDiffCell(OK)" _
            & "dgv=" & dgv.Name)
    End Sub

    ''' <summary>
    '''   グリッド情報取得処理
    ''' </summary>
    ''' <param name="val_format">設定種別</param>
    ''' <param name="dgv">データグリッドビュー</param>
    ''' <returns>取得結果(正常:True 異常:False)</returns>
    ''' <remarks></remarks>
    Private Function settingCopy_GetGridInfo(ByVal val_format As String _
                                             , ByRef dgv As DataGridView _
                                             , ByRef dgv_disp_row_cnt As Integer _
                                             , ByRef dgv_disp_column_cnt As Integer) As Boolean
        ' Out values are reset first, so a False return leaves dgv as Nothing and both counts at
        ' -1.
        dgv_disp_row_cnt = -1
        dgv_disp_column_cnt = -1
        dgv = Nothing

        '設定種別でタブ選択
        If val_format = "SplicePrograms" Then
            tabSplicerSettings.SelectedIndex = tabSplicerSettings.TabPages.IndexOfKey("tbpSpliceProgram")
            dgv = dgvSpliceProgram
            ' Shown rows = RowCount minus the hidden manager rows, minus the 2nd-arc rows when
            ' those are hidden, plus one name row. For example, 40 rows with 5 hidden, plus 6
            ' hidden 2nd-arc rows, gives 40 - 5 - 6 + 1 = 30. The hidden lists must already be
            ' assigned, since .Length on Nothing throws.
            dgv_disp_row_cnt = dgv.RowCount
            '補正項目除く
            dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListSpliceProgramMgr.Length
            ' Only Splice Programs subtracts the 2nd-arc rows, and only when is2ndArcDisp is
            ' False.
            If Not is2ndArcDisp Then
                dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListSpliceProgram2nd.Length
            End If
            '名称行分加算
            dgv_disp_row_cnt = dgv_disp_row_cnt + 1
            ' Shown columns = ColumnCount minus the hidden column list; for example, 10 columns
            ' with 3 hidden gives 7.
            dgv_disp_column_cnt = dgv.ColumnCount
            '補正項目除く
            dgv_disp_column_cnt = dgv_disp_column_cnt - invisibleColumnListSpliceProgram.Length

        ElseIf val_format = "HeaterPrograms" Then
            tabSplicerSettings.SelectedIndex = tabSplicerSettings.TabPages.IndexOfKey("tbpHeaterProgram")
            dgv = dgvHeaterProgram
            dgv_disp_row_cnt = dgv.RowCount
            '補正項目除く
            dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListHeaterProgramMgr.Length
            '名称行分加算
            dgv_disp_row_cnt = dgv_disp_row_cnt + 1

            dgv_disp_column_cnt = dgv.ColumnCount
            '補正項目除く
            dgv_disp_column_cnt = dgv_disp_column_cnt - invisibleColumnListHeaterProgram.Length
        ElseIf val_format = "OperationSettings" Then
            tabSplicerSettings.SelectedIndex = tabSplicerSettings.TabPages.IndexOfKey("tbpOperatinSettings")
            dgv = dgvOperationSettings
            dgv_disp_row_cnt = dgv.RowCount
            '補正項目除く
            dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListOperationSettingsMgr.Length
            '名称行分加算
            dgv_disp_row_cnt = dgv_disp_row_cnt + 1

            dgv_disp_column_cnt = dgv.ColumnCount
            '補正項目除く
            dgv_disp_column_cnt = dgv_disp_column_cnt - invisibleColumnListOperationSettings.Length
        ElseIf val_format = "FunctionSettings" Then
            tabSplicerSettings.SelectedIndex = tabSplicerSettings.TabPages.IndexOfKey("tbpFunction")
            dgv = dgvFunction
            dgv_disp_row_cnt = dgv.RowCount
            '補正項目除く
            dgv_disp_row_cnt = dgv_disp_row_cnt - invisibleRowListFunctionMgr.Length
            '名称行分加算
            dgv_disp_row_cnt = dgv_disp_row_cnt + 1
            dgv_disp_column_cnt = dgv.ColumnCount
            '補正項目除く
            dgv_disp_column_cnt = dgv_disp_column_cnt - invisibleColumnListFunction.Length
        Else
            ' Any other kind string selects no tab and returns with the reset out values.
            Return False
        End If

        '戻り値取得
        Return True
    End Function

    ''' <summary>
    '''   入力チェック処理(Splice Program)
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <param name="rowIndex"></param>
    ''' <param name="columnIndex"></param>
    ''' <param name="formattedValue"></param>
    ''' <returns>チェック結果(true:有効 false:無効)</returns>
    ''' <remarks></remarks>
    Private Function settingCopy_SpliceProgram_InputCheck(ByVal dgv As DataGridView _
                                  , ByVal rowIndex As Integer _
                                  , ByVal columnIndex As Integer _
                                  , ByVal formattedValue As String) As Boolean
        ' result starts True, so each check only sets it False on failure, and an item that gets
        ' CHK.OTHER passes without any check.
        Dim result As Boolean = True
        ' The item name in column 0 of the same row decides which check kind applies to the value.
        Dim coName As String = dgv(0, rowIndex).Value.ToString  '0 列目(項目名称)の値を取得
        Dim enCheck As CHK = CHK.NONE
        Dim checkLen As Integer = 0

        ' Maps item names to check kinds: free-text items get a length limit (20, 13 or 21),
        ' numeric items get range checks, "Standard±n" items get FMT_STD, and selection items get
        ' CHK.NONE.
        Select Case coName     '2011/09/01 ADD
            Case SPLICE_PROGRAM
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case "Program Number"
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case NAME_NAME
                '文字数上限チェック
                enCheck = CHK.MAX
                ' For example, a 21-character name fails because 20 < 21.
                checkLen = 20
            Case "Abbreviated name"
                checkLen = 13
                enCheck = CHK.MAX
            Case "Template"
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case "Note"
                checkLen = 21
                enCheck = CHK.MAX
            Case ARC_POWER
                enCheck = CHK.FMT_STD   '2011/11/21 ADD BUG対応 標準変更可能項目に変更
            Case AUTO_POWER
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case GAPSET_POSITION
                enCheck = CHK.FMT_STD   '2012/12/05 Ver1.22 標準変更可能項目に変更
            Case CLEANING_ARC_TIME
                enCheck = CHK.NUM
            Case GAP
                enCheck = CHK.NUM
            Case CLEAVE_ANGLE_LIMIT
                enCheck = CHK.NUM
            Case FIBER_DETECTION
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case CORE_ANGLE_LIMIT
                enCheck = CHK.NUM
            Case ARC_TIME
                enCheck = CHK.NUM
            Case PREFUSE_TIME
                enCheck = CHK.NUM
            Case PREFUSE_POWER
                enCheck = CHK.NUM
            Case OVERLAP
                enCheck = CHK.NUM
            Case FIBER_PULLING
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case FIBER_PULLING_START
                enCheck = CHK.NUM
            Case FIBER_PULLING_LENGTH
                enCheck = CHK.NUM
            Case FIBER_PULLING_SPEED
                enCheck = CHK.NUM
                'コネクタ向け追加項目(start)
            Case ALIGN_METHOD
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case AIAS
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case SPLICE_METHOD
                '選択可能項目のみの入力チェックを行う
                enCheck = CHK.NONE

            Case MFD_MISMATCH_COEF
                enCheck = CHK.NUM
            Case WAVELENGTH
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case MFD_L
                enCheck = CHK.NUM
            Case MFD_R
                enCheck = CHK.NUM
            Case EST_LOSS_COEF
                enCheck = CHK.NUM
            Case MINIMUM_LOSS
                enCheck = CHK.NUM
            Case EST_LOSS_LIMIT
                enCheck = CHK.NUM
            Case REARC_TIME
                enCheck = CHK.NUM
            Case ESTIMATION_MODE
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case REARC_POWER
                enCheck = CHK.FMT_STD   '2012/12/05 Ver1.22 標準変更可能項目に変更
            Case PROOF_TEST
                '選択可能項目のみの入力チェックを行う
                enCheck = CHK.NONE

            Case BUBBLE_CHECK
                '変更チェックのみを行う
                enCheck = CHK.NONE

            Case _2ND_ARC
                '変更チェックのみを行う
                enCheck = CHK.NONE
            Case _2ND_ARC_TIME
                enCheck = CHK.NUM
            Case _2ND_ARC_TIME_ON
                enCheck = CHK.NUM
            Case _2ND_ARC_TIME_OFF
                enCheck = CHK.NUM
            Case _2ND_ARC_POWER
                enCheck = CHK.FMT_STD  '2011/11/21 ADD BUG対応 選択入力にて標準のまま操作実行可能とするための追加
                'コネクタ向け追加項目(end)
            Case _2ND_ARC_WAITING_TIME
                enCheck = CHK.NUM

            Case TARGET_LOSS
                enCheck = CHK.NUM
            Case FIBER_CORE_OFFSET_FOR_ATTN
                enCheck = CHK.NUM_OWN
            Case ATTN_COEF
                enCheck = CHK.NUM
            Case Else
                enCheck = CHK.OTHER
        End Select

        Select Case enCheck
            ' Double.Parse throws on non-numeric text, and the Catch turns that into False. The
            ' range always comes from columns 2 (min) and 3 (max) of dgvSpliceProgram, not from
            ' the dgv argument. For example, with min 0 and max 30, "12.5" passes and "31" fails.
            Case CHK.NUM
                '数字チェック
                Try
                    Dim tmp As Double = Double.Parse(formattedValue)
                    If Not IsNumeric(formattedValue) Then
                        result = False
                    ElseIf Convert.ToDouble(formattedValue) < Convert.ToDouble(dgvSpliceProgram(2, rowIndex).Value) OrElse Convert.ToDouble(dgvSpliceProgram(3, rowIndex).Value) < Convert.ToDouble(formattedValue) Then
                        result = False
                    End If
                    If result Then
                        ' These three items must also be whole numbers: "12.5" gives 12.5 -
                        ' Floor(12.5) = 0.5, which is not 0, so it fails.
                        If coName = _2ND_ARC_WAITING_TIME OrElse coName = FIBER_PULLING_SPEED OrElse coName = PREFUSE_POWER Then  '2012/12/05 Ver1.22 
                            If CDbl(formattedValue) - Math.Floor(CDbl(formattedValue)) <> 0 Then
                                result = False
                            End If
                        End If
                    End If
                Catch ex As Exception
                    result = False  '解析失敗
                End Try
            ' The value must start with "Standard+" or "Standard-". Removing "Standard" from the
            ' value and from the column 2 and 3 limits turns "Standard+3" into "+3" and a limit
            ' "Standard-5" into "-5". Val then compares them numerically, and parse errors in the
            ' Try give False.
            Case CHK.FMT_STD
                '標準変更可能項目フォーマットチェック   '2011/11/21 ADD
                If (formattedValue.StartsWith("Standard+") OrElse formattedValue.StartsWith("Standard-")) = False Then
                    result = False
                Else
                    Dim strValue As String = formattedValue.Replace("Standard", "")
                    Dim max As String = dgvSpliceProgram(3, rowIndex).Value.ToString.Replace("Standard", "")
                    Dim min As String = dgvSpliceProgram(2, rowIndex).Value.ToString.Replace("Standard", "")
                    '数字チェック
                    Try
                        Dim tmp As Double = Double.Parse(strValue)
                        If Not IsNumeric(strValue) AndAlso IsNumeric(max) AndAlso IsNumeric(min) Then
                            result = False
                        ElseIf IsDecimal(Val(strValue)) Or Val(strValue) < Val(min) Or Val(max) < Val(strValue) Then
                            result = False
                        End If
                    Catch ex As Exception
                        result = False  '解析失敗
                    End Try
                End If
            ' Only the length is checked; "Abbreviated name" accepts at most 13 characters, so a
            ' 14-character value fails.
            Case CHK.MAX
                Dim value As String = formattedValue
                If checkLen < value.Length Then
                    result = False
                End If
            ' The range comes from the edited cell's ToolTipText instead of the min/max columns.
            ' The max is the text after the last ":", and the min is the text from the first ":"
            ' up to the character before the first space. For example, "Min:0 Max:5" gives min "0"
            ' and max "5".
            Case CHK.NUM_OWN
                Dim value As String = formattedValue
                '数字チェックのみ
                If IsNumeric(value) = False Then    '2013/06/24
                    result = False
                Else
                    Try
                        Dim strMaxValue As String
                        Dim strMinValue As String
                        Dim toolTip As String = dgv(columnIndex, rowIndex).ToolTipText
                        strMaxValue = toolTip.Substring(toolTip.LastIndexOf(":") + 1)
                        ' If the first space comes before the first colon, the length is negative
                        ' and Substring throws. That exception, like any other here, is logged and
                        ' turns the result into False.
                        strMinValue = toolTip.Substring(toolTip.IndexOf(":") + 1, (toolTip.IndexOf(" ") - 1) - toolTip.IndexOf(":"))
                        If Convert.ToDouble(value) < Convert.ToDouble(strMinValue) OrElse Convert.ToDouble(strMaxValue) < Convert.ToDouble(value) Then
                            result = False
                        End If
                    Catch ex As Exception
                        pbLogWriter.writeError(ex)
                        result = False  '数字以外の場合は無条件でエラー
                    End Try
                End If
            ' The cell must be a combo box cell whose Items list contains the value. Any other
            ' cell type makes CType throw, which is caught and gives False.
            Case CHK.NONE
                Dim cell As DataGridViewComboBoxCell
                Try
                    cell = CType(dgv(columnIndex, rowIndex), DataGridViewComboBoxCell)
                    If Not cell.Items.Contains(formattedValue) Then
                        result = False
                    End If
                Catch ex As Exception
                    '内部値としてセルが作成されていない場合
                    result = False
                End Try
            ' CHK.OTHER items are not checked, so result stays True.
            Case Else 'CHK.OTHER
        End Select
        Return result
    End Function

#End Region


End Class
