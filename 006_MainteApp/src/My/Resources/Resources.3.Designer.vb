Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_CCD() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_CCD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_CENTER_OUTER_DIAMETER() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_CENTER_OUTER_DIAMETER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_CONTRAST() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_CONTRAST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_DIFFERENCE() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_DIFFERENCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_DIFFERENTIAL_FIRST() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_DIFFERENTIAL_FIRST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_DIFFERENTIAL_SECOND() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_DIFFERENTIAL_SECOND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_H() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_H", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_IMAGE_COUNT() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_IMAGE_COUNT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_IO() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_IO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_LINE() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_LINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_LUMINANCE() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_LUMINANCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_NUMBER_OF_PEAKS() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_NUMBER_OF_PEAKS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_SAMPLING_LINE() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_SAMPLING_LINE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_V() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_V", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_X() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_X", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_Y() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_Y", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_MSG_ERR_BRIGHTNESS_CHECK() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_MSG_ERR_BRIGHTNESS_CHECK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_MSG_ERR_GET_IMAGE_DATA() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_MSG_ERR_GET_IMAGE_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_MSG_ERR_INPUT_IMAGE_COUNT_ERROR() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_MSG_ERR_INPUT_IMAGE_COUNT_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_MSG_ERR_INPUT_SAMPLING_LINE_ERROR() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_MSG_ERR_INPUT_SAMPLING_LINE_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_MSG_ERR_LUMINANCE_DATA_ANALYZE() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_MSG_ERR_LUMINANCE_DATA_ANALYZE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_MSG_ERR_SCREEN_SWITCHING() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_MSG_ERR_SCREEN_SWITCHING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_RAD_DIFFERENCE() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_RAD_DIFFERENCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_RAD_DIFFERENTIAL() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_RAD_DIFFERENTIAL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_RAD_H() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_RAD_H", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_RAD_LUMINANCE() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_RAD_LUMINANCE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_RAD_V() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_RAD_V", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_RAD_X() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_RAD_X", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_RAD_Y() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_RAD_Y", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_TBP_LUMINANCE_WAVEFORM() As String
            Get
                Return ResourceManager.GetString("LUMINANCEWAVEFORM_TBP_LUMINANCE_WAVEFORM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MAINTEAPP_DOWNLOAD_BTN_CANCEL() As String
            Get
                Return ResourceManager.GetString("MAINTEAPP_DOWNLOAD_BTN_CANCEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MAINTEAPP_DOWNLOAD_FRM_LABEL() As String
            Get
                Return ResourceManager.GetString("MAINTEAPP_DOWNLOAD_FRM_LABEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MAINTEAPP_DOWNLOAD_MSG_ERR_1() As String
            Get
                Return ResourceManager.GetString("MAINTEAPP_DOWNLOAD_MSG_ERR_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MAINTEAPP_DOWNLOAD_MSG_ERR_2() As String
            Get
                Return ResourceManager.GetString("MAINTEAPP_DOWNLOAD_MSG_ERR_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MAINTEAPP_DOWNLOAD_MSG_ERR_3() As String
            Get
                Return ResourceManager.GetString("MAINTEAPP_DOWNLOAD_MSG_ERR_3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MAINTEAPP_DOWNLOAD_MSG_ERR_4() As String
            Get
                Return ResourceManager.GetString("MAINTEAPP_DOWNLOAD_MSG_ERR_4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MAINTEAPP_DOWNLOAD_STATUS_LABEL() As String
            Get
                Return ResourceManager.GetString("MAINTEAPP_DOWNLOAD_STATUS_LABEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_BTN_INITIALIZING() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_BTN_INITIALIZING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_BTN_MINUS_PULSE() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_BTN_MINUS_PULSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_BTN_MINUS_UM() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_BTN_MINUS_UM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_BTN_PLUS_PULSE() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_BTN_PLUS_PULSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_BTN_PLUS_UM() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_BTN_PLUS_UM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_GPB_SELECT_MOTOR() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_GPB_SELECT_MOTOR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_LBL_FORWARD() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_LBL_FORWARD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_LBL_REVERSE() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_LBL_REVERSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_LBL_TITLE() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_LBL_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_ERROR() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_INPUT_VALUE() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_INPUT_VALUE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_MSX_FORWARD_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_MSX_FORWARD_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_MSX_REVERSE_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_MSX_REVERSE_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_MSX_TIMEOUT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_MSX_TIMEOUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_MSY_FORWARD_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_MSY_FORWARD_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_MSY_REVERSE_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_MSY_REVERSE_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_MSY_TIMEOUT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_MSY_TIMEOUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_VLY_FORWARD_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_VLY_FORWARD_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_VLY_REVERSE_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_VLY_REVERSE_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_VLY_TIMEOUT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_VLY_TIMEOUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_VRX_FORWARD_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_VRX_FORWARD_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_VRX_REVERSE_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_VRX_REVERSE_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_VRX_TIMEOUT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_VRX_TIMEOUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_ZL_FORWARD_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_ZL_FORWARD_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_ZL_REVERSE_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_ZL_REVERSE_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_ZL_TIMEOUT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_ZL_TIMEOUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_ZR_FORWARD_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_ZR_FORWARD_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_ZR_REVERSE_LIMIT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_ZR_REVERSE_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_MSG_ERR_ZR_TIMEOUT() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_MSG_ERR_ZR_TIMEOUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_RAD_MSX() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_RAD_MSX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_RAD_MSY() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_RAD_MSY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_RAD_VLY() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_RAD_VLY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_RAD_VRX() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_RAD_VRX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_RAD_ZL() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_RAD_ZL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_RAD_ZR() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_RAD_ZR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MOTORDRIVING_TBP_MOTOR_DRIVING() As String
            Get
                Return ResourceManager.GetString("MOTORDRIVING_TBP_MOTOR_DRIVING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_BTN_CLOSE() As String
            Get
                Return ResourceManager.GetString("OPERATION_BTN_CLOSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_LBL_MODE_ARCTEST() As String
            Get
                Return ResourceManager.GetString("OPERATION_LBL_MODE_ARCTEST", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_LBL_MODE_SPLICE() As String
            Get
                Return ResourceManager.GetString("OPERATION_LBL_MODE_SPLICE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_LBL_TITLE() As String
            Get
                Return ResourceManager.GetString("OPERATION_LBL_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_AF1_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_AF1_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_AT01_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_AT01_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_AT01_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_AT01_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_AT01_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_AT01_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_AT01_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_AT01_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_AT01_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_AT01_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_AT01_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_AT01_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_AT01_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_AT01_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_AT01_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_AT01_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP00_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP00_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP00_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP00_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP00_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP00_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP00_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP00_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP00_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP00_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP00_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP00_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP01_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP01_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP01_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP01_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP01_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP01_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP01_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP01_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP02_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP02_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP02_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP02_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP02_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP02_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP02_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP02_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP03_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP03_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP03_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP03_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP03_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP03_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP03_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP03_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_10_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_10_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_11_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_11_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_11_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_11_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_12_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_12_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_12_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_12_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_13_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_13_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_13_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_13_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_14_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_14_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_14_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_14_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_6_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP04_9_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP04_9_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP07_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP07_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP07_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP07_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP14_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP14_1_DETAIL", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
