' Stand-in for the host's older SDK (Rhino_DotNet, namespaces RMA.Rhino and RMA.OpenNURBS): what
' the list and slice dialogs' display conduits use. The host has no display: conduits are never
' called, the drawing calls do nothing, and the shapes of the preview arrows are plain values.
Imports RMA.OpenNURBS

Namespace RMA.OpenNURBS

    Partial Public Class OnColor
        Public Sub SetRGB(r As Integer, g As Integer, b As Integer)
            m_argb = System.Drawing.Color.FromArgb(r, g, b).ToArgb()
        End Sub
        ''' <summary>Channels given from 0 to 1.</summary>
        Public Sub SetFractionalRGB(r As Double, g As Double, b As Double)
            SetRGB(CInt(Math.Round(255 * r)), CInt(Math.Round(255 * g)), CInt(Math.Round(255 * b)))
        End Sub
        ''' <summary>The colour as a Windows COLORREF (0x00BBGGRR).</summary>
        Public Shared Narrowing Operator CType(color As OnColor) As UInteger
            Return CUInt(color.Red() Or (color.Green() << 8) Or (color.Blue() << 16))
        End Operator
    End Class

    Public Class OnMaterial
        Public m_ambient As New OnColor()
        Public m_diffuse As New OnColor()
        Public m_specular As New OnColor()
        Public m_transparency As Double

        Public Sub SetTransparency(transparency As Double)
            m_transparency = transparency
        End Sub
    End Class

    Public Class OnCircle
        Public plane As OnPlane
        Public radius As Double

        Public Sub New(plane As OnPlane, radius As Double)
            Me.plane = New OnPlane(plane) : Me.radius = radius
        End Sub
    End Class

    Public Class OnCone
        Public plane As OnPlane
        Public height As Double
        Public radius As Double

        Public Sub New(plane As OnPlane, height As Double, radius As Double)
            Me.plane = New OnPlane(plane) : Me.height = height : Me.radius = radius
        End Sub
        ''' <summary>No NURBS form is made here: 0.</summary>
        Public Function GetNurbForm(surface As OnNurbsSurface) As Integer
            Return 0
        End Function
    End Class

    Public Class OnCylinder
        Public circle As OnCircle
        Public height As Double

        Public Sub New(circle As OnCircle, height As Double)
            Me.circle = circle : Me.height = height
        End Sub
        Public Function GetNurbForm(surface As OnNurbsSurface) As Integer
            Return 0
        End Function
    End Class

    ''' <summary>A free-form surface; none is made here, so it has no brep form.</summary>
    Public Class OnNurbsSurface
        Inherits OnSurface

        Public Overrides Function DuplicateSurface() As OnSurface
            Return New OnNurbsSurface()
        End Function
        Public Overrides Function BoundingBox() As OnBoundingBox
            Return New OnBoundingBox()
        End Function
        Public Overrides Function Transform(xform As OnXform) As Boolean
            Return True
        End Function
    End Class

    Partial Public Class OnViewport
        ''' <summary>The box the viewport shows: a square of its width about its target.</summary>
        Public Function GetBoundingBox(box As OnBoundingBox) As Boolean
            If box Is Nothing Then Return False
            Dim h As New On3dVector(m_width / 2, m_width / 2, 0)
            box.CopyFrom(New OnBoundingBox(m_target - h, m_target + h))
            Return True
        End Function
        Public Function GetBoundingBox(ByRef pmin As On3dPoint, ByRef pmax As On3dPoint) As Boolean
            Dim box As New OnBoundingBox()
            GetBoundingBox(box)
            pmin = box.m_min : pmax = box.m_max
            Return True
        End Function
    End Class
End Namespace

Namespace RMA.Rhino

    Public Class MDisplayPipelineMaterial
        Public m_FrontMaterial As New OnMaterial()
        Public m_BackMaterial As New OnMaterial()
    End Class

    ''' <summary>What a conduit's channel works on: the bounding box the view is to show.</summary>
    Public Class MChannelAttributes
        Public m_BoundingBox As New OnBoundingBox()
    End Class

    Partial Public Class MRhinoDisplayConduit
        Protected m_pChannelAttrs As New MChannelAttributes()
    End Class

    Partial Public Class MRhinoViewport
        Public Function SetTarget(target As IOn3dPoint) As Boolean
            If target Is Nothing Then Return False
            VP().m_target = New On3dPoint(target)
            Return True
        End Function
    End Class

    Partial Public Class MRhinoDisplayPipeline
        Public Function VP() As OnViewport
            Return RhUtil.RhinoApp().ActiveView().ActiveViewport().VP()
        End Function
        Public Sub DrawDot(point As IOn3dPoint)
        End Sub
        Public Sub DrawObject(obj As IRhinoObject)
        End Sub
        Public Sub DrawShadedBrep(brep As IOnBrep, Optional material As MDisplayPipelineMaterial = Nothing)
        End Sub
        Public Sub DrawBox(box As OnBoundingBox, color As UInteger, Optional thickness As Integer = 1)
        End Sub
        Public Sub DrawPolyline(polyline As On3dPointArray, color As UInteger, Optional thickness As Integer = 1)
        End Sub
    End Class
End Namespace
