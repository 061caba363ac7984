' Stand-in for the host's older SDK (Rhino_DotNet): what the remap dialog's preview uses, a box
' moved by a transform and a copy of a document object.
Imports RMA.OpenNURBS

Namespace RMA.OpenNURBS

    Partial Public Class OnBoundingBox
        ''' <summary>Becomes the box of its eight corners moved by the transform.</summary>
        Public Function Transform(xform As OnXform) As Boolean
            If xform Is Nothing OrElse Not IsValid() Then Return False
            Dim moved As New OnBoundingBox()
            For Each x As Double In {m_min.x, m_max.x}
                For Each y As Double In {m_min.y, m_max.y}
                    For Each z As Double In {m_min.z, m_max.z}
                        Dim p As New On3dPoint(x, y, z)
                        p.Transform(xform)
                        moved.Set(p, True)
                    Next
                Next
            Next
            CopyFrom(moved)
            Return True
        End Function
    End Class
End Namespace

Namespace RMA.Rhino

    Partial Public Class IRhinoObject
        ''' <summary>A copy outside the document.</summary>
        Public Function Duplicate() As MRhinoObject
            Return DuplicateRhinoObject()
        End Function
    End Class
End Namespace
