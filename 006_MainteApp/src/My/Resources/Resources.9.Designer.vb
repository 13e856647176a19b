Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property OPERATION_MSG_INFO_COMMAND_ERROR() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_COMMAND_ERROR", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_COMMAND_ERROR_ERRCODE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_COMMAND_ERROR_ERRCODE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_COMPLETE_ARC_TEST() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_COMPLETE_ARC_TEST", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_COMPLETE_FUSION_SPLICING() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_COMPLETE_FUSION_SPLICING", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_CONTINUE_FUSION_SPLICE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_CONTINUE_FUSION_SPLICE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_CORE_OFFSET_X() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_CORE_OFFSET_X", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_CORE_OFFSET_Y() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_CORE_OFFSET_Y", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_FOCUS_X() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_FOCUS_X", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_FOCUS_Y() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_FOCUS_Y", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_FUSION_SPLICE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_FUSION_SPLICE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_GET_RESULT_ARC_TEST() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_GET_RESULT_ARC_TEST", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_INSERT_FIBER_Y() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_INSERT_FIBER_Y", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_LOSS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_LOSS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_LOSS_ERROR() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_LOSS_ERROR", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_MENU_END() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_MENU_END", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_MENU_START() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_MENU_START", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_NEED_UPDATE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_NEED_UPDATE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_PROOF_TEST() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_PROOF_TEST", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_REINFORCEMENT_1_COMPLETE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_REINFORCEMENT_1_COMPLETE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_REINFORCEMENT_1_EXECUTE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_REINFORCEMENT_1_EXECUTE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_REINFORCEMENT_2_COMPLETE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_REINFORCEMENT_2_COMPLETE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_REINFORCEMENT_2_EXECUTE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_REINFORCEMENT_2_EXECUTE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_REINFORCEMENT_GET_CONDITION_NUMBER() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_REINFORCEMENT_GET_CONDITION_NUMBER", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_REINFORCEMENT1_SET_FIBERS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_REINFORCEMENT1_SET_FIBERS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_REINFORCEMENT2_SET_FIBERS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_REINFORCEMENT2_SET_FIBERS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_SELECT_HEATER_SETTINGS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_SELECT_HEATER_SETTINGS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_SELECT_SPLICE_SETTINGS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_SELECT_SPLICE_SETTINGS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_SET_FIBERS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_SET_FIBERS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_SET_INITIALIZE_POSITION() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_SET_INITIALIZE_POSITION", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_SPLICE_COMPLETE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_SPLICE_COMPLETE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_SPUTTERING() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_SPUTTERING", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_START_ARC_TEST() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_START_ARC_TEST", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_START_REINFORCEMENT1() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_START_REINFORCEMENT1", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_START_REINFORCEMENT2() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_START_REINFORCEMENT2", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_START_SPLICING() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_START_SPLICING", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_STOP_BEFORE_ARCING() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("OPERATION_MSG_INFO_STOP_BEFORE_ARCING", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_BTN_CAPTURE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_BTN_CAPTURE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_BTN_REC() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_BTN_REC", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_BTN_REC_START() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_BTN_REC_START", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_BTN_REC_STOP() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_BTN_REC_STOP", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_LBL_MESSAGE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_LBL_MESSAGE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_LBL_OPERATOR_MESSAGE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_LBL_OPERATOR_MESSAGE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_LBL_REC() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_LBL_REC", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_LBL_TITLE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_LBL_TITLE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_CLIENT_CAPTURE_INFO() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_CLIENT_CAPTURE_INFO", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_CLIENT_INFO() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_CLIENT_INFO", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_CLIENT_INFO_MESSAGE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_CLIENT_INFO_MESSAGE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_CLIENT_MESSAGE_INFO_FILE_UPLOAD() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_CLIENT_MESSAGE_INFO_FILE_UPLOAD", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_COMMANDSET_CAMERA_CAPTURE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_COMMANDSET_CAMERA_CAPTURE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_COMMANDSET_UPLOAD_FORM_CAPTURE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_COMMANDSET_UPLOAD_FORM_CAPTURE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_COMMANDSET_USB_CONNECTION() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_COMMANDSET_USB_CONNECTION", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_FIRMWARE_UPDATE_STATUS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_FIRMWARE_UPDATE_STATUS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_FIRMWARE_VERSION_NOT_SUPPORTED_COMMAND() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_FIRMWARE_VERSION_NOT_SUPPORTED_COMMAND", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_GET_VIDEO() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_GET_VIDEO", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_MAINTENANCE_STATUS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_MAINTENANCE_STATUS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_NEED_UPDATE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_NEED_UPDATE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_REC() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_REC", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_REMOTE_CONTROL() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_REMOTE_CONTROL", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_REMOTE_CONTROL_CONNECTION_OVER() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_REMOTE_CONTROL_CONNECTION_OVER", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_REMOTE_CONTROL_INVALID_RESPONSE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_REMOTE_CONTROL_INVALID_RESPONSE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_REMOTE_CONTROL_MISMATCH() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_REMOTE_CONTROL_MISMATCH", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_ERR_VIDEOCODEC() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_ERR_VIDEOCODEC", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_AERO_PREVIEW_CHANGE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_AERO_PREVIEW_CHANGE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_COMMAND_ERROR() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_COMMAND_ERROR", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_FILE_RECEIVE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_FILE_RECEIVE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_FILE_SEND() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_FILE_SEND", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_TEXT_RECEIVE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_CLIENT_MESSAGE_INFO_TEXT_RECEIVE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMAND_END() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMAND_END", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMAND_START() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMAND_START", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_7POINT_BRIGHTNESS_CHECK() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_7POINT_BRIGHTNESS_CHECK", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_9POINT_BRIGHTNESS_CHECK() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_9POINT_BRIGHTNESS_CHECK", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_ARC_TEST() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_ARC_TEST", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_BRIGHTNESS_CHECK() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_BRIGHTNESS_CHECK", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_CAMERA_CAPTURE_CAPTION() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_CAMERA_CAPTURE_CAPTION", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_COMPLETE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_COMPLETE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_DUST_CHECK() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_DUST_CHECK", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_FIBER_INSERT() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_FIBER_INSERT", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_FILE_UPLOAD() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_FILE_UPLOAD", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE_DS_NZ() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE_DS_NZ", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE_MM() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE_MM", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE_SM() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_FUSION_SPLICE_SM", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_GET_SPLICE_AND_HEATER_PROGRAMS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_GET_SPLICE_AND_HEATER_PROGRAMS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_IMAGE_PROCESSING() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_IMAGE_PROCESSING", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_INITIALIZING_FIBER_POSITION() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_INITIALIZING_FIBER_POSITION", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_INITIALIZING_SECURITY() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_INITIALIZING_SECURITY", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_INSPECTION() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_INSPECTION", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_LOSS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_LOSS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_LOSS_ERROR() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_LOSS_ERROR", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_MDT() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_MDT", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_MESSAGE_BOX", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_NOT_SET_FIBER", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_OK() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_OK", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_PIXEL_DEFECT() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_PIXEL_DEFECT", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_REC() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_REC", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_REC_BEGIN_CAPTION() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_REC_BEGIN_CAPTION", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_REC_END_CAPTION() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_REC_END_CAPTION", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_CIRCUIT_BOARD() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_CIRCUIT_BOARD", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_HEADER() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_HEADER", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_HEATER() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_HEATER", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_MOTOR() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_MOTOR", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_OPTICAL_SYSTEM() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_SELF_INSPECTION_OPTICAL_SYSTEM", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_SET_FIBER() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_SET_FIBER", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_SPUTTERING() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_SPUTTERING", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_TRIAL_OPERATION() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_TRIAL_OPERATION", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_UNLOCK_GPS() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_UNLOCK_GPS", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_UNLOCK_PAIRING_SECURITY() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_UNLOCK_PAIRING_SECURITY", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_UNLOCK_PASSWORD() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_UNLOCK_PASSWORD", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_UNLOCK_LORDENO() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_UNLOCK_LORDENO", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_UPLOAD_FILE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_UPLOAD_FILE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_UPLOAD_FORM_CAPTURE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_UPLOAD_FORM_CAPTURE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_COMMANDSET_UPLOAD_RECORDING_FILE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_COMMANDSET_UPLOAD_RECORDING_FILE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_CURRENT_STATUS_ACCEPTING() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_CURRENT_STATUS_ACCEPTING", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_CURRENT_STATUS_EXECUTING() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_CURRENT_STATUS_EXECUTING", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_CURRENT_STATUS_RECEIVING() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_CURRENT_STATUS_RECEIVING", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_PERMISSION_DIALOG() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_PERMISSION_DIALOG", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_REC_COMPLETE() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_REC_COMPLETE", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_REMOTE_DIAGNOSIS_MODE_ERROR() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_REMOTE_DIAGNOSIS_MODE_ERROR", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_STATUS_END_REQUEST() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_STATUS_END_REQUEST", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_STATUS_MISMATCH() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_STATUS_MISMATCH", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_STATUS_NORMAL() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_STATUS_NORMAL", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_STATUS_START_REQUEST() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_STATUS_START_REQUEST", resourceCulture)
                Return resourceValue
            End Get
        End Property

        Friend ReadOnly Property REMOTE_MSG_INFO_TERMINATED() As String
            Get
                Dim resourceValue As String = ResourceManager.GetString("REMOTE_MSG_INFO_TERMINATED", resourceCulture)
                Return resourceValue
            End Get
        End Property
    End Module
End Namespace
