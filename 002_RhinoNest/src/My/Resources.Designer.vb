Option Strict On
Option Explicit On

' The plug-in's own resources that SelectBySheetDlg reads: its texts (Resources) and its global
' names and texts (RhinoNestGlobals), both kept in My\Resources.resx.
Namespace My.Resources

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
	Friend Module Resources

		Private resourceMan As Global.System.Resources.ResourceManager

		Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
			Get
				If Object.ReferenceEquals(resourceMan, Nothing) Then
					resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
				End If
				Return resourceMan
			End Get
		End Property

		Friend ReadOnly Property DeleteNestSheet_TextAlt() As String
			Get
				Return ResourceManager.GetString("DeleteNestSheet_TextAlt")
			End Get
		End Property

		Friend ReadOnly Property Parts() As String
			Get
				Return ResourceManager.GetString("Parts")
			End Get
		End Property

		Friend ReadOnly Property PrintNestSheet_TextAlt() As String
			Get
				Return ResourceManager.GetString("PrintNestSheet_TextAlt")
			End Get
		End Property

		Friend ReadOnly Property Scrap_Text() As String
			Get
				Return ResourceManager.GetString("Scrap_Text")
			End Get
		End Property

		Friend ReadOnly Property Select_by_Sheet() As String
			Get
				Return ResourceManager.GetString("Select_by_Sheet")
			End Get
		End Property
	End Module

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
	Friend Module RhinoNestGlobals

		Private Function Text(ByVal name As String) As String
			Return Resources.ResourceManager.GetString(name)
		End Function

		Friend ReadOnly Property gsCheckedListBox1() As String
			Get
				Return Text("gsCheckedListBox1")
			End Get
		End Property

		Friend ReadOnly Property gsClearAll() As String
			Get
				Return Text("gsClearAll")
			End Get
		End Property

		Friend ReadOnly Property gsFullSheet() As String
			Get
				Return Text("gsFullSheet")
			End Get
		End Property

		Friend ReadOnly Property gsInvert() As String
			Get
				Return Text("gsInvert")
			End Get
		End Property

		Friend ReadOnly Property gsJustDelete() As String
			Get
				Return Text("gsJustDelete")
			End Get
		End Property

		Friend ReadOnly Property gsParts() As String
			Get
				Return Text("gsParts")
			End Get
		End Property

		Friend ReadOnly Property gsPrint() As String
			Get
				Return Text("gsPrint")
			End Get
		End Property

		Friend ReadOnly Property gsPrintNestSheet() As String
			Get
				Return Text("gsPrintNestSheet")
			End Get
		End Property

		Friend ReadOnly Property gsScrap() As String
			Get
				Return Text("gsScrap")
			End Get
		End Property

		Friend ReadOnly Property gsselectAll() As String
			Get
				Return Text("gsselectAll")
			End Get
		End Property

		Friend ReadOnly Property gsSelectBySheetDlg() As String
			Get
				Return Text("gsSelectBySheetDlg")
			End Get
		End Property

		Friend ReadOnly Property gsSelectBySheetDlgTitle() As String
			Get
				Return Text("gsSelectBySheetDlgTitle")
			End Get
		End Property

		Friend ReadOnly Property gsValue() As String
			Get
				Return Text("gsValue")
			End Get
		End Property
	End Module
End Namespace
