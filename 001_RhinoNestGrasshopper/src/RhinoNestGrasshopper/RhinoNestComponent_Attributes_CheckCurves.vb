' Draws a balloon tag above the CheckCurves component on the Grasshopper canvas, and turns a left
' double-click into a recompute of that component. The tag text comes from the constructor or from
' SetMessage, and Render reads it each time the wires channel is drawn. On a double-click, the
' owner's DoubleClickActive flag is raised around the ExpireSolution call, so the owner's solve
' can see that a click started it.
Imports Grasshopper.Kernel.Attributes
Imports System.Windows.Forms
Imports System.Drawing
Imports Grasshopper.GUI
Imports Grasshopper.GUI.Canvas
Imports System.Windows
Imports RhinoNestTools
Imports RhinoNestTools.GlobalFunction


Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_Attributes_CheckCurves
    Inherits GH_ComponentAttributes
    ''' <summary>
    ''' The tag text stays "RhinoNest" when the constructor gets Nothing, which is what
    ''' CreateAttributes passes.
    ''' </summary>
    Public m_message As String = "RhinoNest"

    Sub New(ByVal comp As RhinoNestComponent_CheckCurves, ByVal missatge As String)
        MyBase.New(comp)
        If missatge IsNot Nothing Then
            Me.m_message = missatge
        End If
    End Sub

#Region "public sub new"
    Public Sub SetMessage(ByVal str As String)
        Me.m_message = str
    End Sub

    Public Function IsFlagged() As Boolean
    End Function
#End Region

#Region "attributes"
    ' double click mouse 
    Public Overrides Function RespondToMouseDoubleClick(ByVal sender As GH_Canvas, ByVal e As GH_CanvasMouseEvent) As GH_ObjectResponse
        If e.Button = MouseButtons.Left Then

            Try
                ' The flag is raised before ExpireSolution(True) asks for a recompute, and Finally
                ' clears it even if that call throws.
                CType(Owner, RhinoNestComponent_CheckCurves).DoubleClickActive = True
                Owner.ExpireSolution(True)
            Finally
                CType(Owner, RhinoNestComponent_CheckCurves).DoubleClickActive = False
            End Try

        End If
        Return MyBase.RespondToMouseDoubleClick(sender, e)
    End Function

#End Region

#Region "render"
    Protected Overrides Sub Render(ByVal iCanvas As GH_Canvas, ByVal graphics As System.Drawing.Graphics, ByVal iChannel As GH_CanvasChannel)



        If iChannel = GH_CanvasChannel.Wires Then

            ' The 5-pixel margin lets the tag still be drawn when the box is just off screen.
            If (iCanvas.Viewport.IsVisible(Bounds, 5)) Then
                ' The pivot is the middle of the top edge: bounds from x=100 to x=200 with top 50
                ' give (150, 50).
                Dim pivot As PointF = New PointF(0.5 * (Bounds.Left + Bounds.Right), Bounds.Top)
                GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, Me.m_message, pivot, iCanvas.Viewport.VisibleRegion)
            End If
        End If
        MyBase.Render(iCanvas, graphics, iChannel)
    End Sub
#End Region

    Public Function IsDisabled() As Boolean


    End Function

    Public Sub Placeholder()

    End Sub


End Class
End Namespace
