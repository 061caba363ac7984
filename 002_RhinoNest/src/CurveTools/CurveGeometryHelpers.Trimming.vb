' Helpers that trim, split and build lines between OpenNURBS curves, each working on a duplicate
' of its input curve and handing results back through ByRef parameters with a Boolean status. The
' trim and split routines share one pattern: they find curve parameters for the start and end
' points, then use the z sign of the normal from IsPlanar to pick which way a closed curve is cut.
' GetMidPoint feeds the seam placement in the trim routines. BuildBridgeCurves passes its two
' offset lines to CreateIntersectionLine, and FindIntersectionSegment hands its hit points to
' FindClosestPointOnCurve. FindFarthestPlanePoint is separate: it samples a curve as a polyline
' against a plane.
Namespace CurveTools
    Partial Module CurveGeometryHelpers

        ''' <summary>
        ''' Builds two lines beside the line from the base point to the first curve, offset by half the width on each side,
        ''' and cuts them between the two curves.
        ''' </summary>
        ''' <param name="firstCurve">first curve</param>
        ''' <param name="secondCurve">second curve</param>
        ''' <param name="basePoint">point the lines start from</param>
        ''' <param name="width">distance between the two lines</param>
        ''' <param name="bridgeCurves">the two resulting lines</param>
        ''' <returns></returns>
        Public Function BuildBridgeCurves(ByVal firstCurve As RMA.OpenNURBS.OnCurve, ByVal secondCurve As RMA.OpenNURBS.OnCurve, ByVal basePoint As RMA.OpenNURBS.IOn3dPoint, ByVal width As Double, ByRef bridgeCurves() As RMA.OpenNURBS.OnCurve) As Boolean
            ' The base line runs from basePoint to the point on firstCurve nearest to it. Both
            ' bridge lines are copies of that line, shifted sideways and then stretched.
            Dim closestParam As Double
            Dim foundClosest As Boolean
            foundClosest = firstCurve.GetClosestPoint(basePoint, closestParam)

            Dim closestPoint As New RMA.OpenNURBS.On3dPoint
            closestPoint = firstCurve.PointAt(closestParam)
            ' direction points from basePoint toward firstCurve. Its unit form sets the sideways
            ' offset, and later its scaled form sets how far both ends are stretched.
            Dim direction As New RMA.OpenNURBS.On3dVector(closestPoint - basePoint)
            Dim offset As RMA.OpenNURBS.On3dVector, leftShift As RMA.OpenNURBS.OnXform, rightShift As RMA.OpenNURBS.OnXform
            Dim rotation As New RMA.OpenNURBS.OnXform
            ' The rotation is 90 degrees about the world Z axis through closestPoint. Applied to a
            ' vector, only its turning part matters, so offset ends up perpendicular to direction
            ' in the XY plane.
            rotation.Rotation(90.0# * RMA.OpenNURBS.OnUtil.On_DEGREES_TO_RADIANS, New RMA.OpenNURBS.On3dVector(0.0#, 0.0#, 1.0#), closestPoint)
            offset = New RMA.OpenNURBS.On3dVector(direction)

            offset.Unitize()
            offset.Transform(rotation)

            ' Example: direction (10,0,0) unitizes to (1,0,0) and rotates to (0,1,0). With width 4
            ' that becomes (0,2,0), so the left line moves +2 in y and, after Reverse, the right
            ' line moves -2, leaving them 4 apart.
            offset = offset * width / 2.0#
            leftShift = New RMA.OpenNURBS.OnXform
            leftShift.Translation(offset)
            offset.Reverse()

            rightShift = New RMA.OpenNURBS.OnXform
            rightShift.Translation(offset)


            ' The line starts at closestPoint, so PointAtStart of each NURBS copy is the end near
            ' firstCurve and PointAtEnd is the end near basePoint.
            Dim baseLine As RMA.OpenNURBS.OnLineCurve
            baseLine = New RMA.OpenNURBS.OnLineCurve(closestPoint, basePoint)
            Dim leftNurbs As New RMA.OpenNURBS.OnNurbsCurve
            ' Both NURBS copies come from the same base line and differ only in the opposite
            ' shifts applied to them.
            Dim leftFormResult As Integer = baseLine.GetNurbForm(leftNurbs)
            Dim leftTransformed As Boolean = leftNurbs.Transform(leftShift)
            Dim rightNurbs As New RMA.OpenNURBS.OnNurbsCurve
            Dim rightFormResult As Integer = baseLine.GetNurbForm(rightNurbs)
            rightNurbs.Transform(rightShift)

            ' The box covers both curves. Its diagonal length is the distance each end of the
            ' offset lines is pushed outward.
            Dim box As RMA.OpenNURBS.OnBoundingBox
            box = New RMA.OpenNURBS.OnBoundingBox
            box.Union(firstCurve.BoundingBox())


            box.Union(secondCurve.BoundingBox())

            Dim diagonalLength As Double
            diagonalLength = box.Diagonal().Length()


            '初始直线长获取以后，转化为向量。
            direction.Unitize()
            direction = direction * diagonalLength

            Dim leftStart As RMA.OpenNURBS.On3dPoint
            leftStart = New RMA.OpenNURBS.On3dPoint(leftNurbs.PointAtStart())
            Dim leftEnd As RMA.OpenNURBS.On3dPoint
            leftEnd = New RMA.OpenNURBS.On3dPoint(leftNurbs.PointAtEnd())
            Dim rightStart As RMA.OpenNURBS.On3dPoint
            rightStart = New RMA.OpenNURBS.On3dPoint(rightNurbs.PointAtStart())
            Dim rightEnd As RMA.OpenNURBS.On3dPoint
            rightEnd = New RMA.OpenNURBS.On3dPoint(rightNurbs.PointAtEnd())


            Dim startShift As RMA.OpenNURBS.OnXform
            Dim endShift As RMA.OpenNURBS.OnXform
            startShift = New RMA.OpenNURBS.OnXform
            endShift = New RMA.OpenNURBS.OnXform
            ' direction is unitized before scaling, so each shift is the box diagonal length, e.g. 50
            ' units. Start points move past the first curve; end points move back past the base point.
            startShift.Translation(direction)
            direction.Reverse()
            endShift.Translation(direction)

            leftStart.Transform(startShift)
            rightStart.Transform(startShift)

            leftEnd.Transform(endShift)
            rightEnd.Transform(endShift)

            'Make the two offset lines


            Dim leftLine As RMA.OpenNURBS.OnLineCurve, rightLine As RMA.OpenNURBS.OnLineCurve
            ' Each stretched line runs from beyond firstCurve to behind basePoint, at the same
            ' sideways offset as before.
            leftLine = New RMA.OpenNURBS.OnLineCurve(leftStart, leftEnd)
            rightLine = New RMA.OpenNURBS.OnLineCurve(rightStart, rightEnd)
            ' Each line is passed as both input and output with the two curves. If either call
            ' returns False, the function stops before bridgeCurves is assigned, so the caller's
            ' array is left as it was.
            If Not CreateIntersectionLine(firstCurve, secondCurve, leftLine, leftLine) Then Return False
            If Not CreateIntersectionLine(firstCurve, secondCurve, rightLine, rightLine) Then Return False
            Dim curveList As New List(Of RMA.OpenNURBS.OnCurve)
            curveList.Add(leftLine)
            curveList.Add(rightLine)
            ' The array always holds the left line first (shifted by the +90 degree offset) and
            ' the right line second.
            bridgeCurves = curveList.ToArray
            If bridgeCurves Is Nothing Then Return False
            If bridgeCurves.Length <> 2 Then Return False
            Return True
        End Function
        ''' <summary>
        ''' Calculate the mid point of the two point.
        ''' </summary>
        ''' <param name="pointA">first point</param>
        ''' <param name="pointB">second point</param>
        ''' <returns></returns>
        Public Function GetMidPoint(ByVal pointA As RMA.OpenNURBS.On3dPoint, ByVal pointB As RMA.OpenNURBS.On3dPoint) As RMA.OpenNURBS.On3dPoint
            ' A line's parameter is linear along it, so the domain midpoint is the geometric
            ' midpoint. Example: (0,0,0) and (4,2,0) give (2,1,0).
            Dim connectingLine As RMA.OpenNURBS.OnLineCurve
            connectingLine = New RMA.OpenNURBS.OnLineCurve(pointA, pointB)
            Return connectingLine.PointAt(connectingLine.Domain.Mid)
        End Function

        ''' <summary>
        ''' Trims the curve of an object between two points.
        ''' The seam is moved to the middle of the two points and the direction of the trim follows the curve's plane normal.
        ''' </summary>
        ''' <param name="curveRef">object holding the curve</param>
        ''' <param name="startPoint">first point</param>
        ''' <param name="endPoint">second point</param>
        ''' <param name="trimmedCurve">the trimmed curve</param>
        ''' <returns></returns>
        Public Function TrimObjectCurveBetween(ByVal curveRef As RMA.Rhino.MRhinoObjRef, ByVal startPoint As RMA.OpenNURBS.On3dPoint, ByVal endPoint As RMA.OpenNURBS.On3dPoint, ByRef trimmedCurve As RMA.OpenNURBS.OnCurve) As Boolean
            ' Only a duplicate is trimmed, so the curve held by the object reference stays as it
            ' is.
            Dim workCurve As RMA.OpenNURBS.OnCurve
            workCurve = curveRef.Curve().DuplicateCurve()

            Dim midPoint As New RMA.OpenNURBS.On3dPoint
            midPoint = GetMidPoint(startPoint, endPoint)

            Dim startParam As Double, endParam As Double, seamParam As Double
            ' The seam goes to the curve point nearest the chord midpoint between the two points.
            ' ChangeClosedCurveSeam only changes closed curves, and the start and end parameters
            ' are found after the move so that they match the new parametrisation.
            If Not workCurve.GetClosestPoint(midPoint, seamParam) Then Return False
            Dim seamChanged As Boolean
            seamChanged = workCurve.ChangeClosedCurveSeam(seamParam)
            workCurve.GetClosestPoint(startPoint, startParam)

            Dim foundEnd As Boolean = workCurve.GetClosestPoint(endPoint, endParam)

            Dim curvePlane As RMA.OpenNURBS.OnPlane
            Dim planar As Boolean
            curvePlane = New RMA.OpenNURBS.OnPlane
            ' Only the plane's normal is used below. The planar result itself does not gate
            ' anything.
            planar = workCurve.IsPlanar(curvePlane, 0.001)
            Dim trimInterval As New RMA.OpenNURBS.OnInterval

            ' With a positive normal z the interval runs from the end parameter to the start
            ' parameter; otherwise it runs from start to end.
            If curvePlane.Normal.z > 0 Then
                trimInterval.Set(endParam, startParam)
            Else
                trimInterval.Set(startParam, endParam)
            End If

            If workCurve.Trim(trimInterval) Then
                trimmedCurve = workCurve
            Else
                ' The fallback flips the sign test, so for a positive or negative normal it tries
                ' the opposite order to the first attempt. For a normal z of exactly 0, both
                ' attempts use (start, end).
                If curvePlane.Normal.z < 0 Then
                    trimInterval.Set(endParam, startParam)
                Else
                    trimInterval.Set(startParam, endParam)
                End If
                ' ON_TrimCurve returns a new curve rather than trimming in place. When it fails,
                ' Nothing is returned and the check below reports False.
                workCurve = RMA.OpenNURBS.OnUtil.ON_TrimCurve(workCurve, trimInterval)
                trimmedCurve = workCurve
            End If
            If trimmedCurve Is Nothing Then Return False
            Return True
        End Function
        ''' <summary>
        ''' Trims a copy of the curve between two points.
        ''' The seam is moved to the middle of the two points and the direction of the trim follows the curve's plane normal.
        ''' </summary>
        ''' <param name="curve">curve that contains the edges</param>
        ''' <param name="startPoint">first point</param>
        ''' <param name="endPoint">second point</param>
        ''' <param name="trimmedCurve">the trimmed curve</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function TrimCurveBetween(ByVal curve As RMA.OpenNURBS.IOnCurve, ByVal startPoint As RMA.OpenNURBS.On3dPoint, ByVal endPoint As RMA.OpenNURBS.On3dPoint, ByRef trimmedCurve As RMA.OpenNURBS.OnCurve) As Boolean
            Dim workCurve As RMA.OpenNURBS.OnCurve = curve.DuplicateCurve()
            ' Cleared first, so every False return below leaves trimmedCurve as Nothing.
            trimmedCurve = Nothing
            Dim curvePlane As RMA.OpenNURBS.OnPlane
            Dim trimInterval As RMA.OpenNURBS.OnInterval
            Dim midPoint As RMA.OpenNURBS.On3dPoint
            midPoint = New RMA.OpenNURBS.On3dPoint
            midPoint = GetMidPoint(startPoint, endPoint)

            Dim startParam As Double, endParam As Double, seamParam As Double
            ' Same seam and parameter steps as TrimObjectCurveBetween, but without an object
            ' reference.
            If Not workCurve.GetClosestPoint(midPoint, seamParam) Then Return False

            workCurve.ChangeClosedCurveSeam(seamParam)
            workCurve.GetClosestPoint(startPoint, startParam)

            Dim foundEnd As Boolean = workCurve.GetClosestPoint(endPoint, endParam)
            curvePlane = New RMA.OpenNURBS.OnPlane

            Dim planar As Boolean = workCurve.IsPlanar(curvePlane, 0.001)
            trimInterval = New RMA.OpenNURBS.OnInterval

            If curvePlane.Normal.z > 0 Then
                trimInterval.Set(endParam, startParam)
            Else
                trimInterval.Set(startParam, endParam)
            End If

            ' Unlike TrimObjectCurveBetween, there is no ON_TrimCurve fallback; a rejected
            ' interval ends with False.
            Dim trimmed As Boolean = workCurve.Trim(trimInterval)
            If Not trimmed Then Return False
            ' trimmedCurve is set only when Trim succeeded.
            trimmedCurve = workCurve.DuplicateCurve()

            If trimmedCurve Is Nothing Then Return False
            Return True
        End Function
        ''' <summary>
        ''' Trims the curve between two points into the parts that are kept.
        ''' A closed curve gives one part, an open curve gives the part before and the part after the two points.
        ''' </summary>
        ''' <param name="curve">curve that contains the edges</param>
        ''' <param name="startPoint">first point</param>
        ''' <param name="endPoint">second point</param>
        ''' <param name="segments">the kept parts</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function TrimCurveIntoSegments(ByVal curve As RMA.OpenNURBS.IOnCurve, ByVal startPoint As RMA.OpenNURBS.On3dPoint, ByVal endPoint As RMA.OpenNURBS.On3dPoint, ByRef segments As List(Of RMA.OpenNURBS.OnCurve)) As Boolean
            ' The caller's list must already exist; its old contents are discarded.
            segments.Clear()
            Dim workCurve As RMA.OpenNURBS.OnCurve = curve.DuplicateCurve()
            Dim otherCurve As RMA.OpenNURBS.OnCurve = Nothing
            Dim curvePlane As RMA.OpenNURBS.OnPlane
            Dim midPoint As RMA.OpenNURBS.On3dPoint
            midPoint = New RMA.OpenNURBS.On3dPoint
            midPoint = GetMidPoint(startPoint, endPoint)
            ' Resetting the domain to [0,1] makes the parameters fractions of the curve. For
            ' example, start 0.2 and end 0.7.
            Dim domainSet As Boolean = workCurve.SetDomain(0.0#, 1.0#)
            Dim startParam As Double
            Dim foundStart As Boolean = workCurve.GetClosestPoint(startPoint, startParam)
            Dim endParam As Double
            Dim foundEnd As Boolean = workCurve.GetClosestPoint(endPoint, endParam)
            curvePlane = New RMA.OpenNURBS.OnPlane
            workCurve.IsPlanar(curvePlane, 0.001)

            ' For a closed curve both branches keep the arc that runs forward from endPoint to
            ' startPoint on the original curve. Under a positive normal the kept piece runs in the
            ' reversed direction.
            If workCurve.IsClosed Then
                'Trim the closed curve and return upon return.
                Dim trimInterval As New RMA.OpenNURBS.OnInterval


                If curvePlane.Normal.z > 0 Then

                    ' The seam moves to the end point. After Reverse the curve still starts there
                    ' but runs backward, so startParam has to be found again before the interval
                    ' from it to the domain end is built.
                    Dim seamChanged As Boolean = workCurve.ChangeClosedCurveSeam(endParam)
                    Dim reversed As Boolean = workCurve.Reverse()
                    Dim foundAgain As Boolean = workCurve.GetClosestPoint(startPoint, startParam)

                    trimInterval.Set(startParam, workCurve.Domain.Max)
                Else
                    ' The seam moves to the start point, so the interval from the re-found end
                    ' parameter to the domain end runs from endPoint around to startPoint.
                    Dim seamMoved As Boolean = workCurve.ChangeClosedCurveSeam(startParam)
                    workCurve.GetClosestPoint(endPoint, endParam)
                    trimInterval.Set(endParam, workCurve.Domain.Max)
                End If
                ' If the trim fails, nothing is added, yet True is still returned below, so an
                ' empty list with True is possible.
                If workCurve.Trim(trimInterval) Then
                    segments.Add(workCurve)
                End If
            Else
                Dim domainMin As Double = workCurve.Domain.Min
                Dim domainMax As Double = workCurve.Domain.Max
                Dim firstInterval As RMA.OpenNURBS.OnInterval, lastInterval As RMA.OpenNURBS.OnInterval
                Dim lowerParam As Double, upperParam As Double
                ' Sorting the parameters makes the result independent of point order. Example:
                ' start 0.7 and end 0.2 give lower 0.2 and upper 0.7, so the pieces are [0,0.2]
                ' and [0.7,1].
                If startParam > endParam Then
                    lowerParam = endParam
                    upperParam = startParam
                Else
                    lowerParam = startParam
                    upperParam = endParam
                End If


                ' The duplicate is taken before workCurve is trimmed, so it still spans the whole
                ' domain for the second piece.
                otherCurve = workCurve.Duplicate()
                firstInterval = New RMA.OpenNURBS.OnInterval(domainMin, lowerParam)
                Dim firstTrimmed As Boolean = workCurve.Trim(firstInterval)
                ' segments always receives the head piece first and the tail piece second,
                ' whatever Trim returns.
                segments.Add(workCurve)
                lastInterval = New RMA.OpenNURBS.OnInterval(upperParam, domainMax)
                Dim lastTrimmed As Boolean = otherCurve.Trim(lastInterval)
                segments.Add(otherCurve)
            End If
            Return True
        End Function
        ''' <summary>
        ''' Finds the segment of a line between the leading edge and the outer circle.
        ''' </summary>
        ''' <param name="leadingEdgeRef">leading edge</param>
        ''' <param name="outerCircleRef">outer circle</param>
        ''' <param name="crossLine">line bottom up</param>
        ''' <param name="segment">segment between the two curves</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function FindIntersectionSegment(ByVal leadingEdgeRef As RMA.Rhino.MRhinoObjRef, ByVal outerCircleRef As RMA.Rhino.MRhinoObjRef, ByVal crossLine As RMA.OpenNURBS.OnLineCurve, ByRef segment As RMA.OpenNURBS.OnLineCurve) As Boolean
            ' Each list gathers the hit points of one curve against crossLine.
            Dim edgePoints As New List(Of RMA.OpenNURBS.On3dPoint)
            Dim circlePoints As New List(Of RMA.OpenNURBS.On3dPoint)
            Dim intersectionTolerance As Double = 0.001
            Dim overlapTolerance As Double = 0.0#
            Dim edgeEvents As New RMA.OpenNURBS.ArrayOnX_EVENT
            ' Intersections use 0.001 as the point tolerance and 0 for overlaps. The count
            ' returned is checked before the events are read.
            Dim eventCount As Integer = leadingEdgeRef.Curve.IntersectCurve(crossLine, edgeEvents, intersectionTolerance, overlapTolerance)
            If eventCount > 0 Then
                For index As Integer = 0 To edgeEvents.Count() - 1
                    Dim xEvent As RMA.OpenNURBS.IOnX_EVENT = edgeEvents(index)
                    ' m_pointA(0) is the hit point on the curve that called IntersectCurve, here
                    ' the leading edge.
                    Dim eventPoint As New RMA.OpenNURBS.On3dPoint(xEvent.m_pointA(0))
                    edgePoints.Add(eventPoint)
                Next
            Else
                Return False
            End If
            Dim circleEvents As New RMA.OpenNURBS.ArrayOnX_EVENT
            eventCount = outerCircleRef.Curve.IntersectCurve(crossLine, circleEvents, intersectionTolerance, overlapTolerance)
            If eventCount > 0 Then
                For index As Integer = 0 To circleEvents.Count() - 1
                    Dim xEvent As RMA.OpenNURBS.IOnX_EVENT = circleEvents(index)
                    ' Here m_pointA(0) is the hit point on the outer circle.
                    Dim eventPoint As New RMA.OpenNURBS.On3dPoint(xEvent.m_pointA(0))
                    circlePoints.Add(eventPoint)
                Next
            Else
                Return False
            End If
            ' to check if both lists have at least one Pt.
            If edgePoints.Count < 1 Or circlePoints.Count < 1 Then Return False
            Dim edgeClosest As New RMA.OpenNURBS.On3dPoint
            Dim circleClosest As New RMA.OpenNURBS.On3dPoint

            ' Each list is paired with the other curve. The segment joins the point picked from
            ' the edge hits against the circle to the point picked from the circle hits against
            ' the edge. The two Boolean results do not gate the line built below.
            Dim foundEdgeClosest As Boolean = FindClosestPointOnCurve(edgePoints, outerCircleRef.Curve, edgeClosest)
            Dim foundCircleClosest As Boolean = FindClosestPointOnCurve(circlePoints, leadingEdgeRef.Curve, circleClosest)
            Dim resultLine As RMA.OpenNURBS.OnLineCurve
            resultLine = New RMA.OpenNURBS.OnLineCurve(edgeClosest, circleClosest)
            segment = resultLine
            If segment Is Nothing Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Splits the curve between two points into the kept parts and the cut off parts.
        ''' </summary>
        ''' <param name="curve">curve to split</param>
        ''' <param name="startPoint">first point</param>
        ''' <param name="endPoint">second point</param>
        ''' <param name="segments">the kept parts</param>
        ''' <param name="cutCurves">the cut off parts</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function SplitCurveBetween(ByVal curve As RMA.OpenNURBS.IOnCurve, ByVal startPoint As RMA.OpenNURBS.On3dPoint, ByVal endPoint As RMA.OpenNURBS.On3dPoint, ByRef segments As List(Of RMA.OpenNURBS.OnCurve), ByRef cutCurves As List(Of RMA.OpenNURBS.OnCurve)) As Boolean
            ' Return the curves for the cutted outer , circle ,leading edge etc.
            segments.Clear()
            ' Only segments is cleared; cutCurves is appended to, so it keeps whatever the caller
            ' already put in it.
            Dim workCurve As RMA.OpenNURBS.OnCurve = curve.DuplicateCurve()
            Dim otherCurve As RMA.OpenNURBS.OnCurve
            otherCurve = Nothing
            Dim curvePlane As RMA.OpenNURBS.OnPlane
            Dim midPoint As RMA.OpenNURBS.On3dPoint
            midPoint = New RMA.OpenNURBS.On3dPoint
            midPoint = GetMidPoint(startPoint, endPoint)
            ' The domain becomes [0,1], as in TrimCurveIntoSegments, before the start and end
            ' parameters are found.
            workCurve.SetDomain(0.0#, 1.0#)
            Dim startParam As Double
            Dim foundStart As Boolean = workCurve.GetClosestPoint(startPoint, startParam)
            Dim endParam As Double
            Dim foundEnd As Boolean = workCurve.GetClosestPoint(endPoint, endParam)
            curvePlane = New RMA.OpenNURBS.OnPlane
            Dim planar As Boolean = workCurve.IsPlanar(curvePlane, 0.001)

            ' For a closed curve the kept part is the arc running forward from endPoint to
            ' startPoint, and the cut part is the complementary arc from startPoint to endPoint.
            If workCurve.IsClosed Then
                'Trim the closed curve and return upon return.
                Dim trimInterval As New RMA.OpenNURBS.OnInterval
                If curvePlane.Normal.z > 0 Then
                    ' After the seam moves to the end point and the curve is reversed, the piece
                    ' before startParam is the arc from startPoint to endPoint. Only that left
                    ' piece is stored; the right piece is dropped.
                    workCurve.ChangeClosedCurveSeam(endParam)
                    Dim reversed As Boolean = workCurve.Reverse()
                    Dim foundAgain As Boolean = workCurve.GetClosestPoint(startPoint, startParam)
                    Dim leftPart As RMA.OpenNURBS.OnCurve
                    Dim splitSource As RMA.OpenNURBS.OnCurve
                    splitSource = Nothing
                    splitSource = workCurve.DuplicateCurve
                    leftPart = Nothing
                    Dim rightPart As RMA.OpenNURBS.OnCurve = Nothing
                    Dim splitDone As Boolean = splitSource.Split(startParam, leftPart, rightPart)

                    If leftPart IsNot Nothing Then cutCurves.Add(leftPart)
                    trimInterval.Set(startParam, workCurve.Domain.Max)
                Else
                    ' With the seam at the start point, the piece before the re-found end
                    ' parameter is the forward arc from startPoint to endPoint, which becomes the
                    ' cut curve.
                    Dim seamMoved As Boolean = workCurve.ChangeClosedCurveSeam(startParam)
                    Dim foundEndAgain As Boolean

                    foundEndAgain = workCurve.GetClosestPoint(endPoint, endParam)
                    'Break the Polyline and Return the cut off part
                    Dim leftPart As RMA.OpenNURBS.OnCurve
                    Dim splitSource As RMA.OpenNURBS.OnCurve
                    splitSource = Nothing
                    splitSource = workCurve.DuplicateCurve
                    leftPart = Nothing
                    Dim rightPart As RMA.OpenNURBS.OnCurve = Nothing
                    Dim splitDone As Boolean = splitSource.Split(endParam, leftPart, rightPart)
                    If leftPart IsNot Nothing Then cutCurves.Add(leftPart)
                    trimInterval.Set(endParam, workCurve.Domain.Max)
                End If
                ' The trim acts on a further duplicate, so workCurve itself is not shortened here.
                Dim keptCurve As RMA.OpenNURBS.OnCurve = workCurve.DuplicateCurve()

                If keptCurve.Trim(trimInterval) Then segments.Add(keptCurve)


            Else

                Dim domainMin As Double = workCurve.Domain.Min
                Dim domainMax As Double = workCurve.Domain.Max

                Dim firstInterval As RMA.OpenNURBS.OnInterval, lastInterval As RMA.OpenNURBS.OnInterval
                Dim lowerParam As Double, upperParam As Double
                ' Example: domain [0,1] with start 0.3 and end 0.6. The cut curve is [0.3,0.6],
                ' and segments receive [0,0.3] then [0.6,1].
                If startParam > endParam Then
                    lowerParam = endParam
                    upperParam = startParam
                Else
                    lowerParam = startParam
                    upperParam = endParam
                End If
                ' Both duplicates are taken before workCurve is trimmed, so each one covers the
                ' full domain.
                otherCurve = workCurve.Duplicate()

                Dim cutCurve As RMA.OpenNURBS.OnCurve = Nothing

                cutCurve = workCurve.Duplicate()
                Dim cutInterval As RMA.OpenNURBS.OnInterval
                cutInterval = New RMA.OpenNURBS.OnInterval(lowerParam, upperParam)
                Dim cutTrimmed As Boolean = cutCurve.Trim(cutInterval)
                ' The cut piece and the two kept pieces are added whatever their Trim calls
                ' return.
                cutCurves.Add(cutCurve)
                firstInterval = New RMA.OpenNURBS.OnInterval(domainMin, lowerParam)
                workCurve.Trim(firstInterval)
                segments.Add(workCurve)
                lastInterval = New RMA.OpenNURBS.OnInterval(upperParam, domainMax)
                Dim lastTrimmed As Boolean = otherCurve.Trim(lastInterval)
                segments.Add(otherCurve)

            End If
            Return True

        End Function
        ''' <summary>
        ''' Finds the point where the curve crosses the plane farthest from the plane's origin.
        ''' The curve is turned into a polyline and each segment is intersected with the plane.
        ''' </summary>
        ''' <param name="curve">curve to check</param>
        ''' <param name="plane">plane to intersect with</param>
        ''' <param name="tolerance">the distance to be considered interference.</param>
        ''' <param name="farthestPoint">farthest intersection point</param>
        ''' <param name="farthestDistance">distance of that point from the plane's origin</param>
        ''' <returns></returns>
        ''' <remarks>PY_FindInterference</remarks>
        Public Function FindFarthestPlanePoint(ByVal curve As RMA.OpenNURBS.OnCurve, ByVal plane As RMA.OpenNURBS.OnPlane, ByVal tolerance As Double, ByRef farthestPoint As RMA.OpenNURBS.On3dPoint, ByRef farthestDistance As Double) As Boolean
            Dim distance As Double

            Dim polylineCurve As RMA.OpenNURBS.OnPolylineCurve = Nothing
            Dim converted As Boolean
            ' The polyline is built to the same tolerance that later decides whether a crossing
            ' lies on the curve.
            converted = RMA.Rhino.RhUtil.RhinoConvertCurveToPolyline(curve, 0, 0, 0.0#, 0.0#, 0.0#, tolerance, 0.0#, 0.0#, polylineCurve)
            Dim polyline As New RMA.OpenNURBS.OnPolyline(polylineCurve.m_pline)
            Dim crossingPoints As New RMA.OpenNURBS.On3dPointArray
            ' Each pair of neighbouring vertices forms one segment, so a polyline with n points
            ' gives n-1 segments.
            For i As Integer = 0 To polyline.Count - 2
                Dim edgeLine As New RMA.OpenNURBS.OnLine(polyline(i), polyline(i + 1))
                Dim lineParam As Double
                ' Whatever parameter the plane test gives, the point is kept only if it lies
                ' within tolerance of the curve itself. This screens out crossings that are not on
                ' the curve.
                If RMA.OpenNURBS.OnUtil.ON_Intersect(edgeLine, plane, lineParam) Then
                    Dim crossingPoint As New RMA.OpenNURBS.On3dPoint
                    crossingPoint = edgeLine.PointAt(lineParam)

                    Dim curveParam As Double
                    If curve.GetClosestPoint(crossingPoint, curveParam) Then

                        ' The distance is measured between the crossing and its closest point on
                        ' the original curve, not the polyline.
                        distance = Math.Abs(curve.PointAt(curveParam).DistanceTo(crossingPoint))

                        If distance < tolerance Then
                            crossingPoints.Append(crossingPoint)
                        End If
                    End If
                End If
            Next

            ' With no accepted crossing, False is returned and both ByRef outputs are left
            ' untouched.
            If crossingPoints.Count = 0 Then Return False
            farthestPoint = crossingPoints(0)
            Dim maxDistance As Double
            ' Distance is taken from the plane's origin point, not from the plane, so the points
            ' are compared by how far they lie from that origin.
            maxDistance = Math.Abs(plane.origin.DistanceTo(farthestPoint))
            If crossingPoints.Count = 1 Then
                farthestDistance = maxDistance
                Return True
            Else
                ' The loop also revisits the first point. Because only a strictly greater distance
                ' replaces the current choice, ties keep the earliest crossing. Example: distances
                ' 3, 5 and 5 select the first point at 5.
                For Each candidate As RMA.OpenNURBS.On3dPoint In crossingPoints
                    If Math.Abs(plane.origin.DistanceTo(candidate)) > maxDistance Then
                        farthestPoint = candidate
                        maxDistance = Math.Abs(plane.origin.DistanceTo(candidate))
                    End If
                Next
            End If
            farthestDistance = maxDistance

            Return True
        End Function
    End Module
End Namespace
