Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_UBL() As String
            Get
                Return ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_UBL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_UBL_COMPLETE() As String
            Get
                Return ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATE_UBL_COMPLETE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATING() As String
            Get
                Return ResourceManager.GetString("SOFTWAREUPDATE_MSG_INFO_SOFTWARE_UPDATE_UPDATING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_BTN_DETAILDISP() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_BTN_DETAILDISP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_BTN_DISPLAY() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_BTN_DISPLAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_BTN_IMAGE() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_BTN_IMAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_BTN_LISTDISP() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_BTN_LISTDISP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_BTN_NEXT() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_BTN_NEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_BTN_OUTPUT_CSV() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_BTN_OUTPUT_CSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_BTN_OUTPUT_CSV_ADD_SN() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_BTN_OUTPUT_CSV_ADD_SN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_1() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_1_PLUS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_1_PLUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_2() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_2_PLUS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_2_PLUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_3() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_3_PLUS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_3_PLUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_4() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_4_PLUS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_4_PLUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_5() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_5_PLUS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_5_PLUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_6_PLUS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ALIGN_METHOD_6_PLUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_CUT_L() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_CUT_L", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_CUT_R() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_CUT_R", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_0() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1081() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1081", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1082() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1082", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1083() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1083", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1084_1085() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1084_1085", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1086() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1086", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1111() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1111", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1112() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1112", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1114() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1114", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1121() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1121", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1122() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1122", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1124() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1124", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1181() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1181", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1201_1202() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1201_1202", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1207_1208() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1207_1208", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1231() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1231", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1232() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1232", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1234() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1234", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1241() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1241", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1242() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1242", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1244() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1244", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1301() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1301", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1302() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1302", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1307() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1307", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1308() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1308", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1311() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1311", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1312() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1312", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1314() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1314", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1321() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1321", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1322() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1322", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1324() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1324", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1401() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1401", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1471() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1471", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1472() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1472", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1473() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1473", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1476() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1476", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1477() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1477", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1478() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1478", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1491() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1491", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1492() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1492", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1493() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1493", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1501() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1501", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1502() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1502", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1504_1506() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1504_1506", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1507_1508() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1507_1508", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1531() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1531", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1532() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1532", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1534() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1534", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1541() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1541", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1542() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1542", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1544() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1544", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1601_1602() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1601_1602", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1604_1606() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1604_1606", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1607_1608() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1607_1608", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1901() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1901", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1904_1906() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1904_1906", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1907_1909() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1907_1909", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1951() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1951", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1952() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1952", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1954() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1954", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1961() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1961", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1962() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1962", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_1964() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_1964", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_2004_2006() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_2004_2006", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_2007_2008() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_2007_2008", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_2068_2069() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_2068_2069", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ERR_2100() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ERR_2100", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ESTIMATION_MODE_0() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ESTIMATION_MODE_0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_ESTIMATION_MODE_1() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_ESTIMATION_MODE_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_GAP() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_GAP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_LOSS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_LOSS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_OFFSET() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_OFFSET", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_SPLICE_METHOD_0() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_SPLICE_METHOD_0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_SPLICE_METHOD_1() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_SPLICE_METHOD_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_DGV_DETAIL_SPLICE_METHOD_2() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_DGV_DETAIL_SPLICE_METHOD_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_FRM_DETAIL() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_FRM_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DESCRIPTION() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DESCRIPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_AIR_PRESSURE() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_AIR_PRESSURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ALIGN_METHOD() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ALIGN_METHOD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ARC_COUNT() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ARC_COUNT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ARC_COUNT_PLUS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ARC_COUNT_PLUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ARC_POWER() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ARC_POWER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ARC_TIME() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ARC_TIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_AUTO_POWER() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_AUTO_POWER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_CLEANING_ARC_TIME() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_CLEANING_ARC_TIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_CLEAVE_ANGLE() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_CLEAVE_ANGLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_CLEAVE_ANGLE_LIMIT() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_CLEAVE_ANGLE_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_CONCENTRICITY() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_CONCENTRICITY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_CORE_ANGLE() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_CORE_ANGLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_CORE_ANGLE_LIMIT() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_CORE_ANGLE_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_CORE_OFFSET() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_CORE_OFFSET", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_CORE_OFFSET_PLUS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_CORE_OFFSET_PLUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_CUT_L() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_CUT_L", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_CUT_R() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_CUT_R", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_DATA_NO() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_DATA_NO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_DATE() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_DATE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_DEFORM() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_DEFORM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ECT_L() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ECT_L", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ECT_R() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ECT_R", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ERR_INFO() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ERR_INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_EST_LOSS_COEF() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_EST_LOSS_COEF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_EST_LOSS_LIMIT() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_EST_LOSS_LIMIT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ESTIMATED_LOSS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ESTIMATED_LOSS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ESTIMATION_LOSS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ESTIMATION_LOSS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_ESTIMATION_MODE() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_ESTIMATION_MODE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_FIBER() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_FIBER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_FIBER_DETECTION() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_FIBER_DETECTION", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
