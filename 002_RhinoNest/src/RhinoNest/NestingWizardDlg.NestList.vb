' Prepares the wizard's parts for nesting and hands out one sheet region per nesting pass.
' NestSelectedObjects rebuilds NestedParts from CurveGeometryHelpers.Parts by turning each
' document curve into a closed polyline, and counts the parts it skips in _currentSheet.
' BuildNestObjects then turns NestedParts into RhinoNestObject outlines, either as bounding
' rectangles or as polyline points that can be simplified, and writes each part's assigned id back
' into the list. GetNextPlacement is called once per sheet: it advances NestingPass and either
' steps a fixed region along X or takes a sheet from PlacedSheets stock. DecrementCopies and
' CountTotalCopies track the remaining copies held in Count2.
Imports System.Windows
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports RhinoNest.RhinoNestStock
Imports CurveTools

Imports System.Threading
Imports RhinoNestTools.GlobalFunction
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Imaging

Namespace RhinoNest
Partial Public Class NestingWizardDlg
    Inherits System.Windows.Forms.Form

#Region "Decrement part copies"
    ''' <summary>
    ''' Decrement the remaining copies of the part with the given object id
    ''' </summary>
    ''' <param name="objectId">Object GUID</param>
    ''' <remarks></remarks>
    Private Sub DecrementCopies(objectId As Guid)
        ' Linear search by ObjectId that stops at the first match, so if ids repeat, only the
        ' earliest entry is decremented.
        Dim Count As Integer = NestedParts.Count
        Dim index As Integer = 0
        Dim found = False

        While Not found And index < Count
            Dim partToNest As CurveGeometryHelpers.NestPolylineData = NestedParts(index)
            If partToNest.ObjectId = objectId Then
                found = True
            Else
                index += 1
            End If
        End While

        ' Each call uses up one copy; when Count2 reaches zero, the part is flagged through
        ' IsClosed2.
        Dim part As CurveGeometryHelpers.NestPolylineData = NestedParts(index)
        part.Count2 -= 1
        If part.Count2 = 0 Then
            part.IsClosed2 = True
        End If
    End Sub
#End Region

#Region "Check if object are correct to nest"
    ''' <summary>
    ''' Returns False only when every entry in Parts was skipped. For example, 5 parts with 2
    ''' skipped leaves _currentSheet at 2, and the function returns True.
    ''' </summary>
    Private Function NestSelectedObjects() As Boolean
        '-- Check Object -----------------
        'This function transform RhinoObject to NestPolylineData
        'Create new polyline if needed, fill up object paramerter to nest

        'Init part list
        NestedParts.Clear()
        ' _currentSheet is used here as the count of skipped parts, so it must restart at zero on
        ' each call for the final comparison to hold.
        _currentSheet = 0

        Dim i As Integer = 0
        Dim count As Integer = CurveGeometryHelpers.Parts.Count - 1

        'Loop trough RhinoObject and Process it
        For i = 0 To count

            'RhinoObject exists ???
            Dim rhinoObj As MRhinoObject = RhUtil.RhinoApp.ActiveDoc.LookupObject(CurveGeometryHelpers.Parts(i).ObjectId)
            ' Parts that are no longer in the document are counted as skipped.
            If Not rhinoObj Is Nothing Then

                'Create new reference
                Dim ObjRef As New MRhinoObjRef(rhinoObj)

                'do you get a reference ?
                If ObjRef Is Nothing Then
                    'If not, count it as skipped
                    _currentSheet = _currentSheet + 1

                Else

                    'Item that can't be nested is marked in fuchsia
                    If Not TryFitItem(CurveGeometryHelpers.Parts(i)) Then

                        ' Works on a copy of the object's attributes and sets the color source to
                        ' the object so the fuchsia is actually displayed, then writes the copy
                        ' back through ModifyObjectAttributes.
                        Dim AttNucCtr As New MRhinoObjectAttributes(ObjRef.Object.Attributes())
                        Dim color As OnColor = AttNucCtr.m_color
                        color.SetRGB(System.Drawing.Color.Fuchsia.R, System.Drawing.Color.Fuchsia.G, System.Drawing.Color.Fuchsia.B)
                        AttNucCtr.m_color = color
                        AttNucCtr.SetColorSource(RMA.OpenNURBS.IOn.object_color_source.color_from_object)
                        Dim bRes As Boolean = RhUtil.RhinoApp.ActiveDoc.ModifyObjectAttributes(New MRhinoObjRef(CurveGeometryHelpers.Parts(i).ObjectId), AttNucCtr)

                        ' A part that fails TryFitItem stays highlighted in the document but is
                        ' left out of NestedParts.
                        _currentSheet = _currentSheet + 1
                    Else
                        Dim polyline As OnPolylineCurve
                        Dim curve As IOnCurve = Nothing
                        Dim RhinoObjectDuplicate As OnObject
                        'We've get a polyline or a curve object(not full polylinecurve).
                        'It will be fill default parameter (orientation, priority...)
                        'And it will be set a polylinecurve
                        curve = ObjRef.Curve()
                        If curve Is Nothing Then
                            _currentSheet = _currentSheet + 1
                        Else
                            RhinoObjectDuplicate = ObjRef.Object.DuplicateOnObject()
                            Dim polycurve As MRhinoCurveObject = MRhinoCurveObject.Cast(RhinoObjectDuplicate)

                            ' Note the mapping from controls to variables: the AngleTolerance
                            ' control feeds the distance value, AngleToleranceInput feeds the
                            ' angle, and CurveTolerance feeds the maximum segment length.
                            Dim dToleranceDistance As Double = Convert.ToDouble(AngleTolerance.Value)
                            Dim dToleranceAngleCurvature As Double = Convert.ToDouble(AngleToleranceInput.Value)
                            Dim dMaximumSegmentWidth As Double = Convert.ToDouble(CurveTolerance.Value)
                            polyline = Nothing
                            ' Only the maximum segment length and the angle are passed; the other
                            ' tolerance arguments are zero. The polyline arrives through the ByRef
                            ' last argument, and the code tests that result rather than
                            ' bConverted.
                            Dim bConverted As Boolean = RhUtil.RhinoConvertCurveToPolyline(curve, 0, 0, dMaximumSegmentWidth, 0, 0, dToleranceAngleCurvature, 0, 0, polyline)
                            ' Nesting needs a closed outline, so an open result counts as skipped,
                            ' just like a missing curve.
                            If Not polyline Is Nothing AndAlso polyline.IsClosed() Then
                                'Add polyline to nest list
                                AddNestedPart(polycurve.DuplicateRhinoObject(), polyline, i, CurveGeometryHelpers.Parts(i).Quantity, CurveGeometryHelpers.Parts(i).Index, CurveGeometryHelpers.Parts(i))
                            Else
                                _currentSheet = _currentSheet + 1
                            End If
                        End If
                    End If
                End If
            Else
                _currentSheet = _currentSheet + 1
            End If
        Next

        ' Equality means no part reached AddNestedPart, so the caller has nothing to nest.
        If CurveGeometryHelpers.Parts.Count = _currentSheet Then
            'No object to nest
            Return False
        Else
            'True if there are object to nest
            Return True
        End If
    End Function
#End Region

#Region "Get minimum part area"
    Private Function GetMinimumExtent(ByRef dMinArea As Double) As Boolean

        'Get minimum part area
        If NestedParts.Count = 0 Then Return False
        ' The first outline's area seeds the minimum and the loop keeps anything smaller. With
        ' areas 12, 4 and 9 the result is 4. An empty list returns False and leaves dMinArea
        ' untouched.
        dMinArea = CurveArea(NestedParts(0).Outline)

        If NestedParts.Count = 1 Then Return True
        Dim nCtr = 1
        Dim dTestSurface#
        For nCtr = 1 To NestedParts.Count - 1
            dTestSurface = CurveArea(NestedParts(nCtr).Outline)
            If dTestSurface < dMinArea Then dMinArea = dTestSurface
        Next

        Return True
    End Function
#End Region

#Region "Convert polyline points"

    ''' <summary>
    ''' Drops Z and narrows each coordinate to Single. A null or empty array returns False without
    ''' assigning outPtf.
    ''' </summary>
    Private Function ConvertToPointFs(points As IOn3dPointArray, ByRef outPtf As Drawing.PointF()) As Boolean
        'This function converts the polyline points to PointF

        'Security check
        If points Is Nothing Then
            Return False
        Else
            If points.Count() < 1 Then
                Return False
            End If
        End If

        Dim PointFList As New List(Of Drawing.PointF)
        Dim i As Integer
        For i = 0 To points.Count() - 1

            Dim x As Single
            Dim y As Single

            Dim pt As Drawing.PointF

            x = CSng(points(i).x)
            y = CSng(points(i).y)

            'Creating new point
            pt = New PointF(x, y)

            'Add point to point list
            PointFList.Add(pt)

        Next

        outPtf = PointFList.ToArray
        Return True

    End Function

#End Region

#Region "Fill out object information"

    ''' <summary>
    ''' Ids start at 1 and follow list order. Each part's id is stored in its Margin field so placed
    ''' results can be matched back to NestedParts.
    ''' </summary>
    Private Function BuildNestObjects(useBoundingBox As Boolean, ByRef l_AllOnlyPart As List(Of RhinoNestTools.RhinoNestObject)) As Boolean
        'add object information to list
        l_AllOnlyPart = New List(Of RhinoNestTools.RhinoNestObject)
        Dim nCtr As Integer = 1
        Dim i As Integer
        Dim ptc As CurveGeometryHelpers.NestPolylineData
        Dim ptobjAdd As RhinoNestTools.RhinoNestObject
        For i = 0 To NestedParts.Count - 1
            ptobjAdd = Nothing

            ptc = NestedParts(i)
            Dim profile As OnPolylineCurve = ptc.Outline
            Dim points As New On3dPointArray
            Dim flatArray As New Arraydouble
            Dim nCaps As Integer

            ' The bounding rectangle is closed by repeating its first corner. For a box from (0,0)
            ' to (10,4) the points are (0,0), (10,0), (10,4), (0,4), (0,0).
            If useBoundingBox Then
                Dim boundbox = profile.BoundingBox()
                points.Append(New On3dPoint(boundbox.m_min.x, boundbox.m_min.y, 0))
                points.Append(New On3dPoint(boundbox.m_max.x, boundbox.m_min.y, 0))
                points.Append(New On3dPoint(boundbox.m_max.x, boundbox.m_max.y, 0))
                points.Append(New On3dPoint(boundbox.m_min.x, boundbox.m_max.y, 0))
                points.Append(New On3dPoint(boundbox.m_min.x, boundbox.m_min.y, 0))

                nCaps = 5
            Else
                ' IsPolyline fills points with the outline's vertices.
                nCaps = profile.IsPolyline(points, flatArray)

                If CheckRebuildCurve.Checked Then

                    ' Reuses the angle tolerance value as the Douglas-Peucker distance tolerance.
                    points = SimplifyPolyline(points, Convert.ToDouble(AngleToleranceInput.Value))
                    nCaps = points.m_count
                End If
            End If

            Dim arrPoint() As Drawing.PointF = Nothing
            ' arrPoint stays Nothing if points is empty, and that Nothing is passed to the
            ' RhinoNestObject constructor.
            ConvertToPointFs(points, arrPoint)

            ptobjAdd = New RhinoNestTools.RhinoNestObject(nCtr, arrPoint)

            'Set some necessary information
            ptobjAdd.Copies = ptc.Count2
            ' Spacing is copied into Priority and Criterion into Parameters, matching how
            ' NestPolylineData carries these values.
            ptobjAdd.Priority = ptc.Spacing
            ptobjAdd.Orientation = ptc.Orientation
            ptobjAdd.Parameters = ptc.Criterion

            'Save Part final ID
            ptc.Margin = nCtr
            ' Replacing the entry stores ptc back into the list. This is what makes the new Margin
            ' persist if NestPolylineData is a structure, because List indexing returns a copy.
            NestedParts.RemoveAt(i)
            NestedParts.Insert(i, ptc)
            nCtr = nCtr + 1

            'Set some required information in oNest list
            l_AllOnlyPart.Add(ptobjAdd)

            'Max nest thread count 2000
            If nCtr > 2000 Then
                Exit For
            End If

        Next
        Return True

    End Function

#End Region

#Region "Simplify polyline"

    ''' <summary>
    ''' Flattens the points to 2D, reduces them with Geometry.DouglasPeuckerReduction, and rebuilds
    ''' them at Z = 0. Whether the closing point survives depends on that reduction.
    ''' </summary>
    Private Function SimplifyPolyline(points As On3dPointArray, tolerance As Double) As On3dPointArray
        Dim pointList As New List(Of PointSimplify)
        Dim reducedList As List(Of PointSimplify)
        Dim result As On3dPointArray
        Dim i As Integer
        Dim j As Integer

        For i = 0 To points.Count() - 1
            pointList.Add(New PointSimplify(points(i).x, points(i).y))
        Next

        reducedList = New List(Of PointSimplify)
        reducedList.AddRange(Geometry.DouglasPeuckerReduction(pointList, tolerance))

        result = New On3dPointArray
        For j = 0 To reducedList.Count - 1
            result.Append(New On3dPoint(reducedList(j).X, reducedList(j).Y, 0))
        Next

        Return result
    End Function

#End Region

#Region "Check criterion orientation"

    ''' <summary>
    ''' Returns False for an empty Parts list or on the first mismatch. typeOrientation is set from
    ''' the first part before the loop, so it holds that value even when the result is False.
    ''' </summary>
    Private Function GetCommonOrientation(Optional ByRef typeOrientation As RhinoNestTools.RhinoNestObject.ObjectOrientation = RhinoNestTools.RhinoNestObject.ObjectOrientation.Fixed) As Boolean
        'Check if all the object have the same orientation.
        If CurveGeometryHelpers.Parts.Count = 0 Then Return False
        typeOrientation = CurveGeometryHelpers.Parts(0).Orientation
        If CurveGeometryHelpers.Parts.Count = 1 Then Return True
        Dim nCtr = 0
        For nCtr = 0 To CurveGeometryHelpers.Parts.Count - 1
            If CurveGeometryHelpers.Parts(nCtr).Orientation <> typeOrientation Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Works the same way as GetCommonOrientation, applied to Criterion.
    ''' </summary>
    Private Function GetCommonCriterion(Optional ByRef typeCriterion As RhinoNestTools.RhinoNestObject.ObjectCriterion = RhinoNestTools.RhinoNestObject.ObjectCriterion.GivenOrientationAsBasicOne) As Boolean
        'Check if all the object have the same criterion.
        If CurveGeometryHelpers.Parts.Count = 0 Then Return False
        typeCriterion = CurveGeometryHelpers.Parts(0).Criterion
        If CurveGeometryHelpers.Parts.Count = 1 Then Return True
        Dim nCtr = 0
        For nCtr = 0 To CurveGeometryHelpers.Parts.Count - 1
            If CurveGeometryHelpers.Parts(nCtr).Criterion <> typeCriterion Then
                Return False
            End If
        Next
        Return True
    End Function

