Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_20_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_20_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_20_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_20_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_6_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CONNECTION_INSPECTION_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CRACK_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CRACK_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_CRACK_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_CRACK_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_FIBER_INSERT_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_FIBER_INSERT_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_FIBER_INSERT_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_FIBER_INSERT_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_FIBER_INSERT_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_FIBER_INSERT_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_FIBER_INSERT_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_FIBER_INSERT_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_FIBER_INSERT_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_FIBER_INSERT_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_FIBER_INSERT_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_FIBER_INSERT_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_INTERVAL_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_INTERVAL_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_INTERVAL_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_INTERVAL_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_M_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_M_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_M_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_M_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_10_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_10_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_11_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_11_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_11_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_11_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_12_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_12_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_12_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_12_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_13_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_13_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_6_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_OTHER_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_OTHER_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PERMISSION_LIP_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PERMISSION_LIP_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PERMISSION_LIP_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PERMISSION_LIP_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PLUS_ADD_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PLUS_ADD_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PLUS_ADD_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PLUS_ADD_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PLUS_ADD_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PLUS_ADD_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PLUS_ADD_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PLUS_ADD_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PLUS_ADD_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PLUS_ADD_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PLUS_ADD_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PLUS_ADD_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PLUS_ADD_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PLUS_ADD_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PLUS_ADD_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PLUS_ADD_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PLUS_ADD_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PLUS_ADD_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PLUS_ADD_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PLUS_ADD_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PROJECTION_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PROJECTION_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_PROJECTION_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_PROJECTION_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_RAGGED_INSPECTION_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_RAGGED_INSPECTION_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_RAGGED_INSPECTION_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_RAGGED_INSPECTION_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_END_FACE_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_6_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_9_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SEARCH_OUTSIDE_DIAMETER_9_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SET_V_GROOVE_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SET_V_GROOVE_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SET_V_GROOVE_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SET_V_GROOVE_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SPLICE_DATA_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SPLICE_DATA_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SPLICE_DATA_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SPLICE_DATA_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SPLICE_DATA_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SPLICE_DATA_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SPLICE_DATA_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SPLICE_DATA_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SPLICE_DATA_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SPLICE_DATA_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SPLICE_DATA_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SPLICE_DATA_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72M_SPLICE_DATA_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72M_SPLICE_DATA_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_VIDEOCODEC() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_VIDEOCODEC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_ADDITIONAL_DISCHARGE() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_ADDITIONAL_DISCHARGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_ADDITIONAL_DISCHARGE_CONFIRM() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_ADDITIONAL_DISCHARGE_CONFIRM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_ADJUST_ARC_GAP_XY() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_ADJUST_ARC_GAP_XY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_AFTER_INSPECTION() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_AFTER_INSPECTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_AFTER_INSPECTION_X() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_AFTER_INSPECTION_X", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_AFTER_INSPECTION_Y() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_AFTER_INSPECTION_Y", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_ALIGN_XY() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_ALIGN_XY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_ARC_TEST_COMPLETE() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_ARC_TEST_COMPLETE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_BRIGHTNESS_CHECK_X() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_BRIGHTNESS_CHECK_X", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_BRIGHTNESS_CHECK_Y() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_BRIGHTNESS_CHECK_Y", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_CANCEL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_CANCEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_INFO_COMMAND_COMPLETE() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_INFO_COMMAND_COMPLETE", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
