' Turns selected Rhino geometry into nestable parts, lets the user pick the sheet outline, and
' writes nesting results back into the document. TryCreatePart reduces a set of objects to one
' border curve, groups the border with its sources, and returns a NestItem that lists their ids.
' PickBoundaryCurve lets the user choose the sheet curve and fills the corner labels and size
' inputs from its bounding box. PlaceNestedResults matches solver results to the NestedParts list,
' rotates and then translates either the part object itself or copies of a group, and counts each
' placement down through Count2. Dialog state such as SelectedObjectIds, _groupIndices,
' NestedParts and blocksList carries data between these steps.
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports RhinoNestTools
Imports CurveTools

Namespace RhinoNest
Partial Public Class NestingWizardDlg
    Inherits System.Windows.Forms.Form

#Region "Public functions"
    ''' <summary>
    ''' Returns False without touching the document when fewer than two objects are given. Otherwise
    ''' the border comes from the objects that IsOutermostInGroup accepts. With one such object it
    ''' is used as is, with none the curves are unioned and the largest region is kept, and with
    ''' several they are bridged into one curve. Quantity receives ProjId, and GroupIndex receives
    ''' the object count rather than a group number.
    ''' </summary>
    Private Function TryCreatePart(ByVal Objects() As MRhinoObject, ByVal ProjId As Integer, ByRef BlockInNesting As CurveGeometryHelpers.NestItem) As Boolean
        If Objects.Length < 2 Then
            Return False
        End If

        Dim ObjectAttributes As MRhinoObjectAttributes
        Dim NestObj As CurveGeometryHelpers.NestItem
        Dim TmpProjectBlock As MRhinoCurveObject

        Dim grIndex As Integer
        Dim i As Integer
        Dim curveobjs As New List(Of MRhinoObject)
        Dim obj_ref As MRhinoObjRef
        Dim j As Integer
        ' Only objects reported as outermost become border candidates, and their count selects
        ' which of the three paths below runs.
        For i = 0 To Objects.Length - 1
            obj_ref = New MRhinoObjRef(Objects(i))
            If CurveGeometryHelpers.IsOutermostInGroup(obj_ref) Then
                curveobjs.Add(Objects(i))
            End If
        Next

        ' The single-outline case returns early: it adds no curve, group or user string to the
        ' document, and records nothing in SelectedObjectIds or _groupIndices.
        If curveobjs.Count = 1 Then
            '1-режим. Обрабатывается только один блок - определенной формы
            NestObj = New CurveGeometryHelpers.NestItem()
            NestObj.ObjectId = curveobjs(0).Attributes.m_uuid
            NestObj.Quantity = ProjId
            NestObj.GroupIndex = Objects.Length
            NestObj.ObjectIds = New List(Of Guid)
            ' ObjectIds lists every input object, including the outline itself.
            For j = 0 To Objects.Length - 1
                obj_ref = New MRhinoObjRef(Objects(j))
                Dim b_guid As Guid = obj_ref.m_uuid
                NestObj.ObjectIds.Add(b_guid)
            Next
            BlockInNesting = NestObj
            Return True
        End If

        Dim borderObjRef As New MRhinoObjRef()
        Dim borderObj As MRhinoCurveObject = Nothing
        ' With no outermost object, every object that yields a curve takes part in a boolean
        ' union, and objects without curve geometry are skipped.
        If curveobjs.Count = 0 Then
            Dim coll1 As New List(Of IOnCurve)
            For i = 0 To Objects.Length - 1
                Dim OBJREF As New MRhinoObjRef(Objects(i))
                If OBJREF.Curve Is Nothing Then
                    Continue For
                End If
                coll1.Add(OBJREF.Curve)
            Next

            Dim crv As OnCurve()
            crv = Nothing
            crv = RhUtil.RhinoCurveBooleanUnion(coll1.ToArray)

            If crv Is Nothing Then
                Return False
            End If

            ' Areas are measured against the active construction plane normal and compared by
            ' absolute value, so curve orientation does not matter. For example, unioned regions
            ' with areas 4, -10 and 6 compare as 4, 10 and 6, so index 1 becomes the border.
            Dim idx_max_area As Integer = 0
            Dim MC As New OnMassProperties
            Dim MConMaxArea As New OnMassProperties
            Dim WorldPlane As New OnPlane

            RhUtil.RhinoApp().ActiveDoc().ActiveConstructionPlane(WorldPlane)

            crv(0).AreaMassProperties(crv(0).PointAtStart, WorldPlane.Normal, MConMaxArea)
            For i = 1 To crv.Length - 1
                If crv(i).AreaMassProperties(crv(i).PointAtStart, WorldPlane.Normal, MC) Then
                    If Math.Abs(MC.Area) > Math.Abs(MConMaxArea.Area) Then
                        MConMaxArea = MC
                        ' A fresh mass-properties object is created after each new maximum, so the
                        ' next measurement does not overwrite the values kept in MConMaxArea.
                        MC = New OnMassProperties
                        idx_max_area = i
                    End If
                End If
            Next
            ' The largest region is added to the document as a new curve object, which becomes the
            ' part's border.
            borderObj = RhUtil.RhinoApp().ActiveDoc().AddCurveObject(crv(idx_max_area))
            borderObjRef = New MRhinoObjRef(borderObj)
        Else
            ' With several outlines, the first is the starting border and each further outline is
            ' joined to it in turn. rotcurve carries the growing curve from one pass to the next.
            borderObjRef = New MRhinoObjRef(CType(curveobjs(0), MRhinoObject))
            Dim rotcurve As OnCurve = borderObjRef.Curve.DuplicateCurve
            Dim div_count As Integer = 100 'Среднее количество точек, на которое необходимо разбить все кривые
            Dim ptsBounds As List(Of On3dPoint) = Nothing
            Dim boundPoint As On3dPoint = Nothing


            For i = 1 To curveobjs.Count - 1
                Dim obj As MRhinoObjRef = New MRhinoObjRef(curveobjs(i))

                Dim bound_curve As OnCurve = obj.Curve.DuplicateCurve
                ' Each further outline is sampled into about div_count points. The sample closest
                ' to the current border gives the join location, and BuildBridgeCurve with width
                ' 0.1 rewrites rotcurve. A failed bridge or a Nothing curve ends the whole part
                ' with False.
                Dim res_split1 As Boolean = CurveGeometryHelpers.SampleCurvePoints(bound_curve, div_count, ptsBounds)
                Dim res_split2 As Boolean = CurveGeometryHelpers.FindClosestPointOnCurve(ptsBounds, rotcurve, boundPoint)
                Dim resImp As Boolean = CurveGeometryHelpers.BuildBridgeCurve(borderObjRef, obj, boundPoint, 0.1, rotcurve)

                If Not resImp Then
                    Return False
                End If
                If rotcurve Is Nothing Then
                    Return False
                End If

                ' borderObj is Nothing on the first pass, so the user's first outline stays in the
                ' document. On later passes, the intermediate curve added by the previous pass is
                ' deleted before its replacement is added.
                If borderObj IsNot Nothing Then
                    RhUtil.RhinoApp().ActiveDoc().DeleteObject(borderObjRef)
                End If

                borderObj = RhUtil.RhinoApp().ActiveDoc().AddCurveObject(rotcurve)

                borderObjRef = New MRhinoObjRef(CType(borderObj, MRhinoObject))
            Next
        End If


        ' On every path that reaches this point, the border exists as a document object.
        Me.SelectedObjectIds.Add(borderObjRef.m_uuid)

        'Объекты образующие границу получают свой ид.

        ObjectAttributes = New MRhinoObjectAttributes(borderObj.Attributes)
        ' The border is marked with a user string whose key and value are the same resource text.
        ObjectAttributes.SetUserString(StringResources2.GetString(20901), StringResources2.GetString(20901))
        borderObj.ModifyAttributes(ObjectAttributes)
        ' A new empty group gathers the sources and the border, and its index is stored in
        ' _groupIndices at the end.
        grIndex = RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New OnGroup())

        'и присоединяются к группе
        'для объединения в блок
        For i = 0 To Objects.Length - 1
            Dim objM As MRhinoObject = Objects(i)
            Dim CrvAttributes As New MRhinoObjectAttributes(objM.Attributes)
            CrvAttributes.AddToGroup(grIndex)
            objM.ModifyAttributes(CrvAttributes)
        Next

        TmpProjectBlock = borderObj
        ObjectAttributes = New MRhinoObjectAttributes(TmpProjectBlock.Attributes)
        ObjectAttributes.AddToGroup(grIndex)
        TmpProjectBlock.ModifyAttributes(ObjectAttributes)
        ' As in the single-outline case, ObjectIds holds only the inputs, and the generated border
        ' is referenced through ObjectId.
        Dim tmp As New CurveGeometryHelpers.NestItem()
        tmp.ObjectId = borderObj.Attributes.m_uuid
        tmp.Quantity = ProjId
        tmp.GroupIndex = Objects.Length
        tmp.ObjectIds = New List(Of Guid)
        For i = 0 To Objects.Length - 1
            Dim OBJREF As New MRhinoObjRef(Objects(i))
            Dim b_guid As Guid = OBJREF.m_uuid
            tmp.ObjectIds.Add(b_guid)

        Next

        BlockInNesting = tmp
        Me._groupIndices.Add(grIndex)

        Return True
    End Function
    ''' <summary>
    ''' Lets the user pick exactly one curve, with pre-selection and sub-object selection turned
    ''' off. Returns True whenever the getter reports an object, even if none ends up in the list.
    ''' Returns False if picking is cancelled or fails, or if the picked curve cannot be duplicated.
    ''' </summary>
    Private Function PickBoundaryCurve() As Boolean
        Dim res As Boolean = ReleaseCapture()

        Dim ObjectGetter As New MRhinoGetObject()
        ObjectGetter.EnablePreSelect(False)
        ObjectGetter.EnableSubObjectSelect(False)
        ObjectGetter.SetGeometryFilter(IRhinoGetObject.GEOMETRY_TYPE_FILTER.curve_object)
        Dim prompt As String = StringResources2.GetString(20926)
        Dim res_string As String = CurveGeometryHelpers.GetLocalizedString(prompt)
        ObjectGetter.SetCommandPrompt(res_string)
        If ObjectGetter.GetObjects(1, 1) = IRhinoGet.result.[object] Then
            If ObjectGetter.ObjectCount() <> 0 Then
                Dim obj As MRhinoObjRef = ObjectGetter.Object(0)
                ' The dialog keeps a duplicate of the picked curve in _boundaryCurve, separate
                ' from the document object.
                Me._boundaryCurve = obj.Curve.DuplicateCurve

                Me.TempObjectId = obj.m_uuid
                If Me._boundaryCurve Is Nothing Then
                    Return False
                Else
                    Me.MinPoint = Me._boundaryCurve.BoundingBox.m_min
                    Me.MaxPoint = Me._boundaryCurve.BoundingBox.m_max
                End If


                Dim margin_text As String

                Me.OutlineObjectId = obj.m_uuid

                ' Corner coordinates are formatted with the same resource format string and joined
                ' with resource separators into the two label texts.
                Dim minx As String = Format(Me._boundaryCurve.BoundingBox.m_min.x, StringResources2.GetString(20985))
                Dim miny As String = Format(Me._boundaryCurve.BoundingBox.m_min.y, StringResources2.GetString(20985))
                Dim maxx As String = Format(Me._boundaryCurve.BoundingBox.m_max.x, StringResources2.GetString(20985))
                Dim maxy As String = Format(Me._boundaryCurve.BoundingBox.m_max.y, StringResources2.GetString(20985))
                margin_text = StringResources2.GetString(20994) & minx + StringResources2.GetString(21009) & miny
                Dim margin_text2 As String = StringResources2.GetString(21020) & maxx + StringResources2.GetString(21009) & maxy
                Me.MinCornerLabel.Text = margin_text
                Me.MaxCornerLabel.Text = margin_text2
                Me._hasSelection = True
                ' SheetHeightNumeric receives the x extent and HeightInput the y extent of the
                ' bounding box. For min (0, 0) and max (1200, 800), they become 1200 and 800.
                Me.SheetHeightNumeric.Value = Math.Abs(Me._boundaryCurve.BoundingBox.m_min.x - Me._boundaryCurve.BoundingBox.m_max.x)
                Me.HeightInput.Value = Math.Abs(Me._boundaryCurve.BoundingBox.m_min.y - Me._boundaryCurve.BoundingBox.m_max.y)

            End If
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Applies solver results to the document, matching each result to the NestedParts entry whose
    ''' Margin equals item_ident and skipping unmatched results. A grouped part, unless
    ''' m_ignoregroups is set, is placed as transformed copies of its members, which become a block
    ''' instance when the group appears in blocksList. Any other part has its own object moved.
    ''' areaObjectes ends as the sum of the outline areas of all matched results.
    ''' </summary>
    Private Sub PlaceNestedResults(ByVal res() As RhinoNestNesting.Result, ByRef doc As MRhinoDoc, ByRef objarray As Arrayint, ByVal idProject As Integer)
        Dim center As New On3dPoint(0, 0, 0)
        Dim WorldZ As New On3dVector(0, 0, 1)
        Dim blockIsFoundInList As Boolean
        Dim blockIndex As Integer
        Dim newObjects As New List(Of Integer)
        Dim MoveObjects As New List(Of MRhinoObject)
        ' The area total is reset on each call.
        areaObjectes = 0
        For i As Integer = 0 To res.Length - 1
            Dim idBlock As Integer = res(i).item_ident

            'Первоначальная обработка - определение блока по ид.
            Dim block As CurveGeometryHelpers.NestPolylineData = Nothing
            blockIsFoundInList = False
            For j As Integer = 0 To Me.NestedParts.Count - 1

                Dim b As CurveGeometryHelpers.NestPolylineData = Me.NestedParts(j)
                If b.Margin = idBlock Then
                    block = b

                    blockIsFoundInList = True
                    blockIndex = j
                    Exit For
                End If
            Next
            If Not blockIsFoundInList Then
                Continue For
            End If

            Dim borderObj As OnPolylineCurve
            borderObj = block.Outline

            ' Area is added before the document lookup, so a result whose object has vanished
            ' still counts toward the total.
            areaObjectes += CurveArea(borderObj)

            Dim objGuid As Guid = block.ObjectId
            Dim bObject As MRhinoObject = doc.LookupObject(objGuid)
            ' A part whose object is gone is dropped from NestedParts, so later results cannot
            ' match it.
            If bObject Is Nothing Then
                Me.NestedParts.RemoveAt(blockIndex)
                Continue For
            End If
            'Дальше две ситуации - одиночная деталь или блок
            Dim groupIdx As Integer = bObject.Attributes.TopGroup
            ' TopGroup below zero means the object belongs to no group.
            If groupIdx >= 0 And Not Me.m_ignoregroups Then
                'Обробатывается не одиночный объект, а блок
                'создаём блок из объектов
                Dim found As Boolean = False
                Dim idx As Integer = 0
                ' A match in blocksList decides whether the placed copies are later wrapped into
                ' an instance definition.
                For k As Integer = 0 To Me.blocksList.Count - 1
                    Dim u As blockStruct
                    u = blocksList(k)
                    If groupIdx = u.grupIndex Then
                        found = True
                        idx = k
                        Exit For
                    End If
                Next

                ' Every placement gets its own new group, so repeated copies of one part stay
                ' separate.
                Dim Index As Integer = doc.m_group_table.AddGroup(New OnGroup())

                ' GroupIndex serves as the count of member ids to copy, and members that are
                ' missing or cannot be duplicated are skipped.
                For j As Integer = 0 To block.GroupIndex - 1
                    Dim objidForMove As Guid = block.ObjectIds(j)
                    'ищем в документе такой объект и копируем его
                    Dim TmpProjectBlock As MRhinoObject
                    Dim srcObject As MRhinoObject = doc.LookupObject(objidForMove)
                    If srcObject Is Nothing Then
                        Continue For
                    End If
                    TmpProjectBlock = srcObject.DuplicateRhinoObject()
                    If TmpProjectBlock Is Nothing Then
                        Continue For
                    End If

                    Dim ObjectAttributes2 As New MRhinoObjectAttributes(TmpProjectBlock.Attributes)
                    ObjectAttributes2.RemoveFromAllGroups()
                    ObjectAttributes2.AddToGroup(Index)

                    ' Each copy is tagged with the project id under a resource key, the same tag
                    ' the single-object branch applies.
                    ObjectAttributes2.SetUserString(StringResources2.GetString(877), idProject.ToString)


                    TmpProjectBlock.ModifyAttributes(ObjectAttributes2)

                    ' Rotation about the world origin comes first and translation second, so a
                    ' point p ends at R(p) plus (x, y). Reversing the order would swing the
                    ' already translated part around the origin.
                    Dim rot As New OnXform
                    rot.Rotation(res(i).angle, WorldZ, center)
                    Dim trans As New OnXform
                    trans.Translation(New On3dVector(res(i).x, res(i).y, 0))
                    If RhUtil.RhinoApp().ActiveDoc().AddObject(TmpProjectBlock) Then
                        TmpProjectBlock = RhUtil.RhinoApp().ActiveDoc().TransformObject(TmpProjectBlock, rot, True, True, False)
                        If TmpProjectBlock Is Nothing Then
                            Continue For
                        End If
                        TmpProjectBlock = RhUtil.RhinoApp().ActiveDoc().TransformObject(TmpProjectBlock, trans, True, True, False)

                        ' Copies are collected only for block creation; without a blocksList match
                        ' they stay as loose grouped objects.
                        If found Then
                            MoveObjects.Add(TmpProjectBlock)
                        End If
                    End If
                Next

                If found Then
                    ' toOrigine is built from rpt minus itself, a zero translation, so the copies
                    ' keep their nested positions inside the definition and the instance is
                    ' inserted with that same transform.
                    Dim rpt As New On3dPoint(res(i).x / m_scale_factor, res(i).y / m_scale_factor, 0)
                    Dim defname As String = blocksList(idx).iref.InstanceDefinition.Name

                    If String.IsNullOrEmpty(defname) Then
                        defname = ""
                    End If
                    ' The definition name combines the source definition name, resource text and
                    ' the result index i, so each result gets a different name.
                    defname = defname + StringResources2.GetString(21035) + i.ToString + StringResources2.GetString(20898)
                    Dim idt As MRhinoInstanceDefinitionTable = RhUtil.RhinoApp().ActiveDoc().m_instance_definition_table
                    Dim idef As Integer = idt.FindInstanceDefinition(defname)
                    Dim str As String
                    ' An existing definition with that name only produces a printed message, and
                    ' creation is still attempted.
                    If Not idef < 0 Then

                        str = String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21046)), defname)
                        RhUtil.RhinoApp().Print(str + StringResources2.GetString(601))
                    End If

                    Dim idef2 As New OnInstanceDefinition
                    idef2.SetName(defname)


                    Dim toOrigine As New RMA.OpenNURBS.OnXform()
                    toOrigine.Translation(rpt - rpt)
                    Dim lst As New List(Of IRhinoObject)
                    For hj As Integer = 0 To MoveObjects.Count - 1
                        Dim line As MRhinoObject = RhUtil.RhinoApp().ActiveDoc().TransformObject(MoveObjects(hj), toOrigine, False, True, False)
                        If line IsNot Nothing Then
                            RhUtil.RhinoApp().ActiveDoc().AddObject(line, False, True)
                            lst.Add(line)
                        End If
                    Next

                    idef = idt.AddInstanceDefinition(idef2, lst.ToArray)

                    ' Failure to add the definition is reported only by a printed message.
                    If idef < 0 Then
                        RhUtil.RhinoApp().Print(String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21107)), idef2.Name) + StringResources2.GetString(601))
                    End If

                    Dim idt2 = RhUtil.RhinoApp().ActiveDoc().m_instance_definition_table
                    Dim blkinsert As MRhinoInstanceObject = idt2.CreateInstanceObject(idef, toOrigine)
                    ' The loose copies are deleted after the instance is created, and the list is
                    ' cleared for the next result.
                    For hg As Integer = 0 To MoveObjects.Count - 1

                        Dim resr = RhUtil.RhinoApp().ActiveDoc().DeleteObject(New MRhinoObjRef(MoveObjects(hg)))
                    Next
                    MoveObjects.Clear()

                End If

            Else
                ' Ungrouped parts, or all parts when groups are ignored, are moved directly
                ' instead of copied. Each TransformObject call returns the object that the next
                ' call and the attribute update must use.
                Dim rot1 As New OnXform
                rot1.Rotation(res(i).angle, WorldZ, center)
                Dim trans1 As New OnXform
                trans1.Translation(New On3dVector(res(i).x, res(i).y, 0))
                bObject = RhUtil.RhinoApp().ActiveDoc().TransformObject(bObject, rot1, True, False, False)
                bObject = RhUtil.RhinoApp().ActiveDoc().TransformObject(bObject, trans1, True, True, False)
                Dim ObjectAttributes As New MRhinoObjectAttributes(bObject.Attributes)

                ObjectAttributes.SetUserString(StringResources2.GetString(877), idProject.ToString)

                Dim objref As New MRhinoObjRef(bObject)
                Dim resultat = RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objref, ObjectAttributes)
            End If

            ' Count2 acts as the number of placements left for this entry: at one the entry is
            ' removed, otherwise it is decremented and written back into the list.
            Dim modObject As CurveGeometryHelpers.NestPolylineData = Me.NestedParts(blockIndex)
            If modObject.Count2 = 1 Then
                Me.NestedParts.RemoveAt(blockIndex)

                ' When FlipAllowedCheck is checked, the source objects of a fully placed part are
                ' deleted: every member id when GroupIndex is positive, otherwise the single
                ' ObjectId.
                If Me.FlipAllowedCheck.Checked Then
                    If modObject.GroupIndex > 0 Then
                        For k As Integer = 0 To modObject.GroupIndex - 1
                            Dim obj = doc.LookupObject(modObject.ObjectIds(k))
                            If obj Is Nothing Then
                                Continue For
                            End If
                            Dim resr = RhUtil.RhinoApp().ActiveDoc().DeleteObject(New MRhinoObjRef(obj))
                        Next
                    Else
                        Dim obj = doc.LookupObject(modObject.ObjectId)
                        If obj Is Nothing Then
                            Continue For
                        End If
                        Dim resr = RhUtil.RhinoApp().ActiveDoc().DeleteObject(New MRhinoObjRef(obj))
                    End If
                End If
            Else
                modObject.Count2 = modObject.Count2 - 1
                ' Assigning the entry back keeps the decremented count in NestedParts.
                Me.NestedParts(blockIndex) = modObject
            End If
        Next
        ' A single redraw after all results shows every placement.
        RhUtil.RhinoApp().ActiveDoc().Redraw()
    End Sub
#End Region

End Class
End Namespace
