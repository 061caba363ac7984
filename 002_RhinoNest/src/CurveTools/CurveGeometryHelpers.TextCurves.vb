' Converts a string into outline curves and places them as document objects at a point inside a
' target curve. CreateTextCurves draws the text into a GDI+ GraphicsPath and turns each straight
' or cubic segment of the path into a NURBS curve. It then mirrors, centers and scales the set so
' its overall height equals the requested size. PlaceTextAlongCurve calls it, adds the curves to
' the active Rhino document, maps them onto a plane at that point, and makes one rearrangement
' attempt if a letter collides with the curve. It can also set a layer and group the letters with
' the curve, recording touched objects in the shared CreatedObjects collection.
Imports System.Drawing.Drawing2D
Imports RMA.OpenNURBS
Imports RMA.Rhino

Namespace CurveTools
    Partial Module CurveGeometryHelpers

#Region " Text "

        ''' <summary>
        ''' Returns False for empty text, for a size below the document's absolute tolerance, or
        ''' when the font cannot be created. Otherwise it fills resultCurves with curves in the XY
        ''' plane, centered on the origin, whose combined bounding box is textSize tall.
        ''' </summary>
        Public Function CreateTextCurves(ByVal text As String, ByVal textSize As Decimal, ByRef resultCurves() As OnCurve) As Boolean
            If text.Length < 1 Then Return False
            If textSize < RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.AbsoluteTolerance Then Return False
            Dim curves As List(Of OnCurve)
            Dim textBox As OnBoundingBox
            Dim scaleFactor As Double
            Dim textFont As Font
            Dim points As On3dPointArray
            Dim lineSegments As New List(Of OnPolyline)
            Dim startPoint As On2dPoint
            Dim textPath As New GraphicsPath
            Dim mirrorXform As OnXform
            Dim textHeight As Double

            Try
                ' The font family name comes from a resource string. The size is the requested
                ' text size, used only to lay out the path, because the curves are rescaled at the
                ' end.
                textFont = New Font(StringResources2.GetString(44347), CSng(textSize), FontStyle.Regular)
            Catch ex As Exception
                ' No font means no path can be built, so the path is disposed and the function
                ' reports failure.
                MsgBox(StringResources2.GetString(44368), MsgBoxStyle.Critical, StringResources2.GetString(8130))
                textPath.Dispose()
                Return False
            End Try

            ' Glyph outlines are added with their origin at (0,0) in GDI+ coordinates, where Y
            ' grows downward; the later mirror corrects this.
            textPath.AddString(text, textFont.FontFamily, textFont.Style, textFont.Size, New Point(0, 0), StringFormat.GenericDefault)
            textFont.Dispose()

            points = New On3dPointArray
            startPoint = New On2dPoint
            curves = New List(Of OnCurve)

            ' Without path points the path is disposed and the function returns the Boolean
            ' default, False.
            If textPath.PathPoints Is Nothing Then textPath.Dispose() : Exit Function

            Dim pointIndex As Integer
            ' points buffers the control points of the segment being built. Each segment ends at
            ' the point that starts the next one, so after a curve is emitted the buffer is reset
            ' to the current point. Example: Start A then Line B gives A,B, emits a line, and
            ' leaves B in the buffer.
            For pointIndex = 0 To textPath.PathPoints.Length - 1
                Dim pt As PointF = textPath.PathPoints(pointIndex)
                Dim pointX As Single = pt.X
                Dim pointY As Single = pt.Y
                Select Case textPath.PathTypes(pointIndex)
                    ' A Start point opens a new figure: leftovers are discarded and the point is
                    ' remembered so the figure can be closed later.
                    Case System.Drawing.Drawing2D.PathPointType.Start
                        points.Empty()
                        points.Append(pt.X, pt.Y, 0)
                        startPoint.Set(pt.X, pt.Y)
                    Case System.Drawing.Drawing2D.PathPointType.Line
                        points.Append(pt.X, pt.Y, 0)
                        If Not (points.Count = 2) Then Continue For
                        ' Two points make a degree-1 Bezier, that is a straight segment, which is
                        ' converted to NURBS form.
                        Dim lineBezier As New OnBezierCurve(points)
                        Dim lineNurbs As New OnNurbsCurve
                        lineBezier.GetNurbForm(lineNurbs)

                        curves.Add(lineNurbs.Duplicate())
                        points.Empty()
                        points.Append(pt.X, pt.Y, 0)
                    Case System.Drawing.Drawing2D.PathPointType.Bezier
                        points.Append(pt.X, pt.Y, 0)
                        ' GDI+ stores a cubic as three points following the current point, so a
                        ' curve is emitted only when the buffer reaches four. Example: P0 is
                        ' buffered, P1 and P2 continue, and P3 emits.
                        If Not (points.Count = 4) Then Continue For
                        Dim curveBezier As New OnBezierCurve(points)
                        Dim curveNurbs As New OnNurbsCurve
                        curveBezier.GetNurbForm(curveNurbs)
                        curves.Add(curveNurbs.Duplicate())
                        points.Empty()
                        points.Append(pt.X, pt.Y, 0)
                    Case Else
                        ' Point types carrying extra flag bits, such as a closing marker combined
                        ' with Line or Bezier, land here. The same four-point and two-point rules
                        ' still emit the figure's last segment.
                        points.Append(pt.X, pt.Y, 0)
                        If points.Count = 4 Then
                            Dim curveBezier As New OnBezierCurve(points)
                            Dim curveNurbs As New OnNurbsCurve
                            curveBezier.GetNurbForm(curveNurbs)
                            curves.Add(curveNurbs)
                            points.Empty()
                            points.Append(pt.X, pt.Y, 0)
                        End If
                        If points.Count = 2 Then
                            Dim lineBezier As New OnBezierCurve(points)
                            Dim lineNurbs As New OnNurbsCurve
                            lineBezier.GetNurbForm(lineNurbs)
                            curves.Add(lineNurbs.Duplicate())
                            points.Empty()
                            points.Append(pt.X, pt.Y, 0)
                        End If
                        ' When the type's text matches one of three resource strings, the figure
                        ' is closed by appending its start point. Right after a segment is emitted
                        ' the buffer then holds two points. A closing line is added unless the
                        ' current point already equals the start, and the buffer is cleared.
                        If textPath.PathTypes(pointIndex).ToString = _
                            StringResources2.GetString(44485) Or _
                            textPath.PathTypes(pointIndex).ToString = _
                            StringResources2.GetString(44492) Or _
                            textPath.PathTypes(pointIndex).ToString = _
                            StringResources2.GetString(44499) Then
                            points.Append(startPoint.x, startPoint.y, 0)
                            If points.Count = 2 Then
                                If Not (pt.X = startPoint.x And pt.Y = startPoint.y) Then
                                    Dim closeBezier As New OnBezierCurve(points)
                                    Dim closeNurbs As New OnNurbsCurve
                                    closeBezier.GetNurbForm(closeNurbs)
                                    curves.Add(closeNurbs.Duplicate())
                                End If
                                points.Empty()
                            End If
                        End If

                End Select

            Next
            textPath.Dispose()

            ' Mirroring across the plane through the origin with normal (0,1,0) negates Y and
            ' turns the downward GDI+ layout upright. Each curve is duplicated, tagged with a user
            ' string holding the source text, mirrored, and merged into textBox.
            textBox = New OnBoundingBox
            mirrorXform = New OnXform
            mirrorXform.Mirror(New On3dPoint(0, 0, 0), New On3dVector(0, 1, 0))
            Dim mirrorIndex As Integer
            For mirrorIndex = 0 To curves.Count - 1
                Dim mirroredCurve As OnCurve = curves(mirrorIndex).Duplicate
                mirroredCurve.SetUserString(StringResources2.GetString(28705), text)
                mirroredCurve.Transform(mirrorXform)
                curves(mirrorIndex) = mirroredCurve
                textBox.Union(mirroredCurve.BoundingBox)
            Next

            ' textBox is measured after mirroring, so translating by its negated center puts the
            ' text's center at the origin. Example: a box from (0,-14) to (40,0) has center
            ' (20,-7) and moves to span (-20,-7) to (20,7).
            Dim moveXform As New OnXform
            moveXform.Translation(-textBox.Center.x, -textBox.Center.y, -textBox.Center.z)

            Dim moveIndex As Integer
            For moveIndex = 0 To curves.Count - 1
                Dim movedCurve As OnCurve = curves(moveIndex).Duplicate
                movedCurve.Transform(moveXform)
                curves(moveIndex) = movedCurve
            Next

            ' This is the height of the whole string's box, so ascenders and descenders of all
            ' glyphs count.
            Dim boxHeight As Double = Math.Abs(textBox.Min.y - textBox.Max.y)

            textHeight = CDbl(textSize)


            ' Example: a textSize of 10 and a box 14 tall give a factor of about 0.714, so the
            ' scaled box is 10 tall. Scaling about the origin keeps the text centered.
            scaleFactor = textHeight / boxHeight
            Dim scaleXform As New OnXform
            scaleXform.Scale(New RMA.OpenNURBS.On3dPoint(0, 0, 0), scaleFactor)
            Dim scaleIndex As Integer
            For scaleIndex = 0 To curves.Count - 1
                Dim scaledCurve As OnCurve = curves(scaleIndex).Duplicate
                Dim transformed As Boolean = scaledCurve.Transform(scaleXform)
                curves(scaleIndex) = scaledCurve
            Next
            resultCurves = curves.ToArray
            Return True
        End Function

        ''' <summary>
        ''' Returns False when no interior point is found, when the text curves cannot be built, or
        ''' when the curve's group members cannot be read; otherwise it returns True. The Double
        ''' height is passed on to CreateTextCurves, which takes a Decimal.
        ''' </summary>
        Public Function PlaceTextAlongCurve(ByVal curveObject As MRhinoCurveObject, _
                                            ByVal text As String, ByVal textHeight As Double, _
                                            ByVal plane As OnPlane, ByVal groupWithCurve As Boolean, _
                                            ByVal layer As OnLayer) As Boolean
            'Declare Variables
            Dim centerPoint As On3dPoint = Nothing
            ' Only the point is used: the Boolean result is not checked, and a Nothing point is
            ' the failure signal.
            Dim pointFound As Boolean = GetCentroidOrInteriorPoint(curveObject.Curve, centerPoint)
            If centerPoint Is Nothing Then
                Return False
            End If
            Dim textPlane As New OnPlane(plane)
            Dim emptyPlane As New OnPlane
            Dim textCurveObjects As New List(Of MRhinoCurveObject)
            Dim placedObjects As New List(Of MRhinoObject)

            ' textPlane keeps the orientation of the given plane but sits at the curve's interior
            ' point, where the text will be centered.
            textPlane.SetOrigin(centerPoint)
            '###########
            'Create curves from name text
            '###########
            Dim textCurves() As RMA.OpenNURBS.OnCurve = Nothing
            Dim textCreated As Boolean = Nothing
            textCreated = CreateTextCurves(text, textHeight, textCurves)
            If Not textCreated Then Return False

            'Move letter boundingbox center
            '###########
            Dim textBox As New OnBoundingBox
            Dim curveIndex As Integer = 0
            ' Each curve becomes its own document object and is tagged through a copy of its
            ' attributes with a user string from resources. textBox collects the extent of all the
            ' letters.
            For curveIndex = 0 To textCurves.Length - 1
                textBox.Union(textCurves(curveIndex).BoundingBox)
                Dim curve_id As RMA.Rhino.MRhinoCurveObject = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.AddCurveObject(textCurves(curveIndex))
                If Not curve_id Is Nothing Then
                    Dim curve_att As RMA.Rhino.MRhinoObjectAttributes = New MRhinoObjectAttributes(curve_id.Attributes)
                    If Not curve_att Is Nothing Then
                        Dim text_att As RMA.Rhino.MRhinoObjRef = New RMA.Rhino.MRhinoObjRef(CType(curve_id, MRhinoObject))
                        Dim userset As Boolean = curve_att.SetUserString(StringResources2.GetString(44506), StringResources2.GetString(44529))
                        Dim modi As Boolean = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(text_att, curve_att)
                    End If
                End If
                textCurveObjects.Add(curve_id)
            Next

            ' The curves arrive already centered from CreateTextCurves, so this translation is
            ' usually close to zero. It centers the document objects on the origin before they are
            ' mapped onto the plane.
            Dim centerXform As New OnXform
            centerXform.Translation(-textBox.Center.x, -textBox.Center.y, -textBox.Center.z)

            Dim centeredObjects As New List(Of MRhinoObject)

            For Each textCurveObject As MRhinoCurveObject In textCurveObjects
                Dim centeredObject As MRhinoObject = Nothing
                Dim textCurveRef As New MRhinoObjRef(CType(textCurveObject, MRhinoObject))
                ' TransformObject hands back the transformed object. Only non-Nothing results are
                ' kept, and every later step works on these returned objects.
                centeredObject = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.TransformObject(textCurveRef, centerXform)
                If Not centeredObject Is Nothing Then
                    centeredObjects.Add(centeredObject)
                End If
            Next

            'Move to plane
            Dim worldPlane As New OnPlane(New On3dPoint(0, 0, 0), New On3dPoint(1, 0, 0), New On3dPoint(0, 1, 0))
            Dim planeXform As New OnXform
            ' The change-of-basis transform between textPlane and the world XY plane carries each
            ' centered letter from around the origin to its place relative to textPlane.
            Dim basisChanged As Boolean = planeXform.ChangeBasis(textPlane, worldPlane)
            For Each centeredObject As MRhinoObject In centeredObjects
                Dim centeredRef As New MRhinoObjRef(CType(centeredObject, MRhinoObject))
                placedObjects.Add(RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.TransformObject(centeredRef, planeXform))
                ' CreatedObjects is declared outside these functions. References are added at
                ' several stages, so the same letter can be recorded more than once.
                CreatedObjects.Add(centeredRef)
            Next


            'Check if name is collision with curve
            For curveIndex = 0 To placedObjects.Count - 1
                'Get letter
                Dim letterRef As New MRhinoObjRef(CType(placedObjects.Item(curveIndex), MRhinoObject))
                ' Only the first colliding letter triggers handling. ArrangeObjects receives all
                ' placed letters plus the curve and fills arrangedObjects.
                If RMA.Rhino.RhUtil.RhinoPlanarCurveCollisionTest(letterRef.Curve, curveObject.Curve) Then
                    Dim collisionResolved As Boolean = True

                    Dim arrangedObjects As New List(Of MRhinoObject)
                    Dim arranged As Boolean = ArrangeObjects(placedObjects, curveObject.Curve, arrangedObjects)

                    'Letter: test if collision is still true
                    Dim letterIndex As Integer = 0
                    ' If any rearranged letter still collides, the loop exits and the original
                    ' placement stays; otherwise the arranged objects replace it. Either way only
                    ' one attempt is made.
                    For letterIndex = 0 To arrangedObjects.Count - 1
                        Dim arrangedRef As New MRhinoObjRef(CType(arrangedObjects(letterIndex), MRhinoObject))
                        If RMA.Rhino.RhUtil.RhinoPlanarCurveCollisionTest(arrangedRef.Curve, curveObject.Curve) Then collisionResolved = False
                    Next
                    If collisionResolved = False Then Exit For

                    'Replace letters with the arranged ones
                    placedObjects.Clear()
                    placedObjects.AddRange(arrangedObjects)


                    Exit For
                End If
            Next

            '###########
            'Put on layer
            '###########
            If Not layer Is Nothing Then
                ' A negative index means no layer of that name exists, so the given layer is added
                ' and its new index is used.
                Dim layerIndex As Integer = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_layer_table.FindLayer(layer.LayerName)
                If layerIndex < 0 Then layerIndex = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_layer_table.AddLayer(layer)

                ' Every placed letter is moved onto that layer through a modified copy of its
                ' attributes.
                For curveIndex = 0 To placedObjects.Count - 1
                    Dim layerRef As New MRhinoObjRef(CType(placedObjects.Item(curveIndex), MRhinoObject))
                    Dim layerAttributes As New MRhinoObjectAttributes(placedObjects.Item(curveIndex).Attributes)
                    layerAttributes.m_layer_index = layerIndex
                    Dim layerModified As Boolean = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(layerRef, layerAttributes)
                    CreatedObjects.Add(layerRef)
                Next

            End If
            '###########
            'Add to group
            '###########
            If groupWithCurve Then


                'Letters: Add to group
                Dim groupIndex As Integer = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_group_table.AddGroup(New OnGroup)
                ' A new empty group is created, and each letter joins it through a copy of its
                ' attributes written back to the document.
                For curveIndex = 0 To placedObjects.Count - 1
                    Dim letterAttributes As New MRhinoObjectAttributes(placedObjects.Item(curveIndex).Attributes)
                    letterAttributes.AddToGroup(groupIndex)
                    Dim groupRef As New MRhinoObjRef(placedObjects.Item(curveIndex))
                    RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(groupRef, letterAttributes)
                    CreatedObjects.Add(groupRef)
                Next

                'Curve: Add to group
                Dim topGroupIndex As Integer = curveObject.Attributes.TopGroup
                ' If the curve already belongs to a group, every member of its top group joins the
                ' new group, so the existing group stays together with the text. Otherwise only
                ' the curve, looked up by its id, is added.
                If topGroupIndex <> -1 Then
                    Dim curveGroup = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_group_table(topGroupIndex)
                    Dim groupMembers() As RMA.Rhino.MRhinoObject = Nothing
                    curveGroup.Members(groupMembers)
                    ' Returning here leaves the letters already placed, layered and grouped in the
                    ' document.
                    If groupMembers Is Nothing Then Return False
                    Dim lastMemberIndex As Integer = groupMembers.Length - 1
                    For memberIndex As Integer = 0 To lastMemberIndex
                        Dim member As RMA.Rhino.MRhinoObject = groupMembers(memberIndex)
                        Dim memberAttributes As New MRhinoObjectAttributes(member.Attributes)
                        memberAttributes.AddToGroup(groupIndex)
                        Dim memberModified As Boolean = member.ModifyAttributes(memberAttributes)
                        CreatedObjects.Add(New RMA.Rhino.MRhinoObjRef(member))
                    Next
                Else
                    Dim foundCurveObject As RMA.Rhino.MRhinoObject = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.LookupObject(curveObject.Attributes.m_uuid)
                    Dim curveAttributes As New MRhinoObjectAttributes(foundCurveObject.Attributes)
                    curveAttributes.AddToGroup(groupIndex)
                    foundCurveObject.ModifyAttributes(curveAttributes)
                    Dim curveRef As New RMA.Rhino.MRhinoObjRef(foundCurveObject)
                    CreatedObjects.Add(curveRef)
                End If

            End If

            Return True

        End Function


#End Region

    End Module
End Namespace
