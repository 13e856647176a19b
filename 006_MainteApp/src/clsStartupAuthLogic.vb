Imports common

''' <summary>
''' Runs the start-up sequence for a connected splicer. It identifies the device over the serial
''' link, checks it against the model type chosen at launch, then gathers firmware, server login,
''' update and per-model settings before the main form is used. startupAuth calls
''' loadIdentificationData, loadFirmwareVersion, authSerial, checkMainteAppVersion,
''' checkSftUpdBackFile and one getConnectedFusionSplicerAddInfo_* routine in that order, and each
''' later step reads values the earlier ones stored through settingInfoAccessHelper. Serial commands
''' go through comServiceHelper, and checkSerialComResult turns their status codes into
''' clsMainteAppException. Certain serial numbers read from the device divert into test routines
''' that write CSV or text reports to the application data folder. The two SN/BID tables near the
''' end feed the BID recovery and the serial-login test.
''' </summary>
Public Class clsStartupAuthLogic

  ''' <summary>
  ''' 設定情報アクセスヘルパー
  ''' </summary>
  Protected settingInfoAccessHelper As New clsSettingInfoAccessHelper

  ''' <summary>
  ''' リモートサービスヘルパー
  ''' </summary>
  Protected remoteServiceHelper As New clsRemoteServiceHelper

  ''' <summary>
  ''' シリアル通信ヘルパー
  ''' </summary>
  Protected comServiceHelper As New clsComServiceHelper

  ''' <summary>
  ''' FT0120 コマンドによる情報収集 (B-01-02_Information_of_Splicer.bin) 解析
  ''' </summary>
  Private analyzeBinaryForSplicerAlvaria As New com_service.clsAnalyzeBinaryForSplicerAlvaria

  ''' <summary>
  ''' Shared by every step in this class. It sends the dummy and wait commands, reads the firmware
  ''' version, switches the current culture and maps error numbers to message text. The culture it
  ''' holds therefore decides the language of the strings that the getCommandErrorMessage* calls
  ''' return to the test reports.
  ''' </summary>
  Private commonLogic As New clsCommonLogic

  ''' <summary>
  ''' メンテナンスアプリケーション更新有無(0:初期値)
  ''' </summary>
  Public isUpdateMainteApp As Integer = 0

  ''' <summary>
  ''' When the serial number read from the device equals this value or the next one, startupAuth
  ''' appends a serial-login report through snlogin_correct_table_test and then continues with
  ''' normal startup. The second value also makes that test use the older SN/BID table instead of
  ''' the current one.
  ''' </summary>
  Private Const T_400S_SERIAL_LOGIN_TEST_SN As String = "72X999999991"  ' シリアルログインテスト用シリアル番号「試験本体機」
  Private Const T_400S_SERIAL_LOGIN_TEST_SN_OLD As String = "72X999999992"  ' シリアルログインテスト用シリアル番号「試験本体機2」

  ''' <summary>
  ''' This value and the two below make startupAuth append an error-code report through
  ''' err_code_table_test_251 before the normal checks. Startup is not interrupted, so the report is
  ''' written and the device is then handled like any other.
  ''' </summary>
  Private Const ERRCODE_TBL_TEST_SN As String = "73X999999991"  ' 変換テーブルテスト用シリアル番号「試験本体機」
  Private Const ERRCODE_TBL_TEST_SN_OLD As String = "73X999999992"  ' 変換テーブルテスト用シリアル番号「試験本体機2」
  Private Const ERRCODE_TBL_TEST_T72M_SN As String = "51X999999991"  ' 変換テーブルテスト用シリアル番号「試験本体機3」

  ''' <summary>
  ''' A device reporting this serial number makes startupAuth write the type-logic CSV and all
  ''' fifteen error-code reports and then return False. No model check, login or add-info step runs
  ''' for it.
  ''' </summary>
  Private Const TYPE_LOGIC_TEST As String = "TPX999999999"  '接続機種ロジック・エミュレーター・テストシリアル番号

  ''' <summary>
  ''' Inserted in place of the "XX" placeholder of the network error resource when
  ''' checkMainteAppVersion fails with an exception other than clsMainteAppException.
  ''' </summary>
  Private Const ERR_NO_20 As String = "20"  ' エラーNo. (ネットワークエラー)

  ''' <summary>
  ''' スタートアップ認証
  ''' </summary>
  Public Function startupAuth(ByVal frm As frmMainteApp) As Boolean
    ' Stays False on the early failure returns, so those paths report failure. Later it is reused
    ' as a flag meaning the serial login or version check did not succeed. Finally it receives the
    ' outcome of the per-model add-info routine, which alone decides the last return.
    Dim result As Boolean = False

    ' A dummy command goes out before any start-type logic. Its result is not examined here, so a
    ' failed send does not stop startup at this point.
    commonLogic.sendDummyCommand()

    ' This Try has only a Finally, so every Return inside it and any exception still close the
    ' splash form. Exceptions are not caught and propagate to the caller; a clsMainteAppException
    ' rethrown by checkSftUpdBackFile leaves this way.
    Try
      ' Only the ST_U7C and ST_T72C start types wait for the splicer to come up. When
      ' sendDummyCommandforWait reports False, the stored COM port name is cleared and startup
      ' returns False before any identification is attempted.
      If initFusionSplicerType = FSType.ST_U7C OrElse initFusionSplicerType = FSType.ST_T72C Then
        pbLogWriter.writeDebug("S4C/T72C融着機起動待ち")
        If commonLogic.sendDummyCommandforWait() = False Then
          ' タイムアウトした場合、COMポートをクリア
          settingInfoAccessHelper.setComPortName("")
          Return result
        End If
      End If

      ' Step 1 must stay first: every later check reads the serial number and type that
      ' loadIdentificationData stores through settingInfoAccessHelper. Its failure is handled the
      ' same way as a wait timeout, by clearing the COM port name and returning False.
      pbLogWriter.writeDebug("個体識別データ取得")
      pbLogWriter.writeInfomation("startupAuth [step1] loadIdentificationData")
      ' 個体識別データ取得
      If loadIdentificationData(frm) = False Then
        ' タイムアウトした場合、COMポートをクリア
        settingInfoAccessHelper.setComPortName("")
        Return result
      End If

      ' 接続されている融着機のシリアル番号を取得
      Dim connected_fs_sn = settingInfoAccessHelper.getConnectedFusionSplicerInfo.serialNo

      ' エミュレーターテスト
      If (connected_fs_sn = T_400S_SERIAL_LOGIN_TEST_SN _
       Or connected_fs_sn = T_400S_SERIAL_LOGIN_TEST_SN_OLD) Then
        ' メンテナンス前にSN一覧情報にてSNログインチェック
        Call snlogin_correct_table_test(connected_fs_sn)
      End If

      ' エミュレーターテスト
      If (connected_fs_sn = ERRCODE_TBL_TEST_SN _
       Or connected_fs_sn = ERRCODE_TBL_TEST_SN_OLD _
       Or connected_fs_sn = ERRCODE_TBL_TEST_T72M_SN) Then
        ' メンテナンス前にエラーコードテーブル用データ生成
        Call err_code_table_test_251(connected_fs_sn)
      End If

      ' 機種判別ロジックのテスト
      If (connected_fs_sn = TYPE_LOGIC_TEST) Then
        ' Test-only branch. It writes the type-logic matrix and the fifteen error-code reports,
        ' then returns False, so the model check, login and add-info steps are never entered for
        ' this serial number.
        Call splicer_type_logic_test()
        Call err_code_table_test_all()
        Return result
      End If

      '接続機種チェック
      Dim fstl As New clsFusionSplicerTypeLogic
      ' Checks the reported type against the start type chosen at launch. Example: started as
      ' ST_U7C but the reported type fails fstl.isT400S, so "S/N check error.(1)" is logged and
      ' False is returned without a message box. In the default case, a device that matches either
      ' dedicated family is rejected, so each family only passes under its own start type.
      Select Case initFusionSplicerType
        Case FSType.ST_U7C
          If fstl.isT400S(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = False Then
            pbLogWriter.writeInfomation("startupAuth S/N check error.(1)" + connected_fs_sn)
            Return False
          End If
        Case FSType.ST_T72C
          If fstl.is72CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = False Then
            pbLogWriter.writeInfomation("startupAuth S/N check error.(2)" + connected_fs_sn)
            Return False
          End If
        Case Else
          If fstl.isT400S(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True _
            OrElse fstl.is72CFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True Then
            pbLogWriter.writeInfomation("startupAuth S/N check error.(3)" + connected_fs_sn)
            Return False
          End If
      End Select

      ' Devices matched by fstl.isUJ are refused under every start type with the unsupported-type
      ' message. Only devices that passed the start-type check above reach this point, so the two
      ' rejections never both apply.
      If fstl.isUJ(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) Then
        ' Start-up messages are owned by the splash form, which stays open until the Finally block
        ' closes it.
        Dim message As String = My.Resources.COMMON_MSG_ERR_SPLICER_TYPE_NOT_SUPPORTED
        showErrMsgbox(frmSplash.Form, message, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(message), "")
        Return False
      End If

      ' Step 2 stores the firmware version. The firmwareVersion comparisons further down and in
      ' the add-info routines read it, so this call must stay before them. A failure returns False
      ' with result still False.
      pbLogWriter.writeDebug("ファームウェアバージョン取得")
      pbLogWriter.writeInfomation("startupAuth [step2] loadFirmwareVersion")
      ' ファームウェアバージョン取得
      If loadFirmwareVersion(frm) = False Then
        Return result
      End If

      ' 接続機種追加情報
      If settingInfoAccessHelper.getMainteAppStatusInfo.centerServicePermission Then
        ' Step 3 runs only when the service permission flag is set. authSerial returns False only
        ' when the server answered but the login was not completed. Connection failures return
        ' True, so result becomes True here only for a rejected login, and that blocks step 4.
        pbLogWriter.writeDebug("シリアルログイン認証")
        pbLogWriter.writeInfomation("startupAuth [step3] authSerial")
        ' センターサーバーサービスがOKの場合
        ' シリアルログイン認証
        If authSerial(frm) = False Then
          ' シリアルログイン失敗
          result = True
        End If
      End If

      ' For devices matched by isZ2CPlusFusionSplicer whose firmware version is below 1.05, the
      ' core log file on the device is deleted first. Example: version 1.04 deletes it, 1.05 does
      ' not. A failed deletion returns False and ends startup.
      If fstl.isZ2CPlusFusionSplicer(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) _
          AndAlso settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion < 1.05 Then
        If DeleteFile_SpliceCoreLog() = False Then
          Return False
        End If
      End If

      ' 画面制御
      ' メンテナンスアプリケーション更新確認、機能制御、ファームウェア更新確認
      ' 最新のメンテナンスアプリケーションチェック
      ' シリアルログインが成功(エラーでない場合のみ)
      If result = False AndAlso settingInfoAccessHelper.getMainteAppStatusInfo.centerServiceConnected AndAlso settingInfoAccessHelper.getMainteAppStatusInfo.centerServicePermission Then
        ' Step 4 needs a successful login plus both the connected and permission flags.
        ' checkMainteAppVersion returns False when the app is already latest or on error, which
        ' sets the flag. isUpdateMainteApp = 1 means the user chose to update, so startup returns
        ' True at once and skips every later step; the splash still closes in Finally.
        pbLogWriter.writeDebug("メンテナンスアプリケーション最新確認")
        pbLogWriter.writeInfomation("startupAuth [step4] checkMainteAppVersion")
        ' 最新のメンテナンスアプリケーションかどうかのチェックでエラー
        If checkMainteAppVersion(frm) = False Then
          result = True
        Else
          If isUpdateMainteApp = 1 Then
            Return True
          End If
        End If

        ' ファームウェアが最新かどうかのチェック
        Try
          ' The firmware update lookup is best effort: any exception is only logged, and startup
          ' goes on to step 5.
          pbLogWriter.writeDebug("ファームウェア最新確認")
          remoteServiceHelper.getFirmwareUpdate(frm)
        Catch ex As Exception
          pbLogWriter.writeError(ex)
        End Try
      End If

      ' Step 5 applies only to devices matched by fstl.isT400S. Its Boolean result is ignored. A
      ' clsMainteAppException that it rethrows after a failed transfer leaves startupAuth through
      ' the Finally block.
      If fstl.isT400S(settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType) = True Then
        pbLogWriter.writeDebug("T400S ソフトウェアアップデートファイル戻し確認")
        pbLogWriter.writeInfomation("startupAuth [step5] checkSftUpdBackFile")
        ' T400Sの場合
        ' ソフトウェアアップデートでコピーしたファイルの確認と戻し
        If checkSftUpdBackFile(frm) = False Then
          ' 更新せずに先に進める
        End If
      End If
      ' The model flags tested below (is71CPlus, is72CMinimal and the others) are read from frm
      ' after this call, once the identification data and firmware version are stored.
      frm.discriminateSplicer()

      ' 時刻同期するボタンの有効無効
      If settingInfoAccessHelper.getMainteAppStatusInfo.centerServiceConnected _
        And settingInfoAccessHelper.getMainteAppStatusInfo.centerServicePermission Then
        ' Time sync needs both the connected and permission flags. The button is disabled
        ' otherwise, including when authSerial has marked the server as unreachable.
        frm.syncServerTime()
      Else
        frm.disableSyncTimeButton()
      End If

      ' At most one add-info routine runs, chosen by the first matching flag in this order; a form
      ' matching none leaves result True. This assignment replaces the login and version flag set
      ' earlier, so from here on only the add-info outcome can make startup return False.
      If frm.is71CPlus Then
        result = getConnectedFusionSplicerAddInfo_t71cPlus()
      ElseIf frm.is72CMinimal Then
        result = getConnectedFusionSplicerAddInfo_t72c()
      ElseIf frm.is72M Then
        result = getConnectedFusionSplicerAddInfo_t72m()
      ElseIf frm.isZ2CPlus Then
        result = getConnectedFusionSplicerAddInfo_z2cPlus()
      ElseIf frm.isZ2C Then
        result = getConnectedFusionSplicerAddInfo_z2c()
      ElseIf frm.is502S Then
        result = getConnectedFusionSplicerAddInfo_t502s()
      Else
        result = True
      End If

      If result = False Then
        Return False
      End If
    Finally
      ' スプラッシュフォーム 消去
      frmSplash.closeSplash()
    End Try

    ' Reached only when the add-info routine succeeded or was not needed, and after any
    ' serial-login or version-check failure has been absorbed above.
    Return True
  End Function

  ''' <summary>
  ''' splicer_type_logic.csvを生成する
  ''' </summary>
  Private Sub splicer_type_logic_test()
    ' One shared instance whose methods are bound into the delegates below, so every column of the
    ' report is evaluated by the same object.
    Dim fstl As New clsFusionSplicerTypeLogic
    Dim fnClsCsv As String = IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.applicationDataPath, "splicer_type_logic_test.csv")

    ' One entry per column: Item1 is the header text and Item2 the check applied to each type
    ' code. The list has 23 entries, so with the three fixed columns each row carries 26 fields.
    Dim func_list As List(Of Tuple(Of String, isTypeLogicDelegate)) = createIsTypeLogicDelegate(fstl)

    Try
      ' Opened with append = False, so each run replaces splicer_type_logic_test.csv in the
      ' application data folder. The file is written as UTF-8.
      Using sw As New System.IO.StreamWriter(fnClsCsv, False, System.Text.Encoding.GetEncoding("UTF-8"))
        sw.WriteLine("[Splicer Type Logic Test]")
        sw.WriteLine(Format(Now(), "yyyy/MM/dd HH:mm:ss"))
        ' Takes the first four characters of the version string, for example "2.01.3" gives
        ' "Ver.2.01", so the version must be at least four characters long.
        sw.WriteLine("Ver." + settingInfoAccessHelper.getFixedMainteAppInfo.version.Substring(0, 4))
        sw.WriteLine("----------")
        Dim ln As New System.Text.StringBuilder
        ' The header is built with a comma only between column names, so the row has no trailing
        ' separator.
        ln.Append("TypeNo,TypeName,FSMASupport,")
        For i As Integer = 0 To func_list.Count - 1
          ln.Append(func_list(i).Item1)
          If i < func_list.Count - 1 Then
            ln.Append(",")
          End If
        Next
        sw.WriteLine(ln.ToString())

        ' The first pass covers the numeric codes "00" to "99", formatted with two digits, so 7
        ' becomes "07". That gives 100 rows before the alphanumeric pass.
        For typeNo As Integer = 0 To 99
          Dim fs_no As String = String.Format("{0:D2}", typeNo)
          ' The name comes from the master lookup by the two-character code and is written as-is
          ' into the second column.
          Dim fs_name As String = settingInfoAccessHelper.getFixedMainteAppInfo.fusionSplicerTypeNameMaster.Item(fs_no)
          ' Code "00" under the ST_T72C start type gets a fixed display name instead of the master
          ' entry. loadIdentificationData applies the same rule to the status bar, so the report
          ' matches what the form shows.
          If fs_no = "00" AndAlso initFusionSplicerType = FSType.ST_T72C Then
            fs_name = "UJS-S200"
          End If
          ' Contains returns a Boolean, which the string variable stores as "True" or "False" text
          ' for the CSV.
          Dim support_ As String = settingInfoAccessHelper.getFixedMainteAppInfo.supportFusionSplicerType.Contains(fs_no)
          ' The builder is reused for every row, so it must be cleared first or rows would run
          ' together.
          ln.Clear()
          ln.Append(fs_no + "," + fs_name + "," + support_ + ",")
          For i As Integer = 0 To func_list.Count - 1
            ' Each delegate is invoked with the same code string, so a row shows every check's
            ' answer for one type, in the column order fixed by createIsTypeLogicDelegate.
            ln.Append(func_list(i).Item2(fs_no))
            If i < func_list.Count - 1 Then
              ln.Append(",")
            End If
          Next
          sw.WriteLine(ln.ToString())
        Next

        ' The second pass covers two-character codes: a capital letter followed by a digit or
        ' capital letter. Asc("0") to Asc("Z") spans 48 to 90, and the seven codes 58 to 64 (':'
        ' to '@') are skipped, leaving 36 second characters. That makes 26 × 36 = 936 rows, for
        ' example "A0", "A9", "AA" and "AZ".
        For cap As Integer = Asc("A") To Asc("Z")
          For num As Integer = Asc("0") To Asc("Z")
            If (num > Asc("9") AndAlso num < Asc("A")) Then
              Continue For
            End If
            ' No display-name override is needed in this pass, because a code starting with a
            ' letter never equals "00".
            Dim fs_no As String = Chr(cap) + Chr(num)

            Dim fs_name As String = settingInfoAccessHelper.getFixedMainteAppInfo.fusionSplicerTypeNameMaster.Item(fs_no)
            Dim support_ As String = settingInfoAccessHelper.getFixedMainteAppInfo.supportFusionSplicerType.Contains(fs_no)
            ln.Clear()

            ln.Append(fs_no + "," + fs_name + "," + support_ + ",")
            For i As Integer = 0 To func_list.Count - 1
              ln.Append(func_list(i).Item2(fs_no))
              If i < func_list.Count - 1 Then
                ln.Append(",")
              End If
            Next
            sw.WriteLine(ln.ToString())
          Next
        Next

        sw.Close()
      End Using
    Catch ex As Exception
      ' Any exception is logged, and the rows already written stay in the file.
      pbLogWriter.writeError(ex)
    End Try

  End Sub

  ''' <summary>
  ''' Signature shared by the type checks used in the report: a type code in, a Boolean out.
  ''' createIsTypeLogicDelegate binds instance methods of clsFusionSplicerTypeLogic to it with
  ''' AddressOf.
  ''' </summary>
  Public Delegate Function isTypeLogicDelegate(ByVal i1 As String) As Boolean

  ''' <summary>
  ''' 機種判別関数の文字列とデリゲートを対応付ける
  ''' </summary>
  ''' <param name="fstl"></param>
  ''' <remarks>デリゲートでの判別順は以下関数で担っているIsTypeXXX内の判別順と異なる（CSV出力時の列並び順を綺麗にするため）</remarks>
  Private Function createIsTypeLogicDelegate(ByVal fstl As clsFusionSplicerTypeLogic) As List(Of Tuple(Of String, isTypeLogicDelegate))
    ' The order of the Add calls fixes the CSV column order. Adding a check only needs a new entry
    ' here, because splicer_type_logic_test iterates this list for both the header and the rows.
    Dim result As New List(Of Tuple(Of String, isTypeLogicDelegate))

    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isMassBillion", AddressOf fstl.isMassBillion))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isUnuserbleOperation", AddressOf fstl.isUnuserbleOperation))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isUnuserbleRemoteControl", AddressOf fstl.isUnuserbleRemoteControl))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isExistHeater2", AddressOf fstl.isExistsHeater2))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isRotationFilter", AddressOf fstl.isRotationFilter))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("is71C", AddressOf fstl.is71CFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isMultiCore", AddressOf fstl.isMultiCoreFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isSmall", AddressOf fstl.isSmallFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isZ1C", AddressOf fstl.isZ1C))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isZ1CPlus", AddressOf fstl.isZ1CPlus))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("is71CPlus", AddressOf fstl.is71CPlusFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("is72C", AddressOf fstl.is72CFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isZ2C", AddressOf fstl.isZ2CFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("is71MPlus", AddressOf fstl.is71MPlusFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("is201e", AddressOf fstl.is201eFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isT400S", AddressOf fstl.isT400S))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isT72M", AddressOf fstl.is72MFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("is72CPlus", AddressOf fstl.is72CPlusFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isT502S", AddressOf fstl.isT502S))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("is72CMinimal", AddressOf fstl.is72CMinimal))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isUJ", AddressOf fstl.isUJ))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isZ2CPlus", AddressOf fstl.isZ2CPlusFusionSplicer))
    result.Add(New Tuple(Of String, isTypeLogicDelegate)("isT72MPlusFusionSplicer", AddressOf fstl.isT72MPlusFusionSplicer))

    Return result
  End Function

  ''' <summary>
  ''' 全てのエラーコード変換テーブルテスト用のデータを準備する
  ''' </summary>
  Private Sub err_code_table_test_all()
    ' testModelList, testTypeList and testLangList are matched by index: model i runs with type
    ' code testTypeList(i), so index 3 pairs errcode_table_test_t72m with "49". The nested loops
    ' produce 5 × 3 = 15 files, each named model_lang.txt.
    Dim testModelList() As String = {
        "errcode_table_test_single",
        "errcode_table_test_multi",
        "errcode_table_test_t72c",
        "errcode_table_test_t72m",
        "errcode_table_test_t502s"
      }
    Dim testTypeList() As String = {"42", "14", "73", "49", "A0"}
    Dim testLangList() As String = {"en", "ja", "zh"}

    ' The current type is saved so it can be put back after the loops, because every iteration
    ' overwrites the stored identification data with a test type.
    Dim savedFusionSplicerType As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType
    Dim fusionSplicerInfo As clsSettingInfo.clsConnectedFusionSplicerInfo = settingInfoAccessHelper.getConnectedFusionSplicerInfo

    ' UT試験用のitemlistテーブル生成
    For mode_index As Integer = 0 To testModelList.Length - 1
      For lang_index As Integer = 0 To testLangList.Length - 1

        ' The culture is switched before the message lookups, so the text returned for each code
        ' is in the language named in the file.
        commonLogic.setCurrentCulture(testLangList(lang_index))
        Dim fnClsCsv As String = IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.applicationDataPath, testModelList(mode_index) + "_" + testLangList(lang_index) + ".txt")

        ' Only the type code changes. The serial number, BID and design table number are passed
        ' back unchanged.
        fusionSplicerInfo.fusionSplicerType = testTypeList(mode_index)
        settingInfoAccessHelper.setIdentificationData(fusionSplicerInfo.fusionSplicerType, fusionSplicerInfo.serialNo, fusionSplicerInfo.bid, fusionSplicerInfo.designTableNumber)

        Try

          ' Opened without append, so each run replaces all fifteen files rather than adding to
          ' them.
          Using sw As New System.IO.StreamWriter(fnClsCsv, False)
            sw.WriteLine("[ErrCode Output Test]")
            sw.WriteLine(Format(Now, "yyyy/MM/dd HH:mm:ss"))
            sw.WriteLine("Ver." + settingInfoAccessHelper.getFixedMainteAppInfo.version.Substring(0, 4))
            sw.WriteLine("Lang: " + testLangList(lang_index))
            ' mode_index selects both the header and the lookup below. Indexes 0 and 1 both use
            ' getCommandErrorMessage and differ only in the stored type code; indexes 2, 3 and 4
            ' use the model-specific variants.
            If mode_index = 0 Then
              sw.WriteLine("Single: getCommandErrorMessage() [fs_type=" + testTypeList(mode_index) + "]")
            ElseIf mode_index = 1 Then
              sw.WriteLine("Multi: getCommandErrorMessage() [fs_type=" + testTypeList(mode_index) + "]")
            ElseIf mode_index = 2 Then
              sw.WriteLine("T72C/T72C+: getCommandErrorMessage_t72c() [fs_type=" + testTypeList(mode_index) + "]")
            ElseIf mode_index = 3 Then
              sw.WriteLine("T72M: getCommandErrorMessage_t72m() [fs_type=" + testTypeList(mode_index) + "]")
            ElseIf mode_index = 4 Then
              sw.WriteLine("T-502S: getCommandErrorMessage_t502s() [fs_type=" + testTypeList(mode_index) + "]")
            Else
              Exit For
            End If

            ' Each file is checked against the full code list from LoadErrCodeTestData, 21,104
            ' strings in every run.
            Dim ltblint As List(Of String) = LoadErrCodeTestData()

            Dim ret() As String
            Dim err_no As String
            sw.WriteLine("----------")
            For Each err_no In ltblint
              If mode_index <= 1 Then
                ret = commonLogic.getCommandErrorMessage(err_no)
              ElseIf mode_index = 2 Then
                ret = commonLogic.getCommandErrorMessage_t72c(err_no)
              ElseIf mode_index = 3 Then
                ret = commonLogic.getCommandErrorMessage_t72m(err_no)
              ElseIf mode_index = 4 Then
                ret = commonLogic.getCommandErrorMessage_t502s(err_no)
              Else
                Exit For
              End If

              ' A result is written only when it has two elements and at least one of them is
              ' non-empty, so codes without a message are left out of these reports.
              ' err_code_table_test_251 instead writes every two-element result.
              If ret.Length = 2 Then
                If ret(0) <> "" OrElse ret(1) <> "" Then
                  sw.WriteLine("Error No.," + err_no + ",(0)," + ret(0) + ",(1)," + ret(1))
                End If
              End If
            Next
            sw.WriteLine("----------")
            sw.Close()
          End Using
        Catch ex As Exception
          ' An error is shown in a message box and the loop moves on to the next language, so one
          ' failing file does not stop the remaining ones.
          MessageBox.Show(ex.Message)
        End Try
      Next
    Next

    ' 戻し
    fusionSplicerInfo.fusionSplicerType = savedFusionSplicerType
    ' Restores the saved type code and the configured language, so later code reads the real
    ' device data and texts again.
    settingInfoAccessHelper.setIdentificationData(fusionSplicerInfo.fusionSplicerType, fusionSplicerInfo.serialNo, fusionSplicerInfo.bid, fusionSplicerInfo.designTableNumber)
    commonLogic.setCurrentCulture(settingInfoAccessHelper.getFixedMainteAppInfo.language)


  End Sub

  ''' <summary>
  ''' エラーコード変換テーブルテスト用のデータを準備する
  ''' </summary>
  Private Sub err_code_table_test_251(ByVal sn As String)
    ' Appends to errcode_table_test.txt (second argument True), so repeated startups add sections,
    ' each opened by a header and timestamp.
    Dim fnCsv As String = IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.applicationDataPath, "errcode_table_test.txt")
    Dim fstl As New clsFusionSplicerTypeLogic
    Dim fusionSplicerType As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.fusionSplicerType
    ' Defaults to "Other". The 72M check is made before the 72C check, so a type that satisfied
    ' both would be labelled T72M.
    Dim devtype As String = "Other"

    Try
      Using sw As New System.IO.StreamWriter(fnCsv, True)
        sw.WriteLine("[ErrCode Output Test]")
        sw.WriteLine(Format(Now, "yyyy/MM/dd HH:mm:ss"))
        sw.WriteLine("Ver." + settingInfoAccessHelper.getFixedMainteAppInfo.version.Substring(0, 4))
        sw.WriteLine("URL:" + settingInfoAccessHelper.getFixedMainteAppInfo.baseUrl)
        sw.WriteLine("FusionSplicer Type:" + fusionSplicerType)

        ' The count line records how many codes follow, 21,104 with the current
        ' LoadErrCodeTestData.
        Dim ltblint As List(Of String) = LoadErrCodeTestData()
        sw.WriteLine("Table Count:" + CStr(ltblint.Count))

        If fstl.is72MFusionSplicer(fusionSplicerType) Then
          devtype = "T72M"
        ElseIf fstl.is72CFusionSplicer(fusionSplicerType) Then
          devtype = "T72C"
        End If
        sw.WriteLine(devtype + " ErrCode")
        sw.WriteLine("----------")

        Dim ret() As String
        For Each err_no As String In ltblint
          Try
            ' Only the T72M label uses its own lookup. T72C and Other both go through
            ' getCommandErrorMessage, so for them the label only changes the header line.
            If devtype.Equals("T72M") Then
              ret = commonLogic.getCommandErrorMessage_t72m(err_no)
            Else
              ret = commonLogic.getCommandErrorMessage(err_no)
            End If
            ' Every two-element result is written, even when both parts are empty, so the section
            ' lists every code in the list.
            If ret.Length = 2 Then
              sw.WriteLine("Errcode," + err_no + ",Ret(0)," + ret(0) + ",Ret(1)," + ret(1))
            End If
          Catch ex As Exception
            ' An exception writes its message into the report and ends the loop, not the method,
            ' so the closing separator is still written.
            sw.WriteLine(ex.Message)
            Exit For
          End Try
        Next
        sw.WriteLine("----------")

        sw.Close()
      End Using

    Catch ex As Exception
      pbLogWriter.writeError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' エラーコード変換テーブルテスト用のデータを準備する
  ''' </summary>
  Private Sub err_code_table_test(ByVal sn As String)
    ' The same append-mode report as err_code_table_test_251, but every code is run twice. The
    ' first section uses getCommandErrorMessage_old and the second getCommandErrorMessage, so the
    ' two sections line up code by code.
    Dim fnCsv As String = IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.applicationDataPath, "errcode_table_test.txt")

    Try
      Using sw As New System.IO.StreamWriter(fnCsv, True)
        sw.WriteLine("[ErrCode Output Test]")
        sw.WriteLine(Format(Now, "yyyy/MM/dd HH:mm:ss"))
        sw.WriteLine("Ver." + settingInfoAccessHelper.getFixedMainteAppInfo.version.Substring(0, 4))
        sw.WriteLine("URL:" + settingInfoAccessHelper.getFixedMainteAppInfo.baseUrl)

        Dim ltblint As List(Of String) = LoadErrCodeTestData()
        sw.WriteLine("Table Count:" + CStr(ltblint.Count))
        sw.WriteLine("Not T72C ErrCode")
        sw.WriteLine("----------")

        Dim ret() As String
        For Each err_no As String In ltblint
          Try
            ret = commonLogic.getCommandErrorMessage_old(err_no)
            If ret.Length = 2 Then
              sw.WriteLine("Errcode," + err_no + ",Ret(0)," + ret(0) + ",Ret(1)," + ret(1))
            End If
          Catch ex As Exception
            ' As in the second loop, the first exception is written into the report and ends only
            ' that loop; the next section still starts.
            sw.WriteLine(ex.Message)
            Exit For
          End Try
        Next
        sw.WriteLine("----------")
        sw.WriteLine("T72C ErrCode")
        sw.WriteLine("----------")

        For Each err_no As String In ltblint
          Try
            ret = commonLogic.getCommandErrorMessage(err_no)

            If ret.Length = 2 Then
              sw.WriteLine("Errcode," + err_no + ",Ret(0)," + ret(0) + ",Ret(1)," + ret(1))
            End If
          Catch ex As Exception
            sw.WriteLine(ex.Message)
            Exit For
          End Try
        Next
        sw.WriteLine("----------")

        sw.Close()
      End Using

    Catch ex As Exception
      pbLogWriter.writeError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' SNログインテスト処理
  ''' </summary>
  ''' <remarks>
  ''' SN一覧情報にあるSNを全て取得し、メンテナンス前にログインチェックを行う。
  ''' </remarks>
  Private Sub snlogin_correct_table_test(ByVal sn As String)
    ' Appends a section to snlogin_correct_table_test.txt on each run, with header, timestamp,
    ' version and base URL.
    Dim fnCsv As String = IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.applicationDataPath, "snlogin_correct_table_test.txt")
    Dim bidTbl As Hashtable
    Dim ones As DictionaryEntry
    Dim is_login As Boolean
    Dim loginData As remote_service.clsSerialLoginModel

    Try
      Using sw As New System.IO.StreamWriter(fnCsv, True)
        sw.WriteLine("[SerialLogin Test]")
        sw.WriteLine(Format(Now, "yyyy/MM/dd HH:mm:ss"))
        sw.WriteLine("Ver." + settingInfoAccessHelper.getFixedMainteAppInfo.version.Substring(0, 4))
        sw.WriteLine("URL:" + settingInfoAccessHelper.getFixedMainteAppInfo.baseUrl)
        '共通SN一覧情報の取得
        bidTbl = LoadIdentificationDataMaintenanceData()
        If (sn = T_400S_SERIAL_LOGIN_TEST_SN_OLD) Then
          ' The second test serial number selects the older table; any other value uses the
          ' current one.
          bidTbl = LoadIdentificationDataMaintenanceData_old()
        Else
          bidTbl = LoadIdentificationDataMaintenanceData()
        End If

        ' Hashtable enumeration does not follow insertion order, so the rows below appear in hash
        ' order, not in table order.
        sw.WriteLine("Table Count:" + CStr(bidTbl.Count))
        sw.WriteLine("----------")
        For Each ones In bidTbl
          ' A fresh model for each entry, so response fields such as resStatus from one login
          ' cannot carry into the next row. Type and version fields are fixed literals; only the
          ' serial number and BID come from the table.
          loginData = New remote_service.clsSerialLoginModel()
          loginData.serialNo = CStr(ones.Key)
          loginData.bid = CStr(ones.Value)
          loginData.fusionSplicerType = "72"
          loginData.nowFirmwareVersion = "1.008"
          loginData.nowMainteAppVersion = "2.01"

          is_login = False
          sw.WriteLine("SN," & CStr(ones.Key) & ",BID," & CStr(ones.Value))
          Try
            '全てのデータで認証を行う
            is_login = remoteServiceHelper.serialLogin_test(loginData)
            ' A True result writes only Ret. A False one adds the resStatus read back from the
            ' same model object after serialLogin_test returns.
            If is_login = True Then
              sw.WriteLine("Ret," + CStr(is_login))
            Else
              sw.WriteLine("Ret," + CStr(is_login) + ",Status," + loginData.resStatus)
            End If
          Catch ex As Exception
            ' The first exception is written and stops the loop, so the entries after it are not
            ' tried.
            sw.WriteLine(ex.Message)
            Exit For
          End Try
        Next ones
        sw.WriteLine("----------")
      End Using
    Catch ex As Exception
      pbLogWriter.writeError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' ソフトウェアアップデートでコピーしたファイルの確認と戻し
  ''' </summary>
  Private Function checkSftUpdBackFile(ByVal frm As frmMainteApp) As Boolean

    ' コマンドによってエラーになった結果
    Dim result As com_service.clsCmdResInfo = Nothing

    ' tempimgディレクトリが存在する場合、削除する
    Dim tempImagePath As String = IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.applicationDataPath, "tempimg")
    ' The tempimg folder is removed recursively on every call, before anything else and whatever
    ' answer is given later.
    If IO.Directory.Exists(tempImagePath) Then
      IO.Directory.Delete(tempImagePath, True)
    End If

    ' 戻し前のファイルを保存するバックフォルダ下のディレクトリ
    Dim backPath As String = IO.Path.Combine(settingInfoAccessHelper.getFixedMainteAppInfo.applicationDataPath, settingInfoAccessHelper.getConnectedFusionSplicerInfo.serialNo)
    ' Leftover files are kept in a folder named after the device serial number under application
    ' data. When that folder is missing there is nothing to restore, which counts as success.
    If Not IO.Directory.Exists(backPath) Then
      ' ディレクトリが存在しない場合はスキップする
      pbLogWriter.writeDebug("checkSftUpdBackFile() backPath=" + backPath + " " + "The directory does not exist.")
      Return True
    End If

    Try
      ' バックフォルダ下のディレクトリにファイルが存在するか
      Dim files As String() = IO.Directory.GetFiles(backPath)
      ' An existing but empty folder also counts as success. The Finally block then removes it.
      If files.Length = 0 Then
        ' ディレクトリの存在は確認できたがファイルが存在しない場合スキップする
        pbLogWriter.writeDebug("checkSftUpdBackFile() backPath=" + backPath + " " + "File does not exist.")
        Return True
      End If

      ' 戻し前のファイルが存在する場合、転送するか問い合わせる
      Dim ret_val As DialogResult = showYesNoCancelDialog(frmSplash.Form, My.Resources.COMMAND_MSG_INFO_TRANSFER_IMG_FILE, My.Resources.COMMON_MSG_INFO_CAPTION)

      ' No deletes the folder with its files without sending them. Yes sends each file. Cancel or
      ' any other result leaves the files for the next startup and still returns True.
      If ret_val = Windows.Forms.DialogResult.No Then
        ' 転送しない場合、トップ画面へ
        ' ディレクトリの削除
        IO.Directory.Delete(backPath, True)
      ElseIf ret_val = Windows.Forms.DialogResult.Yes Then
        ' ファイル数分ループする
        For Each file As String In files
          ' Each file gets a dummy command, then FT10 with its name and folder and "splice_cap" as
          ' last argument. checkSerialComResult throws on a non-zero status before the delete, so
          ' a file that failed to send stays on disk. The commandInterval pause separates
          ' consecutive transfers.
          pbLogWriter.writeDebug("checkSftUpdBackFile() file=" + file)

          ' ダミーコマンド
          commonLogic.sendDummyCommand()
          ' FT10呼び出し
          result = comServiceHelper.doCommand("FT10", IO.Path.GetFileName(file), IO.Path.GetDirectoryName(file), Nothing, Nothing, "splice_cap")
          ' エラー確認
          checkSerialComResult(result)

          ' ファイル削除
          IO.File.Delete(file)

          Threading.Thread.Sleep(settingInfoAccessHelper.getFixedMainteAppInfo.commandInterval)
        Next
      End If

      ' フェイルセーフ
      Return True
    Catch ex As clsMainteAppException
      ' Application exceptions, including those from checkSerialComResult, are logged and rethrown
      ' to startupAuth. Other exceptions are logged and reported as False.
      pbLogWriter.writeError(ex)
      Throw ex
    Catch ex As Exception
      pbLogWriter.writeError(ex)
      Return False
    Finally
      ' Runs on every exit path: once all files were sent and deleted, the now empty folder is
      ' removed. Directory.Delete without the recursive flag only succeeds on an empty folder, so
      ' unsent files are not removed here. Its own errors are only logged, so they do not replace
      ' the outcome above.
      Try
        If IO.Directory.Exists(backPath) Then
          Dim files As String() = IO.Directory.GetFiles(backPath)
          If files.Length = 0 Then
            IO.Directory.Delete(backPath)
          End If
        End If
      Catch ex As Exception
        pbLogWriter.writeError(ex)
      End Try
    End Try

  End Function

  ''' <summary>
  ''' 個体識別データ取得処理
  ''' </summary>
  Private Function loadIdentificationData(ByVal frm As frmMainteApp) As Boolean
    ' Becomes True only after the identification data is stored and shown. Every other path
    ' returns False, either silently or after a message box.
    Dim result As Boolean = False

    ' Declared outside the Try so the Finally block can delete the response file. It stays empty
    ' if the command throws before a file name is known.
    Dim filePath As String = ""

    Try
      Dim cmdResult As com_service.clsCmdResInfo

      ' The command depends on the start type: ST_U7C and ST_T72C read the file with FT110, and
      ' any other start type uses FT01201. Only ST_U7C runs the BID recovery.
      If initFusionSplicerType = FSType.ST_U7C Then

        ' FT110コマンドの発行
        cmdResult = comServiceHelper.doCommand("FT110system_data/Splicer.bin", Nothing, Nothing, Nothing, Nothing, "0")
        filePath = cmdResult.resFileName

        ' fail-safeの実行
        If cmdResult.result = 0 AndAlso filePath <> "" Then
          If LoadIdentificationDataRecovery(filePath) = True Then
            ' FT110を再送
            cmdResult = comServiceHelper.doCommand("FT110system_data/Splicer.bin", Nothing, Nothing, Nothing, Nothing, "0")
            filePath = cmdResult.resFileName
          End If
        End If

      ElseIf initFusionSplicerType = FSType.ST_T72C Then

        ' FT110コマンドの発行
        cmdResult = comServiceHelper.doCommand("FT110system_data/Splicer.bin", Nothing, Nothing, Nothing, Nothing, "0")
        filePath = cmdResult.resFileName

      Else
        ' FT0120コマンドの発行
        cmdResult = comServiceHelper.doCommand("FT01201", Nothing, Nothing, Nothing, Nothing, "0")
        filePath = cmdResult.resFileName
      End If

      ' Status 0 means success. Status 2 means busy and shows a message. Any other status falls
      ' through and returns False without a message.
      If cmdResult.result = 0 Then
        Dim splicerAlvariaInfo As com_service.clsAnalyzeBinaryForSplicerAlvaria.clsSplicerAlvariaDataInfo

        ' The binary analyzer parses the raw response bytes into type, serial number, BID and
        ' shipping fields. The True argument is passed to it unchanged.
        splicerAlvariaInfo = analyzeBinaryForSplicerAlvaria.analyze(cmdResult.resData, True)
        Dim fusionSplicerType As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo().fusionSplicerType

        ' An already stored type takes precedence. Only when none is stored is the analyzer's type
        ' used, and it must appear in supportFusionSplicerType; otherwise the unsupported-type
        ' exception is raised and shown by the Catch below.
        If fusionSplicerType = "" Then
          If settingInfoAccessHelper.getFixedMainteAppInfo.supportFusionSplicerType.Contains(splicerAlvariaInfo.splicerType) Then
            fusionSplicerType = splicerAlvariaInfo.splicerType
          Else
            Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SPLICER_TYPE_NOT_SUPPORTED)
          End If
        End If

        ' The trimmed shipping info is stored as the design table number argument of
        ' setIdentificationData.
        settingInfoAccessHelper.setIdentificationData(fusionSplicerType, splicerAlvariaInfo.serialNo, splicerAlvariaInfo.bid, Trim(splicerAlvariaInfo.shipppingInfo))
        frm.tslSerialNo.Text = splicerAlvariaInfo.serialNo
        frm.tslType.Text = settingInfoAccessHelper.getFixedMainteAppInfo.fusionSplicerTypeNameMaster.Item(fusionSplicerType)
        ' Code "00" under the ST_T72C start type gets a fixed display name instead of the master
        ' entry. splicer_type_logic_test applies the same rule.
        If fusionSplicerType = "00" AndAlso initFusionSplicerType = FSType.ST_T72C Then
          frm.tslType.Text = "UJS-S200"
        End If
        result = True
      ElseIf cmdResult.result = 2 Then
        Dim message As String = My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY
        showErrMsgbox(frmSplash.Form, message, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(message), "")
      End If

    Catch ex As clsMainteAppException
      ' Application exceptions show their own message, and any other exception shows a generic
      ' one. Both leave result False.
      pbLogWriter.writeError(ex)
      showErrMsgbox(frmSplash.Form, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
    Catch ex As Exception
      pbLogWriter.writeError(ex)
      showErrMsgbox(frmSplash.Form, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
    Finally
      ' The temporary response file is deleted on every path, including after an exception.
      If System.IO.File.Exists(filePath) Then
        System.IO.File.Delete(filePath)
      End If
    End Try

    Return result

  End Function

  ''' <summary>
  ''' ファームウェアバージョン取得処理
  ''' </summary>
  Private Function loadFirmwareVersion(ByVal frm As frmMainteApp) As Boolean
    ' An empty version string means failure, whether it comes from a caught exception or from
    ' getFirmwareVersion itself. Only a non-empty one is stored and returns True.
    Dim result As Boolean = False

    Dim firmwareVer As String = ""
    Try
      firmwareVer = commonLogic.getFirmwareVersion(frm)
    Catch ex As clsMainteAppException
      pbLogWriter.writeError(ex)
      showErrMsgbox(frmSplash.Form, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
    Catch ex As Exception
      pbLogWriter.writeError(ex)
      showErrMsgbox(frmSplash.Form, My.Resources.COMMON_MSG_ERR_UNDEFINED, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
    End Try

    If firmwareVer <> "" Then
      settingInfoAccessHelper.setFirmwareVersion(firmwareVer)
      result = True
    End If

    Return result
  End Function

  ''' <summary>
  ''' シリアルログイン認証
  ''' </summary>
  Private Function authSerial(ByVal frm As frmMainteApp) As Boolean
    ' For errors the return value does not mean success: True covers both a successful login and
    ' an unreachable server. False means the server answered but the login check failed, and
    ' startupAuth treats only False as a login error.
    Dim result As Boolean = False

    ' シリアルログイン認証
    Dim loginData As remote_service.clsSerialLoginModel
    Try
      ' Any exception from serialLogin marks the server as not connected. startupAuth then skips
      ' the version check and disables time sync.
      loginData = remoteServiceHelper.serialLogin(frm)
    Catch ex As clsMainteAppException

      ' 中央サービス接続不可
      settingInfoAccessHelper.setCenterServiceConnected(False)

      pbLogWriter.writeDebug("サーバと接続できません。以降のサーバ接続処理は行いません。")
      pbLogWriter.writeError(ex)
      ' Only application exceptions show their message; other exceptions are logged without a
      ' message box.
      showInfoMsgbox(frmSplash.Form, ex.Message, My.Resources.COMMON_MSG_INFO_CAPTION)
      Return True '認証テスト用

    Catch ex As Exception
      ' 中央サービス接続不可
      settingInfoAccessHelper.setCenterServiceConnected(False)
      pbLogWriter.writeDebug("サーバと接続できません。以降のサーバ接続処理は行いません。")
      pbLogWriter.writeError(ex)
      Return True '認証テスト用
    End Try

    ' センターサーバーへの接続をOKとする
    settingInfoAccessHelper.setCenterServiceConnected(True)

    ' シリアルログイン成功チェック
    If remoteServiceHelper.checkRemoteServiceComplate(loginData) = False Then

    Else
      ' 海外販売機チェック
      If loginData.isOutsideSalesArea Then
        ' 海外販売機への注意を促すメッセージを表示
        showInfoMsgbox(frmSplash.Form, My.Resources.COMMON_MSG_INFO_OUTSIDE_SALES_AREA, My.Resources.COMMON_MSG_INFO_CAPTION)
      End If
      ' Success path. The connected flag was already set to True above, and the outside-sales-area
      ' notice is informational only and does not change the result.
      result = True
    End If

    Return result
  End Function

  ''' <summary>
  ''' 上書きされているCoreLogファイル"splice_core.log"を削除する
  ''' </summary>
  Private Function DeleteFile_SpliceCoreLog() As Boolean
    ' A local helper instance is used here instead of the field. FT040 with the log path deletes
    ' that file on the device; a non-zero status becomes an exception in checkSerialComResult and
    ' is returned as False.
    Try
      Dim comServiceHelper As New clsComServiceHelper
      Dim result As com_service.clsCmdResInfo = Nothing

      ' FTドライブ上にある、指定されたファイルの削除
      result = comServiceHelper.doCommand("FT040log/splice_core.log", Nothing, Nothing, Nothing, Nothing, "0")
      ' エラー確認
      checkSerialComResult(result)
      Return True
    Catch ex As Exception
      pbLogWriter.writeError(ex)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' 最新のメンテナンスアプリケーションであるかを確認する
  ''' </summary>
  Public Function checkMainteAppVersion(ByVal frm As frmMainteApp) As Boolean
    ' Returns True only when the user answers Yes or No to the update prompt. An app that is
    ' already latest, a closed prompt, a skipped check or an error all return False.
    ' isUpdateMainteApp records the choice: 1 after Yes, 2 after No or when the installer could
    ' not start.
    Dim result As Boolean = False

    Try
      ' Skips the server call when either flag is off, returning False.
      If _
        settingInfoAccessHelper.getMainteAppStatusInfo.centerServiceConnected = False OrElse
        settingInfoAccessHelper.getMainteAppStatusInfo.centerServicePermission = False Then
        ' 正常な場合以外該当機能はスキップ
        Return result
      End If

      ' Sends the app's version and language. The reply says whether this build is latest and
      ' gives the download URL.
      Dim maintenanceApplicationInfoInfo As remote_service.clsGetMaintenanceApplicationModel = remoteServiceHelper.getMaintenanceApplication(frm, settingInfoAccessHelper.getFixedMainteAppInfo.version, settingInfoAccessHelper.getFixedMainteAppInfo.language)

      If maintenanceApplicationInfoInfo.isLatestMaintenanceApplication = False Then
        ' アップデートがあります。ダウンロードしますか
        Dim ret_val As DialogResult = showYesNoDialog(frmSplash.Form, My.Resources.COMMON_MSG_INFO_MAITEAPP_UPDATE_AVAILABLE, My.Resources.COMMON_MSG_INFO_CAPTION)
        ' Yes hides the splash before the download dialog is shown.
        If ret_val = Windows.Forms.DialogResult.Yes Then
          result = True
          isUpdateMainteApp = 1
          frmSplash.hideSplash()


          ' ダウンロード画面の表示
          Dim downloadPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Fusion Splicer Maintenance Tool", "download")

          Dim frmDl As New frmDownload(downloadPath, "installer.exe", maintenanceApplicationInfoInfo.downloadUrl)
          Dim dialog_result As DialogResult = frmDl.ShowDialog()
          ' Only a completed download (OK) starts the installer. Any other dialog result keeps
          ' isUpdateMainteApp at 1, so startupAuth still returns early.
          If dialog_result = DialogResult.OK Then
            Try
              ' インストーラーの起動
              System.Diagnostics.Process.Start(IO.Path.Combine(downloadPath, "installer.exe"))

              ' ここからクローズ処理なし

            Catch ex As Exception
              ' When the installer cannot start, the message includes the download folder so it
              ' can be run by hand. Setting isUpdateMainteApp to 2 lets startup continue.
              pbLogWriter.writeError(ex)
              ' インストーラーの起動に失敗しました。ダウンロードフォルダを開き、手動で起動してください。
              showErrMsgbox(frmSplash.Form, My.Resources.COMMON_MSG_ERR_UNDEFINED + vbCrLf + downloadPath, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
              ' 処理を継続する
              isUpdateMainteApp = 2
            End Try
          End If
        ElseIf ret_val = Windows.Forms.DialogResult.No Then
          result = True
          isUpdateMainteApp = 2
          ' 処理を継続する
        End If
      End If

    Catch ex As clsMainteAppException
      pbLogWriter.writeError(ex)
      showErrMsgbox(frmSplash.Form, ex.Message, My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
    Catch ex As Exception
      ' Other exceptions are reported as a network error, with "20" inserted in place of the "XX"
      ' placeholder in the resource text.
      pbLogWriter.writeError(ex)
      showErrMsgbox(frmSplash.Form, My.Resources.COMMON_MSG_ERR_NETWORK.Replace("XX", ERR_NO_20), My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
    End Try

    Return result
  End Function

  ''' <summary>
  ''' 接続機種追加情報取得(T-71C Plus)
  ''' </summary>
  ''' <remarks>ファームウェアバージョン 1.032 以降</remarks>
  Private Function getConnectedFusionSplicerAddInfo_t71cPlus() As Boolean
    ' Any exception is logged and returns False, and startupAuth then returns False. That includes
    ' a non-zero status from checkSerialComResult and a reply too short for Substring.
    Try
      ' ファームウェアバージョンが 1.032 前の場合、終了する
      Dim fwVer As String = settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion
      ' The version is cut to five characters before conversion. Example: "1.0325" becomes
      ' "1.032", CDbl gives 1.032, which is not below 1.032, so the commands run. "1.031" returns
      ' True at once without any command.
      If 5 <= fwVer.Length Then
        fwVer = fwVer.Substring(0, 5)
      End If
      If CDbl(fwVer) < 1.032 Then
        ' コマンドなしのため終了
        Return True
      End If

      Dim comServiceHelper As New clsComServiceHelper
      Dim result As com_service.clsCmdResInfo = Nothing

      ' login (0:モニター画面 1:コマンド操作画面)
      Dim intLogin As Integer = -1
      result = comServiceHelper.doCommand("MM53", Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      ' Takes the single character at index 8 of the MM53 reply and converts it to Integer
      ' implicitly. By the comment above, 0 stands for the monitor screen and 1 for the command
      ' screen.
      intLogin = result.resText.Substring(8, 1)

      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_login(intLogin)

      ' SP00396 function_lock_sw
      ' SW装着有無。（0:なし 1:あり）
      ' 74:タッチパネル（機能制限）	0 Hex
      Dim intFunctionLock As Integer = -1
      result = comServiceHelper.doCommand("SP00396", Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      ' Four characters from index 11 of the SP00396 reply are converted to Integer. Only exactly
      ' 1 turns the lock on; any other value, for example 0 or 2, leaves it off.
      intFunctionLock = result.resText.Substring(11, 4)

      Dim boolFunctionLock As Boolean = False
      If intFunctionLock = 1 Then
        boolFunctionLock = True
      End If
      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_funclock(boolFunctionLock)
      pbLogWriter.writeDebug("getConnectedFusionSplicerAddInfo_t71cPlus function_lock_sw=" + CStr(boolFunctionLock))

      Return True
    Catch ex As Exception
      pbLogWriter.writeError(ex)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' 接続機種追加情報取得(T-72C Minimal)
  ''' </summary>
  Private Function getConnectedFusionSplicerAddInfo_t72c() As Boolean
    ' Reads the same MM53 login value as the other add-info routines, but takes the function lock
    ' from setting 50 rather than 396. Any exception is logged and returns False.
    Try
      Dim comServiceHelper As New clsComServiceHelper
      Dim result As com_service.clsCmdResInfo = Nothing

      ' login (0:モニター画面 1:コマンド操作画面)
      Dim intLogin As Integer = -1
      result = comServiceHelper.doCommand("MM53", Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      intLogin = result.resText.Substring(8, 1)

      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_login(intLogin)


      Dim menu As String
      ' SP00050 function_lock_sw
      ' SW装着有無。（0:なし 1:あり）
      ' 74:タッチパネル（機能制限）	0 Hex
      Dim intFunctionLock As Integer = -1
      ' CStr(50).PadLeft(4, "0"c) gives "0050", so the command is "SP0" + "0050" = "SP00050". The
      ' same pattern builds SP00592 and SP00593 below.
      menu = CStr(50).PadLeft(4, "0"c)

      result = comServiceHelper.doCommand("SP0" + menu, Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      intFunctionLock = result.resText.Substring(11, 4)

      Dim boolFunctionLock As Boolean = False
      If intFunctionLock = 1 Then
        boolFunctionLock = True
      End If
      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_funclock(boolFunctionLock)


      ' Menu and edit-switch settings are read only for firmware 1.26 and above. Older firmware
      ' stores only login and lock, and the menu and edit setters are not called.
      If settingInfoAccessHelper.getConnectedFusionSplicerInfo.firmwareVersion >= 1.26 Then

        'SP00592 menu 追加
        menu = CStr(592).PadLeft(4, "0"c)
        Dim intMenu As Integer = -1
        result = comServiceHelper.doCommand("SP0" + menu, Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(result)
        intMenu = result.resText.Substring(11, 4)
        Dim boolMenu0 As Boolean = False
        Dim boolMenu1 As Boolean = False
        Dim boolMenu2 As Boolean = False
        ' Bits 0, 1 and 2 of the value become three flags. Example: intMenu = 5 (binary 101) gives
        ' True, False, True.
        boolMenu0 = (intMenu And 1) = 1 ' 0.0001
        boolMenu1 = (intMenu And 2) = 2 ' 0.0010
        boolMenu2 = (intMenu And 4) = 4 ' 0.0100
        settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_menu(boolMenu0, boolMenu1, boolMenu2)

        'SP00593 splice_heat_cond_no_user_edit_sw 追加
        menu = CStr(593).PadLeft(4, "0"c)
        Dim intSpliceHeatCondNoUserEdit As Integer = -1
        result = comServiceHelper.doCommand("SP0" + menu, Nothing, Nothing, Nothing, Nothing, "0")
        checkSerialComResult(result)
        intSpliceHeatCondNoUserEdit = result.resText.Substring(11, 4)
        Dim boolSpliceHeatCondNoUserEdit As Boolean = False

        ' In VB the comparison binds tighter than And, so this is boolFunctionLock And (value =
        ' 1). The edit restriction is set only when the lock and the switch are both on; lock on
        ' with value 0 gives False.
        If boolFunctionLock And intSpliceHeatCondNoUserEdit = 1 Then								'要求：function_lock_sw = 1 and splice_heat_cond_no_user_edit_sw=1
          boolSpliceHeatCondNoUserEdit = True
        End If

        settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_edtsw(boolSpliceHeatCondNoUserEdit)

        ' ログ出力追加
        pbLogWriter.writeDebug("getConnectedFusionSplicerAddInfo_t72c login=" + CStr(intLogin) + ",function_lock_sw=" + CStr(boolFunctionLock) _
      + ",menu=" + CStr(boolMenu0) + "," + CStr(boolMenu1) + "," + CStr(boolMenu2) _
      + ",splice_heat_cond_no_user_edit_sw=" + CStr(boolSpliceHeatCondNoUserEdit))
      End If

      ' Logged on every successful path. With firmware 1.26 or later the detailed line above is
      ' written as well.
      pbLogWriter.writeDebug("getConnectedFusionSplicerAddInfo_t72c login=" + CStr(intLogin) + ",function_lock_sw=" + CStr(boolFunctionLock))

      Return True
    Catch ex As Exception
      pbLogWriter.writeError(ex)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' 接続機種追加情報取得(Z-2C)
  ''' </summary>
  Private Function getConnectedFusionSplicerAddInfo_z2c() As Boolean
    ' Reads only the login value and the function lock from setting 50. Any failure is logged and
    ' returns False.
    Try
      Dim comServiceHelper As New clsComServiceHelper
      Dim result As com_service.clsCmdResInfo = Nothing

      ' login (0:モニター画面 1:コマンド操作画面)
      Dim intLogin As Integer = -1
      result = comServiceHelper.doCommand("MM53", Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      intLogin = result.resText.Substring(8, 1)

      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_login(intLogin)


      Dim menu As String
      ' SP00050 function_lock_sw
      ' SW装着有無。（0:なし 1:あり）
      ' 74:タッチパネル（機能制限）	0 Hex
      Dim intFunctionLock As Integer = -1
      menu = CStr(50).PadLeft(4, "0"c)

      result = comServiceHelper.doCommand("SP0" + menu, Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      intFunctionLock = result.resText.Substring(11, 4)

      Dim boolFunctionLock As Boolean = False
      If intFunctionLock = 1 Then
        boolFunctionLock = True
      End If
      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_funclock(boolFunctionLock)

      pbLogWriter.writeDebug("getConnectedFusionSplicerAddInfo_z2c login=" + CStr(intLogin) + ",function_lock_sw=" + CStr(boolFunctionLock))

      Return True
    Catch ex As Exception
      pbLogWriter.writeError(ex)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' 接続機種追加情報取得(T-72M)
  ''' </summary>
  Private Function getConnectedFusionSplicerAddInfo_t72m() As Boolean
    ' Same steps as the routine above, reading login and the function lock from setting 50; only
    ' the log label differs. Any failure is logged and returns False.
    Try
      Dim comServiceHelper As New clsComServiceHelper
      Dim result As com_service.clsCmdResInfo = Nothing

      ' login (0:モニター画面 1:コマンド操作画面)
      Dim intLogin As Integer = -1
      result = comServiceHelper.doCommand("MM53", Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      intLogin = result.resText.Substring(8, 1)

      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_login(intLogin)


      Dim menu As String
      ' SP00050 function_lock_sw
      ' SW装着有無。（0:なし 1:あり）
      ' 74:タッチパネル（機能制限）	0 Hex
      Dim intFunctionLock As Integer = -1
      menu = CStr(50).PadLeft(4, "0"c)

      result = comServiceHelper.doCommand("SP0" + menu, Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      intFunctionLock = result.resText.Substring(11, 4)

      Dim boolFunctionLock As Boolean = False
      If intFunctionLock = 1 Then
        boolFunctionLock = True
      End If
      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_funclock(boolFunctionLock)

      pbLogWriter.writeDebug("getConnectedFusionSplicerAddInfo_t72m login=" + CStr(intLogin) + ",function_lock_sw=" + CStr(boolFunctionLock))

      Return True
    Catch ex As Exception
      pbLogWriter.writeError(ex)
      Return False
    End Try

  End Function
  ''' <summary>
  ''' 接続機種追加情報取得(T-502)
  ''' </summary>
  Private Function getConnectedFusionSplicerAddInfo_t502s() As Boolean
    ' Unlike the firmware-gated routine for is72CMinimal, this one always reads the menu bits and
    ' edit switch, from settings 121 and 119. Any failure returns False.
    Try
      Dim comServiceHelper As New clsComServiceHelper
      Dim result As com_service.clsCmdResInfo = Nothing

      ' login (0:モニター画面 1:コマンド操作画面)
      Dim intLogin As Integer = -1
      result = comServiceHelper.doCommand("MM53", Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      intLogin = result.resText.Substring(8, 1)

      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_login(intLogin)


      Dim menu As String
      ' SP00050 function_lock_sw
      ' SW装着有無。（0:なし 1:あり）
      ' 74:タッチパネル（機能制限）	0 Hex
      Dim intFunctionLock As Integer = -1
      menu = CStr(50).PadLeft(4, "0"c)

      result = comServiceHelper.doCommand("SP0" + menu, Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      intFunctionLock = result.resText.Substring(11, 4)

      Dim boolFunctionLock As Boolean = False
      If intFunctionLock = 1 Then
        boolFunctionLock = True
      End If
      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_funclock(boolFunctionLock)
      'SP00121 menu 追加
      menu = CStr(121).PadLeft(4, "0"c)
      Dim intMenu As Integer = -1
      result = comServiceHelper.doCommand("SP0" + menu, Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)
      ' Menu bits are decoded as above. Example: 6 (binary 110) gives False, True, True.
      intMenu = result.resText.Substring(11, 4)
      Dim boolMenu0 As Boolean = False
      Dim boolMenu1 As Boolean = False
      Dim boolMenu2 As Boolean = False
      boolMenu0 = (intMenu And 1) = 1 ' 0.0001
      boolMenu1 = (intMenu And 2) = 2 ' 0.0010
      boolMenu2 = (intMenu And 4) = 4 ' 0.0100
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_menu(boolMenu0, boolMenu1, boolMenu2)

      'SP00119 splice_heat_cond_no_user_edit_sw 追加
      menu = CStr(119).PadLeft(4, "0"c)
      Dim intSpliceHeatCondNoUserEdit As Integer = -1
      result = comServiceHelper.doCommand("SP0" + menu, Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)
      intSpliceHeatCondNoUserEdit = result.resText.Substring(11, 4)
      Dim boolSpliceHeatCondNoUserEdit As Boolean = False

      ' Same operator precedence as above: both the lock and a value of exactly 1 are needed.
      If boolFunctionLock And intSpliceHeatCondNoUserEdit = 1 Then								'要求：function_lock_sw = 1 and splice_heat_cond_no_user_edit_sw=1
        boolSpliceHeatCondNoUserEdit = True
      End If

      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_edtsw(boolSpliceHeatCondNoUserEdit)

      pbLogWriter.writeDebug("getConnectedFusionSplicerAddInfo_t502s login=" + CStr(intLogin) + ",function_lock_sw=" + CStr(boolFunctionLock) _
          + ",menu=" + CStr(boolMenu0) + "," + CStr(boolMenu1) + "," + CStr(boolMenu2) _
          + ",splice_heat_cond_no_user_edit_sw=" + CStr(boolSpliceHeatCondNoUserEdit))

      Return True
    Catch ex As Exception
      pbLogWriter.writeError(ex)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' 接続機種追加情報取得(Z-2C Plus)
  ''' </summary>
  Private Function getConnectedFusionSplicerAddInfo_z2cPlus() As Boolean
    ' Reads only the login value and the function lock, with the setting number built inline. Any
    ' failure is logged and returns False.
    Try
      Dim comServiceHelper As New clsComServiceHelper
      Dim result As com_service.clsCmdResInfo = Nothing

      ' login (0:モニター画面 1:コマンド操作画面)
      Dim intLogin As Integer = -1
      result = comServiceHelper.doCommand("MM53", Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      intLogin = result.resText.Substring(8, 1)

      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_login(intLogin)

      ' SP00050 function_lock_sw
      ' SW装着有無。（0:なし 1:あり）
      ' 74:タッチパネル（機能制限）	0 Hex
      Dim intFunctionLock As Integer = -1
      Dim menu As String = CStr(50).PadLeft(4, "0"c)

      result = comServiceHelper.doCommand("SP0" + menu, Nothing, Nothing, Nothing, Nothing, "0")
      checkSerialComResult(result)

      intFunctionLock = result.resText.Substring(11, 4)

      Dim boolFunctionLock As Boolean = False
      If intFunctionLock = 1 Then
        boolFunctionLock = True
      End If
      ' ログインの状態取得
      settingInfoAccessHelper.setConnectedFusionSplicerAddInfo_funclock(boolFunctionLock)

      pbLogWriter.writeDebug("getConnectedFusionSplicerAddInfo_z2cPlus login=" + CStr(intLogin) + ",function_lock_sw=" + CStr(boolFunctionLock))

      Return True
    Catch ex As Exception
      pbLogWriter.writeError(ex)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' 個体識別データのBIDが一覧と異なる場合、一覧のBIDに戻す(fail-safe)
  ''' </summary>
  ''' <param name="filePath">個体識別データファイルのパス</param>
  Private Function LoadIdentificationDataRecovery(ByVal filePath As String) As Boolean
    '【個体識別ID存在チェック】
    Dim defaultSidBidTable As Hashtable = LoadIdentificationDataMaintenanceData()

    ' ファイルの 271 バイト目から 16 バイト間隔で 12 文字が Serial なのでこれを使う。StartPos は 0 始まりなのに注意。
    Const SerialNoStartPos As Integer = 271
    ' Serial characters are taken one per 16-byte stride, at offsets 271, 287, 303 and on to 271 +
    ' 11 × 16 = 447, so the file must be at least 448 bytes long.
    Const SerialNoLength As Integer = 12
    Dim serialnoByte(SerialNoLength - 1) As Byte

    ' ファールセーフでバックアップから復旧したときに bid が返ってこないことがあるらしい
    ' ファイルの 240 バイトから 16 バイトが Bid なのでこれを使う。StartPos は 0 始まりなのに注意。
    Const BidStartPos As Integer = 240
    ' The BID is a contiguous 16-byte run at offsets 240 to 255.
    Const BidLength As Integer = 16
    Dim bidByte(BidLength - 1) As Byte
    Dim bid As String
    Dim serialno As String

    Dim resultValue As Boolean

    ' The whole file is read into memory with a single Read call. The stream is opened for
    ' read-write even though this first pass only reads.
    Using sw As New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.ReadWrite)
      Dim buffer As Byte() = New Byte(CInt(sw.Length - 1)) {}
      sw.Read(buffer, 0, buffer.Length)

      For i As Integer = 0 To SerialNoLength - 1
        serialnoByte(i) = buffer(SerialNoStartPos + (i * 16))
      Next

      ' Both fields are decoded with code page 932 before the table lookup. The table keys are
      ' 12-character serial strings and its values 16-character BIDs.
      serialno = System.Text.Encoding.GetEncoding(932).GetString(serialnoByte)

      For i As Integer = BidStartPos To (BidStartPos + BidLength) - 1
        bidByte(i - BidStartPos) = buffer(i)
      Next
      bid = System.Text.Encoding.GetEncoding(932).GetString(bidByte)

    End Using

    '【シリアルチェック】
    If defaultSidBidTable.ContainsKey(serialno) Then
      '【存在】
      '【SID/BID一致】
      If (bid = CStr(defaultSidBidTable(serialno))) Then
        '【戻し処理不要】
        resultValue = False
      Else
        '【SID/BID不一致】
        '【戻し処理要】
        '【戻し処理】
        '①Splicer.binファイルに保存して
        Dim correctBidByte() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(CStr(defaultSidBidTable(serialno)))
        ' Reached only when the serial number is in the table and its BID differs; an unknown
        ' serial or a matching BID returns False with the file untouched. Otherwise the table BID
        ' is encoded over offsets 240 to 255, every other byte stays as read, and the file is
        ' rewritten from position 0 at its original length.
        Using sw As New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.ReadWrite)
          Dim buffer As Byte() = New Byte(CInt(sw.Length - 1)) {}
          sw.Read(buffer, 0, buffer.Length)
          For i As Integer = BidStartPos To (BidStartPos + BidLength) - 1
            buffer(i) = correctBidByte(i - BidStartPos)
          Next
          sw.Position = 0
          sw.Write(buffer, 0, buffer.Length)
        End Using
        '②個体識別書き込みコマンドの発行
        comServiceHelper.doCommand("FT10", IO.Path.GetFileName(filePath), IO.Path.GetDirectoryName(filePath), Nothing, Nothing, "system_data")
        ' The corrected file has just been sent back to the device's system_data area with FT10,
        ' whose status is not checked. True tells loadIdentificationData to read the file again.
        pbLogWriter.writeDebug("FwUpdate : Splicer.bin")
        resultValue = True
      End If
    Else
      '【存在しない】
      '【戻し処理不要】
      resultValue = False
    End If

    Return resultValue
  End Function

  ''' <summary>
  ''' SN・BID一覧情報　テスト用(過去分)
  ''' 旧値 相違テスト用データ
  ''' </summary>
  Private Function LoadIdentificationDataMaintenanceData_old() As Hashtable
    ' Older SN/BID table, used only by snlogin_correct_table_test when the second test serial
    ' number is connected. Assigning through the indexer replaces the value of a key that is
    ' already present instead of throwing.
    Dim result As New Hashtable

    '---------------------------------------
    '★テーブルを定義
    result("724964428001") = "0000724964428001"
    result("724964480001") = "0000724964480001"
    result("724964480002") = "0000724964480002"
    result("724964480003") = "0000724964480003"

    result("724964037001") = "0000724964037001"
    result("724964037002") = "0000724964037002"
    result("724964037003") = "0000724964037003"
    result("724964037004") = "0000724964037004"
    result("724964037005") = "0000724964037005"
    result("724964037006") = "0000724964037006"
    result("724964037007") = "0000724964037007"

    '-----属性の順序と共通ファイルのBIDを整合する(８桁ずつ８つ)
    result("724323236014") = "0100000081100012"
    result("724323236015") = "0100000081100019"
    result("724323236016") = "0100000081100021"
    result("724323236017") = "0100000081100052"
    result("724323236018") = "0100000081100043"
    result("724323236019") = "0100000081100066"
    result("724323236020") = "0100000081100048"
    result("724323236021") = "0100000081100046"
    result("724323236023") = "0100000081100047"
    result("724323236024") = "0100000081100050"
    result("724323236025") = "0100000081100051"
    result("724323236026") = "0100000081100064"
    result("724323236027") = "0100000081100055"
    result("724323236028") = "0100000081100074"
    result("724323236030") = "0100000081100044"
    result("724323236032") = "0100000081100075"
    result("724323236033") = "0100000081100059"
    result("724323236035") = "0100000081100070"
    result("724323236036") = "0100000081100056"
    result("724323236037") = "0100000081100058"
    result("724323236038") = "0100000081100061"
    result("724323236039") = "0100000081100062"
    result("724323236040") = "0100000081100020"
    result("724323236041") = "0100000081100049"
    result("724323236042") = "0100000081100076"
    result("724323236043") = "0100000081100065"
    result("724323236044") = "0100000081100063"
    result("724323236045") = "0100000081100069"
    result("724323236046") = "0100000081100078"
    result("724323236048") = "0100000081100057"
    result("724323236049") = "0100000081100023"
    result("724323236050") = "0100000081100031"
    result("724323236051") = "0100000081100034"
    result("724323236052") = "0100000081100053"
    result("724323236053") = "0100000081100042"
    result("724323236054") = "0100000081100067"
    result("724323236055") = "0100000081100072"
    result("724323236056") = "0100000081100080"
    result("724323236058") = "0100000081100082"
    result("724323236059") = "0100000081100083"
    result("724323236061") = "0100000081100085"
    result("724323236062") = "0100000081100087"
    result("724323236063") = "0100000081100089"
    result("724323236064") = "0100000081100090"
    result("724323236065") = "0100000081100088"
    result("724323236066") = "0100000081100167"
    result("724323236068") = "0100000081100077"
    result("724323236070") = "0100000081100092"
    result("724323236071") = "0100000081100093"
    result("724323236072") = "0100000081100094"
    result("724323236073") = "0100000081100097"
    result("724323236075") = "0100000081100104"
    result("724323236076") = "0100000081100109"
    result("724323236077") = "0100000081100111"
    result("724323236078") = "0100000081100110"
    result("724323236079") = "0100000081100117"
    result("724323236080") = "0100000081100115"
    result("724323236081") = "0100000081100114"
    result("724323236082") = "0100000081100118"
    result("724323236083") = "0100000081100119"
    result("724323236084") = "0100000081100121"
    result("724323236085") = "0100000081100122"
    result("724323236086") = "0100000081100113"
    result("724323236087") = "0100000081100120"

    '----- h20.3', h20.5'
    result("724323237001") = "0100000081100128"
    result("724323237002") = "0100000081100181"
    result("724323237003") = "0100000081100014"
    result("724323237004") = "0100000081100025"
    result("724323237005") = "0100000081100060"
    result("724323237006") = "0100000081100016"
    result("724323237007") = "0100000081100125"
    result("724323237008") = "0100000081100028"
    result("724323237009") = "0100000081100054"
    result("724323237010") = "0100000081100032"
    result("724323237011") = "0100000081100011"
    result("724323237012") = "0100000081100073"
    result("724323237013") = "0100000081100026"
    result("724323237014") = "0100000081100187"
    result("724323237015") = "0100000081100190"
    result("724323237016") = "0100000081100197"
    result("724323237017") = "0100000081100200"
    result("724323237018") = "0100000081100199"
    result("724323237019") = "0100000081100201"
    result("724323237020") = "0100000081100204"
    result("724323237021") = "0100000081100202"
    result("724323237022") = "0100000081100203"
    result("724323237023") = "0100000081100205"
    result("724323237024") = "0100000081100206"
    result("724323237025") = "0100000081100170"
    result("724323237026") = "0100000081100013"
    result("724323237027") = "0100000081100209"
    result("724323237028") = "0100000081100210"
    result("724323237029") = "0100000081100212"
    result("724323237030") = "0100000081100215"
    result("724323237031") = "0100000081100216"
    result("724323237032") = "0100000081100217"
    result("724323237033") = "0100000081100218"
    result("724323237034") = "0100000081100219"
    result("724323237035") = "0100000081100220"
    result("724323237036") = "0100000081100221"
    result("724323237037") = "0100000081100222"
    result("724323237038") = "0100000081100223"
    result("724323237039") = "0100000081100224"
    result("724323237040") = "0100000081100225"
    result("724323237041") = "0100000081100226"
    result("724323237042") = "0100000081100227"
    result("724323237043") = "0100000081100228"
    result("724323237044") = "0100000081100229"
    result("724323237045") = "0100000081100230"
    result("724323237046") = "0100000081100208"
    result("724323237047") = "0100000081100211"
    result("724323237048") = "0100000081100214"

    '----- h20.3', h20.5'
    result("724323262001") = "0100000081100127"
    result("724323262002") = "0100000081100168"
    result("724323262003") = "0100000081100124"
    result("724323262004") = "0100000081100162"
    result("724323262005") = "0100000081100126"
    result("724323262006") = "0100000081100116"
    result("724323262007") = "0100000081100176"
    result("724323262008") = "0100000081100178"
    result("724323262009") = "0100000081100177"
    result("724323262010") = "0100000081100174"
    result("724323262011") = "0100000081100169"
    result("724323262012") = "0100000081100168"
    result("724323262013") = "0100000081100172"
    result("724323262014") = "0100000081100166"
    result("724323262015") = "0100000081100006"
    result("724323262016") = "0100000081100173"
    result("724323262017") = "0100000081100171"
    result("724323262018") = "0100000081100179"
    result("724323262019") = "0100000081100182"
    result("724323262020") = "0100000081100183"
    result("724323262021") = "0100000081100184"
    result("724323262022") = "0100000081100186"
    result("724323262023") = "0100000081100188"
    result("724323262024") = "0100000081100189"
    result("724323262025") = "0100000081100198"
    result("724323262026") = "0100000081100185"
    result("724323262027") = "0100000081100045"
    result("724323262028") = "0100000081100007"
    result("724323262029") = "0100000081100098"
    result("724323262030") = "0100000081100112"
    result("724323262031") = "0100000081100035"
    result("724323262032") = "0100000081100175"
    result("724323262033") = "0100000081100079"
    result("724323262034") = "0100000081100068"
    result("724323262035") = "0100000081100015"
    result("724323262036") = "0100000081100084"
    result("724323262037") = "0100000081100096"
    result("724323262038") = "0100000081100095"
    result("724323262039") = "0100000081100086"
    result("724323262040") = "0100000081100163"
    result("724323262041") = "0100000081100038"
    result("724323262042") = "0100000081100037"
    result("724323262043") = "0100000081100036"
    result("724323262044") = "0100000081100017"
    result("724323262045") = "0100000081100018"
    result("724323262046") = "0100000081100041"
    result("724323262047") = "0100000081100033"
    result("724323262048") = "0100000081100091"

    '-----Doc No.000_003　★必須　484行目から
    result("724323279001") = "0100000081100234"
    result("724323279002") = "0100000081100235"
    result("724323279003") = "0100000081100232"
    result("724323279004") = "0100000081100233"
    result("724323279005") = "0100000081100236"
    result("724323279006") = "0100000081100238"
    result("724323279007") = "0100000081100239"
    result("724323279008") = "0100000081100241"
    result("724323279009") = "0100000081100242"
    result("724323279010") = "0100000081100243"
    result("724323279011") = "0100000081100244"
    result("724323279012") = "0100000081100245"
    result("724323279013") = "0100000081100246"
    result("724323279014") = "0100000081100248"
    result("724323279015") = "0100000081100248"
    result("724323279016") = "0100000081100249"
    result("724323279017") = "0100000081100250"
    result("724323279018") = "0100000081100262"
    result("724323279019") = "0100000081100255"
    result("724323279020") = "0100000081100237"
    result("724323287001") = "0100000081100251"
    result("724323287002") = "0100000081100252"
    result("724323287003") = "0100000081100253"
    result("724323287004") = "0100000081100257"
    result("724323287005") = "0100000081100258"
    result("724323287006") = "0100000081100259"
    result("724323287007") = "0100000081100260"
    result("724323287008") = "0100000081100261"
    result("724323287009") = "0100000081100263"
    result("724323287010") = "0100000081100264"
    result("724323287011") = "0100000081100265"
    result("724323287012") = "0100000081100266"
    result("724323287013") = "0100000081100240"
    result("724323287014") = "0100000081100267"
    result("724323287015") = "0100000081100268"
    result("724323287016") = "0100000081100269"
    result("724323287017") = "0100000081100270"
    result("724323287018") = "0100000081100271"
    result("724323287019") = "0100000081100272"
    result("724323287020") = "0100000081100273"
    result("724323287021") = "0100000081100274"
    result("724323287022") = "0100000081100275"
    result("724323287023") = "0100000081100276"
    result("724323287024") = "0100000081100277"
    result("724323287025") = "0100000081100278"
    result("724323287026") = "0100000081100279"
    result("724323287027") = "0100000081100280"
    result("724323287028") = "0100000081100281"
    result("724323287029") = "0100000081100282"
    result("724323287030") = "0100000081100283"
    result("724323287031") = "0100000081100284"
    result("724323287032") = "0100000081100285"
    result("724323287033") = "0100000081100286"
    result("724323287034") = "0100000081100287"
    result("724323287035") = "0100000081100288"
    result("724323287036") = "0100000081100289"
    result("724323287037") = "0100000081100290"
    result("724323287038") = "0100000081100291"
    result("724323287039") = "0100000081100292"
    result("724323287040") = "0100000081100293"
    result("724323287041") = "0100000081100294"
    result("724323287042") = "0100000081100295"
    result("724323287043") = "0100000081100296"
    result("724323287044") = "0100000081100297"
    result("724323287045") = "0100000081100298"
    result("724323287046") = "0100000081100299"
    result("724323287047") = "0100000081100301"
    result("724323287048") = "0100000081100302"
    result("724323287049") = "0100000081100303"
    result("724323287050") = "0100000081100304"
    result("724323287051") = "0100000081100305"
    result("724323287052") = "0100000081100311"
    result("724323287053") = "0100000081100312"
    result("724323287054") = "0100000081100313"
    result("724323287055") = "0100000081100314"
    result("724323287056") = "0100000081100315"
    result("724323287057") = "0100000081100316"
    result("724323287058") = "0100000081100300"
    result("724323287059") = "0100000081100306"
    result("724323287060") = "0100000081100307"
    result("724323287061") = "0100000081100308"
    result("724323287062") = "0100000081100309"
    result("724323287063") = "0100000081100310"
    result("724323287064") = "0100000081100317"
    result("724323288001") = "0100000081100004"
    result("724323288002") = "0100000081100040"
    result("724323288003") = "0100000081100071"
    result("724323288004") = "0100000081100318"
    result("724323288005") = "0100000081100319"
    result("724323288006") = "0100000081100320"
    result("724323288007") = "0100000081100321"
    result("724323288008") = "0100000081100322"
    result("724323288009") = "0100000081100323"
    result("724323288010") = "0100000081100324"
    result("724323288011") = "0100000081100325"
    result("724323288012") = "0100000081100326"
    result("724323288013") = "0100000081100327"
    result("724323288014") = "0100000081100328"
    result("724323288015") = "0100000081100329"
    result("724323288016") = "0100000081100330"
    result("724323288017") = "0100000081100337"
    result("724323288018") = "0100000081100331"
    result("724323288019") = "0100000081100335"
    result("724323288020") = "0100000081100336"
    result("724323288021") = "0100000081100338"
    result("724323288022") = "0100000081100362"
    result("724323288023") = "0100000081100363"
    result("724323288024") = "0100000081100364"
    result("724323288025") = "0100000081100340"
    result("724323288026") = "0100000081100341"
    result("724323288027") = "0100000081100342"
    result("724323288028") = "0100000081100343"
    result("724323288029") = "0100000081100344"
    result("724323288030") = "0100000081100345"
    result("724323288031") = "0100000081100346"
    result("724323288032") = "0100000081100347"
    result("724323288033") = "0100000081100348"
    result("724323288034") = "0100000081100179"
    result("724323288035") = "0100000081100350"
    result("724323288036") = "0100000081100351"
    result("724323288037") = "0100000081100352"
    result("724323288038") = "0100000081100353"
    result("724323288039") = "0100000081100354"
    result("724323288040") = "0100000081100355"
    result("724323288041") = "0100000081100356"
    result("724323288042") = "0100000081100357"
    result("724323288043") = "0100000081100358"
    result("724323288044") = "0100000081100339"
    result("724323288045") = "0100000081100365"
    result("724323288046") = "0100000081100366"
    result("724323288047") = "0100000081100367"
    result("724323288048") = "0100000081100368"
    result("724323288049") = "0100000081100369"
    result("724323288050") = "0100000081100370"
    result("724323288051") = "0100000081100371"
    result("724323288052") = "0100000081100372"
    result("724323288053") = "0100000081100373"
    result("724323288054") = "0100000081100374"
    result("724323288055") = "0100000081100375"
    result("724323288056") = "0100000081100376"
    result("724323288057") = "0100000081100377"
    result("724323288058") = "0100000081100123"
    result("724323288059") = "0100000081100378"
    result("724323288060") = "0100000081100379"
    result("724323288061") = "0100000081100380"
    result("724323288062") = "0100000081100381"
    result("724323288063") = "0100000081100382"
    result("724323288064") = "0100000081100383"
    result("724323289001") = "0100000081100384"
    result("724323289002") = "0100000081100385"
    result("724323289003") = "0100000081100386"
    result("724323289004") = "0100000081100387"
    result("724323289005") = "0100000081100388"
    result("724323289006") = "0100000081100389"
    result("724323289007") = "0100000081100390"
    result("724323289008") = "0100000081100391"
    result("724323289009") = "0100000081100392"
    result("724323289010") = "0100000081100393"
    result("724323289011") = "0100000081100394"
    result("724323289012") = "0100000081100395"
    result("724323289013") = "0100000081100396"
    result("724323289014") = "0100000081100397"
    result("724323289015") = "0100000081100398"
    result("724323289016") = "0100000081100399"
    result("724323289017") = "0100000081100400"
    result("724323289018") = "0100000081100401"
    result("724323289019") = "0100000081100402"
    result("724323289020") = "0100000081100403"
    result("724323289021") = "0100000081100404"
    result("724323289022") = "0100000081100405"
    result("724323289023") = "0100000081100406"
    result("724323289024") = "0100000081100407"
    result("724323289025") = "0100000081100408"
    result("724323289026") = "0100000081200011"
    result("724323289027") = "0100000081200012"
    result("724323289028") = "0100000081200013"
    result("724323289029") = "0100000081200014"
    result("724323289030") = "0100000081200015"
    result("724323289031") = "0100000081200016"
    result("724323289032") = "0100000081100409"
    result("724323289033") = "0100000081200018"
    result("724323289034") = "0100000081200019"
    result("724323289035") = "0100000081200020"
    result("724323289036") = "0100000081200021"
    result("724323289037") = "0100000081200022"
    result("724323289038") = "0100000081200023"
    result("724323289039") = "0100000081200025"
    result("724323289040") = "0100000081100081"
    result("724323289041") = "0100000081200024"
    result("724323289042") = "0100000081200026"
    result("724323289043") = "0100000081200027"
    result("724323289044") = "0100000081200028"
    result("724323289045") = "0100000081200029"
    result("724323289046") = "0100000081200030"
    result("724323289047") = "0100000081200032"
    result("724323289048") = "0100000081200033"
    result("724323289049") = "0100000081200034"
    result("724323289050") = "0100000081200035"
    result("724323289051") = "0100000081200036"
    result("724323289052") = "0100000081200017"
    result("724323289053") = "0100000081200031"
    result("724323289054") = "0100000081200037"
    result("724323289055") = "0100000081200038"
    result("724323289056") = "0100000081200040"
    result("724323289057") = "0100000081200041"
    result("724323289058") = "0100000081200043"
    result("724323289059") = "0100000081200042"
    result("724323289060") = "0100000081200044"
    result("724323289061") = "0100000081200045"
    result("724323289062") = "0100000081200047"
    result("724323289063") = "0100000081200052"
    result("724323289064") = "0100000081200039"
    result("724323290001") = "0100000081200054"
    result("724323290002") = "0100000081200055"
    result("724323290003") = "0100000081200056"
    result("724323290004") = "0100000081200057"
    result("724323290005") = "0100000081200058"
    result("724323290006") = "0100000081200059"
    result("724323290007") = "0100000081200060"
    result("724323290008") = "0100000081200061"
    result("724323290009") = "0100000081200062"
    result("724323290010") = "0100000081200063"
    result("724323290011") = "0100000081200048"
    result("724323290012") = "0100000081200049"
    result("724323290013") = "0100000081200050"
    result("724323290014") = "0100000081200051"
    result("724323290015") = "0100000081200053"
    result("724323290016") = "0100000081200067"
    result("724323290017") = "0100000081200068"
    result("724323290018") = "0100000081200070"
    result("724323290019") = "0100000081200071"
    result("724323290020") = "0100000081200072"
    result("724323290021") = "0100000081200073"
    result("724323290022") = "0100000081200074"
    result("724323290023") = "0100000081200075"
    result("724323290024") = "0100000081200076"
    result("724323290025") = "0100000081200077"
    result("724323290026") = "0100000081200078"
    result("724323290027") = "0100000081200080"
    result("724323290028") = "0100000081200081"
    result("724323290029") = "0100000081200082"
    result("724323290030") = "0100000081200083"
    result("724323290031") = "0100000081200046"
    result("724323290032") = "0100000081200064"
    result("724323290033") = "0100000081200065"
    result("724323290034") = "0100000081200066"
    result("724323290035") = "0100000081200069"
    result("724323290036") = "0100000081200079"
    result("724323290037") = "0100000081200084"
    result("724323290038") = "0100000081200085"
    result("724323290039") = "0100000081200086"
    result("724323290040") = "0100000081200088"
    result("724323290041") = "0100000081200087"
    result("724323290042") = "0100000081200089"
    result("724323290043") = "0100000081200090"
    result("724323290044") = "0100000081200091"
    result("724323290045") = "0100000081200092"
    result("724323290046") = "0100000081200093"
    result("724323290047") = "0100000081200094"
    result("724323290048") = "0100000081200095"
    result("724323290049") = "0100000081200096"
    result("724323290050") = "0100000081200097"
    result("724323290051") = "0100000081200098"
    result("724323290052") = "0100000081200099"
    result("724323290053") = "0100000081200100"
    result("724323290054") = "0100000081200101"
    result("724323290055") = "0100000081200102"
    result("724323290056") = "0100000081200103"
    result("724323290057") = "0100000081200104"
    result("724323290058") = "0100000081200105"
    result("724323290059") = "0100000081200106"
    result("724323290060") = "0100000081200107"
    result("724323290061") = "0100000081200108"
    result("724323290062") = "0100000081200110"
    result("724323290063") = "0100000081200111"
    result("724323290064") = "0100000081200112"
    result("724323291001") = "0100000081200109"
    result("724323291002") = "0100000081200113"
    result("724323291003") = "0100000081200114"
    result("724323291004") = "0100000081200118"
    result("724323291005") = "0100000081200119"
    result("724323291006") = "0100000081200120"
    result("724323291007") = "0100000081200121"
    result("724323291008") = "0100000081200122"
    result("724323291009") = "0100000081200123"
    result("724323291010") = "0100000081200181"
    result("724323291011") = "0100000081200125"
    result("724323291012") = "0100000081200126"
    result("724323291013") = "0100000081200127"
    result("724323291014") = "0100000081200128"
    result("724323291015") = "0100000081200129"
    result("724323291016") = "0100000081200130"
    result("724323291017") = "0100000081200131"
    result("724323291018") = "0100000081200132"
    result("724323291019") = "0100000081200133"
    result("724323291020") = "0100000081200134"
    result("724323291021") = "0100000081200135"
    result("724323291022") = "0100000081200136"
    result("724323291023") = "0100000081200137"
    result("724323291024") = "0100000081200139"
    result("724323291025") = "0100000081200138"
    result("724323291026") = "0100000081200140"
    result("724323291027") = "0100000081200141"
    result("724323291028") = "0100000081200142"
    result("724323291029") = "0100000081200143"
    result("724323291030") = "0100000081200144"
    result("724323291031") = "0100000081200145"
    result("724323291032") = "0100000081200146"
    result("704323291033") = "0100000081200147"
    result("704323291034") = "0100000081200148"
    result("704323291035") = "0100000081200149"
    result("704323291036") = "0100000081200150"
    result("704323291037") = "0100000081200151"
    result("704323291038") = "0100000081200152"
    result("704323291039") = "0100000081200153"
    result("704323291040") = "0100000081200154"
    result("704323291041") = "0100000081200155"
    result("704323291042") = "0100000081200156"
    result("704323291043") = "0100000081200157"
    result("704323291044") = "0100000081200158"
    result("704323291045") = "0100000081200159"
    result("704323291046") = "0100000081200160"
    result("704323291047") = "0100000081200161"
    result("704323291048") = "0100000081200162"
    result("704323291049") = "0100000081200163"
    result("704323291050") = "0100000081200164"
    result("704323291051") = "0100000081200165"
    result("704323291052") = "0100000081200166"
    result("704323291053") = "0100000081200167"
    result("704323291054") = "0100000081200168"
    result("704323291055") = "0100000081200169"
    result("704323291056") = "0100000081200170"
    result("704323291057") = "0100000081200171"
    result("704323291058") = "0100000081200172"
    result("704323291059") = "0100000081200173"
    result("704323291060") = "0100000081200174"
    result("704323291061") = "0100000081200175"
    result("704323291062") = "0100000081200176"
    result("704323291063") = "0100000081200177"
    result("704323291064") = "0100000081200178"

    '-----------h20.3', h20.5'
    result("724323292001") = "0100000081200182"
    result("724323292002") = "0100000081200183"
    result("724323292003") = "0100000081200184"
    result("724323292004") = "0100000081200185"
    result("724323292005") = "0100000081200186"
    result("724323292006") = "0100000081200187"
    result("724323292007") = "0100000081200188"
    result("724323292008") = "0100000081200189"
    result("724323292009") = "0100000081200190"
    result("724323292010") = "0100000081200191"
    result("724323292011") = "0100000081200192"
    result("724323292012") = "0100000081200246"
    result("724323292013") = "0100000081200194"
    result("724323292014") = "0100000081200195"
    result("724323292015") = "0100000081200196"
    result("724323292016") = "0100000081200197"
    result("724323292017") = "0100000081200198"
    result("724323292018") = "0100000081200199"
    result("724323292019") = "0100000081200200"
    result("724323292020") = "0100000081200201"
    result("724323292021") = "0100000081200202"
    result("724323292022") = "0100000081200203"
    result("724323292023") = "0100000081200204"
    result("724323292024") = "0100000081200206"
    result("724323292025") = "0100000081200206"
    result("724323292026") = "0100000081200208"
    result("724323292027") = "0100000081200209"
    result("724323292028") = "0100000081200220"
    result("724323292029") = "0100000081200210"
    result("724323292030") = "0100000081200211"
    result("724323292031") = "0100000081200212"
    result("724323292032") = "0100000081200213"
    result("724323292033") = "0100000081200214"
    result("724323292034") = "0100000081200215"
    result("724323292035") = "0100000081200216"
    result("724323292036") = "0100000081200217"
    result("724323292037") = "0100000081200218"
    result("724323292038") = "0100000081200219"
    result("724323292039") = "0100000081200221"
    result("724323292040") = "0100000081200222"
    result("724323292041") = "0100000081200223"
    result("724323292042") = "0100000081200224"
    result("724323292043") = "0100000081200225"
    result("724323292044") = "0100000081200226"
    result("724323292045") = "0100000081200227"
    result("724323292046") = "0100000081200228"
    result("724323292047") = "0100000081200229"
    result("724323292048") = "0100000081200230"
    result("724323292049") = "0100000081200231"
    result("724323292050") = "0100000081200232"
    result("724323292051") = "0100000081200233"
    result("724323292052") = "0100000081200234"
    result("724323292053") = "0100000081200235"
    result("724323292054") = "0100000081200236"
    result("724323292055") = "0100000081200237"
    result("724323292056") = "0100000081200238"
    result("724323292057") = "0100000081200239"
    result("724323292058") = "0100000081200240"
    result("724323292059") = "0100000081200241"
    result("724323292060") = "0100000081200242"
    result("724323292061") = "0100000081200243"
    result("724323292062") = "0100000081200244"
    result("724323292063") = "0100000081200245"
    result("724323292064") = "0100000081100249"

    ' The table is built anew on each call, so a caller gets its own Hashtable and can change it
    ' without affecting later calls.
    Return result
  End Function

  ''' <summary>
  ''' SN・BID一覧情報　テスト用(SN・BID正順)
  ''' </summary>
  Private Function LoadIdentificationDataMaintenanceData() As Hashtable
    ' Current SN/BID table. LoadIdentificationDataRecovery reads it to decide whether a device BID
    ' must be rewritten, and snlogin_correct_table_test uses it by default. A serial number
    ' missing from it is never rewritten.
    Dim result As New Hashtable

    '---------------------------------------
    '★テーブルを定義
    '-----属性の順序と共通ファイルのBIDを整合する(８桁ずつ８つ)
    result("724323236014") = "9990000081100012"
    result("724323236015") = "0100000081100019"
    result("724323236016") = "0100000081100021"
    result("724323236017") = "0100000081100052"
    result("724323236018") = "0100000081100043"
    result("724323236019") = "0100000081100066"
    result("724323236020") = "0100000081100048"
    result("724323236021") = "0100000081100046"
    result("724323236023") = "0100000081100047"
    result("724323236024") = "0100000081100050"
    result("724323236025") = "0100000081100051"
    result("724323236026") = "0100000081100064"
    result("724323236027") = "0100000081100055"
    result("724323236028") = "0100000081100074"
    result("724323236030") = "0100000081100044"
    result("724323236032") = "0100000081100075"
    result("724323236033") = "0100000081100059"
    result("724323236035") = "0100000081100070"
    result("724323236036") = "0100000081100056"
    result("724323236037") = "0100000081100058"
    result("724323236038") = "0100000081100061"
    result("724323236039") = "0100000081100062"
    result("724323236040") = "0100000081100020"
    result("724323236041") = "0100000081100049"
    result("724323236042") = "0100000081100076"
    result("724323236043") = "0100000081100065"
    result("724323236044") = "0100000081100063"
    result("724323236045") = "0100000081100069"
    result("724323236046") = "0100000081100078"
    result("724323236048") = "0100000081100057"
    result("724323236049") = "0100000081100023"
    result("724323236050") = "0100000081100031"
    result("724323236051") = "0100000081100034"
    result("724323236052") = "0100000081100053"
    result("724323236053") = "0100000081100042"
    result("724323236054") = "0100000081100067"
    result("724323236055") = "0100000081100072"
    result("724323236056") = "0100000081100080"
    result("724323236058") = "0100000081100082"
    result("724323236059") = "0100000081100083"
    result("724323236061") = "0100000081100085"
    result("724323236062") = "0100000081100087"
    result("724323236063") = "0100000081100089"
    result("724323236064") = "0100000081100090"
    result("724323236065") = "0100000081100088"
    result("724323236066") = "0100000081100167"
    result("724323236068") = "0100000081100077"
    result("724323236070") = "0100000081100092"
    result("724323236071") = "0100000081100093"
    result("724323236072") = "0100000081100094"
    result("724323236073") = "0100000081100097"
    result("724323236075") = "0100000081100104"
    result("724323236076") = "0100000081100109"
    result("724323236077") = "0100000081100111"
    result("724323236078") = "0100000081100110"
    result("724323236079") = "0100000081100117"
    result("724323236080") = "0100000081100115"
    result("724323236081") = "0100000081100114"
    result("724323236082") = "0100000081100118"
    result("724323236083") = "0100000081100119"
    result("724323236084") = "0100000081100121"
    result("724323236085") = "0100000081100122"
    result("724323236086") = "0100000081100113"
    result("724323236087") = "0100000081100120"

    '----- h20.3', h20.5'
    result("724323237001") = "0100000081100127"
    result("724323237002") = "0100000081100165"
    result("724323237003") = "0100000081100124"
    result("724323237004") = "0100000081100162"
    result("724323237005") = "0100000081100126"
    result("724323237006") = "0100000081100116"
    result("724323237007") = "0100000081100176"
    result("724323237008") = "0100000081100178"
    result("724323237009") = "0100000081100177"
    result("724323237010") = "0100000081100174"
    result("724323237011") = "0100000081100169"
    result("724323237012") = "0100000081100168"
    result("724323237013") = "0100000081100172"
    result("724323237014") = "0100000081100166"
    result("724323237015") = "0100000081100006"
    result("724323237016") = "0100000081100173"
    result("724323237017") = "0100000081100171"
    result("724323237018") = "0100000081100179"
    result("724323237019") = "0100000081100182"
    result("724323237020") = "0100000081100183"
    result("724323237021") = "0100000081100184"
    result("724323237022") = "0100000081100186"
    result("724323237023") = "0100000081100188"
    result("724323237024") = "0100000081100189"
    result("724323237025") = "0100000081100198"
    result("724323237026") = "0100000081100185"
    result("724323237027") = "0100000081100045"
    result("724323237028") = "0100000081100007"
    result("724323237029") = "0100000081100098"
    result("724323237030") = "0100000081100112"
    result("724323237031") = "0100000081100035"
    result("724323237032") = "0100000081100175"
    result("724323237033") = "0100000081100079"
    result("724323237034") = "0100000081100068"
    result("724323237035") = "0100000081100015"
    result("724323237036") = "0100000081100084"
    result("724323237037") = "0100000081100096"
    result("724323237038") = "0100000000000000"
    result("724323237039") = "0100000081100086"
    result("724323237040") = "0100000081100163"
    result("724323237041") = "0100000081100038"
    result("724323237042") = "0100000081100037"
    result("724323237043") = "0100000081100036"
    result("724323237044") = "0100000081100017"
    result("724323237045") = "0100000081100018"
    result("724323237046") = "0100000081100041"
    result("724323237047") = "0100000081100033"
    result("724323237048") = "0100000081100091"

    '----- h20.3', h20.5'
    result("724323262001") = "0100000081100128"
    result("724323262002") = "0100000081100181"
    result("724323262003") = "0100000081100014"
    result("724323262004") = "0100000081100025"
    result("724323262005") = "0100000081100060"
    result("724323262006") = "0100000081100016"
    result("724323262007") = "0100000081100125"
    result("724323262008") = "0100000081100028"
    result("724323262009") = "0100000081100054"
    result("724323262010") = "0100000081100032"
    result("724323262011") = "0100000081100011"
    result("724323262012") = "0100000081100073"
    result("724323262013") = "0100000081100026"
    result("724323262014") = "0100000081100187"
    result("724323262015") = "0100000081100190"
    result("724323262016") = "0100000081100197"
    result("724323262017") = "0100000081100200"
    result("724323262018") = "0100000081100199"
    result("724323262019") = "0100000081100201"
    result("724323262020") = "0100000081100204"
    result("724323262021") = "0100000081100202"
    result("724323262022") = "0100000081100203"
    result("724323262023") = "0100000081100205"
    result("724323262024") = "0100000081100206"
    result("724323262025") = "0100000081100170"
    result("724323262026") = "0100000081100013"
    result("724323262027") = "0100000081100209"
    result("724323262028") = "0100000081100210"
    result("724323262029") = "0100000081100212"
    result("724323262030") = "0100000081100215"
    result("724323262031") = "0100000081100216"
    result("724323262032") = "0100000081100217"
    result("724323262033") = "0100000081100218"
    result("724323262034") = "0100000081100219"
    result("724323262035") = "0100000081100220"
    result("724323262036") = "0100000081100221"
    result("724323262037") = "0100000081100222"
    result("724323262038") = "0100000081100223"
    result("724323262039") = "0100000081100224"
    result("724323262040") = "0100000081100225"
    result("724323262041") = "0100000081100226"
    result("724323262042") = "0100000081100227"
    result("724323262043") = "0100000081100228"
    result("724323262044") = "0100000081100229"
    result("724323262045") = "0100000081100230"
    result("724323262046") = "0100000081100208"
    result("724323262047") = "0100000081100211"
    result("724323262048") = "0100000081100214"

    '-----Doc No.000_003　★必須　355付近から
    result("724323279001") = "0100000081100234"
    result("724323279002") = "0100000081100235"
    result("724323279003") = "0100000081100232"
    result("724323279004") = "0100000081100233"
    result("724323279005") = "0100000081100236"
    result("724323279006") = "0100000081100238"
    result("724323279007") = "0100000081100239"
    result("724323279008") = "0100000081100241"
    result("724323279009") = "0100000081100242"
    result("724323279010") = "0100000081100243"
    result("724323279011") = "0100000081100244"
    result("724323279012") = "0100000081100245"
    result("724323279013") = "0100000081100246"
    result("724323279014") = "0100000081100247"
    result("724323279015") = "0100000081100248"
    result("724323279016") = "0100000081100249"
    result("724323279017") = "0100000081100250"
    result("724323279018") = "0100000081100262"
    result("724323279019") = "0100000081100255"
    result("724323279020") = "0100000081100237"
    result("724323287001") = "0100000081100251"
    result("724323287002") = "0100000081100252"
    result("724323287003") = "0100000081100253"
    result("724323287004") = "0100000081100257"
    result("724323287005") = "0100000081100258"
    result("724323287006") = "0100000081100259"
    result("724323287007") = "0100000081100260"
    result("724323287008") = "0100000081100261"
    result("724323287009") = "0100000081100263"
    result("724323287010") = "0100000081100264"
    result("724323287011") = "0100000081100265"
    result("724323287012") = "0100000081100266"
    result("724323287013") = "0100000081100240"
    result("724323287014") = "0100000081100267"
    result("724323287015") = "0100000081100268"
    result("724323287016") = "0100000081100269"
    result("724323287017") = "0100000081100270"
    result("724323287018") = "0100000081100271"
    result("724323287019") = "0100000081100272"
    result("724323287020") = "0100000081100273"
    result("724323287021") = "0100000081100274"
    result("724323287022") = "0100000081100275"
    result("724323287023") = "0100000081100276"
    result("724323287024") = "0100000081100277"
    result("724323287025") = "0100000081100278"
    result("724323287026") = "0100000081100279"
    result("724323287027") = "0100000081100280"
    result("724323287028") = "0100000081100281"
    result("724323287029") = "0100000081100282"
    result("724323287030") = "0100000081100283"
    result("724323287031") = "0100000081100284"
    result("724323287032") = "0100000081100285"
    result("724323287033") = "0100000081100286"
    result("724323287034") = "0100000081100287"
    result("724323287035") = "0100000081100288"
    result("724323287036") = "0100000081100289"
    result("724323287037") = "0100000081100290"
    result("724323287038") = "0100000081100291"
    result("724323287039") = "0100000081100292"
    result("724323287040") = "0100000081100293"
    result("724323287041") = "0100000081100294"
    result("724323287042") = "0100000081100295"
    result("724323287043") = "0100000081100296"
    result("724323287044") = "0100000081100297"
    result("724323287045") = "0100000081100298"
    result("724323287046") = "0100000081100299"
    result("724323287047") = "0100000081100301"
    result("724323287048") = "0100000081100302"
    result("724323287049") = "0100000081100303"
    result("724323287050") = "0100000081100304"
    result("724323287051") = "0100000081100305"
    result("724323287052") = "0100000081100311"
    result("724323287053") = "0100000081100312"
    result("724323287054") = "0100000081100313"
    result("724323287055") = "0100000081100314"
    result("724323287056") = "0100000081100315"
    result("724323287057") = "0100000081100316"
    result("724323287058") = "0100000081100300"
    result("724323287059") = "0100000081100306"
    result("724323287060") = "0100000081100307"
    result("724323287061") = "0100000081100308"
    result("724323287062") = "0100000081100309"
    result("724323287063") = "0100000081100310"
    result("724323287064") = "0100000081100317"
    result("724323288001") = "0100000081100004"
    result("724323288002") = "0100000081100040"
    result("724323288003") = "0100000081100071"
    result("724323288004") = "0100000081100318"
    result("724323288005") = "0100000081100319"
    result("724323288006") = "0100000081100320"
    result("724323288007") = "0100000081100321"
    result("724323288008") = "0100000081100322"
    result("724323288009") = "0100000081100323"
    result("724323288010") = "0100000081100324"
    result("724323288011") = "0100000081100325"
    result("724323288012") = "0100000081100326"
    result("724323288013") = "0100000081100327"
    result("724323288014") = "0100000081100328"
    result("724323288015") = "0100000081100329"
    result("724323288016") = "0100000081100330"
    result("724323288017") = "0100000081100337"
    result("724323288018") = "0100000081100331"
    result("724323288019") = "0100000081100335"
    result("724323288020") = "0100000081100336"
    result("724323288021") = "0100000081100338"
    result("724323288022") = "0100000081100362"
    result("724323288023") = "0100000081100363"
    result("724323288024") = "0100000081100364"
    result("724323288025") = "0100000081100340"
    result("724323288026") = "0100000081100341"
    result("724323288027") = "0100000081100342"
    result("724323288028") = "0100000081100343"
    result("724323288029") = "0100000081100344"
    result("724323288030") = "0100000081100345"
    result("724323288031") = "0100000081100346"
    result("724323288032") = "0100000081100347"
    result("724323288033") = "0100000081100348"
    result("724323288034") = "0100000081200179"
    result("724323288035") = "0100000081100350"
    result("724323288036") = "0100000081100351"
    result("724323288037") = "0100000081100352"
    result("724323288038") = "0100000081100353"
    result("724323288039") = "0100000081100354"
    result("724323288040") = "0100000081100355"
    result("724323288041") = "0100000081100356"
    result("724323288042") = "0100000081100357"
    result("724323288043") = "0100000081100358"
    result("724323288044") = "0100000081100339"
    result("724323288045") = "0100000081100365"
    result("724323288046") = "0100000081100366"
    result("724323288047") = "0100000081100367"
    result("724323288048") = "0100000081100368"
    result("724323288049") = "0100000081100369"
    result("724323288050") = "0100000081100370"
    result("724323288051") = "0100000081100371"
    result("724323288052") = "0100000081100372"
    result("724323288053") = "0100000081100373"
    result("724323288054") = "0100000000000000"
    result("724323288055") = "0100000081100375"
    result("724323288056") = "0100000081100376"
    result("724323288057") = "0100000081100377"
    result("724323288058") = "0100000081100123"
    result("724323288059") = "0100000081100378"
    result("724323288060") = "0100000081100379"
    result("724323288061") = "0100000081100380"
    result("724323288062") = "0100000081100381"
    result("724323288063") = "0100000081100382"
    result("724323288064") = "0100000081100383"
    result("724323289001") = "0100000081100384"
    result("724323289002") = "0100000081100385"
    result("724323289003") = "0100000081100386"
    result("724323289004") = "0100000081100387"
    result("724323289005") = "0100000081100388"
    result("724323289006") = "0100000081100389"
    result("724323289007") = "0100000081100390"
    result("724323289008") = "0100000081100391"
    result("724323289009") = "0100000081100392"
    result("724323289010") = "0100000081100393"
    result("724323289011") = "0100000081100394"
    result("724323289012") = "0100000081100395"
    result("724323289013") = "0100000081100396"
    result("724323289014") = "0100000081100397"
    result("724323289015") = "0100000081100398"
    result("724323289016") = "0100000081100399"
    result("724323289017") = "0100000081100400"
    result("724323289018") = "0100000081100401"
    result("724323289019") = "0100000081100402"
    result("724323289020") = "0100000081100403"
    result("724323289021") = "0100000081100404"
    result("724323289022") = "0100000081100405"
    result("724323289023") = "0100000081100406"
    result("724323289024") = "0100000081100407"
    result("724323289025") = "0100000081100408"
    result("724323289026") = "0100000081200011"
    result("724323289027") = "0100000081200012"
    result("724323289028") = "0100000081200013"
    result("724323289029") = "0100000081200014"
    result("724323289030") = "0100000081200015"
    result("724323289031") = "0100000081200016"
    result("724323289032") = "0100000081100409"
    result("724323289033") = "0100000081100018"
    result("724323289034") = "0100000081200019"
    result("724323289035") = "0100000081200020"
    result("724323289036") = "0100000081200021"
    result("724323289037") = "0100000081200022"
    result("724323289038") = "0100000081200023"
    result("724323289039") = "0100000081200025"
    result("724323289040") = "0100000081100081"
    result("724323289041") = "0100000081200024"
    result("724323289042") = "0100000081200026"
    result("724323289043") = "0100000081200027"
    result("724323289044") = "0100000081200028"
    result("724323289045") = "0100000081200029"
    result("724323289046") = "0100000081200030"
    result("724323289047") = "0100000081200032"
    result("724323289048") = "0100000081200033"
    result("724323289049") = "0100000081200034"
    result("724323289050") = "0100000081200035"
    result("724323289051") = "0100000081200036"
    result("724323289052") = "0100000081200017"
    result("724323289053") = "0100000081200031"
    result("724323289054") = "0100000081200037"
    result("724323289055") = "0100000081200038"
    result("724323289056") = "0100000081200040"
    result("724323289057") = "0100000081200041"
    result("724323289058") = "0100000081200043"
    result("724323289059") = "0100000081200042"
    result("724323289060") = "0100000081200044"
    result("724323289061") = "0100000081200045"
    result("724323289062") = "0100000081200047"
    result("724323289063") = "0100000081200052"
    result("724323289064") = "0100000081200039"
    result("724323290001") = "0100000081200054"
    result("724323290002") = "0100000081200055"
    result("724323290003") = "0100000081200056"
    result("724323290004") = "0100000081200057"
    result("724323290005") = "0100000081200058"
    result("724323290006") = "0100000081200059"
    result("724323290007") = "0100000081200060"
    result("724323290008") = "0100000081200061"
    result("724323290009") = "0100000081200062"
    result("724323290010") = "0100000081200063"
    result("724323290011") = "0100000081200048"
    result("724323290012") = "0100000081200049"
    result("724323290013") = "0100000081200050"
    result("724323290014") = "0100000081200051"
    result("724323290015") = "0100000081200053"
    result("724323290016") = "0100000081200067"
    result("724323290017") = "0100000081200068"
    result("724323290018") = "0100000081200070"
    result("724323290019") = "0100000081200071"
    result("724323290020") = "0100000081200072"
    result("724323290021") = "0100000081200073"
    result("724323290022") = "0100000081200074"
    result("724323290023") = "0100000081200075"
    result("724323290024") = "0100000081200076"
    result("724323290025") = "0100000081200077"
    result("724323290026") = "0100000081200078"
    result("724323290027") = "0100000081200080"
    result("724323290028") = "0100000081200081"
    result("724323290029") = "0100000081200082"
    result("724323290030") = "0100000081200083"
    result("724323290031") = "0100000081200046"
    result("724323290032") = "0100000081200064"
    result("724323290033") = "0100000081200065"
    result("724323290034") = "0100000081200066"
    result("724323290035") = "0100000081200069"
    result("724323290036") = "0100000081200079"
    result("724323290037") = "0100000081200084"
    result("724323290038") = "0100000081200085"
    result("724323290039") = "0100000081200086"
    result("724323290040") = "0100000081200088"
    result("724323290041") = "0100000081200087"
    result("724323290042") = "0100000081200089"
    result("724323290043") = "0100000081200090"
    result("724323290044") = "0100000081200091"
    result("724323290045") = "0100000081200092"
    result("724323290046") = "0100000081200093"
    result("724323290047") = "0100000081200094"
    result("724323290048") = "0100000081200095"
    result("724323290049") = "0100000081200096"
    result("724323290050") = "0100000081200097"
    result("724323290051") = "0100000081200098"
    result("724323290052") = "0100000081200099"
    result("724323290053") = "0100000081200100"
    result("724323290054") = "0100000081200101"
    result("724323290055") = "0100000081200102"
    result("724323290056") = "0100000081200103"
    result("724323290057") = "0100000081200104"
    result("724323290058") = "0100000081200105"
    result("724323290059") = "0100000081200106"
    result("724323290060") = "0100000081200107"
    result("724323290061") = "0100000081200108"
    result("724323290062") = "0100000081200110"
    result("724323290063") = "0100000081200111"
    result("724323290064") = "0100000081200112"
    result("724323291001") = "0100000081200109"
    result("724323291002") = "0100000081200113"
    result("724323291003") = "0100000081200114"
    result("724323291004") = "0100000081200118"
    result("724323291005") = "0100000081200119"
    result("724323291006") = "0100000081200120"
    result("724323291007") = "0100000081200121"
    result("724323291008") = "0100000081200122"
    result("724323291009") = "0100000081200123"
    result("724323291010") = "0100000081200181"
    result("724323291011") = "0100000081200125"
    result("724323291012") = "0100000081200126"
    result("724323291013") = "0100000081200127"
    result("724323291014") = "0100000081200128"
    result("724323291015") = "0100000081200129"
    result("724323291016") = "0100000081200130"
    result("724323291017") = "0100000081200131"
    result("724323291018") = "0100000081200132"
    result("724323291019") = "0100000081200133"
    result("724323291020") = "0100000081200134"
    result("724323291021") = "0100000081200135"
    result("724323291022") = "0100000081200136"
    result("724323291023") = "0100000081200137"
    result("724323291024") = "0100000081200139"
    result("724323291025") = "0100000081200138"
    result("724323291026") = "0100000081200140"
    result("724323291027") = "0100000081200141"
    result("724323291028") = "0100000081200142"
    result("724323291029") = "0100000081200143"
    result("724323291030") = "0100000081200144"
    result("724323291031") = "0100000081200145"
    result("724323291032") = "0100000081200146"
    result("724323291033") = "0100000081200147"
    result("724323291034") = "0100000081200148"
    result("724323291035") = "0100000081200149"
    result("724323291036") = "0100000081200150"
    result("724323291037") = "0100000081200151"
    result("724323291038") = "0100000081200152"
    result("724323291039") = "0100000081200153"
    result("724323291040") = "0100000081200154"
    result("724323291041") = "0100000081200155"
    result("724323291042") = "0100000081200156"
    result("724323291043") = "0100000081200157"
    result("724323291044") = "0100000081200158"
    result("724323291045") = "0100000081200159"
    result("724323291046") = "0100000081200160"
    result("724323291047") = "0100000081200161"
    result("724323291048") = "0100000081200162"
    result("724323291049") = "0100000081200163"
    result("724323291050") = "0100000081200164"
    result("724323291051") = "0100000081200165"
    result("724323291052") = "0100000081200166"
    result("724323291053") = "0100000081200167"
    result("724323291054") = "0100000081200168"
    result("724323291055") = "0100000081200169"
    result("724323291056") = "0100000081200170"
    result("724323291057") = "0100000081200171"
    result("724323291058") = "0100000081200172"
    result("724323291059") = "0100000081200173"
    result("724323291060") = "0100000081200174"
    result("724323291061") = "0100000081200175"
    result("724323291062") = "0100000081200176"
    result("724323291063") = "0100000081200177"
    result("724323291064") = "0100000081200178"

    '-----------h20.3', h20.5'
    result("724323292001") = "0100000081200182"
    result("724323292002") = "0100000081200183"
    result("724323292003") = "0100000081200184"
    result("724323292004") = "0100000081200185"
    result("724323292005") = "0100000081200186"
    result("724323292006") = "0100000081200187"
    result("724323292007") = "0100000081200188"
    result("724323292008") = "0100000081200189"
    result("724323292009") = "0100000081200190"
    result("724323292010") = "0100000081200191"
    result("724323292011") = "0100000081200192"
    result("724323292012") = "0100000081200246"
    result("724323292013") = "0100000008120194"
    result("724323292014") = "0100000081200195"
    result("724323292015") = "0100000081200196"
    result("724323292016") = "0100000081200197"
    result("724323292017") = "0100000081200198"
    result("724323292018") = "0100000081200199"
    result("724323292019") = "0100000081200200"
    result("724323292020") = "0100000081200201"
    result("724323292021") = "0100000081200202"
    result("724323292022") = "0100000081200203"
    result("724323292023") = "0100000081200204"
    result("724323292024") = "0100000081200205"
    result("724323292025") = "0100000081200206"
    result("724323292026") = "0100000081200208"
    result("724323292027") = "0100000081200209"
    result("724323292028") = "0100000081200220"
    result("724323292029") = "0100000081200210"
    result("724323292030") = "0100000081200211"
    result("724323292031") = "0100000081200212"
    result("724323292032") = "0100000081200213"
    result("724323292033") = "0100000081200214"
    result("724323292034") = "0100000081200215"
    result("724323292035") = "0100000081200216"
    result("724323292036") = "0100000081200217"
    result("724323292037") = "0100000081200218"
    result("724323292038") = "0100000081200219"
    result("724323292039") = "0100000081200221"
    result("724323292040") = "0100000081200221"
    result("724323292041") = "0100000081200223"
    result("724323292042") = "0100000081200224"
    result("724323292043") = "0100000081200225"
    result("724323292044") = "0100000081200226"
    result("724323292045") = "0100000081200227"
    result("724323292046") = "0100000081200228"
    result("724323292047") = "0100000081200229"
    result("724323292048") = "0100000081200230"
    result("724323292049") = "0100000081200231"
    result("724323292050") = "0100000081200232"
    result("724323292051") = "0100000081200233"
    result("724323292052") = "0100000081200234"
    result("724323292053") = "0100000081200235"
    result("724323292054") = "0100000081200236"
    result("724323292055") = "0100000081200237"
    result("724323292056") = "0100000081200238"
    result("724323292057") = "0100000081200239"
    result("724323292058") = "0100000081200240"
    result("724323292059") = "0100000081200241"
    result("724323292060") = "0100000081200242"
    result("724323292061") = "0100000081200243"
    result("724323292062") = "0100000081200244"
    result("724323292063") = "0100000081200245"
    result("724323292064") = "0100000081100349"

    '-----Doc No.000_003　★必須　926行目から
    ' №１
    result("724964037001") = "0000724964037001"
    result("724964037002") = "0000724964037002"
    result("724964037003") = "0000724964037003"
    result("724964037004") = "0000724964037004"
    result("724964037005") = "0000724964037005"
    result("724964037006") = "0000724964037006"
    result("724964037007") = "0000724964037007"

    '-----Doc No.000_003　★必須　917行目から
    ' №2
    result("724964428001") = "0000724964428001"

    '-----Doc No.000_003　★必須　926行目から
    ' №3
    result("724964480001") = "0000724964480001"
    result("724964480002") = "0000724964480002"
    result("724964480003") = "0000724964480003"

    ' Returned fresh on each call, like the older table, so recovery and the login test never
    ' share one instance.
    Return result
  End Function

  ''' <summary>
  ''' エラーコード変換テーブル テスト用
  ''' </summary>
  Private Function LoadErrCodeTestData() As List(Of String)
    ' Four runs of codes, in this order: unpadded -1 to 9999, then the four-digit, two-digit and
    ' three-digit padded forms. The list holds 10,001 + 10,001 + 101 + 1,001 = 21,104 strings, and
    ' some values repeat where two forms coincide, for example "1000" in both the unpadded and
    ' four-digit runs.
    Dim result As New List(Of String)

    ' [3]設計番号判定
    For i As Integer = -1 To 9999
      ' The Integer is added to a List(Of String) by implicit conversion, so 5 becomes "5" and -1
      ' becomes "-1".
      result.Add(i)
    Next


    ' [6]エラー変換　4桁
    For i As Integer = -1 To 9999
      ' D4 pads with zeros after the sign: 5 gives "0005" and -1 gives "-0001".
      result.Add(String.Format("{0:D4}", i))
    Next

    ' [6]エラー変換　2桁
    For i As Integer = -1 To 99
      ' Two-digit run: 5 gives "05", while values of 10 and above are unchanged.
      result.Add(String.Format("{0:D2}", i))
    Next

    ' [6]エラー変換　3桁
    For i As Integer = -1 To 999
      result.Add(String.Format("{0:D3}", i))
    Next

    Return result
  End Function

  ''' <summary>シリアル通信結果の確認
  ''' </summary>
  ''' <param name="result"></param>
  Private Sub checkSerialComResult(ByVal result As com_service.clsCmdResInfo)
    ' Maps the command status to an exception: 0 passes, 1 is file not found, 2 busy, 3 an I/O
    ' error, 7 a timeout, and any other value a generic serial error. Callers rely on the throw,
    ' not on a return value, to stop their command sequence.
    If result.result = 0 Then
      '成功した場合
    ElseIf result.result = 2 Then
      '他のプロセスとの排他処理に失敗した場合
      Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY)
    ElseIf result.result = 3 Then
      'シリアル通信時にエラーが発生した場合
      Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_IO_ERROR)
    ElseIf result.result = 7 Then
      'シリアル通信処理でタイムアウトが発生した場合
      Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_TIMEOUT)
    ElseIf result.result = 1 Then
      '処理対象のファイルが存在しない場合
      Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM_FILE_NOT_FOUND)
    Else
      ' Covers every status not listed above, for example 4 or -1.
      Throw New clsMainteAppException(My.Resources.COMMON_MSG_ERR_SERIAL_COM)
    End If
  End Sub

End Class
