' Stand-in for the host's newer SDK (RhinoCommon), namespace Rhino.Geometry: Brep.Append, with
' which the host program builds a brep from the faces of an old-SDK brep.
Namespace Rhino.Geometry

    Partial Public Class Brep

        ''' <summary>Adds copies of the other brep's faces to this one (they are not joined).</summary>
        Public Sub Append(other As Brep)
            For Each f As BrepFace In other.m_faces
                AddFace(f.Loops)
            Next
        End Sub
    End Class

End Namespace
