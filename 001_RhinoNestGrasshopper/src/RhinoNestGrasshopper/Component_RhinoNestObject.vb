' Tags geometry for nesting. The component reads a geometry list and four integers, writes those
' integers as user strings onto each curve, Brep or mesh, and outputs the list in input order.
' Geometry of any other type passes through unchanged. CreateAttributes attaches the attributes
' class, which draws a balloon holding m_message above the component on the canvas.
Imports System.Drawing
Imports App.Resources
Imports Grasshopper.GUI
Imports Grasshopper.GUI.Base
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.Kernel
Imports Rhino.DocObjects
Imports Rhino.Geometry
Imports RhinoNestTools

Namespace RhinoNestGrasshopper
    ''' <summary>
    ''' Canvas attributes that add a message balloon on top of the standard component drawing;
    ''' SetMessage changes the text used on the next render.
    ''' </summary>
    Public Class RhinoNestComponent_Attributes_RhinoNestObject
        Inherits Grasshopper.Kernel.Attributes.GH_ComponentAttributes

        ''' <summary>
        ''' Starts from the same string-table entry that the component passes as its fourth
        ''' constructor argument.
        ''' </summary>
        Public m_message As String = StringTable.ReadString(1)

        Public Sub New(ByVal comp As Control_RhinoNestObject)
            MyBase.New(comp)
        End Sub

        Public Sub SetMessage(ByVal str As String)

            m_message = str

        End Sub

        ''' <summary>
        ''' The balloon is drawn only on the Objects channel, and only when the bounds grown by 5
        ''' are visible, so off-screen components skip the work. It is anchored at the top centre of
        ''' Bounds: bounds from x 100 to 180 with top 40 give the anchor (140, 40).
        ''' </summary>
        Protected Overrides Sub Render(ByVal iCanvas As Grasshopper.GUI.Canvas.GH_Canvas, ByVal g As System.Drawing.Graphics, ByVal iChannel As Grasshopper.GUI.Canvas.GH_CanvasChannel)
            If (iChannel = Grasshopper.GUI.Canvas.GH_CanvasChannel.Objects) Then

                If iCanvas.Viewport.IsVisible(Bounds, 5) Then

                    Dim p As New PointF(0.5F * (Bounds.Left + Bounds.Right), Bounds.Top)

                    Grasshopper.GUI.GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, m_message, p, iCanvas.Viewport.VisibleRegion)

                End If

            End If

            ' The base drawing runs on every channel, whether or not a balloon was drawn.
            MyBase.Render(iCanvas, g, iChannel)

        End Sub

    End Class

    Public Class Control_RhinoNestObject
        Inherits GH_Component

        Friend IsDoubleClickActive As Boolean = False

        Public Sub New()

            ' Name, nickname, description, category and subcategory all come from the string
            ' table, and the icon is replaced after construction.
            MyBase.New(StringTable.ReadString(7639), StringTable.ReadString(7698), StringTable.ReadString(7709), StringTable.ReadString(1), StringTable.ReadString(399))


            Me.SetIconOverride(ImageResources.RhinoNestObject)

        End Sub
        Public Overloads Overrides Sub CreateAttributes()

            ' Replaces the default attributes so that the balloon is drawn.
            m_attributes = New RhinoNestComponent_Attributes_RhinoNestObject(Me)

        End Sub

        ''' <summary>
        ''' Grasshopper identifies the component type in saved files by this GUID, so the value must
        ''' stay constant for existing definitions to load.
        ''' </summary>
        Public Overloads Overrides ReadOnly Property ComponentGuid() As Guid
            Get
                Return New Guid(StringTable.ReadString(7485))
            End Get
        End Property

        Protected Overloads Overrides Sub RegisterInputParams(ByVal pManager As GH_Component.GH_InputParamManager)

            ' Input 0 takes a geometry list, and inputs 1 to 4 take single integers with defaults
            ' 1, 0, 0 and 0, so an unconnected integer input still supplies a value.
            pManager.Register_GeometryParam(StringTable.ReadString(105), StringTable.ReadString(122), StringTable.ReadString(125), GH_ParamAccess.list)
            pManager.Register_IntegerParam(StringTable.ReadString(7562), StringTable.ReadString(7575), StringTable.ReadString(7562), 1, GH_ParamAccess.item)
            pManager.Register_IntegerParam(StringTable.ReadString(1935), StringTable.ReadString(1952), StringTable.ReadString(1935), 0, GH_ParamAccess.item)
            pManager.Register_IntegerParam(StringTable.ReadString(7582), StringTable.ReadString(7599), StringTable.ReadString(7582), 0, GH_ParamAccess.item)
            pManager.Register_IntegerParam(StringTable.ReadString(3323), StringTable.ReadString(3356), StringTable.ReadString(3323), 0, GH_ParamAccess.item)


        End Sub

        Protected Overloads Overrides Sub RegisterOutputParams(ByVal pManager As GH_Component.GH_OutputParamManager)

            pManager.Register_GeometryParam(StringTable.ReadString(105), StringTable.ReadString(122), StringTable.ReadString(7606))

        End Sub

        ''' <summary>
        ''' Any failed read returns before the output is set, so the output stays empty for that
        ''' solve.
        ''' </summary>
        Protected Overrides Sub SolveInstance(ByVal DA As IGH_DataAccess)

            Dim i As New List(Of GeometryBase)

            If DA.GetDataList(0, i) = False Then Return

            '// get order sheet
            Dim orderSheet As Integer

            If DA.GetData(1, orderSheet) = False Then

                Return

            End If

            Dim outRhinoObject As List(Of GeometryBase)

            Dim _R As Integer
            Dim _G As Integer
            Dim _B As Integer

            If DA.GetData(2, _R) = False Then Return
            If DA.GetData(3, _G) = False Then Return
            If DA.GetData(4, _B) = False Then Return

            outRhinoObject = New List(Of GeometryBase)

            ' ObjectType selects the branch. The three checks run in sequence, but an item has
            ' only one type, so at most one branch writes to it. For example, inputs 3, 255, 0 and
            ' 0 give each curve the four user strings "3", "255", "0" and "0".
            For Each _item As GeometryBase In i

                If _item.ObjectType = ObjectType.Curve Then

                    Dim crv As Curve = CType(_item, Curve)

                    If crv Is Nothing Then Continue For

                    ' The same four keys are written in every branch, so tagged curves, Breps and
                    ' meshes carry identical key-value pairs.
                    Dim A20 As Boolean = crv.SetUserString(StringTable.ReadString(2922), orderSheet.ToString)
                    Dim A21 As Boolean = crv.SetUserString(StringTable.ReadString(2941), _R.ToString)
                    Dim A22 As Boolean = crv.SetUserString(StringTable.ReadString(2964), _G.ToString)
                    Dim A23 As Boolean = crv.SetUserString(StringTable.ReadString(2987), _B.ToString)

                    _item = crv

                End If

                If _item.ObjectType = ObjectType.Brep Then

                    Dim brep As Brep = CType(_item, Brep)

                    If brep Is Nothing Then Continue For

                    Dim A20 As Boolean = brep.SetUserString(StringTable.ReadString(2922), orderSheet.ToString)
                    Dim A21 As Boolean = brep.SetUserString(StringTable.ReadString(2941), _R.ToString)
                    Dim A22 As Boolean = brep.SetUserString(StringTable.ReadString(2964), _G.ToString)
                    Dim A23 As Boolean = brep.SetUserString(StringTable.ReadString(2987), _B.ToString)

                    _item = brep

                End If

                If _item.ObjectType = ObjectType.Mesh Then

                    Dim mesh As Mesh = CType(_item, Mesh)

                    If mesh Is Nothing Then Continue For

                    Dim A20 As Boolean = mesh.SetUserString(StringTable.ReadString(2922), orderSheet.ToString)
                    Dim A21 As Boolean = mesh.SetUserString(StringTable.ReadString(2941), _R.ToString)
                    Dim A22 As Boolean = mesh.SetUserString(StringTable.ReadString(2964), _G.ToString)
                    Dim A23 As Boolean = mesh.SetUserString(StringTable.ReadString(2987), _B.ToString)

                    _item = mesh

                End If

                ' Items of other types reach this line untouched, so the output keeps every input
                ' item in its original order.
                outRhinoObject.Add(_item)

            Next

            DA.SetDataList(0, outRhinoObject)

        End Sub

    End Class
End Namespace
