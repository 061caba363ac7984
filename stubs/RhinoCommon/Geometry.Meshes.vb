' Stand-in for the host's newer SDK (RhinoCommon), namespace Rhino.Geometry: polygon meshes and
' the plane intersections of meshes and breps (Rhino.Geometry.Intersect), computed for real.
Namespace Rhino.Geometry

    ''' <summary>A triangle (C repeated in D) or a quad of vertex indices.</summary>
    Public Structure MeshFace
        Public Sub New(a As Integer, b As Integer, c As Integer)
            Me.New(a, b, c, c)
        End Sub

        Public Sub New(a As Integer, b As Integer, c As Integer, d As Integer)
            Me.A = a
            Me.B = b
            Me.C = c
            Me.D = d
        End Sub

        Public Property A As Integer
        Public Property B As Integer
        Public Property C As Integer
        Public Property D As Integer

        Public ReadOnly Property IsTriangle As Boolean
            Get
                Return C = D
            End Get
        End Property

        Public ReadOnly Property IsQuad As Boolean
            Get
                Return C <> D
            End Get
        End Property
    End Structure

    Public Class MeshVertexList
        Implements IEnumerable(Of Point3f)

        Private ReadOnly m_points As New List(Of Point3f)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_points.Count
            End Get
        End Property

        Default Public Property Item(index As Integer) As Point3f
            Get
                Return m_points(index)
            End Get
            Set(value As Point3f)
                m_points(index) = value
            End Set
        End Property

        Public Function Add(x As Double, y As Double, z As Double) As Integer
            m_points.Add(New Point3f(CSng(x), CSng(y), CSng(z)))
            Return m_points.Count - 1
        End Function

        Public Function Add(vertex As Point3d) As Integer
            Return Add(vertex.X, vertex.Y, vertex.Z)
        End Function

        Public Function Add(vertex As Point3f) As Integer
            m_points.Add(vertex)
            Return m_points.Count - 1
        End Function

        Public Sub AddVertices(vertices As IEnumerable(Of Point3d))
            For Each v As Point3d In vertices
                Add(v)
            Next
        End Sub

        Public Function SetVertex(index As Integer, vertex As Point3d) As Boolean
            m_points(index) = New Point3f(CSng(vertex.X), CSng(vertex.Y), CSng(vertex.Z))
            Return True
        End Function

        Public Function ToPoint3dArray() As Point3d()
            Return m_points.Select(Function(p) CType(p, Point3d)).ToArray()
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Point3f) Implements IEnumerable(Of Point3f).GetEnumerator
            Return m_points.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class MeshFaceList
        Implements IEnumerable(Of MeshFace)

        Private ReadOnly m_faces As New List(Of MeshFace)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_faces.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As MeshFace
            Get
                Return m_faces(index)
            End Get
        End Property

        Public Function AddFace(face As MeshFace) As Integer
            m_faces.Add(face)
            Return m_faces.Count - 1
        End Function

        Public Function AddFace(vertex1 As Integer, vertex2 As Integer, vertex3 As Integer) As Integer
            Return AddFace(New MeshFace(vertex1, vertex2, vertex3))
        End Function

        Public Function AddFace(vertex1 As Integer, vertex2 As Integer, vertex3 As Integer, vertex4 As Integer) As Integer
            Return AddFace(New MeshFace(vertex1, vertex2, vertex3, vertex4))
        End Function

        ''' <summary>Splits every quad along its A-C diagonal.</summary>
        Public Function ConvertQuadsToTriangles() As Boolean
            For i As Integer = m_faces.Count - 1 To 0 Step -1
                Dim f As MeshFace = m_faces(i)
                If f.IsQuad Then
                    m_faces(i) = New MeshFace(f.A, f.B, f.C)
                    m_faces.Insert(i + 1, New MeshFace(f.A, f.C, f.D))
                End If
            Next
            Return True
        End Function

        Public Function GetEnumerator() As IEnumerator(Of MeshFace) Implements IEnumerable(Of MeshFace).GetEnumerator
            Return m_faces.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A mesh of triangles and quads.</summary>
    Public Class Mesh
        Inherits GeometryBase

        Public Sub New()
            Vertices = New MeshVertexList()
            Faces = New MeshFaceList()
        End Sub

        Public ReadOnly Property Vertices As MeshVertexList
        Public ReadOnly Property Faces As MeshFaceList

        Public Overrides ReadOnly Property ObjectType As Rhino.DocObjects.ObjectType
            Get
                Return Rhino.DocObjects.ObjectType.Mesh
            End Get
        End Property

        Public Overrides ReadOnly Property IsValid As Boolean
            Get
                Return Vertices.Count >= 3 AndAlso Faces.Count >= 1
            End Get
        End Property

        ''' <summary>Adds the other mesh's vertices and faces to this one.</summary>
        Public Sub Append(other As Mesh)
            If other Is Nothing Then Return
            Dim offset As Integer = Vertices.Count
            For Each v As Point3f In other.Vertices
                Vertices.Add(v)
            Next
            For Each f As MeshFace In other.Faces
                Faces.AddFace(f.A + offset, f.B + offset, f.C + offset, f.D + offset)
            Next
        End Sub

        Public Sub Append(meshes As IEnumerable(Of Mesh))
            For Each m As Mesh In meshes
                Append(m)
            Next
        End Sub

        Public Function DuplicateMesh() As Mesh
            Return DirectCast(Duplicate(), Mesh)
        End Function

        ''' <summary>True when every edge is shared by exactly two faces.</summary>
        Public ReadOnly Property IsClosed As Boolean
            Get
                If Faces.Count = 0 Then Return False
                Dim counts As New Dictionary(Of String, Integer)
                For Each t As Point3d() In TrianglePoints()
                    For i As Integer = 0 To 2
                        Dim a As Point3d = t(i), b As Point3d = t((i + 1) Mod 3)
                        Dim key As String = If(String.CompareOrdinal(a.ToString(), b.ToString()) < 0, a.ToString() & "|" & b.ToString(), b.ToString() & "|" & a.ToString())
                        Dim n As Integer = 0
                        counts.TryGetValue(key, n)
                        counts(key) = n + 1
                    Next
                Next
                ' a quad's diagonal is counted twice by its own two triangles, as an inner edge
                Return counts.Values.All(Function(n) n = 2)
            End Get
        End Property

        ''' <summary>Every face as a triangle (quads split along A-C).</summary>
        Friend Function TrianglePoints() As List(Of Point3d())
            Dim result As New List(Of Point3d())
            For Each f As MeshFace In Faces
                Dim a As Point3d = Vertices(f.A), b As Point3d = Vertices(f.B), c As Point3d = Vertices(f.C)
                result.Add({a, b, c})
                If f.IsQuad Then result.Add({a, c, CType(Vertices(f.D), Point3d)})
            Next
            Return result
        End Function

        ''' <summary>
        ''' The outlines of the mesh seen straight along the plane's normal: closed polylines on the
        ''' plane, outer ones counter-clockwise about the normal and holes clockwise.
        ''' </summary>
        Public Function GetOutlines(plane As Plane) As Polyline()
            Dim result As New List(Of Polyline)
            For Each lp As List(Of Point3d) In GeometryKit.Outlines(TrianglePoints(), plane)
                result.Add(New Polyline(lp))
            Next
            Return result.ToArray()
        End Function

        Friend Overrides Function SpanPoints() As IEnumerable(Of Point3d)
            Return Vertices.ToPoint3dArray()
        End Function

        Friend Overrides Function CopyShape() As GeometryBase
            Dim m As New Mesh()
            m.Append(Me)
            Return m
        End Function

        Friend Overrides Function TransformShape(xform As Transform) As Boolean
            For i As Integer = 0 To Vertices.Count - 1
                Vertices.SetVertex(i, xform.Apply(Vertices(i)))
            Next
            Return True
        End Function

        ''' <summary>One triangle mesh per brep face.</summary>
        Public Shared Function CreateFromBrep(brep As Brep) As Mesh()
            If brep Is Nothing Then Return New Mesh() {}
            Dim result As New List(Of Mesh)
            For Each face As BrepFace In brep.Faces
                Dim outer As List(Of Point3d) = face.Loops(0)
                Dim frame As Plane
                face.FrameAt(0, 0, frame)
                Dim m As New Mesh()
                m.Vertices.AddVertices(outer)
                For Each t As Integer() In GeometryKit.Triangulate(GeometryKit.To2d(outer, frame))
                    m.Faces.AddFace(t(0), t(1), t(2))
                Next
                result.Add(m)
            Next
            Return result.ToArray()
        End Function

        Public Shared Function CreateFromBrep(brep As Brep, meshingParameters As MeshingParameters) As Mesh()
            Return CreateFromBrep(brep)
        End Function

        ''' <summary>A box as a triangle mesh, each side cut into the given number of strips.</summary>
        Public Shared Function CreateFromBox(box As Box, xCount As Integer, yCount As Integer, zCount As Integer) As Mesh
            Return CreateFromBox(box.GetCorners(), xCount, yCount, zCount)
        End Function

        Public Shared Function CreateFromBox(box As BoundingBox, xCount As Integer, yCount As Integer, zCount As Integer) As Mesh
            If Not box.IsValid Then Return Nothing
            Return CreateFromBox(box.GetCorners(), xCount, yCount, zCount)
        End Function

        ''' <summary>Eight corners as BoundingBox.GetCorners orders them.</summary>
        Public Shared Function CreateFromBox(corners As IEnumerable(Of Point3d), xCount As Integer, yCount As Integer, zCount As Integer) As Mesh
            Dim c As New List(Of Point3d)(corners)
            If c.Count <> 8 Then Return Nothing
            xCount = Math.Max(1, xCount)
            yCount = Math.Max(1, yCount)
            zCount = Math.Max(1, zCount)
            ' each side: a corner, its two edge directions (outward normal by the right-hand rule) and strip counts
            Dim sides As Integer()() = {New Integer() {0, 3, 1}, New Integer() {4, 5, 7}, New Integer() {0, 1, 4},
                                        New Integer() {1, 2, 5}, New Integer() {2, 3, 6}, New Integer() {3, 0, 7}}
            Dim counts As Integer()() = {New Integer() {yCount, xCount}, New Integer() {xCount, yCount}, New Integer() {xCount, zCount},
                                         New Integer() {yCount, zCount}, New Integer() {xCount, zCount}, New Integer() {yCount, zCount}}
            Dim m As New Mesh()
            For s As Integer = 0 To 5
                Dim o As Point3d = c(sides(s)(0))
                Dim du As Vector3d = c(sides(s)(1)) - o
                Dim dv As Vector3d = c(sides(s)(2)) - o
                Dim nu As Integer = counts(s)(0), nv As Integer = counts(s)(1)
                Dim first As Integer = m.Vertices.Count
                For j As Integer = 0 To nv
                    For i As Integer = 0 To nu
                        m.Vertices.Add(o + du * (i / nu) + dv * (j / nv))
                    Next
                Next
                For j As Integer = 0 To nv - 1
                    For i As Integer = 0 To nu - 1
                        Dim a As Integer = first + j * (nu + 1) + i
                        Dim b As Integer = a + 1
                        Dim d As Integer = a + nu + 1
                        Dim e As Integer = d + 1
                        m.Faces.AddFace(a, b, e)
                        m.Faces.AddFace(a, e, d)
                    Next
                Next
            Next
            Return m
        End Function

        ''' <summary>A planar closed polyline as a triangle mesh; Nothing otherwise.</summary>
        Public Shared Function CreateFromClosedPolyline(polyline As Polyline) As Mesh
            If polyline Is Nothing OrElse Not polyline.IsClosed Then Return Nothing
            Dim lp As List(Of Point3d) = GeometryKit.OpenLoop(polyline)
            Dim plane As Plane
            If Not GeometryKit.TryFitPlane(lp, 0.001, plane) Then Return Nothing
            Dim m As New Mesh()
            m.Vertices.AddVertices(lp)
            For Each t As Integer() In GeometryKit.Triangulate(GeometryKit.To2d(lp, plane))
                m.Faces.AddFace(t(0), t(1), t(2))
            Next
            Return m
        End Function
    End Class

    ''' <summary>Meshing settings; this stand-in meshes planar faces exactly whatever they say.</summary>
    Public Class MeshingParameters
        Public Shared ReadOnly Property [Default] As New MeshingParameters()
        Public Shared ReadOnly Property Coarse As New MeshingParameters()
        Public Shared ReadOnly Property Smooth As New MeshingParameters()
        Public Property SimplePlanes As Boolean
    End Class

