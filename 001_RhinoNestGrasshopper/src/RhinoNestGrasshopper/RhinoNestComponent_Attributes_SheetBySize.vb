' Attributes for Control_SheetBySize that draw a message balloon at the top centre of the
' component's bounds on the Objects channel, only while those bounds grown by 5 are visible. They
' then hand the rest of the drawing to the base class. SetMessage replaces the text shown on the
' next render.
Imports System.Drawing
Imports App.Resources
Imports Grasshopper.Kernel
Imports Rhino.Geometry
Imports RhinoNestTools

Namespace RhinoNestGrasshopper
    Public Class RhinoNestComponent_Attributes_SheetBySize
        Inherits Grasshopper.Kernel.Attributes.GH_ComponentAttributes

        Public m_message As String = StringTable.ReadString(1)

        ''' <summary>
        ''' The constructor accepts only Control_SheetBySize, so these attributes attach to that
        ''' component type alone.
        ''' </summary>
        Public Sub New(ByVal comp As Control_SheetBySize)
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

End Namespace
