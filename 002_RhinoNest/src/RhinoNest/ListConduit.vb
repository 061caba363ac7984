' Previews a list of ListObject entries in the Rhino viewport as a display conduit. In the
' bounding-box channel it grows the scene box to cover one entry or every entry. In the post-draw
' channel it draws a footprint rectangle and a plane marker, or only markers, for those entries.
' Callers pass data in through setObjects and SetIndex, and ExecConduit reads both fields again on
' every redraw, so changes show at the next redraw. A second pass draws each entry's dot,
' annotation and text curves when the entry has both mObjectes and ListXform set.
Imports System.Drawing
Imports RhinoNest.ListDlg
Imports RMA.Rhino
Imports RMA.OpenNURBS

Namespace RhinoNest
Public Class ListConduit
    Inherits MRhinoDisplayConduit
    ''' <summary>
    ''' Only the bounding-box and post-draw channels are requested, so ExecConduit is called for
    ''' those two and only tests for them.
    ''' </summary>
    Public Sub New()
        MyBase.New(New MSupportChannels(MSupportChannels.SC_CALCBOUNDINGBOX Or MSupportChannels.SC_POSTDRAWOBJECTS), False)

        ' Ambient, diffuse and specular all get the same orange, so the shaded marker looks one
        ' even colour. Dividing each byte by 255.0 gives the 0 to 1 fraction SetFractionalRGB
        ' expects; Orange is (255,165,0), which gives (1.0, about 0.647, 0.0).
        m_material.m_FrontMaterial.m_ambient.SetFractionalRGB(
         System.Drawing.Color.Orange.R / 255.0,
         System.Drawing.Color.Orange.G / 255.0,
         System.Drawing.Color.Orange.B / 255.0
        )

        m_material.m_FrontMaterial.m_diffuse.SetFractionalRGB(
         System.Drawing.Color.Orange.R / 255.0,
         System.Drawing.Color.Orange.G / 255.0,
         System.Drawing.Color.Orange.B / 255.0
        )

        m_material.m_FrontMaterial.m_specular.SetFractionalRGB(
         System.Drawing.Color.Orange.R / 255.0,
         System.Drawing.Color.Orange.G / 255.0,
         System.Drawing.Color.Orange.B / 255.0
        )
    End Sub
    ''' <summary>
    ''' Shading material for the cone and cylinder that drawbasePlane draws.
    ''' </summary>
    Private m_material As New MDisplayPipelineMaterial()
    ''' <summary>
    ''' Any negative value means all entries; zero or more picks a single entry by position. It is
    ''' Public, so callers can set it directly or through SetIndex.
    ''' </summary>
    Public m_OneByOneIndex As Integer = 0
    ''' <summary>
    ''' Holds the caller's array itself and not a copy. While it is Nothing, ExecConduit draws
    ''' nothing and adds nothing to the bounding box.
    ''' </summary>
    Private m_ListObjects() As ListObject

    ''' <summary>
    ''' Blue is used for footprint rectangles on a base plane. Red is used for the plain world box
    ''' of a curve that has no base plane.
    ''' </summary>
    Private m_blue_ColorRef As OnColor = New OnColor(Color.Blue)
    Private m_red_ColorRef As OnColor = New OnColor(Color.Red)

    Private m_brep As OnBrep

    ''' <summary>
    ''' Dispatches on current_channel and always returns True. With a non-negative index, the chosen
    ''' entry is used in both channels. With a negative index, every entry is added to the box but
    ''' only plane markers are drawn.
    ''' </summary>
    Public Overrides Function ExecConduit(ByRef dp As MRhinoDisplayPipeline, ByVal current_channel As UInteger, ByRef termination_flag As Boolean) As Boolean
        Dim i As Integer
        Dim o As Integer
        Dim listXfomr As ListObject
        If m_ListObjects IsNot Nothing Then
            ' Adding the preview geometry to the channel's box lets the view's clipping range
            ' include objects that lie outside the document's own extents.
            If current_channel = MSupportChannels.SC_CALCBOUNDINGBOX Then
                If m_OneByOneIndex > -1 Then
                    ' Curve, surface and brep entries must have that member set. Instance and
                    ' group entries may carry a curve, a brep or both, so each of those is checked
                    ' for Nothing first.
                    Select Case m_ListObjects(m_OneByOneIndex).type
                        Case ListObjectType.curveObject
                            m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(m_OneByOneIndex).curve.BoundingBox())
                        Case ListObjectType.surfaceObject
                            m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(m_OneByOneIndex).surface.BoundingBox())
                        Case ListObjectType.brepObject
                            m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(m_OneByOneIndex).brep.BoundingBox())
                        Case ListObjectType.instanceObject
                            If m_ListObjects(m_OneByOneIndex).curve IsNot Nothing Then
                                m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(m_OneByOneIndex).curve.BoundingBox())
                            End If
                            If m_ListObjects(m_OneByOneIndex).brep IsNot Nothing Then
                                m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(m_OneByOneIndex).brep.BoundingBox())
                            End If
                        Case ListObjectType.groupObject
                            If m_ListObjects(m_OneByOneIndex).curve IsNot Nothing Then
                                m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(m_OneByOneIndex).curve.BoundingBox())
                            End If
                            If m_ListObjects(m_OneByOneIndex).brep IsNot Nothing Then
                                m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(m_OneByOneIndex).brep.BoundingBox())
                            End If

                    End Select
                Else
                    ' All-entries mode uses the same per-type rules for every element of the
                    ' array.
                    For i = 0 To (m_ListObjects.Length - 1)
                        Select Case m_ListObjects(i).type
                            Case ListObjectType.curveObject
                                m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(i).curve.BoundingBox())
                            Case ListObjectType.surfaceObject
                                m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(i).surface.BoundingBox())
                            Case ListObjectType.brepObject
                                m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(i).brep.BoundingBox())
                            Case ListObjectType.instanceObject
                                If m_ListObjects(i).curve IsNot Nothing Then
                                    m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(i).curve.BoundingBox())
                                End If
                                If m_ListObjects(i).brep IsNot Nothing Then
                                    m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(i).brep.BoundingBox())
                                End If
                            Case ListObjectType.groupObject
                                If m_ListObjects(i).curve IsNot Nothing Then
                                    m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(i).curve.BoundingBox())
                                End If
                                If m_ListObjects(i).brep IsNot Nothing Then
                                    m_pChannelAttrs.m_BoundingBox.Union(m_ListObjects(i).brep.BoundingBox())
                                End If

                        End Select
                    Next
                End If
            ElseIf current_channel = MSupportChannels.SC_POSTDRAWOBJECTS Then
                ' Single-entry mode draws the footprint outline first and then the plane marker
                ' for that entry.
                If m_OneByOneIndex > -1 Then
                    Select Case m_ListObjects(m_OneByOneIndex).type
                        Case ListObjectType.curveObject
                            draw_curveObject(dp, m_ListObjects(m_OneByOneIndex).curve, m_ListObjects(m_OneByOneIndex).pla, False)
                        Case ListObjectType.surfaceObject
                            ' The surface outline is built from the stored render mesh, so
                            ' renderMesh must be set for surface entries.
                            draw_surfaceObject(dp, m_ListObjects(m_OneByOneIndex).surface, m_ListObjects(m_OneByOneIndex).pla, m_ListObjects(m_OneByOneIndex).renderMesh, False)
                        Case ListObjectType.brepObject
                            draw_brepObject(dp, m_ListObjects(m_OneByOneIndex).brep, m_ListObjects(m_OneByOneIndex).pla, m_ListObjects(m_OneByOneIndex).indexFace, _
                                            m_ListObjects(m_OneByOneIndex).renderMesh, False)
                        Case ListObjectType.instanceObject
                            If m_ListObjects(m_OneByOneIndex).curve IsNot Nothing Then
                                draw_curveObject(dp, m_ListObjects(m_OneByOneIndex).curve, m_ListObjects(m_OneByOneIndex).pla, False)
                            End If
                            If m_ListObjects(m_OneByOneIndex).brep IsNot Nothing Then
                                draw_brepObject(dp, m_ListObjects(m_OneByOneIndex).brep, m_ListObjects(m_OneByOneIndex).pla, m_ListObjects(m_OneByOneIndex).indexFace, _
                                                m_ListObjects(m_OneByOneIndex).renderMesh, False)
                            End If
                        Case ListObjectType.groupObject
                            If m_ListObjects(m_OneByOneIndex).curve IsNot Nothing Then
                                draw_curveObject(dp, m_ListObjects(m_OneByOneIndex).curve, m_ListObjects(m_OneByOneIndex).pla, False)
                            End If
                            If m_ListObjects(m_OneByOneIndex).brep IsNot Nothing Then
                                draw_brepObject(dp, m_ListObjects(m_OneByOneIndex).brep, m_ListObjects(m_OneByOneIndex).pla, m_ListObjects(m_OneByOneIndex).indexFace, _
                                                m_ListObjects(m_OneByOneIndex).renderMesh, False)
                            End If

                    End Select
                    ' drawbasePlane returns at once when pla is Nothing, so entries without a
                    ' plane just get no marker.
                    drawbasePlane(dp, m_ListObjects(m_OneByOneIndex).pla, False)
                Else
                    ' Only plane markers are drawn in this mode; no footprint outlines appear when
                    ' the index is negative.
                    For o = 0 To (m_ListObjects.Length - 1)
                        drawbasePlane(dp, m_ListObjects(o).pla, False)
                    Next
                End If

            End If
        End If

        ' This pass ignores m_OneByOneIndex and visits every entry during post-draw.
        If m_ListObjects IsNot Nothing Then
            If current_channel <> MSupportChannels.SC_CALCBOUNDINGBOX Then
                If current_channel = MSupportChannels.SC_POSTDRAWOBJECTS Then
                    For Each listXfomr In m_ListObjects
                        ' An entry's dot, annotation and text curves are drawn only when both
                        ' mObjectes and ListXform are non-null.
                        If listXfomr.mObjectes IsNot Nothing Then
                            If listXfomr.ListXform IsNot Nothing Then
                                If listXfomr.dotOriginal IsNot Nothing Then
                                    dp.DrawDot(listXfomr.dotOriginal.m_point, listXfomr.dotOriginal.m_text)
                                End If
                                If listXfomr.anotOriginal IsNot Nothing Then
                                    dp.DrawObject(listXfomr.anotOriginal)
                                End If
                                If listXfomr.textCurveOriginal IsNot Nothing Then
                                    ' DrawObject needs a Rhino object, so each text curve is
                                    ' wrapped in a temporary curve object. The wrapper gets a
                                    ' duplicate, not the entry's own curve.
                                    For Each oncrev As OnCurve In listXfomr.textCurveOriginal
                                        Dim rhunCurObj As MRhinoCurveObject = New MRhinoCurveObject()
                                        rhunCurObj.SetCurve(oncrev.Duplicate())
                                        dp.DrawObject(rhunCurObj)
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Draws a marker for plane: a dot at its origin, then an orange cone and a thinner cylinder
    ''' stacked along the plane normal. Their sizes scale with the current view.
    ''' </summary>
    Private Sub drawbasePlane(ByRef dp As MRhinoDisplayPipeline, ByVal plane As OnPlane, ByVal drawFace As Boolean)
        If plane Is Nothing Then Return
        Dim attrs As MRhinoObjectAttributes
        Dim circle1 As OnCircle
        Dim color As OnColor
        Dim coneBrep As OnCone
        Dim cylinderBrep As OnCylinder
        Dim din1 As Double
        Dim din2 As Double
        Dim line_crv As OnLineCurve
        Dim line_rhno_crv_obj As MRhinoCurveObject
        Dim nurbsSurface1 As OnNurbsSurface
        Dim nurbsSurface2 As OnNurbsSurface
        Dim radius As Double
        Dim westPoint As On3dPoint = New On3dPoint()
        Dim eastPoint As On3dPoint = New On3dPoint()
        Dim onBoxtight As Boolean = dp.VP().GetBoundingBox(westPoint, eastPoint)
        radius = Math.Abs(westPoint.DistanceTo(eastPoint))
        din1 = (radius / 200.0)
        Dim boundboxView As New OnBoundingBox()
        ' din2 is one fiftieth of the view box diagonal, so the marker stays about the same size
        ' on screen as the view zooms. For example, a diagonal of 500 gives din2 = 10.
        Dim viewBoxTight As Boolean = dp.VP().GetBoundingBox(boundboxView)
        din2 = (boundboxView.Diagonal().Length() / 50)

        dp.DrawDot(plane.origin)
        line_crv = New OnLineCurve(New On3dPoint(0, 0, 0), New On3dPoint(0, 0, din2))
        Dim onXfrom As New OnXform()
        Dim planCha As Boolean = onXfrom.ChangeBasis(plane, OnPlane.World_xy)

        Dim tran As Boolean = line_crv.Transform(onXfrom)
        line_rhno_crv_obj = New MRhinoCurveObject()
        line_rhno_crv_obj.SetCurve(line_crv)
        attrs = New MRhinoObjectAttributes(line_rhno_crv_obj.Attributes())
        color = attrs.m_color
        color.SetRGB(255, 0, 0)
        attrs.m_color = color
        attrs.SetColorSource(IOn.object_color_source.color_from_object)


        ' With din2 = 10, the cone gets 2 (din2/5) and 1.25 (din2/8) as its first two size values,
        ' measured in the plane's frame.
        coneBrep = New OnCone(plane, din2 / 5, din2 / 8)
        nurbsSurface1 = New OnNurbsSurface()
        coneBrep.GetNurbForm(nurbsSurface1)
        dp.DrawShadedBrep(nurbsSurface1.BrepForm(), m_material)
        ' A copy of plane is pushed din2/5 along the unit normal so the cylinder starts where the
        ' cone ends. With din2 = 10, it is moved 2 units.
        Dim plane2 As New OnPlane(plane)
        Dim vector As New On3dVector(plane.Normal())
        ' Unitizing makes the shift exactly din2/5 model units, whatever the length of the normal.
        Dim translate As Boolean = vector.Unitize()
        Dim translated As Boolean = plane2.Translate((vector * (din2 / 5)))
        ' The cylinder has radius din2/16 and height din2 - din2/5. With din2 = 10, that is radius
        ' 0.625 and height 8, so the marker spans din2 in total.
        circle1 = New OnCircle(plane2, din2 / 16)
        cylinderBrep = New OnCylinder(circle1, din2 - (din2 / 5))
        nurbsSurface2 = New OnNurbsSurface()
        Dim num5 As Integer = cylinderBrep.GetNurbForm(nurbsSurface2)
        dp.DrawShadedBrep(nurbsSurface2.BrepForm(), m_material)
    End Sub
    ''' <summary>
    ''' Outlines a curve entry. Without a base plane it draws the curve's tight world-axis box in
    ''' red. Otherwise it draws a blue rectangle that shows the curve's extent within basePlane.
    ''' </summary>
    Private Sub draw_curveObject( _
    ByRef dp As MRhinoDisplayPipeline, _
    ByVal curve As OnCurve, _
    ByVal basePlane As OnPlane, _
                    ByVal selected As Boolean)

        ' Transform changes the curve in place, so the duplicate is the one moved and the entry's
        ' stored curve keeps its position.
        Dim curveDupliaction As OnCurve = curve.DuplicateCurve()
        If basePlane Is Nothing Then
            Dim boundingBox As New OnBoundingBox()
            Dim boxTight As Boolean = curveDupliaction.GetTightBoundingBox(boundingBox)
            dp.DrawBox(boundingBox, CUInt(m_red_ColorRef), 2)
            Return
        End If

        Dim toWorldXform As New OnXform()
        ' Re-expresses the curve in basePlane's frame, so its tight box is measured along the
        ' plane's own axes and not the world axes.
        Dim planCha As Boolean = toWorldXform.ChangeBasis(OnPlane.World_xy, basePlane)
        Dim trans As Boolean = curveDupliaction.Transform(toWorldXform)
        Dim plBounds As New OnBoundingBox()
        Dim outerPlane As Boolean = curveDupliaction.GetTightBoundingBox(plBounds)
        Dim outArr As New On3dPointArray()

        ' Five corners with the first repeated give a closed rectangle. Setting z to 0 flattens it
        ' onto the plane. For example, a local box from (1,2,-3) to (5,4,7) becomes (5,4,0),
        ' (5,2,0), (1,2,0), (1,4,0), (5,4,0).
        outArr.Append(plBounds.Max().x, plBounds.Max().y, 0)
        outArr.Append(plBounds.Max().x, plBounds.Min().y, 0)
        outArr.Append(plBounds.Min().x, plBounds.Min().y, 0)
        outArr.Append(plBounds.Min().x, plBounds.Max().y, 0)
        outArr.Append(plBounds.Max().x, plBounds.Max().y, 0)
        Dim plLine As New OnPolyline(outArr)
        Dim bgXform_Plane As New OnXform()
        ' The opposite change of basis carries the flat rectangle from plane coordinates back onto
        ' basePlane in world space.
        Dim plane_cha As Boolean = bgXform_Plane.ChangeBasis(basePlane, OnPlane.World_xy)
        Dim planTrans As Boolean = plLine.Transform(bgXform_Plane)

        dp.DrawPolyline(plLine, CUInt(m_blue_ColorRef), 2)
    End Sub
    ''' <summary>
    ''' Outlines a brep entry from its render mesh, not from the brep geometry. Here basePlane and
    ''' render_mesh must both be non-null, because neither is checked before use.
    ''' </summary>
    Private Sub draw_brepObject(ByRef dp As MRhinoDisplayPipeline, _
    ByVal platbrep As OnBrep, _
    ByVal basePlane As OnPlane, _
    ByVal indexFase As Integer, _
    ByVal render_mesh As OnMesh, _
                    ByVal selected As Boolean)
        Dim surface As IOnBrepFace

        Dim bgArrPoint As On3dPointArray
        Dim bgPolyline As OnPolyline

        Dim bgXform_Plane As New OnXform()
        surface = platbrep.m_F(indexFase)
        ' The mesh is duplicated so transforming it into plane coordinates leaves the stored
        ' render mesh where it is.
        Dim dupmesh As OnMesh = render_mesh.Duplicate()

        Dim plane_cha As Boolean = bgXform_Plane.ChangeBasis(OnPlane.World_xy, basePlane)
        Dim ontran As Boolean = dupmesh.Transform(bgXform_Plane)

        Dim boundingBox6 As New OnBoundingBox()
        Dim bgTight As Boolean = dupmesh.GetTightBoundingBox(boundingBox6)
        bgArrPoint = New On3dPointArray()

        ' This builds the same closed, flattened rectangle as for curves, taken from the mesh's
        ' tight box in the plane frame, and then maps it back onto basePlane.
        bgArrPoint.Append(boundingBox6.Max().x, boundingBox6.Max().y, 0)
        bgArrPoint.Append(boundingBox6.Max().x, boundingBox6.Min().y, 0)
        bgArrPoint.Append(boundingBox6.Min().x, boundingBox6.Min().y, 0)
        bgArrPoint.Append(boundingBox6.Min().x, boundingBox6.Max().y, 0)
        bgArrPoint.Append(boundingBox6.Max().x, boundingBox6.Max().y, 0)
        bgPolyline = New OnPolyline(bgArrPoint)
        Dim bgXform1 As New OnXform()
        Dim xform1 As Boolean = bgXform1.ChangeBasis(basePlane, OnPlane.World_xy)
        Dim tran As Boolean = bgPolyline.Transform(bgXform1)
        dp.DrawPolyline(bgPolyline, CUInt(m_blue_ColorRef), 2)

    End Sub
    ''' <summary>
    ''' Outlines a surface entry exactly as draw_brepObject does, from a duplicate of its render
    ''' mesh. It needs both basePlane and render_mesh to be non-null.
    ''' </summary>
    Private Sub draw_surfaceObject(ByRef dp As MRhinoDisplayPipeline, _
                    ByVal surface As OnSurface, _
                    ByVal basePlane As OnPlane, _
              ByVal render_mesh As OnMesh, _
                    ByVal selected As Boolean)

        Dim dupmesh As OnMesh = render_mesh.Duplicate()

        Dim bgXform_Plane As New OnXform()
        Dim plane_cha As Boolean = bgXform_Plane.ChangeBasis(OnPlane.World_xy, basePlane)
        Dim ontran As Boolean = dupmesh.Transform(bgXform_Plane)

        Dim boundingBox6 As New OnBoundingBox()
        Dim bgTight As Boolean = dupmesh.GetTightBoundingBox(boundingBox6)
        Dim bgArrPoint As New On3dPointArray()

        bgArrPoint.Append(boundingBox6.Max().x, boundingBox6.Max().y, 0)
        bgArrPoint.Append(boundingBox6.Max().x, boundingBox6.Min().y, 0)
        bgArrPoint.Append(boundingBox6.Min().x, boundingBox6.Min().y, 0)
        bgArrPoint.Append(boundingBox6.Min().x, boundingBox6.Max().y, 0)
        bgArrPoint.Append(boundingBox6.Max().x, boundingBox6.Max().y, 0)
        Dim bgPolyline As New OnPolyline(bgArrPoint)
        Dim bgXform1 As New OnXform()
        Dim xform1 As Boolean = bgXform1.ChangeBasis(basePlane, OnPlane.World_xy)
        bgPolyline.Transform(bgXform1)
        dp.DrawPolyline(bgPolyline, CUInt(m_blue_ColorRef), 2)
    End Sub
    ''' <summary>
    ''' Stores the array reference, so later changes to its elements appear at the next redraw.
    ''' Passing Nothing clears the list and makes both channels skip drawing.
    ''' </summary>
    Public Sub setObjects(ByVal objects() As ListObject)
        If objects IsNot Nothing Then
            If m_ListObjects IsNot Nothing Then
                m_ListObjects = Nothing
            End If
            m_ListObjects = objects
        Else
            m_ListObjects = Nothing
        End If

    End Sub
    ''' <summary>
    ''' The value is not range-checked. A non-negative index must be below the array length, because
    ''' ExecConduit indexes m_ListObjects with it directly. A negative index selects all entries.
    ''' </summary>
    Public Sub SetIndex(ByVal index As Integer)
        m_OneByOneIndex = index
    End Sub

    ''' <summary>
    ''' Keeps a reference to b, or clears the stored brep when b is Nothing.
    ''' </summary>
    Public Sub setBrepToIdentifyFace(ByVal b As OnBrep)
        If b IsNot Nothing Then
            If m_brep IsNot Nothing Then
                m_brep = Nothing
            End If
            m_brep = b
        Else
            m_brep = Nothing
        End If
    End Sub


End Class
End Namespace
