' A settings screen that shows four parameter groups (splice programs, heater programs, operation
' settings and function settings), one per tab, each in its own DataGridView. The designer half
' builds a SplitContainer whose resizable left panel holds the tab control. All four grids share
' one context menu offering CSV output and copy, and a BackgroundWorker is set up to report
' progress and accept cancellation. The rest declares English parameter texts, device command
' codes, length limits, grid column indexes, row and column lists, option lists for combo cells
' and per-row lookup dictionaries, which the partial class fills and uses.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class uctSplicerSettings_Z2C
    Inherits uctBase

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base UserControl is disposed even if disposing the
        ' component container throws.
        Try
            ' The check runs only when disposing is True, not from a finalizer, and only if the
            ' container was created. The container owns the context menu, because the menu was
            ' constructed with Me.components, so the menu is disposed here too.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ' メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    ' Windows フォーム デザイナーを使用して変更できます。
    ' コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctSplicerSettings_Z2C))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmsSplicerSettings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiOutputCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwUpdateData = New System.ComponentModel.BackgroundWorker()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tabSplicerSettings = New System.Windows.Forms.TabControl()
        Me.tbpSpliceProgram = New System.Windows.Forms.TabPage()
        Me.dgvSpliceProgram = New System.Windows.Forms.DataGridView()
        Me.tbpHeaterProgram = New System.Windows.Forms.TabPage()
        Me.dgvHeaterProgram = New System.Windows.Forms.DataGridView()
        Me.tbpOperatinSettings = New System.Windows.Forms.TabPage()
        Me.dgvOperationSettings = New System.Windows.Forms.DataGridView()
        Me.tbpFunction = New System.Windows.Forms.TabPage()
        Me.dgvFunction = New System.Windows.Forms.DataGridView()
        Me.cmsSplicerSettings.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tabSplicerSettings.SuspendLayout()
        Me.tbpSpliceProgram.SuspendLayout()
        CType(Me.dgvSpliceProgram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpHeaterProgram.SuspendLayout()
        CType(Me.dgvHeaterProgram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpOperatinSettings.SuspendLayout()
        CType(Me.dgvOperationSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpFunction.SuspendLayout()
        CType(Me.dgvFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmsSplicerSettings
        '
        Me.cmsSplicerSettings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiOutputCsv, Me.cmiCopy})
        Me.cmsSplicerSettings.Name = "cmsConnectionHistory"
        resources.ApplyResources(Me.cmsSplicerSettings, "cmsSplicerSettings")
        '
        'cmiOutputCsv
        '
        Me.cmiOutputCsv.Name = "cmiOutputCsv"
        resources.ApplyResources(Me.cmiOutputCsv, "cmiOutputCsv")
        '
        'cmiCopy
        '
        Me.cmiCopy.Name = "cmiCopy"
        resources.ApplyResources(Me.cmiCopy, "cmiCopy")
        '
        'bgwUpdateData
        '
        Me.bgwUpdateData.WorkerReportsProgress = True
        Me.bgwUpdateData.WorkerSupportsCancellation = True
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tabSplicerSettings)
        '
        'tabSplicerSettings
        '
        Me.tabSplicerSettings.Controls.Add(Me.tbpSpliceProgram)
        Me.tabSplicerSettings.Controls.Add(Me.tbpHeaterProgram)
        Me.tabSplicerSettings.Controls.Add(Me.tbpOperatinSettings)
        Me.tabSplicerSettings.Controls.Add(Me.tbpFunction)
        resources.ApplyResources(Me.tabSplicerSettings, "tabSplicerSettings")
        Me.tabSplicerSettings.HotTrack = True
        Me.tabSplicerSettings.Name = "tabSplicerSettings"
        Me.tabSplicerSettings.SelectedIndex = 0
        Me.tabSplicerSettings.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        '
        'tbpSpliceProgram
        '
        Me.tbpSpliceProgram.BackColor = System.Drawing.Color.Transparent
        Me.tbpSpliceProgram.Controls.Add(Me.dgvSpliceProgram)
        resources.ApplyResources(Me.tbpSpliceProgram, "tbpSpliceProgram")
        Me.tbpSpliceProgram.Name = "tbpSpliceProgram"
        Me.tbpSpliceProgram.UseVisualStyleBackColor = True
        '
        'dgvSpliceProgram
        '
        Me.dgvSpliceProgram.AllowUserToAddRows = False
        Me.dgvSpliceProgram.AllowUserToDeleteRows = False
        Me.dgvSpliceProgram.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvSpliceProgram.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 12.0!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSpliceProgram.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.dgvSpliceProgram, "dgvSpliceProgram")
        Me.dgvSpliceProgram.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSpliceProgram.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvSpliceProgram.Name = "dgvSpliceProgram"
        Me.dgvSpliceProgram.RowHeadersVisible = False
        Me.dgvSpliceProgram.RowTemplate.Height = 21
        '
        'tbpHeaterProgram
        '
        Me.tbpHeaterProgram.BackColor = System.Drawing.Color.Transparent
        Me.tbpHeaterProgram.Controls.Add(Me.dgvHeaterProgram)
        resources.ApplyResources(Me.tbpHeaterProgram, "tbpHeaterProgram")
        Me.tbpHeaterProgram.Name = "tbpHeaterProgram"
        Me.tbpHeaterProgram.UseVisualStyleBackColor = True
        '
        'dgvHeaterProgram
        '
        Me.dgvHeaterProgram.AllowUserToAddRows = False
        Me.dgvHeaterProgram.AllowUserToDeleteRows = False
        Me.dgvHeaterProgram.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvHeaterProgram.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 12.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHeaterProgram.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.dgvHeaterProgram, "dgvHeaterProgram")
        Me.dgvHeaterProgram.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvHeaterProgram.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvHeaterProgram.Name = "dgvHeaterProgram"
        Me.dgvHeaterProgram.RowHeadersVisible = False
        Me.dgvHeaterProgram.RowTemplate.Height = 21
        '
        'tbpOperatinSettings
        '
        Me.tbpOperatinSettings.Controls.Add(Me.dgvOperationSettings)
        resources.ApplyResources(Me.tbpOperatinSettings, "tbpOperatinSettings")
        Me.tbpOperatinSettings.Name = "tbpOperatinSettings"
        Me.tbpOperatinSettings.UseVisualStyleBackColor = True
        '
        'dgvOperationSettings
        '
        Me.dgvOperationSettings.AllowUserToAddRows = False
        Me.dgvOperationSettings.AllowUserToDeleteRows = False
        Me.dgvOperationSettings.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvOperationSettings.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("メイリオ", 12.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvOperationSettings.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.dgvOperationSettings, "dgvOperationSettings")
        Me.dgvOperationSettings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvOperationSettings.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvOperationSettings.Name = "dgvOperationSettings"
        Me.dgvOperationSettings.RowHeadersVisible = False
        Me.dgvOperationSettings.RowTemplate.Height = 21
        '
        'tbpFunction
        '
        Me.tbpFunction.BackColor = System.Drawing.Color.Transparent
        Me.tbpFunction.Controls.Add(Me.dgvFunction)
        resources.ApplyResources(Me.tbpFunction, "tbpFunction")
        Me.tbpFunction.Name = "tbpFunction"
        Me.tbpFunction.UseVisualStyleBackColor = True
        '
        'dgvFunction
        '
        Me.dgvFunction.AllowUserToAddRows = False
        Me.dgvFunction.AllowUserToDeleteRows = False
        Me.dgvFunction.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvFunction.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("メイリオ", 12.0!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFunction.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.dgvFunction, "dgvFunction")
        Me.dgvFunction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvFunction.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvFunction.Name = "dgvFunction"
        Me.dgvFunction.RowHeadersVisible = False
        Me.dgvFunction.RowTemplate.Height = 21
        '
        'uctSplicerSettings_Z2C
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "uctSplicerSettings_Z2C"
        Me.cmsSplicerSettings.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tabSplicerSettings.ResumeLayout(False)
        Me.tbpSpliceProgram.ResumeLayout(False)
        CType(Me.dgvSpliceProgram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpHeaterProgram.ResumeLayout(False)
        CType(Me.dgvHeaterProgram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpOperatinSettings.ResumeLayout(False)
        CType(Me.dgvOperationSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpFunction.ResumeLayout(False)
        CType(Me.dgvFunction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' WorkerReportsProgress and WorkerSupportsCancellation are both True, so ReportProgress and
    ''' CancelAsync are permitted; with either flag False the matching call throws
    ''' InvalidOperationException. DoWork runs on a thread-pool thread, so grid updates belong in
    ''' ProgressChanged or RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents bgwUpdateData As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' One menu is attached to all four grids, so a handler for cmiOutputCsv or cmiCopy has to find
    ''' out which grid opened it, for example through the menu's SourceControl.
    ''' </summary>
    Friend WithEvents cmsSplicerSettings As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiOutputCsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiCopy As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' FixedPanel is Panel2, so when the control is resized only Panel1, which holds the tabs,
    ''' changes size. The designer adds nothing to Panel2.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Tabs are added in the order splice, heater, operation, function, so those pages have indexes
    ''' 0 to 3, and SelectedIndex 0 opens the splice page first. SizeMode Fixed gives every tab the
    ''' same header size from the resources.
    ''' </summary>
    Friend WithEvents tabSplicerSettings As System.Windows.Forms.TabControl
    Friend WithEvents tbpSpliceProgram As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Every grid blocks adding and deleting rows and hides row headers. AutoSizeRowsMode AllCells
    ''' lets rows grow past the template height of 21 to fit their content, while header height
    ''' cannot be resized and header text does not wrap.
    ''' </summary>
    Friend WithEvents dgvSpliceProgram As System.Windows.Forms.DataGridView
    Friend WithEvents tbpHeaterProgram As System.Windows.Forms.TabPage
    Friend WithEvents dgvHeaterProgram As System.Windows.Forms.DataGridView
    Friend WithEvents tbpOperatinSettings As System.Windows.Forms.TabPage
    Friend WithEvents dgvOperationSettings As System.Windows.Forms.DataGridView
    Friend WithEvents tbpFunction As System.Windows.Forms.TabPage
    Friend WithEvents dgvFunction As System.Windows.Forms.DataGridView

#Region " Constants "

    ' 操作パラメーター
    Public Const SPLICE_PROGRAM As String = "Splice Program" ' 融着プログラム
    ''' <summary>
    ''' These are plain English parameter texts. The lists and dictionaries below hold Strings, so
    ''' any match against them depends on the exact text, including spaces and punctuation such as
    ''' the trailing dot in 'MFD Mismatch Coef.'.
    ''' </summary>
    Public Const PROGRAM_NUMBER As String = "Program Number" ' プログラム番号
    Public Const NAME_NAME As String = "Name" ' 名称
    Public Const ABBREVIATED_NAME As String = "Abbreviated name" ' 短縮名称

    Public Const TEMPLATE As String = "Template" ' テンプレート

    Public Const NOTE As String = "Note" ' 備考
    Public Const ARC_POWER As String = "Arc Power" ' アークパワー
    Public Const AUTO_POWER As String = "Auto Power" ' オートパワー

    Public Const GAPSET_POSITION As String = "Gapset Position" ' ギャップ間位置
    Public Const CLEANING_ARC_TIME As String = "Cleaning Arc Time" ' クリーニングアーク時間

    Public Const GAP As String = "Gap" ' ギャップ

    Public Const CLEAVE_ANGLE_LIMIT As String = "Cleave Angle Limit" ' クリーブ角度制限値
    Public Const FIBER_DETECTION As String = "Fiber Detection" ' ファイバー検出
    Public Const CORE_ANGLE_LIMIT As String = "Core Angle Limit" ' コア角度制限値

    Public Const ARC_TIME As String = "Arc Time" ' アーク時間
    Public Const PREFUSE_TIME As String = "Prefuse Time" ' プリヒューズタイム
    Public Const PREFUSE_POWER As String = "Prefuse Power" ' プリヒューズパワー
    Public Const OVERLAP As String = "Overlap" ' オーバーラップ

    Public Const FIBER_PULLING As String = "Fiber Pulling" ' ファイバーひっぱり
    Public Const FIBER_PULLING_START As String = "Fiber Pulling Start" ' ファイバーひっぱり開始
    Public Const FIBER_PULLING_LENGTH As String = "Fiber Pulling Length" ' ファイバーひっぱり距離
    Public Const FIBER_PULLING_SPEED As String = "Fiber Pulling Speed" ' ファイバーひっぱり速度

    Public Const ALIGN_METHOD As String = "Align Method" ' 調芯方法
    ''' <summary>
    ''' AIAS has the same text as ALIGN_METHOD_AIAS in the combo-box region.
    ''' </summary>
    Public Const AIAS As String = "AIAS" ' AIAS

    Public Const SPLICE_METHOD As String = "Splice Method" ' 融着方式
    Public Const MFD_MISMATCH_COEF As String = "MFD Mismatch Coef." ' MFD不一致係数
    Public Const WAVELENGTH As String = "Wavelength" ' 波長
    Public Const MFD_L As String = "MFD-L" ' MFD-L
    Public Const MFD_R As String = "MFD-R" ' MFD-R
    Public Const EST_LOSS_COEF As String = "Est. Loss Coef." ' 推定損失係数
    Public Const MINIMUM_LOSS As String = "Minimum Loss" ' 最小ロス
    Public Const EST_LOSS_LIMIT As String = "Est. Loss Limit" ' 推定上限値
    Public Const REARC_TIME As String = "Rearc Time" ' アーク再実行(時間)
    Public Const ESTIMATION_MODE As String = "Estimation Mode" ' 損失推定精度
    Public Const REARC_POWER As String = "Rearc Power" ' 再実行時パワー

    Public Const PROOF_TEST As String = "Proof Test" ' プルーフテスト
    Public Const BUBBLE_CHECK As String = "Bubble Check" ' 気泡検査

    ''' <summary>
    ''' VB identifiers cannot start with a digit, so the 2nd-arc names begin with an underscore.
    ''' </summary>
    Public Const _2ND_ARC As String = "2nd. Arc" ' 再アーク量設定
    Public Const _2ND_ARC_TIME As String = "2nd. Arc Time" ' 再アーク時間
    ''' <summary>
    ''' The ON and OFF variants are the 2nd. Arc Time text with '(ON)' or '(OFF)' appended.
    ''' </summary>
    Public Const _2ND_ARC_TIME_ON As String = "2nd. Arc Time(ON)" ' 再アーク時間
    Public Const _2ND_ARC_TIME_OFF As String = "2nd. Arc Time(OFF)" ' 再アーク時間
    Public Const _2ND_ARC_POWER As String = "2nd. Arc Power" ' 再アークパワー
    Public Const _2ND_ARC_WAITING_TIME As String = "2nd. Arc Waiting Time" ' 再アーク待ち時間

    ''' <summary>
    ''' Unlike the Public texts above, these three are Private and cannot be reached from other
    ''' classes.
    ''' </summary>
    Private Const TARGET_LOSS As String = "Target Loss" ' 推定目標ロス
    Private Const FIBER_CORE_OFFSET_FOR_ATTN As String = "Fiber Core Offset for ATTN" ' ATTNのためのファイバーコア位置
    Private Const ATTN_COEF As String = "ATTN Coef." ' ATTN係数

    ' Heater Program
    Private Const HEATER_PROGRAM As String = "Heater Program"
    ''' <summary>
    ''' Several heater texts match splice ones: Program Number, Abbreviated name, Template and Note.
    ''' The text alone therefore does not show which grid a row belongs to.
    ''' </summary>
    Private Const HEAT_PROGRAM_NUMBER As String = "Program Number"
    Private Const HEAT_ID_NAME As String = "Heat ID Name" ' ヒートID名称
    Private Const HEAT_ABBREVIATED_NAME As String = "Abbreviated name" ' 短縮名称
    Private Const SLEEVE_ID_NAME As String = "Sleeve ID Name" ' スリーブID名称
    Private Const HEAT_TEMPLATE As String = "Template" ' テンプレート
    Private Const HEAT_NOTE As String = "Note" ' 備考
    Private Const PREHEATING_TEMPERATURE As String = "Preheating Temperature" ' プレヒート温度
    Private Const PREHEATING_TIME As String = "Preheating Time" ' プレヒート時間
    Private Const HEAT_UP_TEMPERATURE_A As String = "Heat Up Temperature A" ' 加熱温度A
    Private Const HEATING_DURATION_A As String = "Heating Duration A" ' 加熱時間A
    Private Const HEAT_UP_TEMPERATURE_B As String = "Heat Up Temperature B" ' 加熱温度B
    Private Const HEATING_DURATION_B As String = "Heating Duration B" ' 加熱時間B
    Private Const HEAT_OPERATION_C As String = "Heat Operation C" ' ヒート操作C
    Private Const HEAT_UP_TEMPERATURE_C As String = "Heat Up Temperature C" ' 加熱温度C
    Private Const HEATING_DURATION_C As String = "Heating Duration C" ' 加熱時間C
    Private Const FINISH_TEMPERATURE As String = "Finish Temperature" ' 終了温度
    Private Const ADD_COOLING_FINISH_TEMPERATURE As String = "Add Cooling Finish Temperature" ' 冷却後終了温度

    ' Operation Settings
    Private Const OPERATION_SETTINGS As String = "Operation Settings" ' 操作設定
    ''' <summary>
    ''' Operation and function texts are Private, so only this class can refer to them by name.
    ''' </summary>
    Private Const ARC_PAUSE As String = "Arc Pause" ' アークポーズ
    Private Const RE_ALIGN_AFTER_ARC_PAUSE As String = "Re-align After Arc Pause" ' アークポーズ後再調芯
    Private Const AUTO_START As String = "Auto Start" ' オートスタート
    Private Const HEATER_AUTO_START As String = "Heater Auto Start" ' 加熱器オートスタート
    Private Const ADD_ARC As String = "Add Arc" ' アーク追加
    Private Const ADD_ARC_SETTINGS As String = "Add Arc Settings" ' アーク追加設定
    Private Const IGNORE_CLEAVE_ANGLE_LIMIT As String = "Ignore Cleave Angle Limit" ' クリーブ角度制限無視
    Private Const IGNORE_CLEAVE_ERRORS As String = "Ignore Cleave Errors" ' クリーブ時のエラー無視
    Private Const FIBER_INSERTION_SCREEN As String = "Fiber Insertion Screen" ' Fiber Insertion Screen
    Private Const PRE_FUSION_SCREEN As String = "Pre-Fusion Screen" ' Pre-Fusion Screen
    Private Const ARC_SCREEN As String = "Arc Screen" ' Arc Screen
    Private Const POST_FUSION_SCREEN As String = "Post-Fusion Screen" ' Post-Fusion Screen
    Private Const EST_LOSS_SCREEN As String = "Est. Loss Screen" ' Est. Loss Screen
    Private Const POSTSPLICE_ACTION_PROOF_RESET As String = "PostSplice Action(Proof-Reset)" ' プルーフテストリセット時の融着後アクション

    ' Function Settings
    Private Const FUNCTION_SETTINGS As String = "Function Settings" ' 機能設定
    Private Const ECO_MODE As String = "ECO Mode" ' ECOモード
    Private Const SLEEP_BATTERY As String = "Sleep(Battery)" ' Sleep(Battery)
    Private Const AUTO_POWER_OFF_BATTERY As String = "Auto Power Off(Battery)" ' Auto Power Off(Battery)
    Private Const SLEEP_AC As String = "Sleep(AC)" ' Sleep(AC)
    Private Const AUTO_POWER_OFF_AC As String = "Auto Power Off(AC)" ' Auto Power Off(AC)
    Private Const SCREEN_BRIGHTNESS As String = "Screen Brightness" ' 画面輝度
    Private Const DATE_YYYY_MM_DD_HH_MM As String = "Date(yyyy/mm/dd hh:mm)" ' 日時設定
    Private Const LANGUAGE As String = "Language" ' Language
    Private Const TEMPERATURE_UNIT As String = "Temperature Unit" ' 温度単位
    Private Const SOUND As String = "Sound" ' 音
    Private Const VOLUME As String = "Volume" ' 音量
    Private Const TOUCH_SOUND As String = "Touch Sound" ' タッチ音
    Private Const ERROR_SOUND As String = "Error Sound" ' エラー音
    Private Const SPLICE_SOUND As String = "Splice Sound" ' 融着音
    Private Const HEATER_SOUND As String = "Heater Sound" ' 加熱器音
    Private Const SHUTTER_SOUND As String = "Shutter Sound" ' シャッター音
    Private Const STARTUP_SOUND As String = "Startup Sound" ' 起動音
    Private Const LIGHT_FOR_V_GROOVE As String = "Light for V-groove" ' V-groove用ライト
    Private Const SCREEN_ROTATION As String = "Screen Rotation" ' 画面回転
    Private Const OPENING_TITLE1 As String = "Opening Title1" ' オープニングタイトル1
    Private Const OPENING_TITLE2 As String = "Opening Title2" ' オープニングタイトル2
    Private Const CAUTION_FOR_ARC_COUNT As String = "Caution for Arc Count" ' アーク回数警告
    Private Const WARNING_FOR_ARC_COUNT As String = "Warning for Arc Count" ' アーク回数要注意
    Private Const SECURITY_SETTINGS As String = "Security Settings" ' セキュリティ設定
    Private Const PASSWORD_LOCK_SETTINGS As String = "Password Lock Settings" ' パスワードロック設定

    Private Const RECENT As String = "Recent" ' 直近
    ''' <summary>
    ''' RECENT and _RECENT hold the same text, so comparing against either gives the same result.
    ''' </summary>
    Private Const _RECENT As String = "Recent" ' Recent
    Private Const STANDARD As String = "Standard" ' 標準
    Private Const DEGREE_C As String = "Degree C" ' 摂氏
    Private Const DEGREE_F As String = "Degree F" ' 華氏
    Private Const DEGREE_F_C As String = "Degree F/C" ' 華氏/摂氏

    ' 操作コマンド
    Private Const RESULT_OK As String = "E0:" ' 正常系レスポンス
    ''' <summary>
    ''' Get and set commands come in pairs that differ only in the final digit: SC01/SC02,
    ''' HC01/HC02, FN01/FN02. Splice, heater and sleeve name setters share the 02 ending.
    ''' </summary>
    Private Const SPLICE_CMD_GET As String = "SC01" ' 融着/加熱器入力パラメータ応答取得用コマンド
    Private Const SPLICE_CMD_SET As String = "SC02" ' 融着/加熱器入力パラメータ更新用コマンド
    Private Const SPLICE_ABB_NAME_SET As String = "SB02" ' 短縮名称更新用コマンド
    Private Const HEATER_CMD_GET As String = "HC01" ' 加熱器入力パラメータ応答取得用コマンド
    Private Const HEATER_CMD_SET As String = "HC02" ' 加熱器入力パラメータ更新用コマンド
    Private Const SPLICE_NAME_GET As String = "FN01" ' 融着プログラム名称取得用コマンド
    Private Const SPLICE_NAME_SET As String = "FN02" ' 融着プログラム名称設定用コマンド
    Private Const HEATER_NAME_SET As String = "HN02" ' 加熱器プログラム名称設定用コマンド
    Private Const HEATER_ABB_NAME_SET As String = "HB02" ' 加熱器プログラム短縮名称設定用コマンド
    Private Const SLEEVE_NAME_SET As String = "SN02" ' 熱収縮スリーブID名称設定用コマンド
    ''' <summary>
    ''' The function commands are this prefix plus one digit: "SP" &amp; "0" gives FUNCTION_CMD_GET
    ''' and "SP" &amp; "1" gives FUNCTION_CMD_SET.
    ''' </summary>
    Private Const FUNCTION_CMD As String = "SP" ' 機能設定コマンド
    Private Const FUNCTION_CMD_GET As String = "SP0" ' 機能設定取得コマンド
    Private Const FUNCTION_CMD_SET As String = "SP1" ' 機能設定更新コマンド
    Private Const FUNCTION_STR_SET As String = "BM1" ' 機能設定文字列更新コマンド

    ''' <summary>
    ''' The leading space and trailing colon are part of the value, so trimming it changes any text
    ''' built from it.
    ''' </summary>
    Private Const COPY_FORM_TITLE As String = " Program Number:"

    ''' <summary>
    ''' The limits are Public so other classes can check against them. The heater name, abbreviated
    ''' name and note limits (20, 13, 21) equal the splice ones but are separate constants, so
    ''' changing one set leaves the other as it is.
    ''' </summary>
    Public Const NAME_NAME_MAX As Integer = 20
    Public Const ABBREVIATED_NAME_MAX As Integer = 13
    Public Const NOTE_MAX As Integer = 21
    Public Const HP_NAME_NAME_MAX As Integer = 20
    Public Const HP_ABBREVIATED_NAME_MAX As Integer = 13
    Public Const HP_NOTE_MAX As Integer = 21
    Public Const SLEEVE_ID_NAME_MAX As Integer = 23
    Private Const OPENING_TITLE_MAX_PLUS As Integer = 21
    Private Const SPLICE_USER_PGNUM As Integer = 151
    Private Const HEATER_USER_PGNUM As Integer = 51

    ''' <summary>
    ''' Column indexes count from 0: name 0, unit 1, minimum 2, maximum 3. Row 0 is the program
    ''' number row.
    ''' </summary>
    Private Const NAME_COL_NUM As Integer = 0
    Private Const UNIT_COL_NUM As Integer = 1
    Private Const MIN_VALUE_COL_NUM As Integer = 2
    Private Const MAX_VALUE_COL_NUM As Integer = 3
    Private Const PROGRAM_NUMBER_ROW_NUM As Integer = 0

#End Region

#Region "invisible Column List of SplicerSettings"

    ''' <summary>
    ''' Each grid has its own list. Arrays declared without bounds stay Nothing until they are
    ''' assigned, so code reading them before setup must handle Nothing.
    ''' </summary>
    Private invisibleColumnListSpliceProgram() As String

    Private invisibleColumnListHeaterProgram() As String

    Private invisibleColumnListOperationSettings() As String

    Private invisibleColumnListFunction() As String

    ' 転置した場合の非表示行(マネージャー)
    Private invisibleRowListSpliceProgramMgr() As String

    ' 転置した場合の非表示行(ユーザー)
    Private invisibleRowListSpliceProgramUsr() As String

    ''' <summary>
    ''' Alongside the Mgr/Usr pair, the splice grid has three more hidden-row lists, one each for
    ''' fiber detection, 2nd arc and align method.
    ''' </summary>
    Private invisibleRowListSpliceProgramFiberDetection() As String

    Private invisibleRowListSpliceProgram2nd() As String

    Private invisibleRowListSpliceProgramAlignMethod() As String

    Private invisibleRowListHeaterProgramMgr() As String

    Private invisibleRowListHeaterProgramUsr() As String

    ' 転置した場合の非表示行(マネージャー)
    Private invisibleRowListOperationSettingsMgr() As String

    ' 転置した場合の非表示行(ユーザー)
    Private invisibleRowListOperationSettingsUsr() As String

    ' 転置した場合の非表示行(マネージャー)
    Private invisibleRowListFunctionMgr() As String

    ' 転置した場合の非表示行(ユーザー)
    Private invisibleRowListFunctionUsr() As String

#End Region

#Region "readOnly Column List of SplicerSettings"

    Private readOnlyColumnListSpliceProgram() As String

    Private readOnlyColumnListHeaterProgram() As String

    Private readOnlyColumnListOperationSettings() As String

    Private readOnlyColumnListFunction() As String

#End Region

#Region "readOnly Row List of SplicerSettings"

    ''' <summary>
    ''' The splice, operation and function grids have one read-only row list each, while the heater
    ''' grid has Mgr and Usr lists in both a plain and an AfterVer2_50 form.
    ''' </summary>
    Private readOnlyRowListSpliceProgram() As String

    Private readOnlyRowListHeaterProgramMgr() As String

    Private readOnlyRowListHeaterProgramUsr() As String

    Private readOnlyRowListHeaterProgramMgr_AfterVer2_50() As String

    Private readOnlyRowListHeaterProgramUsr_AfterVer2_50() As String

    Private readOnlyRowListOperationSettings() As String

    Private readOnlyRowListFunction() As String


#End Region

#Region " invisibleValueTable "

    Private Const NOT_CHANGE As Integer = 0 ' 値を固定値に変更しない
    Private Const NOT_USE As Integer = 1 ' 値を固定値(-- or ****)に変更する
    Private Const USE As Integer = 2 ' 値をそのままとする

    ''' <summary>
    ''' A two-dimensional table with no bounds, so it is Nothing until assigned. The AfterVer2_50
    ''' table beside it is a separate array that must be filled on its own.
    ''' </summary>
    Private TBL_SP_TYPE(,) As Integer

    Private TBL_SP_TYPE_AFT_VER2_50(,) As Integer

#End Region

#Region " comboBox "

    ' 融着プログラム
    Private Const ALIGN_METHOD_DIAMETER As String = "Diameter" ' 外径調芯
    ''' <summary>
    ''' Diameter, ATTN, AIAS and Adaptive are Private, while the Core and Adaptive Core texts below
    ''' are Public.
    ''' </summary>
    Private Const ALIGN_METHOD_ATTN As String = "ATTN"
    Private Const ALIGN_METHOD_AIAS As String = "AIAS"
    Private Const ALIGN_METHOD_ADAPTIVE As String = "Adaptive"

    Public Const Z2C_ALIGN_METHOD_CORE As String = "Core" ' コア調芯
    Public Const Z2C_ALIGN_METHOD_ADAPTIVE_CORE As String = "Adaptive Core"

    ''' <summary>
    ''' Each option array is Nothing until it is assigned. The Const texts above it are the
    ''' candidate item strings.
    ''' </summary>
    Private comboBoxAlignMethod() As String

    Private Const SPLICE_METHOD_AUTOMATIC As String = "Automatic"
    Private Const SPLICE_METHOD_MANUAL As String = "Manual"
    Private Const SPLICE_METHOD_QUICK As String = "Quick"
    Private comboBoxSpliceMethod() As String

    Private Const ESTIMATING_MODE_HDCM As String = "High(HDCM)"
    Private Const ESTIMATING_MODE_HIGH As String = "High"
    Private Const ESTIMATING_MODE_STANDARD As String = "Standard"
    Private comboBoxEstimatingMode() As String

    Private Const WAVELENGTH_1310 As String = "1.31um"
    Private Const WAVELENGTH_1550 As String = "1.55um"
    Private comboBoxWavelength() As String

    Private Const DISPLAY_ON As String = "Display ON"
    Private Const DISPLAY_OFF As String = "Display OFF"
    Private comboBoxDisplayONOFF() As String

    Private Const ONOFF_OFF As String = "OFF"
    Private Const ONOFF_ON As String = "ON"
    Private comboBoxONOFF() As String

    ''' <summary>
    ''' ON1 and ON2 form a separate option set from the plain OFF/ON set.
    ''' </summary>
    Private Const ONOFF_ON1 As String = "ON1"
    Private Const ONOFF_ON2 As String = "ON2"
    Private comboBoxONOFF_2() As String

    Private Const DISPLAY_MONIOTOR_FRONT As String = "FRONT"
    ''' <summary>
    ''' The value is 'REAR', not 'BACK', and only the value is compared or shown, never the
    ''' constant's name.
    ''' </summary>
    Private Const DISPLAY_MONIOTOR_BACK As String = "REAR"
    Private Const DISPLAY_MONIOTOR_AUTO As String = "AUTO"
    Private comboBoxScreenRotation() As String

    Private Const TEMP_UNIT_C As String = "Centigrade"
    Private Const TEMP_UNIT_F As String = "Fahrenheit"
    Private comboBoxTemperatureUnit() As String

    Private Const X_OR_Y_ONLY As String = "X or Y only"
    ''' <summary>
    ''' The value reads 'X above Y'.
    ''' </summary>
    Private Const X_BWSIDE_Y As String = "X above Y"
    Private Const X_BESIDE_Y As String = "X beside Y"
    Private comboBoxXY() As String

    Private comboBoxVolume() As String
    Private comboBoxScreenBrightness() As String

    Private Const POST_SPLICE_NONE_OPEN As String = "None-Open"
    Private Const POST_SPLICE_AUTO_OPEN As String = "Auto-Open"
    Private Const POST_SPLICE_NONE_KEY As String = "None-Key"
    Private comboBoxPostSpliceAction() As String

    ''' <summary>
    ''' SLEEP_OFF has the same text as ONOFF_OFF. The sleep options run through sixteen steps: OFF,
    ''' 10 to 50 seconds in steps of 10, then 1 to 10 minutes.
    ''' </summary>
    Private Const SLEEP_OFF As String = "OFF"
    Private Const SLEEP_10_SEC As String = "10sec"
    Private Const SLEEP_20_SEC As String = "20sec"
    Private Const SLEEP_30_SEC As String = "30sec"
    Private Const SLEEP_40_SEC As String = "40sec"
    Private Const SLEEP_50_SEC As String = "50sec"
    Private Const SLEEP_1_MIN As String = "1min"
    Private Const SLEEP_2_MIN As String = "2min"
    Private Const SLEEP_3_MIN As String = "3min"
    Private Const SLEEP_4_MIN As String = "4min"
    Private Const SLEEP_5_MIN As String = "5min"
    Private Const SLEEP_6_MIN As String = "6min"
    Private Const SLEEP_7_MIN As String = "7min"
    Private Const SLEEP_8_MIN As String = "8min"
    Private Const SLEEP_9_MIN As String = "9min"
    Private Const SLEEP_10_MIN As String = "10min"

    Private comboBoxSleep() As String

#End Region

    ' 行リストに含まれる項目とコンボボックス候補リストの関連付け
    Public comboBoxRowListSpliceProgram As Dictionary(Of String, String())

    Private comboBoxRowListHeaterProgram As Dictionary(Of String, String())

    Private comboBoxRowListOperationSettings As Dictionary(Of String, String())

    Private comboBoxRowListFunction As Dictionary(Of String, String())

    ''' <summary>
    ''' Data-type and format dictionaries exist only for the splice and heater grids. Both are keyed
    ''' by parameter text.
    ''' </summary>
    Private dataTypeRowListSpliceProgram As Dictionary(Of String, Type)

    Private dataTypeRowListHeaterProgram As Dictionary(Of String, Type)

    Private formatRowListSpliceProgram As Dictionary(Of String, String)

    Private formatRowListHeaterProgram As Dictionary(Of String, String)

    ''' <summary>
    ''' A Boolean field starts as False until code assigns it.
    ''' </summary>
    Private isMgrLogin As Boolean

    Private Const NOT_USE_STR As String = "----"

    ''' <summary>
    ''' Each of these display flags starts as False.
    ''' </summary>
    Private is2ndArcDisp As Boolean
    Private isAlignMethodDisp As Boolean
    Private isCoreDisp As Boolean
    Private isFiberDetectionDisp As Boolean

    '最後に選択していた調芯モード名称
    Private splcie_name_ATTN As String
    ''' <summary>
    ''' Both name fields start as Nothing, so readers must allow for that before a value is stored.
    ''' </summary>
    Private splcie_name_AIAS As String

#Region " CSV name "

    ''' <summary>
    ''' Each prefix ends in an underscore.
    ''' </summary>
    Private Const CSV_SP_NAME As String = "SplicePrograms_" ' CSVファイル名(融着プログラム)
    Private Const CSV_HT_NAME As String = "HeaterPrograms_" ' CSVファイル名(加熱器プログラム)
    Private Const CSV_OP_NAME As String = "OperationSettings_" ' CSVファイル名(操作設定)
    Private Const CSV_FN_NAME As String = "FunctionSettings_" ' CSVファイル名(機能設定)
    ''' <summary>
    ''' Both formats give 14 digits with 24-hour time. The first orders year, month, day; the
    ''' English variant orders day, month, year.
    ''' </summary>
    Private Const CSV_DATE_FMT As String = "yyyyMMddHHmmss" ' CSVファイル名用 現在日
    Private Const CSV_EN_DATE_FMT As String = "ddMMyyyyHHmmss" ' CSVファイル名用 現在日(英語版)

#End Region

    Private Const DEF_COL_WIDTH As Integer = 150

    ''' <summary>
    ''' The list starts as Nothing and has to be created with New before items are added.
    ''' </summary>
    Private cmbChangeSpliceTmplateList As List(Of String)
    Private fileInput As String

    ''' <summary>
    ''' The copy control starts as Nothing until an instance is created and assigned.
    ''' </summary>
    Private settignCopyControl As uctSplicerSettings_SettingCopy

End Class
