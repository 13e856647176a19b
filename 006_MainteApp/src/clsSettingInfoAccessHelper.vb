' Keeps the application's settings in the object returned by clsSettingInfo.getInstance and
' mirrors part of them to an INI-style file, app_setting.conf, under a fixed subfolder of the
' user's roaming application-data folder. loadIniFile fills that object key by key, and each key
' falls back to the value already held whenever the file gives a blank. It must run before any
' persisting setter, because it sets applicationDataPath, which those setters combine into the
' file path. Setters for base URL, center-service permission, proxy, capture device, image-history
' view and auto mode also write the file; the other setters change memory only. Getters return new
' objects filled field by field, and every public method runs inside one lock shared by all
' instances.
Option Strict On

Imports System.IO.Ports
Imports common


Public Class clsSettingInfoAccessHelper
	''' <summary>
	''' Taken once in the constructor; every method reads and writes the settings through this
	''' reference rather than through a copy of its own.
	''' </summary>
	Private settingInfo As clsSettingInfo

	''' <summary>
	''' Shared rather than per instance, so helpers created separately still exclude each other
	''' while they touch the settings object.
	''' </summary>
	Private Shared ReadOnly syncObject As New Object
	Public Sub New()
		settingInfo = clsSettingInfo.getInstance()
	End Sub

	''' <summary>
	''' Each getter is passed the field's current value as its default, so a blank or absent key
	''' leaves the field as it was. If the file has no BAUD_RATE and baudRate holds 9600, it stays
	''' 9600. A malformed number or boolean throws out of this method. Fields assigned before the
	''' bad key keep their new values, later ones keep their old ones, and SyncLock releases the
	''' lock.
	''' </summary>
	Public Sub loadIniFile()
		' The temp folder gets a new random name on every call, so calling this twice changes
		' tempFolderPath. applicationDataPath must be set before applicationSettingFilePath is
		' built from it.
		SyncLock syncObject

			' Temporary directory path.
			settingInfo.fixedMainteAppInfo.tempFolderPath = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

			' Application data path.
			settingInfo.fixedMainteAppInfo.applicationDataPath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Fusion Splicer Maintenance Tool")


			' Assigned unconditionally and never read from app_setting.conf, so the file cannot
			' override it.
			settingInfo.fixedMainteAppInfo.driverSetupAppPath = "DriverSetupApp.exe"


			' Overview of settings by application.
			Dim applicationSettingFilePath As String = IO.Path.Combine(settingInfo.fixedMainteAppInfo.applicationDataPath, "app_setting.conf")
			' 動画コーデック
			settingInfo.fixedMainteAppInfo.videoCodec = clsApplicationIniUtil.getVideoCodec(applicationSettingFilePath, settingInfo.fixedMainteAppInfo.videoCodec)
			' ベースURL
			settingInfo.fixedMainteAppInfo.baseUrl = clsApplicationIniUtil.getBaseUri(applicationSettingFilePath, settingInfo.fixedMainteAppInfo.baseUrl)
			' A blank CAPTURE_DEVICE keeps the current device name; setCaptureDevice writes this
			' same key back.
			settingInfo.fixedMainteAppInfo.captureDevice = clsApplicationIniUtil.getCaptureDevice(applicationSettingFilePath, settingInfo.fixedMainteAppInfo.captureDevice)
			' COMデバイス名
			settingInfo.fixedMainteAppInfo.comDevice = clsApplicationIniUtil.getComDeviceName(applicationSettingFilePath, settingInfo.fixedMainteAppInfo.comDevice)


			' LANG and the keys around it come from the APP_SETTING section; only the serial block
			' below reads SERIAL_COM.
			settingInfo.fixedMainteAppInfo.language = clsApplicationIniUtil.getLanguage(applicationSettingFilePath, settingInfo.fixedMainteAppInfo.language)

			' Parsed with CInt, so "1500" gives 1500, while a non-numeric value such as "abc"
			' throws and ends the load here.
			settingInfo.fixedMainteAppInfo.resetCommandTimeout = clsApplicationIniUtil.getResetCommandTimeout(applicationSettingFilePath, settingInfo.fixedMainteAppInfo.resetCommandTimeout)

			' コマンド送信間隔
			settingInfo.fixedMainteAppInfo.commandInterval = clsApplicationIniUtil.getCommandInterval(applicationSettingFilePath, settingInfo.fixedMainteAppInfo.commandInterval)

			' Overview of the connected FS.
			' 融着機種
			settingInfo.connectedFusionSplicerInfo.fusionSplicerType = clsApplicationIniUtil.getFusionSplicerType(applicationSettingFilePath, settingInfo.connectedFusionSplicerInfo.fusionSplicerType)
			' 製造番号
			settingInfo.connectedFusionSplicerInfo.serialNo = clsApplicationIniUtil.getSerialNo(applicationSettingFilePath, settingInfo.connectedFusionSplicerInfo.serialNo)
			' BID
			settingInfo.connectedFusionSplicerInfo.bid = clsApplicationIniUtil.getBid(applicationSettingFilePath, settingInfo.connectedFusionSplicerInfo.bid)
			' ファームウェアバージョン
			settingInfo.connectedFusionSplicerInfo.firmwareVersion = clsApplicationIniUtil.getFirmwareVersion(applicationSettingFilePath, settingInfo.connectedFusionSplicerInfo.firmwareVersion)


			' Serial communication setting definition.
			settingInfo.serialComSettingInfo.portName = clsApplicationIniUtil.getPortName(applicationSettingFilePath, settingInfo.serialComSettingInfo.portName)
			' BAUD_RATE is read here, but setBaudRate changes memory only, so a baud rate set at
			' run time returns to the file's value on the next load.
			settingInfo.serialComSettingInfo.baudRate = clsApplicationIniUtil.getBaudRate(applicationSettingFilePath, settingInfo.serialComSettingInfo.baudRate)
			' STOP_BITS is a digit code translated by getStopBits, not an enum name.
			settingInfo.serialComSettingInfo.stopBits = clsApplicationIniUtil.getStopBits(applicationSettingFilePath, settingInfo.serialComSettingInfo.stopBits)
			settingInfo.serialComSettingInfo.writeTimeout = clsApplicationIniUtil.getWriteTimeout(applicationSettingFilePath, settingInfo.serialComSettingInfo.writeTimeout)
			settingInfo.serialComSettingInfo.readTimeout = clsApplicationIniUtil.getReadTimeout(applicationSettingFilePath, settingInfo.serialComSettingInfo.readTimeout)
			' DATA_BITS goes through CInt like the other integer keys.
			settingInfo.serialComSettingInfo.dataBits = clsApplicationIniUtil.getDataBits(applicationSettingFilePath, settingInfo.serialComSettingInfo.dataBits)
			' DISCARD_NULL, DTR_ENABLE and RTS_ENABLE turn on only for the exact text "1". The
			' text "True" gives False for these three.
			settingInfo.serialComSettingInfo.discardNull = clsApplicationIniUtil.getDiscardNull(applicationSettingFilePath, settingInfo.serialComSettingInfo.discardNull)
			settingInfo.serialComSettingInfo.dtrEnable = clsApplicationIniUtil.getDtrEnable(applicationSettingFilePath, settingInfo.serialComSettingInfo.dtrEnable)
			' HANDSHAKE uses the digit table in getHandshake, whose codes differ from the enum's
			' own numeric values.
			settingInfo.serialComSettingInfo.handshake = clsApplicationIniUtil.getHandshake(applicationSettingFilePath, settingInfo.serialComSettingInfo.handshake)
			' IS_LITTLE_ENDIAN goes through CBool instead, so "True", "false", "1" and "0" are all
			' accepted here, unlike the three flags above.
			settingInfo.serialComSettingInfo.isLittleEndian = clsApplicationIniUtil.getIsLittleEndian(applicationSettingFilePath, settingInfo.serialComSettingInfo.isLittleEndian)
			' PARITY uses the digit table in getParity; an unrecognised digit gives Parity.None
			' rather than the current value.
			settingInfo.serialComSettingInfo.parity = clsApplicationIniUtil.getParity(applicationSettingFilePath, settingInfo.serialComSettingInfo.parity)
			settingInfo.serialComSettingInfo.rtsEnable = clsApplicationIniUtil.getRtsEnable(applicationSettingFilePath, settingInfo.serialComSettingInfo.rtsEnable)
			' readBufferSize and writeBufferSize are loaded here, but getSerialComSettingInfo does
			' not copy them into the object it returns.
			settingInfo.serialComSettingInfo.readBufferSize = clsApplicationIniUtil.getReadBufferSize(applicationSettingFilePath, settingInfo.serialComSettingInfo.readBufferSize)
			settingInfo.serialComSettingInfo.writeBufferSize = clsApplicationIniUtil.getWriteBufferSize(applicationSettingFilePath, settingInfo.serialComSettingInfo.writeBufferSize)

			' SEND_INTERVAL sits in SERIAL_COM, whereas COMMAND_INTERVAL above sits in
			' APP_SETTING.
			settingInfo.serialComSettingInfo.sendInterval = clsApplicationIniUtil.getSendInterval(applicationSettingFilePath, settingInfo.serialComSettingInfo.sendInterval)


			' Proxy information.
			' プロキシ使用
			settingInfo.proxyInfo.proxyEnabled = clsApplicationIniUtil.getProxyEnabled(applicationSettingFilePath, settingInfo.proxyInfo.proxyEnabled)
			' プロキシID
			settingInfo.proxyInfo.proxyId = clsApplicationIniUtil.getProxyId(applicationSettingFilePath, settingInfo.proxyInfo.proxyId)
			' プロキシパスワード
			settingInfo.proxyInfo.proxyPassword = clsApplicationIniUtil.getProxyPassword(applicationSettingFilePath, settingInfo.proxyInfo.proxyPassword)
			' A blank proxy value in the file keeps whatever the field already holds. An empty URI
			' saved by setProxyInfo therefore does not clear proxyUri on reload.
			settingInfo.proxyInfo.proxyUri = clsApplicationIniUtil.getProxyUri(applicationSettingFilePath, settingInfo.proxyInfo.proxyUri)


			' setCenterServicePermission stores "True" or "False", which CBool reads back.
			settingInfo.mainteAppStatusInfo.centerServicePermission = clsApplicationIniUtil.getCenterServicePermission(applicationSettingFilePath, settingInfo.mainteAppStatusInfo.centerServicePermission)


			' No setter writes SOFTWARE_UPDATE_PROCEDURE, so this value changes only when the file
			' is edited.
			settingInfo.mainteAppStatusInfo.softwareUpdateProcedure = clsApplicationIniUtil.getSoftwareUpdateProcedure(applicationSettingFilePath, settingInfo.mainteAppStatusInfo.softwareUpdateProcedure)

			' setImageHistoryView writes this key as decimal text, and it is read back with CInt.
			settingInfo.mainteAppStatusInfo.imageHistoryView = clsApplicationIniUtil.getImageHistoryView(applicationSettingFilePath, settingInfo.mainteAppStatusInfo.imageHistoryView)

			' Despite its name, this call reads the AUTO_MODE key, which setAutoMode writes.
			settingInfo.mainteAppStatusInfo.syncTimeAutoMode = clsApplicationIniUtil.syncTimeAutoMode(applicationSettingFilePath, settingInfo.mainteAppStatusInfo.syncTimeAutoMode)

			' 融着機バリアント (FUSION_SPLICER_VARIANT: OTHER / ST_U7C / ST_T72C)
			modUtil.initFusionSplicerType = clsApplicationIniUtil.getFusionSplicerVariant(applicationSettingFilePath, modUtil.initFusionSplicerType)
		End SyncLock
	End Sub

	''' <summary>
	''' Memory is updated before the file is written, so if the write throws, the new URL stays in
	''' memory without being saved. setBaseUrl_ex is the memory-only variant.
	''' </summary>
	Public Sub setBaseUrl(baseUrl As String)
		SyncLock syncObject
			settingInfo.fixedMainteAppInfo.baseUrl = baseUrl
			clsApplicationIniUtil.setBaseUrl(IO.Path.Combine(settingInfo.fixedMainteAppInfo.applicationDataPath, "app_setting.conf"), baseUrl)
		End SyncLock
	End Sub
	''' <summary>
	''' Sets the same field as setPortName and changes memory only. The next loadIniFile restores
	''' PORT_NAME from the file unless that key is blank.
	''' </summary>
	Public Sub setComPortName(comPortName As String)
		SyncLock syncObject
			settingInfo.serialComSettingInfo.portName = comPortName
		End SyncLock
	End Sub
	''' <summary>
	''' Memory only; loadIniFile neither reads nor writes this flag.
	''' </summary>
	Public Sub setCenterServiceConnected(centerServiceConnected As Boolean)
		SyncLock syncObject
			settingInfo.mainteAppStatusInfo.centerServiceConnected = centerServiceConnected
		End SyncLock
	End Sub
	''' <summary>
	''' Boolean.ToString writes "True" or "False", a form that getDefaultBoolIfEmpty reads back
	''' through CBool.
	''' </summary>
	Public Sub setCenterServicePermission(centerServicePermission As Boolean)
		SyncLock syncObject
			settingInfo.mainteAppStatusInfo.centerServicePermission = centerServicePermission
			clsApplicationIniUtil.setCenterServicePermission(IO.Path.Combine(settingInfo.fixedMainteAppInfo.applicationDataPath, "app_setting.conf"), centerServicePermission.ToString)
		End SyncLock
	End Sub
	''' <summary>
	''' All four fields are set under one lock, so getConnectedFusionSplicerInfo sees all old or all
	''' new values, never a mix. A later loadIniFile replaces type, serial number and BID with
	''' non-blank file values. designTableNumber is not loaded from the file, so only this method
	''' sets it.
	''' </summary>
	Public Sub setIdentificationData(fusionSplicerType As String, serialNo As String, bid As String, designTableNumber As String)
		SyncLock syncObject

			settingInfo.connectedFusionSplicerInfo.fusionSplicerType = fusionSplicerType
			settingInfo.connectedFusionSplicerInfo.serialNo = serialNo
			settingInfo.connectedFusionSplicerInfo.bid = bid
			settingInfo.connectedFusionSplicerInfo.designTableNumber = designTableNumber
		End SyncLock
	End Sub

	''' <summary>
	''' The connectedFusionSplicerAddInfo setters here and below change memory only; no file key
	''' backs these fields.
	''' </summary>
	Public Sub setConnectedFusionSplicerAddInfo_login(login As Integer)
		SyncLock syncObject
			settingInfo.connectedFusionSplicerAddInfo.login = login
		End SyncLock
	End Sub
	Public Sub setConnectedFusionSplicerAddInfo_funclock(function_lock_sw As Boolean)
		SyncLock syncObject
			settingInfo.connectedFusionSplicerAddInfo.function_lock_sw = function_lock_sw
		End SyncLock
	End Sub
	''' <summary>
	''' The three panel-menu flags are set together so that getConnectedFusionSplicerAddInfo returns
	''' them as one consistent set.
	''' </summary>
	Public Sub setConnectedFusionSplicerAddInfo_menu(setPanelMenuEnabledSw_menu As Boolean, setPanelMenuEnabledSw_sp As Boolean, setPanelMenuEnabledSw_hp As Boolean)
		SyncLock syncObject
			settingInfo.connectedFusionSplicerAddInfo.setPanelMenuEnabledSw_menu = setPanelMenuEnabledSw_menu
			settingInfo.connectedFusionSplicerAddInfo.setPanelMenuEnabledSw_sp = setPanelMenuEnabledSw_sp
			settingInfo.connectedFusionSplicerAddInfo.setPanelMenuEnabledSw_hp = setPanelMenuEnabledSw_hp
		End SyncLock
	End Sub
	Public Sub setConnectedFusionSplicerAddInfo_edtsw(splice_heat_cond_no_user_edit_sw As Boolean)
		SyncLock syncObject
			settingInfo.connectedFusionSplicerAddInfo.splice_heat_cond_no_user_edit_sw = splice_heat_cond_no_user_edit_sw
		End SyncLock
	End Sub

	''' <summary>
	''' Same effect as setComPortName: memory only, without writing PORT_NAME.
	''' </summary>
	Public Sub setPortName(portName As String)
		SyncLock syncObject
			settingInfo.serialComSettingInfo.portName = portName
		End SyncLock
	End Sub
	Public Sub setBaudRate(baudRate As Integer)
		SyncLock syncObject
			settingInfo.serialComSettingInfo.baudRate = baudRate
		End SyncLock
	End Sub
	''' <summary>
	''' Both timeouts change under one lock, so a concurrent getSerialComSettingInfo cannot see one
	''' new value paired with one old value.
	''' </summary>
	Public Sub setSerialTimeout(readTimeout As Integer, writeTimeout As Integer)
		SyncLock syncObject
			settingInfo.serialComSettingInfo.readTimeout = readTimeout
			settingInfo.serialComSettingInfo.writeTimeout = writeTimeout
		End SyncLock
	End Sub
	''' <summary>
	''' FIRMWARE_VERSION is read at load but never written, so this value lasts only until the next
	''' loadIniFile finds a non-blank key.
	''' </summary>
	Public Sub setFirmwareVersion(firmwareVersion As String)
		SyncLock syncObject
			settingInfo.connectedFusionSplicerInfo.firmwareVersion = firmwareVersion
		End SyncLock
	End Sub
	''' <summary>
	''' The version text and the isLatest flag are stored as a pair under one lock.
	''' </summary>
	Public Sub setLatestFirmwareVersion(latestFirmwareVersion As String, isLatest As Boolean)
		SyncLock syncObject
			settingInfo.mainteAppStatusInfo.latestFirmwareVersion = latestFirmwareVersion
			settingInfo.mainteAppStatusInfo.isLatest = isLatest
		End SyncLock
	End Sub
	''' <summary>
	''' VB Trim strips leading and trailing spaces, so " abc " is stored as "abc", and it returns an
	''' empty string for Nothing. Memory is fully updated before any file write starts.
	''' </summary>
	Public Sub setProxyInfo(proxyEnabled As Boolean, proxyUri As String, proxyId As String, proxyPassword As String)
		SyncLock syncObject
			settingInfo.proxyInfo.proxyEnabled = proxyEnabled
			settingInfo.proxyInfo.proxyUri = Trim(proxyUri)
			settingInfo.proxyInfo.proxyId = Trim(proxyId)
			settingInfo.proxyInfo.proxyPassword = Trim(proxyPassword)
			' Four separate writes, one per key. If a later write throws, the earlier keys stay
			' written and memory already holds all four values.
			clsApplicationIniUtil.setProxyEnabled(IO.Path.Combine(settingInfo.fixedMainteAppInfo.applicationDataPath, "app_setting.conf"), settingInfo.proxyInfo.proxyEnabled.ToString)
			clsApplicationIniUtil.setProxyUri(IO.Path.Combine(settingInfo.fixedMainteAppInfo.applicationDataPath, "app_setting.conf"), settingInfo.proxyInfo.proxyUri)
			clsApplicationIniUtil.setProxyId(IO.Path.Combine(settingInfo.fixedMainteAppInfo.applicationDataPath, "app_setting.conf"), settingInfo.proxyInfo.proxyId)
			clsApplicationIniUtil.setProxyPassword(IO.Path.Combine(settingInfo.fixedMainteAppInfo.applicationDataPath, "app_setting.conf"), settingInfo.proxyInfo.proxyPassword)
		End SyncLock
	End Sub
	''' <summary>
	''' Persisted to CAPTURE_DEVICE, the key getCaptureDevice reads at load.
	''' </summary>
	Public Sub setCaptureDevice(captureDevice As String)
		SyncLock syncObject
			settingInfo.fixedMainteAppInfo.captureDevice = captureDevice
			clsApplicationIniUtil.setCaptureDevice(IO.Path.Combine(settingInfo.fixedMainteAppInfo.applicationDataPath, "app_setting.conf"), settingInfo.fixedMainteAppInfo.captureDevice)
		End SyncLock
	End Sub

	''' <summary>
	''' Memory only; loadIniFile never touches version.
	''' </summary>
	Public Sub setMainteAppVersion(version As String)
		SyncLock syncObject
			settingInfo.fixedMainteAppInfo.version = version
		End SyncLock
	End Sub

	''' <summary>
	''' The value is written as decimal text, so 3 becomes "3", and getImageHistoryView reads it
	''' back with CInt.
	''' </summary>
	Public Sub setImageHistoryView(imageHistoryView As Integer)
		SyncLock syncObject
			settingInfo.mainteAppStatusInfo.imageHistoryView = imageHistoryView
			clsApplicationIniUtil.setImageHistoryView(IO.Path.Combine(settingInfo.fixedMainteAppInfo.applicationDataPath, "app_setting.conf"), settingInfo.mainteAppStatusInfo.imageHistoryView.ToString)
		End SyncLock
	End Sub

	''' <summary>
	''' Writes the AUTO_MODE key as "True" or "False"; loadIniFile reads it back through
	''' syncTimeAutoMode.
	''' </summary>
	Public Sub setAutoMode(autoMode As Boolean)
		SyncLock syncObject
			settingInfo.mainteAppStatusInfo.syncTimeAutoMode = autoMode
			clsApplicationIniUtil.setSyncTimeAutoMode(IO.Path.Combine(settingInfo.fixedMainteAppInfo.applicationDataPath, "app_setting.conf"), autoMode.ToString)
		End SyncLock
	End Sub

	''' <summary>
	''' Changes only the in-memory URL; the next loadIniFile takes BASE_URI from the file again if
	''' that key is non-blank.
	''' </summary>
	Public Sub setBaseUrl_ex(baseUrl As String)
		SyncLock syncObject
			settingInfo.fixedMainteAppInfo.baseUrl = baseUrl
		End SyncLock
	End Sub

	''' <summary>
	''' The result object is created outside the lock, and all fields are read inside it, so the
	''' snapshot is consistent. Reassigning a field of the returned object does not change the
	''' shared settings.
	''' </summary>
	Public Function getFixedMainteAppInfo() As clsSettingInfo.clsFixedMainteAppInfo
		Dim retVal As New clsSettingInfo.clsFixedMainteAppInfo
		SyncLock syncObject
			With settingInfo.fixedMainteAppInfo
				retVal.baseUrl = .baseUrl
				retVal.fusionSplicerTypeNameMaster = .fusionSplicerTypeNameMaster
				retVal.supportFusionSplicerType = .supportFusionSplicerType
				retVal.receiveFileInfo = .receiveFileInfo
				retVal.captureDevice = .captureDevice
				retVal.tempFolderPath = .tempFolderPath
				retVal.videoCodec = .videoCodec
				retVal.applicationDataPath = .applicationDataPath
				retVal.comDevice = .comDevice
				retVal.commandTimeoutInfo = .commandTimeoutInfo
				retVal.version = .version
				retVal.language = .language
				retVal.resetCommandTimeout = .resetCommandTimeout
				retVal.commandInterval = .commandInterval
				retVal.driverSetupAppPath = .driverSetupAppPath
			End With
		End SyncLock
		Return retVal
	End Function

	''' <summary>
	''' Includes designTableNumber, which only setIdentificationData supplies.
	''' </summary>
	Public Function getConnectedFusionSplicerInfo() As clsSettingInfo.clsConnectedFusionSplicerInfo
		Dim retVal As New clsSettingInfo.clsConnectedFusionSplicerInfo
		SyncLock syncObject
			With settingInfo.connectedFusionSplicerInfo
				retVal.serialNo = .serialNo
				retVal.bid = .bid
				retVal.firmwareVersion = .firmwareVersion
				retVal.fusionSplicerType = .fusionSplicerType
				retVal.designTableNumber = .designTableNumber
			End With
		End SyncLock
		Return retVal
	End Function
	''' <summary>
	''' Returns the fields that the four setConnectedFusionSplicerAddInfo methods set, copied under
	''' the lock.
	''' </summary>
	Public Function getConnectedFusionSplicerAddInfo() As clsSettingInfo.clsConnectedFusionSplicerAddInfo
		Dim retVal As New clsSettingInfo.clsConnectedFusionSplicerAddInfo
		SyncLock syncObject
			With settingInfo.connectedFusionSplicerAddInfo
				retVal.login = .login
				retVal.function_lock_sw = .function_lock_sw
				retVal.setPanelMenuEnabledSw_menu = .setPanelMenuEnabledSw_menu
				retVal.setPanelMenuEnabledSw_sp = .setPanelMenuEnabledSw_sp
				retVal.setPanelMenuEnabledSw_hp = .setPanelMenuEnabledSw_hp
				retVal.splice_heat_cond_no_user_edit_sw = .splice_heat_cond_no_user_edit_sw
			End With
		End SyncLock
		Return retVal
	End Function
	''' <summary>
	''' Includes centerServiceConnected, which exists only in memory, together with the file-backed
	''' permission and view values.
	''' </summary>
	Public Function getMainteAppStatusInfo() As clsSettingInfo.clsMainteAppStatusInfo
		Dim retVal As New clsSettingInfo.clsMainteAppStatusInfo
		SyncLock syncObject
			With settingInfo.mainteAppStatusInfo
				retVal.centerServiceConnected = .centerServiceConnected
				retVal.centerServicePermission = .centerServicePermission
				retVal.isLatest = .isLatest
				retVal.latestFirmwareVersion = .latestFirmwareVersion
				retVal.softwareUpdateProcedure = .softwareUpdateProcedure
				retVal.imageHistoryView = .imageHistoryView
				retVal.syncTimeAutoMode = .syncTimeAutoMode

			End With
		End SyncLock
		Return retVal
	End Function
	Public Function getProxyInfo() As clsSettingInfo.clsProxyInfo
		Dim retVal As New clsSettingInfo.clsProxyInfo
		SyncLock syncObject
			With settingInfo.proxyInfo
				retVal.proxyEnabled = .proxyEnabled
				retVal.proxyUri = .proxyUri
				retVal.proxyId = .proxyId
				retVal.proxyPassword = .proxyPassword
			End With
		End SyncLock
		Return retVal
	End Function
	''' <summary>
	''' Fields not listed here, such as the two buffer sizes, keep whatever a new
	''' clsSerialComSettingInfo starts with.
	''' </summary>
	Public Function getSerialComSettingInfo() As clsSettingInfo.clsSerialComSettingInfo
		Dim retVal As New clsSettingInfo.clsSerialComSettingInfo
		SyncLock syncObject
			With settingInfo.serialComSettingInfo
				retVal.portName = .portName
				retVal.baudRate = .baudRate
				retVal.dataBits = .dataBits
				retVal.readTimeout = .readTimeout
				retVal.writeTimeout = .writeTimeout
				retVal.parity = .parity
				retVal.stopBits = .stopBits
				retVal.rtsEnable = .rtsEnable
				retVal.handshake = .handshake
				retVal.dtrEnable = .dtrEnable
				retVal.discardNull = .discardNull
				retVal.isLittleEndian = .isLittleEndian
				retVal.sendInterval = .sendInterval

			End With
		End SyncLock
		Return retVal
	End Function

	''' <summary>
	''' Information access to the INI file
	''' </summary>
	''' <remarks></remarks>
	Private Class clsApplicationIniUtil

		''' <summary>
		''' Reads LANG as text; only whitespace or Nothing falls back to defval.
		''' </summary>
		Public Shared Function getLanguage(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "LANG"), defval)
			Return value
		End Function
		Public Shared Function getBaseUri(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "BASE_URI"), defval)
			Return value
		End Function

		''' <summary>
		''' シリアルNO.の読込み
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defVal"></param>
		''' <returns>SERIAL_NO</returns>
		''' <remarks></remarks>
		Public Shared Function getSerialNo(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "SERIAL_NO"), defval)
			Return value
		End Function
		''' <summary>
		''' BID.の読込み
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defVal"></param>
		''' <returns>BID</returns>
		''' <remarks></remarks>
		Public Shared Function getBid(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "BID"), defval)
			Return value
		End Function
		''' <summary>
		''' ファームウェアバージョンデータ.の読込み
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defVal"></param>
		''' <returns>FIRMWARE_VERSION</returns>
		''' <remarks></remarks>
		Public Shared Function getFirmwareVersion(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "FIRMWARE_VERSION"), defval)
			Return value
		End Function
		Public Shared Function getFusionSplicerType(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "FUSION_SPLICER_TYPE"), defval)
			Return value
		End Function

		''' <summary>
		''' The text is trimmed and parsed case-insensitively, so " st_u7c " matches an FSType
		''' member named ST_U7C. The default is passed in as its member name, so a blank key
		''' round-trips to defval. A name that matches no member throws ArgumentException, while a
		''' numeric string such as "5" parses to that number even when no member has it.
		''' </summary>
		Public Shared Function getFusionSplicerVariant(settingFilePath As String, defval As modUtil.FSType) As modUtil.FSType
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "FUSION_SPLICER_VARIANT"), defval.ToString())
			Return CType([Enum].Parse(GetType(modUtil.FSType), value.Trim(), True), modUtil.FSType)
		End Function

		''' <summary>
		''' CBool accepts "True" or "False" in any case, and numbers, where any nonzero value means
		''' True. Other text, such as "yes", throws.
		''' </summary>
		Public Shared Function getCenterServicePermission(settingFilePath As String, defval As Boolean) As Boolean
			Dim value As Boolean = getDefaultBoolIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "CENTER_SERVICE_PERMISSION"), defval)
			Return value
		End Function

		''' <summary>
		''' Reads AUTO_MODE; the missing get prefix does not change its behaviour.
		''' </summary>
		Public Shared Function syncTimeAutoMode(settingFilePath As String, defval As Boolean) As Boolean
			Dim value As Boolean = getDefaultBoolIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "AUTO_MODE"), defval)
			Return value
		End Function

		''' <summary>
		''' コマンド送信制限
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defVal"></param>
		''' <returns>COMMAND_INTERVAL</returns>
		''' <remarks></remarks>
		Public Shared Function getCommandInterval(settingFilePath As String, defVal As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "COMMAND_INTERVAL"), defVal)
			Return value
		End Function
		''' <summary>
		''' プロキシ使用フラグの読込み
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defval"></param>
		''' <returns>PROXY_ENABLED</returns>
		''' <remarks></remarks>
		Public Shared Function getProxyEnabled(settingFilePath As String, defval As Boolean) As Boolean
			Dim value As Boolean = getDefaultBoolIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "PROXY_ENABLED"), defval)
			Return value
		End Function
		''' <summary>
		''' プロキシURL
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defval"></param>
		''' <returns>PROXY_URI</returns>
		''' <remarks></remarks>
		Public Shared Function getProxyUri(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "PROXY_URI"), defval)
			Return value
		End Function
		''' <summary>
		''' プロキシID
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defval"></param>
		''' <returns>PROXY_ID</returns>
		''' <remarks></remarks>
		Public Shared Function getProxyId(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "PROXY_ID"), defval)
			Return value
		End Function
		''' <summary>
		''' プロキシパスワード
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defval"></param>
		''' <returns>PROXY_PASSWORD</returns>
		''' <remarks></remarks>
		Public Shared Function getProxyPassword(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "PROXY_PASSWORD"), defval)
			Return value
		End Function
		''' <summary>
		''' キャプチャデバイス
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defval"></param>
		''' <returns>CAPTURE_DEVICE</returns>
		''' <remarks></remarks>
		Public Shared Function getCaptureDevice(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "CAPTURE_DEVICE"), defval)
			Return value
		End Function
		''' <summary>
		''' キャプチャ品質
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defval"></param>
		''' <returns>CAPTURE_QUALITY</returns>
		''' <remarks></remarks>
		Public Shared Function getCaptureQuality(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "CAPTURE_QUALITY"), defval)
			Return value
		End Function
		''' <summary>
		''' 動画コーデック
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defval"></param>
		''' <returns>VIDEO_CODEC</returns>
		''' <remarks></remarks>
		Public Shared Function getVideoCodec(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "VIDEO_CODEC"), defval)
			Return value
		End Function
		''' <summary>
		''' COMデバイス
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defval"></param>
		''' <returns>COM_DEVICE</returns>
		''' <remarks></remarks>
		Public Shared Function getComDeviceName(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "COM_DEVICE"), defval)
			Return value
		End Function
		''' <summary>
		''' ポート名の読込み。指定されていない場合は既定値を返す。
		''' </summary>
		''' <param name="settingFilePath">設定ファイルパス</param>
		''' <param name="defval">既定値</param>
		''' <returns>ポート名</returns>
		''' <remarks></remarks>
		Public Shared Function getPortName(settingFilePath As String, defval As String) As String
			Dim value As String = getDefaultStrIfEmpty(readIniFile(settingFilePath, "SERIAL_COM", "PORT_NAME"), defval)
			Return value
		End Function

		Public Shared Function getBaudRate(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "SERIAL_COM", "BAUD_RATE"), defval)
			Return value
		End Function

		Public Shared Function getDataBits(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "SERIAL_COM", "DATA_BITS"), defval)
			Return value
		End Function
		Public Shared Function getReadTimeout(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "SERIAL_COM", "READ_TIMEOUT"), defval)
			Return value
		End Function
		Public Shared Function getWriteTimeout(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "SERIAL_COM", "WRITE_TIMEOUT"), defval)
			Return value
		End Function
		''' <summary>
		''' A blank value gives defval. The digits "0" to "4" map to None, Odd, Even, Mark and
		''' Space, the same order as the enum's values. Any other text, such as "5" or "Even", gives
		''' None and not defval.
		''' </summary>
		Public Shared Function getParity(settingFilePath As String, defval As Parity) As Parity
			Dim retVal As Parity = Parity.None
			Dim strVal As String = readIniFile(settingFilePath, "SERIAL_COM", "PARITY")
			If String.IsNullOrWhiteSpace(strVal) Then
				retVal = defval
			Else
				Select Case strVal
					Case "0"
						retVal = Parity.None
					Case "1"
						retVal = Parity.Odd
					Case "2"
						retVal = Parity.Even
					Case "3"
						retVal = Parity.Mark
					Case "4"
						retVal = Parity.Space
					Case Else
						retVal = Parity.None
				End Select
			End If
			Return retVal
		End Function
		''' <summary>
		''' "0" to "3" map to None, One, Two and OnePointFive. Unrecognised text such as "1.5" falls
		''' to One, not to defval.
		''' </summary>
		Public Shared Function getStopBits(settingFilePath As String, defval As StopBits) As StopBits
			Dim retVal As StopBits = StopBits.None
			Dim strVal As String = readIniFile(settingFilePath, "SERIAL_COM", "STOP_BITS")
			If String.IsNullOrWhiteSpace(strVal) Then
				retVal = defval
			Else
				Select Case strVal
					Case "0"
						retVal = StopBits.None
					Case "1"
						retVal = StopBits.One
					Case "2"
						retVal = StopBits.Two
					Case "3"
						retVal = StopBits.OnePointFive
					Case Else
						retVal = StopBits.One
				End Select
			End If
			Return retVal
		End Function

		''' <summary>
		''' Matching is exact text: "1" gives True, while "0", "True" or "yes" give False. Only a
		''' blank value returns defval.
		''' </summary>
		Public Shared Function getRtsEnable(settingFilePath As String, defval As Boolean) As Boolean
			Dim retVal As Boolean = False
			Dim strVal As String = readIniFile(settingFilePath, "SERIAL_COM", "RTS_ENABLE")
			If String.IsNullOrWhiteSpace(strVal) Then
				retVal = defval
			Else
				Select Case strVal
					Case "0"
						retVal = False
					Case "1"
						retVal = True
					Case Else
						retVal = False
				End Select
			End If
			Return retVal
		End Function

		''' <summary>
		''' The digit codes belong to this table rather than to the enum. "1" gives RequestToSend
		''' and "3" gives XOnXOff, although the enum's numeric value of XOnXOff is 1. To get a given
		''' handshake, write its digit from this table.
		''' </summary>
		Public Shared Function getHandshake(settingFilePath As String, defval As Handshake) As Handshake
			Dim retVal As Handshake = Handshake.None
			Dim strVal As String = readIniFile(settingFilePath, "SERIAL_COM", "HANDSHAKE")
			If String.IsNullOrWhiteSpace(strVal) Then
				retVal = defval
			Else
				Select Case strVal
					Case "0"
						retVal = Handshake.None
					Case "1"
						retVal = Handshake.RequestToSend
					Case "2"
						retVal = Handshake.RequestToSendXOnXOff
					Case "3"
						retVal = Handshake.XOnXOff
					Case Else
						retVal = Handshake.None
				End Select
			End If
			Return retVal
		End Function

		''' <summary>
		''' Same rule as getRtsEnable: only "1" turns DTR on.
		''' </summary>
		Public Shared Function getDtrEnable(settingFilePath As String, defval As Boolean) As Boolean
			Dim retVal As Boolean = False
			Dim strVal As String = readIniFile(settingFilePath, "SERIAL_COM", "DTR_ENABLE")
			If String.IsNullOrWhiteSpace(strVal) Then
				retVal = defval
			Else
				Select Case strVal
					Case "0"
						retVal = False
					Case "1"
						retVal = True
					Case Else
						retVal = False
				End Select
			End If
			Return retVal
		End Function

		''' <summary>
		''' Same rule as getRtsEnable: only "1" turns on DISCARD_NULL.
		''' </summary>
		Public Shared Function getDiscardNull(settingFilePath As String, defval As Boolean) As Boolean
			Dim retVal As Boolean = False
			Dim strVal As String = readIniFile(settingFilePath, "SERIAL_COM", "DISCARD_NULL")
			If String.IsNullOrWhiteSpace(strVal) Then
				retVal = defval
			Else
				Select Case strVal
					Case "0"
						retVal = False
					Case "1"
						retVal = True
					Case Else
						retVal = False
				End Select
			End If
			Return retVal
		End Function

		''' <summary>
		''' READ_BUFFER_SIZE is read with CInt, and a blank keeps defval.
		''' </summary>
		Public Shared Function getReadBufferSize(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "SERIAL_COM", "READ_BUFFER_SIZE"), defval)
			Return value
		End Function
		Public Shared Function getWriteBufferSize(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "SERIAL_COM", "WRITE_BUFFER_SIZE"), defval)
			Return value
		End Function

		''' <summary>
		''' Uses CBool, so both "True" and "1" give True here, unlike the digit-only flags above.
		''' </summary>
		Public Shared Function getIsLittleEndian(settingFilePath As String, defval As Boolean) As Boolean
			Dim value As Boolean = getDefaultBoolIfEmpty(readIniFile(settingFilePath, "SERIAL_COM", "IS_LITTLE_ENDIAN"), defval)
			Return value
		End Function

		''' <summary>
		''' ソフトウェア更新処理を判定する変数を読込み
		''' </summary>
		''' <param name="settingFilePath"></param>
		''' <param name="defVal"></param>
		''' <returns>SOFTWARE_UPDATE_PROCEDURE</returns>
		''' <remarks></remarks>
		Public Shared Function getSoftwareUpdateProcedure(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "SOFTWARE_UPDATE_PROCEDURE"), defval)
			Return value
		End Function

		''' <summary>
		''' Integer key with the usual CInt rule.
		''' </summary>
		Public Shared Function getResetCommandTimeout(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "RESET_COMMAND_TIMEOUT"), defval)
			Return value
		End Function

		''' <summary>
		''' Read from SERIAL_COM with the usual CInt rule.
		''' </summary>
		Public Shared Function getSendInterval(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "SERIAL_COM", "SEND_INTERVAL"), defval)
			Return value
		End Function
		''' <summary>
		''' Integer key; setImageHistoryView writes it back.
		''' </summary>
		Public Shared Function getImageHistoryView(settingFilePath As String, defval As Integer) As Integer
			Dim value As Integer = getDefaultIntIfEmpty(readIniFile(settingFilePath, "APP_SETTING", "IMAGE_HISTORY_VIEW"), defval)
			Return value
		End Function

		''' <summary>
		''' The setters pass value through unchanged; callers convert Booleans and Integers to text
		''' before calling.
		''' </summary>
		Public Shared Sub setBaseUrl(settingFilePath As String, value As String)
			writeIniFile(settingFilePath, "APP_SETTING", "BASE_URI", value)
		End Sub

		Public Shared Sub setCenterServicePermission(settingFilePath As String, value As String)
			writeIniFile(settingFilePath, "APP_SETTING", "CENTER_SERVICE_PERMISSION", value)
		End Sub

		Public Shared Sub setProxyEnabled(settingFilePath As String, value As String)
			writeIniFile(settingFilePath, "APP_SETTING", "PROXY_ENABLED", value)
		End Sub
		Public Shared Sub setProxyUri(settingFilePath As String, value As String)
			writeIniFile(settingFilePath, "APP_SETTING", "PROXY_URI", value)
		End Sub
		Public Shared Sub setProxyId(settingFilePath As String, value As String)
			writeIniFile(settingFilePath, "APP_SETTING", "PROXY_ID", value)
		End Sub
		Public Shared Sub setProxyPassword(settingFilePath As String, value As String)
			writeIniFile(settingFilePath, "APP_SETTING", "PROXY_PASSWORD", value)
		End Sub
		''' <summary>
		''' Writes PORT_NAME in SERIAL_COM, the key getPortName reads.
		''' </summary>
		Public Shared Sub setPortName(settingFilePath As String, value As String)
			writeIniFile(settingFilePath, "SERIAL_COM", "PORT_NAME", value)
		End Sub
		Public Shared Sub setCaptureDevice(settingFilePath As String, value As String)
			writeIniFile(settingFilePath, "APP_SETTING", "CAPTURE_DEVICE", value)
		End Sub

		Public Shared Sub setImageHistoryView(settingFilePath As String, value As String)
			writeIniFile(settingFilePath, "APP_SETTING", "IMAGE_HISTORY_VIEW", value)
		End Sub

		Public Shared Sub setSyncTimeAutoMode(settingFilePath As String, value As String)
			writeIniFile(settingFilePath, "APP_SETTING", "AUTO_MODE", value)
		End Sub


		''' <summary>
		''' Nothing, "" and "   " all return defval. Any other text is returned as is, without
		''' trimming, so " COM3 " keeps its spaces.
		''' </summary>
		Private Shared Function getDefaultStrIfEmpty(value As String, defval As String) As String
			If String.IsNullOrWhiteSpace(value) Then
				Return defval
			Else
				Return value
			End If
		End Function
		''' <summary>
		''' CInt on a string parses it as a number and rounds half to even. "12" gives 12, "12.5"
		''' gives 12 and "13.5" gives 14. Text such as "abc" throws InvalidCastException, and a
		''' value beyond the Integer range, such as "3000000000", throws OverflowException.
		''' </summary>
		Private Shared Function getDefaultIntIfEmpty(value As String, defval As Integer) As Integer
			If String.IsNullOrWhiteSpace(value) Then
				Return defval
			Else
				Return CInt(value)
			End If
		End Function
		''' <summary>
		''' CBool on a string accepts "True" or "False" in any case, or a number, where "0" gives
		''' False and any nonzero value gives True. Any other text throws InvalidCastException to
		''' the caller.
		''' </summary>
		Private Shared Function getDefaultBoolIfEmpty(value As String, Optional defval As Boolean = False) As Boolean
			If String.IsNullOrWhiteSpace(value) Then
				Return defval
			Else
				Return CBool(value)
			End If
		End Function
	End Class
End Class
