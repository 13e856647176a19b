Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property OPERATION_MSG_ERR_IP14_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP14_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP14_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP14_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP14_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP14_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP14_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP14_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP15_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP15_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP15_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP15_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP15_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP15_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP15_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP15_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP15_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP15_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_IP15_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_IP15_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_11_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_11_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_12_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_12_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_13_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_13_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_14_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_14_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_15_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_15_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_16_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_16_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_17_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_17_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_17_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_17_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_18_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_18_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_18_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_18_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_19_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_19_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_20_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_20_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_M_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_M_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MM73_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MM73_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MM73_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MM73_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MM73_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MM73_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_ANGLE_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_AXIS_DEVIATION_INSPECTION_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_BRIGHTNESS_CHECK_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_CONNECTION_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_CRACK_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_FIBER_INSERT_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_INTERVAL_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_PROJECTION_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_RAGGED_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_SEARCH_END_FACE_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_SEARCH_OUTSIDE_DIAMETER_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_MULTICORE_SET_V_GROOVE_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_10_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_10_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_OTHER_9_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_OTHER_9_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_ARC_TEST_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_ARC_TEST_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_ARC_TEST_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_ARC_TEST_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_ARC_TEST_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_ARC_TEST_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_ARC_TEST_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_ARC_TEST_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_ARC_TEST_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_ARC_TEST_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_ARC_TEST_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_ARC_TEST_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_ARC_TEST_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_ARC_TEST_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_ARC_TEST_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_ARC_TEST_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_BRIGHTNESS_CHECK_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_10_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_10_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_6_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_9_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_CONNECTION_INSPECTION_9_STEP", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
