' Registers two Rhino commands that share the global license object: one just opens the activation
' dialog, the other opens a modeless list dialog only when the license is valid. The list command
' reuses one dialog per command object and recreates it once disposed.
Imports Rhino
Imports RMA.Rhino
Imports RhinoNestTools
Namespace RhinoNest
Public Class RhinoNestLicense
    Inherits MRhinoCommand
    Private m_form As LicenseSetupDlg = Nothing
    Public Overrides Function CommandUUID() As Guid
        Dim rc As New Guid("8e3c7662-d65d-456b-a9f2-c8bfbdffb0f2")
        Return rc
    End Function
    Public Overrides Function EnglishCommandName() As String
        Return RhUtil.LOC("CmdRhinoNestLicense")
    End Function
    Public Overrides Function LocalCommandName() As String
        Return RhUtil.RhinoGetLocalizeString(RhUtil.LOC("CmdRhinoNestLicense"))
    End Function
    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        GlobalFunction.license.ShowActivationDialog()
        Return IRhinoCommand.result.success
    End Function
End Class

Public Class RhinoNestList
    Inherits MRhinoCommand
    Private m_form As ListDlg = Nothing
    Public Overrides Function CommandUUID() As Guid
        Dim rc As New Guid("14eea4f3-273c-4562-b2ff-05b2fa351c80")
        Return rc
    End Function
    Public Overrides Function EnglishCommandName() As String
        Return RhUtil.LOC("CmdRhinoNestList")
    End Function
    Public Overrides Function LocalCommandName() As String
        Return RhUtil.RhinoGetLocalizeString(RhUtil.LOC("CmdRhinoNestList"))
    End Function
    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result
        ' Without a valid license, the activation dialog opens instead and the command fails
        ' before any dialog is created.
        If Not GlobalFunction.license.IsValid() Then
            GlobalFunction.license.ShowActivationDialog()
            Return IRhinoCommand.result.failure
        End If
        ' A closed modeless form is disposed and cannot be shown again, so the stale reference is
        ' dropped here.
        If Not m_form Is Nothing Then
            If m_form.IsDisposed Then
                m_form = Nothing
            End If
        End If
        If m_form Is Nothing Then
            m_form = New ListDlg()
        End If

        ' Re-running the command while the dialog is open leaves it as it is.
        If Not m_form.Visible Then
            m_form.Show(RhUtil.RhinoApp().MainWnd())
        End If


        Return IRhinoCommand.result.success
    End Function
End Class
End Namespace
