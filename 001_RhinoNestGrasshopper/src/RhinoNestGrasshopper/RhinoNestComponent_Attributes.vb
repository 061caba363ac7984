' Canvas attributes for RhinoNestComponent_Simple that draw a "Double-click to PathList" balloon
' above the component and run a solve on a left double-click. The double-click raises the owner's
' IsReady flag only while the solution it triggers is running.
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.GUI
Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Attributes
Imports Rhino.Geometry
Imports Grasshopper.Kernel.Types
Imports System.Drawing
Imports RhinoNestTools
Imports System.Windows.Forms

Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_Attributes
    Inherits GH_ComponentAttributes

    Sub New(comp As RhinoNestComponent_Simple)
        MyBase.New(comp)
    End Sub

#Region "events handling"
    Public Overrides Function RespondToMouseDoubleClick(sender As Grasshopper.GUI.Canvas.GH_Canvas, e As Grasshopper.GUI.GH_CanvasMouseEvent) As Grasshopper.GUI.Canvas.GH_ObjectResponse
        ' IsReady is set just around ExpireSolution(True), so the owner only sees it as true
        ' during the solve this click triggers; Finally lowers it even if that solve throws.
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            Try
                CType(Owner, RhinoNestComponent_Simple).IsReady = True
                Owner.ExpireSolution(True)
            Finally
                CType(Owner, RhinoNestComponent_Simple).IsReady = False
            End Try
        End If
        Return MyBase.RespondToMouseDoubleClick(sender, e)
    End Function
#End Region

    Protected Overrides Sub Render(iCanvas As GH_Canvas, graphics As System.Drawing.Graphics, iChannel As GH_CanvasChannel)

        ' The tag is drawn only on the Wires channel, and only when the component is within 5
        ' units of the visible viewport, before the base component is rendered.
        If (iChannel = GH_CanvasChannel.Wires) Then

            If (iCanvas.Viewport.IsVisible(Me.Bounds, 5)) Then
                Dim center As PointF
                center = New PointF(0.5F * (Me.Bounds.Left + Me.Bounds.Right), Me.Bounds.Top)
                GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, "Double-click to PathList", center, iCanvas.Viewport.VisibleRegion)
            End If

        End If
        MyBase.Render(iCanvas, graphics, iChannel)

    End Sub
End Class
End Namespace
