' The dialog's option controls are wired to the visibility of related inputs and to display flags
' on the shared _conduit, and the active document is regenerated after each flag change so the
' preview redraws. A one-by-one mode uses a slider to pick an index into _slicedObjects, stores it
' on the conduit, enables tag-editing buttons by that item's ListMode, and can recentre the view.
' The tag buttons scale, rotate or move text for the current item or for all items. Because
' slicedObject is a structure, each handler edits a copy, writes it back into the list and then
' calls UpdateTextTags.
Imports Rhino
Imports Rhino.Commands
Imports Rhino.Geometry
Imports Rhino.Input
Imports Rhino.UI
Imports Rhino.DocObjects
Imports RMA.OpenNURBS
Imports RMA.Rhino

Imports System.IO.IsolatedStorage
Imports System.Xml.Serialization
Imports Microsoft.Win32.Registry
Imports System.Drawing.Color
Imports System.Text
Imports RhinoNestTools
Imports RhinoNestTools.Utilities
Imports DevComponents.DotNetBar
Imports CurveTools

Namespace RhinoNest
Partial Public Class SliceDlg
    Inherits System.Windows.Forms.Form


#Region " Windows-Code "

    ''' <summary>
    ''' Despite its name, this handles the wizard's help button and runs a Rhino command whose text
    ''' comes from the string resource table.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MainWizard.HelpButtonClick
        CurveGeometryHelpers.RunCommand(StringResources2.GetString(38495))
    End Sub

#End Region


#Region "Threading"
    ''' <summary>
    ''' This is a value type, so reading an entry from _slicedObjects yields a copy, and any edit is
    ''' lost unless the copy is stored back at the same index.
    ''' </summary>
    Public Structure slicedObject
        Dim CurveBase As OnCurve
        Dim CurvesInternal As OnCurve()
        Dim brep As OnBrep
        Dim level As Integer
        Dim sublevel As Integer
        Dim TextString As String
        Dim TextStringLeadingZero As String
        Dim TextSize As Double
        Dim TextBasePoint As On3dPoint
        Dim TextRotation As Double
        Dim TagListMode As ListMode
        Dim TagTextDot As OnTextDot
        Dim TagTextAnnotation As OnTextEntity2
        Dim TafTextCurve As OnCurve()

        ''' <summary>
        ''' This changes only the instance it is called on, so when it is called on a list copy the
        ''' caller must reassign that copy, as DecreaseTextSize does.
        ''' </summary>
        Public Function SetTextSize(ByVal size As Double) As Boolean

            Me.TextSize = size

            Return True
        End Function
    End Structure
    ''' <summary>
    ''' UpdateOneByOneView uses this value to decide which tag-editing buttons an item offers.
    ''' </summary>
    Public Enum ListMode
        dot
        textdim
        textcurve
        none
    End Enum

    Public Delegate Sub SetButtonThreadValueCallback(ByVal value As String)
    Public Delegate Sub SetButtonValueCallback(ByVal value As Boolean)
    Public Delegate Sub SetLabelValueCallback(ByVal value As String)
    Public Delegate Sub SetNextButtonEnableCallback(ByVal value As Boolean)
    Public Delegate Sub SetProgressValueCallback(ByVal value As Integer)
    Public Delegate Sub SetProgressValueMaxCallback(ByVal value As Integer)
    Public Delegate Sub SetRedrawCallback(ByVal value As Integer)

