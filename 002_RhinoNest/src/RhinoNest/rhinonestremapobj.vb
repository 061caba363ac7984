' Lays the selected curves, surfaces, polysurfaces and block instances out flat in one row on the
' active construction plane, each placed to the right of the one before. A selection loop first
' collects the objects and lets the user toggle Copy, which decides whether originals are kept.
' Planar curves are turned by a change of basis between the construction plane and their own
' plane. Breps are turned by the plane of their largest planar face and flipped if they end up
' below z = 0. startPoint and endPoint carry the running row position from object to object, and
' groups_index makes sure each group is handled only once, through its first selected member.
Imports CurveTools
Imports RhinoNestTools
Imports RMA.OpenNURBS
Imports RMA.Rhino

Namespace RhinoNest
Public Class RhinoNestRemapObj
    Inherits MRhinoTestCommand


    Public Overrides Function CommandUUID() As System.Guid
        Return New Guid("e5410c03-c642-4076-ab35-9da3edd499f4")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return "exp_groups"
    End Function

    Public Overrides Function LocalCommandName() As String
        Return "exp_groups"
    End Function

    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result

        '检查和输出许可信息
        If GlobalFunction.license.IsValid() = False Then
            GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure
        End If

        ' The bound 3 is an upper index, so the array holds four filters.
        Dim geoms As IRhinoGetObject.GEOMETRY_TYPE_FILTER() = New IRhinoGetObject.GEOMETRY_TYPE_FILTER(3) {}
        geoms(0) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.surface_object
        geoms(1) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.polysrf_filter
        geoms(2) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.curve_object
        geoms(3) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.instance_reference

        Dim nCopyOption As Integer
        Dim bCopy As New MRhinoGet.BooleanOption(True)
        Dim go As New MRhinoGetObject


        ' Clicking the Copy toggle returns an option result, which restarts the prompt so it can
        ' be shown again with the new value. ClearCommandOptions stops the toggle from being added
        ' twice.
        While (True)
            go.ClearCommandOptions()
            nCopyOption = go.AddCommandOptionToggle(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString("Copy")) _
            , New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26087))) _
            , New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(26096))) _
            , bCopy.Value, bCopy)

            go.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString("Group"))
            go.SetGeometryFilter(geoms)
            go.AcceptNothing()
            go.EnableSubObjectSelect(False)
            go.EnableGroupSelect(True)
            ' A minimum of 1 and a maximum of 0 let the user pick any number of objects.
            Dim res As IRhinoGet.result = go.GetObjects(1, 0)

            ' Cancelling or escaping during selection is reported as a failure, not as a cancel.
            If go.CommandResult() <> IRhinoCommand.result.success Then
                Return IRhinoCommand.result.failure
            End If

            If res = IRhinoGet.result.[option] Then
                Dim nIndex As Integer = go.Option().m_option_index
                If nIndex = nCopyOption Then
                    Continue While
                End If
            ElseIf res = IRhinoGet.result.[nothing] Then
                Return IRhinoCommand.result.cancel
            End If
            Exit While
        End While

        Dim dy As Double = 0.0

        Dim plane As New OnPlane()
        Dim bret As Boolean = RhUtil.RhinoApp().ActiveDoc().ActiveConstructionPlane(plane)

        ' Both points start at the construction plane origin, so the first object's lower-left
        ' corner is moved there.
        Dim startPoint As New On3dPoint(plane.origin)
        Dim endPoint As New On3dPoint(plane.origin)

        Dim groups_index As New List(Of Integer)

        For i = 0 To go.ObjectCount() - 1
            ' Any selected object without a brep goes down the curve path. Anything that is not a
            ' curve either is dropped at the next check.
            If go.Object(i).Brep() Is Nothing Then
                Dim curve_ref As MRhinoObjRef = go.Object(i)
                If curve_ref.Curve() Is Nothing Then
                    Continue For
                End If

                Dim PartListJson As String = Nothing
                ' Curves that carry a user string under this resource key are skipped, whatever
                ' its value.
                If curve_ref.Curve().GetUserString(StringResources2.GetString(28705), PartListJson) Then
                    Continue For
                End If

                If CurveGeometryHelpers.IsOutermostInGroup(curve_ref) = False Then
                    Continue For
                End If

                Dim objRefs As MRhinoObject() = Nothing
                ' The group index is recorded before the planarity test. A group whose first curve
                ' reached here is not planar is therefore not laid out through any other member.
                If go.Object(i).Object().Attributes().GroupCount() > 0 Then
                    Dim grp_index As Integer = go.Object(i).Object().Attributes().TopGroup()
                    If groups_index.Contains(grp_index) Then
                        Continue For
                    End If
                    groups_index.Add(grp_index)
                    RhUtil.RhinoApp().ActiveDoc().m_group_table(grp_index).Members(objRefs)

                    ' If member lookup fails, the whole command stops as cancelled. Objects
                    ' already moved stay where they were put.
                    If objRefs Is Nothing Then
                        Return IRhinoCommand.result.cancel
                    End If
                End If

                Dim plane2 As New OnPlane
                If curve_ref.Curve().IsPlanar(plane2, 0.001) = False Then
                    Continue For
                End If

                'move active plane to plane2
                Dim xform1 As New OnXform()
                ' xform1 is the change of basis between the construction plane and the curve's
                ' plane. It is reused unchanged for every group member, so the members keep their
                ' places relative to the curve.
                Dim bxform1 As Boolean = xform1.ChangeBasis(plane, plane2)

                ' With Copy on, the returned object is a transformed duplicate and the original
                ' stays in place.
                Dim obj_ref As MRhinoObject = RhUtil.RhinoApp().ActiveDoc().TransformObject(curve_ref, xform1, bCopy.Value)
                If obj_ref Is Nothing Then
                    Continue For
                End If

                ' z is set to zero, so the translation only lines up x and y, plus the offset to
                ' endPoint's z.
                Dim pt1 As New On3dPoint(obj_ref.BoundingBox().m_min.x, obj_ref.BoundingBox().m_min.y, 0.0)
                startPoint = pt1

                ' The move puts this object's lower-left corner on the previous object's right
                ' edge. Example: with the origin at (0,0,0) and a first box running from x 5 to 15
                ' with min y 3, the object moves by (-5,-3,0) and endPoint becomes (10,0,0). A
                ' next box with min (20,7) then moves by (-10,-7,0).
                Dim xf2 As New On3dVector(endPoint - startPoint)
                Dim mvtf As New OnXform
                mvtf.Translation(xf2)
                Dim objref2 As New MRhinoObjRef(obj_ref)

                obj_ref = Nothing
                obj_ref = RhUtil.RhinoApp().ActiveDoc().TransformObject(objref2, mvtf)
                If obj_ref Is Nothing Then
                    Continue For
                End If

                ' endPoint is set from the selected curve's box alone. Group members moved below
                ' do not widen the row.
                pt1 = New On3dPoint(obj_ref.BoundingBox().m_max.x, obj_ref.BoundingBox().m_min.y, 0.0)
                endPoint = pt1
                'end move object

                'move objRefs
                If objRefs IsNot Nothing Then
                    For j = 0 To objRefs.Length - 1
                        Dim temp_objref As New MRhinoObjRef(objRefs(j))
                        ' The selected curve has already been moved, so it is left out here.
                        If temp_objref.m_uuid = curve_ref.m_uuid Then Continue For
                        obj_ref = RhUtil.RhinoApp().ActiveDoc().TransformObject(temp_objref, xform1, bCopy.Value)

                        If obj_ref Is Nothing Then
                            Continue For
                        End If
                        ' Each member gets the same translation as the curve so the group keeps
                        ' its shape.
                        RhUtil.RhinoApp().ActiveDoc().TransformObject(New MRhinoObjRef(obj_ref), mvtf)

                    Next
                End If

            Else
                'brep
                Dim brep As New OnBrep(go.Object(i).Brep())
                If brep Is Nothing Then
                    Return IRhinoCommand.result.failure
                End If

                Dim obj_ref As MRhinoObjRef
                obj_ref = go.Object(i)

                'make brep planar
                Dim temp_plane As New OnPlane
                Dim objRefs As MRhinoObject() = Nothing

                ' As in the curve branch, a group is laid out once, by its first selected brep.
                If go.Object(i).Object().Attributes().GroupCount() > 0 Then
                    Dim grp_index As Integer = go.Object(i).Object().Attributes().TopGroup()
                    If groups_index.Contains(grp_index) Then
                        Continue For
                    End If
                    groups_index.Add(grp_index)
                    RhUtil.RhinoApp().ActiveDoc().m_group_table(grp_index).Members(objRefs)

                    If objRefs Is Nothing Then
                        Return IRhinoCommand.result.cancel
                    End If
                End If

                ' Breps with no planar face found are left where they are.
                If CurveGeometryHelpers.TryGetLargestPlanarFacePlane(brep, temp_plane) Then
                    If temp_plane Is Nothing Then
                        Continue For
                    End If

                    ' This is the world XY plane. The change of basis relates it to the largest
                    ' face's plane.
                    Dim xf1 As New OnPlane(New On3dPoint(0.0, 0.0, 0.0), _
                                           New On3dPoint(1.0, 0.0, 0.0), _
                                           New On3dPoint(0.0, 1.0, 0.0))
                    Dim xform1 As New OnXform
                    Dim bxform1 As Boolean = xform1.ChangeBasis(xf1, temp_plane)

                    If (objRefs Is Nothing) Then
                        Dim rect_objRef As MRhinoObject
                        rect_objRef = RhUtil.RhinoApp().ActiveDoc().TransformObject(obj_ref, xform1, bCopy.Value)
                        ' The face plane is moved with the brep, so the flip axis below passes
                        ' through the brep's new position.
                        Dim bret1 As Boolean = temp_plane.Transform(xform1)


                        Dim temp_obj_ref0 As New MRhinoObjRef(rect_objRef)
                        Dim bBox As New OnBoundingBox
                        Dim obj_list0 As New List(Of MRhinoObject)
                        obj_list0.Add(rect_objRef)
                        Dim bGetTightBoundingBox As Boolean = RhUtil.RhinoGetTightBoundingBox(obj_list0.ToArray(), bBox)
                        ' A box centre below zero means the brep hangs under the plane. A half
                        ' turn about the face plane's x-axis brings it above.
                        If bBox.Center().z < 0.0 Then 'reverse z
                            Dim xform_rotate As New OnXform
                            xform_rotate.Rotation(180.0 * OnUtil.On_DEGREES_TO_RADIANS, temp_plane.xaxis, temp_plane.origin)
                            rect_objRef = RhUtil.RhinoApp().ActiveDoc().TransformObject(temp_obj_ref0, xform_rotate)
                        End If
                        Dim bBox1 As New OnBoundingBox
                        Dim obj_list1 As New List(Of IRhinoObject)
                        obj_list1.Add(rect_objRef)
                        Dim bGetTightBoundingBox1 As Boolean = RhUtil.RhinoGetTightBoundingBox(obj_list1.ToArray(), bBox1)

                        Dim pt1 As New On3dPoint(bBox1.m_min.x, bBox1.m_min.y, 0.0)
                        startPoint = pt1
                        Dim xf2 As New On3dVector(endPoint - startPoint)
                        ' xform1 is overwritten with the row translation. That is only possible
                        ' here because, with no group, no members need the change of basis
                        ' afterwards.
                        xform1.Translation(xf2)
                        Dim temp_obj_ref As New MRhinoObjRef(rect_objRef)
                        rect_objRef = RhUtil.RhinoApp().ActiveDoc().TransformObject(temp_obj_ref, xform1)


                        obj_list1.Clear()
                        obj_list1.Add(rect_objRef)
                        bGetTightBoundingBox1 = RhUtil.RhinoGetTightBoundingBox(obj_list1.ToArray(), bBox1)

                        pt1 = New On3dPoint(bBox1.m_max.x, bBox1.m_min.y, 0.0)
                        endPoint = pt1

                    Else
                        Dim rect_objRef As MRhinoObject
                        rect_objRef = RhUtil.RhinoApp().ActiveDoc().TransformObject(obj_ref, xform1, bCopy.Value)
                        temp_plane.Transform(xform1)

                        Dim temp_obj_ref0 As New MRhinoObjRef(rect_objRef)
                        Dim bBox1 As New OnBoundingBox
                        Dim obj_list1 As New List(Of MRhinoObject)
                        obj_list1.Add(rect_objRef)
                        Dim bGetTightBoundingBox1 As Boolean = RhUtil.RhinoGetTightBoundingBox(obj_list1.ToArray(), bBox1)
                        ' The selected brep is flattened, flipped and placed the same way as an
                        ' ungrouped one. xform2 is kept so the members get the identical move, and
                        ' bBox1 so they get the same flip.
                        If bBox1.Center().z < 0.0 Then 'reverse z
                            Dim xform_rotate As New OnXform
                            xform_rotate.Rotation(180.0 * OnUtil.On_DEGREES_TO_RADIANS, temp_plane.xaxis, temp_plane.origin)
                            rect_objRef = RhUtil.RhinoApp().ActiveDoc().TransformObject(temp_obj_ref0, xform_rotate)
                        End If
                        Dim bBox As New OnBoundingBox
                        Dim obj_list0 As New List(Of IRhinoObject)
                        obj_list0.Add(rect_objRef)
                        RhUtil.RhinoGetTightBoundingBox(obj_list0.ToArray(), bBox)

                        Dim pt1 As New On3dPoint(bBox.m_min.x, bBox.m_min.y, 0.0)
                        startPoint = pt1

                        Dim xf2 As New On3dVector(endPoint - startPoint)
                        Dim xform2 As New OnXform
                        xform2.Translation(xf2)
                        Dim temp_obj_ref As New MRhinoObjRef(rect_objRef)
                        rect_objRef = RhUtil.RhinoApp().ActiveDoc().TransformObject(temp_obj_ref, xform2)


                        obj_list0.Clear()
                        obj_list0.Add(rect_objRef)
                        Dim bGetTightBoundingBox As Boolean = RhUtil.RhinoGetTightBoundingBox(obj_list0.ToArray(), bBox)

                        pt1 = New On3dPoint(bBox.m_max.x, bBox.m_min.y, 0.0)
                        endPoint = pt1
                        'move objRefs
                        For j = 0 To objRefs.Length - 1
                            Dim temp_objref As New MRhinoObjRef(objRefs(j))
                            ' The selected brep was already placed above, so it is skipped here.
                            If temp_objref.m_uuid = obj_ref.m_uuid Then Continue For
                            rect_objRef = RhUtil.RhinoApp().ActiveDoc().TransformObject(temp_objref, xform1, bCopy.Value)

                            If rect_objRef Is Nothing Then
                                Continue For
                            End If

                            Dim obj_ref01 As New MRhinoObjRef(rect_objRef)
                            Dim bBox01 As New OnBoundingBox
                            Dim obj_list01 As New List(Of MRhinoObject)
                            obj_list01.Add(rect_objRef)
                            Dim bGetTightBoundingBox01 As Boolean = RhUtil.RhinoGetTightBoundingBox(obj_list01.ToArray(), bBox01)
                            If bBox1.Center().z < 0.0 Then 'reverse z
                                Dim xform_rotate1 As New OnXform
                                xform_rotate1.Rotation(180.0 * OnUtil.On_DEGREES_TO_RADIANS, temp_plane.xaxis, temp_plane.origin)
                                rect_objRef = RhUtil.RhinoApp().ActiveDoc().TransformObject(obj_ref01, xform_rotate1)
                            End If
                            RhUtil.RhinoApp().ActiveDoc().TransformObject(New MRhinoObjRef(rect_objRef), xform2)
                        Next
                    End If


                End If


            End If
        Next

        ' The view is redrawn once at the end, not after each move.
        RhUtil.RhinoApp().ActiveDoc().Redraw()
        Return IRhinoCommand.result.success
    End Function
End Class
End Namespace
