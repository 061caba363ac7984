Imports Grasshopper.Kernel
Imports GH_IO.Serialization
Imports Rhino.Geometry
Imports RhinoNestGrasshopper

''' <summary>
''' Part 001: the components run from the host's Grasshopper command (inputs answered, the
''' outputs printed and added to the document), the gated ones and the GH_IO round trip also as a
''' caller joins them on the canvas. The licence stays refused.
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

    ''' <summary>
    ''' Opens the drawing in a host, runs its Grasshopper command with the answers ("{0}", "{1}" ...
    ''' stand for the drawing's object ids), then List; returns what it printed.
    ''' </summary>
    Private Shared Function RunInHost(drawing As String, ParamArray answers As String()) As String
        OpenDrawing(drawing.Split(ChrW(10)))
        Dim ids As Object() = Host.Document.Objects().Select(Function(o) CObj(o.Attributes().m_uuid.ToString())).ToArray()
        Return Run("Grasshopper", answers.Select(Function(a) String.Format(a, ids)).ToArray()) & Run("List")
    End Function

    <Fact>
    Public Sub SheetBoxesFromTwoPointsASizeAndACurveComeOutAndGoInAsRectangles()
        For Each printed As String In {RunInHost("", "Control_Sheet2Points", "1200,600,3", "0,0,5", ""), RunInHost("", "Control_SheetBySize", "1200", "600", "")}
            Assert.Contains("Box 0,0,0 - 1200,600,0  added", printed)
            Assert.Contains("closed polyline  layer=Default  box=0,0,0 .. 1200,600,0", printed)
        Next
        ' Non-positive sizes give no sheet.
        Assert.Contains("(Box): 0 item(s)", RunInHost("", "Control_SheetBySize", "0", "600", ""))

        Assert.Contains("Box -50,-20,0 - 50,40,0  added", RunInHost("polyline -50,-20,0 50,-20,0 0,40,0 -50,-20,0", "RhinoNestComponent_SheetByCurve", "{0}", ""))
    End Sub

    <Fact>
    Public Sub DouglasPeuckerDropsPointsWithinToleranceAndLaysTheResultFlat()
        Dim printed As String = RunInHost("polyline 0,0,5 1,0.001,5 2,0,5 2,1,5", "RhinoNestComponent_DouglasPeuckerReduction", "all", "0.01", "")
        Assert.Contains("Open polyline of 3 points: 0,0,0 2,0,0 2,1,0  added", printed)
        Assert.Contains("polyline  layer=Default  box=0,0,0 .. 2,1,0", printed)
    End Sub

    <Fact>
    Public Sub RhinoNestObjectTagsCurvesBrepsAndMeshesUnderTheNestingKeys()
        Dim drawing As String = String.Join(vbLf, "polyline 0,0,0 10,0,0 10,10,0 0,10,0 0,0,0", "box 0,0,0 10,20,5", "mesh 0,0,0 10,20,5")
        Dim printed As String = RunInHost(drawing, "Control_RhinoNestObject", "all", "3", "10", "20", "30", "")
        ' RhinoNestComponent_Simple reads copies, orientation, priority and criterion under the
        ' hidden strings 2922, 2941, 2964 and 2987: the sheet order and the R, G, B values go there.
        Const tags As String = "2922=3  2941=10  2964=20  2987=30"
        Assert.Contains("Closed polyline of 5 points: 0,0,0 10,0,0 10,10,0 0,10,0 0,0,0  " & tags, printed)
        Assert.Contains("Closed brep of 6 faces, 0,0,0 - 10,20,5  " & tags, printed)
        Assert.Contains("Mesh of 8 vertices and 12 faces, 0,0,0 - 10,20,5  " & tags, printed)
        ' The tagged copies go into the document with the tags on their attributes.
        Assert.Contains("closed polyline  layer=Default  " & tags & "  box=0,0,0 .. 10,10,0", printed)
        Assert.Contains("brep (6 faces)  layer=Default  " & tags & "  box=0,0,0 .. 10,20,5", printed)
        Assert.Contains("mesh (12 faces)  layer=Default  " & tags & "  box=0,0,0 .. 10,20,5", printed)
    End Sub

    <Fact>
    Public Sub NestingParametersKeepTheirChoiceThroughGhIo()
        ' The entry clicked in its menu in the host is what it puts out.
        Assert.Contains("(Integer): 1 item(s)" & vbLf & "  14" & vbLf, RunInHost("", "Control_NestingCriterion", "15", ""))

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

    <Fact>
    Public Sub NestingComponentsWaitForTheDoubleClickAndThenStopAtTheLicence()
        Dim drawing As String = "polyline 0,0,0 10,0,0 10,10,0 0,10,0 0,0,0" & vbLf & "polyline 0,0,0 100,0,0 100,50,0 0,50,0 0,0,0"
        For Each nesting As Tuple(Of String, Integer, String, String) In {
                Tuple.Create("RhinoNestComponent_Simple", 9, "Warning: 2603", "399"),
                Tuple.Create("RhinoNestComponent_Simple2", 10, "Error: ERROR: no valid license found. Please load the RhinoNest package.", "Platinenteil")}
            ' The parts, the sheet's width and height, the frame, the other inputs as they are.
            Dim answers As New List(Of String) From {nesting.Item1, "{0}", "100", "50", "{1}"}
            answers.AddRange(Enumerable.Repeat("", nesting.Item2 - 4))

            Dim printed As String = RunInHost(drawing, answers.Concat({""}).ToArray())
            Assert.Contains(nesting.Item3, printed)
            Assert.DoesNotMatch("\): [1-9]\d* item", printed)

            ' The double-click passes the first gate; the licence's message box stops it.
            Dim caption As String = Nothing
            WhenShown(Of Form)(Sub(box)
                                   caption = box.Text
                                   box.Close()
                               End Sub)
            printed = RunInHost(drawing, answers.Concat({"DoubleClick"}).ToArray())
            Assert.Equal(nesting.Item4, caption)
            Assert.DoesNotContain(nesting.Item3, printed)
            Assert.DoesNotMatch("\): [1-9]\d* item", printed)
        Next
    End Sub
End Class
