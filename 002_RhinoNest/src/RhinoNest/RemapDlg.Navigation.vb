' A wizard form steps through a list of parts, previews where each one will be remapped, and on
' Finish copies the parts into the Rhino document with number labels. Each record in _remapObjects
' carries a part's plane, its remapXform and its source objects, and ApplyRemap adds label
' geometry to it. The display conduit receives an array built from that list and draws the current
' part after each navigation step. Labels must exist before CommitObjects reads them, so the
' Finish handler runs RemapAllObjects and ApplyRemap before committing. Closing the form disables
' and releases the conduit.
Imports CurveTools

Namespace RhinoNest
Partial Public Class RemapDlg
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds one number label per part, both at its current plane and at its remapped plane,
    ''' stores them in the part's record and then gives the whole set to the conduit for preview.
    ''' The function returns True on every path.
    ''' </summary>
    Private Function ApplyRemap() As Boolean
        ' PrecisionUpDown supplies the text height for annotation and curve labels; text dots do
        ' not use it.
        Dim textheightOriginal As Double = PrecisionUpDown.Value
        Dim dotPrefix As String = String.Empty

        ' The prefix is used only when this box is checked. With prefix "P" the labels read "P1",
        ' "P2" and so on; unchecked, they read "1", "2".
        If AutoAdvanceCheckBox.Checked Then
            dotPrefix = PrefixTextBox.Text
        End If


        ProgressBar.Text = String.Empty


        ' With the maximum equal to the part count, setting Value to i + 1 fills the bar exactly
        ' at the last part.
        ProgressBar.Maximum = _remapObjects.Count


        Dim dotcount As Integer = 0

        Dim remap As remapObject
        For i = 0 To _remapObjects.Count - 1
            ' The label comes from the loop position before the plane check. A skipped part
            ' therefore still uses up its number: with three parts and the middle one lacking a
            ' plane, the labels are 1 and 3.
            Dim dotText As String = dotPrefix & (i + 1).ToString()


            remap = _remapObjects(i)
            If remap.Plane Is Nothing Then
                Continue For
            End If

            ' Each branch below creates the original label on this working plane, transforms the
            ' plane in place by remapXform, and then creates the remapped label on the moved
            ' plane.
            Dim newPlane As New RMA.OpenNURBS.OnPlane(remap.Plane)

            ' All six label fields are cleared first. A rerun in a different mode, such as dots
            ' and then annotations, then leaves no labels from the earlier mode for CommitObjects
            ' to add.
            remap.dotOriginal = Nothing
            remap.dotRemapped = Nothing
            remap.anotOriginal = Nothing
            remap.anotRemapped = Nothing
            remap.textCurveOriginal = Nothing
            remap.textCurveRemapped = Nothing


            If DotRadio.Checked Then
                Dim dot As RMA.OpenNURBS.OnTextDot = Nothing
                ' The helper returns the dot through its last argument. A label field is set only
                ' when the helper returns True, so a failed creation leaves that field Nothing.
                If CurveGeometryHelpers.CreateTextDot(newPlane, dotText, dot) Then
                    remap.dotOriginal = dot
                End If

                newPlane.Transform(remap.remapXform)
                If CurveGeometryHelpers.CreateTextDot(newPlane, dotText, dot) Then
                    remap.dotRemapped = dot
                End If
            End If

            If AnnotationRadio.Checked Then
                'add an annotation text
                Dim annoText As RMA.Rhino.MRhinoAnnotationText = Nothing
                If CurveGeometryHelpers.CreatePlaneAnnotation(newPlane, dotText, textheightOriginal, 0, annoText) Then
                    remap.anotOriginal = annoText


                End If


                newPlane.Transform(remap.remapXform)
                If CurveGeometryHelpers.CreatePlaneAnnotation(newPlane, dotText, textheightOriginal, 0, annoText) Then
                    remap.anotRemapped = annoText
                End If
            End If

            ' In this mode the label is an array of curves, and the original and remapped sets are
            ' kept in separate arrays.
            If BrepsRadio.Checked Then
                Dim textCurve() As RMA.OpenNURBS.OnCurve = Nothing
                Dim textCurveRemapped() As RMA.OpenNURBS.OnCurve = Nothing
                If CurveGeometryHelpers.TransformCurvesToPlane(newPlane, dotText, textheightOriginal, 0, textCurve) Then
                    remap.textCurveOriginal = textCurve
                End If

                newPlane.Transform(remap.remapXform)
                If CurveGeometryHelpers.TransformCurvesToPlane(newPlane, dotText, textheightOriginal, 0, textCurveRemapped) Then
                    remap.textCurveRemapped = textCurveRemapped
                End If

            End If


            Dim txt As String = String.Format("Generated annotation for object {0} of {1}", i + 1, _remapObjects.Count)
            ProgressBar.Text = txt
            ProgressBar.Value = i + 1
            ' Refresh repaints the bar inside the loop, so the count visibly advances while the
            ' loop keeps the form busy.
            ProgressBar.Refresh()

            ' The record is written back so the list holds the updated label fields even if
            ' remapObject is a structure.
            _remapObjects(i) = remap
        Next

        ProgressBar.Text = String.Empty
        ProgressBar.Value = 0

        ' ToArray builds a new array. Later reassignments of list entries therefore reach the
        ' conduit only through another setObjects call, as OnApplyClicked and OnRotateClicked
        ' make.
        _conduit.setObjects(_remapObjects.ToArray())

        RMA.Rhino.RhUtil.RhinoApp().ActiveView().Redraw()

        Return True
    End Function


    ''' <summary>
    ''' Writes each part into the document as transformed copies plus the labels built by
    ''' ApplyRemap, groups them when GroupCheckBox is checked, and then closes the form.
    ''' </summary>
    Private Sub CommitObjects()
        ' Every change made up to EndUndoRecord falls into this single undo record, so one Undo
        ' reverts the whole commit.
        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().BeginUndoRecord("Remap objects")

        Dim group As Boolean = GroupCheckBox.Checked

        For i = 0 To _remapObjects.Count - 1


            ' Each part gets a fresh group. The part's transformed copies always join it, and its
            ' remapped labels join it when grouping is on.
            Dim positiveIndex As Integer = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New RMA.OpenNURBS.OnGroup())


            For j = 0 To _remapObjects(i).mObjectes.Length - 1
                Dim objectRef As New RMA.Rhino.MRhinoObjRef(_remapObjects(i).mObjectes(j))

                ' The check is made per source object. A part without a transform adds nothing,
                ' not even labels, because the label code sits after this check in the same loop.
                If _remapObjects(i).remapXform Is Nothing Then
                    Continue For
                End If

                ' Passing False leaves the source object in place, so the document ends up with
                ' both the original and the transformed copy.
                Dim newObject As RMA.Rhino.MRhinoObject = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().TransformObject(objectRef, _remapObjects(i).remapXform, False)

                Dim newobjectRef = New RMA.Rhino.MRhinoObjRef(newObject)

                Dim atts = New RMA.Rhino.MRhinoObjectAttributes(newobjectRef.Object().Attributes())

                Dim gr As Integer = atts.TopGroup()

                ' The new object leaves any groups it is in, so it belongs only to the part's new
                ' group.
                If gr > -1 Then
                    atts.RemoveFromAllGroups()
                End If
                atts.AddToGroup(positiveIndex)

                RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(newobjectRef, atts)

                ' A part's labels are made once, with its first object.
                If j > 0 Then Continue For

                ' The source object's attributes are read once per part. Every original-label
                ' branch below uses them to decide between joining the source's top group and
                ' making a new group.
                Dim theatts = New RMA.Rhino.MRhinoObjectAttributes(objectRef.Object().Attributes())


                'check to add text dot
                If _remapObjects(i).dotOriginal IsNot Nothing Then
                    Dim textdot = New RMA.Rhino.MRhinoTextDot()
                    textdot.SetDot(_remapObjects(i).dotOriginal)

                    Dim result As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().AddObject(textdot)

                    Dim textdoto As RMA.Rhino.MRhinoObjRef = New RMA.Rhino.MRhinoObjRef((CType(textdot, RMA.Rhino.MRhinoObject)))

                    'add the group
                    If group Then

                        ' If the source object is already grouped, the original dot joins that top
                        ' group. Otherwise a new group is made that holds both the dot and the
                        ' source object.
                        If theatts.TopGroup() > -1 Then
                            Dim tempAttr = New RMA.Rhino.MRhinoObjectAttributes(textdoto.Object().Attributes())

                            Dim gidx As Integer = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New RMA.OpenNURBS.OnGroup())

                            tempAttr.AddToGroup(theatts.TopGroup())
                            RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(textdoto, tempAttr)
                        Else
                            Dim tempAttr = New RMA.Rhino.MRhinoObjectAttributes(textdoto.Object().Attributes())
                            Dim gidx As Integer = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New RMA.OpenNURBS.OnGroup())
                            tempAttr.AddToGroup(gidx)
                            Dim a As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(textdoto, tempAttr)

                            Dim selectObject = New RMA.Rhino.MRhinoObjectAttributes(objectRef.Object().Attributes())
                            selectObject.AddToGroup(gidx)
                            a = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objectRef, selectObject)

                        End If

                    End If
                End If
                If _remapObjects(i).dotRemapped IsNot Nothing Then

                    Dim textdot = New RMA.Rhino.MRhinoTextDot()
                    textdot.SetDot(_remapObjects(i).dotRemapped)

                    Dim result As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().AddObject(textdot)

                    Dim ref = New RMA.Rhino.MRhinoObjRef(CType(textdot, RMA.Rhino.MRhinoObject))

                    ' The remapped dot joins the part's new group, so it stays with the
                    ' transformed copies.
                    If group Then
                        Dim tempAttr = New RMA.Rhino.MRhinoObjectAttributes(CType(textdot, RMA.Rhino.MRhinoObject).Attributes())
                        tempAttr.AddToGroup(positiveIndex)

                        Dim a As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(ref, tempAttr)
                    End If
                End If


                If _remapObjects(i).anotOriginal IsNot Nothing Then

                    RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().AddObject(_remapObjects(i).anotOriginal)

                    'check the group
                    Dim textdoto As RMA.Rhino.MRhinoObjRef = New RMA.Rhino.MRhinoObjRef(_remapObjects(i).anotOriginal)

                    'add the group
                    If group Then

                        ' The original annotation follows the same rule as the original dot: it
                        ' joins the source's top group, or a new group shared with the source.
                        If theatts.TopGroup() > -1 Then
                            Dim tempAttr = New RMA.Rhino.MRhinoObjectAttributes(textdoto.Object().Attributes())

                            Dim gidx As Integer = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New RMA.OpenNURBS.OnGroup())
                            tempAttr.AddToGroup(theatts.TopGroup())
                            RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(textdoto, tempAttr)
                        Else
                            Dim tempAttr = New RMA.Rhino.MRhinoObjectAttributes(textdoto.Object().Attributes())
                            Dim gidx As Integer = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New RMA.OpenNURBS.OnGroup())
                            tempAttr.AddToGroup(gidx)
                            Dim a As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(textdoto, tempAttr)

                            Dim selectObject = New RMA.Rhino.MRhinoObjectAttributes(objectRef.Object().Attributes())
                            selectObject.AddToGroup(gidx)
                            a = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objectRef, selectObject)
                        End If
                    End If
                End If
                If _remapObjects(i).anotRemapped IsNot Nothing Then
                    Dim d As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().AddObject(_remapObjects(i).anotRemapped)
                    Dim ref2 = New RMA.Rhino.MRhinoObjRef(_remapObjects(i).anotRemapped)

                    ' The remapped annotation joins the part's new group, alongside the
                    ' transformed copies.
                    If group Then
                        Dim tempAttr = New RMA.Rhino.MRhinoObjectAttributes(_remapObjects(i).anotRemapped.Attributes())
                        tempAttr.AddToGroup(positiveIndex)
                        Dim a As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(ref2, tempAttr)
                    End If
                End If

                If _remapObjects(i).textCurveOriginal IsNot Nothing Then
                    ' One group is made before the loop, so in the ungrouped case all curves of
                    ' this label share it with the source object. For example, a label of four
                    ' curves yields one group of those four curves plus the source.
                    Dim gindex As Integer = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New RMA.OpenNURBS.OnGroup())
                    For Each tC In _remapObjects(i).textCurveOriginal
                        Dim C As RMA.Rhino.MRhinoCurveObject = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().AddCurveObject(tC)
                        Dim objectRefC As New RMA.Rhino.MRhinoObjRef(C)

                        If group Then
                            If theatts.TopGroup() > -1 Then
                                Dim tempAttr = New RMA.Rhino.MRhinoObjectAttributes(objectRefC.Object().Attributes())

                                Dim gidx As Integer = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().m_group_table.AddGroup(New RMA.OpenNURBS.OnGroup())
                                tempAttr.AddToGroup(theatts.TopGroup())

                                Dim a As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objectRefC, tempAttr)
                            Else
                                Dim tempAttr = New RMA.Rhino.MRhinoObjectAttributes(objectRefC.Object().Attributes())

                                tempAttr.AddToGroup(gindex)
                                Dim a As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objectRefC, tempAttr)

                                Dim selectObject = New RMA.Rhino.MRhinoObjectAttributes(objectRef.Object().Attributes())
                                selectObject.AddToGroup(gindex)
                                a = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objectRef, selectObject)
                            End If
                        End If

                    Next
                End If
                If _remapObjects(i).textCurveRemapped IsNot Nothing Then
                    For Each tC In _remapObjects(i).textCurveRemapped
                        Dim C As RMA.Rhino.MRhinoCurveObject = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().AddCurveObject(tC)
                        Dim objectRefC As New RMA.Rhino.MRhinoObjRef(C)
                        ' Each remapped text curve joins the part's new group.
                        If group Then
                            Dim tempAttr = New RMA.Rhino.MRhinoObjectAttributes(C.Attributes())


                            tempAttr.AddToGroup(positiveIndex)
                            Dim a As Boolean = RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().ModifyObjectAttributes(objectRefC, tempAttr)
                        End If
                    Next
                End If
            Next
        Next

        RMA.Rhino.RhUtil.RhinoApp().ActiveDoc().EndUndoRecord()


        ' Closing the form fires OnFormClosed, which turns off the preview conduit.
        Me.Close()
    End Sub


    ''' <summary>
    ''' Redisplays the current part with ShowRemapObject only while AutoApplyCheckBox is checked;
    ''' otherwise navigation just moves the index and the conduit.
    ''' </summary>
    Private Sub ApplyCurrent()

        If AutoApplyCheckBox.Checked = False Then
            Return
        End If

        ShowRemapObject(_currentIndex, True)


    End Sub

    Private Sub OnFirstClicked(sender As Object, e As EventArgs) Handles ResetButton.Click
        _currentIndex = 0

        ApplyCurrent()


        ' The conduit is told the new index and the view is redrawn, so the preview follows the
        ' selection.
        _conduit.SetIndex(_currentIndex)
        RMA.Rhino.RhUtil.RhinoApp().ActiveView().Redraw()

        UpdateProgressDisplay()

    End Sub

    Private Sub OnPreviousClicked(sender As Object, e As EventArgs) Handles PreviewButton.Click

        ' The index stops at 0 rather than going negative.
        If _currentIndex > 0 Then
            _currentIndex -= 1
        End If

        ApplyCurrent()


        _conduit.SetIndex(_currentIndex)
        UpdateProgressDisplay()

        RMA.Rhino.RhUtil.RhinoApp().ActiveView().Redraw()

    End Sub

    Private Sub OnNextClicked(sender As Object, e As EventArgs) Handles SkipButton.Click

        ' The index stops at the last part. With five parts it stays at 4, and an empty list
        ' leaves it unchanged.
        If _currentIndex < _remapObjects.Count - 1 Then

            _currentIndex += 1

        End If
        ApplyCurrent()


        _conduit.SetIndex(_currentIndex)
        UpdateProgressDisplay()


        RMA.Rhino.RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub

    Private Sub OnLastClicked(sender As Object, e As EventArgs) Handles ApplyButton.Click

        ' An empty list makes this -1.
        _currentIndex = _remapObjects.Count - 1
        ApplyCurrent()


        _conduit.SetIndex(_currentIndex)

        UpdateProgressDisplay()

        RMA.Rhino.RhUtil.RhinoApp().ActiveView().Redraw()

    End Sub

    Private Sub OnCancel(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles RemapWizard.CancelButtonClick

        Me.Close()
    End Sub

    Private Sub OnFormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The conduit is disabled before the reference is dropped. The redraw then clears its
        ' preview from the view.
        _conduit.Disable()
        _conduit = Nothing
        RMA.Rhino.RhUtil.RhinoApp().ActiveView().Redraw()


    End Sub

    ''' <summary>
    ''' Lets the user pick a new plane origin for the current part in the Rhino view, with the form
    ''' hidden during the pick.
    ''' </summary>
    Private Sub OnApplyClicked(sender As Object, e As EventArgs) Handles AddButton.Click

        Dim locked As Boolean = ReleaseCapture()


        ' Hiding the form leaves the view free for picking.
        Me.Visible = False

        Dim result As Boolean = PickPlaneOrigin(_currentIndex)

        If result Then

            ' Only a successful pick refreshes the conduit's copy of the parts.
            _conduit.setObjects(_remapObjects.ToArray())


            RMA.Rhino.RhUtil.RhinoApp().ActiveView().Redraw()
        End If

        ' The form comes back whether or not the pick succeeded.
        Me.Visible = True


    End Sub

    Private Sub OnPageShown(sender As Object, e As EventArgs) Handles BrowseButton.Click


        ' Next stays disabled until the selection yields at least one part.
        FirstPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.False


        SelectObjects()
        ' With four parts the label reads the localized "Number of parts" text followed by "= 4".
        Dim text = CurveGeometryHelpers.GetLocalizedString("Number of parts") + "= " + _remapObjects.Count.ToString()
        InfoLabel.Text = text

        If _remapObjects.Count > 0 Then
            'enable navigation
            FirstPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto

        End If
    End Sub

    ''' <summary>
    ''' Turns the current part's plane over and refreshes the preview. The stored labels are not
    ''' rebuilt here.
    ''' </summary>
    Private Sub OnRotateClicked(sender As Object, e As EventArgs) Handles NextButton.Click

        Dim remap As remapObject = _remapObjects(_currentIndex)
        Dim opla As RMA.OpenNURBS.OnPlane = remap.Plane
        If opla Is Nothing Then
            Return
        End If


        ' Rotating 180° about x sends y to -y and z to -z. The second call reads zaxis after that
        ' first turn, so it rotates about -z and sends x to -x and y back to y. The net result is
        ' x to -x, y unchanged and z to -z, the same as a half turn about y.
        Dim _r_ As Boolean = opla.Rotate(180 * RMA.OpenNURBS.OnUtil.On_DEGREES_TO_RADIANS, opla.xaxis, opla.origin)
        Dim _r As Boolean = opla.Rotate(180 * RMA.OpenNURBS.OnUtil.On_DEGREES_TO_RADIANS, opla.zaxis, opla.origin)
        ' The rotated plane is written back into the list before the conduit gets a new array.
        remap.Plane = opla
        _remapObjects(_currentIndex) = remap

        _conduit.setObjects(_remapObjects.ToArray())
        RMA.Rhino.RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub

    Private Sub OnPageChanged(sender As Object, e As DevComponents.DotNetBar.WizardPageChangeEventArgs) Handles RemapWizard.WizardPageChanged

        ' Only the step from the first page to CurrentWizardPage enables Next and refreshes the
        ' object counts.
        If e.OldPage Is FirstPage And e.NewPage Is CurrentWizardPage Then

            CurrentWizardPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.True

            UpdateObjectCounts()
        End If
    End Sub

    Private Sub OnNoOp(sender As Object, e As EventArgs) Handles FirstPage.Click


    End Sub
    ''' <summary>
    ''' Remaps all parts and allows moving on only when there is at least one part.
    ''' </summary>
    Private Sub OnFinishPageShown(ByVal sender As System.Object,
            ByVal e As System.EventArgs)

        RemapAllObjects()
        If _remapObjects.Count > 0 Then
            'enable navigation
            CurrentWizardPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto


        End If
    End Sub
    ''' <summary>
    ''' On Finish, the remap and labels are built on the first pass, the parts are shown, and
    ''' everything is committed to the document.
    ''' </summary>
    Private Sub OnClosing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles RemapWizard.FinishButtonClick

        ' IsInitialized makes this block run once. RemapAllObjects and ApplyRemap are then in
        ' place before CommitObjects reads the labels.
        If IsInitialized = False Then
            IsInitialized = True
            RemapAllObjects()
            If _remapObjects.Count > 0 Then
                'enable navigation
                CurrentWizardPage.NextButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.Auto


            End If

            Dim result As Boolean = ApplyRemap()

        End If


        ShowRemapObjects()

        ' ApplyRemap is run again when CurvesRadio is unchecked and _firstFlag is False,
        ' rebuilding the labels just before the commit.
        If CurvesRadio.Checked = False And _firstFlag = False Then

            Dim result As Boolean = ApplyRemap()

        End If
        ' CommitObjects ends by closing the form.
        CommitObjects()


    End Sub

End Class

End Namespace
