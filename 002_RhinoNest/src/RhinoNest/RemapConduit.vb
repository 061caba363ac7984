' A Rhino display conduit that previews remapping data held in an array of remapObject records.
' setObjects supplies the array and SetIndex picks the mode: an index above -1 previews one
' record, and -1 or lower previews them all. On the bounding-box channel, ExecConduit grows the
' view box so the preview is not clipped. On the post-draw channel it draws plane-aligned
' outlines, profile-plane arrow glyphs, transformed copies of scene objects, dots, annotations and
' text curves. Both channels read the same array, and nothing is drawn while it is Nothing.
Imports RMA.Rhino
Imports RMA.OpenNURBS
Namespace RhinoNest
Public Class RemapConduit
    Inherits MRhinoDisplayConduit

    ''' <summary>
    ''' Shared orange material used to shade the cone and cylinder of every profile-plane glyph;
    ''' Shadows hides any base member of the same name.
    ''' </summary>
    Private Shadows m_dp As MDisplayPipelineMaterial
    ''' <summary>
    ''' Selects the single record to preview; any value of -1 or lower switches to all-records mode,
    ''' and 0 is the starting value.
    ''' </summary>
    Public m_OneByOneIndex As Integer
    Public Sub New()
        ' The two channel flags are ORed together, and ExecConduit branches on exactly these two
        ' channels.
        MyBase.New(New MSupportChannels( _
            MSupportChannels.SC_CALCBOUNDINGBOX Or MSupportChannels.SC_POSTDRAWOBJECTS), False)
        m_dp = New MDisplayPipelineMaterial
        m_OneByOneIndex = 0

        Dim color_set As System.Drawing.Color = System.Drawing.Color.Orange
        ' Color channels of 0–255 are divided by 255 to give fractions; Orange (255,165,0) becomes
        ' 1.0, about 0.647 and 0.0, and the same values go to ambient, diffuse and specular.
        CType(m_dp.m_FrontMaterial, OnMaterial).m_ambient.SetFractionalRGB(CDbl(color_set.R) / 255.0, CDbl(color_set.G) / 255.0, CDbl(color_set.B) / 255.0)
        CType(m_dp.m_FrontMaterial, OnMaterial).m_diffuse.SetFractionalRGB(CDbl(color_set.R) / 255.0, CDbl(color_set.G) / 255.0, CDbl(color_set.B) / 255.0)
        CType(m_dp.m_FrontMaterial, OnMaterial).m_specular.SetFractionalRGB(CDbl(color_set.R) / 255.0, CDbl(color_set.G) / 255.0, CDbl(color_set.B) / 255.0)
    End Sub

