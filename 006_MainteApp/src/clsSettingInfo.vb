' Holds one process-wide object with the maintenance application's shared settings and state,
' split into nested holder classes: fixed tables and defaults, the connected splicer's details,
' its per-connection flags, application status, proxy settings and serial-port settings. The
' single instance comes from the shared field initializer, whose private constructor first creates
' all six holders and then fills four lookup tables in a fixed order: response number to file
' name, listed type codes, type code to type name, and command to timeout. All four steps sit
' inside one Try whose Catch does nothing. Callers reach everything through getInstance and the
' properties, which return live references, so a change made through one caller is seen by every
' other.
Option Strict On

Imports System.IO.Ports
Imports Ionic.Zip

''' <summary>
''' 設定情報クラス
''' </summary>
''' <remarks></remarks>
Public Class clsSettingInfo

#Region "メンバー変数"
    ''' <summary>インスタンス</summary>
    Private Shared _singleton As New clsSettingInfo()
    ''' <summary>メンテアプリ固定情報</summary>
    Private _fixedMainteAppInfo As clsFixedMainteAppInfo
    ''' <summary>接続中の融着機の情報</summary>
    Private _connectedFusionSplicerInfo As clsConnectedFusionSplicerInfo
    ''' <summary>接続中の融着機の更新情報</summary>
    Private _connectedFusionSplicerAddInfo As clsConnectedFusionSplicerAddInfo
    ''' <summary>メンテアプリステータス</summary>
    Private _mainteAppStatusInfo As clsMainteAppStatusInfo
    ''' <summary>プロキシサーバ情報</summary>
    Private _proxyInfo As clsProxyInfo
    ''' <summary>シリアル通信設定情報</summary>
    Private _serialComSettingInfo As clsSerialComSettingInfo
#End Region

#Region "プロパティ"
    ''' <summary>メンテアプリ固定情報</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property fixedMainteAppInfo As clsFixedMainteAppInfo
        Get
            ' Returns the same holder on every call until the setter replaces it. The private
            ' set-up methods below reach their tables through this property, so it must be
            ' non-null by the time they run.
            Return _fixedMainteAppInfo
        End Get
        Set(ByVal value As clsFixedMainteAppInfo)
            ' Replaces the whole holder, and the replacement does not get the tables the
            ' constructor filled, because the set-up methods are private and only the constructor
            ' calls them. For example, after assigning New clsFixedMainteAppInfo, receiveFileInfo
            ' is empty and a lookup of "FT01001" returns Nothing.
            _fixedMainteAppInfo = value
        End Set
    End Property

    ''' <summary>接続中の融着機の情報</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property connectedFusionSplicerInfo As clsConnectedFusionSplicerInfo
        Get
            ' The one holder for the splicer currently attached. It keeps no history, so reading
            ' it after a different splicer is attached gives only the newer values.
            Return _connectedFusionSplicerInfo
        End Get
        Set(ByVal value As clsConnectedFusionSplicerInfo)
            ' Assigning a fresh instance resets serial number, BID, firmware version, type and
            ' table count to their initial values in one step.
            _connectedFusionSplicerInfo = value
        End Set
    End Property

    ''' <summary>接続中の融着機の更新情報</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property connectedFusionSplicerAddInfo As clsConnectedFusionSplicerAddInfo
        Get
            ' Per-connection flags read from this holder. Its defaults are login 1, function lock
            ' off, all three panel-menu switches on and the heat-condition edit switch off.
            Return _connectedFusionSplicerAddInfo
        End Get
        Set(ByVal value As clsConnectedFusionSplicerAddInfo)
            ' A new instance put here brings all six flags back to the defaults listed on the
            ' getter, whatever the previous splicer had set.
            _connectedFusionSplicerAddInfo = value
        End Set
    End Property

    ''' <summary>メンテアプリステータス</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property mainteAppStatusInfo As clsMainteAppStatusInfo
        Get
            ' Application-wide status that is kept separate from the connected splicer, so
            ' swapping connectedFusionSplicerInfo leaves these values unchanged.
            Return _mainteAppStatusInfo
        End Get
        Set(ByVal value As clsMainteAppStatusInfo)
            ' Replacing the holder resets every status value, including latestFirmwareVersion,
            ' which returns to its placeholder text.
            _mainteAppStatusInfo = value
        End Set
    End Property

    ''' <summary>プロキシサーバ情報</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property proxyInfo As clsProxyInfo
        Get
            ' Proxy settings as four independent values. Nothing in this class checks that they
            ' agree with each other.
            Return _proxyInfo
        End Get
        Set(ByVal value As clsProxyInfo)
            ' A replacement holder starts with proxyEnabled False and empty URI, ID and password.
            _proxyInfo = value
        End Set
    End Property

    ''' <summary>シリアル通信設定情報</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property serialComSettingInfo As clsSerialComSettingInfo
        Get
            ' Serial-port settings, with defaults set by the nested class's field initializers.
            Return _serialComSettingInfo
        End Get
        Set(ByVal value As clsSerialComSettingInfo)
            ' A new holder brings back every serial default, including the 57600 baud rate and
            ' both buffer sizes.
            _serialComSettingInfo = value
        End Set
    End Property

#End Region

#Region "構築・破棄"
    ''' <summary>コンストラクタ</summary>
    ''' <remarks></remarks>
    Private Sub New()
        ' The holders must exist before the set-up calls below, because each of those calls
        ' reaches its table through fixedMainteAppInfo. If these assignments came after the Try,
        ' the first With block would dereference Nothing, the resulting NullReferenceException
        ' would be swallowed, and every table would stay empty.
        _fixedMainteAppInfo = New clsFixedMainteAppInfo
        ' Each holder starts with the values from its own field initializers. The constructor
        ' overrides none of them and only adds entries to the fixed tables.
        _connectedFusionSplicerInfo = New clsConnectedFusionSplicerInfo
        _connectedFusionSplicerAddInfo = New clsConnectedFusionSplicerAddInfo
        _mainteAppStatusInfo = New clsMainteAppStatusInfo
        _proxyInfo = New clsProxyInfo
        _serialComSettingInfo = New clsSerialComSettingInfo

        ' A single Try covers all four steps, so the first exception ends the sequence. For
        ' example, adding a key twice in setReceiveFileInfo makes StringDictionary.Add throw
        ' ArgumentException. setSupportFusionSplicerType, setFusionSplicerTypeNameMaster and
        ' setCommandTimeoutInfo then never run, yet construction still completes and getInstance
        ' returns an object whose three later tables are empty. The four steps do not read each
        ' other's tables, so their order only decides which steps are skipped after a failure.
        Try
            '担当番号と受信ファイル名の対応を設定する
            setReceiveFileInfo()
            'サポートする融着機機種リストを初期化
            setSupportFusionSplicerType()
            '融着機機種コードと融着機機種名のマスタを設定
            setFusionSplicerTypeNameMaster()
            'コマンド毎のタイムアウト時間を設定
            setCommandTimeoutInfo()
        Catch e As Exception

        End Try
    End Sub

    ''' <summary>clsSettingInfoインスタンス取得関数</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getInstance() As clsSettingInfo
        ' Hands back the object created by the Shared field initializer. The runtime runs that
        ' initializer once, before the field is first read, and the field is never reassigned, so
        ' every call returns the same reference.
        Return _singleton
    End Function

#End Region

