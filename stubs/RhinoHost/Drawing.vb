' Stand-in for the CAD program itself: the plain text drawing it opens and saves, one object a line:
'   polyline x,y,z x,y,z ...   (closed when the last point repeats the first)
'   box x,y,z x,y,z            (a brep: the box between two corners)
'   mesh x,y,z x,y,z           (the same box as a triangle mesh)
'   dot x,y,z text
' each optionally followed by name=... layer=... group=... and key=value user strings. Values with
' spaces are written in double quotes; lines starting with # are comments.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports RMA.OpenNURBS
Imports RMA.Rhino

Namespace RhinoHost

    Public NotInheritable Class Drawing
        Private Sub New()
        End Sub

        ''' <summary>Splits a line at blanks, keeping double-quoted parts together (quotes removed).</summary>
        Public Shared Function Tokenize(line As String) As List(Of String)
            Dim tokens As New List(Of String)
            Dim current As New StringBuilder()
            Dim inQuotes As Boolean = False, hasToken As Boolean = False
            For Each c As Char In line
                If c = """"c Then
                    inQuotes = Not inQuotes
                    hasToken = True
                ElseIf Char.IsWhiteSpace(c) AndAlso Not inQuotes Then
                    If hasToken Then tokens.Add(current.ToString())
                    current.Clear()
                    hasToken = False
                Else
                    current.Append(c)
                    hasToken = True
                End If
            Next
            If hasToken Then tokens.Add(current.ToString())
            Return tokens
        End Function

        Private Shared Function ParsePoint(token As String, ByRef p As On3dPoint) As Boolean
            Dim parts() As String = token.Split(","c)
            If parts.Length < 2 OrElse parts.Length > 3 Then Return False
            Dim c(2) As Double
            For i As Integer = 0 To parts.Length - 1
                If Not Double.TryParse(parts(i), NumberStyles.Float, CultureInfo.InvariantCulture, c(i)) Then Return False
            Next
            p = New On3dPoint(c(0), c(1), c(2))
            Return True
        End Function

        Private Shared Function BoxCorners(a As On3dPoint, b As On3dPoint) As On3dPoint()
            Dim x0 As Double = Math.Min(a.x, b.x), x1 As Double = Math.Max(a.x, b.x)
            Dim y0 As Double = Math.Min(a.y, b.y), y1 As Double = Math.Max(a.y, b.y)
            Dim z0 As Double = Math.Min(a.z, b.z), z1 As Double = Math.Max(a.z, b.z)
            Return {New On3dPoint(x0, y0, z0), New On3dPoint(x1, y0, z0), New On3dPoint(x1, y1, z0), New On3dPoint(x0, y1, z0),
                    New On3dPoint(x0, y0, z1), New On3dPoint(x1, y0, z1), New On3dPoint(x1, y1, z1), New On3dPoint(x0, y1, z1)}
        End Function

        ''' <summary>The box between two corners as a mesh of 12 triangles.</summary>
        Public Shared Function BoxMesh(a As On3dPoint, b As On3dPoint) As OnMesh
            Dim c() As On3dPoint = BoxCorners(a, b)
            Dim mesh As New OnMesh()
            For i As Integer = 0 To 7
                mesh.SetVertex(i, c(i).x, c(i).y, c(i).z)
            Next
            Dim quads(,) As Integer = {{0, 3, 2, 1}, {4, 5, 6, 7}, {0, 1, 5, 4}, {1, 2, 6, 5}, {2, 3, 7, 6}, {3, 0, 4, 7}}
            For q As Integer = 0 To 5
                mesh.SetTriangle(2 * q, quads(q, 0), quads(q, 1), quads(q, 2))
                mesh.SetTriangle(2 * q + 1, quads(q, 0), quads(q, 2), quads(q, 3))
            Next
            Return mesh
        End Function

        Public Shared Function BoxBrep(a As On3dPoint, b As On3dPoint) As OnBrep
            Return OnBrep.ON_BrepBox(BoxCorners(a, b))
        End Function

        ''' <summary>
        ''' Reads a drawing into the document and returns the objects added. A line that can't be read
        ''' makes the whole read fail (nothing is added; the message says which line).
        ''' </summary>
        Public Shared Function Read(path As String, doc As MRhinoDoc, ByRef message As String) As List(Of MRhinoObject)
            message = Nothing
            If Not File.Exists(path) Then
                message = "File not found: " & path
                Return Nothing
            End If
            Dim lines() As String
            Try
                lines = File.ReadAllLines(path)
            Catch ex As Exception
                message = "Unable to read " & path & ": " & ex.Message
                Return Nothing
            End Try
            Dim parsed As New List(Of Tuple(Of OnGeometry, List(Of KeyValuePair(Of String, String))))
            For n As Integer = 0 To lines.Length - 1
                Dim line As String = lines(n).Trim()
                If line = "" OrElse line.StartsWith("#") Then Continue For
                Dim item = ParseLine(line)
                If item Is Nothing Then
                    message = String.Format("Unable to read {0}: line {1} is not a drawing line.", path, n + 1)
                    Return Nothing
                End If
                parsed.Add(item)
            Next
            Dim added As New List(Of MRhinoObject)
            ' Each read makes its own groups, so an imported group does not join one already there.
            Dim groups As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            For Each item In parsed
                Dim attributes As MRhinoObjectAttributes = MakeAttributes(item.Item2, doc, groups)
                Dim obj As MRhinoObject = Nothing
                If TypeOf item.Item1 Is OnCurve Then
                    obj = doc.AddCurveObject(CType(item.Item1, OnCurve), attributes)
                ElseIf TypeOf item.Item1 Is OnBrep Then
                    obj = doc.AddBrepObject(CType(item.Item1, OnBrep), attributes)
                ElseIf TypeOf item.Item1 Is OnMesh Then
                    obj = doc.AddMeshObject(CType(item.Item1, OnMesh), attributes)
                ElseIf TypeOf item.Item1 Is OnTextDot Then
                    Dim dot As New MRhinoTextDot()
                    dot.SetDot(CType(item.Item1, OnTextDot))
                    dot.ModifyAttributes(attributes)
                    If doc.AddObject(dot) Then obj = dot
                End If
                If obj IsNot Nothing Then added.Add(obj)
            Next
            Return added
        End Function

        Private Shared Function ParseLine(line As String) As Tuple(Of OnGeometry, List(Of KeyValuePair(Of String, String)))
            Dim tokens As List(Of String) = Tokenize(line)
            If tokens.Count < 2 Then Return Nothing
            Dim kind As String = tokens(0).ToLowerInvariant()
            Dim points As New List(Of On3dPoint)
            Dim i As Integer = 1
            Dim p As On3dPoint = Nothing
            While i < tokens.Count AndAlso ParsePoint(tokens(i), p)
                points.Add(p)
                i += 1
            End While
            Dim text As String = Nothing
            If kind = "dot" Then
                Dim words As New List(Of String)
                While i < tokens.Count AndAlso tokens(i).IndexOf("="c) <= 0
                    words.Add(tokens(i))
                    i += 1
                End While
                text = String.Join(" ", words)
            End If
            Dim attributes As New List(Of KeyValuePair(Of String, String))
            While i < tokens.Count
                Dim eq As Integer = tokens(i).IndexOf("="c)
                If eq <= 0 Then Return Nothing
                attributes.Add(New KeyValuePair(Of String, String)(tokens(i).Substring(0, eq), tokens(i).Substring(eq + 1)))
                i += 1
            End While
            Dim geometry As OnGeometry
            Select Case kind
                Case "polyline"
                    If points.Count < 2 Then Return Nothing
                    geometry = New OnPolylineCurve(points)
                Case "box"
                    If points.Count <> 2 Then Return Nothing
                    geometry = BoxBrep(points(0), points(1))
                Case "mesh"
                    If points.Count <> 2 Then Return Nothing
                    geometry = BoxMesh(points(0), points(1))
                Case "dot"
                    If points.Count <> 1 OrElse String.IsNullOrEmpty(text) Then Return Nothing
                    Dim dot As New OnTextDot()
                    dot.SetPoint(points(0))
                    dot.SetTextString(text)
                    geometry = dot
                Case Else
                    Return Nothing
            End Select
            Return Tuple.Create(geometry, attributes)
        End Function

        Private Shared Function MakeAttributes(values As List(Of KeyValuePair(Of String, String)), doc As MRhinoDoc, groups As Dictionary(Of String, Integer)) As MRhinoObjectAttributes
            Dim a As New MRhinoObjectAttributes()
            a.m_layer_index = doc.m_layer_table.CurrentLayerIndex()
            For Each kv As KeyValuePair(Of String, String) In values
                Select Case kv.Key.ToLowerInvariant()
                    Case "name"
                        a.m_name = kv.Value
                    Case "layer"
                        Dim index As Integer = doc.m_layer_table.FindLayer(kv.Value)
                        If index < 0 Then
                            Dim layer As New OnLayer()
                            layer.SetLayerName(kv.Value)
                            index = doc.m_layer_table.AddLayer(layer)
                        End If
                        If index >= 0 Then a.m_layer_index = index
                    Case "group"
                        For Each groupName As String In kv.Value.Split(","c)
                            If groupName = "" Then Continue For
                            Dim index As Integer
                            If Not groups.TryGetValue(groupName, index) Then
                                Dim unique As String = groupName
                                Dim n As Integer = 1
                                While doc.m_group_table.FindGroup(unique) >= 0
                                    n += 1
                                    unique = groupName & "_" & n.ToString()
                                End While
                                Dim group As New OnGroup()
                                group.SetGroupName(unique)
                                index = doc.m_group_table.AddGroup(group)
                                groups(groupName) = index
                            End If
                            a.AddToGroup(index)
                        Next
                    Case Else
                        a.SetUserString(kv.Key, kv.Value)
                End Select
            Next
            Return a
        End Function

        Private Shared Function Num(p As IOn3dPoint) As String
            Return p.ToString()
        End Function

        Private Shared Function Quote(value As String) As String
            If value.Any(Function(c) Char.IsWhiteSpace(c)) OrElse value = "" Then Return """" & value & """"
            Return value
        End Function

        ''' <summary>The attributes as the drawing writes them: name=, layer=, group= and user strings.</summary>
        Public Shared Function AttributeText(obj As IRhinoObject, doc As MRhinoDoc) As String
            Dim a As IRhinoObjectAttributes = obj.Attributes()
            Dim parts As New List(Of String)
            If Not String.IsNullOrEmpty(a.m_name) Then parts.Add("name=" & Quote(a.m_name))
            Dim layer As IRhinoLayer = doc.m_layer_table(a.m_layer_index)
            If layer IsNot Nothing Then parts.Add("layer=" & Quote(layer.LayerName()))
            Dim groups As New Arrayint()
            If a.GetGroupList(groups) > 0 Then
                parts.Add("group=" & Quote(String.Join(",", groups.Select(Function(g) If(doc.m_group_table(g) Is Nothing, g.ToString(), doc.m_group_table(g).GroupName())))))
            End If
            Dim keys() As String = Nothing
            a.GetUserStringKeys(keys)
            For Each key As String In keys
                Dim value As String = Nothing
                a.GetUserString(key, value)
                parts.Add(key & "=" & Quote(value))
            Next
            Return String.Join(" ", parts)
        End Function

        ''' <summary>The drawing line of an object; Nothing when the format has no line for it.</summary>
        Public Shared Function GeometryText(obj As IRhinoObject) As String
            Dim g As IOnGeometry = obj.Geometry()
            If TypeOf g Is IOnCurve Then
                Dim pline As OnPolylineCurve = Nothing
                If Not RhUtil.RhinoConvertCurveToPolyline(CType(g, IOnCurve), 0, 0, 0, 0, 0, 0.01, 0, 0, pline) Then Return Nothing
                Return "polyline " & String.Join(" ", pline.m_pline.Select(Function(p) Num(p)))
            ElseIf TypeOf g Is IOnBrep OrElse TypeOf g Is OnMesh Then
                Dim box As OnBoundingBox = g.BoundingBox()
                Dim corners As New List(Of On3dPoint)
                If TypeOf g Is IOnBrep Then
                    For Each f As OnBrepFace In CType(g, IOnBrep).m_F
                        corners.AddRange(f.Loop3d().m_pline)
                    Next
                    If CType(g, IOnBrep).m_F.Count() <> 6 Then Return Nothing
                Else
                    corners.AddRange(CType(g, OnMesh).m_V)
                End If
                For Each c As On3dPoint In corners
                    Dim onCorner As Boolean = (Math.Abs(c.x - box.m_min.x) < 0.000001 OrElse Math.Abs(c.x - box.m_max.x) < 0.000001) AndAlso
                                              (Math.Abs(c.y - box.m_min.y) < 0.000001 OrElse Math.Abs(c.y - box.m_max.y) < 0.000001) AndAlso
                                              (Math.Abs(c.z - box.m_min.z) < 0.000001 OrElse Math.Abs(c.z - box.m_max.z) < 0.000001)
                    If Not onCorner Then Return Nothing
                Next
                Return If(TypeOf g Is IOnBrep, "box ", "mesh ") & Num(box.m_min) & " " & Num(box.m_max)
            ElseIf TypeOf g Is OnTextDot Then
                Dim dot As OnTextDot = CType(g, OnTextDot)
                Return "dot " & Num(dot.Point()) & " " & Quote(dot.TextString())
            End If
            Return Nothing
        End Function

        ''' <summary>Writes the document; objects the format can't hold are written as comments.</summary>
        Public Shared Function Write(doc As MRhinoDoc, path As String) As Integer
            Dim lines As New List(Of String) From {"# drawing written by RhinoHost"}
            Dim written As Integer = 0
            For Each obj As MRhinoObject In doc.Objects()
                Dim g As String = GeometryText(obj)
                If g Is Nothing Then
                    lines.Add(String.Format("# {0} {1} has no line in this format", obj.ShortDescription(False), obj.Attributes().m_uuid))
                    Continue For
                End If
                Dim a As String = AttributeText(obj, doc)
                lines.Add(If(a = "", g, g & " " & a))
                written += 1
            Next
            File.WriteAllLines(path, lines)
            Return written
        End Function

        ''' <summary>A short name of the object's kind for the List command.</summary>
        Public Shared Function Kind(obj As IRhinoObject) As String
            Dim g As IOnGeometry = obj.Geometry()
            If TypeOf g Is IOnCurve Then
                Dim c As IOnCurve = CType(g, IOnCurve)
                Dim polyline As Boolean = c.IsPolyline() > 0
                If c.IsClosed() Then Return If(polyline, "closed polyline", "closed curve")
                Return If(polyline, "polyline", "curve")
            ElseIf TypeOf g Is IOnBrep Then
                Return String.Format("brep ({0} faces)", CType(g, IOnBrep).m_F.Count())
            ElseIf TypeOf g Is OnMesh Then
                Return String.Format("mesh ({0} faces)", CType(g, OnMesh).FaceCount())
            ElseIf TypeOf g Is OnTextDot Then
                Return "text dot " & Quote(CType(g, OnTextDot).TextString())
            ElseIf TypeOf g Is OnTextEntity2 Then
                Return "text " & Quote(CType(g, OnTextEntity2).UserText())
            ElseIf TypeOf g Is OnPoint Then
                Return "point"
            End If
            Return obj.ShortDescription(False)
        End Function
    End Class
End Namespace
