Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Module Resources

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_10_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_10_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_11_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_11_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_11_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_11_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_12_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_12_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_12_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_12_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_13_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_13_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_13_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_13_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_14_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_14_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_14_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_14_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_15_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_15_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_15_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_15_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_6_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_DIAM_ALIGN_9_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_DIAM_ALIGN_9_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_10_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_10_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_11_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_11_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_11_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_11_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_12_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_12_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_12_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_12_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_13_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_13_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_13_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_13_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_14_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_14_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_14_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_14_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_6_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_7_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_7_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_8_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_8_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_9_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_9_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_EGDE_SEARCH_9_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_EGDE_SEARCH_9_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_ALIGN_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_ALIGN_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_ALIGN_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_ALIGN_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_ALIGN_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_ALIGN_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_ALIGN_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_ALIGN_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_11_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_11_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_11_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_11_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_12_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_12_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_12_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_12_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_13_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_13_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_13_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_DETECT_NG_13_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_INSERT_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_INSERT_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_INSERT_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_INSERT_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_INSERT_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_INSERT_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FIBER_INSERT_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FIBER_INSERT_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FOCUS_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FOCUS_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_FOCUS_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_FOCUS_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_GAP_ADJUSTMENT_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_OTHER_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_OTHER_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T502S_OTHER_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T502S_OTHER_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ARC_TEST_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ARC_TEST_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ARC_TEST_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ARC_TEST_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ARC_TEST_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ARC_TEST_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ARC_TEST_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ARC_TEST_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ARC_TEST_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ARC_TEST_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ARC_TEST_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ARC_TEST_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ARC_TEST_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ARC_TEST_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ARC_TEST_7_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ARC_TEST_7_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ARC_TEST_8_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ARC_TEST_8_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_1_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_1_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_1_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_1_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_10_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_10_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_10_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_10_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_11_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_11_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_11_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_11_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_12_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_12_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_12_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_12_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_13_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_13_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_13_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_13_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_14_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_14_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_14_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_14_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_15_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_15_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_15_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_15_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_2_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_2_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_2_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_2_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_3_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_3_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_3_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_3_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_4_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_4_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_4_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_4_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_5_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_5_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_5_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_5_STEP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_6_DETAIL() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_6_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OPERATION_MSG_ERR_T72C_ATTN_ALIGN_6_STEP() As String
            Get
                Return ResourceManager.GetString("OPERATION_MSG_ERR_T72C_ATTN_ALIGN_6_STEP", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
