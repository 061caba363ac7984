Imports RMA.Rhino
Imports DevComponents.DotNetBar
Imports RhinoNestTools.RhinoNestObject
Imports RhinoNestTools.RhinoNestNesting

Namespace RhinoNest
Partial Public Class NestingWizardDlg
    Inherits System.Windows.Forms.Form

    ''' <summary>The progress callback's shape, as RhinoNestNesting.callbackSafe: -1 stops, 0 goes on.</summary>
    Public Delegate Function callbackSafe(ByVal param As Integer) As Integer

    ''' <summary>A block instance exploded into a new group of pieces while picking parts.</summary>
    Public Structure blockStruct
        Public grupIndex As Integer
        Public iref As IRhinoInstanceObject
    End Structure

    ' The worker thread reaches the controls through these, by Invoke.
    Private Delegate Sub SetProgressValueCallback(ByVal value As Integer)
    Private Delegate Sub SetProgressTypeCallback(ByVal progressType As Integer)
    Private Delegate Sub SetProgressTextCallback(ByVal progressText As String, ByVal addEvent As Boolean)
    Private Delegate Sub SetButtonTextCallback(ByVal buttonText As String)
    Private Delegate Sub SetNextButtonCallback(ByVal value As Boolean)
    Private Delegate Sub SetCancelButtonCallback(ByVal value As Boolean)
    Private Delegate Sub SetBackButtonCallback(ByVal value As Boolean)
    Private Delegate Sub SetExecuteButtonCallback(ByVal value As Boolean)

    ''' <summary>
    ''' The wizard's empty state: no parts, sheets or results, and the option combos filled with
    ''' their choices in the order OrientationToIndex, CriterionToIndex and GlobalCriterionToIndex
    ''' give, each on its first choice.
    ''' </summary>
    Private Sub ResetDlg()
        NestedParts.Clear()
        _groupIndices.Clear()
        _nestedObjects.Clear()
        SelectedObjectIds.Clear()
        blocksList.Clear()
        StockSheets.Clear()
        PlacedSheets.Clear()
        RequestedSheets.Clear()
        ResultCounter = 0
        ResultCounts.Clear()
        UsedPercentLabels.Clear()
        WastePercentLabels.Clear()
        _reportLines.Clear()
        _currentSheet = 0
        _hasSelection = False
        _isCancelled = False
        PreviewLabel.Text = ""
        ButtonGraphSelDlg.Visible = False
        ResultsListView.Items.Clear()
        PartsListView.Items.Clear()

        OrientationCombo.Items.Clear()
        OrientationCombo.Items.AddRange(New Object() {ObjectOrientation.Fixed, ObjectOrientation.Mirror, ObjectOrientation.Positive90Negative90, _
            ObjectOrientation.Angle90, ObjectOrientation.Angle60, ObjectOrientation.Angle45, ObjectOrientation.Angle30, _
            ObjectOrientation.Angle15, ObjectOrientation.Free})
        OrientationCombo.SelectedIndex = 0
        ComboObjectCriterion.Items.Clear()
        ComboObjectCriterion.Items.AddRange(New Object() {ObjectCriterion.GivenOrientationAsBasicOne, ObjectCriterion.MinimizeSizeByX, _
            ObjectCriterion.MinimizeSizeByY, ObjectCriterion.MinimizePerimeter, ObjectCriterion.MinimizeArea, _
            ObjectCriterion.PerimeterForPairIdenticalOfRectangularHull_SearchForPair, ObjectCriterion.PerimeterWithMinimalAreaOfRectangularHull_SearchForPair, _
            ObjectCriterion.PerimeterPairWithMinimalPerimeterOfRectangularHull_SearchForAngle, ObjectCriterion.PerimeterPairWithMinimalAreaOfRectangularHull_SearchForAngle, _
            ObjectCriterion.OnlySearchForAngleForLattice, ObjectCriterion.ConstructLatticePlacement, _
            ObjectCriterion.PerimeterForPairIdenticalOfRectangularHull_ConstructPair, ObjectCriterion.PerimeterWithMinimalAreaOfRectangularHull_ConstructPair, _
            ObjectCriterion.PerimeterPairWithMinimalPerimeterOfRectangularHull_ConstructPair})
        ComboObjectCriterion.SelectedIndex = 0
        ComboNestingCriterion.Items.Clear()
        ComboNestingCriterion.Items.AddRange(New Object() {GlobalNestingCriterion.MinX, GlobalNestingCriterion.MinPerimeterOfNested, _
            GlobalNestingCriterion.MinSpacerOfNested, GlobalNestingCriterion.MaxFreeSpace, GlobalNestingCriterion.MinLostRegions, _
            GlobalNestingCriterion.LowerLeftPoint, GlobalNestingCriterion.LowerRightPoint, GlobalNestingCriterion.Random, _
            GlobalNestingCriterion.CenterMinAdditionXY, GlobalNestingCriterion.CenterMinMultiplicationXY, GlobalNestingCriterion.CenterMinAdditionX2Y2, _
            GlobalNestingCriterion.CenterMinMaxXY, GlobalNestingCriterion.TryEvery, GlobalNestingCriterion.TryEveryCenter})
        ComboNestingCriterion.SelectedIndex = 0
    End Sub

    ''' <summary>A cancelled run is acknowledged on the next page change: the flag and the bar are cleared.</summary>
    Private Sub HandleCancellation()
        _isCancelled = False
        NestingProgressBar.Value = 0
        NestingProgressBar.Text = ""
    End Sub

    ''' <summary>
    ''' The settings page's pick button: the dialog hides while the parts are picked in the document;
    ''' with parts picked, Next and the graphic selector button are enabled.
    ''' </summary>
    Private Sub OnPickObjectsClick(sender As Object, e As EventArgs) Handles BrowseButton.Click
        Visible = False
        If PickObjects() Then
            SettingsPage.NextButtonEnabled = eWizardButtonState.True
            ButtonGraphSelDlg.Visible = True
        End If
        Visible = True
    End Sub

End Class
End Namespace
