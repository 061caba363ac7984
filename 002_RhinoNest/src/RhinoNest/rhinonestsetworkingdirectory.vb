' Asks the user for the folder where machine instruction files are to be stored. A chosen path
' always gets a trailing backslash, is saved as a persistent setting and is also put into the
' session's InstallPath. If the dialog is cancelled, nothing changes, yet the command still
' reports success.
Imports System.Windows.Forms
Imports CurveTools
Imports RMA.Rhino

Namespace RhinoNest
Public Class RhinoNestSetWorkingDirectory
    Inherits MRhinoCommand

    Public Overrides Function CommandUUID() As System.Guid
        Return New Guid("588C5726-6C67-4AC1-A97A-BB70DB472BCC")
    End Function

    Public Overrides Function EnglishCommandName() As String
        Return CurveGeometryHelpers.LookupResource("SetWorkingDirectory")
    End Function

    Public Overrides Function LocalCommandName() As String
        Return CurveGeometryHelpers.GetLocalizedString("SetWorkingDirectory")
    End Function

    Public Overrides Function RunCommand(ByVal context As IRhinoCommandContext) As IRhinoCommand.result

        Dim fbd As New FolderBrowserDialog()
        Dim work_dir As String
        With fbd
            ' The folder browser opens on the user's Documents folder.
            .SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            .Description = CurveGeometryHelpers.GetLocalizedString("设置机器指令存放目录")

            If (.ShowDialog() = DialogResult.OK) Then
                work_dir = .SelectedPath
                ' The path is saved with a trailing backslash whatever form the dialog returns.
                If Not work_dir.EndsWith("\") Then
                    work_dir += "\"
                End If

                ' The path is both saved under a resource-named setting key and put into
                ' InstallPath, so the running session sees it at once.
                CurveGeometryHelpers.WriteSetting(StringResources2.GetString(28876), work_dir)

                CurveGeometryHelpers.InstallPath = work_dir
            End If

        End With

        ' Success is returned even when the dialog is cancelled.
        Return IRhinoCommand.result.success

    End Function


End Class
End Namespace