#End Region

    Private Sub UpdateOffsetVisibility(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckOptionFour.CheckedChanged
        If CheckOptionFour.Checked Then
            CountInputThree.Visible = True
        Else
            CountInputThree.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Unchecking the parent also clears CheckOptionFour, which fires UpdateOffsetVisibility and
    ''' hides CountInputThree as well.
    ''' </summary>
    Private Sub UpdateOffsetEnabled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckDisplayMesh.CheckedChanged
        If CheckDisplayMesh.Checked Then
            CheckOptionFour.Enabled = True
        Else
            CheckOptionFour.Enabled = False
            CheckOptionFour.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The regen is needed because the conduit reads its flags only when the document redraws.
    ''' </summary>
    Private Sub ApplyCurveBase(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckOptionNine.CheckedChanged
        _conduit.m_ShowCurveBase = CheckOptionNine.Checked

        RhUtil.RhinoApp().ActiveDoc.Regen()
    End Sub
    ''' <summary>
    ''' All four checkboxes are re-read whichever one fired, so the conduit flags always match the
    ''' form, including CheckOptionNine, which is not in this Handles list.
    ''' </summary>
    Private Sub ApplyDisplayOptions(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckOptionSix.CheckedChanged, CheckOptionSeven.CheckedChanged, CheckOptionEight.CheckedChanged
        _conduit.m_ShowCurveBase = CheckOptionNine.Checked
        _conduit.m_ShowBreps = CheckOptionSeven.Checked
        _conduit.m_ShowTags = CheckOptionSix.Checked
        _conduit.m_ShowSubCurves = CheckOptionEight.Checked
        RhUtil.RhinoApp().ActiveDoc.Regen()
    End Sub

    ''' <summary>
    ''' The brep checkbox is mirrored into CheckOptionSeven, and that toggle is shown only while
    ''' capping is on. Changing CheckOptionSeven.Checked also fires ApplyDisplayOptions, which
    ''' performs the regen.
    ''' </summary>
    Private Sub ApplyBrepsOption(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CapWithBrepCheck.CheckedChanged

        _conduit.m_ShowBreps = CapWithBrepCheck.Checked
        CheckOptionSeven.Checked = CapWithBrepCheck.Checked
        If CapWithBrepCheck.Checked Then
            CheckOptionSeven.Visible = True
        Else
            CheckOptionSeven.Visible = False
        End If


    End Sub
    ''' <summary>
    ''' CheckedChanged fires for both checking and unchecking, and these radio handlers do not test
    ''' Checked.
    ''' </summary>
    Private Sub HideSpacing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeRadioFour.CheckedChanged
        SetSpacingVisible(False)
    End Sub
    Private Sub SetSpacingVisible(ByVal show As Boolean)
        Me.CountInputTwo.Visible = show
        Me.LabelPrefixTextBox.Visible = show
        Me.CheckOptionTwo.Visible = show
        Me.LabelObjectCount.Visible = show


    End Sub
    Private Sub ShowSpacing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeRadioThree.CheckedChanged
        SetSpacingVisible(True)
    End Sub

    Private Sub ShowSpacingForTags(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeRadioTwo.CheckedChanged
        SetSpacingVisible(True)
    End Sub

    Private Sub ShowSpacingForCurves(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeRadioOne.CheckedChanged
        SetSpacingVisible(True)
    End Sub

    ''' <summary>
    ''' If the list has shrunk below the stored index (for example index 7 with 4 items), the index
    ''' and slider restart at 0 before the slider range is set to Count - 1.
    ''' </summary>
    Private Sub ApplyOneByOneMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckOptionTen.CheckedChanged
        If CheckOptionTen.Checked Then
            OneByOnePanel.Visible = True
            _conduit.m_EnableOneByOneMode = True

            If _conduit.m_OneByOneIndex > _slicedObjects.Count - 1 Then
                _conduit.m_OneByOneIndex = 0
                OneByOneSlider.Value = 0
            End If

            OneByOneSlider.Maximum = _slicedObjects.Count - 1
        Else
            _conduit.m_EnableOneByOneMode = False
            OneByOnePanel.Visible = False
        End If
        RhUtil.RhinoApp().ActiveDoc.Regen()
    End Sub

    ''' <summary>
    ''' Both slider events refresh the view, so the preview tracks the slider while it is dragged
    ''' and after it settles.
    ''' </summary>
    Private Sub HandleSliderValueChanging(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.CancelIntValueEventArgs) Handles OneByOneSlider.ValueChanging
        UpdateOneByOneView()
    End Sub
    Private Sub HandleSliderValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OneByOneSlider.ValueChanged


        UpdateOneByOneView()


    End Sub
    ''' <summary>
    ''' Text-curve and annotation tags enable every edit button. Dots keep only CancelButton, which
    ''' moves the tag. With ListMode.none all of these buttons are disabled.
    ''' </summary>
    Private Sub UpdateOneByOneView()

        _conduit.m_OneByOneIndex = OneByOneSlider.Value
        Dim obj As slicedObject
        obj = _slicedObjects(_conduit.m_OneByOneIndex)
        Select Case obj.TagListMode
            Case ListMode.textcurve
                AddButton.Enabled = True
                BrowseButton2.Enabled = True
                CloseButton.Enabled = True
                ClearButton.Enabled = True
                CancelButton.Enabled = True
            Case ListMode.textdim
                AddButton.Enabled = True
                BrowseButton2.Enabled = True
                CloseButton.Enabled = True
                ClearButton.Enabled = True
                CancelButton.Enabled = True
            Case ListMode.dot
                AddButton.Enabled = False
                BrowseButton2.Enabled = False
                CloseButton.Enabled = False
                ClearButton.Enabled = False
                CancelButton.Enabled = True
            Case ListMode.none
                AddButton.Enabled = False
                BrowseButton2.Enabled = False
                CloseButton.Enabled = False
                ClearButton.Enabled = False
                CancelButton.Enabled = False
        End Select
        ' When centring is on, the viewport target moves to the centre of the item's base-curve
        ' bounding box.
        If CenterViewCheck.Checked Then
            Dim current_view As MRhinoView = RhUtil.RhinoApp().ActiveView()
            If Not (current_view Is Nothing) Then
                Dim view_port As MRhinoViewport = New MRhinoViewport()
                view_port = current_view.ActiveViewport()

                If Not (view_port Is Nothing) Then
                    current_view.ActiveViewport().SetTarget(obj.CurveBase.BoundingBox().Center())
                End If

            End If
        End If
        RhUtil.RhinoApp().ActiveDoc.Regen()
    End Sub


    ''' <summary>
    ''' The new size is 0.8 times the current item's size, for example 10 becomes 8. With
    ''' apply-to-all, every item receives that same absolute value rather than 0.8 times its own
    ''' size.
    ''' </summary>
    Private Sub DecreaseTextSize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim o As slicedObject = _slicedObjects(_conduit.m_OneByOneIndex)
        Dim v As Double = o.TextSize * 0.8
        If ApplyToAllCheck.Checked Then
            'handels all textsize
            Dim j As Integer
            For j = 0 To _slicedObjects.Count - 1
                Dim obj As slicedObject = _slicedObjects(j)
                Dim bolret As Boolean = obj.SetTextSize(v)
                _slicedObjects(j) = obj
                UpdateTextTags(j)
            Next

        Else
            o.TextSize = v
            _slicedObjects(_conduit.m_OneByOneIndex) = o
            UpdateTextTags(_conduit.m_OneByOneIndex)
        End If
    End Sub

    ''' <summary>
    ''' The factor is 1.5, for example 10 becomes 15. The two factors do not cancel, so 10 becomes
    ''' 15 and then 12. Apply-to-all assigns one absolute size to every item.
    ''' </summary>
    Private Sub IncreaseTextSize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton2.Click
        Dim o As slicedObject = _slicedObjects(_conduit.m_OneByOneIndex)
        Dim v As Double = o.TextSize * 1.5
        If ApplyToAllCheck.Checked Then
            'handels all textsize
            Dim j As Integer
            For j = 0 To _slicedObjects.Count - 1
                Dim obj As slicedObject = _slicedObjects(j)
                obj.TextSize = v
                _slicedObjects(j) = obj
                UpdateTextTags(j)
            Next
        Else
            o.TextSize = v
            _slicedObjects(_conduit.m_OneByOneIndex) = o
            UpdateTextTags(_conduit.m_OneByOneIndex)
        End If
    End Sub

    ''' <summary>
    ''' The picked point is constrained to the plane that IsPlanar fills from the current base
    ''' curve. If the prompt returns anything other than a point, nothing changes.
    ''' </summary>
    Private Sub MoveTextBase(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ReleaseCapture()
        Dim keybase As slicedObject = _slicedObjects(_conduit.m_OneByOneIndex)


        Dim plane As OnPlane = New OnPlane()
        Dim myplanar As Boolean = keybase.CurveBase.IsPlanar(plane)
        Dim gp As RMA.Rhino.MRhinoGetPoint = New RMA.Rhino.MRhinoGetPoint
        Dim myconstrain As Boolean = gp.Constrain(plane)
        gp.SetCommandPrompt(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(13908)))
        Dim myresult As RMA.Rhino.IRhinoGet.result = gp.GetPoint
        Dim p As New On3dPoint()
        If myresult = RMA.Rhino.IRhinoGet.result.point Then
            p = gp.Point()
            Dim newplace As New OnXform
            ' The offset runs from the current item's curve centre to the picked point, with z
            ' dropped. For example, centre (0,0,5) and pick (10,2,5) give (10,2,0), so another
            ' item centred at (20,20,0) gets its base at (30,22,0).
            Dim delta As New On3dVector(p - keybase.CurveBase.BoundingBox().Center)
            delta.z = 0
            newplace.Translation(delta)
            If ApplyToAllCheck.Checked Then

                Dim j As Integer
                For j = 0 To _slicedObjects.Count - 1
                    Dim obj As slicedObject = _slicedObjects(j)
                    Dim myp As On3dPoint = obj.CurveBase.BoundingBox.Center
                    myp.Transform(newplace)
                    obj.TextBasePoint = myp
                    _slicedObjects(j) = obj
                    UpdateTextTags(j)
                Next

            Else
                ' In single mode the tag base is the picked point itself, and z is kept.
                keybase.TextBasePoint = p
                _slicedObjects(_conduit.m_OneByOneIndex) = keybase
                UpdateTextTags(_conduit.m_OneByOneIndex)
            End If
        End If

    End Sub
    ''' <summary>
    ''' The handler does nothing if ObjectId no longer resolves to a document object. Otherwise it
    ''' shows or hides that object and regenerates.
    ''' </summary>
    Private Sub ApplyObjectVisibility(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckOptionEleven.CheckedChanged
        Dim brepObj As MRhinoObject = RhUtil.RhinoApp().ActiveDoc().LookupObject(ObjectId)

        If brepObj Is Nothing Then
            Exit Sub
        End If
        Dim objref As New MRhinoObjRef(brepObj)

        If CheckOptionEleven.Checked Then
            Dim boolret As Boolean = RhUtil.RhinoApp().ActiveDoc().ShowObject(objref, True)
            RhUtil.RhinoApp().ActiveDoc.Regen()
        Else
            Dim boolret As Boolean = RhUtil.RhinoApp().ActiveDoc().HideObject(objref, True)
            RhUtil.RhinoApp().ActiveDoc.Regen()
        End If
    End Sub

    ''' <summary>
    ''' The angle is the current item's rotation plus 15. With apply-to-all, every item gets that
    ''' same absolute angle, for example 30 becomes 45 for all. One UpdateTextTags(-1) call then
    ''' replaces the per-index updates.
    ''' </summary>
    Private Sub RotateTextClockwise(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        Dim keybase As slicedObject = _slicedObjects(_conduit.m_OneByOneIndex)
        Dim angle As Double = keybase.TextRotation + 15
        If ApplyToAllCheck.Checked Then
            Dim j As Integer
            For j = 0 To _slicedObjects.Count - 1
                Dim obj As slicedObject = _slicedObjects(j)
                obj.TextRotation = angle
                _slicedObjects(j) = obj
            Next
            UpdateTextTags(-1)
        Else
            keybase.TextRotation = keybase.TextRotation + 15
            _slicedObjects(_conduit.m_OneByOneIndex) = keybase
            UpdateTextTags(_conduit.m_OneByOneIndex)
        End If
    End Sub

    ''' <summary>
    ''' This mirrors RotateTextClockwise with minus 15, so in apply-to-all mode every item is set to
    ''' the current item's rotation minus 15.
    ''' </summary>
    Private Sub RotateTextCounterclockwise(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Dim keybase As slicedObject = _slicedObjects(_conduit.m_OneByOneIndex)
        Dim angle As Double = keybase.TextRotation - 15
        If ApplyToAllCheck.Checked Then
            Dim j As Integer
            For j = 0 To _slicedObjects.Count - 1
                Dim obj As slicedObject = _slicedObjects(j)
                obj.TextRotation = angle
                _slicedObjects(j) = obj
            Next
            UpdateTextTags(-1)
        Else
            keybase.TextRotation = keybase.TextRotation - 15
            _slicedObjects(_conduit.m_OneByOneIndex) = keybase
            UpdateTextTags(_conduit.m_OneByOneIndex)
        End If
    End Sub


End Class

End Namespace
