' Runs a sheet-by-sheet nesting job from the wizard's settings, then clears helper objects out of
' the Rhino document. RunNesting reads the dialog controls, prepares parts through
' NestSelectedObjects, and then loops. Each pass gets a sheet's corners from GetNextPlacement,
' builds RhinoNestObject items with BuildNestObjects, and runs RhinoNestNesting.DoNest. It then
' places the results and a tagged sheet outline inside one undo record. After the loop it deletes
' the selected originals, tagged objects, queued objects and blocks, and re-enables the wizard
' buttons. The helper functions find a block's outer outline by the largest polyline area and add
' parts to NestedParts, a list that AssignCopyCount and the loop also use.
#Region "Imports"

Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports RhinoNestTools
Imports CurveTools

#End Region

Namespace RhinoNest
Partial Public Class NestingWizardDlg
    Inherits Form


    Private Sub RunNesting()
        Dim factor_forma As Double
        Dim numvariants As Integer
        Dim automatic_nesting As Boolean

        Dim seleccioGiratGoogle As Boolean

        Dim num_iterations As Single
        Dim margin_value As Single
        Dim margin_count As Integer
        Dim allow_rotation As Boolean


        ' Most settings are copied into locals once, so the passes below use the control values as
        ' they stood when the run began; RotateCheckBox is read again after the loop.
        seleccioGiratGoogle = OptimizeCheck.Checked
        numvariants = Convert.ToInt32(LimitVariantsInput.Value)


        factor_forma = Convert.ToDouble(AngleTolerance.Value)

        num_iterations = Convert.ToSingle(IterationsNumeric.Value)
        margin_value = Convert.ToSingle(MarginInput.Value)
        margin_count = Convert.ToInt32(MarginNumeric.Value)

        allow_rotation = AllowRotationCheck.Checked

        automatic_nesting = AutomaticNestingCheck.Checked


        ' aturar_loop is the stop flag: when it is set before the loop, no pass runs, but the
        ' cleanup after the loop still runs.
        Dim aturar_loop As Boolean

        aturar_loop = False

        ' While this stays True, every pass deletes the object at TempObjectId inside its undo
        ' record; it is not reset inside the loop.
        Dim empty_sheet As Boolean
        empty_sheet = True

        NestingPass = 0

        objToDelete.Clear()


        Dim m_myrhinodoc As RMA.Rhino.MRhinoDoc
        m_myrhinodoc = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc()

        If Not NestSelectedObjects() Then
            aturar_loop = True
            RMA.Rhino.RhUtil.RhinoApp().Print(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21170)) & StringResources2.GetString(601))
            empty_sheet = False
        End If

        reports.Clear()

        ' Area-limit mode gives every part one copy count estimated from the bounding box. For
        ' example, a 1000 by 500 box (500000) over a minimum extent of 120000 gives 5.17, which
        ' CInt turns into 5.
        If AreaLimitCheck.Checked And Not aturar_loop Then

            Dim area_box As Double
            Dim width_fitxa As Double
            Dim height_fitxa As Double

            width_fitxa = Math.Abs(MaxPoint.x - MinPoint.x)
            height_fitxa = Math.Abs(MaxPoint.y - MinPoint.y)
            area_box = width_fitxa * height_fitxa

            Dim area_stock As Double
            Dim num_fitxes As Integer
            Dim retorn As Boolean = GetMinimumExtent(area_stock)
            num_fitxes = CInt(area_box / area_stock + 1)

            If Not AssignCopyCount(num_fitxes) Then
                aturar_loop = True
                RMA.Rhino.RhUtil.RhinoApp().Print(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21211)) & StringResources2.GetString(601))
            End If
        Else
            ' Without an area limit, the rotate option sets seleccioGiratGoogle.
            If RotateCheckBox.Checked Then
                seleccioGiratGoogle = True
            End If
        End If


        ' Passes go on until GetNextPlacement returns False, NestedParts is empty, or a pass
        ' places nothing.
        Do Until aturar_loop


            ' Forces a full collection at the start of each pass, before this pass builds its new
            ' nesting objects.
            GC.Collect()

            Dim minTras As New On3dPoint
            Dim maxTras As New On3dPoint

            Dim numsheet As Integer
            ' GetNextPlacement fills the sheet corners and sheet number through its ByRef
            ' arguments.
            If Not GetNextPlacement(minTras, maxTras, numsheet) Then
                Exit Do
            End If

            ' RhinoNestSheet takes single-precision points, so the sheet corners are narrowed from
            ' Double here.
            Dim outputPt As New System.Drawing.PointF(CSng(minTras.x), CSng(minTras.y))
            Dim outputPt2 As New System.Drawing.PointF(CSng(maxTras.x), CSng(maxTras.y))


            Dim nestSheet As New RhinoNestTools.RhinoNestSheet(outputPt, outputPt2)
            ' The constructor takes the iteration count, margin value, margin count and the angle
            ' tolerance read into factor_forma.
            Dim nest As New RhinoNestTools.RhinoNestNesting(CDbl(num_iterations), CDbl(margin_value), margin_count, factor_forma)

            nest.LimitVariants = numvariants

            Dim myList = New List(Of RhinoNestObject)

            Dim retorn = BuildNestObjects(allow_rotation, myList)

            Dim results As RhinoNestNesting.Result()
            results = Nothing

            nest.ObjectList.Clear()
            nest.ObjectList.AddRange(myList)
            nest.Sheet = nestSheet
            nest.AutomaticNesting = automatic_nesting
            nest.Criterion = Me.Criterion

            ' The working directory is overridden only when an install path is known.
            If Not String.IsNullOrEmpty(CurveGeometryHelpers.InstallPath) Then
                nest.WorkingDirectory = CurveGeometryHelpers.InstallPath
            End If

            Dim exePath As String = CurveGeometryHelpers.ReadSetting(StringResources2.GetString(8604))

            ' The progress display uses type 1 while DoNest runs and is reset to 0 with a zero
            ' value after it returns.
            SetProgressType(1)


            Dim starter As String = String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21274)), numsheet, CountTotalCopies())
            SetProgressText(starter, False)

            Dim myresultat As Boolean

            ' DoNest fills results through its ByRef argument and reports progress through
            ' ProgressCallback.
            myresultat = nest.DoNest(results, ProgressCallback)

            SetProgressType(0)
            SetProgressValue(0)
            Dim myundoid As RMA.OpenNURBS.Arrayint

            myundoid = New RMA.OpenNURBS.Arrayint

            Dim myundo As String = String.Format(StringResources2.GetString(21343), numsheet)

            ' The temporary-object deletion, the part placement and the sheet outline share one
            ' undo record, so a single undo removes this pass's sheet.
            Dim nouundorecord As Boolean = m_myrhinodoc.BeginUndoRecord(myundo)
            If empty_sheet Then
                Dim InternalObj As New RMA.Rhino.MRhinoObjRef(TempObjectId)
                RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().DeleteObject(InternalObj)
            End If
            Me.PlaceNestedResults(results, m_myrhinodoc, myundoid, numsheet)
            ' A sheet outline is drawn only when at least one part was placed on it.
            If results.Length > 0 Then
                AddSheetRectangle(minTras, maxTras, numsheet)
            End If


            Dim fundorecord As Boolean = m_myrhinodoc.EndUndoRecord()

            If seleccioGiratGoogle Then
                aturar_loop = False
            End If

            ' An empty NestedParts after placement ends the loop with the final message.
            If NestedParts.Count = 0 Then
                SetProgressText(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21378)), True)
                aturar_loop = True
            End If

            ' A pass that placed nothing also ends the loop, which stops the loop from asking for
            ' sheets forever.
            If results.Length = 0 Then
                SetProgressText(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21415)), True)
                aturar_loop = True
            End If

            ' ResultCounter grows by one per pass and is the key in ResultCounts,
            ' UsedPercentLabels and WastePercentLabels, so all three line up by pass.
            ResultCounter = ResultCounter + 1
            ResultCounts.Add(ResultCounter, results.Length)

            Dim percentUsed As Double

            ' Used percentage is areaObjectes divided by CurveGeometryHelpers.Tolerance, times
            ' 100. For example, 600 over 1000 gives 60 used and 40 waste.
            percentUsed = areaObjectes / CurveGeometryHelpers.Tolerance * 100

            Dim percentLosed As Double
            percentLosed = 100 - percentUsed

            Dim sPercentLosed As String
            Dim sPercentUsed As String

            sPercentUsed = String.Format(StringResources2.GetString(21464), percentUsed)
            sPercentLosed = String.Format(StringResources2.GetString(21464), percentLosed)

            UsedPercentLabels.Add(ResultCounter, sPercentUsed)
            WastePercentLabels.Add(ResultCounter, sPercentLosed)

            m_myrhinodoc.Redraw()
        Loop


        ' With the rotate option on, stock counts are adjusted once, after all sheets are done.
        If RotateCheckBox.Checked Then
            SubtractPlacedStock()
        End If

        If m_numresults >= 1 Then
            SetProgressText(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21378)), True)
        End If

        NestedParts.Clear()

        ' The originally selected objects are removed, leaving only the placed copies.
        For index As Integer = 0 To SelectedObjectIds.Count - 1
            Dim myobjref = New RMA.Rhino.MRhinoObjRef(RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(SelectedObjectIds(index)))
            RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().DeleteObject(myobjref)
        Next

        ' Walks undeleted active and reference objects, skipping lights and grips. Every object
        ' that carries the user-string key read below is deleted, whatever its value.
        Dim FileIt As New RMA.Rhino.MRhinoObjectIterator(RMA.Rhino.IRhinoObjectIterator.object_state.undeleted_objects, RMA.Rhino.IRhinoObjectIterator.object_category.active_and_reference_objects)

        FileIt.IncludeLights(False)
        FileIt.IncludeGrips(False)

        Dim rhobj As RMA.Rhino.MRhinoObject
        Dim rhattributes As RMA.Rhino.IRhinoObjectAttributes

        Dim recuperar_un_string As String
        recuperar_un_string = ""
        For Each rhobj In FileIt

            rhattributes = rhobj.Attributes()
            If rhattributes.GetUserString(StringResources2.GetString(20901), recuperar_un_string) Then
                RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().DeleteObject(New RMA.Rhino.MRhinoObjRef(rhobj))
            End If
        Next

        Call SetNextButtonEnabled(True)
        Call SetCancelButtonEnabled(True)
        Call SetExecuteButtonEnabled(True)

        m_isOptimizingProgress = False

        ' Objects queued in objToDelete and blocksABorrar during the run are deleted, and both
        ' lists are then cleared so the next run starts empty.
        For Each delet As MRhinoObject In objToDelete
            Dim objref = New RMA.Rhino.MRhinoObjRef(delet)
            If objref IsNot Nothing Then
                Dim HasBeenDeleted2 As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().DeleteObject(objref)
            End If
        Next

        For i As Integer = 0 To blocksABorrar.Count - 1
            Dim block As New RMA.Rhino.MRhinoObjRef(blocksABorrar(i))
            If Not block Is Nothing Then
                RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().DeleteObject(block)
            End If
        Next

        Dim AcreatBlock As MRhinoObject
        AcreatBlock = Nothing

        ' The outline object is deleted only if it can still be found in the document.
        AcreatBlock = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().LookupObject(OutlineObjectId)

        If AcreatBlock IsNot Nothing Then
            Call RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().DeleteObject(New RMA.Rhino.MRhinoObjRef(AcreatBlock))
        End If
        SetProgressType(0)
        SetButtonText(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21479)))


        m_inicialitzat = False


        blocksABorrar.Clear()
        objToDelete.Clear()

        Call m_myrhinodoc.EndUndoRecord()
        m_myrhinodoc.Redraw()

    End Sub

    ''' <summary>
    ''' Sets every part's Count2 to copies, or returns False and changes nothing when copies is
    ''' below 1. Each element is read, changed, removed and reinserted at the same index, so the
    ''' list order is kept. For example, copies 5 gives every part a count of 5.
    ''' </summary>
    Private Function AssignCopyCount(ByVal copies As Integer) As Boolean
        If copies < 1 Then
            Return False
        End If

        Dim item As CurveGeometryHelpers.NestPolylineData
        For index As Integer = 0 To NestedParts.Count - 1
            item = NestedParts(index)
            item.Count2 = copies
            NestedParts.RemoveAt(index)
            NestedParts.Insert(index, item)
        Next

        Return True
    End Function

    ''' <summary>
    ''' First, each requested sheet is reduced by the stock of every matching placed sheet. Then
    ''' each requested sheet's remaining count is taken off the first matching stock sheet only. For
    ''' example, requested 10 and placed 4 leave 6, and a stock of 20 drops to 14.
    ''' </summary>
    Private Sub SubtractPlacedStock()

        For Each elem_dref As Sheet In RequestedSheets
            For Each elem_norref As Sheet In PlacedSheets
                If elem_dref.compareTo(elem_norref) Then
                    elem_dref.setStock(CInt(elem_dref.getStock()) - CInt(elem_norref.getStock()))
                End If
            Next
        Next

        For Each elem_dref As Sheet In RequestedSheets
            For Each elem_norref As Sheet In StockSheets
                If elem_dref.compareTo(elem_norref) Then
                    elem_norref.setStock(CInt(elem_norref.getStock()) - CInt(elem_dref.getStock()))
                    Exit For
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Adds a closed rectangle at z = 0 from the two corners, repeating the first point to close
    ''' it. It tags the curve with the sheet number as a user string by modifying a copy of its
    ''' attributes. Nothing is added when the polyline is invalid.
    ''' </summary>
    Public Sub AddSheetRectangle(ByVal min As On3dPoint, ByVal max As On3dPoint, ByVal num_sheet As Integer)
        Dim polyline As New RMA.OpenNURBS.OnPolyline


        polyline.Append(New On3dPoint(min.x, min.y, 0))
        polyline.Append(New On3dPoint(min.x, max.y, 0))
        polyline.Append(New On3dPoint(max.x, max.y, 0))
        polyline.Append(New On3dPoint(max.x, min.y, 0))
        polyline.Append(New On3dPoint(min.x, min.y, 0))


        If polyline.IsValid() Then


            Dim cob As RMA.Rhino.MRhinoCurveObject = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().AddCurveObject(polyline)

            Dim rhat As New RMA.Rhino.MRhinoObjectAttributes(cob.Attributes())
            rhat.SetUserString(StringResources2.GetString(21496), num_sheet.ToString())

            Dim objRefLastOriginal As New RMA.Rhino.MRhinoObjRef(cob)

            Dim HasBeenModify = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objRefLastOriginal, rhat)
        End If
    End Sub


    Public Function GetBlockExteriorCurve(ByRef pBlock As RMA.Rhino.IRhinoInstanceObject) As RMA.OpenNURBS.OnPolylineCurve
        'Recorre les curves del block i calcula la curve més gran la qual considerem com a exterior     
        'el que retornem es una polilinia.
        If pBlock Is Nothing Then
            ' A missing block yields Nothing.
            Return Nothing
        End If

        Dim crossAreaobje As Double
        Dim crossBigger As Double
        Dim myPolyline As OnPolylineCurve = Nothing
        Dim i As Integer
        Dim objects As RMA.Rhino.IRhinoObject() = Nothing

        ' GetObjects fills the array and returns how many members the block definition has.
        Dim numObjects As Integer = pBlock.InstanceDefinition().GetObjects(objects)
        crossAreaobje = 0
        crossBigger = 0
        For i = 0 To numObjects - 1

            Dim rhobject As RMA.OpenNURBS.IOnObject
            rhobject = RMA.OpenNURBS.OnObject.ConstCast(objects(i))

            Dim myPolylineTemporal As OnPolylineCurve
            myPolylineTemporal = Nothing

            Dim angle_tolerance As Double
            Dim minimum_length As Double

            ' Both tolerances are read from the dialog controls on every iteration.
            minimum_length = Convert.ToDouble(CurveTolerance.Value)
            angle_tolerance = Convert.ToDouble(AngleToleranceInput.Value)


            ' If any member is not a curve, the whole function returns Nothing, even when a larger
            ' outline was found earlier.
            Dim crvToTranslate As IOnCurve = CType(RMA.Rhino.MRhinoCurveObject.Cast(rhobject.DuplicateOnObject()), RMA.OpenNURBS.IOnCurve)
            If crvToTranslate Is Nothing Then
                Return Nothing
            End If
            ' Each member is converted with the minimum segment length and angle tolerance; the
            ' other limits are passed as 0.
            Dim posi = RMA.Rhino.RhUtil.RhinoConvertCurveToPolyline(crvToTranslate, 0, 0, minimum_length, 0, 0, angle_tolerance, 0, 0, myPolylineTemporal)


            If myPolylineTemporal IsNot Nothing Then
                ' Open polylines have an area of 0 and so are never chosen. On equal areas the
                ' first one found is kept.
                crossAreaobje = CurveArea(myPolylineTemporal)
                If crossAreaobje > crossBigger Then
                    crossBigger = crossAreaobje
                    myPolyline = myPolylineTemporal
                End If
            End If
        Next i

        If myPolyline IsNot Nothing Then
            ' The chosen outline is moved from definition coordinates into the instance's placed
            ' position.
            myPolyline.Transform(pBlock.InstanceXform())
        End If

        Return myPolyline

    End Function


    ''' <summary>
    ''' Adds one entry to NestedParts and always returns True. Spacing is raised to at least 1, so 0
    ''' or -3 become 1.
    ''' </summary>
    Private Function AddNestedPart(ByRef MyRhObject As RMA.Rhino.MRhinoObject, ByRef myPolyline As RMA.OpenNURBS.OnPolylineCurve, ByVal num_sheet As Integer, ByVal quantity As Integer, ByVal spacing As Integer, ByVal item As CurveGeometryHelpers.NestItem) As Boolean

        Dim auxObject As New CurveGeometryHelpers.NestPolylineData

        auxObject.GroupIndex = item.GroupIndex
        auxObject.ObjectIds = item.ObjectIds
        auxObject.Outline = myPolyline

        auxObject.ObjectId = MyRhObject.Attributes().m_uuid
        auxObject.Count2 = quantity
        If spacing < 1 Then
            auxObject.Spacing = 1
        Else
            auxObject.Spacing = spacing
        End If

        auxObject.Criterion = item.Criterion
        auxObject.Orientation = item.Orientation
        auxObject.Label = MyRhObject.Attributes().m_name
        auxObject.IsClosed2 = False

        NestedParts.Add(auxObject)

        Return True

    End Function

    ''' <summary>
    ''' Returns -1, 0 or 1 by comparing the GUIDs' text forms with VB string comparison, not their
    ''' byte values.
    ''' </summary>
    Public Function ON_UuidCompare(ByVal a As Guid, ByVal b As Guid) As Integer

        If a.ToString() < b.ToString() Then
            Return (-1)
        ElseIf a.ToString() = b.ToString() Then
            Return (0)
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Stores the factor and applies the same scale on all three axes to m_scaling_matrix, which
    ''' ScalePoint then uses on a vertex in place.
    ''' </summary>
    Private Sub SetScaleFactor(ByVal scaleFactor As Double)
        Me.m_scale_factor = scaleFactor
        Me.m_scaling_matrix.Scale(Me.m_scale_factor, Me.m_scale_factor, Me.m_scale_factor)

    End Sub

    Private Sub ScalePoint(ByRef vertex As RMA.OpenNURBS.On3dPoint)
        vertex.Transform(Me.m_scaling_matrix)
    End Sub

    Private Function CurveArea(ByVal PolylineHere As RMA.OpenNURBS.OnPolylineCurve) As Double
        Return (Math.Abs(SignedPolygonArea(PolylineHere)))
    End Function

    ''' <summary>
    ''' Shoelace sum over consecutive vertex pairs. A closed polyline repeats its first point at the
    ''' end, so stopping at count - 2 still covers the closing edge. For a unit square
    ''' (0,0),(1,0),(1,1),(0,1),(0,0), the cross products are 0, 1, 1 and 0, giving 2 / 2 = 1. The
    ''' result is positive counterclockwise and negative clockwise, and it is 0 for an open
    ''' polyline.
    ''' </summary>
    Private Function SignedPolygonArea(ByRef pCurve As RMA.OpenNURBS.OnPolylineCurve) As Double
        Dim result As Double = 0
        Dim crossProduct As Double
        Dim count As Integer
        Dim index As Integer

        Dim myPline As RMA.OpenNURBS.OnPolyline
        myPline = pCurve.m_pline
        If myPline.IsClosed() = False Then
            Return 0.0
        End If
        count = myPline.Count()
        For index = 0 To count - 2
            crossProduct = (myPline(index).x * myPline(index + 1).y - myPline(index).y * myPline(index + 1).x)
            result = result + crossProduct
        Next
        Return result / 2
    End Function

End Class
End Namespace