End Namespace

Namespace Rhino.Geometry.Intersect

    ''' <summary>Plane sections of meshes and breps.</summary>
    Public NotInheritable Class Intersection
        Private Sub New()
        End Sub

        ''' <summary>The section of the mesh by the plane as polylines; Nothing when the plane misses it.</summary>
        Public Shared Function MeshPlane(mesh As Mesh, plane As Plane) As Polyline()
            If mesh Is Nothing Then Return Nothing
            Dim segments As New List(Of GeometryKit.Segment)
            Dim all As New List(Of Point3d)
            For Each t As Point3d() In mesh.TrianglePoints()
                all.AddRange(t)
                segments.AddRange(GeometryKit.CutLoops(New List(Of List(Of Point3d)) From {New List(Of Point3d)(t)}, plane))
            Next
            If segments.Count = 0 Then Return Nothing
            Dim tol As Double = Math.Max(0.000000001, 0.000001 * GeometryKit.Size(all))
            Dim result As New List(Of Polyline)
            For Each run As List(Of Point3d) In GeometryKit.Chain(segments, tol, False)
                result.Add(New Polyline(GeometryKit.Simplify(run, tol)))
            Next
            Return result.ToArray()
        End Function

        Public Shared Function BrepPlane(brep As Brep, plane As Plane, tolerance As Double, ByRef intersectionCurves As Curve(), ByRef intersectionPoints As Point3d()) As Boolean
            intersectionPoints = New Point3d() {}
            intersectionCurves = Brep.CreateContourCurves(brep, plane)
            Return brep IsNot Nothing
        End Function
    End Class

End Namespace
