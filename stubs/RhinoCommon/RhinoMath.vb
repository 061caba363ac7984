' Stand-in for the host's newer SDK (RhinoCommon): the angle conversion part 001 calls.
Namespace Rhino

    Public NotInheritable Class RhinoMath
        Private Sub New()
        End Sub

        Public Shared Function ToRadians(degrees As Double) As Double
            Return degrees * Math.PI / 180.0
        End Function
    End Class
End Namespace
