Option Strict Off
Option Explicit On


Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase
#Region "プロセスリスト"
    ' 参照XMLファイル：/UI_Common/xml/Process list.xml

    ' プロセス1

#End Region

#Region "処理分岐"

    ' プロセスの処理分岐
    Private Function settingCopy_OperationSettings_InputCheck(ByVal dgv As DataGridView, ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByVal formattedValue As String) As Boolean
        ' Column 0 must hold a non-null value. This read is outside the Try, so a missing value
        ' throws to the caller instead of returning False.
        Dim procedure As String = dgv(0, rowIndex).Value.ToString
        ' The value passes unless it is missing from the cell's choices or any step below throws.
        settingCopy_OperationSettings_InputCheck = True
        Try
            ' Option Strict Off lets this cast happen at run time. A cell that is not a combo box
            ' cell throws here, and the Catch turns that into False.
            Dim cmbBox As DataGridViewComboBoxCell = dgv(columnIndex, rowIndex)

            ' Items.Contains needs the formatted text to equal one of the listed items exactly.
            ' Items stored as non-string objects will not match a string.
            If (Not cmbBox.Items.Contains(formattedValue)) Then

                settingCopy_OperationSettings_InputCheck = False
            End If

        Catch ex As Exception

            settingCopy_OperationSettings_InputCheck = False
        End Try
    End Function

    ' プロセスの処理分岐
    Private Function settingCopy_OperationSettings_CreateCommand(ByVal dgv As DataGridView, ByVal rowIndex As Integer, ByVal columnIndex As Integer, ByVal formattedValue As String) As String
        ' The label in column 0 picks the parameter. A null value in that column throws here.
        Dim procedure As String = dgv(0, rowIndex).Value.ToString
        ' An empty string is returned for the OPERATION_SETTINGS heading row and for any label not
        ' matched below. Callers can treat "" as nothing to send.
        settingCopy_OperationSettings_CreateCommand = ""

        ' Every branch that builds a command overwrites this with the converted code, so the raw
        ' text never reaches a command.
        Dim valueStr As String = formattedValue

        ' 数値に変換する
        If procedure = OPERATION_SETTINGS Then
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 操作設定（手動溶着を行う前の設定）
            ' データ無し

            ' 数値変換
        ElseIf procedure = ARC_PAUSE Then
            ' Each branch has the same shape: convert the display text with
            ' SplicePlogramPlus_StrToCode, then append it after FMT4 of that row's parameter id.
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_ARC_PAUSE) & valueStr
        ElseIf procedure = RE_ALIGN_AFTER_ARC_PAUSE Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_REALIINE_AFTER_PAUSE) & valueStr
        ElseIf procedure = AUTO_START Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_AUTO_START) & valueStr
        ElseIf procedure = HEATER_AUTO_START Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_HEATER_AUTO_START) & valueStr
        ElseIf procedure = ADD_ARC Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_ARC_ADD) & valueStr
        ElseIf procedure = ADD_ARC_SETTINGS Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_ARC_ADD_ENT) & valueStr
        ElseIf procedure = IGNORE_CLEAVE_ANGLE_LIMIT Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_EDGE_ANGLE) & valueStr
        ElseIf procedure = IGNORE_CLEAVE_ERRORS Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_EDGE_FIGURE) & valueStr

            ' 機能オプション
        ElseIf procedure = FIBER_INSERTION_SCREEN Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SCREEN_TYPE_FIBER_INSERT) & valueStr
        ElseIf procedure = PRE_FUSION_SCREEN Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SCREEN_TYPE_PRE_FUSION) & valueStr
        ElseIf procedure = ARC_SCREEN Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SCREEN_TYPE_ARC) & valueStr
        ElseIf procedure = POST_FUSION_SCREEN Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SCREEN_TYPE_POST_FUSION) & valueStr
        ElseIf procedure = EST_LOSS_SCREEN Then
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_OP_PARAM.OP_SCREEN_TYPE_LOSS) & valueStr

        ElseIf procedure = POSTSPLICE_ACTION_PROOF_RESET Then
            ' This row takes its id from Z2C_SP_PARAM, while the other rows use Z2C_OP_PARAM. It
            ' still goes out with the same prefix.
            valueStr = SplicePlogramPlus_StrToCode(formattedValue)
            ' 設定書式作成
            settingCopy_OperationSettings_CreateCommand = FUNCTION_CMD_SET & FMT4(Z2C_SP_PARAM.SP_END_SPLICE_PROCESS) & valueStr
        End If

    End Function


#End Region

    Public Enum CHK As Integer
        NONE = 0
        NUM = 1
        FMT_STD = 2
        MAX = 3
        NUM_OWN = 4
        OTHER = 5
    End Enum

