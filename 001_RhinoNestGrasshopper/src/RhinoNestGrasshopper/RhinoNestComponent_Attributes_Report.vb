' Canvas attributes for the report component. They show a caption balloon at the top centre of the
' component, drawn on the wires channel when the component is in view. On a left double-click they
' set the component's IsDoubleClickActive flag while a forced recompute runs.
Imports Rhino.Display
Imports Rhino.Geometry
Imports System.Drawing

Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Special
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.GUI
Imports RhinoNestTools


Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_Attributes_Report
    Inherits Grasshopper.Kernel.Attributes.GH_ComponentAttributes
    Public m_message As String = "RhinoNest"
    Public Sub New(comp As RhinoNestComponent_Report, missatge As String)
        MyBase.New(comp)
        ' A Nothing message keeps the default caption; any other string replaces it.
        If missatge IsNot Nothing Then
            m_message = missatge
        End If

    End Sub
    Overloads Sub SetMessage(str As String)
        m_message = str
    End Sub


    Public Overrides Function RespondToMouseDoubleClick(sender As GH_Canvas, e As GH_CanvasMouseEvent) As GH_ObjectResponse

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Try
                ' The flag is true only while ExpireSolution(True) runs; Finally clears it even if
                ' that solve throws, and the base handler runs for every double-click.
                CType(Me.Owner, RhinoNestComponent_Report).IsDoubleClickActive = True
                Me.Owner.ExpireSolution(True)
            Finally
                CType(Me.Owner, RhinoNestComponent_Report).IsDoubleClickActive = False
            End Try
        End If

        Return MyBase.RespondToMouseDoubleClick(sender, e)
    End Function
    Protected Overrides Sub Render(iCanvas As GH_Canvas, graphics As Drawing.Graphics, iChannel As GH_CanvasChannel)

        If iChannel = GH_CanvasChannel.Wires Then

            Dim viewport As GH_Viewport = iCanvas.Viewport
            ' The balloon is skipped when the bounds, grown by 5 pixels, are out of view; base
            ' rendering always runs.
            If viewport.IsVisible(Bounds, 5.0F) Then

                Dim p As New Drawing.PointF(0.5F * (Bounds.Left + Bounds.Right), Bounds.Top)
                GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, m_message, p, iCanvas.Viewport.VisibleRegion)
            End If
        End If

        MyBase.Render(iCanvas, graphics, iChannel)

    End Sub

End Class

End Namespace
