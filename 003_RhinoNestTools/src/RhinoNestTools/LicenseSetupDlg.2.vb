' Drives a license setup dialog through three views that differ in form height and in which panels
' show: key entry hidden, key entry shown, and key entry plus activation status. RefreshDialog
' checks the shared GlobalFunction.license object, fills the user-info boxes from it, validates
' them and picks the view. Editing the user name writes straight back into that license object and
' picks the view again. Most methods read or change that one shared license object, so it must
' exist before the dialog is refreshed.
Namespace RhinoNestTools
Partial Public Class LicenseSetupDlg
	Inherits Form

	Private WithEvents ActivationProgress As DevComponents.DotNetBar.Controls.ProgressBarX
	Private WithEvents StatusLabel As DevComponents.DotNetBar.LabelX
	Private WithEvents ActivationIcon As PictureBox
	Private WithEvents CancelButton As DevComponents.DotNetBar.ButtonX
	Private WithEvents OkButton As DevComponents.DotNetBar.ButtonX
	Private WithEvents CheckButton As DevComponents.DotNetBar.ButtonX
	Private WithEvents InfoIcon As PictureBox
	Private WithEvents PhoneBox As DevComponents.DotNetBar.Controls.TextBoxX
	Private WithEvents CountryBox As DevComponents.DotNetBar.Controls.ComboBoxEx
	Private WithEvents SelectedCountryItem As DevComponents.Editors.ComboItem
	Private WithEvents EmailBox As DevComponents.DotNetBar.Controls.TextBoxX
	Private WithEvents CompanyBox As DevComponents.DotNetBar.Controls.TextBoxX
	Private WithEvents UserNameBox As DevComponents.DotNetBar.Controls.TextBoxX
	Private WithEvents InfoLabel As DevComponents.DotNetBar.LabelX
	Private WithEvents ProductKeyBox As DevComponents.DotNetBar.Controls.TextBoxX
	Private WithEvents LicenseIcon As PictureBox
	Private WithEvents PurchaseRadio As RadioButton

#Region "Global methods"

	''' <summary>
	''' Always returns True. View 0 is shown when the license is neither valid nor awaiting
	''' activation, view 1 when the user info is incomplete, and view 2 otherwise.
	''' </summary>
	Public Overloads Function RefreshDialog() As Boolean

		If UpdateLicenseStatus() Then
			ApplyViewState(1)

			' Fields must be loaded before ValidateUserInfo, because validation reads the text
			' boxes rather than the license object.
			LoadLicenseFields()
			If ValidateUserInfo() Then
				Dim done As Boolean = TryShowActivated()
				ApplyViewState(2)
			Else
				ApplyViewState(1)
			End If
		Else
			ApplyViewState(0)
		End If
		Return True
    End Function

    ''' <summary>
    ''' Any dlgPage other than 0, 1 or 2 leaves the form unchanged. Each view is taller than the
    ''' previous one: 225, 400 and 505.
    ''' </summary>
    Private Sub ApplyViewState(ByVal dlgPage As Integer)
		If dlgPage = 0 Then
			Me.Height = 225
			KeyEntryPanel.Visible = False
			ActivationPanel.Visible = False
			ActivateButton.Visible = False
		End If
		If dlgPage = 1 Then
			Me.Height = 400
			KeyEntryPanel.Visible = True
			ActivationPanel.Visible = False
			ActivateButton.Visible = False
		End If
		' View 2 takes its status text, icon, button visibility and label width from license
		' validity. It runs after TryShowActivated in RefreshDialog, so its text and button
		' settings win.
		If dlgPage = 2 Then
			Me.Height = 505
			If (GlobalFunction.license.IsValid()) Then
				StatusLabel.Text = AppResources.LicenseStrings.Your_license_has_been_activated__Enjoy_RhinoGold_
				ActivationIcon.Image = AppResources.LicenseImages.ICO_OK
                ActivateButton.Visible = False
                BuyButton.Visible = False
                StatusLabel.Width = 340
            Else
				StatusLabel.Text = AppResources.LicenseStrings.Please_click_on_Activate_button___
				ActivationIcon.Image = AppResources.LicenseImages.ICO_KO
                ActivateButton.Visible = True
				BuyButton.Visible = True
				StatusLabel.Width = 260
			End If
			KeyEntryPanel.Visible = True
			ActivationPanel.Visible = True
		End If

		Return
	End Sub

	Private Function UpdateLicenseStatus() As Boolean
        ' CheckLicense refreshes the license state before the two queries below read it.
        Dim msg As String = GlobalFunction.license.CheckLicense()
        ' A license that only awaits activation still counts as usable here, so the dialog can
        ' move on to the user-info and activation views.
        If GlobalFunction.license.IsNeededToBeActivate() OrElse GlobalFunction.license.IsValid() Then
            LicenseIcon.Image = AppResources.LicenseImages.ICO_OK
            Return True
        End If
		ProductKeyBox.WatermarkText = AppResources.LicenseStrings.Please_type_your_Product_Key_here___
		LicenseIcon.Image = AppResources.LicenseImages.ICO_KO
		Return False
	End Function

    ''' <summary>
    ''' Returns False, showing the Activate button, only when the license is neither valid nor
    ''' awaiting activation. Otherwise it shows the activated status in bold and returns True.
    ''' </summary>
    Private Function TryShowActivated() As Boolean
        If Not GlobalFunction.license.IsValid() Then
            If Not GlobalFunction.license.IsNeededToBeActivate() Then
                ActivateButton.Visible = True
                If GlobalFunction.license.IsNeededToBeActivate() Then
                End If

                Return False
            End If
        End If
        ActivationIcon.Image = AppResources.LicenseImages.ICO_OK
        StatusLabel.Width = 340
        StatusLabel.Text = AppResources.LicenseStrings.License_Activated__Enjoy_RhinoGold_
        StatusLabel.Font = New Font("Arial Unicode MS", 9.0!, FontStyle.Bold)
        ActivateButton.Visible = False
        Return True
	End Function

