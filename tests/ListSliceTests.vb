Imports CurveTools
Imports DevComponents.DotNetBar
Imports RhinoNest
Imports RhinoNestTools
Imports RMA.OpenNURBS
Imports RMA.Rhino

''' <summary>
''' The list dialog (RhinoNestList) and the slice dialog (Slice). Both commands stop at the refused
''' licence; behind the check each dialog is made and shown as its command does, on a drawing in the
''' host's document, and driven through its pages and buttons.
''' </summary>
<Collection("Forms")>
Public Class ListSliceTests

    Private Shared Sub Press(wizard As Wizard, button As String)
        Dim b As Button = Member(Of Button)(wizard, button)
        Assert.True(b.Enabled, button & " is disabled")
        b.PerformClick()
    End Sub

    Private Shared Function Items(dlg As ListDlg) As List(Of ListDlg.ListObject)
        Return Member(Of List(Of ListDlg.ListObject))(dlg, "_listObjects")
    End Function

    ''' <summary>Shows the list dialog on the drawing, picks every object and goes on to the second page.</summary>
    Private Shared Function OpenList(ParamArray lines() As String) As ListDlg
        OpenDrawing(lines)
        Dim dlg As New ListDlg()
        dlg.Show(RhUtil.RhinoApp().MainWnd())
        Host.Feed("all")
        dlg.SelectButton.PerformClick()
        Assert.True(dlg.Visible)
        Press(dlg.WizardControl, "_nextButton")
        Assert.Same(dlg.ResultPage, dlg.WizardControl.SelectedPage)
        Return dlg
    End Function

    Private Shared Function Objects(kind As IOn.object_type) As MRhinoObject()
        Return Host.Document.Objects().Where(Function(o) o.ObjectType() = kind).ToArray()
    End Function

    <Fact>
    Public Sub ListFinishGroupsEachPartWithItsNumberAtItsCentre()
        Dim dlg As ListDlg = OpenList(
            "polyline 0,0,0 40,0,0 40,20,0 0,20,0 0,0,0 name=Plate",
            "polyline 60,0,0 90,0,0 90,30,0 60,0,0 name=Wedge",
            "polyline 110,0,0 130,0,0 130,10,0 110,10,0 110,0,0",
            "polyline 200,0,0 210,0,0 name=Open",
            "polyline 0,50,0 50,50,0 50,80,0 0,80,0 0,50,0 name=Frame group=Door",
            "polyline 10,60,0 40,60,0 40,70,0 10,70,0 10,60,0 name=Window group=Door")
        Try
            dlg.EnableCheckBox.Checked = True
            Press(dlg.WizardControl, "_finishButton")
            Assert.True(dlg.IsDisposed)
        Finally
            dlg.Dispose()
        End Try
        Dim doc As MRhinoDoc = Host.Document
        Dim dots() As MRhinoObject = Objects(IOn.object_type.textdot_object)
        ' One number a part (the open curve is none, the group is one), at the part's centroid.
        Assert.Equal({"1", "2", "3", "4"}, dots.Select(Function(d) CType(d.Geometry(), OnTextDot).TextString()))
        Assert.Equal({"20,10,0", "80,10,0", "120,5,0", "25,65,0"}, dots.Select(Function(d) CType(d.Geometry(), OnTextDot).Point().ToString()))
        Dim groupOf As Func(Of String, Integer) = Function(name) Named(name).Attributes().TopGroup()
        For Each pair In {({"Plate"}, 0), ({"Wedge"}, 1), ({"Frame", "Window"}, 3)}
            For Each name As String In pair.Item1
                Assert.Equal(dots(pair.Item2).Attributes().TopGroup(), groupOf(name))
                Assert.Equal(1, Named(name).Attributes().GroupCount())
            Next
        Next
        Assert.Equal(-1, groupOf("Open"))
    End Sub

    <Fact>
    Public Sub ListLabelTextAndKindFollowTheRadios()
        Dim dlg As ListDlg = OpenList(
            "polyline 0,0,0 40,0,0 40,20,0 0,20,0 0,0,0 name=Plate layer=Parts",
            "polyline 60,0,0 90,0,0 90,30,0 60,0,0 layer=Trim",
            "polyline 0,50,0 50,50,0 50,80,0 0,80,0 0,50,0 name=Frame group=Door")
        Try
            Dim tags As Func(Of String()) = Function() Items(dlg).Select(Function(i) i.descriptionTag).ToArray()
            Assert.Equal({"1", "2", "3"}, tags())
            dlg.SortRadio.Checked = True
            Assert.Equal({"Plate", IXVANORTools.IXVANORLanguage.Curr.ch0203, "Door"}, tags())
            dlg.GroupRadio.Checked = True
            Assert.Equal({"Parts", "Trim", "Default"}, tags())
            dlg.CustomAngleCheckBox.Checked = True
            dlg.CustomAngleBox.Text = "P-"
            dlg.PrimaryButton.PerformClick()
            Assert.Equal({"P-Parts", "P-Trim", "P-Default"}, tags())

            ' Dots by default; the text radio gives annotations, the curves radio text curves, on each part's plane.
            Assert.All(Items(dlg), Sub(i) Assert.Equal(i.descriptionTag, i.dotOriginal.TextString()))
            dlg.SelectedRadio.Checked = True
            Assert.All(Items(dlg), Sub(i)
                                       Assert.Null(i.dotOriginal)
                                       Assert.Equal(i.descriptionTag, i.anotOriginal.String())
                                       Assert.Equal(i.pla.origin.ToString(), i.anotOriginal.Plane().origin.ToString())
                                   End Sub)
            dlg.AllRadio.Checked = True
            Assert.All(Items(dlg), Sub(i)
                                       Assert.Null(i.anotOriginal)
                                       Assert.NotEmpty(i.textCurveOriginal)
                                       Assert.All(i.textCurveOriginal, Sub(c) Assert.True(c.IsInPlane(i.pla, 0.000001)))
                                   End Sub)
        Finally
            dlg.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ListOneByOneMovesThroughThePartsAndEditsTheCurrentOne()
        Dim dlg As ListDlg = OpenList(
            "polyline 0,0,0 40,0,0 40,20,0 0,20,0 0,0,0 name=Plate",
            "box 100,0,0 120,10,5 name=Lid")
        Try
            Dim index As Func(Of Integer) = Function() Member(Of Integer)(dlg, "_currentIndex")
            dlg.ApplyCheckBox.Checked = True
            Assert.True(dlg.ContentPanel.Visible)
            Assert.Equal(0, index())
            Assert.False(dlg.NextButton.Visible)
            dlg.RemoveButton.PerformClick()
            Assert.Equal(1, index())
            dlg.EditButton.PerformClick()
            Assert.Equal(0, index())
            dlg.AddButton.PerformClick()
            Assert.Equal(1, index())
            ' The box's label starts on its largest face (the bottom, facing down).
            Dim lid As Func(Of ListDlg.ListObject) = Function() Items(dlg)(1)
            Assert.Equal("110,5,0", lid().pla.origin.ToString())
            Assert.Equal("0,0,-1", lid().pla.zaxis.ToString())
            ' Pick face: the top face, at the point given.
            Assert.True(dlg.NextButton.Visible)
            Host.Feed("104,2,7")
            dlg.NextButton.PerformClick()
            Assert.Equal("104,2,5", lid().pla.origin.ToString())
            Assert.Equal("0,0,1", lid().pla.zaxis.ToString())
            ' Origin: a point taken onto the label's plane.
            Host.Feed("112,8,9")
            dlg.BackButton.PerformClick()
            Assert.Equal("112,8,5", lid().dotOriginal.Point().ToString())
            dlg.SaveButton.PerformClick()
            dlg.SaveButton.PerformClick()
            dlg.TestButton.PerformClick()
            dlg.ResetButton.PerformClick()
            Assert.Equal(2.0, lid().textHeight)
            Assert.Equal(15.0, lid().textAngle)
            dlg.MoveDownButton.PerformClick()
            Assert.Equal("0,0,-1", lid().pla.zaxis.ToString())
            ' The first part kept its own height and angle.
            Assert.Equal(1.0, Items(dlg)(0).textHeight)
            Assert.Equal(0.0, Items(dlg)(0).textAngle)
        Finally
            dlg.Close()
        End Try
    End Sub

    ''' <summary>Shows the slice dialog, picks the object and slices it with the given step and tolerance.</summary>
    Private Shared Function Slice(steps As Decimal, tolerance As Decimal, ParamArray lines() As String) As SliceDlg
        OpenDrawing(lines)
        Dim dlg As New SliceDlg()
        dlg.Show(RhUtil.RhinoApp().MainWnd())
        Assert.False(Member(Of Button)(dlg.MainWizard, "_nextButton").Enabled)
        Host.Feed("all")
        dlg.BrowseButton.PerformClick()
        dlg.MeshToleranceBox.Value = tolerance
        Press(dlg.MainWizard, "_nextButton")
        Assert.False(Member(Of Button)(dlg.MainWizard, "_nextButton").Enabled)
        dlg.CountInputOne.Value = steps
        dlg.ActionButton.PerformClick()
        Assert.True(PumpUntil(Function() dlg.ConfirmPage.NextButtonEnabled = eWizardButtonState.True AndAlso Not Member(Of Threading.Thread)(dlg, "_workerThread").IsAlive))
        Return dlg
    End Function

    <Fact>
    Public Sub SliceFinishLaysTheSlicesOutFlatInARowWithTheirTagsInGroupsOnTheirLayer()
        Dim dlg As SliceDlg = Slice(1D, 0.01D, "mesh 0,0,0 20,10,10 name=Block")
        Try
            Press(dlg.MainWizard, "_nextButton")
            Press(dlg.MainWizard, "_nextButton")
            Assert.Same(dlg.FourthPage, dlg.MainWizard.SelectedPage)
            dlg.LayerCheckBox.Checked = True
            Press(dlg.MainWizard, "_finishButton")
            Assert.True(dlg.IsDisposed)
        Finally
            dlg.Dispose()
        End Try
        Dim doc As MRhinoDoc = Host.Document
        Dim curves() As MRhinoObject = Objects(IOn.object_type.curve_object)
        Dim dots() As MRhinoObject = Objects(IOn.object_type.textdot_object)
        Assert.Equal(20, curves.Length)
        Assert.Equal(20, dots.Length)
        ' Each slice: its profile where it was cut (from 0.011, one step apart) and a copy laid flat,
        ' side by side from the origin; each with its tag, in a group of its own.
        Dim flat() As MRhinoObject = curves.Where(Function(c) Math.Abs(c.BoundingBox().m_max.z) < 0.000001).ToArray()
        Assert.Equal(Enumerable.Range(0, 10).Select(Function(k) String.Format("{0},0,0 .. {1},10,0", 20 * k, 20 * k + 20)), flat.Select(Function(c) c.BoundingBox().ToString()))
        Assert.Equal(Enumerable.Range(0, 10).Select(Function(k) (0.011 + k).ToString("0.###", Globalization.CultureInfo.InvariantCulture)),
                     curves.Except(flat).Select(Function(c) c.BoundingBox().m_min.z.ToString("0.###", Globalization.CultureInfo.InvariantCulture)))
        For Each c As MRhinoObject In curves
            Dim tag As MRhinoObject = dots.Single(Function(d) d.Attributes().TopGroup() = c.Attributes().TopGroup())
            Assert.Equal(c.BoundingBox().Center().ToString(), CType(tag.Geometry(), OnTextDot).Point().ToString())
            Assert.Equal(StringResources2.GetString(38436), CType(tag.Geometry(), OnTextDot).TextString())
        Next
        Dim layer As Integer = doc.m_layer_table.FindLayer(StringResources2.GetString(38457))
        Assert.All(curves.Concat(dots), Sub(o) Assert.Equal(layer, o.Attributes().m_layer_index))
        Assert.True(Named("Block").IsVisible())
    End Sub

    <Fact>
    Public Sub SlicePlanesStayInsideTheBoundsAndInnerLoopsBecomeTheProfilesHoles()
        Dim dlg As SliceDlg = Slice(3D, 0.5D, "mesh 0,0,0 10,10,10 name=outer", "mesh 3,3,0 7,7,10 name=inner")
        Try
            ' From 1.1 x tolerance above the bottom, one step apart, up to the top less the same.
            Dim slices As Func(Of List(Of SliceDlg.slicedObject)) = Function() Member(Of List(Of SliceDlg.slicedObject))(dlg, "_slicedObjects")
            Assert.Equal({0.55, 3.55, 6.55}, slices().Select(Function(s) Math.Round(s.CurveBase.BoundingBox().m_min.z, 9)))
            Assert.All(slices(), Sub(s) Assert.Null(s.CurvesInternal))
            ' A tube (both boxes in one mesh): the inner loop lies inside the outer one and goes with it as its hole.
            Dim tube As New OnMesh(CType(Named("outer").Geometry(), OnMesh))
            tube.Append(CType(Named("inner").Geometry(), OnMesh))
            GetType(SliceDlg).GetField("_combinedMesh", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(dlg, tube)
            dlg.CapWithBrepCheck.Checked = True
            dlg.ActionButton.PerformClick()
            Assert.True(PumpUntil(Function() dlg.ConfirmPage.NextButtonEnabled = eWizardButtonState.True AndAlso Not Member(Of Threading.Thread)(dlg, "_workerThread").IsAlive))
            Assert.Equal(3, slices().Count)
            Assert.All(slices(), Sub(s)
                                     Dim z As Double = s.CurveBase.BoundingBox().m_min.z
                                     Assert.Equal(String.Format("0,0,{0} .. 10,10,{0}", z), s.CurveBase.BoundingBox().ToString())
                                     Assert.Equal(String.Format("3,3,{0} .. 7,7,{0}", z), s.CurvesInternal.Single().BoundingBox().ToString())
                                     ' The solid: the outer profile one step up, capped.
                                     Assert.Equal(String.Format("0,0,{0} .. 10,10,{1}", z, z + 3), s.brep.BoundingBox().ToString())
                                     Assert.Equal(6, s.brep.FaceCount())
                                 End Sub)
        Finally
            dlg.Close()
        End Try
    End Sub
End Class
