' Part of a wizard dialog: the control fields plus two batch passes over the _remapObjects list.
' Each pass walks the list in index order and advances the progress bar once per item.
' UpdateObjectCounts asks ComputeRemapItem about each entry and tallies how many succeed and fail.
' RemapAllObjects lays entries out one after another along a running offset. Both passes finish by
' giving the whole list to _conduit as an array and redrawing the active Rhino view.
Namespace RhinoNest
Partial Class RemapDlg
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets the dialog's Handles clauses bind to these controls' events.
    ''' </summary>
    Friend WithEvents RemapWizard As DevComponents.DotNetBar.Wizard
    Friend WithEvents FirstPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CurrentWizardPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ProgressBar As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents AddButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents FacesButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents ApplyButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SkipButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PreviewButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ResetButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents AutoApplyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SelectButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents EnableRemapCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NextButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GroupCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ApplyButton2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents DescriptionLabel2 As System.Windows.Forms.Label
    Friend WithEvents PrecisionUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PrefixTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AutoAdvanceCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CurvesRadio As System.Windows.Forms.RadioButton
    Friend WithEvents BrepLabel As System.Windows.Forms.Label
    Friend WithEvents BrepsRadio As System.Windows.Forms.RadioButton
    Friend WithEvents AnnotationRadio As System.Windows.Forms.RadioButton
    Friend WithEvents DotRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CurveLabel As System.Windows.Forms.Label
    Friend WithEvents ChooseButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CloseButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ThemeManager As DevComponents.DotNetBar.StyleManager

    ''' <summary>
    ''' The counts reset on every call. An empty list skips the loop, so the summary reports 0 and 0
    ''' and the conduit still receives the empty array.
    ''' </summary>
    Private Sub UpdateObjectCounts()
        Dim failedCount As Integer
        Dim successCount As Integer = 0
        failedCount = 0
        ProgressBar.Value = 0
        ' The bar fills one step per entry: with 4 entries, Value runs 1, 2, 3, 4 and ends equal
        ' to Maximum.
        ProgressBar.Maximum = _remapObjects.Count
        Dim message As String
        For i As Integer = 0 To _remapObjects.Count - 1
            ' A False result counts as a failure; the loop still moves on to the next index.
            If ComputeRemapItem(i) Then
                successCount += 1
            Else
                failedCount += 1
            End If
            Dim progressText As String = String.Format(CurveTools.StringResources2.GetString(13683), i + 1, _remapObjects.Count)
            ProgressBar.Text = progressText
            ProgressBar.Value = i + 1
            ' The loop runs without yielding to the message loop, so Refresh is what repaints the
            ' bar before the next item.
            ProgressBar.Refresh()
        Next
        ' The final text replaces the last per-item progress text, using the two totals instead of
        ' index and count.
        message = String.Format(CurveTools.StringResources2.GetString(13704), successCount, failedCount)
        ProgressBar.Text = message
        _conduit.setObjects(_remapObjects.ToArray())
        RMA.Rhino.RhUtil.RhinoApp().ActiveView().Redraw()
        _firstFlag = False
    End Sub

    ''' <summary>
    ''' Unlike UpdateObjectCounts, this pass clears the bar text and value once it finishes.
    ''' </summary>
    Private Sub RemapAllObjects()
        ProgressBar.Value = 0
        ProgressBar.Maximum = _remapObjects.Count
        ' Each Arrange call returns an amount added to offset, and the next call receives the sum.
        ' If the first item returns 10 and the second 5, the third is placed at 15.
        Dim offset As Double = 0.0
        For i As Integer = 0 To _remapObjects.Count - 1
            Dim item As RemapDlg.remapObject = _remapObjects(i)
            ' Entries without a Plane are not placed and add nothing to offset; the Continue also
            ' skips the progress update, so the bar jumps ahead at the next placed entry.
            If _remapObjects(i).Plane Is Nothing Then
                Continue For
            End If
            Select Case _remapObjects(i).type
                Case RemapDlg.remapObjectType.curveObject
                    offset += ArrangeCurveObject(offset, item)
                    ' Storing item back at index i keeps the list holding whatever the Arrange
                    ' call left in item.
                    _remapObjects(i) = item
                Case RemapDlg.remapObjectType.brepObject
                    offset += ArrangeBrepObject(offset, item)
                    _remapObjects(i) = item
                Case RemapDlg.remapObjectType.instanceObject
                    ' Instance and group entries may carry a curve, a brep or both. With both, the
                    ' brep is placed after the curve's returned amount.
                    If item.curve IsNot Nothing Then
                        offset += ArrangeCurveObject(offset, item)
                    End If
                    If item.brep IsNot Nothing Then
                        offset += ArrangeBrepObject(offset, item)
                    End If
                    _remapObjects(i) = item
                Case RemapDlg.remapObjectType.groupObject
                    If item.curve IsNot Nothing Then
                        offset += ArrangeCurveObject(offset, item)
                    End If
                    If item.brep IsNot Nothing Then
                        offset += ArrangeBrepObject(offset, item)
                    End If
                    _remapObjects(i) = item
            End Select
            Dim progressText As String = String.Format(CurveTools.StringResources2.GetString(13683), i + 1, _remapObjects.Count)
            ProgressBar.Text = progressText
            ProgressBar.Value = i + 1
            ProgressBar.Refresh()
        Next
        ProgressBar.Text = String.Empty
        ProgressBar.Value = 0
        _conduit.setObjects(_remapObjects.ToArray())
        RMA.Rhino.RhUtil.RhinoApp().ActiveView().Redraw()
    End Sub
End Class
End Namespace
