' Builds a sheet box from two points. Both points are flattened to Z = 0, and a box aligned to the
' world XY plane is fitted around them. The attributes class draws a message balloon at the top
' centre of the component whenever it is visible on the Objects channel.
Imports System.Drawing
Imports rdk = Rhino.Display
Imports Rhino.Geometry
Imports App.Resources
Imports Grasshopper.Kernel
Imports RhinoNestTools

Namespace RhinoNestGrasshopper
    ''' <summary>
    ''' CreateAttributes in Control_Sheet2Points attaches these balloon-drawing attributes, and
    ''' SetMessage replaces the balloon text.
    ''' </summary>
    Public Class RhinoNestComponent_Attributes_Sheet2Points
        Inherits Grasshopper.Kernel.Attributes.GH_ComponentAttributes

        Public m_message As String = StringTable.ReadString(1)

        Public Sub New(ByVal comp As Control_Sheet2Points)
            MyBase.New(comp)
        End Sub

        Public Sub SetMessage(ByVal str As String)

            m_message = str

        End Sub

        Protected Overrides Sub Render(ByVal iCanvas As Grasshopper.GUI.Canvas.GH_Canvas, ByVal g As System.Drawing.Graphics, ByVal iChannel As Grasshopper.GUI.Canvas.GH_CanvasChannel)
            If (iChannel = Grasshopper.GUI.Canvas.GH_CanvasChannel.Objects) Then

                If iCanvas.Viewport.IsVisible(Bounds, 5) Then

                    Dim p As New PointF(0.5F * (Bounds.Left + Bounds.Right), Bounds.Top)

                    Grasshopper.GUI.GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, m_message, p, iCanvas.Viewport.VisibleRegion)

                End If

            End If

            MyBase.Render(iCanvas, g, iChannel)

        End Sub

    End Class

    Public Class Control_Sheet2Points
        Inherits GH_Component

        Friend IsDoubleClickActive As Boolean = False

        Public Sub New()

            MyBase.New(StringTable.ReadString(8010), StringTable.ReadString(8069), StringTable.ReadString(8080), StringTable.ReadString(1), StringTable.ReadString(399))

            Me.SetIconOverride(ImageResources.SheetBy2Points)

        End Sub
        Public Overloads Overrides Sub CreateAttributes()

            m_attributes = New RhinoNestComponent_Attributes_Sheet2Points(Me)

        End Sub

        Public Overloads Overrides ReadOnly Property ComponentGuid() As Guid
            Get
                Return New Guid(StringTable.ReadString(7742))
            End Get
        End Property

        Protected Overloads Overrides Sub RegisterInputParams(ByVal pManager As GH_Component.GH_InputParamManager)

            ' Two single-point inputs act as opposite corners, and either point may be the lower
            ' one, because the box is fitted around both.
            pManager.Register_PointParam(StringTable.ReadString(7819), StringTable.ReadString(7844), StringTable.ReadString(7849), GH_ParamAccess.item)
            pManager.Register_PointParam(StringTable.ReadString(7900), StringTable.ReadString(7927), StringTable.ReadString(7932), GH_ParamAccess.item)

        End Sub

        Protected Overloads Overrides Sub RegisterOutputParams(ByVal pManager As GH_Component.GH_OutputParamManager)

            pManager.Register_BoxParam(StringTable.ReadString(1782), StringTable.ReadString(1264), StringTable.ReadString(7985))

        End Sub

        ''' <summary>
        ''' If either point is missing, the solve returns with no output.
        ''' </summary>
        Protected Overrides Sub SolveInstance(ByVal DA As IGH_DataAccess)

            Dim box As Box
            Dim minP As New Point3d
            Dim maxP As New Point3d


            If DA.GetData(0, minP) = False Then Return
            If DA.GetData(1, maxP) = False Then Return

            ' Zeroing Z puts both corners in the world XY plane, so the box has zero height. For
            ' example, (0,0,5) and (200,100,3) become (0,0,0) and (200,100,0), which gives a 200
            ' by 100 box.
            If minP.Z <> 0 Then minP.Z = 0
            If maxP.Z <> 0 Then maxP.Z = 0

            Dim list As New List(Of Point3d)

            list.Add(minP)
            list.Add(maxP)

            Dim orgin As New Point3d(0, 0, 0)
            Dim vx As New Vector3d(1, 0, 0)
            Dim vy As New Vector3d(0, 1, 0)

            ' An origin with unit X and Y axes is the world XY plane, so the Box constructor fits
            ' the points along world axes.
            Dim p As New Plane(orgin, vx, vy)

            box = New Box(p, list)

            Dim A As Boolean = DA.SetData(0, box)

        End Sub

    End Class

End Namespace
