Namespace RhinoNest.RhinoNestStock
''' <summary>
''' One stock sheet: material, size X, Y, Z, stock and description. A sheet file holds one record
''' per sheet, each ended by a backslash; a record's fields are separated by ";".
''' </summary>
Partial Public Class Sheet
    Private material As String
    Private sizeX As Double
    Private sizeY As Double
    Private sizeZ As Double
    Private stock As Integer
    Private desc As String

    ''' <summary>
    ''' Reads one record, "material;X;Y;Z;stock;description;", with or without the line breaks
    ''' around it. An empty description may be missing; a record with fewer fields or a size or
    ''' stock that is not a number throws.
    ''' </summary>
    Public Sub New(ByVal record As String)
        Dim fields() As String = record.Trim().Split(";"c)
        material = fields(0)
        sizeX = CDbl(fields(1))
        sizeY = CDbl(fields(2))
        sizeZ = CDbl(fields(3))
        stock = CInt(fields(4))
        desc = If(fields.Length > 5, fields(5), "")
    End Sub

    ''' <summary>The values in the sheet table's column order: material, X, Y, Z, stock, description.</summary>
    Public Function toArray() As Object()
        Return New Object() {material, sizeX, sizeY, sizeZ, stock, desc}
    End Function
End Class
End Namespace
