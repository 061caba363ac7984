Namespace RhinoNest
''' <summary>The texts of the sheet manager (Form1): title, menu, buttons, column headers and file filter.</summary>
Friend Module Language
    Public Const c_title_app_nest As String = "Nest"
    Public Const l_menu As String = "Menu"
    Public Const l_help As String = "Help"
    Public Const l_new As String = "New"
    Public Const l_open As String = "Open"
    Public Const c_save As String = "Save"
    Public Const l_close As String = "Close"
    Public Const c_close As String = "Close"
    Public Const l_header_material As String = "Material"
    Public Const l_header_X As String = "X"
    Public Const l_header_Y As String = "Y"
    Public Const l_header_Z As String = "Z"
    Public Const l_heater_stock As String = "Stock"
    Public Const l_heater_descr As String = "Description"
    Public Const c_lastaccess As String = " last access: "
    Public Const c_extension_files As String = "Extension files (*.ini)|*.ini"
End Module
End Namespace
