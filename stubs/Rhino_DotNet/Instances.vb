' Stand-in for the host's older SDK (Rhino_DotNet, namespaces RMA.Rhino and RMA.OpenNURBS): block
' instances as the list dialog reads them: the instance's transform and its definition's objects.
' The host's drawings have no blocks, so no instance is ever in its document.
Imports RMA.OpenNURBS

Namespace RMA.OpenNURBS

    Public MustInherit Class IOnXform
    End Class

    Partial Public Class OnXform
        Inherits IOnXform
    End Class
End Namespace

Namespace RMA.Rhino

    Public Class MRhinoInstanceObjectPiece
        Public m_Object As MRhinoObject
    End Class

    Public Class ArrayMRhinoInstanceObjectPiece
        Inherits OnArray(Of MRhinoInstanceObjectPiece)
    End Class

    Public MustInherit Class IRhinoInstanceObject
        Inherits MRhinoObject
        Friend m_xform As New OnXform()
        Friend m_definition As New List(Of MRhinoObject)

        Public Function InstanceXform() As OnXform
            Return m_xform
        End Function

        ''' <summary>The definition's objects, untransformed; returns how many.</summary>
        Public Function Explode(pieces As ArrayMRhinoInstanceObjectPiece, bExplodeNested As Boolean) As Integer
            If pieces Is Nothing Then Return 0
            For Each o As MRhinoObject In m_definition
                pieces.Append(New MRhinoInstanceObjectPiece With {.m_Object = o})
            Next
            Return m_definition.Count
        End Function
    End Class

    Public Class MRhinoInstanceObject
        Inherits IRhinoInstanceObject

        Public Shared Function ConstCast(obj As IRhinoObject) As IRhinoInstanceObject
            Return TryCast(obj, IRhinoInstanceObject)
        End Function
    End Class
End Namespace
