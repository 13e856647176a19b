Option Strict On
Option Explicit On

Module modMainteAppConstants
#Region "Constants"
#Disable Warning BC41020
    ''' LOG_FOLDER_PATH
    Public Const LOG_FOLDER_PATH As String = ".\"
    ''' FIRMWARE_FILE_NAME
    Public Const FIRMWARE_FILE_NAME As String = "billion"
    ''' COOP URI
    Public Const COOP_URI As String = "coop/"
    ''' Fusion Splicer Maintenance Application Folder
    Public Const APP_FOLDER_NAME As String = "Fusion Splicer Maintenance Application"
    ''' Fusion Splicer Device Name
    Public Const FUSION_SPLICER_USB_DEVICE_NAME As String = "USB Composite Device"
    ''' FIRMWARE_FILE Name
    Public Const FIRMWARE_FILE_APP As String = "APP.bin"
    ''' FIRMWARE_FILE SystemData Name
    Public Const FIRMWARE_FILE_SD As String = "SystemData.bin"
    ''' FIRMWARE_FILE SystemData(New)Name
    Public Const FIRMWARE_FILE_SD_NEW As String = "SystemDataNew.bin"
    ''' FIRMWARE_FILE_SD_OLD
    Public Const FIRMWARE_FILE_SD_OLD As String = "SystemDataOld.bin"
    ''' FIRMWARE_FILE UBL Name
    Public Const FIRMWARE_FILE_UBL As String = "UBL.bin"
    ''' FIRMWARE_FILE FONT Name
    Public Const FIRMWARE_FILE_FONT As String = "FONT.bin"
    ''' FIRMWARE_FILE UPDATE 
    Public Const FIRMWARE_FILE_UPDATE As String = "Update.bin"
    ''' Setting Send File 
    Public Const FIRMWARE_FILE_SETTING_SEND_FILE As String = "SettingSendFile.bin"

    '''FIRMWARE_FILE_UPDATE_LIST_S4C 
    Public Const FIRMWARE_UPDATE_LIST_S4C As String = "UpdateList.bin"
    ' Kernel file  
    Public Const FIRMWARE_FILE_KERNEL_S4C As String = "uImage-dtb.imx6s-s4c"
    ' RFS file
    Public Const FIRMWARE_FILE_RFS_S4C As String = "rootfs.nand.squashfs"
    ' APP file 
    Public Const FIRMWARE_FILE_APP_S4C As String = "app.ubifs.img"
    ' FONT file  
    Public Const FIRMWARE_FILE_FONT_S4C As String = "fonts.nand.squashfs"
    ' FONT_b file  
    Public Const FIRMWARE_FILE_FONT_B_S4C As String = "fonts_b.nand.squashfs"

    ''' status err permit ipaddress
    Public Const STATUS_ERR_PERMIT_IPADDRESS As String = "0451"
    ''' avi file name
    Public Const FILE_NAME_AVI As String = "SplicerMaintenance.avi"
    ''' Record max Time
    Public Const DEFAULT_REC_TIME As Integer = 60000
    ''' 5XX Zip file name
    Public Const FILE_NAME_5XX_ZIP As String = "Images.zip"
    ''' logs Zip file name
    Public Const FILE_NAME_LOGS_ZIP As String = "logs.zip"
    ''' Inspection Zip file name
    Public Const FILE_NAME_INSPECTION_ZIP As String = "InspectionData.zip"
    ''' InspectS file name
    Public Const FILE_NAME_INSPECT_S_CSV As String = "InspectS.csv"
    ''' Spicedata file name
    Public Const FILE_NAME_SPLICE_DATA_CSV As String = "splicedata.csv"
    ''' Splice error log file name
    Public Const FILE_NAME_ERROR_LOG_CSV As String = "spliceerrlog.csv"
    ''' SpliceDataPlus file name 
    Public Const FILE_NAME_SPLICE_DATA_PLUS_CSV As String = "splicedataPlus.csv"
    ''' Spice_ProgramPlus file name.csv
    Public Const FILE_NAME_SPLICE_PRG_PLUS_CSV As String = "SpliceProgramPlus.csv"
    ''' Software Update Backup Folder Name
    Public Const SOFTUPDATE_BACKUP_FOLDER As String = "update"
    ''' Software Update download Folder Name
    Public Const DOWNLOAD_FOLDER As String = "download"
    ''' installer file name
    Public Const DOWNLOAD_INSTALLER_FILE As String = "installer.exe"
    ''' Fusion Splicer Maintenance Tool name
    Public Const FUSION_SPLICER_MAINTENANCE_TOOL As String = "Fusion Splicer Maintenance Tool"
    ''' Capture File Name
    Public Const CAPTURE_FILE_NAME As String = "mainteApp_screen"
    ''' TRV node name(Preset)(application)
    Public Const TRV_NODE_NAME_APPLICATION As String = "nodApplication"
    ''' TRV node name(Preset)(operation)
    Public Const TRV_NODE_NAME_OPERATION As String = "nodOperation"
    ''' TRV node name(Preset)(Monitor Remote)
    Public Const TRV_NODE_NAME_MONITOR_REMOTE As String = "nodMonitorRemote"
    ''' TRV node name(Maintenance)(software update)
    Public Const TRV_NODE_NAME_SOFTWARE_UPDATE As String = "nodSoftwareUpdate"
    ''' TRV node name(Maintenance)(splicer setting)
    Public Const TRV_NODE_NAME_SPLICER_SETTINGS As String = "nodSplicerSettings"
    ''' TRV node name(Maintenance)(connection history)
    Public Const TRV_NODE_NAME_CONNECTION_HISTORY As String = "nodConnectionHistory"
    ''' TRV node name(Maintenance)(error log)
    Public Const TRV_NODE_NAME_ERROR_LOG As String = "nodErrorLog"
    ''' TRV node name(Maintenance)(image history)
    Public Const TRV_NODE_NAME_IMAGE_HISTORY As String = "nodImageHistory"
    ''' TRV node name(Diagnosis)(hardware)
    Public Const TRV_NODE_NAME_HARDWARE As String = "nodHardware"
    ''' TRV node name(Diagnosis)(maintenance)
    Public Const TRV_NODE_NAME_MAINTENANCE As String = "nodMaintenance"
    ''' software update procedure(Existing procedure(0))
    Public Const SOFTWARE_UPDATE_PROCEDURE_0 As Integer = 0
    ''' software update procedure(New procedure(1))
    Public Const SOFTWARE_UPDATE_PROCEDURE_1 As Integer = 1

    ''' command prefix(AN)(file send)
    Public Const COMMAND_COMMON_PART_FILE_SEND As String = "FT00"
    '''command(hardware update)
    Public Const COMMAND_COMMON_PART_UPDATE As String = "PU000"
    '''command(file delete)
    Public Const COMMAND_COMMON_PART_DELETE_FILE As String = "FT040"
    '''command(Power Off)
    Public Const COMMAND_POWER_OFF As String = "PO00"

    '''Interval time when a command is sent before PO00 is excecuted
    Public Const BEFORE_POWER_OFF_INTERVAL As Integer = 5000
    '''command(Hardware Update All)
    Public Const COMMAND_COMMON_PART_UPDATE_ALL As String = "PU00000"

    '''command(MM)(get user)
    Public Const COMMAND_GET_USER As String = "MM53"
    ''' user(Normal)
    Public Const USER_NORMAL As Integer = 1
    ''' user(Manager)
    Public Const USER_MANAGER As Integer = 2
    ''' user(Factory)
    Public Const USER_FACTORY As Integer = 3
    ''' user(Supervisor)
    Public Const USER_SUPERVISOR As Integer = 4
    ''' user(above manager) 
    Public Const USER_ABOVE_MANAGER As Integer = 0
    ''' language code(Chinese)
    Public Const LANGUAGE_CODE_CHINESE As String = "zh"
    ''' language code(English)
    Public Const LANGUAGE_CODE_ENGLISH As String = "en"
    ''' language code(Japanese)
    Public Const LANGUAGE_CODE_JAPANESE As String = "ja"

    ' 明るさ設定/輝度信号データで使用するレジストリのキー情報
    ''' 明るさ設定
    Public Const LUMINANCE_DATA_REGIST_KEY_BRIGHTNESS_CHECK As String = "BRIGHTNESS_CHECK"
    ''' 輝度信号レベル選択
    Public Const LUMINANCE_DATA_REGIST_KEY_LUMINANCE_DATA As String = "LUMINANCE_DATA"

    ' 輝度信号系
    Public Const SAMPLING_LINE_H As Integer = 1
    ''' <summary>
    ''' Horizontal is 1 and vertical is 0, the reverse of declaration order, so code that indexes by
    ''' position must not assume H comes first.
    ''' </summary>
    Public Const SAMPLING_LINE_V As Integer = 0

    ' 画像履歴表示方法
    ''' lアイコン(0)
    Public Const IMAGE_HISTORY_VIEW_L_ICON As Integer = 0
    ''' 詳細(1)
    Public Const IMAGE_HISTORY_VIEW_DETAIL As Integer = 1

    ''' remote message line header
    Public Const REMOTE_MESSAGE_LINE_HEADER As String = " "
    ''' remote message command header
    Public Const REMOTE_MESSAGE_COMMAND_HEADER As String = ">"
    ''' FILE_CHECK_DIR
    Public Const FILE_CHECK_DIR As String = "d"
    ''' Image file path
    Public Const IMAGE_FILE_PASS As String = "/opt/data/splice_cap/"
    ''' CSV file header serial number
    Public Const CSV_HEADER_SN As String = "S/N"


