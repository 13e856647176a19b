' Decides, cell by cell, which values in a splice-condition grid the user may change, and
' refreshes option rows from the connected splicer. Each column from index 4 on holds one splice
' condition: row 0 is its number and row 3 its name. Columns 2 and 3 hold each row's minimum and
' maximum. setDataReadOnlySpDetail reads a column's switch rows and gives every cell a code from
' fixed row rules, the firmware version, the login role and two lookup tables, then greys, masks
' or annotates the cell, sometimes querying the splicer. The setDataSp routines redo a single
' column after one option switch changes, masking its dependent rows or reloading them through
' commands built from the zero-padded splice number. The tables, the login flag and the special
' name are read but not set here, so they must hold values before these routines run.
Imports com_service

Partial Public Class uctSplicerSettings_T72
    Inherits uctBase

    ''' <summary>
    ''' Prefix followed by the three-digit splice number and a parameter code, used to read one
    ''' splice-condition value through getCommandValue for the fiber-pulling and 2nd-arc rows.
    ''' </summary>
    Private Const SPLICE_CMD_GET As String = "SC01"
    ''' <summary>
    ''' Prefix for row 46. That request carries a parameter code but no splice number.
    ''' </summary>
    Private Const FUNCTION_CMD_GET As String = "SP0"
    ''' <summary>
    ''' Used to read the row 24 value. The NanoTune switch queries write the same literal inline.
    ''' </summary>
    Private Const SPLICE_CMD_GET_NEW As String = "SC04"

    Public Const SLEEVE_ID_NAME_MAX As Integer = 23

    ''' <summary>
    ''' Editability codes per grid row. Column 0 is the grid row index. Columns 1 to 4 give the code
    ''' for a non-manager login under auto-full, auto-personal, other named conditions and the
    ''' condition named splcie_name_ATTN. Columns 5 to 8 give the same four cases for a manager
    ''' login. The codes follow setDataReadOnlySpDetail: 0 locked, 1 not used, 2 editable with a
    ''' range tooltip.
    ''' </summary>
    Private TBL_SP_TYPE(,) As Integer
    ''' <summary>
    ''' Same layout as TBL_SP_TYPE. It is consulted only when the splicer supports the 2.50 FSMA
    ''' option, and a match here replaces the code TBL_SP_TYPE gave.
    ''' </summary>
    Private TBL_SP_TYPE_AFT_VER2_50(,) As Integer

    ''' <summary>
    ''' Selects the manager columns of both tables and opens rows 22 and 23 for more conditions.
    ''' </summary>
    Private isMgrLogin As Boolean

    ''' <summary>
    ''' Written into masked cells and also recognised as input meaning not applicable, so a masked
    ''' cell stays masked on later passes.
    ''' </summary>
    Private Const NOT_USE_STR As String = "----"

    ''' <summary>
    ''' Compared with the row 3 name to choose table column 4 or 8 instead of 3 or 7.
    ''' </summary>
    Private splcie_name_ATTN As String

    Private Const DEF_COL_WIDTH As Integer = 150

    ''' <summary>
    ''' Row 22 applies its newer rule set when the firmware version is at or above this value.
    ''' </summary>
    Private Const VER_T72C_SETTING_OK As Double = 1.19


    '***************************************************************************
    ' ATTEND GRID VIEW ACCESSOR
    '***************************************************************************
    Private Sub setDataReadOnly(ByVal dgv As DataGridView, ByVal readOnlyList As Dictionary(Of String, String()))

        Dim readonly_items() As String

        ' A column is matched when its header text is a dictionary key. Within it, a row is locked
        ' when its column-0 text is in that key's array. Cells are only ever locked and greyed
        ' here, so repeated calls can only add locks.
        For Each col As DataGridViewColumn In dgv.Columns
            If readOnlyList.ContainsKey(col.HeaderText) Then
                readonly_items = readOnlyList(col.HeaderText)

                For Each dr As DataGridViewRow In dgv.Rows
                    If readonly_items.Contains(dr.Cells(0).Value.ToString) Then
                        dgv(col.Index, dr.Index).ReadOnly = True
                        dgv(col.Index, dr.Index).Style.ForeColor = Color.Gray
                    End If
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Works out an editability code for every visible cell of the condition columns and applies
    ''' it. The per-row fields in columns 2 and 3 feed the range tooltips.
    ''' </summary>
    Private Sub setDataReadOnlySpDetail(ByVal dgv As DataGridView, Optional ByVal addCol As Integer = -1)
        '具体的な個別の制項目の編集可否

        Dim ret As Integer
        Dim sp_number As Integer

        For Each col As DataGridViewColumn In dgv.Columns

            ' Columns 0 to 3 are per-row fields, not splice conditions.
            If (col.Index <= 3) Then Continue For         '先頭の4列は操作の対象外

            ' An addCol of 0 or less processes every condition column. Column 0 is skipped anyway,
            ' so 0 and the default -1 behave the same.
            If (addCol > 0) Then
                If (col.Index <> addCol) Then
                    '特定の列(添字)が指定されており、対象でないなら抜ける
                    Continue For
                End If
            End If
            ' Row 0 must hold the splice number as integer text, or CInt fails.
            sp_number = CInt(dgv(col.Index, 0).Value.ToString)                      'X type
            Dim stype As SP_COND_TYPE = getSpCondType(sp_number)
            Dim sp_name As String = dgv.Item(col.Index, 3).Value.ToString
            ' The switch rows are read once, before the row loop. A switch cell already masked
            ' reads "----", not "OFF", so its dependent rows are not masked by the row rules and
            ' fall through to the tables.
            Dim second_arc_sw As String = dgv.Item(col.Index, 41).Value.ToString         'OFFが許可しないセル
            Dim pullf_sw As String = dgv.Item(col.Index, 17).Value.ToString         'OFFが許可しないセル
            Dim splice_method As String = dgv.Item(col.Index, 25).Value.ToString         'Quickが許可しないセル
            ' Row 23 is the NanoTune switch; its value decides whether row 24, the NanoTune
            ' threshold, is marked not used.
            Dim nanotune_sw As String = dgv.Item(col.Index, SP_ROW.ROW_NUM_NANO_TUNE).Value.ToString


            For Each dr As DataGridViewRow In dgv.Rows 'マスク処理

                ' Codes: -1 means undecided, 0 locks the cell with a "not changeable" tip, 1
                ' replaces the value with "----" as not used, and 2 keeps it editable with a
                ' min/max tip. A cell still at -1 after every check is left as it was.
                ret = -1          '-1なら処理を継続

                If Not dr.Visible Then Continue For         '非表示なら設定しない

                Dim point_value As String = dgv(col.Index, dr.Index).Value.ToString       'X ポイント値


                ' Both "---" and "----" are settled as not used, so a "---" cell is rewritten as
                ' "----" below.
                If point_value = "---" Or point_value = NOT_USE_STR Then         '非対象値は対象外で確定
                    ret = 1
                End If

                If ret < 0 Then


                    Dim d As Double

                    ' Rows whose meaning depends on a switch or on the firmware are settled here.
                    ' Rows not listed, and listed rows whose condition does not hold, fall through
                    ' to the tables.
                    Select Case dr.Index

                        Case 42, 43, 44, 45, 46

                            '2段熱収縮関連が 2ND ARCがOFFのときは対象外
                            If second_arc_sw = "OFF" Then
                                ret = 1
                            End If

                        ' Only personal conditions are masked by the fiber-pulling switch. Other
                        ' types fall through to the tables.
                        Case 18, 19, 20

                            'ファイバーパルシングは排他
                            If (stype = SP_COND_TYPE.PERSONAL) AndAlso (pullf_sw = "OFF") Then
                                ret = 1
                            End If

                        ' Example: with firmware 1.20, condition 148 is locked for everyone, while
                        ' condition 20 is editable (code 2) for a manager and locked otherwise.
                        ' With firmware 1.10, conditions 1, 6 and 13 are locked, 11 and 12 are
                        ' editable only for a manager, and all others are not used. The firmware
                        ' version is fetched again for each column that reaches this row.
                        Case 22
                            'ファームウェアバージョンにより編集可否を設定します
                            d = CDbl(settingInfoAccessHelper.getConnectedFusionSplicerInfo().firmwareVersion)
                            If d >= VER_T72C_SETTING_OK Then
                                If sp_number = 1 OrElse sp_number = 13 OrElse (sp_number >= 147 And sp_number <= 150) Then
                                    ret = 0
                                Else
                                    If isMgrLogin Then
                                        ret = 2
                                    Else
                                        ret = 0
                                    End If
                                End If
                            ElseIf sp_number = 1 Or sp_number = 6 Or sp_number = 13 Then
                                ret = 0
                            ElseIf sp_number = 11 Or sp_number = 12 Then
                                If isMgrLogin Then
                                    ret = 2
                                Else
                                    ret = 0
                                End If
                            Else
                                ret = 1
                            End If

                        Case 25
                            ' Row 25 is the splice method itself. It is not editable when it
                            ' reads Quick or has already been masked.
                            If (splice_method = "Quick") OrElse (splice_method = NOT_USE_STR) Then
                                ret = 1
                            End If

                        ' Locked by default. A manager may edit any condition except 150, but for
                        ' conditions 1 and 147 to 149 only when the splicer reports the switch
                        ' enabled. That check sends one SC04 query per such column.
                        Case 23
                            ret = 0

                            If (isMgrLogin) Then
                                'Machine Managerのみ値変更
                                If (sp_number <> 150) Then
                                    If sp_number = 1 OrElse (sp_number >= 147 And sp_number <= 149) Then
                                        If getNanoTuneSwEditable(dgv, col.Index) Then                                           'ナノチューンSWの値により編集可否を設定します
                                            ret = 2
                                        End If
                                    Else
                                        ret = 2
                                    End If
                                End If
                            End If

                        Case 24
                            ' A switch that reads anything other than "OFF", including "----",
                            ' leaves the row to the tables.
                            If nanotune_sw = "OFF" Then
                                ret = 1
                            End If

                    End Select

                    '以下エラーチェック       
                    If (ret < 0) Then
                        ' The scan stops at the first entry whose column 0 equals the row index.
                        ' With no match, ret stays -1.
                        For i As Integer = 0 To UBound(TBL_SP_TYPE)

                            If (dr.Index = TBL_SP_TYPE(i, 0)) Then

                                If Not isMgrLogin Then              '一般管理者

                                    ' The condition type selects the column. For example, a
                                    ' non-manager on an AUTO_PERSONAL condition gets column 2, and
                                    ' a manager on the special-named condition gets column 8.
                                    If (stype = SP_COND_TYPE.AUTO_FULL) Then
                                        ret = TBL_SP_TYPE(i, 1)
                                    ElseIf (stype = SP_COND_TYPE.AUTO_PERSONAL) Then
                                        ret = TBL_SP_TYPE(i, 2)
                                    ElseIf (sp_name <> splcie_name_ATTN) Then
                                        ret = TBL_SP_TYPE(i, 3)
                                    Else
                                        ret = TBL_SP_TYPE(i, 4)
                                    End If
                                Else                            'マシマネ

                                    If (stype = SP_COND_TYPE.AUTO_FULL) Then
                                        ret = TBL_SP_TYPE(i, 5)
                                    ElseIf (stype = SP_COND_TYPE.AUTO_PERSONAL) Then
                                        ret = TBL_SP_TYPE(i, 6)
                                    ElseIf (sp_name <> splcie_name_ATTN) Then
                                        ret = TBL_SP_TYPE(i, 7)
                                    Else
                                        ret = TBL_SP_TYPE(i, 8)
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                        'FSMAオプション
                        'ファームウェアバージョン 2.50以降で有効なテーブルをマッチング 
                        If (frm.isSupportFsmaVer250t72Cz2C) Then
                            For i As Integer = 0 To UBound(TBL_SP_TYPE_AFT_VER2_50)

                                If (dr.Index = TBL_SP_TYPE_AFT_VER2_50(i, 0)) Then

                                    If Not isMgrLogin Then              '一般管理者

                                        If (stype = SP_COND_TYPE.AUTO_FULL) Then
                                            ret = TBL_SP_TYPE_AFT_VER2_50(i, 1)
                                        ElseIf (stype = SP_COND_TYPE.AUTO_PERSONAL) Then
                                            ret = TBL_SP_TYPE_AFT_VER2_50(i, 2)
                                        ElseIf (sp_name <> splcie_name_ATTN) Then
                                            ret = TBL_SP_TYPE_AFT_VER2_50(i, 3)
                                        Else
                                            ret = TBL_SP_TYPE_AFT_VER2_50(i, 4)
                                        End If
                                    Else                            'マシマネ

                                        If (stype = SP_COND_TYPE.AUTO_FULL) Then
                                            ret = TBL_SP_TYPE_AFT_VER2_50(i, 5)
                                        ElseIf (stype = SP_COND_TYPE.AUTO_PERSONAL) Then
                                            ret = TBL_SP_TYPE_AFT_VER2_50(i, 6)
                                        ElseIf (sp_name <> splcie_name_ATTN) Then
                                            ret = TBL_SP_TYPE_AFT_VER2_50(i, 7)
                                        Else
                                            ret = TBL_SP_TYPE_AFT_VER2_50(i, 8)
                                        End If
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    End If


                End If

                '制限条件が見つかった場合のRead only処理
                Select Case ret
                    Case 0
                        ' Code 0 keeps the current value and only locks it.
                        dgv(col.Index, dr.Index).ReadOnly = True
                        dgv(col.Index, dr.Index).Style.ForeColor = Color.Gray
                        dgv(col.Index, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_CHANGE
                    Case 1
                        dgv(col.Index, dr.Index).ReadOnly = True
                        dgv(col.Index, dr.Index).Style.ForeColor = Color.Gray
                        ' The stored value is overwritten. It returns only when a setDataSp
                        ' routine reloads it from the splicer.
                        dgv(col.Index, dr.Index).Value = NOT_USE_STR
                        dgv(col.Index, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                    Case 2       'ツールチップのオーバライド
                        ' Tooltips are set only when the row has a minimum or a maximum. The shown
                        ' values are the text of columns 2 and 3.
                        If (dr.Cells(2).Value.ToString <> "---") Or (dr.Cells(3).Value.ToString <> "---") Then
                            dgv(col.Index, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN + ":" + dr.Cells(2).Value.ToString +
                                                                   " " + My.Resources.SPLICERSETTINGS_DGV_MAX + ":" + dr.Cells(3).Value.ToString

                            Select Case dr.Index
                                ' On a 72C+ with full-auto NanoTune enabled, the row 10 tooltip
                                ' shows a minimum of 3.50 in place of column 2. This costs one
                                ' splicer query per column.
                                Case 10
                                    'ナノチューンSW(フルオート)読み込み
                                    If (frm.is72CPlus) Then
                                        '72C+のみ適用
                                        Dim isFullAutoNanoTuneSw As Boolean = getFullAutoNanoTuneSw(dgv, col.Index)
                                        If isFullAutoNanoTuneSw Then
                                            dgv(col.Index, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN + ":3.50 " +
                                                                                   My.Resources.SPLICERSETTINGS_DGV_MAX + ":" + dr.Cells(3).Value.ToString
                                        End If
                                    End If
                            End Select
                        Else
                            ' With neither limit present, text rows 1, 2 and 4 show fixed maximum
                            ' lengths of 20, 13 and 21.
                            Select Case dr.Index
                                Case 1
                                    dgv(col.Index, dr.Index).ToolTipText = " " + My.Resources.SPLICERSETTINGS_DGV_MAX + ":" + (20).ToString +
                                                                           My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH

                                Case 2
                                    dgv(col.Index, dr.Index).ToolTipText = " " + My.Resources.SPLICERSETTINGS_DGV_MAX + ":" + (13).ToString +
                                                                           My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH

                                Case 4
                                    dgv(col.Index, dr.Index).ToolTipText = " " + My.Resources.SPLICERSETTINGS_DGV_MAX + ":" + (21).ToString +
                                                                           My.Resources.SPLICERSETTINGS_DGV_MAX_LENGTH
                                ' Row 28 reads its maximum from the splicer through getAnMax, and
                                ' only with FSMA 2.50 support. Otherwise no tooltip is set here.
                                Case 28

                                    'アーク前待機調心 の最大値 
                                    If (frm.isSupportFsmaVer250t72Cz2C) Then
                                        dgv(col.Index, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN + ":0.0 " + My.Resources.SPLICERSETTINGS_DGV_MAX + ":" + getAnMax(dgv, col.Index)

                                    End If
                            End Select


                        End If

                End Select
            Next

        Next

    End Sub

    ''' <summary>
    ''' Sends "SC04" plus the three-digit splice number plus "102"; for example, condition 7 gives
    ''' "SC04007102". It returns True only when the reply starts with "SC04E0:" and the four
    ''' characters after its first "=" parse to 1. Any other reply prefix gives False.
    ''' </summary>
    Private Function getNanoTuneSwEditable(ByVal dgv As DataGridView, ByVal columnIndex As Integer) As Boolean

        Dim ch As New clsComServiceHelper
        Dim cmd As String = ""
        Dim resInfo As clsCmdResInfo = Nothing

        Dim retFlg As Boolean = False

        Dim value As Integer
        Dim spno As String

        spno = dgv(columnIndex, 0).Value.ToString.PadLeft(3, "0"c)

        'ナノチューン可否コマンド作成
        cmd = "SC04" + spno + "102"

        resInfo = ch.doCommand(cmd, Nothing, Nothing, Nothing, Nothing, "0") '指定された番号のスプライス条件のナノチューンスイッチ有効無効問い合わせ
        Me.checkSerialComResult(resInfo)        'Error時はExcptionを投げる

        If resInfo.resText.StartsWith("SC04E0:") Then
            Dim value2 As String = resInfo.resText.Substring(resInfo.resText.IndexOf("=") + 1, 4)
            value = CInt(value2)
            If (value = 1) Then             'ナノチューンSW有効
                retFlg = True
            End If

        End If

        Return retFlg

    End Function
    ''' <summary>
    ''' Same request shape as getNanoTuneSwEditable, with "101" in place of "102"; for example,
    ''' condition 147 gives "SC04147101". The result only decides the row 10 tooltip.
    ''' </summary>
    Private Function getFullAutoNanoTuneSw(ByVal dgv As DataGridView, ByVal columnIndex As Integer) As Boolean
        Dim ch As New clsComServiceHelper
        Dim cmd As String = ""
        Dim resInfo As clsCmdResInfo = Nothing

        Dim retFlg As Boolean = False
        Dim value As Integer
        Dim spno As String

        spno = dgv(columnIndex, 0).Value.ToString.PadLeft(3, "0"c)

        'ナノチューン(フルオート)可否コマンド作成
        cmd = "SC04" + spno + "101"

        resInfo = ch.doCommand(cmd, Nothing, Nothing, Nothing, Nothing, "0") '指定された番号のスプライス条件のナノチューンスイッチ有効無効問い合わせ
        Me.checkSerialComResult(resInfo)        'Error時はExcptionを投げる

        If resInfo.resText.StartsWith("SC04E0:") Then
            Dim value2 As String = resInfo.resText.Substring(resInfo.resText.IndexOf("=") + 1, 4)
            value = CInt(value2)
            If (value = 1) Then             'ナノチューンSW(フルオート)有効
                retFlg = True
            End If

        End If

        Return retFlg
    End Function
    ''' <summary>
    ''' Sends "AL01" plus the three-digit splice number. The reply carries the value in tenths:
    ''' "=0025" parses to 25 and is shown as "2.5". A reply without the "AL01E0:" prefix returns the
    ''' default "0.0".
    ''' </summary>
    Private Function getAnMax(ByVal dgv As DataGridView, ByVal columnIndex As Integer) As String

        Dim ch As New clsComServiceHelper
        Dim cmd As String = ""
        Dim resInfo As clsCmdResInfo = Nothing

        Dim anMax As String = "0.0"

        Dim value As Integer
        Dim spno As String

        spno = dgv(columnIndex, 0).Value.ToString.PadLeft(3, "0"c)

        'AnMax読み込みコマンド作成
        cmd = "AL01" + spno

        resInfo = ch.doCommand(cmd, Nothing, Nothing, Nothing, Nothing, "0") '指定された番号のスプライス条件のアーク前待機調心の最大値問い合わせ
        Me.checkSerialComResult(resInfo)        'Error時はExcptionを投げる

        If resInfo.resText.StartsWith("AL01E0:") Then
            Dim value2 As String = resInfo.resText.Substring(resInfo.resText.IndexOf("=") + 1, 4)
            value = CInt(value2)
            '小数点
            anMax = Format(value / 10, "#0.0")
        End If

        Return anMax

    End Function
    '各行の値を設定 
    Private Sub setDataSpFiberPulling(ByVal dgv As DataGridView, ByVal addCol As Integer, ByVal fiberpulling As String)

        '追加される列はインデックスが0なので、グリッドではなく、column(列)で判断する

        '現在のスプライス番号
        Dim spNo As Integer = CInt(dgv(addCol, 0).Value.ToString)
        ' Redoes rows 18 to 20 of one column after the fiber-pulling switch changes. "OFF" masks
        ' them. Any other value unlocks them, restores black text and reloads each value from the
        ' splicer, undoing an earlier mask.
        Dim optional_sw As String

        For Each dr As DataGridViewRow In dgv.Rows

            'ファイバーパルシングセット

            Select Case dr.Index

                Case 18 To 20           'ファイバーパルシングが OFFなら　対象外

                    If (fiberpulling = "OFF") Then                  'オプション対象スイッチが そのグループのスイッチが OFFなら
                        dgv(addCol, dr.Index).ReadOnly = True
                        dgv(addCol, dr.Index).Style.ForeColor = Color.Gray
                        dgv(addCol, dr.Index).Value = NOT_USE_STR
                        dgv(addCol, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                    Else
                        dgv(addCol, dr.Index).ReadOnly = False
                        dgv(addCol, dr.Index).Style.ForeColor = Color.Black

                        optional_sw = ""
                        ' The splice number is left-padded to three digits (5 becomes "005") to
                        ' complete the SC01 request.
                        Dim ex As String = spNo.ToString.PadLeft(3, "0"c)

                        Select Case dr.Index
                            Case 18
                                optional_sw = SPLICE_CMD_GET + ex + FMT2(&H23)
                            Case 19
                                optional_sw = SPLICE_CMD_GET + ex + FMT2(&H24)
                            Case 20
                                optional_sw = SPLICE_CMD_GET + ex + FMT2(&H25)
                        End Select

                        Dim option_value As String = getCommandValue(optional_sw)

                        Select Case dr.Index
                            Case 18, 19
                                '0.01単位
                                option_value = Format(CInt(option_value) / 100, "#0.00")
                            Case 20
                                '1単位
                                option_value = Format(CInt(option_value), "#0")
                        End Select
                        dgv(addCol, dr.Index).Value = option_value

                        ' The tooltip is replaced only when a limit exists. Otherwise the cell
                        ' keeps whatever tooltip it had before.
                        If (dr.Cells(2).Value.ToString <> "---") Or (dr.Cells(3).Value.ToString <> "---") Then
                            dgv(addCol, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN + ":" + dr.Cells(2).Value.ToString +
                                                                    " " + My.Resources.SPLICERSETTINGS_DGV_MAX + ":" + dr.Cells(3).Value.ToString
                        End If
                    End If

            End Select

        Next

    End Sub
    '各行の値を設定 
    Private Sub setDataSp2ndArc(ByVal dgv As DataGridView, ByVal addCol As Integer, ByVal s2ndArc As String)

        '追加される列はインデックスが0なので、グリッドではなく、column(列)で判断する

        '現在のスプライス番号
        Dim spNo As Integer = CInt(dgv(addCol, 0).Value.ToString)
        ' Redoes rows 42 to 46 of one column after the 2nd-arc switch changes, with the same
        ' mask-or-reload pattern as the fiber-pulling routine.
        Dim optional_sw As String

        For Each dr As DataGridViewRow In dgv.Rows

            '2nd Arcセット

            Select Case dr.Index

                Case 42 To 46          'オプション対象 2nd Arcスィッチ
                    If (s2ndArc = "OFF") Then                 'オプション対象スイッチが そのグループのスイッチが OFFなら
                        dgv(addCol, dr.Index).ReadOnly = True
                        dgv(addCol, dr.Index).Style.ForeColor = Color.Gray
                        dgv(addCol, dr.Index).Value = NOT_USE_STR
                        dgv(addCol, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                    Else
                        dgv(addCol, dr.Index).ReadOnly = False
                        dgv(addCol, dr.Index).Style.ForeColor = Color.Black

                        optional_sw = ""
                        Dim ex As String = spNo.ToString.PadLeft(3, "0"c)

                        Select Case dr.Index
                            Case 42
                                optional_sw = SPLICE_CMD_GET + ex + FMT2(&H42)
                            Case 43
                                optional_sw = SPLICE_CMD_GET + ex + FMT2(&H43)
                            Case 44
                                optional_sw = SPLICE_CMD_GET + ex + FMT2(&H44)
                            Case 45
                                optional_sw = SPLICE_CMD_GET + ex + FMT2(&H41)
                            Case 46
                                ' The row 46 request is built from the parameter enum alone and
                                ' contains no splice number.
                                optional_sw = FUNCTION_CMD_GET + FMT4(T72_SP_PARAM.SP_2ND_ARC_WAITING_TIME)
                        End Select

                        Dim option_value As String = getCommandValue(optional_sw)

                        Select Case dr.Index
                            Case 42, 43, 44
                                '0.01単位
                                option_value = Format(CInt(option_value) / 100, "#0.00")
                            Case 45
                                'VSAと同様にしてマイナス補正値を考慮する
                                '補正値
                                Dim correction_value As Integer = Convert.ToInt32(option_value) - 100
                                If 0 <= correction_value Then
                                    option_value = "Standard+" + correction_value.ToString
                                Else
                                    option_value = "Standard" + correction_value.ToString
                                End If
                            Case 46
                                '単位1 
                                option_value = Format(CInt(option_value), "#0")
                        End Select

                        dgv(addCol, dr.Index).Value = option_value

                        If (dr.Cells(2).Value.ToString <> "---") Or (dr.Cells(3).Value.ToString <> "---") Then
                            dgv(addCol, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN + ":" + dr.Cells(2).Value.ToString +
                                                                    " " + My.Resources.SPLICERSETTINGS_DGV_MAX + ":" + dr.Cells(3).Value.ToString
                        End If
                    End If

            End Select

        Next

    End Sub


    Private Sub setDataSpNanoTune(ByVal dgv As DataGridView, ByVal addCol As Integer, ByVal nanotune As String)

        '追加される列はインデックスが0なので、グリッドではなく、column(列)で判断する

        '現在のスプライス番号
        Dim spNo As Integer = CInt(dgv(addCol, 0).Value.ToString)
        ' Redoes only row 24 of one column after the NanoTune switch changes. "OFF" masks it;
        ' otherwise it is unlocked and reloaded.
        Dim optional_sw As String

        For Each dr As DataGridViewRow In dgv.Rows

            'ナノチューンセット


            Select Case dr.Index

                Case 24          'オプション対象 明るさレベル

                    If (nanotune = "OFF") Then                 'オプション対象スイッチが そのグループのスイッチが OFFなら
                        dgv(addCol, dr.Index).ReadOnly = True
                        dgv(addCol, dr.Index).Style.ForeColor = Color.Gray
                        dgv(addCol, dr.Index).Value = NOT_USE_STR
                        dgv(addCol, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_NOT_USE
                    Else
                        '明るさレベル
                        dgv(addCol, dr.Index).ReadOnly = False
                        dgv(addCol, dr.Index).Style.ForeColor = Color.Black

                        optional_sw = ""
                        Dim ex As String = spNo.ToString.PadLeft(3, "0"c)

                        ' Unlike the other option rows, this request uses the SC04 prefix with
                        ' FMT3, and the reply is shown as a whole number.
                        optional_sw = SPLICE_CMD_GET_NEW + ex + FMT3(&H67)
                        Dim reqValue As String = getCommandValue(optional_sw)
                        reqValue = Format(CInt(reqValue), "#0")
                        dgv(addCol, dr.Index).Value = reqValue
                        If (dr.Cells(2).Value.ToString <> "---") Or (dr.Cells(3).Value.ToString <> "---") Then
                            dgv(addCol, dr.Index).ToolTipText = My.Resources.SPLICERSETTINGS_DGV_MIN + ":" + dr.Cells(2).Value.ToString +
                                                                    " " + My.Resources.SPLICERSETTINGS_DGV_MAX + ":" + dr.Cells(3).Value.ToString
                        End If
                    End If

            End Select

        Next

    End Sub
End Class
