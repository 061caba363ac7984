' Stand-in for the host's older SDK (Rhino_DotNet, namespace RMA.Rhino): the application object,
' its settings and views, display conduits (they draw nothing) and the RhUtil functions.
Imports RMA.OpenNURBS

Namespace RMA.Rhino

    Public Class IRhinoAppAppearanceSettings
        ''' <summary>The host runs in English.</summary>
        Public m_language_identifier As UInteger = 1033UI
        Public m_feedback_color As New OnColor(System.Drawing.Color.Black)
        Public m_default_layer_color As New OnColor(System.Drawing.Color.Black)
    End Class

    Public Class MRhinoAppSettings
        Private ReadOnly m_appearance As New IRhinoAppAppearanceSettings()

        Public Function AppearanceSettings() As IRhinoAppAppearanceSettings
            Return m_appearance
        End Function
    End Class

    ''' <summary>
    ''' The application. The host program hands in its main window, its command line reader and its
    ''' script runner through the shared properties; without a host, prompts read the console.
    ''' </summary>
    Public Class MRhinoApp
        Private Shared ReadOnly s_lock As New Object()
        Private Shared s_atLineStart As Boolean = True

        ''' <summary>The host's main window.</summary>
        Public Shared Property MainWindowOwner As IWin32Window
        ''' <summary>Runs a command line in the host.</summary>
        Public Shared Property ScriptRunner As Func(Of String, Boolean)
        ''' <summary>Reads the next line the user types; Nothing at the end of the input.</summary>
        Public Shared Property LineReader As Func(Of String) = Function() Console.ReadLine()
        ''' <summary>Writes text to the command history.</summary>
        Public Shared Property Writer As Action(Of String) = Sub(s) Console.Out.Write(s)

        Private ReadOnly m_settings As New MRhinoAppSettings()
        Private m_doc As New MRhinoDoc()
        Private ReadOnly m_view As New MRhinoView()

        Public Sub Print(text As String)
            If String.IsNullOrEmpty(text) Then Return
            Write(text)
        End Sub

        Friend Shared Sub Write(text As String)
            SyncLock s_lock
                Writer.Invoke(text)
                s_atLineStart = text.EndsWith(vbLf)
            End SyncLock
        End Sub

        ''' <summary>Starts a new line unless the command history already stands at one.</summary>
        Public Shared Sub EnsureNewLine()
            SyncLock s_lock
                If Not s_atLineStart Then
                    Writer.Invoke(vbLf)
                    s_atLineStart = True
                End If
            End SyncLock
        End Sub

        ''' <summary>Tells the command history that the user's Enter started a new line.</summary>
        Public Shared Sub LineEntered()
            SyncLock s_lock
                s_atLineStart = True
            End SyncLock
        End Sub

        ''' <summary>Shows a prompt and reads the answer line; Nothing when the input has ended.</summary>
        Public Shared Function Prompt(text As String) As String
            EnsureNewLine()
            Write(text & ": ")
            Dim line As String = LineReader.Invoke()
            SyncLock s_lock
                s_atLineStart = True
            End SyncLock
            Return line
        End Function

        Public Function RunScript(script As String, Optional echoMode As Integer = 1) As Boolean
            If ScriptRunner Is Nothing Then Return False
            Return ScriptRunner(script)
        End Function

        Public Function ActiveDoc() As MRhinoDoc
            Return m_doc
        End Function
        Public Sub SetActiveDoc(doc As MRhinoDoc)
            If doc IsNot Nothing Then m_doc = doc
        End Sub

        Public Function ActiveView() As MRhinoView
            Return m_view
        End Function

        Public Function MainWnd() As IWin32Window
            Return MainWindowOwner
        End Function

        Public Function AppSettings() As MRhinoAppSettings
            Return m_settings
        End Function
    End Class

    Public Class MRhinoViewport
        Private m_vp As New OnViewport()

        Public Function VP() As OnViewport
            Return m_vp
        End Function
        Public Function SetVP(vp As OnViewport, bMaintainFrustum As Boolean) As Boolean
            m_vp = New OnViewport(vp)
            Return True
        End Function
    End Class

    ''' <summary>The one view: a top view of the active document.</summary>
    Public Class MRhinoView
        Private ReadOnly m_viewport As New MRhinoViewport()
        Private ReadOnly m_pipeline As New MRhinoDisplayPipeline()

        Public Function ActiveViewport() As MRhinoViewport
            Return m_viewport
        End Function
        Public Function DisplayPipeline() As MRhinoDisplayPipeline
            Return m_pipeline
        End Function
        Public Sub Redraw()
        End Sub
    End Class

    Public Class MDisplayPipelineAttributes
        Public Sub New()
        End Sub
        Public Sub New(attributes As MDisplayPipelineAttributes)
        End Sub
    End Class

    Public Class MRhinoDisplayPipeline
        Public Function DisplayAttrs() As MDisplayPipelineAttributes
            Return New MDisplayPipelineAttributes()
        End Function

        Public Sub DrawDot(point As IOn3dPoint, text As String)
        End Sub

        ''' <summary>
        ''' Draws the visible objects seen from the top, fitted to the picture, black on white; the
        ''' picture the host makes of its view.
        ''' </summary>
        Public Function DrawToDC(g As Graphics, width As Integer, height As Integer, attributes As MDisplayPipelineAttributes) As Boolean
            If g Is Nothing OrElse width <= 0 OrElse height <= 0 Then Return False
            g.Clear(Color.White)
            Dim objects As New List(Of MRhinoObject)
            Dim box As New OnBoundingBox()
            For Each o As MRhinoObject In RhUtil.RhinoApp().ActiveDoc().Objects()
                If Not o.IsVisible() Then Continue For
                objects.Add(o)
                box.Union(o.BoundingBox())
            Next
            If Not box.IsValid() Then Return True
            Dim w As Double = Math.Max(box.m_max.x - box.m_min.x, 1.0E-06), h As Double = Math.Max(box.m_max.y - box.m_min.y, 1.0E-06)
            Dim s As Double = 0.9 * Math.Min(width / w, height / h)
            Dim ox As Double = (width - s * w) / 2, oy As Double = (height - s * h) / 2
            Dim map As Func(Of IOn3dPoint, PointF) = Function(p) New PointF(CSng(ox + s * (p.x - box.m_min.x)), CSng(height - oy - s * (p.y - box.m_min.y)))
            Using pen As New Pen(Color.Black)
                For Each o As MRhinoObject In objects
                    Dim geometry As IOnGeometry = o.Geometry()
                    If TypeOf geometry Is IOnCurve Then
                        Dim pts As List(Of On3dPoint) = CType(geometry, IOnCurve).TessellationPoints()
                        If pts.Count >= 2 Then g.DrawLines(pen, pts.Select(Function(p) map(p)).ToArray())
                    ElseIf TypeOf geometry Is IOnBrep Then
                        For Each f As OnBrepFace In CType(geometry, IOnBrep).m_F
                            If f.m_loop.Count >= 2 Then g.DrawPolygon(pen, f.m_loop.Select(Function(p) map(p)).ToArray())
                        Next
                    ElseIf TypeOf geometry Is OnMesh Then
                        Dim mesh As OnMesh = CType(geometry, OnMesh)
                        For Each f As Integer() In mesh.m_F
                            g.DrawPolygon(pen, f.Select(Function(i) map(mesh.m_V(i))).ToArray())
                        Next
                    ElseIf TypeOf geometry Is OnTextDot Then
                        Dim dot As OnTextDot = CType(geometry, OnTextDot)
                        Dim p As PointF = map(dot.Point())
                        Using f As New Font(FontFamily.GenericSansSerif, 8)
                            g.DrawString(dot.TextString(), f, Brushes.Black, p)
                        End Using
                    End If
                Next
            End Using
            Return True
        End Function
    End Class

    Public Class MSupportChannels
        Public Const SC_CALCBOUNDINGBOX As UInteger = &H1UI
        Public Const SC_CALCCLIPPINGPLANES As UInteger = &H2UI
        Public Const SC_INITFRAMEBUFFER As UInteger = &H4UI
        Public Const SC_SETUPFRUSTUM As UInteger = &H8UI
        Public Const SC_SETUPLIGHTING As UInteger = &H10UI
        Public Const SC_DRAWBACKGROUND As UInteger = &H20UI
        Public Const SC_PREOBJECTDRAW As UInteger = &H40UI
        Public Const SC_DRAWOBJECT As UInteger = &H80UI
        Public Const SC_POSTOBJECTDRAW As UInteger = &H100UI
        Public Const SC_PREDRAWOBJECTS As UInteger = &H200UI
        Public Const SC_POSTDRAWOBJECTS As UInteger = &H400UI
        Public Const SC_DRAWFOREGROUND As UInteger = &H800UI
        Public Const SC_DRAWOVERLAY As UInteger = &H1000UI

        Private ReadOnly m_channels As UInteger

        Public Sub New(channels As UInteger)
            m_channels = channels
        End Sub
        Public Function Channels() As UInteger
            Return m_channels
        End Function
    End Class

    ''' <summary>A display conduit; the host has no display, so it is never called.</summary>
    Public MustInherit Class MRhinoDisplayConduit
        Private ReadOnly m_channels As MSupportChannels
        Private m_enabled As Boolean

        Protected Sub New(channels As MSupportChannels, Optional bEnable As Boolean = True)
            m_channels = channels
            m_enabled = bEnable
        End Sub

        Public Overridable Function ExecConduit(ByRef dp As MRhinoDisplayPipeline, current_channel As UInteger, ByRef termination_flag As Boolean) As Boolean
            Return True
        End Function

        Public Sub Enable()
            m_enabled = True
        End Sub
        Public Sub Disable()
            m_enabled = False
        End Sub
        Public Function IsEnabled() As Boolean
            Return m_enabled
        End Function
    End Class

    ''' <summary>The old SDK's free functions.</summary>
    Public NotInheritable Class RhUtil
        Private Sub New()
        End Sub

        Private Shared s_app As MRhinoApp

        Public Shared Function RhinoApp() As MRhinoApp
            If s_app Is Nothing Then s_app = New MRhinoApp()
            Return s_app
        End Function

        ''' <summary>The host runs in English: text comes back unchanged.</summary>
        Public Shared Function LOC(text As String) As String
            Return text
        End Function
        Public Shared Function RhinoGetLocalizeString(text As String) As String
            Return text
        End Function

        Public Shared Function RhinoActiveCPlane() As OnPlane
            Dim p As New OnPlane()
            RhinoApp().ActiveDoc().ActiveConstructionPlane(p)
            Return p
        End Function

        Public Shared Function RhinoDollyExtentsSelected(view As MRhinoView, Optional bAllVisibleObjects As Boolean = True) As Boolean
            Return view IsNot Nothing
        End Function

        ''' <summary>The bounding box of the objects, grown into box when asked.</summary>
        Public Shared Function RhinoGetTightBoundingBox(objects() As IRhinoObject, box As OnBoundingBox, Optional bGrowBox As Boolean = False, Optional plane As OnPlane = Nothing) As Boolean
            If objects Is Nothing OrElse box Is Nothing Then Return False
            Dim b As New OnBoundingBox()
            For Each o As IRhinoObject In objects
                If o IsNot Nothing Then b.Union(o.BoundingBox())
            Next
            If bGrowBox Then b.Union(box)
            If Not b.IsValid() Then Return False
            box.m_min = b.m_min : box.m_max = b.m_max
            Return True
        End Function

        ''' <summary>
        ''' A polyline through the curve: the same points for a polyline, and for curved spans enough
        ''' points that no chord strays from the curve by more than the tolerance (0.01 when none).
        ''' </summary>
        Public Shared Function RhinoConvertCurveToPolyline(curve As IOnCurve, mainSegmentCount As Integer, subSegmentCount As Integer, maxAngleRadians As Double, maxChordLengthRatio As Double, maxAspectRatio As Double, tolerance As Double, minEdgeLength As Double, maxEdgeLength As Double, ByRef polylineCurve As OnPolylineCurve, Optional bKeepStartPoint As Boolean = True) As Boolean
            If curve Is Nothing OrElse Not curve.IsValid() Then Return False
            Dim pts As New List(Of On3dPoint)
            If curve.m_deg = 1 Then
                pts.AddRange(curve.m_cvs)
            Else
                Dim tol As Double = If(tolerance > 0, tolerance, 0.01)
                Dim n As Integer = curve.SpanCount()
                pts.Add(New On3dPoint(curve.m_cvs(0)))
                For i As Integer = 0 To n - 1
                    Flatten(curve.m_cvs.GetRange(3 * i, 4).ToArray(), tol, pts, 0)
                Next
            End If
            Dim result As New OnPolylineCurve(pts)
            result.CopyUserStrings(curve)
            polylineCurve = result
            Return True
        End Function

        Private Shared Sub Flatten(p() As On3dPoint, tolerance As Double, output As List(Of On3dPoint), depth As Integer)
            Dim chord As New OnLine(p(0), p(3))
            Dim flat As Boolean = True
            For j As Integer = 1 To 2
                Dim s As Double = Geometry.ClosestOnSegment(p(0), p(3), p(j))
                If chord.PointAt(s).DistanceTo(p(j)) > tolerance Then flat = False
            Next
            If flat OrElse depth > 12 Then
                output.Add(New On3dPoint(p(3)))
                Return
            End If
            Dim m = Function(a As On3dPoint, b As On3dPoint) New On3dPoint(0.5 * (a.x + b.x), 0.5 * (a.y + b.y), 0.5 * (a.z + b.z))
            Dim p01 = m(p(0), p(1)), p12 = m(p(1), p(2)), p23 = m(p(2), p(3))
            Dim p012 = m(p01, p12), p123 = m(p12, p23), mid = m(p012, p123)
            Flatten({p(0), p01, p012, mid}, tolerance, output, depth + 1)
            Flatten({mid, p123, p23, p(3)}, tolerance, output, depth + 1)
        End Sub

        Private Shared Function ClosedPolygon(curve As IOnCurve, ByRef plane As OnPlane) As List(Of On3dPoint)
            If curve Is Nothing OrElse Not curve.IsClosed() Then Return Nothing
            Dim fit As New OnPlane()
            curve.IsPlanar(fit, 0.001)
            If plane Is Nothing Then plane = fit
            Dim pts As List(Of On3dPoint) = curve.TessellationPoints()
            pts.RemoveAt(pts.Count - 1)
            Return pts
        End Function

        ''' <summary>0 outside, 1 inside, 2 on the curve; -1 when the curve is not closed.</summary>
        Public Shared Function RhinoPointInPlanarClosedCurve(point As IOn3dPoint, curve As IOnCurve, Optional plane As OnPlane = Nothing, Optional tolerance As Double = 0) As Integer
            If point Is Nothing Then Return -1
            Dim pts As List(Of On3dPoint) = ClosedPolygon(curve, plane)
            If pts Is Nothing Then Return -1
            Return Geometry.PointInPolygon(point, pts, plane, Math.Max(tolerance, 1.0E-09))
        End Function

        ''' <summary>0 apart, 1 crossing, 2 curveA inside curveB, 3 curveB inside curveA; -1 on error.</summary>
        Public Shared Function RhinoPlanarClosedCurveContainmentTest(curveA As IOnCurve, curveB As IOnCurve, Optional plane As OnPlane = Nothing, Optional tolerance As Double = 0) As Integer
            Dim pa As List(Of On3dPoint) = ClosedPolygon(curveA, plane)
            Dim pb As List(Of On3dPoint) = ClosedPolygon(curveB, plane)
            If pa Is Nothing OrElse pb Is Nothing Then Return -1
            Dim tol As Double = Math.Max(tolerance, 1.0E-09)
            If curveA.IntersectCurve(curveB, New ArrayOnX_EVENT(), tol) > 0 Then Return 1
            If Geometry.PointInPolygon(pb(0), pa, plane, tol) = 1 Then Return 3
            If Geometry.PointInPolygon(pa(0), pb, plane, tol) = 1 Then Return 2
            Return 0
        End Function

        ''' <summary>True when two planar curves touch or cross.</summary>
        Public Shared Function RhinoPlanarCurveCollisionTest(curveA As IOnCurve, curveB As IOnCurve, Optional plane As OnPlane = Nothing, Optional tolerance As Double = 0) As Boolean
            If curveA Is Nothing OrElse curveB Is Nothing Then Return False
            Return curveA.IntersectCurve(curveB, New ArrayOnX_EVENT(), Math.Max(tolerance, 0.001)) > 0
        End Function

        ''' <summary>
        ''' Offsets a planar polyline by a distance towards the side of directionPoint (for a closed one:
        ''' inwards when the point is inside). Corners: 2 and 3 round, 4 chamfered, others sharp. Curved
        ''' curves and inward offsets that turn the outline over fail (0). Returns the number of curves made.
        ''' </summary>
        Public Shared Function RhinoOffsetCurve(curve As IOnCurve, distance As Double, directionPoint As IOn3dPoint, normal As On3dVector, cornerStyle As Integer, tolerance As Double, ByRef output() As OnCurve) As Integer
            output = Nothing
            If curve Is Nothing OrElse directionPoint Is Nothing OrElse distance <= 0 Then Return 0
            Dim poly As New On3dPointArray()
            If curve.IsPolyline(poly) < 2 Then Return 0
            Dim n As New On3dVector(normal)
            If Not n.Unitize() Then
                Dim fit As New OnPlane()
                If Not curve.IsPlanar(fit, 0.001) Then Return 0
                n = fit.zaxis
            End If
            Dim plane As New OnPlane(poly(0), n)
            If Not curve.IsInPlane(plane, Math.Max(tolerance, 0.001)) Then Return 0
            Dim closed As Boolean = curve.IsClosed()
            Dim pts As New List(Of On3dPoint)
            For Each p As On3dPoint In poly
                Dim q As On3dPoint = plane.ToLocal(p)
                pts.Add(New On3dPoint(q.x, q.y, 0))
            Next
            If closed Then pts.RemoveAt(pts.Count - 1)
            ' Drop repeated points.
            For i As Integer = pts.Count - 1 To 1 Step -1
                If pts(i).DistanceTo(pts(i - 1)) <= 1.0E-12 Then pts.RemoveAt(i)
            Next
            If pts.Count < If(closed, 3, 2) Then Return 0
            Dim dp As On3dPoint = plane.ToLocal(directionPoint)
            ' side = +1 offsets to the left of the direction of travel, -1 to the right.
            Dim side As Double
            If closed Then
                Dim area As Double = 0
                For i As Integer = 0 To pts.Count - 1
                    Dim a As On3dPoint = pts(i), b As On3dPoint = pts((i + 1) Mod pts.Count)
                    area += a.x * b.y - b.x * a.y
                Next
                Dim inside As Boolean = Geometry.PointInPolygon(New On3dPoint(dp.x, dp.y, 0), pts, New OnPlane(), 1.0E-12) = 1
                side = If((area > 0) = inside, 1.0, -1.0)
            Else
                Dim d As On3dVector = pts(1) - pts(0)
                side = If(d.x * (dp.y - pts(0).y) - d.y * (dp.x - pts(0).x) >= 0, 1.0, -1.0)
            End If
            Dim count As Integer = pts.Count
            Dim edges As Integer = If(closed, count, count - 1)
            Dim shifted As New List(Of On3dPoint())
            For i As Integer = 0 To edges - 1
                Dim a As On3dPoint = pts(i), b As On3dPoint = pts((i + 1) Mod count)
                Dim d As On3dVector = b - a
                d.Unitize()
                Dim left As New On3dVector(-d.y, d.x, 0)
                Dim v As On3dVector = left * (side * distance)
                shifted.Add({a + v, b + v})
            Next
            Dim result As New List(Of On3dPoint)
            For i As Integer = 0 To count - 1
                Dim inEdge As Integer = If(closed, (i - 1 + edges) Mod edges, i - 1)
                Dim outEdge As Integer = If(i < edges, i, -1)
                If inEdge < 0 Then
                    result.Add(shifted(outEdge)(0)) : Continue For
                End If
                If outEdge < 0 Then
                    result.Add(shifted(inEdge)(1)) : Continue For
                End If
                Dim e1() As On3dPoint = shifted(inEdge), e2() As On3dPoint = shifted(outEdge)
                Dim d1 As On3dVector = e1(1) - e1(0), d2 As On3dVector = e2(1) - e2(0)
                Dim cross As Double = d1.x * d2.y - d1.y * d2.x
                Dim turnsAway As Boolean = cross * side < 0
                If Math.Abs(cross) <= 1.0E-12 * d1.Length() * d2.Length() Then
                    result.Add(e1(1))
                ElseIf turnsAway AndAlso (cornerStyle = 2 OrElse cornerStyle = 3) Then
                    Dim c As On3dPoint = pts(i)
                    Dim a0 As Double = Math.Atan2(e1(1).y - c.y, e1(1).x - c.x)
                    Dim a1 As Double = Math.Atan2(e2(0).y - c.y, e2(0).x - c.x)
                    Dim sweep As Double = a1 - a0
                    While sweep > Math.PI
                        sweep -= 2 * Math.PI
                    End While
                    While sweep < -Math.PI
                        sweep += 2 * Math.PI
                    End While
                    Dim steps As Integer = Math.Max(2, CInt(Math.Ceiling(Math.Abs(sweep) / (Math.PI / 16))))
                    For s As Integer = 0 To steps
                        Dim ang As Double = a0 + sweep * s / steps
                        result.Add(New On3dPoint(c.x + distance * Math.Cos(ang), c.y + distance * Math.Sin(ang), 0))
                    Next
                ElseIf turnsAway AndAlso cornerStyle = 4 Then
                    result.Add(e1(1)) : result.Add(e2(0))
                Else
                    Dim t As Double = ((e2(0).x - e1(0).x) * d2.y - (e2(0).y - e1(0).y) * d2.x) / cross
                    result.Add(e1(0) + d1 * t)
                End If
            Next
            ' An inward offset too large for the outline turns some edges over: that is a failure.
            If closed Then
                Dim area0 As Double = 0, area1 As Double = 0
                For i As Integer = 0 To pts.Count - 1
                    area0 += pts(i).x * pts((i + 1) Mod pts.Count).y - pts((i + 1) Mod pts.Count).x * pts(i).y
                Next
                For i As Integer = 0 To result.Count - 1
                    area1 += result(i).x * result((i + 1) Mod result.Count).y - result((i + 1) Mod result.Count).x * result(i).y
                Next
                If area0 * area1 <= 0 Then Return 0
            End If
            For i As Integer = 0 To edges - 1
                Dim o() As On3dPoint = shifted(i)
                Dim d As On3dVector = pts((i + 1) Mod count) - pts(i)
                If cornerStyle <> 2 AndAlso cornerStyle <> 3 AndAlso cornerStyle <> 4 Then
                    Dim a As On3dPoint = result(i), b As On3dPoint = result((i + 1) Mod result.Count)
                    If OnUtil.ON_DotProduct(b - a, d) < 0 Then Return 0
                End If
            Next
            If closed Then result.Add(New On3dPoint(result(0)))
            Dim world As New List(Of On3dPoint)
            For Each p As On3dPoint In result
                world.Add(plane.PointAt(p.x, p.y))
            Next
            If closed Then world(world.Count - 1) = New On3dPoint(world(0))
            output = New OnCurve() {New OnPolylineCurve(world)}
            Return 1
        End Function

        ''' <summary>Joins curves whose ends meet within the tolerance; True when any curve comes out.</summary>
        Public Shared Function RhinoMergeCurves(curves() As IOnCurve, ByRef output() As OnCurve, Optional tolerance As Double = 0.001) As Boolean
            If curves Is Nothing Then Return False
            Dim tol As Double = Math.Max(tolerance, 1.0E-09)
            Dim pieces As New List(Of OnCurve)
            For Each c As IOnCurve In curves
                If c IsNot Nothing AndAlso c.IsValid() Then pieces.Add(c.DuplicateCurve())
            Next
            Dim result As New List(Of OnCurve)
            While pieces.Count > 0
                Dim current As OnCurve = pieces(0)
                pieces.RemoveAt(0)
                Dim grown As Boolean = True
                While grown AndAlso Not current.IsClosed()
                    grown = False
                    For i As Integer = 0 To pieces.Count - 1
                        Dim p As OnCurve = pieces(i)
                        Dim joined As OnCurve = Nothing
                        If current.PointAtEnd().DistanceTo(p.PointAtStart()) <= tol Then
                            joined = Append(current, p)
                        ElseIf current.PointAtEnd().DistanceTo(p.PointAtEnd()) <= tol Then
                            p.Reverse() : joined = Append(current, p)
                        ElseIf current.PointAtStart().DistanceTo(p.PointAtEnd()) <= tol Then
                            joined = Append(p, current)
                        ElseIf current.PointAtStart().DistanceTo(p.PointAtStart()) <= tol Then
                            p.Reverse() : joined = Append(p, current)
                        End If
                        If joined IsNot Nothing Then
                            current = joined
                            pieces.RemoveAt(i)
                            grown = True
                            Exit For
                        End If
                    Next
                End While
                result.Add(current)
            End While
            output = result.ToArray()
            Return output.Length > 0
        End Function

        Private Shared Function Append(a As OnCurve, b As OnCurve) As OnCurve
            Dim cubic As Boolean = a.m_deg = 3 OrElse b.m_deg = 3
            Dim ca As List(Of On3dPoint) = If(cubic, a.CubicData(), New List(Of On3dPoint)(a.m_cvs))
            Dim cb As List(Of On3dPoint) = If(cubic, b.CubicData(), New List(Of On3dPoint)(b.m_cvs))
            Dim ka As List(Of Double) = a.Kt(), kb As List(Of Double) = b.Kt()
            Dim cv As New List(Of On3dPoint)(ca)
            For j As Integer = 1 To cb.Count - 1
                cv.Add(cb(j))
            Next
            Dim kt As New List(Of Double)(ka)
            Dim shift As Double = ka(ka.Count - 1) - kb(0)
            For j As Integer = 1 To kb.Count - 1
                kt.Add(kb(j) + shift)
            Next
            Dim r As OnCurve
            If cubic Then r = New OnNurbsCurve() Else r = New OnPolylineCurve()
            r.SetData(If(cubic, 3, 1), cv, kt)
            r.CopyUserStrings(a)
            If r.m_cvs(0).DistanceTo(r.m_cvs(r.m_cvs.Count - 1)) <= 0.001 AndAlso r.m_cvs.Count >= 4 Then
                r.m_cvs(r.m_cvs.Count - 1) = New On3dPoint(r.m_cvs(0))
            End If
            Return r
        End Function
    End Class
End Namespace
