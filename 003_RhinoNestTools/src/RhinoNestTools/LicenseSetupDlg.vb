' Builds a license setup dialog whose step panels, radio buttons, labels and buttons show
' localized text taken from AppResources.LicenseStrings. On construction the form first reads the
' current user name, company, email, phone and country from GlobalFunction.license into fields. It
' then creates the controls and assigns their captions. A background worker and a
' change-suppression flag are declared as form state, and Dispose releases the designer component
' container before the base form.
Imports System.ComponentModel
Namespace RhinoNestTools
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LicenseSetupDlg
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Private WithEvents ActivationPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents BuyButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents ActivateButton As DevComponents.DotNetBar.ButtonX
    Private WithEvents KeyEntryPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents PhoneCaption As DevComponents.DotNetBar.LabelX
    Private WithEvents CountryCaption As DevComponents.DotNetBar.LabelX
    Private WithEvents CompanyLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents CompanyCaption As DevComponents.DotNetBar.LabelX
    Private WithEvents ContactFormCaption As DevComponents.DotNetBar.LabelX
    Private WithEvents CountryLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents DetailsPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents BetaLicenseRadio As System.Windows.Forms.RadioButton
    Private WithEvents ProductKeyRadio As System.Windows.Forms.RadioButton

    Private _ignoreChanges As Boolean = True
    ''' <summary>
    ''' Field initializers run when the form is constructed, before the constructor body. Each field
    ''' therefore keeps the value GlobalFunction.license had at that moment, and later changes there
    ''' are not seen here.
    ''' </summary>
    Private _licenseUserName As String = GlobalFunction.license.UserName
    Private _licenseCompany As String = GlobalFunction.license.Company
    Private _licenseEmail As String = GlobalFunction.license.Email
    Private _licensePhone As String = GlobalFunction.license.Phone
    Private ReadOnly _country As String = GlobalFunction.license.Country

    Private _activationWorker As BackgroundWorker

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        DetailsPanel.Text = AppResources.LicenseStrings.sStep_1___Select_license_type
        KeyEntryPanel.Text = AppResources.LicenseStrings.sStep_2___User_Information
        ActivationPanel.Text = AppResources.LicenseStrings.sStep_3_Activation
        BetaLicenseRadio.Text = AppResources.LicenseStrings.sBeta_License
        ProductKeyRadio.Text = AppResources.LicenseStrings.sI_have_my_Product_Key
        ContactFormCaption.Text = AppResources.LicenseStrings.sPlease_fill_in_the_contact_form
        CountryLabel.Text = AppResources.LicenseStrings.sName
        CompanyCaption.Text = AppResources.LicenseStrings.sCompany
        CompanyLabel.Text = AppResources.LicenseStrings.sEmail
        PhoneCaption.Text = AppResources.LicenseStrings.sPhone
        CountryCaption.Text = AppResources.LicenseStrings.sCountry
        ActivateButton.Text = AppResources.LicenseStrings.sActivate
        BuyButton.Text = AppResources.LicenseStrings.Offline_Activation
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base form is disposed even if disposing the component container
        ' throws.
        Try
            ' Components are released only on an explicit dispose, not when disposing is False,
            ' and only if a container was created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
