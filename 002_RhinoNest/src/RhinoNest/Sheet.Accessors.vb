Namespace RhinoNest.RhinoNestStock
''' <summary>
''' What the nesting wizard asks of a stock sheet: its values, its stock count to change, a copy,
''' the comparison of two sheets and its row in the wizard's sheet lists (material, size, stock).
''' </summary>
Partial Public Class Sheet

    Public Function getMaterial() As String
        Return material
    End Function

    Public Function getSizeX() As Double
        Return sizeX
    End Function

    Public Function getSizeY() As Double
        Return sizeY
    End Function

    Public Function getStock() As Integer
        Return stock
    End Function

    Public Sub setStock(ByVal value As Integer)
        stock = value
    End Sub

    Public Function getDesc() As String
        Return desc
    End Function

    ''' <summary>The size as "X x Y x Z", for example "2500x1250x10".</summary>
    Public Function sizeToString() As String
        Return String.Format("{0}x{1}x{2}", sizeX, sizeY, sizeZ)
    End Function

    ''' <summary>The sheet's row in a list: material, size, stock.</summary>
    Public Function toArrayList() As String()
        Return New String() {material, sizeToString(), stock.ToString()}
    End Function

    ''' <summary>A separate sheet with the same values, so its stock can change alone.</summary>
    Public Function clone() As Sheet
        Return DirectCast(MemberwiseClone(), Sheet)
    End Function

    ''' <summary>True for a sheet of the same material and size, whatever the stock and description.</summary>
    Public Function compareTo(ByVal other As Sheet) As Boolean
        Return other IsNot Nothing AndAlso material = other.material AndAlso sizeX = other.sizeX _
            AndAlso sizeY = other.sizeY AndAlso sizeZ = other.sizeZ
    End Function
End Class
End Namespace
