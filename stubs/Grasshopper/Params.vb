' Stand-in for Grasshopper: parameters (Grasshopper.Kernel.IGH_Param, GH_Param(Of T)) and the
' standard parameter types (Grasshopper.Kernel.Parameters). A parameter keeps persistent data
' (what a user sets on it, and the defaults a component registers), collects its volatile data
' from its sources or, without sources, from its persistent data, and casts whatever it is given
' into its own goo.
Imports Grasshopper.Kernel.Data
Imports Grasshopper.Kernel.Types

Namespace Grasshopper.Kernel

    ''' <summary>A parameter seen without its goo type.</summary>
    Public Interface IGH_Param
        Property Name As String
        Property NickName As String
        Property Description As String
        Property Access As GH_ParamAccess
        Property [Optional] As Boolean
        Property Hidden As Boolean
        Property Locked As Boolean
        ReadOnly Property InstanceGuid As Guid
        ReadOnly Property TypeName As String
        ReadOnly Property Type As Type
        ReadOnly Property Attributes As IGH_Attributes
        ReadOnly Property VolatileData As IGH_Structure
        ReadOnly Property VolatileDataCount As Integer
        ReadOnly Property Sources As IList(Of IGH_Param)
        ReadOnly Property Recipients As IList(Of IGH_Param)
        ReadOnly Property SourceCount As Integer
        Sub AddSource(source As IGH_Param)
        Sub RemoveAllSources()
        Sub SetPersistentData(ParamArray values As Object())
        Sub SetPersistentDataList(values As IEnumerable)
        Sub ClearPersistentData()
        Sub AddVolatileData(path As GH_Path, index As Integer, data As Object)
        Sub AddVolatileDataList(path As GH_Path, data As IEnumerable)
        Sub ClearData()
        Sub CollectData()
        Sub ExpireSolution(recompute As Boolean)
        ''' <summary>The value as this parameter's goo, or Nothing when it does not cast.</summary>
        Function CastToGoo(data As Object) As IGH_Goo
    End Interface

    Friend Interface IGH_ParamInternal
        Property OwnerComponent As GH_Component
        ReadOnly Property TopLevelObject As GH_ActiveObject
        Sub AddRecipient(recipient As IGH_Param)
        Sub RemoveRecipient(recipient As IGH_Param)
    End Interface

    Public MustInherit Class GH_Param(Of T As {Class, IGH_Goo})
        Inherits GH_ActiveObject
        Implements IGH_Param, IGH_ParamInternal

        Protected m_data As New GH_Structure(Of T)
        Private ReadOnly m_persistent As New GH_Structure(Of T)
        Private ReadOnly m_sources As New List(Of IGH_Param)
        Private ReadOnly m_recipients As New List(Of IGH_Param)
        Private m_owner As GH_Component

        Protected Sub New(tag As GH_InstanceDescription)
            Me.New(tag, GH_ParamAccess.item)
        End Sub

        Protected Sub New(tag As GH_InstanceDescription, access As GH_ParamAccess)
            MyBase.New(tag)
            Me.Access = access
        End Sub

        Protected Sub New(name As String, nickname As String, description As String, category As String, subcategory As String, access As GH_ParamAccess)
            Me.New(New GH_InstanceDescription(name, nickname, description, category, subcategory), access)
        End Sub

        Public Property Access As GH_ParamAccess Implements IGH_Param.Access
        Public Property [Optional] As Boolean Implements IGH_Param.Optional
        Public Property Hidden As Boolean Implements IGH_Param.Hidden

        Private Property IGH_Param_Name As String Implements IGH_Param.Name
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property

        Private Property IGH_Param_NickName As String Implements IGH_Param.NickName
            Get
                Return NickName
            End Get
            Set(value As String)
                NickName = value
            End Set
        End Property

        Private Property IGH_Param_Description As String Implements IGH_Param.Description
            Get
                Return Description
            End Get
            Set(value As String)
                Description = value
            End Set
        End Property

        Private Property IGH_Param_Locked As Boolean Implements IGH_Param.Locked
            Get
                Return Locked
            End Get
            Set(value As Boolean)
                Locked = value
            End Set
        End Property

        Private ReadOnly Property IGH_Param_InstanceGuid As Guid Implements IGH_Param.InstanceGuid
            Get
                Return InstanceGuid
            End Get
        End Property

        Private ReadOnly Property IGH_Param_Attributes As IGH_Attributes Implements IGH_Param.Attributes
            Get
                Return Attributes
            End Get
        End Property

        Private Property OwnerComponent As GH_Component Implements IGH_ParamInternal.OwnerComponent
            Get
                Return m_owner
            End Get
            Set(value As GH_Component)
                m_owner = value
            End Set
        End Property

        Private ReadOnly Property TopLevelObject As GH_ActiveObject Implements IGH_ParamInternal.TopLevelObject
            Get
                If m_owner IsNot Nothing Then Return m_owner
                Return Me
            End Get
        End Property

        Public Overridable ReadOnly Property TypeName As String Implements IGH_Param.TypeName
            Get
                Return GetType(T).Name
            End Get
        End Property

        Public ReadOnly Property Type As Type Implements IGH_Param.Type
            Get
                Return GetType(T)
            End Get
        End Property

        Public ReadOnly Property VolatileData As IGH_Structure Implements IGH_Param.VolatileData
            Get
                Return m_data
            End Get
        End Property

        Public ReadOnly Property VolatileDataCount As Integer Implements IGH_Param.VolatileDataCount
            Get
                Return m_data.DataCount
            End Get
        End Property

        Public ReadOnly Property PersistentData As GH_Structure(Of T)
            Get
                Return m_persistent
            End Get
        End Property

        Public ReadOnly Property Sources As IList(Of IGH_Param) Implements IGH_Param.Sources
            Get
                Return m_sources.AsReadOnly()
            End Get
        End Property

        Public ReadOnly Property Recipients As IList(Of IGH_Param) Implements IGH_Param.Recipients
            Get
                Return m_recipients.AsReadOnly()
            End Get
        End Property

        Public ReadOnly Property SourceCount As Integer Implements IGH_Param.SourceCount
            Get
                Return m_sources.Count
            End Get
        End Property

        ''' <summary>Wires the source's output into this parameter.</summary>
        Public Sub AddSource(source As IGH_Param) Implements IGH_Param.AddSource
            If source Is Nothing OrElse m_sources.Contains(source) Then Return
            m_sources.Add(source)
            Dim typed As IGH_ParamInternal = TryCast(source, IGH_ParamInternal)
            If typed IsNot Nothing Then typed.AddRecipient(Me)
        End Sub

        Public Sub RemoveAllSources() Implements IGH_Param.RemoveAllSources
            For Each s As IGH_Param In m_sources
                Dim typed As IGH_ParamInternal = TryCast(s, IGH_ParamInternal)
                If typed IsNot Nothing Then typed.RemoveRecipient(Me)
            Next
            m_sources.Clear()
        End Sub

        ''' <summary>Replaces the persistent data with the values, each cast into this parameter's goo.</summary>
        Public Sub SetPersistentData(ParamArray values As Object()) Implements IGH_Param.SetPersistentData
            m_persistent.Clear()
            If values Is Nothing Then Return
            For Each v As Object In values
                m_persistent.Append(CastToT(v))
            Next
        End Sub

        Public Sub SetPersistentDataList(values As IEnumerable) Implements IGH_Param.SetPersistentDataList
            m_persistent.Clear()
            If values Is Nothing Then Return
            For Each v As Object In values
                m_persistent.Append(CastToT(v))
            Next
        End Sub

        Public Sub ClearPersistentData() Implements IGH_Param.ClearPersistentData
            m_persistent.Clear()
        End Sub

        Public Sub AddVolatileData(path As GH_Path, index As Integer, data As Object) Implements IGH_Param.AddVolatileData
            Dim goo As T = CastToT(data)
            If data IsNot Nothing AndAlso goo Is Nothing Then ReportCastFailure(data)
            If index < 0 Then m_data.Append(goo, path) Else m_data.Insert(goo, path, index)
        End Sub

        Public Sub AddVolatileDataList(path As GH_Path, data As IEnumerable) Implements IGH_Param.AddVolatileDataList
            Dim branch As List(Of T) = m_data.EnsurePath(path)
            If data Is Nothing Then Return
            For Each item As Object In data
                Dim goo As T = CastToT(item)
                If item IsNot Nothing AndAlso goo Is Nothing Then ReportCastFailure(item)
                branch.Add(goo)
            Next
        End Sub

        Private Sub ReportCastFailure(data As Object)
            Dim target As GH_ActiveObject = If(m_owner, CType(Me, GH_ActiveObject))
            target.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, String.Format("Data conversion failed from {0} to {1}", data.GetType().Name, TypeName))
        End Sub

        Public Function CastToGoo(data As Object) As IGH_Goo Implements IGH_Param.CastToGoo
            Return CastToT(data)
        End Function

        ''' <summary>The value as a T: taken as it is, or unwrapped from other goo and cast anew.</summary>
        Protected Overridable Function CastToT(data As Object) As T
            If data Is Nothing Then Return Nothing
            If TypeOf data Is T Then Return DirectCast(data, T)
            Dim goo As IGH_Goo = TryCast(data, IGH_Goo)
            If goo IsNot Nothing Then
                Dim direct As T = Nothing
                If goo.CastTo(direct) Then Return direct
                data = goo.ScriptVariable()
                If data Is Nothing Then Return Nothing
            End If
            Dim made As T = InstantiateT()
            If made IsNot Nothing AndAlso made.CastFrom(data) Then Return made
            Return Nothing
        End Function

        Protected Overridable Function InstantiateT() As T
            If GetType(T).IsAbstract OrElse GetType(T).IsInterface Then Return Nothing
            Return DirectCast(Activator.CreateInstance(GetType(T)), T)
        End Function

        Public Overrides Sub CreateAttributes()
            m_attributes = New Grasshopper.Kernel.Attributes.GH_FloatingParamAttributes(Me)
        End Sub

        Public Overrides Sub ClearData() Implements IGH_Param.ClearData
            m_data.Clear()
            ClearRuntimeMessages()
        End Sub

        ''' <summary>Fills the volatile data from the sources, or without sources from CollectVolatileData_Custom.</summary>
        Public Overrides Sub CollectData() Implements IGH_Param.CollectData
            m_data.Clear()
            If m_sources.Count > 0 Then
                CollectVolatileData_FromSources()
            Else
                CollectVolatileData_Custom()
            End If
        End Sub

        ''' <summary>Without sources: the persistent data.</summary>
        Protected Overridable Sub CollectVolatileData_Custom()
            m_data.Clear()
            For Each path As GH_Path In m_persistent.Paths
                For Each item As T In m_persistent.Branch(path)
                    m_data.Append(item, path)
                Next
            Next
        End Sub

        Protected Overridable Sub CollectVolatileData_FromSources()
            For Each s As IGH_Param In m_sources
                Dim tree As IGH_Structure = s.VolatileData
                For Each path As GH_Path In tree.Paths
                    AddVolatileDataList(path, tree.Branch(path))
                Next
            Next
        End Sub

        ''' <summary>A floating parameter's solution is its collected data.</summary>
        Public Overrides Sub ComputeData()
            If m_owner IsNot Nothing Then Return
            CollectData()
            Phase = GH_SolutionPhase.Computed
        End Sub

        Private Sub IGH_Param_ExpireSolution(recompute As Boolean) Implements IGH_Param.ExpireSolution
            If m_owner IsNot Nothing Then
                m_owner.ExpireSolution(recompute)
            Else
                ExpireSolution(recompute)
            End If
        End Sub

        Friend Overrides Function DownstreamObjects() As IEnumerable(Of GH_ActiveObject)
            Dim result As New List(Of GH_ActiveObject)
            For Each r As IGH_Param In m_recipients
                result.Add(DirectCast(r, IGH_ParamInternal).TopLevelObject)
            Next
            Return result
        End Function

        Private Sub AddRecipient(recipient As IGH_Param) Implements IGH_ParamInternal.AddRecipient
            If Not m_recipients.Contains(recipient) Then m_recipients.Add(recipient)
        End Sub

        Private Sub RemoveRecipient(recipient As IGH_Param) Implements IGH_ParamInternal.RemoveRecipient
            m_recipients.Remove(recipient)
        End Sub

        Public Overrides Function Write(writer As GH_IO.Serialization.GH_IWriter) As Boolean
            MyBase.Write(writer)
            writer.SetInt32("Access", CInt(Access))
            writer.SetBoolean("Optional", [Optional])
            writer.SetBoolean("Hidden", Hidden)
            Return True
        End Function

        Public Overrides Function Read(reader As GH_IO.Serialization.GH_IReader) As Boolean
            MyBase.Read(reader)
            Dim i As Integer
            If reader.TryGetInt32("Access", i) Then Access = CType(i, GH_ParamAccess)
            Dim b As Boolean
            If reader.TryGetBoolean("Optional", b) Then [Optional] = b
            If reader.TryGetBoolean("Hidden", b) Then Hidden = b
            Return True
        End Function
    End Class