#End Region

#Region "Calculate bounding box of sheet (And sheet quadrillage)"
    ''' <summary>
    ''' Flip mode lays out copies of a fixed region side by side. Each region is |MaxPoint.x -
    ''' MinPoint.x| wide and offset by NestingPass widths. Without OptimizeCheck, only the first
    ''' pass is allowed.
    ''' </summary>
    Private Function GetNextPlacement(ByRef lowBound As On3dPoint, ByRef upBound As On3dPoint, ByRef sheetIndex As Integer) As Boolean
        'Calculate sheet array (bounding box of all sheet/cutter)
        If FlipCheckBox.Checked Then
            If Not OptimizeCheck.Checked And NestingPass > 0 Then
                Return False
            End If
            Dim dTestHorizon As Double = Math.Abs(MaxPoint.x - MinPoint.x)
            If dTestHorizon = 0 Then Return False
            ' For example, with MinPoint (0,0), MaxPoint (100,50) and NestingPass 2, the bounds
            ' are (200,0) to (300,50).
            lowBound.Set(dTestHorizon * NestingPass + MinPoint.x, MinPoint.y, 0)
            upBound.Set(dTestHorizon * NestingPass + MaxPoint.x, MaxPoint.y, 0)
            Dim bCutterlength = Math.Abs(upBound.x - lowBound.x)
            Dim bCutterheight = Math.Abs(upBound.y - lowBound.y)

            ' Tolerance is set to the region's area, here length times height; a 100 by 50 region
            ' gives 5000.
            CurveGeometryHelpers.Tolerance = bCutterlength * bCutterheight
            ' sheetIndex receives the pass number after the increment, so the first sheet is 1.
            NestingPass += 1
            sheetIndex = NestingPass

            Dim nRatio_init As Double = 1000 / dTestHorizon

            Dim nstep As Integer = CInt(Math.Round(nRatio_init))
            If nstep = 0 Then nstep = 1

            Dim distance = Math.Abs(MinPoint.DistanceTo(MaxPoint))
            SetScaleFactor(1)

            Return True
        Else


            ' Stock mode takes the first sheet, uses up one unit of it, and removes it from
            ' PlacedSheets when none remain.
            If PlacedSheets.Count = 0 Then Return False
            Dim stockSheet As Sheet = PlacedSheets(0)
            'only one sheet is enought
            stockSheet.setStock(CInt(stockSheet.getStock()) - 1)
            If CInt(stockSheet.getStock()) = 0 Then
                PlacedSheets.Remove(stockSheet)
            End If

            ' MaxPoint is reused to hold the sheet size, not an absolute corner.
            MaxPoint.Set(stockSheet.getSizeX(), stockSheet.getSizeY(), 0)
            lowBound.Set(MinPoint.x, MinPoint.y, 0)
            upBound.Set(MinPoint.x + MaxPoint.x, MaxPoint.y, 0)
            Dim dTestHorizonS = Math.Abs(MaxPoint.x - MinPoint.x)
            Dim bCutterlength = Math.Abs(upBound.x - lowBound.x)
            Dim bCutterheight = Math.Abs(upBound.y - lowBound.y)
            CurveGeometryHelpers.Tolerance = bCutterlength * bCutterheight
            NestingPass += 1
            sheetIndex = NestingPass
            Dim nRatio_init_sheet As Double
            If dTestHorizonS = 0 Then
                nRatio_init_sheet = 1000
            Else
                nRatio_init_sheet = 1000 / dTestHorizonS
            End If
            Dim nstep_sheet As Integer = CInt(Math.Round(nRatio_init_sheet))
            If nstep_sheet = 0 Then nstep_sheet = 1
            SetScaleFactor(1)
            MinPoint.Set(stockSheet.getSizeX() + MinPoint.x, 0, 0)
            Return True
        End If

    End Function
#End Region

#Region "Get total object number to nest"
    ''' <summary>
    ''' Sums Count2, which holds remaining copies rather than the original quantity, so the total
    ''' drops as DecrementCopies runs.
    ''' </summary>
    Private Function CountTotalCopies() As Integer
        Dim copyN As Integer = 0
        Dim i As Integer = 0
        For i = 0 To NestedParts.Count - 1
            copyN = copyN + NestedParts(i).Count2
        Next
        Return copyN
    End Function
#End Region

End Class


End Namespace
