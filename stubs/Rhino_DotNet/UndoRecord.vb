' Stand-in for the host's older SDK (Rhino_DotNet, namespace RMA.Rhino): the document's undo record
' under its short name; a no-op like BeginUndoRecordEx.
Namespace RMA.Rhino

    Partial Public Class MRhinoDoc
        Public Function BeginUndoRecord(description As String) As Boolean
            Return True
        End Function
    End Class
End Namespace
