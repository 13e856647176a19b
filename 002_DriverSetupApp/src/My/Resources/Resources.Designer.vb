Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DriverSetupApp.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_CAPTION() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_CAPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_SERIAL_COM_SPLICER_NOT_FOUND() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_SERIAL_COM_SPLICER_NOT_FOUND", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_THREAD_EXCEPTION() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_THREAD_EXCEPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_UNDEFINED() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_UNDEFINED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_ERR_UNHANDLED_EXCEPTION() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_ERR_UNHANDLED_EXCEPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_CAPTION() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_CAPTION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property COMMON_MSG_INFO_DRIVER_SETUP_REJECT() As String
            Get
                Return ResourceManager.GetString("COMMON_MSG_INFO_DRIVER_SETUP_REJECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_BTN_CANCEL() As String
            Get
                Return ResourceManager.GetString("CONNECTION_BTN_CANCEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_BTN_START() As String
            Get
                Return ResourceManager.GetString("CONNECTION_BTN_START", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_FRM_TITLE() As String
            Get
                Return ResourceManager.GetString("CONNECTION_FRM_TITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_LBL_PART1() As String
            Get
                Return ResourceManager.GetString("CONNECTION_LBL_PART1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_LBL_PART2() As String
            Get
                Return ResourceManager.GetString("CONNECTION_LBL_PART2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_LBL_PART3() As String
            Get
                Return ResourceManager.GetString("CONNECTION_LBL_PART3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_MSG_ERR_DRIVER_NOT_INSTALLED() As String
            Get
                Return ResourceManager.GetString("CONNECTION_MSG_ERR_DRIVER_NOT_INSTALLED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_MSG_ERR_DRIVER_NOT_INSTALLED_UNINSTALL_REQUIRED() As String
            Get
                Return ResourceManager.GetString("CONNECTION_MSG_ERR_DRIVER_NOT_INSTALLED_UNINSTALL_REQUIRED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_MSG_INFO_ALREADY_INSTALLED() As String
            Get
                Return ResourceManager.GetString("CONNECTION_MSG_INFO_ALREADY_INSTALLED", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_MSG_INFO_CANCEL() As String
            Get
                Return ResourceManager.GetString("CONNECTION_MSG_INFO_CANCEL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_MSG_INFO_DRIVER_SETUP_COMPLETE() As String
            Get
                Return ResourceManager.GetString("CONNECTION_MSG_INFO_DRIVER_SETUP_COMPLETE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CONNECTION_MSG_INFO_RECONNECT_USB() As String
            Get
                Return ResourceManager.GetString("CONNECTION_MSG_INFO_RECONNECT_USB", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IMG_CONNECT_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_CONNECT_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
