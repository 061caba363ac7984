' Slices the combined mesh into horizontal layers and then builds text tags for those layers.
' RunSlicing walks a base point up through the mesh's bounding box in steps of CountInputOne. At
' each step it contours a duplicate of the mesh, keeps the flat polylines and unions them. It
' stores each resulting curve as a slicedObject in _slicedObjects, with its level, sublevel and
' optionally a capped extruded brep. UpdateTextTags later fills the text and tag geometry of those
' entries from the level and sublevel that RunSlicing stored. Both methods hand the whole list to
' _conduit through setSliced and then regenerate the active document.
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports CurveTools

Namespace RhinoNest
Partial Class SliceDlg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds _slicedObjects from scratch; the previous results and the conduit's display are
    ''' dropped before any check on the mesh.
    ''' </summary>
    Private Sub RunSlicing()
        ApplyNextButtonState(False)
        _slicedObjects = New List(Of SliceDlg.slicedObject)
        Dim upXform As OnXform
        Dim basePoint As On3dPoint
        Dim bbox As OnBoundingBox
        Dim downXform As OnXform
        Dim sliceIndex As Integer
        Dim curveObjects As List(Of MRhinoCurveObject)
        Dim totalDistance As Double
        Dim endPoint As On3dPoint
        Dim cappedBreps As List(Of OnBrep)
        Dim geometryList As List(Of IOnGeometry)
        Dim sliceStep As Double
        Dim topPoint As On3dPoint
        Dim meshObject As MRhinoMeshObject
        Dim meshCopy As OnMesh
        Dim bottomPoint As On3dPoint
        Dim objRef As MRhinoObjRef
        ' World XY plane; every slice and projection plane below is a copy of it moved to the
        ' current base point.
        Dim basePlane As New OnPlane(New On3dPoint(0, 0, 0), New On3dVector(1, 0, 0), New On3dVector(0, 1, 0))
        _conduit.setSliced(Nothing)
        If _combinedMesh Is Nothing Then
            Return
        End If
        ' Contouring works on a duplicate wrapped in a temporary mesh object, so _combinedMesh
        ' itself is never passed to the contour call.
        meshCopy = _combinedMesh.Duplicate()
        bbox = meshCopy.BoundingBox()
        geometryList = New List(Of IOnGeometry)
        meshObject = New MRhinoMeshObject()
        meshObject.SetMesh(meshCopy)
        objRef = New MRhinoObjRef(meshObject)
        geometryList.Add(objRef.Geometry())
        Dim startPlane As New OnPlane(basePlane)
        Dim sliceCurves As List(Of OnCurve())
        Dim distancePlane As OnPlane
        Dim zAxis As On3dVector
        ' The start and end points are pulled inward by 1.1 times the mesh tolerance, so the first
        ' and last slices fall inside the mesh rather than on its faces. For example, with
        ' tolerance 0.5 and z from 0 to 10, slicing runs from z 0.55 to z 9.45.
        bottomPoint = New On3dPoint(bbox.m_max.x, bbox.m_max.y, bbox.m_min.z)
        topPoint = New On3dPoint(bbox.m_max)
        zAxis = New On3dVector(0, 0, 1)
        upXform = New OnXform()
        upXform.Translation(zAxis * (CDbl(MeshToleranceBox.Value) * 1.1))
        bottomPoint.Transform(upXform)
        downXform = New OnXform()
        downXform.Translation(-zAxis * (CDbl(MeshToleranceBox.Value) * 1.1))
        topPoint.Transform(downXform)
        startPlane.SetOrigin(bottomPoint)
        basePoint = bottomPoint
        endPoint = topPoint
        ' A mesh with no vertical extent after the inset gives nothing to slice.
        If basePoint.DistanceTo(endPoint) < OnUtil.On_ZERO_TOLERANCE Then
            Return
        End If
        sliceStep = CDbl(CountInputOne.Value)
        distancePlane = New OnPlane(startPlane)
        ' The distance from the horizontal start plane to the top point is the sliced height. With
        ' 8.9 and a step of 2, the progress maximum is CInt(4.45) = 4, while the loop visits
        ' offsets 0, 2, 4, 6 and 8, which is five layers.
        totalDistance = Math.Abs(distancePlane.DistanceTo(endPoint))
        SetProgressMaximum(CInt(totalDistance / sliceStep))
        sliceIndex = 0
        sliceCurves = New List(Of OnCurve())
        cappedBreps = New List(Of OnBrep)
        curveObjects = New List(Of MRhinoCurveObject)
        ' Gives the conduit the vertical span being sliced, from the inset bottom to the inset
        ' top.
        _conduit.m_line = New OnLine(basePoint, endPoint)
        Dim level As Integer
        Dim contourInput As MRhinoContourInput
        Dim projectionPlane As OnPlane
        Dim contourCurves As OnCurve()
        Dim offset As Double
        Dim endContourPoint As On3dPoint
        Dim slicePlane As OnPlane
        Dim polylines As OnPolyline()
        Dim contourPoints As ArrayOn3dPoint
        Dim progressText As String
        Dim planarCurves As List(Of OnCurve)
        Dim projection As OnXform
        Dim contourOk As Boolean
        Dim unionCurves As OnCurve()
        Dim contourVector, stepVector As On3dVector
        Dim contourXform, stepXform As OnXform
        Dim polyIndex As Integer
        Dim points As On3dPointArray
        Dim polylineCurve As OnPolylineCurve
        Dim pointIndex, subLevel As Integer
        Dim curve As OnCurve
        Dim innerCurves As OnCurve()
        Dim curveObject As MRhinoCurveObject
        Dim attributes As MRhinoObjectAttributes
        Dim sliced As SliceDlg.slicedObject
        Dim extrusion As OnSurface
        Dim brepForm, cappedBrep As OnBrep
        Try
            ' level is 1-based and advances on every pass, including empty layers. The levels
            ' stored on slicedObjects can therefore skip numbers where a layer produced no
            ' contour.
            level = 0
            For offset = 0 To totalDistance Step sliceStep
                level += 1
                unionCurves = Nothing
                progressText = String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38393)), sliceIndex, CInt(totalDistance / sliceStep))
                SetProgressLabel(progressText)
                SetProgressValue(sliceIndex)
                ' Each contour call covers only 1.1 steps above basePoint, so it reaches the
                ' current layer without relying on the exact next one.
                endContourPoint = New On3dPoint(basePoint)
                contourVector = New On3dVector(0, 0, 1)
                contourVector.Unitize()
                contourVector = contourVector * sliceStep * 1.1
                contourXform = New OnXform()
                contourXform.Translation(contourVector)
                endContourPoint.Transform(contourXform)
                slicePlane = New OnPlane(basePlane)
                slicePlane.SetOrigin(basePoint)
                ' Memory is collected both before and after each contour call, once per layer.
                GC.Collect()
                contourInput = New MRhinoContourInput()
                contourInput.m_geom = geometryList.ToArray()
                contourInput.m_basept = basePoint
                contourInput.m_endpt = endContourPoint
                ' With CheckOptionFour the interval is subdivided. A step of 2 with
                ' CountInputThree at 3 gives an interval of 0.5 inside the same short range.
                If CheckOptionFour.Checked Then
                    contourInput.m_interval = sliceStep / CDbl(CountInputThree.Value + 1)
                Else
                    contourInput.m_interval = sliceStep
                End If
                contourInput.m_limit_range = True
                contourInput.m_JoinCurves = 2
                polylines = Nothing
                contourCurves = Nothing
                contourPoints = Nothing
                contourOk = RhUtil.MakeRhinoContours(contourInput, polylines, contourCurves, contourPoints)
                contourInput.Dispose()
                contourInput = Nothing
                GC.Collect()
                ' A failed contour call only reports the slice index; the layer is still processed
                ' if polylines came back.
                If Not contourOk Then
                    MsgBox(sliceIndex.ToString())
                End If
                ' An empty layer just moves the base point up one step; it updates neither the
                ' conduit nor the document.
                If polylines Is Nothing Then
                    stepXform = New OnXform()
                    stepXform.Translation(New On3dVector(0, 0, sliceStep))
                    basePoint.Transform(stepXform)
                    sliceIndex += 1
                    Continue For
                End If
                ' Horizontal plane through the current base point; it matches slicePlane.
                projectionPlane = New OnPlane(basePlane)
                projectionPlane.SetOrigin(basePoint)
                projection = New OnXform()
                projection.PlanarProjection(projectionPlane)
                planarCurves = New List(Of OnCurve)
                For polyIndex = 0 To polylines.Length - 1
                    points = New On3dPointArray()
                    For pointIndex = 0 To polylines(polyIndex).m_count - 1
                        points.Append(polylines(polyIndex)(pointIndex))
                    Next
                    polylineCurve = New OnPolylineCurve(points)
                    ' With CheckDisplayMesh every polyline is flattened onto the layer plane.
                    ' Otherwise only polylines already lying in that plane are kept, which drops
                    ' any extra contours from a subdivided interval.
                    If CheckDisplayMesh.Checked Then
                        polylineCurve.Transform(projection)
                        planarCurves.Add(polylineCurve)
                    ElseIf polylineCurve.IsInPlane(slicePlane) Then
                        planarCurves.Add(polylineCurve)
                    End If
                Next
                ' When the union returns nothing, the unmerged planar curves are used instead, so
                ' unionCurves is never Nothing past this point.
                unionCurves = RhUtil.RhinoCurveBooleanUnion(planarCurves.ToArray())
                If unionCurves Is Nothing Then
                    unionCurves = planarCurves.ToArray()
                End If
                If unionCurves IsNot Nothing Then
                    subLevel = 0
                    For Each curve In unionCurves
                        subLevel += 1
                        ' subLevel is counted before the null check, so a null curve leaves a gap
                        ' in the sublevel numbers.
                        sliced = New SliceDlg.slicedObject()
                        If curve Is Nothing Then
                            Continue For
                        End If
                        ' Each curve also gets a red, object-coloured curve object collected in
                        ' curveObjects.
                        curveObject = New MRhinoCurveObject()
                        curveObject.SetCurve(curve)
                        attributes = New MRhinoObjectAttributes(curveObject.Attributes())
                        attributes.m_color = New OnColor(200, 0, 0)
                        attributes.SetColorSource(IOn.object_color_source.color_from_object)
                        curveObject.ModifyAttributes(attributes)
                        curveObjects.Add(curveObject)
                        ' The entry keeps its own duplicate, separate from the curve held by the
                        ' curve object.
                        sliced.CurveBase = curve.Duplicate()
                        innerCurves = Nothing
                        ' Inner curves are stored only when the helper returns True and also
                        ' supplies an array.
                        If FilterContainedCurves(curve, planarCurves.ToArray(), innerCurves) AndAlso innerCurves IsNot Nothing Then
                            sliced.CurvesInternal = innerCurves
                        End If
                        sliced.level = level
                        sliced.sublevel = subLevel
                        ' Extruding upward by one step and capping planar holes at the document's
                        ' absolute tolerance gives a solid as thick as the layer. The entry keeps
                        ' a duplicate, and the capped brep itself goes to cappedBreps.
                        If CapWithBrepCheck.Checked Then
                            extrusion = RhUtil.RhinoExtrudeCurveStraight(curve, New On3dVector(0, 0, 1), sliceStep)
                            If extrusion IsNot Nothing Then
                                brepForm = extrusion.BrepForm()
                                cappedBrep = RhUtil.RhinoBrepCapPlanarHoles(brepForm, RhUtil.RhinoApp().ActiveDoc().AbsoluteTolerance())
                                If cappedBrep IsNot Nothing Then
                                    sliced.brep = cappedBrep.Duplicate()
                                    cappedBreps.Add(cappedBrep)
                                End If
                            End If
                        End If
                        _slicedObjects.Add(sliced)
                    Next
                    sliceCurves.Add(unionCurves)
                End If
                ' The conduit gets the growing list after every non-empty layer, so the display
                ' fills in layer by layer.
                _conduit.setSliced(_slicedObjects.ToArray())
                ' The base point advances by exactly one step, unlike the 1.1-step contour range.
                stepVector = New On3dVector(0, 0, 1)
                stepVector.Unitize()
                stepVector *= sliceStep
                stepXform = New OnXform()
                stepXform.Translation(stepVector)
                basePoint.Transform(stepXform)
                sliceIndex += 1
                ' After a failed contour call the document regen for this layer is skipped.
                If Not contourOk Then
                    Continue For
                End If
                RhUtil.RhinoApp().ActiveDoc().Regen()
            Next
            ' Progress is reset and rescaled to the number of layers that produced curves.
            SetProgressValue(0)
            Me.SetProgressMaximum(sliceCurves.Count)
            sliceIndex = 0
        Catch ex As Exception When Not TypeOf ex Is Threading.ThreadAbortException
            _slicedObjects.Clear()
            _conduit.setSliced(Nothing)
            MsgBox(ex.Message)
        End Try
        ' These steps run whether or not an error ended the loop early, because the Catch block
        ' handles it. A cancel's abort is left to end the thread before them.
        SetProgressLabel("")
        ' Restores the action button text and re-enables Next once slicing has finished or failed.
        Me.SetActionButtonText(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(38019)))
        ApplyNextButtonState(True)
        If _workerThread IsNot Nothing Then
            _workerThread.Abort()
        End If
        ' Redraws the view, the last step after _workerThread.Abort is called when a worker thread
        ' is set.
        RhUtil.RhinoApp().ActiveDoc().Redraw()
    End Sub

    ''' <summary>
    ''' An index of -1 rebuilds tags for every entry from the dialog's current settings. Any other
    ''' index rebuilds one entry using the mode and text it already stores. Entries are read,
    ''' changed and written back to the list, so every change is stored in _slicedObjects.
    ''' </summary>
    Private Sub UpdateTextTags(Optional ByVal index As Integer = -1)
        Dim clearedItem As SliceDlg.slicedObject
        Dim i As Integer
        Dim clearItem, item As SliceDlg.slicedObject
        Dim textDot As OnTextDot
        Dim textEntity As OnTextEntity2
        Dim textCurves As OnCurve()
        Dim curveList As List(Of OnCurve)
        Dim curveCopy, sourceCurve As OnCurve
        Dim itemIndex As Integer
        Dim listItem As SliceDlg.slicedObject
        Dim tagText, tagTextLeadingZero As String
        Dim dotResult As OnTextDot
        Dim entityResult As OnTextEntity2
        Dim curvesResult As OnCurve()
        Dim copiedCurves As List(Of OnCurve)
        Dim copy, source As OnCurve
        ' The three tag fields are cleared first, so a mode that fails to build a tag leaves the
        ' entry with no tag. index must be a valid position in _slicedObjects.
        If index > -1 Then
            clearedItem = _slicedObjects(index)
            clearedItem.TagTextDot = Nothing
            clearedItem.TagTextAnnotation = Nothing
            clearedItem.TafTextCurve = Nothing
            _slicedObjects(index) = clearedItem
        Else
            For i = 0 To _slicedObjects.Count - 1
                clearItem = _slicedObjects(i)
                clearItem.TagTextDot = Nothing
                clearItem.TagTextAnnotation = Nothing
                clearItem.TafTextCurve = Nothing
                _slicedObjects(i) = clearItem
            Next
        End If
        If index > -1 Then
            item = _slicedObjects(index)
            If item.TagListMode = SliceDlg.ListMode.dot Then
                textDot = Nothing
                ' The dot is stored as a duplicate, while the annotation entity below is stored as
                ' returned.
                If CurveGeometryHelpers.CreateTextDot(item.CurveBase, item.TextBasePoint, item.TextString, textDot) Then
                    item.TagTextDot = textDot.Duplicate()
                End If
            End If
            If item.TagListMode = SliceDlg.ListMode.textdim Then
                textEntity = Nothing
                If CurveGeometryHelpers.CreateCurveEntity(item.CurveBase, item.TextBasePoint, item.TextString, item.TextSize, item.TextRotation, textEntity) Then
                    item.TagTextAnnotation = textEntity
                End If
            End If
            If item.TagListMode = SliceDlg.ListMode.textcurve Then
                textCurves = Nothing
                ' Each text curve is duplicated before it is stored.
                If CurveGeometryHelpers.CopyCurvesTransformed(item.CurveBase, item.TextBasePoint, item.TextString, item.TextSize, item.TextRotation, textCurves) Then
                    curveList = New List(Of OnCurve)
                    For Each sourceCurve In textCurves
                        curveCopy = sourceCurve.Duplicate()
                        curveList.Add(curveCopy)
                    Next
                    item.TafTextCurve = curveList.ToArray()
                End If
            End If
            ' The none mode also clears the entry's text string.
            If item.TagListMode = SliceDlg.ListMode.none Then
                item.TagListMode = SliceDlg.ListMode.none
                item.TextString = String.Empty
            End If
            _slicedObjects(index) = item
        Else
            For itemIndex = 0 To _slicedObjects.Count - 1
                listItem = _slicedObjects(itemIndex)
                ' Both label strings are built from the prefix box, the level and the sublevel,
                ' using two localized format strings.
                tagText = String.Format(StringResources2.GetString(38436), LabelPrefixTextBox.Text, listItem.level, listItem.sublevel)
                tagTextLeadingZero = String.Format(StringResources2.GetString(38457), LabelPrefixTextBox.Text, listItem.level, listItem.sublevel)
                listItem.TextString = tagText
                listItem.TextStringLeadingZero = tagTextLeadingZero
                ' The text size comes from CountInputTwo for every entry, while TextBasePoint and
                ' TextRotation keep their stored values.
                listItem.TextSize = CDbl(CountInputTwo.Value)
                ' If no mode radio is checked, the entry keeps its previous TagListMode but its
                ' tags stay cleared from the first pass.
                If ModeRadioThree.Checked Then
                    listItem.TagListMode = SliceDlg.ListMode.dot
                    dotResult = Nothing
                    If CurveGeometryHelpers.CreateTextDot(listItem.CurveBase, listItem.TextBasePoint, listItem.TextString, dotResult) Then
                        listItem.TagTextDot = dotResult.Duplicate()
                    End If
                End If
                If ModeRadioTwo.Checked Then
                    listItem.TagListMode = SliceDlg.ListMode.textdim
                    entityResult = Nothing
                    If CurveGeometryHelpers.CreateCurveEntity(listItem.CurveBase, listItem.TextBasePoint, listItem.TextString, listItem.TextSize, listItem.TextRotation, entityResult) Then
                        listItem.TagTextAnnotation = entityResult
                    End If
                End If
                If ModeRadioOne.Checked Then
                    listItem.TagListMode = SliceDlg.ListMode.textcurve
                    curvesResult = Nothing
                    If CurveGeometryHelpers.CopyCurvesTransformed(listItem.CurveBase, listItem.TextBasePoint, listItem.TextString, listItem.TextSize, listItem.TextRotation, curvesResult) Then
                        copiedCurves = New List(Of OnCurve)
                        For Each source In curvesResult
                            copy = source.Duplicate()
                            copiedCurves.Add(copy)
                        Next
                        listItem.TafTextCurve = copiedCurves.ToArray()
                    End If
                End If
                ' The none mode empties TextString but leaves TextStringLeadingZero set.
                If ModeRadioFour.Checked Then
                    listItem.TagListMode = SliceDlg.ListMode.none
                    listItem.TextString = String.Empty
                End If
                _slicedObjects(itemIndex) = listItem
            Next
        End If
        ' Both branches end by handing the updated list to the conduit and regenerating the
        ' document.
        _conduit.setSliced(_slicedObjects.ToArray())
        RhUtil.RhinoApp().ActiveDoc().Regen()
    End Sub
End Class
End Namespace
