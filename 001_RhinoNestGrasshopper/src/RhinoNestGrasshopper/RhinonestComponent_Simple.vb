' Exposes a Grasshopper component that packs planar outlines of curves, meshes and breps onto
' rectangular sheets and returns the placed geometry, sheet boxes, number labels and a per-sheet
' report. SolveInstance reduces every input to a flat PointF outline with the two getObjectPoints
' overloads, wraps it in a RhinoNestObject carrying copies, orientation, priority and criterion,
' and hands the list to RhinoNestNesting. It then reads back one Result per placement, duplicates
' the matching input, rotates and translates it, and measures it. The placed pieces are grouped
' into one data-tree branch per sheet.
Imports Grasshopper.Kernel
Imports Rhino.Geometry
Imports Grasshopper.Kernel.Types
Imports Rhino.Collections
Imports System.Drawing
Imports RhinoNestTools
Imports RhinoNestTools.RhinoNestNesting
Imports RhinoNestTools.RhinoNestObject
Imports System.Windows.Forms
Imports App.Resources

Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_Simple
    Inherits GH_Component
    ''' <summary>
    ''' SolveInstance returns with a warning and sets no outputs while this is False, so it must be
    ''' True before any nesting runs.
    ''' </summary>
    Friend IsReady As Boolean = False

    Public Sub New()
        ' Name, nickname, description, category and subcategory all come from the string table,
        ' and this component uses the same string-table entry as the title of its license message
        ' box.
        MyBase.New(StringTable.ReadString(3057), StringTable.ReadString(3118), StringTable.ReadString(3145), StringTable.ReadString(1), StringTable.ReadString(399))
        SetIconOverride(ImageResources.nesting_icon)

    End Sub

    Public Overrides Sub CreateAttributes()
        ' Swaps in RhinoNestComponent_Attributes so the component is drawn and handled by that
        ' custom attributes class.
        m_attributes = New RhinoNestComponent_Attributes(Me)
    End Sub

    ''' <summary>
    ''' Grasshopper matches saved definitions to this id, so the string it parses must stay constant
    ''' and must be a valid Guid text.
    ''' </summary>
    Public Overrides ReadOnly Property ComponentGuid() As System.Guid
        Get
            Dim id As New Guid(StringTable.ReadString(1451))
            Return id
        End Get

    End Property

    Public Overrides ReadOnly Property Exposure() As GH_Exposure
        Get
            Return GH_Exposure.primary
        End Get
    End Property

    Protected Overrides Sub RegisterInputParams(ByVal pManager As GH_InputParamManager)
        ' Inputs by index: 0 geometry list, 1–2 sheet doubles, 3 frame box, 4 sheet count (default
        ' 10), 5 orientation (0), 6 criterion (7), 7 approximation (0.05), 8 label precision
        ' (1.0); SolveInstance reads them by these indices.
        pManager.Register_GeometryParam(StringTable.ReadString(105), StringTable.ReadString(122), StringTable.ReadString(125), GH_ParamAccess.list)
        pManager.Register_DoubleParam(StringTable.ReadString(1528), StringTable.ReadString(1571), StringTable.ReadString(1578), 0.0)
        pManager.Register_DoubleParam(StringTable.ReadString(1639), StringTable.ReadString(1684), StringTable.ReadString(1691), 0.0)
        pManager.Register_BoxParam(StringTable.ReadString(1782), StringTable.ReadString(1264), StringTable.ReadString(1793))
        pManager.Register_IntegerParam(StringTable.ReadString(1846), StringTable.ReadString(1855), StringTable.ReadString(1862), 10)
        pManager.Register_IntegerParam(StringTable.ReadString(1935), StringTable.ReadString(1952), StringTable.ReadString(1959), 0)
        pManager.Register_IntegerParam(StringTable.ReadString(2038), StringTable.ReadString(2057), StringTable.ReadString(2064), 7)
        pManager.Register_DoubleParam(StringTable.ReadString(532), StringTable.ReadString(2159), StringTable.ReadString(2166), 0.05)
        pManager.Register_DoubleParam(StringTable.ReadString(1267), StringTable.ReadString(2229), StringTable.ReadString(2234), 1.0)
        ' Only hides the frame box's preview in the viewport; the box is still read as input 3.
        pManager.HideParameter(3)
    End Sub

    Protected Overrides Sub RegisterOutputParams(ByVal pManager As GH_OutputParamManager)
        ' Outputs by index: 0 placed geometry tree, 1 status string, 2 original geometry, 3 sheet
        ' boxes, 4 label curve tree, 5 report text, matching the SetData calls at the end of
        ' SolveInstance.
        pManager.Register_GeometryParam(StringTable.ReadString(158), StringTable.ReadString(122), StringTable.ReadString(2297))
        pManager.Register_StringParam(StringTable.ReadString(2322), StringTable.ReadString(2345), StringTable.ReadString(2352))
        pManager.Register_GeometryParam(StringTable.ReadString(2401), StringTable.ReadString(2430), StringTable.ReadString(2401))
        pManager.Register_BoxParam(StringTable.ReadString(1782), StringTable.ReadString(1264), StringTable.ReadString(1782))
        pManager.Register_CurveParam(StringTable.ReadString(2435), StringTable.ReadString(2435), StringTable.ReadString(2440))
        pManager.Register_StringParam(StringTable.ReadString(2447), StringTable.ReadString(2460), StringTable.ReadString(2463))
    End Sub

    ''' <summary>
    ''' Passed to DoNest as its progress callback; it ignores the generation number and always
    ''' returns 0.
    ''' </summary>
    Private Shared Function callbackMethod(ByVal _generation As Integer) As Integer
        Return 0
    End Function

    Protected Overrides Sub SolveInstance(ByVal DA As IGH_DataAccess)

        If (Not Me.IsReady) Then
            Me.AddRuntimeMessage(GH_RuntimeMessageLevel.Warning, StringTable.ReadString(2603))
            Return
        End If

        ' An invalid license shows a modal message box and stops the solution before any input is
        ' read.
        If (Not RhinoNestTools.GlobalFunction.license.IsValid()) Then
            Dim msgResult As MsgBoxResult = MsgBox(StringTable.ReadString(2668), MsgBoxStyle.Critical, StringTable.ReadString(399))
            Return
        End If

        ' Branch prefix for both output trees is the target path plus the target index; each sheet
        ' then appends its own number, e.g. path {0}, index 0, sheet 2 gives {0;0;2}.
        Dim path As New Grasshopper.Kernel.Data.GH_Path(DA.ParameterTargetPath(0))
        Dim whereat = DA.ParameterTargetIndex(0)
        path = path.AppendElement(whereat)
        Dim path2 As New Grasshopper.Kernel.Data.GH_Path(DA.ParameterTargetPath(0))
        Dim whereat2 = DA.ParameterTargetIndex(0)
        path2 = path2.AppendElement(whereat2)

        Dim _objectList As New List(Of GeometryBase)
        ' Every GetData returns early when its input has no value, so one missing input leaves all
        ' outputs unset.
        If Not DA.GetDataList(Of GeometryBase)(0, _objectList) Then Return

        Dim _sheetWidth As Double
        If Not DA.GetData(1, _sheetWidth) Then Return

        Dim _sheetHeight As Double
        If Not DA.GetData(2, _sheetHeight) Then Return

        Dim _frame As Box
        If Not DA.GetData(3, _frame) Then Return

        Dim _sheetNumber As Integer
        If Not DA.GetData(4, _sheetNumber) Then Return

        Dim _objectOrientation As Integer
        If Not DA.GetData(5, _objectOrientation) Then Return

        Dim _criterion As Integer
        If Not DA.GetData(6, _criterion) Then Return

        Dim _approximation As Double
        If Not DA.GetData(7, _approximation) Then Return

        Dim _Preecision As Double
        If Not DA.GetData(8, _Preecision) Then Return


        'Define Sheet start point (bottom/left frame point)
        Dim startPoint As New Drawing.PointF(Convert.ToSingle(_frame.GetCorners(0).X), Convert.ToSingle(_frame.GetCorners(0).Y))
        ' The sheet used for nesting takes its size and bottom-left corner from the frame box, not
        ' from inputs 1 and 2; a box 0..1200 by 0..600 gives 1200 by 600.
        Dim sheetWidth As Double = Math.Abs(_frame.X.Max - _frame.X.Min)
        Dim sheetHeight As Double = Math.Abs(_frame.Y.Max - _frame.Y.Min)

        ' Zero-size frames and a sheet count of zero or less are rejected here, before any
        ' geometry conversion.
        If _objectList.Count = 0 Then Return
        If sheetWidth = 0.0 Then
            Me.AddRuntimeMessage(GH_RuntimeMessageLevel.Warning, StringTable.ReadString(2739))
            Return
        End If

        If sheetHeight = 0.0 Then
            Me.AddRuntimeMessage(GH_RuntimeMessageLevel.Warning, StringTable.ReadString(2792))
            Return
        End If
        If _sheetNumber <= 0 Then
            Me.AddRuntimeMessage(GH_RuntimeMessageLevel.Warning, StringTable.ReadString(2847))
            Return
        End If

        'Convert Rhino Objects into RhinoNestObject
        Dim objectList As New List(Of RhinoNestObject)
        Dim curveList As New List(Of Curve)
        Dim ptList As New List(Of List(Of PointF))

        Dim cont As Integer = 0

        For Each item As GeometryBase In _objectList
            ' cont counts every input item, including ones skipped below, so it equals the 1-based
            ' position in _objectList; the third item gets 3, and the output loop maps it back
            ' with item_ident - 1.
            cont = cont + 1
            Dim _copies As Integer = 1
            Dim _orientation As Integer = _objectOrientation
            Dim tag As ObjectCriterion = 0
            Dim _priority As Integer = 0

            ' Per-object user strings override the component defaults: copies default to 1,
            ' orientation to input 5, priority and criterion to 0.
            Dim tagCopies As String = item.GetUserString(StringTable.ReadString(2922))
            Dim tagOrientation As String = item.GetUserString(StringTable.ReadString(2941))
            Dim tagPriority As String = item.GetUserString(StringTable.ReadString(2964))
            Dim tagCriterion As String = item.GetUserString(StringTable.ReadString(2987))

            ' Integer.Parse throws on non-numeric text, so a malformed user string stops the whole
            ' solution.
            If (Not String.IsNullOrEmpty(tagCopies)) Then
                _copies = Integer.Parse(tagCopies)
            End If

            If (Not String.IsNullOrEmpty(tagOrientation)) Then
                Dim nTag As Integer = Integer.Parse(tagOrientation)
                _orientation = nTag
            End If

            If (Not String.IsNullOrEmpty(tagPriority)) Then
                _priority = Integer.Parse(tagPriority)
            End If

            If (Not String.IsNullOrEmpty(tagCriterion)) Then
                Dim nTag As Integer = Integer.Parse(tagCriterion)
                tag = nTag
            End If

            Dim _selectList As New List(Of PointF)

            ' Each supported type fills _selectList with a flat outline; an item whose outline
            ' cannot be extracted is skipped with Continue For but still consumed a cont value.
            If item.ObjectType = Rhino.DocObjects.ObjectType.Curve Then
                'Convert Curve to points
                Dim crv As Curve = DirectCast(item, Curve)

                If Not getObjectPoints(crv, _selectList) Then Continue For
            End If

            If item.ObjectType = Rhino.DocObjects.ObjectType.Mesh Then
                'Convert Mesh to points
                Dim msh As Mesh = DirectCast(item, Mesh)

                If Not getObjectPoints(msh, _selectList) Then Continue For
            End If

            If item.ObjectType = Rhino.DocObjects.ObjectType.Brep Then
                'Convert Brep to points
                Dim brp As Brep = DirectCast(item, Brep)

                'http://developer.rhino3d.com/guides/opennurbs/intersect-mesh-and-plane/mesh.html
                Dim mesharray = Mesh.CreateFromBrep(brp)
                If mesharray Is Nothing Then Continue For

                ' Brep render meshes come back as separate pieces; appending them into one mesh
                ' lets GetOutlines project the whole brep at once.
                Dim joinedMesh As New Mesh
                For Each m As Mesh In mesharray
                    joinedMesh.Append(m)
                Next

                If Not getObjectPoints(joinedMesh, _selectList) Then Continue For

            End If

            ' Only items with at least one outline point become nesting objects; other geometry
            ' types leave the list empty and are dropped.
            If _selectList.Count >= 1 Then
                Dim curr_object As New RhinoNestTools.RhinoNestObject(cont, _selectList.ToArray())
                curr_object.Orientation = _objectOrientation
                curr_object.Copies = _copies
                curr_object.Parameters = tag
                curr_object.Priority = _priority
                curr_object.Orientation = _orientation
                objectList.Add(curr_object)
                ' When precision is positive, label glyphs of the item number are laid along the
                ' item's outline polyline; a precision of 0 or below turns labels off.
                If _Preecision > 0 Then
                    Dim nestPolyline As Curve() = Nothing
                    Dim ptsB As New List(Of Point3d)
                    For Each pp In _selectList
                        ptsB.Add(New Point3d(pp.X, pp.Y, 0))
                    Next
                    Dim nestCurve As Curve = Nothing
                    nestCurve = New PolylineCurve(ptsB)

                    If Not nestCurve Is Nothing Then

                        If GlyphCurves.TextOnCurve(nestCurve, cont.ToString(), CDec(_Preecision), nestPolyline) Then
                            curveList.AddRange(nestPolyline)
                        End If
                    End If
                End If

            End If
        Next

        ' The sheet is built from the frame's corner and size, while the nesting constructor gets
        ' inputs 1 and 2 plus the sheet count and approximation.
        Dim newCont As New RhinoNestSheet(startPoint, sheetWidth, sheetHeight)
        Dim safecallback As New callbackSafe(AddressOf callbackMethod)

        Dim _nest As New RhinoNestTools.RhinoNestNesting(_sheetWidth, _sheetHeight, _sheetNumber, _approximation)
        Dim _objectNest As RhinoNestTools.RhinoNestNesting.Result() = Nothing
        _nest.ObjectList.Clear()
        _nest.ObjectList.AddRange(objectList)
        _nest.Sheet = newCont
        _nest.Criterion = _criterion
        ' Multisheet lets placements overflow onto further sheets up to the given count; each
        ' Result reports its sheet in sheet_ident.
        _nest.Multisheet = True
        Dim ret As Boolean = _nest.DoNest(_objectNest, safecallback)

        Dim _nestSheet() As RhinoNestTools.RhinoNestSheet
        ' One box per returned sheet is made from its Min and Max corners at Z = 0, so these boxes
        ' are flat rectangles.
        _nestSheet = _nest.GetSheetResult()

        Dim text As List(Of Box) = New List(Of Box)

        For Each Sheett In _nestSheet

            Dim ptc As New PointCloud()
            ptc.Add(New Point3d(Sheett.Min.X, Sheett.Min.Y, 0.0))
            ptc.Add(New Point3d(Sheett.Max.X, Sheett.Max.Y, 0.0))
            Dim oBox As BoundingBox = ptc.GetBoundingBox(True)
            Dim myBox As New Box(oBox)
            text.Add(myBox)
        Next

        Dim _nestData As New List(Of GeometryBase)
        Dim _objectsOutput As New Grasshopper.Kernel.Data.GH_Structure(Of IGH_GeometricGoo)
        Dim _textOutput As New Grasshopper.Kernel.Data.GH_Structure(Of IGH_GeometricGoo)

        Dim axis As New Vector3d(0, 0, 1)
        Dim origin As New Point3d(0, 0, 0)
        Dim _nestCurveData As New List(Of GeometryBase)

        Dim maxim As Integer = 0

        ' The highest sheet_ident decides how many branches are written; with results on sheets 0,
        ' 1 and 3, branches 0 to 3 are built and branch 2 stays empty.
        For index = 0 To _objectNest.Length - 1
            Dim current As Integer = _objectNest(index).sheet_ident
            If current > maxim Then
                maxim = current
            End If
        Next

        'Nesting Report
        Dim report_list = New List(Of Rhino.Geometry.GeometryBase)
        Dim report_list_brep = New List(Of Rhino.Geometry.GeometryBase)
        Dim report As New RhinoNestTools.GlobalFunction.RhinoNestReport

        For nSheet = 0 To maxim
            ' Both lists are reused per sheet, so they are cleared at the start of each pass.
            report_list.Clear()
            _nestCurveData.Clear()
            Dim report_total As New RhinoNestTools.GlobalFunction.ReportObjectSheet
            For index2 = 0 To _objectNest.Length - 1
                If _objectNest(index2).sheet_ident = nSheet Then
                    ' item_ident is the 1-based cont value, so subtracting 1 indexes back into
                    ' _objectList; the copy keeps the input geometry unchanged.
                    Dim id = _objectNest(index2).item_ident - 1
                    Dim trans As Transform
                    Dim itemNest As GeometryBase = (_objectList.Item(id)).Duplicate()
                    trans = New Transform()
                    ' Rotation is about the world Z axis through the origin and must be applied
                    ' before the translation; in the other order the already placed piece would
                    ' swing around the origin.
                    trans = Transform.Rotation(_objectNest(index2).angle, axis, origin)
                    Dim trans2 As Transform
                    trans2 = New Transform()
                    trans2 = Transform.Translation(New Vector3d(_objectNest(index2).x, _objectNest(index2).y, 0))
                    Dim traresult As Boolean = itemNest.Transform(trans)
                    Dim traresult2 As Boolean = itemNest.Transform(trans2)
                    Dim bBox As BoundingBox = itemNest.GetBoundingBox(True)
                    If _Preecision > 0 Then
                        Dim nestPolyline As Curve() = Nothing
                        ' Labels in the output use the zero-based id inside the placed piece's
                        ' bounding box, not the 1-based cont used for the outline labels above.
                        If GlyphCurves.TextInBoundingBox(bBox, id.ToString(), CDec(_Preecision), nestPolyline) Then
                            _nestCurveData.AddRange(nestPolyline)
                        End If
                    End If
                    ' Report measurements are wrapped so a failure on one piece only adds a
                    ' warning; the piece is still added to the sheet's output list.
                    Try
                        Dim _selectListF As New List(Of PointF)

                        If itemNest.ObjectType = Rhino.DocObjects.ObjectType.Curve Then
                            'Convert Curve to points
                            Dim crv As Curve = DirectCast(itemNest, Curve)

                            If Not getObjectPoints(crv, _selectListF) Then Continue For
                        End If

                        If itemNest.ObjectType = Rhino.DocObjects.ObjectType.Mesh Then
                            'Convert Mesh to points
                            Dim msh As Mesh = DirectCast(itemNest, Mesh)

                            If Not getObjectPoints(msh, _selectListF) Then Continue For
                        End If

                        If itemNest.ObjectType = Rhino.DocObjects.ObjectType.Brep Then
                            'Convert Brep to points
                            Dim brp As Brep = DirectCast(itemNest, Brep)

                            'http://developer.rhino3d.com/guides/opennurbs/intersect-mesh-and-plane/mesh.html
                            Dim mesharray = Mesh.CreateFromBrep(brp)

                            Dim joinedMesh As New Mesh
                            For Each m As Mesh In mesharray
                                joinedMesh.Append(m)
                            Next

                            If Not getObjectPoints(joinedMesh, _selectListF) Then Continue For

                        End If

                        ' The placed outline is rebuilt as a polyline and closed by repeating the
                        ' first point, since the area computation below needs a closed planar
                        ' curve.
                        Dim poli As New Polyline
                        For q As Integer = 0 To _selectListF.Count - 1
                            poli.Add(New Point3d(_selectListF(q).X, _selectListF(q).Y, 0))
                        Next
                        If poli.IsClosed = False Then
                            poli.Add(poli(0))
                        End If
                        Dim myPoly As New PolylineCurve(poli)
                        ' Sheet area sums the planar outline areas, and MaxHeight keeps the
                        ' largest Z extent of any placed piece on that sheet.
                        Dim polyM = Rhino.Geometry.AreaMassProperties.Compute(myPoly)
                        Dim objBBox As BoundingBox = itemNest.GetBoundingBox(True)
                        Dim objBBoxHeight As Double = objBBox.Max.Z - objBBox.Min.Z
                        report_total.area = report_total.area + polyM.Area
                        report_total.numObjects = report_total.numObjects + 1
                        If (report_total.MaxHeight < objBBoxHeight) Then
                            report_total.MaxHeight = objBBoxHeight
                        End If

                    Catch ex As Exception
                        Me.AddRuntimeMessage(GH_RuntimeMessageLevel.Warning, ex.Message)
                    End Try

                    report_list.Add(itemNest)

                End If
            Next

            ' A report entry is added for every sheet index, including sheets that received no
            ' pieces.
            report.AddSheet(report_total)
            Dim objOutput = New List(Of IGH_GeometricGoo)

            ' Only breps, meshes and curves are wrapped for output; other geometry types on the
            ' sheet are not emitted.
            For Each rep In report_list
                If rep.ObjectType = Rhino.DocObjects.ObjectType.Brep Then
                    Dim objBrep As Brep = DirectCast(rep, Brep)
                    Dim gh_objBrep As New GH_Brep(DirectCast(objBrep, Brep))
                    objOutput.Add(gh_objBrep)
                End If
                If rep.ObjectType = Rhino.DocObjects.ObjectType.Mesh Then
                    Dim objMesh As Mesh = DirectCast(rep, Mesh)
                    Dim gh_objMesh As New GH_Mesh(DirectCast(objMesh, Mesh))
                    objOutput.Add(gh_objMesh)
                End If
                If rep.ObjectType = Rhino.DocObjects.ObjectType.Curve Then
                    Dim objCurve As Curve = DirectCast(rep, Curve)
                    Dim gh_objCurve As New GH_Curve(DirectCast(objCurve, Curve))
                    objOutput.Add(gh_objCurve)
                End If

            Next

            Dim curveOutput = New List(Of IGH_GeometricGoo)

            For Each rep_pol In _nestCurveData

                Dim gh_objPol As New GH_Curve(DirectCast(rep_pol, Curve))
                curveOutput.Add(gh_objPol)

            Next
            ' Pieces and labels for this sheet go into branch prefix plus nSheet in their
            ' respective trees.
            _objectsOutput.AppendRange(objOutput, path.AppendElement(nSheet))
            _textOutput.AppendRange(curveOutput, path2.AppendElement(nSheet))

        Next

        ' Output 2 carries the original, untransformed inputs, wrapped by the same three-type
        ' filter.
        report_list_brep.AddRange(_objectList)

        Dim report_list_goo = New List(Of IGH_GeometricGoo)

        For Each rep In report_list_brep
            If rep.ObjectType = Rhino.DocObjects.ObjectType.Brep Then
                Dim objBrep As Brep = DirectCast(rep, Brep)
                Dim gh_objBrep As New GH_Brep(DirectCast(objBrep, Brep))
                report_list_goo.Add(gh_objBrep)
            End If
            If rep.ObjectType = Rhino.DocObjects.ObjectType.Mesh Then
                Dim objMesh As Mesh = DirectCast(rep, Mesh)
                Dim gh_objMesh As New GH_Mesh(DirectCast(objMesh, Mesh))
                report_list_goo.Add(gh_objMesh)
            End If
            If rep.ObjectType = Rhino.DocObjects.ObjectType.Curve Then
                Dim objCurve As Curve = DirectCast(rep, Curve)
                Dim gh_objCurve As New GH_Curve(DirectCast(objCurve, Curve))
                report_list_goo.Add(gh_objCurve)
            End If

        Next

        DA.SetDataTree(0, _objectsOutput)

        ' Output 1 is set to a fixed string-table message rather than to the result of DoNest.
        Dim resultReportBool As Boolean = DA.SetDataList(2, report_list_goo)
        Dim resultDataBool As Boolean = DA.SetData(1, StringTable.ReadString(3018))

        Dim myFrame As Box = _frame
        Dim trans3 As Transform = Nothing
        Dim trans3Vector = New Vector3d(sheetWidth, 0, 0)
        trans3 = Transform.Translation(trans3Vector)
        Dim resultFrame = myFrame.Transform(trans3)
        ' Output 3 gets one flat box per sheet, in the order GetSheetResult returned them.
        Dim resultTextZone As Boolean = DA.SetDataList(3, text.ToArray())
        Dim resultLabels As Boolean = DA.SetDataTree(4, _textOutput)
        ' Output 5 gets the report text built from the per-sheet totals collected in the loop
        ' above.
        Dim resultReport As Boolean = DA.SetDataList(5, report.Texte())

    End Sub

    ''' <summary>
    ''' Fills points with the curve's XY coordinates as single-precision floats, dropping Z; it
    ''' returns False when no polyline form can be obtained.
    ''' </summary>
    Private Function getObjectPoints(ByVal crv As Curve, ByRef points As List(Of PointF)) As Boolean
        points = New List(Of PointF)
        Dim pline As New Polyline()

        ' Curves that already are polylines are taken exactly, with no approximation.
        If crv.TryGetPolyline(pline) Then
            For Each pt As Point3d In pline
                points.Add(New PointF(CSng(pt.X), CSng(pt.Y)))
            Next
            Return True
        End If

        Dim maxAngle As Double = Rhino.RhinoMath.ToRadians(1.0)
        ' Other curves are sampled with a 1-degree angle limit and the active document's absolute
        ' tolerance; this needs an open Rhino document.
        Dim plineCurve As PolylineCurve = crv.ToPolyline(0, 0, maxAngle, Rhino.RhinoDoc.ActiveDoc.ModelAbsoluteTolerance, 0.0, 0.0, 0.0, 0.0, True)

        If Not plineCurve Is Nothing Then
            If plineCurve.TryGetPolyline(pline) Then
                For Each pt As Point3d In pline
                    points.Add(New PointF(CSng(pt.X), CSng(pt.Y)))
                Next
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Projects the mesh onto the world XY plane and keeps one outline as the object's flat shape;
    ''' it returns False for a null mesh or one with no outline.
    ''' </summary>
    Private Function getObjectPoints(ByVal msh As Mesh, ByRef points As List(Of PointF)) As Boolean
        If msh Is Nothing Then Return False

        points = New List(Of PointF)

        Dim planeOrigin As New Point3d(0.0, 0.0, 0.0)
        Dim xAxis As New Vector3d(1.0, 0.0, 0.0)
        Dim yAxis As New Vector3d(0.0, 1.0, 0.0)
        Dim projPlane As New Plane(planeOrigin, xAxis, yAxis)
        Dim outlines As Polyline() = msh.GetOutlines(projPlane)
        Dim outline As Polyline = Nothing

        If outlines.Length = 0 Then Return False

        ' With several outlines the one with the largest enclosed area wins; for outlines of area
        ' 100 and 4, such as an outer edge and a hole, the area-100 outline is kept.
        If outlines.Length = 1 Then
            outline = outlines(0)
        Else
            outline = outlines(0)
            Dim maxArea As Double = AreaMassProperties.Compute(outline.ToNurbsCurve()).Area
            For index As Integer = 1 To outlines.Length - 1
                Dim outlineArea As Double = AreaMassProperties.Compute(outlines(index).ToNurbsCurve()).Area
                If outlineArea > maxArea Then
                    maxArea = outlineArea
                    outline = outlines(index)
                End If
            Next
        End If

        If outline Is Nothing Then Return False

        ' Points are copied in outline order, and their Z is dropped since the outline lies on the
        ' XY plane.
        For Each pt As Point3d In outline
            points.Add(New PointF(CSng(pt.X), CSng(pt.Y)))
        Next

        Return True
    End Function

End Class
End Namespace
