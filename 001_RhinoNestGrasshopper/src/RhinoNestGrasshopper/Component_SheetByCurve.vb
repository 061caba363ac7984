' Turns one curve into a sheet box equal to its world-aligned bounding box. A left double-click on
' the component sets the component's IsDoubleClickActive flag, expires the solution with
' recompute, and then clears the flag. The attributes also draw the message balloon above the
' component.
Imports System.Drawing
Imports App.Resources
Imports Grasshopper.Kernel
Imports Rhino.Geometry
Imports RhinoNestTools

Namespace RhinoNestGrasshopper
    Public Class RhinoNestComponent_Attributes_SheetByCurve
        Inherits Grasshopper.Kernel.Attributes.GH_ComponentAttributes

        Public m_message As String = StringTable.ReadString(1)

        Public Sub New(ByVal comp As RhinoNestComponent_SheetByCurve)
            MyBase.New(comp)
        End Sub

        Public Sub SetMessage(ByVal str As String)

            m_message = str

        End Sub

        ''' <summary>
        ''' The flag is true only while ExpireSolution(True) runs. The Finally block resets it even
        ''' if that call throws. The base response is returned for every button.
        ''' </summary>
        Public Overrides Function RespondToMouseDoubleClick(ByVal sender As Grasshopper.GUI.Canvas.GH_Canvas, ByVal e As Grasshopper.GUI.GH_CanvasMouseEvent) As Grasshopper.GUI.Canvas.GH_ObjectResponse
            If (e.Button = Windows.Forms.MouseButtons.Left) Then

                Try

                    ' The cast expects the owner to be RhinoNestComponent_SheetByCurve, which is
                    ' the component whose CreateAttributes builds these attributes.
                    CType(Owner, RhinoNestComponent_SheetByCurve).IsDoubleClickActive = True
                    Owner.ExpireSolution(True)

                Finally

                    CType(Owner, RhinoNestComponent_SheetByCurve).IsDoubleClickActive = False

                End Try

            End If

            Return MyBase.RespondToMouseDoubleClick(sender, e)

        End Function

        ''' <summary>
        ''' The balloon sits at the top centre of Bounds and is skipped when the bounds grown by 5
        ''' are off-screen.
        ''' </summary>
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

    Public Class RhinoNestComponent_SheetByCurve
        Inherits GH_Component


        Friend IsDoubleClickActive As Boolean = False

        Public Sub New()

            MyBase.New(StringTable.ReadString(8214), StringTable.ReadString(8267), StringTable.ReadString(8274), StringTable.ReadString(1), StringTable.ReadString(399))

            Me.SetIconOverride(ImageResources.SheetByCurve)

        End Sub
        Public Overloads Overrides Sub CreateAttributes()

            m_attributes = New RhinoNestComponent_Attributes_SheetByCurve(Me)

        End Sub

        Public Overloads Overrides ReadOnly Property ComponentGuid() As Guid
            Get
                Return New Guid(StringTable.ReadString(8137))
            End Get
        End Property

        Protected Overloads Overrides Sub RegisterInputParams(ByVal pManager As GH_Component.GH_InputParamManager)

            ' A single curve item is the only input.
            pManager.Register_CurveParam(StringTable.ReadString(105), StringTable.ReadString(122), StringTable.ReadString(125), GH_ParamAccess.item)

        End Sub

        Protected Overloads Overrides Sub RegisterOutputParams(ByVal pManager As GH_Component.GH_OutputParamManager)

            pManager.Register_BoxParam(StringTable.ReadString(1782), StringTable.ReadString(1264), StringTable.ReadString(7985))

        End Sub

        Protected Overrides Sub SolveInstance(ByVal DA As IGH_DataAccess)

            Dim c As Curve = Nothing

            ' A missing or null curve ends the solve with the output unset.
            If DA.GetData(0, c) = False Then Return Else If c Is Nothing Then Return

            Dim box As Box
            ' Passing True requests an accurate box rather than a quick estimate. A circle of
            ' radius 10 centred at the origin in XY gives corners (-10,-10,0) and (10,10,0), which
            ' is a flat box.
            Dim bbox As BoundingBox = c.GetBoundingBox(True)
            ' The box follows world axes, so a rotated rectangle yields its axis-aligned
            ' enclosure, larger than the rectangle itself.
            box = New Box(bbox)

            DA.SetData(0, box)

        End Sub

    End Class

End Namespace