#End Region

#Region "Local methods"

	Private Sub LoadLicenseFields()
        UserNameBox.Text = GlobalFunction.license.UserName
		CompanyBox.Text = GlobalFunction.license.Company
		EmailBox.Text = GlobalFunction.license.Email
		PhoneBox.Text = GlobalFunction.license.Phone

		' Country is selected only when the license holds one. If no item's code matches, index
		' stays 0, so the first item in the list is selected.
		If Not String.IsNullOrEmpty(GlobalFunction.license.Country) Then
			Dim index As Integer = 0
			For i As Integer = 0 To CountryBox.Items.Count - 1
				Dim country As String = CountryBox.Items(i).ToString()
                If License.GetCountryCode(country) = _country Then
                    index = i
                    Exit For
                End If
			Next
			CountryBox.SelectedIndex = index
		End If
	End Sub

	''' <summary>
	''' Restores the computer key kept under the local machine when the current user has none.
	''' </summary>
	Private Sub DoRecoverFrombackup()
		' Only an empty license is filled. A null or empty decrypted value leaves the computer key
		' as it was.
		If Not GlobalFunction.license.IsEmpty() Then Return
		Dim backupKey As String = Encryption.Decrypt(Register.LoadOnLM(License.AnimalsPark.Competition))
		If Not String.IsNullOrEmpty(backupKey) Then GlobalFunction.license.ComputerKey = backupKey
	End Sub

	''' <summary>
	''' This can only hide the buttons. It never makes them visible again.
	''' </summary>
	Private Sub HideActivationButtons()
        If GlobalFunction.license.IsValid() Then
            ActivateButton.Visible = False
			BuyButton.Visible = False
		End If
	End Sub

#End Region

#Region "Information Fields"

	''' <summary>
	''' Each keystroke updates the license name and then picks view 1 or view 2 again. This handler
	''' never falls back to view 0.
	''' </summary>
	Private Sub UserNameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		GlobalFunction.license.UserName = UserNameBox.Text
		If ValidateUserInfo() Then
			ApplyViewState(2)
		Else
			ApplyViewState(1)
		End If
	End Sub

	Private Function ValidateUserInfo() As Boolean
		' The icon is set to the failure image first, so every early return leaves it showing
		' failure. Only a full pass reaches the success image.
		InfoIcon.Image = AppResources.LicenseImages.ICO_KO

		If String.IsNullOrEmpty(UserNameBox.Text) Then
			Return False
		End If
		If String.IsNullOrEmpty(CompanyBox.Text) Then
			Return False
		End If
		If String.IsNullOrEmpty(EmailBox.Text) Then
			Return False
		End If
		If Not (EmailBox.Text.Contains("@")) Then
			Return False
		End If
		If Not (EmailBox.Text.Contains(".")) Then
			Return False
		End If
		If String.IsNullOrEmpty(PhoneBox.Text) Then
			Return False
		End If
		' A SelectedIndex of -1 means no country has been chosen.
		If CountryBox.SelectedIndex = -1 Then
			Return False
		End If

		InfoIcon.Image = AppResources.LicenseImages.ICO_OK
		Return True
	End Function

#End Region

End Class
End Namespace
