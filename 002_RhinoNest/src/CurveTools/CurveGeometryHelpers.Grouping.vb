' Groups closed planar curves in the active Rhino document by containment and lays grouped parts
' out flat on the active construction plane, with small curve-geometry utilities alongside.
' GroupContainedClosedCurves and GroupCurvesByLayer both use RhinoPlanarClosedCurveContainmentTest
' to find which curves hold or cross others and then write new document groups through
' ModifyObjectAttributes. FlattenToConstructionPlane reads those groups back, so it sees each
' group's members once and moves them with their outer curve. GetIntersectionPoints,
' CreateIntersectionLine, FindClosestPointOnCurve, SampleCurvePoints and FilterClosedCurves work
' only on the curves and points passed in, apart from FilterClosedCurves reading each object's
' curve.
Imports RMA.Rhino
Imports RMA.OpenNURBS
Namespace CurveTools
Partial Module CurveGeometryHelpers

    ''' <summary>
    ''' Walks a shrinking working list, finds a curve that lies inside no other curve at the same
    ''' height, and puts it in a new document group with the curves it contains (and, when
    ''' groupIntersecting is set, the curves it crosses). Grouped curves then leave the working
    ''' list. Always returns True.
    ''' </summary>
    Public Function GroupContainedClosedCurves(ByVal curveRefs As List(Of RMA.Rhino.MRhinoObjRef), ByVal groupIntersecting As Boolean) As Boolean
        ' A copy, so removing handled curves never changes the caller's list.
        Dim remaining As New List(Of RMA.Rhino.MRhinoObjRef)
        remaining.AddRange(curveRefs)
        ' Counts the times the scan wraps back to the start; after 10 wraps the index only moves
        ' forward, so the loop ends once it passes the last remaining entry.
        Dim restartCount As Integer = 0
        Dim index As Integer = 0
        Do Until index > remaining.Count - 1
            Dim outerRef As RMA.Rhino.MRhinoObjRef = remaining(index)
            Dim isOutermost As Boolean = True
            For i As Integer = 0 To remaining.Count - 1
                Dim otherRef As New RMA.Rhino.MRhinoObjRef(remaining(i))
                ' A curve is never compared against itself; identity is by object id, not by
                ' reference.
                If outerRef.ObjectUuid = otherRef.ObjectUuid Then Continue For
                ' Curves whose bounding-box centres differ in z by more than 0.001 are treated as
                ' lying on different levels and are never tested against each other.
                If Math.Abs(outerRef.Curve.BoundingBox.Center.z - otherRef.Curve.BoundingBox.Center.z) > 0.001 Then
                    Continue For
                End If
                ' Here 2 means the first curve lies inside the second; 1 and 3 are used further
                ' down as "the curves intersect" and "the second lies inside the first".
                Dim containment As Integer = RMA.Rhino.RhUtil.RhinoPlanarClosedCurveContainmentTest(outerRef.Curve, otherRef.Curve)
                If containment = 2 Then
                    'curve lies inside another curve
                    isOutermost = False
                End If
            Next
            ' A curve inside another cannot head a group, so it stays in the list and the scan
            ' moves on.
            If isOutermost = False Then
                ' Wrap example: with 4 curves left and index 2, 3 >= 3, so index becomes -1 and
                ' then 0 after the increment below.
                If index + 1 >= remaining.Count - 1 Then
                    If restartCount < 10 Then
                        index = -1
                    End If
                    restartCount += 1
                End If
                index += 1
                Continue Do
            End If
            Dim groupIndex As Integer
            ' A fresh group is made for each outermost curve, even one that ends up holding no
            ' other curve.
            groupIndex = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_group_table.AddGroup(New RMA.OpenNURBS.OnGroup())
            Dim handledRefs As New List(Of RMA.Rhino.MRhinoObjRef)
            Dim groupRefs As New List(Of RMA.Rhino.MRhinoObjRef)
            groupRefs.Add(outerRef)
            For i As Integer = 0 To remaining.Count - 1
                If outerRef.Object.Attributes.m_uuid = remaining(i).ObjectUuid Then Continue For
                Dim innerRef As New RMA.Rhino.MRhinoObjRef(remaining(i))
                Dim innerCurve As RMA.OpenNURBS.IOnCurve = innerRef.Curve
                If innerCurve Is Nothing Then Continue For
                If Math.Abs(outerRef.Curve.BoundingBox.Center.z - innerCurve.BoundingBox.Center.z) > 0.001 Then
                    Continue For
                End If
                Dim plane As New RMA.OpenNURBS.OnPlane
                ' The outer curve must be planar within 0.001; if not, no curve is added to its
                ' group.
                If outerRef.Curve.IsPlanar(plane, 0.001) = False Then Continue For
                Dim containment As Integer = RMA.Rhino.RhUtil.RhinoPlanarClosedCurveContainmentTest(outerRef.Curve, innerRef.Curve)
                ' Code 3: the other curve lies inside the outer one.
                If containment = 3 Then
                    'part is interior to part 1
                    groupRefs.Add(innerRef)
                    handledRefs.Add(remaining(i))
                End If
                ' For an open outer curve, both corners of its bounding box must test as 1 against
                ' the other curve for that curve to be added.
                If outerRef.Curve.IsClosed = False Then
                    Dim bounds As New RMA.OpenNURBS.OnBoundingBox
                    bounds = outerRef.Curve.BoundingBox
                    Dim minInside As Integer = RMA.Rhino.RhUtil.RhinoPointInPlanarClosedCurve(bounds.m_min, innerRef.Curve)
                    Dim maxInside As Integer = RMA.Rhino.RhUtil.RhinoPointInPlanarClosedCurve(bounds.m_max, innerRef.Curve)
                    If minInside = 1 And maxInside = 1 Then
                        'part is interior to part 1
                        groupRefs.Add(innerRef)
                        handledRefs.Add(remaining(i))
                    End If
                End If
                ' With groupIntersecting set, a crossing curve joins the group and a user string
                ' holding the outer curve's own id is written to the outer curve's attributes.
                If groupIntersecting = True And containment = 1 Then
                    groupRefs.Add(innerRef)
                    Dim outerAttributes As New RMA.Rhino.MRhinoObjectAttributes(outerRef.Object.Attributes)
                    Dim userStringSet As Boolean = outerAttributes.SetUserString(StringResources2.GetString(44314), outerRef.m_uuid.ToString)
                    Dim attributesChanged As Boolean = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(outerRef, outerAttributes)
                    handledRefs.Add(remaining(i))
                End If
            Next
            ' Removal waits until the scan is done so that the indexes used by the loop above stay
            ' valid.
            For i As Integer = 0 To handledRefs.Count - 1
                remaining.Remove(handledRefs(i))
            Next
            ' The outer curve leaves the list too, so every later pass sees only curves not yet
            ' grouped.
            Dim outerRemoved As Boolean = remaining.Remove(outerRef)
            ' Each member keeps its existing groups and is added to the new one.
            For i As Integer = 0 To groupRefs.Count - 1
                Dim memberAttributes As New RMA.Rhino.MRhinoObjectAttributes(groupRefs(i).Object.Attributes)
                memberAttributes.AddToGroup(groupIndex)
                Dim memberChanged As Boolean = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(groupRefs(i), memberAttributes)
            Next
            ' Same wrap rule as above, now using the shrunken count, so the scan may restart with
            ' fewer curves.
            If index + 1 >= remaining.Count - 1 Then
                If restartCount < 10 Then
                    index = -1
                End If
                restartCount += 1
            End If
            index += 1
        Loop
        Return True
    End Function

    ''' <summary>
    ''' For each layer name, builds sets of curves in which one curve contains or crosses the
    ''' others, merges sets that share a curve, and makes a document group for each merged set.
    ''' </summary>
    Public Function GroupCurvesByLayer(ByVal layerNames As List(Of String), ByVal curvesByLayer As Hashtable) As Boolean
        Dim unusedCount As Integer = 0

        For i As Integer = 0 To layerNames.Count - 1
            Dim layerName As String = layerNames(i)
            ' Each name is expected to map to a List(Of Guid) in curvesByLayer.
            Dim curveIds As List(Of Guid) = CType(curvesByLayer(layerName), List(Of Guid))
            Dim groups As New List(Of List(Of Guid))
            For j As Integer = 0 To curveIds.Count - 1
                Dim outerRef As New MRhinoObjRef(curveIds(j))
                If outerRef Is Nothing Then
                    Continue For
                End If
                Dim members As New List(Of Guid)
                members.Add(outerRef.m_uuid)
                ' Tests every other curve on the same layer against the current one; crossing (1)
                ' and containment (3) both add it, and crossing also writes the user string with
                ' the current curve's id.
                For k As Integer = 0 To curveIds.Count - 1
                    If outerRef.Object.Attributes.m_uuid = curveIds(k) Then Continue For
                    Dim otherRef As New MRhinoObjRef(curveIds(k))
                    Dim otherCurve As RMA.OpenNURBS.IOnCurve = otherRef.Curve
                    If otherCurve Is Nothing Then
                        Continue For
                    End If
                    Dim plane As New RMA.OpenNURBS.OnPlane
                    ' Only a planar outer curve (tolerance 0.001) can gather members.
                    If outerRef.Curve.IsPlanar(plane, 0.001) = False Then Continue For
                    Dim containment As Integer = RMA.Rhino.RhUtil.RhinoPlanarClosedCurveContainmentTest(outerRef.Curve, otherRef.Curve)
                    If containment = 3 Then
                        'part is interior to part1
                        members.Add(otherRef.m_uuid)
                    End If
                    If containment = 1 Then
                        members.Add(otherRef.m_uuid)
                        Dim outerAttributes As New RMA.Rhino.MRhinoObjectAttributes(outerRef.Object.Attributes)
                        outerAttributes.SetUserString(StringResources2.GetString(44314), outerRef.m_uuid.ToString)
                        Dim attributesChanged As Boolean = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(outerRef, outerAttributes)
                    End If
                Next
                ' A curve with nothing inside or across it forms no group.
                If members.Count < 2 Then Continue For
                Dim merged As Boolean = False
                ' Merge example: groups holds [A, B] and members is [B, C]; B is shared, so that
                ' group becomes [A, B, C] and no new group is added. A set sharing a curve with
                ' two groups is copied into both.
                For g As Integer = 0 To groups.Count - 1
                    Dim existing As List(Of Guid) = groups(g)
                    For m As Integer = 0 To members.Count - 1
                        If existing.Contains(members(m)) Then
                            merged = True
                            For n As Integer = 0 To members.Count - 1
                                If existing.Contains(members(n)) Then Continue For
                                existing.Add(members(n))
                            Next
                        End If
                    Next
                Next
                If merged = False Then groups.Add(members)
            Next
            'make group
            For g As Integer = 0 To groups.Count - 1
                Dim groupIndex As Integer
                ' Groups are made only after all of the layer's sets are merged, so each merged
                ' set gets exactly one group.
                groupIndex = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_group_table.AddGroup(New RMA.OpenNURBS.OnGroup())
                Dim members As List(Of Guid) = groups(g)
                For n As Integer = 0 To members.Count - 1
                    Dim memberRef As New MRhinoObjRef(members(n))
                    Dim memberAttributes As New RMA.Rhino.MRhinoObjectAttributes(memberRef.Object.Attributes)
                    memberAttributes.AddToGroup(groupIndex)
                    Dim memberChanged As Boolean = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(memberRef, memberAttributes)
                Next
            Next
        Next
    End Function

    ''' <summary>
    ''' Places each outermost part, with its group members, flat on the active construction plane
    ''' and in a row along the plane's x direction, each part's bounding box starting where the last
    ''' one ended. Always returns True.
    ''' </summary>
    Public Function FlattenToConstructionPlane(ByVal partRefs As List(Of RMA.Rhino.MRhinoObjRef), ByVal deleteOriginal As Boolean, ByVal moveToLayer As Boolean) As Boolean
        'Rearrange parts to be nested.
        Dim spacing As Double = 0.0
        Dim cPlane As New RMA.OpenNURBS.OnPlane
        ' The construction plane is the target for every part's alignment.
        RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ActiveConstructionPlane(cPlane)
        Dim startCorner As New RMA.OpenNURBS.On3dPoint(cPlane.origin)
        ' The first part's lower-left corner lands at the plane origin's x and y with z = 0.
        Dim nextCorner As New RMA.OpenNURBS.On3dPoint(cPlane.origin.x, cPlane.origin.y, 0.0)
        ' Records the top groups already placed, so a group met again through another member is
        ' skipped.
        Dim handledGroups As New List(Of Integer)
        For i As Integer = 0 To partRefs.Count - 1
            Dim placedObjects As New List(Of RMA.Rhino.MRhinoObject)
            Dim partRef As RMA.Rhino.MRhinoObjRef = partRefs(i)
            If partRef.Curve Is Nothing Then
                Continue For
            End If
            Dim userValue As String = Nothing
            ' A curve that carries the user string under this key is left where it is.
            If partRef.Curve.GetUserString(StringResources2.GetString(28705), userValue) = True Then
                Continue For
            End If
            ' Only parts that IsOutermostInGroup accepts are placed; their group members travel
            ' with them.
            If IsOutermostInGroup(partRef) = False Then
                Continue For
            End If
            Dim groupMembers() As RMA.Rhino.MRhinoObject = Nothing
            ' Members of the part's top group are read once here and later moved with the same
            ' transforms as the part.
            If partRefs(i).Object.Attributes.GroupCount > 0 Then
                Dim topGroup As Integer = partRefs(i).Object.Attributes.TopGroup
                If handledGroups.Contains(topGroup) Then Continue For
                handledGroups.Add(topGroup)
                Dim partGroup As RMA.Rhino.IRhinoGroup = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_group_table(topGroup)
                partGroup.Members(groupMembers)
                If groupMembers Is Nothing Then Continue For
            End If

            Dim corner As RMA.OpenNURBS.On3dPoint
            Dim partPlane As RMA.OpenNURBS.OnPlane = New RMA.OpenNURBS.OnPlane
            'align to construction plane
            If partRef.Curve.IsPlanar(partPlane, 0.001) = False Then
                Continue For
            End If
            ' ChangeBasis from the part's own plane to the construction plane moves the planar
            ' curve into the construction plane.
            Dim alignXform As New RMA.OpenNURBS.OnXform
            Dim basisChanged As Boolean = alignXform.ChangeBasis(cPlane, partPlane)
            ' With deleteOriginal False, the aligned part is a new object and the source curve
            ' stays.
            Dim movedObject As RMA.Rhino.MRhinoObject = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.TransformObject(partRef, alignXform, deleteOriginal)
            If movedObject Is Nothing Then
                Continue For
            End If
            ' z is set to 0 so the offset only shifts the part within the plane's x and y.
            corner = New RMA.OpenNURBS.On3dPoint(movedObject.BoundingBox.m_min.x, movedObject.BoundingBox.m_min.y, 0.0)
            startCorner = corner
            ' Offset example: aligned bounding box min at (5, 2) and nextCorner at (0, 0) gives an
            ' offset of (-5, -2, 0).
            Dim offset As New RMA.OpenNURBS.On3dVector(nextCorner - startCorner)
            Dim moveXform As New RMA.OpenNURBS.OnXform
            moveXform.Translation(offset)
            Dim movedRef As New RMA.Rhino.MRhinoObjRef(movedObject)
            movedObject = Nothing
            ' True replaces the aligned object with the moved one, so only one copy results from
            ' the two steps.
            movedObject = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.TransformObject(movedRef, moveXform, True)
            If movedObject Is Nothing Then
                Continue For
            End If
            placedObjects.Add(movedObject)
            ' Next corner is this part's max x at the same y, so the following part starts at its
            ' right edge with no gap; e.g. after a part 8 wide placed at x = 0, the next starts at
            ' x = 8.
            corner = New RMA.OpenNURBS.On3dPoint(movedObject.BoundingBox.m_max.x, movedObject.BoundingBox.m_min.y, 0.0)
            nextCorner = corner
            ' Members reuse the part's alignXform and moveXform, so they keep their place relative
            ' to it.
            If groupMembers IsNot Nothing Then
                For j As Integer = 0 To groupMembers.Length - 1
                    Dim memberRef As New RMA.Rhino.MRhinoObjRef(groupMembers(j))
                    If memberRef.m_uuid = partRef.m_uuid Then
                        Continue For
                    End If
                    movedObject = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.TransformObject(memberRef, alignXform, deleteOriginal)
                    If movedObject Is Nothing Then
                        Continue For
                    End If
                    placedObjects.Add(RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.TransformObject(New RMA.Rhino.MRhinoObjRef(movedObject), moveXform, True))
                Next
            End If

            ' The target layer is found by name and created if missing; it is only applied when
            ' moveToLayer is True.
            Dim layerIndex As Integer = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_layer_table.FindLayer(StringResources2.GetString(38495))
            If layerIndex < 0 Then
                Dim newLayer As New RMA.OpenNURBS.OnLayer
                Dim nameSet As Boolean = newLayer.SetLayerName(StringResources2.GetString(38495))
                layerIndex = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_layer_table.AddLayer(newLayer)
            End If
            ' Placed parts with members get a new group of their own in place of their old groups;
            ' a lone part just leaves all groups.
            If placedObjects.Count > 1 Then
                'add group to object attributes
                Dim groupIndex As Integer
                groupIndex = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.m_group_table.AddGroup(New RMA.OpenNURBS.OnGroup())
                For Each placedObject As RMA.Rhino.MRhinoObject In placedObjects
                    Dim objectAttributes As New RMA.Rhino.MRhinoObjectAttributes(placedObject.Attributes)
                    objectAttributes.RemoveFromAllGroups()
                    objectAttributes.AddToGroup(groupIndex)
                    'add layer
                    If moveToLayer = True Then
                        objectAttributes.m_layer_index = layerIndex
                    End If
                    RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(New RMA.Rhino.MRhinoObjRef(placedObject), objectAttributes)
                Next
            Else
                For Each placedObject As RMA.Rhino.MRhinoObject In placedObjects
                    Dim objectAttributes As New RMA.Rhino.MRhinoObjectAttributes(placedObject.Attributes)
                    objectAttributes.RemoveFromAllGroups()
                    'add layer
                    If moveToLayer = True Then
                        objectAttributes.m_layer_index = layerIndex
                    End If
                    Dim attributesChanged As Boolean = RMA.Rhino.RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(New RMA.Rhino.MRhinoObjRef(placedObject), objectAttributes)
                Next
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Intersects two curves at tolerance 0.001 and appends the hit points, taken on firstCurve, to
    ''' the caller's list.
    ''' </summary>
    Public Function GetIntersectionPoints(ByVal firstCurve As RMA.OpenNURBS.IOnCurve, ByVal secondCurve As RMA.OpenNURBS.IOnCurve, ByRef intersectionPoints As List(Of RMA.OpenNURBS.On3dPoint)) As Boolean
        'returns the intersection point (if one exists) of two open curves
        Dim tolerance As Double = 0.001
        Dim overlapTolerance As Double = 0.0
        Dim foundPoints As New List(Of RMA.OpenNURBS.On3dPoint)
        Dim events As New RMA.OpenNURBS.ArrayOnX_EVENT
        Dim eventCount As Integer = firstCurve.IntersectCurve(secondCurve, events, tolerance, overlapTolerance)
        If eventCount > 0 Then
            For i = 0 To events.Count - 1
                Dim intersectionEvent As RMA.OpenNURBS.IOnX_EVENT = events(i)
                ' m_pointA(0) is the event's point on the curve that called IntersectCurve, here
                ' firstCurve.
                Dim point As New RMA.OpenNURBS.On3dPoint(intersectionEvent.m_pointA(0))
                foundPoints.Add(point)
            Next
        Else
            Return False
        End If
        ' Fewer than two hits adds nothing and returns False; more than two adds only the first
        ' two, so a True result always appends exactly two points.
        If foundPoints.Count < 2 Then
            Return False
        ElseIf foundPoints.Count > 2 Then
            intersectionPoints.Add(foundPoints(0))
            intersectionPoints.Add(foundPoints(1))
            Return True
        Else
            intersectionPoints.AddRange(foundPoints)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Intersects crossLine with both curves, then joins the hit on firstCurve nearest secondCurve
    ''' to the hit on secondCurve nearest firstCurve.
    ''' </summary>
    Private Function CreateIntersectionLine(ByVal firstCurve As RMA.OpenNURBS.IOnCurve, ByVal secondCurve As RMA.OpenNURBS.IOnCurve, ByVal crossLine As RMA.OpenNURBS.OnLineCurve, ByRef resultLine As RMA.OpenNURBS.OnLineCurve) As Boolean
        'finds the shortest line between two curves along an input line
        Dim firstPoints As New List(Of RMA.OpenNURBS.On3dPoint)
        Dim secondPoints As New List(Of RMA.OpenNURBS.On3dPoint)
        Dim tolerance, overlapTolerance As Double
        tolerance = 0.001
        overlapTolerance = 0.0
        Dim firstClosest As RMA.OpenNURBS.On3dPoint
        Dim secondClosest As RMA.OpenNURBS.On3dPoint

        Dim firstEvents As New RMA.OpenNURBS.ArrayOnX_EVENT
        'get intersection points of line with curve 1
        Dim eventCount As Integer = firstCurve.IntersectCurve(crossLine, firstEvents, tolerance, overlapTolerance)
        ' With no hit on either curve the method returns False and resultLine is left as passed.
        If eventCount > 0 Then
            For i = 0 To firstEvents.Count - 1
                Dim intersectionEvent As RMA.OpenNURBS.IOnX_EVENT = firstEvents(i)
                Dim point As New RMA.OpenNURBS.On3dPoint(intersectionEvent.m_pointA(0))
                firstPoints.Add(point)
            Next
        Else
            Return False
        End If
        'get intersectoin points of line with curve 2
        Dim secondEvents As New RMA.OpenNURBS.ArrayOnX_EVENT
        eventCount = secondCurve.IntersectCurve(crossLine, secondEvents, tolerance, overlapTolerance)
        If eventCount > 0 Then
            For i = 0 To secondEvents.Count - 1
                Dim intersectionEvent As RMA.OpenNURBS.IOnX_EVENT = secondEvents(i)
                Dim point As New RMA.OpenNURBS.On3dPoint(intersectionEvent.m_pointA(0))
                secondPoints.Add(point)
            Next
        Else
            Return False

        End If
        'get short line
        If firstPoints.Count < 1 Or secondPoints.Count < 1 Then
            Return False
        End If
        'get closest point of curve 1
        firstClosest = New RMA.OpenNURBS.On3dPoint()
        secondClosest = New RMA.OpenNURBS.On3dPoint()
        ' Each call picks from one curve's hits the point nearest the other curve, so the line
        ' spans the gap between the two curves along crossLine.
        Dim found As Boolean = FindClosestPointOnCurve(firstPoints, secondCurve, firstClosest)
        FindClosestPointOnCurve(secondPoints, firstCurve, secondClosest)
        resultLine = New RMA.OpenNURBS.OnLineCurve(firstClosest, secondClosest)
        If resultLine Is Nothing Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Returns in closestPoint the input point that lies nearest the curve, not the point on the
    ''' curve. points must hold at least one point, as points(0) seeds the search. Always returns
    ''' True.
    ''' </summary>
    Public Function FindClosestPointOnCurve(ByVal points As List(Of RMA.OpenNURBS.On3dPoint), ByVal curve As RMA.OpenNURBS.IOnCurve, ByRef closestPoint As RMA.OpenNURBS.On3dPoint) As Boolean
        'find the closest point of a list of 3d points to a curve
        Dim minDistance As Double
        Dim curvePoint As RMA.OpenNURBS.On3dPoint
        Dim firstParameter As New Double
        ' The first point sets the starting distance; the loop checks it again, which changes
        ' nothing.
        Dim firstFound As Boolean = curve.GetClosestPoint(points(0), firstParameter)
        curvePoint = New RMA.OpenNURBS.On3dPoint()
        curvePoint = curve.PointAt(firstParameter)
        minDistance = points(0).DistanceTo(curvePoint)
        closestPoint = points(0)
        For Each point As RMA.OpenNURBS.On3dPoint In points
            Dim parameter As Double
            Dim found As Boolean = curve.GetClosestPoint(point, parameter)
            Dim pointOnCurve As New RMA.OpenNURBS.On3dPoint()
            pointOnCurve = curve.PointAt(parameter)
            Dim distance As Double = point.DistanceTo(pointOnCurve)
            ' Strict less-than keeps the earliest point when two are equally near.
            If distance < minDistance Then
                minDistance = distance
                closestPoint = point
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Divides a copy of the curve by arc length into segmentCount equal parts and returns
    ''' segmentCount + 1 points, ends included. segmentCount is expected to be positive.
    ''' </summary>
    Public Function SampleCurvePoints(ByVal sourceCurve As RMA.OpenNURBS.IOnCurve, ByVal segmentCount As Integer, ByRef points As List(Of RMA.OpenNURBS.On3dPoint)) As Boolean
        'divide a copy of the curve into the given number of segments of equal length and return the division points
        Dim curveCopy As RMA.OpenNURBS.IOnCurve = sourceCurve.DuplicateCurve()
        Dim sampledPoints As New List(Of RMA.OpenNURBS.On3dPoint)
        Dim count As Integer = segmentCount
        Dim parameters(count) As Double
        For i = 0 To count
            ' Example: segmentCount 4 gives fractions 0, 0.25, 0.5, 0.75 and 1, so five points.
            parameters(i) = i / count
        Next
        ' The fractions are turned in place into curve parameters; if that fails, points becomes
        ' an empty list.
        If curveCopy.GetNormalizedArcLengthPoints(parameters, parameters) = True Then
            For i = 0 To count
                Dim point As RMA.OpenNURBS.On3dPoint = curveCopy.PointAt(parameters(i))
                sampledPoints.Add(point)
            Next
        End If
        points = sampledPoints
        Return True
    End Function

    ''' <summary>
    ''' Keeps, in input order, only the objects that give a closed curve through an object
    ''' reference; others are dropped. Always returns True.
    ''' </summary>
    Public Function FilterClosedCurves(ByVal objects() As RMA.Rhino.MRhinoObject, ByRef closedCurves() As RMA.Rhino.MRhinoObject) As Boolean
        'takes an array of of Rhino objects of any type and returns only the closed curves
        Dim curve As RMA.OpenNURBS.IOnCurve = Nothing
        Dim objectRef As New RMA.Rhino.MRhinoObjRef
        Dim found As New List(Of RMA.Rhino.MRhinoObject)
        For i As Integer = 0 To objects.Length - 1
            objectRef = New RMA.Rhino.MRhinoObjRef(objects(i))
            curve = objectRef.Curve
            If curve Is Nothing Then
                Continue For
            End If
            If curve.IsClosed = False Then
                Continue For
            End If
            found.Add(objects(i))
        Next
        ' The result replaces closedCurves; the caller's earlier array is not added to.
        closedCurves = found.ToArray
        Return True
    End Function
End Module
End Namespace
