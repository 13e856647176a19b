' Reads a Shift-JIS comma-separated definition file into one item list per settings tab (Splice
' Program, Heater Program, Operation Settings, Function Settings, Maintenance) and a set of named
' dropdown lists. The remaining methods answer grid questions from those lists: row and column
' visibility, read-only state, maximum, check type, data type, format and dropdown texts.
' getcommandString turns an edited value into a command string by filling the row's command
' template. analyzeSpliceProgramPlusInfo must run first, because every lookup reads the lists it
' fills. Tabs are picked by P_TAB values through selectItemList, and each lookup uses the first
' row whose name matches.
Imports common
Imports Microsoft.VisualBasic.FileIO
Imports System.Text
''' <summary>
''' SpliceProgramPlusInfoを処理するクラス
''' </summary>
''' <remarks>SpliceProgramPlusInfoの情報を保持し、対応するコマンドを返す</remarks>
Public Class clsSpliceProgramPlusInfo

#Region "定数"

    '2018.2.9 計算機能の実装　開始
    ''' <summary>
    ''' チェック処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum CHK
        ''' <summary>
        ''' getCheckType maps a row's dropdown name and data type code onto these values.
        ''' </summary>
        NONE
        INT
        NUM
        FMT_STD
        MAX
        NUM_OWN
        CBX
        OTHER
    End Enum
    '2018.2.9 計算機能の実装　終了

    Private Const DATA_TYPE_STR As Integer = 1
    ''' <summary>
    ''' Codes read from the sixth column of each Info row into clsItem.dataType; DATA_TYPE_STR (1)
    ''' is declared just above.
    ''' </summary>
    Private Const DATA_TYPE_INT As Integer = 2
    Private Const DATA_TYPE_DBL As Integer = 3
    Private Const DATA_TYPE_STD_500 As Integer = 4
    Private Const DATA_TYPE_STD_100 As Integer = 5

    ''' <summary>
    ''' Values expected in the seventh column (decimalPoint); getcommandString uses F1 to F3 to
    ''' scale decimal input before sending it.
    ''' </summary>
    Private Const DECIMAL_POINT_0 As String = "F0"
    Private Const DECIMAL_POINT_1 As String = "F1"
    Private Const DECIMAL_POINT_2 As String = "F2"
    Private Const DECIMAL_POINT_3 As String = "F3"
    Private Const DECIMAL_POINT_NONE As String = ""

    Private Const CELL_NOT_USE As Integer = -1
    Private Const CELL_USE_R As Integer = 0
    Private Const CELL_USE_E As Integer = 1
    Private Const CELL_USE_E_2 As Integer = 2

#End Region

#Region "メンバー変数"

    ''' <summary>
    ''' Header texts of columns hidden per tab, read by getColumnVisible and getinvisibleColumn; the
    ''' Function Settings list is empty, so no column is hidden there.
    ''' </summary>
    Private invisibleColumnListSpliceProgram() As String = {"Min.", "Max."}
    Private invisibleColumnListHeaterProgram() As String = {"Min.", "Max."}
    Private invisibleColumnListOperationSettings() As String = {"Min.", "Max."}
    Private invisibleColumnListFunction() As String = {}
    Private invisibleColumnListMaintenance() As String = {"Min.", "Max."}

    ''' <summary>
    ''' Header texts of columns treated as read-only per tab, read by getColumnReadOnly.
    ''' </summary>
    Private readOnlyColumnListSpliceProgram() As String = {"Splice Program", "Unit"}
    Private readOnlyColumnListHeaterProgram() As String = {"Heater Program", "Unit"}
    Private readOnlyColumnListOperationSettings() As String = {"Operation Settings", "Unit"}
    Private readOnlyColumnListFunction() As String = {"Function Settings"}
    Private readOnlyColumnListMaintenance() As String = {"Maintenance", "Unit"}

    Public soundRowListFunction() As String = {"Touch Sound", "Error Sound", "Splice Sound", "Heater Sound", "Shutter Sound", "Startup Sound"}
    Public soundRowListFunction_Volume() As String = {"Volume", "Touch Sound", "Error Sound", "Splice Sound", "Heater Sound", "Shutter Sound", "Startup Sound"}
    Public soundRowListFunction_t502s() As String = {"Buzzer(Touch)", "Buzzer(Splice)", "Buzzer(Error)"}

    Public pffuncRowListOperationSettings_t502s() As String = {"Estimated Loss Limit", "Show Estimated Loss"}
    Public pffuncRowListOperationSettings_Z2CPlus() As String = {"Estimated Loss Limit", "Show Estimated Loss"}

    ''' <summary>
    ''' ファイルからパースした結果を保持するリスト
    ''' </summary>
    ''' <remarks></remarks>
    Private sp As New List(Of clsItem)
    ''' <summary>
    ''' Each list keeps the rows of one Info section in file order, so a name that appears twice is
    ''' only ever found at its first occurrence.
    ''' </summary>
    Private hp As New List(Of clsItem)
    Private os As New List(Of clsItem)
    Private fs As New List(Of clsItem)
    Private mt As New List(Of clsItem)
    ''' <summary>
    ''' ファイルからパースした結果を保持するリスト(組み合わせ用)
    ''' </summary>
    ''' <remarks></remarks>
    Private cbxlst As New List(Of clsCombobox)

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' modeプロパティ
    ''' </summary>
    ''' <value>設定するmodeの値</value>
    ''' <returns>現在のmodeの値</returns>
    ''' <remarks></remarks>
    Private _mode As String = ""
    ''' <summary>
    ''' Filled from the second field of a "Mode" row, wherever that row appears in the file.
    ''' </summary>
    Public Property mode() As String
        Get
            Return _mode
        End Get
        Set(ByVal value As String)
            _mode = value
        End Set
    End Property
    ''' <summary>
    ''' formatプロパティ
    ''' </summary>
    ''' <value>設定するformatの値</value>
    ''' <returns>現在のformatの値</returns>
    ''' <remarks></remarks>
    Private _format As String = ""
    ''' <summary>
    ''' Filled from the second field of a "Format" row, wherever that row appears in the file.
    ''' </summary>
    Public Property format() As String
        Get
            Return _format
        End Get
        Set(ByVal value As String)
            _format = value
        End Set
    End Property

