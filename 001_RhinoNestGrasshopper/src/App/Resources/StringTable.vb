Namespace App.Resources

    ''' <summary>
    ''' Stand-in for the product's hidden string table, which is not part of this source: an entry
    ''' is returned as its own number written as text.
    ''' </summary>
    Friend NotInheritable Class StringTable
        Private Sub New()
        End Sub

        Public Shared Function ReadString(index As Integer) As String
            Return index.ToString()
        End Function
    End Class
End Namespace
