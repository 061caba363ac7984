' Stand-in entries of the raster engine's language table that the list dialog reads: progress
' and result texts ({0}, {1} as the dialog passes them) and the name of an unnamed object or layer.
Namespace IXVANORTools

    Partial Public Class IXVANORLanguage
        ''' <summary>Progress over the parts: {0} the part, {1} the count.</summary>
        Public ReadOnly Property ch0201 As String = "Part {0} of {1}"
        ''' <summary>Result of finding the parts' planes: {0} found, {1} failed.</summary>
        Public ReadOnly Property ch0202 As String = "{0} parts ready, {1} failed"
        ''' <summary>Stands for an object, group, block or layer with no name.</summary>
        Public ReadOnly Property ch0203 As String = "Unnamed"
    End Class
End Namespace
