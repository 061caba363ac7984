' Runs offline license activation: loading shows the machine name and localized labels, and each
' edit of the key box passes the text to the shared license object and rechecks it.
Namespace RhinoNestTools
Public Class OffLineDlg

    Private Sub OffLineDlg_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.textBoxMachineId.Text = Environment.MachineName
        Me.Text = AppResources.LicenseStrings.Offline_Activation
        Me.labelX1.Text = AppResources.LicenseStrings.Machine_ID
        Me.labelX2.Text = AppResources.LicenseStrings.Computer_Key
        Me.linkLabel1.Text = AppResources.LicenseStrings.Where_I_can_find_my_Computer_Key
    End Sub

	Private Sub linkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles linkLabel1.LinkClicked

		' Opens the help quick guide at its activation anchor through Rhino's _browsehelp command.
		Rhino.RhinoApp.RunScript("_browsehelp rhinogoldhelp/quickguide/quick-guide.htm#Activate_Rhinogold", True)
	End Sub

	Private Sub textBoxComputerKey_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles textBoxComputerKey.TextChanged
        Dim name = Me.textBoxComputerKey.Text

		' Every keystroke runs a full check, so partial keys are checked too; the form closes with
		' a beep only once the license reports valid.
		GlobalFunction.license.ComputerKey = name
        GlobalFunction.license.CheckLicense()

        If GlobalFunction.license.IsValid() Then
            System.Media.SystemSounds.Beep.Play()
            Me.Close()
        End If
    End Sub
End Class
End Namespace
