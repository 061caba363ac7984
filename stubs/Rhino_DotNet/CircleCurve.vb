' Stand-in for the host's older SDK (Rhino_DotNet): a circle about a given centre and its curve,
' and drawing an object moved by a transform, which does nothing like every drawing call here.
Imports RMA.OpenNURBS

Namespace RMA.OpenNURBS

    Partial Public Class OnCircle
        Public Sub New(plane As OnPlane, center As IOn3dPoint, radius As Double)
            Me.New(plane, radius)
            Me.plane.origin = New On3dPoint(center)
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

    Partial Public Class MRhinoDisplayPipeline
        Public Sub DrawObject(obj As IRhinoObject, xform As OnXform)
        End Sub
    End Class
End Namespace
