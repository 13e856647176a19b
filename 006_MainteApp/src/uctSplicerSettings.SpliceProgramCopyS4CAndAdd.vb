' Copies one splice program into a new program number, both on the connected splicer and in the
' settings grid. The copy routine reads the selected grid column row by row and fills the dialog's
' copyDataInfo with current values and the Min/Max limits from the grid's limit columns. It then
' shows the dialog and, on OK, sends the program to the splicer, writes the new row values and
' reapplies read-only, data-type, format and combo-box settings. The add routine builds one set
' command per setting item, mostly by reading the item back from the source program, and sends the
' name command before the list. It sends every queued command only once the whole list has been
' built.
Partial Public Class uctSplicerSettings
    Inherits uctBase
#Region " 変数定義 "

#End Region

#Region " コピーProgramフォームのタイトル "
#End Region

#Region " ブラインド4Aのコピー操作(個別) "
    ''' <summary>
    ''' Needs a grid with at least one selected cell; the first selected cell's column is the source
    ''' program. Nothing is shown unless that column is editable and its program-number row holds a
    ''' value, because copyProgramNumber stays empty otherwise.
    ''' </summary>
    Private Sub spliceProgramCopyProcessS4C(ByVal dgv As DataGridView)

        ' Doubles as the "source found" flag: it is only set in the PROGRAM_NUMBER branch, and the
        ' dialog is shown only when it is not empty.
        Dim copyProgramNumber As String = ""
        Dim key As String = ""
        ' Filled from the program-number row and handed to the dialog and, after OK, to
        ' setCopyDataRowValueS4C, so both work from the same list.
        Dim programNumberList As New Dictionary(Of String, Integer)
        ' The dialog gets this control as its owner, and its copyDataInfo object carries every
        ' value between the grid, the dialog and the send routine.
        Dim frmAddSpliceProgramS4C As New frmAddSpliceProgramS4C(Me)

        ' Only SelectedCells(0) counts; with several cells selected, the column of the first one
        ' in that collection is copied.
        Dim sourceColumn As Integer = dgv.SelectedCells(0).ColumnIndex
        ' The dialog's combo boxes reuse this control's ON/OFF and wavelength lists, so its
        ' choices match the grid's.
        frmAddSpliceProgramS4C.copyDataInfo.comboBoxFiberPulling = comboBoxONOFF
        frmAddSpliceProgramS4C.copyDataInfo.comboBoxWavelength = comboBoxWavelengthPlus

#Region "選択Row設定"
        Dim itemName As String = ""
        Dim max As Integer

        ' 書き込み可能なColumnの場合
        If dgv.Columns(sourceColumn).ReadOnly <> True Then
            ' The source column name is kept as the key that setCopyDataRowValueS4C uses to find
            ' the source column again after the dialog closes.
            key = dgv.Columns(sourceColumn).Name
            For Each row As DataGridViewRow In dgv.Rows
                ' Rows are identified by the item name in their first cell, not by their position,
                ' so rows can be reordered without changing this loop.
                itemName = row.Cells(0).Value.ToString
                ' A row with no value in the source column is skipped, so the dialog field for
                ' that item keeps whatever default copyDataInfo already holds.
                If dgv.Item(sourceColumn, row.Index).Value Is Nothing Then

                ElseIf itemName = PROGRAM_NUMBER Then
                    ' The program numbers already in use come from this row so the dialog can
                    ' check a new number against them.
                    programNumberList = getProgramNumberList(row)
                    frmAddSpliceProgramS4C.copyDataInfo.programNumberList = programNumberList
                    ' The upper limit for a new program number is read from the grid's max-value
                    ' column of this row. The lower limit below it is fixed, not read.
                    frmAddSpliceProgramS4C.copyDataInfo.nProgramNumberMax = Convert.ToInt32(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nProgramNumberMin = 151 ' +1済み
                    copyProgramNumber = dgv.Item(sourceColumn, row.Index).Value.ToString
                    ' The last column's program number is the starting point for the suggested new
                    ' number.
                    max = Convert.ToInt32(dgv.Item(dgv.Columns.Count - 1, row.Index).Value)
                    ' Sets a floor for the suggestion. If the last column holds 120, max becomes
                    ' 150 and the dialog proposes "151". If it holds 160, the dialog proposes
                    ' "161".
                    If max < 151 Then
                        max = 150
                    End If
                    ' This is only the starting suggestion; the number actually used is whatever
                    ' sProgramNumberVal holds after the dialog returns OK.
                    frmAddSpliceProgramS4C.copyDataInfo.sProgramNumberVal = (max + 1).ToString
                    ' The title joins the copy resource text, COPY_FORM_TITLE and the source
                    ' column's value in row 0, so the dialog shows which program is being copied.
                    frmAddSpliceProgramS4C.copyDataInfo.sFormTxt = My.Resources.SPLICERSETTINGS_CMS_COPY & COPY_FORM_TITLE & dgv.Item(sourceColumn, 0).Value.ToString
                ElseIf itemName = NAME_NAME Then
                    ' The name's maximum length is the constant SPLICE_ID_NAME_MAX, not a value
                    ' read from the grid's limit columns.
                    frmAddSpliceProgramS4C.copyDataInfo.sNameNameVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                    frmAddSpliceProgramS4C.copyDataInfo.nNameNameMax = SPLICE_ID_NAME_MAX
                ElseIf itemName = TEMPLATE Then
                    frmAddSpliceProgramS4C.copyDataInfo.sTemplateVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = ARC_TIME Then
                    ' Numeric items follow one pattern: Max and Min come from the grid's limit
                    ' columns as Decimal, and the current value is passed as text. A limit cell
                    ' that is not numeric makes Convert.ToDecimal throw.
                    frmAddSpliceProgramS4C.copyDataInfo.nArcTimeMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nArcTimeMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sArcTimeVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = PREFUSION_TIME Then
                    frmAddSpliceProgramS4C.copyDataInfo.nPrefuseTimeMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nPrefuseTimeMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sPrefuseTimeVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = GAP Then
                    frmAddSpliceProgramS4C.copyDataInfo.nGapMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nGapMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sGapVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = OVERLAP Then
                    frmAddSpliceProgramS4C.copyDataInfo.nOverlapMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nOverlapMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sOverlapVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = ARC_POWER Then
                    ' These cells may carry the text "Standard" next to the number, so it is
                    ' removed before parsing. For example "Standard 0" becomes " 0", which
                    ' Convert.ToDecimal reads as 0. The current value is stripped the same way
                    ' before the dialog shows it.
                    frmAddSpliceProgramS4C.copyDataInfo.nArcPowerMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    frmAddSpliceProgramS4C.copyDataInfo.nArcPowerMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    frmAddSpliceProgramS4C.copyDataInfo.sArcPowerVal = dgv.Item(sourceColumn, row.Index).Value.ToString.Replace("Standard", "")
                ElseIf itemName = GAPSET_POSITION Then
                    frmAddSpliceProgramS4C.copyDataInfo.nGapsetPositionMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    frmAddSpliceProgramS4C.copyDataInfo.nGapsetPositionMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value.ToString.Replace("Standard", ""))
                    frmAddSpliceProgramS4C.copyDataInfo.sGapsetPositionVal = dgv.Item(sourceColumn, row.Index).Value.ToString.Replace("Standard", "")
                ElseIf itemName = CLEANING_ARC_TIME Then
                    frmAddSpliceProgramS4C.copyDataInfo.nCleaningArcTimeMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nCleaningArcTimeMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sCleaningArcTimeVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = REARC_TIME Then
                    frmAddSpliceProgramS4C.copyDataInfo.nRearcTimeMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nRearcTimeMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sRearcTimeVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = CLEAVE_ANGLE_LIMIT Then
                    frmAddSpliceProgramS4C.copyDataInfo.nCleaveAngleLimitMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nCleaveAngleLimitMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sCleaveAngleLimitVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = EST_LOSS_LIMIT Then
                    frmAddSpliceProgramS4C.copyDataInfo.nEstLossLimitMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nEstLossLimitMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sEstLossLimitVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = FIBER_PULLING Then
                    ' On/off and choice items such as this one and WAVELENGTH only pass the
                    ' current text; their choices come from the combo boxes set up above.
                    frmAddSpliceProgramS4C.copyDataInfo.sFiberPullingVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = FIBER_PULLING_START Then
                    frmAddSpliceProgramS4C.copyDataInfo.nFiberPullingStartMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nFiberPullingStartMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sFiberPullingStartVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = FIBER_PULLING_SPEED Then
                    frmAddSpliceProgramS4C.copyDataInfo.nFiberPullingSpeedMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nFiberPullingSpeedMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sFiberPullingSpeedVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = FIBER_PULLING_LENGTH Then
                    frmAddSpliceProgramS4C.copyDataInfo.nFiberPullingLengthMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nFiberPullingLengthMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sFiberPullingLengthVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = MFD_L Then
                    frmAddSpliceProgramS4C.copyDataInfo.nMFDLMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nMFDLMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sMFDLVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = MFD_R Then
                    frmAddSpliceProgramS4C.copyDataInfo.nMFDRMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nMFDRMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sMFDRVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = WAVELENGTH Then
                    frmAddSpliceProgramS4C.copyDataInfo.sWavelengthVal = dgv.Item(sourceColumn, row.Index).Value.ToString
                ElseIf itemName = MINIMUM_LOSS Then
                    frmAddSpliceProgramS4C.copyDataInfo.nMinimumLossMax = Convert.ToDecimal(dgv.Item(SP_MAX_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.nMinimumLossMin = Convert.ToDecimal(dgv.Item(SP_MIN_VALUE_COL_NUM, row.Index).Value)
                    frmAddSpliceProgramS4C.copyDataInfo.sMinimumLossVal = dgv.Item(sourceColumn, row.Index).Value.ToString

                End If
            Next
#End Region
        End If

        ' プログラム番号取得済みの場合
        If copyProgramNumber <> "" Then

            ' Nothing is sent or changed in the grid unless the user confirms with OK. Cancel only
            ' disposes the dialog.
            If frmAddSpliceProgramS4C.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The splicer is updated first and the grid second, so the grid shows the new
                ' program only after its commands have gone out.
                spliceProgramAddProcessS4C(frmAddSpliceProgramS4C.copyDataInfo, copyProgramNumber)
                ' Writes the dialog's values into the grid, finding the source column again
                ' through key.
                setCopyDataRowValueS4C(frmAddSpliceProgramS4C.copyDataInfo, programNumberList, key)

                ' The last column index is passed, so these refreshes apply the read-only,
                ' combo-box and type/format rules to the grid's last column after the new values
                ' are written.
                setDataReadOnlyPlus(dgv, dgv.Columns.Count - 1)
                setRowDataType(dgv, dataTypeRowListSpliceProgramPlus)
                setRowFotmat(dgv, formatRowListSpliceProgramPlus)
                setRowComboBox(dgv, comboBoxRowListSpliceProgramPlus, dgv.Columns.Count - 1)
            End If
            ' The dialog is disposed only on this path; it is created at the top of the method
            ' whether or not it is shown.
            frmAddSpliceProgramS4C.Dispose()
        End If

    End Sub

#End Region

#Region " Program 操作(個別) "

    ''' <summary>
    ''' Program追加時のコマンド送信処理
    ''' </summary>
    ''' <param name="copyDataInfo">Program設定パラメータ情報</param>
    ''' <param name="sCopyProgramNumber">コピー元のProgramNumber</param>
    ''' <remarks></remarks>
    Private Sub spliceProgramAddProcess(ByVal copyDataInfo As frmAddSpliceProgram.clsCopyDataInfo, ByVal sCopyProgramNumber As String)
        ' Commands are collected first and sent at the end, so every getCommandValue read of the
        ' source program happens before any set command in this list goes out.
        Dim commandList As New List(Of String)
        ' Both program numbers are padded to three digits, so "7" becomes "007" in every command
        ' string.
        Dim programNumber As String = copyDataInfo.sProgramNumberVal.PadLeft(3, "0"c)
        Dim copyProgramNumber As String = sCopyProgramNumber.PadLeft(3, "0"c)

        'DefaultのValueを取得するコマンドを送信
        'confirm the value

        ' PROGRAM TYPE (SC) 設定取得
        If isMultiCore Then
            ' Each command is SPLICE_CMD_SET, then the target program, then a two-digit item code,
            ' then a value. Most values are copied as they are from the source program by
            ' getCommandValue on the matching SPLICE_CMD_GET.
            commandList.Add(SPLICE_CMD_SET & programNumber & "02" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "02"))
        Else
            commandList.Add(SPLICE_CMD_SET & programNumber & "02" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "02"))
        End If

        ' FUSION SEAMLESS (SC) 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "03" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "03"))

        ' SPEED SPLICE (SC) 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "04" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "04"))

        ' CLADDING ALIGNMENT (SC) 設定取得
        If isMultiCore Then
            commandList.Add(SPLICE_CMD_SET & programNumber & "05" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "05"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "06" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "06"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "07" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "07"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "08" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "08"))
        Else
            commandList.Add(SPLICE_CMD_SET & programNumber & "05" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "05"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "06" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "06"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "07" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "07"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "08" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "08"))
        End If

        ' SEMIAUTO WRITE (SC) 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "09" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "09"))

        ' FAS（SC） 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "10" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "10"))

        ' FUSION DELAY（SC） 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "11" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "11"))

        ' ALIGN FUNCTION（SC） 設定取得
        ' シングルコアの場合
        If isMultiCore = False Then
            ' Only the single-core path sends item 13. It uses the dialog's zero-based align
            ' method index plus one, padded to four digits, so index 0 is sent as "0001".
            commandList.Add(SPLICE_CMD_SET & programNumber & "13" & (copyDataInfo.nAlignMethodIdx + 1).ToString.PadLeft(4, "0"c))
        End If
        ' FUSION TIME（SC） 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "14" & (Convert.ToInt16(Convert.ToDouble(copyDataInfo.sFusionTimeVal) * 100)).ToString.PadLeft(4, "0"c))

        ' PREFUSION TIME（SC） 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "15" & (Convert.ToInt16(Convert.ToDouble(copyDataInfo.sPrefusionTimeVal) * 100)).ToString.PadLeft(4, "0"c))

        ' ARC GAP（SC） 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "16" & (Convert.ToInt16(Convert.ToDouble(copyDataInfo.sArcGapVal) * 100)).ToString.PadLeft(4, "0"c))

        ' OVERLAP（SC） 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "17" & (Convert.ToInt16(Convert.ToDouble(copyDataInfo.sOverLapVal) * 100)).ToString.PadLeft(4, "0"c))

        ' ARC PUSH LIMIT（SC） 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "18" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "18"))

        ' FUSION P-PUSH(SC) 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "19" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "19"))

        ' ADVANCED FUNCTION(SC) 設定取得
        commandList.Add(SPLICE_CMD_SET & programNumber & "20" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "20"))

        ' CleaningArcTime （SC）
        commandList.Add(SPLICE_CMD_SET & programNumber & "21" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "21"))

        ' ReArcTime（SC）
        commandList.Add(SPLICE_CMD_SET & programNumber & "22" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "22"))

        ' CleaveLimit（SC）
        commandList.Add(SPLICE_CMD_SET & programNumber & "23" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "23"))

        ' EstimatedLossLimit（SC）
        commandList.Add(SPLICE_CMD_SET & programNumber & "24" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "24"))

        ' FiberPulling（SC）
        commandList.Add(SPLICE_CMD_SET & programNumber & "25" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "25"))

        ' FiberPullingStartTime（SC）
        commandList.Add(SPLICE_CMD_SET & programNumber & "26" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "26"))

        ' FiberPullingSpeed（SC）
        commandList.Add(SPLICE_CMD_SET & programNumber & "27" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "27"))

        ' FiberPullingLength（SC）
        commandList.Add(SPLICE_CMD_SET & programNumber & "28" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "28"))

        ' EndGapL
        commandList.Add(SPLICE_CMD_SET & programNumber & "29" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "29"))

        ' EndGapR
        commandList.Add(SPLICE_CMD_SET & programNumber & "30" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "30"))

        ' ArcPower（SC）
        commandList.Add(SPLICE_CMD_SET & programNumber & "31" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "31"))

        ' GapsetPosition
        ' PULUS200マルチコアの場合
        If isMultiCore = True Then
            ' Both gapset position items, 32 and 33, are copied from the source program.
            commandList.Add(SPLICE_CMD_SET & programNumber & "32" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "32"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "33" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "33"))
            ' シングルコアの場合
        Else
            commandList.Add(SPLICE_CMD_SET & programNumber & "32" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "32"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "33" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "33"))
        End If

        ' DisplayPosition
        commandList.Add(SPLICE_CMD_SET & programNumber & "34" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "34"))

        ' Rotation
        commandList.Add(SPLICE_CMD_SET & programNumber & "35" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "35"))

        ' RotateAngle
        commandList.Add(SPLICE_CMD_SET & programNumber & "36" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "36"))

        ' Confine
        commandList.Add(SPLICE_CMD_SET & programNumber & "37" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "37"))

        ' UnitedTachSp
        commandList.Add(SPLICE_CMD_SET & programNumber & "38" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "38"))

        ' PushingSpeedV
        commandList.Add(SPLICE_CMD_SET & programNumber & "39" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "39"))

        ' PushingTmV
        commandList.Add(SPLICE_CMD_SET & programNumber & "40" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "40"))

        ' CastOff
        commandList.Add(SPLICE_CMD_SET & programNumber & "41" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "41"))

        ' VPushingTmH
        commandList.Add(SPLICE_CMD_SET & programNumber & "42" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "42"))

        ' VPushingTmV
        commandList.Add(SPLICE_CMD_SET & programNumber & "43" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "43"))

        ' CentralSteaming
        commandList.Add(SPLICE_CMD_SET & programNumber & "44" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "44"))

        ' MoveRange
        commandList.Add(SPLICE_CMD_SET & programNumber & "45" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "45"))

        ' Angle
        commandList.Add(SPLICE_CMD_SET & programNumber & "46" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "46"))


        ' HeatTime
        If isMultiCore Then
            ' Items 47 to 50 are copied from the source program as they are.
            commandList.Add(SPLICE_CMD_SET & programNumber & "47" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "47"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "48" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "48"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "49" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "49"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "50" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "50"))
        Else
            commandList.Add(SPLICE_CMD_SET & programNumber & "47" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "47"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "48" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "48"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "49" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "49"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "50" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "50"))
        End If

        ' SeparateLast
        commandList.Add(SPLICE_CMD_SET & programNumber & "51" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "51"))

        ' HeatingCoolTm
        commandList.Add(SPLICE_CMD_SET & programNumber & "52" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "52"))

        ' PreHeatingTm
        commandList.Add(SPLICE_CMD_SET & programNumber & "53" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "53"))

        ' PlusIndependentL
        If isMultiCore Then
            ' Multi-core programs copy items 54 to 60 as they are and send items 61 and 62 from
            ' the dialog. The remaining codes up to 91 are copied.
            commandList.Add(SPLICE_CMD_SET & programNumber & "54" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "54"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "55" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "55"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "56" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "56"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "57" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "57"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "58" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "58"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "59" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "59"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "60" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "60"))
            ' Arc power and arc center are rounded to whole numbers and offset by 500 before
            ' padding. "-20" becomes 480 and is sent as "0480", and "12.6" rounds to 13 and is
            ' sent as "0513".
            commandList.Add(SPLICE_CMD_SET & programNumber & "61" & (Convert.ToInt16(CDbl(copyDataInfo.sArcPowerVal)) + 500).ToString.PadLeft(4, "0"c))
            commandList.Add(SPLICE_CMD_SET & programNumber & "62" & (Convert.ToInt16(CDbl(copyDataInfo.sArcCenterVal)) + 500).ToString.PadLeft(4, "0"c))
            commandList.Add(SPLICE_CMD_SET & programNumber & "63" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "63"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "64" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "64"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "65" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "65"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "66" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "66"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "67" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "67"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "68" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "68"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "69" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "69"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "70" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "70"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "71" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "71"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "72" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "72"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "73" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "73"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "74" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "74"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "75" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "75"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "76" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "76"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "77" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "77"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "78" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "78"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "79" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "79"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "80" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "80"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "81" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "81"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "82" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "82"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "83" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "83"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "84" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "84"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "85" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "85"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "86" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "86"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "87" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "87"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "88" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "88"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "89" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "89"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "90" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "90"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "91" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "91"))

            ' PULUS201eのVer1.09以降の場合
            If fusionSplicerTypeLogic.is201eFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType) = True AndAlso
               CDbl(settingInfoAccessHelper.getConnectedFusionSplicerInfo().firmwareVersion) >= 1.09 Then

                ' Item 92 is only copied when the connected splicer is a 201e type with firmware
                ' 1.09 or later. Otherwise the new program gets no value for it from this routine.
                commandList.Add(SPLICE_CMD_SET & programNumber & "92" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "92"))

            End If
        Else
            ' Single-core programs use codes 54 and 55 for the offset arc power and arc center,
            ' then copy items 56 to 58 as they are.
            commandList.Add(SPLICE_CMD_SET & programNumber & "54" & (Convert.ToInt16(CDbl(copyDataInfo.sArcPowerVal)) + 500).ToString.PadLeft(4, "0"c))
            commandList.Add(SPLICE_CMD_SET & programNumber & "55" & (Convert.ToInt16(CDbl(copyDataInfo.sArcCenterVal)) + 500).ToString.PadLeft(4, "0"c))
            commandList.Add(SPLICE_CMD_SET & programNumber & "56" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "56"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "57" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "57"))
            commandList.Add(SPLICE_CMD_SET & programNumber & "58" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "58"))
        End If

        ' ★ IDNameはTestSingleCommandでできないため、直接送信
        ' 信号確定後に[Send]ボタンを押されて送信
        ' Plusの場合、Nameは半角12文字によって、Rowを選択する際に、先に設定しておく。

        ' Name
        sendCommand(SPLICE_NAME_SET & programNumber & copyDataInfo.sSpliceIDNameVal)

        ' 確定
        commandList.Add(SPLICE_CMD_SET & programNumber & "01" & getCommandValue(SPLICE_CMD_GET & copyProgramNumber & "01"))

        'send it
        '要注意（速度が気になったら、確定してから送信する）
        For Each command As String In commandList
            ' Commands go out in list order. The name command was already sent directly, before
            ' item 01 was read from the source and queued last, so item 01 is the final command
            ' sent.
            sendCommand(command)
        Next
    End Sub
#End Region

End Class
