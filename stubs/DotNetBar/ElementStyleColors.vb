' Stand-in for the DevComponents DotNetBar controls, which can't be had here: the style's colours,
' kept as plain values.
Namespace DevComponents.DotNetBar

    Partial Public Class ElementStyle
        Public Property BackColor As Color
        Public Property BackColor2 As Color
    End Class
End Namespace