#Enable Warning BC41020
#End Region

#Region "setting file"
    '''<summary>Setting File</summary>
    Public Class clsSettingFile
        ''' SETTING_FILE_NAME
        Public Const SETTING_FILE_NAME As String = "app_setting.conf"

        ''' SECTION_APP_SETTING
        Public Const SECTION_APP_SETTING As String = "APP_SETTING"
        ''' KEY_LANG
        Public Const KEY_LANG As String = "LANG"
        ''' KEY_BASE_URI
        Public Const KEY_BASE_URI As String = "BASE_URI"
        ''' KEY_SERIAL_NO
        Public Const KEY_SERIAL_NO As String = "SERIAL_NO"
        ''' KEY_BID
        Public Const KEY_BID As String = "BID"
        ''' KEY_FIRMWARE_VERSION
        Public Const KEY_FIRMWARE_VERSION As String = "FIRMWARE_VERSION"
        ''' KEY_FUSION_SPLICER_TYPE
        Public Const KEY_FUSION_SPLICER_TYPE As String = "FUSION_SPLICER_TYPE"
        ''' KEY_CAPTURE_DEVICE
        Public Const KEY_CAPTURE_DEVICE As String = "CAPTURE_DEVICE"
        ''' KEY_CAPTURE_QUALITY
        Public Const KEY_CAPTURE_QUALITY As String = "CAPTURE_QUALITY"
        ''' KEY_COM_DEVICE
        Public Const KEY_COM_DEVICE As String = "COM_DEVICE"
        ''' KEY_CENTER_SERVICE_PERMISSION
        Public Const KEY_CENTER_SERVICE_PERMISSION As String = "CENTER_SERVICE_PERMISSION"
        ''' KEY_PROXY_ENABLED
        Public Const KEY_PROXY_ENABLED As String = "PROXY_ENABLED"
        ''' KEY_PROXY_URI
        Public Const KEY_PROXY_URI As String = "PROXY_URI"
        ''' KEY_PROXY_ID
        Public Const KEY_PROXY_ID As String = "PROXY_ID"
        ''' KEY_PROXY_PASSWORD
        Public Const KEY_PROXY_PASSWORD As String = "PROXY_PASSWORD"
        ''' KEY_VIDEO_CODEC
        Public Const KEY_VIDEO_CODEC As String = "VIDEO_CODEC"
        ''' software update procedure
        Public Const KEY_SOFTWARE_UPDATE_PROCEDURE As String = "SOFTWARE_UPDATE_PROCEDURE"
        ''' KEY_RESET_COMMAND_TIMEOUT
        Public Const KEY_RESET_COMMAND_TIMEOUT As String = "RESET_COMMAND_TIMEOUT"
        ''' KEY_COMMAND_INTERVAL
        Public Const KEY_COMMAND_INTERVAL As String = "COMMAND_INTERVAL"
        ''' image_history_view
        Public Const KEY_IMAGE_HISTORY_VIEW As String = "IMAGE_HISTORY_VIEW"
        ''' KEY_AUTO_MODE
        Public Const KEY_AUTO_MODE As String = "AUTO_MODE"

        ''' SECTION_SERIAL_COM
        Public Const SECTION_SERIAL_COM As String = "SERIAL_COM"
        ''' KEY_IS_LITTLE_ENDIAN
        Public Const KEY_IS_LITTLE_ENDIAN As String = "IS_LITTLE_ENDIAN"
        ''' KEY_PORT_NAME
        Public Const KEY_PORT_NAME As String = "PORT_NAME"
        ''' KEY_BAUD_RATE
        Public Const KEY_BAUD_RATE As String = "BAUD_RATE"
        ''' KEY_DATA_BITS
        Public Const KEY_DATA_BITS As String = "DATA_BITS"
        ''' KEY_READ_TIMEOUT
        Public Const KEY_READ_TIMEOUT As String = "READ_TIMEOUT"
        ''' KEY_WRITE_TIMEOUT
        Public Const KEY_WRITE_TIMEOUT As String = "WRITE_TIMEOUT"
        ''' KEY_PARITY
        Public Const KEY_PARITY As String = "PARITY"
        ''' KEY_STOP_BITS
        Public Const KEY_STOP_BITS As String = "STOP_BITS"
        ''' KEY_RTS_ENABLE
        Public Const KEY_RTS_ENABLE As String = "RTS_ENABLE"
        ''' KEY_HANDSHAKE
        Public Const KEY_HANDSHAKE As String = "HANDSHAKE"
        ''' KEY_DTR_ENABLE
        Public Const KEY_DTR_ENABLE As String = "DTR_ENABLE"
        ''' KEY_DISCARD_NULL
        Public Const KEY_DISCARD_NULL As String = "DISCARD_NULL"
        ''' KEY_READ_BUFFER_SIZE
        Public Const KEY_READ_BUFFER_SIZE As String = "READ_BUFFER_SIZE"
        ''' KEY_WRITE_BUFFER_SIZE
        Public Const KEY_WRITE_BUFFER_SIZE As String = "WRITE_BUFFER_SIZE"
        ''' KEY_SEND_INTERVAL
        Public Const KEY_SEND_INTERVAL As String = "SEND_INTERVAL"

    End Class
#End Region

#Region "remote control"
    '''<summary>Remote Control(SP)</summary>
    Public Class clsRemoteControl
        ''' <summary>
        ''' This is a single space, the same text as REMOTE_MESSAGE_LINE_HEADER; Trim or TrimStart
        ''' on a message removes it, so check for it before trimming.
        ''' </summary>
        Public Const COMMAND_IDENTIFIER As String = " "
        Public Const COMMAND_SET_IDENTIFIER As String = "@"

        ''' LUMINANCE_WAVEFORM_IDENTIFIER
        Public Const LUMINANCE_WAVEFORM_IDENTIFIER As String = "L"

        ''' COMMAND_SET_RECORDING
        Public Const COMMAND_SET_RECORDING As String = "/R"

    End Class
