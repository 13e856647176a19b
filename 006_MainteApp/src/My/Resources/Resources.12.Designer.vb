Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Module Resources
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_FIBER_OFFSET() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_FIBER_OFFSET", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_FIBER_PULLING() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_FIBER_PULLING", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_FIBER_PULLING_LENGTH() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_FIBER_PULLING_LENGTH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_FIBER_PULLING_START() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_FIBER_PULLING_START", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_FOCUS_L() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_FOCUS_L", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_FOCUS_R() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_FOCUS_R", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_GAP() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_GAP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_GAPSET_POSITION() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_GAPSET_POSITION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_IRREGULAR() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_IRREGULAR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_L() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_L", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_MEMO() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_MEMO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_MFD_L() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_MFD_L", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_MFD_MISMATCH_COEF() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_MFD_MISMATCH_COEF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_MFD_R() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_MFD_R", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_MINIMUM_LOSS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_MINIMUM_LOSS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_NAME() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_NAME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_OFFSET() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_OFFSET", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_OVER_LAP() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_OVER_LAP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_POWER_SUPPLY() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_POWER_SUPPLY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_PREFUSE_TIME() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_PREFUSE_TIME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_R() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_R", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_REARC_TIME() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_REARC_TIME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_SPLICE_METHOD() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_SPLICE_METHOD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_STD_MINUS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_STD_MINUS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_STD_PLUS() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_STD_PLUS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_TEMPERATURE() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_TEMPERATURE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_TEMPLATE() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_TEMPLATE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_TIME() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_TIME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_TO() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_TO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_C() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_C", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_CNT() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_CNT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_DB() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_DB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_DEG() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_DEG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_DOT() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_DOT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_F() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_F", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_HP() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_HP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_PERCENT() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_PERCENT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_SEC() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_SEC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_STEP() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_STEP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_UNIT_UM() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_UNIT_UM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_DETAIL_WAVELENGTH() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_DETAIL_WAVELENGTH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_SELECT_SPLICE_DATA() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_SELECT_SPLICE_DATA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_LBL_TITLE() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_LBL_TITLE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_MSG_FT_ERROR() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_MSG_FT_ERROR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_MSG_GET_ERROR() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_MSG_GET_ERROR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_MSG_INFO_MENU_START() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_MSG_INFO_MENU_START", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_MSG_NO_DATA() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_MSG_NO_DATA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_RAD_INTERNAL_MEMORY() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_RAD_INTERNAL_MEMORY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICEDATA_RAD_SD() As String
            Get
                Return ResourceManager.GetString("SPLICEDATA_RAD_SD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_CMS_COPY() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_CMS_COPY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_CMS_COPY_LBL() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_CMS_COPY_LBL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_CSV_COPY() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_CSV_COPY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_CSV_COPY_CANCEL() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_CSV_COPY_CANCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_CSV_COPY_PROGRESS() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_CSV_COPY_PROGRESS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_DGV_MAX() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_DGV_MAX", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_DGV_MAX_LENGTH() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_DGV_MAX_LENGTH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_DGV_MIN() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_DGV_MIN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_DGV_NOT_CHANGE() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_DGV_NOT_CHANGE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_DGV_NOT_USE() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_DGV_NOT_USE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_LBL_TITLE() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_LBL_TITLE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_ERR_CSV_COPY_1() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_ERR_CSV_COPY_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_ERR_CSV_COPY_2() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_ERR_CSV_COPY_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_ERR_CSV_COPY_3() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_ERR_CSV_COPY_3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_ERR_SETTINGS() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_ERR_SETTINGS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_INFO_CSV_COPY_IDLE() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_INFO_CSV_COPY_IDLE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_INFO_CSV_COPY_NONE_DIFF() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_INFO_CSV_COPY_NONE_DIFF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_INFO_CSV_COPY_OK() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_INFO_CSV_COPY_OK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_INFO_CSV_COPY_PROGRESS() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_INFO_CSV_COPY_PROGRESS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_INFO_CSV_COPY_RESULT_NG() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_INFO_CSV_COPY_RESULT_NG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_INFO_CSV_COPY_RESULT_OK() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_INFO_CSV_COPY_RESULT_OK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_INFO_CSV_COPY_START() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_INFO_CSV_COPY_START", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_INFO_CSV_COPY_VERSION_1() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_INFO_CSV_COPY_VERSION_1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_MSG_INFO_CSV_COPY_VERSION_2() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_MSG_INFO_CSV_COPY_VERSION_2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_READ_CSV() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_READ_CSV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_SAVE_CSV() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_SAVE_CSV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_TAB_FUNCTION() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_TAB_FUNCTION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_TAB_FUNCTION_SETTINGS() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_TAB_FUNCTION_SETTINGS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_TAB_HEATER_PROGRAM() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_TAB_HEATER_PROGRAM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_TAB_MAINTENANCE_SETTINGS() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_TAB_MAINTENANCE_SETTINGS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_TAB_OPERATION_SETTINGS() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_TAB_OPERATION_SETTINGS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SPLICERSETTINGS_TAB_SPLICE_PROGRAM() As String
            Get
                Return ResourceManager.GetString("SPLICERSETTINGS_TAB_SPLICE_PROGRAM", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property T72C_Empty_Image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T72C_Empty_Image", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property T72M_Empty_Image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("T72M_Empty_Image", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Z2C_Empty_Image() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Z2C_Empty_Image", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
