' Stand-in for the host's older SDK (Rhino_DotNet, namespace RMA.OpenNURBS): curves. Every curve
' is held as a chain of Bezier spans of degree 1 (lines and polylines) or 3 (the pieces of text
' outlines), which is enough for the shapes the plug-in is tried with; lengths, areas, closest
' points, planarity, intersections, trims, splits, joins and polygon offsets are computed for real.
Namespace RMA.OpenNURBS

    Public MustInherit Class OnObject
        Friend m_user_strings As New Dictionary(Of String, String)

        Public Function GetUserString(key As String, ByRef value As String) As Boolean
            If key Is Nothing Then Return False
            Return m_user_strings.TryGetValue(key, value)
        End Function

        Public Function SetUserString(key As String, value As String) As Boolean
            If key Is Nothing Then Return False
            If value Is Nothing Then
                m_user_strings.Remove(key)
            Else
                m_user_strings(key) = value
            End If
            Return True
        End Function

        Public Overridable Function IsValid() As Boolean
            Return True
        End Function

        Friend Sub CopyUserStrings(other As OnObject)
            m_user_strings = New Dictionary(Of String, String)(other.m_user_strings)
        End Sub
    End Class

    Public MustInherit Class IOnGeometry
        Inherits OnObject

        Public MustOverride Function BoundingBox() As OnBoundingBox
        Public MustOverride Function Transform(xform As OnXform) As Boolean
        Public MustOverride Function ObjectType() As IOn.object_type
        Friend MustOverride Function DuplicateGeometry() As OnGeometry

        ''' <summary>The geometry as a brep; Nothing for what has no brep form.</summary>
        Public Overridable Function BrepForm() As OnBrep
            Return Nothing
        End Function
    End Class

    Public MustInherit Class OnGeometry
        Inherits IOnGeometry
    End Class

    Public Class OnMassProperties
        Public m_mass As Double
        Public m_x0 As Double
        Public m_y0 As Double
        Public m_z0 As Double

        Public Function Area() As Double
            Return m_mass
        End Function
        Public Function Length() As Double
            Return m_mass
        End Function
        Public Function Centroid() As On3dPoint
            Return New On3dPoint(m_x0, m_y0, m_z0)
        End Function

        ''' <summary>Signed area and centroid of a closed polygon about a base point and normal.</summary>
        Friend Function SetFromPolygon(points As IList(Of On3dPoint), basePoint As IOn3dPoint, normal As On3dVector) As Boolean
            If points.Count < 3 Then Return False
            Dim n As New On3dVector(normal)
            If Not n.Unitize() Then
                n = Geometry.NewellNormal(points)
                If Not n.Unitize() Then Return False
            End If
            Dim b As IOn3dPoint = If(basePoint, points(0))
            Dim total As Double = 0, cx As Double = 0, cy As Double = 0, cz As Double = 0
            For i As Integer = 0 To points.Count - 1
                Dim p As On3dPoint = points(i), q As On3dPoint = points((i + 1) Mod points.Count)
                Dim a As Double = 0.5 * OnUtil.ON_DotProduct(OnUtil.ON_CrossProduct(p - b, q - b), n)
                total += a
                cx += a * (b.x + p.x + q.x) / 3 : cy += a * (b.y + p.y + q.y) / 3 : cz += a * (b.z + p.z + q.z) / 3
            Next
            m_mass = total
            If Math.Abs(total) > 0 Then
                m_x0 = cx / total : m_y0 = cy / total : m_z0 = cz / total
            End If
            Return True
        End Function
    End Class

    Public Class IOnX_EVENT
        Public Enum TYPE As Integer
            no_x_event = 0
            ccx_point = 1
            ccx_overlap = 2
        End Enum
        Public m_type As TYPE = TYPE.ccx_point
        Public m_pointA() As On3dPoint = {New On3dPoint(), New On3dPoint()}
        Public m_pointB() As On3dPoint = {New On3dPoint(), New On3dPoint()}
        Public m_a() As Double = {0.0, 0.0}
        Public m_b() As Double = {0.0, 0.0}
    End Class

    Public Class OnX_EVENT
        Inherits IOnX_EVENT
    End Class

    Public Class ArrayOnX_EVENT
        Inherits OnArray(Of IOnX_EVENT)
    End Class

    ''' <summary>A polyline: its points, the last repeating the first when closed.</summary>
    Public Class OnPolyline
        Inherits On3dPointArray

        Public Sub New()
        End Sub
        Public Sub New(points As IEnumerable(Of On3dPoint))
            MyBase.New(points)
        End Sub
        Friend Sub New(items As List(Of On3dPoint), adopt As Boolean)
            m_items = items
        End Sub

        Public Function PointCount() As Integer
            Return Count()
        End Function
        Public Function SegmentCount() As Integer
            Return Math.Max(0, Count() - 1)
        End Function
        Public Function IsClosed(Optional tolerance As Double = 0) As Boolean
            Return Count() >= 4 AndAlso m_items(0).DistanceTo(m_items(Count() - 1)) <= Math.Max(tolerance, 1.0E-12)
        End Function
        Public Function Length() As Double
            Dim l As Double = 0
            For i As Integer = 1 To Count() - 1
                l += m_items(i - 1).DistanceTo(m_items(i))
            Next
            Return l
        End Function
    End Class

    ''' <summary>Curves: the shared behaviour of every curve class, on the span data below.</summary>
    Public MustInherit Class IOnCurve
        Inherits OnGeometry

        ''' <summary>Span degree, 1 or 3.</summary>
        Friend m_deg As Integer = 1
        ''' <summary>Control points: m_deg * spans + 1 of them.</summary>
        Friend m_cvs As New List(Of On3dPoint)
        ''' <summary>Span parameters: spans + 1 of them, increasing.</summary>
        Friend m_kts As New List(Of Double)

        Friend Function SpanCount() As Integer
            If m_cvs.Count < 2 Then Return 0
            Return (m_cvs.Count - 1) \ m_deg
        End Function

        ''' <summary>Keeps the parameters in step when points were appended through a polyline.</summary>
        Friend Function Kt() As List(Of Double)
            Dim n As Integer = SpanCount() + 1
            If m_kts.Count <> n Then
                m_kts = New List(Of Double)
                For i As Integer = 0 To n - 1
                    m_kts.Add(i)
                Next
            End If
            Return m_kts
        End Function

        Friend Sub SetData(deg As Integer, cvs As IEnumerable(Of On3dPoint), kts As IEnumerable(Of Double))
            m_deg = deg
            m_cvs = New List(Of On3dPoint)
            For Each p As On3dPoint In cvs
                m_cvs.Add(New On3dPoint(p))
            Next
            m_kts = If(kts Is Nothing, New List(Of Double), New List(Of Double)(kts))
            Kt()
        End Sub

        Friend Sub CopyDataFrom(c As IOnCurve)
            SetData(c.m_deg, c.m_cvs, c.Kt())
            CopyUserStrings(c)
        End Sub

        Public Overrides Function ObjectType() As IOn.object_type
            Return IOn.object_type.curve_object
        End Function

        Public Overrides Function IsValid() As Boolean
            If SpanCount() < 1 Then Return False
            Dim k As List(Of Double) = Kt()
            For i As Integer = 1 To k.Count - 1
                If Not k(i) > k(i - 1) Then Return False
            Next
            Return m_cvs(0).DistanceTo(m_cvs(m_cvs.Count - 1)) > 0 OrElse m_cvs.Count > 2
        End Function

        Public Function Domain() As OnInterval
            Dim k As List(Of Double) = Kt()
            If k.Count = 0 Then Return New OnInterval(0, 0)
            Return New OnInterval(k(0), k(k.Count - 1))
        End Function

        Public Function SetDomain(t0 As Double, t1 As Double) As Boolean
            If Not t0 < t1 OrElse SpanCount() < 1 Then Return False
            Dim k As List(Of Double) = Kt()
            Dim a As Double = k(0), b As Double = k(k.Count - 1)
            For i As Integer = 0 To k.Count - 1
                k(i) = t0 + (k(i) - a) / (b - a) * (t1 - t0)
            Next
            Return True
        End Function

        ' ---- evaluation ----

        Private Function FindSpan(t As Double, ByRef u As Double) As Integer
            Dim k As List(Of Double) = Kt()
            Dim n As Integer = k.Count - 1
            If n < 1 Then u = 0 : Return 0
            Dim i As Integer = 0
            If t <= k(0) Then
                i = 0
            ElseIf t >= k(n) Then
                i = n - 1
            Else
                While i < n - 1 AndAlso t >= k(i + 1)
                    i += 1
                End While
            End If
            u = (t - k(i)) / (k(i + 1) - k(i))
            Return i
        End Function

        Private Function SpanPoints(i As Integer) As On3dPoint()
            Dim r(m_deg) As On3dPoint
            For j As Integer = 0 To m_deg
                r(j) = m_cvs(i * m_deg + j)
            Next
            Return r
        End Function

        Friend Shared Function Bezier(p() As On3dPoint, u As Double) As On3dPoint
            Dim q(p.Length - 1) As On3dPoint
            For j As Integer = 0 To p.Length - 1
                q(j) = New On3dPoint(p(j))
            Next
            For r As Integer = 1 To p.Length - 1
                For j As Integer = 0 To p.Length - 1 - r
                    q(j) = New On3dPoint(q(j).x + u * (q(j + 1).x - q(j).x), q(j).y + u * (q(j + 1).y - q(j).y), q(j).z + u * (q(j + 1).z - q(j).z))
                Next
            Next
            Return q(0)
        End Function

        Public Function PointAt(t As Double) As On3dPoint
            If SpanCount() < 1 Then Return If(m_cvs.Count > 0, New On3dPoint(m_cvs(0)), New On3dPoint())
            Dim u As Double
            Dim i As Integer = FindSpan(t, u)
            Return Bezier(SpanPoints(i), u)
        End Function

        Public Function PointAtStart() As On3dPoint
            Return New On3dPoint(m_cvs(0))
        End Function
        Public Function PointAtEnd() As On3dPoint
            Return New On3dPoint(m_cvs(m_cvs.Count - 1))
        End Function

        Public Function DerivativeAt(t As Double) As On3dVector
            If SpanCount() < 1 Then Return New On3dVector()
            Dim u As Double
            Dim i As Integer = FindSpan(t, u)
            Dim p() As On3dPoint = SpanPoints(i)
            Dim k As List(Of Double) = Kt()
            Dim dt As Double = k(i + 1) - k(i)
            Dim d As On3dVector
            If m_deg = 1 Then
                d = p(1) - p(0)
            Else
                d = 3 * ((1 - u) * (1 - u) * (p(1) - p(0)) + 2 * u * (1 - u) * (p(2) - p(1)) + u * u * (p(3) - p(2)))
                If d.IsTiny() Then d = p(3) - p(0)
            End If
            Return d / dt
        End Function

        Public Function TangentAt(t As Double) As On3dVector
            Dim d As On3dVector = DerivativeAt(t)
            d.Unitize()
            Return d
        End Function

        Public Function EvTangent(t As Double, ByRef point As On3dPoint, ByRef tangent As On3dVector) As Boolean
            Dim p As On3dPoint = PointAt(t)
            Dim v As On3dVector = TangentAt(t)
            If point Is Nothing Then point = New On3dPoint()
            If tangent Is Nothing Then tangent = New On3dVector()
            point.x = p.x : point.y = p.y : point.z = p.z
            tangent.x = v.x : tangent.y = v.y : tangent.z = v.z
            Return SpanCount() > 0
        End Function

        ''' <summary>Points along the curve with their parameters: exact for degree 1, sampled for degree 3.</summary>
        Friend Sub Tessellate(points As List(Of On3dPoint), params As List(Of Double), Optional samplesPerSpan As Integer = 24)
            Dim k As List(Of Double) = Kt()
            Dim n As Integer = SpanCount()
            If n < 1 Then Return
            points.Add(New On3dPoint(m_cvs(0)))
            params.Add(k(0))
            For i As Integer = 0 To n - 1
                Dim steps As Integer = If(m_deg = 1, 1, samplesPerSpan)
                Dim sp() As On3dPoint = SpanPoints(i)
                For s As Integer = 1 To steps
                    Dim u As Double = s / steps
                    points.Add(If(s = steps, New On3dPoint(sp(m_deg)), Bezier(sp, u)))
                    params.Add(k(i) + u * (k(i + 1) - k(i)))
                Next
            Next
        End Sub

        Friend Function TessellationPoints() As List(Of On3dPoint)
            Dim pts As New List(Of On3dPoint), prm As New List(Of Double)
            Tessellate(pts, prm)
            Return pts
        End Function

        Public Overrides Function BoundingBox() As OnBoundingBox
            Return OnBoundingBox.Of3dPoints(TessellationPoints())
        End Function

        Public Function GetBoundingBox(box As OnBoundingBox, Optional bGrowBox As Boolean = False) As Boolean
            If box Is Nothing Then Return False
            Dim b As OnBoundingBox = BoundingBox()
            If bGrowBox Then
                box.Union(b)
            Else
                box.m_min = b.m_min : box.m_max = b.m_max
            End If
            Return True
        End Function

        Public Overrides Function Transform(xform As OnXform) As Boolean
            For i As Integer = 0 To m_cvs.Count - 1
                m_cvs(i) = xform.Apply(m_cvs(i))
            Next
            Return True
        End Function

        Public Function GetLength(ByRef length As Double, Optional fractionalTolerance As Double = 1.0E-08) As Boolean
            length = Me.Length()
            Return SpanCount() > 0
        End Function

        Public Function Length() As Double
            Dim pts As New List(Of On3dPoint), prm As New List(Of Double)
            Tessellate(pts, prm, 64)
            Dim l As Double = 0
            For i As Integer = 1 To pts.Count - 1
                l += pts(i - 1).DistanceTo(pts(i))
            Next
            Return l
        End Function

        Public Function IsClosed() As Boolean
            If SpanCount() < 1 Then Return False
            If m_cvs(0).DistanceTo(m_cvs(m_cvs.Count - 1)) > 1.0E-10 * (1 + Scale()) Then Return False
            If m_deg = 1 Then Return m_cvs.Count >= 4
            Return BoundingBox().Diagonal().Length() > 0
        End Function

        Private Function Scale() As Double
            Dim s As Double = 0
            For Each p As On3dPoint In m_cvs
                s = Math.Max(s, Math.Max(Math.Abs(p.x), Math.Max(Math.Abs(p.y), Math.Abs(p.z))))
            Next
            Return s
        End Function

        ''' <summary>
        ''' True when the curve lies in a plane within the tolerance; the plane, filled either way, is the
        ''' best fit with its normal following the curve's turning sense (counter-clockwise seen from +Z gives +Z).
        ''' </summary>
        Public Function IsPlanar(Optional plane As OnPlane = Nothing, Optional tolerance As Double = OnUtil.On_ZERO_TOLERANCE) As Boolean
            Dim pts As List(Of On3dPoint) = TessellationPoints()
            If pts.Count < 2 Then Return False
            Dim n As On3dVector = Geometry.NewellNormal(pts)
            If Not n.Unitize() Then
                ' A straight curve: the plane through it that faces closest to +Z.
                Dim d As On3dVector = pts(pts.Count - 1) - pts(0)
                If Not d.Unitize() Then Return False
                Dim side As On3dVector = OnUtil.ON_CrossProduct(New On3dVector(0, 0, 1), d)
                If Not side.Unitize() Then side = OnUtil.PerpendicularTo(d)
                n = OnUtil.ON_CrossProduct(d, side)
                n.Unitize()
            End If
            Dim result As New OnPlane(pts(0), n)
            If plane IsNot Nothing Then plane.CopyFrom(result)
            Dim tol As Double = Math.Max(tolerance, 1.0E-09 * (1 + Scale()))
            For Each p As On3dPoint In pts
                If Math.Abs(result.DistanceTo(p)) > tol Then Return False
            Next
            Return True
        End Function

        Public Function IsInPlane(plane As OnPlane, Optional tolerance As Double = OnUtil.On_ZERO_TOLERANCE) As Boolean
            For Each p As On3dPoint In TessellationPoints()
                If Math.Abs(plane.DistanceTo(p)) > Math.Max(tolerance, 1.0E-09) Then Return False
            Next
            Return True
        End Function

        ''' <summary>The number of points when the curve is a polyline (0 otherwise), with its points and parameters.</summary>
        Public Function IsPolyline(Optional points As On3dPointArray = Nothing, Optional params As Arraydouble = Nothing) As Integer
            If SpanCount() < 1 Then Return 0
            Dim k As List(Of Double) = Kt()
            If m_deg <> 1 Then
                For i As Integer = 0 To SpanCount() - 1
                    Dim sp() As On3dPoint = SpanPoints(i)
                    Dim line As New OnLine(sp(0), sp(3))
                    Dim l As Double = line.Length()
                    For j As Integer = 1 To 2
                        Dim d As On3dVector = OnUtil.ON_CrossProduct(sp(j) - sp(0), sp(3) - sp(0))
                        If l = 0 OrElse d.Length() / l > 1.0E-09 * (1 + Scale()) Then Return 0
                    Next
                Next
            End If
            If points IsNot Nothing Then
                points.Empty()
                For i As Integer = 0 To SpanCount()
                    points.Append(New On3dPoint(m_cvs(i * m_deg)))
                Next
            End If
            If params IsNot Nothing Then
                params.Empty()
                For Each t As Double In k
                    params.Append(t)
                Next
            End If
            Return SpanCount() + 1
        End Function

        Public Function GetNurbForm(nurbs As OnNurbsCurve, Optional tolerance As Double = 0, Optional subdomain As OnInterval = Nothing) As Integer
            If nurbs Is Nothing OrElse SpanCount() < 1 Then Return 0
            nurbs.CopyDataFrom(Me)
            Return 1
        End Function

        Public Function NurbsCurve() As OnNurbsCurve
            Dim n As New OnNurbsCurve()
            n.CopyDataFrom(Me)
            Return n
        End Function

        Public Function DuplicateCurve() As OnCurve
            Return CType(DuplicateGeometry(), OnCurve)
        End Function

        Public Function Duplicate() As OnCurve
            Return CType(DuplicateGeometry(), OnCurve)
        End Function

        ' ---- closest point and arc length ----

        Public Function GetClosestPoint(point As IOn3dPoint, ByRef t As Double, Optional maximumDistance As Double = 0, Optional subdomain As OnInterval = Nothing) As Boolean
            Dim pts As New List(Of On3dPoint), prm As New List(Of Double)
            Tessellate(pts, prm)
            If pts.Count < 2 Then Return False
            Dim best As Double = Double.MaxValue, bestT As Double = prm(0)
            For i As Integer = 1 To pts.Count - 1
                Dim s As Double = Geometry.ClosestOnSegment(pts(i - 1), pts(i), point)
                Dim q As On3dPoint = pts(i - 1) + (pts(i) - pts(i - 1)) * s
                Dim d As Double = q.DistanceTo(point)
                If d < best Then
                    best = d : bestT = prm(i - 1) + s * (prm(i) - prm(i - 1))
                End If
            Next
            If m_deg <> 1 Then bestT = Refine(point, bestT)
            If maximumDistance > 0 AndAlso PointAt(bestT).DistanceTo(point) > maximumDistance Then Return False
            t = bestT
            Return True
        End Function

        Private Function Refine(point As IOn3dPoint, t As Double) As Double
            Dim dom As OnInterval = Domain()
            Dim h As Double = dom.Length() / Math.Max(1, SpanCount()) / 24
            Dim a As Double = Math.Max(dom.Min(), t - h), b As Double = Math.Min(dom.Max(), t + h)
            For iter As Integer = 0 To 60
                Dim m1 As Double = a + (b - a) / 3, m2 As Double = b - (b - a) / 3
                If PointAt(m1).DistanceTo(point) < PointAt(m2).DistanceTo(point) Then b = m2 Else a = m1
            Next
            Return 0.5 * (a + b)
        End Function

        Public Function GetNormalizedArcLengthPoints(s() As Double, ByRef t() As Double, Optional absoluteTolerance As Double = 0, Optional fractionalTolerance As Double = 1.0E-08) As Boolean
            If s Is Nothing Then Return False
            Dim pts As New List(Of On3dPoint), prm As New List(Of Double)
            Tessellate(pts, prm, 64)
            If pts.Count < 2 Then Return False
            Dim cum As New List(Of Double) From {0.0}
            For i As Integer = 1 To pts.Count - 1
                cum.Add(cum(i - 1) + pts(i - 1).DistanceTo(pts(i)))
            Next
            Dim total As Double = cum(cum.Count - 1)
            If total <= 0 Then Return False
            Dim result(s.Length - 1) As Double
            For j As Integer = 0 To s.Length - 1
                Dim target As Double = Math.Max(0, Math.Min(1, s(j))) * total
                Dim i As Integer = 1
                While i < cum.Count - 1 AndAlso cum(i) < target
                    i += 1
                End While
                Dim seg As Double = cum(i) - cum(i - 1)
                Dim f As Double = If(seg > 0, (target - cum(i - 1)) / seg, 0)
                result(j) = prm(i - 1) + f * (prm(i) - prm(i - 1))
            Next
            t = result
            Return True
        End Function

        ' ---- area ----

        Public Function AreaMassProperties(basePoint As IOn3dPoint, normal As On3dVector, mp As OnMassProperties, Optional bArea As Boolean = True, Optional bFirstMoments As Boolean = True, Optional bSecondMoments As Boolean = True, Optional bProductMoments As Boolean = True, Optional relTolerance As Double = 1.0E-06, Optional absTolerance As Double = 1.0E-06) As Boolean
            If mp Is Nothing OrElse Not IsClosed() Then Return False
            Dim pts As List(Of On3dPoint) = TessellationPoints()
            pts.RemoveAt(pts.Count - 1)
            Return mp.SetFromPolygon(pts, basePoint, If(normal, New On3dVector()))
        End Function

        Public Function LengthMassProperties(mp As OnMassProperties, Optional bLength As Boolean = True, Optional bFirstMoments As Boolean = True, Optional bSecondMoments As Boolean = True, Optional bProductMoments As Boolean = True, Optional relTolerance As Double = 1.0E-06, Optional absTolerance As Double = 1.0E-06) As Boolean
            If mp Is Nothing OrElse SpanCount() < 1 Then Return False
            Dim pts As New List(Of On3dPoint), prm As New List(Of Double)
            Tessellate(pts, prm, 64)
            Dim l As Double = 0, cx As Double = 0, cy As Double = 0, cz As Double = 0
            For i As Integer = 1 To pts.Count - 1
                Dim d As Double = pts(i - 1).DistanceTo(pts(i))
                l += d
                cx += d * 0.5 * (pts(i - 1).x + pts(i).x) : cy += d * 0.5 * (pts(i - 1).y + pts(i).y) : cz += d * 0.5 * (pts(i - 1).z + pts(i).z)
            Next
            mp.m_mass = l
            If l > 0 Then mp.m_x0 = cx / l : mp.m_y0 = cy / l : mp.m_z0 = cz / l
            Return True
        End Function

        ' ---- intersection ----

        ''' <summary>Point intersections with another curve within the tolerance; returns how many it added.</summary>
        Public Function IntersectCurve(curveB As IOnCurve, x As ArrayOnX_EVENT, Optional intersectionTolerance As Double = 0.001, Optional overlapTolerance As Double = 0, Optional curveA_domain As OnInterval = Nothing, Optional curveB_domain As OnInterval = Nothing) As Integer
            If curveB Is Nothing OrElse x Is Nothing Then Return 0
            Dim tol As Double = Math.Max(intersectionTolerance, 1.0E-09)
            Dim pa As New List(Of On3dPoint), ta As New List(Of Double)
            Dim pb As New List(Of On3dPoint), tb As New List(Of Double)
            Tessellate(pa, ta)
            curveB.Tessellate(pb, tb)
            Dim found As New List(Of OnX_EVENT)
            For i As Integer = 1 To pa.Count - 1
                For j As Integer = 1 To pb.Count - 1
                    Dim s As Double, u As Double
                    If Not Geometry.SegmentSegment(pa(i - 1), pa(i), pb(j - 1), pb(j), s, u) Then Continue For
                    Dim qa As On3dPoint = pa(i - 1) + (pa(i) - pa(i - 1)) * s
                    Dim qb As On3dPoint = pb(j - 1) + (pb(j) - pb(j - 1)) * u
                    If qa.DistanceTo(qb) > tol Then Continue For
                    Dim duplicate As Boolean = False
                    For Each e As OnX_EVENT In found
                        If e.m_pointA(0).DistanceTo(qa) <= tol Then duplicate = True : Exit For
                    Next
                    If duplicate Then Continue For
                    Dim ev As New OnX_EVENT()
                    ev.m_pointA(0) = qa : ev.m_pointA(1) = New On3dPoint(qa)
                    ev.m_pointB(0) = qb : ev.m_pointB(1) = New On3dPoint(qb)
                    ev.m_a(0) = ta(i - 1) + s * (ta(i) - ta(i - 1)) : ev.m_a(1) = ev.m_a(0)
                    ev.m_b(0) = tb(j - 1) + u * (tb(j) - tb(j - 1)) : ev.m_b(1) = ev.m_b(0)
                    found.Add(ev)
                Next
            Next
            found.Sort(Function(e1, e2) e1.m_a(0).CompareTo(e2.m_a(0)))
            For Each e As OnX_EVENT In found
                x.Append(e)
            Next
            Return found.Count
        End Function

        ' ---- editing ----

        ''' <summary>Cuts the span data at t (strictly inside the domain) into two pieces.</summary>
        Friend Function SplitData(t As Double, leftCv As List(Of On3dPoint), leftKt As List(Of Double), rightCv As List(Of On3dPoint), rightKt As List(Of Double)) As Boolean
            Dim k As List(Of Double) = Kt()
            Dim n As Integer = k.Count - 1
            If n < 1 OrElse Not (t > k(0) AndAlso t < k(n)) Then Return False
            Dim u As Double
            Dim i As Integer = FindSpan(t, u)
            Dim tol As Double = 1.0E-12 * (1 + Math.Abs(k(n) - k(0)))
            If Math.Abs(t - k(i)) <= tol AndAlso i > 0 Then u = 0
            If Math.Abs(k(i + 1) - t) <= tol Then
                i += 1 : u = 0
            End If
            If u = 0 Then
                For j As Integer = 0 To i * m_deg
                    leftCv.Add(New On3dPoint(m_cvs(j)))
                Next
                For j As Integer = 0 To i
                    leftKt.Add(k(j))
                Next
                For j As Integer = i * m_deg To m_cvs.Count - 1
                    rightCv.Add(New On3dPoint(m_cvs(j)))
                Next
                For j As Integer = i To n
                    rightKt.Add(k(j))
                Next
                Return leftKt.Count >= 2 AndAlso rightKt.Count >= 2
            End If
            ' de Casteljau on span i.
            Dim p() As On3dPoint = SpanPoints(i)
            Dim a(m_deg) As On3dPoint, b(m_deg) As On3dPoint
            Dim q(m_deg) As On3dPoint
            For j As Integer = 0 To m_deg
                q(j) = New On3dPoint(p(j))
            Next
            a(0) = New On3dPoint(q(0)) : b(m_deg) = New On3dPoint(q(m_deg))
            For r As Integer = 1 To m_deg
                For j As Integer = 0 To m_deg - r
                    q(j) = New On3dPoint(q(j).x + u * (q(j + 1).x - q(j).x), q(j).y + u * (q(j + 1).y - q(j).y), q(j).z + u * (q(j + 1).z - q(j).z))
                Next
                a(r) = New On3dPoint(q(0)) : b(m_deg - r) = New On3dPoint(q(m_deg - r))
            Next
            For j As Integer = 0 To i * m_deg - 1
                leftCv.Add(New On3dPoint(m_cvs(j)))
            Next
            leftCv.AddRange(a)
            For j As Integer = 0 To i
                leftKt.Add(k(j))
            Next
            leftKt.Add(t)
            rightCv.AddRange(b)
            For j As Integer = (i + 1) * m_deg + 1 To m_cvs.Count - 1
                rightCv.Add(New On3dPoint(m_cvs(j)))
            Next
            rightKt.Add(t)
            For j As Integer = i + 1 To n
                rightKt.Add(k(j))
            Next
            Return True
        End Function

        ''' <summary>Keeps the part of the curve over an increasing interval.</summary>
        Public Function Trim(interval As OnInterval) As Boolean
            If interval Is Nothing OrElse SpanCount() < 1 Then Return False
            Dim a As Double = interval.m_t(0), b As Double = interval.m_t(1)
            If Not a < b Then Return False
            Dim dom As OnInterval = Domain()
            a = Math.Max(a, dom.Min()) : b = Math.Min(b, dom.Max())
            If Not a < b Then Return False
            Dim lc As New List(Of On3dPoint), lk As New List(Of Double), rc As New List(Of On3dPoint), rk As New List(Of Double)
            If a > dom.Min() AndAlso SplitData(a, lc, lk, rc, rk) Then
                m_cvs = rc : m_kts = rk
            End If
            lc = New List(Of On3dPoint) : lk = New List(Of Double) : rc = New List(Of On3dPoint) : rk = New List(Of Double)
            If b < Domain().Max() AndAlso SplitData(b, lc, lk, rc, rk) Then
                m_cvs = lc : m_kts = lk
            End If
            Return True
        End Function

        Public Function Split(t As Double, ByRef leftSide As OnCurve, ByRef rightSide As OnCurve) As Boolean
            Dim lc As New List(Of On3dPoint), lk As New List(Of Double), rc As New List(Of On3dPoint), rk As New List(Of Double)
            If Not SplitData(t, lc, lk, rc, rk) Then Return False
            Dim l As OnCurve = DuplicateCurve(), r As OnCurve = DuplicateCurve()
            l.m_cvs = lc : l.m_kts = lk
            r.m_cvs = rc : r.m_kts = rk
            leftSide = l : rightSide = r
            Return True
        End Function

        ''' <summary>Moves the start of a closed curve to t; the domain becomes [t, t + its old length].</summary>
        Public Function ChangeClosedCurveSeam(t As Double) As Boolean
            If Not IsClosed() Then Return False
            Dim dom As OnInterval = Domain()
            Dim period As Double = dom.Length()
            While t < dom.Min()
                t += period
            End While
            While t > dom.Max()
                t -= period
            End While
            If t <= dom.Min() OrElse t >= dom.Max() Then
                Dim shift As Double = t - dom.Min()
                Dim k As List(Of Double) = Kt()
                For i As Integer = 0 To k.Count - 1
                    k(i) += shift
                Next
                Return True
            End If
            Dim lc As New List(Of On3dPoint), lk As New List(Of Double), rc As New List(Of On3dPoint), rk As New List(Of Double)
            If Not SplitData(t, lc, lk, rc, rk) Then Return False
            Dim cv As New List(Of On3dPoint)(rc)
            Dim knots As New List(Of Double)(rk)
            For j As Integer = 1 To lc.Count - 1
                cv.Add(lc(j))
            Next
            For j As Integer = 1 To lk.Count - 1
                knots.Add(lk(j) + period)
            Next
            cv(cv.Count - 1) = New On3dPoint(cv(0))
            m_cvs = cv : m_kts = knots
            Return True
        End Function

        Public Function Reverse() As Boolean
            If SpanCount() < 1 Then Return False
            Dim k As List(Of Double) = Kt()
            m_cvs.Reverse()
            Dim nk As New List(Of Double)
            For i As Integer = k.Count - 1 To 0 Step -1
                nk.Add(-k(i))
            Next
            m_kts = nk
            Return True
        End Function

        ''' <summary>The same curve as cubic spans.</summary>
        Friend Function CubicData() As List(Of On3dPoint)
            If m_deg = 3 Then Return New List(Of On3dPoint)(m_cvs)
            Dim r As New List(Of On3dPoint) From {New On3dPoint(m_cvs(0))}
            For i As Integer = 1 To m_cvs.Count - 1
                Dim p0 As On3dPoint = m_cvs(i - 1), p1 As On3dPoint = m_cvs(i)
                r.Add(p0 + (p1 - p0) * (1.0 / 3.0))
                r.Add(p0 + (p1 - p0) * (2.0 / 3.0))
                r.Add(New On3dPoint(p1))
            Next
            Return r
        End Function
    End Class

    Public MustInherit Class OnCurve
        Inherits IOnCurve

        Friend Overrides Function DuplicateGeometry() As OnGeometry
            Dim c As OnCurve = CType(MemberwiseClone(), OnCurve)
            c.CopyDataFrom(Me)
            Return c
        End Function
    End Class

    Public Class OnPolylineCurve
        Inherits OnCurve

        Public Sub New()
        End Sub
        Public Sub New(points As IEnumerable(Of On3dPoint))
            SetData(1, points, Nothing)
        End Sub

        ''' <summary>The polyline's points; edits through it change the curve.</summary>
        Public ReadOnly Property m_pline As OnPolyline
            Get
                Return New OnPolyline(m_cvs, True)
            End Get
        End Property

        Public Function PointCount() As Integer
            Return m_cvs.Count
        End Function
    End Class

    Public Class OnLineCurve
        Inherits OnCurve

        Public Sub New()
            SetData(1, {New On3dPoint(), New On3dPoint(1, 0, 0)}, {0.0, 1.0})
        End Sub
        Public Sub New(p0 As IOn3dPoint, p1 As IOn3dPoint)
            SetData(1, {New On3dPoint(p0), New On3dPoint(p1)}, {0.0, p0.DistanceTo(p1)})
            If Not m_kts(1) > 0 Then m_kts(1) = 1.0
        End Sub
        Public Sub New(line As OnLine)
            Me.New(line.from, line.to)
        End Sub

        Public ReadOnly Property m_line As OnLine
            Get
                Return New OnLine(PointAtStart(), PointAtEnd())
            End Get
        End Property
    End Class

    Public Class OnNurbsCurve
        Inherits OnCurve

        Public Sub New()
        End Sub

        Public Function Degree() As Integer
            Return m_deg
        End Function
        Public Function CVCount() As Integer
            Return m_cvs.Count
        End Function
    End Class

    ''' <summary>A single Bezier span of degree 1, 2 or 3 (degree 2 is raised to 3).</summary>
    Public Class OnBezierCurve
        Private ReadOnly m_points As New List(Of On3dPoint)

        Public Sub New(points As On3dPointArray)
            For Each p As On3dPoint In points
                m_points.Add(New On3dPoint(p))
            Next
        End Sub

        Public Function GetNurbForm(nurbs As OnNurbsCurve) As Boolean
            If nurbs Is Nothing OrElse m_points.Count < 2 OrElse m_points.Count > 4 Then Return False
            Dim cv As List(Of On3dPoint) = m_points
            If cv.Count = 3 Then
                cv = New List(Of On3dPoint) From {cv(0), cv(0) + (cv(1) - cv(0)) * (2.0 / 3.0), cv(2) + (cv(1) - cv(2)) * (2.0 / 3.0), cv(2)}
            End If
            nurbs.SetData(If(cv.Count = 2, 1, 3), cv, {0.0, 1.0})
            Return True
        End Function
    End Class

    ''' <summary>Computations shared by the geometry classes.</summary>
    Friend Module Geometry
        Function NewellNormal(points As IList(Of On3dPoint)) As On3dVector
            Dim n As New On3dVector()
            For i As Integer = 0 To points.Count - 1
                Dim p As On3dPoint = points(i), q As On3dPoint = points((i + 1) Mod points.Count)
                n.x += (p.y - q.y) * (p.z + q.z)
                n.y += (p.z - q.z) * (p.x + q.x)
                n.z += (p.x - q.x) * (p.y + q.y)
            Next
            Return n
        End Function

        ''' <summary>Parameter (0..1) of the point of segment a-b closest to p.</summary>
        Function ClosestOnSegment(a As IOn3dPoint, b As IOn3dPoint, p As IOn3dPoint) As Double
            Dim d As On3dVector = b - a
            Dim l2 As Double = OnUtil.ON_DotProduct(d, d)
            If l2 <= 0 Then Return 0
            Return Math.Max(0, Math.Min(1, OnUtil.ON_DotProduct(p - a, d) / l2))
        End Function

        ''' <summary>Parameters of the closest points of two segments.</summary>
        Function SegmentSegment(p0 As On3dPoint, p1 As On3dPoint, q0 As On3dPoint, q1 As On3dPoint, ByRef s As Double, ByRef t As Double) As Boolean
            Dim d1 As On3dVector = p1 - p0, d2 As On3dVector = q1 - q0, r As On3dVector = p0 - q0
            Dim a As Double = OnUtil.ON_DotProduct(d1, d1), e As Double = OnUtil.ON_DotProduct(d2, d2)
            Dim f As Double = OnUtil.ON_DotProduct(d2, r)
            If a <= 0 AndAlso e <= 0 Then
                s = 0 : t = 0 : Return True
            End If
            If a <= 0 Then
                s = 0 : t = Math.Max(0, Math.Min(1, f / e)) : Return True
            End If
            Dim c As Double = OnUtil.ON_DotProduct(d1, r)
            If e <= 0 Then
                t = 0 : s = Math.Max(0, Math.Min(1, -c / a)) : Return True
            End If
            Dim b As Double = OnUtil.ON_DotProduct(d1, d2)
            Dim denom As Double = a * e - b * b
            If denom > 1.0E-14 * a * e Then
                s = Math.Max(0, Math.Min(1, (b * f - c * e) / denom))
            Else
                s = 0
            End If
            t = (b * s + f) / e
            If t < 0 Then
                t = 0 : s = Math.Max(0, Math.Min(1, -c / a))
            ElseIf t > 1 Then
                t = 1 : s = Math.Max(0, Math.Min(1, (b - c) / a))
            End If
            Return True
        End Function

        ''' <summary>0 outside, 1 inside, 2 on the polygon (even-odd rule in the plane's frame).</summary>
        Function PointInPolygon(p As IOn3dPoint, polygon As IList(Of On3dPoint), plane As OnPlane, tolerance As Double) As Integer
            Dim lp As On3dPoint = plane.ToLocal(p)
            Dim pts As New List(Of On3dPoint)
            For Each q As On3dPoint In polygon
                pts.Add(plane.ToLocal(q))
            Next
            Dim inside As Boolean = False
            For i As Integer = 0 To pts.Count - 1
                Dim a As On3dPoint = pts(i), b As On3dPoint = pts((i + 1) Mod pts.Count)
                Dim a2 As New On3dPoint(a.x, a.y, 0), b2 As New On3dPoint(b.x, b.y, 0), p2 As New On3dPoint(lp.x, lp.y, 0)
                Dim s As Double = ClosestOnSegment(a2, b2, p2)
                If (a2 + (b2 - a2) * s).DistanceTo(p2) <= tolerance Then Return 2
                If (a.y > lp.y) <> (b.y > lp.y) Then
                    Dim xCross As Double = a.x + (lp.y - a.y) / (b.y - a.y) * (b.x - a.x)
                    If lp.x < xCross Then inside = Not inside
                End If
            Next
            Return If(inside, 1, 0)
        End Function
    End Module
End Namespace
