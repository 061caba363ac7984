' Stand-in for the host's newer SDK (RhinoCommon): the plane geometry that the Rhino.Geometry
' stand-in computes with (polygon normals, planarity, containment, triangulation, joining
' segments, cutting polygons with a plane, the outline of a set of triangles).
Namespace Rhino.Geometry

    Friend NotInheritable Class GeometryKit
        Private Sub New()
        End Sub

        ''' <summary>The distance within which curve ends are joined.</summary>
        Friend Const JoinTolerance As Double = 0.001

        ''' <summary>A directed segment between two points.</summary>
        Friend Structure Segment
            Friend A As Point3d
            Friend B As Point3d

            Friend Sub New(a As Point3d, b As Point3d)
                Me.A = a
                Me.B = b
            End Sub
        End Structure

        ''' <summary>The points of a closed polyline without its repeated last point.</summary>
        Friend Shared Function OpenLoop(points As IList(Of Point3d)) As List(Of Point3d)
            Dim loopPoints As New List(Of Point3d)(points)
            If loopPoints.Count > 1 AndAlso loopPoints(0).DistanceTo(loopPoints(loopPoints.Count - 1)) <= 0.000000001 Then
                loopPoints.RemoveAt(loopPoints.Count - 1)
            End If
            Return loopPoints
        End Function

        ''' <summary>Newell's normal of a loop, twice its area long; zero for collinear points.</summary>
        Friend Shared Function LoopNormal(loopPoints As IList(Of Point3d)) As Vector3d
            If loopPoints.Count < 3 Then Return Vector3d.Zero
            Dim o As Point3d = loopPoints(0)
            Dim nx As Double = 0, ny As Double = 0, nz As Double = 0
            For i As Integer = 0 To loopPoints.Count - 1
                Dim a As Vector3d = loopPoints(i) - o
                Dim b As Vector3d = loopPoints((i + 1) Mod loopPoints.Count) - o
                nx += (a.Y - b.Y) * (a.Z + b.Z)
                ny += (a.Z - b.Z) * (a.X + b.X)
                nz += (a.X - b.X) * (a.Y + b.Y)
            Next
            Return New Vector3d(nx, ny, nz)
        End Function

        Friend Shared Function Size(points As IEnumerable(Of Point3d)) As Double
            Dim box As New BoundingBox(points)
            If Not box.IsValid Then Return 0
            Return box.Diagonal.Length
        End Function

        ''' <summary>
        ''' The plane of the points when they all lie within tolerance of one; its normal follows the
        ''' loop's turning direction, its origin is the first point. A straight run gets a plane that
        ''' holds it (level where it can).
        ''' </summary>
        Friend Shared Function TryFitPlane(points As IList(Of Point3d), tolerance As Double, ByRef plane As Plane) As Boolean
            Dim pts As List(Of Point3d) = OpenLoop(points)
            If pts.Count < 2 Then Return False
            Dim scale As Double = Size(pts)
            If scale = 0 Then Return False
            Dim n As Vector3d = LoopNormal(pts)
            Dim result As Plane
            If n.Length <= 0.000000000001 * scale * scale Then
                Dim d As Vector3d = pts(pts.Count - 1) - pts(0)
                For Each p As Point3d In pts
                    If (p - pts(0)).Length > d.Length Then d = p - pts(0)
                Next
                Dim up As Vector3d = Vector3d.ZAxis
                If Math.Abs(d * up) > 0.999 * d.Length Then up = Vector3d.YAxis
                Dim y As Vector3d = Vector3d.CrossProduct(up, d)
                result = New Plane(pts(0), d, y)
                If (result.ZAxis * up) < 0 Then result = New Plane(pts(0), d, -y)
            Else
                n.Unitize()
                Dim x As Vector3d = Vector3d.Zero
                For i As Integer = 1 To pts.Count - 1
                    Dim d As Vector3d = pts(i) - pts(0)
                    d = d - n * (d * n)
                    If d.Length > 0.000001 * scale Then
                        x = d
                        Exit For
                    End If
                Next
                result = New Plane(pts(0), x, Vector3d.CrossProduct(n, x))
            End If
            Dim tol As Double = Math.Max(tolerance, 0.000000001 * scale)
            For Each p As Point3d In pts
                If Math.Abs(result.DistanceTo(p)) > tol Then Return False
            Next
            plane = result
            Return True
        End Function

        ''' <summary>The points' coordinates in the plane.</summary>
        Friend Shared Function To2d(points As IEnumerable(Of Point3d), plane As Plane) As List(Of Point2d)
            Dim result As New List(Of Point2d)
            For Each p As Point3d In points
                Dim s As Double, t As Double
                plane.ClosestParameter(p, s, t)
                result.Add(New Point2d(s, t))
            Next
            Return result
        End Function

        ''' <summary>Twice the signed area of a plane loop (positive when counter-clockwise).</summary>
        Friend Shared Function SignedArea2(loop2d As IList(Of Point2d)) As Double
            Dim s As Double = 0
            For i As Integer = 0 To loop2d.Count - 1
                Dim a As Point2d = loop2d(i)
                Dim b As Point2d = loop2d((i + 1) Mod loop2d.Count)
                s += a.X * b.Y - b.X * a.Y
            Next
            Return s
        End Function

        ''' <summary>1 inside, 0 on the boundary (within tolerance), -1 outside.</summary>
        Friend Shared Function PointInLoop(p As Point2d, loop2d As IList(Of Point2d), tolerance As Double) As Integer
            Dim inside As Boolean = False
            Dim n As Integer = loop2d.Count
            For i As Integer = 0 To n - 1
                Dim a As Point2d = loop2d(i)
                Dim b As Point2d = loop2d((i + 1) Mod n)
                If DistanceToSegment(p, a, b) <= tolerance Then Return 0
                If (a.Y > p.Y) <> (b.Y > p.Y) Then
                    Dim x As Double = a.X + (p.Y - a.Y) * (b.X - a.X) / (b.Y - a.Y)
                    If x > p.X Then inside = Not inside
                End If
            Next
            Return If(inside, 1, -1)
        End Function

        Friend Shared Function DistanceToSegment(p As Point2d, a As Point2d, b As Point2d) As Double
            Dim dx As Double = b.X - a.X, dy As Double = b.Y - a.Y
            Dim l2 As Double = dx * dx + dy * dy
            Dim t As Double = 0
            If l2 > 0 Then t = Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / l2))
            Return Math.Sqrt((p.X - a.X - t * dx) ^ 2 + (p.Y - a.Y - t * dy) ^ 2)
        End Function

        ''' <summary>True when segments a-b and c-d touch or cross.</summary>
        Friend Shared Function SegmentsTouch(a As Point2d, b As Point2d, c As Point2d, d As Point2d, tolerance As Double) As Boolean
            Dim d1 As Double = Cross(a, b, c), d2 As Double = Cross(a, b, d)
            Dim d3 As Double = Cross(c, d, a), d4 As Double = Cross(c, d, b)
            If ((d1 > 0 AndAlso d2 < 0) OrElse (d1 < 0 AndAlso d2 > 0)) AndAlso ((d3 > 0 AndAlso d4 < 0) OrElse (d3 < 0 AndAlso d4 > 0)) Then Return True
            Return DistanceToSegment(c, a, b) <= tolerance OrElse DistanceToSegment(d, a, b) <= tolerance OrElse
                   DistanceToSegment(a, c, d) <= tolerance OrElse DistanceToSegment(b, c, d) <= tolerance
        End Function

        Private Shared Function Cross(a As Point2d, b As Point2d, c As Point2d) As Double
            Return (b.X - a.X) * (c.Y - a.Y) - (b.Y - a.Y) * (c.X - a.X)
        End Function

        ''' <summary>Triangles (index triples) covering a simple loop, by ear clipping.</summary>
        Friend Shared Function Triangulate(loop2d As IList(Of Point2d)) As List(Of Integer())
            Dim result As New List(Of Integer())
            Dim n As Integer = loop2d.Count
            If n < 3 Then Return result
            Dim idx As New List(Of Integer)
            For i As Integer = 0 To n - 1
                idx.Add(i)
            Next
            If SignedArea2(loop2d) < 0 Then idx.Reverse()
            Dim guard As Integer = 0
            While idx.Count > 3 AndAlso guard < 10 * n * n
                guard += 1
                Dim clipped As Boolean = False
                For k As Integer = 0 To idx.Count - 1
                    Dim i0 As Integer = idx((k + idx.Count - 1) Mod idx.Count)
                    Dim i1 As Integer = idx(k)
                    Dim i2 As Integer = idx((k + 1) Mod idx.Count)
                    Dim a As Point2d = loop2d(i0), b As Point2d = loop2d(i1), c As Point2d = loop2d(i2)
                    If Cross(a, b, c) <= 0 Then Continue For
                    Dim ear As Boolean = True
                    For Each j As Integer In idx
                        If j = i0 OrElse j = i1 OrElse j = i2 Then Continue For
                        Dim p As Point2d = loop2d(j)
                        If Cross(a, b, p) >= 0 AndAlso Cross(b, c, p) >= 0 AndAlso Cross(c, a, p) >= 0 Then
                            ear = False
                            Exit For
                        End If
                    Next
                    If ear Then
                        result.Add({i0, i1, i2})
                        idx.RemoveAt(k)
                        clipped = True
                        Exit For
                    End If
                Next
                If Not clipped Then Exit While
            End While
            If idx.Count = 3 Then result.Add({idx(0), idx(1), idx(2)})
            Return result
        End Function

        ''' <summary>
        ''' Links segments end to end into runs. Directed segments are only followed forward;
        ''' undirected ones may be turned round. A run whose ends meet is closed exactly.
        ''' </summary>
        Friend Shared Function Chain(segments As IList(Of Segment), tolerance As Double, directed As Boolean) As List(Of List(Of Point3d))
            Dim runs As New List(Of List(Of Point3d))
            Dim used(segments.Count - 1) As Boolean
            For start As Integer = 0 To segments.Count - 1
                If used(start) Then Continue For
                used(start) = True
                Dim run As New List(Of Point3d) From {segments(start).A, segments(start).B}
                ' forward from the run's end
                Dim grown As Boolean = True
                While grown AndAlso run(0).DistanceTo(run(run.Count - 1)) > tolerance
                    grown = False
                    Dim tail As Point3d = run(run.Count - 1)
                    For i As Integer = 0 To segments.Count - 1
                        If used(i) Then Continue For
                        If segments(i).A.DistanceTo(tail) <= tolerance Then
                            run.Add(segments(i).B)
                        ElseIf Not directed AndAlso segments(i).B.DistanceTo(tail) <= tolerance Then
                            run.Add(segments(i).A)
                        Else
                            Continue For
                        End If
                        used(i) = True
                        grown = True
                        Exit For
                    Next
                End While
                ' backward from the run's start
                grown = True
                While grown AndAlso run(0).DistanceTo(run(run.Count - 1)) > tolerance
                    grown = False
                    Dim head As Point3d = run(0)
                    For i As Integer = 0 To segments.Count - 1
                        If used(i) Then Continue For
                        If segments(i).B.DistanceTo(head) <= tolerance Then
                            run.Insert(0, segments(i).A)
                        ElseIf Not directed AndAlso segments(i).A.DistanceTo(head) <= tolerance Then
                            run.Insert(0, segments(i).B)
                        Else
                            Continue For
                        End If
                        used(i) = True
                        grown = True
                        Exit For
                    Next
                End While
                If run.Count > 2 AndAlso run(0).DistanceTo(run(run.Count - 1)) <= tolerance Then
                    run(run.Count - 1) = run(0)
                End If
                runs.Add(run)
            Next
            Return runs
        End Function

        ''' <summary>Drops repeated points and the middle points of straight runs.</summary>
        Friend Shared Function Simplify(points As List(Of Point3d), tolerance As Double) As List(Of Point3d)
            Dim closed As Boolean = points.Count > 2 AndAlso points(0).DistanceTo(points(points.Count - 1)) <= tolerance
            Dim pts As New List(Of Point3d)
            For Each p As Point3d In points
                If pts.Count = 0 OrElse pts(pts.Count - 1).DistanceTo(p) > tolerance Then pts.Add(p)
            Next
            If closed AndAlso pts.Count > 1 AndAlso pts(0).DistanceTo(pts(pts.Count - 1)) <= tolerance Then pts.RemoveAt(pts.Count - 1)
            Dim changed As Boolean = True
            While changed AndAlso pts.Count > 2
                changed = False
                Dim first As Integer = If(closed, 0, 1)
                Dim last As Integer = If(closed, pts.Count - 1, pts.Count - 2)
                For i As Integer = first To last
                    Dim a As Point3d = pts((i + pts.Count - 1) Mod pts.Count)
                    Dim b As Point3d = pts(i)
                    Dim c As Point3d = pts((i + 1) Mod pts.Count)
                    If New Line(a, c).DistanceTo(b, True) <= tolerance Then
                        pts.RemoveAt(i)
                        changed = True
                        Exit For
                    End If
                Next
            End While
            If closed AndAlso pts.Count > 0 Then pts.Add(pts(0))
            Return pts
        End Function

        ''' <summary>
        ''' The pieces of a planar face (given by its loops) that lie in the cutting plane, as
        ''' segments. Crossings are sorted along the cut and paired, so holes and dents come out right.
        ''' </summary>
        Friend Shared Function CutLoops(loops As IList(Of List(Of Point3d)), cut As Plane) As List(Of Segment)
            Dim crossings As New List(Of Point3d)
            For Each lp As List(Of Point3d) In loops
                Dim n As Integer = lp.Count
                For i As Integer = 0 To n - 1
                    Dim a As Point3d = lp(i), b As Point3d = lp((i + 1) Mod n)
                    Dim da As Double = cut.DistanceTo(a), db As Double = cut.DistanceTo(b)
                    Dim sa As Boolean = da >= 0, sb As Boolean = db >= 0
                    If sa <> sb Then crossings.Add(a + (b - a) * (da / (da - db)))
                Next
            Next
            Dim segments As New List(Of Segment)
            If crossings.Count < 2 Then Return segments
            Dim dir As Vector3d = crossings(crossings.Count - 1) - crossings(0)
            For Each p As Point3d In crossings
                If (p - crossings(0)).Length > dir.Length Then dir = p - crossings(0)
            Next
            Dim origin As Point3d = crossings(0)
            crossings.Sort(Function(p, q) ((p - origin) * dir).CompareTo((q - origin) * dir))
            For i As Integer = 0 To crossings.Count - 2 Step 2
                If crossings(i).DistanceTo(crossings(i + 1)) > 0 Then segments.Add(New Segment(crossings(i), crossings(i + 1)))
            Next
            Return segments
        End Function

        ''' <summary>
        ''' The boundary of the region covered by the triangles, after projecting them straight onto
        ''' the plane: outer loops counter-clockwise about the plane's normal, holes clockwise. Edges
        ''' are split where they cross, and a piece is kept when the region lies on one side only.
        ''' </summary>
        Friend Shared Function Outlines(triangles As IList(Of Point3d()), plane As Plane) As List(Of List(Of Point3d))
            Dim tris As New List(Of Point2d())
            Dim all As New List(Of Point3d)
            For Each t As Point3d() In triangles
                all.AddRange(t)
            Next
            Dim scale As Double = Size(all)
            If scale = 0 Then Return New List(Of List(Of Point3d))
            Dim eps As Double = 0.000000001 * scale
            For Each t As Point3d() In triangles
                Dim p As List(Of Point2d) = To2d(t, plane)
                Dim a2 As Double = SignedArea2(p)
                If Math.Abs(a2) <= eps * scale Then Continue For
                If a2 < 0 Then p.Reverse()
                tris.Add(p.ToArray())
            Next
            ' every triangle edge, split where other edges cross or touch it
            Dim edges As New List(Of Point2d())
            For Each t As Point2d() In tris
                For i As Integer = 0 To 2
                    edges.Add({t(i), t((i + 1) Mod 3)})
                Next
            Next
            Dim pieces As New List(Of Point2d())
            For Each e As Point2d() In edges
                Dim a As Point2d = e(0), b As Point2d = e(1)
                Dim dx As Double = b.X - a.X, dy As Double = b.Y - a.Y
                Dim l2 As Double = dx * dx + dy * dy
                If l2 = 0 Then Continue For
                Dim cuts As New List(Of Double) From {0.0, 1.0}
                For Each f As Point2d() In edges
                    For Each q As Point2d In f
                        If DistanceToSegment(q, a, b) <= eps Then
                            Dim t As Double = ((q.X - a.X) * dx + (q.Y - a.Y) * dy) / l2
                            If t > 0 AndAlso t < 1 Then cuts.Add(t)
                        End If
                    Next
                    Dim c As Point2d = f(0), d As Point2d = f(1)
                    Dim den As Double = dx * (d.Y - c.Y) - dy * (d.X - c.X)
                    If Math.Abs(den) > 0.000000000001 * l2 Then
                        Dim t As Double = ((c.X - a.X) * (d.Y - c.Y) - (c.Y - a.Y) * (d.X - c.X)) / den
                        Dim u As Double = ((c.X - a.X) * dy - (c.Y - a.Y) * dx) / den
                        If t > 0 AndAlso t < 1 AndAlso u >= 0 AndAlso u <= 1 Then cuts.Add(t)
                    End If
                Next
                cuts.Sort()
                For i As Integer = 0 To cuts.Count - 2
                    If cuts(i + 1) - cuts(i) <= 0.000000001 Then Continue For
                    pieces.Add({New Point2d(a.X + dx * cuts(i), a.Y + dy * cuts(i)), New Point2d(a.X + dx * cuts(i + 1), a.Y + dy * cuts(i + 1))})
                Next
            Next
            ' keep the pieces with the region on exactly one side, the region on their left
            Dim boundary As New List(Of Segment)
            Dim seen As New List(Of Point2d())
            Dim probe As Double = 0.000001 * scale
            For Each pc As Point2d() In pieces
                Dim a As Point2d = pc(0), b As Point2d = pc(1)
                Dim dup As Boolean = False
                For Each s As Point2d() In seen
                    If (s(0).DistanceTo(a) <= eps AndAlso s(1).DistanceTo(b) <= eps) OrElse (s(0).DistanceTo(b) <= eps AndAlso s(1).DistanceTo(a) <= eps) Then
                        dup = True
                        Exit For
                    End If
                Next
                If dup Then Continue For
                seen.Add(pc)
                Dim len As Double = a.DistanceTo(b)
                Dim nx As Double = -(b.Y - a.Y) / len, ny As Double = (b.X - a.X) / len
                Dim midX As Double = 0.5 * (a.X + b.X), midY As Double = 0.5 * (a.Y + b.Y)
                Dim leftIn As Boolean = Covered(New Point2d(midX + nx * probe, midY + ny * probe), tris)
                Dim rightIn As Boolean = Covered(New Point2d(midX - nx * probe, midY - ny * probe), tris)
                If leftIn = rightIn Then Continue For
                Dim pa As Point3d = plane.PointAt(a.X, a.Y), pb As Point3d = plane.PointAt(b.X, b.Y)
                If leftIn Then boundary.Add(New Segment(pa, pb)) Else boundary.Add(New Segment(pb, pa))
            Next
            Dim result As New List(Of List(Of Point3d))
            For Each run As List(Of Point3d) In Chain(boundary, eps * 10, True)
                Dim s As List(Of Point3d) = Simplify(run, eps * 10)
                If s.Count >= 4 Then result.Add(s)
            Next
            Return result
        End Function

        Private Shared Function Covered(p As Point2d, tris As List(Of Point2d())) As Boolean
            For Each t As Point2d() In tris
                If Cross(t(0), t(1), p) > 0 AndAlso Cross(t(1), t(2), p) > 0 AndAlso Cross(t(2), t(0), p) > 0 Then Return True
            Next
            Return False
        End Function

        ''' <summary>The volume enclosed by consistently oriented planar loops (negative when they face inward).</summary>
        Friend Shared Function SignedVolume(loops As IEnumerable(Of List(Of Point3d))) As Double
            Dim v As Double = 0
            For Each lp As List(Of Point3d) In loops
                For i As Integer = 1 To lp.Count - 2
                    Dim a As New Vector3d(lp(0)), b As New Vector3d(lp(i)), c As New Vector3d(lp(i + 1))
                    v += a * Vector3d.CrossProduct(b, c)
                Next
            Next
            Return v / 6
        End Function
    End Class

End Namespace