#End Region

#Region "Fusion Splicer Type"
    '''<summary>Fusion Splicer Type(Fusion Splicer Information in Inspection file)</summary>
    Public Class clsFusionSplicerType
        ''' Fusion Splicer Type information Q101-CA 00
        Public Const TYPE_Q101_CA As String = "00"
        ''' Fusion Splicer Type information Q101-DA  01
        Public Const TYPE_Q101_DA As String = "01"
        ''' Fusion Splicer Type information Q101-VS  02
        Public Const TYPE_Q101_VS As String = "02"
        ''' Fusion Splicer Type information Q101-VU  03
        Public Const TYPE_Q101_VU As String = "03"
        ''' Fusion Splicer Type information Q101-M4  04
        Public Const TYPE_Q101_M4 As String = "04"
        ''' Fusion Splicer Type information Q101-M12  05
        Public Const TYPE_Q101_M12 As String = "05"
        ''' Fusion Splicer Type information QH201-VS  06
        Public Const TYPE_QH201_VS As String = "06"
        ''' Fusion Splicer Type information 201 Plus-M4  07
        Public Const TYPE_201_PLUS_M4 As String = "07"
        ''' Fusion Splicer Type information QH201-M4  08
        Public Const TYPE_QH201_M4 As String = "08"
        ''' Fusion Splicer Type information 71C  09
        Public Const TYPE_71C As String = "09"
        ''' Fusion Splicer Type information CA6  10
        Public Const CA6 As String = "10"
        ''' Fusion Splicer Type information 71-VS  11
        Public Const TYPE_71VS As String = "11"
        ''' Fusion Splicer Type information 201 Plus-VS  12
        Public Const TYPE_201_PLUS_VS As String = "12"
        ''' Fusion Splicer Type information 71-M4  13
        Public Const TYPE_71M4 As String = "13"
        ''' Fusion Splicer Type information 71-M8  14
        Public Const TYPE_71M8 As String = "14"
        ''' Fusion Splicer Type information 71-M12  15
        Public Const TYPE_71M12 As String = "15"
        ''' Fusion Splicer Type information 201-VS  16
        Public Const TYPE_201VS As String = "16"
        ''' Fusion Splicer Type information 201 Plus-M4  17
        Public Const TYPE_201_PLUS_M4_2 As String = "17"
        ''' Fusion Splicer Type information 201-M4  18
        Public Const TYPE_201M4 As String = "18"
        ''' Fusion Splicer Type information 81C  19
        Public Const TYPE_81C As String = "19"
        ''' Fusion Splicer Type information 81-M12  20
        Public Const TYPE_81M12 As String = "20"
        ''' Fusion Splicer Type information 100 SMF/MMF & MM  21
        Public Const TYPE_100S As String = "21"
        ''' Fusion Splicer Type information Q102-CA Plus  22
        Public Const TYPE_Q102_CA_PLUS As String = "22"
        ''' Fusion Splicer Type information 72C Plus  23
        Public Const TYPE_72C_PLUS As String = "23"
        ''' Fusion Splicer Type information Z1C  24
        Public Const Z1C As String = "24"
        ''' Fusion Splicer Type information 82C Plus  25
        Public Const TYPE_82C_PLUS As String = "25"
        ''' Fusion Splicer Type information 71C-01
        Public Const TYPE_71C_01 As String = "26"
        ''' Fusion Splicer Type information 71C-BT
        Public Const TYPE_71C_BT As String = "27"
        ''' Fusion Splicer Type information 71C-01DTAG
        Public Const TYPE_71C_01DTAG As String = "28"
        ''' Fusion Splicer Type information 71-VSD
        Public Const TYPE_71VSD As String = "29"
        ''' Fusion Splicer Type information 71-M4D
        Public Const TYPE_71M4D As String = "30"
        ''' Fusion Splicer Type information 71-M8D
        Public Const TYPE_71M8D As String = "31"
        ''' Fusion Splicer Type information 71C-NTTREC
        Public Const TYPE_71C_NTTREC As String = "32"
        ''' Fusion Splicer Type information 201 Plus-VS-2
        Public Const TYPE_201_PLUS_VS_2 As String = "33"
        ''' Fusion Splicer Type information 201-M4D
        Public Const TYPE_201M4D As String = "34"
        ''' Fusion Splicer Type information 201-VSD
        Public Const TYPE_201VSD As String = "35"
        ''' Fusion Splicer Type information 201-M4-NTTREC
        Public Const TYPE_201M4_NTTREC As String = "36"
        ''' Fusion Splicer Type information 201-VS-NTTREC
        Public Const TYPE_201VS_NTTREC As String = "38"
        ''' Fusion Splicer Type information Q101-CA Plus
        Public Const TYPE_Q101_CA_PLUS As String = "39"
        ''' Fusion Splicer Type information 201 Plus-M4D
        Public Const TYPE_201_PLUS_M4D As String = "40"
        ''' Fusion Splicer Type information 71C_Plus
        Public Const TYPE_71C_PLUS As String = "42"
        ''' Fusion Splicer Type information 71C_Plus_BT
        Public Const TYPE_71C_PLUS_BT As String = "43"
        ''' Fusion Splicer Type information 71C_Plus_NTTREC
        Public Const TYPE_71C_PLUS_NTTREC As String = "44"
        ''' Fusion Splicer Type information 71C_Plus_01
        Public Const TYPE_71C_PLUS_01 As String = "45"
        ''' Fusion Splicer Type information 71C_Plus_01DTAG
        Public Const TYPE_71C_PLUS_01DTAG As String = "46"
        ''' Fusion Splicer Type information 72C_Plus_BT
        Public Const TYPE_72C_PLUS_BT As String = "47"
        ''' Fusion Splicer Type information 72C_Plus_01
        Public Const TYPE_72C_PLUS_01 As String = "48"
        ''' Fusion Splicer Type information 201 Plus-VSD
        Public Const TYPE_201_PLUS_VSD As String = "52"
        ''' Fusion Splicer Type information 81C_Plus
        Public Const TYPE_81C_PLUS As String = "55"
        ''' Fusion Splicer Type information 81C_Plus_FA
        Public Const TYPE_81C_PLUS_FA As String = "56"
        ''' Fusion Splicer Type information Z1C_Plus
        Public Const Z1C_PLUS As String = "58"
        ''' Fusion Splicer Type information 201e-VS
        Public Const TYPE_201e_VS As String = "59"
        ''' Fusion Splicer Type information 201e-M4
        Public Const TYPE_201e_M4 As String = "60"
        ''' Fusion Splicer Type information 201e-M4-NTTREC
        Public Const TYPE_201e_M4_NTTREC As String = "61"
        ''' Fusion Splicer Type information 201e-VSD_NTTREC
        Public Const TYPE_201e_VSD_NTTREC As String = "62"
        ''' Fusion Splicer Type information 201e-M4D_NTTREC
        Public Const TYPE_201e_M4D_NTTREC As String = "63"
        ''' Fusion Splicer Type information 100Se
        Public Const TYPE_100Se As String = "64"
        ''' Fusion Splicer Type information Z1C_Z1C_Plus
        Public Const Z1C_Z1C_PLUS As String = "65"
        ''' Fusion Splicer Type information 201e-VS_NTTREC
        Public Const TYPE_201e_VS_NTTREC As String = "66"
        ''' Fusion Splicer Type information Q101-VS_Plus_Z1C_Plus
        Public Const TYPE_Q101_VS_PLUS_Z1C_PLUS As String = "67"
        ''' Fusion Splicer Type information T55_Z1C_Plus
        Public Const T55_Z1C_PLUS As String = "68"
        ''' Fusion Splicer Type information T600C_Z1C_Plus
        Public Const T600C_Z1C_PLUS As String = "69"
        ''' Fusion Splicer Type information T400S_Plus_Z1C_Plus
        Public Const T400S_PLUS_Z1C_PLUS As String = "70"
        ''' Fusion Splicer Type information T400S
        Public Const T400S As String = "72"
        ''' Fusion Splicer Type information Q102-CA
        Public Const TYPE_Q102_CA As String = "73"
        ''' Fusion Splicer Type information 72C
        Public Const TYPE_72C As String = "74"
        ''' Fusion Splicer Type information 72C_BT
        Public Const TYPE_72C_BT As String = "75"
        ''' Fusion Splicer Type information 72C_01
        Public Const TYPE_72C_01 As String = "76"
        ''' Fusion Splicer Type information 82C
        Public Const TYPE_82C As String = "77"
        ''' Fusion Splicer Type information 82C FA
        Public Const TYPE_82C_FA As String = "78"
        ''' Fusion Splicer Type information T600CS
        Public Const T600CS As String = "81"
        ''' Fusion Splicer Type information 82C_Plus_FA
        Public Const TYPE_82C_PLUS_FA As String = "82"
        ''' Fusion Splicer Type information T_Q102_CA Plus CS (T-Q102CAPCS)
        Public Const T_Q102_CA_PLUS_CS As String = "83"
        ''' Fusion Splicer Type information Z2C(2)
        Public Const Z2C As String = "84"
        ''' Fusion Splicer Type information T56(2)
        Public Const T56 As String = "85"
        ''' Fusion Splicer Type information T601C
        Public Const T601C As String = "86"
        ''' Fusion Splicer Type information Q102-VS
        Public Const TYPE_Q102_VS As String = "87"
        ''' Fusion Splicer Type information T57
        Public Const T57 As String = "89"
        ''' Fusion Splicer Type information T-601CS
        Public Const T601CS As String = "90"
        ''' Fusion Splicer Type information T-400S_Lynx_Connectorizer
        Public Const T400S_LYNX_CONNECTORIZER As String = "88"
        ''' Fusion Splicer Type information 82C_FA_E2
        Public Const TYPE_82C_FA_E2 As String = "91"
        ''' Fusion Splicer Type information 82C_01
        Public Const TYPE_82C_01 As String = "92"

        ''' Fusion Splicer Type information Q102-M12
        Public Const TYPE_Q102_M12 As String = "41"
        ''' Fusion Splicer Type information 72M4
        Public Const TYPE_72M4 As String = "49"
        ''' Fusion Splicer Type information 72M8
        Public Const TYPE_72M8 As String = "50"
        ''' Fusion Splicer Type information 72M12
        Public Const TYPE_72M12 As String = "51"
        ''' Fusion Splicer Type information 72M4D
        Public Const TYPE_72M4D As String = "53"
        ''' Fusion Splicer Type information 72M8D
        Public Const TYPE_72M8D As String = "54"
        ''' Fusion Splicer Type information 82M12
        Public Const TYPE_82M12 As String = "57"
        ''' Fusion Splicer Type information 72M12-200
        Public Const T_72M12_200 As String = "93"
        ''' Fusion Splicer Type information Q102M12-200
        Public Const T_Q102_M12_200 As String = "94"
        ''' Fusion Splicer Type information 72M16-200
        Public Const T_72M16_200 As String = "95"
        ''' Fusion Splicer Type information Q102M16-200
        Public Const T_Q102_M16_200 As String = "96"

        ''' Fusion Splicer Type information T-81SE
        Public Const T_81SE As String = "98"
        ''' Fusion Splicer Type information T_601CST
        Public Const T_601CST As String = "99"
        ''' Fusion Splicer Type information T_502S
        Public Const T_502S As String = "A0"
        ''' Fusion Splicer Type information Z2C_Z1C
        Public Const Z2C_Z1C As String = "A1"
        ''' Fusion Splicer Type information Q502S
        Public Const TYPE_Q502S As String = "A2"
        ''' Fusion Splicer Type information UJS-S200 (Station Adapter 200)
        Public Const UJS_S200 As String = "00"
        ''' Fusion Splicer Type information UJS-S200 (Station Adapter 200) Name
        Public Const UJS_S200_NAME As String = "UJS-S200"
        ''' Fusion Splicer Type information Z2C_Plus
        Public Const Z2C_PLUS As String = "A4"
        ''' Fusion Splicer Type information T_56_Plus
        Public Const T_56_PLUS As String = "A5"
        ''' Fusion Splicer Type information T-601C_Plus
        Public Const T_601C_PLUS As String = "A6"
        ''' Fusion Splicer Type information Q102-VS Plus
        Public Const TYPE_Q102_VS_PLUS As String = "A7"
        ''' Fusion Splicer Type information T_57_Plus
        Public Const T_57_PLUS As String = "A8"
        ''' Fusion Splicer Type information T-601CS_Plus
        Public Const T_601CS_PLUS As String = "A9"
        ''' Fusion Splicer Type information T-81SE_Plus
        Public Const T_81SE_PLUS As String = "AA"
        '   T-402S = 0xAC
        Public Const T_402S As String = "AC"
        ''' Fusion Splicer Type information T_57C-02_Plus
        Public Const T_57C_02_PLUS As String = "AD"
        ''' Fusion Splicer Type information T-601CST_Plus
        Public Const T_601CST_PLUS As String = "AE"
        ''' Fusion Splicer Type information T-701CST Plus
        Public Const T_701CST_PLUS As String = "AF"
        ''' Fusion Splicer Type information CA6_PLUS
        Public Const CA6_PLUS As String = "AL"
        ''' Fusion Splicer Type information S1V
        Public Const S1V As String = "AM"
        ''' Fusion Splicer Type information S1V_Ultra
        Public Const S1V_Ultra As String = "AN"
        ''' Fusion Splicer Type information 72C-01 Plus MJ301
        Public Const TYPE_72C_01_PLUS_MJ301 As String = "AP"
        '66.0 ADD START
        ''' Fusion Splicer Type information Q102-M Plus '66.0 ADD
        Public Const TYPE_Q102_M_PLUS As String = "AH"
        ''' Fusion Splicer Type information 72M Plus '' 66.0 ADD
        Public Const TYPE_72M_PLUS As String = "AJ"
        ''' Fusion Splicer Type information 82M Plus ''66.0 ADD
        Public Const TYPE_82M_PLUS As String = "AK"
        '66.0 ADD End
        ''' Fusion Splicer Type information T-601-CSM Plus ''66.1 ADD
        Public Const T_601_CSM_PLUS As String = "AR"
        ''' Fusion Splicer Type information T-801-CSM Plus 66.1 add 2023/4/12
        Public Const T_801_CSM_PLUS As String = "AT"
        ''' Fusion Splicer Type information 82M12_T
        Public Const TYPE_82M12_T As String = "AW"
        ''' Splicer Type Information
        Public Const QWIK_FUSE_INSTALLER_2 As String = "AX"

    End Class
#End Region

End Module
