' Gives the DouglasPeucker_Reduction component a balloon label drawn over its box, and a left
' double-click that recomputes it. The label string is set at construction or later through
' SetMessage, and Render paints it during the wires pass. The double-click handler sets the
' owner's DoubleClickActive field, expires the solution, and then resets the field in a Finally
' block, so the field is true only for the duration of that call.
Imports Grasshopper.Kernel.Attributes
Imports System.Windows.Forms
Imports System.Drawing
Imports Grasshopper.GUI
Imports Grasshopper.GUI.Canvas
Imports System.Windows
Imports RhinoNestTools
Imports RhinoNestTools.GlobalFunction

Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_Attributes_DouglasPeuckerReduction
    Inherits GH_ComponentAttributes
    ''' <summary>
    ''' Falls back to "RhinoNest" because CreateAttributes hands the constructor Nothing.
    ''' </summary>
    Public m_message As String = "RhinoNest"

    Sub New(ByVal comp As RhinoNestComponent_DouglasPeuckerReduction, ByVal missatge As String)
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
        ' Other buttons go straight to the base handler without touching the flag.
        If e.Button = MouseButtons.Left Then

            Try
                CType(Owner, RhinoNestComponent_DouglasPeuckerReduction).DoubleClickActive = True
                Owner.ExpireSolution(True)
            Finally
                CType(Owner, RhinoNestComponent_DouglasPeuckerReduction).DoubleClickActive = False
            End Try

        End If
        Return MyBase.RespondToMouseDoubleClick(sender, e)
    End Function

#End Region

#Region "render"
    Protected Overrides Sub Render(ByVal iCanvas As GH_Canvas, ByVal graphics As System.Drawing.Graphics, ByVal iChannel As GH_CanvasChannel)



        If iChannel = GH_CanvasChannel.Wires Then

            If (iCanvas.Viewport.IsVisible(Bounds, 5)) Then
                ' The tag is anchored at the top centre of the bounds, for example Left 40 and
                ' Right 120 at Top 10 give (80, 10).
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
