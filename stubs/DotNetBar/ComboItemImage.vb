' Stand-in for the DevComponents DotNetBar controls, which can't be had here: the combo item's
' picture and the style's second colour, kept as plain values.
Namespace DevComponents.Editors

    Partial Public Class ComboItem
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
    End Class
End Namespace

Namespace DevComponents.DotNetBar

    Partial Public Class ElementStyle
        Public Property BackColor2 As Color
    End Class
End Namespace
