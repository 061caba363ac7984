' Builds helper geometry for closed curves and breps: a point inside a planar closed curve, the
' plane of a brep's largest planar face, the angle between two vectors, and a closed bridge
' outline joining two curves. Both interior-point searches probe a short distance to either side
' of one sample point on the curve. When neither probe falls inside, they move the seam on a
' duplicate and retry, with a limit on the number of retries. Both bridge builders offset a pick
' line to either side by half the bridge width and stretch the two copies far past both curves.
' They then cut the copies against the curves, trim the curves between the cut ends, and merge the
' four pieces into one closed curve.
Imports RMA.OpenNURBS
Imports RMA.Rhino

Namespace CurveTools
Partial Module CurveGeometryHelpers

    ''' <summary>
    ''' Returns False only when the curve is not planar; for a planar curve it returns True and
    ''' leaves its best guess in interiorPoint.
    ''' </summary>
    Public Function FindInteriorPoint(ByVal curve As OnCurve,
                                      ByRef interiorPoint As On3dPoint,
                                      ByVal attempt As Integer) As Boolean

        Dim farthestDistance As Double
        Dim plane As New OnPlane()
        Dim ptOnCurve As On3dPoint
        Dim bestfitplane As OnPlane

        Dim domain1 As OnInterval = curve.Domain
        ' Samples 5.5% of the way into the domain; for a domain of [0, 10] this gives parameter
        ' 0.55.
        Dim Sample1 As Double = domain1.Min + (domain1.Max() - domain1.Min) * 0.055
        Dim Tan1 = curve.TangentAt(Sample1)
        ' The plane passes through the sample point and is normal to the tangent there, so it cuts
        ' across the curve at that point.
        plane = New OnPlane(curve.PointAt(Sample1), Tan1)
        'Copy and Find plane
        ptOnCurve = New On3dPoint
        ' ptOnCurve and farthestDistance are read later as the results of this call;
        ' farthestDistance sets how far the probe point moves off the curve.
        Dim valid = FindFarthestPlanePoint(curve.DuplicateCurve,
                                           plane,
                                           0.001,
                                           ptOnCurve,
                                           farthestDistance)

        bestfitplane = New OnPlane

        If Not (curve.IsPlanar) Then


            Dim rndm As New Random
            Dim Spt1 = curve.PointAt(curve.Domain.Min)

            ' This moves the seam of the caller's curve itself, to Mid scaled by a random factor
            ' in [0, 1).
            Dim sv = curve.ChangeClosedCurveSeam(curve.Domain.Mid * rndm.NextDouble)

            If sv Then
                Dim Spt2 = curve.PointAt(curve.Domain.Min)

            End If
        End If

        ' The same 0.001 tolerance is used here, and bestfitplane receives the plane whose normal
        ' is used below.
        If curve.IsPlanar(bestfitplane, 0.001) Then
            Dim ptCenter As New On3dPoint
            Dim v2 As New On3dVector
            Dim evtan1 = curve.EvTangent(Sample1, ptCenter, v2)
            ' The tangent crossed with the plane normal gives a vector that lies in the curve's
            ' plane and is perpendicular to the curve at the sample point.
            Dim vOffsetCenter As On3dVector = OnUtil.ON_CrossProduct(v2, bestfitplane.Normal)
            Dim sla = vOffsetCenter.Unitize
            ' The probe moves half the farthest distance; for a distance of 8 the probe sits 4
            ' units off the curve, and at or below 0.001 it stays one unit off.
            If farthestDistance > 0.001 Then
                vOffsetCenter *= farthestDistance / 2
            End If
            interiorPoint = ptCenter - vOffsetCenter

            ' A result of 1 is treated as inside; any other result means this side failed.
            Dim ir = RhUtil.RhinoPointInPlanarClosedCurve(interiorPoint,
                                           curve)
            If ir <> 1 Then
                ' Reversing the offset probes the opposite side of the curve at the same sample
                ' point.
                vOffsetCenter.Reverse()
                interiorPoint = ptCenter - vOffsetCenter
                Dim ir2 = RhUtil.RhinoPointInPlanarClosedCurve(interiorPoint, curve)
                If ir2 <> 1 Then
                    Dim nc = curve.DuplicateCurve
                    ' Evaluates as (Length * 0.1 * attempt) + 1, so a domain length of 10 on
                    ' attempt 2 gives a seam parameter of 3.
                    Dim cdom = nc.Domain.Length * 0.1 * attempt + 1
                    Dim ssd = nc.ChangeClosedCurveSeam(cdom)
                    If attempt < 10 Then
                        ' The return value is discarded; the result comes back through the ByRef
                        ' interiorPoint. Recursion stops once attempt reaches 10.
                        FindInteriorPoint(nc, interiorPoint, attempt + 1)
                    Else
                        ' After the retries run out, falls back to the midpoint between the sample
                        ' point and the point found by FindFarthestPlanePoint, without testing it.
                        interiorPoint = New On3dPoint(GetMidPoint(plane.origin, ptOnCurve))

                    End If



                End If
            End If
            ' True is returned here even when the final point came from the fallback or a retry
            ' that also failed.
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Differs from FindInteriorPoint in three ways: it takes a read-only curve, it never moves the
    ''' seam at random, and it offsets by the full farthest distance.
    ''' </summary>
    Public Function FindInteriorPointOnPlanarCurve(ByVal curve As IOnCurve,
                                                   ByRef interiorPoint As On3dPoint,
                                                   ByVal attempt As Integer) As Boolean

        Dim farthestDistance As Double
        Dim plane As New OnPlane()
        Dim ptOnCurve As On3dPoint
        Dim bestfitplane As OnPlane

        Dim domain1 As OnInterval = curve.Domain
        Dim Sample1 As Double = domain1.Min + (domain1.Max() - domain1.Min) * 0.055
        Dim Tan1 = curve.TangentAt(Sample1)
        plane = New OnPlane(curve.PointAt(Sample1), Tan1)
        'Copy and Find plane
        ptOnCurve = New On3dPoint
        Dim valid = FindFarthestPlanePoint(curve.DuplicateCurve,
                                           plane,
                                           0.001,
                                           ptOnCurve,
                                           farthestDistance)

        bestfitplane = New OnPlane

        ' Uses IsPlanar without an explicit tolerance, unlike the 0.001 used in FindInteriorPoint.
        If curve.IsPlanar(bestfitplane) Then
            Dim ptCenter As New On3dPoint
            Dim v2 As New On3dVector
            Dim evtan1 = curve.EvTangent(Sample1, ptCenter, v2)
            Dim vOffsetCenter As On3dVector = OnUtil.ON_CrossProduct(v2, bestfitplane.Normal)
            vOffsetCenter.Unitize()
            If farthestDistance > 0.001 Then
                ' The full farthest distance is used here, where FindInteriorPoint uses half of
                ' it.
                vOffsetCenter *= farthestDistance
            End If
            interiorPoint = ptCenter - vOffsetCenter

            Dim ir = RhUtil.RhinoPointInPlanarClosedCurve(interiorPoint,
                                           curve)
            If ir <> 1 Then
                vOffsetCenter.Reverse()
                interiorPoint = ptCenter - vOffsetCenter
                Dim ir2 = RhUtil.RhinoPointInPlanarClosedCurve(interiorPoint,
                                                               curve)

                If ir2 <> 1 Then
                    Dim nc = curve.DuplicateCurve
                    Dim cdom = nc.Domain.Length * 0.1 * attempt + 1
                    Dim ssd = nc.ChangeClosedCurveSeam(cdom)
                    If attempt < 10 Then
                        ' Retries are handed to FindInteriorPoint, so from the second attempt on
                        ' the half-distance offset applies.
                        Dim tsd As Boolean = FindInteriorPoint(nc, interiorPoint, attempt + 1)
                    Else

                        interiorPoint = New On3dPoint(GetMidPoint(plane.origin, ptOnCurve))

                    End If

                End If
            End If
            Return True

        End If

        Return False
    End Function
    ''' <summary>
    ''' Fills plane from the planar face with the largest area, and returns False when there is no
    ''' brep, no face, or no planar face with positive area.
    ''' </summary>
    Public Function TryGetLargestPlanarFacePlane(ByVal brep As IOnBrep,
                                                 ByRef plane As OnPlane) As Boolean
        Dim curves As New List(Of OnCurve)

        Dim interfaceCurves As New List(Of IOnCurve)


        ' The face count is read only when brep is not Nothing, so the non-short-circuit Or below
        ' cannot reach a null brep.
        Dim faceCount As Integer = If(brep Is Nothing, 0, brep.m_F.Count)
        If faceCount < 1 Or brep Is Nothing Then
            Return False
        End If

        ' Face 0 is the starting candidate, but it counts with zero area when it is not planar.
        Dim largestFace = brep.m_F(0)
        Dim MP = New OnMassProperties
        Dim area As Double

        If largestFace.IsPlanar Then
            largestFace.AreaMassProperties(MP)
            area = MP.Area
        Else
            area = 0.0
        End If

        For i As Integer = 1 To faceCount - 1
            Dim ca As Double = 0.0
            Dim face = brep.m_F(i)
            If face.IsPlanar Then
                ' The single MP object is refilled for each face, so its Area is read straight
                ' after each call.
                face.AreaMassProperties(MP)
                ca = MP.Area
                ' The comparison is strictly greater, so on equal areas the face with the lower
                ' index wins.
                If ca > area Then
                    area = ca
                    largestFace = face
                End If
            End If
        Next
        ' Zero means no face had both planarity and positive area, so a message is printed and no
        ' plane is produced.
        If area = 0.0 Then
            RhUtil.RhinoApp().Print(GetLocalizedString(StringResources2.GetString(13871)) &
                                StringResources2.GetString(601))
            Return False
        End If
        If largestFace Is Nothing Then
            Return False
        End If

        ' The plane is filled here with a 0.001 tolerance; the returned flag is not checked, and
        ' True is returned regardless.
        Dim valid = largestFace.IsPlanar(plane, 0.001)

        Return True
    End Function
