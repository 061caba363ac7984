' Registers a Rhino command named "Slice" that opens the slicing dialog modelessly once the
' license check passes. One SliceDlg instance is kept across runs of the command. It is recreated
' only after it has been disposed, so running the command again reuses the open dialog.
Imports RMA.Rhino
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports DevComponents.DotNetBar
Imports RhinoNestTools
Namespace RhinoNest
    Public Class RhinoNestSlice3D
        Inherits MRhinoCommand
        Private m_pDlg As SliceDlg = Nothing
        Public Sub New()
        End Sub
        Public Overrides Function CommandUUID() As System.Guid
            Return New System.Guid("{EAC6D7B7-8FC8-465D-9850-5EE892E91679}")
        End Function
        Public Overrides Function EnglishCommandName() As String
            Return "Slice"
        End Function
        Public Overrides Function LocalCommandName() As String
            Return "Slice"
        End Function
        Public Overrides Function RunCommand(ByVal context As RMA.Rhino.IRhinoCommandContext) As RMA.Rhino.IRhinoCommand.result
            ' With an invalid license, the activation dialog is shown and the command fails
            ' without opening the slicing dialog.
            If GlobalFunction.license.IsValid = False Then
                GlobalFunction.license.ShowActivationDialog()
                Return IRhinoCommand.result.failure
            End If

            ' A disposed form cannot be shown again, so the old reference is dropped and a new
            ' dialog is built below.
            If m_pDlg IsNot Nothing AndAlso m_pDlg.IsDisposed Then
                m_pDlg = Nothing
            End If
            If m_pDlg Is Nothing Then
                m_pDlg = New SliceDlg
            End If

            ' Show is modeless and owned by Rhino's main window, so the command returns success at
            ' once while the dialog stays open. If the dialog is already visible, nothing changes.
            If m_pDlg.Visible = False Then
                m_pDlg.Show(RhUtil.RhinoApp.MainWnd)
            End If
            Return IRhinoCommand.result.success
        End Function
    End Class
End Namespace