#Region "非公開関数"
    ''' <summary>
    ''' 受信ファイルと担当番号の対応を設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setReceiveFileInfo()
        ' Fills the response-number-to-file-name table. StringDictionary stores keys in lowercase,
        ' so "ft01001" and "FT01001" find the same entry. Add throws on a key that already exists,
        ' so each key can appear only once, and a second run of this method would fail on its
        ' first line. Values may repeat.
        With fixedMainteAppInfo
            ' Looking up a key that is not listed gets Nothing from the StringDictionary indexer
            ' rather than an exception, so callers must handle a missing file name.
            .receiveFileInfo.Add("FT01001", "APP.bin ")
            .receiveFileInfo.Add("FT01002", "UBL.bin")
            .receiveFileInfo.Add("FT01003", "FONT.bin ")
            .receiveFileInfo.Add("FT01004", "SystemData.bin")
            .receiveFileInfo.Add("FT01005", "FactoryData.bin ")
            .receiveFileInfo.Add("FT01006", "LanguageData.bin")
            .receiveFileInfo.Add("FT01007", "Splicer.bin")
            ' The same file name is also stored under FT01400. Two different keys may share a
            ' value, and that does not trip the duplicate-key check.
            .receiveFileInfo.Add("FT01010", "splicedata.bin")
            .receiveFileInfo.Add("FT01011", "sensor.bin")
            .receiveFileInfo.Add("FT01012", "spliceerrlog.bin")
            .receiveFileInfo.Add("FT01013", "deviceerrlog.bin")
            ' Three CSV and binary names sit in the same table as the other files. The table only
            ' maps a key to a name and does not record the file's format.
            .receiveFileInfo.Add("FT01014", "spliceprogram.csv")      '20130424.Add
            .receiveFileInfo.Add("FT01015", "spliceprogramPlus.csv")  '20130424.Add
            .receiveFileInfo.Add("FT01016", "splicedataPlus.bin")     '20130424.Add
            ' FT01201 to FT01203 give Splicer1.alvaria to Splicer3.alvaria; the last digit of the key is
            ' the number in the name.
            .receiveFileInfo.Add("FT01201", "Splicer1.alvaria")
            .receiveFileInfo.Add("FT01202", "Splicer2.alvaria")
            .receiveFileInfo.Add("FT01203", "Splicer3.alvaria")
            ' FT01301 to FT01306 map, in order, to the letters A, L, H, V, F and S in
            ' Inspect?.bin. The later image entries reuse this letter order.
            .receiveFileInfo.Add("FT01301", "InspectA.bin")
            .receiveFileInfo.Add("FT01302", "InspectL.bin")
            .receiveFileInfo.Add("FT01303", "InspectH.bin")
            .receiveFileInfo.Add("FT01304", "InspectV.bin")
            .receiveFileInfo.Add("FT01305", "InspectF.bin")
            .receiveFileInfo.Add("FT01306", "InspectS.bin")
            ' Keys FT013ln follow one pattern: l from 1 to 6 picks the letter in the same order as
            ' the .bin entries above, and n from 1 to 8 is the image number. Worked example:
            ' FT01325 has l = 2, which gives L, and n = 5, so it maps to InspectL5.bmp. Keys whose
            ' last digit is 0 or 9, such as FT01310 or FT01339, are not listed and return Nothing.
            .receiveFileInfo.Add("FT01311", "InspectA1.bmp")
            .receiveFileInfo.Add("FT01312", "InspectA2.bmp")
            .receiveFileInfo.Add("FT01313", "InspectA3.bmp")
            .receiveFileInfo.Add("FT01314", "InspectA4.bmp")
            .receiveFileInfo.Add("FT01315", "InspectA5.bmp")
            .receiveFileInfo.Add("FT01316", "InspectA6.bmp")
            .receiveFileInfo.Add("FT01317", "InspectA7.bmp")
            .receiveFileInfo.Add("FT01318", "InspectA8.bmp")
            .receiveFileInfo.Add("FT01321", "InspectL1.bmp")
            .receiveFileInfo.Add("FT01322", "InspectL2.bmp")
            .receiveFileInfo.Add("FT01323", "InspectL3.bmp")
            .receiveFileInfo.Add("FT01324", "InspectL4.bmp")
            .receiveFileInfo.Add("FT01325", "InspectL5.bmp")
            .receiveFileInfo.Add("FT01326", "InspectL6.bmp")
            .receiveFileInfo.Add("FT01327", "InspectL7.bmp")
            .receiveFileInfo.Add("FT01328", "InspectL8.bmp")
            .receiveFileInfo.Add("FT01331", "InspectH1.bmp")
            .receiveFileInfo.Add("FT01332", "InspectH2.bmp")
            .receiveFileInfo.Add("FT01333", "InspectH3.bmp")
            .receiveFileInfo.Add("FT01334", "InspectH4.bmp")
            .receiveFileInfo.Add("FT01335", "InspectH5.bmp")
            .receiveFileInfo.Add("FT01336", "InspectH6.bmp")
            .receiveFileInfo.Add("FT01337", "InspectH7.bmp")
            .receiveFileInfo.Add("FT01338", "InspectH8.bmp")
            .receiveFileInfo.Add("FT01341", "InspectV1.bmp")
            .receiveFileInfo.Add("FT01342", "InspectV2.bmp")
            .receiveFileInfo.Add("FT01343", "InspectV3.bmp")
            .receiveFileInfo.Add("FT01344", "InspectV4.bmp")
            .receiveFileInfo.Add("FT01345", "InspectV5.bmp")
            .receiveFileInfo.Add("FT01346", "InspectV6.bmp")
            .receiveFileInfo.Add("FT01347", "InspectV7.bmp")
            .receiveFileInfo.Add("FT01348", "InspectV8.bmp")
            .receiveFileInfo.Add("FT01351", "InspectF1.bmp")
            .receiveFileInfo.Add("FT01352", "InspectF2.bmp")
            .receiveFileInfo.Add("FT01353", "InspectF3.bmp")
            .receiveFileInfo.Add("FT01354", "InspectF4.bmp")
            .receiveFileInfo.Add("FT01355", "InspectF5.bmp")
            .receiveFileInfo.Add("FT01356", "InspectF6.bmp")
            .receiveFileInfo.Add("FT01357", "InspectF7.bmp")
            .receiveFileInfo.Add("FT01358", "InspectF8.bmp")
            .receiveFileInfo.Add("FT01361", "InspectS1.bmp")
            .receiveFileInfo.Add("FT01362", "InspectS2.bmp")
            .receiveFileInfo.Add("FT01363", "InspectS3.bmp")
            .receiveFileInfo.Add("FT01364", "InspectS4.bmp")
            .receiveFileInfo.Add("FT01365", "InspectS5.bmp")
            .receiveFileInfo.Add("FT01366", "InspectS6.bmp")
            .receiveFileInfo.Add("FT01367", "InspectS7.bmp")
            .receiveFileInfo.Add("FT01368", "InspectS8.bmp")
            ' Shares its file name with FT01010. A caller that writes received data under the
            ' mapped name would put both responses into the same file name.
            .receiveFileInfo.Add("FT01400", "splicedata.bin")
            '画面ソフトキー指定を追加
            .receiveFileInfo.Add("FT01501", "501.jpg")
            .receiveFileInfo.Add("FT01502", "502.jpg")
            .receiveFileInfo.Add("FT01503", "503.jpg")
            .receiveFileInfo.Add("FT01504", "504.jpg")
            .receiveFileInfo.Add("FT01505", "505.jpg")
            .receiveFileInfo.Add("FT01506", "506.jpg")
            .receiveFileInfo.Add("FT01507", "507.jpg")
            .receiveFileInfo.Add("FT01508", "508.jpg")
            .receiveFileInfo.Add("FT01509", "509.jpg")
            .receiveFileInfo.Add("FT01510", "510.jpg")
            .receiveFileInfo.Add("FT01511", "511.jpg")
            .receiveFileInfo.Add("FT01512", "512.jpg")
            .receiveFileInfo.Add("FT01513", "513.jpg")
            .receiveFileInfo.Add("FT01514", "514.jpg")
            .receiveFileInfo.Add("FT01515", "515.jpg")
            .receiveFileInfo.Add("FT01516", "516.jpg")
            .receiveFileInfo.Add("FT01517", "517.jpg")
            .receiveFileInfo.Add("FT01518", "518.jpg")
            .receiveFileInfo.Add("FT01519", "519.jpg")
            .receiveFileInfo.Add("FT01520", "520.jpg")
            .receiveFileInfo.Add("FT01521", "521.jpg")
            .receiveFileInfo.Add("FT01522", "522.jpg")
            .receiveFileInfo.Add("FT01523", "523.jpg")
            .receiveFileInfo.Add("FT01524", "524.jpg")
            .receiveFileInfo.Add("FT01525", "525.jpg")
            .receiveFileInfo.Add("FT01526", "526.jpg")
            .receiveFileInfo.Add("FT01527", "527.jpg")
            .receiveFileInfo.Add("FT01528", "528.jpg")
            .receiveFileInfo.Add("FT01529", "529.jpg")
            .receiveFileInfo.Add("FT01530", "530.jpg")
            .receiveFileInfo.Add("FT01531", "531.jpg")
            .receiveFileInfo.Add("FT01532", "532.jpg")
            .receiveFileInfo.Add("FT01533", "533.jpg")
            .receiveFileInfo.Add("FT01534", "534.jpg")
            .receiveFileInfo.Add("FT01535", "535.jpg")
            .receiveFileInfo.Add("FT01536", "536.jpg")
            .receiveFileInfo.Add("FT01537", "537.jpg")
            .receiveFileInfo.Add("FT01538", "538.jpg")
            .receiveFileInfo.Add("FT01539", "539.jpg")
            .receiveFileInfo.Add("FT01540", "540.jpg")
            .receiveFileInfo.Add("FT01541", "541.jpg")
            .receiveFileInfo.Add("FT01542", "542.jpg")
            .receiveFileInfo.Add("FT01543", "543.jpg")
            .receiveFileInfo.Add("FT01544", "544.jpg")
            .receiveFileInfo.Add("FT01545", "545.jpg")
            .receiveFileInfo.Add("FT01546", "546.jpg")
            .receiveFileInfo.Add("FT01547", "547.jpg")
            .receiveFileInfo.Add("FT01548", "548.jpg")
            .receiveFileInfo.Add("FT01549", "549.jpg")
            .receiveFileInfo.Add("FT01550", "550.jpg")
            .receiveFileInfo.Add("FT01551", "551.jpg")
            .receiveFileInfo.Add("FT01552", "552.jpg")
            .receiveFileInfo.Add("FT01553", "553.jpg")
            .receiveFileInfo.Add("FT01554", "554.jpg")
            .receiveFileInfo.Add("FT01555", "555.jpg")
            .receiveFileInfo.Add("FT01556", "556.jpg")
            .receiveFileInfo.Add("FT01557", "557.jpg")
            .receiveFileInfo.Add("FT01558", "558.jpg")
            .receiveFileInfo.Add("FT01559", "559.jpg")
            .receiveFileInfo.Add("FT01560", "560.jpg")
            .receiveFileInfo.Add("FT01561", "561.jpg")
            .receiveFileInfo.Add("FT01562", "562.jpg")
            .receiveFileInfo.Add("FT01563", "563.jpg")
            .receiveFileInfo.Add("FT01564", "564.jpg")

            '15/09/14 Ver.600
            'CA6+の２桁目0 (#217の対応まで)対応
            'I/F仕様書 第1.80版の 3.34自動検査データ検索応答(FT110)応答パラメータの担当番号を受信する
            .receiveFileInfo.Add("FT110InspectA1.bmp", "InspectA1.bmp")
            '15/09/14 Ver.600
        End With
    End Sub

    ''' <summary>
    ''' 融着機機種コードと融着機機種名のマスタを設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setFusionSplicerTypeNameMaster()

        '20171012 変更*************************************************
        '旧バージョンからのアップ対応

        With fixedMainteAppInfo
            ' Fills the type-code-to-name table. Keys are two characters: digits 00 to 99 with
            ' gaps, plus codes beginning with A. Several codes share one name; for example 24, 58,
            ' 65 and A1 all give the same text, so the table cannot be used to go from a name back
            ' to a single code. Because keys are stored lowercase, "al" and "AL" reach the same
            ' entry.
            .fusionSplicerTypeNameMaster.Add("00", "TYPE-Q101-CA")
            .fusionSplicerTypeNameMaster.Add("01", "TYPE-Q101-DA")
            .fusionSplicerTypeNameMaster.Add("02", "TYPE-Q101-VS")
            .fusionSplicerTypeNameMaster.Add("03", "TYPE-Q101-VU")
            .fusionSplicerTypeNameMaster.Add("04", "TYPE-Q101-M4")
            .fusionSplicerTypeNameMaster.Add("05", "TYPE-Q101-M12")
            .fusionSplicerTypeNameMaster.Add("06", "TYPE-QH201e-VS")
            .fusionSplicerTypeNameMaster.Add("08", "TYPE-QH201e-M4")
            ' Code 09 and code 32 map to the same name. The code, not the name, tells them apart.
            .fusionSplicerTypeNameMaster.Add("09", "TYPE-71C")
            .fusionSplicerTypeNameMaster.Add("10", "CA6")
            .fusionSplicerTypeNameMaster.Add("11", "TYPE-71VS")
            .fusionSplicerTypeNameMaster.Add("13", "TYPE-71M4")
            .fusionSplicerTypeNameMaster.Add("14", "TYPE-71M8")
            .fusionSplicerTypeNameMaster.Add("15", "TYPE-71M12")
            .fusionSplicerTypeNameMaster.Add("16", "TYPE-201VS")
            .fusionSplicerTypeNameMaster.Add("18", "TYPE-201M4")
            .fusionSplicerTypeNameMaster.Add("19", "TYPE-81C")
            .fusionSplicerTypeNameMaster.Add("20", "TYPE-81M12")
            .fusionSplicerTypeNameMaster.Add("21", "TYPE-100S")
            .fusionSplicerTypeNameMaster.Add("24", "Z1C")
            .fusionSplicerTypeNameMaster.Add("26", "TYPE-71C-01")
            .fusionSplicerTypeNameMaster.Add("27", "TYPE-71C-BT")
            .fusionSplicerTypeNameMaster.Add("28", "TYPE-71C-01DTAG")
            .fusionSplicerTypeNameMaster.Add("29", "TYPE-71VSD")
            .fusionSplicerTypeNameMaster.Add("30", "TYPE-71M4D")
            .fusionSplicerTypeNameMaster.Add("31", "TYPE-71M8D")
            ' Codes 38 and 16 also resolve to one shared name, as do 36 and 18. Code that matches
            ' on the returned name would treat those pairs as one model.
            .fusionSplicerTypeNameMaster.Add("32", "TYPE-71C")
            .fusionSplicerTypeNameMaster.Add("34", "TYPE-201M4D")
            .fusionSplicerTypeNameMaster.Add("35", "TYPE-201VSD")
            .fusionSplicerTypeNameMaster.Add("36", "TYPE-201M4")
            .fusionSplicerTypeNameMaster.Add("38", "TYPE-201VS")
            .fusionSplicerTypeNameMaster.Add("39", "TYPE-Q101-CA+")
            .fusionSplicerTypeNameMaster.Add("42", "TYPE-71C+")
            .fusionSplicerTypeNameMaster.Add("43", "TYPE-71C-BT")
            .fusionSplicerTypeNameMaster.Add("44", "TYPE-71C+")
            .fusionSplicerTypeNameMaster.Add("45", "TYPE-71C-01")
            .fusionSplicerTypeNameMaster.Add("46", "TYPE-71C-01DTAG")
            .fusionSplicerTypeNameMaster.Add("55", "TYPE-81C")
            .fusionSplicerTypeNameMaster.Add("58", "Z1C")
            .fusionSplicerTypeNameMaster.Add("59", "TYPE-201e-VS")
            .fusionSplicerTypeNameMaster.Add("60", "TYPE-201e-M4")
            .fusionSplicerTypeNameMaster.Add("61", "TYPE-201e-M4")
            .fusionSplicerTypeNameMaster.Add("62", "TYPE-201e-VSD")
            .fusionSplicerTypeNameMaster.Add("63", "TYPE-201e-M4D")
            .fusionSplicerTypeNameMaster.Add("64", "TYPE-100Se")
            .fusionSplicerTypeNameMaster.Add("65", "Z1C")
            ' Code 56 is added out of numeric order. StringDictionary is hash-based, so the order
            ' in which entries are added has no effect on lookups.
            .fusionSplicerTypeNameMaster.Add("56", "TYPE-81C-FA")
            .fusionSplicerTypeNameMaster.Add("67", "TYPE-Q101-VS+")
            .fusionSplicerTypeNameMaster.Add("68", "T-55")
            .fusionSplicerTypeNameMaster.Add("69", "T-600C")
            .fusionSplicerTypeNameMaster.Add("70", "T-400S+")
            .fusionSplicerTypeNameMaster.Add("72", "T-400S")
            .fusionSplicerTypeNameMaster.Add("73", "TYPE-Q102-CA")
            .fusionSplicerTypeNameMaster.Add("74", "TYPE-72C")
            .fusionSplicerTypeNameMaster.Add("75", "TYPE-72C-BT")
            .fusionSplicerTypeNameMaster.Add("76", "TYPE-72C-01")
            .fusionSplicerTypeNameMaster.Add("77", "TYPE-82C")
            .fusionSplicerTypeNameMaster.Add("78", "TYPE-82C-FA")
            .fusionSplicerTypeNameMaster.Add("81", "T-600CS")
            .fusionSplicerTypeNameMaster.Add("84", "Z2C")
            .fusionSplicerTypeNameMaster.Add("85", "T-56")
            .fusionSplicerTypeNameMaster.Add("86", "T-601C")
            .fusionSplicerTypeNameMaster.Add("87", "TYPE-Q102-VS")
            .fusionSplicerTypeNameMaster.Add("89", "T-57")
            .fusionSplicerTypeNameMaster.Add("90", "T-601CS")
            .fusionSplicerTypeNameMaster.Add("88", "T-400S")
            .fusionSplicerTypeNameMaster.Add("91", "TYPE-82C-FA")
            .fusionSplicerTypeNameMaster.Add("92", "TYPE-82C")
            .fusionSplicerTypeNameMaster.Add("41", "TYPE-Q102-M12")
            .fusionSplicerTypeNameMaster.Add("49", "TYPE-72M4")
            .fusionSplicerTypeNameMaster.Add("50", "TYPE-72M12")
            .fusionSplicerTypeNameMaster.Add("51", "TYPE-72M12")
            .fusionSplicerTypeNameMaster.Add("53", "TYPE-72M4D")
            .fusionSplicerTypeNameMaster.Add("54", "TYPE-72M12D")
            .fusionSplicerTypeNameMaster.Add("57", "TYPE-82M12")
            .fusionSplicerTypeNameMaster.Add("93", "T-72M12-200")
            .fusionSplicerTypeNameMaster.Add("94", "T-Q102-M12-200") 'Change 12.11.01
            .fusionSplicerTypeNameMaster.Add("95", "T-72M16-200")
            .fusionSplicerTypeNameMaster.Add("96", "T-Q102-M16-200 ")
            .fusionSplicerTypeNameMaster.Add("98", "T-81SE")
            '2014.11.25 変更/追加 文字長５文字 --- START
            .fusionSplicerTypeNameMaster.Add("99", "T-601CST")
            '2014.11.25 変更/追加 文字長５文字 --- END

            .fusionSplicerTypeNameMaster.Add("07", "TYPE-201+M4")
            ' This later group of codes (07, 12, 17, 33, 40, 52, 22, 23, 25, 47, 48, 66) fills
            ' gaps left by the numeric run above. Codes 07 and 17 share a name, and so do 12 and
            ' 33.
            .fusionSplicerTypeNameMaster.Add("12", "TYPE-201+VS")
            .fusionSplicerTypeNameMaster.Add("17", "TYPE-201+M4")
            .fusionSplicerTypeNameMaster.Add("33", "TYPE-201+VS")
            .fusionSplicerTypeNameMaster.Add("40", "TYPE-201+M4D")
            .fusionSplicerTypeNameMaster.Add("52", "TYPE-201+VSD")
            .fusionSplicerTypeNameMaster.Add("22", "TYPE-Q102-CA+")
            .fusionSplicerTypeNameMaster.Add("23", "TYPE-72C+")
            .fusionSplicerTypeNameMaster.Add("25", "TYPE-82C+") 'Change 12.11.01
            .fusionSplicerTypeNameMaster.Add("47", "TYPE-72C+ MJ301")
            .fusionSplicerTypeNameMaster.Add("48", "TYPE-72C-01+")
            .fusionSplicerTypeNameMaster.Add("66", "TYPE-201e-VS")
            '2013.12.13 追加
            .fusionSplicerTypeNameMaster.Add("A0", "T-502S")
            ' Between the A-prefixed keys, A3, AB, AG, AI, AO, AQ, AS, AU and AV are never added,
            ' so looking them up gives Nothing. The codes 82 and 83 are also only added here,
            ' which is still legal because no earlier line used them.
            .fusionSplicerTypeNameMaster.Add("82", "TYPE-800FA")
            .fusionSplicerTypeNameMaster.Add("83", "T-Q102-CA+CS")
            .fusionSplicerTypeNameMaster.Add("A1", "Z1C")
            '2014.4.9 追加
            .fusionSplicerTypeNameMaster.Add("A2", "TYPE-Q502S")
            '2014.6.18 追加
            .fusionSplicerTypeNameMaster.Add("A4", "Z2C")
            .fusionSplicerTypeNameMaster.Add("A5", "T-56+")
            .fusionSplicerTypeNameMaster.Add("A6", "T-601C+")
            .fusionSplicerTypeNameMaster.Add("A7", "TYPE-Q102-VS+")
            .fusionSplicerTypeNameMaster.Add("A8", "T-57C+")
            .fusionSplicerTypeNameMaster.Add("A9", "T-601CS+")
            .fusionSplicerTypeNameMaster.Add("AA", "T-81SE+")
            '2015/03/20 追加 CA6+ & S1V & S1V Ultra対応 --- START
            .fusionSplicerTypeNameMaster.Add("AC", "T-402S")
            .fusionSplicerTypeNameMaster.Add("AD", "T-57C-02+")
            .fusionSplicerTypeNameMaster.Add("AE", "T-601CST+")
            .fusionSplicerTypeNameMaster.Add("AF", "T-701CST+")
            .fusionSplicerTypeNameMaster.Add("AL", "CA6+")
            .fusionSplicerTypeNameMaster.Add("AM", "S1V")
            .fusionSplicerTypeNameMaster.Add("AN", "S1V Ultra") '2015.05.23 追加 S1V Ultra対応
            '2015/03/20 追加 CA6+ & S1V & S1V Ultra対応 --- END
            '2015.06.06 追加 T-72C+対応
            .fusionSplicerTypeNameMaster.Add("AP", "TYPE-72C-01+ MJ301")
            '2016.07.05 追加 Q102-M+,72M+,82M+対応
            .fusionSplicerTypeNameMaster.Add("AH", "TYPE-Q102-M+")
            .fusionSplicerTypeNameMaster.Add("AJ", "TYPE-72M+")
            .fusionSplicerTypeNameMaster.Add("AK", "TYPE-82M+")
            '2016/06/06 T-601CSM+/T-801CSM+/T-82M12-T対応を追加 START
            .fusionSplicerTypeNameMaster.Add("AR", "T-601CSM+")
            .fusionSplicerTypeNameMaster.Add("AT", "T-801CSM+")
            .fusionSplicerTypeNameMaster.Add("AW", "TYPE-82M12-T")
            '2016/06/06 T-601CSM+/T-801CSM+/T-82M12-T対応を追加 END

            '2018/04/23 追加 QFI第2版対応
            .fusionSplicerTypeNameMaster.Add("AX", "Qwik-Fuse Installer 2")
        End With

    End Sub

    ''' <summary>
    ''' 時コマンド毎のタイムアウト時間設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setCommandTimeoutInfo()
        With fixedMainteAppInfo
            ' Fills the command-to-timeout table. Dictionary(Of String, Integer) uses ordinal,
            ' case-sensitive keys, so "mm630" is not found. Its indexer throws
            ' KeyNotFoundException for an absent key, while TryGetValue returns False. Matching is
            ' on the exact string: "AA1010001" would not pick up the entry for "AA101000".
            ' Commands not listed get no entry here.
            .commandTimeoutInfo.Add("MM630", 300000)
            .commandTimeoutInfo.Add("AA02", 300000)
            ' AA101000, AA101002 and SPLASH share the value 180000, which is three times the 60000
            ' given to AF1, the smallest value in the table.
            .commandTimeoutInfo.Add("AA101000", 180000)
            .commandTimeoutInfo.Add("AA101002", 180000)
            .commandTimeoutInfo.Add("AF1", 60000)
            ' PU00000 has the largest value, 500000, which is 50 times the holder's default
            ' resetCommandTimeout of 10000.
            .commandTimeoutInfo.Add("PU00000", 500000)
            ' MM540 and MM541 are separate keys with equal values. Changing one leaves the other
            ' as it is.
            .commandTimeoutInfo.Add("MM540", 150000)
            .commandTimeoutInfo.Add("MM541", 150000)
            .commandTimeoutInfo.Add("SPLASH", 180000)         '20130523.Add
        End With

    End Sub

    ''' <summary>
    ''' 融着機毎に軸合わせの調心確認に対応しているかを一覧で設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setSupportFusionSplicerType()
        With fixedMainteAppInfo
            ' Builds the list of type codes with a plain List(Of String). The list keeps insertion
            ' order, allows duplicates and uses case-sensitive comparison for Contains, so "al" is
            ' not found even though a StringDictionary lookup of "al" would succeed. Every code
            ' added here is also a key in fusionSplicerTypeNameMaster, and 01 is the only key of
            ' that table left out of this list.
            .supportFusionSplicerType.Add("00")     ' < Q101-CA
            .supportFusionSplicerType.Add("02")     ' < Q101-VS Latest
            .supportFusionSplicerType.Add("03")     ' < Q101-VU
            .supportFusionSplicerType.Add("04")     ' < Q101-M4 ?
            .supportFusionSplicerType.Add("05")     ' < Q101-M12
            ' The text after each code is only a remark. The list stores the two-character code
            ' and nothing else, so any version limit mentioned in a remark is not enforced here.
            .supportFusionSplicerType.Add("06")     ' < Q201    Detail version is until 4.07.
            .supportFusionSplicerType.Add("08")     ' < Q203    Use as same menu as Type #4. Controll corresponding to #56
            .supportFusionSplicerType.Add("09")     ' < 71C
            .supportFusionSplicerType.Add("10")     ' < CA6
            .supportFusionSplicerType.Add("11")     ' < 71VS
            .supportFusionSplicerType.Add("13")     ' < 71M4
            .supportFusionSplicerType.Add("14")     ' < 71M8
            .supportFusionSplicerType.Add("15")     ' < 71M12   Detail version is until 1.02.
            .supportFusionSplicerType.Add("16")     ' < 201VS
            .supportFusionSplicerType.Add("18")     ' < 201M4
            .supportFusionSplicerType.Add("19")     ' < 81C
            .supportFusionSplicerType.Add("20")     ' < 81M12   Detail version is until 1.02.
            .supportFusionSplicerType.Add("21")     ' < 100S
            .supportFusionSplicerType.Add("24")     ' < Z1C
            .supportFusionSplicerType.Add("26")     ' < 71C-01
            .supportFusionSplicerType.Add("27")     ' < 71C-BT
            .supportFusionSplicerType.Add("28")     ' < 71C-01DTAG
            .supportFusionSplicerType.Add("29")     ' < 71VSD 
            .supportFusionSplicerType.Add("30")     ' < 71M4D 
            .supportFusionSplicerType.Add("31")     ' < 71M8D 
            .supportFusionSplicerType.Add("32")     ' < 71C Remodel
            .supportFusionSplicerType.Add("34")     ' < 201M4D
            .supportFusionSplicerType.Add("35")     ' < 201VSD
            .supportFusionSplicerType.Add("36")     ' < 201M4
            .supportFusionSplicerType.Add("38")     ' < 201VS  Alignment control is not changed so many revicesion. Detail version is until 1.02. For Demo
            .supportFusionSplicerType.Add("39")     ' < Q101-CA+
            .supportFusionSplicerType.Add("42")     ' < 71C+
            .supportFusionSplicerType.Add("43")     ' < 71C-BT ?
            .supportFusionSplicerType.Add("44")     ' < 71C+ Oseas
            .supportFusionSplicerType.Add("45")     ' < 71C-01+
            .supportFusionSplicerType.Add("46")     ' < 71C-01DTAG+
            .supportFusionSplicerType.Add("55")     ' < 81C
            .supportFusionSplicerType.Add("58")     ' < Z1C
            .supportFusionSplicerType.Add("59")     ' < 201e-VS
            .supportFusionSplicerType.Add("60")     ' < 201e-M4 Detail version is until 1.03.
            .supportFusionSplicerType.Add("61")     ' < 201e-M4
            .supportFusionSplicerType.Add("62")     ' < 201e-VSD
            .supportFusionSplicerType.Add("63")     ' < 201e-M4D Detail version is until 1.03.
            .supportFusionSplicerType.Add("64")     ' < 100Se
            .supportFusionSplicerType.Add("65")     ' < Z1C
            ' Code 56 is added between 65 and 67. Position in the list affects only enumeration
            ' order, not the result of Contains.
            .supportFusionSplicerType.Add("56")     ' < 81C-FA Use as same menu as Type #8. Controll corresponding to #56
            .supportFusionSplicerType.Add("67")     ' < Q101-VS+
            .supportFusionSplicerType.Add("68")     ' < T-55
            .supportFusionSplicerType.Add("69")     ' < T-600C
            .supportFusionSplicerType.Add("70")     ' < T-400S+
            .supportFusionSplicerType.Add("72")     ' < T-400S
            .supportFusionSplicerType.Add("73")     ' < Q102-CA
            .supportFusionSplicerType.Add("74")     ' < 72C
            .supportFusionSplicerType.Add("75")     ' < 72C-BT
            .supportFusionSplicerType.Add("76")     ' < 72C-01
            .supportFusionSplicerType.Add("77")     ' < 82C
            .supportFusionSplicerType.Add("78")     ' < 82C-FA
            .supportFusionSplicerType.Add("81")     ' < 600CS
            .supportFusionSplicerType.Add("84")     ' < Z2C
            .supportFusionSplicerType.Add("85")     ' < T-56
            .supportFusionSplicerType.Add("86")     ' < T-601C
            .supportFusionSplicerType.Add("87")     ' < Q102-VS
            .supportFusionSplicerType.Add("89")     ' < T-57
            .supportFusionSplicerType.Add("90")     ' < T-601CS
            .supportFusionSplicerType.Add("88")     ' < T-400S
            .supportFusionSplicerType.Add("91")     ' < TYPE-82C-FA ver.2.0
            .supportFusionSplicerType.Add("92")     ' < TYPE-82C ver.2.0
            .supportFusionSplicerType.Add("41")     ' < Q102-Ｍ12 ver.2.0
            .supportFusionSplicerType.Add("49")     ' < TYPE-72M4 ver.2.0
            .supportFusionSplicerType.Add("50")     ' < TYPE-72M12 ver.2.0
            .supportFusionSplicerType.Add("51")     ' < TYPE-72M12 ver.2.0
            .supportFusionSplicerType.Add("53")     ' < TYPE-72M4D ver.2.1
            .supportFusionSplicerType.Add("54")     ' < TYPE-72M12D ver.2.1
            .supportFusionSplicerType.Add("57")     ' < 82M12 ver.2.2
            .supportFusionSplicerType.Add("93")     ' < T-7A00 ver.2.2
            .supportFusionSplicerType.Add("94")     ' < T-Q102-M12-200 ver.2.2
            .supportFusionSplicerType.Add("95")     ' < T-7200 ver.2.2
            .supportFusionSplicerType.Add("96")     ' < Q102-M16-200 ver.2.2 'Change 12.11.01
            .supportFusionSplicerType.Add("98")     ' < T-81SE ver.3.0
            .supportFusionSplicerType.Add("99")     ' < T-601CST ver.3.1

            ' The remarks on this group say the models are not supported, yet each code is added
            ' with the same call as the codes above. The list holds no marker that separates the
            ' two groups, so a membership test treats them alike.
            .supportFusionSplicerType.Add("07")     ' < Q201+ is not supported
            .supportFusionSplicerType.Add("12")     ' < 201+VS  is not supported
            .supportFusionSplicerType.Add("17")     ' < 201+M4  is not supported
            .supportFusionSplicerType.Add("33")     ' < 201+VS  is not supported
            .supportFusionSplicerType.Add("40")     ' < 201+M4D is not supported
            .supportFusionSplicerType.Add("52")     ' < 201+VSD is not supported
            .supportFusionSplicerType.Add("22")     ' < Q102-CA+        is not supported
            .supportFusionSplicerType.Add("23")     ' < 72C+            is not supported
            .supportFusionSplicerType.Add("25")     ' < TYPE-82C+       is not supported 'Change 12.11.01
            .supportFusionSplicerType.Add("47")     ' < 72C+ MJ301      is not supported
            .supportFusionSplicerType.Add("48")     ' < 72C-01+         is not supported
            .supportFusionSplicerType.Add("66")     ' < 201e-VS         is not supported
            '2013.12.13 追加
            .supportFusionSplicerType.Add("A0")     ' < T-502S  is not supported
            ' Codes 82 and 83 join the list here, after the A-prefixed run had already started, so
            ' enumeration order does not follow numeric order.
            .supportFusionSplicerType.Add("82")     ' < TYPE-800FA  is not supported
            .supportFusionSplicerType.Add("83")     ' < T-Q102-CA+CS  is not supported
            .supportFusionSplicerType.Add("A1")     ' < Z1C  is not supported
            '2014.4.9 追加
            .supportFusionSplicerType.Add("A2")     ' < Q502S  is not supported
            '2014.6.18 追加
            .supportFusionSplicerType.Add("A4")     ' < Z2C  is not supported
            .supportFusionSplicerType.Add("A5")     ' < T-56+  is not supported
            .supportFusionSplicerType.Add("A6")     ' < T-601C+  is not supported
            .supportFusionSplicerType.Add("A7")     ' < Q102-VS+  is not supported
            .supportFusionSplicerType.Add("A8")     ' < T-57C+  is not supported
            .supportFusionSplicerType.Add("A9")     ' < T-601CS+  is not supported
            .supportFusionSplicerType.Add("AA")     ' < T-81SE+  is not supported
            '2015/04/09 追加 CA6+ & S1V & S1V Ultra対応 --- START
            .supportFusionSplicerType.Add("AC")     ' < T-402S  is not supported
            ' Like the lines around it, this adds the code as a plain entry regardless of the
            ' remark beside it.
            .supportFusionSplicerType.Add("AD")     ' < T-57C-02+  is not supported
            .supportFusionSplicerType.Add("AE")     ' < T-601CST+  is not supported
            .supportFusionSplicerType.Add("AF")     ' < T-701CST+  is not supported
            .supportFusionSplicerType.Add("AL")     ' < CA6+  is not supported
            .supportFusionSplicerType.Add("AM")     ' < S1V  is not supported
            .supportFusionSplicerType.Add("AN")     ' < S1V Ultra  is not supported '2015.05.23 追加 S1V Ultra対応
            '2015/04/09 追加 CA6+ & S1V & S1V Ultra対応 --- END
            .supportFusionSplicerType.Add("AP")     ' < 72C-01+MJ301  is not supported '2015.06.06 追加 T-72C+対応

            '2016.07.05 追加 Q102-M+,72M+,82M+対応
            .supportFusionSplicerType.Add("AH")     ' < Q102-M+  is not supported
            ' AH, AJ and AK are added one after another. Adding any of them twice would put a
            ' duplicate in the list without raising an error, unlike the dictionaries above.
            .supportFusionSplicerType.Add("AJ")     ' < 72M+  is not supported
            .supportFusionSplicerType.Add("AK")     ' < 82M+  is not supported
            '2016/06/06 T-601CSM+/T-801CSM+/T-82M12-T対応を追加 START
            .supportFusionSplicerType.Add("AR")     ' < T-601CSM+ is not supported
            ' These entries are plain strings; each one must also exist as a key in
            ' fusionSplicerTypeNameMaster if a caller looks up the name of a listed code.
            .supportFusionSplicerType.Add("AT")     ' < T-801CSM+ is not supported
            ' The last code in this group. AX is added right after this group and is the final
            ' entry in the list.
            .supportFusionSplicerType.Add("AW")     ' < 82M12-T   is not supported
            '2016/06/06 T-601CSM+/T-801CSM+/T-82M12-T対応を追加 END

            '2018/04/23 追加 QFI第2版対応
            .supportFusionSplicerType.Add("AX")     ' < Qwik-Fuse Installer 2 is not supported

        End With
    End Sub

