Imports System.IO
Imports System.Reflection
Imports RMA.Rhino
Imports RhinoNestTools
Imports CurveTools
Imports RhinoNest
Imports RhinoNest.RhinoNestStock
Imports DevComponents.DotNetBar

''' <summary>
''' Part 002: the nesting wizard, its command and the graphic selector. The licence stays refused, so
''' the nesting itself (RhinoNestNesting.DoNest) returns False.
''' </summary>
<Collection("Forms")>
Public Class NestingWizardTests
    Private Shared ReadOnly Fuchsia As String = "255,0,255"

    Public Sub New()
        ClearLicenseRegistry()
        GlobalFunction.license = New RhinoNestTools.License()
        ' The plug-in's settings as a user who has run the wizard's Start before: the flip
        ' setting is there (its default is a hidden string, which does not read as True or False).
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("43913", False)
        CurveGeometryHelpers.ReadSetting("CHECKUPDATES")
        CurveGeometryHelpers.WriteSetting("21673", "False")
    End Sub

    Private Shared Function CallPrivate(owner As Object, name As String, ParamArray args() As Object) As Object
        Return owner.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(owner, args)
    End Function

    ''' <summary>The wizard as its command shows it, with parts picked by its pick button: the prompt's answers.</summary>
    Private Shared Function OpenWizard(ParamArray answers() As String) As NestingWizardDlg
        Dim dlg As New NestingWizardDlg()
        dlg.Show(RhUtil.RhinoApp().MainWnd())
        PumpUntil(Function() dlg.Visible)
        Host.Feed(answers)
        dlg.BrowseButton.PerformClick()
        Return dlg
    End Function

    Private Shared Sub ClickNext(dlg As NestingWizardDlg)
        Member(Of Button)(dlg.WizardControl, "_nextButton").PerformClick()
    End Sub

    Private Shared Sub StartAndWait(dlg As NestingWizardDlg)
        dlg.StartButton.PerformClick()
        Dim worker As Threading.Thread = Member(Of Threading.Thread)(dlg, "_nestingThread")
        Assert.True(PumpUntil(Function() Not worker.IsAlive))
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub WizardNestsThePartsOnASheetAndReportsTheRefusedNesting()
        ' a fits the 20 x 10 sheet s, c (4 x 15) only turned a quarter, d (30 x 30) not at all; g with
        ' its hole h is one part; e is open.
        OpenDrawing("polyline 0,0,0 6,0,0 6,4,0 0,4,0 0,0,0 name=a", "polyline 20,0,0 24,0,0 24,15,0 20,15,0 20,0,0 name=c",
                    "polyline 40,0,0 70,0,0 70,30,0 40,30,0 40,0,0 name=d", "polyline 0,20,0 5,20,0 5,25,0 0,25,0 0,20,0 name=g group=g1",
                    "polyline 1,21,0 2,21,0 2,22,0 1,22,0 1,21,0 name=h group=g1", "polyline 0,40,0 5,40,0 name=e",
                    "polyline 100,0,0 120,0,0 120,10,0 100,10,0 100,0,0 name=s")
        ' Two copies of a, then one of each of the others.
        Using wizard As NestingWizardDlg = OpenWizard("Option1=2", "a", "Option1=1", "c d h e", "")
            Assert.Equal({"a 2", "c 1", "d 1", "g 1"}, CurveGeometryHelpers.Parts.Select(Function(p) Host.Document.LookupObject(p.ObjectId).Attributes().m_name & " " & p.Quantity))
            Assert.Equal({Named("g").Attributes().m_uuid, Named("h").Attributes().m_uuid}, CurveGeometryHelpers.Parts(3).ObjectIds)
            Assert.True(Member(Of Button)(wizard.WizardControl, "_nextButton").Enabled)
            ' The graphic selector gives every part quantity 5, orientation choice 3 and criterion choice 4.
            WhenShown(Of GraphicSelectorDlg)(Sub(g)
                                                 For Each item As ListViewItem In Member(Of ListView)(g, "PartListView").Items
                                                     item.Selected = True
                                                 Next
                                                 Member(Of ComboBox)(g, "OrientationCombo").SelectedIndex = 3
                                                 Member(Of ComboBox)(g, "CriterionCombo").SelectedIndex = 4
                                                 Member(Of NumericUpDown)(g, "CountUpDown").Value = 5
                                                 Member(Of Button)(g, "ConfirmButton").PerformClick()
                                                 Member(Of Button)(g, "OkButton").PerformClick()
                                             End Sub)
            wizard.ButtonGraphSelDlg.PerformClick()
            Assert.All(CurveGeometryHelpers.Parts, Sub(p) Assert.Equal({"5", "Angle90", "MinimizeArea"}, {p.Quantity.ToString(), p.Orientation.ToString(), p.Criterion.ToString()}))

            ClickNext(wizard)
            ClickNext(wizard)
            Assert.Same(wizard.BrowsePage, wizard.WizardControl.SelectedPage)
            Assert.False(Member(Of Button)(wizard.WizardControl, "_nextButton").Enabled)
            ' The sheet is the boundary curve s, picked with the page's pick button.
            Host.Feed("s")
            GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(wizard.PickButton, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            Assert.Equal({20D, 10D}, {wizard.SheetHeightNumeric.Value, wizard.HeightInput.Value})
            ClickNext(wizard)
            Assert.Same(wizard.OptionsPage, wizard.WizardControl.SelectedPage)
            Assert.Equal(3, wizard.OrientationCombo.SelectedIndex)
            Assert.Equal(4, wizard.ComboObjectCriterion.SelectedIndex)
            wizard.ComboNestingCriterion.SelectedIndex = 5
            wizard.AllowRotationCheck.Checked = True
            ClickNext(wizard)
            StartAndWait(wizard)
            StartAndWait(wizard)

            Assert.Equal(RhinoNestNesting.GlobalNestingCriterion.LowerLeftPoint, Member(Of RhinoNestNesting.GlobalNestingCriterion)(wizard, "Criterion"))
            ' Only d is too large: it is marked and skipped, once a run; nothing is placed or drawn, and
            ' the boundary curve is gone.
            Assert.Equal({"0,0,0", "0,0,0", Fuchsia, "0,0,0"}, {"a", "c", "d", "g"}.Select(Function(n) Named(n).Attributes().m_color.ToString()))
            Assert.Equal(1, Member(Of Integer)(wizard, "_currentSheet"))
            Assert.Equal({"a", "c", "d", "g", "h", "e"}, Host.Document.Objects().Select(Function(o) o.Attributes().m_name))
            Assert.Equal("0,0,0 .. 6,4,0", Named("a").BoundingBox().ToString())
            ' What the nesting is given: a, c and g, as bounding boxes, with their copies, orientation and criterion.
            CallPrivate(wizard, "NestSelectedObjects")
            Dim objects As List(Of RhinoNestObject) = Nothing
            Dim args() As Object = {True, objects}
            CallPrivate(wizard, "BuildNestObjects", args)
            objects = CType(args(1), List(Of RhinoNestObject))
            Assert.Equal(3, objects.Count)
            Assert.All(objects, Sub(o) Assert.Equal({"5", "5", "Angle90", "MinimizeArea"}, {o.Curve.Count().ToString(), o.Copies.ToString(), o.Orientation.ToString(), o.Parameters.ToString()}))

            ' Next leads to the report: one line a sheet, each with no part placed.
            ClickNext(wizard)
            Assert.Same(wizard.ProgressPage, wizard.WizardControl.SelectedPage)
            Dim lines As List(Of String) = Member(Of List(Of String))(wizard, "_reportLines")
            Assert.Equal(2, lines.Count)
            Assert.Equal(String.Join("601", lines) & "601", wizard.OutputTextBox.Text)
            Assert.StartsWith("8832" & "1" & "21831" & "0", lines(0))
            Assert.StartsWith("8832" & "2" & "21831" & "0", lines(1))
            Member(Of Button)(wizard.WizardControl, "_finishButton").PerformClick()
            Assert.True(wizard.IsDisposed)
            Assert.Empty(CurveGeometryHelpers.Parts)
            Assert.Equal(6, Host.Document.Objects().Length)
        End Using
    End Sub

    <Fact>
    Public Sub OptionsPageCombosGiveEveryPartTheChosenOrientationAndCriterion()
        OpenDrawing("polyline 0,0,0 20,0,0 20,70,0 0,70,0 0,0,0 name=a", "polyline 30,0,0 40,0,0 40,5,0 30,5,0 30,0,0 name=b")
        Using wizard As NestingWizardDlg = OpenWizard("a b", "")
            ClickNext(wizard)
            ClickNext(wizard)
            wizard.SheetHeightNumeric.Value = 100
            wizard.HeightInput.Value = 60
            ClickNext(wizard)
            Assert.Same(wizard.OptionsPage, wizard.WizardControl.SelectedPage)
            wizard.OrientationCombo.SelectedIndex = 3
            wizard.ComboObjectCriterion.SelectedIndex = 4
            Assert.Equal(2, CurveGeometryHelpers.Parts.Count)
            Assert.All(CurveGeometryHelpers.Parts, Sub(p) Assert.Equal({"Angle90", "MinimizeArea"}, {p.Orientation.ToString(), p.Criterion.ToString()}))
        End Using
    End Sub

    <Fact>
    Public Sub APartFitsOnlyWhereATurnOfTheSheetHoldsIt()
        ' The 12 x 12 square fits the box of the 20 x 10 sheet turned 45 degrees, not the sheet; the
        ' bar, 18 long at 120 degrees, fits only the sheet turned 120 degrees.
        OpenDrawing("polyline 0,0,0 12,0,0 12,12,0 0,12,0 0,0,0 name=q",
                    "polyline 4.933,-7.544,0 -4.067,8.044,0 -4.933,7.544,0 4.067,-8.044,0 4.933,-7.544,0 name=bar")
        Using wizard As New NestingWizardDlg()
            Member(Of RMA.OpenNURBS.On3dPoint)(wizard, "MaxPoint").Set(20, 10, 0)
            Dim fits = Function(name As String, orientation As RhinoNestObject.ObjectOrientation) CBool(CallPrivate(wizard, "TryFitItem",
                New CurveGeometryHelpers.NestItem With {.ObjectId = Named(name).Attributes().m_uuid, .Orientation = orientation}))
            Assert.False(fits("q", RhinoNestObject.ObjectOrientation.Angle45))
            Assert.True(fits("bar", RhinoNestObject.ObjectOrientation.Angle60))
        End Using
    End Sub

    <Fact>
    Public Sub StockSheetsAreReadFromTheSheetManagersFileAndTakenFromStock()
        OpenDrawing("polyline 0,0,0 6,0,0 6,4,0 0,4,0 0,0,0 name=a")
        Dim file As String = Path.Combine(Path.GetTempPath(), "wizard-sheets.ini")
        IO.File.WriteAllText(file, "Steel;1000;500;3;10;Plate;\" & vbCrLf & "Felt;100;50;\" & vbCrLf & "Wood;2440;1220;18;4;\" & vbCrLf & "Steel;11000;500;3;2;\" & vbCrLf)
        Using wizard As NestingWizardDlg = OpenWizard("a", "")
            ' The part is tried against the sheet size the wizard loaded last.
            wizard.SheetHeightNumeric.Value = 20
            wizard.HeightInput.Value = 10
            ClickNext(wizard)
            wizard.RotateCheckBox.Checked = True
            wizard.FlipCheckBox.Checked = False
            ClickNext(wizard)
            Assert.Same(wizard.ImportPage, wizard.WizardControl.SelectedPage)
            AnswerFileDialog(file)
            wizard.ExportButton.PerformClick()
            Dim rows = Function(list As ListView) list.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
            Assert.Equal({"Steel|1000x500x3|10", "Wood|2440x1220x18|4", "Steel|11000x500x3|2"}, rows(wizard.ResultsListView))
            Assert.Equal("Plate", wizard.ResultsListView.Items(0).ToolTipText)

            ' A sheet whose size text holds another's keeps its own row, there and back.
            wizard.ResultsListView.Items(2).Selected = True
            wizard.GapNumeric.Value = 1
            wizard.NextButton.PerformClick()
            wizard.ResultsListView.Items(2).Selected = False
            wizard.ResultsListView.Items(0).Selected = True
            wizard.GapNumeric.Value = 3
            wizard.NextButton.PerformClick()
            Assert.Equal({"Steel|11000x500x3|1", "Steel|1000x500x3|3"}, rows(wizard.PartsListView))
            wizard.PartsListView.Items(0).Selected = True
            wizard.PartsListView.Items(1).Selected = False
            wizard.PreviousButton.PerformClick()
            Assert.Equal("2", wizard.ResultsListView.Items(2).SubItems(2).Text)

            ' Three Steel sheets go to the nesting: the stock row keeps 7.
            Assert.Equal({"Steel|1000x500x3|3"}, rows(wizard.PartsListView))
            Assert.Equal("7", wizard.ResultsListView.Items(0).SubItems(2).Text)
            ClickNext(wizard)
            ClickNext(wizard)
            StartAndWait(wizard)
            ' The refused nesting still used one sheet, which comes off the stock.
            Assert.Equal({"Steel 9", "Wood 4", "Steel 2"}, Member(Of List(Of Sheet))(wizard, "StockSheets").Select(Function(s) s.getMaterial() & " " & s.getStock()))
        End Using
    End Sub
End Class
