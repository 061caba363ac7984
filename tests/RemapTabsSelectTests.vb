Imports CurveTools
Imports RhinoNest
Imports RhinoNestTools
Imports RMA.OpenNURBS
Imports RMA.Rhino

''' <summary>
''' Part 002: the remap wizard, the tabs-by-curves dialog and the select-by-sheet dialog with their
''' commands. The commands stop at the refused licence; behind it each dialog is made as its
''' command makes it, shown over a drawing and driven by its buttons.
''' </summary>
<Collection("Forms")>
Public Class RemapTabsSelectTests

    Public Sub New()
        Assert.NotNull(Host)
    End Sub

    ''' <summary>The box of each object, written minX,minY-maxX,maxY, sorted.</summary>
    Private Shared Function Boxes(objects As IEnumerable(Of MRhinoObject)) As String()
        Return objects.Select(Function(o) String.Format("{0},{1}-{2},{3}", o.BoundingBox().m_min.x, o.BoundingBox().m_min.y, o.BoundingBox().m_max.x, o.BoundingBox().m_max.y)).OrderBy(Function(s) s).ToArray()
    End Function

    Private Shared Function SelectedNames() As String()
        Return Host.Document.Objects().Where(Function(o) o.IsSelected() > 0).Select(Function(o) o.Attributes().m_name).OrderBy(Function(s) s).ToArray()
    End Function

    ''' <summary>Shows the dialog as its command does, owned by the main window.</summary>
    Private Shared Function Shown(Of TForm As Form)(dlg As TForm) As TForm
        dlg.Show(RhUtil.RhinoApp().MainWnd())
        Assert.True(PumpUntil(Function() dlg.Visible))
        Return dlg
    End Function

    ''' <summary>Clicks a dialog's button with the answers its prompt will read.</summary>
    Private Shared Sub Click(dlg As Form, button As String, ParamArray answers() As String)
        Host.Feed(answers)
        Member(Of Button)(dlg, button).PerformClick()
    End Sub

    Private Shared Function Wizard(dlg As RemapDlg, button As String) As Button
        Return Member(Of Button)(dlg.RemapWizard, button)
    End Function

    <Fact>
    Public Sub RemapLaysCopiesOfThePartsFlatInARowEachInANewGroupWithNumberDots()
        Dim doc As MRhinoDoc = OpenDrawing("polyline 0,0,0 10,0,0 10,0,5 0,0,5 0,0,0 name=wall",
                                           "box 20,0,0 30,8,3 name=block",
                                           "polyline 40,0,10 60,0,10 60,10,10 40,10,10 40,0,10 name=outer group=G",
                                           "polyline 45,3,10 50,3,10 50,6,10 45,6,10 45,3,10 name=hole group=G")
        Using dlg As RemapDlg = Shown(New RemapDlg())
            Click(dlg, "BrowseButton", "wall block outer")
            Assert.Equal("Number of parts= 3", dlg.InfoLabel.Text)
            Wizard(dlg, "_nextButton").PerformClick()
            dlg.DotRadio.Checked = True
            dlg.GroupCheckBox.Checked = True
            Wizard(dlg, "_finishButton").PerformClick()
            Assert.True(dlg.IsDisposed)
        End Using
        ' The originals stay; each copy lies on z = 0 from x = 0 on, the group's two curves together.
        Dim copies As MRhinoObject() = doc.Objects().Skip(4).Where(Function(o) o.Attributes().m_name <> "").ToArray()
        Assert.Equal({"0,0-10,5", "10,0-20,8", "20,0-40,10", "25,3-30,6"}, Boxes(copies))
        Dim groupOf As Func(Of String, Integer) = Function(name) copies.Single(Function(o) o.Attributes().m_name = name).Attributes().TopGroup()
        Assert.Equal(groupOf("outer"), groupOf("hole"))
        Assert.Equal(4, {groupOf("wall"), groupOf("block"), groupOf("outer"), doc.Objects()(2).Attributes().TopGroup()}.Distinct().Count())
        ' One dot a part at the original and one at the copy, in the copy's group.
        Dim dots As MRhinoObject() = doc.Objects().Where(Function(o) TypeOf o.Geometry() Is OnTextDot).ToArray()
        Assert.Equal({"1", "1", "2", "2", "3", "3"}, dots.Select(Function(d) CType(d.Geometry(), OnTextDot).TextString()).OrderBy(Function(t) t))
        Assert.Contains(dots, Function(d) CType(d.Geometry(), OnTextDot).TextString() = "3" AndAlso d.Attributes().TopGroup() = groupOf("outer"))
    End Sub

    <Fact>
    Public Sub RemapStepsThroughThePartsAndTurnsTheChosenOne()
        Dim doc As MRhinoDoc = OpenDrawing("polyline 0,0,0 10,0,0 10,0,5 0,0,5 0,0,0 name=wall", "box 20,0,0 30,8,3 name=block")
        Using dlg As RemapDlg = Shown(New RemapDlg())
            Click(dlg, "BrowseButton", "wall block")
            Wizard(dlg, "_nextButton").PerformClick()
            dlg.EnableRemapCheckBox.Checked = True
            Assert.True(dlg.OptionsPanel.Visible)
            Dim index As Func(Of Integer) = Function() Member(Of Integer)(dlg, "_currentIndex")
            ' First, Previous, Next and Last keep to the parts; the face button shows for a brep only.
            Assert.False(dlg.FacesButton.Visible)
            For Each move As Tuple(Of String, Integer) In {Tuple.Create("PreviewButton", 0), Tuple.Create("SkipButton", 1), Tuple.Create("SkipButton", 1),
                                                         Tuple.Create("ResetButton", 0), Tuple.Create("ApplyButton", 1)}
                Member(Of Button)(dlg, move.Item1).PerformClick()
                Assert.Equal(move.Item2, index())
            Next
            Assert.True(dlg.FacesButton.Visible)
            dlg.CloseButton.PerformClick()
            ' Done lays the parts out in the preview only.
            dlg.ApplyButton2.PerformClick()
            Assert.Equal(2, doc.Objects().Length)
            Wizard(dlg, "_finishButton").PerformClick()
        End Using
        ' The block is turned a quarter: 8 along x, 10 along y; no labels.
        Assert.Equal({"0,0-10,5", "10,0-18,10"}, Boxes(doc.Objects().Skip(2)))
    End Sub

    <Fact>
    Public Sub RemapWithNoPartPickedKeepsNextOffAndNoPartCurrent()
        OpenDrawing("polyline 0,0,0 10,0,0 name=open")
        Using dlg As RemapDlg = Shown(New RemapDlg())
            Click(dlg, "BrowseButton", "")
            Assert.Equal("Number of parts= 0", dlg.InfoLabel.Text)
            Assert.False(Wizard(dlg, "_nextButton").Enabled)
            dlg.EnableRemapCheckBox.Checked = True
            Assert.Equal(-1, Member(Of Integer)(dlg, "_currentIndex"))
        End Using
    End Sub

    <Fact>
    Public Sub TabsByCurvesCutsAGapOnEachSideWhereTheCrossingCurveMeetsTheOutline()
        Dim doc As MRhinoDoc = OpenDrawing("polyline 0,0,0 40,0,0 40,20,0 0,20,0 0,0,0 name=outline",
                                           "polyline 20,-10,0 20,30,0 name=cross")
        Using dlg As RhinoNestTabsByCurvesDlg = Shown(New RhinoNestTabsByCurvesDlg())
            Click(dlg, "PickFirstButton", "outline")
            Click(dlg, "PickSecondButton", "cross")
            ' The preview hides the sources and hands the conduit the two outline pieces and the two tabs.
            Member(Of Button)(dlg, "PreviewButton").PerformClick()
            Assert.True(Named("outline").IsHidden() AndAlso Named("cross").IsHidden())
            Dim conduit As DisplayConduitTabsByCurves = Member(Of DisplayConduitTabsByCurves)(dlg, "dspcd")
            Assert.Equal(2, Member(Of MRhinoCurveObject())(conduit, "m_trimmed").Length)
            Assert.Equal(2, Member(Of MRhinoCurveObject())(conduit, "m_tabs").Length)
            Member(Of Button)(dlg, "OkButton").PerformClick()
        End Using
        ' A gap of diameter 5 at x = 20 in the bottom and the top edge; the sources are deleted.
        Assert.Equal({"0,0-17.5,20", "17.5,0-22.5,0", "17.5,20-22.5,20", "22.5,0-40,20"}, Boxes(doc.Objects()))
    End Sub

    <Fact>
    Public Sub TabsByCurvesKeepsTheSourcesAndDropsTheTabsWhenTheirBoxesAreCleared()
        Dim doc As MRhinoDoc = OpenDrawing("polyline 0,0,0 40,0,0 40,20,0 0,20,0 0,0,0 name=outline",
                                           "polyline 10,-10,0 10,10,0 name=cross")
        Using dlg As RhinoNestTabsByCurvesDlg = Shown(New RhinoNestTabsByCurvesDlg())
            Member(Of CheckBox)(dlg, "TabsCheckBox").Checked = False
            Member(Of CheckBox)(dlg, "DeleteSourcesCheckBox").Checked = False
            Member(Of NumericUpDown)(dlg, "OffsetNumeric").Value = 4
            Click(dlg, "PickFirstButton", "outline")
            Click(dlg, "PickSecondButton", "cross")
            Member(Of Button)(dlg, "OkButton").PerformClick()
        End Using
        ' The cross meets the bottom edge only: one gap of 4, the tab thrown away, both sources shown.
        Assert.Equal({"0,0-40,20", "0,0-40,20", "10,-10-10,10"}, Boxes(doc.Objects()))
        Assert.True(doc.Objects().All(Function(o) o.IsVisible()))
        Dim piece As IOnCurve = CType(doc.Objects().First(Function(o) o.Attributes().m_name = "").Geometry(), IOnCurve)
        Assert.False(piece.IsClosed())
        Assert.Equal({"8,0,0", "12,0,0"}, {piece.PointAtStart(), piece.PointAtEnd()}.OrderBy(Function(p) p.x).Select(Function(p) p.ToString()))
    End Sub

    Private Shared ReadOnly Sheets() As String = {
        "polyline 0,0,0 100,0,0 100,50,0 0,50,0 0,0,0 name=sheet1 21496=1",
        "polyline 5.5,5,0 25,5,0 25,15,0 5.5,15,0 5.5,5,0 name=partA 877=1",
        "polyline 30.5,5,0 50,5,0 50,25,0 30.5,25,0 30.5,5,0 name=partB 877=1",
        "polyline 120,0,0 220,0,0 220,50,0 120,50,0 120,0,0 name=sheet2 21496=2",
        "polyline 125,5,0 145,5,0 145,15,0 125,15,0 125,5,0 name=partC 877=2",
        "polyline 300,0,0 310,0,0 310,10,0 300,10,0 300,0,0 name=loose"}

    <Fact>
    Public Sub SelectBySheetListsTheNestedSheetsAndSelectsTheirPartsAndScrap()
        OpenDrawing(Sheets)
        Using dlg As SelectBySheetDlg = Shown(New SelectBySheetDlg())
            Dim list As CheckedListBox = Member(Of CheckedListBox)(dlg, "CheckedListBox1")
            Assert.Equal({"Full Sheet 1", "Full Sheet 2"}, list.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
            list.SetItemChecked(1, True)
            list.SelectedIndex = 1
            Assert.Equal({"partC", "sheet2"}, SelectedNames())
            dlg.CheckBox2.Checked = False
            Assert.Equal({"partC"}, SelectedNames())
            Member(Of Button)(dlg, "Button5").PerformClick()
            Assert.Equal({"partA", "partB"}, SelectedNames())
            Member(Of Button)(dlg, "Button4").PerformClick()
            Assert.Empty(SelectedNames())
        End Using
    End Sub

    <Fact>
    Public Sub SelectBySheetPrintsAWindowAroundTheSheetsPartsThroughTheHostsPrintCommand()
        OpenDrawing(Sheets)
        Using dlg As SelectBySheetDlg = Shown(New SelectBySheetDlg())
            Member(Of CheckedListBox)(dlg, "CheckedListBox1").SetItemChecked(0, True)
            Dim printDialog As String = Nothing
            Dim timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                           If f.Modal AndAlso f.Visible AndAlso f.GetType().Name = "DialogForm" Then
                                               timer.Stop()
                                               printDialog = f.Text
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            TakeOutput()
            ' The button the dialog labels Print.
            dlg.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Print").PerformClick()
            Assert.Equal("Print", printDialog)
            ' One unit around both parts of sheet 1.
            Assert.Contains("Print area 4.5,4,0 .. 51,26,0", TakeOutput())
            Assert.Equal({"partA", "partB"}, SelectedNames())
        End Using
    End Sub
End Class
