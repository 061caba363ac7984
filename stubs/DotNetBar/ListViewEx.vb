' Stand-in for the DevComponents DotNetBar list view, which can't be had here: a Windows Forms
' list view with the border style kept as plain values.
Namespace DevComponents.DotNetBar.Controls

    Public Class ListViewEx
        Inherits ListView
        Public ReadOnly Property Border As New ElementStyle
    End Class
End Namespace
