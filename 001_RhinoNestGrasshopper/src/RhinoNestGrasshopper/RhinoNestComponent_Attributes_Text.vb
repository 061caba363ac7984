' Canvas attributes for the text component that draw a balloon tag holding m_message above the
' component, after which the normal component drawing runs.
Imports System.Drawing
Imports Grasshopper.Kernel
Imports Rhino.Geometry

Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_Attributes_Text
    Inherits Grasshopper.Kernel.Attributes.GH_ComponentAttributes

    Public m_message As String = ""

    Public Sub New(ByVal comp As Control_Text)
        MyBase.New(comp)
    End Sub

    Public Sub SetMessage(ByVal str As String)
        m_message = str
    End Sub

    Protected Overrides Sub Render(ByVal iCanvas As Grasshopper.GUI.Canvas.GH_Canvas, ByVal g As System.Drawing.Graphics, ByVal iChannel As Grasshopper.GUI.Canvas.GH_CanvasChannel)

        ' The tag is drawn only in the wires channel. The base Render below still runs for every
        ' channel.
        If iChannel = Grasshopper.GUI.Canvas.GH_CanvasChannel.Wires Then

            ' The 5-pixel margin lets the tag be drawn when the component is just outside the
            ' view.
            If (iCanvas.Viewport.IsVisible(Me.Bounds, 5)) Then
                ' The anchor is the horizontal midpoint of the component's top edge.
                Dim center As New PointF(0.5F * (Me.Bounds.Left + Me.Bounds.Right), Me.Bounds.Top)

                Grasshopper.GUI.GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, Me.m_message, center, iCanvas.Viewport.VisibleRegion)

            End If
        End If

        MyBase.Render(iCanvas, g, iChannel)

    End Sub

End Class
End Namespace
