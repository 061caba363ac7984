Imports RMA.OpenNURBS
Imports RMA.Rhino

Namespace CurveTools
Partial Module CurveGeometryHelpers

    ''' <summary>
    ''' Adds the text as curve objects centred on the parent and oriented by textPlane, then
    ''' optionally sets their layer and groups them with the parent. Returns False only when the
    ''' parent's group yields no members.
    ''' </summary>
    Public Function PlaceObjectCopies(ByVal parentObject As RMA.Rhino.MRhinoObject, ByVal text As String, _
        ByVal textPlane As RMA.OpenNURBS.OnPlane, ByVal textHeight As Double, _
        ByVal groupWithParent As Boolean, ByVal targetLayer As OnLayer) As Boolean

        Dim textBox As New OnBoundingBox
        Dim unusedPlane As New OnPlane
        Dim curveObjects As New List(Of MRhinoCurveObject)
        Dim placedObjects As New List(Of MRhinoObject)
        Dim targetPlane As New OnPlane(textPlane)

        ' The label is centred on the parent's bounding-box centre, not on the origin of
        ' textPlane; only the axes of textPlane are used.
        targetPlane.SetOrigin(New RMA.OpenNURBS.On3dPoint(parentObject.BoundingBox.Center))

        ' Create the text curves
        Dim textCurves As OnCurve() = Nothing
        CreateTextCurves(text, CDec(textHeight), textCurves)

        For i As Integer = 0 To textCurves.Length - 1
            textBox.Union(textCurves(i).BoundingBox)
            curveObjects.Add(RhUtil.RhinoApp.ActiveDoc.AddCurveObject(textCurves(i)))
        Next

        Dim worldPlane As New OnPlane(New On3dPoint(0, 0, 0), New On3dPoint(1, 0, 0), New On3dPoint(0, 1, 0))

        Dim changeBasis As New OnXform
        ' Text is first moved so its bounding-box centre sits at the world origin, and only then
        ' mapped from world to targetPlane. Reversing the order would offset the label by the text
        ' centre measured in plane axes. Example: a curve point at the box centre (5,1,0) goes to
        ' (0,0,0) and then lands on the part centre.
        changeBasis.ChangeBasis(targetPlane, worldPlane)
        Dim moveToOrigin As New OnXform
        moveToOrigin.Translation(New On3dVector(-textBox.Center.x, -textBox.Center.y, -textBox.Center.z))


        For Each curveObject As MRhinoCurveObject In curveObjects
            Dim curveRef As New MRhinoObjRef(curveObject)
            ' TransformObject returns a new document object, so the second transform must use a
            ' reference to that returned object.
            Dim movedRef As New MRhinoObjRef(RhUtil.RhinoApp.ActiveDoc.TransformObject(curveRef, moveToOrigin))

            placedObjects.Add(RhUtil.RhinoApp.ActiveDoc.TransformObject(movedRef, changeBasis))
        Next

        ' Add to the doc
        If targetLayer IsNot Nothing Then
            ' The layer is matched by name only; when no match is found, targetLayer is added and
            ' its new index is used.
            Dim layerIndex As Integer = RhUtil.RhinoApp.ActiveDoc.m_layer_table.FindLayer(targetLayer.LayerName)
            If layerIndex < 0 Then
                layerIndex = RhUtil.RhinoApp.ActiveDoc.m_layer_table.AddLayer(targetLayer)
            End If

            For i As Integer = 0 To placedObjects.Count - 1
                Dim layerAttributes As New MRhinoObjectAttributes(placedObjects(i).Attributes)
                layerAttributes.m_layer_index = layerIndex

                RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(New MRhinoObjRef(placedObjects(i)), layerAttributes)
            Next
        End If

        ' Add to a group - Make current layer if an object has no group
        If groupWithParent Then
            ' Each call creates a fresh group, even when there are no placed objects.
            Dim newGroupIndex As Integer = RhUtil.RhinoApp.ActiveDoc.m_group_table.AddGroup(New OnGroup)
            Dim parentGroupIndex As Integer

            ' For each object add it to a group
            For i As Integer = 0 To placedObjects.Count - 1
                Dim objectAttributes As New MRhinoObjectAttributes(placedObjects(i).Attributes)
                objectAttributes.AddToGroup(newGroupIndex)
                Dim objectRef As New MRhinoObjRef(placedObjects(i))
                RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(objectRef, objectAttributes)
            Next


            ' TopGroup gives -1 when the parent has no group. Otherwise every member of the
            ' parent's top group joins the new group, so the label stays bound to the whole
            ' assembly.
            parentGroupIndex = parentObject.Attributes.TopGroup()
            ' If the parent object isn't part of a group then add it to the group
            If parentGroupIndex <> -1 Then

                ' Get the group
                Dim parentGroup As IRhinoGroup = RhUtil.RhinoApp.ActiveDoc.m_group_table.Item(parentGroupIndex)

                ' Add the parent object to the group
                Dim groupMembers As MRhinoObject() = Nothing
                parentGroup.Members(groupMembers)

                ' Returning False here leaves the labels already in the document, on the layer and
                ' in the new group.
                If groupMembers Is Nothing Then Return False

                For i As Integer = 0 To groupMembers.Length - 1

                    Dim groupMember As MRhinoObject = groupMembers(i)
                    Dim memberAttributes As New MRhinoObjectAttributes(groupMember.Attributes)
                    memberAttributes.AddToGroup(newGroupIndex)
                    groupMember.ModifyAttributes(memberAttributes)
                Next
            Else

                ' the parent object isn't in a group - add it to a group
                Dim parentAttributes As MRhinoObjectAttributes
                ' The parent is found again by id in the active document, so it must belong to
                ' that document.
                Dim parent As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.LookupObject(parentObject.Attributes.m_uuid)

                parentAttributes = New MRhinoObjectAttributes(parent.Attributes)
                parentAttributes.AddToGroup(newGroupIndex)
                parent.ModifyAttributes(parentAttributes)
            End If
        End If


        Return True
    End Function

    ''' <summary>
    ''' Unlike PlaceObjectCopies, the text is not re-centred on its bounding box, so the origin from
    ''' CreateTextCurves lands on labelCenter. Nothing is added to the document, and the result is
    ''' always True.
    ''' </summary>
    Public Function CopyCurvesTransformed(ByVal partCurve As OnCurve, ByVal location As RMA.OpenNURBS.On3dPoint, ByVal text As String, ByVal textHeight As Double, _
        ByVal angle As Double, ByRef resultCurves() As OnCurve) As Boolean

        ' Get the label bounding box
        Dim labelCenter As On3dPoint = partCurve.BoundingBox.Center
        ' A non-null location overrides the part's bounding-box centre.
        If location IsNot Nothing Then
            labelCenter = location
        End If

        ' Create the text curves
        Dim textCurves As OnCurve() = Nothing

        CreateTextCurves(text, CDec(textHeight), textCurves)


        ' Create the translation xform
        Dim translation As New OnXform
        Dim offset As New On3dVector(labelCenter.x, labelCenter.y, labelCenter.z)
        translation.Translation(offset)

        ' Create rotation matrix
        Dim rotation As New OnXform
        ' Angle is in degrees. The rotation is about world Z through the world origin and is
        ' applied before the translation, so the text turns about its own origin. Example: 90 maps
        ' (1,0,0) to (0,1,0), which is then offset by labelCenter.
        rotation.Rotation(angle * RMA.OpenNURBS.OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), New On3dPoint(0, 0, 0))

        ' Loop through the label curves
        Dim transformedCurves As New List(Of OnCurve)
        For Each textCurve As OnCurve In textCurves
            ' Duplicated so the curves from CreateTextCurves are left unchanged.
            Dim curveCopy As OnCurve = textCurve.Duplicate

            ' Rotate label
            curveCopy.Transform(rotation)

            ' Translate label to part center
            curveCopy.Transform(translation)
            transformedCurves.Add(curveCopy)
        Next

        ' Get the (transformed) outline curves
        resultCurves = transformedCurves.ToArray

        Return True
    End Function

    ''' <summary>
    ''' Moves the objects from their combined box centre toward the curve's box centre, by a
    ''' distance equal to their X extent. Example: width 20 with the curve due east gives a move of
    ''' 20 along X. The return value is False on every path.
    ''' </summary>
    Private Function ArrangeObjects(ByVal objects As List(Of MRhinoObject), ByVal nestCurve As IOnCurve, ByRef arrangedObjects As List(Of MRhinoObject)) As Boolean

        Dim objectsBox As New OnBoundingBox
        For i As Integer = 0 To objects.Count - 1
            objectsBox.Union(objects(i).BoundingBox)
        Next

        Dim curveBox As OnBoundingBox = nestCurve.BoundingBox()
        ' Only the X extent is used, whatever the direction of the move.
        Dim width As Double = Math.Abs(objectsBox.m_max.x - objectsBox.m_min.x)

        ' Translate so that the nest text is close to the nest
        Dim direction As New On3dVector(curveBox.Center - objectsBox.Center)
        Dim unitized As Boolean = direction.Unitize()

        Dim translation As New OnXform
        translation.Translation(direction * width)

        ' The moved objects are collected in a separate list, so the same list may be passed as
        ' both objects and arrangedObjects; arrangedObjects must not be Nothing.
        Dim movedObjects As New List(Of MRhinoObject)
        For Each rhinoObject As MRhinoObject In objects
            Dim objectRef As New MRhinoObjRef(rhinoObject)
            movedObjects.Add(RhUtil.RhinoApp.ActiveDoc.TransformObject(objectRef, translation))
        Next

        ' Empty the original list, fill with the transformed objects
        arrangedObjects.Clear()
        arrangedObjects.AddRange(movedObjects.ToArray)

        Return False
    End Function


    ''' <summary>
    ''' Places annotation text at a centroid or interior point of the curve. Returns False before
    ''' anything is added when no such point is found.
    ''' </summary>
    Public Function AddTextAlongCurve(ByVal parentCurve As MRhinoCurveObject, ByVal text As String, ByVal textHeight As Double, _
    ByVal textPlane As RMA.OpenNURBS.OnPlane, ByVal groupWithParent As Boolean, ByVal targetLayer As OnLayer) As Boolean

        Dim defaultText As New OnTextEntity2
        Dim labelPlane As New OnPlane(textPlane)

        ' Get the point of the curve to put the text
        Dim labelPoint As On3dPoint = Nothing


        ' Get the label point of the curve and set it to be the origin of the text plane
        GetCentroidOrInteriorPoint(parentCurve.Curve, labelPoint)
        If labelPoint Is Nothing Then Return False
        labelPlane.SetOrigin(labelPoint)

        ' Create the nest text
        Dim textEntity As New OnTextEntity2
        Dim annotation As New MRhinoAnnotationText
        annotation.SetAnnotation(textEntity)
        annotation.SetTextHeight(textHeight)
        annotation.SetString(text)
        annotation.SetPlane(labelPlane)

        ' Get the index of the standard font
        Dim fontName As String = String.Format(StringResources2.GetString(38815))
        Dim fontIndex As Integer = RhUtil.RhinoApp.ActiveDoc.m_font_table.FindOrCreateFont(fontName, False, False)

        annotation.SetFontIndex(fontIndex)

        ' Add the annotation text object
        RhUtil.RhinoApp.ActiveDoc.AddObject(annotation, False, False)

        ' Create an objref for current doc
        Dim annotationRef As New MRhinoObjRef(annotation)

        ' Add the new text to the current array
        CreatedObjects.Add(annotationRef)

        ' Add to the doc
        If targetLayer IsNot Nothing Then
            Dim layerIndex As Integer = RhUtil.RhinoApp.ActiveDoc.m_layer_table.FindLayer(targetLayer.LayerName)

            If layerIndex < 0 Then
                layerIndex = RhUtil.RhinoApp.ActiveDoc.m_layer_table.AddLayer(targetLayer)
            End If

            Dim layerAttributes As New MRhinoObjectAttributes(annotation.Attributes)
            layerAttributes.m_layer_index = layerIndex

            RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(New MRhinoObjRef(annotation), layerAttributes)
        End If

        ' Add to a group - Make current layer if an object has no group
        If groupWithParent Then
            ' The annotation joins the new group before the parent or its group does.
            Dim newGroupIndex As Integer = RhUtil.RhinoApp.ActiveDoc.m_group_table.AddGroup(New OnGroup)
            Dim objectAttributes As New MRhinoObjectAttributes(annotation.Attributes)
            objectAttributes.AddToGroup(newGroupIndex)

            Dim objectRef As New MRhinoObjRef(annotation)
            RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(objectRef, objectAttributes)
            Dim parentGroupIndex As Integer

            ' Get the parent object group
            parentGroupIndex = parentCurve.Attributes.TopGroup()
            ' If the parent object isn't part of a group then add it to the group
            If parentGroupIndex <> -1 Then

                ' Get the group
                Dim parentGroup As IRhinoGroup = RhUtil.RhinoApp.ActiveDoc.m_group_table.Item(parentGroupIndex)

                ' Add the parent object to the group
                Dim groupMembers As MRhinoObject() = Nothing
                parentGroup.Members(groupMembers)

                If groupMembers Is Nothing Then Return False
                For i As Integer = 0 To groupMembers.Length - 1
                    Dim groupMember As MRhinoObject = groupMembers(i)
                    Dim memberAttributes As New MRhinoObjectAttributes(groupMember.Attributes)
                    memberAttributes.AddToGroup(newGroupIndex)
                    groupMember.ModifyAttributes(memberAttributes)
                Next

            Else

                ' the parent object isn't in a group - add it to a group
                Dim parentAttributes As MRhinoObjectAttributes
                Dim parent As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.LookupObject(parentCurve.Attributes.m_uuid)
                parentAttributes = New MRhinoObjectAttributes(parent.Attributes)
                parentAttributes.AddToGroup(newGroupIndex)
                parent.ModifyAttributes(parentAttributes)

            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Centres annotation text on the parent's bounding-box centre, then applies the same layer and
    ''' grouping rules as PlaceObjectCopies.
    ''' </summary>
    Public Function AddCenteredText(ByVal parentObject As MRhinoObject, ByVal text As String, ByVal textPlane As RMA.OpenNURBS.OnPlane, _
    ByVal textHeight As Double, ByVal groupWithParent As Boolean, ByVal targetLayer As OnLayer) As Boolean

        ' Create the nest text
        Dim defaultText As New OnTextEntity2

        ' Create a plane for the text - set the origin the center of the part
        Dim partCenter As New On3dPoint(parentObject.BoundingBox.Center)
        Dim labelPlane As New OnPlane(textPlane)
        labelPlane.SetOrigin(partCenter)

        ' Create the nest text
        Dim textEntity As New OnTextEntity2
        Dim annotation As New MRhinoAnnotationText
        annotation.SetAnnotation(textEntity)
        annotation.SetTextHeight(textHeight)
        annotation.SetString(text)

        ' Get the standard font
        Dim fontName As String = String.Format(StringResources2.GetString(38815))
        Dim fontIndex As Integer = RhUtil.RhinoApp.ActiveDoc.m_font_table.FindOrCreateFont(fontName, False, False)

        ' The font must be set before the bounding box is read, because the measured width depends
        ' on the font.
        annotation.SetFontIndex(fontIndex)

        ' Get the text width (without the dot) so that we can center it
        Dim textWidth As Double = Math.Abs(annotation.BoundingBox.m_max.x - annotation.BoundingBox.m_min.x)

        ' Translate the plane origin 1/2 the text width in the negative x-direction
        Dim centerShift As New OnXform
        ' Width is measured before SetPlane and the shift runs along world X. The label centres on
        ' the part only when textPlane's x-axis is world X. Example: a width of 30 moves the
        ' origin 15 to the left.
        centerShift.Translation(-textWidth / 2, 0, 0)
        labelPlane.Transform(centerShift)
        annotation.SetPlane(labelPlane)

        ' Add the annotation text object
        RhUtil.RhinoApp.ActiveDoc.AddObject(annotation, False, False)

        ' Add to the doc
        If targetLayer IsNot Nothing Then
            Dim layerIndex As Integer = RhUtil.RhinoApp.ActiveDoc.m_layer_table.FindLayer(targetLayer.LayerName)
            If layerIndex < 0 Then
                layerIndex = RhUtil.RhinoApp.ActiveDoc.m_layer_table.AddLayer(targetLayer)
            End If

            Dim layerAttributes As New MRhinoObjectAttributes(annotation.Attributes)
            layerAttributes.m_layer_index = layerIndex

            RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(New MRhinoObjRef(annotation), layerAttributes)
        End If

        ' Add to a group - Make current layer if an object has no group
        If groupWithParent Then
            Dim newGroupIndex As Integer = RhUtil.RhinoApp.ActiveDoc.m_group_table.AddGroup(New OnGroup)

            Dim objectAttributes As New MRhinoObjectAttributes(annotation.Attributes)
            objectAttributes.AddToGroup(newGroupIndex)
            Dim objectRef As New MRhinoObjRef(annotation)
            RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(objectRef, objectAttributes)
            Dim parentGroupIndex As Integer

            parentGroupIndex = parentObject.Attributes.TopGroup()
            ' If the parent object isn't part of a group then add it to the group
            If parentGroupIndex <> -1 Then

                ' Get the group
                Dim parentGroup As IRhinoGroup = RhUtil.RhinoApp.ActiveDoc.m_group_table.Item(parentGroupIndex)

                ' Add the parent object to the group
                Dim groupMembers As MRhinoObject() = Nothing
                parentGroup.Members(groupMembers)

                If groupMembers Is Nothing Then Return False
                For i As Integer = 0 To groupMembers.Length - 1
                    Dim groupMember As MRhinoObject = groupMembers(i)
                    Dim memberAttributes As New MRhinoObjectAttributes(groupMember.Attributes)
                    memberAttributes.AddToGroup(newGroupIndex)
                    groupMember.ModifyAttributes(memberAttributes)
                Next
            Else

                ' the parent object isn't in a group - add it to a group
                Dim parentAttributes As MRhinoObjectAttributes
                Dim parent As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.LookupObject(parentObject.Attributes.m_uuid)
                parentAttributes = New MRhinoObjectAttributes(parent.Attributes)
                parentAttributes.AddToGroup(newGroupIndex)
                parent.ModifyAttributes(parentAttributes)
            End If
        End If

        Return True
    End Function

    Public Structure NestItem
        Public ObjectId As Guid
        Public Quantity As Integer
        Public TextDot As OnTextDot
        Public GroupIndex As Integer
        Public ObjectIds As List(Of Guid)
        Public Index As Integer
        Public Orientation As RhinoNestTools.RhinoNestObject.ObjectOrientation
        Public Criterion As RhinoNestTools.RhinoNestObject.ObjectCriterion
    End Structure

    Public Structure NestSettings
        Public Quantity As Integer
        Public Spacing As Integer
        Public Orientation As RhinoNestTools.RhinoNestObject.ObjectOrientation
        Public Criterion As RhinoNestTools.RhinoNestObject.ObjectCriterion
        Public AllowRotation As Boolean
        Public AllowFlip As Boolean
        Public AllowOverlap As Boolean
        Public KeepInside As Boolean
        Public Fill As Boolean
    End Structure

    Public Structure NestPolylineData
        Public ObjectId As Guid
        Public GroupIndex As Integer
        Public ObjectIds As List(Of Guid)
        Public Count2 As Integer
        Public Orientation As RhinoNestTools.RhinoNestObject.ObjectOrientation
        Public Label As String
        Public Outline As OnPolylineCurve
        Public IsClosed2 As Boolean
        Public Margin As Integer
        Public Spacing As Integer
        Public Criterion As RhinoNestTools.RhinoNestObject.ObjectCriterion
    End Structure

    ''' <summary>
    ''' Members carry explicit values that are not in declaration order, so code should refer to
    ''' them by name.
    ''' </summary>
    Public Enum SpacingMode As Integer
        None = 0
        Small = 4
        Medium = 10
        Large = 134
        Wide = 40
        Tight = 5
    End Enum

End Module
End Namespace
