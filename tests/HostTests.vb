Imports CurveTools
Imports RhinoNestTools
Imports Microsoft.Win32
Imports RMA.OpenNURBS
Imports RMA.Rhino

''' <summary>Part 002 loads in the host: the load hook, Options, Open and List, and the CurveTools helpers.</summary>
<Collection("Forms")>
Public Class HostTests

    Private Shared ReadOnly Parts() As String = {
        "polyline 0,0,0 100,0,0 100,50,0 0,50,0 0,0,0 name=Outer layer=Parts group=A",
        "polyline 20,10,0 40,10,0 40,30,0 20,30,0 20,10,0 name=Hole layer=Parts group=A",
        "polyline 120,0,0 180,0,0 150,40,0 name=Open layer=Parts",
        "box 200,0,0 240,30,10 name=Block layer=Solids RhinoNest=2"}

    <Fact>
    Public Sub PlugInLoadsWithItsSettingAndCommands()
        Dim host As RhinoHost.Host = TestHost.Host
        ' The refused licence's message ("51084" & "" & "601": hidden strings) was printed by the load hook.
        Assert.False(GlobalFunction.license.IsValid())
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(StringResources2.GetString(43913))
            Assert.Equal(CurveGeometryHelpers.InstallPath, CStr(key.GetValue(StringResources2.GetString(28876))))
        End Using
        Assert.True(IO.Directory.Exists(CurveGeometryHelpers.InstallPath))
        ' The update check's address is hidden: the check ends quietly.
        Assert.True(CurveGeometryHelpers.UpdateThread.Join(5000))
        For Each name As String In {"RhinoNestHPGLExport", "RhinoNestImportByFile", "UnifyGroups", "CheckUpdates", "SetWorkingDirectory"}
            Assert.Contains(name, host.CommandNames)
        Next
    End Sub

    <Fact>
    Public Sub OptionsShowTheLicencePageWithTheStoredContact()
        GlobalFunction.license.UserName = "Ada"
        GlobalFunction.license.Company = "Works"
        Dim output As String = Run("-Options")
        Assert.Contains("1 plug-in page(s): RhinoNest", output)
        Assert.Contains("Ada", output)
        Assert.Contains("Works", output)
        ' The refused licence's type label (hidden string 29267) and no release button.
        Assert.Contains("29267", output)
        For Each window As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf window Is RhinoHost.OptionsWindow Then window.Close()
        Next
    End Sub

    <Fact>
    Public Sub ListShowsWhatOpenRead()
        OpenDrawing(Parts)
        Dim output As String = Run("List")
        Assert.Contains("4 objects", output)
        Assert.Contains("name=Outer", output)
        Assert.Contains("groups=A", output)
        Assert.Contains("layer=Solids", output)
        Assert.Contains("RhinoNest=2", output)
    End Sub

    <Fact>
    Public Sub LocalizedStringsAndSettings()
        Assert.Equal("Sheet {0} has {1} parts", CurveGeometryHelpers.GetLocalizedString("Sheet {0} has {1} parts"))
        Assert.Equal("RhinoNestHPGLExport", CurveGeometryHelpers.LookupResource("RhinoNestHPGLExport"))
        Assert.Equal("", CurveGeometryHelpers.GetLocalizedString("no such key"))
        CurveGeometryHelpers.WriteSetting("TestSetting", "on")
        Assert.Equal("on", CurveGeometryHelpers.ReadSetting("TestSetting"))
        ' DeleteSetting works on its own key (hidden string 44097).
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(StringResources2.GetString(44097))
            key.SetValue("TestSetting", "on")
        End Using
        CurveGeometryHelpers.DeleteSetting("TestSetting")
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(StringResources2.GetString(44097))
            Assert.Null(key.GetValue("TestSetting"))
        End Using
    End Sub

    <Fact>
    Public Sub ClosedCurvesOutermostAndLargest()
        OpenDrawing(Parts)
        Dim closed() As MRhinoObject = Nothing
        CurveGeometryHelpers.FilterClosedCurves(Host.Document.Objects(), closed)
        Assert.Equal({"Outer", "Hole"}, closed.Select(Function(o) o.Attributes().m_name))
        Assert.Same(Named("Outer"), CurveGeometryHelpers.FindLargestClosedCurve(Host.Document.Objects()))
        Assert.True(CurveGeometryHelpers.IsOutermostInGroup(New MRhinoObjRef(Named("Outer"))))
        Assert.False(CurveGeometryHelpers.IsOutermostInGroup(New MRhinoObjRef(Named("Hole"))))
        Assert.False(CurveGeometryHelpers.IsOutermostInGroup(New MRhinoObjRef(Named("Open"))))
    End Sub

    <Fact>
    Public Sub LargestPlanarFaceOfABox()
        OpenDrawing(Parts)
        Dim plane As New OnPlane()
        Assert.True(CurveGeometryHelpers.TryGetLargestPlanarFacePlane(New MRhinoObjRef(Named("Block")).Brep(), plane))
        ' The 40 x 30 faces are the largest: their normal is along Z.
        Assert.Equal(1.0, Math.Abs(plane.Normal.z), 6)
        Assert.False(CurveGeometryHelpers.TryGetLargestPlanarFacePlane(Nothing, plane))
    End Sub

    <Fact>
    Public Sub SplitCurveBetweenCutsTheOutlineOnBothSides()
        OpenDrawing(Parts)
        Dim outline As IOnCurve = New MRhinoObjRef(Named("Outer")).Curve()
        Dim segments As New List(Of OnCurve)
        Dim cut As New List(Of OnCurve)
        Assert.True(CurveGeometryHelpers.SplitCurveBetween(outline, New On3dPoint(40, 0, 0), New On3dPoint(60, 0, 0), segments, cut))
        ' The gap between the two points is cut off, and the rest of the outline is kept.
        Assert.Equal(1, cut.Count)
        Assert.Equal(20.0, cut(0).Length(), 3)
        Assert.Equal(280.0, segments.Sum(Function(c) c.Length()), 3)
    End Sub

    <Fact>
    Public Sub LabelsAsTextCurvesDotsAndAnnotations()
        OpenDrawing(Parts)
        Dim curves() As OnCurve = Nothing
        Assert.True(CurveGeometryHelpers.CreateTextCurves("17", 10D, curves))
        Assert.NotEmpty(curves)
        Assert.False(CurveGeometryHelpers.CreateTextCurves("", 10D, curves))

        Dim before As Integer = Host.Document.Objects().Length
        Dim outer As MRhinoCurveObject = CType(Named("Outer"), MRhinoCurveObject)
        Dim labels As New OnLayer()
        labels.SetLayerName("Labels")
        Assert.True(CurveGeometryHelpers.AddTextDot(outer, "P1", True, labels))
        Dim dot As MRhinoObject = Host.Document.Objects().Last()
        Assert.Equal(before + 1, Host.Document.Objects().Length)
        Assert.Equal("Labels", Host.Document.m_layer_table(dot.Attributes().m_layer_index).LayerName())
        ' The dot joins a new group with the outline's whole group.
        Dim group As Integer = dot.Attributes().TopGroup
        Assert.True(outer.Attributes().IsInGroup(group))
        Assert.True(Named("Hole").Attributes().IsInGroup(group))

        Dim text As MRhinoAnnotationText = Nothing
        Dim plane As New OnPlane(New On3dPoint(5, 5, 0), New On3dVector(1, 0, 0), New On3dVector(0, 1, 0))
        Assert.True(CurveGeometryHelpers.CreatePlaneAnnotation(plane, "P2", 3, 90, text))
        Assert.Equal("P2", text.String())
        Assert.Equal(1.0, text.Plane().xaxis.y, 6)
        ' The caller's plane is left unturned for its next label.
        Assert.Equal(1.0, plane.xaxis.x, 6)
    End Sub
End Class
