' Handles the nesting wizard's close, help, finish and cancel buttons, and picks the page each
' wizard step moves to. When the form closes, a running nesting thread is stopped, document
' objects for the recorded parts that carry a given user string are deleted, and the shared part
' lists and display conduit are reset before a redraw. The page-changing handler overrides the
' default target for specific page and button pairs. Moving forward off the finish page builds the
' results report, and moving forward off the sheet page loads sheet definitions from a file. Three
' helpers turn enumeration values into combo box positions.
Imports System.IO
Imports System.Threading
Imports DevComponents.DotNetBar
Imports RMA.Rhino
Imports RMA.OpenNURBS
Imports RhinoNestTools.RhinoNestObject
Imports RhinoNestTools.RhinoNestNesting
Imports CurveTools

Namespace RhinoNest
Partial Public Class NestingWizardDlg
    Inherits System.Windows.Forms.Form

    ''是否在优化中. 主要用于界面上，正在优化中时禁止用户操作其他的按键

    Private Sub HandleFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The progress flag is cleared and the form hidden before the worker thread is aborted,
        ' and the reference is then dropped so a second pass through this handler skips the block.
        If _nestingThread IsNot Nothing Then
            CurveGeometryHelpers.IsInitialized = True
            m_isOptimizingProgress = False
            Me.Visible = False
            _nestingThread.Abort()
            _nestingThread = Nothing
        End If
        ' Each part's object is looked up by its id in the active document. Parts whose object no
        ' longer exists, or that have no value for the user string key, are skipped, so only
        ' tagged objects get deleted.
        For i As Integer = 0 To CurveGeometryHelpers.Parts.Count - 1
            Dim rhinoObj As MRhinoObject = RhUtil.RhinoApp().ActiveDoc().LookupObject(CurveGeometryHelpers.Parts(i).ObjectId)
            Dim userValue As String = Nothing
            If rhinoObj Is Nothing Then
                Continue For
            End If
            rhinoObj.Attributes().GetUserString(StringResources2.GetString(20901), userValue)
            ' In Visual Basic, comparing with "" using = treats Nothing as equal, so an object
            ' with no such user string is also skipped.
            If userValue = "" Then
                Continue For
            End If
            Dim objRef As New MRhinoObjRef(rhinoObj)
            If objRef Is Nothing Then
                Continue For
            End If
            RhUtil.RhinoApp().ActiveDoc().DeleteObject(objRef)
        Next
        ' The lists are cleared only after the loop, because the loop reads Parts; clearing first
        ' would delete nothing. The conduit is emptied and disabled before Regen redraws the
        ' document.
        CurveGeometryHelpers.Parts.Clear()
        NestedParts.Clear()
        CurveGeometryHelpers.Conduit.setdot(Nothing)
        CurveGeometryHelpers.Conduit.Disable()
        RhUtil.RhinoApp().ActiveDoc().Regen()
    End Sub

    ''' <summary>
    ''' This handler answers the form's own help button, and ShowHelpFromSummary answers the wizard
    ''' control's; both run the same command.
    ''' </summary>
    Private Sub ShowHelpFromWizard(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        CurveGeometryHelpers.RunCommand(StringResources2.GetString(21755))
    End Sub

    Private Sub ShowHelpFromSummary(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.HelpButtonClick
        CurveGeometryHelpers.RunCommand(StringResources2.GetString(21755))
    End Sub

    ''' <summary>
    ''' Parts is emptied before Close, so HandleFormClosed finds no parts and keeps the objects.
    ''' Cancel closes with Parts intact, so the tagged objects are deleted.
    ''' </summary>
    Private Sub ClearObjectsAndClose(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.FinishButtonClick
        CurveGeometryHelpers.Parts.Clear()
        Close()
    End Sub

    Private Sub CloseWizard(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.CancelButtonClick
        Close()
    End Sub

    ''' <summary>
    ''' Each block tests the page being left and the button used, and sets e.NewPage to override the
    ''' wizard's default order. No two blocks match the same pair.
    ''' </summary>
    Private Sub HandleBeforePageChange(ByVal sender As Object, ByVal e As WizardCancelPageChangeEventArgs) Handles WizardControl.WizardPageChanging
        If _isCancelled Then
            HandleCancellation()
        End If
        ' Back from the finish page jumps straight to the options page.
        If e.OldPage Is FinishPage AndAlso e.PageChangeSource = eWizardPageChangeSource.BackButton Then
            e.NewPage = OptionsPage
        End If
        ' Next from the finish page goes to the progress page and rebuilds the report, one line
        ' per result. The loop runs i from 0 to ResultCounter - 1 but reads index i + 1, so the
        ' result arrays are used from 1. For example, ResultCounter = 2 reads entries 1 and 2. The
        ' text box is cleared each time, while _reportLines is not cleared here and keeps growing.
        If e.OldPage Is FinishPage AndAlso e.PageChangeSource = eWizardPageChangeSource.NextButton Then
            e.NewPage = ProgressPage
            OutputTextBox.Clear()
            Dim line As String = ""
            For i As Integer = 0 To ResultCounter - 1
                line = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21800)) & StringResources2.GetString(8832)
                line &= (i + 1).ToString()
                line &= StringResources2.GetString(21831)
                line &= ResultCounts(i + 1).ToString()
                line = line & StringResources2.GetString(8832) & CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21836)) & StringResources2.GetString(8832)
                line &= UsedPercentLabels(i + 1).ToString()
                line = line & StringResources2.GetString(8832) & CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(21863)) & StringResources2.GetString(8832)
                line &= WastePercentLabels(i + 1).ToString()
                OutputTextBox.AppendText(line & StringResources2.GetString(601))
                _reportLines.Add(line)
            Next
        End If
        If e.OldPage Is SettingsPage AndAlso e.PageChangeSource = eWizardPageChangeSource.NextButton Then
            e.NewPage = SheetPage
        End If
        If e.OldPage Is ImportPage AndAlso e.PageChangeSource = eWizardPageChangeSource.BackButton Then
            e.NewPage = SheetPage
        End If
        If e.OldPage Is ImportPage AndAlso e.PageChangeSource = eWizardPageChangeSource.NextButton Then
            ' Each placed sheet is appended to RequestedSheets as a clone. The list is not emptied
            ' here; the Back path from the options page with rotation checked clears it.
            For Each placedSheet As Sheet In PlacedSheets
                RequestedSheets.Add(placedSheet.clone())
            Next
            e.NewPage = OptionsPage
        End If
        ' With the flip box unchecked, Next from the sheet page goes to the import page. It loads
        ' the first file in the application directory that matches the resource pattern. Its text
        ' is parsed, the name after the last backslash is kept, and Next is enabled on the import
        ' page. If reading or parsing throws, the exception is swallowed and the Next button keeps
        ' its previous state.
        If e.OldPage Is SheetPage AndAlso e.PageChangeSource = eWizardPageChangeSource.NextButton AndAlso Not FlipCheckBox.Checked Then
            e.NewPage = ImportPage
            Dim files As String() = Directory.GetFiles(My.Application.Info.DirectoryPath, StringResources2.GetString(21898))
            If files.Length <> 0 Then
                _outputPath = files(0)
                Try
                    Dim fileText As String = My.Computer.FileSystem.ReadAllText(_outputPath)
                    LoadSheetsFromText(fileText)
                    Dim pathParts As String() = files(0).Split("\"c)
                    PopulateSheetItems()
                    _selectedFile = pathParts(pathParts.Length - 1)
                    ImportPage.NextButtonEnabled = eWizardButtonState.[True]
                Catch ex As Exception
                End Try
            End If
        ElseIf SheetHeightNumeric.Value > 0D And HeightInput.Value > 0D Then
            ' This ElseIf runs on any transition that fails the condition above, not only
            ' transitions from the sheet page, whenever both height values are positive.
            BrowsePage.NextButtonEnabled = eWizardButtonState.Auto
        End If
        If e.OldPage Is OptionsPage AndAlso e.PageChangeSource = eWizardPageChangeSource.NextButton Then
            e.NewPage = FinishPage
        End If
        ' The orientation and criterion combos are set while _isNesting is False, and the flag
        ' becomes True afterwards. A combo is updated only when the matching GetCommon call
        ' returns True; otherwise it keeps its current selection.
        If e.OldPage Is BrowsePage AndAlso e.PageChangeSource = eWizardPageChangeSource.NextButton Then
            _isNesting = False
            Dim orientation As ObjectOrientation
            If GetCommonOrientation(orientation) Then
                Dim orientationIndex As Integer = OrientationToIndex(orientation)
                OrientationCombo.SelectedIndex = orientationIndex
            End If
            Dim criterion As ObjectCriterion
            If GetCommonCriterion(criterion) Then
                Dim criterionIndex As Integer = CriterionToIndex(criterion)
                ComboObjectCriterion.SelectedIndex = criterionIndex
            End If
            _isNesting = True
            e.NewPage = OptionsPage
        End If
        ' Back from the options page with rotation checked discards the requested sheets that were
        ' filled when leaving the import page, and returns to the import page.
        If e.OldPage Is OptionsPage AndAlso e.PageChangeSource = eWizardPageChangeSource.BackButton AndAlso RotateCheckBox.Checked Then
            If RotateCheckBox.Checked Then
                RequestedSheets.Clear()
                e.NewPage = ImportPage
            Else
                e.NewPage = BrowsePage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the orientation's position in the orientation combo; values not listed give 0, the
    ''' same as Fixed. For example, Angle45 maps to 5 and Free maps to 8.
    ''' </summary>
    Private Function OrientationToIndex(ByVal orientation As ObjectOrientation) As Integer
        Dim index As Integer = 0
        Select Case orientation
            Case ObjectOrientation.Fixed
                index = 0
            Case ObjectOrientation.Mirror
                index = 1
            Case ObjectOrientation.Positive90Negative90
                index = 2
            Case ObjectOrientation.Angle90
                index = 3
            Case ObjectOrientation.Angle60
                index = 4
            Case ObjectOrientation.Angle45
                index = 5
            Case ObjectOrientation.Angle30
                index = 6
            Case ObjectOrientation.Angle15
                index = 7
            Case ObjectOrientation.Free
                index = 8
        End Select
        Return index
    End Function

    ''' <summary>
    ''' The returned index must match the item order in ComboObjectCriterion. Unlisted values map to
    ''' 0, the same as GivenOrientationAsBasicOne.
    ''' </summary>
    Private Function CriterionToIndex(ByVal criterion As ObjectCriterion) As Integer
        ' For example, MinimizeArea maps to 4 and
        ' PerimeterPairWithMinimalPerimeterOfRectangularHull_ConstructPair maps to 13.
        Dim index As Integer = 0
        Select Case criterion
            Case ObjectCriterion.GivenOrientationAsBasicOne
                index = 0
            Case ObjectCriterion.MinimizeSizeByX
                index = 1
            Case ObjectCriterion.MinimizeSizeByY
                index = 2
            Case ObjectCriterion.MinimizePerimeter
                index = 3
            Case ObjectCriterion.MinimizeArea
                index = 4
            Case ObjectCriterion.PerimeterForPairIdenticalOfRectangularHull_SearchForPair
                index = 5
            Case ObjectCriterion.PerimeterWithMinimalAreaOfRectangularHull_SearchForPair
                index = 6
            Case ObjectCriterion.PerimeterPairWithMinimalPerimeterOfRectangularHull_SearchForAngle
                index = 7
            Case ObjectCriterion.PerimeterPairWithMinimalAreaOfRectangularHull_SearchForAngle
                index = 8
            Case ObjectCriterion.OnlySearchForAngleForLattice
                index = 9
            Case ObjectCriterion.ConstructLatticePlacement
                index = 10
            Case ObjectCriterion.PerimeterForPairIdenticalOfRectangularHull_ConstructPair
                index = 11
            Case ObjectCriterion.PerimeterWithMinimalAreaOfRectangularHull_ConstructPair
                index = 12
            Case ObjectCriterion.PerimeterPairWithMinimalPerimeterOfRectangularHull_ConstructPair
                index = 13
        End Select
        Return index
    End Function

    ''' <summary>
    ''' The returned index follows the order of the listed cases. Unlisted values map to 0, the same
    ''' as MinX.
    ''' </summary>
    Private Function GlobalCriterionToIndex(ByVal criterion As GlobalNestingCriterion) As Integer
        ' For example, Random maps to 7 and TryEveryCenter maps to 13.
        Dim index As Integer = 0
        Select Case criterion
            Case GlobalNestingCriterion.MinX
                index = 0
            Case GlobalNestingCriterion.MinPerimeterOfNested
                index = 1
            Case GlobalNestingCriterion.MinSpacerOfNested
                index = 2
            Case GlobalNestingCriterion.MaxFreeSpace
                index = 3
            Case GlobalNestingCriterion.MinLostRegions
                index = 4
            Case GlobalNestingCriterion.LowerLeftPoint
                index = 5
            Case GlobalNestingCriterion.LowerRightPoint
                index = 6
            Case GlobalNestingCriterion.Random
                index = 7
            Case GlobalNestingCriterion.CenterMinAdditionXY
                index = 8
            Case GlobalNestingCriterion.CenterMinMultiplicationXY
                index = 9
            Case GlobalNestingCriterion.CenterMinAdditionX2Y2
                index = 10
            Case GlobalNestingCriterion.CenterMinMaxXY
                index = 11
            Case GlobalNestingCriterion.TryEvery
                index = 12
            Case GlobalNestingCriterion.TryEveryCenter
                index = 13
        End Select
        Return index
    End Function
End Class
End Namespace
