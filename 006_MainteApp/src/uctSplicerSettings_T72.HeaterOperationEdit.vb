' Checks edits made in the T72 settings grids and turns accepted values into command strings for
' the device. Each grid row is identified by the label text in its column 0, which every Select
' Case matches against the constants below. The validating methods reject a value by setting
' e.Cancel; the command-send methods build a command from the row label and the edited value and
' pass it to sendCommand. For heater programs, the command also carries the program number read
' from row 0 of the edited column. Heater temperatures are shown in Celsius after
' changeDegreeDisplay and are converted with ConvertFahrenheit before sending. The remaining
' methods show or hide sound and pass/fail rows.
Imports common

Partial Public Class uctSplicerSettings_T72
    Inherits uctBase

    ''' <summary>
    ''' Row labels of the heater program grid; each must equal the column 0 text of its row exactly,
    ''' or no Case will match that row.
    ''' </summary>
    Private Const HEATER_PROGRAM As String = "Heater Program"
    Private Const HEAT_ID_NAME As String = "Heat ID Name"
    Private Const SLEEVE_ID_NAME As String = "Sleeve ID Name"
    Private Const PREHEATING_TEMPERATURE As String = "Preheating Temperature"
    Private Const PREHEATING_TIME As String = "Preheating Time"
    Private Const HEAT_UP_TEMPERATURE_A As String = "Heat Up Temperature A"
    Private Const HEATING_DURATION_A As String = "Heating Duration A"
    Private Const HEAT_UP_TEMPERATURE_B As String = "Heat Up Temperature B"
    Private Const HEATING_DURATION_B As String = "Heating Duration B"
    Private Const HEAT_OPERATION_C As String = "Heat Operation C"
    Private Const HEAT_UP_TEMPERATURE_C As String = "Heat Up Temperature C"
    Private Const HEATING_DURATION_C As String = "Heating Duration C"
    Private Const FINISH_TEMPERATURE As String = "Finish Temperature"
    Private Const ADD_COOLING_FINISH_TEMPERATURE As String = "Add Cooling Finish Temperature"

    ''' <summary>
    ''' Row labels of the operation settings grid, matched the same way in
    ''' opeartionSettingsCommandSendProcess.
    ''' </summary>
    Private Const OPERATION_SETTINGS As String = "Operation Settings"
    Private Const ARC_PAUSE As String = "Arc Pause"
    Private Const RE_ALIGN_AFTER_ARC_PAUSE As String = "Re-align After Arc Pause"
    Private Const AUTO_START As String = "Auto Start"
    Private Const HEATER_AUTO_START As String = "Heater Auto Start"
    Private Const ADD_ARC As String = "Add Arc"
    Private Const ADD_ARC_SETTINGS As String = "Add Arc Settings"
   Private Const IGNORE_CLEAVE_ANGLE_LIMIT As String = "Ignore Cleave Angle Limit"
   Private Const IGNORE_CLEAVE_ERRORS As String = "Ignore Cleave Errors"

    Private Const FIBER_INSERTION_SCREEN As String = "Fiber Insertion Screen"
    Private Const PRE_FUSION_SCREEN As String = "Pre-Fusion Screen"
    Private Const ARC_SCREEN As String = "Arc Screen"
    Private Const POST_FUSION_SCREEN As String = "Post-Fusion Screen"
   Private Const EST_LOSS_SCREEN As String = "Est. Loss Screen"

   ''' <summary>
   ''' Row labels of the function grid; changeSound hides or shows the sound rows by these names.
   ''' </summary>
   Private Const POSTSPLICE_ACTION_PROOF_RESET As String = "PostSplice Action(Proof-Reset)"
   Private Const VOLUME As String = "Volume"
   Private Const TOUCH_SOUND As String = "Touch Sound"
   Private Const ERROR_SOUND As String = "Error Sound"
   Private Const SPLICE_SOUND As String = "Splice Sound"
   Private Const HEATER_SOUND As String = "Heater Sound"
   Private Const SHUTTER_SOUND As String = "Shutter Sound"
   Private Const STARTUP_SOUND As String = "Startup Sound"
   Private Const OPENING_TITLE1 As String = "Opening Title1"
   Private Const OPENING_TITLE2 As String = "Opening Title2"

   ''' <summary>
   ''' Unit text held in column 1 of a heater row; when it is this value, the row's values are
   ''' Celsius and must be converted before sending.
   ''' </summary>
   Private Const DEGREE_C As String = "Degree C"

   ''' <summary>
   ''' Command prefixes; the program number and value are appended to them in
   ''' heaterProgramCommandSendProcess.
   ''' </summary>
   Private Const HEATER_CMD_SET As String = "HC02"
   Private Const HEATER_NAME_SET As String = "HN02"
   Private Const HEATER_ABB_NAME_SET As String = "HB02"
   Private Const SLEEVE_NAME_SET As String = "SN02"

    Friend WithEvents dgvOperationSettings As System.Windows.Forms.DataGridView
    Friend WithEvents dgvFunction As System.Windows.Forms.DataGridView


   'For T72
   Private Sub heaterProgramValidatingProcess(dgv As DataGridView, e As DataGridViewCellValidatingEventArgs)
      ' Picks a check by row label: CHK.MAX limits text length and CHK.NUM requires an integer
      ' between the bounds in columns 2 and 3 of the same row. Rows with no matching Case keep
      ' CHK.NONE and accept any value.
      Dim prm As String = dgv(0, e.RowIndex).Value.ToString
      Dim chkKind As CHK = CHK.NONE
      Dim max As Integer = 0

      Select Case prm
         Case HEAT_ID_NAME
            chkKind = CHK.MAX
            max = 20
         Case "Abbreviated name"
            chkKind = CHK.MAX
            max = 13
         Case SLEEVE_ID_NAME
            chkKind = CHK.MAX
            max = SLEEVE_ID_NAME_MAX
         Case "Note"
            chkKind = CHK.MAX
            max = 21
         Case PREHEATING_TEMPERATURE
            chkKind = CHK.NUM
         Case PREHEATING_TIME
            chkKind = CHK.NUM
         Case HEAT_UP_TEMPERATURE_A
            chkKind = CHK.NUM
         Case HEATING_DURATION_A
            chkKind = CHK.NUM
         Case HEAT_UP_TEMPERATURE_B
            chkKind = CHK.NUM
         Case HEATING_DURATION_B
            chkKind = CHK.NUM
         Case FINISH_TEMPERATURE
            chkKind = CHK.NUM
         Case ADD_COOLING_FINISH_TEMPERATURE
            chkKind = CHK.NUM
      End Select

      ' Checking Range
      Select Case chkKind
         ' Values outside the row's range or not numeric are rejected. Equal bounds are allowed,
         ' so 150 passes for a range of 100 to 150.
         Case CHK.NUM
            If Not IsNumeric(e.FormattedValue.ToString) Then
               e.Cancel = True
            ElseIf Convert.ToDouble(e.FormattedValue) < Convert.ToDouble(dgv(2, e.RowIndex).Value) OrElse
                   Convert.ToDouble(dgv(3, e.RowIndex).Value) < Convert.ToDouble(e.FormattedValue) Then
               e.Cancel = True
            End If
            If Not e.Cancel Then
               ' Only whole numbers pass; for example, 12.5 leaves a fraction of 0.5 and is
               ' rejected.
               If CType(e.FormattedValue, Double) - Math.Floor(CType(e.FormattedValue, Double)) <> 0 Then
                  e.Cancel = True
               End If
            End If
         Case CHK.MAX
            ' A cell tagged "Quick" must keep its trailing "Quick" suffix, and that suffix does
            ' not count toward the limit. For example, Heat ID Name is then allowed 20 + 5 = 25
            ' characters.
            If Not IsNothing(dgv(e.ColumnIndex, e.RowIndex).Tag) Then
               If dgv(e.ColumnIndex, e.RowIndex).Tag.ToString = "Quick" Then
                  If Not e.FormattedValue.ToString.Trim.EndsWith("Quick") Then
                     e.Cancel = True
                  Else
                     max += "Quick".Length
                  End If
               End If
            End If

            ' The length check uses the untrimmed text, so leading or trailing spaces count toward
            ' max.
            If e.FormattedValue.ToString.Length > max Then
               e.Cancel = True
            End If
      End Select
   End Sub

   'For T72
   Private Sub heaterProgramCommandSendProcess(dgv As DataGridView, e As DataGridViewCellValidatingEventArgs)
      Dim prm As String = dgv(0, e.RowIndex).Value.ToString
      Dim cmd As String = ""
      Dim val As String = e.FormattedValue.ToString
      ' Row 0 of the edited column holds the program number, padded to three digits; for example,
      ' "7" becomes "007".
      Dim num As String = dgv(e.ColumnIndex, 0).Value.ToString.PadLeft(3, "0"c)


      'T-72では温度はファーレンに変えてコマンドを送信
      If dgv.Rows(e.RowIndex).Cells(1).Value.ToString = DEGREE_C Then
         Dim dou As Double
         Dim ret As Integer
         dou = Convert.ToDouble(e.FormattedValue)
         ret = ConvertFahrenheit(dou)
         val = ret.ToString
      End If

      ' The "Quick" suffix is removed before sending; for example, "ABC Quick" is sent as "ABC".
      ' Only the last occurrence is removed.
      If Not IsNothing(dgv(e.ColumnIndex, e.RowIndex).Tag) Then
         If dgv(e.ColumnIndex, e.RowIndex).Tag.ToString = "Quick" Then
            val = val.Trim
            val = val.Remove(val.LastIndexOf("Quick"), "Quick".Length)
            val = val.Trim
         End If
      End If

      ' Rows whose Case is empty leave cmd blank, so editing them sends nothing.
      Select Case prm
         Case HEATER_PROGRAM
         Case "Program Number"
         Case HEAT_ID_NAME
            cmd = HEATER_NAME_SET & num & val
         Case "Abbreviated name"
            cmd = HEATER_ABB_NAME_SET & num & val
         Case SLEEVE_ID_NAME
            ' Sleeve ID Name uses the raw formatted value, not val, so a Quick suffix is not
            ' removed here.
            cmd = SLEEVE_NAME_SET & num & e.FormattedValue.ToString
         Case "Template"
         Case "Note"
            ' Note is sent only when the connected unit reports support for it; otherwise cmd
            ' stays blank.
            If frm.isSupportFsmaVer250t72Cz2C Then
               cmd = "NH02" & num & e.FormattedValue.ToString
            End If
         Case PREHEATING_TEMPERATURE
            ' Each heater parameter has its own FMT2 offset. For example, Preheating Time 30 in
            ' program 7 gives "HC02" & "007" & FMT2(14) & "0" & creatCommandCode("30", 4).
            cmd = HEATER_CMD_SET & num & FMT2(10) & "0" & creatCommandCode(val, 4)
         Case PREHEATING_TIME
            cmd = HEATER_CMD_SET & num & FMT2(14) & "0" & creatCommandCode(val, 4)
         Case HEAT_UP_TEMPERATURE_A
            cmd = HEATER_CMD_SET & num & FMT2(17) & "0" & creatCommandCode(val, 4)
         Case HEATING_DURATION_A
            cmd = HEATER_CMD_SET & num & FMT2(21) & "0" & creatCommandCode(val, 4)
         Case HEAT_UP_TEMPERATURE_B
            cmd = HEATER_CMD_SET & num & FMT2(27) & "0" & creatCommandCode(val, 4)
         Case HEATING_DURATION_B
            cmd = HEATER_CMD_SET & num & FMT2(31) & "0" & creatCommandCode(val, 4)
         Case HEAT_OPERATION_C
         Case HEAT_UP_TEMPERATURE_C
         Case HEATING_DURATION_C
         Case FINISH_TEMPERATURE
            cmd = HEATER_CMD_SET & num & FMT2(35) & "0" & creatCommandCode(val, 4)
         Case ADD_COOLING_FINISH_TEMPERATURE
            cmd = HEATER_CMD_SET & num & FMT2(55) & "0" & creatCommandCode(val, 4)
      End Select

      If cmd <> "" Then
         sendCommand(cmd)
      End If

   End Sub

   Private Sub changeDegreeDisplay(degreeFlg As Boolean)
      Dim row As Integer
      Dim col As Integer
      Dim val As Double
      Dim intVal As Integer
      Dim douVal As Double

      ' Temperature rows are rewritten in place: each numeric cell from column 2 onward is
      ' converted with ConvertCelsius and stored as an integer string.
      With dgvHeaterProgram
         For row = 0 To .Rows.Count - 1
            Select Case .Rows(row).Cells(0).Value.ToString
               Case HEAT_UP_TEMPERATURE_A, HEAT_UP_TEMPERATURE_B, FINISH_TEMPERATURE, PREHEATING_TEMPERATURE, ADD_COOLING_FINISH_TEMPERATURE

                  For col = 2 To .Columns.Count - 1
                     ' Cells that are not numeric are left unchanged, so they are not converted.
                     If Double.TryParse(.Rows(row).Cells(col).Value.ToString, val) Then
                        douVal = Convert.ToDouble(.Rows(row).Cells(col).Value)
                        intVal = ConvertCelsius(douVal)
                        .Rows(row).Cells(col).Value = intVal.ToString
                     End If
                  Next

                  ' The unit cell is marked Degree C. heaterProgramCommandSendProcess checks this
                  ' mark to decide whether to convert back to Fahrenheit.
                  .Rows(row).Cells(1).Value = DEGREE_C

            End Select
         Next
      End With

   End Sub

   ''' <summary>
   ''' Shows the sound rows of dgvFunction when soundFlg is True and hides them when it is False;
   ''' other rows are left as they are.
   ''' </summary>
   Private Sub changeSound(soundFlg As Boolean)
      For Each row As DataGridViewRow In dgvFunction.Rows
         Select Case row.Cells(0).Value.ToString
            Case VOLUME, TOUCH_SOUND, ERROR_SOUND, SPLICE_SOUND, HEATER_SOUND, SHUTTER_SOUND, STARTUP_SOUND

               row.Visible = soundFlg

         End Select
      Next
   End Sub
   ''' <summary>
   ''' Shows or hides the two estimated-loss rows of dgvOperationSettings according to passfailFlg.
   ''' </summary>
   Private Sub changePassFail(passfailFlg As Boolean)
      Dim row As DataGridViewRow

      For Each row In dgvOperationSettings.Rows
         Select Case row.Cells(0).Value.ToString
            Case "Estimated Loss Limit", "Show Estimated Loss"

               row.Visible = passfailFlg
         End Select
      Next
   End Sub


   ''' <summary>
   ''' Only Estimated Loss Limit is checked; every other row accepts any value.
   ''' </summary>
   Private Sub opeartionSettingsValidatingProcess(dgv As DataGridView, e As DataGridViewCellValidatingEventArgs)
      Dim prm As String = dgv(0, e.RowIndex).Value.ToString

      If prm = "Estimated Loss Limit" Then
         If Not IsNumeric(e.FormattedValue.ToString) Then
            e.Cancel = True
         Else
            Dim min As String
            Dim max As String
            ' The bounds are parsed from the column 1 tooltip. min is the text between the first
            ' ":" and the first space, and max is the text after the last ":". For example,
            ' "Min:0.00 Max:0.50" gives min "0.00" and max "0.50". The first space must come after
            ' the first colon, or Substring throws.
            Dim valStr As String = dgv(1, e.RowIndex).ToolTipText
            max = valStr.Substring(valStr.LastIndexOf(":") + 1)
            min = valStr.Substring(valStr.IndexOf(":") + 1, valStr.IndexOf(" ") - 1 - valStr.IndexOf(":"))
            If Convert.ToDouble(e.FormattedValue) < Convert.ToDouble(min) OrElse
                   Convert.ToDouble(max) < Convert.ToDouble(e.FormattedValue) Then
               e.Cancel = True
            End If
         End If
      End If
   End Sub


   ''' <summary>
   ''' Most rows convert the displayed choice with SplicePlogramPlus_StrToCode and prefix it with
   ''' FUNCTION_CMD_SET and the parameter number formatted by FMT4. The Operation Settings heading
   ''' row sends nothing.
   ''' </summary>
   Private Sub opeartionSettingsCommandSendProcess(dgv As DataGridView, e As DataGridViewCellValidatingEventArgs)
      Dim prm As String = dgv(0, e.RowIndex).Value.ToString
      Dim cmd As String = ""
      Dim code As String = ""

      Select Case prm
         Case OPERATION_SETTINGS
         Case ARC_PAUSE
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_ARC_PAUSE) & code
         Case RE_ALIGN_AFTER_ARC_PAUSE
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_REALIINE_AFTER_PAUSE) & code
         Case AUTO_START
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_AUTO_START) & code
         Case HEATER_AUTO_START
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_HEATER_AUTO_START) & code
         Case ADD_ARC
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_ARC_ADD) & code
         Case ADD_ARC_SETTINGS
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_ARC_ADD_ENT) & code
         Case IGNORE_CLEAVE_ANGLE_LIMIT
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_EDGE_ANGLE) & code
         Case IGNORE_CLEAVE_ERRORS
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_EDGE_FIGURE) & code
         Case FIBER_INSERTION_SCREEN
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SCREEN_TYPE_FIBER_INSERT) & code
         Case PRE_FUSION_SCREEN
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SCREEN_TYPE_PRE_FUSION) & code
         Case ARC_SCREEN
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SCREEN_TYPE_ARC) & code
         Case POST_FUSION_SCREEN
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SCREEN_TYPE_POST_FUSION) & code
         Case EST_LOSS_SCREEN
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_SCREEN_TYPE_LOSS) & code
         Case POSTSPLICE_ACTION_PROOF_RESET
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            ' This row takes its parameter number from T72_SP_PARAM, not from T72_OP_PARAM.
            cmd = FUNCTION_CMD_SET & FMT4(T72_SP_PARAM.SP_END_SPLICE_PROCESS) & code
         Case "Pass/Fail Function"
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_PASS_FAIL_SW) & code
         Case "Estimated Loss Limit"
            ' The limit is sent in hundredths as four digits; for example, 0.15 becomes 15 and is
            ' sent as "0015". Convert.ToInt32 rounds half to even, so 0.125 becomes 12.
            code = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(e.FormattedValue) * 100))
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_PASS_FAIL_THRESHOLD) & code
         Case "Show Estimated Loss"
            code = SplicePlogramPlus_StrToCode(e.FormattedValue.ToString)
            cmd = FUNCTION_CMD_SET & FMT4(T72_OP_PARAM.OP_PASS_FAIL_EST_LOSS_SW) & code
      End Select

      If cmd <> "" Then
         sendCommand(cmd)
      End If

      'SW設定が変更になっている可能性があるので、表示を更新しておく
      If prm = "Pass/Fail Function" Then
         updateData()
      End If

   End Sub

   ''' <summary>
   ''' Opening titles are limited to 21 characters, spaces included; other rows in this grid are not
   ''' checked.
   ''' </summary>
   Private Sub functionValidatingProcess(dgv As DataGridView, e As DataGridViewCellValidatingEventArgs)
      Dim prm As String = dgv(0, e.RowIndex).Value.ToString

      Select Case prm
         Case OPENING_TITLE1, OPENING_TITLE2

            If e.FormattedValue.ToString.Length > 21 Then
               e.Cancel = True
            End If

      End Select


   End Sub

End Class
