' Stand-in for Grasshopper, namespace Grasshopper.Kernel: document objects, components with their
' parameter managers, and the data access that carries data in and out of SolveInstance.
'
' How a caller runs a component here (what the canvas and the solver do in the real program):
'   Dim c As New SomeComponent()
'   c.Params.Input(0).SetPersistentData(value)          ' or SetPersistentDataList / AddSource(otherParam)
'   c.ExpireSolution(True)                               ' collects the inputs and solves (also downstream)
'   c.Params.Output(0).VolatileData.AllData(True)        ' the results, as goo
'   c.RuntimeMessages(GH_RuntimeMessageLevel.Warning)    ' what the solve reported
'   c.Attributes.RespondToMouseDoubleClick(New GH_Canvas(), New GH_CanvasMouseEvent(MouseButtons.Left, PointF.Empty))
Imports Grasshopper.GUI
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.Kernel.Data
Imports Grasshopper.Kernel.Parameters
Imports Grasshopper.Kernel.Types
Imports GH_IO.Serialization
Imports Rhino.Geometry

Namespace Grasshopper.Kernel

    Public Enum GH_ParamAccess
        item = 0
        list = 1
        tree = 2
    End Enum

    <Flags>
    Public Enum GH_Exposure
        hidden = -1
        primary = 2
        secondary = 4
        tertiary = 8
        quarternary = 16
        obscure = 32
    End Enum

    Public Enum GH_RuntimeMessageLevel
        Blank = 0
        Remark = 1
        Warning = 10
        [Error] = 20
    End Enum

    Public Enum GH_SolutionPhase
        Blank = 0
        Collecting = 1
        Collected = 2
        Computing = 3
        Computed = 4
        Failed = 5
    End Enum

    ''' <summary>Name, nickname, description, category and subcategory of an object.</summary>
    Public Class GH_InstanceDescription
        Public Sub New(name As String, nickname As String, description As String, category As String, subcategory As String)
            Me.Name = name
            Me.NickName = nickname
            Me.Description = description
            Me.Category = category
            Me.SubCategory = subcategory
        End Sub

        Public Property Name As String
        Public Property NickName As String
        Public Property Description As String
        Public Property Category As String
        Public Property SubCategory As String
    End Class

    ''' <summary>The fonts the canvas draws with.</summary>
    Public NotInheritable Class GH_FontServer
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Standard As New Font(FontFamily.GenericSansSerif, 8.0F)
        Public Shared ReadOnly Property StandardBold As New Font(FontFamily.GenericSansSerif, 8.0F, FontStyle.Bold)
        Public Shared ReadOnly Property Small As New Font(FontFamily.GenericSansSerif, 6.0F)
        Public Shared ReadOnly Property Large As New Font(FontFamily.GenericSansSerif, 12.0F)
    End Class

    ''' <summary>Anything that can sit on the canvas.</summary>
    Public MustInherit Class GH_DocumentObject
        Protected m_attributes As IGH_Attributes
        Private m_icon As Bitmap

        Protected Sub New(tag As GH_InstanceDescription)
            Me.New(tag.Name, tag.NickName, tag.Description, tag.Category, tag.SubCategory)
        End Sub

        Protected Sub New(name As String, nickname As String, description As String, category As String, subCategory As String)
            Me.Name = name
            Me.NickName = nickname
            Me.Description = description
            Me.Category = category
            Me.SubCategory = subCategory
            InstanceGuid = Guid.NewGuid()
        End Sub

        Public Property Name As String
        Public Property NickName As String
        Public Property Description As String
        Public Property Category As String
        Public Property SubCategory As String
        Public Property InstanceGuid As Guid

        Public MustOverride ReadOnly Property ComponentGuid As Guid

        Public Overridable ReadOnly Property Exposure As GH_Exposure
            Get
                Return GH_Exposure.primary
            End Get
        End Property

        ''' <summary>The canvas attributes, made by CreateAttributes on first use.</summary>
        Public Property Attributes As IGH_Attributes
            Get
                If m_attributes Is Nothing Then CreateAttributes()
                Return m_attributes
            End Get
            Set(value As IGH_Attributes)
                m_attributes = value
            End Set
        End Property

        Public MustOverride Sub CreateAttributes()

        Public Sub SetIconOverride(icon As Bitmap)
            m_icon = icon
        End Sub

        Public ReadOnly Property Icon_24x24 As Bitmap
            Get
                Return m_icon
            End Get
        End Property

        ''' <summary>Undo is not kept here; the returned id is empty.</summary>
        Public Function RecordUndoEvent(undoName As String) As Guid
            Return Guid.Empty
        End Function

        ''' <summary>Fills the object's context menu: the standard items, then the object's own.</summary>
        Public Overridable Function AppendMenuItems(menu As ToolStripDropDown) As Boolean
            Menu_AppendGenericMenuItem(menu, NickName)
            AppendAdditionalMenuItems(menu)
            Return True
        End Function

        Public Overridable Sub AppendAdditionalMenuItems(menu As ToolStripDropDown)
        End Sub

        Public Shared Function Menu_AppendGenericMenuItem(menu As ToolStripDropDown, text As String) As ToolStripMenuItem
            Return Menu_AppendGenericMenuItem(menu, text, Nothing, Nothing, Nothing, True, False)
        End Function

        Public Shared Function Menu_AppendGenericMenuItem(menu As ToolStripDropDown, text As String, click As EventHandler) As ToolStripMenuItem
            Return Menu_AppendGenericMenuItem(menu, text, click, Nothing, Nothing, True, False)
        End Function

        Public Shared Function Menu_AppendGenericMenuItem(menu As ToolStripDropDown, text As String, click As EventHandler, icon As Image, tag As Object, enabled As Boolean, checked As Boolean) As ToolStripMenuItem
            Dim item As New ToolStripMenuItem(text, icon)
            If click IsNot Nothing Then AddHandler item.Click, click
            item.Tag = tag
            item.Enabled = enabled
            item.Checked = checked
            If menu IsNot Nothing Then menu.Items.Add(item)
            Return item
        End Function

        Public Shared Function Menu_AppendSeparator(menu As ToolStripDropDown) As ToolStripSeparator
            Dim sep As New ToolStripSeparator()
            If menu IsNot Nothing Then menu.Items.Add(sep)
            Return sep
        End Function

        ''' <summary>Writes the object's names and id into the chunk.</summary>
        Public Overridable Function Write(writer As GH_IWriter) As Boolean
            writer.SetGuid("InstanceGuid", InstanceGuid)
            writer.SetString("Name", Name)
            writer.SetString("NickName", NickName)
            writer.SetString("Description", Description)
            Return True
        End Function

        Public Overridable Function Read(reader As GH_IReader) As Boolean
            Dim g As Guid
            If reader.TryGetGuid("InstanceGuid", g) Then InstanceGuid = g
            Dim s As String = Nothing
            If reader.TryGetString("Name", s) Then Name = s
            If reader.TryGetString("NickName", s) Then NickName = s
            If reader.TryGetString("Description", s) Then Description = s
            Return True
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("{0} ({1})", Name, NickName)
        End Function
    End Class

    ''' <summary>An object that takes part in solutions: it collects data, computes and can be expired.</summary>
    Public MustInherit Class GH_ActiveObject
        Inherits GH_DocumentObject

        Private ReadOnly m_messages As New List(Of KeyValuePair(Of GH_RuntimeMessageLevel, String))

        Protected Sub New(tag As GH_InstanceDescription)
            MyBase.New(tag)
        End Sub

        Protected Sub New(name As String, nickname As String, description As String, category As String, subCategory As String)
            MyBase.New(name, nickname, description, category, subCategory)
        End Sub

        ''' <summary>A locked (disabled) object computes nothing.</summary>
        Public Property Locked As Boolean
        Public Property Phase As GH_SolutionPhase

        Public Sub AddRuntimeMessage(level As GH_RuntimeMessageLevel, text As String)
            m_messages.Add(New KeyValuePair(Of GH_RuntimeMessageLevel, String)(level, text))
        End Sub

        Public Sub ClearRuntimeMessages()
            m_messages.Clear()
        End Sub

        Public Function RuntimeMessages(level As GH_RuntimeMessageLevel) As IList(Of String)
            Return m_messages.Where(Function(m) m.Key = level).Select(Function(m) m.Value).ToList()
        End Function

        Public ReadOnly Property RuntimeMessageLevel As GH_RuntimeMessageLevel
            Get
                If m_messages.Count = 0 Then Return GH_RuntimeMessageLevel.Blank
                Return m_messages.Max(Function(m) m.Key)
            End Get
        End Property

        Public MustOverride Sub ClearData()
        Public MustOverride Sub CollectData()
        Public MustOverride Sub ComputeData()

        ''' <summary>The objects fed directly by this one.</summary>
        Friend MustOverride Function DownstreamObjects() As IEnumerable(Of GH_ActiveObject)

        ''' <summary>
        ''' Clears the data of this object and of everything downstream of it; with recompute, solves
        ''' them again in order (this one first), as a new solution of the document does.
        ''' </summary>
        Public Overridable Sub ExpireSolution(recompute As Boolean)
            Dim order As New List(Of GH_ActiveObject)
            Dim visited As New HashSet(Of GH_ActiveObject)
            Visit(Me, visited, order)
            order.Reverse()
            For Each o As GH_ActiveObject In order
                o.ClearData()
                o.Phase = GH_SolutionPhase.Blank
            Next
            If recompute Then
                For Each o As GH_ActiveObject In order
                    o.ComputeData()
                Next
            End If
        End Sub

        Private Shared Sub Visit(o As GH_ActiveObject, visited As HashSet(Of GH_ActiveObject), order As List(Of GH_ActiveObject))
            If Not visited.Add(o) Then Return
            For Each d As GH_ActiveObject In o.DownstreamObjects()
                Visit(d, visited, order)
            Next
            order.Add(o)
        End Sub
    End Class

    ''' <summary>A component: input and output parameters around a SolveInstance.</summary>
    Public MustInherit Class GH_Component
        Inherits GH_ActiveObject

        Private ReadOnly m_params As GH_ComponentParamServer

        Protected Sub New(name As String, nickname As String, description As String, category As String, subCategory As String)
            MyBase.New(name, nickname, description, category, subCategory)
            m_params = New GH_ComponentParamServer()
            RegisterInputParams(New GH_InputParamManager(Me))
            RegisterOutputParams(New GH_OutputParamManager(Me))
        End Sub

        Public ReadOnly Property Params As GH_ComponentParamServer
            Get
                Return m_params
            End Get
        End Property

        Protected MustOverride Sub RegisterInputParams(pManager As GH_InputParamManager)
        Protected MustOverride Sub RegisterOutputParams(pManager As GH_OutputParamManager)
        Protected MustOverride Sub SolveInstance(DA As IGH_DataAccess)

        Protected Overridable Sub BeforeSolveInstance()
        End Sub

        Protected Overridable Sub AfterSolveInstance()
        End Sub

        Public Overrides Sub CreateAttributes()
            m_attributes = New Grasshopper.Kernel.Attributes.GH_ComponentAttributes(Me)
        End Sub

        ''' <summary>The number of times the last solution ran SolveInstance.</summary>
        Public ReadOnly Property IterationCount As Integer

        Public Overrides Sub ClearData()
            For Each p As IGH_Param In m_params.Output
                p.ClearData()
            Next
            ClearRuntimeMessages()
            _IterationCount = 0
        End Sub

        Public Overrides Sub CollectData()
            For Each p As IGH_Param In m_params.Input
                p.CollectData()
            Next
        End Sub

        ''' <summary>
        ''' Collects the inputs and runs SolveInstance: once, or once per item of the longest
        ''' item-access input. An input without data stops the solution with a warning; an exception
        ''' from SolveInstance becomes an error message.
        ''' </summary>
        Public Overrides Sub ComputeData()
            ClearData()
            If Locked Then Return
            Phase = GH_SolutionPhase.Collecting
            CollectData()
            Phase = GH_SolutionPhase.Computing
            For Each p As IGH_Param In m_params.Input
                If Not p.Optional AndAlso p.VolatileData.DataCount = 0 Then
                    AddRuntimeMessage(GH_RuntimeMessageLevel.Warning, String.Format("Input parameter {0} failed to collect data", p.NickName))
                    Phase = GH_SolutionPhase.Failed
                    Return
                End If
            Next
            Dim count As Integer = 1
            For Each p As IGH_Param In m_params.Input
                If p.Access = GH_ParamAccess.item Then count = Math.Max(count, p.VolatileData.DataCount)
            Next
            BeforeSolveInstance()
            For i As Integer = 0 To count - 1
                Dim da As New GH_DataAccess(Me, i, count)
                _IterationCount = i + 1
                Try
                    SolveInstance(da)
                Catch ex As Exception
                    AddRuntimeMessage(GH_RuntimeMessageLevel.Error, "Solution exception:" & ex.Message)
                End Try
                If da.Aborted Then Exit For
            Next
            AfterSolveInstance()
            Phase = GH_SolutionPhase.Computed
        End Sub

        Friend Overrides Function DownstreamObjects() As IEnumerable(Of GH_ActiveObject)
            Dim result As New List(Of GH_ActiveObject)
            For Each p As IGH_Param In m_params.Output
                For Each r As IGH_Param In p.Recipients
                    result.Add(DirectCast(r, IGH_ParamInternal).TopLevelObject)
                Next
            Next
            Return result
        End Function

        ''' <summary>Registers input parameters, in the order SolveInstance reads them.</summary>
        Public Class GH_InputParamManager
            Private ReadOnly m_owner As GH_Component

            Friend Sub New(owner As GH_Component)
                m_owner = owner
            End Sub

            Public ReadOnly Property ParamCount As Integer
                Get
                    Return m_owner.m_params.Input.Count
                End Get
            End Property

            Default Public ReadOnly Property Item(index As Integer) As IGH_Param
                Get
                    Return m_owner.m_params.Input(index)
                End Get
            End Property

            Public Function AddParameter(param As IGH_Param) As Integer
                DirectCast(param, IGH_ParamInternal).OwnerComponent = m_owner
                m_owner.m_params.Input.Add(param)
                Return m_owner.m_params.Input.Count - 1
            End Function

            ''' <summary>Turns off the preview of the parameter at the index.</summary>
            Public Sub HideParameter(index As Integer)
                m_owner.m_params.Input(index).Hidden = True
            End Sub

            Private Function Add(param As IGH_Param, name As String, nickname As String, description As String, access As GH_ParamAccess, ParamArray defaults As Object()) As Integer
                param.Name = name
                param.NickName = nickname
                param.Description = description
                param.Access = access
                If defaults IsNot Nothing AndAlso defaults.Length > 0 Then param.SetPersistentData(defaults)
                Return AddParameter(param)
            End Function

            Public Sub Register_BooleanParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Boolean(), name, nickname, description, access)
            End Sub

            Public Sub Register_DoubleParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Number(), name, nickname, description, access)
            End Sub

            Public Sub Register_IntegerParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Integer(), name, nickname, description, access)
            End Sub

            Public Sub Register_StringParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_String(), name, nickname, description, access)
            End Sub

            Public Sub Register_PointParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Point(), name, nickname, description, access)
            End Sub

            Public Sub Register_PlaneParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Plane(), name, nickname, description, access)
            End Sub

            Public Sub Register_BoxParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Box(), name, nickname, description, access)
            End Sub

            Public Sub Register_CurveParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Curve(), name, nickname, description, access)
            End Sub

            Public Sub Register_BRepParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Brep(), name, nickname, description, access)
            End Sub

            Public Sub Register_MeshParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Mesh(), name, nickname, description, access)
            End Sub

            Public Sub Register_GeometryParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Geometry(), name, nickname, description, access)
            End Sub

            Public Sub Register_BooleanParam(name As String, nickname As String, description As String, defaultValue As Boolean)
                Add(New Param_Boolean(), name, nickname, description, GH_ParamAccess.item, defaultValue)
            End Sub

            Public Sub Register_DoubleParam(name As String, nickname As String, description As String, defaultValue As Double)
                Add(New Param_Number(), name, nickname, description, GH_ParamAccess.item, defaultValue)
            End Sub

            Public Sub Register_DoubleParam(name As String, nickname As String, description As String, defaultValue As Double, access As GH_ParamAccess)
                Add(New Param_Number(), name, nickname, description, access, defaultValue)
            End Sub

            Public Sub Register_IntegerParam(name As String, nickname As String, description As String, defaultValue As Integer)
                Add(New Param_Integer(), name, nickname, description, GH_ParamAccess.item, defaultValue)
            End Sub

            Public Sub Register_IntegerParam(name As String, nickname As String, description As String, defaultValue As Integer, access As GH_ParamAccess)
                Add(New Param_Integer(), name, nickname, description, access, defaultValue)
            End Sub

            Public Sub Register_StringParam(name As String, nickname As String, description As String, defaultValue As String)
                Add(New Param_String(), name, nickname, description, GH_ParamAccess.item, defaultValue)
            End Sub

            Public Sub Register_StringParam(name As String, nickname As String, description As String, defaultValue As String, access As GH_ParamAccess)
                Add(New Param_String(), name, nickname, description, access, defaultValue)
            End Sub

            Public Sub Register_PointParam(name As String, nickname As String, description As String, defaultValue As Point3d)
                Add(New Param_Point(), name, nickname, description, GH_ParamAccess.item, defaultValue)
            End Sub

            Public Sub Register_PlaneParam(name As String, nickname As String, description As String, defaultValue As Plane)
                Add(New Param_Plane(), name, nickname, description, GH_ParamAccess.item, defaultValue)
            End Sub

        End Class

        ''' <summary>Registers output parameters, in the order SolveInstance sets them.</summary>
        Public Class GH_OutputParamManager
            Private ReadOnly m_owner As GH_Component

            Friend Sub New(owner As GH_Component)
                m_owner = owner
            End Sub

            Public ReadOnly Property ParamCount As Integer
                Get
                    Return m_owner.m_params.Output.Count
                End Get
            End Property

            Default Public ReadOnly Property Item(index As Integer) As IGH_Param
                Get
                    Return m_owner.m_params.Output(index)
                End Get
            End Property

            Public Function AddParameter(param As IGH_Param) As Integer
                DirectCast(param, IGH_ParamInternal).OwnerComponent = m_owner
                m_owner.m_params.Output.Add(param)
                Return m_owner.m_params.Output.Count - 1
            End Function

            Public Sub HideParameter(index As Integer)
                m_owner.m_params.Output(index).Hidden = True
            End Sub

            Private Sub Add(param As IGH_Param, name As String, nickname As String, description As String, access As GH_ParamAccess)
                param.Name = name
                param.NickName = nickname
                param.Description = description
                param.Access = access
                AddParameter(param)
            End Sub

            Public Sub Register_BooleanParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Boolean(), name, nickname, description, access)
            End Sub

            Public Sub Register_DoubleParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Number(), name, nickname, description, access)
            End Sub

            Public Sub Register_IntegerParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Integer(), name, nickname, description, access)
            End Sub

            Public Sub Register_StringParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_String(), name, nickname, description, access)
            End Sub

            Public Sub Register_PointParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Point(), name, nickname, description, access)
            End Sub

            Public Sub Register_PlaneParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Plane(), name, nickname, description, access)
            End Sub

            Public Sub Register_BoxParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Box(), name, nickname, description, access)
            End Sub

            Public Sub Register_CurveParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Curve(), name, nickname, description, access)
            End Sub

            Public Sub Register_BRepParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Brep(), name, nickname, description, access)
            End Sub

            Public Sub Register_MeshParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Mesh(), name, nickname, description, access)
            End Sub

            Public Sub Register_GeometryParam(name As String, nickname As String, description As String, Optional access As GH_ParamAccess = GH_ParamAccess.item)
                Add(New Param_Geometry(), name, nickname, description, access)
            End Sub
        End Class
    End Class

    ''' <summary>A component's input and output parameters.</summary>
    Public Class GH_ComponentParamServer
        Friend Sub New()
        End Sub

        Public ReadOnly Property Input As New List(Of IGH_Param)
        Public ReadOnly Property Output As New List(Of IGH_Param)
    End Class

    ''' <summary>What SolveInstance reads its inputs from and writes its outputs to.</summary>
    Public Interface IGH_DataAccess
        ReadOnly Property Iteration As Integer
        Function GetData(Of T)(index As Integer, ByRef destination As T) As Boolean
        Function GetData(Of T)(name As String, ByRef destination As T) As Boolean
        Function GetDataList(Of T)(index As Integer, list As List(Of T)) As Boolean
        Function GetDataList(Of T)(name As String, list As List(Of T)) As Boolean
        Function GetDataTree(Of T As IGH_Goo)(index As Integer, ByRef tree As GH_Structure(Of T)) As Boolean
        Function SetData(index As Integer, data As Object) As Boolean
        Function SetData(name As String, data As Object) As Boolean
        Function SetDataList(index As Integer, data As IEnumerable) As Boolean
        Function SetDataList(name As String, data As IEnumerable) As Boolean
        Function SetDataTree(index As Integer, tree As IGH_Structure) As Boolean
        Function ParameterTargetPath(index As Integer) As GH_Path
        Function ParameterTargetIndex(index As Integer) As Integer
        Sub AbortComponentSolution()
    End Interface

    ''' <summary>
    ''' The data access of one run of SolveInstance. An item input gives the item of this run (the
    ''' last one when its list is shorter than the longest); a list input gives all its items; a
    ''' tree input gives its whole tree. Outputs go to branch {0} while the component runs once; when
    ''' it runs once per item, items still go to {0} and lists go to the run's own branch {i}.
    ''' </summary>
    Public Class GH_DataAccess
        Implements IGH_DataAccess

        Private ReadOnly m_component As GH_Component

        Public Sub New(component As GH_Component, iteration As Integer, iterationCount As Integer)
            m_component = component
            Me.Iteration = iteration
            Me.IterationCount = iterationCount
        End Sub

        Public ReadOnly Property Iteration As Integer Implements IGH_DataAccess.Iteration
        Public ReadOnly Property IterationCount As Integer
        Public Property Aborted As Boolean

        Private Function InputIndex(name As String) As Integer
            Return m_component.Params.Input.FindIndex(Function(p) p.Name = name OrElse p.NickName = name)
        End Function

        Private Function OutputIndex(name As String) As Integer
            Return m_component.Params.Output.FindIndex(Function(p) p.Name = name OrElse p.NickName = name)
        End Function

        Private Function InputItems(index As Integer) As List(Of IGH_Goo)
            If index < 0 OrElse index >= m_component.Params.Input.Count Then Return New List(Of IGH_Goo)
            Return m_component.Params.Input(index).VolatileData.AllData(False).ToList()
        End Function

        ''' <summary>The goo itself when T can hold it, else the goo's cast to T.</summary>
        Public Shared Function Convert(Of T)(goo As IGH_Goo, ByRef target As T) As Boolean
            If goo Is Nothing Then Return False
            If GetType(T).IsInstanceOfType(goo) Then
                target = DirectCast(CObj(goo), T)
                Return True
            End If
            Return goo.CastTo(target)
        End Function

        Public Function GetData(Of T)(index As Integer, ByRef destination As T) As Boolean Implements IGH_DataAccess.GetData
            Dim items As List(Of IGH_Goo) = InputItems(index)
            If items.Count = 0 Then Return False
            Dim goo As IGH_Goo = items(Math.Min(Iteration, items.Count - 1))
            If Convert(goo, destination) Then Return True
            If goo IsNot Nothing Then m_component.AddRuntimeMessage(GH_RuntimeMessageLevel.Error, String.Format("Data conversion failed from {0} to {1}", goo.TypeName, GetType(T).Name))
            Return False
        End Function

        Public Function GetData(Of T)(name As String, ByRef destination As T) As Boolean Implements IGH_DataAccess.GetData
            Return GetData(InputIndex(name), destination)
        End Function

        Public Function GetDataList(Of T)(index As Integer, list As List(Of T)) As Boolean Implements IGH_DataAccess.GetDataList
            If list Is Nothing Then Return False
            Dim items As List(Of IGH_Goo) = InputItems(index)
            If items.Count = 0 Then Return False
            For Each goo As IGH_Goo In items
                If goo Is Nothing Then Continue For
                Dim value As T = Nothing
                If Convert(goo, value) Then
                    list.Add(value)
                Else
                    m_component.AddRuntimeMessage(GH_RuntimeMessageLevel.Warning, String.Format("Data conversion failed from {0} to {1}", goo.TypeName, GetType(T).Name))
                End If
            Next
            Return True
        End Function

        Public Function GetDataList(Of T)(name As String, list As List(Of T)) As Boolean Implements IGH_DataAccess.GetDataList
            Return GetDataList(InputIndex(name), list)
        End Function

        Public Function GetDataTree(Of T As IGH_Goo)(index As Integer, ByRef tree As GH_Structure(Of T)) As Boolean Implements IGH_DataAccess.GetDataTree
            If index < 0 OrElse index >= m_component.Params.Input.Count Then Return False
            Dim source As IGH_Structure = m_component.Params.Input(index).VolatileData
            tree = New GH_Structure(Of T)
            For Each path As GH_Path In source.Paths
                Dim branch As List(Of T) = tree.EnsurePath(path)
                For Each item As Object In source.Branch(path)
                    If TypeOf item Is T Then branch.Add(DirectCast(item, T))
                Next
            Next
            Return True
        End Function

        Private Function Output(index As Integer) As IGH_Param
            If index < 0 OrElse index >= m_component.Params.Output.Count Then Return Nothing
            Return m_component.Params.Output(index)
        End Function

        Public Function SetData(index As Integer, data As Object) As Boolean Implements IGH_DataAccess.SetData
            Dim p As IGH_Param = Output(index)
            If p Is Nothing Then Return False
            p.AddVolatileData(New GH_Path(0), -1, data)
            Return True
        End Function

        Public Function SetData(name As String, data As Object) As Boolean Implements IGH_DataAccess.SetData
            Return SetData(OutputIndex(name), data)
        End Function

        Public Function SetDataList(index As Integer, data As IEnumerable) As Boolean Implements IGH_DataAccess.SetDataList
            Dim p As IGH_Param = Output(index)
            If p Is Nothing Then Return False
            p.AddVolatileDataList(If(IterationCount > 1, New GH_Path(Iteration), New GH_Path(0)), data)
            Return True
        End Function

        Public Function SetDataList(name As String, data As IEnumerable) As Boolean Implements IGH_DataAccess.SetDataList
            Return SetDataList(OutputIndex(name), data)
        End Function

        Public Function SetDataTree(index As Integer, tree As IGH_Structure) As Boolean Implements IGH_DataAccess.SetDataTree
            Dim p As IGH_Param = Output(index)
            If p Is Nothing OrElse tree Is Nothing Then Return False
            For Each path As GH_Path In tree.Paths
                p.AddVolatileDataList(path, tree.Branch(path))
            Next
            Return True
        End Function

        ''' <summary>The branch of the input that this run reads from.</summary>
        Public Function ParameterTargetPath(index As Integer) As GH_Path Implements IGH_DataAccess.ParameterTargetPath
            Dim found As GH_Path = Nothing
            Dim at As Integer = 0
            Locate(index, found, at)
            Return found
        End Function

        ''' <summary>The item's index within that branch (0 for list and tree inputs).</summary>
        Public Function ParameterTargetIndex(index As Integer) As Integer Implements IGH_DataAccess.ParameterTargetIndex
            Dim found As GH_Path = Nothing
            Dim at As Integer = 0
            Locate(index, found, at)
            Return at
        End Function

        Private Sub Locate(index As Integer, ByRef path As GH_Path, ByRef itemIndex As Integer)
            path = New GH_Path(0)
            itemIndex = 0
            If index < 0 OrElse index >= m_component.Params.Input.Count Then Return
            Dim param As IGH_Param = m_component.Params.Input(index)
            Dim data As IGH_Structure = param.VolatileData
            If data.PathCount = 0 Then Return
            If param.Access <> GH_ParamAccess.item Then
                path = data.Paths(0)
                Return
            End If
            Dim target As Integer = Math.Min(Iteration, Math.Max(0, data.DataCount - 1))
            For Each p As GH_Path In data.Paths
                Dim n As Integer = data.Branch(p).Count
                If target < n Then
                    path = p
                    itemIndex = target
                    Return
                End If
                target -= n
            Next
        End Sub

        Public Sub AbortComponentSolution() Implements IGH_DataAccess.AbortComponentSolution
            Aborted = True
        End Sub
    End Class

    ''' <summary>Wraps plain values and geometry in the goo that carries them.</summary>
    Public NotInheritable Class GH_Convert
        Private Sub New()
        End Sub

        Public Shared Function ToGeometricGoo(data As Object) As IGH_GeometricGoo
            If data Is Nothing Then Return Nothing
            If TypeOf data Is IGH_GeometricGoo Then Return DirectCast(data, IGH_GeometricGoo)
            If TypeOf data Is IGH_Goo Then data = DirectCast(data, IGH_Goo).ScriptVariable()
            Select Case True
                Case TypeOf data Is Curve : Return New GH_Curve(DirectCast(data, Curve))
                Case TypeOf data Is Brep : Return New GH_Brep(DirectCast(data, Brep))
                Case TypeOf data Is Mesh : Return New GH_Mesh(DirectCast(data, Mesh))
                Case TypeOf data Is Surface
                    Dim b As Brep = DirectCast(data, Surface).ToBrep()
                    Return If(b Is Nothing, Nothing, New GH_Brep(b))
                Case TypeOf data Is GeometryBase : Return New GH_GeometryWrapper(DirectCast(data, GeometryBase))
                Case TypeOf data Is Box : Return New GH_Box(DirectCast(data, Box))
                Case TypeOf data Is BoundingBox : Return New GH_Box(New Box(DirectCast(data, BoundingBox)))
                Case TypeOf data Is Point3d : Return New GH_Point(DirectCast(data, Point3d))
                Case TypeOf data Is Plane : Return New GH_Plane(DirectCast(data, Plane))
                Case TypeOf data Is Polyline : Return New GH_Curve(New PolylineCurve(DirectCast(data, Polyline)))
                Case TypeOf data Is Line : Return New GH_Curve(New LineCurve(DirectCast(data, Line)))
            End Select
            Return Nothing
        End Function

        Public Shared Function ToGoo(data As Object) As IGH_Goo
            If data Is Nothing Then Return Nothing
            If TypeOf data Is IGH_Goo Then Return DirectCast(data, IGH_Goo)
            Select Case True
                Case TypeOf data Is Integer : Return New GH_Integer(CInt(data))
                Case TypeOf data Is Double, TypeOf data Is Single : Return New GH_Number(CDbl(data))
                Case TypeOf data Is Boolean : Return New GH_Boolean(CBool(data))
                Case TypeOf data Is String : Return New GH_String(CStr(data))
            End Select
            Return ToGeometricGoo(data)
        End Function
    End Class

End Namespace
