' Stand-in for the host's older SDK (Rhino_DotNet, namespace RMA.OpenNURBS): surfaces as the list
' and slice dialogs use them. The surfaces here are the planar faces of breps (convex polygons:
' closest point, normal, area, a triangle mesh) and the straight extrusion of a closed polygon,
' whose brep form is its side faces; mesh parameters are kept as plain values.
Namespace RMA.OpenNURBS

    Public Class IOnMeshParameters
        Public m_bComputeCurvature As Boolean
        Public m_bCustomSettings As Boolean
        Public m_bJaggedSeams As Boolean
        Public m_bRefine As Boolean = True
        Public m_bSimplePlanes As Boolean
        Public m_tolerance As Double
    End Class

    Public Class OnMeshParameters
        Inherits IOnMeshParameters
    End Class

    ''' <summary>What every mesh is; OnMesh is the one kind.</summary>
    Public Interface IOnMesh
    End Interface

    Partial Public Class OnMesh
        Implements IOnMesh

        Public Function Duplicate() As OnMesh
            Return New OnMesh(Me)
        End Function

        ''' <summary>Adds the other mesh's vertices and faces.</summary>
        Public Function Append(mesh As OnMesh) As Boolean
            If mesh Is Nothing Then Return False
            Dim offset As Integer = m_V.Count
            For Each p As On3dPoint In mesh.m_V
                m_V.Add(New On3dPoint(p))
            Next
            For Each f As Integer() In mesh.m_F
                m_F.Add(f.Select(Function(i) i + offset).ToArray())
            Next
            Return True
        End Function

        Public Function GetTightBoundingBox(box As OnBoundingBox, Optional bGrowBox As Boolean = False, Optional xform As OnXform = Nothing) As Boolean
            If box Is Nothing OrElse m_V.Count = 0 Then Return False
            If Not bGrowBox Then box.CopyFrom(New OnBoundingBox())
            For Each p As On3dPoint In m_V
                box.Set(If(xform Is Nothing, p, xform.Apply(p)), True)
            Next
            Return True
        End Function

        ''' <summary>A fan of triangles over a convex polygon (first point not repeated).</summary>
        Friend Shared Function OfPolygon(corners As IList(Of On3dPoint)) As OnMesh
            Dim m As New OnMesh()
            For Each p As On3dPoint In corners
                m.m_V.Add(New On3dPoint(p))
            Next
            For i As Integer = 1 To corners.Count - 2
                m.m_F.Add(New Integer() {0, i, i + 1})
            Next
            Return m
        End Function
    End Class

    Partial Public Class OnBoundingBox
        Friend Sub CopyFrom(box As OnBoundingBox)
            m_min = New On3dPoint(box.m_min) : m_max = New On3dPoint(box.m_max)
        End Sub
    End Class

    Partial Public Class OnTextDot
        Public Function Duplicate() As OnTextDot
            Return New OnTextDot(Me)
        End Function
    End Class

    Partial Public Class OnTextEntity2
        Public Function Duplicate() As OnTextEntity2
            Return New OnTextEntity2(Me)
        End Function
    End Class

    ''' <summary>A surface; (u, v) are coordinates in the frame the surface gives.</summary>
    Public MustInherit Class IOnSurface
        Inherits OnGeometry

        ''' <summary>The surface's planarity; a brep face answers with its own IsPlanar.</summary>
        Public Function IsPlanar(Optional plane As OnPlane = Nothing, Optional tolerance As Double = OnUtil.On_ZERO_TOLERANCE) As Boolean
            Return SurfaceIsPlanar(plane, tolerance)
        End Function
        ''' <summary>The surface's area and centroid; a brep face answers with its own AreaMassProperties.</summary>
        Public Function AreaMassProperties(mp As OnMassProperties, Optional bArea As Boolean = True, Optional bFirstMoments As Boolean = True, Optional bSecondMoments As Boolean = True, Optional bProductMoments As Boolean = True, Optional relTolerance As Double = 1.0E-06, Optional absTolerance As Double = 1.0E-06) As Boolean
            Return SurfaceArea(mp)
        End Function

        ' A surface without a face of its own fails every query below; a brep face answers them.
        Friend Overridable Function SurfaceIsPlanar(plane As OnPlane, tolerance As Double) As Boolean
            Return False
        End Function
        Friend Overridable Function SurfaceArea(mp As OnMassProperties) As Boolean
            Return False
        End Function
        Public Overridable Function GetClosestPoint(point As IOn3dPoint, ByRef u As Double, ByRef v As Double, Optional maximumDistance As Double = 0) As Boolean
            Return False
        End Function
        Public Overridable Function PointAt(u As Double, v As Double) As On3dPoint
            Return Nothing
        End Function
        Public Overridable Function NormalAt(u As Double, v As Double) As On3dVector
            Return Nothing
        End Function
        Public Overridable Function CreateMesh(parameters As IOnMeshParameters, mesh As OnMesh) As OnMesh
            Return Nothing
        End Function
        Public MustOverride Function DuplicateSurface() As OnSurface
        Friend Overrides Function DuplicateGeometry() As OnGeometry
            Return DuplicateSurface()
        End Function

        Public Function EvNormal(u As Double, v As Double, ByRef normal As On3dVector) As Boolean
            Dim n As On3dVector = NormalAt(u, v)
            If n Is Nothing Then Return False
            normal = n
            Return True
        End Function

        Public Overrides Function ObjectType() As IOn.object_type
            Return IOn.object_type.surface_object
        End Function
    End Class

    Public MustInherit Class OnSurface
        Inherits IOnSurface
    End Class

    Public MustInherit Class IOnBrepFace
        Inherits OnSurface
    End Class

    Partial Public Class OnBrepFace
        Inherits IOnBrepFace

        Private Function Frame() As OnPlane
            Dim plane As New OnPlane()
            If m_loop.Count < 3 OrElse Not IsPlanar(plane, 1.0E-06) Then Return Nothing
            Return plane
        End Function

        Friend Overrides Function SurfaceIsPlanar(plane As OnPlane, tolerance As Double) As Boolean
            Return IsPlanar(plane, tolerance)
        End Function
        Friend Overrides Function SurfaceArea(mp As OnMassProperties) As Boolean
            Return AreaMassProperties(mp)
        End Function

        ''' <summary>The face's point nearest the given one: on the polygon or on its edges.</summary>
        Public Overrides Function GetClosestPoint(point As IOn3dPoint, ByRef u As Double, ByRef v As Double, Optional maximumDistance As Double = 0) As Boolean
            Dim plane As OnPlane = Frame()
            If plane Is Nothing OrElse point Is Nothing Then Return False
            Dim q As On3dPoint = point - plane.zaxis * plane.DistanceTo(point)
            If Geometry.PointInPolygon(q, m_loop, plane, 1.0E-09) = 0 Then
                Dim best As Double = Double.MaxValue
                For i As Integer = 0 To m_loop.Count - 1
                    Dim a As On3dPoint = m_loop(i), b As On3dPoint = m_loop((i + 1) Mod m_loop.Count)
                    Dim c As On3dPoint = a + (b - a) * Geometry.ClosestOnSegment(a, b, point)
                    If c.DistanceTo(point) < best Then
                        best = c.DistanceTo(point)
                        q = c
                    End If
                Next
            End If
            If maximumDistance > 0 AndAlso q.DistanceTo(point) > maximumDistance Then Return False
            Dim local As On3dPoint = plane.ToLocal(q)
            u = local.x : v = local.y
            Return True
        End Function
        Public Overrides Function PointAt(u As Double, v As Double) As On3dPoint
            Dim plane As OnPlane = Frame()
            If plane Is Nothing Then Return Nothing
            Return plane.PointAt(u, v)
        End Function
        Public Overrides Function NormalAt(u As Double, v As Double) As On3dVector
            Dim plane As OnPlane = Frame()
            If plane Is Nothing Then Return Nothing
            Return New On3dVector(plane.zaxis)
        End Function
        ''' <summary>The face as triangles; also filled into the mesh given.</summary>
        Public Overrides Function CreateMesh(parameters As IOnMeshParameters, mesh As OnMesh) As OnMesh
            If m_loop.Count < 3 Then Return Nothing
            Dim m As OnMesh = OnMesh.OfPolygon(m_loop)
            If mesh IsNot Nothing Then
                mesh.m_V.Clear() : mesh.m_F.Clear()
                mesh.Append(m)
            End If
            Return m
        End Function
        Public Overrides Function DuplicateSurface() As OnSurface
            Dim f As New OnBrepFace()
            For Each p As On3dPoint In m_loop
                f.m_loop.Add(New On3dPoint(p))
            Next
            Return f
        End Function

        Public Overrides Function BoundingBox() As OnBoundingBox
            Return OnBoundingBox.Of3dPoints(m_loop)
        End Function
        Public Overrides Function Transform(xform As OnXform) As Boolean
            For i As Integer = 0 To m_loop.Count - 1
                m_loop(i) = xform.Apply(m_loop(i))
            Next
            Return True
        End Function
        Public Overrides Function BrepForm() As OnBrep
            Dim b As New OnBrep()
            b.AddFace(m_loop.ToArray())
            Return b
        End Function
    End Class

    Partial Public Class IOnBrep
        Public Function Duplicate() As OnBrep
            Return New OnBrep(Me)
        End Function

        ''' <summary>One mesh a face; returns how many.</summary>
        Public Function CreateMesh(parameters As IOnMeshParameters, ByRef meshes() As OnMesh) As Integer
            meshes = m_F.Select(Function(f) f.CreateMesh(parameters, Nothing)).Where(Function(m) m IsNot Nothing).ToArray()
            Return meshes.Length
        End Function

        ''' <summary>1 for a closed brep whose faces point out, -1 when they point in, 0 when it is open.</summary>
        Public Function SolidOrientation() As Integer
            Dim edges As New Dictionary(Of String, Integer)
            Dim volume As Double = 0
            For Each f As OnBrepFace In m_F
                For i As Integer = 0 To f.m_loop.Count - 1
                    Dim a As On3dPoint = f.m_loop(i), b As On3dPoint = f.m_loop((i + 1) Mod f.m_loop.Count)
                    Dim key As String = If(String.CompareOrdinal(a.ToString(), b.ToString()) < 0, a.ToString() & "|" & b.ToString(), b.ToString() & "|" & a.ToString())
                    edges(key) = If(edges.ContainsKey(key), edges(key), 0) + 1
                    If i >= 1 AndAlso i < f.m_loop.Count - 1 Then
                        Dim p0 As New On3dVector(f.m_loop(0)), p1 As New On3dVector(a), p2 As New On3dVector(b)
                        volume += OnUtil.ON_DotProduct(p0, OnUtil.ON_CrossProduct(p1, p2)) / 6
                    End If
                Next
            Next
            If edges.Count = 0 OrElse edges.Values.Any(Function(n) n <> 2) Then Return 0
            Return If(volume > 0, 1, If(volume < 0, -1, 0))
        End Function
    End Class

    ''' <summary>A closed polygon swept straight along a vector; its brep form is the side faces, open at both ends.</summary>
    Friend Class OnExtrusionSurface
        Inherits OnSurface
        Friend m_profile As New List(Of On3dPoint)
        Friend m_path As On3dVector

        Public Overrides Function DuplicateSurface() As OnSurface
            Return New OnExtrusionSurface With {.m_profile = m_profile.Select(Function(p) New On3dPoint(p)).ToList(), .m_path = New On3dVector(m_path)}
        End Function
        Public Overrides Function BoundingBox() As OnBoundingBox
            Return OnBoundingBox.Of3dPoints(m_profile.Concat(m_profile.Select(Function(p) p + m_path)))
        End Function
        Public Overrides Function Transform(xform As OnXform) As Boolean
            Dim tip As On3dPoint = xform.Apply(m_profile(0) + m_path)
            For i As Integer = 0 To m_profile.Count - 1
                m_profile(i) = xform.Apply(m_profile(i))
            Next
            m_path = tip - m_profile(0)
            Return True
        End Function
        Public Overrides Function BrepForm() As OnBrep
            Dim b As New OnBrep()
            For i As Integer = 0 To m_profile.Count - 1
                Dim a As On3dPoint = m_profile(i), c As On3dPoint = m_profile((i + 1) Mod m_profile.Count)
                b.AddFace(a, c, c + m_path, a + m_path)
            Next
            Return b
        End Function
    End Class
End Namespace
