' Stand-in for the DevComponents DotNetBar controls, which can't be had here: the combo item's
' picture and the check box's checked value, kept as plain values.
Namespace DevComponents.Editors

    Partial Public Class ComboItem
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
    End Class
End Namespace

Namespace DevComponents.DotNetBar.Controls

    Partial Public Class CheckBoxX
        Public Property CheckValue As Object
    End Class
End Namespace
