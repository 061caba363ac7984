' Stand-in for the host's newer SDK (RhinoCommon), namespace Rhino.Geometry: the geometry base
' class with its user strings, curves (lines, polylines, degree-1 NURBS), point clouds, text dots
' and area properties. Everything made of straight segments is computed for real; a free-form
' NURBS curve (degree above 1) answers as the host answers a failure.
Imports System.Collections.Specialized
Imports Rhino.Collections

Namespace Rhino.Geometry

    ''' <summary>Base of every geometry object; carries the object's user strings.</summary>
    Public MustInherit Class GeometryBase
        Implements IDisposable

        Private m_userStrings As New List(Of KeyValuePair(Of String, String))

        Public MustOverride ReadOnly Property ObjectType As Rhino.DocObjects.ObjectType

        Public Overridable ReadOnly Property IsValid As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>The points that span the object (its bounding box is theirs).</summary>
        Friend MustOverride Function SpanPoints() As IEnumerable(Of Point3d)

        ''' <summary>A copy of the shape alone; Duplicate adds the user strings.</summary>
        Friend MustOverride Function CopyShape() As GeometryBase

        ''' <summary>Moves every point of the shape.</summary>
        Friend MustOverride Function TransformShape(xform As Transform) As Boolean

        Public Function Duplicate() As GeometryBase
            Dim copy As GeometryBase = CopyShape()
            copy.m_userStrings = New List(Of KeyValuePair(Of String, String))(m_userStrings)
            Return copy
        End Function

        Public Function Transform(xform As Transform) As Boolean
            Return TransformShape(xform)
        End Function

        Public Function Translate(translationVector As Vector3d) As Boolean
            Return TransformShape(Rhino.Geometry.Transform.Translation(translationVector))
        End Function

        Public Function Rotate(angleRadians As Double, rotationAxis As Vector3d, rotationCenter As Point3d) As Boolean
            Return TransformShape(Rhino.Geometry.Transform.Rotation(angleRadians, rotationAxis, rotationCenter))
        End Function

        Public Function Scale(scaleFactor As Double) As Boolean
            Return TransformShape(Rhino.Geometry.Transform.Scale(Point3d.Origin, scaleFactor))
        End Function

        Public Function GetBoundingBox(accurate As Boolean) As BoundingBox
            Return New BoundingBox(SpanPoints())
        End Function

        Public Function GetBoundingBox(xform As Transform) As BoundingBox
            Dim box As BoundingBox = BoundingBox.Empty
            For Each p As Point3d In SpanPoints()
                box.Union(xform.Apply(p))
            Next
            Return box
        End Function

        ''' <summary>The box around the object in the plane's own coordinates.</summary>
        Public Function GetBoundingBox(plane As Plane) As BoundingBox
            Dim box As BoundingBox = BoundingBox.Empty
            For Each p As Point3d In SpanPoints()
                Dim q As Point3d
                plane.RemapToPlaneSpace(p, q)
                box.Union(q)
            Next
            Return box
        End Function

        ''' <summary>Sets a user string; an empty or missing value removes the key.</summary>
        Public Function SetUserString(key As String, value As String) As Boolean
            If key Is Nothing Then Return False
            Dim index As Integer = m_userStrings.FindIndex(Function(kv) kv.Key = key)
            If String.IsNullOrEmpty(value) Then
                If index >= 0 Then m_userStrings.RemoveAt(index)
                Return True
            End If
            If index >= 0 Then
                m_userStrings(index) = New KeyValuePair(Of String, String)(key, value)
            Else
                m_userStrings.Add(New KeyValuePair(Of String, String)(key, value))
            End If
            Return True
        End Function

        ''' <summary>The value under the key, or Nothing.</summary>
        Public Function GetUserString(key As String) As String
            For Each kv As KeyValuePair(Of String, String) In m_userStrings
                If kv.Key = key Then Return kv.Value
            Next
            Return Nothing
        End Function

        Public Function GetUserStrings() As NameValueCollection
            Dim result As New NameValueCollection()
            For Each kv As KeyValuePair(Of String, String) In m_userStrings
                result.Add(kv.Key, kv.Value)
            Next
            Return result
        End Function

        Public ReadOnly Property UserStringCount As Integer
            Get
                Return m_userStrings.Count
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Enum CurveOffsetCornerStyle
        None = 0
        Sharp = 1
        Round = 2
        Smooth = 3
        Chamfer = 4
    End Enum

    Public Enum RegionContainment
        Disjoint = 0
        MutualIntersection = 1
        AInsideB = 2
        BInsideA = 3
    End Enum

    Public Enum PointContainment
        Unset = 0
        Inside = 1
        Outside = 2
        Coincident = 3
    End Enum

    Public Enum CurveOrientation
        Undefined = 0
        Clockwise = -1
        CounterClockwise = 1
    End Enum

    ''' <summary>
    ''' A curve. In this stand-in every curve that can be is a run of straight segments; its
    ''' parameter counts segments (0 at the start, 1 at the first kink ...).
    ''' </summary>
    Public MustInherit Class Curve
        Inherits GeometryBase

        ''' <summary>The vertices when the curve is made of straight segments, else Nothing.</summary>
        Friend MustOverride Function Vertices() As List(Of Point3d)

        Public Overrides ReadOnly Property ObjectType As Rhino.DocObjects.ObjectType
            Get
                Return Rhino.DocObjects.ObjectType.Curve
            End Get
        End Property

        Public ReadOnly Property PointAtStart As Point3d
            Get
                Dim v As List(Of Point3d) = SpanPointList()
                Return v(0)
            End Get
        End Property

        Public ReadOnly Property PointAtEnd As Point3d
            Get
                Dim v As List(Of Point3d) = SpanPointList()
                Return v(v.Count - 1)
            End Get
        End Property

        Private Function SpanPointList() As List(Of Point3d)
            Return New List(Of Point3d)(SpanPoints())
        End Function

        Public Overridable ReadOnly Property IsClosed As Boolean
            Get
                Dim v As List(Of Point3d) = SpanPointList()
                Return v.Count > 2 AndAlso v(0).DistanceTo(v(v.Count - 1)) <= 0.000000001
            End Get
        End Property

        Public ReadOnly Property Domain As Interval
            Get
                Dim v As List(Of Point3d) = SpanPointList()
                Return New Interval(0, Math.Max(0, v.Count - 1))
            End Get
        End Property

        Public ReadOnly Property SpanCount As Integer
            Get
                Return Math.Max(0, SpanPointList().Count - 1)
            End Get
        End Property

        Public Function IsPolyline() As Boolean
            Return Vertices() IsNot Nothing
        End Function

        Public Function IsPlanar() As Boolean
            Return IsPlanar(0.000001)
        End Function

        Public Function IsPlanar(tolerance As Double) As Boolean
            Dim p As Plane
            Return TryGetPlane(p, tolerance)
        End Function

        Public Function TryGetPolyline(ByRef polyline As Polyline) As Boolean
            Dim v As List(Of Point3d) = Vertices()
            If v Is Nothing Then Return False
            polyline = New Polyline(v)
            Return True
        End Function

        Public Function TryGetPlane(ByRef plane As Plane) As Boolean
            Return TryGetPlane(plane, 0.000001)
        End Function

        Public Function TryGetPlane(ByRef plane As Plane, tolerance As Double) As Boolean
            Dim v As List(Of Point3d) = Vertices()
            If v Is Nothing Then Return False
            Return GeometryKit.TryFitPlane(v, tolerance, plane)
        End Function

        Public Function PointAt(t As Double) As Point3d
            Dim v As List(Of Point3d) = SpanPointList()
            If v.Count = 1 Then Return v(0)
            Dim i As Integer = CInt(Math.Floor(t))
            i = Math.Max(0, Math.Min(v.Count - 2, i))
            Return New Line(v(i), v(i + 1)).PointAt(t - i)
        End Function

        Public Function GetLength() As Double
            Dim v As List(Of Point3d) = SpanPointList()
            Dim len As Double = 0
            For i As Integer = 0 To v.Count - 2
                len += v(i).DistanceTo(v(i + 1))
            Next
            Return len
        End Function

        Public Function DuplicateCurve() As Curve
            Return DirectCast(Duplicate(), Curve)
        End Function

        Public Function Reverse() As Boolean
            Return ReverseShape()
        End Function

        Friend MustOverride Function ReverseShape() As Boolean

        Public Function ToNurbsCurve() As NurbsCurve
            Dim v As List(Of Point3d) = Vertices()
            If v Is Nothing Then
                If TypeOf Me Is NurbsCurve Then Return DirectCast(DuplicateCurve(), NurbsCurve)
                Return Nothing
            End If
            Return New NurbsCurve(1, v)
        End Function

        ''' <summary>
        ''' The polyline through the curve's vertices; a free-form curve gives Nothing, as the host
        ''' gives when it cannot approximate.
        ''' </summary>
        Public Function ToPolyline(mainSegmentCount As Integer, subSegmentCount As Integer, maxAngleRadians As Double, maxChordLengthRatio As Double, maxAspectRatio As Double, tolerance As Double, minEdgeLength As Double, maxEdgeLength As Double, keepStartPoint As Boolean) As PolylineCurve
            Dim v As List(Of Point3d) = Vertices()
            If v Is Nothing Then Return Nothing
            Return New PolylineCurve(v)
        End Function

        Public Function ClosedCurveOrientation() As CurveOrientation
            Return ClosedCurveOrientation(Vector3d.ZAxis)
        End Function

        Public Function ClosedCurveOrientation(upDirection As Vector3d) As CurveOrientation
            Dim v As List(Of Point3d) = Vertices()
            If v Is Nothing OrElse Not IsClosed Then Return CurveOrientation.Undefined
            Dim d As Double = GeometryKit.LoopNormal(GeometryKit.OpenLoop(v)) * upDirection
            If d > 0 Then Return CurveOrientation.CounterClockwise
            If d < 0 Then Return CurveOrientation.Clockwise
            Return CurveOrientation.Undefined
        End Function

        Public Function ClosedCurveOrientation(plane As Plane) As CurveOrientation
            Return ClosedCurveOrientation(plane.ZAxis)
        End Function

        ''' <summary>Whether a point lies inside this closed curve, seen in the plane.</summary>
        Public Function Contains(testPoint As Point3d, plane As Plane, tolerance As Double) As PointContainment
            Dim v As List(Of Point3d) = Vertices()
            If v Is Nothing OrElse Not IsClosed Then Return PointContainment.Unset
            Dim loop2d As List(Of Point2d) = GeometryKit.To2d(GeometryKit.OpenLoop(v), plane)
            Dim p As Point2d = GeometryKit.To2d({testPoint}, plane)(0)
            Select Case GeometryKit.PointInLoop(p, loop2d, tolerance)
                Case 1 : Return PointContainment.Inside
                Case 0 : Return PointContainment.Coincident
                Case Else : Return PointContainment.Outside
            End Select
        End Function

        Public Function Contains(testPoint As Point3d) As PointContainment
            Return Contains(testPoint, Plane.WorldXY, 0.001)
        End Function

        ''' <summary>
        ''' Offsets a planar run of segments within the plane with sharp corners. A positive distance
        ''' goes to the right of the direction of travel (outward for a counter-clockwise loop about
        ''' the plane's normal). Nothing when the curve is free-form or the loop would turn inside out.
        ''' </summary>
        Public Function Offset(plane As Plane, distance As Double, tolerance As Double, cornerStyle As CurveOffsetCornerStyle) As Curve()
            Dim v As List(Of Point3d) = Vertices()
            If v Is Nothing Then Return Nothing
            Dim closed As Boolean = IsClosed
            Dim pts As List(Of Point3d) = If(closed, GeometryKit.OpenLoop(v), New List(Of Point3d)(v))
            Dim clean As New List(Of Point3d)
            For Each p As Point3d In pts
                If clean.Count = 0 OrElse clean(clean.Count - 1).DistanceTo(p) > 0.000000001 Then clean.Add(p)
            Next
            If clean.Count < 2 Then Return Nothing
            Dim uv As List(Of Point2d) = GeometryKit.To2d(clean, plane)
            Dim heights As New List(Of Double)
            For Each p As Point3d In clean
                heights.Add(plane.DistanceTo(p))
            Next
            Dim n As Integer = uv.Count
            Dim segCount As Integer = If(closed, n, n - 1)
            Dim la(segCount - 1) As Point2d, lb(segCount - 1) As Point2d
            For i As Integer = 0 To segCount - 1
                Dim a As Point2d = uv(i), b As Point2d = uv((i + 1) Mod n)
                Dim len As Double = a.DistanceTo(b)
                Dim ox As Double = (b.Y - a.Y) / len * distance
                Dim oy As Double = -(b.X - a.X) / len * distance
                la(i) = New Point2d(a.X + ox, a.Y + oy)
                lb(i) = New Point2d(b.X + ox, b.Y + oy)
            Next
            Dim result As New List(Of Point2d)
            For i As Integer = 0 To n - 1
                If Not closed AndAlso i = 0 Then
                    result.Add(la(0))
                ElseIf Not closed AndAlso i = n - 1 Then
                    result.Add(lb(segCount - 1))
                Else
                    Dim prev As Integer = (i - 1 + segCount) Mod segCount
                    result.Add(LineMeet(la(prev), lb(prev), la(i), lb(i)))
                End If
            Next
            ' a segment that turned round means the offset went past the curve's own width
            For i As Integer = 0 To segCount - 1
                Dim a As Point2d = uv(i), b As Point2d = uv((i + 1) Mod n)
                Dim c As Point2d = result(i), d As Point2d = result((i + 1) Mod n)
                If (b.X - a.X) * (d.X - c.X) + (b.Y - a.Y) * (d.Y - c.Y) <= 0 Then Return Nothing
            Next
            Dim outPts As New List(Of Point3d)
            For i As Integer = 0 To n - 1
                outPts.Add(plane.PointAt(result(i).X, result(i).Y, heights(i)))
            Next
            If closed Then outPts.Add(outPts(0))
            Return {New PolylineCurve(outPts)}
        End Function

        Private Shared Function LineMeet(a0 As Point2d, a1 As Point2d, b0 As Point2d, b1 As Point2d) As Point2d
            Dim dax As Double = a1.X - a0.X, day As Double = a1.Y - a0.Y
            Dim dbx As Double = b1.X - b0.X, dby As Double = b1.Y - b0.Y
            Dim den As Double = dax * dby - day * dbx
            If Math.Abs(den) < 0.000000000001 * (dax * dax + day * day + dbx * dbx + dby * dby) Then Return b0
            Dim t As Double = ((b0.X - a0.X) * dby - (b0.Y - a0.Y) * dbx) / den
            Return New Point2d(a0.X + dax * t, a0.Y + day * t)
        End Function

        ''' <summary>Joins curves whose ends meet into polylines; free-form curves pass through unjoined.</summary>
        Public Shared Function JoinCurves(inputCurves As IEnumerable(Of Curve)) As Curve()
            Return JoinCurves(inputCurves, GeometryKit.JoinTolerance)
        End Function

        Public Shared Function JoinCurves(inputCurves As IEnumerable(Of Curve), joinTolerance As Double) As Curve()
            Return JoinCurves(inputCurves, joinTolerance, False)
        End Function

        Public Shared Function JoinCurves(inputCurves As IEnumerable(Of Curve), joinTolerance As Double, preserveDirection As Boolean) As Curve()
            Dim result As New List(Of Curve)
            Dim pieces As New List(Of List(Of Point3d))
            For Each c As Curve In inputCurves
                If c Is Nothing Then Continue For
                Dim v As List(Of Point3d) = c.Vertices()
                If v Is Nothing Then
                    result.Add(c.DuplicateCurve())
                Else
                    pieces.Add(v)
                End If
            Next
            Dim tol As Double = Math.Max(joinTolerance, 0.000000001)
            Dim used(pieces.Count - 1) As Boolean
            For start As Integer = 0 To pieces.Count - 1
                If used(start) Then Continue For
                used(start) = True
                Dim run As New List(Of Point3d)(pieces(start))
                Dim grown As Boolean = True
                While grown AndAlso Not (run.Count > 2 AndAlso run(0).DistanceTo(run(run.Count - 1)) <= tol)
                    grown = False
                    For i As Integer = 0 To pieces.Count - 1
                        If used(i) Then Continue For
                        Dim p As List(Of Point3d) = pieces(i)
                        Dim tail As Point3d = run(run.Count - 1), head As Point3d = run(0)
                        If p(0).DistanceTo(tail) <= tol Then
                            run.AddRange(p.Skip(1))
                        ElseIf Not preserveDirection AndAlso p(p.Count - 1).DistanceTo(tail) <= tol Then
                            Dim r As New List(Of Point3d)(p)
                            r.Reverse()
                            run.AddRange(r.Skip(1))
                        ElseIf p(p.Count - 1).DistanceTo(head) <= tol Then
                            run.InsertRange(0, p.Take(p.Count - 1))
                        ElseIf Not preserveDirection AndAlso p(0).DistanceTo(head) <= tol Then
                            Dim r As New List(Of Point3d)(p)
                            r.Reverse()
                            run.InsertRange(0, r.Take(r.Count - 1))
                        Else
                            Continue For
                        End If
                        used(i) = True
                        grown = True
                        Exit For
                    Next
                End While
                If run.Count > 2 AndAlso run(0).DistanceTo(run(run.Count - 1)) <= tol Then run(run.Count - 1) = run(0)
                result.Add(New PolylineCurve(run))
            Next
            Return result.ToArray()
        End Function

        ''' <summary>How two closed planar curves lie to each other in the plane.</summary>
        Public Shared Function PlanarClosedCurveRelationship(curveA As Curve, curveB As Curve, testPlane As Plane, tolerance As Double) As RegionContainment
            Dim va As List(Of Point3d) = curveA.Vertices(), vb As List(Of Point3d) = curveB.Vertices()
            If va Is Nothing OrElse vb Is Nothing Then Return RegionContainment.MutualIntersection
            Dim a As List(Of Point2d) = GeometryKit.To2d(GeometryKit.OpenLoop(va), testPlane)
            Dim b As List(Of Point2d) = GeometryKit.To2d(GeometryKit.OpenLoop(vb), testPlane)
            For i As Integer = 0 To a.Count - 1
                For j As Integer = 0 To b.Count - 1
                    If GeometryKit.SegmentsTouch(a(i), a((i + 1) Mod a.Count), b(j), b((j + 1) Mod b.Count), tolerance) Then Return RegionContainment.MutualIntersection
                Next
            Next
            If GeometryKit.PointInLoop(a(0), b, tolerance) > 0 Then Return RegionContainment.AInsideB
            If GeometryKit.PointInLoop(b(0), a, tolerance) > 0 Then Return RegionContainment.BInsideA
            Return RegionContainment.Disjoint
        End Function
    End Class

    ''' <summary>A straight segment as a curve.</summary>
    Public Class LineCurve
        Inherits Curve

        Public Sub New(from As Point3d, [to] As Point3d)
            Line = New Line(from, [to])
        End Sub

        Public Sub New(line As Line)
            Me.Line = line
        End Sub

        Public Property Line As Line

        Friend Overrides Function Vertices() As List(Of Point3d)
            Return New List(Of Point3d) From {Line.From, Line.To}
        End Function

        Friend Overrides Function SpanPoints() As IEnumerable(Of Point3d)
            Return Vertices()
        End Function

        Friend Overrides Function CopyShape() As GeometryBase
            Return New LineCurve(Line)
        End Function

        Friend Overrides Function TransformShape(xform As Transform) As Boolean
            Line = New Line(xform.Apply(Line.From), xform.Apply(Line.To))
            Return True
        End Function

        Friend Overrides Function ReverseShape() As Boolean
            Line = New Line(Line.To, Line.From)
            Return True
        End Function

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    ''' <summary>A run of straight segments through its points.</summary>
    Public Class PolylineCurve
        Inherits Curve

        Private m_points As List(Of Point3d)

        Public Sub New()
            m_points = New List(Of Point3d)
        End Sub

        Public Sub New(points As IEnumerable(Of Point3d))
            m_points = New List(Of Point3d)(points)
        End Sub

        Public ReadOnly Property PointCount As Integer
            Get
                Return m_points.Count
            End Get
        End Property

        Public Function Point(index As Integer) As Point3d
            Return m_points(index)
        End Function

        Public Sub SetPoint(index As Integer, point As Point3d)
            m_points(index) = point
        End Sub

        Public Function ToPolyline() As Polyline
            Return New Polyline(m_points)
        End Function

        Public Overrides ReadOnly Property IsValid As Boolean
            Get
                Return m_points.Count >= 2
            End Get
        End Property

        Friend Overrides Function Vertices() As List(Of Point3d)
            Return New List(Of Point3d)(m_points)
        End Function

        Friend Overrides Function SpanPoints() As IEnumerable(Of Point3d)
            Return m_points
        End Function

        Friend Overrides Function CopyShape() As GeometryBase
            Return New PolylineCurve(m_points)
        End Function

        Friend Overrides Function TransformShape(xform As Transform) As Boolean
            For i As Integer = 0 To m_points.Count - 1
                m_points(i) = xform.Apply(m_points(i))
            Next
            Return True
        End Function

        Friend Overrides Function ReverseShape() As Boolean
            m_points.Reverse()
            Return True
        End Function
    End Class

    ''' <summary>
    ''' A NURBS curve kept by its degree and control points. Degree 1 is a polyline and behaves as
    ''' one; a higher degree is free-form, which this stand-in does not evaluate.
    ''' </summary>
    Public Class NurbsCurve
        Inherits Curve

        Private ReadOnly m_points As List(Of Point3d)

        Public Sub New(degree As Integer, controlPoints As IEnumerable(Of Point3d))
            Me.Degree = degree
            m_points = New List(Of Point3d)(controlPoints)
        End Sub

        Public Shared Function Create(periodic As Boolean, degree As Integer, points As IEnumerable(Of Point3d)) As NurbsCurve
            Dim pts As New List(Of Point3d)(points)
            If pts.Count < 2 Then Return Nothing
            If periodic AndAlso pts(0) <> pts(pts.Count - 1) Then pts.Add(pts(0))
            Return New NurbsCurve(Math.Max(1, degree), pts)
        End Function

        Public ReadOnly Property Degree As Integer

        Public ReadOnly Property Points As IList(Of Point3d)
            Get
                Return m_points.AsReadOnly()
            End Get
        End Property

        Friend Overrides Function Vertices() As List(Of Point3d)
            If Degree <> 1 Then Return Nothing
            Return New List(Of Point3d)(m_points)
        End Function

        Friend Overrides Function SpanPoints() As IEnumerable(Of Point3d)
            Return m_points
        End Function

        Friend Overrides Function CopyShape() As GeometryBase
            Return New NurbsCurve(Degree, m_points)
        End Function

        Friend Overrides Function TransformShape(xform As Transform) As Boolean
            For i As Integer = 0 To m_points.Count - 1
                m_points(i) = xform.Apply(m_points(i))
            Next
            Return True
        End Function

        Friend Overrides Function ReverseShape() As Boolean
            m_points.Reverse()
            Return True
        End Function
    End Class

    ''' <summary>An ordered list of points joined by straight segments.</summary>
    Public Class Polyline
        Inherits Point3dList

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(collection As IEnumerable(Of Point3d))
            MyBase.New(collection)
        End Sub

        Public ReadOnly Property IsValid As Boolean
            Get
                Return Count >= 2
            End Get
        End Property

        ''' <summary>True when there are at least three points and the last repeats the first.</summary>
        Public ReadOnly Property IsClosed As Boolean
            Get
                Return Count > 2 AndAlso Me(0).DistanceTo(Me(Count - 1)) <= 0.000000001
            End Get
        End Property

        Public ReadOnly Property SegmentCount As Integer
            Get
                Return Math.Max(0, Count - 1)
            End Get
        End Property

        Public ReadOnly Property Length As Double
            Get
                Dim len As Double = 0
                For i As Integer = 0 To Count - 2
                    len += Me(i).DistanceTo(Me(i + 1))
                Next
                Return len
            End Get
        End Property

        Public Function SegmentAt(index As Integer) As Line
            Return New Line(Me(index), Me(index + 1))
        End Function

        Public Function PointAt(t As Double) As Point3d
            Return New PolylineCurve(Me).PointAt(t)
        End Function

        Public Function CenterPoint() As Point3d
            Dim pts As List(Of Point3d) = If(IsClosed, GeometryKit.OpenLoop(Me), New List(Of Point3d)(Me))
            Dim s As New Vector3d(0, 0, 0)
            For Each p As Point3d In pts
                s += New Vector3d(p)
            Next
            Return New Point3d(s / Math.Max(1, pts.Count))
        End Function

        Public Function Duplicate() As Polyline
            Return New Polyline(Me)
        End Function

        Public Function ToNurbsCurve() As NurbsCurve
            Return New NurbsCurve(1, Me)
        End Function

        Public Function ToPolylineCurve() As PolylineCurve
            Return New PolylineCurve(Me)
        End Function
    End Class

    ''' <summary>A set of loose points.</summary>
    Public Class PointCloud
        Inherits GeometryBase

        Private ReadOnly m_points As New List(Of Point3d)

        Public Sub New()
        End Sub

        Public Sub New(points As IEnumerable(Of Point3d))
            m_points.AddRange(points)
        End Sub

        Public Overrides ReadOnly Property ObjectType As Rhino.DocObjects.ObjectType
            Get
                Return Rhino.DocObjects.ObjectType.PointSet
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_points.Count
            End Get
        End Property

        Public Sub Add(point As Point3d)
            m_points.Add(point)
        End Sub

        Public Sub AddRange(points As IEnumerable(Of Point3d))
            m_points.AddRange(points)
        End Sub

        Public Function GetPoints() As Point3d()
            Return m_points.ToArray()
        End Function

        Friend Overrides Function SpanPoints() As IEnumerable(Of Point3d)
            Return m_points
        End Function

        Friend Overrides Function CopyShape() As GeometryBase
            Return New PointCloud(m_points)
        End Function

        Friend Overrides Function TransformShape(xform As Transform) As Boolean
            For i As Integer = 0 To m_points.Count - 1
                m_points(i) = xform.Apply(m_points(i))
            Next
            Return True
        End Function
    End Class

    ''' <summary>A text label at a point.</summary>
    Public Class TextDot
        Inherits GeometryBase

        Public Sub New(text As String, location As Point3d)
            Me.Text = text
            Me.Point = location
        End Sub

        Public Property Text As String
        Public Property Point As Point3d
        Public Property FontHeight As Integer = 14

        Public Overrides ReadOnly Property ObjectType As Rhino.DocObjects.ObjectType
            Get
                Return Rhino.DocObjects.ObjectType.TextDot
            End Get
        End Property

        Friend Overrides Function SpanPoints() As IEnumerable(Of Point3d)
            Return {Point}
        End Function

        Friend Overrides Function CopyShape() As GeometryBase
            Return New TextDot(Text, Point) With {.FontHeight = FontHeight}
        End Function

        Friend Overrides Function TransformShape(xform As Transform) As Boolean
            Point = xform.Apply(Point)
            Return True
        End Function
    End Class

    ''' <summary>Area and centroid of closed planar curves, meshes and planar breps.</summary>
    Public Class AreaMassProperties
        Private Sub New(area As Double, centroid As Point3d)
            Me.Area = area
            Me.Centroid = centroid
        End Sub

        Public ReadOnly Property Area As Double
        Public ReadOnly Property Centroid As Point3d
        Public ReadOnly Property AreaError As Double
        Public ReadOnly Property CentroidError As Vector3d

        ''' <summary>Nothing for an open, non-planar or free-form curve, as the host gives.</summary>
        Public Shared Function Compute(closedPlanarCurve As Curve) As AreaMassProperties
            If closedPlanarCurve Is Nothing OrElse Not closedPlanarCurve.IsClosed Then Return Nothing
            Dim v As List(Of Point3d) = closedPlanarCurve.Vertices()
            If v Is Nothing Then Return Nothing
            Dim plane As Plane
            If Not GeometryKit.TryFitPlane(v, 0.001, plane) Then Return Nothing
            Return ForLoops({GeometryKit.OpenLoop(v)}, plane)
        End Function

        Public Shared Function Compute(mesh As Mesh) As AreaMassProperties
            If mesh Is Nothing Then Return Nothing
            Return ForTriangles(mesh.TrianglePoints())
        End Function

        Public Shared Function Compute(brep As Brep) As AreaMassProperties
            If brep Is Nothing Then Return Nothing
            Dim tris As New List(Of Point3d())
            For Each m As Mesh In Mesh.CreateFromBrep(brep)
                tris.AddRange(m.TrianglePoints())
            Next
            Return ForTriangles(tris)
        End Function

        Private Shared Function ForLoops(loops As IEnumerable(Of List(Of Point3d)), plane As Plane) As AreaMassProperties
            Dim a2 As Double = 0, cx As Double = 0, cy As Double = 0
            For Each lp As List(Of Point3d) In loops
                Dim p As List(Of Point2d) = GeometryKit.To2d(lp, plane)
                For i As Integer = 0 To p.Count - 1
                    Dim q0 As Point2d = p(i), q1 As Point2d = p((i + 1) Mod p.Count)
                    Dim c As Double = q0.X * q1.Y - q1.X * q0.Y
                    a2 += c
                    cx += (q0.X + q1.X) * c
                    cy += (q0.Y + q1.Y) * c
                Next
            Next
            If a2 = 0 Then Return New AreaMassProperties(0, plane.Origin)
            Return New AreaMassProperties(Math.Abs(a2) / 2, plane.PointAt(cx / (3 * a2), cy / (3 * a2)))
        End Function

        Private Shared Function ForTriangles(tris As IEnumerable(Of Point3d())) As AreaMassProperties
            Dim area As Double = 0
            Dim c As New Vector3d(0, 0, 0)
            For Each t As Point3d() In tris
                Dim a As Double = Vector3d.CrossProduct(t(1) - t(0), t(2) - t(0)).Length / 2
                area += a
                c += (New Vector3d(t(0)) + New Vector3d(t(1)) + New Vector3d(t(2))) * (a / 3)
            Next
            If area = 0 Then Return New AreaMassProperties(0, Point3d.Origin)
            Return New AreaMassProperties(area, New Point3d(c / area))
        End Function
    End Class

End Namespace
