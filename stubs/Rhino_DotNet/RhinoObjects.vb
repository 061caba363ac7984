' Stand-in for the host's older SDK (Rhino_DotNet, namespace RMA.Rhino): document objects, their
' attributes (name, layer, colour, groups, user strings) and object references.
Imports RMA.OpenNURBS

Namespace RMA.Rhino

    Public Class IRhinoObjectAttributes
        Public m_uuid As Guid
        Public m_name As String = ""
        Public m_layer_index As Integer
        Public m_color As New OnColor()
        Friend m_mode As IOn.object_mode = IOn.object_mode.normal_object
        Friend m_groups As New List(Of Integer)
        Friend m_user_strings As New List(Of KeyValuePair(Of String, String))

        Public Sub New()
        End Sub
        Public Sub New(attributes As IRhinoObjectAttributes)
            If attributes Is Nothing Then Return
            CopyFrom(attributes)
        End Sub

        Friend Sub CopyFrom(a As IRhinoObjectAttributes)
            m_uuid = a.m_uuid : m_name = a.m_name : m_layer_index = a.m_layer_index
            m_color = New OnColor(a.m_color) : m_mode = a.m_mode
            m_groups = New List(Of Integer)(a.m_groups)
            m_user_strings = New List(Of KeyValuePair(Of String, String))(a.m_user_strings)
        End Sub

        Public Function Mode() As IOn.object_mode
            Return m_mode
        End Function
        Public Function SetMode(mode As IOn.object_mode) As Boolean
            m_mode = mode
            Return True
        End Function

        ''' <summary>The group added last, or -1.</summary>
        Public Function TopGroup() As Integer
            If m_groups.Count = 0 Then Return -1
            Return m_groups(m_groups.Count - 1)
        End Function
        Public Function GroupCount() As Integer
            Return m_groups.Count
        End Function
        Public Function IsInGroup(groupIndex As Integer) As Boolean
            Return m_groups.Contains(groupIndex)
        End Function
        Public Function GetGroupList(list As Arrayint) As Integer
            If list IsNot Nothing Then
                list.Empty()
                For Each g As Integer In m_groups
                    list.Append(g)
                Next
            End If
            Return m_groups.Count
        End Function
        Public Sub AddToGroup(groupIndex As Integer)
            If groupIndex >= 0 AndAlso Not m_groups.Contains(groupIndex) Then m_groups.Add(groupIndex)
        End Sub
        Public Sub RemoveFromGroup(groupIndex As Integer)
            m_groups.Remove(groupIndex)
        End Sub
        Public Sub RemoveFromAllGroups()
            m_groups.Clear()
        End Sub

        Public Function GetUserString(key As String, ByRef value As String) As Boolean
            For Each kv As KeyValuePair(Of String, String) In m_user_strings
                If kv.Key = key Then
                    value = kv.Value
                    Return True
                End If
            Next
            Return False
        End Function
        ''' <summary>Sets a user string; Nothing removes it.</summary>
        Public Function SetUserString(key As String, value As String) As Boolean
            If String.IsNullOrEmpty(key) Then Return False
            Dim i As Integer = m_user_strings.FindIndex(Function(kv) kv.Key = key)
            If value Is Nothing Then
                If i >= 0 Then m_user_strings.RemoveAt(i)
            ElseIf i >= 0 Then
                m_user_strings(i) = New KeyValuePair(Of String, String)(key, value)
            Else
                m_user_strings.Add(New KeyValuePair(Of String, String)(key, value))
            End If
            Return True
        End Function
        Public Function GetUserStringKeys(ByRef keys() As String) As Integer
            keys = m_user_strings.Select(Function(kv) kv.Key).ToArray()
            Return keys.Length
        End Function
        Public Function UserStringCount() As Integer
            Return m_user_strings.Count
        End Function
    End Class

    Public Class MRhinoObjectAttributes
        Inherits IRhinoObjectAttributes

        Public Sub New()
        End Sub
        Public Sub New(attributes As IRhinoObjectAttributes)
            MyBase.New(attributes)
        End Sub
    End Class

    Public MustInherit Class IRhinoObject
        Public Enum GEOMETRY_TYPE As Integer
            unknown_object_type = 0
            point_object = 1
            curve_object = 4
            surface_object = 8
            brep_object = 16
            mesh_object = 32
            annotation_object = 512
            instance_reference = 4096
            textdot_object = 8192
        End Enum

        Friend m_geometry As OnGeometry
        Friend m_attributes As New MRhinoObjectAttributes()
        Friend m_doc As MRhinoDoc
        Friend m_selected As Integer
        Friend m_deleted As Boolean

        Public Function Attributes() As IRhinoObjectAttributes
            Return m_attributes
        End Function

        ''' <summary>Copies the attributes in, id included.</summary>
        Public Function ModifyAttributes(attributes As IRhinoObjectAttributes) As Boolean
            If attributes Is Nothing Then Return False
            m_attributes = New MRhinoObjectAttributes(attributes)
            Return True
        End Function

        Public Function Geometry() As IOnGeometry
            Return m_geometry
        End Function

        Public Function BoundingBox() As OnBoundingBox
            If m_geometry Is Nothing Then Return New OnBoundingBox()
            Return m_geometry.BoundingBox()
        End Function

        Public Function ObjectType() As IOn.object_type
            If m_geometry Is Nothing Then Return IOn.object_type.unknown_object_type
            Return m_geometry.ObjectType()
        End Function

        Public Function Document() As MRhinoDoc
            Return m_doc
        End Function

        Public Function IsSelected(Optional bCheckSubObjects As Boolean = False) As Integer
            Return m_selected
        End Function

        Public Function [Select](Optional bSelect As Boolean = True, Optional bSynchHighlight As Boolean = True) As Integer
            If bSelect AndAlso Not IsSelectable() Then Return 0
            m_selected = If(bSelect, 1, 0)
            Return m_selected
        End Function

        Public Function IsSelectable(Optional bIgnoreSelectionState As Boolean = False, Optional bIgnoreGripsState As Boolean = False, Optional bIgnoreLayerLocking As Boolean = False, Optional bIgnoreLayerVisibility As Boolean = False) As Boolean
            Return Not m_deleted AndAlso m_attributes.m_mode = IOn.object_mode.normal_object
        End Function

        Public Function IsVisible() As Boolean
            Return Not m_deleted AndAlso m_attributes.m_mode <> IOn.object_mode.hidden_object
        End Function
        Public Function IsHidden() As Boolean
            Return m_attributes.m_mode = IOn.object_mode.hidden_object
        End Function
        Public Function IsLocked() As Boolean
            Return m_attributes.m_mode = IOn.object_mode.locked_object
        End Function
        Public Function IsDeleted() As Boolean
            Return m_deleted
        End Function

        ''' <summary>A copy outside the document, with the same attributes (id included).</summary>
        Public Function DuplicateRhinoObject() As MRhinoObject
            Dim o As MRhinoObject = CType(MemberwiseClone(), MRhinoObject)
            o.m_geometry = If(m_geometry Is Nothing, Nothing, m_geometry.DuplicateGeometry())
            o.m_attributes = New MRhinoObjectAttributes(m_attributes)
            o.m_doc = Nothing
            o.m_selected = 0
            o.m_deleted = False
            Return o
        End Function

        Public Overridable Function ShortDescription(plural As Boolean) As String
            Return If(plural, "objects", "object")
        End Function
    End Class

    Public MustInherit Class MRhinoObject
        Inherits IRhinoObject
    End Class

    Public MustInherit Class IRhinoCurveObject
        Inherits MRhinoObject

        Public Function Curve() As IOnCurve
            Return TryCast(m_geometry, IOnCurve)
        End Function
        Public Overrides Function ShortDescription(plural As Boolean) As String
            Return If(plural, "curves", "curve")
        End Function
    End Class

    Public Class MRhinoCurveObject
        Inherits IRhinoCurveObject

        Public Sub New()
        End Sub
        ''' <summary>Takes a copy of the curve and returns the one it held.</summary>
        Public Function SetCurve(curve As IOnCurve) As OnCurve
            Dim old As OnCurve = TryCast(m_geometry, OnCurve)
            m_geometry = If(curve Is Nothing, Nothing, curve.DuplicateCurve())
            Return old
        End Function
    End Class

    Public Class MRhinoBrepObject
        Inherits MRhinoObject

        Public Sub New()
        End Sub
        Public Function Brep() As IOnBrep
            Return TryCast(m_geometry, IOnBrep)
        End Function
        Public Function SetBrep(brep As IOnBrep) As OnBrep
            Dim old As OnBrep = TryCast(m_geometry, OnBrep)
            m_geometry = New OnBrep(brep)
            Return old
        End Function
        Public Overrides Function ShortDescription(plural As Boolean) As String
            Return If(plural, "polysurfaces", "polysurface")
        End Function
    End Class

    Public Class MRhinoMeshObject
        Inherits MRhinoObject

        Public Sub New()
        End Sub
        Public Function Mesh() As OnMesh
            Return TryCast(m_geometry, OnMesh)
        End Function
        Public Function SetMesh(mesh As OnMesh) As OnMesh
            Dim old As OnMesh = TryCast(m_geometry, OnMesh)
            m_geometry = New OnMesh(mesh)
            Return old
        End Function
        Public Overrides Function ShortDescription(plural As Boolean) As String
            Return If(plural, "meshes", "mesh")
        End Function
    End Class

    Public Class MRhinoPointObject
        Inherits MRhinoObject

        Public Sub New()
            m_geometry = New OnPoint()
        End Sub
        Public Function Point() As OnPoint
            Return TryCast(m_geometry, OnPoint)
        End Function
        Public Sub SetPoint(p As IOn3dPoint)
            m_geometry = New OnPoint(p)
        End Sub
        Public Overrides Function ShortDescription(plural As Boolean) As String
            Return If(plural, "points", "point")
        End Function
    End Class

    Public Class MRhinoTextDot
        Inherits MRhinoObject

        Public Sub New()
            m_geometry = New OnTextDot()
        End Sub
        Public Sub SetDot(dot As OnTextDot)
            m_geometry = New OnTextDot(dot)
        End Sub
        Public Function Dot() As OnTextDot
            Return TryCast(m_geometry, OnTextDot)
        End Function
        Public Overrides Function ShortDescription(plural As Boolean) As String
            Return If(plural, "text dots", "text dot")
        End Function
    End Class

    Public MustInherit Class MRhinoAnnotationObject
        Inherits MRhinoObject

        Public Sub New()
            m_geometry = New OnTextEntity2()
        End Sub
        Friend ReadOnly Property Text As OnTextEntity2
            Get
                Return CType(m_geometry, OnTextEntity2)
            End Get
        End Property
        Public Sub SetAnnotation(annotation As OnTextEntity2)
            m_geometry = New OnTextEntity2(annotation)
        End Sub
        Public Function Annotation() As OnTextEntity2
            Return Text
        End Function
        Public Sub SetPlane(plane As OnPlane)
            Text.SetPlane(plane)
        End Sub
        Public Function Plane() As OnPlane
            Return Text.Plane()
        End Function
        Public Sub SetTextHeight(height As Double)
            Text.SetHeight(height)
        End Sub
        Public Sub SetFontIndex(index As Integer)
            Text.SetFontIndex(index)
        End Sub
        Public Sub SetString(text As String)
            Me.Text.SetUserText(text)
        End Sub
        Public Function [String]() As String
            Return Text.UserText()
        End Function
        Public Overrides Function ShortDescription(plural As Boolean) As String
            Return If(plural, "annotations", "annotation")
        End Function
    End Class

    Public Class MRhinoAnnotationText
        Inherits MRhinoAnnotationObject
    End Class

    ''' <summary>A reference to a document object; it follows the object's id when the object is replaced.</summary>
    Public Class MRhinoObjRef
        Friend m_object As MRhinoObject
        Friend m_id As Guid

        Public Sub New()
        End Sub
        Public Sub New(obj As IRhinoObject)
            m_object = CType(obj, MRhinoObject)
            If obj IsNot Nothing Then m_id = obj.m_attributes.m_uuid
        End Sub
        Public Sub New(id As Guid)
            m_id = id
        End Sub
        Public Sub New(objRef As MRhinoObjRef)
            If objRef Is Nothing Then Return
            m_object = objRef.m_object : m_id = objRef.m_id
        End Sub

        Public Function [Object]() As MRhinoObject
            If m_object IsNot Nothing AndAlso Not (m_object.m_deleted AndAlso m_object.m_doc IsNot Nothing) Then Return m_object
            If m_id = Guid.Empty Then Return m_object
            Dim o As MRhinoObject = RhUtil.RhinoApp().ActiveDoc().LookupObject(m_id)
            Return If(o, m_object)
        End Function

        Public Function Geometry() As IOnGeometry
            Dim o As MRhinoObject = [Object]()
            Return If(o Is Nothing, Nothing, o.Geometry())
        End Function
        Public Function Curve() As IOnCurve
            Return TryCast(Geometry(), IOnCurve)
        End Function
        Public Function Brep() As IOnBrep
            Return TryCast(Geometry(), IOnBrep)
        End Function
        Public Function Mesh() As OnMesh
            Return TryCast(Geometry(), OnMesh)
        End Function
        Public Function TextDot() As OnTextDot
            Return TryCast(Geometry(), OnTextDot)
        End Function

        Public ReadOnly Property m_uuid As Guid
            Get
                Dim o As MRhinoObject = [Object]()
                Return If(o Is Nothing, m_id, o.m_attributes.m_uuid)
            End Get
        End Property
        Public Function ObjectUuid() As Guid
            Return m_uuid
        End Function

        Public Function GeometryType() As IRhinoObject.GEOMETRY_TYPE
            Dim o As MRhinoObject = [Object]()
            If o Is Nothing Then Return IRhinoObject.GEOMETRY_TYPE.unknown_object_type
            Return CType(CInt(o.ObjectType()), IRhinoObject.GEOMETRY_TYPE)
        End Function
    End Class
End Namespace
