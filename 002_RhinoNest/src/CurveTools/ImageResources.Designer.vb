Namespace CurveTools
    
    '''<summary>
    '''  Clase de recurso fuertemente tipado, para buscar cadenas traducidas, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ImageResources
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(CurveTools.ImageResources.resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringResources2.GetString(44536), GetType(CurveTools.ImageResources).Assembly)
                    CurveTools.ImageResources.resourceMan = temp
                End If
                Return CurveTools.ImageResources.resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Reemplaza la propiedad CurrentUICulture del subproceso actual para todas las
        '''  búsquedas de recursos mediante esta clase de recurso fuertemente tipado.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return CurveTools.ImageResources.resourceCulture
            End Get
            Set
                CurveTools.ImageResources.resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property BACK_DEGRADADO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44585), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property canday2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44614), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_BACK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44629), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_CLEAN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44646), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_CONNECT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44665), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_FILL_BIG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44688), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_FILL_SMALL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44713), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_HELP() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44742), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_INVERTIR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44759), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_MIRRORHOR() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44784), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_MIRRORVER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44811), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_OPEN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44838), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_REDO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44855), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_SAVE() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44872), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_ShowImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44889), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_THICKEN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44916), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_THIN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44939), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_UNDO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44956), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_VOLTEAR_DCHA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(44973), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property R2V_VOLTEAR_IZQ() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(45006), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property radar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(45037), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property radar_Parte() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(45048), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend Shared ReadOnly Property radar48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(45071), CurveTools.ImageResources.resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
