' Stand-in for the host's older SDK (Rhino_DotNet, namespace RMA.Rhino): what the slice dialog
' asks of the host, computed for real on polygons and triangle meshes: plane contours of meshes,
' the boolean union of closed planar polylines (the outer loops, where none cross), straight
' extrusion of a closed polyline and planar capping of the open ends of a brep of planar faces.
Imports RMA.OpenNURBS

Namespace RMA.OpenNURBS

    Public Class ArrayOn3dPoint
        Inherits On3dPointArray
    End Class

    Partial Public Class OnXform
        ''' <summary>The projection straight onto the plane.</summary>
        Public Sub PlanarProjection(plane As OnPlane)
            Identity()
            Dim n() As Double = {plane.zaxis.x, plane.zaxis.y, plane.zaxis.z}
            Dim d As Double = OnUtil.ON_DotProduct(plane.zaxis, New On3dVector(plane.origin))
            For i As Integer = 0 To 2
                For j As Integer = 0 To 2
                    m_xform(i, j) -= n(i) * n(j)
                Next
                m_xform(i, 3) = d * n(i)
            Next
        End Sub
    End Class
End Namespace

Namespace RMA.Rhino

    ''' <summary>What to contour: planes square to basept-endpt, m_interval apart from basept.</summary>
    Public Class MRhinoContourInput
        Implements IDisposable
        Public m_geom() As IOnGeometry
        Public m_basept As New On3dPoint()
        Public m_endpt As New On3dPoint()
        Public m_interval As Double
        ''' <summary>Only planes between basept and endpt; otherwise over the whole geometry.</summary>
        Public m_limit_range As Boolean
        Public m_JoinCurves As Integer

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Partial Public Class RhUtil

        ''' <summary>
        ''' The contours of the meshes in the input, as closed (or open) polylines; the curves and the
        ''' points stay empty. False when the input asks for nothing (no direction or interval).
        ''' </summary>
        Public Shared Function MakeRhinoContours(input As MRhinoContourInput, ByRef polylines() As OnPolyline, ByRef curves() As OnCurve, ByRef points As ArrayOn3dPoint) As Boolean
            polylines = Nothing : curves = Nothing : points = New ArrayOn3dPoint()
            If input Is Nothing OrElse input.m_geom Is Nothing OrElse input.m_interval <= 0 Then Return False
            Dim axis As On3dVector = input.m_endpt - input.m_basept
            Dim span As Double = axis.Length()
            If Not axis.Unitize() Then Return False
            Dim meshes As List(Of OnMesh) = input.m_geom.OfType(Of OnMesh)().ToList()
            Dim first As Integer = 0, last As Integer = CInt(Math.Floor(span / input.m_interval + 1.0E-09))
            If Not input.m_limit_range Then
                Dim lo As Double = Double.MaxValue, hi As Double = Double.MinValue
                For Each m As OnMesh In meshes
                    For Each p As On3dPoint In m.m_V
                        Dim s As Double = OnUtil.ON_DotProduct(p - input.m_basept, axis)
                        lo = Math.Min(lo, s) : hi = Math.Max(hi, s)
                    Next
                Next
                If lo > hi Then Return False
                first = CInt(Math.Ceiling(lo / input.m_interval)) : last = CInt(Math.Floor(hi / input.m_interval))
            End If
            Dim result As New List(Of OnPolyline)
            For k As Integer = first To last
                Dim plane As New OnPlane(input.m_basept + axis * (k * input.m_interval), axis)
                For Each m As OnMesh In meshes
                    result.AddRange(MeshSection(m, plane))
                Next
            Next
            polylines = result.ToArray()
            Return True
        End Function

        ''' <summary>The plane's cut through the triangles, joined end to end into polylines.</summary>
        Private Shared Function MeshSection(mesh As OnMesh, plane As OnPlane) As List(Of OnPolyline)
            Dim segments As New List(Of On3dPoint())
            For Each f As Integer() In mesh.m_F
                Dim tris As New List(Of Integer())
                tris.Add(New Integer() {f(0), f(1), f(2)})
                If f.Length = 4 Then tris.Add(New Integer() {f(0), f(2), f(3)})
                For Each t As Integer() In tris
                    Dim cut As New List(Of On3dPoint)
                    For e As Integer = 0 To 2
                        Dim a As On3dPoint = mesh.m_V(t(e)), b As On3dPoint = mesh.m_V(t((e + 1) Mod 3))
                        Dim da As Double = plane.DistanceTo(a), db As Double = plane.DistanceTo(b)
                        ' A vertex on the plane counts as above it, so no crossing is found twice.
                        If (da >= 0) <> (db >= 0) Then cut.Add(a + (b - a) * (da / (da - db)))
                    Next
                    If cut.Count = 2 AndAlso cut(0).DistanceTo(cut(1)) > 1.0E-12 Then segments.Add(cut.ToArray())
                Next
            Next
            Dim tol As Double = 1.0E-09 * (1 + mesh.BoundingBox().Diagonal().Length())
            Dim loops As New List(Of OnPolyline)
            While segments.Count > 0
                Dim chain As New List(Of On3dPoint)(segments(0))
                segments.RemoveAt(0)
                Dim grown As Boolean = True
                While grown AndAlso chain(0).DistanceTo(chain(chain.Count - 1)) > tol
                    grown = False
                    For i As Integer = 0 To segments.Count - 1
                        Dim s() As On3dPoint = segments(i)
                        If s(0).DistanceTo(chain(chain.Count - 1)) <= tol Then
                            chain.Add(s(1))
                        ElseIf s(1).DistanceTo(chain(chain.Count - 1)) <= tol Then
                            chain.Add(s(0))
                        ElseIf s(1).DistanceTo(chain(0)) <= tol Then
                            chain.Insert(0, s(0))
                        ElseIf s(0).DistanceTo(chain(0)) <= tol Then
                            chain.Insert(0, s(1))
                        Else
                            Continue For
                        End If
                        segments.RemoveAt(i)
                        grown = True
                        Exit For
                    Next
                End While
                If chain(0).DistanceTo(chain(chain.Count - 1)) <= tol Then chain(chain.Count - 1) = New On3dPoint(chain(0))
                ' Points in line with their neighbours are dropped.
                For i As Integer = chain.Count - 2 To 1 Step -1
                    Dim d As On3dVector = OnUtil.ON_CrossProduct(chain(i) - chain(i - 1), chain(i + 1) - chain(i))
                    If d.Length() <= tol * (chain(i + 1) - chain(i - 1)).Length() Then chain.RemoveAt(i)
                Next
                loops.Add(New OnPolyline(chain))
            End While
            Return loops
        End Function

        ''' <summary>
        ''' The union of closed planar curves where no two cross: the curves that lie inside no other
        ''' (of curves lying on each other, the first). Crossing curves, open ones or none at all answer
        ''' Nothing, as a failed union does.
        ''' </summary>
        Public Shared Function RhinoCurveBooleanUnion(curves() As IOnCurve, Optional tolerance As Double = 0.001) As OnCurve()
            If curves Is Nothing OrElse curves.Length = 0 Then Return Nothing
            Dim outer As New List(Of OnCurve)
            For i As Integer = 0 To curves.Length - 1
                If curves(i) Is Nothing OrElse Not curves(i).IsClosed() OrElse Not curves(i).IsPlanar(Nothing, tolerance) Then Return Nothing
                Dim inside As Boolean = False
                For j As Integer = 0 To curves.Length - 1
                    If i = j Then Continue For
                    ' A curve lying on another one is that one: the first of them stands for both.
                    If OnEachOther(curves(i), curves(j), tolerance) Then
                        If j < i Then inside = True
                        Continue For
                    End If
                    Select Case RhinoPlanarClosedCurveContainmentTest(curves(j), curves(i), Nothing, tolerance)
                        Case 1, -1 : Return Nothing
                        Case 3 : inside = True
                    End Select
                Next
                If Not inside Then outer.Add(curves(i).DuplicateCurve())
            Next
            Return outer.ToArray()
        End Function

        Private Shared Function OnEachOther(a As IOnCurve, b As IOnCurve, tolerance As Double) As Boolean
            Return a.TessellationPoints().All(Function(p) RhinoPointInPlanarClosedCurve(p, b, Nothing, tolerance) = 2) AndAlso
                   b.TessellationPoints().All(Function(p) RhinoPointInPlanarClosedCurve(p, a, Nothing, tolerance) = 2)
        End Function

        ''' <summary>A closed polyline swept along the direction by the distance; Nothing for any other curve.</summary>
        Public Shared Function RhinoExtrudeCurveStraight(curve As IOnCurve, direction As On3dVector, distance As Double) As OnSurface
            If curve Is Nothing OrElse direction Is Nothing OrElse Not curve.IsClosed() Then Return Nothing
            Dim points As New On3dPointArray()
            If curve.IsPolyline(points) < 4 Then Return Nothing
            Dim path As New On3dVector(direction)
            If Not path.Unitize() OrElse distance = 0 Then Return Nothing
            Dim s As New OnExtrusionSurface With {.m_path = path * distance}
            For i As Integer = 0 To points.Count() - 2
                s.m_profile.Add(New On3dPoint(points(i)))
            Next
            Return s
        End Function

        ''' <summary>
        ''' The brep with a planar face closing each loop of edges that only one face uses, its faces
        ''' turned out when it closes; Nothing when there is no such loop or one of them is not planar.
        ''' </summary>
        Public Shared Function RhinoBrepCapPlanarHoles(brep As IOnBrep, tolerance As Double) As OnBrep
            If brep Is Nothing Then Return Nothing
            Dim tol As Double = Math.Max(tolerance, 1.0E-09)
            ' Each face's edges, turned round: the way the cap must run along them.
            Dim edges As New List(Of On3dPoint())
            For Each f As OnBrepFace In brep.m_F
                For i As Integer = 0 To f.m_loop.Count - 1
                    edges.Add(New On3dPoint() {f.m_loop((i + 1) Mod f.m_loop.Count), f.m_loop(i)})
                Next
            Next
            Dim naked As List(Of On3dPoint()) = edges.Where(Function(e) edges.Where(Function(o) Same(o, e, tol)).Count() = 1).ToList()
            If naked.Count = 0 Then Return Nothing
            Dim capped As New OnBrep(brep)
            While naked.Count > 0
                Dim ring As New List(Of On3dPoint) From {naked(0)(0), naked(0)(1)}
                naked.RemoveAt(0)
                Do
                    Dim tail As On3dPoint = ring(ring.Count - 1)
                    Dim i As Integer = naked.FindIndex(Function(e) e(0).DistanceTo(tail) <= tol)
                    If i < 0 Then Exit Do
                    ring.Add(naked(i)(1))
                    naked.RemoveAt(i)
                Loop
                If ring(0).DistanceTo(ring(ring.Count - 1)) > tol OrElse ring.Count < 4 Then Return Nothing
                ring.RemoveAt(ring.Count - 1)
                Dim face As New OnBrepFace()
                face.m_loop.AddRange(ring.Select(Function(p) New On3dPoint(p)))
                If Not face.IsPlanar(Nothing, tol) Then Return Nothing
                capped.m_F.Append(face)
            End While
            ' A closed brep's faces point out, as the host makes its solids.
            If capped.SolidOrientation() = -1 Then
                For Each f As OnBrepFace In capped.m_F
                    f.m_loop.Reverse()
                Next
            End If
            Return capped
        End Function

        Private Shared Function Same(a() As On3dPoint, b() As On3dPoint, tol As Double) As Boolean
            Return (a(0).DistanceTo(b(0)) <= tol AndAlso a(1).DistanceTo(b(1)) <= tol) OrElse (a(0).DistanceTo(b(1)) <= tol AndAlso a(1).DistanceTo(b(0)) <= tol)
        End Function
    End Class
End Namespace