#Region "スプライスプログラム設定書式行番号"
    ''' <summary>
    ''' The first member is -1, so the members after it count up from 0. For example,
    ''' ROW_NUM_PROGRAM_NUMBER = 0, ROW_NUM_NAME_NAME = 1 and ROW_NUM_ARC_POWER = 5. Inserting or
    ''' reordering members shifts the value of every later row, so any code that uses these as row
    ''' indexes must change with them. Adding new rows at the end keeps the existing values
    ''' unchanged.
    ''' </summary>
    Enum SP_ROW
        ''' <summary>
        ''' スプライスプログラム設定
        ''' </summary>
        ''' <remarks></remarks>
        ROW_NUM_SPLICE_PROGRAM = -1

        ''' <summary>
        ''' スプライスプログラム設定value行
        ''' </summary>
        ''' <remarks>プログラム番号</remarks>
        ROW_NUM_PROGRAM_NUMBER

        ''' <summary>
        ''' 名前
        ''' </summary>
        ''' <remarks>名前</remarks>
        ROW_NUM_NAME_NAME

        ''' <summary>
        ''' 略称名
        ''' </summary>
        ''' <remarks>略称名</remarks>
        ROW_NUM_ABBREVIATED_NAME

        ''' <summary>
        ''' テンプレート
        ''' </summary>
        ''' <remarks>テンプレート</remarks>
        ROW_NUM_TEMPLATE

        ''' <summary>
        ''' メモ
        ''' </summary>
        ''' <remarks>メモ</remarks>
        ROW_NUM_NOTE

        ''' <summary>
        ''' アークパワー
        ''' </summary>
        ''' <remarks>アークパワー</remarks>
        ROW_NUM_ARC_POWER

        ''' <summary>
        ''' 自動パワー
        ''' </summary>
        ''' <remarks>自動パワー</remarks>
        ROW_NUM_AUTO_POWER

        ''' <summary>
        ''' ギャップセット位置
        ''' </summary>
        ''' <remarks>ギャップセット位置</remarks>
        ROW_NUM_GAPSET_POSITION

        ''' <summary>
        ''' クリーニングアーク時間
        ''' </summary>
        ''' <remarks>クリーニングアーク時間</remarks>
        ROW_NUM_CLEANING_ARC_TIME

        ''' <summary>
        ''' ギャップ
        ''' </summary>
        ''' <remarks>ギャップ</remarks>
        ROW_NUM_GAP

        ''' <summary>
        ''' クリーブ角度制限
        ''' </summary>
        ''' <remarks>クリーブ角度制限</remarks>
        ROW_NUM_CLEAVE_ANGLE_LIMIT

        ''' <summary>
        ''' ファイバー検知
        ''' </summary>
        ''' <remarks>ファイバー検知</remarks>
        ROW_NUM_FIBER_DETECTION

        ''' <summary>
        ''' コア角度制限
        ''' </summary>
        ''' <remarks>コア角度制限</remarks>
        ROW_NUM_CORE_ANGLE_LIMIT

        ''' <summary>
        ''' アーク時間
        ''' </summary>
        ''' <remarks>アーク時間</remarks>
        ROW_NUM_ARC_TIME

        ''' <summary>
        ''' プリヒュース時間
        ''' </summary>
        ''' <remarks>プリヒュース時間</remarks>
        ROW_NUM_PREFUSE_TIME

        ''' <summary>
        ''' プリヒュースパワー
        ''' </summary>
        ''' <remarks>プリヒュースパワー</remarks>
        ROW_NUM_PREFUSE_POWER

        ''' <summary>
        ''' オーバーラップ
        ''' </summary>
        ''' <remarks>オーバーラップ</remarks>
        ROW_NUM_OVERLAP

        ''' <summary>
        ''' 繊維引き
        ''' </summary>
        ''' <remarks>繊維引き</remarks>
        ROW_NUM_FIBER_PULLING

        ''' <summary>
        ''' 繊維引き開始
        ''' </summary>
        ''' <remarks>繊維引き開始</remarks>
        ROW_NUM_FIBER_PULLING_START

        ''' <summary>
        ''' 繊維引き長さ
        ''' </summary>
        ''' <remarks>繊維引き長さ</remarks>
        ROW_NUM_FIBER_PULLING_LENGTH

        ''' <summary>
        ''' 繊維引き速度
        ''' </summary>
        ''' <remarks>繊維引き速度</remarks>
        ROW_NUM_FIBER_PULLING_SPEED

        ''' <summary>
        ''' 位置合わせ方法
        ''' </summary>
        ''' <remarks>位置合わせ方法</remarks>
        ROW_NUM_ALIGN_METHOD

        ''' <summary>
        ''' AIAS
        ''' </summary>
        ''' <remarks>AIAS</remarks>
        ROW_NUM_AIAS

        ''' <summary>
        ''' スプライス方法
        ''' </summary>
        ''' <remarks>スプライス方法</remarks>
        ROW_NUM_SPLICE_METHOD

        ''' <summary>
        ''' MFDミスマッチ係数
        ''' </summary>
        ''' <remarks>MFDミスマッチ係数</remarks>
        ROW_NUM_MFD_MISMATCH_COEF

        ''' <summary>
        ''' 目標ロス
        ''' </summary>
        ''' <remarks>目標ロス</remarks>
        ROW_NUM_TARGET_LOSS

        ''' <summary>
        ''' 繊維芯オフセットAtt参照用
        ''' </summary>
        ''' <remarks>繊維芯オフセットAtt参照用</remarks>
        ROW_NUM_FIBER_CORE_OFFSET_FOR_ATTN

        ''' <summary>
        ''' Attn係数
        ''' </summary>
        ''' <remarks>Attn係数</remarks>
        ROW_NUM_ATTN_COEF

        ''' <summary>
        ''' 波長
        ''' </summary>
        ''' <remarks>波長</remarks>
        ROW_NUM_WAVELENGTH

        ''' <summary>
        ''' MFD（左）
        ''' </summary>
        ''' <remarks>MFD（左）</remarks>
        ROW_NUM_MFD_L

        ''' <summary>
        ''' MFD（右）
        ''' </summary>
        ''' <remarks>MFD（右）</remarks>
        ROW_NUM_MFD_R

        ''' <summary>
        ''' 推定ロス係数
        ''' </summary>
        ''' <remarks>推定ロス係数</remarks>
        ROW_NUM_EST_LOSS_COEF

        ''' <summary>
        ''' 最低ロス
        ''' </summary>
        ''' <remarks>最低ロス</remarks>
        ROW_NUM_MINIMUM_LOSS

        ''' <summary>
        ''' EstLoss判定
        ''' </summary>
        ''' <remarks>EstLoss判定</remarks>
        ROW_NUM_EST_LOSS_LIMIT

        ''' <summary>
        ''' リアーク時間
        ''' </summary>
        ''' <remarks>リアーク時間</remarks>
        ROW_NUM_REARC_TIME

        ''' <summary>
        ''' 推定モデル
        ''' </summary>
        ''' <remarks>推定モデル</remarks>
        ROW_NUM_ESTIMATION_MODE

        ''' <summary>
        ''' リアークパワー
        ''' </summary>
        ''' <remarks>リアークパワー</remarks>
        ROW_NUM_REARC_POWER

        ''' <summary>
        ''' Proof_Test
        ''' </summary>
        ''' <remarks>Proof_Test</remarks>
        ROW_NUM_PROOF_TEST

        ''' <summary>
        ''' Bubble Check
        ''' </summary>
        ''' <remarks>Bubble Check</remarks>
        ROW_NUM_BUBBLE_CHECK

        ' 追加項目
        ''' <summary>
        ''' 2アーク　（修正済み）
        ''' </summary>
        ''' <remarks>2アーク　（修正済み）</remarks>
        ROW_NUM__2ND_ARC

        ''' <summary>
        ''' アーク2アーク時間　（修正済み）
        ''' </summary>
        ''' <remarks>アーク2アーク時間　（修正済み）</remarks>
        ROW_NUM__2ND_ARC_TIME

        ''' <summary>
        ''' アーク2アーク時間（ON）　（追加）
        ''' 追加名（Z2C：2nd Sub Arc Time（ON））
        ''' </summary>
        ''' <remarks></remarks>
        ROW_NUM__2ND_ARC_TIME_ON

        ''' <summary>
        ''' アーク2アーク時間（OFF）　（追加）
        ''' 追加名（Z2C：2nd Sub Arc Time（OFF））
        ''' </summary>
        ''' <remarks></remarks>
        ROW_NUM__2ND_ARC_TIME_OFF


        ''' <summary>
        ''' 2アークアークパワー　（修正済み）
        ''' </summary>
        ''' <remarks>2アークアークパワー　（修正済み）</remarks>
        ROW_NUM__2ND_ARC_POWER

        ''' <summary>
        ''' 2アークアークワーキングタイム　（修正済み）
        ''' A. Offset One-shot時間
        ''' </summary>
        ''' <remarks>2アークアークワーキングタイム　（修正済み）</remarks>
        ROW_NUM__2ND_ARC_WAITING_TIME

    End Enum
#End Region

    Private Delegate Sub updateFusionSplicerSettings_Delegate(ByVal filePath As String)
End Class
