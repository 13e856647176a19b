' Lays out a user control derived from uctBase: a tab control with three pages, each holding one
' DataGridView, plus the fixed strings and numbers for splicer program and function settings.
' InitializeComponent suspends layout on every container and wraps each grid in BeginInit/EndInit,
' so all property and resource assignments take effect together before layout resumes. The three
' grids share one two-item context menu, so a handler for that menu has to work out which grid
' opened it, for example from the strip's SourceControl. A BackgroundWorker is created with
' progress reporting and cancellation turned on. The constants hold item names, choice texts,
' command prefixes, name-length limits, program-number bounds and grid column indexes.
Imports com_service

''' <summary>
''' スプライサー設定関連UC
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class uctSplicerSettings
    Inherits MainteApp.uctBase

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the component container
        ' throws, so the control and its child controls are still released.
        Try
            ' Components are disposed only on an explicit Dispose (disposing True), not on the
            ' finalizer path. The null check covers the case where InitializeComponent never ran.
            ' The context menu strip was constructed with this container, so it is released here.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container disposes every component added to it, which at present
                ' is the shared context menu strip.
                components.Dispose()
            End If
        Finally
            ' Runs last so that the base class tears down the control and its children after the
            ' owned components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim dataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctSplicerSettings))
        dataGridViewCellStyle8 = New System.Windows.Forms.DataGridViewCellStyle()
        dataGridViewCellStyle9 = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tabSplicerSettings = New System.Windows.Forms.TabControl()
        Me.tbpSpliceProgram = New System.Windows.Forms.TabPage()
        Me.dgvSpliceProgram = New System.Windows.Forms.DataGridView()
        Me.cmsSplicerSettings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiOutputCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbpHeaterProgram = New System.Windows.Forms.TabPage()
        Me.dgvHeaterProgram = New System.Windows.Forms.DataGridView()
        Me.tbpFunction = New System.Windows.Forms.TabPage()
        Me.dgvFunction = New System.Windows.Forms.DataGridView()
        Me.bgwUpdateData = New System.ComponentModel.BackgroundWorker()
        Me.tabSplicerSettings.SuspendLayout()
        Me.tbpSpliceProgram.SuspendLayout()
        CType(Me.dgvSpliceProgram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsSplicerSettings.SuspendLayout()
        Me.tbpHeaterProgram.SuspendLayout()
        CType(Me.dgvHeaterProgram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpFunction.SuspendLayout()
        CType(Me.dgvFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabSplicerSettings
        '
        Me.tabSplicerSettings.Controls.Add(Me.tbpSpliceProgram)
        Me.tabSplicerSettings.Controls.Add(Me.tbpHeaterProgram)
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
        dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle7.Font = New System.Drawing.Font("メイリオ", 12.0!)
        dataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSpliceProgram.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle7
        resources.ApplyResources(Me.dgvSpliceProgram, "dgvSpliceProgram")
        Me.dgvSpliceProgram.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSpliceProgram.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvSpliceProgram.Name = "dgvSpliceProgram"
        Me.dgvSpliceProgram.RowHeadersVisible = False
        Me.dgvSpliceProgram.RowTemplate.Height = 21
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
        dataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle8.Font = New System.Drawing.Font("メイリオ", 12.0!)
        dataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvHeaterProgram.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle8
        resources.ApplyResources(Me.dgvHeaterProgram, "dgvHeaterProgram")
        Me.dgvHeaterProgram.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvHeaterProgram.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvHeaterProgram.Name = "dgvHeaterProgram"
        Me.dgvHeaterProgram.RowHeadersVisible = False
        Me.dgvHeaterProgram.RowTemplate.Height = 21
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
        dataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle9.Font = New System.Drawing.Font("メイリオ", 12.0!)
        dataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvFunction.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle9
        resources.ApplyResources(Me.dgvFunction, "dgvFunction")
        Me.dgvFunction.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvFunction.ContextMenuStrip = Me.cmsSplicerSettings
        Me.dgvFunction.Name = "dgvFunction"
        Me.dgvFunction.RowHeadersVisible = False
        Me.dgvFunction.RowTemplate.Height = 21
        '
        'bgwUpdateData
        '
        Me.bgwUpdateData.WorkerReportsProgress = True
        Me.bgwUpdateData.WorkerSupportsCancellation = True
        '
        'uctSplicerSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tabSplicerSettings)
        Me.Name = "uctSplicerSettings"
        Me.tabSplicerSettings.ResumeLayout(False)
        Me.tbpSpliceProgram.ResumeLayout(False)
        CType(Me.dgvSpliceProgram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsSplicerSettings.ResumeLayout(False)
        Me.tbpHeaterProgram.ResumeLayout(False)
        CType(Me.dgvHeaterProgram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpFunction.ResumeLayout(False)
        CType(Me.dgvFunction, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Holds the three tab pages in the order Splice, Heater, Function. SelectedIndex 0 shows the
    ''' Splice page first, and SizeMode Fixed gives every tab header the same width.
    ''' </summary>
    Friend WithEvents tabSplicerSettings As System.Windows.Forms.TabControl
    ''' <summary>
    ''' First page. Its only child is dgvSpliceProgram, and its transparent back colour is combined
    ''' with UseVisualStyleBackColor.
    ''' </summary>
    Friend WithEvents tbpSpliceProgram As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Users cannot add or delete rows, so every row comes from code. Row heights auto-size to all
    ''' cells, and row headers are hidden, so column 0 is the first column the user sees.
    ''' </summary>
    Friend WithEvents dgvSpliceProgram As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Second page, whose only child is dgvHeaterProgram.
    ''' </summary>
    Friend WithEvents tbpHeaterProgram As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Configured the same way as the splice grid, with its own header style: Meiryo 12pt,
    ''' left-middle aligned, no wrap. Changing one grid's style does not affect the others.
    ''' </summary>
    Friend WithEvents dgvHeaterProgram As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Third page, whose only child is dgvFunction.
    ''' </summary>
    Friend WithEvents tbpFunction As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Same row and header settings as the other two grids. It also uses the shared context menu,
    ''' so menu handlers have to treat all three grids alike.
    ''' </summary>
    Friend WithEvents dgvFunction As System.Windows.Forms.DataGridView

#Region "定数"
#Region "DataGridView定数"

    ''' <summary> [SPLICE PROGRAM]タブ </summary>
    Private Const SPLICE_PROGRAM As String = "Splice Program"

    ''' <summary> [HEATER PROGRAM]タブ </summary>
    Private Const HEATER_PROGRAM As String = "Heater Program"


#End Region


    ''' <summary> [FUNCTION]タブ </summary>
    Private Const FUNCTION_SETTING As String = "Function"


    ''' <summary> [SPLICE PROGRAM]タブ </summary>
    Private Const AUTO As String = "Auto"

    ''' <summary> [SPLICE PROGRAM]タブ </summary>
    Private Const RECENT As String = "Recent"

    ''' <summary> "Program Number"アイテム </summary>
    Private Const PROGRAM_NUMBER As String = "Program Number"
    ''' <summary> "Fusion Time"アイテム </summary>
    Private Const FUSION_TIME As String = "Fusion Time"
    ''' <summary> "Prefusion Time"アイテム </summary>
    Private Const PREFUSION_TIME As String = "Prefusion Time"
    ''' <summary> "Arc Gap"アイテム </summary>
    Private Const ARC_GAP As String = "Arc Gap"
    ''' <summary> "Over Lap"アイテム </summary>
    Private Const OVER_LAP As String = "Over Lap"
    ''' <summary> "Arc Power"アイテム </summary>
    Private Const ARC_POWER As String = "Arc Power"
    ''' <summary> "Arc Center"アイテム </summary>
    Private Const ARC_CENTER As String = "Arc Center"
    ''' <summary> "Align Method"アイテム </summary>
    Private Const ALIGN_METHOD As String = "Align Method"
    ''' <summary> "Splice ID Name"アイテム </summary>
    Private Const SPLICE_ID_NAME As String = "Splice ID Name"
    ''' <summary> "Staying Time"アイテム </summary>
    Private Const STAYING_TIME As String = "Staying Time"
    ''' <summary> "Fiber Pulling"アイテム </summary>
    Private Const FIBER_PULLING As String = "Fiber Pulling"
    ''' <summary> "Splice Select"アイテム </summary>
    Private Const SPLICE_SELECT As String = "Splice Select"
    ''' <summary> "Est. Loss Limit"アイテム </summary>
    Private Const EST_LOSS_LIMIT As String = "Est. Loss Limit"
    ''' <summary> "Clv. Angle Limit"アイテム </summary>
    Private Const CLV_ANGLE_LIMIT As String = "Clv. Angle Limit"
    ''' <summary> "HDCM"アイテム </summary>
    Private Const HDCM As String = "HDCM"
    ''' <summary> "Fiber Detection"アイテム </summary>
    Private Const FIBER_DETECTION As String = "Fiber Detection"

    ''' <summary> Standardモード </summary>
    Private Const STANDARD As String = "Standard"

    ''' <summary> "Degree C"アイテム </summary>
    Private Const DEGREE_C As String = "Degree C"
    ''' <summary> "Degree F"アイテム </summary>
    Private Const DEGREE_F As String = "Degree F"
    ''' <summary> "Degree F/C"アイテム </summary>
    Private Const DEGREE_F_C As String = "Degree F/C"

    ''' <summary> [HEATER PROGRAM]タブ </summary>
    ''' <remarks>"Heat up Temp. A"アイテム</remarks>
    Private Const HEAT_UP_TEMP_A As String = "Heat up Temp. A"
    ''' <summary> [HEATER PROGRAM]タブ </summary>
    ''' <remarks>"Heating Duration A"アイテム</remarks>
    Private Const HEATING_DURATION_A As String = "Heating Duration A"

    ''' <summary> [HEATER PROGRAM]タブ </summary>
    ''' <remarks>"Heat up Temp. B"アイテム</remarks>
    Private Const HEAT_UP_TEMP_B As String = "Heat up Temp. B"
    ''' <summary> [HEATER PROGRAM]タブ </summary>
    ''' <remarks>"Heating Duration B"アイテム</remarks>
    Private Const HEATING_DURATION_B As String = "Heating Duration B"

    ''' <summary> [HEATER PROGRAM]タブ </summary>
    ''' <remarks>"Heat up Temp. C"アイテム</remarks>
    Private Const HEAT_UP_TEMP_C As String = "Heat up Temp. C"
    ''' <summary> [HEATER PROGRAM]タブ </summary>
    ''' <remarks>"Heating Duration C"アイテム</remarks>
    Private Const HEATING_DURATION_C As String = "Heating Duration C"

    ''' <summary> [HEATER PROGRAM]タブ </summary>
    ''' <remarks>"Finish Temp."アイテム</remarks>
    Private Const FINISH_TEMP As String = "Finish Temp."

    ''' <summary> [HEATER PROGRAM]タブ </summary>
    ''' <remarks>"Sleeve ID Name"アイテム</remarks>
    Private Const SLEEVE_ID_NAME As String = "Sleeve ID Name"

    ''' <summary> [HEATER PROGRAM]タブ </summary>
    ''' <remarks>"Heater ID Name"アイテム</remarks>
    Private Const HEATER_ID_NAME As String = "Heater ID Name"

    ''' <summary> [FUNCTION]タブ </summary>
    ''' <remarks>"Arc Pause"アイテム</remarks>
    Private Const ARC_PAUSE As String = "Arc Pause"
    ''' <summary> [FUNCTION]タブ </summary>
    ''' <remarks>"Sleep"アイテム</remarks>
    Private Const SLEEP As String = "Sleep"
    ''' <summary> [FUNCTION]タブ </summary>
    ''' <remarks>"Auto Power Off"アイテム</remarks>
    Private Const AUTO_POWER_OFF As String = "Auto Power Off"
    ''' <summary> [FUNCTION]タブ </summary>
    ''' <remarks>"Display Monitor"アイテム</remarks>
    Private Const DISPLAY_MONITOR As String = "Display Monitor"
    ''' <summary> [FUNCTION]タブ </summary>
    ''' <remarks>"Auto Start"アイテム</remarks>
    Private Const AUTO_START As String = "Auto Start"
    ''' <summary> [FUNCTION]タブ </summary>
    ''' <remarks>"Language"アイテム</remarks>
    Private Const LANGUAGE As String = "Language"
    ''' <summary> [FUNCTION]タブ </summary>
    ''' <remarks>"Temperature Unit"アイテム</remarks>
    Private Const TEMPERATURE_UNIT As String = "Temperature Unit"
    ''' <summary> [FUNCTION]タブ </summary>
    ''' <remarks>"Heater Auto Start"アイテム</remarks>
    Private Const HEATER_AUTO_START As String = "Heater Auto Start"
    ''' <summary> [FUNCTION]タブ </summary>
    ''' <remarks>"Light for v-groove"アイテム</remarks>
    Private Const LIGHT_FOR_V_GROOVE As String = "Light for v-groove"
    ''' <summary> [FUNCTION]タブ </summary>
    ''' <remarks>"Date(dd/mm/yy hh:mm)"アイテム</remarks>
    Private Const DATE_DDMMYYHHMM As String = "Date(dd/mm/yy hh:mm)"

    ''' <summary>
    ''' Names of screen-related items. These are exact texts, so any string comparison against them
    ''' must match spacing, case and punctuation, such as the hyphen in "Pre-Fusion".
    ''' </summary>
    Private Const FIBER_INSERT_SCREEN As String = "Fiber Insert Screen"
    Private Const PRE_FUSION_SCREEN As String = "Pre-Fusion Screen"
    Private Const ARC_SCREEN As String = "Arc Screen"
    Private Const POST_FUSION_SCREEN As String = "Post-Fusion Screen"
    Private Const EST_LOSS_SCREEN As String = "Est. Loss Screen"

    ''' <summary>
    ''' The parenthesised qualifier is part of the item name, so the three buzzer names are distinct
    ''' keys.
    ''' </summary>
    Private Const BUZZER_KEY As String = "Buzzer (Key)"
    Private Const BUZZER_STOP As String = "Buzzer (Stop)"
    Private Const BUZZER_ERROR As String = "Buzzer (Error)"
    Private Const BRIGHT As String = "Bright"
    Private Const AUDIO_VOLUME As String = "Audio Volume"
    ''' <summary>
    ''' This and the next constant differ only in the spelling of the final word, so each matches
    ''' only its own exact text, and editing either one changes which incoming text it equals.
    ''' </summary>
    Private Const POST_SPLICE_ACTION As String = "PostSplice Action (Proof-Reset)"
    Private Const POST_SPLICE_ACTION_BFR As String = "PostSplice Action (Proof-Reest)"
    ''' <summary>
    ''' The next constant starts with this text, so a prefix or Contains test for "Additional Arc"
    ''' would also match "Additional Arc Input". Only an exact comparison tells them apart.
    ''' </summary>
    Private Const ADDITIONAL_ARC As String = "Additional Arc"
    Private Const ADDITIONAL_ARC_INPUT As String = "Additional Arc Input"


    ''' <summary>
    ''' Each error-limit name ends in "Err. Limit", with a period and a space, and that punctuation
    ''' is part of the text.
    ''' </summary>
    Private Const OFFSET_ERR_LIMIT As String = "Offset Err. Limit"
    Private Const GAP_ERR_LIMIT As String = "Gap Err. Limit"
    Private Const IRREGULAR_ERR_LIMIT As String = "Irregular Err. Limit"
    ''' <summary>
    ''' Item name for the condition auto-change setting.
    ''' </summary>
    Private Const CONDITION_AUTO_CHANGE As String = "Condition Auto Change"

    ''' <summary>
    ''' Short generic names. "Name" is stored as NAME_NAME, which keeps it apart from the longer
    ''' ID-name constants above.
    ''' </summary>
    Private Const CLAMP As String = "Clamp"
    Private Const NAME_NAME As String = "Name"

    ''' <summary>
    ''' Template and auto-power item names.
    ''' </summary>
    Private Const TEMPLATE As String = "Template"
    Private Const AUTO_POWER As String = "Auto Power"

    ''' <summary>
    ''' Arc and gap item names. OVERLAP, "Overlap", and OVER_LAP, "Over Lap", are different texts,
    ''' so they never compare equal.
    ''' </summary>
    Private Const ARC_TIME As String = "Arc Time"
    Private Const GAP As String = "Gap"
    Private Const OVERLAP As String = "Overlap"
    ''' <summary>
    ''' Gapset position item name.
    ''' </summary>
    Private Const GAPSET_POSITION As String = "Gapset Position"
    ''' <summary>
    ''' The cleaning and re-arc time names both end in "Time", so any suffix match on that word
    ''' would also catch ARC_TIME.
    ''' </summary>
    Private Const CLEANING_ARC_TIME As String = "Cleaning Arc Time"
    Private Const REARC_TIME As String = "Rearc Time"

    ''' <summary>
    ''' Splice method item name. Its choice texts are listed under SPLICE_METHOD_AUTOMATIC and the
    ''' constants after it.
    ''' </summary>
    Private Const SPLICE_METHOD As String = "Splice Method"
    ''' <summary>
    ''' Left and right variants are told apart only by their "-L"/"-R" suffix. The same holds for
    ''' MFD-L and MFD-R below.
    ''' </summary>
    Private Const FOCUS_L As String = "Focus-L"
    Private Const FOCUS_R As String = "Focus-R"
    ''' <summary>
    ''' "Cleave Angle Limit" and the earlier CLV_ANGLE_LIMIT, "Clv. Angle Limit", are separate
    ''' texts.
    ''' </summary>
    Private Const CLEAVE_ANGLE_LIMIT As String = "Cleave Angle Limit"
    Private Const CORE_ANGLE_LIMIT As String = "Core Angle Limit"
    ''' <summary>
    ''' All three fiber-pulling names start with "Fiber Pulling", the value of FIBER_PULLING, so
    ''' only an exact comparison separates the four.
    ''' </summary>
    Private Const FIBER_PULLING_START As String = "Fiber Pulling Start"
    Private Const FIBER_PULLING_LENGTH As String = "Fiber Pulling Length"
    Private Const FIBER_PULLING_SPEED As String = "Fiber Pulling Speed"
    ''' <summary>
    ''' Loss estimation mode item name. Its two choice texts are ESTIMATING_MODE_HDCM and
    ''' ESTIMATING_MODE_STANDARD.
    ''' </summary>
    Private Const LOSS_ESTIMATION_MODE As String = "Loss Estimation Mode"
    Private Const MFD_L As String = "MFD-L"
    Private Const MFD_R As String = "MFD-R"
    ''' <summary>
    ''' Wavelength item name. Its choices are WAVELENGTH_1310 and WAVELENGTH_1550.
    ''' </summary>
    Private Const WAVELENGTH As String = "Wavelength"
    ''' <summary>
    ''' Loss and coefficient item names. The trailing period in "Coef." is part of the text.
    ''' </summary>
    Private Const MINIMUM_LOSS As String = "Minimum Loss"
    Private Const EST_LOSS_COEF As String = "Est. Loss Coef."
    Private Const MFD_MISMATCH_COEF As String = "MFD Mismatch Coef."

    ''' <summary>
    ''' "2nd. Arc" is a prefix of every other second-arc name in this group. For example,
    ''' StartsWith("2nd. Arc") is true for "2nd. Arc Time(OFF)".
    ''' </summary>
    Private Const SECOND_ARC As String = "2nd. Arc"
    Private Const SECOND_ARC_TIME As String = "2nd. Arc Time"
    ''' <summary>
    ''' The ON and OFF variants add a parenthesised suffix, with no space, to the "2nd. Arc Time"
    ''' text.
    ''' </summary>
    Private Const SECOND_ARC_TIME_ON As String = "2nd. Arc Time(ON)"
    Private Const SECOND_ARC_TIME_OFF As String = "2nd. Arc Time(OFF)"
    Private Const SECOND_ARC_POWER As String = "2nd. Arc Power"
    Private Const SECOND_ARC_WAITING_TIME As String = "2nd. Arc Waiting Time"
    ''' <summary>
    ''' The additional-arc names follow the same pattern as the second-arc ones, including the
    ''' "(ON)"/"(OFF)" suffixes with no space.
    ''' </summary>
    Private Const ADD_ARC_TIME As String = "Add. Arc Time"
    Private Const ADD_ARC_TIME_ON As String = "Add. Arc Time(ON)"
    Private Const ADD_ARC_TIME_OFF As String = "Add. Arc Time(OFF)"
    Private Const ADD_ARC_POWER As String = "Add. Arc Power"
    Private Const ADD_ARC_WAITING_TIME As String = "Add. Arc Waiting Time"

    ''' <summary>
    ''' Loss target and attenuation coefficient item names.
    ''' </summary>
    Private Const TARGET_LOSS As String = "Target Loss"
    Private Const ATTN_COEF As String = "ATTN Coef."
    ''' <summary>
    ''' A second date item whose field order, year/month/day, differs from DATE_DDMMYYHHMM. The two
    ''' texts are different keys.
    ''' </summary>
    Private Const DATE_YYYYMMDDHHMM As String = "Date(yyyy/mm/dd hh:mm)"
    ''' <summary>
    ''' ECO mode item name, with "ECO" in upper case.
    ''' </summary>
    Private Const ECO_MODE As String = "ECO Mode"
    ''' <summary>
    ''' Opening title names differ only in their final digit. OPENING_TITLE_MAX_PLUS gives their
    ''' input limit plus one.
    ''' </summary>
    Private Const OPENING_TITLE1 As String = "Opening Title1"
    Private Const OPENING_TITLE2 As String = "Opening Title2"
    ''' <summary>
    ''' Arc-count caution and warning item names.
    ''' </summary>
    Private Const CAUTION_FOR_ARC_COUNT As String = "Caution for Arc Count"
    Private Const WARNING_FOR_ARC_COUNT As String = "Warning for Arc Count"
    ''' <summary>
    ''' The text is the plural "Lock Functions", even though the constant's name is singular.
    ''' </summary>
    Private Const LOCK_FUNCTION As String = "Lock Functions"


    ''' <summary> 応答文字列の前半. </summary>
    Private Const RESULT_OK As String = "E0:"

    ''' <summary> [SPLICE PROGRAM]タブの読み込み用コマンド文字列. </summary>
    Private Const SPLICE_CMD_GET As String = "SC01"
    ''' <summary> [SPLICE PROGRAM]タブの変更・保存用コマンド文字列. </summary>
    Private Const SPLICE_CMD_SET As String = "SC02"
    ''' <summary> [HEATER PROGRAM]タブの読み込み用コマンド文字列. </summary>
    Private Const HEATER_CMD_GET As String = "HC01"
    ''' <summary> [HEATER PROGRAM]タブの変更・保存用コマンド文字列. </summary>
    Private Const HEATER_CMD_SET As String = "HC02"

    ''' <summary> [SPLICE PROGRAM]の任意の名称設定（FN）用コマンド. </summary>
    Private Const SPLICE_NAME_SET As String = "FN02"
    ''' <summary> [HEATER PROGRAM]の任意の名称設定（HN）用コマンド. </summary>
    Private Const HEATER_NAME_SET As String = "HN02"
    ''' <summary> [HEATER PROGRAM]の任意の名称設定（SN）用コマンド. </summary>
    Private Const SLEEVE_NAME_SET As String = "SN02"

    ''' <summary> Function設定用コマンド. </summary>
    ''' <remarks>
    ''' Function設定のAPIは他のTabと分かれており、
    ''' 読み込み用(SP0)と保存用(SP1)という汎用的なコマンドになっている.
    ''' </remarks>
    Private Const FUNCTION_CMD As String = "SP"
    ''' <summary> Function設定の読み込み用コマンド. </summary>
    Private Const FUNCTION_CMD_GET As String = "SP0"
    ''' <summary> Function設定の変更・保存用コマンド. </summary>
    Private Const FUNCTION_CMD_SET As String = "SP1"

    ''' <summary> Functionタブの任意名称設定（BM）用コマンド. </summary>
    Private Const FUNCTION_STR_SET As String = "BM1"

    ''' <summary>
    ''' Starts with a space and ends in a colon with no trailing space, so text placed directly
    ''' before it is separated by that space and text placed after it is not.
    ''' </summary>
    Private Const COPY_FORM_TITLE As String = " Program Number:"


#Region "名称関連 size"

    ''' <summary>SPLICE ID NAMEの最大文字列.</summary>
    Private Const SPLICE_ID_NAME_MAX As Integer = 13

    ''' <summary>Sleeve ID Nameの最大文字列.</summary>
    Private Const SLEEVE_ID_NAME_MAX As Integer = 9

    ''' <summary>Heater ID Nameの最大文字列.</summary>
    Private Const HEATER_ID_NAME_MAX As Integer = 10

    ''' <summary>Heater ID Nameの最大文字列.</summary>
    Private Const HEATER_ID_NAME_MAX_MULTI As Integer = 12

    ''' <summary>名称関連（自動化条件、HEATER ID NAME以外)の入力最大文字列数＋１.</summary>
    Private Const NAME_MAX_PLUS As Integer = 13

    ''' <summary>OpeningTitle1,Titleの入力最大文字列数＋１.</summary>
    Private Const OPENING_TITLE_MAX_PLUS As Integer = 13

#End Region

#Region "User Program NO 範囲"

    ''' <summary>
    ''' Program-number bound for splice programs, in the region that groups user program number
    ''' ranges.
    ''' </summary>
    Private Const SPLICE_USER_PGNUM As Integer = 101

    ''' <summary>
    ''' Program-number bound for heater programs. The MULTI variant on the next constant uses 71 in
    ''' place of 51, in the same way that HEATER_ID_NAME_MAX_MULTI uses 12 in place of 10.
    ''' </summary>
    Private Const HEATER_USER_PGNUM As Integer = 51

    ''' <summary>
    ''' Heater bound for the MULTI case.
    ''' </summary>
    Private Const HEATER_USER_PGNUM_MULTI As Integer = 71

    ''' <summary>
    ''' Same value, 151, as the next constant, so comparing a number against either one gives the
    ''' same result.
    ''' </summary>
    Private Const SPLICE_USER_PGNUM_PLUS As Integer = 151

    ''' <summary>
    ''' Splice bound named for the Z1CPLUS case. It is equal to SPLICE_USER_PGNUM_PLUS.
    ''' </summary>
    Private Const SPLICE_USER_PGNUM_Z1CPLUS As Integer = 151

#End Region

#Region "DataGridView定数"
    '---------------------------
    '   DataGridView列番号
    '---------------------------
    ''' <summary>[SPLICE PROGRAM]タブのNAME列番号.</summary>
    Private Const SP_NAME_COL_NUM As Integer = 0
    ''' <summary>[SPLICE PROGRAM]タブの最大値列番号.</summary>
    Private Const SP_MAX_VALUE_COL_NUM As Integer = 3
    ''' <summary>[SPLICE PROGRAM]タブの最小値列番号.</summary>
    Private Const SP_MIN_VALUE_COL_NUM As Integer = 2


    ''' <summary>[HEATER PROGRAM]タブのNAME列番号.</summary>
    Private Const HP_NAME_COL_NUM As Integer = 0
    ''' <summary>[HEATER PROGRAM]タブの最大値列番号.</summary>
    Private Const HP_MAX_VALUE_COL_NUM As Integer = 3
    ''' <summary>[HEATER PROGRAM]タブの最小値列番号.</summary>
    Private Const HP_MIN_VALUE_COL_NUM As Integer = 2


#End Region

#End Region

#Region "メンバー変数"







    ''' <summary> "Align Method"の選択リスト </summary>
    Private Const ALIGN_METHOD_CORE As String = "Core"
    ''' <summary>
    ''' Align-method choice texts.
    ''' </summary>
    Private Const ALIGN_METHOD_DIAMETER As String = "Diameter"
    Private Const ALIGN_METHOD_AIAS As String = "AIAS"
    ''' <summary>
    ''' "ATTN" is a prefix of ATTN2, so only exact equality separates the two choices.
    ''' </summary>
    Private Const ALIGN_METHOD_ATTN As String = "ATTN"
    ''' <summary>
    ''' "Adaptive" is a prefix of "Adaptive Core", so a StartsWith or Contains test for Adaptive
    ''' would match both.
    ''' </summary>
    Private Const ALIGN_METHOD_ADAPTIVE As String = "Adaptive"
    Private Const ALIGN_METHOD_ATTN2 As String = "ATTN2"
    Private Const ALIGN_METHOD_ADAPTIVE_CORE As String = "Adaptive Core"

    ''' <summary>
    ''' Splice-method choice texts.
    ''' </summary>
    Private Const SPLICE_METHOD_AUTOMATIC As String = "Automatic"
    Private Const SPLICE_METHOD_MANUAL As String = "Manual"
    ''' <summary>
    ''' "Quick" splice-method choice.
    ''' </summary>
    Private Const SPLICE_METHOD_QUICK As String = "Quick"

    ''' <summary>
    ''' Each arc-test variant is the plain method text followed by a parenthesised Japanese suffix
    ''' with no space. For example, "Manual(放電テスト中)".StartsWith("Manual") is true, so only exact
    ''' comparison distinguishes them.
    ''' </summary>
    Private Const SPLICE_METHOD_AUTOMATIC_ARC As String = "Automatic(放電テスト中)"
    Private Const SPLICE_METHOD_MANUAL_ARC As String = "Manual(放電テスト中)"
    Private Const SPLICE_METHOD_QUICK_ARC As String = "Quick(放電テスト中)"


    ''' <summary>
    ''' The HDCM choice includes the "High(...)" wrapper, so it is not equal to the HDCM item name.
    ''' </summary>
    Private Const ESTIMATING_MODE_HDCM As String = "High(HDCM)"
    ''' <summary>
    ''' Same text as the STANDARD constant, so either compares equal to "Standard".
    ''' </summary>
    Private Const ESTIMATING_MODE_STANDARD As String = "Standard"

    ''' <summary>
    ''' Wavelengths are written in micrometres with an ASCII "um", not the µ sign.
    ''' </summary>
    Private Const WAVELENGTH_1310 As String = "1.31um"
    Private Const WAVELENGTH_1550 As String = "1.55um"


    ''' <summary>
    ''' Display on/off choice texts.
    ''' </summary>
    Private Const DISPLAY_ON As String = "Display ON"
    Private Const DISPLAY_OFF As String = "Display OFF"

    ''' <summary>
    ''' Plain OFF/ON choice texts, in upper case. Any comparison with them is case-sensitive unless
    ''' the comparing code says otherwise.
    ''' </summary>
    Private Const ONOFF_OFF As String = "OFF"
    Private Const ONOFF_ON As String = "ON"

    ''' <summary>
    ''' Display monitor choices FRONT and BACK, in upper case.
    ''' </summary>
    Private Const DISPLAY_MONIOTOR_FRONT As String = "FRONT"
    Private Const DISPLAY_MONIOTOR_BACK As String = "BACK"
    ''' <summary>
    ''' "Automatic" has the same text as SPLICE_METHOD_AUTOMATIC. AUTO is a separate upper-case
    ''' text, so the two do not compare equal.
    ''' </summary>
    Private Const DISPLAY_MONIOTOR_AUTOMATIC As String = "Automatic"
    ''' <summary>
    ''' Paired with the Automatic choice in the same way that TEMP_UNIT_CSV_C is paired with
    ''' TEMP_UNIT_C.
    ''' </summary>
    Private Const DISPLAY_MONIOTOR_CSV_AUTO As String = "AUTO"

    ''' <summary>
    ''' Full temperature-unit names. DEGREE_C, "Degree C", and TEMP_UNIT_CSV_C, "Deg.C", are further
    ''' texts for the same unit, and none of the three equals another.
    ''' </summary>
    Private Const TEMP_UNIT_C As String = "Centigrade"
    Private Const TEMP_UNIT_F As String = "Fahrenheit"

    ''' <summary>
    ''' Short unit forms with a period and no space, such as "Deg.F".
    ''' </summary>
    Private Const TEMP_UNIT_CSV_C As String = "Deg.C"
    Private Const TEMP_UNIT_CSV_F As String = "Deg.F"

    '-- Heater program XY
    Private Const X_OR_Y_ONLY As String = "X or Y only"
    ''' <summary>
    ''' Heater XY placement choices. This constant's text is "X above Y".
    ''' </summary>
    Private Const X_BWSIDE_Y As String = "X above Y"
    ''' <summary>
    ''' The "X beside Y" placement choice.
    ''' </summary>
    Private Const X_BESIDE_Y As String = "X beside Y"

    ''' <summary>
    ''' Audio volume levels are stored as the text "1" through "4". They compare as strings, so "01"
    ''' or " 1" would not match, and numeric use needs a parse.
    ''' </summary>
    Private Const AUDIO__VOLUME_1 As String = "1"
    Private Const AUDIO__VOLUME_2 As String = "2"
    Private Const AUDIO__VOLUME_3 As String = "3"
    Private Const AUDIO__VOLUME_4 As String = "4"


    ''' <summary>
    ''' Post-splice action choice texts. Each is two hyphen-joined words, for example "None-Open".
    ''' </summary>
    Private Const POST_SPLICE_NONE_OPEN As String = "None-Open"

    ''' <summary>
    ''' "Auto-Open" post-splice choice.
    ''' </summary>
    Private Const POST_SPLICE_AUTO_OPEN As String = "Auto-Open"

    ''' <summary>
    ''' "None-Key" shares the "None-" prefix with "None-Open", so only exact comparison separates
    ''' the two.
    ''' </summary>
    Private Const POST_SPLICE_NONE_KEY As String = "None-Key"







    ''' <summary>値なし文字列</summary>
    Private Const NOT_USE_STR As String = "----"

#End Region


End Class
