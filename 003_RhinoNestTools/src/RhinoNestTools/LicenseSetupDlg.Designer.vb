Namespace RhinoNestTools
Partial Class LicenseSetupDlg
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LicenseSetupDlg))
        Me.ActivationPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.BuyButton = New DevComponents.DotNetBar.ButtonX()
        Me.ActivationProgress = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.StatusLabel = New DevComponents.DotNetBar.LabelX()
        Me.ActivationIcon = New System.Windows.Forms.PictureBox()
        Me.ActivateButton = New DevComponents.DotNetBar.ButtonX()
        Me.CancelButton = New DevComponents.DotNetBar.ButtonX()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.KeyEntryPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.InfoIcon = New System.Windows.Forms.PictureBox()
        Me.PhoneBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PhoneCaption = New DevComponents.DotNetBar.LabelX()
        Me.CountryBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.SelectedCountryItem = New DevComponents.Editors.ComboItem()
        Me.EmailBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CompanyBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.UserNameBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CountryCaption = New DevComponents.DotNetBar.LabelX()
        Me.CompanyLabel = New DevComponents.DotNetBar.LabelX()
        Me.CompanyCaption = New DevComponents.DotNetBar.LabelX()
        Me.ContactFormCaption = New DevComponents.DotNetBar.LabelX()
        Me.CountryLabel = New DevComponents.DotNetBar.LabelX()
        Me.DetailsPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.InfoLabel = New DevComponents.DotNetBar.LabelX()
        Me.ProductKeyBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LicenseIcon = New System.Windows.Forms.PictureBox()
        Me.BetaLicenseRadio = New System.Windows.Forms.RadioButton()
        Me.PurchaseRadio = New System.Windows.Forms.RadioButton()
        Me.ProductKeyRadio = New System.Windows.Forms.RadioButton()
        Me.CheckButton = New DevComponents.DotNetBar.ButtonX()
        Me.ActivationPanel.SuspendLayout()
        CType(Me.ActivationIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KeyEntryPanel.SuspendLayout()
        CType(Me.InfoIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DetailsPanel.SuspendLayout()
        CType(Me.LicenseIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ActivationPanel
        '
        Me.ActivationPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.ActivationPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ActivationPanel.Controls.Add(Me.BuyButton)
        Me.ActivationPanel.Controls.Add(Me.ActivationProgress)
        Me.ActivationPanel.Controls.Add(Me.StatusLabel)
        Me.ActivationPanel.Controls.Add(Me.ActivationIcon)
        Me.ActivationPanel.Controls.Add(Me.ActivateButton)
        Me.ActivationPanel.Location = New System.Drawing.Point(6, 323)
        Me.ActivationPanel.Name = "_ProgressPanel"
        Me.ActivationPanel.Size = New System.Drawing.Size(385, 106)
        '
        '
        '
        Me.ActivationPanel.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ActivationPanel.Style.BackColorGradientAngle = 90
        Me.ActivationPanel.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ActivationPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ActivationPanel.Style.BorderBottomWidth = 1
        Me.ActivationPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ActivationPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ActivationPanel.Style.BorderLeftWidth = 1
        Me.ActivationPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ActivationPanel.Style.BorderRightWidth = 1
        Me.ActivationPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ActivationPanel.Style.BorderTopWidth = 1
        Me.ActivationPanel.Style.CornerDiameter = 4
        Me.ActivationPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.ActivationPanel.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.ActivationPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ActivationPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.ActivationPanel.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ActivationPanel.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ActivationPanel.TabIndex = 78
        Me.ActivationPanel.Text = "log_on_potent"
        Me.ActivationPanel.Visible = False
        '
        'BuyButton
        '
        Me.BuyButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BuyButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.BuyButton.Location = New System.Drawing.Point(273, 43)
        Me.BuyButton.Name = "_CancelProgBtn"
        Me.BuyButton.Size = New System.Drawing.Size(77, 35)
        Me.BuyButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BuyButton.TabIndex = 87
        Me.BuyButton.Text = "*"
        '
        'ActivationProgress
        '
        '
        '
        '
        Me.ActivationProgress.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ActivationProgress.Location = New System.Drawing.Point(11, 10)
        Me.ActivationProgress.Name = "_ProgressBar"
        Me.ActivationProgress.ProgressType = DevComponents.DotNetBar.eProgressItemType.Marquee
        Me.ActivationProgress.Size = New System.Drawing.Size(254, 23)
        Me.ActivationProgress.TabIndex = 85
        Me.ActivationProgress.TextVisible = True
        Me.ActivationProgress.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.StatusLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.StatusLabel.Location = New System.Drawing.Point(7, 3)
        Me.StatusLabel.Name = "ProgressMsgLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(260, 35)
        Me.StatusLabel.TabIndex = 84
        Me.StatusLabel.Text = "*"
        Me.StatusLabel.TextAlignment = System.Drawing.StringAlignment.Center
        Me.StatusLabel.WordWrap = True
        '
        'ActivationIcon
        '
        Me.ActivationIcon.BackColor = System.Drawing.Color.Transparent
        Me.ActivationIcon.Location = New System.Drawing.Point(354, 0)
        Me.ActivationIcon.Name = "LoggingOnImageBox"
        Me.ActivationIcon.Size = New System.Drawing.Size(22, 22)
        Me.ActivationIcon.TabIndex = 83
        Me.ActivationIcon.TabStop = False
        '
        'ActivateButton
        '
        Me.ActivateButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ActivateButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.ActivateButton.Location = New System.Drawing.Point(273, 3)
        Me.ActivateButton.Name = "HelpButton"
        Me.ActivateButton.Size = New System.Drawing.Size(77, 35)
        Me.ActivateButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ActivateButton.TabIndex = 0
        Me.ActivateButton.Text = "Help"
        Me.ActivateButton.Visible = False
        '
        'CancelButton
        '
        Me.CancelButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.CancelButton.Image = Global.AppResources.LicenseImages.ICO_BUTTON_HELP
        Me.CancelButton.Location = New System.Drawing.Point(82, 440)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(33, 35)
        Me.CancelButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CancelButton.TabIndex = 77
        '
        'OkButton
        '
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OkButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.OkButton.Image = Global.AppResources.LicenseImages.ICO_BUTTON_CANCEL
        Me.OkButton.Location = New System.Drawing.Point(45, 440)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(33, 35)
        Me.OkButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.OkButton.TabIndex = 76
        '
        'KeyEntryPanel
        '
        Me.KeyEntryPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.KeyEntryPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.KeyEntryPanel.Controls.Add(Me.InfoIcon)
        Me.KeyEntryPanel.Controls.Add(Me.PhoneBox)
        Me.KeyEntryPanel.Controls.Add(Me.PhoneCaption)
        Me.KeyEntryPanel.Controls.Add(Me.CountryBox)
        Me.KeyEntryPanel.Controls.Add(Me.EmailBox)
        Me.KeyEntryPanel.Controls.Add(Me.CompanyBox)
        Me.KeyEntryPanel.Controls.Add(Me.UserNameBox)
        Me.KeyEntryPanel.Controls.Add(Me.CountryCaption)
        Me.KeyEntryPanel.Controls.Add(Me.CompanyLabel)
        Me.KeyEntryPanel.Controls.Add(Me.CompanyCaption)
        Me.KeyEntryPanel.Controls.Add(Me.ContactFormCaption)
        Me.KeyEntryPanel.Controls.Add(Me.CountryLabel)
        Me.KeyEntryPanel.Location = New System.Drawing.Point(5, 132)
        Me.KeyEntryPanel.Name = "LicenseIdPanel"
        Me.KeyEntryPanel.Size = New System.Drawing.Size(386, 184)
        '
        '
        '
        Me.KeyEntryPanel.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.KeyEntryPanel.Style.BackColorGradientAngle = 90
        Me.KeyEntryPanel.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.KeyEntryPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.KeyEntryPanel.Style.BorderBottomWidth = 1
        Me.KeyEntryPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.KeyEntryPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.KeyEntryPanel.Style.BorderLeftWidth = 1
        Me.KeyEntryPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.KeyEntryPanel.Style.BorderRightWidth = 1
        Me.KeyEntryPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.KeyEntryPanel.Style.BorderTopWidth = 1
        Me.KeyEntryPanel.Style.CornerDiameter = 4
        Me.KeyEntryPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.KeyEntryPanel.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.KeyEntryPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.KeyEntryPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.KeyEntryPanel.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.KeyEntryPanel.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.KeyEntryPanel.TabIndex = 74
        Me.KeyEntryPanel.Text = "Register_Product_txt"
        '
        'InfoIcon
        '
        Me.InfoIcon.BackColor = System.Drawing.Color.Transparent
        Me.InfoIcon.Location = New System.Drawing.Point(355, 0)
        Me.InfoIcon.Name = "RegIdImageBox"
        Me.InfoIcon.Size = New System.Drawing.Size(22, 22)
        Me.InfoIcon.TabIndex = 82
        Me.InfoIcon.TabStop = False
        '
        'PhoneBox
        '
        '
        '
        '
        Me.PhoneBox.Border.Class = "TextBoxBorder"
        Me.PhoneBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PhoneBox.Location = New System.Drawing.Point(87, 108)
        Me.PhoneBox.Name = "RegOwnerFieldTextbox"
        Me.PhoneBox.Size = New System.Drawing.Size(264, 20)
        Me.PhoneBox.TabIndex = 3
        Me.PhoneBox.WatermarkText = "Change_UserName_txt"
        '
        'PhoneCaption
        '
        Me.PhoneCaption.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.PhoneCaption.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PhoneCaption.Location = New System.Drawing.Point(7, 106)
        Me.PhoneCaption.Name = "RegUserNameLabel"
        Me.PhoneCaption.Size = New System.Drawing.Size(75, 20)
        Me.PhoneCaption.TabIndex = 80
        Me.PhoneCaption.Text = "Owner"
        '
        'CountryBox
        '
        Me.CountryBox.DisplayMember = "Text"
        Me.CountryBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CountryBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CountryBox.FormattingEnabled = True
        Me.CountryBox.ItemHeight = 14
        Me.CountryBox.Items.AddRange(New Object() {Me.SelectedCountryItem})
        Me.CountryBox.Location = New System.Drawing.Point(87, 134)
        Me.CountryBox.Name = "RegUserNameCombobox"
        Me.CountryBox.Size = New System.Drawing.Size(264, 20)
        Me.CountryBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CountryBox.TabIndex = 4
        Me.CountryBox.WatermarkText = "Change_UserName_txt"
        '
        'SelectedCountryItem
        '
        Me.SelectedCountryItem.Text = "change Owner info"
        '
        'EmailBox
        '
        '
        '
        '
        Me.EmailBox.Border.Class = "TextBoxBorder"
        Me.EmailBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.EmailBox.Location = New System.Drawing.Point(87, 81)
        Me.EmailBox.Name = "RegOrganizationFieldTextbox"
        Me.EmailBox.Size = New System.Drawing.Size(264, 20)
        Me.EmailBox.TabIndex = 2
        Me.EmailBox.WatermarkText = "Claim_license_key_txt"
        '
        'CompanyBox
        '
        '
        '
        '
        Me.CompanyBox.Border.Class = "TextBoxBorder"
        Me.CompanyBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CompanyBox.Location = New System.Drawing.Point(87, 55)
        Me.CompanyBox.Name = "RegFirstNameFieldTextbox"
        Me.CompanyBox.Size = New System.Drawing.Size(264, 20)
        Me.CompanyBox.TabIndex = 1
        Me.CompanyBox.WatermarkText = "Claim_license_key_txt"
        '
        'UserNameBox
        '
        '
        '
        '
        Me.UserNameBox.Border.Class = "TextBoxBorder"
        Me.UserNameBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UserNameBox.Location = New System.Drawing.Point(87, 29)
        Me.UserNameBox.Name = "RegLastNameFieldTextbox"
        Me.UserNameBox.Size = New System.Drawing.Size(264, 20)
        Me.UserNameBox.TabIndex = 0
        Me.UserNameBox.WatermarkText = "Claim_license_key_txt"
        '
        'CountryCaption
        '
        Me.CountryCaption.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CountryCaption.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CountryCaption.Location = New System.Drawing.Point(8, 132)
        Me.CountryCaption.Name = "RegOrganizationLabel"
        Me.CountryCaption.Size = New System.Drawing.Size(74, 20)
        Me.CountryCaption.TabIndex = 14
        Me.CountryCaption.Text = "User"
        '
        'CompanyLabel
        '
        Me.CompanyLabel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CompanyLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CompanyLabel.Location = New System.Drawing.Point(7, 80)
        Me.CompanyLabel.Name = "RegFirstNameLabel"
        Me.CompanyLabel.Size = New System.Drawing.Size(75, 20)
        Me.CompanyLabel.TabIndex = 12
        Me.CompanyLabel.Text = "Organization"
        '
        'CompanyCaption
        '
        Me.CompanyCaption.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CompanyCaption.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CompanyCaption.Location = New System.Drawing.Point(7, 54)
        Me.CompanyCaption.Name = "RegLastNameLabel"
        Me.CompanyCaption.Size = New System.Drawing.Size(75, 20)
        Me.CompanyCaption.TabIndex = 10
        Me.CompanyCaption.Text = "First Name"
        '
        'ContactFormCaption
        '
        Me.ContactFormCaption.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.ContactFormCaption.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ContactFormCaption.Location = New System.Drawing.Point(7, 2)
        Me.ContactFormCaption.Name = "RegOwnerLabel"
        Me.ContactFormCaption.Size = New System.Drawing.Size(344, 20)
        Me.ContactFormCaption.TabIndex = 0
        Me.ContactFormCaption.Text = "License Owner (This is who the components will be activated for)"
        '
        'CountryLabel
        '
        Me.CountryLabel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CountryLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CountryLabel.Location = New System.Drawing.Point(7, 28)
        Me.CountryLabel.Name = "RegEmailLabel"
        Me.CountryLabel.Size = New System.Drawing.Size(75, 20)
        Me.CountryLabel.TabIndex = 0
        Me.CountryLabel.Text = "Last Name"
        '
        'DetailsPanel
        '
        Me.DetailsPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.DetailsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.DetailsPanel.Controls.Add(Me.InfoLabel)
        Me.DetailsPanel.Controls.Add(Me.ProductKeyBox)
        Me.DetailsPanel.Controls.Add(Me.LicenseIcon)
        Me.DetailsPanel.Controls.Add(Me.BetaLicenseRadio)
        Me.DetailsPanel.Controls.Add(Me.PurchaseRadio)
        Me.DetailsPanel.Controls.Add(Me.ProductKeyRadio)
        Me.DetailsPanel.Location = New System.Drawing.Point(5, 6)
        Me.DetailsPanel.Name = "LicenseAgreementPanel"
        Me.DetailsPanel.Size = New System.Drawing.Size(386, 120)
        '
        '
        '
        Me.DetailsPanel.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.DetailsPanel.Style.BackColorGradientAngle = 90
        Me.DetailsPanel.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.DetailsPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DetailsPanel.Style.BorderBottomWidth = 1
        Me.DetailsPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.DetailsPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DetailsPanel.Style.BorderLeftWidth = 1
        Me.DetailsPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DetailsPanel.Style.BorderRightWidth = 1
        Me.DetailsPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.DetailsPanel.Style.BorderTopWidth = 1
        Me.DetailsPanel.Style.CornerDiameter = 4
        Me.DetailsPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.DetailsPanel.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.DetailsPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.DetailsPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.DetailsPanel.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.DetailsPanel.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DetailsPanel.TabIndex = 73
        Me.DetailsPanel.Text = "Registration_Type_txt"
        '
        'InfoLabel
        '
        Me.InfoLabel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.InfoLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.InfoLabel.Location = New System.Drawing.Point(14, 47)
        Me.InfoLabel.Name = "LicenseAgreementClickLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(38, 20)
        Me.InfoLabel.TabIndex = 11
        Me.InfoLabel.Text = "Click:"
        Me.InfoLabel.TextAlignment = System.Drawing.StringAlignment.Far
        Me.InfoLabel.Visible = False
        '
        'ProductKeyBox
        '
        '
        '
        '
        Me.ProductKeyBox.Border.Class = "TextBoxBorder"
        Me.ProductKeyBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProductKeyBox.Location = New System.Drawing.Point(54, 48)
        Me.ProductKeyBox.Name = "LicenseAgreementFieldTextbox"
        Me.ProductKeyBox.Size = New System.Drawing.Size(323, 20)
        Me.ProductKeyBox.TabIndex = 10
        Me.ProductKeyBox.Visible = False
        '
        'LicenseIcon
        '
        Me.LicenseIcon.BackColor = System.Drawing.Color.Transparent
        Me.LicenseIcon.Location = New System.Drawing.Point(355, 0)
        Me.LicenseIcon.Name = "LicenseImageBox"
        Me.LicenseIcon.Size = New System.Drawing.Size(22, 22)
        Me.LicenseIcon.TabIndex = 9
        Me.LicenseIcon.TabStop = False
        '
        'BetaLicenseRadio
        '
        Me.BetaLicenseRadio.AutoSize = True
        Me.BetaLicenseRadio.BackColor = System.Drawing.Color.Transparent
        Me.BetaLicenseRadio.Checked = True
        Me.BetaLicenseRadio.Location = New System.Drawing.Point(16, 3)
        Me.BetaLicenseRadio.Name = "I_Agree_RadioButton"
        Me.BetaLicenseRadio.Size = New System.Drawing.Size(87, 17)
        Me.BetaLicenseRadio.TabIndex = 5
        Me.BetaLicenseRadio.TabStop = True
        Me.BetaLicenseRadio.Text = "I provide key:"
        Me.BetaLicenseRadio.UseVisualStyleBackColor = False
        '
        'PurchaseRadio
        '
        Me.PurchaseRadio.AutoSize = True
        Me.PurchaseRadio.BackColor = System.Drawing.Color.Transparent
        Me.PurchaseRadio.Location = New System.Drawing.Point(16, 74)
        Me.PurchaseRadio.Name = "I_performPersonalEval_RadioButton"
        Me.PurchaseRadio.Size = New System.Drawing.Size(44, 17)
        Me.PurchaseRadio.TabIndex = 7
        Me.PurchaseRadio.Text = "Exit"
        Me.PurchaseRadio.UseVisualStyleBackColor = False
        '
        'ProductKeyRadio
        '
        Me.ProductKeyRadio.AutoSize = True
        Me.ProductKeyRadio.BackColor = System.Drawing.Color.Transparent
        Me.ProductKeyRadio.Location = New System.Drawing.Point(16, 26)
        Me.ProductKeyRadio.Name = "IprovideKey_RadioButton"
        Me.ProductKeyRadio.Size = New System.Drawing.Size(132, 17)
        Me.ProductKeyRadio.TabIndex = 6
        Me.ProductKeyRadio.Text = "I wish to request demo"
        Me.ProductKeyRadio.UseVisualStyleBackColor = False
        '
        'CheckButton
        '
        Me.CheckButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CheckButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.CheckButton.Image = Global.AppResources.LicenseImages.ICO_BUTTON_OK
        Me.CheckButton.Location = New System.Drawing.Point(8, 440)
        Me.CheckButton.Name = "EvaluateButton"
        Me.CheckButton.Size = New System.Drawing.Size(33, 35)
        Me.CheckButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CheckButton.TabIndex = 75
        '
        'LicenseSetupDlg
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(399, 479)
        Me.Controls.Add(Me.ActivationPanel)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CheckButton)
        Me.Controls.Add(Me.KeyEntryPanel)
        Me.Controls.Add(Me.DetailsPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseSetupDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contoso Register Software"
        Me.ActivationPanel.ResumeLayout(False)
        CType(Me.ActivationIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KeyEntryPanel.ResumeLayout(False)
        CType(Me.InfoIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DetailsPanel.ResumeLayout(False)
        Me.DetailsPanel.PerformLayout()
        CType(Me.LicenseIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