#End Region

#Region "公開メソッド"

    ''' <summary>
    ''' SpliceProgramPlusInfoを読み込み初期化する関数
    ''' </summary>
    ''' <param name="infoFilePath">読み込むSpliceProgramPlusInfoのファイルパス</param>
    ''' <remarks></remarks>
    Public Sub analyzeSpliceProgramPlusInfo(ByVal infoFilePath As String)
        Try
            ' TextFieldParser splits each line on commas and by default honours quoted fields, so
            ' a quoted value may contain a comma.
            Using parser As New TextFieldParser(infoFilePath, System.Text.Encoding.GetEncoding("Shift-JIS"))
                parser.Delimiters = New String() {","}

                Dim fileds() As String
                ' Info and List record which block is being read, and the five section flags pick
                ' the target list; the local os, fs and mt shadow the fields of the same name,
                ' which is why those adds go through Me.
                Dim Info As Boolean = False
                Dim List As Boolean = False
                Dim splice As Boolean = False
                Dim heater As Boolean = False
                Dim os As Boolean = False
                Dim fs As Boolean = False
                Dim mt As Boolean = False
                Dim item As clsItem = Nothing
                Dim combo As clsCombobox = Nothing

                ' Rows seen before any "Info" or "List" row fall through every branch and are
                ' dropped.
                While Not parser.EndOfData

                    '1行読み込み
                    fileds = parser.ReadFields()

                    '空行、Modeはスキップ
                    If fileds(0) = "" Then
                        Continue While
                    ElseIf fileds(0) = "Mode" Then
                        Me.mode = fileds(1)
                        Continue While
                    ElseIf fileds(0) = "Format" Then
                        Me.format = fileds(1)
                        Continue While
                    ElseIf fileds(0) = "Info" Then
                        Info = True
                        List = False
                        Continue While
                    ElseIf fileds(0) = "List" Then
                        Info = False
                        List = True
                        Continue While
                    End If

                    ' A section heading row sets the target list and then also passes through
                    ' create_item, so the heading itself is stored as an item named after the
                    ' section; Info rows seen before any heading are dropped because every flag is
                    ' still False.
                    If Info Then
                        If fileds(0) = "Splice Program" Then
                            splice = True
                            heater = False
                            os = False
                            fs = False
                            mt = False
                        ElseIf fileds(0) = "Heater Program" Then
                            splice = False
                            heater = True
                            os = False
                            fs = False
                            mt = False
                        ElseIf fileds(0) = "Operation Settings" Then
                            splice = False
                            heater = False
                            os = True
                            fs = False
                            mt = False
                        ElseIf fileds(0) = "Function Settings" Then
                            splice = False
                            heater = False
                            os = False
                            fs = True
                            mt = False
                        ElseIf fileds(0) = "Maintenance" Then
                            splice = False
                            heater = False
                            os = False
                            fs = False
                            mt = True
                        End If

                        If splice Then
                            item = create_item(fileds)
                            sp.Add(item)
                        ElseIf heater Then
                            item = create_item(fileds)
                            hp.Add(item)
                        ElseIf os Then
                            item = create_item(fileds)
                            Me.os.Add(item)
                        ElseIf fs Then
                            item = create_item(fileds)
                            Me.fs.Add(item)
                        ElseIf mt Then
                            item = create_item(fileds)
                            Me.mt.Add(item)
                        End If

                    ElseIf List Then

                        ' List rows come in groups: a name row starts a new dropdown, an "Item"
                        ' row supplies display texts and a "Val" row supplies matching values. For
                        ' example, "Mode1", then "Item,On,Off", then "Val,1,0" yields dropdown
                        ' Mode1 with items {On, Off} and vals {1, 0}.
                        If fileds(0) = "Item" Then
                            ' An Item row with no pending name row is ignored.
                            If combo Is Nothing = True Then
                                Continue While
                            Else
                                For Each val As String In fileds
                                    If val = "Item" Then
                                        Continue For
                                    ElseIf val = "" Then
                                        Exit For
                                    Else
                                        ' Grows the array by one per value: with Length 2, ReDim
                                        ' Preserve to upper bound 2 gives three slots, and the new
                                        ' last slot takes the value.
                                        ReDim Preserve combo.item(combo.item.Length)
                                        combo.item(combo.item.Length - 1) = val
                                    End If
                                Next
                            End If
                        ElseIf fileds(0) = "Val" Then
                            If combo Is Nothing = True Then
                                Continue While
                            Else
                                For Each val As String In fileds
                                    If combo Is Nothing Then Continue While
                                    If val = "Val" Then
                                        Continue For
                                    ElseIf val = "" Then
                                        Exit For
                                    Else
                                        ReDim Preserve combo.val(combo.val.Length)
                                        combo.val(combo.val.Length - 1) = val
                                    End If
                                Next
                                ' A dropdown is stored only when its Val row is read; if a second
                                ' name row comes first, the pending dropdown is replaced and lost.
                                cbxlst.Add(combo)
                                combo = Nothing
                            End If
                        Else
                            combo = New clsCombobox
                            combo.name = fileds(0)
                        End If

                    End If
                End While
            End Using
        Catch ex As Exception
            ' Parser and file errors reach the caller, so a failed load leaves the lists holding
            ' whatever rows were read before the error.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' 与えられた行テキストに該当する項目の表示・非表示を返す関数
    ''' </summary>
    ''' <param name="rowText">行テキスト</param>
    ''' <returns>表示：True, 非表示：False</returns>
    ''' <remarks></remarks>
    Public Function getRowVisible(ByVal tp As Integer, ByVal rowText As String) As Boolean
        ' The row is visible only when its data values parse as integers. For Splice Program, both
        ' data(0) and data(1) must parse and at least one must differ from -1; for other tabs,
        ' data(0) must parse and differ from -1. An unknown row name gives False.
        Dim ret As Boolean = False
        Dim lst As List(Of clsItem) = selectItemList(tp)
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                If tp = P_TAB.SP Then ' splice programの場合
                    Dim min As Integer = -1
                    Dim max As Integer = -1
                    If Integer.TryParse(itm.data(0), min) AndAlso _
                        Integer.TryParse(itm.data(1), max) Then
                        If min <> -1 OrElse max <> -1 Then
                            ret = True
                        End If
                    End If
                Else
                    Dim num As Integer = -1
                    If Integer.TryParse(itm.data(0), num) AndAlso num <> -1 Then
                        ret = True
                    End If
                End If
                Exit For
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' 条件付きで与えられた行テキストに該当する項目の表示・非表示を返す関数
    ''' </summary>
    ''' <param name="rowText">行テキスト</param>
    ''' <returns>表示：True, 非表示：False</returns>
    ''' <remarks></remarks>
    Public Function getRowVisibleNew(ByVal tp As Integer, ByVal rowText As String) As Boolean
        ' Same as getRowVisible, except that Splice Program rows also need data(2) to parse. A row
        ' with data(0) and data(1) both -1 is still shown when data(2) is not -1. A row with only
        ' two data values is hidden here, although getRowVisible would show it.
        Dim ret As Boolean = False
        Dim lst As List(Of clsItem) = selectItemList(tp)
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                If tp = P_TAB.SP Then ' splice programの場合
                    Dim min As Integer = -1
                    Dim max As Integer = -1
                    Dim yosetsu As Integer = -1 '溶断設定
                    If Integer.TryParse(itm.data(0), min) AndAlso _
                        Integer.TryParse(itm.data(1), max) AndAlso Integer.TryParse(itm.data(2), yosetsu) Then
                        If min <> -1 OrElse max <> -1 Then
                            ret = True
                        Else
                            If yosetsu <> -1 Then
                                ret = True
                            End If
                        End If
                    End If
                Else
                    Dim num As Integer = -1
                    If Integer.TryParse(itm.data(0), num) AndAlso num <> -1 Then
                        ret = True
                    End If
                End If
                Exit For
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' 与えられた行テキストに該当する項目のReadOnly指定を返す関数
    ''' </summary>
    ''' <param name="rowText">行テキスト</param>
    ''' <returns>指定あり：True, 指定なし：False</returns>
    ''' <remarks></remarks>
    Public Function getRowReadOnly(ByVal tp As Integer, ByVal rowText As String, Optional ByVal isAuto As Boolean = False) As Boolean
        ' A row is read-only when the chosen data value parses to -1 or 0. Splice Program checks
        ' data(1), or data(0) when isAuto is True; other tabs check data(0). An unparsable or
        ' missing value leaves the row editable.
        Dim ret As Boolean = False
        Dim lst As List(Of clsItem) = selectItemList(tp)
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                If tp = P_TAB.SP Then 'Splice Program
                    Dim num As Integer = -1
                    If isAuto = False Then
                        If Integer.TryParse(itm.data(1), num) AndAlso (num = -1 Or num = 0) Then ' -1 or 0 ならばReadOnly
                            ret = True
                        End If
                    Else
                        If Integer.TryParse(itm.data(0), num) AndAlso (num = -1 Or num = 0) Then ' -1 or 0 ならばReadOnly
                            ret = True
                        End If
                    End If
                Else
                    Dim num As Integer = -1
                    If Integer.TryParse(itm.data(0), num) AndAlso (num = -1 Or num = 0) Then ' -1 or 0 ならばReadOnly
                        ret = True
                    End If
                End If
                Exit For
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' 条件付きで与えられた行テキストに該当する項目のReadOnly指定を返す関数
    ''' </summary>
    ''' <param name="rowText">行テキスト</param>
    ''' <returns>指定あり：True, 指定なし：False</returns>
    ''' <remarks>12.13追加</remarks>
    Public Function getRowReadOnlyNew(ByVal tp As Integer, ByVal rowText As String, Optional ByVal condType As Integer = 2) As Boolean
        ' For Splice Program, condType 0 and 1 check data(0) and data(1), and any other value,
        ' including the default 2, checks data(2). The same -1 or 0 rule as getRowReadOnly
        ' applies.
        Dim ret As Boolean = False
        Dim lst As List(Of clsItem) = selectItemList(tp)
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                If tp = P_TAB.SP Then 'Splice Program
                    Dim num As Integer = -1
                    If condType = 0 Then
                        If Integer.TryParse(itm.data(0), num) AndAlso (num = -1 Or num = 0) Then ' -1 or 0 ならばReadOnly
                            ret = True
                        End If
                    ElseIf condType = 1 Then
                        If Integer.TryParse(itm.data(1), num) AndAlso (num = -1 Or num = 0) Then ' -1 or 0 ならばReadOnly
                            ret = True
                        End If
                    Else
                        If Integer.TryParse(itm.data(2), num) AndAlso (num = -1 Or num = 0) Then ' -1 or 0 ならばReadOnly
                            ret = True
                        End If
                    End If
                Else
                    Dim num As Integer = -1
                    If Integer.TryParse(itm.data(0), num) AndAlso (num = -1 Or num = 0) Then ' -1 or 0 ならばReadOnly
                        ret = True
                    End If
                End If
                Exit For
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' 与えられた列テキストに該当する項目のReadOnly指定を返す関数
    ''' </summary>
    ''' <param name="colText">列テキスト</param>
    ''' <returns>指定あり：True, 指定なし：False</returns>
    ''' <remarks></remarks>
    Public Function getColumnReadOnly(ByVal tp As Integer, ByVal colText As String) As Boolean
        ' A tab outside the five P_TAB values returns False before any list is searched.
        Dim readOnlyColumnList() As String = Nothing
        Dim ret As Boolean = False
        Select Case tp
            Case P_TAB.SP
                readOnlyColumnList = readOnlyColumnListSpliceProgram
            Case P_TAB.HP
                readOnlyColumnList = readOnlyColumnListHeaterProgram
            Case P_TAB.OS
                readOnlyColumnList = readOnlyColumnListOperationSettings
            Case P_TAB.FS
                readOnlyColumnList = readOnlyColumnListFunction
            Case P_TAB.MT
                readOnlyColumnList = readOnlyColumnListMaintenance
            Case Else
                Return ret
        End Select

        If readOnlyColumnList.Contains(colText) Then
            ret = True
        End If

        Return ret
    End Function
    ''' <summary>
    ''' 与えられた列テキストに該当する項目の非表示指定を返す関数
    ''' </summary>
    ''' <param name="colText">列テキスト</param>
    ''' <returns>非表示指定あり：True, 非表示指定なし:False</returns>
    ''' <remarks></remarks>
    Public Function getColumnVisible(ByVal tp As Integer, ByVal colText As String) As Boolean
        ' Returns True when the column is not in the tab's hidden list, so every Function Settings
        ' column is visible; a tab outside the five values returns False.
        Dim invisibleColumnList() As String = Nothing
        Dim ret As Boolean = False
        Select Case tp
            Case P_TAB.SP
                invisibleColumnList = invisibleColumnListSpliceProgram
            Case P_TAB.HP
                invisibleColumnList = invisibleColumnListHeaterProgram
            Case P_TAB.OS
                invisibleColumnList = invisibleColumnListOperationSettings
            Case P_TAB.FS
                invisibleColumnList = invisibleColumnListFunction
            Case P_TAB.MT
                invisibleColumnList = invisibleColumnListMaintenance
            Case Else
                Return ret
        End Select

        If Not invisibleColumnList.Contains(colText) Then
            ret = True
        End If

        Return ret
    End Function

    ''' <summary>
    ''' 非表示の列一覧を返す関数
    ''' </summary>
    ''' <returns>非表示の列名の列リスト</returns>
    ''' <remarks></remarks>
    Public Function getinvisibleColumn(ByVal tp As Integer) As String()
        ' Returns the field array itself, not a copy, and Nothing for a tab outside the five
        ' values.
        Dim invisibleColumnList() As String = Nothing

        Select Case tp
            Case P_TAB.SP
                invisibleColumnList = invisibleColumnListSpliceProgram
            Case P_TAB.HP
                invisibleColumnList = invisibleColumnListHeaterProgram
            Case P_TAB.OS
                invisibleColumnList = invisibleColumnListOperationSettings
            Case P_TAB.FS
                invisibleColumnList = invisibleColumnListFunction
            Case P_TAB.MT
                invisibleColumnList = invisibleColumnListMaintenance
        End Select
        Return invisibleColumnList
    End Function

    ''' <summary>
    ''' 与えられた行テキストに該当する項目の最大を返す関数
    ''' </summary>
    ''' <param name="rowText">行テキスト</param>
    ''' <returns>最大(数値)</returns>
    ''' <remarks></remarks>
    Public Function getRowMax(ByVal tp As Integer, ByVal rowText As String) As Integer
        ' Parses the max column of the matching row. Not finding the row keeps -1, but a found row
        ' with an unparsable max gives 0, because Integer.TryParse writes 0 on failure.
        Dim ret As Integer = -1
        Dim lst As List(Of clsItem) = selectItemList(tp)
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                Integer.TryParse(itm.max, ret)
                Exit For
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' 該当する項目のMin Maxを表示するかを返す関数
    ''' </summary>
    ''' <param name="rowText">行テキスト</param>
    ''' <returns>表示：False, 非表示：True</returns>
    ''' <remarks></remarks>
    Public Function getDisp(ByVal tp As Integer, ByVal rowText As String) As Boolean
        ' The unit text was already trimmed by create_item; only the exact text "1" gives True.
        Dim ret As Boolean = False
        Dim lst As List(Of clsItem) = selectItemList(tp)
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                If itm.unit.Trim = "1" Then
                    ret = True
                End If
                Exit For
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' 記号を設定する
    ''' </summary>
    ''' <param name="tp">区別</param>
    ''' <param name="rowText">行名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getCheckType(ByVal tp As Integer, ByVal rowText As String) As CHK
        ' A dropdown name takes precedence over the data type, so a dropdown row gives CBX
        ' whatever its type code. A code outside 1 to 5, or an unknown row, gives NONE.
        Dim lst As List(Of clsItem) = selectItemList(tp)
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                If itm.cbx <> "" Then
                    Return CHK.CBX
                End If

                If itm.dataType = DATA_TYPE_STR Then '   1
                    Return CHK.MAX
                ElseIf itm.dataType = DATA_TYPE_INT Then ' 2
                    Return CHK.INT
                ElseIf itm.dataType = DATA_TYPE_DBL Then ' 3
                    Return CHK.NUM
                ElseIf itm.dataType = DATA_TYPE_STD_500 Then ' 4
                    Return CHK.FMT_STD
                ElseIf itm.dataType = DATA_TYPE_STD_100 Then ' 5
                    Return CHK.FMT_STD
                End If

                Exit For
            End If
        Next
        Return CHK.NONE

    End Function

    ''' <summary>
    ''' 組み合わせリストを取得する
    ''' </summary>
    ''' <param name="rowText">行名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getRowComboBox(ByVal tp As Integer, ByVal rowText As String) As String()
        ' Returns the stored display array of the row's dropdown. It returns Nothing when the row
        ' has no dropdown, the row is unknown, or no dropdown with that name was read.
        Dim ret() As String = Nothing

        Dim lst As List(Of clsItem) = selectItemList(tp)
        Dim cmname As String = ""
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                cmname = itm.cbx
                Exit For
            End If
        Next

        If cmname <> "" Then
            For Each cmb As clsCombobox In cbxlst
                If cmb.name = cmname Then
                    ret = cmb.item
                    Exit For
                End If
            Next
        End If

        Return ret

    End Function

    ''' <summary>
    ''' データ型を返す
    ''' </summary>
    ''' <param name="rowText">行テキスト</param>
    ''' <returns>データ型</returns>
    ''' <remarks></remarks>
    Public Function getRowDataType(ByVal tp As Integer, ByVal rowText As String) As Type
        ' Both Standard types map to String; a code outside 1 to 5 or an unknown row gives
        ' Nothing.
        Dim ret As Type = Nothing

        Dim lst As List(Of clsItem) = selectItemList(tp)
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                Select Case itm.dataType
                    Case DATA_TYPE_STR
                        ret = GetType(String)
                    Case DATA_TYPE_INT
                        ret = GetType(Integer)
                    Case DATA_TYPE_DBL
                        ret = GetType(Double)
                    Case DATA_TYPE_STD_500
                        ret = GetType(String)
                    Case DATA_TYPE_STD_100
                        ret = GetType(String)
                End Select
                Exit For
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' 小数点の位置を返す関数
    ''' </summary>
    ''' <param name="rowText">行テキスト</param>
    ''' <returns>小数点の位置</returns>
    ''' <remarks></remarks>
    Public Function getRowFormat(ByVal tp As Integer, ByVal rowText As String) As String
        ' Returns the row's decimalPoint text, such as "F1", or an empty string for an unknown
        ' row.
        Dim ret As String = ""
        Dim lst As List(Of clsItem) = selectItemList(tp)
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                ret = itm.decimalPoint
                Exit For
            End If
        Next
        Return ret
    End Function


    ''' <summary>
    ''' 変換して更新値を返す
    ''' </summary>
    ''' <param name="tp">記号コマンドを取得</param>
    ''' <param name="rowText"></param>
    ''' <param name="sData"></param>
    ''' <param name="sProgramNumber"></param>
    ''' <param name="sUnit"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getcommandString(ByVal tp As Integer, ByVal rowText As String, ByVal sData As String, Optional ByVal sProgramNumber As String = "", Optional ByVal sUnit As String = "") As String
        ' Converts the entered value into device form and then fills the row's command template.
        ' An unknown row leaves command empty, and that ends in the "(1)" branch below.
        Dim ret As String = ""
        Dim lst As List(Of clsItem) = selectItemList(tp)

        ' コマンド取得
        Dim command As String = ""
        Dim sbx As String = ""
        Dim chkType As String = "" '追加
        Dim iType As Integer = -1
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                command = itm.command
                sbx = itm.cbx
                chkType = itm.decimalPoint ' 追加
                iType = itm.dataType
                Exit For
            End If
        Next

        ' For a dropdown row, the shown text is swapped for its paired value as four-digit text,
        ' e.g. "Off" with vals {1, 0} becomes "0000"; text found in no item stays unchanged.
        If sbx <> "" Then
            For Each com As clsCombobox In cbxlst
                If com.name = sbx Then
                    For iCnt As Integer = 0 To com.item.Length - 1
                        If sData = com.item(iCnt) Then
                            ' Item and val are matched by index, so a val array shorter than the
                            ' item array throws here for the later items.
                            sData = String.Format("{0:D4}", Convert.ToInt32(com.val(iCnt)))
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            Next
        Else
            Select Case iType
                ' String rows pass through unchanged; integer rows below become four-digit text,
                ' e.g. "12" becomes "0012" and "-5" becomes "-0005".
                Case DATA_TYPE_STR
                    '   ''1
                Case DATA_TYPE_INT
                    ''2
                    sData = String.Format("{0:D4}", Convert.ToInt32(sData))
                ' Decimal rows are converted with ConvertFahrenheit first when the unit is "Degree
                ' C", and then scaled to an integer. With F1, "12.3" becomes 123 and then "0123";
                ' with F0 or any other format the text is left as it is.
                Case DATA_TYPE_DBL
                    ''3
                    If sUnit = "Degree C" Then
                        sData = common.modUtil.ConvertFahrenheit(Convert.ToDouble(sData)).ToString
                    End If
                    ' Convert.ToInt32 rounds half to even, so 0.25 with F1 scales to 2.5 and is
                    ' sent as "0002".
                    If chkType = DECIMAL_POINT_1 Then
                        sData = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(sData) * 10))
                    ElseIf chkType = DECIMAL_POINT_2 Then
                        sData = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(sData) * 100))
                    ElseIf chkType = DECIMAL_POINT_3 Then
                        sData = String.Format("{0:D4}", Convert.ToInt32(Convert.ToDouble(sData) * 1000))
                    End If
                ' "Standard" is removed and the rest is read with Val, then offset by 500, e.g.
                ' "Standard+3" gives 503, i.e. "0503"; "Standard" alone reads as 0 and gives
                ' "0500".
                Case DATA_TYPE_STD_500
                    ''4
                    sData = String.Format("{0:D4}", Convert.ToInt32(Val(sData.Replace("Standard", "")) + 500))
                ' Same as above with an offset of 100, e.g. "Standard-2" gives 98, i.e. "0098".
                Case DATA_TYPE_STD_100
                    '' 5
                    sData = String.Format("{0:D4}", Convert.ToInt32(Val(sData.Replace("Standard", "")) + 100))
            End Select
            '華氏の場合摂氏に変換
            If sUnit = "Degree C" AndAlso iType <> DATA_TYPE_DBL Then
                ' Decimal rows are converted before scaling above. For other rows this runs after
                ' the formatting, so it parses the padded text. Its result is plain ToString text, and
                ' only the yyyy padding restores the width. It also runs for string rows, where
                ' non-numeric text throws.
                Dim dVal As Double = Convert.ToDouble(sData)
                sData = common.modUtil.ConvertFahrenheit(dVal).ToString
            End If
        End If
        ' 注意日付入力のときプログラム番号入れる
        ' コマンド生成
        Dim ComCol As String = ""
        ' Only clsMainteAppException is caught, so conversion errors from the steps above still
        ' reach the caller.
        Try
            If (command = "") Then
                Throw New clsMainteAppException("(1)")
            ElseIf (command.Contains("xxxx")) Then
                If sProgramNumber = "" Then
                    Throw New clsMainteAppException("(2)")
                Else
                    ComCol = command.Replace("xxxx", sProgramNumber.PadLeft(4, "0"c))
                End If
            ElseIf (command.Contains("xxx")) Then
                If sProgramNumber = "" Then
                    Throw New clsMainteAppException("(3)")
                Else
                    ComCol = command.Replace("xxx", sProgramNumber.PadLeft(3, "0"c))
                End If
            Else
                ComCol = command
            End If

            ' "+yyyy" is tested before "yyyy" for the same reason, so the sign slot receives a
            ' signed value instead of keeping a literal "+".
            If (command.Contains("+yyyy")) Then
                If sData = "" Then
                    Throw New clsMainteAppException("(4)")
                Else
                    ' CInt needs whole-number text here, e.g. "-12" becomes "-0012" and "3"
                    ' becomes "+0003".
                    ComCol = ComCol.Replace("+yyyy", changeFormatPlusMinus(CInt(sData)))
                End If
            ElseIf (command.Contains("yyyy")) Then
                If sData = "" Then
                    Throw New clsMainteAppException("(5)")
                Else
                    ComCol = ComCol.Replace("yyyy", sData.PadLeft(4, "0"c))
                End If
            ElseIf (command.Contains("Y")) Then
                ' Everything from the first "Y" onward is dropped and the data is appended without
                ' padding, e.g. "ABCY" with "12" gives "ABC12".
                Dim CommandPosY As Integer = command.IndexOf("Y")
                ComCol = ComCol.Substring(0, CommandPosY) & sData
            End If

        Catch ex As clsMainteAppException
            ' Each placeholder failure is logged with its code, the template, the program number
            ' and the data, and the caller receives an empty string.
            pbLogWriter.writeWarning("command error." & ex.Message & "," & command & ", " & sProgramNumber & "," & sData)
            Return ""
        End Try

        '生成した処理コマンドを返す
        Return ComCol
    End Function
    ''' <summary>
    ''' サウンド項目のコマンドを返す
    ''' </summary>
    ''' <param name="rowText"></param>
    ''' <param name="sData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getSoundCommandString(ByVal rowText As String, ByVal sData As String) As String
        '選択された項目名からコマンドを取得してyyyyを置換しデータをPad0付きで追加する
        Dim lst As List(Of clsItem) = selectItemList(P_TAB.FS)
        '④ コマンド取得
        Dim command As String = ""

        ' Always searches the Function Settings list; an unknown row returns an empty string.
        For Each itm As clsItem In lst
            If rowText = itm.name Then
                command = itm.command
                Exit For
            End If
        Next

        ' Only "yyyy" is filled, padded to four digits; no program-number slot is handled here and
        ' nothing is thrown.
        If command.Contains("yyyy") Then
            command = command.Replace("yyyy", sData.PadLeft(4, "0"c))
        End If

        Return command
    End Function

