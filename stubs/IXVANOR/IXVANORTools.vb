' Stand-in for the language table that comes with the raster-to-vector engine (IXVANORTools),
' which can't be had here: readable texts made from the entries' names.
Namespace IXVANORTools

    Public Class IXVANORLanguage
        Public Shared ReadOnly Property Curr As New IXVANORLanguage()
    End Class
End Namespace
