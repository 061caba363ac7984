Imports RMA.Rhino
Imports RhinoNestTools
Imports CurveTools
Namespace RhinoNest
''' <summary>Opens the nesting wizard: parts, sheet, options, nesting.</summary>
Public Class RhinoNestWizard
    Inherits MRhinoCommand
    Private m_form As NestingWizardDlg = Nothing
    Public Overrides Function CommandUUID() As Guid
        Return New Guid("9d4a6c21-3f8e-4b57-a1d0-6e2b8c5f7a34")
    End Function
    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("RhinoNestWizard")
    End Function
    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("RhinoNestWizard")
    End Function
    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        If Not GlobalFunction.license.IsValid() Then
            GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure
        End If
        ' A closed window is disposed, so it is rebuilt; an open one is left as it is.
        If Not m_form Is Nothing AndAlso m_form.IsDisposed Then
            m_form = Nothing
        End If
        If m_form Is Nothing Then
            m_form = New NestingWizardDlg()
        End If
        If Not m_form.Visible Then
            m_form.Show(RhUtil.RhinoApp().MainWnd())
        End If
        Return IRhinoCommand.result.success
    End Function
End Class
End Namespace
