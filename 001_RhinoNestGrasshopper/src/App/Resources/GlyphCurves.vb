' Builds outline curves for a text string and places them in Rhino space, and separately finds a
' plane on the largest planar face of a brep. TextToCurves does the core work: it renders the
' string through a GDI+ path in the SimSun font, converts the path points to line and polyline
' segments, joins them, flips Y and centres the result on the world origin. TextOnPlane moves
' those centred curves onto a given plane, while TextOnCurve and TextInBoundingBox only choose
' that plane. Each function reports failure by returning False, so callers must check it before
' using the ByRef output.
Namespace App.Resources
Module GlyphCurves

    ' Creates text geometry for a string of text on the plane of a planar curve
    ' Returns true on success, and false on failure
    Public Function TextOnCurve(ByVal curve As Rhino.Geometry.Curve,
                                ByVal text As String,
                                ByVal height As Decimal,
                                ByRef textCurves() As Rhino.Geometry.Curve) As Boolean

        Dim textPlane As Rhino.Geometry.Plane
        ' TryGetPlane fails for a non-planar curve; textCurves is then left unassigned.
        If Not curve.TryGetPlane(textPlane) Then
            Return False
        End If

        ' Centring the origin on the curve's bounding box places the text in the middle of the
        ' curve rather than at the plane origin TryGetPlane chose.
        textPlane.Origin = curve.GetBoundingBox(True).Center

        ' text on a horizontal curve is set in the world XY directions
        If textPlane.ZAxis = New Rhino.Geometry.Vector3d(0, 0, 1) Or textPlane.ZAxis = New Rhino.Geometry.Vector3d(0, 0, -1) Then
            ' The vector comparison is exact, so only a normal of exactly ±Z is reset. Replacing a
            ' downward-facing plane with world XY keeps X right and Y up, so the text reads
            ' unmirrored from above.
            textPlane = New Rhino.Geometry.Plane(textPlane.Origin, New Rhino.Geometry.Vector3d(1, 0, 0), New Rhino.Geometry.Vector3d(0, 1, 0))
        End If

        Return TextOnPlane(textPlane, text, height, textCurves)

    End Function

    ''' <summary>
    ''' Creates text curves for a string of text
    ''' </summary>
    ''' <param name="plane">The plane on which to create the text</param>
    ''' <param name="text">The text</param>
    ''' <param name="height">The height of the text</param>
    ''' <param name="textCurves">The resulting curves</param>
    ''' <returns>True on success, false on failure</returns>
    Public Function TextOnPlane(ByVal plane As Rhino.Geometry.Plane,
                                ByVal text As String,
                                ByVal height As Decimal,
                                ByRef textCurves() As Rhino.Geometry.Curve) As Boolean

        Dim all As Rhino.Geometry.Curve() = Nothing

        ' On success, all holds curves lying in world XY and centred on the origin, which is what
        ' the basis change below relies on.
        If Not TextToCurves(text, height, all) Then
            Return False
        End If

        Dim worldXY As New Rhino.Geometry.Plane(New Rhino.Geometry.Point3d(0, 0, 0), New Rhino.Geometry.Vector3d(1, 0, 0), New Rhino.Geometry.Vector3d(0, 1, 0))
        ' ChangeBasis(plane, worldXY) reads each point's coordinates as coordinates in the target
        ' plane. Local (x, y, 0) therefore lands at plane.Origin + x·XAxis + y·YAxis, so the text
        ' ends up centred on the plane origin.
        Dim planeXform As Rhino.Geometry.Transform = Rhino.Geometry.Transform.ChangeBasis(plane, worldXY)

        ' get the curves
        Dim transformedCurves As New List(Of Rhino.Geometry.Curve)
        For Each textCurve As Rhino.Geometry.Curve In all
            ' Curves are transformed in place; the returned array holds the same curve objects.
            textCurve.Transform(planeXform)
            transformedCurves.Add(textCurve)
        Next

        textCurves = transformedCurves.ToArray()

        Return True

    End Function

    ' Creates text geometry for a string of text
    ' Returns true on success, and false on failure
    Public Function TextInBoundingBox(ByVal box As Rhino.Geometry.BoundingBox,
                                      ByVal text As String,
                                      ByVal height As Decimal,
                                      ByRef textCurves() As Rhino.Geometry.Curve) As Boolean

        ' ****************************************************************
        ' **** Rhino works in this plane, *ALL* text is set in this plane. ****
        ' **** It is 2D, with Y+ up and X+ right as usual for 2d. ****
        ' **** It is really UV, with U->X and V->Y, but people like XY. ****
        ' **** Mapping from plane to world is automatic and complicated.
        Dim textPlane As New Rhino.Geometry.Plane(New Rhino.Geometry.Point3d(0, 0, 0), New Rhino.Geometry.Vector3d(1, 0, 0), New Rhino.Geometry.Vector3d(0, 1, 0))

        ' The plane keeps world XY axes and is only moved to the box's XY centre at its top Z, so
        ' the text lies flat on the top face.
        textPlane.Origin = New Rhino.Geometry.Point3d(box.Center.X, box.Center.Y, box.Max.Z)

        Dim all As Rhino.Geometry.Curve() = Nothing
        Dim success As Boolean = TextOnPlane(textPlane, text, height, all)

        ' This is assigned even on failure, in which case it is Nothing.
        textCurves = all
        Return success

    End Function

    ''' <summary>
    ''' Creates text curves for a string of text
    ''' </summary>
    ''' <param name="text">The text</param>
    ''' <param name="height">The height of the text</param>
    ''' <param name="textCurves">The resulting curves</param>
    ''' <returns>True on success, false on failure</returns>
    Public Function TextToCurves(ByVal text As String,
                                 ByVal height As Decimal,
                                 ByRef textCurves() As Rhino.Geometry.Curve) As Boolean

        ' Empty text or zero height returns False before any GDI+ objects are created. Negative
        ' heights are not rejected here.
        If text.Length = 0 Then
            Return False
        End If

        If height = 0 Then
            Return False
        End If

        Dim path As New System.Drawing.Drawing2D.GraphicsPath()

        Dim font As System.Drawing.Font
        Try
            ' The Decimal height is converted to the Single em size of the font.
            font = New System.Drawing.Font("SimSun", height, System.Drawing.FontStyle.Regular)
        Catch ex As Exception
            ' If creating the font throws, the user is shown a message box and the path is
            ' disposed before returning False.
            Dim result As MsgBoxResult = MsgBox("The SimSun font does not exists on this system and is used for text rendering.", MsgBoxStyle.Critical, "Error")
            path.Dispose()
            Return False
        End Try

        ' The figure starts at the GDI+ origin, where Y grows downward; font.Size is passed as the
        ' em size.
        Call path.AddString(text, font.FontFamily, font.Style, font.Size, New System.Drawing.Point(0, 0), System.Drawing.StringFormat.GenericDefault)
        font.Dispose()

        Dim points As New List(Of Rhino.Geometry.Point2d)
        Dim startPoint As New Rhino.Geometry.Point2d
        Dim index As Integer
        Dim pathPoint As System.Drawing.PointF
        Dim pointX As Single
        Dim pointY As Single

        Dim segments As New List(Of Rhino.Geometry.Curve)
        Dim otherCurves As New List(Of Rhino.Geometry.Curve)
        If path.PathPoints Is Nothing Then
            path.Dispose()
            Return False
        Else
            ' PathPoints and PathTypes are parallel arrays, so index pairs each point with its
            ' type byte.
            For index = 0 To path.PathPoints.Length - 1
                pathPoint = path.PathPoints(index)
                pointX = pathPoint.X
                pointY = pathPoint.Y

                Select Case path.PathTypes(index)

                    Case System.Drawing.Drawing2D.PathPointType.Start


                        ' A Start point begins a new figure: pending points are dropped and
                        ' startPoint is kept so the figure can be closed later.
                        points.Clear()
                        points.Add(New Rhino.Geometry.Point2d(pathPoint.X, pathPoint.Y))
                        startPoint = New Rhino.Geometry.Point2d(pathPoint.X, pathPoint.Y)

                    Case System.Drawing.Drawing2D.PathPointType.Line

                        points.Add(New Rhino.Geometry.Point2d(pathPoint.X, pathPoint.Y))

                        ' Each Line point pairs with the previous point to make one segment. The
                        ' end point is then kept as the start of the next segment.
                        If (points.Count = 2) Then

                            Dim lineStart As New Rhino.Geometry.Point3d(points(0).X, points(0).Y, 0)
                            Dim lineEnd As New Rhino.Geometry.Point3d(points(1).X, points(1).Y, 0)

                            Dim line As New Rhino.Geometry.LineCurve(lineStart, lineEnd)
                            If Not line Is Nothing Then
                                segments.Add(line)
                            End If

                            points.Clear()
                            points.Add(New Rhino.Geometry.Point2d(pathPoint.X, pathPoint.Y))
                        End If

                    Case System.Drawing.Drawing2D.PathPointType.Bezier
                        points.Add(New Rhino.Geometry.Point2d(pathPoint.X, pathPoint.Y))
                        ' A cubic Bézier needs three points after its start. At four points a
                        ' PolylineCurve is built through start, both controls and end, i.e. the
                        ' control polygon rather than the curve. The end point is then kept.
                        If (points.Count = 4) Then

                            Dim polylinePoints As New List(Of Rhino.Geometry.Point3d)
                            For Each point2d In points
                                Dim point3d As New Rhino.Geometry.Point3d(point2d.X, point2d.Y, 0)
                                polylinePoints.Add(point3d)
                            Next
                            Dim polyline As New Rhino.Geometry.PolylineCurve(polylinePoints)
                            If Not polyline Is Nothing Then
                                segments.Add(polyline)
                            End If

                            points.Clear()
                            points.Add(New Rhino.Geometry.Point2d(pathPoint.X, pathPoint.Y))

                        End If

                    ' Select Case matches exact values, so points whose type has extra flag bits,
                    ' such as Line or Bezier combined with CloseSubpath, land here and are handled
                    ' by point count.
                    Case Else

                        points.Add(New Rhino.Geometry.Point2d(pathPoint.X, pathPoint.Y))

                        ' Trace for Bezier|CloseSubpath: points were [start, c1, c2], adding the
                        ' end gives 4 and emits the polyline, leaving [end]. That count of 1 skips
                        ' the line check below, and the close step then adds startPoint.
                        If (points.Count = 4) Then

                            Dim polylinePoints As New List(Of Rhino.Geometry.Point3d)
                            For Each point2d In points
                                Dim point3d As New Rhino.Geometry.Point3d(point2d.X, point2d.Y, 0)
                                polylinePoints.Add(point3d)
                            Next
                            Dim polyline As New Rhino.Geometry.PolylineCurve(polylinePoints)
                            If Not polyline Is Nothing Then
                                segments.Add(polyline)
                            End If

                            points.Clear()
                            points.Add(New Rhino.Geometry.Point2d(pathPoint.X, pathPoint.Y))

                        End If

                        ' Trace for Line|CloseSubpath: points were [prev], adding gives 2 and
                        ' emits a line, leaving [current] for the close step.
                        If (points.Count = 2) Then

                            Dim lineStart As New Rhino.Geometry.Point3d(points(0).X, points(0).Y, 0)
                            Dim lineEnd As New Rhino.Geometry.Point3d(points(1).X, points(1).Y, 0)

                            Dim line As New Rhino.Geometry.LineCurve(lineStart, lineEnd)
                            If Not line Is Nothing Then
                                segments.Add(line)
                            End If

                            points.Clear()
                            points.Add(New Rhino.Geometry.Point2d(pathPoint.X, pathPoint.Y))
                        End If

                        ' CloseSubpath (0x80) marks the last point of a figure. A segment back to
                        ' startPoint closes the outline.
                        If (path.PathTypes(index) And System.Drawing.Drawing2D.PathPointType.CloseSubpath) <> 0 Then
                            points.Add(startPoint)
                            If (points.Count = 2) Then
                                ' If the figure already ended on its start point, no zero-length
                                ' line is added; points are cleared either way.
                                If points(0) <> points(1) Then
                                    segments.Add(New Rhino.Geometry.LineCurve(New Rhino.Geometry.Point3d(points(0).X, points(0).Y, 0), New Rhino.Geometry.Point3d(points(1).X, points(1).Y, 0)))
                                End If
                                points.Clear()
                            End If
                        End If

                End Select

            Next

            Dim segmentArray As Rhino.Geometry.Curve() = segments.ToArray()

            ' join curves
            Dim joinedCurves As Rhino.Geometry.Curve() = Rhino.Geometry.Curve.JoinCurves(segmentArray)

            Dim mirroredCurves As New List(Of Rhino.Geometry.Curve)

            Dim textBox As New Rhino.Geometry.BoundingBox()
            Dim boxCount As Integer = 0
            For Each joinedCurve In joinedCurves

                Dim mirrorXform As New Rhino.Geometry.Transform()
                ' Mirroring in the plane through the origin with normal +Y turns GDI+'s downward Y
                ' into Rhino's upward Y.
                mirrorXform = Rhino.Geometry.Transform.Mirror(New Rhino.Geometry.Point3d(0, 0, 0), New Rhino.Geometry.Vector3d(0, 1, 0))

                joinedCurve.Transform(mirrorXform)

                Dim curveBox As Rhino.Geometry.BoundingBox = joinedCurve.GetBoundingBox(False)

                ' The first box is assigned rather than unioned because a default BoundingBox
                ' would pull the origin into the text extent.
                If boxCount = 0 Then
                    textBox = curveBox
                    boxCount += 1
                Else
                    textBox.Union(curveBox)
                End If

                mirroredCurves.Add(joinedCurve)
            Next

            Dim centerXform As New Rhino.Geometry.Transform()

            ' calculate bounding box
            Dim halfWidth As Double = Math.Abs(textBox.Max.X - textBox.Min.X) * -0.5
            Dim halfHeight As Double = Math.Abs(textBox.Max.Y - textBox.Min.Y)
            halfHeight /= 2

            ' Example: a mirrored text box spanning X 0..40 and Y -12..-2 has centre (20, -7). The
            ' translation (-20, 7) moves it to X -20..20 and Y -5..5, centred on the origin.
            centerXform = Rhino.Geometry.Transform.Translation(-textBox.Center.X, -textBox.Center.Y, 0)

            ' create curves
            Dim centeredCurves As New List(Of Rhino.Geometry.Curve)
            For Each textCurve As Rhino.Geometry.Curve In mirroredCurves
                textCurve.Transform(centerXform)
                centeredCurves.Add(textCurve)
            Next

            ' These are the same curve objects that were joined, mirrored and translated in place.
            textCurves = centeredCurves.ToArray()
            path.Dispose()

            Return True

        End If

    End Function

    ''' <summary>
    ''' Returns the frame of the planar face with the largest meshed area, with its Z axis set
    ''' opposite to the face's normal in the brep.
    ''' </summary>
    Public Function FindLargestPlanarFace(
                    ByVal brep As Rhino.Geometry.Brep,
                    ByRef plane As Rhino.Geometry.Plane) As Boolean

        ' check brep
        If brep Is Nothing Then
            Return False
        End If
        Dim faceCount As Integer = brep.Faces.Count
        ' A brep with no faces yields False and leaves plane unassigned.
        If faceCount < 1 Then
            Return False
        End If

        ' calculate biggest planar face area
        Dim largestArea As Double = 0.0
        Dim largestSurface As Rhino.Geometry.NurbsSurface = Nothing
        For faceIndex As Integer = 0 To faceCount - 1
            Dim initialArea As Double = 0.0
            Dim face As Rhino.Geometry.BrepFace = brep.Faces(faceIndex)
            ' Non-planar faces are ignored entirely, however large.
            If face.IsPlanar() = True Then
                Dim faceBrep As Rhino.Geometry.Brep = face.ToBrep()
                ' Meshing the single-face brep made from this face makes trims count in the area;
                ' the areas of all returned meshes are summed.
                Dim meshes As Rhino.Geometry.Mesh() = Rhino.Geometry.Mesh.CreateFromBrep(faceBrep)
                Dim faceArea As Double = 0.0
                Dim nurbs As Rhino.Geometry.NurbsSurface = face.ToNurbsSurface()
                If nurbs Is Nothing Then
                    ' A face that cannot produce a NURBS surface is skipped before its area is
                    ' measured.
                    Continue For
                End If
                For Each mesh As Rhino.Geometry.Mesh In meshes
                    faceArea = faceArea +
                        Rhino.Geometry.AreaMassProperties.Compute(mesh).Area
                Next
                Dim uDomain As Rhino.Geometry.Interval = face.Domain(0)
                Dim vDomain As Rhino.Geometry.Interval = face.Domain(1)
                Dim framePlane As New Rhino.Geometry.Plane
                ' The frame origin is the point at the middle of the untrimmed parameter domain.
                ' Because the face is planar, its normal is the same everywhere.
                Dim frameFound As Boolean = face.FrameAt(uDomain.Mid, vDomain.Mid, framePlane)

                ' The comparison is strict, so on equal areas the earlier face index wins.
                If (faceArea > largestArea) Then
                    largestArea = faceArea
                    If face.OrientationIsReversed = False Then
                        ' FrameAt follows the surface normal, and OrientationIsReversed says
                        ' whether the brep uses the opposite normal. Flipping only when it is
                        ' False leaves Z opposite the brep normal in both cases. Flip swaps X and
                        ' Y and negates Z.
                        framePlane.Flip()
                    End If
                    largestSurface = nurbs
                    plane = framePlane
                End If
            End If
        Next
        ' No planar face with a positive area was found, so plane was never assigned.
        If largestArea = 0.0 Then
            Return False
        End If

        Return True
    End Function

End Module
End Namespace
