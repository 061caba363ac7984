' Stand-in for the host's older SDK (Rhino_DotNet): circles, the object colour source and the
' conduit's bounding-box channel; drawing an object does nothing.
Imports RMA.OpenNURBS

Namespace RMA.OpenNURBS

    Partial Public Class IOn
        Public Enum object_color_source As Integer
            color_from_layer = 0
            color_from_object = 1
            color_from_material = 2
            color_from_parent = 3
        End Enum
    End Class

    ''' <summary>A circle in a plane, about the plane's origin or a given centre.</summary>
    Public Class OnCircle
        Public plane As OnPlane
        Public radius As Double

        Public Sub New(p As OnPlane, r As Double)
            plane = New OnPlane(p)
            radius = r
        End Sub
        Public Sub New(p As OnPlane, center As IOn3dPoint, r As Double)
            plane = New OnPlane(p)
            plane.origin = New On3dPoint(center)
            radius = r
        End Sub

        ''' <summary>Four cubic spans, one a quarter turn, within 0.03 % of the radius.</summary>
        Public Function GetNurbForm(nurbs As OnNurbsCurve) As Integer
            If nurbs Is Nothing OrElse Not radius > 0 Then Return 0
            Dim k As Double = 4.0 / 3.0 * (Math.Sqrt(2.0) - 1.0)
            Dim at As Func(Of Double, Double, On3dPoint) = Function(a, b) plane.origin + plane.xaxis * (radius * a) + plane.yaxis * (radius * b)
            Dim dirs(,) As Double = {{1, 0}, {0, 1}, {-1, 0}, {0, -1}}
            Dim cvs As New List(Of On3dPoint)
            For q As Integer = 0 To 3
                Dim c0 As Double = dirs(q, 0), s0 As Double = dirs(q, 1), c1 As Double = dirs((q + 1) Mod 4, 0), s1 As Double = dirs((q + 1) Mod 4, 1)
                If q = 0 Then cvs.Add(at(c0, s0))
                cvs.Add(at(c0 - k * s0, s0 + k * c0))
                cvs.Add(at(c1 + k * s1, s1 - k * c1))
                cvs.Add(at(c1, s1))
            Next
            Dim kts As New List(Of Double)
            For q As Integer = 0 To 4
                kts.Add(q * Math.PI / 2)
            Next
            nurbs.SetData(3, cvs, kts)
            Return 1
        End Function
    End Class
End Namespace

Namespace RMA.Rhino

    Partial Public Class IRhinoObjectAttributes
        Friend m_color_source As IOn.object_color_source = IOn.object_color_source.color_from_layer

        Public Function ColorSource() As IOn.object_color_source
            Return m_color_source
        End Function
        Public Sub SetColorSource(source As IOn.object_color_source)
            m_color_source = source
        End Sub
    End Class

    ''' <summary>What a conduit's channel works on: the bounding box the view is fitted to.</summary>
    Public Class MChannelAttributes
        Public m_BoundingBox As New OnBoundingBox()
    End Class

    Partial Public Class MRhinoDisplayConduit
        Protected m_pChannelAttrs As New MChannelAttributes()
    End Class

    Partial Public Class MRhinoDisplayPipeline
        Public Sub DrawObject(obj As IRhinoObject, Optional xform As OnXform = Nothing)
        End Sub
    End Class
End Namespace
