Imports Grasshopper.Kernel
Imports GH_IO.Serialization
Imports Rhino.Geometry
Imports RhinoNestGrasshopper

''' <summary>
''' Part 001: the components run as a caller joins them on the canvas: inputs set on their
''' parameters, a solution, the outputs read back. The licence stays refused.
''' </summary>
<Collection("Forms")>
Public Class GrasshopperTests

    ''' <summary>Sets each input (a list for list inputs), solves, and returns the component.</summary>
    Private Shared Function Solve(Of T As GH_Component)(component As T, ParamArray inputs As Object()) As T
        For i As Integer = 0 To inputs.Length - 1
            Dim param As IGH_Param = component.Params.Input(i)
            If param.Access = GH_ParamAccess.list Then
                param.SetPersistentDataList(DirectCast(inputs(i), IEnumerable))
            Else
                param.SetPersistentData(inputs(i))
            End If
        Next
        component.ExpireSolution(True)
        Return component
    End Function

    Private Shared Function Output(Of T)(component As GH_Component, index As Integer) As List(Of T)
        Return component.Params.Output(index).VolatileData.AllData(True).Select(Function(goo) DirectCast(goo.ScriptVariable(), T)).ToList()
    End Function

    Private Shared Function Square(size As Double, z As Double) As PolylineCurve
        Return New PolylineCurve({New Point3d(0, 0, z), New Point3d(size, 0, z), New Point3d(size, size, z), New Point3d(0, size, z), New Point3d(0, 0, z)})
    End Function

    <Fact>
    Public Sub SheetFromTwoPointsLiesOnTheGroundBetweenThem()
        Dim sheet As Control_Sheet2Points = Solve(New Control_Sheet2Points(), New Point3d(1200, 600, 3), New Point3d(0, 0, 5))
        Dim box As Box = Output(Of Box)(sheet, 0).Single()
        Assert.Equal(New Point3d(0, 0, 0), box.BoundingBox.Min)
        Assert.Equal(New Point3d(1200, 600, 0), box.BoundingBox.Max)
    End Sub

    <Fact>
    Public Sub SheetBySizeStartsAtTheOriginAndRefusesNonPositiveSizes()
        Dim sheet As Control_SheetBySize = Solve(New Control_SheetBySize(), 1200.0, 600.0)
        Dim box As Box = Output(Of Box)(sheet, 0).Single()
        Assert.Equal(New Point3d(0, 0, 0), box.BoundingBox.Min)
        Assert.Equal(New Point3d(1200, 600, 0), box.BoundingBox.Max)

        Assert.Empty(Output(Of Box)(Solve(New Control_SheetBySize(), 0.0, 600.0), 0))
        Assert.Empty(Output(Of Box)(Solve(New Control_SheetBySize(), 1200.0, -5.0), 0))
    End Sub

    <Fact>
    Public Sub SheetByCurveIsTheCurvesBoundingBox()
        Dim curve As New PolylineCurve({New Point3d(-50, -20, 0), New Point3d(50, -20, 0), New Point3d(0, 40, 0), New Point3d(-50, -20, 0)})
        Dim box As Box = Output(Of Box)(Solve(New RhinoNestComponent_SheetByCurve(), curve), 0).Single()
        Assert.Equal(New Point3d(-50, -20, 0), box.BoundingBox.Min)
        Assert.Equal(New Point3d(50, 40, 0), box.BoundingBox.Max)
    End Sub

    <Fact>
    Public Sub DouglasPeuckerDropsPointsWithinToleranceAndLaysTheResultFlat()
        Dim bent As New PolylineCurve({New Point3d(0, 0, 5), New Point3d(1, 0.001, 5), New Point3d(2, 0, 5), New Point3d(2, 1, 5)})
        Dim reduction As RhinoNestComponent_DouglasPeuckerReduction = Solve(New RhinoNestComponent_DouglasPeuckerReduction(), {bent}, 0.01)
        Dim result As Curve = Output(Of Curve)(reduction, 0).Single()
        Dim polyline As Polyline = Nothing
        Assert.True(result.TryGetPolyline(polyline))
        Assert.Equal({New Point3d(0, 0, 0), New Point3d(2, 0, 0), New Point3d(2, 1, 0)}, polyline.ToArray())
    End Sub

    <Fact>
    Public Sub RhinoNestObjectTagsCurvesBrepsAndMeshesUnderTheNestingKeys()
        Dim box As New BoundingBox(0, 0, 0, 10, 20, 5)
        Dim items As GeometryBase() = {Square(10, 0), Brep.CreateFromBox(box), Mesh.CreateFromBox(box, 1, 1, 1)}
        Dim tagger As Control_RhinoNestObject = Solve(New Control_RhinoNestObject(), items, 3, 10, 20, 30)

        Dim tagged As List(Of GeometryBase) = Output(Of GeometryBase)(tagger, 0)
        Assert.Equal({Rhino.DocObjects.ObjectType.Curve, Rhino.DocObjects.ObjectType.Brep, Rhino.DocObjects.ObjectType.Mesh}, tagged.Select(Function(g) g.ObjectType).ToArray())
        ' RhinoNestComponent_Simple reads copies, orientation, priority and criterion under the
        ' hidden strings 2922, 2941, 2964 and 2987: the sheet order and the R, G, B values go there.
        For Each item As GeometryBase In tagged
            Assert.Equal("3", item.GetUserString("2922"))
            Assert.Equal("10", item.GetUserString("2941"))
            Assert.Equal("20", item.GetUserString("2964"))
            Assert.Equal("30", item.GetUserString("2987"))
        Next
    End Sub

    <Fact>
    Public Sub NestingParametersKeepTheirChoiceThroughGhIo()
        Dim criterion As New Control_NestingCriterion()
        criterion.ChangeValue(-1)
        Dim criterionChunk As New GH_LooseChunk("Criterion")
        Assert.True(criterion.Write(criterionChunk))
        Dim criterionBack As New Control_NestingCriterion()
        Assert.True(criterionBack.Read(criterionChunk))
        Assert.Equal(14, criterionBack.m_value)
        criterionBack.ExpireSolution(True)
        Assert.Equal(14, criterionBack.VolatileData.AllData(True).Cast(Of Grasshopper.Kernel.Types.GH_Integer)().Single().Value)

        Dim freedom As New Control_NestingFreedom()
        freedom.ChangeValue(-1)
        Dim freedomChunk As New GH_LooseChunk("Freedom")
        freedom.Write(freedomChunk)
        Dim freedomBack As New Control_NestingFreedom()
        freedomBack.Read(freedomChunk)
        Assert.Equal(8, freedomBack.m_value)

        Dim direction As New Control_ObjectCriterion()
        direction.ChangeValue(1)
        direction.ChangeValue(1)
        Dim directionChunk As New GH_LooseChunk("Direction")
        direction.Write(directionChunk)
        Dim directionBack As New Control_ObjectCriterion()
        directionBack.Read(directionChunk)
        Assert.Equal(2, directionBack.m_value)

        ' A chunk without the selection resets it to the first entry.
        directionBack.Read(New GH_LooseChunk("Empty"))
        Assert.Equal(0, directionBack.m_value)
    End Sub

    Private Shared Sub AssertNoOutput(component As GH_Component)
        For Each p As IGH_Param In component.Params.Output
            Assert.Equal(0, p.VolatileDataCount)
        Next
    End Sub

    <Fact>
    Public Sub GatedComponentsReturnWithoutOutputUnderTheRefusedLicence()
        Dim curves As New List(Of Curve) From {Square(10, 0)}
        Dim solid As Brep = Brep.CreateFromBox(New BoundingBox(0, 0, 0, 100, 50, 30))
        Dim gated As GH_Component() = {
            Solve(New Control_Text(), curves, 5.0, "Info"),
            Solve(New Control_TextByPlane(), {Plane.WorldXY}, 5.0, "Info"),
            Solve(New Control_List(), curves, 1.0, "P", "x"),
            Solve(New RhinoNestComponent_CheckCurves(), curves),
            Solve(New Control_OffsetInOut(), curves, 1.0, 2.0),
            Solve(New Control_Remap(), curves),
            Solve(New Control_Slice3D(), {solid}, 10.0, Plane.WorldXY),
            Solve(New RhinoNestComponent_Report(), {"1;2;100;0;2"}, New Box(New BoundingBox(0, 0, 0, 100, 50, 0)))}
        For Each component As GH_Component In gated
            AssertNoOutput(component)
            Assert.Equal(GH_RuntimeMessageLevel.Blank, component.RuntimeMessageLevel)
        Next

        Dim license As RhinoNestComponent_License = Solve(New RhinoNestComponent_License())
        Assert.Equal({"License NOT Valid."}, Output(Of String)(license, 0))
    End Sub

    ''' <summary>Double-clicks the component as the canvas does, closes the message it shows and returns its caption.</summary>
    Private Shared Function DoubleClick(component As GH_Component) As String
        Dim caption As String = Nothing
        WhenShown(Of Form)(Sub(box)
                               caption = box.Text
                               box.Close()
                           End Sub)
        Using canvas As New Grasshopper.GUI.Canvas.GH_Canvas()
            component.Attributes.RespondToMouseDoubleClick(canvas, New Grasshopper.GUI.GH_CanvasMouseEvent(MouseButtons.Left, PointF.Empty))
        End Using
        Return caption
    End Function

    <Fact>
    Public Sub NestingComponentsWaitForTheDoubleClickAndThenStopAtTheLicence()
        Dim parts As GeometryBase() = {Square(10, 0)}
        Dim frame As New Box(New BoundingBox(0, 0, 0, 100, 50, 0))

        Dim simple As RhinoNestComponent_Simple = Solve(New RhinoNestComponent_Simple(), parts, 100.0, 50.0, frame, 10, 0, 7, 0.05, 1.0)
        AssertNoOutput(simple)
        Assert.Equal({"2603"}, simple.RuntimeMessages(GH_RuntimeMessageLevel.Warning))
        Assert.Equal("399", DoubleClick(simple))
        AssertNoOutput(simple)
        Assert.Empty(simple.RuntimeMessages(GH_RuntimeMessageLevel.Warning))

        Dim simple2 As RhinoNestComponent_Simple2 = Solve(New RhinoNestComponent_Simple2(), parts, 100.0, 50.0, frame, 10, 0, 0, 7, 0.05, 1.0)
        AssertNoOutput(simple2)
        Assert.Equal({"ERROR: no valid license found. Please load the RhinoNest package."}, simple2.RuntimeMessages(GH_RuntimeMessageLevel.Error))
        Assert.Equal("Platinenteil", DoubleClick(simple2))
        AssertNoOutput(simple2)
        Assert.Empty(simple2.RuntimeMessages(GH_RuntimeMessageLevel.Error))
    End Sub
End Class