#Region "test Brep Face for One by One"
    ''' <summary>
    ''' Records to preview, set by setObjects; while Nothing, ExecConduit draws nothing and adds
    ''' nothing to the bounding box.
    ''' </summary>
    Private mFromPlace As RemapDlg.remapObject()
    ''' <summary>
    ''' Blue is used for plane-aligned outlines, and red (below) for the world-axis box drawn when a
    ''' curve has no plane.
    ''' </summary>
    Private colorFaceOuter As New OnColor(System.Drawing.Color.Blue)
    Private colorFaceINNER As New OnColor(System.Drawing.Color.Red)

    ''' <summary>
    ''' Replaced or cleared only through setBrepToIdentifyFace.
    ''' </summary>
    Private mBrep4Test As OnBrep

    ''' <summary>
    ''' Runs three passes over mFromPlace for each channel: record geometry and glyphs, then
    ''' transformed object copies, then labels.
    ''' </summary>
    Public Overrides Function ExecConduit(ByRef dp As MRhinoDisplayPipeline, _
            ByVal current_channel As UInt32, ByRef termination_flag As Boolean) As Boolean


        ' First pass: the record's own geometry, or the geometry of all records in all-records
        ' mode.
        If Not mFromPlace Is Nothing Then
            If current_channel = MSupportChannels.SC_CALCBOUNDINGBOX Then
                ' Single mode reads mFromPlace(m_OneByOneIndex) without a range check, so the
                ' index must be a valid position in the array.
                If m_OneByOneIndex > -1 Then
                    Select Case mFromPlace(m_OneByOneIndex).type
                        Case RemapDlg.remapObjectType.curveObject
                            ' Union grows the conduit's box to include this geometry, so the view
                            ' does not clip it.
                            Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(m_OneByOneIndex).curve.BoundingBox())
                        Case RemapDlg.remapObjectType.surfaceObject
                            Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(m_OneByOneIndex).surface.BoundingBox())
                        Case RemapDlg.remapObjectType.brepObject
                            Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(m_OneByOneIndex).brep.BoundingBox())
                        ' Instance and group records may carry a curve, a brep or both, so each is
                        ' tested for Nothing; curve, surface and brep records are expected to
                        ' carry their member.
                        Case RemapDlg.remapObjectType.instanceObject
                            If Not mFromPlace(m_OneByOneIndex).curve Is Nothing Then
                                Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(m_OneByOneIndex).curve.BoundingBox())
                            End If
                            If Not mFromPlace(m_OneByOneIndex).brep Is Nothing Then
                                Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(m_OneByOneIndex).brep.BoundingBox())
                            End If
                        Case RemapDlg.remapObjectType.groupObject
                            If Not mFromPlace(m_OneByOneIndex).curve Is Nothing Then
                                Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(m_OneByOneIndex).curve.BoundingBox())
                            End If
                            If Not mFromPlace(m_OneByOneIndex).brep Is Nothing Then
                                Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(m_OneByOneIndex).brep.BoundingBox())
                            End If

                    End Select
                Else
                    ' All-records mode unions the geometry of every record, applying the same
                    ' per-type rules as single mode.
                    For i As Int32 = 0 To mFromPlace.Length - 1
                        Select Case mFromPlace(i).type
                            Case RemapDlg.remapObjectType.curveObject
                                Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(i).curve.BoundingBox())
                            Case RemapDlg.remapObjectType.surfaceObject
                                Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(i).surface.BoundingBox())
                            Case RemapDlg.remapObjectType.brepObject
                                Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(i).brep.BoundingBox())
                            Case RemapDlg.remapObjectType.instanceObject
                                If Not mFromPlace(i).curve Is Nothing Then
                                    Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(i).curve.BoundingBox())
                                End If
                                If Not mFromPlace(i).brep Is Nothing Then
                                    Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(i).brep.BoundingBox())
                                End If
                            Case RemapDlg.remapObjectType.groupObject
                                If Not mFromPlace(i).curve Is Nothing Then
                                    Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(i).curve.BoundingBox())
                                End If
                                If Not mFromPlace(i).brep Is Nothing Then
                                    Call m_pChannelAttrs.m_BoundingBox.Union(mFromPlace(i).brep.BoundingBox())
                                End If
                        End Select
                    Next
                End If
            ElseIf current_channel = MSupportChannels.SC_POSTDRAWOBJECTS Then
                ' Single mode draws the record's plane-aligned outline and then its plane glyph.
                If m_OneByOneIndex > -1 Then
                    Select Case mFromPlace(m_OneByOneIndex).type
                        Case RemapDlg.remapObjectType.curveObject
                            drawCurveWithProfilePlane(dp, mFromPlace(m_OneByOneIndex).curve, mFromPlace(m_OneByOneIndex).Plane, False)
                        Case RemapDlg.remapObjectType.surfaceObject
                            drawSurfaceWithProfilePlane(dp, mFromPlace(m_OneByOneIndex).surface, mFromPlace(m_OneByOneIndex).Plane, mFromPlace(m_OneByOneIndex).renderMesh, False)
                        Case RemapDlg.remapObjectType.brepObject
                            drawBrepWithProfilePlane(dp, mFromPlace(m_OneByOneIndex).brep, mFromPlace(m_OneByOneIndex).Plane, mFromPlace(m_OneByOneIndex).indexFace, mFromPlace(m_OneByOneIndex).renderMesh, False)
                        Case RemapDlg.remapObjectType.instanceObject
                            If Not mFromPlace(m_OneByOneIndex).curve Is Nothing Then
                                drawCurveWithProfilePlane(dp, mFromPlace(m_OneByOneIndex).curve, mFromPlace(m_OneByOneIndex).Plane, False)
                            End If
                            If Not mFromPlace(m_OneByOneIndex).brep Is Nothing Then
                                drawBrepWithProfilePlane(dp, mFromPlace(m_OneByOneIndex).brep, mFromPlace(m_OneByOneIndex).Plane, mFromPlace(m_OneByOneIndex).indexFace, mFromPlace(m_OneByOneIndex).renderMesh, False)
                            End If
                        Case RemapDlg.remapObjectType.groupObject
                            If Not mFromPlace(m_OneByOneIndex).curve Is Nothing Then
                                drawCurveWithProfilePlane(dp, mFromPlace(m_OneByOneIndex).curve, mFromPlace(m_OneByOneIndex).Plane, False)
                            End If
                            If Not mFromPlace(m_OneByOneIndex).brep Is Nothing Then
                                drawBrepWithProfilePlane(dp, mFromPlace(m_OneByOneIndex).brep, mFromPlace(m_OneByOneIndex).Plane, mFromPlace(m_OneByOneIndex).indexFace, mFromPlace(m_OneByOneIndex).renderMesh, False)
                            End If
                    End Select

                    ' The glyph is drawn for the selected record whatever its type;
                    ' drawProfilePlane returns early if Plane is Nothing.
                    drawProfilePlane(dp, mFromPlace(m_OneByOneIndex).Plane, False)

                Else
                    ' All-records mode draws only the plane glyphs, with no outlines.
                    For i As Int32 = 0 To mFromPlace.Length - 1
                        drawProfilePlane(dp, mFromPlace(i).Plane, False)
                    Next
                End If
            End If
        End If

        ' Second pass: previews the scene objects in mObjectes at the position remapXform gives
        ' them.
        If Not mFromPlace Is Nothing Then
            If current_channel = MSupportChannels.SC_CALCBOUNDINGBOX Then
                For Each aa As RemapDlg.remapObject In mFromPlace
                    ' Records missing either the objects or the transform are skipped in both
                    ' channels.
                    If aa.mObjectes Is Nothing Then Continue For
                    If aa.remapXform Is Nothing Then Continue For
                    For Each bb As MRhinoObject In aa.mObjectes
                        Dim nbox As OnBoundingBox = bb.BoundingBox()
                        ' The box is transformed before the union, so the view fits where the
                        ' objects would land rather than where they are now.
                        Dim tranok As Boolean = nbox.Transform(aa.remapXform)
                        Dim add_ok As Boolean = m_pChannelAttrs.m_BoundingBox.Union(nbox)
                    Next
                Next
            ElseIf current_channel = MSupportChannels.SC_POSTDRAWOBJECTS Then
                For Each aa As RemapDlg.remapObject In mFromPlace
                    If aa.mObjectes Is Nothing Then Continue For
                    If aa.remapXform Is Nothing Then Continue For
                    For Each bb As MRhinoObject In aa.mObjectes
                        ' A duplicate is drawn with remapXform applied in the display only; the
                        ' scene object is not moved.
                        Dim temPobject As MRhinoObject = bb.Duplicate()
                        dp.DrawObject(temPobject, aa.remapXform)
                    Next
                Next
            End If
        End If

        ' Third pass: labels. The bounding-box branch is empty, so labels do not enlarge the view
        ' box.
        If Not mFromPlace Is Nothing Then
            If current_channel = MSupportChannels.SC_CALCBOUNDINGBOX Then
            ElseIf current_channel = MSupportChannels.SC_POSTDRAWOBJECTS Then
                For Each aa As RemapDlg.remapObject In mFromPlace
                    ' The same skip rules as the second pass apply, so labels appear only for
                    ' records that also have objects and a transform.
                    If aa.mObjectes Is Nothing Then Continue For
                    If aa.remapXform Is Nothing Then Continue For
                    If Not aa.dotOriginal Is Nothing Then
                        dp.DrawDot(aa.dotOriginal.m_point, aa.dotOriginal.m_text)
                    End If
                    If Not aa.dotRemapped Is Nothing Then
                        dp.DrawDot(aa.dotRemapped.m_point, aa.dotRemapped.m_text)
                    End If
                    If Not aa.anotOriginal Is Nothing Then
                        dp.DrawObject(aa.anotOriginal)
                    End If
                    If Not aa.anotRemapped Is Nothing Then
                        dp.DrawObject(aa.anotRemapped)
                    End If

                    If Not aa.textCurveOriginal Is Nothing Then
                        For Each cu As OnCurve In aa.textCurveOriginal
                            ' DrawObject takes an object, so each text curve is duplicated into a
                            ' temporary curve object on every draw, and the stored curve is not
                            ' handed over.
                            Dim rco As New MRhinoCurveObject
                            rco.SetCurve(cu.Duplicate())
                            dp.DrawObject(rco)
                        Next
                    End If
                    If Not aa.textCurveRemapped Is Nothing Then
                        For Each cu As OnCurve In aa.textCurveRemapped
                            Dim rco As New MRhinoCurveObject
                            rco.SetCurve(cu.Duplicate())
                            dp.DrawObject(rco)
                        Next
                    End If

                Next
            End If
        End If
        ' Returns True on every path.
        Return True
    End Function

    ''' <summary>
    ''' Draws a dot at the plane origin and an arrow along the plane normal. The arrow is sized from
    ''' the viewport box so it keeps a steady size on screen.
    ''' </summary>
    Private Sub drawProfilePlane(ByRef rh_DP As MRhinoDisplayPipeline, ByVal rh_Plane As OnPlane, ByVal is_bothside As Boolean)
        If rh_Plane Is Nothing Then Exit Sub

        Dim model_diag As Double

        Dim model_diag_min As New On3dPoint
        Dim model_diag_max As New On3dPoint
        Call rh_DP.VP.GetBoundingBox(model_diag_min, model_diag_max)
        ' Distance between the viewport box corners; a distance of 400 gives model_ratio_user 2
        ' after dividing by 200.
        model_diag = Math.Abs(model_diag_min.DistanceTo(model_diag_max))
        Dim model_ratio As Double = 200.0
        Dim model_ratio_user As Double

        model_ratio_user = model_diag / model_ratio

        Dim tighen_box As New OnBoundingBox
        Call rh_DP.VP.GetBoundingBox(tighen_box)
        ' The glyph length is one fiftieth of the viewport diagonal; a diagonal of 100 gives a
        ' draw_radius of 2.
        Dim draw_radius As Double = tighen_box.Diagonal.Length() / 50.0

        rh_DP.DrawDot(rh_Plane.origin)

        Dim rh_Line As OnLineCurve

        ' A segment of length draw_radius along world Z. The basis change below carries it onto
        ' the plane normal at the plane origin.
        rh_Line = New OnLineCurve(New On3dPoint(0, 0, 0), New On3dPoint(0, 0, draw_radius))

        Dim xformBasis As New OnXform
        ' ChangeBasis(plane, World_xy) reads world coordinates as coordinates in the plane's
        ' frame, mapping world Z onto the plane normal.
        Dim ok As Boolean = xformBasis.ChangeBasis(rh_Plane, RMA.OpenNURBS.OnPlane.World_xy)

        Dim tranOK As Boolean = rh_Line.Transform(xformBasis)
        Dim rco As MRhinoCurveObject = New MRhinoCurveObject
        Call rco.SetCurve(rh_Line)
        Dim pick_attr As MRhinoObjectAttributes = New MRhinoObjectAttributes(rco.Attributes)
        Dim lcolor As OnColor = pick_attr.m_color
        Call lcolor.SetRGB(255, 0, 0)
        pick_attr.m_color = lcolor
        pick_attr.SetColorSource(IOn.object_color_source.color_from_object)

        ' In openNURBS the cone arguments are plane, height and radius; with draw_radius 2, that
        ' gives height 0.4 and radius 0.25 along the normal.
        Dim mCon As OnCone = New OnCone(rh_Plane, draw_radius / 5, draw_radius / 8)
        Dim coneSrf As New OnNurbsSurface
        Call mCon.GetNurbForm(coneSrf)
        Call rh_DP.DrawShadedBrep(coneSrf.BrepForm, CType(m_dp, MDisplayPipelineMaterial))

        Dim cir_in_plane_pla As OnPlane = New OnPlane(rh_Plane)

        Dim cone_face_normal As New On3dVector(rh_Plane.Normal())
        Dim ns As Boolean = cone_face_normal.Unitize
        ' The normal is unitized so the shift equals exactly the cone height, draw_radius/5, and
        ' the shaft starts where the cone ends.
        Call cir_in_plane_pla.Translate(cone_face_normal * (draw_radius / 5))

        Dim cir_in_plane As OnCircle = New OnCircle(cir_in_plane_pla, draw_radius / 16)
        ' The shaft radius is draw_radius/16 and its height is draw_radius minus the cone height,
        ' so cone plus shaft span exactly draw_radius.
        Dim mcy As OnCylinder = New OnCylinder(cir_in_plane, draw_radius - (draw_radius / 5))
        Dim cylinderSrf As New OnNurbsSurface
        Call mcy.GetNurbForm(cylinderSrf)
        Call rh_DP.DrawShadedBrep(cylinderSrf.BrepForm, CType(m_dp, MDisplayPipelineMaterial))

    End Sub
    ''' <summary>
    ''' Draws the curve's outline as a rectangle aligned to the profile plane; with no plane, a red
    ''' box in world axes is drawn instead.
    ''' </summary>
    Private Sub drawCurveWithProfilePlane(ByRef rh_DP As MRhinoDisplayPipeline, ByVal rh_crv As OnCurve, ByVal rh_Plane As OnPlane, ByVal is_bothside As Boolean)

        ' The curve is duplicated so the transform below leaves the record's curve untouched.
        Dim ncrv As OnCurve = rh_crv.DuplicateCurve

        If rh_Plane Is Nothing Then
            Dim bbox As New OnBoundingBox
            Dim tightok As Boolean = ncrv.GetTightBoundingBox(bbox)
            Call rh_DP.DrawBox(bbox, colorFaceINNER, 2)
        Else
            Dim xformBasis As New OnXform
            ' ChangeBasis(World_xy, plane) expresses the curve in the plane's frame, so the tight
            ' box below is aligned with the plane's axes.
            Dim ok As Boolean = xformBasis.ChangeBasis(OnPlane.World_xy, rh_Plane)
            Dim tranOK As Boolean = ncrv.Transform(xformBasis)

            Dim tightBBOX As New OnBoundingBox
            Dim tightok As Boolean = ncrv.GetTightBoundingBox(tightBBOX)

            Dim bb_ply As New On3dPointArray
            ' Five corners close the rectangle at z = 0, dropping depth along the normal; a box
            ' from (1,2,-3) to (4,6,5) gives (4,6),(4,2),(1,2),(1,6),(4,6).
            bb_ply.Append(tightBBOX.Max.x, tightBBOX.Max.y, 0)
            bb_ply.Append(tightBBOX.Max.x, tightBBOX.Min.y, 0)
            bb_ply.Append(tightBBOX.Min.x, tightBBOX.Min.y, 0)
            bb_ply.Append(tightBBOX.Min.x, tightBBOX.Max.y, 0)
            bb_ply.Append(tightBBOX.Max.x, tightBBOX.Max.y, 0)

            Dim onl As New OnPolyline(bb_ply)


            Dim xformBasisReturn As New OnXform
            ' The inverse basis change returns the rectangle from plane coordinates to world
            ' coordinates, so it lies in the profile plane.
            Dim okReturn As Boolean = xformBasisReturn.ChangeBasis(rh_Plane, OnPlane.World_xy)
            Call onl.Transform(xformBasisReturn)

            Call rh_DP.DrawPolyline(onl, colorFaceOuter, 2)
        End If

    End Sub
    ''' <summary>
    ''' Builds the outline from the supplied mesh rather than the brep faces, using the same
    ''' plane-frame rectangle method as the curve version.
    ''' </summary>
    Private Sub drawBrepWithProfilePlane(ByRef rh_DP As MRhinoDisplayPipeline, ByVal rh_brp As OnBrep, ByVal pla As OnPlane, ByVal iFace As Integer, ByVal msh As RMA.OpenNURBS.OnMesh, ByVal is_bothside As Boolean)
        Dim nf As IOnBrepFace = rh_brp.m_F(iFace)
        ' The mesh is duplicated so the stored mesh is not moved; msh and pla must not be Nothing
        ' here.
        Dim nmesh As OnMesh = msh.Duplicate
        Dim xformBasis As New OnXform
        Dim ok As Boolean = xformBasis.ChangeBasis(OnPlane.World_xy, pla)
        Dim tranOK As Boolean = nmesh.Transform(xformBasis)

        Dim tightBBOX As New OnBoundingBox
        Dim tightok As Boolean = nmesh.GetTightBoundingBox(tightBBOX)

        Dim bb_ply As New On3dPointArray
        bb_ply.Append(tightBBOX.Max.x, tightBBOX.Max.y, 0)
        bb_ply.Append(tightBBOX.Max.x, tightBBOX.Min.y, 0)
        bb_ply.Append(tightBBOX.Min.x, tightBBOX.Min.y, 0)
        bb_ply.Append(tightBBOX.Min.x, tightBBOX.Max.y, 0)
        bb_ply.Append(tightBBOX.Max.x, tightBBOX.Max.y, 0)

        Dim onl As New OnPolyline(bb_ply)


        Dim xformBasisReturn As New OnXform
        Dim okReturn As Boolean = xformBasisReturn.ChangeBasis(pla, OnPlane.World_xy)
        Call onl.Transform(xformBasisReturn)

        Call rh_DP.DrawPolyline(onl, colorFaceOuter, 2)
    End Sub
    ''' <summary>
    ''' Surface version of the same outline: the render mesh is taken into the plane frame, boxed,
    ''' flattened to z = 0 and mapped back to world.
    ''' </summary>
    Private Sub drawSurfaceWithProfilePlane(ByRef rh_DP As MRhinoDisplayPipeline, _
                                        ByVal rh_srf As OnSurface, ByVal rh_Plane As OnPlane, _
                                        ByVal msh As RMA.OpenNURBS.OnMesh, ByVal is_bothside As Boolean)
        Dim nmesh As OnMesh = msh.Duplicate

        Dim xformBasis As New OnXform
        ' Maps the mesh into the plane's frame so the box corners below are plane-axis extents.
        Dim ok As Boolean = xformBasis.ChangeBasis(OnPlane.World_xy, rh_Plane)
        Dim tranOK As Boolean = nmesh.Transform(xformBasis)

        Dim tightBBOX As New OnBoundingBox
        Dim tightok As Boolean = nmesh.GetTightBoundingBox(tightBBOX)

        Dim bb_ply As New On3dPointArray
        bb_ply.Append(tightBBOX.Max.x, tightBBOX.Max.y, 0)
        bb_ply.Append(tightBBOX.Max.x, tightBBOX.Min.y, 0)
        bb_ply.Append(tightBBOX.Min.x, tightBBOX.Min.y, 0)
        bb_ply.Append(tightBBOX.Min.x, tightBBOX.Max.y, 0)
        bb_ply.Append(tightBBOX.Max.x, tightBBOX.Max.y, 0)

        Dim onl As New OnPolyline(bb_ply)


        Dim xformBasisReturn As New OnXform
        Dim okReturn As Boolean = xformBasisReturn.ChangeBasis(rh_Plane, OnPlane.World_xy)
        ' Returns the flattened rectangle to world space in the profile plane before drawing.
        Dim tranReturnOK As Boolean = onl.Transform(xformBasisReturn)

        Call rh_DP.DrawPolyline(onl, colorFaceOuter, 2)
    End Sub
#End Region
    ''' <summary>
    ''' Replaces the stored array reference; passing Nothing clears the preview so both channels
    ''' draw nothing.
    ''' </summary>
    Public Sub setObjects(ByVal objects As RemapDlg.remapObject())
        If Not objects Is Nothing Then
            If Not mFromPlace Is Nothing Then
                mFromPlace = Nothing
            End If
            mFromPlace = objects
        Else
            mFromPlace = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Stores the index without a range check; use -1 for all-records mode, or a valid position in
    ''' the array set by setObjects.
    ''' </summary>
    Public Sub SetIndex(ByVal index As Integer)
        m_OneByOneIndex = index
    End Sub
    ''' <summary>
    ''' Stores b, or clears the field when b is Nothing.
    ''' </summary>
    Public Sub setBrepToIdentifyFace(ByVal b As OnBrep)
        If Not b Is Nothing Then
            If Not mBrep4Test Is Nothing Then
                mBrep4Test = Nothing
            End If
            mBrep4Test = b
        Else
            mBrep4Test = Nothing
        End If
    End Sub
End Class
End Namespace
