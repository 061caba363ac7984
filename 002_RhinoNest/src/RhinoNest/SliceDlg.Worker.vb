' Turns prepared slice results into document objects and runs the slicing wizard's background
' worker and progress display. ToggleSlicing starts or aborts a thread running RunSlicing. The
' Set... helpers can be called from that thread because each re-invokes itself on the UI thread
' through Me.Invoke whenever InvokeRequired is true. The wizard's Finish button calls OnOkClick,
' which wraps SliceObjects in one undo record. SliceObjects reads _slicedObjects, adds each
' piece's original geometry in place (unless CheckOptionThree is checked) plus a translated copy
' laid out along the X axis, then shows the object named by ObjectId again. Closing the form by
' any route clears and disables the _conduit preview.
Imports RMA.Rhino
Imports RMA.OpenNURBS

Namespace RhinoNest
Partial Class SliceDlg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For every entry in _slicedObjects, adds up to two grouped sets of document objects: an
    ''' untouched copy at the piece's original position and a copy shifted so that pieces line up
    ''' side by side from the origin along +X. Both copies of a piece use one shared transform, so
    ''' its base curve, internal curves, tags and brep keep their positions relative to each other.
    ''' </summary>
    Private Sub SliceObjects()
        Dim skipOriginals As Boolean
        Dim layerTable As MRhinoLayerTable = RhUtil.RhinoApp().ActiveDoc().m_layer_table
        ' When CheckOptionThree is checked, only the moved copies are added and originalGroup
        ' stays empty.
        skipOriginals = CheckOptionThree.Checked
        Dim originalObject As MRhinoObject
        ' Running X position where the next piece's bounding-box minimum is placed; it grows by
        ' each piece's base-curve width.
        Dim offsetX As Double = 0
        Dim minPoint As On3dPoint
        Dim bbox As OnBoundingBox
        Dim movedCurve As OnCurve
        Dim originalGroup, movedGroup, index, layerIndex As Integer
        Dim movedCurveObject As MRhinoCurveObject
        Dim sliced As slicedObject
        Dim movedAttributes As MRhinoObjectAttributes
        Dim targetPoint As On3dPoint
        Dim xform As OnXform
        Dim layer As OnLayer
        Dim originalCurveObject As MRhinoCurveObject
        Dim originalAttributes As MRhinoObjectAttributes
        Dim internalIndex As Integer
        Dim movedInternal As OnCurve
        Dim movedInternalObject As MRhinoCurveObject
        Dim movedInternalAttributes As MRhinoObjectAttributes
        Dim originalInternalObject As MRhinoCurveObject
        Dim originalInternalAttributes As MRhinoObjectAttributes
        Dim movedDot As MRhinoTextDot
        Dim movedDotAttributes As MRhinoObjectAttributes
        Dim movedDotGeometry As OnTextDot
        Dim originalDot As MRhinoTextDot
        Dim originalDotAttributes As MRhinoObjectAttributes
        Dim movedText As OnTextEntity2
        Dim movedTextAttributes As MRhinoObjectAttributes
        Dim movedTextObject As MRhinoAnnotationText
        Dim originalText As OnTextEntity2
        Dim originalTextAttributes As MRhinoObjectAttributes
        Dim originalTextObject As MRhinoAnnotationText
        Dim tagIndex As Integer
        Dim movedTagCurve As OnCurve
        Dim movedTagObject As MRhinoCurveObject
        Dim movedTagAttributes As MRhinoObjectAttributes
        Dim originalTagObject As MRhinoCurveObject
        Dim originalTagAttributes, movedBrepAttributes As MRhinoObjectAttributes
        Dim movedBrep As OnBrep
        Dim movedBrepObject, originalBrepObject As MRhinoBrepObject
        Dim originalBrepAttributes As MRhinoObjectAttributes
        Dim objRef As MRhinoObjRef

        ' Two new groups per piece keep the original set and the moved set selectable as separate
        ' units.
        For index = 0 To _slicedObjects.Count - 1
            originalGroup = RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New OnGroup())
            movedGroup = RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New OnGroup())
            ' Y and Z are zero, so every moved piece has its bounding-box minimum on the X axis.
            targetPoint = New On3dPoint(offsetX, 0, 0)
            sliced = _slicedObjects(index)
            layerIndex = -1
            If LayerCheckBox.Checked Then
                ' The layer is looked up by the piece's TextStringLeadingZero text, so pieces with
                ' equal text share one layer and an existing layer is reused rather than
                ' duplicated.
                layerIndex = layerTable.FindLayer(sliced.TextStringLeadingZero)
                If layerIndex < 0 Then
                    layer = New OnLayer()
                    layer.SetLayerName(sliced.TextStringLeadingZero)
                    ' If AddLayer also returns a negative index, the layerIndex > -1 checks below
                    ' leave every object on the layer its attributes started with.
                    layerIndex = layerTable.AddLayer(layer)
                End If
            End If
            ' Only CurveBase sets the placement. For example, a bounding box from (5,3,2) to
            ' (15,8,2) with offsetX 0 gives a translation of (-5,-3,-2), and offsetX then becomes
            ' 10.
            bbox = sliced.CurveBase.BoundingBox()
            minPoint = bbox.Min()
            xform = New OnXform()
            xform.Translation(targetPoint - minPoint)
            ' The original copy is a duplicate placed without a transform, so it sits exactly
            ' where the source geometry was.
            If Not skipOriginals Then
                originalCurveObject = New MRhinoCurveObject()
                originalCurveObject.SetCurve(sliced.CurveBase.Duplicate())
                originalAttributes = New MRhinoObjectAttributes(originalCurveObject.Attributes())
                originalAttributes.m_color = New OnColor(255, 255, 255)
                originalAttributes.AddToGroup(originalGroup)
                ' Colour source is set to the object so that m_color, not the layer colour,
                ' decides the display colour.
                originalAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                If LayerCheckBox.Checked And layerIndex > -1 Then
                    originalAttributes.m_layer_index = layerIndex
                End If
                originalCurveObject.ModifyAttributes(originalAttributes)
                RhUtil.RhinoApp().ActiveDoc().AddObject(originalCurveObject)
            End If
            movedCurveObject = New MRhinoCurveObject()
            ' Transforming a duplicate leaves sliced.CurveBase in place for later use and for the
            ' original copy above.
            movedCurve = sliced.CurveBase.Duplicate()
            movedCurve.Transform(xform)
            movedCurveObject.SetCurve(movedCurve)
            movedAttributes = New MRhinoObjectAttributes(movedCurveObject.Attributes())
            movedAttributes.m_color = New OnColor(255, 255, 255)
            movedAttributes.AddToGroup(movedGroup)
            movedAttributes.SetColorSource(IOn.object_color_source.color_from_object)
            If LayerCheckBox.Checked And layerIndex > -1 Then
                movedAttributes.m_layer_index = layerIndex
            End If
            movedCurveObject.ModifyAttributes(movedAttributes)
            RhUtil.RhinoApp().ActiveDoc().AddObject(movedCurveObject)
            ' Internal curves are drawn blue and get the same transform and group split as the
            ' base curve; a Nothing array simply adds none.
            If sliced.CurvesInternal IsNot Nothing Then
                For internalIndex = 0 To sliced.CurvesInternal.Length - 1
                    If Not skipOriginals Then
                        originalInternalObject = New MRhinoCurveObject()
                        originalInternalObject.SetCurve(sliced.CurvesInternal(internalIndex).Duplicate())
                        originalInternalAttributes = New MRhinoObjectAttributes(originalInternalObject.Attributes())
                        originalInternalAttributes.m_color = New OnColor(0, 0, 255)
                        originalInternalAttributes.AddToGroup(originalGroup)
                        originalInternalAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                        If LayerCheckBox.Checked And layerIndex > -1 Then
                            originalInternalAttributes.m_layer_index = layerIndex
                        End If
                        originalInternalObject.ModifyAttributes(originalInternalAttributes)
                        RhUtil.RhinoApp().ActiveDoc().AddObject(originalInternalObject)
                    End If
                    movedInternalObject = New MRhinoCurveObject()
                    movedInternal = sliced.CurvesInternal(internalIndex).Duplicate()
                    movedInternal.Transform(xform)
                    movedInternalObject.SetCurve(movedInternal)
                    movedInternalAttributes = New MRhinoObjectAttributes(movedInternalObject.Attributes())
                    movedInternalAttributes.m_color = New OnColor(0, 0, 255)
                    movedInternalAttributes.AddToGroup(movedGroup)
                    movedInternalAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                    If LayerCheckBox.Checked And layerIndex > -1 Then
                        movedInternalAttributes.m_layer_index = layerIndex
                    End If
                    movedInternalObject.ModifyAttributes(movedInternalAttributes)
                    RhUtil.RhinoApp().ActiveDoc().AddObject(movedInternalObject)
                Next
            End If
            ' The text-dot tag is red in both copies; the moved copy is built from a duplicate so
            ' the stored dot is not transformed.
            If sliced.TagTextDot IsNot Nothing Then
                If Not skipOriginals Then
                    originalDot = New MRhinoTextDot()
                    originalDot.SetDot(sliced.TagTextDot)
                    originalDotAttributes = New MRhinoObjectAttributes(originalDot.Attributes())
                    originalDotAttributes.AddToGroup(originalGroup)
                    originalDotAttributes.m_color = New OnColor(255, 0, 0)
                    originalDotAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                    If LayerCheckBox.Checked And layerIndex > -1 Then
                        originalDotAttributes.m_layer_index = layerIndex
                    End If
                    originalDot.ModifyAttributes(originalDotAttributes)
                    RhUtil.RhinoApp().ActiveDoc().AddObject(originalDot)
                End If
                movedDot = New MRhinoTextDot()
                movedDotGeometry = New OnTextDot(sliced.TagTextDot.Duplicate())
                movedDotGeometry.Transform(xform)
                movedDot.SetDot(movedDotGeometry)
                movedDotAttributes = New MRhinoObjectAttributes(movedDot.Attributes())
                movedDotAttributes.AddToGroup(movedGroup)
                movedDotAttributes.m_color = New OnColor(255, 0, 0)
                movedDotAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                If LayerCheckBox.Checked And layerIndex > -1 Then
                    movedDotAttributes.m_layer_index = layerIndex
                End If
                movedDot.ModifyAttributes(movedDotAttributes)
                RhUtil.RhinoApp().ActiveDoc().AddObject(movedDot)
            End If
            ' Annotation-text tags follow the same original and moved pattern in red.
            If sliced.TagTextAnnotation IsNot Nothing Then
                If Not skipOriginals Then
                    originalText = sliced.TagTextAnnotation
                    originalTextObject = New MRhinoAnnotationText()
                    originalTextObject.SetAnnotation(originalText)
                    originalTextAttributes = New MRhinoObjectAttributes(originalTextObject.Attributes())
                    originalTextAttributes.AddToGroup(originalGroup)
                    originalTextAttributes.m_color = New OnColor(255, 0, 0)
                    originalTextAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                    If LayerCheckBox.Checked And layerIndex > -1 Then
                        originalTextAttributes.m_layer_index = layerIndex
                    End If
                    originalTextObject.ModifyAttributes(originalTextAttributes)
                    RhUtil.RhinoApp().ActiveDoc().AddObject(originalTextObject)
                End If
                movedText = New OnTextEntity2()
                movedText = sliced.TagTextAnnotation.Duplicate()
                movedText.Transform(xform)
                movedTextObject = New MRhinoAnnotationText()
                movedTextObject.SetAnnotation(movedText)
                movedTextAttributes = New MRhinoObjectAttributes(movedTextObject.Attributes())
                movedTextAttributes.AddToGroup(movedGroup)
                movedTextAttributes.m_color = New OnColor(255, 0, 0)
                movedTextAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                If LayerCheckBox.Checked And layerIndex > -1 Then
                    movedTextAttributes.m_layer_index = layerIndex
                End If
                movedTextObject.ModifyAttributes(movedTextAttributes)
                RhUtil.RhinoApp().ActiveDoc().AddObject(movedTextObject)
            End If
            ' Tag outline curves, each added as its own red curve object in both groups.
            If sliced.TafTextCurve IsNot Nothing Then
                For tagIndex = 0 To sliced.TafTextCurve.Length - 1
                    If Not skipOriginals Then
                        originalTagObject = New MRhinoCurveObject()
                        originalTagObject.SetCurve(sliced.TafTextCurve(tagIndex).Duplicate())
                        originalTagAttributes = New MRhinoObjectAttributes(originalTagObject.Attributes())
                        originalTagAttributes.m_color = New OnColor(255, 0, 0)
                        originalTagAttributes.AddToGroup(originalGroup)
                        originalTagAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                        If LayerCheckBox.Checked And layerIndex > -1 Then
                            originalTagAttributes.m_layer_index = layerIndex
                        End If
                        originalTagObject.ModifyAttributes(originalTagAttributes)
                        RhUtil.RhinoApp().ActiveDoc().AddObject(originalTagObject)
                    End If
                    movedTagObject = New MRhinoCurveObject()
                    movedTagCurve = sliced.TafTextCurve(tagIndex).Duplicate()
                    movedTagCurve.Transform(xform)
                    movedTagObject.SetCurve(movedTagCurve)
                    movedTagAttributes = New MRhinoObjectAttributes(movedTagObject.Attributes())
                    movedTagAttributes.m_color = New OnColor(255, 0, 0)
                    movedTagAttributes.AddToGroup(movedGroup)
                    movedTagAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                    If LayerCheckBox.Checked And layerIndex > -1 Then
                        movedTagAttributes.m_layer_index = layerIndex
                    End If
                    movedTagObject.ModifyAttributes(movedTagAttributes)
                    RhUtil.RhinoApp().ActiveDoc().AddObject(movedTagObject)
                Next
            End If
            ' The brep, when present, gets its own colour and follows the same duplicate,
            ' transform and group steps as the curves.
            If sliced.brep IsNot Nothing Then
                If Not skipOriginals Then
                    originalBrepObject = New MRhinoBrepObject()
                    originalBrepObject.SetBrep(sliced.brep.Duplicate())
                    originalBrepAttributes = New MRhinoObjectAttributes(originalBrepObject.Attributes())
                    originalBrepAttributes.m_color = New OnColor(191, 110, 254)
                    originalBrepAttributes.AddToGroup(originalGroup)
                    originalBrepAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                    If LayerCheckBox.Checked And layerIndex > -1 Then
                        originalBrepAttributes.m_layer_index = layerIndex
                    End If
                    originalBrepObject.ModifyAttributes(originalBrepAttributes)
                    RhUtil.RhinoApp().ActiveDoc().AddObject(originalBrepObject)
                End If
                movedBrepObject = New MRhinoBrepObject()
                movedBrep = sliced.brep.Duplicate()
                movedBrep.Transform(xform)
                movedBrepObject.SetBrep(movedBrep)
                movedBrepAttributes = New MRhinoObjectAttributes(movedBrepObject.Attributes())
                movedBrepAttributes.m_color = New OnColor(191, 110, 254)
                movedBrepAttributes.AddToGroup(movedGroup)
                movedBrepAttributes.SetColorSource(IOn.object_color_source.color_from_object)
                If LayerCheckBox.Checked And layerIndex > -1 Then
                    movedBrepAttributes.m_layer_index = layerIndex
                End If
                movedBrepObject.ModifyAttributes(movedBrepAttributes)
                RhUtil.RhinoApp().ActiveDoc().AddObject(movedBrepObject)
            End If
            ' Math.Abs keeps the step non-negative. Spacing counts only the base curve's X extent,
            ' so any other part of a piece that reaches beyond it is not taken into account.
            offsetX += Math.Abs(bbox.Max().x - bbox.Min().x)
        Next
        ' The object referenced by ObjectId is made visible again if it still exists in the
        ' document; a lookup that returns Nothing is skipped.
        originalObject = RhUtil.RhinoApp().ActiveDoc().LookupObject(ObjectId)
        If originalObject IsNot Nothing Then
            objRef = New MRhinoObjRef(originalObject)
            RhUtil.RhinoApp().ActiveDoc().ShowObject(objRef, True)
        End If
        ' Redraws the views so the added objects and the re-shown object appear at once.
        RhUtil.RhinoApp().ActiveDoc().Regen()
    End Sub

    ''' <summary>
    ''' Collects duplicates of every candidate lying inside outerCurve. It returns True and assigns
    ''' contained only when at least one is found. On no match, including an empty candidates array,
    ''' it returns False and leaves contained as the caller passed it.
    ''' </summary>
    Private Function FilterContainedCurves(ByVal outerCurve As OnCurve, ByVal candidates As OnCurve(), ByRef contained As OnCurve()) As Boolean
        Dim found As New List(Of OnCurve)
        Dim i As Integer
        For i = 0 To candidates.Length - 1
            If IsInsideClosedCurve(outerCurve, candidates(i)) Then
                ' Duplicates are stored, so callers can change the returned curves without
                ' touching the candidates.
                found.Add(candidates(i).Duplicate())
            End If
        Next
        If found.Count > 0 Then
            contained = found.ToArray()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Counts a curve as inside only when the Rhino planar containment test returns 3; any other
    ''' result code gives False.
    ''' </summary>
    Private Function IsInsideClosedCurve(ByVal outerCurve As IOnCurve, ByVal innerCurve As IOnCurve) As Boolean
        Return RhUtil.RhinoPlanarClosedCurveContainmentTest(outerCurve, innerCurve) = 3
    End Function

    ''' <summary>
    ''' Finish handler: groups every object that SliceObjects adds into one undo record, so a single
    ''' Undo removes the whole batch, then closes the form.
    ''' </summary>
    Private Sub OnOkClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MainWizard.FinishButtonClick
        ' The undo record's label comes from a string resource looked up by index.
        RhUtil.RhinoApp().ActiveDoc().BeginUndoRecord(CurveTools.StringResources2.GetString(38484))
        SliceObjects()
        RhUtil.RhinoApp().ActiveDoc().EndUndoRecord()
        Close()
    End Sub

    ''' <summary>
    ''' The label-prefix text box is editable only while CheckOptionTwo is checked.
    ''' </summary>
    Private Sub OnNameCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckOptionTwo.CheckedChanged
        If CheckOptionTwo.Checked Then
            LabelPrefixTextBox.Enabled = True
        Else
            LabelPrefixTextBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Cancel closes the form, which also runs OnFormClosedCleanup and removes the preview.
    ''' </summary>
    Private Sub OnDialogClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MainWizard.CancelButtonClick
        Close()
    End Sub

    Private Sub OnPageValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MainWizard.BackButtonClick
    End Sub

    ''' <summary>
    ''' One button both starts and stops the background slicing thread, chosen by whether the
    ''' current thread is alive.
    ''' </summary>
    Private Sub ToggleSlicing(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.Click
        ' A thread created here has not been started, so IsAlive is False and the Else branch
        ' runs.
        If _workerThread Is Nothing Then
            _workerThread = New System.Threading.Thread(AddressOf RunSlicing)
        End If
        ' Stopping: the button text, progress label and bar are reset, and the conduit's sliced
        ' data is cleared and the views regenerated, before the thread is aborted, so no partial
        ' preview stays on screen.
        If _workerThread.IsAlive Then
            Me.SetActionButtonText(CurveTools.CurveGeometryHelpers.GetLocalizedString(CurveTools.StringResources2.GetString(14175)))
            SetProgressLabel("")
            ProgressBar.Value = 0
            _conduit.setSliced(Nothing)
            RhUtil.RhinoApp().ActiveDoc().Regen()
            _workerThread.Abort()
            ' Clearing the reference makes the next click take the start branch with a new thread.
            _workerThread = Nothing
        Else
            ' A new Thread is created on every start because a thread that has finished or been
            ' aborted cannot be started again.
            _workerThread = New System.Threading.Thread(AddressOf RunSlicing)
            ProgressBar.Value = 0
            ActionButton.Text = CurveTools.CurveGeometryHelpers.GetLocalizedString(CurveTools.StringResources2.GetString(23494))
            ProgressBar.Value = 0
            _workerThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' When InvokeRequired is true, the call is passed to ApplyNextButtonState on the UI thread.
    ''' When it is false, only the document views are regenerated and the Next button's state is not
    ''' changed.
    ''' </summary>
    Private Sub UpdateNextButtonState(ByVal enabled As Boolean)
        If ConfirmPage.InvokeRequired Then
            Dim callback As New SetNextButtonEnableCallback(AddressOf ApplyNextButtonState)
            Me.Invoke(callback, New Object() {enabled})
        Else
            RhUtil.RhinoApp().ActiveDoc().Regen()
        End If
    End Sub

    ''' <summary>
    ''' Sets the confirm page's Next button to enabled or disabled, first re-invoking itself on the
    ''' UI thread when InvokeRequired is true.
    ''' </summary>
    Private Sub ApplyNextButtonState(ByVal enabled As Boolean)
        If ConfirmPage.InvokeRequired Then
            Dim callback As New SetNextButtonEnableCallback(AddressOf ApplyNextButtonState)
            Me.Invoke(callback, New Object() {enabled})
        ElseIf enabled Then
            ConfirmPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.[True]
        Else
            ConfirmPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.[False]
        End If
    End Sub

    ''' <summary>
    ''' Re-invokes itself through Me.Invoke when InvokeRequired is true, so the text is always set
    ''' on the UI thread; Invoke blocks the caller until the UI thread has run it.
    ''' </summary>
    Private Sub SetActionButtonText(ByVal text As String)
        If ActionButton.InvokeRequired Then
            Dim callback As New SetButtonThreadValueCallback(AddressOf SetActionButtonText)
            Me.Invoke(callback, New Object() {text})
        Else
            ActionButton.Text = text
        End If
    End Sub

    ''' <summary>
    ''' Sets the bar value on the UI thread, re-invoking itself when InvokeRequired is true.
    ''' </summary>
    Private Sub SetProgressValue(ByVal value As Integer)
        If ProgressBar.InvokeRequired Then
            Dim callback As New SetProgressValueCallback(AddressOf SetProgressValue)
            Me.Invoke(callback, New Object() {value})
        ElseIf value <= ProgressBar.Maximum And value >= ProgressBar.Minimum Then
            ProgressBar.Value = value
        End If
    End Sub

    ''' <summary>
    ''' Marshals to the UI thread like the other setters. Lowering Maximum below the current value
    ''' is left to the ProgressBar control to handle.
    ''' </summary>
    Private Sub SetProgressMaximum(ByVal value As Integer)
        If ProgressBar.InvokeRequired Then
            Dim callback As New SetProgressValueMaxCallback(AddressOf SetProgressMaximum)
            Me.Invoke(callback, New Object() {value})
        Else
            ProgressBar.Maximum = value
        End If
    End Sub

    ''' <summary>
    ''' The label text is written to the progress bar's own Text property.
    ''' </summary>
    Private Sub SetProgressLabel(ByVal text As String)
        If ProgressBar.InvokeRequired Then
            Dim callback As New SetLabelValueCallback(AddressOf SetProgressLabel)
            Me.Invoke(callback, New Object() {text})
        Else
            ProgressBar.Text = text
        End If
    End Sub

    ''' <summary>
    ''' Runs on every close, by Finish or Cancel: it clears the conduit's sliced data, disables the
    ''' conduit and regenerates the views so the preview stops drawing.
    ''' </summary>
    Private Sub OnFormClosedCleanup(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If _conduit IsNot Nothing Then
            _conduit.setSliced(Nothing)
            _conduit.Disable()
            RhUtil.RhinoApp().ActiveDoc().Regen()
        End If
    End Sub

End Class
End Namespace
