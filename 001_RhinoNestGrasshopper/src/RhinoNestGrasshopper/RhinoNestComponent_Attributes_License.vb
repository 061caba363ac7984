' Gives the License component a balloon message and a left double-click that forces it to solve
' again. Drawing the balloon is handed to LicenseSupport.DrawMessageBalloon along with the
' component bounds. The double-click sets the owner's ForceSolve flag, expires the solution, and
' then resets the flag.
Imports Grasshopper.Kernel.Attributes
Imports System.Windows.Forms
Imports System.Drawing
Imports Grasshopper.GUI
Imports Grasshopper.GUI.Canvas
Imports System.Windows
Imports RhinoNestTools
Imports RhinoNestTools.GlobalFunction
Imports App.Resources

Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_Attributes_License
    Inherits GH_ComponentAttributes
    Public m_message As String = "RhinoNest"

    ''' <summary>
    ''' Unlike the other attribute classes, this one takes no message argument, so m_message keeps
    ''' its default unless SetMessage is called.
    ''' </summary>
    Sub New(ByVal comp As RhinoNestComponent_License)
        MyBase.New(comp)

    End Sub

#Region "public sub new"
    Public Sub SetMessage(ByVal str As String)
        Me.m_message = str
    End Sub
#End Region

#Region "attributes"
    ' double click mouse 
    Public Overrides Function RespondToMouseDoubleClick(ByVal sender As GH_Canvas, ByVal e As GH_CanvasMouseEvent) As GH_ObjectResponse
        If e.Button = MouseButtons.Left Then

            Try
                CType(Owner, RhinoNestComponent_License).ForceSolve = True
                Owner.ExpireSolution(True)
            Finally
                ' Clearing the flag in Finally keeps ForceSolve from staying true if the expire
                ' call throws.
                CType(Owner, RhinoNestComponent_License).ForceSolve = False
            End Try

        End If
        Return MyBase.RespondToMouseDoubleClick(sender, e)
    End Function

#End Region

#Region "render"
    Protected Overrides Sub Render(ByVal iCanvas As GH_Canvas, ByVal graphics As System.Drawing.Graphics, ByVal iChannel As GH_CanvasChannel)

        If iChannel = GH_CanvasChannel.Wires Then
            ' Only the wires channel gets the balloon; every channel is still passed on to the
            ' base render.
            LicenseSupport.DrawMessageBalloon(iCanvas, graphics, Bounds)
        End If
        MyBase.Render(iCanvas, graphics, iChannel)
    End Sub
#End Region


End Class
End Namespace
