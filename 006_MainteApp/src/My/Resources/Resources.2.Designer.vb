Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property COMMON_TSL_UPDATE_CHECKER_NEW() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("COMMON_TSL_UPDATE_CHECKER_NEW", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_UPDATE_CHECKER_OLD() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("COMMON_TSL_UPDATE_CHECKER_OLD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_UPDATING() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("COMMON_TSL_UPDATING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_TSL_UPLOADING() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("COMMON_TSL_UPLOADING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_BTN_CANCEL() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("CONNECTION_BTN_CANCEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_BTN_NEXT() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("CONNECTION_BTN_NEXT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_BTN_PREVIOUS() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("CONNECTION_BTN_PREVIOUS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_LBL_PART1() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("CONNECTION_LBL_PART1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_LBL_PART2() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("CONNECTION_LBL_PART2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_LBL_PART3() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("CONNECTION_LBL_PART3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_LBL_RETRY() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("CONNECTION_LBL_RETRY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_LBL_TITLE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("CONNECTION_LBL_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRORLOG_LBL_DETAIL_ERROR_MESSAGE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("ERRORLOG_LBL_DETAIL_ERROR_MESSAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ERRORLOG_LBL_TITLE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("ERRORLOG_LBL_TITLE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Icon 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property Gear() As System.Drawing.Icon
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("Gear", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_ARC() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_ARC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_BATTERY() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_BATTERY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_HEATER_CLAMP_SENSOR() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_HEATER_CLAMP_SENSOR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_HEATER_CONTROL() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_HEATER_CONTROL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_HEATER_FAN() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_HEATER_FAN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_LED() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_LED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_MOTOR_PULSE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_MOTOR_PULSE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_MOTOR_SENSOR() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_MOTOR_SENSOR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_POWER() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_POWER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_SENSOR_INFO() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_SENSOR_INFO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_SWITCH() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_SWITCH", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_GPB_TEMPERATURE_PRESSURE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_GPB_TEMPERATURE_PRESSURE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_1() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_2() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_3() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_33V() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_33V", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_4() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_5V() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_5V", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_5V33V() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_5V33V", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_AC() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_AC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_BRX() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_BRX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_BRY() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_BRY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_C() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_C", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_CIRCLE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_CIRCLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_CONNECTED() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_CONNECTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_CROSS() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_CROSS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_DC() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_DC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_DC_IN() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_DC_IN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_DC_OUT() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_DC_OUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_DISABLED() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_DISABLED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_ENABLED() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_ENABLED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_F() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_F", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_H12V() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_H12V", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_HPA() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_HPA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_HT1() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_HT1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_HT1_INSIDE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_HT1_INSIDE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_HT1_OUTSIDE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_HT1_OUTSIDE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_HT2() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_HT2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_HT2_INSIDE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_HT2_INSIDE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_HT2_OUTSIDE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_HT2_OUTSIDE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_INCLINATION() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_INCLINATION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_LEDX() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_LEDX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_LEDY() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_LEDY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_MONITOR_BACK() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_MONITOR_BACK", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_MONITOR_FRONT() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_MONITOR_FRONT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_MSX() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_MSX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_MSY() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_MSY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_OFF() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_OFF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_ON() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_ON", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_PERCENT() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_PERCENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_POWER_LED() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_POWER_LED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_REMAINING_DC() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_REMAINING_DC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_SEL() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_SEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_SWITCH_POWER() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_SWITCH_POWER", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_TITLE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_UNCONNECTED() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_UNCONNECTED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_V() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_V", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_VGROOVE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_VGROOVE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_VX() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_VX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_VY() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_VY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_WINDSHIELD() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_WINDSHIELD", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_ZL() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_ZL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property HARDWARE_LBL_ZR() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("HARDWARE_LBL_ZR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_BTN_SAVE_FILE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_BTN_SAVE_FILE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_BTN_SAVE_FILE_SELECT() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_BTN_SAVE_FILE_SELECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_CHECKBOX_ALL() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_CHECKBOX_ALL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_CMB_DETAIL() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_CMB_DETAIL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_CMB_LARGE_ICON() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_CMB_LARGE_ICON", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_FBD_CAPTION() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_FBD_CAPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_LBL_CREATION_TIME() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_LBL_CREATION_TIME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_LBL_FILE_NAME() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_LBL_FILE_NAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_LBL_FILE_SIZE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_LBL_FILE_SIZE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_LBL_NAME() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_LBL_NAME", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_LBL_SIZE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_LBL_SIZE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_LBL_TITLE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_LBL_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_MSG_ERR_GET_IMAGE() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_MSG_ERR_GET_IMAGE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMAGEHISTORY_MSG_ERR_SAVE_FILES() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("IMAGEHISTORY_MSG_ERR_SAVE_FILES", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_APPLICATION() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_APPLICATION", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_COMMAND() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_COMMAND", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_CONNECTION_VERIFICATION_PART_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_CONNECTION_VERIFICATION_PART_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_CONNECTION_VERIFICATION_PART_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_CONNECTION_VERIFICATION_PART_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_CONNECTION_VERIFICATION_PART_3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_CONNECTION_VERIFICATION_PART_3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_DATA_TABLE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_DATA_TABLE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_GRAPH() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_GRAPH", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_HARDWARE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_HARDWARE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_IGETA_ALVARIA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_IGETA_ALVARIA", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_IMAGE_HISTORY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_IMAGE_HISTORY", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_INFORMATION() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_INFORMATION", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_LOGO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_LOGO", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_MOTOR_DRIVING() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_MOTOR_DRIVING", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_OPERATION() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_OPERATION", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_OPERATION_DISCHARGE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_OPERATION_DISCHARGE", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_OPERATION_DISCHARGE_PRESS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_OPERATION_DISCHARGE_PRESS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_OPERATION_RESET() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_OPERATION_RESET", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_OPERATION_RESET_PRESS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_OPERATION_RESET_PRESS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_OPERATION_SLEEVE_00() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_OPERATION_SLEEVE_00", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_OPERATION_START() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_OPERATION_START", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_OPERATION_START_PRESS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_OPERATION_START_PRESS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_REMOTE_CONTROL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_REMOTE_CONTROL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_SERIAL_LOGIN_OFF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_SERIAL_LOGIN_OFF", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_SERIAL_LOGIN_ON() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_SERIAL_LOGIN_ON", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_SETTINGS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_SETTINGS", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_SOFTWARE_UPDATE_GREEN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_SOFTWARE_UPDATE_GREEN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_SOFTWARE_UPDATE_RED() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_SOFTWARE_UPDATE_RED", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_SPLASH() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_SPLASH", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property IMG_SPLICER_DISPLAY() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("IMG_SPLICER_DISPLAY", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property INSTALLER_MSG_ERR_WMV9() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("INSTALLER_MSG_ERR_WMV9", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap 型のローカライズされたリソースを検索します。
        '''</summary>
        Friend ReadOnly Property logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Global.MainteApp.My.Resources.Resources.ResourceManager.GetObject("logo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_BTN_BRIGHTNESS() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("LUMINANCEWAVEFORM_BTN_BRIGHTNESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_BTN_GET_IMAGE_DATA() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("LUMINANCEWAVEFORM_BTN_GET_IMAGE_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_CHK_VALUE_K() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("LUMINANCEWAVEFORM_CHK_VALUE_K", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_GRB_AUTOMATIC_BRIGHTNESS_ADJUSTMENT() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("LUMINANCEWAVEFORM_GRB_AUTOMATIC_BRIGHTNESS_ADJUSTMENT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_GRB_BRIGHTNESS() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("LUMINANCEWAVEFORM_GRB_BRIGHTNESS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_GRB_DISPLAY() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("LUMINANCEWAVEFORM_GRB_DISPLAY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_GRB_IMAGE_DATA() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("LUMINANCEWAVEFORM_GRB_IMAGE_DATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LUMINANCEWAVEFORM_LBL_BB() As String
            Get
                Return Global.MainteApp.My.Resources.Resources.ResourceManager.GetString("LUMINANCEWAVEFORM_LBL_BB", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
