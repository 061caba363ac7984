' Rhino command that starts an update check by hand. It first resets the CHECKUPDATES setting to
' FALSE, turns on message display in the shared helper, then starts the check and returns success.
Imports RMA.Rhino
Imports CurveTools

Namespace RhinoNest
Public Class RhinoNestCheckUpdates
    Inherits MRhinoCommand
    Public Sub New()
        ' The one and only RhinoNestCheckUpdates object
    End Sub

    Public Overrides Function CommandUUID() As Guid
        Return New Guid("C6E15015-1111-1111-1111-15111111111B")
    End Function

    ''' <summary>
    '''The command name as it appears on the Rhino command line
    ''' </summary>
    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("CheckUpdates")
    End Function
    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("CheckUpdates")
    End Function
    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result

        CurveGeometryHelpers.WriteSetting("CHECKUPDATES", "FALSE")

        ' ShowMessages is set before StartUpdateCheck so that it is already in force when the
        ' check starts.
        CurveGeometryHelpers.ShowMessages = True
        CurveGeometryHelpers.StartUpdateCheck()
        Return IRhinoCommand.result.success
    End Function
End Class
End Namespace
