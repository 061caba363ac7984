' Canvas attributes for the nesting component: a left double-click turns on the owner's
' IsInitialized flag only while it expires and re-solves the component, and rendering adds a
' balloon tag above the component that prompts the double-click.
Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_Attributes2
    Inherits Grasshopper.Kernel.Attributes.GH_ComponentAttributes
    Public Sub New(comp As RhinoNestComponent_Simple2)
        MyBase.New(comp)
    End Sub

    Public Overrides Function RespondToMouseDoubleClick(sender As Grasshopper.GUI.Canvas.GH_Canvas, e As Grasshopper.GUI.GH_CanvasMouseEvent) As Grasshopper.GUI.Canvas.GH_ObjectResponse
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Try
                ' The flag is true only for the duration of ExpireSolution, so any solve run
                ' inside that call sees it set.
                CType(Me.Owner, RhinoNestComponent_Simple2).IsInitialized = True
                Me.Owner.ExpireSolution(True)
            Finally
                ' Finally resets the flag even if the solve throws.
                CType(Me.Owner, RhinoNestComponent_Simple2).IsInitialized = False
            End Try
        End If
        ' Base handling still runs for every button, including the left one.
        Return MyBase.RespondToMouseDoubleClick(sender, e)
    End Function

    Protected Overrides Sub Render(iCanvas As Grasshopper.GUI.Canvas.GH_Canvas, graphics As System.Drawing.Graphics, iChannel As Grasshopper.GUI.Canvas.GH_CanvasChannel)
        If (iChannel = Grasshopper.GUI.Canvas.GH_CanvasChannel.Objects) Then
            If iCanvas.Viewport.IsVisible(Me.Bounds, 5.0F) Then
                ' Horizontal centre of the top edge, e.g. Left 100, Right 200, Top 50 gives (150,
                ' 50).
                Dim Location As System.Drawing.PointF = New System.Drawing.PointF(0.5F * (Me.Bounds.Left + Me.Bounds.Right), Me.Bounds.Top)
                Grasshopper.GUI.GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, "Double-click to Nest2", Location, iCanvas.Viewport.VisibleRegion)
            End If
        End If
        MyBase.Render(iCanvas, graphics, iChannel)
    End Sub
End Class
End Namespace
