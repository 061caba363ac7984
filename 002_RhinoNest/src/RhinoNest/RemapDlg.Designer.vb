Namespace RhinoNest
Partial Class RemapDlg
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RemapDlg))
        Me.RemapWizard = New DevComponents.DotNetBar.Wizard()
        Me.FirstPage = New DevComponents.DotNetBar.WizardPage()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.BrowseButton = New DevComponents.DotNetBar.ButtonX()
        Me.CurrentWizardPage = New DevComponents.DotNetBar.WizardPage()
        Me.GroupCheckBox = New System.Windows.Forms.CheckBox()
        Me.ApplyButton2 = New DevComponents.DotNetBar.ButtonX()
        Me.DescriptionLabel2 = New System.Windows.Forms.Label()
        Me.PrecisionUpDown = New System.Windows.Forms.NumericUpDown()
        Me.PrefixTextBox = New System.Windows.Forms.TextBox()
        Me.AutoAdvanceCheckBox = New System.Windows.Forms.CheckBox()
        Me.CurvesRadio = New System.Windows.Forms.RadioButton()
        Me.BrepLabel = New System.Windows.Forms.Label()
        Me.BrepsRadio = New System.Windows.Forms.RadioButton()
        Me.AnnotationRadio = New System.Windows.Forms.RadioButton()
        Me.DotRadio = New System.Windows.Forms.RadioButton()
        Me.CurveLabel = New System.Windows.Forms.Label()
        Me.EnableRemapCheckBox = New System.Windows.Forms.CheckBox()
        Me.SelectButton = New DevComponents.DotNetBar.ButtonX()
        Me.OptionsPanel = New DevComponents.DotNetBar.PanelEx()
        Me.NextButton = New DevComponents.DotNetBar.ButtonX()
        Me.ChooseButton = New DevComponents.DotNetBar.ButtonX()
        Me.AddButton = New DevComponents.DotNetBar.ButtonX()
        Me.CloseButton = New DevComponents.DotNetBar.ButtonX()
        Me.FacesButton = New DevComponents.DotNetBar.ButtonX()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.PreviewButton = New DevComponents.DotNetBar.ButtonX()
        Me.ResetButton = New DevComponents.DotNetBar.ButtonX()
        Me.ApplyButton = New DevComponents.DotNetBar.ButtonX()
        Me.SkipButton = New DevComponents.DotNetBar.ButtonX()
        Me.AutoApplyCheckBox = New System.Windows.Forms.CheckBox()
        Me.ProgressBar = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ThemeManager = New DevComponents.DotNetBar.StyleManager(Me._components)
        Me.RemapWizard.SuspendLayout()
        Me.FirstPage.SuspendLayout()
        Me.CurrentWizardPage.SuspendLayout()
        CType(Me.PrecisionUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardRemap
        '
        Me.RemapWizard.BackColor = System.Drawing.SystemColors.Control
        Me.RemapWizard.ButtonStyle = DevComponents.DotNetBar.eWizardStyle.Office2007
        Me.RemapWizard.CancelButtonText = "取消(&C)"
        Me.RemapWizard.Cursor = System.Windows.Forms.Cursors.Default
        Me.RemapWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RemapWizard.FinishButtonTabIndex = 3
        Me.RemapWizard.FooterHeight = 45
        Me.RemapWizard.FooterStyle.BackColor = System.Drawing.Color.Transparent
        Me.RemapWizard.FooterStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RemapWizard.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.RemapWizard.HeaderCaptionFont = New System.Drawing.Font("Microsoft YaHei UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.RemapWizard.HeaderDescriptionFont = New System.Drawing.Font("Microsoft YaHei UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemapWizard.HeaderDescriptionIndent = 62
        Me.RemapWizard.HeaderDescriptionVisible = False
        Me.RemapWizard.HeaderHeight = 0
        Me.RemapWizard.HeaderImageAlignment = DevComponents.DotNetBar.eWizardTitleImageAlignment.Left
        Me.RemapWizard.HeaderStyle.BackColor = System.Drawing.Color.Transparent
        Me.RemapWizard.HeaderStyle.BackColorGradientAngle = 90
        Me.RemapWizard.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.RemapWizard.HeaderStyle.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.RemapWizard.HeaderStyle.BorderBottomWidth = 1
        Me.RemapWizard.HeaderStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.RemapWizard.HeaderStyle.BorderLeftWidth = 1
        Me.RemapWizard.HeaderStyle.BorderRightWidth = 1
        Me.RemapWizard.HeaderStyle.BorderTopWidth = 1
        Me.RemapWizard.HeaderStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RemapWizard.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.RemapWizard.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.RemapWizard.HeaderTitleIndent = 62
        Me.RemapWizard.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.RemapWizard.Location = New System.Drawing.Point(0, 0)
        Me.RemapWizard.Name = "WizardRemap"
        Me.RemapWizard.Size = New System.Drawing.Size(517, 366)
        Me.RemapWizard.TabIndex = 1
        Me.RemapWizard.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {Me.FirstPage, Me.CurrentWizardPage})
        '
        'WizardPage1
        '
        Me.FirstPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FirstPage.BackColor = System.Drawing.Color.Transparent
        Me.FirstPage.Controls.Add(Me.DescriptionLabel)
        Me.FirstPage.Controls.Add(Me.InfoLabel)
        Me.FirstPage.Controls.Add(Me.BrowseButton)
        Me.FirstPage.Location = New System.Drawing.Point(7, 12)
        Me.FirstPage.Name = "WizardPage1"
        Me.FirstPage.Size = New System.Drawing.Size(503, 297)
        '
        '
        '
        Me.FirstPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FirstPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FirstPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FirstPage.TabIndex = 7
        '
        'Label5
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Font = New System.Drawing.Font("Microsoft YaHei UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel.Location = New System.Drawing.Point(57, 10)
        Me.DescriptionLabel.Name = "Label5"
        Me.DescriptionLabel.Size = New System.Drawing.Size(200, 20)
        Me.DescriptionLabel.TabIndex = 12
        Me.DescriptionLabel.Text = "自动排样与预览"
        '
        'lbl_status
        '
        Me.InfoLabel.AutoSize = True
        Me.InfoLabel.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoLabel.Location = New System.Drawing.Point(183, 186)
        Me.InfoLabel.Name = "lbl_status"
        Me.InfoLabel.Size = New System.Drawing.Size(0, 16)
        Me.InfoLabel.TabIndex = 8
        '
        'btnAnalysis
        '
        Me.BrowseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BrowseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.BrowseButton.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseButton.Location = New System.Drawing.Point(155, 95)
        Me.BrowseButton.Name = "btnAnalysis"
        Me.BrowseButton.Size = New System.Drawing.Size(217, 72)
        Me.BrowseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BrowseButton.TabIndex = 0
        Me.BrowseButton.Text = "Analysis"
        '
        'WizardPage3
        '
        Me.CurrentWizardPage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CurrentWizardPage.BackColor = System.Drawing.Color.Transparent
        Me.CurrentWizardPage.Controls.Add(Me.GroupCheckBox)
        Me.CurrentWizardPage.Controls.Add(Me.ApplyButton2)
        Me.CurrentWizardPage.Controls.Add(Me.DescriptionLabel2)
        Me.CurrentWizardPage.Controls.Add(Me.PrecisionUpDown)
        Me.CurrentWizardPage.Controls.Add(Me.PrefixTextBox)
        Me.CurrentWizardPage.Controls.Add(Me.AutoAdvanceCheckBox)
        Me.CurrentWizardPage.Controls.Add(Me.CurvesRadio)
        Me.CurrentWizardPage.Controls.Add(Me.BrepLabel)
        Me.CurrentWizardPage.Controls.Add(Me.BrepsRadio)
        Me.CurrentWizardPage.Controls.Add(Me.AnnotationRadio)
        Me.CurrentWizardPage.Controls.Add(Me.DotRadio)
        Me.CurrentWizardPage.Controls.Add(Me.CurveLabel)
        Me.CurrentWizardPage.Controls.Add(Me.EnableRemapCheckBox)
        Me.CurrentWizardPage.Controls.Add(Me.SelectButton)
        Me.CurrentWizardPage.Controls.Add(Me.OptionsPanel)
        Me.CurrentWizardPage.Controls.Add(Me.ProgressBar)
        Me.CurrentWizardPage.Controls.Add(Me.StatusLabel)
        Me.CurrentWizardPage.Location = New System.Drawing.Point(7, 12)
        Me.CurrentWizardPage.Name = "WizardPage3"
        Me.CurrentWizardPage.Size = New System.Drawing.Size(503, 297)
        '
        '
        '
        Me.CurrentWizardPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CurrentWizardPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CurrentWizardPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CurrentWizardPage.TabIndex = 8
        '
        'cboxMirroY
        '
        Me.GroupCheckBox.AutoSize = True
        Me.GroupCheckBox.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupCheckBox.Location = New System.Drawing.Point(304, 188)
        Me.GroupCheckBox.Name = "cboxMirroY"
        Me.GroupCheckBox.Size = New System.Drawing.Size(96, 20)
        Me.GroupCheckBox.TabIndex = 49
        Me.GroupCheckBox.Text = "Y轴镜向"
        Me.GroupCheckBox.UseVisualStyleBackColor = True
        '
        'btnStep3
        '
        Me.ApplyButton2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ApplyButton2.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.ApplyButton2.Location = New System.Drawing.Point(56, 244)
        Me.ApplyButton2.Name = "btnStep3"
        Me.ApplyButton2.Size = New System.Drawing.Size(403, 23)
        Me.ApplyButton2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ApplyButton2.TabIndex = 48
        Me.ApplyButton2.Text = "Done"
        '
        'Label22
        '
        Me.DescriptionLabel2.AutoSize = True
        Me.DescriptionLabel2.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel2.Location = New System.Drawing.Point(58, 190)
        Me.DescriptionLabel2.Name = "Label22"
        Me.DescriptionLabel2.Size = New System.Drawing.Size(63, 16)
        Me.DescriptionLabel2.TabIndex = 47
        Me.DescriptionLabel2.Text = "角度偏移："
        '
        'tbx_StandardRotate
        '
        Me.PrecisionUpDown.DecimalPlaces = 2
        Me.PrecisionUpDown.Location = New System.Drawing.Point(191, 189)
        Me.PrecisionUpDown.Name = "tbx_StandardRotate"
        Me.PrecisionUpDown.Size = New System.Drawing.Size(90, 20)
        Me.PrecisionUpDown.TabIndex = 46
        Me.PrecisionUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.PrecisionUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'tbxStdRotateAngle
        '
        Me.PrefixTextBox.Enabled = False
        Me.PrefixTextBox.Location = New System.Drawing.Point(167, 215)
        Me.PrefixTextBox.Name = "tbxStdRotateAngle"
        Me.PrefixTextBox.Size = New System.Drawing.Size(292, 20)
        Me.PrefixTextBox.TabIndex = 45
        '
        'chkRemapStdRotate
        '
        Me.AutoAdvanceCheckBox.AutoSize = True
        Me.AutoAdvanceCheckBox.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoAdvanceCheckBox.Location = New System.Drawing.Point(61, 215)
        Me.AutoAdvanceCheckBox.Name = "chkRemapStdRotate"
        Me.AutoAdvanceCheckBox.Size = New System.Drawing.Size(88, 20)
        Me.AutoAdvanceCheckBox.TabIndex = 44
        Me.AutoAdvanceCheckBox.Text = "角度定位"
        Me.AutoAdvanceCheckBox.UseVisualStyleBackColor = True
        '
        'rbRemapStdRotate
        '
        Me.CurvesRadio.Checked = True
        Me.CurvesRadio.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurvesRadio.Location = New System.Drawing.Point(347, 158)
        Me.CurvesRadio.Name = "rbRemapStdRotate"
        Me.CurvesRadio.Size = New System.Drawing.Size(132, 24)
        Me.CurvesRadio.TabIndex = 43
        Me.CurvesRadio.TabStop = True
        Me.CurvesRadio.Text = "绕标准面旋转"
        Me.CurvesRadio.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.BrepLabel.AutoSize = True
        Me.BrepLabel.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrepLabel.Location = New System.Drawing.Point(58, 162)
        Me.BrepLabel.Name = "Label21"
        Me.BrepLabel.Size = New System.Drawing.Size(66, 16)
        Me.BrepLabel.TabIndex = 42
        Me.BrepLabel.Text = "基准方向："
        '
        'RB3
        '
        Me.BrepsRadio.Image = Global.CurveTools.Resources3.Picture2
        Me.BrepsRadio.Location = New System.Drawing.Point(285, 154)
        Me.BrepsRadio.Name = "RB3"
        Me.BrepsRadio.Size = New System.Drawing.Size(38, 31)
        Me.BrepsRadio.TabIndex = 41
        Me.BrepsRadio.UseVisualStyleBackColor = True
        '
        'RB1
        '
        Me.AnnotationRadio.Image = Global.CurveTools.Resources3.TextImage
        Me.AnnotationRadio.Location = New System.Drawing.Point(209, 158)
        Me.AnnotationRadio.Name = "RB1"
        Me.AnnotationRadio.Size = New System.Drawing.Size(70, 24)
        Me.AnnotationRadio.TabIndex = 40
        Me.AnnotationRadio.UseVisualStyleBackColor = True
        '
        'RB2
        '
        Me.DotRadio.Image = Global.CurveTools.Resources3.DotImage
        Me.DotRadio.Location = New System.Drawing.Point(154, 158)
        Me.DotRadio.Name = "RB2"
        Me.DotRadio.Size = New System.Drawing.Size(38, 24)
        Me.DotRadio.TabIndex = 39
        Me.DotRadio.UseVisualStyleBackColor = True
        '
        'lblStandardFaceDirection
        '
        Me.CurveLabel.AutoSize = True
        Me.CurveLabel.Font = New System.Drawing.Font("Microsoft YaHei UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurveLabel.Location = New System.Drawing.Point(52, 134)
        Me.CurveLabel.Name = "lblStandardFaceDirection"
        Me.CurveLabel.Size = New System.Drawing.Size(135, 20)
        Me.CurveLabel.TabIndex = 38
        Me.CurveLabel.Text = "标准面设置"
        '
        'cboxMirexX
        '
        Me.EnableRemapCheckBox.AutoSize = True
        Me.EnableRemapCheckBox.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnableRemapCheckBox.Location = New System.Drawing.Point(100, 33)
        Me.EnableRemapCheckBox.Name = "cboxMirexX"
        Me.EnableRemapCheckBox.Size = New System.Drawing.Size(136, 20)
        Me.EnableRemapCheckBox.TabIndex = 36
        Me.EnableRemapCheckBox.Text = "面的X轴排序镜像"
        Me.EnableRemapCheckBox.UseVisualStyleBackColor = True
        '
        'btn_Refreash
        '
        Me.SelectButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SelectButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.SelectButton.Image = Global.CurveTools.Resources3.refresh
        Me.SelectButton.Location = New System.Drawing.Point(61, 30)
        Me.SelectButton.Name = "btn_Refreash"
        Me.SelectButton.Size = New System.Drawing.Size(29, 28)
        Me.SelectButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SelectButton.TabIndex = 35
        '
        'PanelEx1
        '
        Me.OptionsPanel.CanvasColor = System.Drawing.Color.Transparent
        Me.OptionsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.OptionsPanel.Controls.Add(Me.NextButton)
        Me.OptionsPanel.Controls.Add(Me.ChooseButton)
        Me.OptionsPanel.Controls.Add(Me.AddButton)
        Me.OptionsPanel.Controls.Add(Me.CloseButton)
        Me.OptionsPanel.Controls.Add(Me.FacesButton)
        Me.OptionsPanel.Controls.Add(Me.CountLabel)
        Me.OptionsPanel.Controls.Add(Me.PreviewButton)
        Me.OptionsPanel.Controls.Add(Me.ResetButton)
        Me.OptionsPanel.Controls.Add(Me.ApplyButton)
        Me.OptionsPanel.Controls.Add(Me.SkipButton)
        Me.OptionsPanel.Controls.Add(Me.AutoApplyCheckBox)
        Me.OptionsPanel.Location = New System.Drawing.Point(61, 63)
        Me.OptionsPanel.Name = "PanelEx1"
        Me.OptionsPanel.Size = New System.Drawing.Size(377, 68)
        Me.OptionsPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.OptionsPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.OptionsPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.OptionsPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.OptionsPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.OptionsPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.OptionsPanel.Style.GradientAngle = 90
        Me.OptionsPanel.TabIndex = 27
        Me.OptionsPanel.Visible = False
        '
        'btnFaceVFlip
        '
        Me.NextButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.NextButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.NextButton.Image = Global.CurveTools.Resources3.icoFlip1
        Me.NextButton.Location = New System.Drawing.Point(258, 30)
        Me.NextButton.Name = "btnFaceVFlip"
        Me.NextButton.Size = New System.Drawing.Size(29, 28)
        Me.NextButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.NextButton.TabIndex = 36
        '
        'btnFaceHFlip
        '
        Me.ChooseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ChooseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.ChooseButton.Image = CType(resources.GetObject("btnFaceHFlip.Image"), System.Drawing.Image)
        Me.ChooseButton.Location = New System.Drawing.Point(328, 30)
        Me.ChooseButton.Name = "btnFaceHFlip"
        Me.ChooseButton.Size = New System.Drawing.Size(29, 28)
        Me.ChooseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ChooseButton.TabIndex = 39
        '
        'btnFullback
        '
        Me.AddButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AddButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.AddButton.Image = Global.CurveTools.Resources3.RemapBasePoint1
        Me.AddButton.Location = New System.Drawing.Point(188, 30)
        Me.AddButton.Name = "btnFullback"
        Me.AddButton.Size = New System.Drawing.Size(29, 28)
        Me.AddButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.AddButton.TabIndex = 35
        '
        'btnFullAdvance
        '
        Me.CloseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CloseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.CloseButton.Image = CType(resources.GetObject("btnFullAdvance.Image"), System.Drawing.Image)
        Me.CloseButton.Location = New System.Drawing.Point(293, 30)
        Me.CloseButton.Name = "btnFullAdvance"
        Me.CloseButton.Size = New System.Drawing.Size(29, 28)
        Me.CloseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CloseButton.TabIndex = 38
        '
        'btnSwitchDirection
        '
        Me.FacesButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.FacesButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.FacesButton.Image = Global.CurveTools.Resources3.RemapSelectFace
        Me.FacesButton.Location = New System.Drawing.Point(223, 30)
        Me.FacesButton.Name = "btnSwitchDirection"
        Me.FacesButton.Size = New System.Drawing.Size(29, 28)
        Me.FacesButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.FacesButton.TabIndex = 34
        '
        'ButtonX1
        '
        Me.CountLabel.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.Location = New System.Drawing.Point(12, 7)
        Me.CountLabel.Name = "ButtonX1"
        Me.CountLabel.Size = New System.Drawing.Size(170, 16)
        Me.CountLabel.TabIndex = 33
        Me.CountLabel.Text = "放置基准调整"
        Me.CountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnBackward
        '
        Me.PreviewButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.PreviewButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.PreviewButton.Image = Global.CurveTools.Resources3.ToolIcon02
        Me.PreviewButton.Location = New System.Drawing.Point(57, 30)
        Me.PreviewButton.Name = "btnBackward"
        Me.PreviewButton.Size = New System.Drawing.Size(39, 28)
        Me.PreviewButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PreviewButton.TabIndex = 30
        '
        'btnForward
        '
        Me.ResetButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ResetButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.ResetButton.Image = Global.CurveTools.Resources3.ToolIcon01
        Me.ResetButton.Location = New System.Drawing.Point(14, 30)
        Me.ResetButton.Name = "btnForward"
        Me.ResetButton.Size = New System.Drawing.Size(39, 28)
        Me.ResetButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ResetButton.TabIndex = 25
        '
        'btnCutOriBased02
        '
        Me.ApplyButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ApplyButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.ApplyButton.Image = Global.CurveTools.Resources3.ToolIcon04
        Me.ApplyButton.Location = New System.Drawing.Point(143, 30)
        Me.ApplyButton.Name = "btnCutOriBased02"
        Me.ApplyButton.Size = New System.Drawing.Size(39, 28)
        Me.ApplyButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ApplyButton.TabIndex = 32
        '
        'btnCutOriBased01
        '
        Me.SkipButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SkipButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.SkipButton.Image = Global.CurveTools.Resources3.ToolIcon03
        Me.SkipButton.Location = New System.Drawing.Point(100, 30)
        Me.SkipButton.Name = "btnCutOriBased01"
        Me.SkipButton.Size = New System.Drawing.Size(39, 28)
        Me.SkipButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SkipButton.TabIndex = 31
        '
        'chk_ShowFeatureLines
        '
        Me.AutoApplyCheckBox.AutoSize = True
        Me.AutoApplyCheckBox.Font = New System.Drawing.Font("Microsoft YaHei UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoApplyCheckBox.Location = New System.Drawing.Point(189, 5)
        Me.AutoApplyCheckBox.Name = "chk_ShowFeatureLines"
        Me.AutoApplyCheckBox.Size = New System.Drawing.Size(105, 20)
        Me.AutoApplyCheckBox.TabIndex = 23
        Me.AutoApplyCheckBox.Text = "显示方向线"
        Me.AutoApplyCheckBox.UseVisualStyleBackColor = True
        '
        'Progressbar
        '
        '
        '
        '
        Me.ProgressBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar.Location = New System.Drawing.Point(56, 275)
        Me.ProgressBar.Name = "Progressbar"
        Me.ProgressBar.Size = New System.Drawing.Size(403, 21)
        Me.ProgressBar.TabIndex = 7
        Me.ProgressBar.TextVisible = True
        '
        'Label55
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font("Microsoft YaHei UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(52, 4)
        Me.StatusLabel.Name = "Label55"
        Me.StatusLabel.Size = New System.Drawing.Size(163, 20)
        Me.StatusLabel.TabIndex = 10
        Me.StatusLabel.Text = "面与模具排样设置"
        '
        'StyleManager1
        '
        Me.ThemeManager.ManagerStyle = DevComponents.DotNetBar.eStyle.Office2010Silver
        Me.ThemeManager.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(0, Byte), Integer)))
        '
        'RemapDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 366)
        Me.Controls.Add(Me.RemapWizard)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RemapDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "重新排样"
        Me.RemapWizard.ResumeLayout(False)
        Me.FirstPage.ResumeLayout(False)
        Me.FirstPage.PerformLayout()
        Me.CurrentWizardPage.ResumeLayout(False)
        Me.CurrentWizardPage.PerformLayout()
        CType(Me.PrecisionUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
