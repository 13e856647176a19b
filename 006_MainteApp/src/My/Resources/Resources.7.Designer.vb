Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_6_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_9_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_9_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_ALIGN_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_ALIGN_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_ALIGN_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_ALIGN_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_ALIGN_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_ALIGN_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_ALIGN_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_ALIGN_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_11_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_11_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_11_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_11_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_12_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_12_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_12_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_12_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_13_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_13_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_13_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_13_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_14_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_14_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_14_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_DETECT_NG_14_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_INSERT_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_INSERT_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_INSERT_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_INSERT_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_INSERT_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_INSERT_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FIBER_INSERT_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FIBER_INSERT_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_10_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_10_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_6_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOCUS_9_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOCUS_9_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_FOOD_OPEN_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_FOOD_OPEN_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_GAP_ADJUSTMENT_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_10_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_10_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_11_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_11_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_11_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_11_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_12_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_12_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_12_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_12_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_13_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_13_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_13_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_13_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_14_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_14_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_14_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_14_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_15_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_15_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_15_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_15_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_6_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_IAS_ALIGN_9_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_IAS_ALIGN_9_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_LOSS_OVER_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_LOSS_OVER_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_OTHER_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_OTHER_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_OTHER_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_OTHER_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_ANGLE_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_ANGLE_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_ANGLE_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_ANGLE_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_AXIS_DEVIATION_INSPECTION_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_BRIGHTNESS_CHECK_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_11_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_11_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_12_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_12_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_13_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_13_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_14_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_14_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_15_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_15_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_15_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_15_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_16_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_16_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_16_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_16_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_17_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_17_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_17_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_17_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_18_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_18_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_18_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_18_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_19_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_19_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_19_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_19_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_2_STEP", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
