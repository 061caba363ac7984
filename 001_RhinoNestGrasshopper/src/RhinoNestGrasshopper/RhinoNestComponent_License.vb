' Reports the license state in two ways: through the component icon and through a single text
' output. The constructor picks the icon once at creation, falling back to the failure icon if the
' check throws. SolveInstance repeats the check on every solve and emits the matching message, so
' the icon follows the latest result. The second class supplies the balloon-tag attributes used by
' Control_List.
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.GUI
Imports Grasshopper.Kernel
Imports Grasshopper.Kernel.Attributes
Imports Rhino.Geometry
Imports Grasshopper.Kernel.Types
Imports System.Drawing
Imports RhinoNestTools
Imports App.Resources


Namespace RhinoNestGrasshopper
Public Class RhinoNestComponent_License
    Inherits GH_Component

    Friend ForceSolve As Boolean = False

    Public Sub New()
        MyBase.New("RhinoNest License", "RhinoNest license", "Check RhinoNest license status", "RhinoNest", "Utilities")
        ' An exception from the license check gets the same icon as an invalid license, so a
        ' failed check does not stop the component from being created.
        Try

            Dim licStr As String = Nothing
            If GlobalFunction.license.IsValid() Then
                SetIconOverride(ImageResources.LicenseOK)
            Else
                SetIconOverride(ImageResources.LicenseKO)
            End If
        Catch ex As Exception
            SetIconOverride(ImageResources.LicenseKO)
        End Try


    End Sub


    Public Overrides Sub CreateAttributes()
        m_attributes = New RhinoNestComponent_Attributes_License(Me)
    End Sub
    Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            Return New Guid("{76A0B41A-9B9D-436D-8196-C21B21CA4FCC}")
        End Get
    End Property

    ''' <summary>
    ''' No inputs are registered, so the status is only refreshed when the component is recomputed.
    ''' </summary>
    Protected Overrides Sub RegisterInputParams(ByVal pManager As GH_Component.GH_InputParamManager)

    End Sub
    Protected Overrides Sub RegisterOutputParams(ByVal pManager As GH_Component.GH_OutputParamManager)

        pManager.Register_StringParam("Status", "Status", "License status")

    End Sub

    Protected Overrides Sub SolveInstance(ByVal DA As IGH_DataAccess)

        Dim licStr As String = Nothing
        ' Re-checked on every solve so the icon and text reflect the current result rather than
        ' the one taken at construction.
        If GlobalFunction.license.IsValid() Then
            SetIconOverride(ImageResources.LicenseOK)
            licStr = "License Valid for : "
        Else
            SetIconOverride(ImageResources.LicenseKO)
            licStr = "License NOT Valid."
        End If

        DA.SetData(0, licStr)

    End Sub

End Class
End Namespace


'Other Attributes

Namespace RhinoNestGrasshopper
''' <summary>
''' Draws a balloon tag showing a settable message above a Control_List component, using the same
''' placement as the other attributes.
''' </summary>
Public Class RhinoNestComponent_Attributes_List

    Inherits GH_ComponentAttributes

    Sub New(comp As Control_List)
        MyBase.New(comp)
    End Sub

    ''' <summary>
    ''' Starts as "RhinoNest"; whatever SetMessage stores is shown on the next redraw.
    ''' </summary>
    Public m_message As String = "RhinoNest"

    ''' <summary>
    ''' Only stores the text; it does not request a redraw, so the new message appears when the
    ''' canvas next repaints.
    ''' </summary>
    Public Sub SetMessage(str As String)
        m_message = str
    End Sub

    Protected Overrides Sub Render(iCanvas As GH_Canvas, graphics As System.Drawing.Graphics, iChannel As GH_CanvasChannel)

        If (iChannel = GH_CanvasChannel.Wires) Then

            If (iCanvas.Viewport.IsVisible(Me.Bounds, 5)) Then
                Dim center As PointF
                center = New PointF(0.5F * (Me.Bounds.Left + Me.Bounds.Right), Me.Bounds.Top)
                GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, m_message, center, iCanvas.Viewport.VisibleRegion)
            End If
        End If
        MyBase.Render(iCanvas, graphics, iChannel)

    End Sub
End Class
End Namespace
