' Grasshopper components turn a text string into glyph outline curves through GlyphCurves.
' Control_Text places the text along each input curve, and Control_TextByPlane places it on each
' input plane. Each solve stops unless the license check passes and every input is supplied.
' Heights below 0.1 are raised to 0.1. The glyph curves from all inputs are merged into one flat
' output list. Control_TextByPlane uses an attributes class that draws a stored message in a
' balloon tag above the component.
Imports Grasshopper.Kernel
Imports Rhino.Geometry
Imports RhinoNestTools
Imports App.Resources

Imports Grasshopper.GUI
Imports Grasshopper.GUI.Canvas
Imports Grasshopper.Kernel.Attributes


Namespace RhinoNestGrasshopper

Public Class Control_Text
    Inherits GH_Component

    Friend IsLoaded As Boolean

    ''' <summary>
    ''' Replaces the default attributes so the component is drawn with the custom attributes class.
    ''' </summary>
    Public Overrides Sub CreateAttributes()
        m_attributes = New RhinoNestComponent_Attributes_Text(Me)
    End Sub

    Public Sub New()
        ' The arguments are name, nickname, description, an empty category and the sub-category.
        MyBase.New("Text", "Text", "Info", "", SubCategoryName.Cate_Grids)
        IsLoaded = False
        Me.SetIconOverride(ImageResources.TextIcon)
    End Sub

    Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            ' The fixed GUID identifies this component in saved definitions, so changing it stops
            ' existing files from finding it.
            Return New Guid("{b5f31654-7864-4d2d-8961-d570d4f151db}")
        End Get
    End Property

    Protected Overrides Sub RegisterInputParams(ByVal pManager As GH_Component.GH_InputParamManager)
        ' List access delivers every input curve in one solve, and the height input defaults to 1.
        pManager.Register_CurveParam("geo", "geo", "", GH_ParamAccess.list)
        pManager.Register_DoubleParam("Text Height", "Txt Height", "", 1)
        pManager.Register_StringParam("Info", "Info", "Info", "")
    End Sub

    Protected Overrides Sub RegisterOutputParams(ByVal pManager As GH_Component.GH_OutputParamManager)
        pManager.Register_CurveParam("geo", "geo", "")
    End Sub

    'This is the method that actually does the work.
    Protected Overrides Sub SolveInstance(ByVal DA As IGH_DataAccess)
        If Not GlobalFunction.license.IsValid() Then Return    ' check validity

        Dim HostCrvs As New List(Of Curve)
        ' The 5 is replaced by the input value, because the solve returns if GetData fails.
        Dim HostHeight As Double = 5
        Dim HostJust As String = Nothing

        If (Not DA.GetDataList(0, HostCrvs)) Then Return
        If (Not DA.GetData(1, HostHeight)) Then Return
        If (Not DA.GetData(2, HostJust)) Then Return

        If HostCrvs.Count = 0 Then Return

        ' Small or negative heights are clamped: 0.05 or -2 both become 0.1.
        If HostHeight < 0.1 Then HostHeight = 0.1

        Dim m_curve As New List(Of Curve)

        For i As Integer = 0 To HostCrvs.Count - 1
            Dim _curve() As Curve = Nothing
            ' The height is converted to Decimal for GlyphCurves. Each curve's glyphs are appended
            ' in input order.
            Dim flag As Boolean = GlyphCurves.TextOnCurve(HostCrvs(i), HostJust, CDec(HostHeight), _curve)
            m_curve.AddRange(_curve)

        Next

        ' All glyphs go out as one flat list, so the output does not show which input curve
        ' produced which glyph.
        DA.SetDataList(0, m_curve.ToArray)

    End Sub

End Class

Public Class RhinoNestComponent_Attributes_TextByPlane
    Inherits GH_ComponentAttributes

    ''' <summary>
    ''' Text shown in the balloon tag; it starts empty.
    ''' </summary>
    Public m_message As String

    Public Sub New(comp As Control_TextByPlane)
        MyBase.New(comp)
        m_message = "" 'DebugString has not been set yet.
    End Sub

    ''' <summary>
    ''' Only stores the text; the new message appears on the next canvas redraw.
    ''' </summary>
    Public Sub SetMessage(str As String)
        m_message = str
    End Sub

    Protected Overrides Sub Render(iCanvas As GH_Canvas, g As Graphics, iChannel As GH_CanvasChannel)
        ' The balloon is drawn only during the Wires pass. The base Render is then called for
        ' every channel, so the standard component drawing is kept.
        If (iChannel = GH_CanvasChannel.Wires) Then
            ' A 5-pixel margin lets the tag draw while the component is just off screen.
            If (iCanvas.Viewport.IsVisible(Bounds, 5)) Then
                Dim tag_location As New PointF(0.5F * (Bounds.Left + Bounds.Right), Bounds.Top)
                ' The balloon is drawn at the top centre of the component bounds and is kept
                ' within the visible region.
                GH_GraphicsUtil.RenderBalloonTag(iCanvas.Graphics, m_message, tag_location, iCanvas.Viewport.VisibleRegion)
            End If
        End If
        MyBase.Render(iCanvas, g, iChannel)
    End Sub

End Class

Public Class Control_TextByPlane
    Inherits GH_Component

    Friend IsLoaded As Boolean

    Public Overrides Sub CreateAttributes()
        m_attributes = New RhinoNestComponent_Attributes_TextByPlane(Me)
    End Sub

    Public Sub New()
        MyBase.New("TextByPlane", "Text", "plot text on plane", "", SubCategoryName.Cate_Grids)
        IsLoaded = False
        Me.SetIconOverride(ImageResources.TextPlane)
    End Sub

    Public Overrides ReadOnly Property ComponentGuid() As Guid
        Get
            Return New Guid("{6d1606e0-cfe7-4025-8867-411e3a6176cd}")
        End Get
    End Property

    Protected Overrides Sub RegisterInputParams(ByVal pManager As GH_Component.GH_InputParamManager)
        pManager.Register_PlaneParam("Plane", "Plane", "", GH_ParamAccess.list)
        pManager.Register_DoubleParam("Text Height", "Txt Height", "", 1)
        ' Unlike Control_Text, the default string here is "Info".
        pManager.Register_StringParam("Info", "Info", "Info", "Info")
    End Sub

    Protected Overrides Sub RegisterOutputParams(ByVal pManager As GH_Component.GH_OutputParamManager)
        pManager.Register_CurveParam("geo", "geo", "")
    End Sub

    'This is the method that actually does the work.
    Protected Overrides Sub SolveInstance(ByVal DA As IGH_DataAccess)
        If Not GlobalFunction.license.IsValid() Then Return    ' check validity

        Dim HostHeight As Double
        Dim HostPlanes As New List(Of Plane)
        HostHeight = 5
        Dim HostJust As String = Nothing

        If (Not DA.GetDataList(0, HostPlanes)) Then Return
        If (Not DA.GetData(1, HostHeight)) Then Return
        If (Not DA.GetData(2, HostJust)) Then Return

        If HostPlanes.Count = 0 Then Return

        ' Applies the same 0.1 minimum height as Control_Text.
        If HostHeight < 0.1 Then HostHeight = 0.1

        Dim m_curve As New List(Of Curve)

        For i As Integer = 0 To HostPlanes.Count - 1
            Dim _curve() As Curve = Nothing
            ' Each plane yields its glyph curves, which are appended in plane order.
            Dim flag As Boolean = GlyphCurves.TextOnPlane(HostPlanes(i), HostJust, CDec(HostHeight), _curve)
            m_curve.AddRange(_curve)
        Next

        ' All glyphs go to one flat output list.
        DA.SetDataList(0, m_curve.ToArray)

    End Sub

End Class

End Namespace
