' Stand-in for the host's newer SDK (RhinoCommon), namespace Rhino.Collections: the point list
' that polylines are made of.
Imports Rhino.Geometry

Namespace Rhino.Collections

    ''' <summary>A list of points with its bounding box.</summary>
    Public Class Point3dList
        Inherits List(Of Point3d)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(initialCapacity As Integer)
            MyBase.New(initialCapacity)
        End Sub

        Public Sub New(collection As IEnumerable(Of Point3d))
            MyBase.New(collection)
        End Sub

        Public Overloads Sub Add(x As Double, y As Double, z As Double)
            Add(New Point3d(x, y, z))
        End Sub

        Public ReadOnly Property BoundingBox As BoundingBox
            Get
                Return New BoundingBox(Me)
            End Get
        End Property

        Public Sub Transform(xform As Transform)
            For i As Integer = 0 To Count - 1
                Dim p As Point3d = Me(i)
                p.Transform(xform)
                Me(i) = p
            Next
        End Sub

        ''' <summary>The index of the point nearest to testPoint, or -1 for an empty list.</summary>
        Public Function ClosestIndex(testPoint As Point3d) As Integer
            Dim best As Integer = -1
            Dim bestDistance As Double = Double.MaxValue
            For i As Integer = 0 To Count - 1
                Dim d As Double = Me(i).DistanceTo(testPoint)
                If d < bestDistance Then
                    bestDistance = d
                    best = i
                End If
            Next
            Return best
        End Function
    End Class

End Namespace
