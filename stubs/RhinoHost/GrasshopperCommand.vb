' Stand-in for the CAD program itself: its Grasshopper command. It creates a component or parameter
' of the Grasshopper library (RhinoNestGrasshopper.dll in the host's folder) by class name, reads
' each input from a line, solves it as the canvas does (or gives it a double-click), prints each
' output and adds the geometry outputs to the document. Document objects go in as RhinoCommon
' geometry and come back as old-SDK objects; the object's user strings travel with them.
Imports System.Reflection
Imports Grasshopper.GUI
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Types
Imports RMA.OpenNURBS
Imports RMA.Rhino
Imports Rg = Rhino.Geometry

Namespace RhinoHost

    Partial Public Class Host

        ''' <summary>The library's components and parameters by class name; Nothing when it can't be loaded.</summary>
        Public Shared Function GrasshopperClasses() As SortedDictionary(Of String, Type)
            Dim path As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Host).Assembly.Location), "RhinoNestGrasshopper.dll")
            Dim types() As Type
            Try
                types = Assembly.LoadFrom(path).GetTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
            Catch ex As Exception
                PrintLine("Unable to load " & path & ": " & ex.Message)
                Return Nothing
            End Try
            Dim classes As New SortedDictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase)
            For Each t As Type In types
                If t.IsAbstract OrElse Not GetType(GH_ActiveObject).IsAssignableFrom(t) OrElse t.GetConstructor(Type.EmptyTypes) Is Nothing Then Continue For
                classes(t.Name) = t
            Next
            Return classes
        End Function

        Private Shared Function IsEscape(answer As String) As Boolean
            Return answer Is Nothing OrElse String.Equals(answer.Trim(), "esc", StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function GrasshopperCommand() As Boolean
            Dim classes As SortedDictionary(Of String, Type) = GrasshopperClasses()
            If classes Is Nothing Then Return False
            Dim type As Type = Nothing
            Do
                Dim name As String = MRhinoApp.Prompt("Component or parameter class name (? lists them)")
                If IsEscape(name) OrElse name.Trim() = "" Then Return False
                If classes.TryGetValue(name.Trim(), type) Then Exit Do
                If name.Trim() <> "?" Then PrintLine("No component or parameter " & name.Trim())
                PrintLine("Components and parameters: " & String.Join(" ", classes.Keys))
            Loop
            Dim obj As GH_ActiveObject
            Try
                obj = CType(Activator.CreateInstance(type), GH_ActiveObject)
            Catch ex As Exception
                PrintLine(String.Format("{0} could not be created: {1}", type.Name, If(ex.InnerException, ex).Message))
                Return False
            End Try
            Dim component As GH_Component = TryCast(obj, GH_Component)
            If component IsNot Nothing Then
                For i As Integer = 0 To component.Params.Input.Count - 1
                    If Not ReadInput(component.Params.Input(i), i, component.Params.Input.Count) Then Return False
                Next
            End If
            If Not ChooseMenuEntry(obj) Then Return False
            Dim answer As String
            Do
                answer = MRhinoApp.Prompt("Enter to solve ( DoubleClick )")
                If IsEscape(answer) Then Return False
                answer = answer.Trim()
            Loop Until answer = "" OrElse String.Equals(answer, "DoubleClick", StringComparison.OrdinalIgnoreCase)
            If answer <> "" Then
                Using canvas As New GH_Canvas()
                    obj.Attributes.RespondToMouseDoubleClick(canvas, New GH_CanvasMouseEvent(MouseButtons.Left, PointF.Empty))
                End Using
            Else
                obj.ExpireSolution(True)
            End If
            PrintResults(obj)
            Return True
        End Function

        ''' <summary>The kind of data a parameter carries: Number, Point, Curve ...</summary>
        Private Shared Function TypeNameOf(param As IGH_Param) As String
            Return If(param.TypeName.StartsWith("GH_"), param.TypeName.Substring(3), param.TypeName)
        End Function

        ''' <summary>Sets an input from a line of values; Enter keeps what it has. False when cancelled.</summary>
        Private Function ReadInput(param As IGH_Param, index As Integer, count As Integer) As Boolean
            param.CollectData()
            Dim current As String = String.Join(" ", param.VolatileData.AllData(True).Select(Function(g) g.ToString()))
            Dim geometric As Boolean = GetType(IGH_GeometricGoo).IsAssignableFrom(param.Type)
            Dim typeName As String = TypeNameOf(param)
            Dim hint As String
            Select Case typeName
                Case "Number", "Integer" : hint = "a number"
                Case "String" : hint = "a text"
                Case "Point" : hint = "a point x,y,z"
                Case "Plane" : hint = "a point x,y,z for the XY plane through it"
                Case Else : hint = "object ids" & If(param.Access = GH_ParamAccess.item, "", " or all")
            End Select
            If param.Access <> GH_ParamAccess.item Then hint &= ", several for the list"
            Dim prompt As String = String.Format("Input {0} of {1}, {2} ({3}): {4} <{5}>", index + 1, count, param.Name, typeName, hint, If(current = "", "none", current))
            Do
                Dim answer As String = MRhinoApp.Prompt(prompt)
                If IsEscape(answer) Then Return False
                If answer.Trim() = "" Then Return True
                Dim values As New List(Of Object)
                Dim problem As String = Nothing
                For Each token As String In Drawing.Tokenize(answer)
                    Dim id As Guid
                    If geometric AndAlso String.Equals(token, "all", StringComparison.OrdinalIgnoreCase) Then
                        ' All the objects that fit the input, as a get-object prompt takes them.
                        For Each o As MRhinoObject In Document.Objects()
                            Dim g As Object = ToRhinoCommon(o)
                            If g IsNot Nothing AndAlso param.CastToGoo(g) IsNot Nothing Then values.Add(g)
                        Next
                    ElseIf geometric AndAlso Guid.TryParse(token, id) Then
                        Dim o As MRhinoObject = Document.LookupObject(id)
                        Dim g As Object = If(o Is Nothing, Nothing, ToRhinoCommon(o))
                        If o Is Nothing Then
                            problem = "No object " & token
                        ElseIf g Is Nothing OrElse param.CastToGoo(g) Is Nothing Then
                            problem = String.Format("{0} ({1}) is not a {2}", token, Drawing.Kind(o), typeName)
                        Else
                            values.Add(g)
                        End If
                    ElseIf param.CastToGoo(token) Is Nothing Then
                        problem = String.Format("{0} is not a {1}", token, typeName)
                    Else
                        values.Add(token)
                    End If
                Next
                If problem Is Nothing AndAlso values.Count > 0 Then
                    param.SetPersistentDataList(values)
                    Return True
                End If
                PrintLine(If(problem, "Nothing fits this input"))
            Loop
        End Function

        ''' <summary>The object's own context menu entries, one of which may be clicked. False when cancelled.</summary>
        Private Function ChooseMenuEntry(obj As GH_ActiveObject) As Boolean
            Using menu As New ContextMenuStrip()
                obj.AppendAdditionalMenuItems(menu)
                Dim entries As List(Of ToolStripMenuItem) = menu.Items.OfType(Of ToolStripMenuItem)().ToList()
                If entries.Count = 0 Then Return True
                For i As Integer = 0 To entries.Count - 1
                    PrintLine(String.Format("  {0}  {1}{2}", i + 1, entries(i).Text, If(entries(i).Checked, "  (checked)", "")))
                Next
                Do
                    Dim answer As String = MRhinoApp.Prompt("Menu entry to click, by number <none>")
                    If IsEscape(answer) Then Return False
                    If answer.Trim() = "" Then Return True
                    Dim n As Integer
                    If Integer.TryParse(answer.Trim(), n) AndAlso n >= 1 AndAlso n <= entries.Count Then
                        entries(n - 1).PerformClick()
                        Return True
                    End If
                    PrintLine("Give a number from 1 to " & entries.Count)
                Loop
            End Using
        End Function

        ''' <summary>Prints the messages and every output item; geometry goes into the document.</summary>
        Private Sub PrintResults(obj As GH_ActiveObject)
            For Each level As GH_RuntimeMessageLevel In {GH_RuntimeMessageLevel.Error, GH_RuntimeMessageLevel.Warning, GH_RuntimeMessageLevel.Remark}
                For Each message As String In obj.RuntimeMessages(level)
                    PrintLine(level.ToString() & ": " & message)
                Next
            Next
            Dim outputs As IList(Of IGH_Param) = If(TypeOf obj Is GH_Component, CType(obj, GH_Component).Params.Output, CType({CType(obj, IGH_Param)}, IList(Of IGH_Param)))
            For j As Integer = 0 To outputs.Count - 1
                Dim data As Grasshopper.Kernel.Data.IGH_Structure = outputs(j).VolatileData
                PrintLine(String.Format("Output {0} of {1}, {2} ({3}): {4} item(s)", j + 1, outputs.Count, outputs(j).Name, TypeNameOf(outputs(j)), data.DataCount))
                For Each path As Grasshopper.Kernel.Data.GH_Path In data.Paths
                    For Each goo As IGH_Goo In data.Branch(path)
                        If goo Is Nothing Then Continue For
                        Dim line As String = "  " & If(data.PathCount > 1, path.ToString() & " ", "") & goo.ToString()
                        Dim value As Object = goo.ScriptVariable()
                        Dim geometry As Rg.GeometryBase = TryCast(value, Rg.GeometryBase)
                        If geometry IsNot Nothing Then
                            For Each key As String In geometry.GetUserStrings().AllKeys
                                line &= "  " & key & "=" & geometry.GetUserString(key)
                            Next
                        End If
                        If TypeOf goo Is IGH_GeometricGoo AndAlso Not TypeOf value Is Rg.Plane Then
                            Dim added As MRhinoObject = AddToDocument(value)
                            line &= If(added Is Nothing, "  (not added: no old-SDK form)", "  added " & added.Attributes().m_uuid.ToString())
                        End If
                        PrintLine(line)
                    Next
                Next
            Next
        End Sub

        Private Shared Function ToPoint(p As IOn3dPoint) As Rg.Point3d
            Return New Rg.Point3d(p.x, p.y, p.z)
        End Function

        Private Shared Function ToOn(p As Rg.Point3d) As On3dPoint
            Return New On3dPoint(p.X, p.Y, p.Z)
        End Function

        ''' <summary>
        ''' The object's geometry as RhinoCommon geometry (a Point3d for a point), with the object's
        ''' user strings; Nothing for what has no such form.
        ''' </summary>
        Public Shared Function ToRhinoCommon(obj As IRhinoObject) As Object
            Dim g As IOnGeometry = obj.Geometry()
            Dim result As Rg.GeometryBase
            If TypeOf g Is IOnCurve Then
                Dim pline As OnPolylineCurve = Nothing
                If Not RhUtil.RhinoConvertCurveToPolyline(CType(g, IOnCurve), 0, 0, 0, 0, 0, 0.01, 0, 0, pline) Then Return Nothing
                result = New Rg.PolylineCurve(pline.m_pline.Select(AddressOf ToPoint))
            ElseIf TypeOf g Is IOnBrep Then
                Dim brep As New Rg.Brep()
                For Each f As OnBrepFace In CType(g, IOnBrep).m_F
                    Dim face() As Rg.Brep = Rg.Brep.CreatePlanarBreps(New Rg.PolylineCurve(f.Loop3d().m_pline.Select(AddressOf ToPoint)))
                    If face Is Nothing Then Return Nothing
                    brep.Append(face(0))
                Next
                result = brep
            ElseIf TypeOf g Is OnMesh Then
                Dim mesh As New Rg.Mesh()
                For Each p As On3dPoint In CType(g, OnMesh).m_V
                    mesh.Vertices.Add(ToPoint(p))
                Next
                For Each f As Integer() In CType(g, OnMesh).m_F
                    If f.Length = 3 Then
                        mesh.Faces.AddFace(f(0), f(1), f(2))
                    ElseIf f.Length = 4 Then
                        mesh.Faces.AddFace(f(0), f(1), f(2), f(3))
                    Else
                        Return Nothing
                    End If
                Next
                result = mesh
            ElseIf TypeOf g Is OnTextDot Then
                result = New Rg.TextDot(CType(g, OnTextDot).TextString(), ToPoint(CType(g, OnTextDot).Point()))
            ElseIf TypeOf g Is OnPoint Then
                Return ToPoint(CType(g, OnPoint).point)
            Else
                Return Nothing
            End If
            Dim keys() As String = Nothing
            obj.Attributes().GetUserStringKeys(keys)
            For Each key As String In keys
                Dim value As String = Nothing
                obj.Attributes().GetUserString(key, value)
                result.SetUserString(key, value)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Adds RhinoCommon geometry to the document as old-SDK objects on the current layer, its user
        ''' strings on the object's attributes; Nothing when it has no old-SDK form here.
        ''' </summary>
        Public Function AddToDocument(value As Object) As MRhinoObject
            Dim doc As MRhinoDoc = Document
            Dim a As New MRhinoObjectAttributes()
            a.m_layer_index = doc.m_layer_table.CurrentLayerIndex()
            Dim geometry As Rg.GeometryBase = TryCast(value, Rg.GeometryBase)
            If geometry IsNot Nothing Then
                For Each key As String In geometry.GetUserStrings().AllKeys
                    a.SetUserString(key, geometry.GetUserString(key))
                Next
            End If
            If TypeOf value Is Rg.Box Then
                Dim box As Rg.Box = CType(value, Rg.Box)
                If box.ToBrep() IsNot Nothing Then Return AddToDocument(box.ToBrep())
                ' A sheet box has no thickness: it goes in as its rectangle.
                Dim c() As Rg.Point3d = box.GetCorners()
                Return doc.AddCurveObject(New OnPolylineCurve({c(0), c(1), c(2), c(3), c(0)}.Select(AddressOf ToOn)), a)
            ElseIf TypeOf value Is Rg.Curve Then
                Dim pline As Rg.Polyline = Nothing
                If Not CType(value, Rg.Curve).TryGetPolyline(pline) Then Return Nothing
                Return doc.AddCurveObject(New OnPolylineCurve(pline.Select(AddressOf ToOn)), a)
            ElseIf TypeOf value Is Rg.Brep Then
                ' Each planar face as one polygon of a mesh, whose brep form has a face for each.
                Dim faces As New OnMesh()
                For Each f As Rg.BrepFace In CType(value, Rg.Brep).Faces
                    Dim outline As Rg.Polyline = f.OuterLoopPolyline()
                    Dim polygon As New List(Of Integer)
                    For i As Integer = 0 To outline.Count - 2
                        polygon.Add(faces.m_V.Count)
                        faces.m_V.Add(ToOn(outline(i)))
                    Next
                    faces.m_F.Add(polygon.ToArray())
                Next
                Return doc.AddBrepObject(faces.BrepForm(), a)
            ElseIf TypeOf value Is Rg.Mesh Then
                Dim source As Rg.Mesh = CType(value, Rg.Mesh)
                Dim mesh As New OnMesh()
                For Each v As Rg.Point3f In source.Vertices
                    mesh.m_V.Add(New On3dPoint(v.X, v.Y, v.Z))
                Next
                For Each f As Rg.MeshFace In source.Faces
                    mesh.m_F.Add(If(f.IsQuad, {f.A, f.B, f.C, f.D}, {f.A, f.B, f.C}))
                Next
                Return doc.AddMeshObject(mesh, a)
            ElseIf TypeOf value Is Rg.Point3d Then
                Return doc.AddPointObject(ToOn(CType(value, Rg.Point3d)), a)
            ElseIf TypeOf value Is Rg.TextDot Then
                Dim dot As New OnTextDot()
                dot.SetPoint(ToOn(CType(value, Rg.TextDot).Point))
                dot.SetTextString(CType(value, Rg.TextDot).Text)
                Dim obj As New MRhinoTextDot()
                obj.SetDot(dot)
                obj.ModifyAttributes(a)
                If doc.AddObject(obj) Then Return obj
            End If
            Return Nothing
        End Function
    End Class
End Namespace