#Region "增加任意两边曲线公共边的边、面"
    ''' <summary>
    ''' Returns the angle in degrees, from 0 to 180; for example, (1,0,0) and (0,1,0) give a dot
    ''' product of 0 and a result of 90.
    ''' </summary>
    Public Function GetAngleBetweenVectors(ByVal vectorA As On3dVector,
                                           ByVal vectorB As On3dVector) As Double
        Dim b = vectorA.Unitize
        Dim b1 = vectorB.Unitize
        Dim d = OnUtil.ON_DotProduct(vectorA, vectorB)
        ' Clamping keeps rounding error from pushing the dot product past ±1, where Math.Acos
        ' would return NaN.
        If d < -1.0 Then d = -1.0
        If d > 1.0 Then d = 1.0
        Dim e = OnUtil.On_RADIANS_TO_DEGREES * Math.Acos(d)

        Return e

    End Function
#End Region
#Region "获得中间件"
    ''' <summary>
    ''' Builds a closed outline of width bridgeWidth that runs from the first curve toward pickPoint
    ''' and across to the second curve. It returns the outline through bridgeCurve, and False at any
    ''' failed step.
    ''' </summary>
    Public Function BuildBridgeCurve(ByVal firstObjRef As MRhinoObjRef,
                                     ByVal secondObjRef As MRhinoObjRef,
                                     ByVal pickPoint As On3dPoint,
                                     ByVal bridgeWidth As Double,
                                     ByRef bridgeCurve As OnCurve) As Boolean
        '建立两边线
        Dim baseLine As OnLineCurve
        Dim secondLine As OnLineCurve
        '移动并复制
        Dim diagonalLength As Double
        Dim joinCurves As List(Of IOnCurve)
        '第一条移动曲线
        Dim firstLine As OnLineCurve
        '起终点移动曲线集合
        Dim firstSegment As OnCurve
        Dim secondSegment As OnCurve
        '移动复制曲线
        Dim firstOffsetCurve As OnNurbsCurve
        Dim secondOffsetCurve As OnNurbsCurve
        '合并曲线
        Dim mergedCurves As OnCurve()
        '曲线的中心点
        Dim firstStart As On3dPoint
        Dim firstEnd As On3dPoint
        Dim secondStart As On3dPoint
        Dim secondEnd As On3dPoint

        Dim workPlane As New OnPlane
        '中间件的中心点
        Dim closestPoint As On3dPoint

        Dim closestParam As Double
        ' The closest point on the first curve to pickPoint becomes one end of the bridge centre
        ' line.
        Dim ValidPoint0 = firstObjRef.Curve.GetClosestPoint(pickPoint, closestParam)
        closestPoint = New On3dPoint

        closestPoint = firstObjRef.Curve.PointAt(closestParam)
        '建立线的方向
        Dim lineDirection As New On3dVector(closestPoint - pickPoint)
        '旋转90°
        Dim rotationXform As New OnXform
        ' Rotating by 90° about world Z at closestPoint turns the direction sideways in the XY
        ' plane.
        rotationXform.Rotation(90 * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), closestPoint)
        '移动的方向
        Dim offsetVector As New On3dVector(lineDirection)

        offsetVector.Unitize()
        offsetVector.Transform(rotationXform)
        ' Each side moves by half the width, so a width of 4 puts the two copies 2 units to either
        ' side, 4 apart.
        offsetVector = offsetVector * bridgeWidth / 2

        Dim xformP0 = New OnXform
        xformP0.Translation(offsetVector)


        offsetVector.Reverse()
        Dim xformP1 = New OnXform
        xformP1.Translation(offsetVector)


        '建立线
        baseLine = New OnLineCurve(closestPoint, pickPoint)


        '复制线进行移动
        firstOffsetCurve = New OnNurbsCurve
        ' Both copies start as NURBS forms of the same centre line before being moved apart.
        Dim ss = baseLine.GetNurbForm(firstOffsetCurve)


        firstOffsetCurve.Transform(xformP0)

        secondOffsetCurve = New OnNurbsCurve
        Dim ss1 = baseLine.GetNurbForm(secondOffsetCurve)

        secondOffsetCurve.Transform(xformP1)

        Dim combinedBox As OnBoundingBox

        combinedBox = New OnBoundingBox()
        Dim ValidBo As Boolean
        ValidBo = combinedBox.Union(firstObjRef.Curve.BoundingBox)
        ValidBo = combinedBox.Union(secondObjRef.Curve.BoundingBox)
        ' The diagonal of the box holding both curves is the extension length, so the stretched
        ' lines reach past both curves anywhere inside that box.
        diagonalLength = combinedBox.Diagonal.Length()

        '修改第一条线方向的长度
        lineDirection.Unitize()
        lineDirection = lineDirection * diagonalLength
        firstStart = New On3dPoint(firstOffsetCurve.PointAtStart())
        firstEnd = New On3dPoint(firstOffsetCurve.PointAtEnd())

        secondStart = New On3dPoint(secondOffsetCurve.PointAtStart())
        secondEnd = New On3dPoint(secondOffsetCurve.PointAtEnd())

        Dim forwardXform As New OnXform()
        forwardXform.Translation(lineDirection)

        lineDirection.Reverse()
        Dim backwardXform As New OnXform()
        backwardXform.Translation(lineDirection)

        ' Start points, on the first-curve side, move further past the first curve; the end points
        ' move back beyond the pick point.
        firstStart.Transform(forwardXform)
        secondStart.Transform(forwardXform)

        firstEnd.Transform(backwardXform)
        secondEnd.Transform(backwardXform)

        '建立两条线
        firstLine = New OnLineCurve(firstStart, firstEnd)
        secondLine = New OnLineCurve(secondStart, secondEnd)


        ' The same line is passed in both positions, so each side line is cut against both curves
        ' before trimming.
        If Not FindIntersectionSegment(firstObjRef, secondObjRef, firstLine, firstLine) Then
            Return False
        End If
        If Not FindIntersectionSegment(firstObjRef, secondObjRef, secondLine, secondLine) Then
            Return False
        End If

        firstSegment = Nothing
        secondSegment = Nothing

        ' The first curve is trimmed between the two start points and the second curve between the
        ' two end points, so the endpoint order of both side lines matters.
        If Not TrimObjectCurveBetween(firstObjRef, firstLine.PointAtStart, secondLine.PointAtStart, firstSegment) Then
            Return False
        End If
        If Not TrimObjectCurveBetween(secondObjRef, secondLine.PointAtEnd, firstLine.PointAtEnd, secondSegment) Then
            Return False
        End If
        If firstSegment Is Nothing Then
            Return False
        End If
        If secondSegment Is Nothing Then
            Return False
        End If

        Dim ValidAdd0 As Boolean
        joinCurves = New List(Of IOnCurve)
        joinCurves.Add(firstSegment)
        joinCurves.Add(secondSegment)
        joinCurves.Add(firstLine)
        joinCurves.Add(secondLine)

        mergedCurves = Nothing
        ' The two trimmed curve pieces and the two side lines are merged, and they are expected to
        ' close into a single curve.
        ValidAdd0 = RhUtil.RhinoMergeCurves(joinCurves.ToArray, mergedCurves)

        If Not ValidAdd0 Then
            Return False
        End If
        ' When the merge does not give exactly one curve, the first two pieces are added to the
        ' active document and the call fails.
        If Not (mergedCurves.Length = 1) Then
            Dim ABC = RhUtil.RhinoApp().ActiveDoc.AddCurveObject(mergedCurves(0))
            Dim ABC1 = RhUtil.RhinoApp().ActiveDoc.AddCurveObject(mergedCurves(1))
            Return False
        End If


        ' The result is duplicated, so bridgeCurve does not share the merge result array.
        bridgeCurve = mergedCurves(0).DuplicateCurve

        If bridgeCurve Is Nothing Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Same construction as the object-reference overload, working on plain curves. When the merge
    ''' gives more than one piece, it fails without adding anything to the document.
    ''' </summary>
    Public Function BuildBridgeCurve(ByVal firstCurve As IOnCurve,
                                     ByVal secondCurve As IOnCurve,
                                     ByVal pickPoint As On3dPoint,
                                     ByVal bridgeWidth As Double,
                                     ByRef bridgeCurve As OnCurve) As Boolean
        '建立两边线
        Dim baseLine As OnLineCurve
        Dim secondLine As OnLineCurve
        '移动并复制
        Dim diagonalLength As Double
        Dim joinCurves As List(Of IOnCurve)
        '第一条移动曲线
        Dim firstLine As OnLineCurve
        '起终点移动曲线集合
        Dim firstSegment As OnCurve
        Dim secondSegment As OnCurve
        '移动复制曲线
        Dim firstOffsetCurve As OnNurbsCurve
        Dim secondOffsetCurve As OnNurbsCurve
        '合并曲线
        Dim mergedCurves As OnCurve()
        '曲线的中心点
        Dim firstStart As On3dPoint
        Dim firstEnd As On3dPoint
        Dim secondStart As On3dPoint
        Dim secondEnd As On3dPoint

        Dim workPlane As New OnPlane
        '中间件的中心点
        Dim closestPoint As On3dPoint

        Dim closestParam As Double
        Dim ValidPoint0 = firstCurve.GetClosestPoint(pickPoint, closestParam)
        closestPoint = New On3dPoint

        closestPoint = firstCurve.PointAt(closestParam)
        '建立线的方向
        Dim lineDirection As New On3dVector(closestPoint - pickPoint)
        '旋转90°
        Dim rotationXform As New OnXform
        rotationXform.Rotation(90 * OnUtil.On_DEGREES_TO_RADIANS, New On3dVector(0, 0, 1), closestPoint)
        '移动的方向
        Dim offsetVector As New On3dVector(lineDirection)

        offsetVector.Unitize()
        offsetVector.Transform(rotationXform)
        offsetVector = offsetVector * bridgeWidth / 2

        Dim xformP0 = New OnXform
        xformP0.Translation(offsetVector)


        offsetVector.Reverse()
        Dim xformP1 = New OnXform
        xformP1.Translation(offsetVector)


        '建立线
        baseLine = New OnLineCurve(closestPoint, pickPoint)


        '复制线进行移动
        firstOffsetCurve = New OnNurbsCurve
        baseLine.GetNurbForm(firstOffsetCurve)


        firstOffsetCurve.Transform(xformP0)

        secondOffsetCurve = New OnNurbsCurve
        Dim ss1 = baseLine.GetNurbForm(secondOffsetCurve)

        secondOffsetCurve.Transform(xformP1)

        Dim combinedBox As OnBoundingBox

        combinedBox = New OnBoundingBox()
        Dim ValidBo As Boolean
        ValidBo = combinedBox.Union(firstCurve.BoundingBox)
        ValidBo = combinedBox.Union(secondCurve.BoundingBox)
        diagonalLength = combinedBox.Diagonal.Length()

        '修改第一条线方向的长度
        lineDirection.Unitize()
        lineDirection = lineDirection * diagonalLength
        firstStart = New On3dPoint(firstOffsetCurve.PointAtStart())
        firstEnd = New On3dPoint(firstOffsetCurve.PointAtEnd())

        secondStart = New On3dPoint(secondOffsetCurve.PointAtStart())
        secondEnd = New On3dPoint(secondOffsetCurve.PointAtEnd())

        Dim forwardXform As New OnXform()
        forwardXform.Translation(lineDirection)

        lineDirection.Reverse()
        Dim backwardXform As New OnXform()
        backwardXform.Translation(lineDirection)

        firstStart.Transform(forwardXform)
        secondStart.Transform(forwardXform)

        firstEnd.Transform(backwardXform)
        secondEnd.Transform(backwardXform)

        '建立两条线
        firstLine = New OnLineCurve(firstStart, firstEnd)
        secondLine = New OnLineCurve(secondStart, secondEnd)


        ' Each side line is passed in both positions, so it is cut against both curves before the
        ' curves are trimmed.
        If Not CreateIntersectionLine(firstCurve, secondCurve, firstLine, firstLine) Then
            Return False
        End If
        If Not CreateIntersectionLine(firstCurve, secondCurve, secondLine, secondLine) Then
            Return False
        End If

        firstSegment = Nothing
        secondSegment = Nothing

        ' Start points trim the first curve and end points trim the second, matching the direction
        ' the side lines were built in.
        If Not TrimCurveBetween(firstCurve, firstLine.PointAtStart, secondLine.PointAtStart, firstSegment) Then
            Return False
        End If
        If Not TrimCurveBetween(secondCurve, secondLine.PointAtEnd, firstLine.PointAtEnd, secondSegment) Then
            Return False
        End If
        If firstSegment Is Nothing Then
            Return False
        End If
        If secondSegment Is Nothing Then
            Return False
        End If

        Dim ValidAdd0 As Boolean
        joinCurves = New List(Of IOnCurve)
        joinCurves.Add(firstSegment)
        joinCurves.Add(secondSegment)
        joinCurves.Add(firstLine)
        joinCurves.Add(secondLine)

        mergedCurves = Nothing
        ValidAdd0 = RhUtil.RhinoMergeCurves(joinCurves.ToArray, mergedCurves)

        If Not ValidAdd0 Then
            Return False
        End If
        ' Any merge count other than one fails here with no document side effects.
        If Not (mergedCurves.Length = 1) Then
            Return False
        End If


        bridgeCurve = mergedCurves(0).DuplicateCurve

        If bridgeCurve Is Nothing Then
            Return False
        End If

        Return True
    End Function
#End Region
End Module
End Namespace