#End Region

#Region "プライベートメソッド"

    ''' <summary>
    ''' 1行分の項目から項目情報を作成する関数
    ''' </summary>
    ''' <param name="fields">1行分の項目</param>
    ''' <returns>作成した項目情報</returns>
    ''' <remarks></remarks>
    Private Function create_item(ByVal fields() As String) As clsItem
        ' Needs at least eight fields (name, unit, min, max, dropdown name, type code, format,
        ' command); a shorter row makes the indexing throw.
        Dim itm As New clsItem
        itm.name = Trim(fields(0))
        itm.unit = Trim(fields(1))
        itm.min = Trim(fields(2))
        itm.max = Trim(fields(3))
        itm.cbx = Trim(fields(4))
        Dim dt As Integer = -1
        ' An unparsable type code leaves dataType at -1, which the type-based lookups treat as
        ' unknown.
        If Integer.TryParse(fields(5), dt) Then
            itm.dataType = dt
        End If
        itm.decimalPoint = Trim(fields(6))
        itm.command = Trim(fields(7))
        ' The array is sized to the full field count, so slots after the last copied value stay
        ' Nothing; with eleven fields and values in columns 8 to 10, data(0) to data(2) are filled
        ' and data(3) to data(10) are Nothing.
        ReDim itm.data(fields.Length - 1)
        ' Copying stops at the first blank field, so later values after a gap are not kept.
        For i As Integer = 8 To fields.Length - 1
            If Trim(fields(i)) = "" Then
                Exit For
            End If
            itm.data(i - 8) = Trim(fields(i))
        Next
        Return itm
    End Function

    Friend Shared Function changeFormatPlusMinus(ByVal nVal As Integer) As String
        Dim ret As String = ""

        ' Zero counts as non-negative: 0 gives "+0000", 25 gives "+0025" and -25 gives "-0025",
        ' since D4 pads the digits after the minus sign.
        If 0 <= nVal Then
            ret = "+" & String.Format("{0:D4}", nVal)
        Else
            ret = String.Format("{0:D4}", nVal)
        End If
        Return ret
    End Function
    ''' <summary>
    ''' 区別整数に対応するSpliceProgramPlusInfoのリストを返す関数
    ''' </summary>
    ''' <param name="tp">区別整数</param>
    ''' <returns>対象のリスト</returns>
    ''' <remarks></remarks>
    Private Function selectItemList(ByVal tp As Integer) As List(Of clsItem)
        Dim itmList As List(Of clsItem) = Nothing

        ' Any other value returns Nothing, and the callers' For Each over it then throws.
        Select Case tp
            Case P_TAB.SP
                itmList = sp
            Case P_TAB.HP
                itmList = hp
            Case P_TAB.OS
                itmList = os
            Case P_TAB.FS
                itmList = fs
            Case P_TAB.MT
                itmList = mt
        End Select

        Return itmList
    End Function

#End Region

#Region "クラス"

    ''' <summary>
    ''' One Info row: the fixed columns 0 to 7 map to the fields in order, and data keeps the
    ''' per-column values from column 8 on.
    ''' </summary>
    Public Class clsItem
        Public name As String = ""
        Public unit As String = ""
        Public min As String = ""
        Public max As String = ""
        Public cbx As String = ""
        Public dataType As Integer = -1
        Public decimalPoint As String = ""
        Public command As String = ""
        Public data() As String = {}
    End Class

    ''' <summary>
    ''' One dropdown from the List block, where item holds display texts and val holds the value
    ''' sent for the item at the same index.
    ''' </summary>
    Public Class clsCombobox
        Public name As String = ""
        Public item() As String = {}
        Public val() As String = {}
    End Class
#End Region


End Class
