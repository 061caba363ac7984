' Stand-in for the host's newer SDK (RhinoCommon), namespace Rhino.Geometry: surfaces and breps.
' A brep here is a set of planar polygon faces (boxes, extruded polylines and their caps, planar
' regions); contours by planes, capping of planar holes, solid orientation and meshing are
' computed for real. Booleans of solids need a full kernel: they answer Nothing, as the host
' answers a failure.
Namespace Rhino.Geometry

    Public Enum BrepSolidOrientation
        None = 0
        Outward = 1
        Inward = -1
        Unknown = 2
    End Enum

    ''' <summary>A surface. Here: a planar patch, a brep face or a straight extrusion of a polyline.</summary>
    Public MustInherit Class Surface
        Inherits GeometryBase

        Public Overrides ReadOnly Property ObjectType As Rhino.DocObjects.ObjectType
            Get
                Return Rhino.DocObjects.ObjectType.Surface
            End Get
        End Property

        Public MustOverride Function Domain(direction As Integer) As Interval

        Public MustOverride Function FrameAt(u As Double, v As Double, ByRef frame As Plane) As Boolean

        Public Overridable Function IsPlanar() As Boolean
            Return IsPlanar(0.000001)
        End Function

        Public Overridable Function IsPlanar(tolerance As Double) As Boolean
            Dim plane As Plane
            Return GeometryKit.TryFitPlane(New List(Of Point3d)(SpanPoints()), tolerance, plane)
        End Function

        Public Function PointAt(u As Double, v As Double) As Point3d
            Dim frame As Plane
            If Not FrameAt(u, v, frame) Then Return Point3d.Origin
            Return frame.Origin
        End Function

        Public Function NormalAt(u As Double, v As Double) As Vector3d
            Dim frame As Plane
            If Not FrameAt(u, v, frame) Then Return Vector3d.Zero
            Return frame.ZAxis
        End Function

        ''' <summary>The surface as a brep of planar faces.</summary>
        Public MustOverride Function ToBrep() As Brep

        Public Overridable Function ToNurbsSurface() As NurbsSurface
            Return Nothing
        End Function

        ''' <summary>
        ''' The surface swept by a polyline moved straight along direction; Nothing for a free-form
        ''' profile.
        ''' </summary>
        Public Shared Function CreateExtrusion(profile As Curve, direction As Vector3d) As Surface
            If profile Is Nothing OrElse direction.IsZero Then Return Nothing
            Dim v As List(Of Point3d) = profile.Vertices()
            If v Is Nothing OrElse v.Count < 2 Then Return Nothing
            Return New ExtrusionSurface(v, direction)
        End Function
    End Class

    ''' <summary>A rectangular planar patch: a plane with a domain along each of its axes.</summary>
    Public Class NurbsSurface
        Inherits Surface

        Private m_frame As Plane
        Private m_u As Interval
        Private m_v As Interval

        Friend Sub New(frame As Plane, u As Interval, v As Interval)
            m_frame = frame
            m_u = u
            m_v = v
        End Sub

        Public Shared Function CreateFromCorners(corner1 As Point3d, corner2 As Point3d, corner3 As Point3d, corner4 As Point3d) As NurbsSurface
            Dim frame As New Plane(corner1, corner2 - corner1, corner4 - corner1)
            Dim s, t As Double
            frame.ClosestParameter(corner3, s, t)
            If Math.Abs(frame.DistanceTo(corner3)) > 0.000001 * corner1.DistanceTo(corner3) Then Return Nothing
            Return New NurbsSurface(frame, New Interval(0, corner1.DistanceTo(corner2)), New Interval(0, corner1.DistanceTo(corner4)))
        End Function

        Public Overrides Function Domain(direction As Integer) As Interval
            Return If(direction = 0, m_u, m_v)
        End Function

        Public Overrides Function FrameAt(u As Double, v As Double, ByRef frame As Plane) As Boolean
            frame = New Plane(m_frame)
            frame.Origin = m_frame.PointAt(u, v)
            Return True
        End Function

        Public Overrides Function IsPlanar(tolerance As Double) As Boolean
            Return True
        End Function

        Private Function Corners() As List(Of Point3d)
            Return New List(Of Point3d) From {m_frame.PointAt(m_u.Min, m_v.Min), m_frame.PointAt(m_u.Max, m_v.Min), m_frame.PointAt(m_u.Max, m_v.Max), m_frame.PointAt(m_u.Min, m_v.Max)}
        End Function

        Public Overrides Function ToBrep() As Brep
            Dim b As New Brep()
            b.AddFace(New List(Of List(Of Point3d)) From {Corners()})
            Return b
        End Function

        Public Overrides Function ToNurbsSurface() As NurbsSurface
            Return New NurbsSurface(m_frame, m_u, m_v)
        End Function

        Friend Overrides Function SpanPoints() As IEnumerable(Of Point3d)
            Return Corners()
        End Function

        Friend Overrides Function CopyShape() As GeometryBase
            Return New NurbsSurface(m_frame, m_u, m_v)
        End Function

        Friend Overrides Function TransformShape(xform As Transform) As Boolean
            Return m_frame.Transform(xform)
        End Function
    End Class

    ''' <summary>A polyline moved straight along a direction (the side walls of a prism).</summary>
    Friend Class ExtrusionSurface
        Inherits Surface

        Private ReadOnly m_profile As List(Of Point3d)
        Private m_direction As Vector3d

        Friend Sub New(profile As List(Of Point3d), direction As Vector3d)
            m_profile = New List(Of Point3d)(profile)
            m_direction = direction
        End Sub

        Public Overrides Function Domain(direction As Integer) As Interval
            If direction = 0 Then Return New Interval(0, m_profile.Count - 1)
            Return New Interval(0, m_direction.Length)
        End Function

        Public Overrides Function FrameAt(u As Double, v As Double, ByRef frame As Plane) As Boolean
            Dim i As Integer = Math.Max(0, Math.Min(m_profile.Count - 2, CInt(Math.Floor(u))))
            Dim tangent As Vector3d = m_profile(i + 1) - m_profile(i)
            Dim up As Vector3d = m_direction
            up.Unitize()
            frame = New Plane(New Line(m_profile(i), m_profile(i + 1)).PointAt(u - i) + up * v, tangent, up)
            Return True
        End Function

        Public Overrides Function ToBrep() As Brep
            Dim b As New Brep()
            For i As Integer = 0 To m_profile.Count - 2
                Dim a As Point3d = m_profile(i), c As Point3d = m_profile(i + 1)
                If a.DistanceTo(c) = 0 Then Continue For
                b.AddFace(New List(Of List(Of Point3d)) From {New List(Of Point3d) From {a, c, c + m_direction, a + m_direction}})
            Next
            Return b
        End Function

        Friend Overrides Function SpanPoints() As IEnumerable(Of Point3d)
            Dim pts As New List(Of Point3d)(m_profile)
            For Each p As Point3d In m_profile
                pts.Add(p + m_direction)
            Next
            Return pts
        End Function

        Friend Overrides Function CopyShape() As GeometryBase
            Return New ExtrusionSurface(m_profile, m_direction)
        End Function

        Friend Overrides Function TransformShape(xform As Transform) As Boolean
            Dim moved As Point3d = xform.Apply(m_profile(0) + m_direction)
            For i As Integer = 0 To m_profile.Count - 1
                m_profile(i) = xform.Apply(m_profile(i))
            Next
            m_direction = moved - m_profile(0)
            Return True
        End Function
    End Class

    ''' <summary>
    ''' A planar face of a brep: an outer loop and any inner loops, each a list of corners without
    ''' a repeated last point. The outer loop turns counter-clockwise about the face's normal.
    ''' </summary>
    Public Class BrepFace
        Inherits Surface

        Friend ReadOnly Loops As New List(Of List(Of Point3d))
        Private m_frame As Plane

        Friend Sub New(loops As IEnumerable(Of List(Of Point3d)))
            For Each lp As List(Of Point3d) In loops
                Me.Loops.Add(New List(Of Point3d)(lp))
            Next
            UpdateFrame()
        End Sub

        Private Sub UpdateFrame()
            Dim outer As List(Of Point3d) = Loops(0)
            Dim n As Vector3d = GeometryKit.LoopNormal(outer)
            If Not n.Unitize() Then n = Vector3d.ZAxis
            Dim x As Vector3d = Vector3d.Zero
            For i As Integer = 1 To outer.Count - 1
                Dim d As Vector3d = outer(i) - outer(0)
                d = d - n * (d * n)
                If d.Length > 0 Then
                    x = d
                    Exit For
                End If
            Next
            If x.IsZero Then x = If(Math.Abs(n.Z) < 0.9, Vector3d.CrossProduct(Vector3d.ZAxis, n), Vector3d.XAxis)
            m_frame = New Plane(outer(0), x, Vector3d.CrossProduct(n, x))
        End Sub

        ''' <summary>Always False here: each face's surface normal is the face's outward normal.</summary>
        Public ReadOnly Property OrientationIsReversed As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function IsPlanar() As Boolean
            Return True
        End Function

        Public Overrides Function IsPlanar(tolerance As Double) As Boolean
            Return True
        End Function

        Public Overrides Function Domain(direction As Integer) As Interval
            Dim box As BoundingBox = GetBoundingBox(m_frame)
            If direction = 0 Then Return New Interval(box.Min.X, box.Max.X)
            Return New Interval(box.Min.Y, box.Max.Y)
        End Function

        Public Overrides Function FrameAt(u As Double, v As Double, ByRef frame As Plane) As Boolean
            frame = New Plane(m_frame)
            frame.Origin = m_frame.PointAt(u, v)
            Return True
        End Function

        ''' <summary>The face's outer loop as a closed polyline.</summary>
        Public Function OuterLoopPolyline() As Polyline
            Dim p As New Polyline(Loops(0))
            p.Add(Loops(0)(0))
            Return p
        End Function

        Public Overrides Function ToBrep() As Brep
            Dim b As New Brep()
            b.AddFace(Loops)
            Return b
        End Function

        Public Overrides Function ToNurbsSurface() As NurbsSurface
            Return New NurbsSurface(m_frame, Domain(0), Domain(1))
        End Function

        Friend Sub Reverse()
            For Each lp As List(Of Point3d) In Loops
                lp.Reverse()
            Next
            UpdateFrame()
        End Sub

        Friend Function Area() As Double
            Dim a As Double = 0
            For i As Integer = 0 To Loops.Count - 1
                Dim s As Double = GeometryKit.LoopNormal(Loops(i)).Length / 2
                a += If(i = 0, s, -s)
            Next
            Return a
        End Function

        Friend Overrides Function SpanPoints() As IEnumerable(Of Point3d)
            Return Loops(0)
        End Function

        Friend Overrides Function CopyShape() As GeometryBase
            Return New BrepFace(Loops)
        End Function

        Friend Overrides Function TransformShape(xform As Transform) As Boolean
            For Each lp As List(Of Point3d) In Loops
                For i As Integer = 0 To lp.Count - 1
                    lp(i) = xform.Apply(lp(i))
                Next
            Next
            UpdateFrame()
            Return True
        End Function
    End Class

    Public Class BrepFaceList
        Implements IEnumerable(Of BrepFace)

        Private ReadOnly m_faces As List(Of BrepFace)

        Friend Sub New(faces As List(Of BrepFace))
            m_faces = faces
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_faces.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As BrepFace
            Get
                Return m_faces(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of BrepFace) Implements IEnumerable(Of BrepFace).GetEnumerator
            Return m_faces.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A boundary representation made of planar faces.</summary>
    Public Class Brep
        Inherits GeometryBase

        Private ReadOnly m_faces As New List(Of BrepFace)

        Public Sub New()
        End Sub

        Public Overrides ReadOnly Property ObjectType As Rhino.DocObjects.ObjectType
            Get
                Return Rhino.DocObjects.ObjectType.Brep
            End Get
        End Property

        Public ReadOnly Property Faces As BrepFaceList
            Get
                Return New BrepFaceList(m_faces)
            End Get
        End Property

        Public Overrides ReadOnly Property IsValid As Boolean
            Get
                Return m_faces.Count > 0
            End Get
        End Property

        Friend Sub AddFace(loops As IEnumerable(Of List(Of Point3d)))
            m_faces.Add(New BrepFace(loops))
        End Sub

        ''' <summary>The directed edges of all face loops.</summary>
        Private Function DirectedEdges() As List(Of GeometryKit.Segment)
            Dim edges As New List(Of GeometryKit.Segment)
            For Each f As BrepFace In m_faces
                For Each lp As List(Of Point3d) In f.Loops
                    For i As Integer = 0 To lp.Count - 1
                        edges.Add(New GeometryKit.Segment(lp(i), lp((i + 1) Mod lp.Count)))
                    Next
                Next
            Next
            Return edges
        End Function

        Private Shared Function Tolerance(points As IEnumerable(Of Point3d)) As Double
            Return Math.Max(0.000000001, 0.000000001 * GeometryKit.Size(points))
        End Function

        ''' <summary>The edges that belong to one face only, in that face's direction.</summary>
        Private Function NakedEdges() As List(Of GeometryKit.Segment)
            Dim edges As List(Of GeometryKit.Segment) = DirectedEdges()
            Dim tol As Double = Tolerance(SpanPoints())
            Dim naked As New List(Of GeometryKit.Segment)
            For i As Integer = 0 To edges.Count - 1
                Dim isShared As Boolean = False
                For j As Integer = 0 To edges.Count - 1
                    If i = j Then Continue For
                    If (edges(i).A.DistanceTo(edges(j).B) <= tol AndAlso edges(i).B.DistanceTo(edges(j).A) <= tol) OrElse
                       (edges(i).A.DistanceTo(edges(j).A) <= tol AndAlso edges(i).B.DistanceTo(edges(j).B) <= tol) Then
                        isShared = True
                        Exit For
                    End If
                Next
                If Not isShared Then naked.Add(edges(i))
            Next
            Return naked
        End Function

        ''' <summary>True when every edge joins exactly two faces.</summary>
        Public ReadOnly Property IsSolid As Boolean
            Get
                Return m_faces.Count > 0 AndAlso NakedEdges().Count = 0
            End Get
        End Property

        Public ReadOnly Property SolidOrientation As BrepSolidOrientation
            Get
                If Not IsSolid Then Return BrepSolidOrientation.None
                Dim v As Double = GetVolume(True)
                If v > 0 Then Return BrepSolidOrientation.Outward
                If v < 0 Then Return BrepSolidOrientation.Inward
                Return BrepSolidOrientation.Unknown
            End Get
        End Property

        Private Function GetVolume(signed As Boolean) As Double
            Dim loops As New List(Of List(Of Point3d))
            For Each f As BrepFace In m_faces
                loops.AddRange(f.Loops)
            Next
            Dim v As Double = GeometryKit.SignedVolume(loops)
            Return If(signed, v, Math.Abs(v))
        End Function

        ''' <summary>The enclosed volume of a solid; 0 for an open brep.</summary>
        Public Function GetVolume() As Double
            If Not IsSolid Then Return 0
            Return GetVolume(False)
        End Function

        Public Function GetArea() As Double
            Dim a As Double = 0
            For Each f As BrepFace In m_faces
                a += f.Area()
            Next
            Return a
        End Function

        ''' <summary>Turns every face round.</summary>
        Public Sub Flip()
            For Each f As BrepFace In m_faces
                f.Reverse()
            Next
        End Sub

        Public Function DuplicateBrep() As Brep
            Return DirectCast(Duplicate(), Brep)
        End Function

        ''' <summary>
        ''' A copy with a planar face on every closed run of naked edges. Nothing when there is no
        ''' hole or a hole is not planar, as the host answers a failure.
        ''' </summary>
        Public Function CapPlanarHoles(tolerance As Double) As Brep
            Dim naked As List(Of GeometryKit.Segment) = NakedEdges()
            If naked.Count = 0 Then Return Nothing
            Dim tol As Double = Brep.Tolerance(SpanPoints()) * 10
            Dim result As Brep = DuplicateBrep()
            For Each run As List(Of Point3d) In GeometryKit.Chain(naked, tol, True)
                If run.Count < 4 OrElse run(0).DistanceTo(run(run.Count - 1)) > tol Then Return Nothing
                Dim lp As List(Of Point3d) = GeometryKit.OpenLoop(run)
                Dim plane As Plane
                If Not GeometryKit.TryFitPlane(lp, Math.Max(tolerance, tol), plane) Then Return Nothing
                lp.Reverse()
                result.AddFace(New List(Of List(Of Point3d)) From {lp})
            Next
            Return result
        End Function

        Friend Overrides Function SpanPoints() As IEnumerable(Of Point3d)
            Dim pts As New List(Of Point3d)
            For Each f As BrepFace In m_faces
                For Each lp As List(Of Point3d) In f.Loops
                    pts.AddRange(lp)
                Next
            Next
            Return pts
        End Function

        Friend Overrides Function CopyShape() As GeometryBase
            Dim b As New Brep()
            For Each f As BrepFace In m_faces
                b.AddFace(f.Loops)
            Next
            Return b
        End Function

        Friend Overrides Function TransformShape(xform As Transform) As Boolean
            For Each f As BrepFace In m_faces
                f.Transform(xform)
            Next
            ' a mirror turns the faces inside out; turn them back
            Dim det As Double = xform.M00 * (xform.M11 * xform.M22 - xform.M12 * xform.M21) - xform.M01 * (xform.M10 * xform.M22 - xform.M12 * xform.M20) + xform.M02 * (xform.M10 * xform.M21 - xform.M11 * xform.M20)
            If det < 0 Then Flip()
            Return True
        End Function

        ''' <summary>A box as six planar faces facing outward; Nothing for a flat or invalid box.</summary>
        Public Shared Function CreateFromBox(box As Box) As Brep
            Return CreateFromBox(box.GetCorners())
        End Function

        Public Shared Function CreateFromBox(box As BoundingBox) As Brep
            If Not box.IsValid Then Return Nothing
            Return CreateFromBox(box.GetCorners())
        End Function

        ''' <summary>Eight corners: the bottom four counter-clockwise, then the top four above them.</summary>
        Public Shared Function CreateFromBox(corners As IEnumerable(Of Point3d)) As Brep
            Dim c As New List(Of Point3d)(corners)
            If c.Count <> 8 Then Return Nothing
            Dim faces As Integer()() = {New Integer() {0, 3, 2, 1}, New Integer() {0, 1, 5, 4}, New Integer() {1, 2, 6, 5},
                                        New Integer() {2, 3, 7, 6}, New Integer() {3, 0, 4, 7}, New Integer() {4, 5, 6, 7}}
            Dim b As New Brep()
            For Each f As Integer() In faces
                Dim lp As New List(Of Point3d)
                For Each i As Integer In f
                    lp.Add(c(i))
                Next
                If GeometryKit.LoopNormal(lp).Length <= 0.000000000001 * GeometryKit.Size(c) ^ 2 Then Return Nothing
                b.AddFace(New List(Of List(Of Point3d)) From {lp})
            Next
            If b.GetVolume(True) < 0 Then b.Flip()
            Return b
        End Function

        ''' <summary>A planar region bounded by a closed planar polyline; Nothing otherwise.</summary>
        Public Shared Function CreatePlanarBreps(inputLoop As Curve) As Brep()
            If inputLoop Is Nothing OrElse Not inputLoop.IsClosed Then Return Nothing
            Dim v As List(Of Point3d) = inputLoop.Vertices()
            Dim plane As Plane
            If v Is Nothing OrElse Not GeometryKit.TryFitPlane(v, 0.001, plane) Then Return Nothing
            Dim b As New Brep()
            b.AddFace(New List(Of List(Of Point3d)) From {GeometryKit.OpenLoop(v)})
            Return {b}
        End Function

        ''' <summary>The section of the brep by the plane, as joined polylines.</summary>
        Public Shared Function CreateContourCurves(brepToContour As Brep, sectionPlane As Plane) As Curve()
            If brepToContour Is Nothing Then Return New Curve() {}
            Dim segments As New List(Of GeometryKit.Segment)
            For Each f As BrepFace In brepToContour.m_faces
                segments.AddRange(GeometryKit.CutLoops(f.Loops, sectionPlane))
            Next
            Dim tol As Double = Tolerance(brepToContour.SpanPoints()) * 1000
            Dim result As New List(Of Curve)
            For Each run As List(Of Point3d) In GeometryKit.Chain(segments, tol, False)
                result.Add(New PolylineCurve(GeometryKit.Simplify(run, tol)))
            Next
            Return result.ToArray()
        End Function

        ''' <summary>Sections at every interval along the line from contourStart to contourEnd, starting at contourStart.</summary>
        Public Shared Function CreateContourCurves(brepToContour As Brep, contourStart As Point3d, contourEnd As Point3d, interval As Double) As Curve()
            Dim axis As Vector3d = contourEnd - contourStart
            Dim length As Double = axis.Length
            If length = 0 OrElse interval <= 0 Then Return New Curve() {}
            axis.Unitize()
            Dim result As New List(Of Curve)
            Dim d As Double = 0
            While d <= length + 0.000000001 * length
                result.AddRange(CreateContourCurves(brepToContour, New Plane(contourStart + axis * d, axis)))
                d += interval
            End While
            Return result.ToArray()
        End Function

        Public Shared Function CreateBooleanUnion(breps As IEnumerable(Of Brep), tolerance As Double) As Brep()
            Return Nothing
        End Function

        Public Shared Function CreateBooleanDifference(firstSet As IEnumerable(Of Brep), secondSet As IEnumerable(Of Brep), tolerance As Double) As Brep()
            Return Nothing
        End Function

        Public Shared Function CreateBooleanDifference(firstBrep As Brep, secondBrep As Brep, tolerance As Double) As Brep()
            Return Nothing
        End Function

        Public Shared Function CreateBooleanIntersection(firstSet As IEnumerable(Of Brep), secondSet As IEnumerable(Of Brep), tolerance As Double) As Brep()
            Return Nothing
        End Function
    End Class

End Namespace
