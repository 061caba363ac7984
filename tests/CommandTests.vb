Imports System.IO
Imports System.Reflection
Imports CurveTools
Imports RhinoNest
Imports RhinoNestTools
Imports RMA.OpenNURBS
Imports RMA.Rhino

''' <summary>
''' Part 002's commands in the host stand-in. The gated ones stop at the refused licence; behind the
''' check their own helpers run on the drawings' objects as the commands call them.
''' </summary>
<Collection("Forms")>
Public Class CommandTests

    Private ReadOnly m_folder As String = Path.Combine(Path.GetTempPath(), "commandtests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(m_folder)
        ' The plug-in's load hook has run (it sets the settings the commands read).
        Assert.NotNull(Host)
    End Sub

    ''' <summary>Calls a command's private helper; ByRef arguments come back in args.</summary>
    Private Shared Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    ''' <summary>Answers the next folder browser: picks the folder, or cancels when it is Nothing.</summary>
    Private Shared Sub AnswerFolderBrowser(folder As String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If Not open.Visible OrElse open.GetType().Name <> "DialogForm" Then Continue For
                                       timer.Stop()
                                       Dim browser As FolderBrowserDialog = Member(Of FolderBrowserDialog)(open, "owner")
                                       If folder IsNot Nothing Then browser.SelectedPath = folder
                                       Member(Of Button)(browser, If(folder Is Nothing, "cancelButton", "okButton")).PerformClick()
                                       Return
                                   Next
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub GatedCommandsShowTheActivationDialogAndFailLeavingTheDocumentAsItWas()
        OpenDrawing("polyline 0,0,0 10,0,0 10,10,0 0,0,0 name=p layer=Parts group=G RhinoNest=1 sl=1",
             "polyline 20,0,0 30,0,0 30,10,0 20,0,0 name=q group=G p=1")
        Dim before As List(Of String) = Host.ListText()
        Dim gated As String() = {"RhinoNestHPGLExport", "UnifyGroups", "RhinoNestImportByFile", "RhinoNestImportByFolder", "OffsetCurve",
                                 "RhinoNestListByObjectName", "RhinoNestNameObjectsByLayerName", "exp_groups", "rhinonestOrganizeNesting", "rhinonestReducePolyline",
                                 "CmdRhinoNestList", "Slice", "RhinoNestWizard", "RhinoNestRemapObj", "RhinoNestTabsByCurves", "RhinoNestSelectbySheet",
                                 "RhinoNestRaster2Vector", "RhinoNestSheetManager"}
        Dim formsBefore As Integer = Application.OpenForms.Count
        For Each name As String In gated
            Dim shown As Integer = 0
            WhenShown(Of LicenseSetupDlg)(Sub(dlg)
                                              shown += 1
                                              dlg.Close()
                                          End Sub)
            Assert.False(Host.RunCommand(name), name)
            Assert.Equal(1, shown)
        Next
        ' No dialog opened behind the refused check, and the dialog-less remap prints the word and the key instead.
        Assert.Equal(formsBefore, Application.OpenForms.Count)
        Dim output As String = Run("RhinoNestRemapObjNoDlg")
        Assert.Contains("Activation" & GlobalFunction.license.ProductKey, output)
        Assert.Contains("RhinoNestRemapObjNoDlg ended: failure", output)
        Assert.Equal(before, Host.ListText())
    End Sub

    <Fact>
    Public Sub LicenseCommandShowsTheActivationDialogAndSucceeds()
        Dim shown As Integer = 0
        WhenShown(Of LicenseSetupDlg)(Sub(dlg)
                                          shown += 1
                                          dlg.Close()
                                      End Sub)
        Assert.True(Host.RunCommand("CmdRhinoNestLicense"))
        Assert.Equal(1, shown)
    End Sub

    <Fact>
    Public Sub CheckUpdatesSwitchesTheStartupCheckOffAndTurnsItsMessagesOn()
        Assert.NotEqual(Guid.Empty, New RhinoNestCheckUpdates().CommandUUID())
        CurveGeometryHelpers.WriteSetting("CHECKUPDATES", "TRUE")
        CurveGeometryHelpers.ShowMessages = False
        Assert.True(Host.RunCommand("CheckUpdates"))
        Assert.Equal("FALSE", CurveGeometryHelpers.ReadSetting("CHECKUPDATES"))
        Assert.True(CurveGeometryHelpers.ShowMessages)
    End Sub

    <Fact>
    Public Sub SetWorkingDirectoryKeepsThePickedFolderWithABackslashAndIgnoresCancel()
        Dim key As String = StringResources2.GetString(28876)
        CurveGeometryHelpers.WriteSetting(key, "before\")
        CurveGeometryHelpers.InstallPath = "before\"
        AnswerFolderBrowser(Nothing)
        Assert.True(Host.RunCommand("SetWorkingDirectory"))
        Assert.Equal("before\", CurveGeometryHelpers.ReadSetting(key))

        AnswerFolderBrowser(m_folder)
        Assert.True(Host.RunCommand("SetWorkingDirectory"))
        Assert.Equal(m_folder & "\", CurveGeometryHelpers.ReadSetting(key))
        Assert.Equal(m_folder & "\", CurveGeometryHelpers.InstallPath)
    End Sub

    <Fact>
    Public Sub RegisterFontCopiesTheBundledFontIntoTheFontsFolderThenStopsAtGdi32()
        Dim windir As String = Path.Combine(m_folder, "win")
        Directory.CreateDirectory(Path.Combine(windir, "Fonts"))
        Dim bundled As String = CurveGeometryHelpers.DisplayName & "\IXVANOR_Font.ttf"
        File.WriteAllBytes(bundled, {1, 2, 3})
        Dim saved As String = Environment.GetEnvironmentVariable("windir")
        Environment.SetEnvironmentVariable("windir", windir)
        Try
            ' AddFontResource is a Windows gdi32 entry: the run stops there on an error.
            Assert.False(Host.RunCommand("rhinonestRegisterFont"))
            Assert.Equal({CByte(1), CByte(2), CByte(3)}, File.ReadAllBytes(windir & "\Fonts\IXVANOR_Font.ttf"))
        Finally
            Environment.SetEnvironmentVariable("windir", saved)
            File.Delete(bundled)
        End Try
    End Sub

    <Fact>
    Public Sub HpglExportSortsTaggedPartsBySheetAndLayerAndWritesEachSheet()
        Dim doc As MRhinoDoc = OpenDrawing(
            "polyline 10,0,0 12,0,0 12,2,0 10,0,0 name=p2 layer=Cut RhinoNest=2",
            "polyline 5,0,0 7,0,0 6,1,0 5,0,0 name=p1b layer=Mark RhinoNest=1",
            "polyline 0,0,0 2.5,0,0 2.5,2.51,0 0,2.51,0 0,0,0 name=p1a layer=Cut RhinoNest=1",
            "polyline 0,10,0 1,10,0 1,11,0 0,10,0 name=p4 RhinoNest=4",
            "polyline 20,0,0 30,0,0 name=untagged")
        Dim command As New RhinoNestHPGLExport()
        Dim parts As List(Of ExportItem) = Member(Of List(Of ExportItem))(command, "_Geometry")
        For Each obj As MRhinoObject In doc.Objects()
            Dim part As New ExportItem()
            If CBool(CallPrivate(command, "convertPartGeometry", obj, part)) Then parts.Add(part)
        Next
        Assert.True(CBool(CallPrivate(command, "SortArray", parts, parts)))
        Assert.Equal({"p1a", "p1b", "p2", "p4"}, parts.Select(Function(p) doc.LookupObject(p.GetObjectId()).Attributes().m_name))

        Dim args As Object() = {m_folder, "hpgl", 1, 0}
        Assert.True(CBool(CallPrivate(command, "ExportSheet", args)))
        Assert.Equal(2, args(3))
        Assert.Equal({"IN;", "PU0,0;", "SP1;",
                      "PU", "0,0;", "PD", "0,0,", "100,0,", "100,100,", "0,100,", "0,0,", "0,0;",
                      "PU", "200,0;", "PD", "200,0,", "280,0,", "240,40,", "200,0,", "200,0;"},
                     File.ReadAllLines(m_folder & "\hpgl1.hpg"))
        ' A sheet number without parts fails, leaving a file with the header only.
        args = {m_folder, "hpgl", 3, 0}
        Assert.False(CBool(CallPrivate(command, "ExportSheet", args)))
        Assert.Equal({"IN;", "PU0,0;", "SP1;"}, File.ReadAllLines(m_folder & "\hpgl3.hpg"))
    End Sub

    <Fact>
    Public Sub OffsetPutsOneCurveEachSideOfAPlanarOutlineAndMergesPieces()
        OpenDrawing("polyline 0,0,0 100,0,0 100,50,0 0,50,0 0,0,0 name=sq",
             "polyline 0,100,0 50,100,0 name=a",
             "polyline 50,100,0 50,150,0 name=b")
        ' As the command does: the side vector at 5.1% of the domain, inner side one unit against it.
        Dim curve As IOnCurve = New MRhinoObjRef(Named("sq")).Curve()
        Dim plane As New OnPlane()
        Assert.True(curve.IsPlanar(plane, 0.001))
        Dim domain As OnInterval = curve.Domain()
        Dim point As New On3dPoint(), tangent As New On3dVector()
        curve.EvTangent(domain.Min() + (domain.Max() - domain.Min()) * 0.051, point, tangent)
        Dim side As On3dVector = OnUtil.ON_CrossProduct(tangent, plane.Normal)
        side.Unitize()
        Dim inner() As OnCurve = Nothing, outer() As OnCurve = Nothing
        RhUtil.RhinoOffsetCurve(curve, 2, point - side, plane.Normal, 1, 0.001, inner)
        Dim reversed As New On3dVector(plane.Normal)
        reversed.Reverse()
        RhUtil.RhinoOffsetCurve(curve, 3, point + side * 3, reversed, 1, 0.001, outer)
        Assert.Equal("2,2,0 .. 98,48,0", inner.Single().BoundingBox().ToString())
        Assert.Equal("-3,-3,0 .. 103,53,0", outer.Single().BoundingBox().ToString())

        Dim command As New RhinoNestOffset()
        Assert.True(CBool(CallPrivate(command, "fncAllCurveMerge", inner, inner)))
        Assert.False(CBool(CallPrivate(command, "fncAllCurveMerge", Nothing, Nothing)))
        Dim pieces As OnCurve() = {CType(New MRhinoObjRef(Named("a")).Curve(), OnCurve), CType(New MRhinoObjRef(Named("b")).Curve(), OnCurve)}
        Dim args As Object() = {pieces, pieces}
        Assert.True(CBool(CallPrivate(command, "fncAllCurveMerge", args)))
        ' The two touching pieces come back as one.
        Assert.Single(CType(args(1), OnCurve()))
    End Sub

    <Fact>
    Public Sub NamingPlacesTextAndLetterCurvesOnPartsAndOnTheLargestFaceOfASolid()
        Dim doc As MRhinoDoc = OpenDrawing(
            "polyline 0,0,0 100,0,0 100,50,0 0,50,0 0,0,0 name=PartA layer=Steel group=A",
            "polyline 20,10,0 40,10,0 40,30,0 20,30,0 20,10,0 name=HoleA layer=Steel group=A",
            "polyline 120,0,0 180,0,0 150,40,0 120,0,0 name=PartB layer=Wood",
            "box 200,0,0 210,30,50 name=Block layer=Solids")
        ' The curve the naming commands hand to the helpers: a copy with the part's attributes.
        Dim copyOf = Function(name As String)
                         Dim picked As New MRhinoObjRef(Named(name))
                         Dim cc As New MRhinoCurveObject()
                         cc.SetCurve(picked.Curve())
                         cc.ModifyAttributes(picked.Object().Attributes())
                         Return cc
                     End Function
        Dim count As Integer = doc.Objects().Length

        ' Mode 1: text of the given height at the centroid, on the label layer.
        Dim layer As New OnLayer()
        layer.SetLayerName("Layer")
        Assert.True(CurveGeometryHelpers.AddTextAlongCurve(copyOf("PartB"), "Wood", 5, New OnPlane(), False, layer))
        Dim text As MRhinoAnnotationObject = CType(doc.Objects().Last(), MRhinoAnnotationObject)
        Assert.Equal("Wood", text.String())
        Assert.Equal(5.0, text.Annotation().Height())
        Assert.Equal("150,13.333333,0", text.Plane().origin.ToString())
        Assert.Equal("Layer", doc.m_layer_table(text.Attributes().m_layer_index).LayerName())

        ' Mode 2: letter curves centred in the outline, grouped with the whole part.
        Assert.True(CurveGeometryHelpers.PlaceTextAlongCurve(copyOf("PartA"), "Steel", 5, New OnPlane(), True, Nothing))
        Dim letters As MRhinoObject() = doc.Objects().Skip(count + 1).ToArray()
        Assert.NotEmpty(letters)
        Dim box As New OnBoundingBox()
        Assert.True(RhUtil.RhinoGetTightBoundingBox(letters, box))
        Assert.InRange(box.Center().x, 49.9, 50.1)
        Assert.InRange(box.Center().y, 24.9, 25.1)
        Assert.InRange(box.m_max.y - box.m_min.y, 4.99, 5.01)
        Dim group As Integer = letters(0).Attributes().TopGroup()
        Assert.All(letters.Concat({Named("PartA"), Named("HoleA")}), Sub(o) Assert.True(o.Attributes().IsInGroup(group)))

        ' Solids: the text plane is the largest planar face's (here the 30 x 50 side, facing X).
        Dim plane As New OnPlane()
        Dim brep As New OnBrep(Named("Block").DuplicateRhinoObject().Geometry().BrepForm())
        Assert.True(CurveGeometryHelpers.TryGetLargestPlanarFacePlane(brep, plane))
        Assert.NotEqual(0, plane.Normal().IsParallelTo(New On3dVector(1, 0, 0)))
        Assert.True(CurveGeometryHelpers.AddCenteredText(Named("Block").DuplicateRhinoObject(), "Solids", plane, 5, False, Nothing))
        Assert.NotEqual(0, CType(doc.Objects().Last(), MRhinoAnnotationObject).Plane().Normal().IsParallelTo(New On3dVector(1, 0, 0)))
        ' Mode 2 on a solid: letter curves centred on the solid's box, on the label layer.
        count = doc.Objects().Length
        Assert.True(CurveGeometryHelpers.PlaceObjectCopies(Named("Block").DuplicateRhinoObject(), "Solids", plane, 5, False, layer))
        letters = doc.Objects().Skip(count).ToArray()
        Assert.True(RhUtil.RhinoGetTightBoundingBox(letters, box))
        Assert.Equal("205,15,25", box.Center().ToString())
        Assert.All(letters, Sub(o) Assert.Equal(text.Attributes().m_layer_index, o.Attributes().m_layer_index))
    End Sub

    <Fact>
    Public Sub OrganizeNestingNamesSheetLayersAndShiftsEachSheetToItsMarker()
        Dim doc As MRhinoDoc = OpenDrawing("polyline 120,40,0 320,40,0 320,140,0 120,40,0 name=marker p=3")
        Dim command As New RhinoNestOrganizeNesting()
        Dim index As Integer = -1
        Assert.False(command.LayerExist(3, index))
        Assert.True(command.LayerCreate(3, index))
        Assert.Equal("!::03", doc.m_layer_table(index).LayerName())
        Dim found As Integer = -1
        Assert.True(command.LayerExist(3, found))
        Assert.Equal(index, found)
        Assert.False(command.LayerCreate(3, found))
        Assert.True(command.LayerCreate(42, index))
        Assert.Equal("!::42", doc.m_layer_table(index).LayerName())

        Dim move As New On3dVector()
        Assert.True(command.GetTranslationFromSheet(3, move))
        Assert.Equal("-120,-40,0", move.ToString())
        ' Once worked out, a sheet's shift stays, even after its marker has moved.
        Dim xform As New OnXform()
        xform.Translation(move)
        doc.TransformObject(New MRhinoObjRef(Named("marker")), xform)
        Assert.True(command.GetTranslationFromSheet(3, move))
        Assert.Equal("-120,-40,0", move.ToString())
        Assert.False(command.GetTranslationFromSheet(9, move))
    End Sub

    <Fact>
    Public Sub ReducePolylineDropsPointsWithinToleranceAndLaysTheCurveFlat()
        OpenDrawing("polyline 0,0,3 10,0.05,3 20,-0.05,3 30,0.04,3 40,0,3 40,20,3 name=zig")
        Dim points As New On3dPointArray()
        Assert.Equal(6, New MRhinoObjRef(Named("zig")).Curve().IsPolyline(points, New Arraydouble()))
        Dim reduced As On3dPointArray = CType(CallPrivate(New RhinoNestReducePolyline(), "simplifyCurve", points, 0.1), On3dPointArray)
        Assert.Equal({"0,0,0", "40,0,0", "40,20,0"}, Enumerable.Range(0, reduced.Count()).Select(Function(i) reduced(i).ToString()))
    End Sub

    <Fact>
    Public Sub ImportScriptsLoadTheHostsDrawingsAndFailOnOtherFormats()
        Dim doc As MRhinoDoc = OpenDrawing()
        Dim drawing As String = Path.Combine(m_folder, "parts.nst"), dxf As String = Path.Combine(m_folder, "plate.dxf")
        File.WriteAllLines(drawing, {"polyline 0,0,0 10,0,0 10,10,0 0,0,0 name=n1"})
        File.WriteAllLines(dxf, {"0", "SECTION", "2", "ENTITIES", "0", "ENDSEC", "0", "EOF"})
        ' The command lines the import commands run: .nst files without the closing Enter.
        Assert.True(RhUtil.RhinoApp().RunScript("-_Import """ & drawing & """", 0))
        Assert.False(RhUtil.RhinoApp().RunScript("-_Import """ & dxf & """ _Enter", 0))
        Assert.Equal({"n1"}, doc.Objects().Select(Function(o) o.Attributes().m_name))
    End Sub
End Class
