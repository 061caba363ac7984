' Lays selected planar curves and breps flat and side by side, without a dialog. The user picks
' objects. Each curve is mapped from its own plane by a change of basis against the construction
' plane, and each brep is mapped from its largest planar face onto world XY. Each object is then
' slid so its bounding box starts where the previous object's box ended along x. A running
' endPoint, seeded at the construction plane origin, is the only state carried from one object to
' the next. Grouped objects are handled once per top group, and the other members get the same
' transforms as the object that drives the group. The Duplicate toggle is passed only to the first
' transform applied to each object or group member.
Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports RhinoNestTools
Imports CurveTools

Namespace RhinoNest

#Region "Remap command without dlg"
Public Class RhinoNestRemapObjNoDialog
    Inherits MRhinoCommand

    ''' <summary>
    ''' the script tool id for this command script
    ''' </summary>
    Public Overrides Function CommandUUID() As System.Guid
        ' Fixed GUID by which Rhino identifies this command; changing it makes Rhino treat the
        ' command as a different one.
        Dim guid As New System.Guid("{39ADCAA7-8CD5-40e3-B28C-AB8F75BC8FE0}")
        Return guid
    End Function
    Public Overrides Function EnglishCommandName() As String
        ' Appends NoDlg to the looked-up resource name; the local name below follows the same
        ' pattern with the localized string.
        Return CurveGeometryHelpers.LookupResource("RhinoNestRemapObj") & "NoDlg"
    End Function
    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("RhinoNestRemapObj") & "NoDlg"
    End Function

    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        ' Without a valid license the activation text and key are printed, and the command fails
        ' before any prompt appears.
        If GlobalFunction.license.IsValid() = False Then
            RhUtil.RhinoApp.Print(CurveGeometryHelpers.GetLocalizedString("Activation") & LicenseKey)
            Return IRhinoCommand.result.failure
        End If

        Dim GeometFilter() As IRhinoGetObject.GEOMETRY_TYPE_FILTER
        ' ReDim with upper bound 2 gives three slots, one for each accepted geometry type.
        ReDim GeometFilter(2)
        GeometFilter(0) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.surface_object
        GeometFilter(1) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.polysrf_filter
        GeometFilter(2) = IRhinoGetObject.GEOMETRY_TYPE_FILTER.curve_object

        ' The toggle starts True. AddCommandOptionToggle returns an option index, kept in
        ' boolAsGroupResult, so a click on this option can be recognized after GetObjects.
        Dim boolAsCommand As New MRhinoGet.BooleanOption(True)
        'select a group
        Dim groupObject As MRhinoGetObject
        Dim groupResult As IRhinoGet.result
        Dim boolAsGroupResult As Integer
        Dim planeCP As OnPlane
        Dim setted As Boolean
        Dim space As Double = 0.0
        Dim startPoint As On3dPoint
        Dim endPoint As On3dPoint

        groupObject = New MRhinoGetObject()
        ' Options are cleared and re-added on each pass so the toggle shows its current value.
        ' Clicking Duplicate re-prompts, and any other outcome leaves the loop.
        Do
            groupObject.ClearCommandOptions()
            boolAsGroupResult = groupObject.AddCommandOptionToggle(New MRhinoCommandOptionName(CurveGeometryHelpers.GetLocalizedString("Duplicate")), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString("No")), New MRhinoCommandOptionValue(CurveGeometryHelpers.GetLocalizedString("Yes")), boolAsCommand.Value, boolAsCommand)
            groupObject.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString("GetGroup"))
            groupObject.SetGeometryFilter(GeometFilter)
            groupObject.AcceptNothing()
            groupObject.EnableSubObjectSelect(False)
            groupObject.EnableGroupSelect(True)
            ' Minimum one object, no upper limit. AcceptNothing lets Enter finish with no pick,
            ' which returns the nothing result handled below as cancel.
            groupResult = groupObject.GetObjects(1, 0)
            ' Escape or any other getter failure ends the whole command with failure.
            If groupObject.CommandResult <> IRhinoCommand.result.success Then
                Return IRhinoCommand.result.failure
            End If
            If groupResult = IRhinoGet.result.option Then
                Dim opt As IRhinoCommandOption = groupObject.Option()
                Dim optIndex As Integer = opt.m_option_index
                If optIndex = boolAsGroupResult Then
                    Continue Do
                End If
            End If

            Exit Do
        Loop

        If groupResult = IRhinoGet.result.nothing Then
            Return IRhinoCommand.result.cancel
        End If

        space = 0.0
        'get current plane
        planeCP = New OnPlane
        ' Fills planeCP with the active construction plane. The return value is not checked, so
        ' planeCP keeps its default if this fails.
        setted = RhUtil.RhinoApp.ActiveDoc.ActiveConstructionPlane(planeCP)
        'check each group item and transform object from world to plane

        endPoint = New On3dPoint(planeCP.origin)
        ' Both points start at the construction plane origin. endPoint is where the next object's
        ' bounding-box minimum will be placed.
        startPoint = New On3dPoint(planeCP.origin)

        ' Top group ids already laid out. The list is shared by both branches, so a group is
        ' processed only once, through the first selected member that reaches the group check.
        Dim groupIDList As New List(Of Integer)

        Dim groupCount As Integer = groupObject.ObjectCount()
        For ii As Integer = 0 To groupCount - 1
            ' Brep() gives Nothing for curve selections, which routes them to the curve branch.
            Dim singleobjectBrep As IOnBrep = groupObject.Object(ii).Brep()

            If IsNothing(singleobjectBrep) = True Then
                Dim singleObjectReference As MRhinoObjRef = groupObject.Object(ii)
                Dim curve As IOnCurve = singleObjectReference.Curve
                If IsNothing(curve) Then Continue For
                Dim str As String = Nothing
                ' Only the presence of the remap index user string matters; curves carrying it are
                ' skipped and its value is ignored.
                If curve.GetUserString(g_vrhinonest_remapindexstring, str) Then
                    Continue For
                End If

                ' Only the outermost curve of a group drives the layout. Inner curves are moved
                ' later as group members.
                If CurveGeometryHelpers.IsOutermostInGroup(singleObjectReference) = False Then
                    Continue For
                End If

                Dim groupList() As MRhinoObject = Nothing
                'if the curve in group the move all the objects in group
                If groupObject.Object(ii).Object().Attributes().GroupCount > 0 Then
                    Dim groupID As Integer = groupObject.Object(ii).Object.Attributes().TopGroup
                    'check current gropuID list
                    If groupIDList.Contains(groupID) = True Then
                        Continue For
                    Else
                        groupIDList.Add(groupID)
                    End If

                    Dim rviGroup As IRhinoGroup = RhUtil.RhinoApp.ActiveDoc.m_group_table(groupID)
                    rviGroup.Members(groupList)
                    ' A group with no members cancels the whole command part way through; objects
                    ' moved earlier in the loop stay where they were put.
                    If groupList Is Nothing Then
                        Return IRhinoCommand.result.cancel
                    End If
                End If

                Dim cPlane As New OnPlane
                'this is for remapping
                If singleObjectReference.Curve.IsPlanar(cPlane, 0.001) = False Then Continue For


                Dim xform As New OnXform
                ' Change of basis between the construction plane and the curve's plane. The same
                ' xform is reused for group members so they keep their positions relative to the
                ' curve.
                xform.ChangeBasis(planeCP, cPlane)
                'transform 
                Dim transedObject As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(singleObjectReference, xform, boolAsCommand.Value)
                ' If the transform fails, the object is skipped and endPoint stays put, so the
                ' next object takes its slot.
                If IsNothing(transedObject) Then Continue For
                'transform to plane

                startPoint = New On3dPoint(transedObject.BoundingBox.m_min.x, transedObject.BoundingBox.m_min.y, 0.0)

                ' Example: endPoint (0,0,0) and a box minimum of (3,4) give a move of (-3,-4,0),
                ' so the box's lower-left corner lands on endPoint.
                Dim spaceVector As New On3dVector(endPoint - startPoint)
                Dim xform1 As New OnXform
                xform1.Translation(spaceVector)
                ' The next move works on a reference to the object returned by the previous
                ' transform, not on the original selection.
                Dim objRef As New MRhinoObjRef(transedObject)
                transedObject = Nothing
                transedObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(objRef, xform1)
                If IsNothing(transedObject) Then Continue For
                ' The next object starts at this box's max x on min y, so objects sit flush with
                ' no gap. Example: a 5-wide box placed at x=0 sets endPoint to (5,0,0).
                endPoint = New On3dPoint(transedObject.BoundingBox.m_max.x, transedObject.BoundingBox.m_min.y, 0.0)

                'move group members
                If groupList IsNot Nothing Then
                    For jj As Integer = 0 To groupList.Length - 1
                        objRef = New MRhinoObjRef(groupList(jj))
                        ' The driving curve has already been moved, so it is skipped by uuid.
                        If objRef.m_uuid = singleObjectReference.m_uuid Then Continue For
                        ' Each member gets the basis change and then the same translation; the
                        ' result of the second move is not checked.
                        transedObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(objRef, xform, boolAsCommand.Value)
                        If IsNothing(transedObject) Then Continue For
                        objRef = New MRhinoObjRef(transedObject)
                        Dim transedText1 As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(objRef, xform1)
                    Next
                End If

            Else

            ' A copy of the brep is used only to find the face plane. The document object is
            ' transformed through its reference.
            Dim transedBrep As OnBrep = New OnBrep(groupObject.Object(ii).Brep)

                If IsNothing(transedBrep) Then Return IRhinoCommand.result.failure
            Dim singleObjectReference As MRhinoObjRef = groupObject.Object(ii)
            Dim mainFacePlane As New OnPlane
            Dim groupList() As MRhinoObject = Nothing
            'if the curve in group the move all the objects in group
            If groupObject.Object(ii).Object().Attributes().GroupCount > 0 Then
                ' Same top-group dedupe as the curve branch.
                Dim groupID As Integer = groupObject.Object(ii).Object.Attributes().TopGroup
                If groupIDList.Contains(groupID) = True Then
                    Continue For
                Else
                    groupIDList.Add(groupID)
                End If
                Dim rviGroup As IRhinoGroup = RhUtil.RhinoApp.ActiveDoc.m_group_table(groupID)
                rviGroup.Members(groupList)
                If groupList Is Nothing Then
                Return IRhinoCommand.result.cancel
            End If
            End If
            ' Breps with no planar face found here are passed over without being moved.
            If CurveGeometryHelpers.TryGetLargestPlanarFacePlane(transedBrep, mainFacePlane) = True Then
                If IsNothing(mainFacePlane) Then Continue For
                ' World XY plane built from the origin, a point on x and a point on y; it is the
                ' target of the basis change.
                Dim sourceplane As OnPlane = New OnPlane(New On3dPoint(0, 0, 0), New On3dPoint(1, 0, 0), New On3dPoint(0, 1, 0))

                Dim recXform As New OnXform
                ' Maps the largest planar face's plane onto world XY.
                recXform.ChangeBasis(sourceplane, mainFacePlane)
                ' No group means only the selected brep is placed. Otherwise the same steps run
                ' and then every other member follows.
                If groupList Is Nothing Then
                    Dim transedObject As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(singleObjectReference, recXform, boolAsCommand.Value)

                    'move the brep plane so the orign of brep to world coordination
            Dim rotate As Boolean = mainFacePlane.Transform(recXform)

                    ' mainFacePlane was transformed by recXform just above, so the flip axis below
                    ' matches the moved object.
                    Dim objReference As New MRhinoObjRef(transedObject)

                Dim bdBox As New OnBoundingBox
                Dim transBrepsList As New List(Of MRhinoObject)
                transBrepsList.Add(transedObject)

                Dim hh As Boolean = RhUtil.RhinoGetTightBoundingBox(transBrepsList.ToArray, bdBox)

                'check the plane is up or down
                If bdBox.Center.z < 0.0 Then
                    ' A box center below z=0 means the body hangs under the face, so it is turned
                    ' 180 degrees about the moved face plane's x axis. Example: a slab spanning z
                    ' -2..0 has its center at -1 and, with that axis at z 0, flips to span 0..2.
                    Dim rotateXform As New OnXform
                    rotateXform.Rotation(180.0 * OnUtil.On_DEGREES_TO_RADIANS, mainFacePlane.xaxis, mainFacePlane.origin)
                    transedObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(objReference, rotateXform)
                End If
                Dim bbo3 As New OnBoundingBox
                Dim rviBrepList2 As New List(Of MRhinoObject)

                rviBrepList2.Add(transedObject)

                ' The box is measured again because a flip changes its extent.
                Dim hh3 As Boolean = RhUtil.RhinoGetTightBoundingBox(rviBrepList2.ToArray, bbo3)

                startPoint = New On3dPoint(bbo3.m_min.x, bbo3.m_min.y, 0.0)

                Dim spaceVector As New On3dVector(endPoint - startPoint)
                Dim xform1 As New OnXform
                xform1.Translation(spaceVector)
                objReference = New MRhinoObjRef(transedObject)
                transedObject = Nothing
                transedObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(objReference, xform1)

                rviBrepList2.Clear()
                rviBrepList2.Add(transedObject)
                ' Measured after the move so endPoint reflects the object's final place.
                Dim hh2 As Boolean = RhUtil.RhinoGetTightBoundingBox(rviBrepList2.ToArray, bbo3)

                endPoint = New On3dPoint(bbo3.m_max.x, bbo3.m_min.y, 0.0)

                Else
                    ' Group path: the selected brep gets the same basis change, flip and placement
                    ' as the single-object path.
                    Dim transedObject As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(singleObjectReference, recXform, boolAsCommand.Value)

                    'move the brep plane so the orign of brep to world coordination
            Dim rotate As Boolean = mainFacePlane.Transform(recXform)

                    Dim objReference As New MRhinoObjRef(transedObject)

                    Dim bdBox As New OnBoundingBox
                    Dim transBrepsList As New List(Of MRhinoObject)
                    transBrepsList.Add(transedObject)

                    Dim hh As Boolean = RhUtil.RhinoGetTightBoundingBox(transBrepsList.ToArray, bdBox)


                    'check the plane is up or down
                    If bdBox.Center.z < 0.0 Then
                        Dim rotateXform As New OnXform
                        rotateXform.Rotation(180.0 * OnUtil.On_DEGREES_TO_RADIANS, mainFacePlane.xaxis, mainFacePlane.origin)
                        transedObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(objReference, rotateXform)
                    End If

                    Dim bbo3 As New OnBoundingBox
                    Dim rviBrepList2 As New List(Of MRhinoObject)

                    rviBrepList2.Add(transedObject)

                    Dim hh3 As Boolean = RhUtil.RhinoGetTightBoundingBox(rviBrepList2.ToArray, bbo3)

                    startPoint = New On3dPoint(bbo3.m_min.x, bbo3.m_min.y, 0.0)

                    Dim spaceVector As New On3dVector(endPoint - startPoint)
                    Dim xform1 As New OnXform
                    xform1.Translation(spaceVector)
                    objReference = New MRhinoObjRef(transedObject)
                    transedObject = Nothing
                    transedObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(objReference, xform1)

                    rviBrepList2.Clear()
                    rviBrepList2.Add(transedObject)
                    Dim hh2 As Boolean = RhUtil.RhinoGetTightBoundingBox(rviBrepList2.ToArray, bbo3)

                    endPoint = New On3dPoint(bbo3.m_max.x, bbo3.m_min.y, 0.0)

                    'it means this is a group. move all the member to the same plane as main face
                    For jj As Integer = 0 To groupList.Length - 1
                        ' singleObjectReference is reused for each member; the selected brep is
                        ' skipped by comparing uuids.
                        singleObjectReference = New MRhinoObjRef(groupList(jj))
                        If singleObjectReference.m_uuid = groupObject.Object(ii).m_uuid Then Continue For

                        ' Members get the same basis change as the main brep so the group stays
                        ' rigid.
                        transedObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(singleObjectReference, recXform, boolAsCommand.Value)
                        If IsNothing(transedObject) Then Continue For
                        objReference = New MRhinoObjRef(transedObject)

                        Dim bdBox1 As New OnBoundingBox
                        Dim transBrepsList1 As New List(Of MRhinoObject)
                        transBrepsList1.Add(transedObject)

                        Dim hh1 As Boolean = RhUtil.RhinoGetTightBoundingBox(transBrepsList1.ToArray, bdBox1)

                        ' The test reads the main object's box, so members flip exactly when the
                        ' main brep flipped.
                        If bdBox.Center.z < 0.0 Then
                            Dim rotateXform1 As New OnXform
                            rotateXform1.Rotation(180.0 * OnUtil.On_DEGREES_TO_RADIANS, mainFacePlane.xaxis, mainFacePlane.origin)
                            transedObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(objReference, rotateXform1)
                        End If

                        'move the group member to the tarce origin point
                        Dim tracedObj1 As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.TransformObject(New MRhinoObjRef(transedObject), xform1)
                    Next
                End If

            End If

            End If
        Next
        ' One redraw after all objects are placed.
        RhUtil.RhinoApp.ActiveDoc.Redraw()


        ' Success is returned even if every object was skipped.
        Return IRhinoCommand.result.success
    End Function

End Class
#End Region

End Namespace
