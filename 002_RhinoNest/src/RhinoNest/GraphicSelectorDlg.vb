' Lets the user review the nest items taken from CurveGeometryHelpers.Parts as thumbnails labelled
' with their quantity, and change quantity, spacing, orientation and criterion for one or more
' selected items. Load copies Parts into RhObjList, renders one preview per item by isolating its
' objects in the active view, then fills the combos and a layer list with colour swatches. Every
' selection change runs UpdateInputControlsDialog, which merges the selected items' settings
' through UpdateRhinoNestObjectsDialog and blanks or reddens the controls whose values differ.
' Edits land only in RhObjList; OkButton_Click copies it back into Parts, while Cancel just
' closes.
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports RMA.Rhino.RhUtil
Imports RhinoNestTools
Imports CurveTools
Namespace RhinoNest
Public Class GraphicSelectorDlg
    ''' <summary>
    ''' Shown by FillListView with its maximum set to the item count, advanced once per rendered
    ''' preview and closed when rendering ends.
    ''' </summary>
    Dim prgDlg As New ProgressDlg

    Dim fDataIsReady As Boolean = False

    ''' <summary>
    ''' Working copy of the parts. Position j here matches PartListView item j and PartImages image
    ''' j because FillListView adds all three in the same loop. Items are changed by reading one
    ''' into a local, editing it and storing it back by index.
    ''' </summary>
    Dim RhObjList As New List(Of CurveGeometryHelpers.NestItem)

    ''' <summary>
    ''' Calls UpdateInputControlsDialog before the list has any items; with no selection,
    ''' UpdateRhinoNestObjectsDialog returns False and the controls are left as they are.
    ''' </summary>
    Private Sub GraphicSelectorDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        fDataIsReady = False
        UpdateInputControlsDialog()
        ' Parts itself is not touched again until OK, so closing the dialog any other way leaves
        ' it unchanged.
        RhObjList.AddRange(CurveGeometryHelpers.Parts)
        ' Conduit may be Nothing, so it is checked both before it is disabled and again before it
        ' is re-enabled; it stays off while FillListView draws every preview.
        If Not CurveGeometryHelpers.Conduit Is Nothing Then
            CurveGeometryHelpers.Conduit.Disable()
        End If
        Dim lcFillOk As Boolean = FillListView()
        If Not CurveGeometryHelpers.Conduit Is Nothing Then
            CurveGeometryHelpers.Conduit.Enable()
        End If
        ' The order of these nine items must match both Select Case blocks that map
        ' OrientationCombo.SelectedIndex to and from ObjectOrientation: index 0 is Fixed, 7 is
        ' Angle15 and 8 is the Case Else slot (Free).
        OrientationCombo.Items.Add(CurveGeometryHelpers.GetLocalizedString("Graphic Number"))
        OrientationCombo.Items.Add("Label Start At: {0}")
        OrientationCombo.Items.Add(CurveGeometryHelpers.GetLocalizedString("Graphic Area"))
        OrientationCombo.Items.Add("Units and Decimals:{0}")
        OrientationCombo.Items.Add("Name{1}: {2}")
        OrientationCombo.Items.Add("{<38>: {38}}")
        OrientationCombo.Items.Add("Quantity:{1}")
        OrientationCombo.Items.Add(StringResources2.GetString(15730))
        OrientationCombo.Items.Add(CurveGeometryHelpers.GetLocalizedString("Graphic Orientation"))
        ' Default only; a later selection change overwrites it from the items' stored orientation.
        OrientationCombo.SelectedIndex = 0

        ' These fifteen items map by position to ObjectCriterion, GivenOrientationAsBasicOne at 0 through
        ' PerimeterPairWithMinimalAreaOfRectangularHull_ConstructPair at 14, in ConfirmButton_Click and
        ' UpdateInputControlsDialog; reordering them changes which criterion gets saved.
        CriterionCombo.Items.Add("All Criterions")
        CriterionCombo.Items.Add("Starts With")
        CriterionCombo.Items.Add("Ends With")
        CriterionCombo.Items.Add("Equal")
        CriterionCombo.Items.Add("Contains")
        CriterionCombo.Items.Add("Not Equal")
        CriterionCombo.Items.Add("Not Start With")
        CriterionCombo.Items.Add("Not Contains")
        CriterionCombo.Items.Add("Not End With")
        CriterionCombo.Items.Add("Equal Strings")
        CriterionCombo.Items.Add("Includes")
        CriterionCombo.Items.Add(StringResources2.GetString(16773))
        CriterionCombo.Items.Add(StringResources2.GetString(16840))
        CriterionCombo.Items.Add(StringResources2.GetString(16895))
        CriterionCombo.Items.Add(StringResources2.GetString(17045))
        CriterionCombo.SelectedIndex = 0
        Me.Text = CurveGeometryHelpers.GetLocalizedString("Riconosciemento forme")
        SelectionPanel.Text = CurveGeometryHelpers.GetLocalizedString(" Forme trovate ")
        CountLabel.Text = CurveGeometryHelpers.GetLocalizedString("Partenza lab. {<1>: Start At: {1}}")

        SpacingLabel.Text = CurveGeometryHelpers.GetLocalizedString("Distanza {<section_1>:In {section_1} ""Section"" }")
        OrientationLabel.Text = CurveGeometryHelpers.GetLocalizedString("Orientamento {<49>: In {49} ""Orientamento forma"" }")
        CriterionLabel.Text = CurveGeometryHelpers.GetLocalizedString("Scegli tipo di filtro")
        ConfirmButton.Text = CurveGeometryHelpers.GetLocalizedString("Cerca")
        OkButton.Text = CurveGeometryHelpers.GetLocalizedString("OK")
        CancelButton.Text = CurveGeometryHelpers.GetLocalizedString("Annulla")
        HelpButton.Text = CurveGeometryHelpers.GetLocalizedString("Raggruppa modifiche sotto un unico ""undo""")

        ' lcCount receives the current layer's m_layer_index rather than a count.
        Dim lcCount As Integer
        Dim lcRhObjLayerNames As New List(Of IRhinoLayer)
        GetLayers(lcRhObjLayerNames, lcCount)
        LayerCombo.Items.Clear()
        Dim layerColor As OnColor
        Dim tempCitem As DevComponents.Editors.ComboItem
        Dim lcImage As Image
        Dim lcColor As Color
        ' Layers are added in layer-table order, so each combo position equals the table position
        ' that GetLayers read the layer from.
        For i As Integer = 0 To lcRhObjLayerNames.Count - 1
            layerColor = New OnColor
            layerColor = CType(lcRhObjLayerNames(i), OnLayer).Color()
            ' Alpha is forced to 255 so every swatch is opaque, whatever the layer colour holds.
            lcColor = Color.FromArgb(255, layerColor.Red, layerColor.Green, layerColor.Blue)
            lcImage = Nothing
            Dim lcImageOk As Boolean = getRectangleImage(lcColor, lcImage)
            tempCitem = New DevComponents.Editors.ComboItem
            tempCitem.Image = lcImage
            tempCitem.Text = CType(lcRhObjLayerNames(i), OnLayer).m_name
            LayerCombo.Items.Add(tempCitem)
        Next
        ' Selects the current layer by using its table index as the combo position.
        LayerCombo.SelectedIndex = lcCount
        fDataIsReady = True
    End Sub

    ''' <summary>
    ''' Appends layers from index 0 up to LayerCount - 1 and sets the current-layer index first. At
    ''' the first Nothing entry it returns False and keeps only the layers before that entry; Load
    ''' ignores the result.
    ''' </summary>
    Private Function GetLayers(ByRef lclistOfRhObjLayers As List(Of IRhinoLayer), ByRef rhCurrentLayerIndex As Integer) As Boolean
        Dim lcLayerTable As MRhinoLayerTable = RhinoApp.ActiveDoc.m_layer_table
        rhCurrentLayerIndex = CType(lcLayerTable.CurrentLayer, OnLayer).m_layer_index
        For i As Integer = 0 To lcLayerTable.LayerCount - 1
            Dim lcLayer As IRhinoLayer = lcLayerTable(i)
            If lcLayer Is Nothing Then
                Return False
            Else
                lclistOfRhObjLayers.Add(lcLayer)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Paints every pixel of a 16 x 16 bitmap with one colour and hands it back through ima; the
    ''' result is True on every path.
    ''' </summary>
    Public Function getRectangleImage(ByVal mycolor As Color, ByRef ima As Image) As Boolean
        Dim imageA As New Bitmap(16, 16)
        For i As Integer = 0 To 15
            For ii As Integer = 0 To 15
                imageA.SetPixel(i, ii, mycolor)
            Next
        Next
        ima = imageA
        Return True
    End Function

    ''' <summary>
    ''' Hides every unselected object, turns off the grid and axes, and renders each item through
    ''' DonamPreviewByUUID, which shows only that item's objects and hides them again. It then shows
    ''' the unselected objects, hides again the ones that were hidden at the start, and restores the
    ''' grid and axes.
    ''' </summary>
    Private Function FillListView() As Boolean
        Dim go As Boolean
        Dim lcObjList As New List(Of MRhinoObject)
        ' The iterator covers active and reference objects in every state, including grips and
        ' phantoms but not lights, and is walked three times below.
        Dim driter As New RMA.Rhino.MRhinoObjectIterator(RMA.Rhino.IRhinoObjectIterator.object_state.all_objects, RMA.Rhino.IRhinoObjectIterator.object_category.active_and_reference_objects)
        driter.IncludeGrips(True)
        driter.IncludePhantoms(True)
        driter.IncludeLights(False)
        Dim i As Integer = 0
        For Each rhObj As MRhinoObject In driter
            If rhObj.Attributes.Mode = RMA.OpenNURBS.IOn.object_mode.hidden_object Then
                lcObjList.Add(rhObj)
            End If
        Next
        Dim CopylcObjList As New List(Of MRhinoObject)
        For Each rhObj As MRhinoObject In driter
            ' A result of 0 means not selected; selected objects stay visible during rendering.
            If rhObj.IsSelected() = 0 Then
                Dim lcDoShowOk As Boolean = RhinoApp.ActiveDoc.HideObject(New MRhinoObjRef(rhObj))
            End If

        Next
        Dim lcView As MRhinoView = RhinoApp.ActiveView
        Dim axis As Boolean = lcView.ActiveViewport.ShowConstructionAxes
        Dim grid As Boolean = lcView.ActiveViewport.ShowConstructionGrid
        lcView.ActiveViewport.SetShowConstructionGrid(False)
        lcView.ActiveViewport.SetShowConstructionAxes(False)
        prgDlg.Show()
        prgDlg.SetValueMax(RhObjList.Count)
        ' Load images for iconset.

        For j As Integer = 0 To RhObjList.Count - 1
            Dim CurrentObjList As New List(Of Guid)

            ' An item with no ObjectIds list is drawn from its single ObjectId; otherwise every id
            ' in the list goes into one preview.
            If RhObjList(j).ObjectIds Is Nothing Then
                CurrentObjList.Add(RhObjList(j).ObjectId)
            Else
                CurrentObjList.AddRange(RhObjList(j).ObjectIds.ToArray)
            End If
            Dim bitmap As Bitmap = Nothing
            ' The bitmap takes PartImages.ImageSize, so every thumbnail fits the image list it is
            ' added to.
            DonamPreviewByUUID(PartImages.ImageSize.Width, PartImages.ImageSize.Height, CurrentObjList.ToArray, bitmap)
            bitmap.MakeTransparent()
            PartImages.Images.Add(bitmap)
            ' Item text is the quantity and image index j points to the bitmap just added.
            Dim lvi As ListViewItem = PartListView.Items.Add(RhObjList(j).Quantity.ToString, j)
            prgDlg.SetValue(j + 1)
        Next
        ' Each preview ends with UnselectAll, so once at least one item has been rendered no
        ' object is still selected here and every iterated object is shown.
        For Each rhObj As MRhinoObject In driter
            If rhObj.IsSelected() = 0 Then
                Dim lcDoShowOk As Boolean = RhinoApp.ActiveDoc.ShowObject(New MRhinoObjRef(rhObj))
                CopylcObjList.Add(rhObj)
            End If
        Next
        For Each rhObj As MRhinoObject In lcObjList
            Dim lcDoShowOk As Boolean = RhinoApp.ActiveDoc.HideObject(New MRhinoObjRef(rhObj))

        Next
        lcView.ActiveViewport.SetShowConstructionGrid(grid)
        lcView.ActiveViewport.SetShowConstructionAxes(axis)
        prgDlg.Close()

        Return go
    End Function

    ''' <summary>
    ''' Fits the view to the given objects and captures it as a w by h bitmap. Ids that LookupObject
    ''' cannot find are skipped. The bounding box of the found objects is enlarged by 1.1 about its
    ''' centre. For a box from (0,0) to (10,20) the centre is (5,10), so the new corners are
    ''' (-0.5,-1) and (10.5,21). Temporary points at those corners make the zoom leave that margin.
    ''' The saved viewport is restored afterwards and the objects are hidden again.
    ''' </summary>
    Public Sub DonamPreviewByUUID(ByVal w As Integer, ByVal h As Integer, ByVal uuid() As Guid, _
                              ByRef preview As System.Drawing.Bitmap)
        Dim lcDoSelectAllOk As Integer = RhinoApp.ActiveDoc.UnselectAll
        Dim lcBBox As New OnBoundingBox
        For Each gguid As Guid In uuid

            Dim lcObj As MRhinoObject = RhinoApp.ActiveDoc.LookupObject(gguid)
            If lcObj Is Nothing Then
                Continue For
            End If
            Dim rhObjRef As New RMA.Rhino.MRhinoObjRef(lcObj)
            Dim lcDoShowOk As Boolean = RhinoApp.ActiveDoc.ShowObject(rhObjRef)
            ' The objects are shown as well as selected because FillListView has hidden every
            ' unselected object before calling this.
            rhObjRef.Object.[Select](True)
            Dim gg As Boolean = lcBBox.Union(rhObjRef.Object.BoundingBox)
        Next
        Dim scale As New OnXform
        scale.Scale(lcBBox.Center, 1.1)
        ' transform the bounding box
        Dim lcboolXfGr As Boolean = lcBBox.Transform(scale)
        ' The points carry the enlarged box into the selection, since the zoom fits selected
        ' objects only; both are deleted as soon as the zoom is done.
        Dim lcPntCgr1obj As MRhinoObject = RhinoApp.ActiveDoc.AddPointObject(lcBBox.m_min)
        Dim lcPntCgr2obj As MRhinoObject = RhinoApp.ActiveDoc.AddPointObject(lcBBox.m_max)
        Dim lcSelRrPointOk As Integer = lcPntCgr1obj.Select(True)
        Dim lcSelRrPointOkgr2 As Integer = lcPntCgr2obj.Select(True)
        Dim lcView As MRhinoView = RhinoApp.ActiveView
        Dim lcVPview As New OnViewport(lcView.ActiveViewport.Vp)

        Dim lcCargetOk As Boolean = RhinoDollyExtentsSelected(lcView, True)
        Dim lcRefpnt As New MRhinoObjRef(lcPntCgr1obj)
        If Not lcRefpnt Is Nothing Then
            Dim lcDeleteOk As Boolean = RhinoApp.ActiveDoc.DeleteObject(lcRefpnt)
        End If
        Dim lcRefpntgr2 As New MRhinoObjRef(lcPntCgr2obj)
        If Not lcRefpntgr2 Is Nothing Then
            Dim lcDeleteOkgr2 As Boolean = RhinoApp.ActiveDoc.DeleteObject(lcRefpntgr2)
        End If
        Dim lcUnselectOk As Integer = RhinoApp.ActiveDoc.UnselectAll

        Dim bmp As New Bitmap(w, h)
        Dim g As Graphics
        g = Graphics.FromImage(bmp)
        Dim rhApp As MRhinoApp
        rhApp = RhinoApp()
        Dim lcDoPipeline As MRhinoDisplayPipeline
        lcDoPipeline = RhinoApp.ActiveView.DisplayPipeline
        ' Renders the active view into the bitmap's graphics using a copy of the pipeline's
        ' current display attributes.
        Dim TestDrawtoDC As Boolean = lcDoPipeline.DrawToDC(g, w, h, New MDisplayPipelineAttributes(lcDoPipeline.DisplayAttrs))
        g.Dispose()

        Dim lcOutVP As Boolean = lcView.ActiveViewport.SetVP(lcVPview, True)
        preview = bmp
        ' Hides the item's objects again so the next preview starts from the same isolated state.
        For Each gguid As Guid In uuid
            Dim lcObj As MRhinoObject = RhinoApp.ActiveDoc.LookupObject(gguid)
            If lcObj Is Nothing Then
                Continue For
            End If
            Dim rhObjRef As New RMA.Rhino.MRhinoObjRef(lcObj)
            Dim lcDoShowOk As Boolean = RhinoApp.ActiveDoc.HideObject(rhObjRef)
        Next
    End Sub

    ''' <summary>
    ''' Each change to Selected raises SelectedIndexChanged, so UpdateInputControlsDialog runs once
    ''' per changed item; the same holds for the None and Invert buttons.
    ''' </summary>
    Private Sub SelectAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllButton.Click
        For i As Integer = 0 To PartListView.Items.Count - 1
            PartListView.Items(i).Selected = True
        Next
        PartListView.Refresh()
        PartListView.Select()
    End Sub

    Private Sub SelectNoneButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectNoneButton.Click
        For i As Integer = 0 To PartListView.Items.Count - 1
            PartListView.Items(i).Selected = False
        Next
        PartListView.Refresh()
        PartListView.Select()
    End Sub

    Private Sub InvertButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvertButton.Click
        For i As Integer = 0 To PartListView.Items.Count - 1
            If PartListView.Items(i).Selected Then
                PartListView.Items(i).Selected = False
            Else
                PartListView.Items(i).Selected = True
            End If
        Next
        PartListView.Refresh()
        PartListView.Select()
    End Sub

    ''' <summary>
    ''' Merges the settings of the listed items into one NestSettings value and returns False only
    ''' for an empty list. One item copies its values with every flag True and Fill True. For
    ''' several items the first item's values are kept, and each flag clears when any later item
    ''' differs in its field: AllowRotation tracks Quantity, AllowFlip tracks Index (stored as
    ''' Spacing), AllowOverlap tracks Orientation and KeepInside tracks Criterion.
    ''' </summary>
    Private Function UpdateRhinoNestObjectsDialog(ByVal indexlist() As Integer, ByRef anObject As CurveGeometryHelpers.NestSettings) As Boolean
        If indexlist.Length = 0 Then
            Return False
        ElseIf indexlist.Length = 1 Then
            anObject.AllowFlip = True
            anObject.AllowRotation = True
            anObject.AllowOverlap = True
            anObject.KeepInside = True
            anObject.Fill = True
            anObject.Quantity = RhObjList(indexlist(0)).Quantity
            anObject.Spacing = RhObjList(indexlist(0)).Index
            anObject.Orientation = RhObjList(indexlist(0)).Orientation
            anObject.Criterion = RhObjList(indexlist(0)).Criterion

            Return True
        End If
        ' Used without New and copied whole into anObject at the end, so NestSettings behaves as a
        ' value here.
        Dim tempObj As CurveGeometryHelpers.NestSettings
        tempObj.Quantity = RhObjList(indexlist(0)).Quantity
        tempObj.Spacing = RhObjList(indexlist(0)).Index
        tempObj.Orientation = RhObjList(indexlist(0)).Orientation
        tempObj.Criterion = RhObjList(indexlist(0)).Criterion
        tempObj.AllowFlip = True
        tempObj.AllowRotation = True
        tempObj.AllowOverlap = True
        tempObj.KeepInside = True
        tempObj.Fill = False
        For i As Integer = 1 To indexlist.Length - 1
            ' Once a flag is cleared its check is skipped. Quantities 2, 2, 5 clear AllowRotation
            ' at the third item, and UpdateInputControlsDialog then paints CountUpDown red.
            If tempObj.AllowRotation Then
                If tempObj.Quantity <> RhObjList(indexlist(i)).Quantity Then
                    tempObj.AllowRotation = False
                End If
            End If
            If tempObj.AllowFlip Then
                If tempObj.Spacing <> RhObjList(indexlist(i)).Index Then
                    tempObj.AllowFlip = False
                End If
            End If

            If tempObj.AllowOverlap Then
                If tempObj.Orientation <> RhObjList(indexlist(i)).Orientation Then
                    tempObj.AllowOverlap = False
                End If
            End If
            If tempObj.KeepInside Then
                If tempObj.Criterion <> RhObjList(indexlist(i)).Criterion Then
                    tempObj.KeepInside = False
                End If
            End If

        Next
        anObject = tempObj
        Return True
    End Function

    ''' <summary>
    ''' Writes the control values into every selected item. A combo left at -1 because the selection
    ''' was mixed falls into Case Else, which saves Free or GivenOrientationAsBasicOne.
    ''' </summary>
    Private Sub ConfirmButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfirmButton.Click
        Dim lcSItemsNumbers As ListView.SelectedIndexCollection = PartListView.SelectedIndices
        ' With nothing selected the handler shows a message and saves nothing.
        If lcSItemsNumbers.Count = 0 Then
            MsgBox("All graphics selected")
            Exit Sub
        End If
        Dim uorientation As RhinoNestObject.ObjectOrientation
        Select Case OrientationCombo.SelectedIndex
            Case 0
                uorientation = RhinoNestObject.ObjectOrientation.Fixed
            Case 1
                uorientation = RhinoNestObject.ObjectOrientation.Mirror
            Case 2
                uorientation = RhinoNestObject.ObjectOrientation.Positive90Negative90
            Case 3
                uorientation = RhinoNestObject.ObjectOrientation.Angle90
            Case 4
                uorientation = RhinoNestObject.ObjectOrientation.Angle60
            Case 5
                uorientation = RhinoNestObject.ObjectOrientation.Angle45
            Case 6
                uorientation = RhinoNestObject.ObjectOrientation.Angle30
            Case 7
                uorientation = RhinoNestObject.ObjectOrientation.Angle15
            Case Else
                uorientation = RhinoNestObject.ObjectOrientation.Free
        End Select

        Dim ucriterion As RhinoNestObject.ObjectCriterion
        Select Case CriterionCombo.SelectedIndex
            Case 0
                ucriterion = RhinoNestObject.ObjectCriterion.GivenOrientationAsBasicOne
            Case 1
                ucriterion = RhinoNestObject.ObjectCriterion.MinimizeSizeByX
            Case 2
                ucriterion = RhinoNestObject.ObjectCriterion.MinimizeSizeByY
            Case 3
                ucriterion = RhinoNestObject.ObjectCriterion.MinimizePerimeter
            Case 4
                ucriterion = RhinoNestObject.ObjectCriterion.MinimizeArea
            Case 5
                ucriterion = RhinoNestObject.ObjectCriterion.PerimeterForPairIdenticalOfRectangularHull_SearchForPair
            Case 6
                ucriterion = RhinoNestObject.ObjectCriterion.PerimeterWithMinimalAreaOfRectangularHull_SearchForPair
            Case 7
                ucriterion = RhinoNestObject.ObjectCriterion.PerimeterPairWithMinimalPerimeterOfRectangularHull_SearchForAngle
            Case 8
                ucriterion = RhinoNestObject.ObjectCriterion.PerimeterPairWithMinimalAreaOfRectangularHull_SearchForAngle
            Case 9
                ucriterion = RhinoNestObject.ObjectCriterion.OnlySearchForAngleForLattice
            Case 10
                ucriterion = RhinoNestObject.ObjectCriterion.ConstructLatticePlacement
            Case 11
                ucriterion = RhinoNestObject.ObjectCriterion.PerimeterForPairIdenticalOfRectangularHull_ConstructPair
            Case 12
                ucriterion = RhinoNestObject.ObjectCriterion.PerimeterWithMinimalAreaOfRectangularHull_ConstructPair
            Case 13
                ucriterion = RhinoNestObject.ObjectCriterion.PerimeterPairWithMinimalPerimeterOfRectangularHull_ConstructPair
            Case 14
                ucriterion = RhinoNestObject.ObjectCriterion.PerimeterPairWithMinimalAreaOfRectangularHull_ConstructPair
            Case Else
                ucriterion = RhinoNestObject.ObjectCriterion.GivenOrientationAsBasicOne
        End Select
        Dim anObject As CurveGeometryHelpers.NestItem
        For i As Integer = 0 To lcSItemsNumbers.Count - 1
            anObject = RhObjList(lcSItemsNumbers(i))
            anObject.Quantity = Convert.ToInt32(CountUpDown.Value)
            ' The spacing control's value is stored in the item's Index field, the same field
            ' UpdateRhinoNestObjectsDialog reads back as Spacing.
            anObject.Index = Convert.ToInt32(SpacingUpDown.Value)
            anObject.Criterion = ucriterion
            anObject.Orientation = uorientation
            RhObjList(lcSItemsNumbers(i)) = anObject
            ' Keeps the item label equal to the stored quantity.
            PartListView.Items(lcSItemsNumbers(i)).Text = CountUpDown.Value.ToString
        Next
        PartListView.Select()
        ' All selected items now share the same values, so every merge flag comes back True and
        ' any red marking is cleared.
        UpdateInputControlsDialog()
        CurveGeometryHelpers.IsBusy = True
    End Sub

    Private Sub PartListView_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles PartListView.AfterLabelEdit
        Dim ascii As New System.Text.ASCIIEncoding()
        ' Label is Nothing when the edit ends without a change, and the quantity is then left
        ' alone.
        If e.Label Is Nothing Then Exit Sub
        If e.Label.Length = 0 Then
            e.CancelEdit = True
            Exit Sub
        End If
        Dim bytes() As Byte
        Dim chars() As Char = e.Label.ToCharArray
        For i As Integer = 0 To chars.Length - 1
            ' Each character must encode to an ASCII byte from 48 to 57, the digits 0 to 9;
            ' characters outside ASCII do not encode to a digit and are rejected too.
            bytes = ascii.GetBytes(chars(i).ToString)
            If bytes(0) < 48 Or bytes(0) > 57 Then
                e.CancelEdit = True
                Dim btype As MsgBoxResult = MsgBox(CurveGeometryHelpers.GetLocalizedString("{377:All symbols are numbers}"), MsgBoxStyle.Critical, "Info")
                Exit Sub
            End If
        Next
        Dim lcQuantity As Integer
        ' Digit-only text can still exceed Int32, so TryParse catches overflow and the value must
        ' also not exceed CountUpDown.Maximum; a label of 007 passes and is stored as 7.
        If Not Integer.TryParse(e.Label, lcQuantity) OrElse lcQuantity > CountUpDown.Maximum Then
            e.CancelEdit = True
            Exit Sub
        End If
        ' Update Rhino Objects
        Dim lcSItemsNumbers As ListView.SelectedIndexCollection = PartListView.SelectedIndices
        Dim anObject As CurveGeometryHelpers.NestItem
        ' The new quantity goes to every selected item, not only the one whose label was edited.
        For i As Integer = 0 To lcSItemsNumbers.Count - 1
            anObject = RhObjList(lcSItemsNumbers(i))
            anObject.Quantity = lcQuantity
            RhObjList(lcSItemsNumbers(i)) = anObject
        Next
    End Sub

    ''' <summary>
    ''' Closes without writing RhObjList anywhere, so every edit made in the dialog is dropped.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        ' Parts is emptied and refilled in RhObjList order, keeping the positions the previews
        ' were built from.
        CurveGeometryHelpers.Parts.Clear()
        CurveGeometryHelpers.Parts.AddRange(RhObjList)

        Me.Close()
    End Sub

    Private Sub PartListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PartListView.SelectedIndexChanged
        UpdateInputControlsDialog()
    End Sub

    ''' <summary>
    ''' Shows the merged settings of the selected items. With no selection it returns before
    ''' touching any control. A field that differs across items leaves its combo blank at -1 or
    ''' paints its spin box red. The spin boxes show the first selected item's values, and selected
    ''' rows are then tinted light blue while all others are reset.
    ''' </summary>
    Private Sub UpdateInputControlsDialog()
        Dim anObject As CurveGeometryHelpers.NestSettings
        Dim indexList As New List(Of Integer)
        For i As Integer = 0 To PartListView.SelectedIndices.Count - 1
            indexList.Add(PartListView.SelectedIndices.Item(i))
        Next
        If Not UpdateRhinoNestObjectsDialog(indexList.ToArray, anObject) Then
            Exit Sub
        End If
        SelectionPanel.Enabled = True
        If anObject.AllowOverlap = False Then
            OrientationCombo.SelectedIndex = -1
        Else
            ' Reverse of the index-to-orientation mapping in ConfirmButton_Click; any other
            ' orientation lands on index 8.
            Select Case anObject.Orientation
                Case RhinoNestObject.ObjectOrientation.Fixed
                    OrientationCombo.SelectedIndex = 0
                Case RhinoNestObject.ObjectOrientation.Mirror
                    OrientationCombo.SelectedIndex = 1
                Case RhinoNestObject.ObjectOrientation.Positive90Negative90
                    OrientationCombo.SelectedIndex = 2
                Case RhinoNestObject.ObjectOrientation.Angle90
                    OrientationCombo.SelectedIndex = 3
                Case RhinoNestObject.ObjectOrientation.Angle60
                    OrientationCombo.SelectedIndex = 4
                Case RhinoNestObject.ObjectOrientation.Angle45
                    OrientationCombo.SelectedIndex = 5
                Case RhinoNestObject.ObjectOrientation.Angle30
                    OrientationCombo.SelectedIndex = 6
                Case RhinoNestObject.ObjectOrientation.Angle15
                    OrientationCombo.SelectedIndex = 7
                Case Else
                    OrientationCombo.SelectedIndex = 8
            End Select
        End If
        CountUpDown.Value = anObject.Quantity
        SpacingUpDown.Value = anObject.Spacing
        If anObject.KeepInside = False Then
            CriterionCombo.SelectedIndex = -1
        Else
            Select Case anObject.Criterion
                Case RhinoNestObject.ObjectCriterion.GivenOrientationAsBasicOne
                    CriterionCombo.SelectedIndex = 0
                Case RhinoNestObject.ObjectCriterion.MinimizeSizeByX
                    CriterionCombo.SelectedIndex = 1
                Case RhinoNestObject.ObjectCriterion.MinimizeSizeByY
                    CriterionCombo.SelectedIndex = 2
                Case RhinoNestObject.ObjectCriterion.MinimizePerimeter
                    CriterionCombo.SelectedIndex = 3
                Case RhinoNestObject.ObjectCriterion.MinimizeArea
                    CriterionCombo.SelectedIndex = 4
                Case RhinoNestObject.ObjectCriterion.PerimeterForPairIdenticalOfRectangularHull_SearchForPair
                    CriterionCombo.SelectedIndex = 5
                Case RhinoNestObject.ObjectCriterion.PerimeterWithMinimalAreaOfRectangularHull_SearchForPair
                    CriterionCombo.SelectedIndex = 6
                Case RhinoNestObject.ObjectCriterion.PerimeterPairWithMinimalPerimeterOfRectangularHull_SearchForAngle
                    CriterionCombo.SelectedIndex = 7
                Case RhinoNestObject.ObjectCriterion.PerimeterPairWithMinimalAreaOfRectangularHull_SearchForAngle
                    CriterionCombo.SelectedIndex = 8
                Case RhinoNestObject.ObjectCriterion.OnlySearchForAngleForLattice
                    CriterionCombo.SelectedIndex = 9
                Case RhinoNestObject.ObjectCriterion.ConstructLatticePlacement
                    CriterionCombo.SelectedIndex = 10
                Case RhinoNestObject.ObjectCriterion.PerimeterForPairIdenticalOfRectangularHull_ConstructPair
                    CriterionCombo.SelectedIndex = 11
                Case RhinoNestObject.ObjectCriterion.PerimeterWithMinimalAreaOfRectangularHull_ConstructPair
                    CriterionCombo.SelectedIndex = 12
                Case RhinoNestObject.ObjectCriterion.PerimeterPairWithMinimalPerimeterOfRectangularHull_ConstructPair
                    CriterionCombo.SelectedIndex = 13
                Case RhinoNestObject.ObjectCriterion.PerimeterPairWithMinimalAreaOfRectangularHull_ConstructPair
                    CriterionCombo.SelectedIndex = 14
                ' A criterion with no listed position shows as index 0.
                Case Else
                    CriterionCombo.SelectedIndex = 0
            End Select
        End If
        If anObject.AllowRotation = False Then
            CountUpDown.BackColor = Color.Red
        Else
            CountUpDown.BackColor = Color.White
        End If

        If anObject.AllowFlip = False Then
            SpacingUpDown.BackColor = Color.Red
        Else
            SpacingUpDown.BackColor = Color.White
        End If
        For i As Integer = 0 To PartListView.Items.Count - 1
            PartListView.Items(i).BackColor = Color.Transparent
        Next
        For i As Integer = 0 To PartListView.SelectedIndices.Count - 1
            PartListView.Items.Item(PartListView.SelectedIndices.Item(i)).BackColor = Color.FromArgb(CType(167, Byte), CType(205, Byte), CType(240, Byte))
        Next
    End Sub

    Private Sub HelpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        CurveGeometryHelpers.RunCommand("Riconoscimento forme")
    End Sub

    ''' <summary>
    ''' Selects every list item whose first object lies on the layer whose table index equals the
    ''' chosen combo position and deselects the rest; only ObjectId is checked, not ObjectIds.
    ''' Choosing position 2 selects the items whose object has m_layer_index 2.
    ''' </summary>
    Private Sub LayerCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LayerCombo.SelectedIndexChanged
        If Not fDataIsReady Then Exit Sub
        Dim lselectedIndex As Integer = LayerCombo.SelectedIndex
        Dim Llayer As Integer
        For i As Integer = 0 To RhObjList.Count - 1
            Dim rhObj As RMA.Rhino.MRhinoObjRef = New RMA.Rhino.MRhinoObjRef(RhObjList(i).ObjectId)
            Llayer = rhObj.Object.Attributes.m_layer_index
            If lselectedIndex = Llayer Then
                PartListView.Items(i).Selected = True
            Else
                PartListView.Items(i).Selected = False
            End If
        Next
        PartListView.Refresh()
        PartListView.Select()
    End Sub
End Class
End Namespace