#End Region

#Region "クラス"
    ''' <summary>
    ''' メンテアプリ固定情報
    ''' </summary>
    ''' <remarks>接続する融着機が変わっても不変の値（アップロードされないデータ）を保持する</remarks>
    Public Class clsFixedMainteAppInfo
        ''' <summary>base url</summary>
        Private _baseUrl As String = "https://www.splicer-service.example/"

        ''' <summary>融着機種別とファイル名の対応マスタ</summary>
        Private _fusionSplicerTypeNameMaster As New System.Collections.Specialized.StringDictionary
        ''' <summary>サポートする融着機機種</summary>
        Private _supportFusionSplicerType As List(Of String) = New List(Of String)
        ''' <summary>受信ファイル名</summary>
        ''' <remarks>取得する情報毎に、固定でファイル名が設定されている</remarks>
        Private _receiveFileInfo As New System.Collections.Specialized.StringDictionary
        ''' <summary>キャプチャデバイスの名称</summary>
        Private _captureDevice As String = "USB Video Device"
        ''' <summary>一時的なファイルを保存するフォルダのパス</summary>
        Private _tempFolderPath As String = ""
        ''' <summary>ビデオコーデック</summary>
        Private _videoCodec As String = "Microsoft Windows Media Video 9"
        ''' <summary>アプリケーションデータを保持するパス</summary>
        Private _applicationDataPath As String = ""
        ''' <summary>com device名称</summary>
        Private _comDevice As String = "USB Communication Device"
        ''' <summary>コマンド毎のタイムアウト時間</summary>
        Private _commandTimeoutInfo As New Dictionary(Of String, Integer)
        ''' <summary>アプリバージョン</summary>
        Private _version As String = "1.000"
        ''' <summary>アプリ設定言語</summary>
        Private _language As String = "en"
        ''' <summary>タイム設定画面のDBに反映する際のタイムアウト</summary>
        Private _resetCommandTimeout As Integer = 10000
        ''' <summary>コマンドの送信間隔</summary>
        Private _commandInterval As Integer = 500
        ''' <summary>ドライバセットアップアプリケーションパス</summary>
        Private _driverSetupAppPath As String = ""
        ''' <summary>base url</summary>
        Public Property baseUrl() As String
            Get
                ' Returned exactly as stored; the setter does not check the form of the value.
                Return _baseUrl
            End Get
            Set(ByVal value As String)
                _baseUrl = value
            End Set
        End Property

        ''' <summary>融着機種別とファイル名の対応マスタ</summary>
        Public Property fusionSplicerTypeNameMaster() As System.Collections.Specialized.StringDictionary
            Get
                ' Returns the live StringDictionary, so an entry added through this reference
                ' changes the table that every caller of getInstance sees.
                Return _fusionSplicerTypeNameMaster
            End Get
            Set(ByVal value As System.Collections.Specialized.StringDictionary)
                ' Replacing the dictionary drops every entry the constructor added. Assigning
                ' Nothing makes later lookups through this property throw NullReferenceException.
                _fusionSplicerTypeNameMaster = value
            End Set
        End Property
        ''' <summary>サポートする融着機機種</summary>
        Public Property supportFusionSplicerType() As List(Of String)
            Get
                ' Returns the live list, so Add or Remove on the returned reference changes the
                ' shared set of listed codes.
                Return _supportFusionSplicerType
            End Get
            Set(ByVal value As List(Of String))
                ' Replacing the list discards the codes added by setSupportFusionSplicerType. That
                ' method runs only from the constructor, so the original codes cannot be rebuilt
                ' later.
                _supportFusionSplicerType = value
            End Set
        End Property

        ''' <summary>受信ファイル名</summary>
        Public Property receiveFileInfo() As System.Collections.Specialized.StringDictionary
            Get
                ' Live reference to the response-to-file-name table, which has case-insensitive
                ' keys because it is a StringDictionary.
                Return _receiveFileInfo
            End Get
            Set(ByVal value As System.Collections.Specialized.StringDictionary)
                ' A replacement table keeps only what it already contains. None of the mappings
                ' from setReceiveFileInfo are copied into it.
                _receiveFileInfo = value
            End Set
        End Property

        ''' <summary>キャプチャデバイスの名称</summary>
        Public Property captureDevice() As String
            Get
                ' Held as a plain name string. This class does not look the device up or check
                ' that it exists.
                Return _captureDevice
            End Get
            Set(ByVal value As String)
                _captureDevice = value
            End Set
        End Property

        ''' <summary>一時的なファイルを保存するフォルダのパス</summary>
        Public Property tempFolderPath() As String
            Get
                ' Starts empty, and nothing in this class assigns it a folder.
                Return _tempFolderPath
            End Get
            Set(ByVal value As String)
                _tempFolderPath = value
            End Set
        End Property

        ''' <summary>ビデオコーデック</summary>
        Public Property videoCodec() As String
            Get
                ' A plain name string that this class does not check.
                Return _videoCodec
            End Get
            Set(ByVal value As String)
                _videoCodec = value
            End Set
        End Property
        ''' <summary>アプリケーションデータを保持するパス</summary>
        Public Property applicationDataPath() As String
            Get
                ' Starts empty like tempFolderPath, and this class never assigns it.
                Return _applicationDataPath
            End Get
            Set(ByVal value As String)
                _applicationDataPath = value
            End Set
        End Property
        ''' <summary>com device名称</summary>
        Public Property comDevice() As String
            Get
                ' Device name held as text, separate from serialComSettingInfo.portName. Nothing
                ' here links the two values.
                Return _comDevice
            End Get
            Set(ByVal value As String)
                _comDevice = value
            End Set
        End Property
        ''' <summary>コマンド毎のタイムアウト時間</summary>
        Public Property commandTimeoutInfo() As Dictionary(Of String, Integer)
            Get
                ' Live reference to the case-sensitive timeout dictionary, so changes made through
                ' it are shared by all callers.
                Return _commandTimeoutInfo
            End Get
            Set(ByVal value As Dictionary(Of String, Integer))
                ' Replacing the dictionary drops the nine entries set by setCommandTimeoutInfo.
                _commandTimeoutInfo = value
            End Set
        End Property
        ''' <summary>アプリバージョン</summary>
        Public Property version() As String
            Get
                ' Held as text, so ordering versions needs parsing first: compared as plain
                ' strings, "1.10" sorts before "1.9".
                Return _version
            End Get
            Set(ByVal value As String)
                _version = value
            End Set
        End Property
        ''' <summary>アプリ設定言語</summary>
        Public Property language() As String
            Get
                ' Defaults to "en". The setter accepts any string without checking it.
                Return _language
            End Get
            Set(ByVal value As String)
                _language = value
            End Set
        End Property
        ''' <summary>タイム設定画面のDBに反映する際のタイムアウト</summary>
        Public Property resetCommandTimeout() As Integer
            Get
                ' Defaults to 10000. No range check is made, so zero or negative values are stored
                ' as given.
                Return _resetCommandTimeout
            End Get
            Set(ByVal value As Integer)
                _resetCommandTimeout = value
            End Set
        End Property

        ''' <summary>コマンドの送信間隔</summary>
        Public Property commandInterval() As Integer
            Get
                ' Defaults to 500, independent of serialComSettingInfo.sendInterval, which
                ' defaults to 10.
                Return _commandInterval
            End Get
            Set(ByVal value As Integer)
                _commandInterval = value
            End Set
        End Property

        ''' <summary>ドライバアプリケーションパス</summary>
        Public Property driverSetupAppPath() As String
            Get
                ' Starts empty, and nothing in this class assigns it.
                Return _driverSetupAppPath
            End Get
            Set(ByVal value As String)
                _driverSetupAppPath = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' 接続中の融着機の情報
    ''' </summary>
    ''' <remarks>複数の融着機を接続した場合、この差分のみを管理する(フラッシュメモリにデータの再アップを行わなくて済む）</remarks>
    Public Class clsConnectedFusionSplicerInfo
        ''' <summary>機番</summary>
        Private _serialNo As String = ""
        ''' <summary>BID</summary>
        Private _bid As String = ""
        ''' <summary>ファームウェアバージョン</summary>
        Private _firmwareVersion As String = ""
        ''' <summary>融着機種別</summary>
        Private _fusionSplicerType As String = ""
        ''' <summary>設計テーブル台数</summary>
        Private _designTableNumber As String = ""
        ''' <summary>機番</summary>
        Public Property serialNo() As String
            Get
                ' Stored as text with no format or length check.
                Return _serialNo
            End Get
            Set(ByVal value As String)
                _serialNo = value
            End Set
        End Property

        ''' <summary>BID</summary>
        Public Property bid() As String
            Get
                ' Stored as text. Assigning it does not change any other field of this holder.
                Return _bid
            End Get
            Set(ByVal value As String)
                _bid = value
            End Set
        End Property

        ''' <summary>ファームウェアバージョン</summary>
        Public Property firmwareVersion() As String
            Get
                ' Free text. This class does not compare it with
                ' mainteAppStatusInfo.latestFirmwareVersion.
                Return _firmwareVersion
            End Get
            Set(ByVal value As String)
                _firmwareVersion = value
            End Set
        End Property

        ''' <summary>融着機種別</summary>
        Public Property fusionSplicerType() As String
            Get
                ' Held as a String in the same form as the keys of fusionSplicerTypeNameMaster and
                ' the entries of supportFusionSplicerType. This holder does no lookup itself, and
                ' case matters only for the list check.
                Return _fusionSplicerType
            End Get
            Set(ByVal value As String)
                _fusionSplicerType = value
            End Set
        End Property

        ''' <summary>設計テーブル台数</summary>
        Public Property designTableNumber() As String
            Get
                ' Held as text although it describes a count, so any arithmetic on it needs a
                ' parse first.
                Return _designTableNumber
            End Get
            Set(ByVal value As String)
                _designTableNumber = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' 接続中の融着機毎の更新情報
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clsConnectedFusionSplicerAddInfo
        ''' <summary>ログイン情報</summary>
        ''' <strong>Value</strong>
        ''' <para>0:未ログイン</para>
        ''' <para>1:ユーザログイン</para>
        ''' <para>2:サポートログイン</para>
        Private _login As Integer = 1
        ''' <summary>ファンクションロックSW</summary>
        Private _function_lock_sw As Boolean = False
        ''' <summary>パネルメニュー機能ON/OFF(MENU)設定</summary>
        Private _setPanelMenuEnabledSw_menu As Boolean = True
        ''' <summary>パネルメニュー機能ON/OFF(SP)設定</summary>
        Private _setPanelMenuEnabledSw_sp As Boolean = True
        ''' <summary>パネルメニュー機能ON/OFF(HP)設定</summary>
        Private _setPanelMenuEnabledSw_hp As Boolean = True
        ''' <summary>固定溶着時間・温度設定の可否</summary>
        Private _splice_heat_cond_no_user_edit_sw As Boolean = False

        ''' <summary>ログイン情報</summary>
        ''' <strong>Value</strong>
        ''' <para>0:未ログイン</para>
        ''' <para>1:ユーザログイン</para>
        ''' <para>2:サポートログイン</para>
        Public Property login() As Integer
            Get
                ' Defaults to 1. The setter does not limit the value to 0 to 2, so other integers
                ' are stored unchanged.
                Return _login
            End Get
            Set(ByVal value As Integer)
                _login = value
            End Set
        End Property

        ''' <summary>ファンクションロックSW</summary>
        Public Property function_lock_sw() As Boolean
            Get
                ' Starts False, with no link to the other switches in this holder.
                Return _function_lock_sw
            End Get
            Set(ByVal value As Boolean)
                _function_lock_sw = value
            End Set
        End Property

        ''' <summary>パネルメニュー機能ON/OFF(MENU)設定</summary>
        Public Property setPanelMenuEnabledSw_menu() As Boolean
            Get
                ' The three panel-menu switches are independent and each starts True, so turning
                ' off one leaves the other two on.
                Return _setPanelMenuEnabledSw_menu
            End Get
            Set(ByVal value As Boolean)
                _setPanelMenuEnabledSw_menu = value
            End Set
        End Property
        ''' <summary>パネルメニュー機能ON/OFF(SP)設定</summary>
        Public Property setPanelMenuEnabledSw_sp() As Boolean
            Get
                ' Same behaviour as the MENU switch: a plain flag with no side effects when set.
                Return _setPanelMenuEnabledSw_sp
            End Get
            Set(ByVal value As Boolean)
                _setPanelMenuEnabledSw_sp = value
            End Set
        End Property
        ''' <summary>パネルメニュー機能ON/OFF(HP)設定</summary>
        Public Property setPanelMenuEnabledSw_hp() As Boolean
            Get
                ' Third of the independent panel-menu flags, also True by default.
                Return _setPanelMenuEnabledSw_hp
            End Get
            Set(ByVal value As Boolean)
                _setPanelMenuEnabledSw_hp = value
            End Set
        End Property

        ''' <summary>固定溶着時間・温度設定の可否</summary>
        Public Property splice_heat_cond_no_user_edit_sw() As Boolean
            Get
                ' Starts False. Setting it does not touch the login level or any other flag.
                Return _splice_heat_cond_no_user_edit_sw
            End Get
            Set(ByVal value As Boolean)
                _splice_heat_cond_no_user_edit_sw = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' メンテアプリのステータス情報
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clsMainteAppStatusInfo
        ''' <summary>センターサービス接続状態</summary>
        ''' <strong>Value</strong>
        ''' <para>True:接続中</para>
        ''' <para>False:接続されていない</para>
        Private _centerServiceConnected As Boolean = False
        ''' <summary>センターサービスの通信許可状態</summary>
        ''' <strong>Value</strong>
        ''' <para>True:許可している</para>
        ''' <para>False:許可していない</para>
        Private _centerServicePermission As Boolean = True
        ''' <summary>バージョンが最新か</summary>
        ''' <strong>Value</strong>
        ''' <para>True:最新か</para>
        ''' <para>False:最新でない</para>
        Private _isLatest As Boolean = True
        ''' <summary>最新のバージョン</summary>
        Private _latestFirmwareVersion As String = "-- (unknown)"
        ''' <summary>ソフトウェア更新手順</summary>
        ''' <strong>Value</strong>
        ''' <para>0:Download中</para>
        ''' <para>1:更新中</para>
        ''' <para>2:Download中Fail</para>
        ''' <para>3:更新中Fail</para>
        Private _softwareUpdateProcedure As Integer = 0

        ''' <summary>融着画面画像ヒストリー保持運用</summary>
        ''' <strong>Value</strong>
        ''' <para>0:通常運用</para>
        ''' <para>1:画像取得完了</para>
        Private _imageHistoryView As Integer = 0
        ''' <summary>時刻合わせ画面での時刻同期機能の設定(True:Auto,False:Manual)</summary>
        Private _syncTimeAutoMode As Boolean = False


        ''' <summary>センターサービス接続状態</summary>
        Public Property centerServiceConnected() As Boolean
            Get
                ' Starts False until something sets it; this class never changes it on its own.
                Return _centerServiceConnected
            End Get
            Set(ByVal value As Boolean)
                _centerServiceConnected = value
            End Set
        End Property

        ''' <summary>センターサービスの通信許可状態</summary>
        Public Property centerServicePermission() As Boolean
            Get
                ' Starts True, so permission is assumed until a caller clears it. It is
                ' independent of centerServiceConnected.
                Return _centerServicePermission
            End Get
            Set(ByVal value As Boolean)
                _centerServicePermission = value
            End Set
        End Property

        ''' <summary>バージョンが最新か</summary>
        Public Property isLatest() As Boolean
            Get
                ' Defaults to True before any check has run, so a True value on its own does not
                ' show that a comparison was made.
                Return _isLatest
            End Get
            Set(ByVal value As Boolean)
                _isLatest = value
            End Set
        End Property

        ''' <summary>最新のバージョン</summary>
        Public Property latestFirmwareVersion() As String
            Get
                ' Holds placeholder text until a real version is assigned. The setter does not
                ' check the value's form.
                Return _latestFirmwareVersion
            End Get
            Set(ByVal value As String)
                _latestFirmwareVersion = value
            End Set
        End Property

        ''' <summary>ソフトウェア更新手順</summary>
        Public Property softwareUpdateProcedure() As Integer
            Get
                ' Defaults to 0. No range check is made, so values outside 0 to 3 are kept as
                ' given.
                Return _softwareUpdateProcedure
            End Get
            Set(ByVal value As Integer)
                _softwareUpdateProcedure = value
            End Set
        End Property

        ''' <summary>融着画面画像ヒストリー保持運用</summary>
        ''' <strong>Value</strong>
        ''' <para>0:通常運用</para>
        ''' <para>1:画像取得完了</para>
        Public Property imageHistoryView() As Integer
            Get
                ' Defaults to 0. Like the other integer codes in this class, it accepts any
                ' integer.
                Return _imageHistoryView
            End Get
            Set(ByVal value As Integer)
                _imageHistoryView = value
            End Set
        End Property
        ''' <summary>時刻合わせ画面での時刻同期機能の設定(True:Auto,False:Manual)</summary>
        Public Property syncTimeAutoMode() As Boolean
            Get
                ' False by default, which per the summary means manual mode.
                Return _syncTimeAutoMode
            End Get
            Set(ByVal value As Boolean)
                _syncTimeAutoMode = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' プロキシサーバ情報
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clsProxyInfo
        ''' <summary>プロキシサーバ設定</summary>
        ''' <strong>Value</strong>
        ''' <para>True:設定あり</para>
        ''' <para>False:設定なし</para>
        Private _proxyEnabled As Boolean = False
        ''' <summary>プロキシ設定URI</summary>
        Private _proxyUri As String = ""
        ''' <summary>プロキシサーバID</summary>
        Private _proxyId As String = ""
        ''' <summary>プロキシサーバパスワード</summary>
        Private _proxyPassword As String = ""


        ''' <summary>プロキシサーバ設定</summary>
        Public Property proxyEnabled() As Boolean
            Get
                ' Starts False. Setting proxyUri, proxyId or proxyPassword does not turn it on, so
                ' a caller must set this flag separately.
                Return _proxyEnabled
            End Get
            Set(ByVal value As Boolean)
                _proxyEnabled = value
            End Set
        End Property

        ''' <summary>プロキシ設定URI</summary>
        Public Property proxyUri() As String
            Get
                ' Held as a string and not parsed here, so a malformed URI is stored without
                ' complaint.
                Return _proxyUri
            End Get
            Set(ByVal value As String)
                _proxyUri = value
            End Set
        End Property

        ''' <summary>プロキシサーバID</summary>
        Public Property proxyId() As String
            Get
                ' Stored and returned as given, with no link to proxyEnabled.
                Return _proxyId
            End Get
            Set(ByVal value As String)
                _proxyId = value
            End Set
        End Property

        ''' <summary>プロキシサーバパスワード</summary>
        Public Property proxyPassword() As String
            Get
                ' Stored as a plain string and returned unchanged to any caller of the getter.
                Return _proxyPassword
            End Get
            Set(ByVal value As String)
                _proxyPassword = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' シリアル通信設定情報
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clsSerialComSettingInfo
        ''' <summary>ポート名</summary>
        Private _portName As String = ""
        ''' <summary>保信速度</summary>
        Private _baudRate As Integer = 57600
        ''' <summary>データビット</summary>
        Private _dataBits As Integer = 8
        ''' <summary>タイムアウト設定</summary>
        Private _readTimeout As Integer = 30000
        ''' <summary>タイムアウト設定</summary>
        Private _writeTimeout As Integer = 30000
        ''' <summary>パリティ</summary>
        Private _parity As Parity = Parity.None
        ''' <summary>ストップビット</summary>
        Private _stopBits As StopBits = StopBits.One
        ''' <summary>RTS</summary>
        Private _rtsEnable As Boolean = False
        ''' <summary>フロー制御</summary>
        Private _handshake As Handshake = Handshake.None
        ''' <summary>DTRシグナル</summary>
        Private _dtrEnable As Boolean = False
        ''' <summary>受信データのヌル部信号を破棄</summary>
        Private _discardNull As Boolean = False
        ''' <summary>受信バッファサイズ</summary>
        Private _readBufferSize As Integer = 2097152
        ''' <summary>送信バッファサイズ</summary>
        Private _writeBufferSize As Integer = 2097152
        ''' <summary>データの送受信でlittle-endianでやりとりをするか</summary>
        ''' <remarks>trueでlittle-endian、falseでbig-endian</remarks>
        Private _isLittleEndian As Boolean = True
        ''' <summary>PCからの入力から、データ送信までの時間間隔(ms)</summary>
        ''' <remarks>短く設定し過ぎると、PCからの入力取得で例外が発生する場合あり</remarks>
        Private _sendInterval As Integer = 10

        ''' <summary>ポート名</summary>
        Public Property portName() As String
            Get
                ' Starts empty, and nothing in this class picks a port. The names of these fields
                ' and the System.IO.Ports enum types match the SerialPort properties of the same
                ' names.
                Return _portName
            End Get
            Set(ByVal value As String)
                _portName = value
            End Set
        End Property

        ''' <summary>保信速度</summary>
        Public Property baudRate() As Integer
            Get
                ' With the defaults of 8 data bits, no parity and one stop bit, each byte takes 10
                ' bits on the line, so 57600 baud carries about 5760 bytes per second.
                Return _baudRate
            End Get
            Set(ByVal value As Integer)
                _baudRate = value
            End Set
        End Property

        ''' <summary>データビット</summary>
        Public Property dataBits() As Integer
            Get
                ' Defaults to 8, which together with Parity.None and StopBits.One gives an 8N1
                ' frame.
                Return _dataBits
            End Get
            Set(ByVal value As Integer)
                _dataBits = value
            End Set
        End Property

        ''' <summary>タイムアウト設定</summary>
        Public Property readTimeout() As Integer
            Get
                ' Defaults to 30000. A single value applies to every read; the per-command values
                ' in commandTimeoutInfo are kept separately.
                Return _readTimeout
            End Get
            Set(ByVal value As Integer)
                _readTimeout = value
            End Set
        End Property

        ''' <summary>タイムアウト設定</summary>
        Public Property writeTimeout() As Integer
            Get
                ' Defaults to the same 30000 as readTimeout, and the two can be changed
                ' separately.
                Return _writeTimeout
            End Get
            Set(ByVal value As Integer)
                _writeTimeout = value
            End Set
        End Property

        ''' <summary>パリティ</summary>
        Public Property parity() As Parity
            Get
                ' Uses the System.IO.Ports.Parity enum, so only that enum's values can be assigned
                ' under Option Strict.
                Return _parity
            End Get
            Set(ByVal value As Parity)
                _parity = value
            End Set
        End Property

        ''' <summary>ストップビット</summary>
        Public Property stopBits() As StopBits
            Get
                ' Uses the StopBits enum. The default, One, is the stop bit counted in the 10-bit
                ' frame example on baudRate.
                Return _stopBits
            End Get
            Set(ByVal value As StopBits)
                _stopBits = value
            End Set
        End Property

        ''' <summary>RTS</summary>
        Public Property rtsEnable() As Boolean
            Get
                ' Off by default, in line with handshake None.
                Return _rtsEnable
            End Get
            Set(ByVal value As Boolean)
                _rtsEnable = value
            End Set
        End Property

        ''' <summary>フロー制御</summary>
        Public Property handshake() As Handshake
            Get
                ' Defaults to None, so no hardware or software flow control is requested, and
                ' rtsEnable and dtrEnable both start False.
                Return _handshake
            End Get
            Set(ByVal value As Handshake)
                _handshake = value
            End Set
        End Property

        ''' <summary>DTRシグナル</summary>
        Public Property dtrEnable() As Boolean
            Get
                ' Off by default, like rtsEnable.
                Return _dtrEnable
            End Get
            Set(ByVal value As Boolean)
                _dtrEnable = value
            End Set
        End Property

        ''' <summary>受信データのヌル部信号を破棄</summary>
        Public Property discardNull() As Boolean
            Get
                ' Defaults to False, so zero bytes in received data are kept when this value is
                ' applied to a SerialPort.
                Return _discardNull
            End Get
            Set(ByVal value As Boolean)
                _discardNull = value
            End Set
        End Property

        ''' <summary>受信バッファサイズ</summary>
        Public Property readBufferSize() As Integer
            Get
                ' 2097152 is 2 × 1024 × 1024 bytes. At the default of about 5760 bytes per second,
                ' filling it takes roughly 2097152 / 5760 ≈ 364 seconds.
                Return _readBufferSize
            End Get
            Set(ByVal value As Integer)
                _readBufferSize = value
            End Set
        End Property

        ''' <summary>送信バッファサイズ</summary>
        Public Property writeBufferSize() As Integer
            Get
                ' The same 2097152 bytes as the read buffer, and it can be changed separately from
                ' it.
                Return _writeBufferSize
            End Get
            Set(ByVal value As Integer)
                _writeBufferSize = value
            End Set
        End Property

        ''' <summary>データの送受信でlittle-endianでやりとりをするか</summary>
        ''' <value>trueでlittle-endian, falseでbig-endian</value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property isLittleEndian() As Boolean
            Get
                ' Only records the byte order; this class converts nothing. For example, the
                ' 16-bit value 0x1234 goes out as 34 12 when True and as 12 34 when False.
                Return _isLittleEndian
            End Get
            Set(ByVal value As Boolean)
                _isLittleEndian = value
            End Set
        End Property

        ''' <summary>PCからの入力から、データ送信までの時間間隔(ms)</summary>
        Public Property sendInterval() As Integer
            Get
                ' Defaults to 10. It has no connection to commandInterval, which defaults to 500,
                ' 50 times this value.
                Return _sendInterval
            End Get
            Set(ByVal value As Integer)
                _sendInterval = value
            End Set
        End Property
    End Class

#End Region
End Class
