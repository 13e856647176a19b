Namespace My.Resources

    Friend Module Resources

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property REMOTE_RAD_DENY() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("REMOTE_RAD_DENY", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property REMOTE_RAD_PERMIT() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("REMOTE_RAD_PERMIT", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property REMOTECONTROL_MSG_INFO_OUTSIDE_MAINTENANCE_DISABLED() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("REMOTECONTROL_MSG_INFO_OUTSIDE_MAINTENANCE_DISABLED", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property REMOTECONTROL_MSG_INFO_OUTSIDE_MAINTENANCE_YESNO() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("REMOTECONTROL_MSG_INFO_OUTSIDE_MAINTENANCE_YESNO", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_BTN_APPLY() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_BTN_APPLY", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_BTN_CANCEL() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_BTN_CANCEL", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_BTN_OK() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_BTN_OK", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_BTN_PROXY() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_BTN_PROXY", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_CHK_ENABLE_PROXY_SERVER() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_CHK_ENABLE_PROXY_SERVER", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_FRM_TITLE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_FRM_TITLE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_GPB_CENTER_SERVER_INFO() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_GPB_CENTER_SERVER_INFO", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_GPB_FUSION_SPLICER_INFO() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_GPB_FUSION_SPLICER_INFO", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_GPB_OTHER_INFO() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_GPB_OTHER_INFO", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_GPB_PROXY() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_GPB_PROXY", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_BASE_URI() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_BASE_URI", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_BAUDRATE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_BAUDRATE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_CAPTURE_DEVICE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_CAPTURE_DEVICE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_FUSION_SPLICER_TYPE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_FUSION_SPLICER_TYPE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_IDENTIFICATION_NO() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_IDENTIFICATION_NO", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_PASSWORD() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_PASSWORD", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_PORT() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_PORT", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_PORT_NAME() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_PORT_NAME", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_READ_TIMEOUT() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_READ_TIMEOUT", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_SERIAL_NO() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_SERIAL_NO", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_SERVER_ADDRESS() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_SERVER_ADDRESS", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_SOFTWARE_VERSION() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_SOFTWARE_VERSION", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_USER_NAME() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_USER_NAME", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_LBL_WRITE_TIMEOUT() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_LBL_WRITE_TIMEOUT", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_TAB_DETAILS() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_TAB_DETAILS", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SETTINGS_TAB_PROXY() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SETTINGS_TAB_PROXY", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_BTN_FONTUPDATE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_BTN_FONTUPDATE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_BTN_UPDATE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_BTN_UPDATE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_LBL_CURRENT() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_LBL_CURRENT", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_LBL_FONTUPDATE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_LBL_FONTUPDATE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_LBL_LATEST() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_LBL_LATEST", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_LBL_TITLE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_LBL_TITLE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_LBL_UPDATE_NEW() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_LBL_UPDATE_NEW", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_LBL_UPDATE_OLD() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_LBL_UPDATE_OLD", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_CHECK_MEMORY1() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_CHECK_MEMORY1", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_CHECK_MEMORY2() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_CHECK_MEMORY2", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_CHECK_MEMORY3() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_CHECK_MEMORY3", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_CHECK_MEMORY4() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_CHECK_MEMORY4", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_CONNECTION_FAILED() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_CONNECTION_FAILED", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_FAILED() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_FAILED", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_VERSION_CHECK() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_ERR_ALRETIA_UPDATE_VERSION_CHECK", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_ERR_FONT_UPDATE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_ERR_FONT_UPDATE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_ERR_FONT_UPDATE_FONT_FILE_NOT_FOUND() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_ERR_FONT_UPDATE_FONT_FILE_NOT_FOUND", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_ERR_SEND_FILE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_ERR_SEND_FILE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_ERR_UPDATE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_ERR_UPDATE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_ERR_UPDATE_DOWNLOAD() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_ERR_UPDATE_DOWNLOAD", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_ERR_UPDATE_NETWORK", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_ALRETIA_POWER_ON() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_ALRETIA_POWER_ON", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_PROGRESS() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_PROGRESS", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_START() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_START", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_UP_TO_DATE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_ALRETIA_UPDATE_UP_TO_DATE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_ALRETIA_WAITING_CONNECTION() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_ALRETIA_WAITING_CONNECTION", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_NEW() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_NEW", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_NEW_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_TRANSFERING_FONT_NEW_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_UPDATE_FONT() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_UPDATE_FONT", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_UPDATE_FONT_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_FONT_UPDATE_UPDATE_FONT_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_OUTSIDE_UPDATE_DISABLED() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_OUTSIDE_UPDATE_DISABLED", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_OUTSIDE_UPDATE_YESNO() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_OUTSIDE_UPDATE_YESNO", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CANCEL() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CANCEL", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_MEMORY() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_MEMORY", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_VERSION() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_CHECK_VERSION", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_COMPLETE_T72CADD() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_COMPLETE_T72CADD", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY_END() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_DOWNLOAD_NECESSARY_END", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_LATEST() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_LATEST", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_MAINTEAPP_UPDATE_REQUIRED() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_MAINTEAPP_UPDATE_REQUIRED", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_POWER_OFF", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_READY_DOWNLOAD() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_READY_DOWNLOAD", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_START_COMFIRM() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_START_COMFIRM", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_END() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_END", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_KNL() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_KNL", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_KNL_END() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_KNL_END", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_RFS() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_RFS", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_RFS_END() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_RFS_END", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_UBT() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_UBT", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_UBT_END() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFER_UBT_END", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_NEW() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_NEW", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_NEW_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APP_NEW_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APPEND() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APPEND", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APPEND_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_APPEND_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_FILE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_FILE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_FILE_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_FILE_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_SYSDATA() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_SYSDATA", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_SYSDATA_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_SYSDATA_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UBL() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UBL", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UBL_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UBL_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_NEW() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_NEW", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_NEW_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_TRANSFERING_UPDATE_NEW_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UNCOMPRESS() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UNCOMPRESS", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_APP_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_FILE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_FILE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_FILE_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_FILE_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_SYSDATA() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_SYSDATA", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_SYSDATA_COMPLETE() As String
            Get
                Dim e = Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_SYSDATA_COMPLETE", Global.MainteApp.My.Resources.Resources.resourceCulture)
                Return e
            End Get
        End Property
    End Module
End Namespace
