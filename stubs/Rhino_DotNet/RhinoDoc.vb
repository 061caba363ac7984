' Stand-in for the host's older SDK (Rhino_DotNet, namespace RMA.Rhino): the document with its
' object, layer, group and font tables, and object iterators. Undo records are not kept.
Imports RMA.OpenNURBS

Namespace RMA.Rhino

    Public Class IRhinoLayer
        Inherits OnLayer
        Friend m_deleted As Boolean

        Public Function IsDeleted() As Boolean
            Return m_deleted
        End Function
    End Class

    Public Class MRhinoLayerTable
        Friend ReadOnly m_layers As New List(Of IRhinoLayer)
        Private m_current As Integer

        Friend Sub New()
            Dim d As New OnLayer()
            d.SetLayerName("Default")
            AddLayer(d)
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As IRhinoLayer
            Get
                If index < 0 OrElse index >= m_layers.Count Then Return Nothing
                Return m_layers(index)
            End Get
        End Property

        Public Function LayerCount() As Integer
            Return m_layers.Count
        End Function

        ''' <summary>The index of the layer with this name (case ignored), or -1.</summary>
        Public Function FindLayer(name As String, Optional bIgnoreDeletedLayers As Boolean = True) As Integer
            If String.IsNullOrEmpty(name) Then Return -1
            For i As Integer = 0 To m_layers.Count - 1
                If bIgnoreDeletedLayers AndAlso m_layers(i).m_deleted Then Continue For
                If String.Equals(m_layers(i).m_name, name.Trim(), StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>Adds a layer; -1 when the name is empty or taken.</summary>
        Public Function AddLayer(layer As OnLayer, Optional bReference As Boolean = False) As Integer
            If layer Is Nothing OrElse String.IsNullOrWhiteSpace(layer.m_name) Then Return -1
            If FindLayer(layer.m_name) >= 0 Then Return -1
            Dim l As New IRhinoLayer()
            l.m_name = layer.m_name.Trim()
            l.m_color = New OnColor(layer.m_color)
            l.m_layer_index = m_layers.Count
            m_layers.Add(l)
            Return l.m_layer_index
        End Function

        Public Function CurrentLayerIndex() As Integer
            Return m_current
        End Function
        Public Function SetCurrentLayerIndex(index As Integer, Optional bQuiet As Boolean = False) As Boolean
            If index < 0 OrElse index >= m_layers.Count Then Return False
            m_current = index
            Return True
        End Function
        Public Function CurrentLayer() As IRhinoLayer
            Return m_layers(m_current)
        End Function
    End Class

    Public Class IRhinoGroup
        Inherits OnGroup
        Friend m_doc As MRhinoDoc

        ''' <summary>The objects in the group; members is Nothing when there are none.</summary>
        Public Function Members(ByRef objects() As MRhinoObject) As Integer
            Dim list As New List(Of MRhinoObject)
            For Each o As MRhinoObject In m_doc.m_objects
                If Not o.m_deleted AndAlso o.m_attributes.m_groups.Contains(m_group_index) Then list.Add(o)
            Next
            objects = If(list.Count = 0, Nothing, list.ToArray())
            Return list.Count
        End Function
    End Class

    Public Class MRhinoGroupTable
        Private ReadOnly m_doc As MRhinoDoc
        Friend ReadOnly m_groups As New List(Of IRhinoGroup)

        Friend Sub New(doc As MRhinoDoc)
            m_doc = doc
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As IRhinoGroup
            Get
                If index < 0 OrElse index >= m_groups.Count Then Return Nothing
                Return m_groups(index)
            End Get
        End Property

        Public Function GroupCount() As Integer
            Return m_groups.Count
        End Function

        ''' <summary>Adds a group, named GroupNN when the name is empty; returns its index.</summary>
        Public Function AddGroup(group As OnGroup, Optional objects() As MRhinoObject = Nothing) As Integer
            Dim g As New IRhinoGroup()
            g.m_doc = m_doc
            g.m_group_index = m_groups.Count
            g.m_name = If(group Is Nothing OrElse String.IsNullOrEmpty(group.m_name), String.Format("Group{0:00}", m_groups.Count + 1), group.m_name)
            m_groups.Add(g)
            If objects IsNot Nothing Then
                For Each o As MRhinoObject In objects
                    o.m_attributes.AddToGroup(g.m_group_index)
                Next
            End If
            Return g.m_group_index
        End Function

        Public Function FindGroup(name As String) As Integer
            For i As Integer = 0 To m_groups.Count - 1
                If String.Equals(m_groups(i).m_name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function
    End Class

    Public Class MRhinoFontTable
        Private ReadOnly m_faces As New List(Of String) From {"Arial"}

        Public Function FindOrCreateFont(faceName As String, bBold As Boolean, bItalic As Boolean) As Integer
            Dim key As String = faceName & If(bBold, "|b", "") & If(bItalic, "|i", "")
            Dim i As Integer = m_faces.IndexOf(key)
            If i >= 0 Then Return i
            m_faces.Add(key)
            Return m_faces.Count - 1
        End Function
        Public Function FontCount() As Integer
            Return m_faces.Count
        End Function
    End Class

    Public Class MRhinoDoc
        Public ReadOnly m_layer_table As New MRhinoLayerTable()
        Public ReadOnly m_group_table As MRhinoGroupTable
        Public ReadOnly m_font_table As New MRhinoFontTable()
        Friend ReadOnly m_objects As New List(Of MRhinoObject)
        Private m_construction_plane As New OnPlane()

        Public Sub New()
            m_group_table = New MRhinoGroupTable(Me)
        End Sub

        ''' <summary>Every object that is not deleted, in the order they were added.</summary>
        Public Function Objects() As MRhinoObject()
            Return m_objects.Where(Function(o) Not o.m_deleted).ToArray()
        End Function

        Public Function AbsoluteTolerance() As Double
            Return 0.001
        End Function
        Public Function AngleToleranceRadians() As Double
            Return Math.PI / 180.0
        End Function

        Public Function ActiveConstructionPlane(plane As OnPlane) As Boolean
            If plane Is Nothing Then Return False
            plane.CopyFrom(m_construction_plane)
            Return True
        End Function

        ''' <summary>Adds an object; a missing or repeated id is replaced by a new one.</summary>
        Public Function AddObject(obj As MRhinoObject, Optional bReference As Boolean = False, Optional bInHistory As Boolean = False) As Boolean
            If obj Is Nothing OrElse obj.m_geometry Is Nothing Then Return False
            If obj.m_doc Is Me AndAlso Not obj.m_deleted Then Return False
            If obj.m_attributes.m_uuid = Guid.Empty OrElse LookupObject(obj.m_attributes.m_uuid) IsNot Nothing Then
                obj.m_attributes.m_uuid = Guid.NewGuid()
            End If
            If m_layer_table(obj.m_attributes.m_layer_index) Is Nothing Then obj.m_attributes.m_layer_index = m_layer_table.CurrentLayerIndex()
            obj.m_doc = Me
            obj.m_deleted = False
            m_objects.Add(obj)
            Return True
        End Function

        Private Function Add(Of T As MRhinoObject)(obj As T, geometry As OnGeometry, attributes As IRhinoObjectAttributes) As T
            obj.m_geometry = geometry
            If attributes IsNot Nothing Then
                obj.m_attributes = New MRhinoObjectAttributes(attributes)
                obj.m_attributes.m_uuid = Guid.Empty
            Else
                obj.m_attributes.m_layer_index = m_layer_table.CurrentLayerIndex()
            End If
            If Not AddObject(obj) Then Return Nothing
            Return obj
        End Function

        Public Function AddCurveObject(curve As IOnCurve, Optional attributes As IRhinoObjectAttributes = Nothing, Optional bReference As Boolean = False) As MRhinoCurveObject
            If curve Is Nothing Then Return Nothing
            Return Add(New MRhinoCurveObject(), curve.DuplicateCurve(), attributes)
        End Function

        Public Function AddPointObject(point As IOn3dPoint, Optional attributes As IRhinoObjectAttributes = Nothing, Optional bReference As Boolean = False) As MRhinoPointObject
            If point Is Nothing Then Return Nothing
            Return Add(New MRhinoPointObject(), New OnPoint(point), attributes)
        End Function

        Public Function AddBrepObject(brep As IOnBrep, Optional attributes As IRhinoObjectAttributes = Nothing, Optional bReference As Boolean = False) As MRhinoBrepObject
            If brep Is Nothing Then Return Nothing
            Return Add(New MRhinoBrepObject(), New OnBrep(brep), attributes)
        End Function

        Public Function AddMeshObject(mesh As OnMesh, Optional attributes As IRhinoObjectAttributes = Nothing, Optional bReference As Boolean = False) As MRhinoMeshObject
            If mesh Is Nothing Then Return Nothing
            Return Add(New MRhinoMeshObject(), New OnMesh(mesh), attributes)
        End Function

        Public Function LookupObject(id As Guid) As MRhinoObject
            If id = Guid.Empty Then Return Nothing
            For Each o As MRhinoObject In m_objects
                If Not o.m_deleted AndAlso o.m_attributes.m_uuid = id Then Return o
            Next
            Return Nothing
        End Function

        Private Function InDoc(objRef As MRhinoObjRef) As MRhinoObject
            If objRef Is Nothing Then Return Nothing
            Dim o As MRhinoObject = objRef.Object()
            If o Is Nothing OrElse o.m_doc IsNot Me OrElse o.m_deleted Then
                If o IsNot Nothing Then o = LookupObject(o.m_attributes.m_uuid)
            End If
            Return o
        End Function

        Public Function DeleteObject(objRef As MRhinoObjRef, Optional bQuiet As Boolean = True, Optional bIgnoreModes As Boolean = False) As Boolean
            Dim o As MRhinoObject = InDoc(objRef)
            If o Is Nothing Then Return False
            o.m_deleted = True
            o.m_selected = 0
            m_objects.Remove(o)
            Return True
        End Function

        Private Function ReplaceGeometry(Of T As MRhinoObject)(objRef As MRhinoObjRef, replacement As T, geometry As OnGeometry) As T
            Dim o As MRhinoObject = InDoc(objRef)
            If o Is Nothing OrElse geometry Is Nothing Then Return Nothing
            If TypeOf o Is T Then
                o.m_geometry = geometry
                Return CType(o, T)
            End If
            replacement.m_geometry = geometry
            replacement.m_attributes = New MRhinoObjectAttributes(o.m_attributes)
            replacement.m_doc = Me
            m_objects(m_objects.IndexOf(o)) = replacement
            o.m_deleted = True
            Return replacement
        End Function

        ''' <summary>Gives the object new geometry; it keeps its id and attributes.</summary>
        Public Function ReplaceObject(objRef As MRhinoObjRef, curve As IOnCurve) As MRhinoCurveObject
            If curve Is Nothing Then Return Nothing
            Return ReplaceGeometry(objRef, New MRhinoCurveObject(), curve.DuplicateCurve())
        End Function
        Public Function ReplaceObject(objRef As MRhinoObjRef, brep As IOnBrep) As MRhinoBrepObject
            If brep Is Nothing Then Return Nothing
            Return ReplaceGeometry(objRef, New MRhinoBrepObject(), New OnBrep(brep))
        End Function
        Public Function ReplaceObject(objRef As MRhinoObjRef, dot As OnTextDot) As MRhinoTextDot
            If dot Is Nothing Then Return Nothing
            Return ReplaceGeometry(objRef, New MRhinoTextDot(), New OnTextDot(dot))
        End Function

        ''' <summary>
        ''' Transforms an object: in place when the original goes (it keeps its id), otherwise as a new
        ''' copy added to the document. Returns the transformed object.
        ''' </summary>
        Public Function TransformObject(objRef As MRhinoObjRef, xform As OnXform, Optional bDeleteOriginal As Boolean = True, Optional bIgnoreModes As Boolean = False, Optional bAddNewObjectToDoc As Boolean = True) As MRhinoObject
            Dim o As MRhinoObject = InDoc(objRef)
            If o Is Nothing OrElse xform Is Nothing Then Return Nothing
            If Not bIgnoreModes AndAlso o.IsLocked() Then Return Nothing
            If bDeleteOriginal Then
                If Not o.m_geometry.Transform(xform) Then Return Nothing
                Return o
            End If
            Dim copy As MRhinoObject = o.DuplicateRhinoObject()
            copy.m_attributes.m_uuid = Guid.Empty
            If Not copy.m_geometry.Transform(xform) Then Return Nothing
            If bAddNewObjectToDoc Then AddObject(copy)
            Return copy
        End Function

        Public Function ModifyObjectAttributes(objRef As MRhinoObjRef, attributes As IRhinoObjectAttributes, Optional bQuiet As Boolean = False) As Boolean
            Dim o As MRhinoObject = InDoc(objRef)
            If o Is Nothing OrElse attributes Is Nothing Then Return False
            Dim id As Guid = o.m_attributes.m_uuid
            o.m_attributes = New MRhinoObjectAttributes(attributes)
            o.m_attributes.m_uuid = id
            If m_layer_table(o.m_attributes.m_layer_index) Is Nothing Then o.m_attributes.m_layer_index = 0
            Return True
        End Function

        Public Function HideObject(objRef As MRhinoObjRef, Optional bIgnoreLayerMode As Boolean = False) As Boolean
            Dim o As MRhinoObject = InDoc(objRef)
            If o Is Nothing Then Return False
            o.m_attributes.m_mode = IOn.object_mode.hidden_object
            o.m_selected = 0
            Return True
        End Function

        Public Function ShowObject(objRef As MRhinoObjRef, Optional bIgnoreLayerMode As Boolean = False) As Boolean
            Dim o As MRhinoObject = InDoc(objRef)
            If o Is Nothing Then Return False
            If o.m_attributes.m_mode = IOn.object_mode.hidden_object Then o.m_attributes.m_mode = IOn.object_mode.normal_object
            Return True
        End Function

        Public Function LockObject(objRef As MRhinoObjRef, Optional bIgnoreLayerMode As Boolean = False) As Boolean
            Dim o As MRhinoObject = InDoc(objRef)
            If o Is Nothing Then Return False
            o.m_attributes.m_mode = IOn.object_mode.locked_object
            o.m_selected = 0
            Return True
        End Function

        Public Function SelectObject(objRef As MRhinoObjRef, Optional bSelect As Boolean = True, Optional bSynchHighlight As Boolean = True, Optional bIgnoreGripsState As Boolean = False) As Boolean
            Dim o As MRhinoObject = InDoc(objRef)
            If o Is Nothing Then Return False
            Return o.Select(bSelect) = If(bSelect, 1, 0)
        End Function

        ''' <summary>Unselects everything; returns how many objects were selected.</summary>
        Public Function UnselectAll(Optional bIgnorePersistentSelections As Boolean = False) As Integer
            Dim n As Integer = 0
            For Each o As MRhinoObject In m_objects
                If o.m_selected > 0 Then n += 1
                o.m_selected = 0
            Next
            Return n
        End Function

        ''' <summary>Drops every object, layer (but Default) and group; used by the host when it opens a file.</summary>
        Public Sub Clear()
            For Each o As MRhinoObject In m_objects
                o.m_deleted = True
            Next
            m_objects.Clear()
            m_layer_table.m_layers.RemoveRange(1, m_layer_table.m_layers.Count - 1)
            m_layer_table.SetCurrentLayerIndex(0)
            m_group_table.m_groups.Clear()
        End Sub

        Public Sub Redraw()
        End Sub
        Public Sub Regen()
        End Sub
        Public Function BeginUndoRecordEx(description As String) As UInteger
            Return 0UI
        End Function
        Public Function EndUndoRecord(Optional recordSerialNumber As UInteger = 0UI) As Boolean
            Return True
        End Function
    End Class

    Public Class IRhinoObjectIterator
        <Flags>
        Public Enum object_state As Integer
            normal_objects = 1
            locked_objects = 2
            hidden_objects = 4
            idef_objects = 8
            deleted_objects = 16
            normal_or_locked_objects = 3
            undeleted_objects = 7
            all_objects = 31
        End Enum

        <Flags>
        Public Enum object_category As Integer
            active_objects = 1
            reference_objects = 2
            active_and_reference_objects = 3
        End Enum
    End Class

    ''' <summary>Walks the active document's objects in a given state; each walk takes a fresh list.</summary>
    Public Class MRhinoObjectIterator
        Inherits IRhinoObjectIterator
        Implements IEnumerable(Of MRhinoObject)

        Private ReadOnly m_doc As MRhinoDoc
        Private ReadOnly m_state As object_state
        Private m_list As List(Of MRhinoObject)
        Private m_pos As Integer

        Public Sub New(Optional state As object_state = object_state.normal_or_locked_objects, Optional category As object_category = object_category.active_objects)
            Me.New(RhUtil.RhinoApp().ActiveDoc(), state, category)
        End Sub
        Public Sub New(doc As MRhinoDoc, state As object_state, category As object_category)
            m_doc = doc
            m_state = state
        End Sub

        Public Sub IncludeLights(Optional bInclude As Boolean = True)
        End Sub
        Public Sub IncludeGrips(Optional bInclude As Boolean = True)
        End Sub
        Public Sub IncludePhantoms(Optional bInclude As Boolean = True)
        End Sub

        Private Function Snapshot() As List(Of MRhinoObject)
            Dim list As New List(Of MRhinoObject)
            For Each o As MRhinoObject In m_doc.m_objects
                Dim s As object_state
                If o.m_deleted Then
                    s = object_state.deleted_objects
                ElseIf o.IsHidden() Then
                    s = object_state.hidden_objects
                ElseIf o.IsLocked() Then
                    s = object_state.locked_objects
                Else
                    s = object_state.normal_objects
                End If
                If (m_state And s) <> 0 Then list.Add(o)
            Next
            Return list
        End Function

        Public Function First() As MRhinoObject
            m_list = Snapshot()
            m_pos = 0
            Return [Next]()
        End Function
        Public Function [Next]() As MRhinoObject
            If m_list Is Nothing OrElse m_pos >= m_list.Count Then Return Nothing
            m_pos += 1
            Return m_list(m_pos - 1)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of MRhinoObject) Implements IEnumerable(Of MRhinoObject).GetEnumerator
            Return Snapshot().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
End Namespace
