Namespace AppResources
    
    '''<summary>
    '''  Clase de recurso fuertemente tipado, para buscar cadenas traducidas, etc.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")>  _
    Friend Class LicenseStrings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
        End Sub
        
        '''<summary>
        '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("A.Resources", GetType(LicenseStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Reemplaza la propiedad CurrentUICulture del subproceso actual para todas las
        '''  búsquedas de recursos mediante esta clase de recurso fuertemente tipado.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property Activation_fail() As String
            Get
                Return ResourceManager.GetString("Activation_fail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Computer_Key() As String
            Get
                Return ResourceManager.GetString("Computer_Key", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Connecting_to_IXVANOR_Solutions_Server___() As String
            Get
                Return ResourceManager.GetString("Connecting_to_IXVANOR_Solutions_Server___", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Is_not_possible_to_activate_the_license_by_web__Please_contact_to_support_ellevel_com() As String
            Get
                Return ResourceManager.GetString("Is_not_possible_to_activate_the_license_by_web__Please_contact_to_support_ellevel_com", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Is_not_possible_to_connect_to_IXVANOR_Solutions_Server__Do_you_want_to_activate_by_web_() As String
            Get
                Return ResourceManager.GetString("Is_not_possible_to_connect_to_IXVANOR_Solutions_Server__Do_you_want_to_activate_by_web_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property License_Activated__Enjoy_RhinoGold_() As String
            Get
                Return ResourceManager.GetString("License_Activated__Enjoy_RhinoGold_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Machine_ID() As String
            Get
                Return ResourceManager.GetString("Machine_ID", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Offline_Activation() As String
            Get
                Return ResourceManager.GetString("Offline_Activation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Please_click_on_Activate_button___() As String
            Get
                Return ResourceManager.GetString("Please_click_on_Activate_button___", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Please_type_your_Computer_Key() As String
            Get
                Return ResourceManager.GetString("Please_type_your_Computer_Key", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Please_type_your_Product_Key_here___() As String
            Get
                Return ResourceManager.GetString("Please_type_your_Product_Key_here___", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sActivate() As String
            Get
                Return ResourceManager.GetString("sActivate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sBeta_License() As String
            Get
                Return ResourceManager.GetString("sBeta_License", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sCompany() As String
            Get
                Return ResourceManager.GetString("sCompany", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sCountry() As String
            Get
                Return ResourceManager.GetString("sCountry", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sEmail() As String
            Get
                Return ResourceManager.GetString("sEmail", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sI_have_my_Product_Key() As String
            Get
                Return ResourceManager.GetString("sI_have_my_Product_Key", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sName() As String
            Get
                Return ResourceManager.GetString("sName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sPhone() As String
            Get
                Return ResourceManager.GetString("sPhone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sPlease_fill_in_the_contact_form() As String
            Get
                Return ResourceManager.GetString("sPlease_fill_in_the_contact_form", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sStep_1___Select_license_type() As String
            Get
                Return ResourceManager.GetString("sStep_1___Select_license_type", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sStep_2___User_Information() As String
            Get
                Return ResourceManager.GetString("sStep_2___User_Information", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property sStep_3_Activation() As String
            Get
                Return ResourceManager.GetString("sStep_3_Activation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Where_I_can_find_my_Computer_Key() As String
            Get
                Return ResourceManager.GetString("Where_I_can_find_my_Computer_Key", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Your_license_has_been_activated__Enjoy_RhinoGold_() As String
            Get
                Return ResourceManager.GetString("Your_license_has_been_activated__Enjoy_RhinoGold_", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
