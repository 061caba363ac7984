Option Strict On
Option Explicit On


Namespace CurveTools
	'''<summary>
	'''  A strongly-typed resource class, for looking up localized strings, etc.
	'''</summary>
	<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
	 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
	Friend Module Resources3

		Private resourceMan As Global.System.Resources.ResourceManager

		Private resourceCulture As Global.System.Globalization.CultureInfo

		'''<summary>
		'''  Returns the cached ResourceManager instance used by this class.
		'''</summary>
		<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
		Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
			Get
				If Object.ReferenceEquals(resourceMan, Nothing) Then
					Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(StringResources2.GetString(50310), GetType(Resources3).Assembly)
					resourceMan = temp
				End If
				Return resourceMan
			End Get
		End Property

		'''<summary>
		'''  Overrides the current thread's CurrentUICulture property for all
		'''  resource lookups using this strongly typed resource class.
		'''</summary>
		<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
		Friend Property Culture() As Global.System.Globalization.CultureInfo
			Get
				Return resourceCulture
			End Get
			Set(ByVal value As Global.System.Globalization.CultureInfo)
				resourceCulture = value
			End Set
		End Property

		Friend ReadOnly Property Picture2() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50349), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property about() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50352), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property about1() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50363), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property SelectAllImage() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50376), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property SelectAllImage2() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50383), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property BinImage() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50392), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property BIN_transparent() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50399), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property DotImage() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50430), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property DownArrowImage() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50437), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property FONS_QUADRETS() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50446), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property ToolIcon01() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50473), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property ToolIcon02() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50484), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property ToolIcon03() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50495), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property ToolIcon04() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50506), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property icoFlip() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50517), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property icoFlip1() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50532), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property iconchungo() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50549), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property iconpng() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50570), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property invert() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50585), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property invert1() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50598), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property LeftArrowImage() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50613), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property NoneImage() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50622), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property none1() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50631), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property OpenImage() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(24271), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property plusicon() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50642), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property R2V_HELP1() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50659), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property radar48() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(45071), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property refresh() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50678), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property RemapBasePoint() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50693), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property RemapBasePoint1() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50722), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property RemapSelectFace() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50753), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property RhinoNest() As System.Drawing.Icon
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(8130), resourceCulture)
				Return CType(obj, System.Drawing.Icon)
			End Get
		End Property

		Friend ReadOnly Property right() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50784), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property TextImage() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50795), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property TopArrowImage() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50804), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property TypeList01() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50811), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property TypeList011() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50832), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property TypeList02() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50855), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property TypeList021() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50876), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property TypeList03() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50899), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property TypeList031() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50920), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property TypeList04() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50943), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property TypeList041() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50964), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property zoomin() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(50987), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

		Friend ReadOnly Property zoomout() As System.Drawing.Bitmap
			Get
				Dim obj As Object = ResourceManager.GetObject(StringResources2.GetString(51000), resourceCulture)
				Return CType(obj, System.Drawing.Bitmap)
			End Get
		End Property

	End Module
End Namespace
