Namespace RhinoNest
Partial Class NestingWizardDlg
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.WizardControl = New DevComponents.DotNetBar.Wizard()
        Me.SettingsPage = New DevComponents.DotNetBar.WizardPage()
        Me.ButtonGraphSelDlg = New DevComponents.DotNetBar.ButtonX()
        Me.OpenButton = New DevComponents.DotNetBar.ButtonX()
        Me.PreviewLabel = New System.Windows.Forms.Label()
        Me.SheetHeightLabel = New DevComponents.DotNetBar.LabelX()
        Me.BrowseButton = New DevComponents.DotNetBar.ButtonX()
        Me.SheetPage = New DevComponents.DotNetBar.WizardPage()
        Me.UsageLabel = New DevComponents.DotNetBar.LabelX()
        Me.UtilizationLabel = New DevComponents.DotNetBar.LabelX()
        Me.RotateCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.FlipCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.BrowsePage = New DevComponents.DotNetBar.WizardPage()
        Me.AreaLimitCheck = New System.Windows.Forms.CheckBox()
        Me.MinCornerLabel = New System.Windows.Forms.Label()
        Me.MaxCornerLabel = New System.Windows.Forms.Label()
        Me.OptimizeCheck = New System.Windows.Forms.CheckBox()
        Me.WasteLabel = New DevComponents.DotNetBar.LabelX()
        Me.CountLabel = New DevComponents.DotNetBar.LabelX()
        Me.HeightInput = New System.Windows.Forms.NumericUpDown()
        Me.SheetWidthLabel = New DevComponents.DotNetBar.LabelX()
        Me.SheetHeightNumeric = New System.Windows.Forms.NumericUpDown()
        Me.StatusLabel = New DevComponents.DotNetBar.LabelX()
        Me.PickButton = New DevComponents.DotNetBar.ButtonX()
        Me.OptionsPage = New DevComponents.DotNetBar.WizardPage()
        Me.CheckRebuildCurve = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CurveTolerance = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.AngleToleranceInput = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboNestingCriterion = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboObjectCriterion = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LimitVariantsInput = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.AngleTolerance = New System.Windows.Forms.NumericUpDown()
        Me.AutomaticNestingCheck = New System.Windows.Forms.CheckBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.OrientationCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.AllowRotationCheck = New System.Windows.Forms.CheckBox()
        Me.FlipAllowedCheck = New System.Windows.Forms.CheckBox()
        Me.MarginNumeric = New System.Windows.Forms.NumericUpDown()
        Me.MarginLabel = New System.Windows.Forms.Label()
        Me.MarginInput = New System.Windows.Forms.NumericUpDown()
        Me.IterationsNumeric = New System.Windows.Forms.NumericUpDown()
        Me.SpacingLabel = New System.Windows.Forms.Label()
        Me.IterationsLabel = New System.Windows.Forms.Label()
        Me.ImportPage = New DevComponents.DotNetBar.WizardPage()
        Me.ZoomButton = New DevComponents.DotNetBar.ButtonX()
        Me.ExportButton = New DevComponents.DotNetBar.ButtonX()
        Me.ClearButton = New DevComponents.DotNetBar.ButtonX()
        Me.SaveButton = New DevComponents.DotNetBar.ButtonX()
        Me.GapNumeric = New System.Windows.Forms.NumericUpDown()
        Me.GapLabel = New DevComponents.DotNetBar.LabelX()
        Me.PreviousButton = New DevComponents.DotNetBar.ButtonX()
        Me.NextButton = New DevComponents.DotNetBar.ButtonX()
        Me.PartsListView = New System.Windows.Forms.ListView()
        Me.NameColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.QuantityColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SizeColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ResultsListView = New System.Windows.Forms.ListView()
        Me.WidthColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.HeightColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StatusColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FinishPage = New DevComponents.DotNetBar.WizardPage()
        Me.NestingProgressBar = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.StartButton = New DevComponents.DotNetBar.ButtonX()
        Me.ProgressPage = New DevComponents.DotNetBar.WizardPage()
        Me.ButtonX6 = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonX5 = New DevComponents.DotNetBar.ButtonX()
        Me.OutputTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ProgressLabel = New DevComponents.DotNetBar.LabelX()
        Me.StyleManager1 = New DevComponents.DotNetBar.StyleManager(Me._components)
        Me.WizardControl.SuspendLayout()
        Me.SettingsPage.SuspendLayout()
        Me.SheetPage.SuspendLayout()
        Me.BrowsePage.SuspendLayout()
        CType(Me.HeightInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SheetHeightNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsPage.SuspendLayout()
        CType(Me.CurveTolerance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AngleToleranceInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LimitVariantsInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AngleTolerance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarginNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MarginInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IterationsNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImportPage.SuspendLayout()
        CType(Me.GapNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FinishPage.SuspendLayout()
        Me.ProgressPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackColor = System.Drawing.SystemColors.Control
        Me.WizardControl.CancelButtonText = CurveTools.StringResources2.GetString(11743)
        Me.WizardControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButtonTabIndex = 3
        '
        '
        '
        Me.WizardControl.FooterStyle.BackColor = System.Drawing.SystemColors.Control
        Me.WizardControl.FooterStyle.BackColorGradientAngle = 90
        Me.WizardControl.FooterStyle.BorderBottomWidth = 1
        Me.WizardControl.FooterStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.WizardControl.FooterStyle.BorderLeftWidth = 1
        Me.WizardControl.FooterStyle.BorderRightWidth = 1
        Me.WizardControl.FooterStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Etched
        Me.WizardControl.FooterStyle.BorderTopColor = System.Drawing.SystemColors.Control
        Me.WizardControl.FooterStyle.BorderTopWidth = 1
        Me.WizardControl.FooterStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardControl.FooterStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.WizardControl.FooterStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.WizardControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WizardControl.HeaderCaptionFont = New System.Drawing.Font(CurveTools.StringResources2.GetString(1), 8.25!, System.Drawing.FontStyle.Bold)
        Me.WizardControl.HeaderDescriptionFont = New System.Drawing.Font(CurveTools.StringResources2.GetString(1), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizardControl.HeaderDescriptionIndent = 16
        '
        '
        '
        Me.WizardControl.HeaderStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.WizardControl.HeaderStyle.BackColorGradientAngle = 90
        Me.WizardControl.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Etched
        Me.WizardControl.HeaderStyle.BorderBottomWidth = 1
        Me.WizardControl.HeaderStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.WizardControl.HeaderStyle.BorderLeftWidth = 1
        Me.WizardControl.HeaderStyle.BorderRightWidth = 1
        Me.WizardControl.HeaderStyle.BorderTopWidth = 1
        Me.WizardControl.HeaderStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WizardControl.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.WizardControl.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.WizardControl.LicenseKey = CurveTools.StringResources2.GetString(11756)
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = CurveTools.StringResources2.GetString(11829)
        Me.WizardControl.Size = New System.Drawing.Size(467, 404)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.TabStop = False
        Me.WizardControl.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {Me.SettingsPage, Me.SheetPage, Me.BrowsePage, Me.OptionsPage, Me.ImportPage, Me.FinishPage, Me.ProgressPage})
        '
        'SettingsPage
        '
        Me.SettingsPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SettingsPage.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SettingsPage.Controls.Add(Me.ButtonGraphSelDlg)
        Me.SettingsPage.Controls.Add(Me.OpenButton)
        Me.SettingsPage.Controls.Add(Me.PreviewLabel)
        Me.SettingsPage.Controls.Add(Me.SheetHeightLabel)
        Me.SettingsPage.Controls.Add(Me.BrowseButton)
        Me.SettingsPage.Location = New System.Drawing.Point(7, 72)
        Me.SettingsPage.Name = CurveTools.StringResources2.GetString(17520)
        Me.SettingsPage.Size = New System.Drawing.Size(453, 274)
        '
        '
        '
        Me.SettingsPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SettingsPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SettingsPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SettingsPage.TabIndex = 0
        '
        'ButtonGraphSelDlg
        '
        Me.ButtonGraphSelDlg.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonGraphSelDlg.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonGraphSelDlg.Image = CurveTools.Resources3.iconpng
        Me.ButtonGraphSelDlg.Location = New System.Drawing.Point(317, 71)
        Me.ButtonGraphSelDlg.Name = CurveTools.StringResources2.GetString(15158)
        Me.ButtonGraphSelDlg.Size = New System.Drawing.Size(37, 37)
        Me.ButtonGraphSelDlg.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonGraphSelDlg.TabIndex = 4
        Me.ButtonGraphSelDlg.Visible = False
        '
        'OpenButton
        '
        Me.OpenButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OpenButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.OpenButton.Location = New System.Drawing.Point(158, 145)
        Me.OpenButton.Name = CurveTools.StringResources2.GetString(12733)
        Me.OpenButton.Size = New System.Drawing.Size(153, 27)
        Me.OpenButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.OpenButton.TabIndex = 3
        Me.OpenButton.Text = CurveTools.StringResources2.GetString(17553)
        '
        'PreviewLabel
        '
        Me.PreviewLabel.Location = New System.Drawing.Point(57, 119)
        Me.PreviewLabel.Name = CurveTools.StringResources2.GetString(17588)
        Me.PreviewLabel.Size = New System.Drawing.Size(340, 13)
        Me.PreviewLabel.TabIndex = 2
        Me.PreviewLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SheetHeightLabel
        '
        '
        '
        '
        Me.SheetHeightLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SheetHeightLabel.Location = New System.Drawing.Point(65, 3)
        Me.SheetHeightLabel.Name = CurveTools.StringResources2.GetString(42)
        Me.SheetHeightLabel.Size = New System.Drawing.Size(332, 52)
        Me.SheetHeightLabel.TabIndex = 1
        Me.SheetHeightLabel.Text = CurveTools.StringResources2.GetString(17627)
        Me.SheetHeightLabel.WordWrap = True
        '
        'BrowseButton
        '
        Me.BrowseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BrowseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BrowseButton.Location = New System.Drawing.Point(158, 71)
        Me.BrowseButton.Name = CurveTools.StringResources2.GetString(12077)
        Me.BrowseButton.Size = New System.Drawing.Size(153, 37)
        Me.BrowseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BrowseButton.TabIndex = 0
        Me.BrowseButton.Text = CurveTools.StringResources2.GetString(17801)
        '
        'SheetPage
        '
        Me.SheetPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SheetPage.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SheetPage.Controls.Add(Me.UsageLabel)
        Me.SheetPage.Controls.Add(Me.UtilizationLabel)
        Me.SheetPage.Controls.Add(Me.RotateCheckBox)
        Me.SheetPage.Controls.Add(Me.FlipCheckBox)
        Me.SheetPage.Location = New System.Drawing.Point(7, 72)
        Me.SheetPage.Name = CurveTools.StringResources2.GetString(17838)
        Me.SheetPage.Size = New System.Drawing.Size(453, 274)
        '
        '
        '
        Me.SheetPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SheetPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SheetPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SheetPage.TabIndex = 1
        '
        'UsageLabel
        '
        '
        '
        '
        Me.UsageLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UsageLabel.Location = New System.Drawing.Point(106, 145)
        Me.UsageLabel.Name = CurveTools.StringResources2.GetString(17867)
        Me.UsageLabel.Size = New System.Drawing.Size(256, 75)
        Me.UsageLabel.TabIndex = 3
        Me.UsageLabel.Text = CurveTools.StringResources2.GetString(17882)
        Me.UsageLabel.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.UsageLabel.WordWrap = True
        '
        'UtilizationLabel
        '
        '
        '
        '
        Me.UtilizationLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UtilizationLabel.Location = New System.Drawing.Point(106, 60)
        Me.UtilizationLabel.Name = CurveTools.StringResources2.GetString(15370)
        Me.UtilizationLabel.Size = New System.Drawing.Size(256, 46)
        Me.UtilizationLabel.TabIndex = 2
        Me.UtilizationLabel.Text = CurveTools.StringResources2.GetString(18232)
        Me.UtilizationLabel.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.UtilizationLabel.WordWrap = True
        '
        'RotateCheckBox
        '
        '
        '
        '
        Me.RotateCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RotateCheckBox.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.RotateCheckBox.Location = New System.Drawing.Point(106, 112)
        Me.RotateCheckBox.Name = CurveTools.StringResources2.GetString(18434)
        Me.RotateCheckBox.Size = New System.Drawing.Size(119, 27)
        Me.RotateCheckBox.TabIndex = 1
        Me.RotateCheckBox.Text = CurveTools.StringResources2.GetString(18471)
        '
        'FlipCheckBox
        '
        '
        '
        '
        Me.FlipCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FlipCheckBox.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.FlipCheckBox.Checked = True
        Me.FlipCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FlipCheckBox.CheckValue = CurveTools.StringResources2.GetString(18490)
        Me.FlipCheckBox.Location = New System.Drawing.Point(106, 27)
        Me.FlipCheckBox.Name = CurveTools.StringResources2.GetString(18493)
        Me.FlipCheckBox.Size = New System.Drawing.Size(119, 27)
        Me.FlipCheckBox.TabIndex = 0
        Me.FlipCheckBox.Text = CurveTools.StringResources2.GetString(18532)
        '
        'BrowsePage
        '
        Me.BrowsePage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.BrowsePage.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.BrowsePage.Controls.Add(Me.AreaLimitCheck)
        Me.BrowsePage.Controls.Add(Me.MinCornerLabel)
        Me.BrowsePage.Controls.Add(Me.MaxCornerLabel)
        Me.BrowsePage.Controls.Add(Me.OptimizeCheck)
        Me.BrowsePage.Controls.Add(Me.WasteLabel)
        Me.BrowsePage.Controls.Add(Me.CountLabel)
        Me.BrowsePage.Controls.Add(Me.HeightInput)
        Me.BrowsePage.Controls.Add(Me.SheetWidthLabel)
        Me.BrowsePage.Controls.Add(Me.SheetHeightNumeric)
        Me.BrowsePage.Controls.Add(Me.StatusLabel)
        Me.BrowsePage.Controls.Add(Me.PickButton)
        Me.BrowsePage.Location = New System.Drawing.Point(7, 72)
        Me.BrowsePage.Name = CurveTools.StringResources2.GetString(18557)
        Me.BrowsePage.Size = New System.Drawing.Size(453, 274)
        '
        '
        '
        Me.BrowsePage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BrowsePage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BrowsePage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BrowsePage.TabIndex = 2
        '
        'AreaLimitCheck
        '
        Me.AreaLimitCheck.AutoSize = True
        Me.AreaLimitCheck.Location = New System.Drawing.Point(94, 230)
        Me.AreaLimitCheck.Name = CurveTools.StringResources2.GetString(18600)
        Me.AreaLimitCheck.Size = New System.Drawing.Size(69, 17)
        Me.AreaLimitCheck.TabIndex = 27
        Me.AreaLimitCheck.Text = CurveTools.StringResources2.GetString(18629)
        Me.AreaLimitCheck.UseVisualStyleBackColor = True
        '
        'MinCornerLabel
        '
        Me.MinCornerLabel.AutoSize = True
        Me.MinCornerLabel.Location = New System.Drawing.Point(95, 145)
        Me.MinCornerLabel.Name = CurveTools.StringResources2.GetString(18650)
        Me.MinCornerLabel.Size = New System.Drawing.Size(0, 13)
        Me.MinCornerLabel.TabIndex = 26
        '
        'MaxCornerLabel
        '
        Me.MaxCornerLabel.AutoSize = True
        Me.MaxCornerLabel.Location = New System.Drawing.Point(95, 168)
        Me.MaxCornerLabel.Name = CurveTools.StringResources2.GetString(18669)
        Me.MaxCornerLabel.Size = New System.Drawing.Size(0, 13)
        Me.MaxCornerLabel.TabIndex = 26
        '
        'OptimizeCheck
        '
        Me.OptimizeCheck.AutoSize = True
        Me.OptimizeCheck.Checked = True
        Me.OptimizeCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OptimizeCheck.Location = New System.Drawing.Point(94, 208)
        Me.OptimizeCheck.Name = CurveTools.StringResources2.GetString(18688)
        Me.OptimizeCheck.Size = New System.Drawing.Size(110, 17)
        Me.OptimizeCheck.TabIndex = 23
        Me.OptimizeCheck.Text = CurveTools.StringResources2.GetString(18719)
        Me.OptimizeCheck.UseVisualStyleBackColor = True
        '
        'WasteLabel
        '
        '
        '
        '
        Me.WasteLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WasteLabel.Location = New System.Drawing.Point(91, 69)
        Me.WasteLabel.Name = CurveTools.StringResources2.GetString(18754)
        Me.WasteLabel.Size = New System.Drawing.Size(194, 28)
        Me.WasteLabel.TabIndex = 24
        Me.WasteLabel.Text = CurveTools.StringResources2.GetString(18769)
        '
        'CountLabel
        '
        '
        '
        '
        Me.CountLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CountLabel.Location = New System.Drawing.Point(215, 35)
        Me.CountLabel.Name = CurveTools.StringResources2.GetString(18818)
        Me.CountLabel.Size = New System.Drawing.Size(17, 17)
        Me.CountLabel.TabIndex = 23
        Me.CountLabel.Text = CurveTools.StringResources2.GetString(18490)
        '
        'HeightInput
        '
        Me.HeightInput.DecimalPlaces = 1
        Me.HeightInput.Location = New System.Drawing.Point(238, 35)
        Me.HeightInput.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.HeightInput.Name = CurveTools.StringResources2.GetString(18833)
        Me.HeightInput.Size = New System.Drawing.Size(106, 20)
        Me.HeightInput.TabIndex = 21
        Me.HeightInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SheetWidthLabel
        '
        '
        '
        '
        Me.SheetWidthLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SheetWidthLabel.Location = New System.Drawing.Point(91, 35)
        Me.SheetWidthLabel.Name = CurveTools.StringResources2.GetString(18848)
        Me.SheetWidthLabel.Size = New System.Drawing.Size(17, 17)
        Me.SheetWidthLabel.TabIndex = 21
        Me.SheetWidthLabel.Text = CurveTools.StringResources2.GetString(18863)
        '
        'SheetHeightNumeric
        '
        Me.SheetHeightNumeric.DecimalPlaces = 1
        Me.SheetHeightNumeric.Location = New System.Drawing.Point(108, 35)
        Me.SheetHeightNumeric.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.SheetHeightNumeric.Name = CurveTools.StringResources2.GetString(18866)
        Me.SheetHeightNumeric.Size = New System.Drawing.Size(101, 20)
        Me.SheetHeightNumeric.TabIndex = 20
        Me.SheetHeightNumeric.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StatusLabel
        '
        '
        '
        '
        Me.StatusLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.StatusLabel.Location = New System.Drawing.Point(92, 3)
        Me.StatusLabel.Name = CurveTools.StringResources2.GetString(57)
        Me.StatusLabel.Size = New System.Drawing.Size(143, 28)
        Me.StatusLabel.TabIndex = 3
        Me.StatusLabel.Text = CurveTools.StringResources2.GetString(18881)
        '
        'PickButton
        '
        Me.PickButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.PickButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.PickButton.Location = New System.Drawing.Point(92, 99)
        Me.PickButton.Name = CurveTools.StringResources2.GetString(13245)
        Me.PickButton.Size = New System.Drawing.Size(253, 35)
        Me.PickButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PickButton.TabIndex = 22
        Me.PickButton.Text = CurveTools.StringResources2.GetString(18920)
        '
        'OptionsPage
        '
        Me.OptionsPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.OptionsPage.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.OptionsPage.Controls.Add(Me.CheckRebuildCurve)
        Me.OptionsPage.Controls.Add(Me.Label10)
        Me.OptionsPage.Controls.Add(Me.CurveTolerance)
        Me.OptionsPage.Controls.Add(Me.Label9)
        Me.OptionsPage.Controls.Add(Me.AngleToleranceInput)
        Me.OptionsPage.Controls.Add(Me.Label8)
        Me.OptionsPage.Controls.Add(Me.ComboNestingCriterion)
        Me.OptionsPage.Controls.Add(Me.Label7)
        Me.OptionsPage.Controls.Add(Me.ComboObjectCriterion)
        Me.OptionsPage.Controls.Add(Me.Label6)
        Me.OptionsPage.Controls.Add(Me.LimitVariantsInput)
        Me.OptionsPage.Controls.Add(Me.Label5)
        Me.OptionsPage.Controls.Add(Me.AngleTolerance)
        Me.OptionsPage.Controls.Add(Me.AutomaticNestingCheck)
        Me.OptionsPage.Controls.Add(Me.TitleLabel)
        Me.OptionsPage.Controls.Add(Me.OrientationCombo)
        Me.OptionsPage.Controls.Add(Me.AllowRotationCheck)
        Me.OptionsPage.Controls.Add(Me.FlipAllowedCheck)
        Me.OptionsPage.Controls.Add(Me.MarginNumeric)
        Me.OptionsPage.Controls.Add(Me.MarginLabel)
        Me.OptionsPage.Controls.Add(Me.MarginInput)
        Me.OptionsPage.Controls.Add(Me.IterationsNumeric)
        Me.OptionsPage.Controls.Add(Me.SpacingLabel)
        Me.OptionsPage.Controls.Add(Me.IterationsLabel)
        Me.OptionsPage.Location = New System.Drawing.Point(7, 72)
        Me.OptionsPage.Name = CurveTools.StringResources2.GetString(18945)
        Me.OptionsPage.Size = New System.Drawing.Size(453, 274)
        '
        '
        '
        Me.OptionsPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OptionsPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OptionsPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OptionsPage.TabIndex = 3
        '
        'CheckRebuildCurve
        '
        Me.CheckRebuildCurve.AutoSize = True
        Me.CheckRebuildCurve.Location = New System.Drawing.Point(244, 237)
        Me.CheckRebuildCurve.Name = CurveTools.StringResources2.GetString(18986)
        Me.CheckRebuildCurve.Size = New System.Drawing.Size(110, 17)
        Me.CheckRebuildCurve.TabIndex = 44
        Me.CheckRebuildCurve.Text = CurveTools.StringResources2.GetString(19021)
        Me.CheckRebuildCurve.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(57, 187)
        Me.Label10.Name = CurveTools.StringResources2.GetString(19058)
        Me.Label10.Size = New System.Drawing.Size(124, 13)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = CurveTools.StringResources2.GetString(19073)
        '
        'CurveTolerance
        '
        Me.CurveTolerance.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.CurveTolerance.Location = New System.Drawing.Point(244, 188)
        Me.CurveTolerance.Minimum = New Decimal(New Integer() {5, 0, 0, 196608})
        Me.CurveTolerance.Name = CurveTools.StringResources2.GetString(19122)
        Me.CurveTolerance.Size = New System.Drawing.Size(151, 20)
        Me.CurveTolerance.TabIndex = 42
        Me.CurveTolerance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CurveTolerance.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(57, 164)
        Me.Label9.Name = CurveTools.StringResources2.GetString(7677)
        Me.Label9.Size = New System.Drawing.Size(94, 13)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = CurveTools.StringResources2.GetString(19181)
        '
        'AngleToleranceInput
        '
        Me.AngleToleranceInput.DecimalPlaces = 3
        Me.AngleToleranceInput.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.AngleToleranceInput.Location = New System.Drawing.Point(244, 165)
        Me.AngleToleranceInput.Minimum = New Decimal(New Integer() {5, 0, 0, 196608})
        Me.AngleToleranceInput.Name = CurveTools.StringResources2.GetString(19218)
        Me.AngleToleranceInput.Size = New System.Drawing.Size(151, 20)
        Me.AngleToleranceInput.TabIndex = 40
        Me.AngleToleranceInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.AngleToleranceInput.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(57, 118)
        Me.Label8.Name = CurveTools.StringResources2.GetString(7294)
        Me.Label8.Size = New System.Drawing.Size(84, 13)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = CurveTools.StringResources2.GetString(19267)
        '
        'ComboNestingCriterion
        '
        Me.ComboNestingCriterion.DisplayMember = CurveTools.StringResources2.GetString(12794)
        Me.ComboNestingCriterion.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboNestingCriterion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboNestingCriterion.DropDownWidth = 450
        Me.ComboNestingCriterion.FormattingEnabled = True
        Me.ComboNestingCriterion.ItemHeight = 14
        Me.ComboNestingCriterion.Location = New System.Drawing.Point(244, 118)
        Me.ComboNestingCriterion.Name = CurveTools.StringResources2.GetString(19302)
        Me.ComboNestingCriterion.Size = New System.Drawing.Size(151, 20)
        Me.ComboNestingCriterion.TabIndex = 38
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(57, 95)
        Me.Label7.Name = CurveTools.StringResources2.GetString(7398)
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = CurveTools.StringResources2.GetString(15385)
        '
        'ComboObjectCriterion
        '
        Me.ComboObjectCriterion.DisplayMember = CurveTools.StringResources2.GetString(12794)
        Me.ComboObjectCriterion.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboObjectCriterion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboObjectCriterion.DropDownWidth = 450
        Me.ComboObjectCriterion.FormattingEnabled = True
        Me.ComboObjectCriterion.ItemHeight = 14
        Me.ComboObjectCriterion.Location = New System.Drawing.Point(244, 94)
        Me.ComboObjectCriterion.Name = CurveTools.StringResources2.GetString(15316)
        Me.ComboObjectCriterion.Size = New System.Drawing.Size(151, 20)
        Me.ComboObjectCriterion.TabIndex = 36
        Me.ComboObjectCriterion.WatermarkText = CurveTools.StringResources2.GetString(15357)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(57, 210)
        Me.Label6.Name = CurveTools.StringResources2.GetString(7439)
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = CurveTools.StringResources2.GetString(19345)
        '
        'LimitVariantsInput
        '
        Me.LimitVariantsInput.Location = New System.Drawing.Point(244, 211)
        Me.LimitVariantsInput.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.LimitVariantsInput.Name = CurveTools.StringResources2.GetString(19380)
        Me.LimitVariantsInput.Size = New System.Drawing.Size(151, 20)
        Me.LimitVariantsInput.TabIndex = 34
        Me.LimitVariantsInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LimitVariantsInput.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(57, 141)
        Me.Label5.Name = CurveTools.StringResources2.GetString(7484)
        Me.Label5.Size = New System.Drawing.Size(95, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = CurveTools.StringResources2.GetString(19421)
        '
        'AngleTolerance
        '
        Me.AngleTolerance.DecimalPlaces = 3
        Me.AngleTolerance.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.AngleTolerance.Location = New System.Drawing.Point(244, 142)
        Me.AngleTolerance.Minimum = New Decimal(New Integer() {5, 0, 0, 196608})
        Me.AngleTolerance.Name = CurveTools.StringResources2.GetString(19458)
        Me.AngleTolerance.Size = New System.Drawing.Size(151, 20)
        Me.AngleTolerance.TabIndex = 32
        Me.AngleTolerance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.AngleTolerance.Value = New Decimal(New Integer() {1, 0, 0, 65536})
        '
        'AutomaticNestingCheck
        '
        Me.AutomaticNestingCheck.AutoSize = True
        Me.AutomaticNestingCheck.Location = New System.Drawing.Point(244, 258)
        Me.AutomaticNestingCheck.Name = CurveTools.StringResources2.GetString(19507)
        Me.AutomaticNestingCheck.Size = New System.Drawing.Size(112, 17)
        Me.AutomaticNestingCheck.TabIndex = 31
        Me.AutomaticNestingCheck.Text = CurveTools.StringResources2.GetString(19550)
        Me.AutomaticNestingCheck.UseVisualStyleBackColor = True
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(57, 72)
        Me.TitleLabel.Name = CurveTools.StringResources2.GetString(7832)
        Me.TitleLabel.Size = New System.Drawing.Size(48, 13)
        Me.TitleLabel.TabIndex = 20
        Me.TitleLabel.Text = CurveTools.StringResources2.GetString(19585)
        '
        'OrientationCombo
        '
        Me.OrientationCombo.DisplayMember = CurveTools.StringResources2.GetString(12794)
        Me.OrientationCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.OrientationCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OrientationCombo.DropDownWidth = 150
        Me.OrientationCombo.FormattingEnabled = True
        Me.OrientationCombo.ItemHeight = 14
        Me.OrientationCombo.Location = New System.Drawing.Point(244, 70)
        Me.OrientationCombo.Name = CurveTools.StringResources2.GetString(19600)
        Me.OrientationCombo.Size = New System.Drawing.Size(151, 20)
        Me.OrientationCombo.TabIndex = 3
        Me.OrientationCombo.WatermarkText = CurveTools.StringResources2.GetString(15357)
        '
        'AllowRotationCheck
        '
        Me.AllowRotationCheck.AutoSize = True
        Me.AllowRotationCheck.Location = New System.Drawing.Point(60, 236)
        Me.AllowRotationCheck.Name = CurveTools.StringResources2.GetString(19637)
        Me.AllowRotationCheck.Size = New System.Drawing.Size(133, 17)
        Me.AllowRotationCheck.TabIndex = 28
        Me.AllowRotationCheck.Text = CurveTools.StringResources2.GetString(19670)
        Me.AllowRotationCheck.UseVisualStyleBackColor = True
        '
        'FlipAllowedCheck
        '
        Me.FlipAllowedCheck.AutoSize = True
        Me.FlipAllowedCheck.Location = New System.Drawing.Point(60, 258)
        Me.FlipAllowedCheck.Name = CurveTools.StringResources2.GetString(19713)
        Me.FlipAllowedCheck.Size = New System.Drawing.Size(95, 17)
        Me.FlipAllowedCheck.TabIndex = 29
        Me.FlipAllowedCheck.Text = CurveTools.StringResources2.GetString(19752)
        Me.FlipAllowedCheck.UseVisualStyleBackColor = True
        '
        'MarginNumeric
        '
        Me.MarginNumeric.Location = New System.Drawing.Point(244, 47)
        Me.MarginNumeric.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.MarginNumeric.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.MarginNumeric.Name = CurveTools.StringResources2.GetString(19783)
        Me.MarginNumeric.Size = New System.Drawing.Size(151, 20)
        Me.MarginNumeric.TabIndex = 2
        Me.MarginNumeric.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MarginNumeric.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'MarginLabel
        '
        Me.MarginLabel.AutoSize = True
        Me.MarginLabel.Location = New System.Drawing.Point(57, 49)
        Me.MarginLabel.Name = CurveTools.StringResources2.GetString(7368)
        Me.MarginLabel.Size = New System.Drawing.Size(118, 13)
        Me.MarginLabel.TabIndex = 14
        Me.MarginLabel.Text = CurveTools.StringResources2.GetString(19812)
        '
        'MarginInput
        '
        Me.MarginInput.DecimalPlaces = 2
        Me.MarginInput.Location = New System.Drawing.Point(244, 24)
        Me.MarginInput.Name = CurveTools.StringResources2.GetString(19857)
        Me.MarginInput.Size = New System.Drawing.Size(151, 20)
        Me.MarginInput.TabIndex = 1
        Me.MarginInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MarginInput.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'IterationsNumeric
        '
        Me.IterationsNumeric.DecimalPlaces = 2
        Me.IterationsNumeric.Location = New System.Drawing.Point(244, 1)
        Me.IterationsNumeric.Name = CurveTools.StringResources2.GetString(19880)
        Me.IterationsNumeric.Size = New System.Drawing.Size(151, 20)
        Me.IterationsNumeric.TabIndex = 0
        Me.IterationsNumeric.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.IterationsNumeric.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SpacingLabel
        '
        Me.SpacingLabel.AutoSize = True
        Me.SpacingLabel.Location = New System.Drawing.Point(57, 26)
        Me.SpacingLabel.Name = CurveTools.StringResources2.GetString(8015)
        Me.SpacingLabel.Size = New System.Drawing.Size(112, 13)
        Me.SpacingLabel.TabIndex = 11
        Me.SpacingLabel.Text = CurveTools.StringResources2.GetString(19903)
        '
        'IterationsLabel
        '
        Me.IterationsLabel.AutoSize = True
        Me.IterationsLabel.Location = New System.Drawing.Point(57, 3)
        Me.IterationsLabel.Name = CurveTools.StringResources2.GetString(7538)
        Me.IterationsLabel.Size = New System.Drawing.Size(105, 13)
        Me.IterationsLabel.TabIndex = 10
        Me.IterationsLabel.Text = CurveTools.StringResources2.GetString(19948)
        '
        'ImportPage
        '
        Me.ImportPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ImportPage.Controls.Add(Me.ZoomButton)
        Me.ImportPage.Controls.Add(Me.ExportButton)
        Me.ImportPage.Controls.Add(Me.ClearButton)
        Me.ImportPage.Controls.Add(Me.SaveButton)
        Me.ImportPage.Controls.Add(Me.GapNumeric)
        Me.ImportPage.Controls.Add(Me.GapLabel)
        Me.ImportPage.Controls.Add(Me.PreviousButton)
        Me.ImportPage.Controls.Add(Me.NextButton)
        Me.ImportPage.Controls.Add(Me.PartsListView)
        Me.ImportPage.Controls.Add(Me.ResultsListView)
        Me.ImportPage.Location = New System.Drawing.Point(7, 72)
        Me.ImportPage.Name = CurveTools.StringResources2.GetString(19991)
        Me.ImportPage.Size = New System.Drawing.Size(453, 274)
        '
        '
        '
        Me.ImportPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ImportPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ImportPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ImportPage.TabIndex = 4
        Me.ImportPage.TabStop = True
        Me.ImportPage.Text = CurveTools.StringResources2.GetString(11844)
        '
        'ZoomButton
        '
        Me.ZoomButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ZoomButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ZoomButton.Image = CurveTools.Resources3.zoomin
        Me.ZoomButton.Location = New System.Drawing.Point(209, 166)
        Me.ZoomButton.Name = CurveTools.StringResources2.GetString(20022)
        Me.ZoomButton.Size = New System.Drawing.Size(38, 23)
        Me.ZoomButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ZoomButton.TabIndex = 18
        '
        'ExportButton
        '
        Me.ExportButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ExportButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ExportButton.Image = CurveTools.Resources3.OpenImage
        Me.ExportButton.Location = New System.Drawing.Point(209, 0)
        Me.ExportButton.Name = CurveTools.StringResources2.GetString(20031)
        Me.ExportButton.Size = New System.Drawing.Size(38, 26)
        Me.ExportButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ExportButton.TabIndex = 15
        '
        'ClearButton
        '
        Me.ClearButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ClearButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ClearButton.Image = CurveTools.Resources3.DownArrowImage
        Me.ClearButton.Location = New System.Drawing.Point(209, 142)
        Me.ClearButton.Name = CurveTools.StringResources2.GetString(20042)
        Me.ClearButton.Size = New System.Drawing.Size(38, 23)
        Me.ClearButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ClearButton.TabIndex = 17
        '
        'SaveButton
        '
        Me.SaveButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SaveButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.SaveButton.Image = CurveTools.Resources3.TopArrowImage
        Me.SaveButton.Location = New System.Drawing.Point(209, 118)
        Me.SaveButton.Name = CurveTools.StringResources2.GetString(20061)
        Me.SaveButton.Size = New System.Drawing.Size(38, 23)
        Me.SaveButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SaveButton.TabIndex = 16
        '
        'GapNumeric
        '
        Me.GapNumeric.Location = New System.Drawing.Point(209, 96)
        Me.GapNumeric.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.GapNumeric.Name = CurveTools.StringResources2.GetString(20076)
        Me.GapNumeric.Size = New System.Drawing.Size(43, 20)
        Me.GapNumeric.TabIndex = 14
        '
        'GapLabel
        '
        '
        '
        '
        Me.GapLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GapLabel.Location = New System.Drawing.Point(200, 75)
        Me.GapLabel.Name = CurveTools.StringResources2.GetString(20091)
        Me.GapLabel.Size = New System.Drawing.Size(59, 19)
        Me.GapLabel.TabIndex = 13
        Me.GapLabel.Text = CurveTools.StringResources2.GetString(20106)
        Me.GapLabel.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'PreviousButton
        '
        Me.PreviousButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.PreviousButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.PreviousButton.Image = CurveTools.Resources3.LeftArrowImage
        Me.PreviousButton.Location = New System.Drawing.Point(209, 52)
        Me.PreviousButton.Name = CurveTools.StringResources2.GetString(20125)
        Me.PreviousButton.Size = New System.Drawing.Size(38, 23)
        Me.PreviousButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PreviousButton.TabIndex = 12
        '
        'NextButton
        '
        Me.NextButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.NextButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.NextButton.Image = CurveTools.Resources3.right
        Me.NextButton.Location = New System.Drawing.Point(209, 28)
        Me.NextButton.Name = CurveTools.StringResources2.GetString(20144)
        Me.NextButton.Size = New System.Drawing.Size(38, 23)
        Me.NextButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.NextButton.TabIndex = 11
        '
        'PartsListView
        '
        Me.PartsListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PartsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn, Me.QuantityColumn, Me.SizeColumn})
        Me.PartsListView.FullRowSelect = True
        Me.PartsListView.Location = New System.Drawing.Point(260, 0)
        Me.PartsListView.Name = CurveTools.StringResources2.GetString(20165)
        Me.PartsListView.Size = New System.Drawing.Size(193, 274)
        Me.PartsListView.TabIndex = 10
        Me.PartsListView.UseCompatibleStateImageBehavior = False
        Me.PartsListView.View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        Me.NameColumn.Text = CurveTools.StringResources2.GetString(20176)
        Me.NameColumn.Width = 55
        '
        'QuantityColumn
        '
        Me.QuantityColumn.Text = CurveTools.StringResources2.GetString(20193)
        Me.QuantityColumn.Width = 65
        '
        'SizeColumn
        '
        Me.SizeColumn.Text = CurveTools.StringResources2.GetString(15547)
        Me.SizeColumn.Width = 51
        '
        'ResultsListView
        '
        Me.ResultsListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ResultsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.WidthColumn, Me.HeightColumn, Me.StatusColumn})
        Me.ResultsListView.FullRowSelect = True
        Me.ResultsListView.Location = New System.Drawing.Point(0, 0)
        Me.ResultsListView.Name = CurveTools.StringResources2.GetString(20214)
        Me.ResultsListView.ShowItemToolTips = True
        Me.ResultsListView.Size = New System.Drawing.Size(198, 271)
        Me.ResultsListView.TabIndex = 9
        Me.ResultsListView.UseCompatibleStateImageBehavior = False
        Me.ResultsListView.View = System.Windows.Forms.View.Details
        '
        'WidthColumn
        '
        Me.WidthColumn.Text = CurveTools.StringResources2.GetString(20176)
        Me.WidthColumn.Width = 55
        '
        'HeightColumn
        '
        Me.HeightColumn.Text = CurveTools.StringResources2.GetString(20193)
        Me.HeightColumn.Width = 65
        '
        'StatusColumn
        '
        Me.StatusColumn.Text = CurveTools.StringResources2.GetString(20225)
        Me.StatusColumn.Width = 41
        '
        'FinishPage
        '
        Me.FinishPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FinishPage.BackButtonEnabled = DevComponents.DotNetBar.eWizardButtonState.[False]
        Me.FinishPage.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.FinishPage.Controls.Add(Me.NestingProgressBar)
        Me.FinishPage.Controls.Add(Me.StartButton)
        Me.FinishPage.Location = New System.Drawing.Point(7, 72)
        Me.FinishPage.Name = CurveTools.StringResources2.GetString(20236)
        Me.FinishPage.Size = New System.Drawing.Size(453, 274)
        '
        '
        '
        Me.FinishPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FinishPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FinishPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FinishPage.TabIndex = 6
        '
        'NestingProgressBar
        '
        '
        '
        '
        Me.NestingProgressBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NestingProgressBar.Location = New System.Drawing.Point(12, 124)
        Me.NestingProgressBar.Name = CurveTools.StringResources2.GetString(13611)
        Me.NestingProgressBar.Size = New System.Drawing.Size(430, 17)
        Me.NestingProgressBar.TabIndex = 6
        Me.NestingProgressBar.TextVisible = True
        '
        'StartButton
        '
        Me.StartButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.StartButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.StartButton.Location = New System.Drawing.Point(125, 52)
        Me.StartButton.Name = CurveTools.StringResources2.GetString(20259)
        Me.StartButton.Size = New System.Drawing.Size(198, 50)
        Me.StartButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.StartButton.TabIndex = 5
        Me.StartButton.Text = CurveTools.StringResources2.GetString(20286)
        '
        'ProgressPage
        '
        Me.ProgressPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ProgressPage.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ProgressPage.Controls.Add(Me.ButtonX6)
        Me.ProgressPage.Controls.Add(Me.ButtonX5)
        Me.ProgressPage.Controls.Add(Me.OutputTextBox)
        Me.ProgressPage.Controls.Add(Me.ProgressLabel)
        Me.ProgressPage.Location = New System.Drawing.Point(7, 72)
        Me.ProgressPage.Name = CurveTools.StringResources2.GetString(20301)
        Me.ProgressPage.Size = New System.Drawing.Size(453, 274)
        '
        '
        '
        Me.ProgressPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressPage.TabIndex = 7
        '
        'ButtonX6
        '
        Me.ButtonX6.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX6.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX6.Location = New System.Drawing.Point(58, 202)
        Me.ButtonX6.Name = CurveTools.StringResources2.GetString(20316)
        Me.ButtonX6.Size = New System.Drawing.Size(163, 36)
        Me.ButtonX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX6.TabIndex = 3
        Me.ButtonX6.Text = CurveTools.StringResources2.GetString(20333)
        '
        'ButtonX5
        '
        Me.ButtonX5.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX5.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX5.Location = New System.Drawing.Point(227, 202)
        Me.ButtonX5.Name = CurveTools.StringResources2.GetString(12777)
        Me.ButtonX5.Size = New System.Drawing.Size(171, 36)
        Me.ButtonX5.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX5.TabIndex = 2
        Me.ButtonX5.Text = CurveTools.StringResources2.GetString(20368)
        '
        'OutputTextBox
        '
        '
        '
        '
        Me.OutputTextBox.Border.Class = CurveTools.StringResources2.GetString(20381)
        Me.OutputTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OutputTextBox.Location = New System.Drawing.Point(58, 27)
        Me.OutputTextBox.Multiline = True
        Me.OutputTextBox.Name = CurveTools.StringResources2.GetString(20408)
        Me.OutputTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.OutputTextBox.Size = New System.Drawing.Size(340, 169)
        Me.OutputTextBox.TabIndex = 1
        '
        'ProgressLabel
        '
        '
        '
        '
        Me.ProgressLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressLabel.Location = New System.Drawing.Point(58, 0)
        Me.ProgressLabel.Name = CurveTools.StringResources2.GetString(15463)
        Me.ProgressLabel.Size = New System.Drawing.Size(236, 21)
        Me.ProgressLabel.TabIndex = 0
        Me.ProgressLabel.Text = CurveTools.StringResources2.GetString(20427)
        '
        'StyleManager1
        '
        Me.StyleManager1.ManagerStyle = DevComponents.DotNetBar.eStyle.Office2010Silver
        Me.StyleManager1.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(0, Byte), Integer)))
        '
        'NestingWizardDlg
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(467, 404)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = CurveTools.StringResources2.GetString(20458)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = CurveTools.StringResources2.GetString(20491)
        Me.WizardControl.ResumeLayout(False)
        Me.SettingsPage.ResumeLayout(False)
        Me.SheetPage.ResumeLayout(False)
        Me.BrowsePage.ResumeLayout(False)
        Me.BrowsePage.PerformLayout()
        CType(Me.HeightInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SheetHeightNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsPage.ResumeLayout(False)
        Me.OptionsPage.PerformLayout()
        CType(Me.CurveTolerance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AngleToleranceInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LimitVariantsInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AngleTolerance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarginNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MarginInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IterationsNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImportPage.ResumeLayout(False)
        CType(Me.GapNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FinishPage.ResumeLayout(False)
        Me.ProgressPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
