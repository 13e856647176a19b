Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_7_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_7_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_7_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_7_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_8_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_8_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_8_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_8_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_9_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_9_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_9_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_9_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_1_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_1_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_1_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_1_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_2_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_2_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_2_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_2_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_3_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_3_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_3_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_BRIGHTNESS_CHECK_3_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_1_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_1_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_1_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_1_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_10_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_10_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_10_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_10_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_2_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_2_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_2_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_2_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_3_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_3_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_3_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_3_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_4_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_4_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_4_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_4_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_5_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_5_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_5_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_5_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_6_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_6_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_6_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_6_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_7_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_7_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_7_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_7_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_8_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_8_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_8_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_8_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_9_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_9_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_9_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CONNECTION_INSPECTION_9_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_1_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_1_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_1_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_1_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_10_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_10_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_10_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_10_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_11_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_11_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_11_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_11_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_12_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_12_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_12_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_12_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_13_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_13_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_13_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_13_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_14_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_14_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_14_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_14_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_15_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_15_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_15_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_15_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_2_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_2_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_2_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_2_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_3_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_3_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_3_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_3_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_4_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_4_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_4_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_4_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_5_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_5_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_5_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_5_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_6_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_6_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_6_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_6_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_7_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_7_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_7_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_7_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_8_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_8_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_8_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_8_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_9_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_9_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_CORE_ALIGN_9_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_CORE_ALIGN_9_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_1_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_1_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_1_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_1_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_10_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_10_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_10_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_10_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_11_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_11_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_11_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_11_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_12_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_12_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_12_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_12_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_13_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_13_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_13_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_13_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_14_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_14_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_14_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_14_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_15_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_15_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_15_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_15_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_2_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_2_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_2_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_2_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_3_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_3_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_3_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_3_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_4_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_4_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_4_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_4_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_5_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_5_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_5_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_5_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_6_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_6_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_6_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_6_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_7_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_7_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_7_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_7_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_8_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_8_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_8_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_8_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_9_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_9_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_DIAM_ALIGN_9_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_DIAM_ALIGN_9_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_1_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_1_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_1_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_1_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_10_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_10_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_10_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_10_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_11_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_11_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_11_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_11_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_12_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_12_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_12_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_12_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_13_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_13_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_13_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_13_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_14_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_14_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_14_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_14_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_2_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_2_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_2_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_2_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_3_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_3_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_3_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_3_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_4_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_4_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_4_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_4_STEP", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_5_DETAIL() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_5_DETAIL", resourceCulture)
                Return obj
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_EGDE_SEARCH_5_STEP() As String
            Get
                Dim obj As String = ResourceManager.GetString("OPERATION_MSG_ERR_T72C_EGDE_SEARCH_5_STEP", resourceCulture)
                Return obj
            End Get
        End Property
    End Module
End Namespace
