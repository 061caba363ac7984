Namespace App.Resources

    ''' <summary>The subcategories the components are filed under in their tab.</summary>
    Friend NotInheritable Class SubCategoryName
        Private Sub New()
        End Sub

        Public Const Cate_Grids As String = "Grids"
    End Class
End Namespace
