' Handles the license setup form's events around the shared GlobalFunction.license object. Text
' fields copy user details into it and switch the view state by ValidateUserInfo, while radio
' buttons choose evaluation or product-key licensing and record the choice in the current-user
' registry. Activation runs on a BackgroundWorker, and a failed attempt can fall back to entering
' a computer key obtained from the web. _ignoreChanges keeps radio handlers quiet during load and
' when code checks a radio itself, and most changes end in RefreshDialog.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls
Imports AppResources

Namespace RhinoNestTools
Partial Public Class LicenseSetupDlg
  Inherits System.Windows.Forms.Form


#Region "ActivateLicenseWork"

  ''' <summary>
  ''' This runs on the worker thread and only calls the license object; results are read back in
  ''' OnActivationCompleted.
  ''' </summary>
  Private Sub ActivateLicenseWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)

    GlobalFunction.license.ActivateLicense()

  End Sub

  ''' <summary>
  ''' This runs on the UI thread after the worker ends and judges success only by license.IsValid;
  ''' the web fallback is offered only when IsNeededToBeActivate is set.
  ''' </summary>
  Private Sub OnActivationCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)

    Me.StatusLabel.Visible = True
    Me.ActivationProgress.Visible = False

    Call HideActivationButtons()

    If Not GlobalFunction.license.IsValid Then

      If GlobalFunction.license.IsNeededToBeActivate Then

        If MessageBox.Show(LicenseStrings.Is_not_possible_to_connect_to_IXVANOR_Solutions_Server__Do_you_want_to_activate_by_web_, LicenseStrings.Activation_fail, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

          Try
            ' This opens the activation address from the string table and then asks for a computer
            ' key; a confirmed key is stored and the dialog refreshed.
            Dim p As Process = System.Diagnostics.Process.Start(StringTable.ReadString(9132))
            Dim value As String = String.Empty
            If InputBox.InputBoxTool(StringTable.ReadString(9213), StringTable.ReadString(9232), value) = Windows.Forms.DialogResult.OK Then
              GlobalFunction.license.ComputerKey = value
              Call RefreshDialog()
            End If
          Catch ex As Exception
            MessageBox.Show(LicenseStrings.Is_not_possible_to_activate_the_license_by_web__Please_contact_to_support_ellevel_com, StringTable.ReadString(9213))
          End Try

        End If

      End If
    Else
      Me.ActivationIcon.Image = LicenseImages.ICO_OK
      Me.StatusLabel.Width = 340
      Me.StatusLabel.Text = LicenseStrings.License_Activated__Enjoy_RhinoGold_
      Me.StatusLabel.Font = New Drawing.Font(StringTable.ReadString(9104), 9.0!, FontStyle.Bold)

    End If

    ' Detaching both handlers and clearing the field lets the next OnActivateClick start a fresh
    ' worker.
    RemoveHandler _activationWorker.RunWorkerCompleted, AddressOf Me.OnActivationCompleted
    RemoveHandler _activationWorker.DoWork, AddressOf Me.ActivateLicenseWork
    _activationWorker = Nothing
  End Sub

#End Region


  Private Sub OnCloseButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Me.Close()


  End Sub

  Private Sub OnCancelButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Me.Close()

  End Sub

  Private Sub OnRefreshClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Call RefreshDialog()

  End Sub

  ''' <summary>
  ''' This sets target and returns the same value, so an assignment can sit inside an expression.
  ''' </summary>
  Private Shared Function Assign(Of T)(ByRef target As T, ByVal value As T) As T
    target = value
    Return value
  End Function


#Region "Form Load"

  ''' <summary>
  ''' Recovery runs before RefreshDialog so restored data is shown; _ignoreChanges is cleared last
  ''' so that checking PurchaseRadio from the stored value does not re-save it and close the form.
  ''' </summary>
  Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    'recover from backup
    Call DoRecoverFrombackup()

    'refresh
    Call RefreshDialog()

    Dim storedValue As String = Register.LoadOnCU(StringTable.ReadString(8907))
    If Not String.IsNullOrEmpty(storedValue) Then
      If storedValue = StringTable.ReadString(9277) Then
        PurchaseRadio.Checked = True
      End If
    End If
    _ignoreChanges = False
  End Sub

#End Region

#Region "Events"

  ''' <summary>
  ''' This fires on PurchaseRadio check changes, not on closing: once loading is done and the radio
  ''' becomes checked, it saves the purchase choice, shows a message and closes the form.
  ''' </summary>
  Private Sub OnFormClosingSaveRemember(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseRadio.CheckedChanged

    If _ignoreChanges Then Exit Sub
    If Not PurchaseRadio.Checked Then Exit Sub

    'save on registry CU
    Dim resSave As Boolean = Register.SaveOnCU(StringTable.ReadString(8907), StringTable.ReadString(9277))

    Dim result As DialogResult = MessageBox.Show(StringTable.ReadString(9280), StringTable.ReadString(1))
    Me.Close()

  End Sub

  ''' <summary>
  ''' Each user-detail handler copies its field into the license and picks view state 2 when
  ''' ValidateUserInfo passes, else 1, so the view follows every keystroke.
  ''' </summary>
  Private Sub OnUserNameChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserNameBox.TextChanged
    GlobalFunction.license.UserName = UserNameBox.Text

    If Me.ValidateUserInfo Then
      Me.ApplyViewState(2)
    Else
      Me.ApplyViewState(1)
    End If
  End Sub

  Private Sub OnEvalRadioChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BetaLicenseRadio.CheckedChanged

    If _ignoreChanges Then Exit Sub
    If Not BetaLicenseRadio.Checked Then Exit Sub

    GlobalFunction.license.SetEvalProductKey()
    InfoLabel.Visible = False
    ProductKeyBox.Visible = False
    Call RefreshDialog()

  End Sub

  ''' <summary>
  ''' ProductKeyRadio is checked under _ignoreChanges so its handler does not save to the registry
  ''' on each keystroke. The key is uppercased and normalised before storing, and the computer key
  ''' is cleared so an old one is not kept with the new product key.
  ''' </summary>
  Private Sub OnProductKeyApply(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductKeyBox.TextChanged
    Dim tmpKey As String = ProductKeyBox.Text
    _ignoreChanges = True
    ProductKeyRadio.Checked = True
    _ignoreChanges = False
    tmpKey = tmpKey.ToUpper
    tmpKey = tmpKey.Replace(StringTable.ReadString(9371), StringTable.ReadString(9374))
    tmpKey = tmpKey.Replace(StringTable.ReadString(9377), String.Empty)
    tmpKey = tmpKey.Replace(StringTable.ReadString(9380), String.Empty)
    tmpKey = tmpKey.Replace(StringTable.ReadString(9383), String.Empty)

    GlobalFunction.license.ProductKey = tmpKey
    GlobalFunction.license.ComputerKey = String.Empty
    Call RefreshDialog()
  End Sub

  Private Sub OnCountryChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountryBox.SelectedIndexChanged
    ' An empty code leaves the country and view state unchanged.
    Dim countyCod As String = License.GetCountryCode(CountryBox.Text)
    If Not String.IsNullOrEmpty(countyCod) Then
      GlobalFunction.license.Country = countyCod
      If Me.ValidateUserInfo Then
        Me.ApplyViewState(2)
      Else
        Me.ApplyViewState(1)
      End If
    End If

  End Sub

  Private Sub OnEmailChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailBox.TextChanged
    GlobalFunction.license.Email = EmailBox.Text


    If Me.ValidateUserInfo Then
      Me.ApplyViewState(2)
    Else
      Me.ApplyViewState(1)
    End If
  End Sub

  Private Sub OnProductKeyRadioChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductKeyRadio.CheckedChanged
    If _ignoreChanges Then Exit Sub
    If Not ProductKeyRadio.Checked Then Exit Sub


    ProductKeyBox.Visible = ProductKeyRadio.Checked
    InfoLabel.Visible = ProductKeyRadio.Checked

    ' This writes a different value under the same registry name as the purchase handler, so that
    ' name holds the latest licensing choice.
    Dim changeSr As Boolean = Register.SaveOnCU(StringTable.ReadString(8907), StringTable.ReadString(9374))
    Call RefreshDialog()

  End Sub

  Private Sub OnCompanyChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyBox.TextChanged
    GlobalFunction.license.Company = CompanyBox.Text

    If Me.ValidateUserInfo Then
      Me.ApplyViewState(2)
    Else
      Me.ApplyViewState(1)
    End If
  End Sub

  Private Sub OnPhoneChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhoneBox.TextChanged
    GlobalFunction.license.Phone = PhoneBox.Text

    If Me.ValidateUserInfo Then
      Me.ApplyViewState(2)
    Else
      Me.ApplyViewState(1)
    End If
  End Sub

#End Region

#Region "Buttons"

  ''' <summary>
  ''' A click while a worker exists only requests cancellation and returns, so two activations never
  ''' run at once.
  ''' </summary>
  Private Sub OnActivateClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActivateButton.Click
    'if already launched
    If Me._activationWorker IsNot Nothing Then
      _activationWorker.CancelAsync()
      Exit Sub
    End If

    _activationWorker = New BackgroundWorker()

    AddHandler _activationWorker.RunWorkerCompleted, AddressOf Me.OnActivationCompleted
    AddHandler _activationWorker.DoWork, AddressOf Me.ActivateLicenseWork
    _activationWorker.WorkerSupportsCancellation = True

    Me.StatusLabel.Visible = False
    Me.ActivationProgress.Visible = True
    Me.ActivationProgress.Text = LicenseStrings.Connecting_to_IXVANOR_Solutions_Server___

    _activationWorker.RunWorkerAsync()

  End Sub


  Private Sub OnExitButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
    Me.Close()
  End Sub

  Private Sub OnBackButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckButton.Click
    Me.Close()
  End Sub

  Private Sub OnNoOpClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
  End Sub

  ''' <summary>
  ''' The offline dialog is modal, so RefreshDialog runs after it closes and shows any license
  ''' changes made there.
  ''' </summary>
  Private Sub OnOfflineClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuyButton.Click
    Dim InputDlg As New OffLineDlg()

    InputDlg.ShowDialog()

    Call RefreshDialog()


  End Sub

#End Region

End Class
End Namespace