End Namespace

Namespace Grasshopper.Kernel.Parameters

    Public Class Param_Number
        Inherits GH_Param(Of GH_Number)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Number", "Num", "Contains a collection of floating point numbers", "Params", "Primitive"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a001")
            End Get
        End Property
    End Class

    Public Class Param_Integer
        Inherits GH_Param(Of GH_Integer)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Integer", "Int", "Contains a collection of integer numbers", "Params", "Primitive"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a002")
            End Get
        End Property
    End Class

    Public Class Param_Boolean
        Inherits GH_Param(Of GH_Boolean)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Boolean", "Bool", "Contains a collection of true/false values", "Params", "Primitive"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a003")
            End Get
        End Property
    End Class

    Public Class Param_String
        Inherits GH_Param(Of GH_String)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Text", "Txt", "Contains a collection of text fragments", "Params", "Primitive"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a004")
            End Get
        End Property
    End Class

    Public Class Param_Point
        Inherits GH_Param(Of GH_Point)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Point", "Pt", "Contains a collection of points", "Params", "Geometry"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a005")
            End Get
        End Property
    End Class

    Public Class Param_Plane
        Inherits GH_Param(Of GH_Plane)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Plane", "Pln", "Contains a collection of planes", "Params", "Geometry"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a006")
            End Get
        End Property
    End Class

    Public Class Param_Box
        Inherits GH_Param(Of GH_Box)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Box", "Box", "Contains a collection of boxes", "Params", "Geometry"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a007")
            End Get
        End Property
    End Class

    Public Class Param_Curve
        Inherits GH_Param(Of GH_Curve)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Curve", "Crv", "Contains a collection of generic curves", "Params", "Geometry"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a008")
            End Get
        End Property
    End Class

    Public Class Param_Brep
        Inherits GH_Param(Of GH_Brep)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Brep", "Brep", "Contains a collection of Breps", "Params", "Geometry"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a009")
            End Get
        End Property
    End Class

    Public Class Param_Mesh
        Inherits GH_Param(Of GH_Mesh)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Mesh", "Mesh", "Contains a collection of polygon meshes", "Params", "Geometry"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a00a")
            End Get
        End Property
    End Class

    ''' <summary>Any geometry: curves, breps, meshes, boxes, points, planes and other objects.</summary>
    Public Class Param_Geometry
        Inherits GH_Param(Of IGH_GeometricGoo)

        Public Sub New()
            MyBase.New(New GH_InstanceDescription("Geometry", "Geo", "Contains a collection of generic geometry", "Params", "Geometry"))
        End Sub

        Public Overrides ReadOnly Property ComponentGuid As Guid
            Get
                Return New Guid("6f3c1a52-0b7e-4d1a-9a35-21b6f0c1a00b")
            End Get
        End Property

        Public Overrides ReadOnly Property TypeName As String
            Get
                Return "Geometry"
            End Get
        End Property

        Protected Overrides Function CastToT(data As Object) As IGH_GeometricGoo
            Return GH_Convert.ToGeometricGoo(data)
        End Function
    End Class

End Namespace
