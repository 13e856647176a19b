Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Partial Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MainteApp.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property ABOUT_FRM_INFO_LIBRARY() As String
            Get
                Return ResourceManager.GetString("ABOUT_FRM_INFO_LIBRARY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ABOUT_FRM_TITLE() As String
            Get
                Return ResourceManager.GetString("ABOUT_FRM_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ADDHEATERPROGRAM_BTN_CANCEL() As String
            Get
                Return ResourceManager.GetString("ADDHEATERPROGRAM_BTN_CANCEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ADDHEATERPROGRAM_BTN_OK() As String
            Get
                Return ResourceManager.GetString("ADDHEATERPROGRAM_BTN_OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ADDSPLICEPROGRAM_ATTN_GROUP() As String
            Get
                Return ResourceManager.GetString("ADDSPLICEPROGRAM_ATTN_GROUP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ADDSPLICEPROGRAM_ATTN_RDB1() As String
            Get
                Return ResourceManager.GetString("ADDSPLICEPROGRAM_ATTN_RDB1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ADDSPLICEPROGRAM_ATTN_RDB2() As String
            Get
                Return ResourceManager.GetString("ADDSPLICEPROGRAM_ATTN_RDB2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ADDSPLICEPROGRAM_BTN_CANCEL() As String
            Get
                Return ResourceManager.GetString("ADDSPLICEPROGRAM_BTN_CANCEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ADDSPLICEPROGRAM_BTN_OK() As String
            Get
                Return ResourceManager.GetString("ADDSPLICEPROGRAM_BTN_OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_BTN_TIME_SYNC() As String
            Get
                Return ResourceManager.GetString("APPLICATION_BTN_TIME_SYNC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_BTN_UPLOAD() As String
            Get
                Return ResourceManager.GetString("APPLICATION_BTN_UPLOAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_CHK_AUTOMODE() As String
            Get
                Return ResourceManager.GetString("APPLICATION_CHK_AUTOMODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_GPB_IMPORTANT() As String
            Get
                Return ResourceManager.GetString("APPLICATION_GPB_IMPORTANT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_GPB_SYNC_TIME() As String
            Get
                Return ResourceManager.GetString("APPLICATION_GPB_SYNC_TIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_GPB_UPLOAD() As String
            Get
                Return ResourceManager.GetString("APPLICATION_GPB_UPLOAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_IMAGES_UPLOAD() As String
            Get
                Return ResourceManager.GetString("APPLICATION_IMAGES_UPLOAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_IMAGES_UPLOAD_INFO() As String
            Get
                Return ResourceManager.GetString("APPLICATION_IMAGES_UPLOAD_INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_IMPORTANT() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_IMPORTANT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_SYNCHRONIZED() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_SYNCHRONIZED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_TITLE() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_UPLOAD() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_UPLOAD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_UPLOAD_FILE_DETAIL() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_UPLOAD_FILE_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_UPLOAD_FILE_DETAIL_LOG() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_UPLOAD_FILE_DETAIL_LOG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_UPLOADING() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_UPLOADING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_UPLOADING_FLGET() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_UPLOADING_FLGET", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_UPLOADING_FLGET_LOG() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_UPLOADING_FLGET_LOG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_UPLOADING_NONE() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_UPLOADING_NONE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_LBL_UPLOADING_OK() As String
            Get
                Return ResourceManager.GetString("APPLICATION_LBL_UPLOADING_OK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_MSG_ERR_CLIENT_INFO() As String
            Get
                Return ResourceManager.GetString("APPLICATION_MSG_ERR_CLIENT_INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_MSG_INFO_UPLOAD_ALL_INFO_COMPLETE() As String
            Get
                Return ResourceManager.GetString("APPLICATION_MSG_INFO_UPLOAD_ALL_INFO_COMPLETE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_RAD_DENY() As String
            Get
                Return ResourceManager.GetString("APPLICATION_RAD_DENY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_RAD_PERMIT() As String
            Get
                Return ResourceManager.GetString("APPLICATION_RAD_PERMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property APPLICATION_UPLOAD_INFO() As String
            Get
                Return ResourceManager.GetString("APPLICATION_UPLOAD_INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_BTN_BROWSE() As String
            Get
                Return ResourceManager.GetString("COMMAND_BTN_BROWSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_BTN_CLEAR() As String
            Get
                Return ResourceManager.GetString("COMMAND_BTN_CLEAR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_BTN_SEND() As String
            Get
                Return ResourceManager.GetString("COMMAND_BTN_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_GPB_RECEIVE_BINARY() As String
            Get
                Return ResourceManager.GetString("COMMAND_GPB_RECEIVE_BINARY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_GPB_RECEIVE_TEXT() As String
            Get
                Return ResourceManager.GetString("COMMAND_GPB_RECEIVE_TEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_GPB_SEND_FILE() As String
            Get
                Return ResourceManager.GetString("COMMAND_GPB_SEND_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_LBL_FILE() As String
            Get
                Return ResourceManager.GetString("COMMAND_LBL_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_LBL_OMMAND() As String
            Get
                Return ResourceManager.GetString("COMMAND_LBL_OMMAND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_LBL_OUTPUT() As String
            Get
                Return ResourceManager.GetString("COMMAND_LBL_OUTPUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_LBL_TITLE() As String
            Get
                Return ResourceManager.GetString("COMMAND_LBL_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_ERR_BINARY_RECEIVE() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_ERR_BINARY_RECEIVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_ERR_FILE_SEND_COMMAND_ERROR() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_ERR_FILE_SEND_COMMAND_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_ERR_FILE_SEND_FILE_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_ERR_FILE_SEND_FILE_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_ERR_GET_TIME_FAILED() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_ERR_GET_TIME_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_ERR_READ_PROXY_INFO() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_ERR_READ_PROXY_INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_ERR_RETRY_SYNC() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_ERR_RETRY_SYNC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_ERR_SPLICER_SYNC_FAILED() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_ERR_SPLICER_SYNC_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_ERR_SYNC_FAILED() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_ERR_SYNC_FAILED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_ERR_TEXT_SEND_COMMAND() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_ERR_TEXT_SEND_COMMAND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_INFO_BINARY_RECEIVE_CLIENT_INFO() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_INFO_BINARY_RECEIVE_CLIENT_INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_INFO_ERROR() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_INFO_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_INFO_RESULT() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_INFO_RESULT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_INFO_SEND() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_INFO_SEND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_INFO_SPLICER_SYNC_SUCCESS() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_INFO_SPLICER_SYNC_SUCCESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_INFO_SYNC_SUCCESS() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_INFO_SYNC_SUCCESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_INFO_TRANSFER_IMG_FILE() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_INFO_TRANSFER_IMG_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_MSG_INFO_UPLOAD_DATA_CONFIRM() As String
            Get
                Return ResourceManager.GetString("COMMAND_MSG_INFO_UPLOAD_DATA_CONFIRM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_TAB_RECEIVE_BINARY() As String
            Get
                Return ResourceManager.GetString("COMMAND_TAB_RECEIVE_BINARY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_TAB_RECEIVE_TEXT() As String
            Get
                Return ResourceManager.GetString("COMMAND_TAB_RECEIVE_TEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMAND_TAB_SEND_FILE() As String
            Get
                Return ResourceManager.GetString("COMMAND_TAB_SEND_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_CMS_OUTPUT_CSV_ADD_SN() As String
            Get
                Return ResourceManager.GetString("COMMON_CMS_OUTPUT_CSV_ADD_SN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_CMS_OUTPUT_SCV() As String
            Get
                Return ResourceManager.GetString("COMMON_CMS_OUTPUT_SCV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_FRM_OUTPUT_CSV_CAPTION() As String
            Get
                Return ResourceManager.GetString("COMMON_FRM_OUTPUT_CSV_CAPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_FRM_TITLE_MAITEAPP() As String
            Get
                Return ResourceManager.GetString("COMMON_FRM_TITLE_MAITEAPP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_APPLICATION() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_APPLICATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_APPLICATION_LIMIT() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_APPLICATION_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_COMMAND() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_COMMAND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_ERROR_LOG() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_ERROR_LOG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_HARDWARE() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_HARDWARE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_IMAGE_HISTORY() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_IMAGE_HISTORY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_MAINTENANCE() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_MAINTENANCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_OPERATION() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_OPERATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_REMOTE() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_REMOTE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_SOFTWARE_UPDATE() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_SOFTWARE_UPDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_SPLICEDATA() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_SPLICEDATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_SPLICER_SETTINGS() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_SPLICER_SETTINGS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_HELP_SPLICER_SETTINGS_ADD() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_HELP_SPLICER_SETTINGS_ADD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_MAINTEAPP() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_MAINTEAPP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_SERIALNO() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_SERIALNO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_LBL_TYPE() As String
            Get
                Return ResourceManager.GetString("COMMON_LBL_TYPE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_CAPTION() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_CAPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY_SOFTWAREUPDATE() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_FUSION_SPLICER_STATUS_BUSY_SOFTWAREUPDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_GET_FUSION_SPLICER_TYPE_FILE() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_GET_FUSION_SPLICER_TYPE_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_INIT() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_INIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_MAITEAPP_UPDATE() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_MAITEAPP_UPDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_NETWORK() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_NETWORK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_OUTPUT_CSV() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_OUTPUT_CSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_PERMIT_COMMUNICATION() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_PERMIT_COMMUNICATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_PROXY_AUTH() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_PROXY_AUTH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM_FILE_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM_FILE_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM_IO_ERROR() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM_IO_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM_IO_ERROR_SOFTWAREUPDATE() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM_IO_ERROR_SOFTWAREUPDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE_COMMAND() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE_COMMAND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE_OTHER() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM_SOFTWAREUPDATE_OTHER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM_SPLICER_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM_SPLICER_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM_TIMEOUT() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM_TIMEOUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM_TIMEOUT_SOFTWAREUPDATE() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM_TIMEOUT_SOFTWAREUPDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_LOGIN() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_LOGIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_LOGIN_PERMIT_IPADDRESS() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_LOGIN_PERMIT_IPADDRESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SPLICER_TYPE_NOT_SUPPORTED() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SPLICER_TYPE_NOT_SUPPORTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_THREAD_EXCEPTION() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_THREAD_EXCEPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_UNDEFINED() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_UNDEFINED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_UNHANDLED_EXCEPTION() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_UNHANDLED_EXCEPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_UPDATE_FILE_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_UPDATE_FILE_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_CAPTION() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_CAPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_CENTER_SERVICE_DISALLOWED() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_CENTER_SERVICE_DISALLOWED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_CHANGE_RIM_PLUS() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_CHANGE_RIM_PLUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_DRIVER_SETUP_CANCELED() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_DRIVER_SETUP_CANCELED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_DRIVER_SETUP_REJECT() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_DRIVER_SETUP_REJECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_MAITEAPP_UPDATE_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_MAITEAPP_UPDATE_AVAILABLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_NETWORK_ISNOT_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_NETWORK_ISNOT_AVAILABLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_OUTSIDE_SALES_AREA() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_OUTSIDE_SALES_AREA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_OVERLAP_NUMBER() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_OVERLAP_NUMBER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_RECORDING_FILE_USING() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_RECORDING_FILE_USING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_RUNNING_RECORDING() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_RUNNING_RECORDING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_USB_UNCONNECTED() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_USB_UNCONNECTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_USB_VER_11() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_USB_VER_11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSB_SETTINGS() As String
            Get
                Return ResourceManager.GetString("COMMON_TSB_SETTINGS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_FONT_UPDATE() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_FONT_UPDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_MSG_INFO_SERIAL_LOGIN_INDICATOR_OFF() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_MSG_INFO_SERIAL_LOGIN_INDICATOR_OFF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_MSG_INFO_SERIAL_LOGIN_INDICATOR_ON() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_MSG_INFO_SERIAL_LOGIN_INDICATOR_ON", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_OPERATION_ARC_TEST() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_OPERATION_ARC_TEST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_OPERATION_FUSION_SPLICE() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_OPERATION_FUSION_SPLICE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_REMOTE_CLIENTINFO_MESSAGE() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_REMOTE_CLIENTINFO_MESSAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_REMOTE_COMMAND() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_REMOTE_COMMAND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_REMOTE_CONTROL_TAG() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_REMOTE_CONTROL_TAG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_SOFTWARE_UPDATE() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_SOFTWARE_UPDATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_SPDT_RECEIVING() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_SPDT_RECEIVING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_SPDT_RECEIVING_DOTS() As String
            Get
                Return ResourceManager.GetString("COMMON_TSL_SPDT_RECEIVING_DOTS", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
