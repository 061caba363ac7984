Namespace RhinoNest
Partial Class SliceDlg
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SliceDlg))
        Me.ThemeManager = New DevComponents.DotNetBar.StyleManager(Me._components)
        Me.MainWizard = New DevComponents.DotNetBar.Wizard()
        Me.FirstPage = New DevComponents.DotNetBar.WizardPage()
        Me.ToleranceLabel = New System.Windows.Forms.Label()
        Me.MeshToleranceBox = New System.Windows.Forms.NumericUpDown()
        Me.LabelEight = New System.Windows.Forms.Label()
        Me.LabelMeshCount = New System.Windows.Forms.Label()
        Me.BrowseButton = New DevComponents.DotNetBar.ButtonX()
        Me.ConfirmPage = New DevComponents.DotNetBar.WizardPage()
        Me.CapWithBrepCheck = New System.Windows.Forms.CheckBox()
        Me.CountInputThree = New System.Windows.Forms.NumericUpDown()
        Me.CheckOptionFour = New System.Windows.Forms.CheckBox()
        Me.LabelMeshSize = New System.Windows.Forms.Label()
        Me.ProgressBar = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.ActionButton = New DevComponents.DotNetBar.ButtonX()
        Me.LabelFour = New System.Windows.Forms.Label()
        Me.CheckDisplayMesh = New System.Windows.Forms.CheckBox()
        Me.LabelOne = New System.Windows.Forms.Label()
        Me.CountInputOne = New System.Windows.Forms.NumericUpDown()
        Me.MeshPage = New DevComponents.DotNetBar.WizardPage()
        Me.ModeRadioFour = New System.Windows.Forms.RadioButton()
        Me.LabelFive = New System.Windows.Forms.Label()
        Me.LabelObjectCount = New System.Windows.Forms.Label()
        Me.CountInputTwo = New System.Windows.Forms.NumericUpDown()
        Me.LabelPrefixTextBox = New System.Windows.Forms.TextBox()
        Me.LabelMeshOptions = New System.Windows.Forms.Label()
        Me.ModeRadioOne = New System.Windows.Forms.RadioButton()
        Me.ModeRadioTwo = New System.Windows.Forms.RadioButton()
        Me.ModeRadioThree = New System.Windows.Forms.RadioButton()
        Me.CheckOptionTwo = New System.Windows.Forms.CheckBox()
        Me.FourthPage = New DevComponents.DotNetBar.WizardPage()
        Me.LayerCheckBox = New System.Windows.Forms.CheckBox()
        Me.OneByOnePanel = New DevComponents.DotNetBar.PanelEx()
        Me.CloseButton = New DevComponents.DotNetBar.ButtonX()
        Me.ApplyToAllCheck = New System.Windows.Forms.CheckBox()
        Me.AddButton = New DevComponents.DotNetBar.ButtonX()
        Me.BrowseButton2 = New DevComponents.DotNetBar.ButtonX()
        Me.CancelButton = New DevComponents.DotNetBar.ButtonX()
        Me.ClearButton = New DevComponents.DotNetBar.ButtonX()
        Me.CenterViewCheck = New System.Windows.Forms.CheckBox()
        Me.OneByOneSlider = New DevComponents.DotNetBar.Controls.Slider()
        Me.LabelStepThree = New System.Windows.Forms.Label()
        Me.LabelNine = New System.Windows.Forms.Label()
        Me.CheckOptionEleven = New System.Windows.Forms.CheckBox()
        Me.CheckOptionTen = New System.Windows.Forms.CheckBox()
        Me.CheckOptionThree = New System.Windows.Forms.CheckBox()
        Me.CheckOptionSix = New System.Windows.Forms.CheckBox()
        Me.CheckOptionSeven = New System.Windows.Forms.CheckBox()
        Me.CheckOptionEight = New System.Windows.Forms.CheckBox()
        Me.CheckOptionNine = New System.Windows.Forms.CheckBox()
        Me.MainWizard.SuspendLayout()
        Me.FirstPage.SuspendLayout()
        CType(Me.MeshToleranceBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConfirmPage.SuspendLayout()
        CType(Me.CountInputThree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CountInputOne, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MeshPage.SuspendLayout()
        CType(Me.CountInputTwo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FourthPage.SuspendLayout()
        Me.OneByOnePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ThemeManager
        '
        Me.ThemeManager.ManagerStyle = DevComponents.DotNetBar.eStyle.Office2010Silver
        Me.ThemeManager.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(0, Byte), Integer)))
        '
        'MainWizard
        '
        Me.MainWizard.BackColor = System.Drawing.SystemColors.Control
        Me.MainWizard.ButtonStyle = DevComponents.DotNetBar.eWizardStyle.Office2007
        Me.MainWizard.CancelButtonText = "切片"
        Me.MainWizard.Cursor = System.Windows.Forms.Cursors.Default
        Me.MainWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainWizard.FinishButtonTabIndex = 3
        Me.MainWizard.FooterHeight = 45
        Me.MainWizard.FooterStyle.BackColor = System.Drawing.Color.Transparent
        Me.MainWizard.FooterStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MainWizard.ForeColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.MainWizard.HeaderCaptionFont = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold)
        Me.MainWizard.HeaderDescriptionFont = New System.Drawing.Font("宋体", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainWizard.HeaderDescriptionIndent = 62
        Me.MainWizard.HeaderDescriptionVisible = False
        Me.MainWizard.HeaderHeight = 0
        Me.MainWizard.HeaderImageAlignment = DevComponents.DotNetBar.eWizardTitleImageAlignment.Left
        Me.MainWizard.HeaderStyle.BackColor = System.Drawing.Color.Transparent
        Me.MainWizard.HeaderStyle.BackColorGradientAngle = 90
        Me.MainWizard.HeaderStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.MainWizard.HeaderStyle.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(121, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.MainWizard.HeaderStyle.BorderBottomWidth = 1
        Me.MainWizard.HeaderStyle.BorderColor = System.Drawing.SystemColors.Control
        Me.MainWizard.HeaderStyle.BorderLeftWidth = 1
        Me.MainWizard.HeaderStyle.BorderRightWidth = 1
        Me.MainWizard.HeaderStyle.BorderTopWidth = 1
        Me.MainWizard.HeaderStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MainWizard.HeaderStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.MainWizard.HeaderStyle.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.MainWizard.HeaderTitleIndent = 62
        Me.MainWizard.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.MainWizard.Location = New System.Drawing.Point(0, 0)
        Me.MainWizard.Name = "mMainWizard"
        Me.MainWizard.Size = New System.Drawing.Size(564, 320)
        Me.MainWizard.TabIndex = 0
        Me.MainWizard.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {Me.FirstPage, Me.ConfirmPage, Me.MeshPage, Me.FourthPage})
        '
        'FirstPage
        '
        Me.FirstPage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstPage.BackColor = System.Drawing.Color.Transparent
        Me.FirstPage.Controls.Add(Me.ToleranceLabel)
        Me.FirstPage.Controls.Add(Me.MeshToleranceBox)
        Me.FirstPage.Controls.Add(Me.LabelEight)
        Me.FirstPage.Controls.Add(Me.LabelMeshCount)
        Me.FirstPage.Controls.Add(Me.BrowseButton)
        Me.FirstPage.Location = New System.Drawing.Point(7, 12)
        Me.FirstPage.Name = "mInitialPage"
        Me.FirstPage.Size = New System.Drawing.Size(550, 251)
        Me.FirstPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FirstPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FirstPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FirstPage.TabIndex = 7
        '
        'ToleranceLabel
        '
        Me.ToleranceLabel.AutoSize = True
        Me.ToleranceLabel.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToleranceLabel.Location = New System.Drawing.Point(61, 59)
        Me.ToleranceLabel.Name = "Label10"
        Me.ToleranceLabel.Size = New System.Drawing.Size(70, 16)
        Me.ToleranceLabel.TabIndex = 8
        Me.ToleranceLabel.Text = "错位距离:"
        '
        'MeshToleranceBox
        '
        Me.MeshToleranceBox.DecimalPlaces = 3
        Me.MeshToleranceBox.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MeshToleranceBox.Location = New System.Drawing.Point(186, 57)
        Me.MeshToleranceBox.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.MeshToleranceBox.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.MeshToleranceBox.Name = "nudDist"
        Me.MeshToleranceBox.Size = New System.Drawing.Size(87, 22)
        Me.MeshToleranceBox.TabIndex = 7
        Me.MeshToleranceBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.MeshToleranceBox.Value = New Decimal(New Integer() {1, 0, 0, 131072})
        '
        'LabelEight
        '
        Me.LabelEight.AutoSize = True
        Me.LabelEight.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEight.Location = New System.Drawing.Point(60, 2)
        Me.LabelEight.Name = "Label5"
        Me.LabelEight.Size = New System.Drawing.Size(182, 20)
        Me.LabelEight.TabIndex = 12
        Me.LabelEight.Text = "添加Surface/Brep:"
        '
        'LabelMeshCount
        '
        Me.LabelMeshCount.AutoSize = True
        Me.LabelMeshCount.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMeshCount.Location = New System.Drawing.Point(183, 186)
        Me.LabelMeshCount.Name = "lblNoSrf"
        Me.LabelMeshCount.Size = New System.Drawing.Size(0, 16)
        Me.LabelMeshCount.TabIndex = 8
        '
        'BrowseButton
        '
        Me.BrowseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BrowseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BrowseButton.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseButton.Location = New System.Drawing.Point(186, 95)
        Me.BrowseButton.Name = "btnAddSurface"
        Me.BrowseButton.Size = New System.Drawing.Size(186, 72)
        Me.BrowseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.BrowseButton.TabIndex = 0
        Me.BrowseButton.Text = "添加曲面/实体"
        '
        'ConfirmPage
        '
        Me.ConfirmPage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConfirmPage.BackColor = System.Drawing.Color.Transparent
        Me.ConfirmPage.Controls.Add(Me.CapWithBrepCheck)
        Me.ConfirmPage.Controls.Add(Me.CountInputThree)
        Me.ConfirmPage.Controls.Add(Me.CheckOptionFour)
        Me.ConfirmPage.Controls.Add(Me.LabelMeshSize)
        Me.ConfirmPage.Controls.Add(Me.ProgressBar)
        Me.ConfirmPage.Controls.Add(Me.ActionButton)
        Me.ConfirmPage.Controls.Add(Me.LabelFour)
        Me.ConfirmPage.Controls.Add(Me.CheckDisplayMesh)
        Me.ConfirmPage.Controls.Add(Me.LabelOne)
        Me.ConfirmPage.Controls.Add(Me.CountInputOne)
        Me.ConfirmPage.Location = New System.Drawing.Point(7, 12)
        Me.ConfirmPage.Name = "mSecondWizardPage"
        Me.ConfirmPage.Size = New System.Drawing.Size(550, 251)
        Me.ConfirmPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ConfirmPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ConfirmPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ConfirmPage.TabIndex = 8
        '
        'CapWithBrepCheck
        '
        Me.CapWithBrepCheck.AutoSize = True
        Me.CapWithBrepCheck.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CapWithBrepCheck.Location = New System.Drawing.Point(56, 66)
        Me.CapWithBrepCheck.Name = "chkMirror"
        Me.CapWithBrepCheck.Size = New System.Drawing.Size(101, 20)
        Me.CapWithBrepCheck.TabIndex = 17
        Me.CapWithBrepCheck.Text = "镜像排样图"
        Me.CapWithBrepCheck.UseVisualStyleBackColor = True
        '
        'CountInputThree
        '
        Me.CountInputThree.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountInputThree.Location = New System.Drawing.Point(250, 120)
        Me.CountInputThree.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.CountInputThree.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CountInputThree.Name = "nudLineDist"
        Me.CountInputThree.Size = New System.Drawing.Size(87, 22)
        Me.CountInputThree.TabIndex = 16
        Me.CountInputThree.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CountInputThree.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CountInputThree.Visible = False
        '
        'CheckOptionFour
        '
        Me.CheckOptionFour.AutoSize = True
        Me.CheckOptionFour.Enabled = False
        Me.CheckOptionFour.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOptionFour.Location = New System.Drawing.Point(56, 122)
        Me.CheckOptionFour.Name = "chkCreateLine2"
        Me.CheckOptionFour.Size = New System.Drawing.Size(123, 20)
        Me.CheckOptionFour.TabIndex = 15
        Me.CheckOptionFour.Text = "创建缝隙为线"
        Me.CheckOptionFour.UseVisualStyleBackColor = True
        '
        'LabelMeshSize
        '
        Me.LabelMeshSize.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMeshSize.Location = New System.Drawing.Point(247, 7)
        Me.LabelMeshSize.Name = "Label2"
        Me.LabelMeshSize.Size = New System.Drawing.Size(249, 16)
        Me.LabelMeshSize.TabIndex = 14
        Me.LabelMeshSize.Text = "(放大数值能排入更多的零件)"
        Me.LabelMeshSize.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ProgressBar
        '
        Me.ProgressBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar.Location = New System.Drawing.Point(56, 227)
        Me.ProgressBar.Name = "pbNesting"
        Me.ProgressBar.Size = New System.Drawing.Size(440, 21)
        Me.ProgressBar.TabIndex = 7
        Me.ProgressBar.TextVisible = True
        '
        'ActionButton
        '
        Me.ActionButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ActionButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ActionButton.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButton.Location = New System.Drawing.Point(56, 182)
        Me.ActionButton.Name = "btnOK"
        Me.ActionButton.Size = New System.Drawing.Size(440, 35)
        Me.ActionButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.ActionButton.TabIndex = 13
        Me.ActionButton.Text = "排入零件"
        '
        'LabelFour
        '
        Me.LabelFour.AutoSize = True
        Me.LabelFour.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFour.Location = New System.Drawing.Point(60, 2)
        Me.LabelFour.Name = "Label3"
        Me.LabelFour.Size = New System.Drawing.Size(145, 20)
        Me.LabelFour.TabIndex = 10
        Me.LabelFour.Text = "排样图定制:"
        '
        'CheckDisplayMesh
        '
        Me.CheckDisplayMesh.AutoSize = True
        Me.CheckDisplayMesh.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDisplayMesh.Location = New System.Drawing.Point(56, 94)
        Me.CheckDisplayMesh.Name = "chkText"
        Me.CheckDisplayMesh.Size = New System.Drawing.Size(175, 20)
        Me.CheckDisplayMesh.TabIndex = 9
        Me.CheckDisplayMesh.Text = "排样图添加名称文字"
        Me.CheckDisplayMesh.UseVisualStyleBackColor = True
        '
        'LabelOne
        '
        Me.LabelOne.AutoSize = True
        Me.LabelOne.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelOne.Location = New System.Drawing.Point(53, 41)
        Me.LabelOne.Name = "Label4"
        Me.LabelOne.Size = New System.Drawing.Size(108, 16)
        Me.LabelOne.TabIndex = 7
        Me.LabelOne.Text = "数字比例缩放:"
        '
        'CountInputOne
        '
        Me.CountInputOne.DecimalPlaces = 2
        Me.CountInputOne.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountInputOne.Location = New System.Drawing.Point(250, 39)
        Me.CountInputOne.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.CountInputOne.Minimum = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.CountInputOne.Name = "nudBarCode"
        Me.CountInputOne.Size = New System.Drawing.Size(87, 22)
        Me.CountInputOne.TabIndex = 6
        Me.CountInputOne.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CountInputOne.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'MeshPage
        '
        Me.MeshPage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MeshPage.BackColor = System.Drawing.Color.Transparent
        Me.MeshPage.Controls.Add(Me.ModeRadioFour)
        Me.MeshPage.Controls.Add(Me.LabelFive)
        Me.MeshPage.Controls.Add(Me.LabelObjectCount)
        Me.MeshPage.Controls.Add(Me.CountInputTwo)
        Me.MeshPage.Controls.Add(Me.LabelPrefixTextBox)
        Me.MeshPage.Controls.Add(Me.LabelMeshOptions)
        Me.MeshPage.Controls.Add(Me.ModeRadioOne)
        Me.MeshPage.Controls.Add(Me.ModeRadioTwo)
        Me.MeshPage.Controls.Add(Me.ModeRadioThree)
        Me.MeshPage.Controls.Add(Me.CheckOptionTwo)
        Me.MeshPage.Location = New System.Drawing.Point(7, 12)
        Me.MeshPage.Name = "mThirdWizardPage"
        Me.MeshPage.Size = New System.Drawing.Size(550, 251)
        Me.MeshPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MeshPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MeshPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MeshPage.TabIndex = 9
        '
        'ModeRadioFour
        '
        Me.ModeRadioFour.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModeRadioFour.Location = New System.Drawing.Point(350, 52)
        Me.ModeRadioFour.Name = "rbPoiOuter"
        Me.ModeRadioFour.Size = New System.Drawing.Size(132, 32)
        Me.ModeRadioFour.TabIndex = 24
        Me.ModeRadioFour.Text = "多点定位"
        Me.ModeRadioFour.UseVisualStyleBackColor = True
        '
        'LabelFive
        '
        Me.LabelFive.AutoSize = True
        Me.LabelFive.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelFive.Location = New System.Drawing.Point(60, 2)
        Me.LabelFive.Name = "Label8"
        Me.LabelFive.Size = New System.Drawing.Size(135, 20)
        Me.LabelFive.TabIndex = 23
        Me.LabelFive.Text = "等分份数相关:"
        '
        'LabelObjectCount
        '
        Me.LabelObjectCount.AutoSize = True
        Me.LabelObjectCount.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelObjectCount.Location = New System.Drawing.Point(61, 114)
        Me.LabelObjectCount.Name = "Label9"
        Me.LabelObjectCount.Size = New System.Drawing.Size(63, 16)
        Me.LabelObjectCount.TabIndex = 22
        Me.LabelObjectCount.Text = "等分份数:"
        '
        'CountInputTwo
        '
        Me.CountInputTwo.DecimalPlaces = 2
        Me.CountInputTwo.Location = New System.Drawing.Point(192, 110)
        Me.CountInputTwo.Name = "nudNumSlices"
        Me.CountInputTwo.Size = New System.Drawing.Size(90, 20)
        Me.CountInputTwo.TabIndex = 21
        Me.CountInputTwo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CountInputTwo.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelPrefixTextBox
        '
        Me.LabelPrefixTextBox.Enabled = False
        Me.LabelPrefixTextBox.Location = New System.Drawing.Point(192, 139)
        Me.LabelPrefixTextBox.Name = "txtLines"
        Me.LabelPrefixTextBox.Size = New System.Drawing.Size(244, 20)
        Me.LabelPrefixTextBox.TabIndex = 20
        '
        'LabelMeshOptions
        '
        Me.LabelMeshOptions.AutoSize = True
        Me.LabelMeshOptions.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelMeshOptions.Location = New System.Drawing.Point(61, 60)
        Me.LabelMeshOptions.Name = "Label7"
        Me.LabelMeshOptions.Size = New System.Drawing.Size(66, 16)
        Me.LabelMeshOptions.TabIndex = 19
        Me.LabelMeshOptions.Text = "切线依据:"
        '
        'ModeRadioOne
        '
        Me.ModeRadioOne.Image = Global.CurveTools.Resources3.Picture2
        Me.ModeRadioOne.Location = New System.Drawing.Point(288, 52)
        Me.ModeRadioOne.Name = "rbOuterLine"
        Me.ModeRadioOne.Size = New System.Drawing.Size(38, 32)
        Me.ModeRadioOne.TabIndex = 18
        Me.ModeRadioOne.UseVisualStyleBackColor = True
        '
        'ModeRadioTwo
        '
        Me.ModeRadioTwo.Image = Global.CurveTools.Resources3.TextImage
        Me.ModeRadioTwo.Location = New System.Drawing.Point(212, 52)
        Me.ModeRadioTwo.Name = "rbNone"
        Me.ModeRadioTwo.Size = New System.Drawing.Size(70, 32)
        Me.ModeRadioTwo.TabIndex = 17
        Me.ModeRadioTwo.UseVisualStyleBackColor = True
        '
        'ModeRadioThree
        '
        Me.ModeRadioThree.Checked = True
        Me.ModeRadioThree.Image = Global.CurveTools.Resources3.DotImage
        Me.ModeRadioThree.Location = New System.Drawing.Point(157, 52)
        Me.ModeRadioThree.Name = "rbPolyLine"
        Me.ModeRadioThree.Size = New System.Drawing.Size(38, 32)
        Me.ModeRadioThree.TabIndex = 16
        Me.ModeRadioThree.TabStop = True
        Me.ModeRadioThree.UseVisualStyleBackColor = True
        '
        'CheckOptionTwo
        '
        Me.CheckOptionTwo.AutoSize = True
        Me.CheckOptionTwo.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOptionTwo.Location = New System.Drawing.Point(65, 139)
        Me.CheckOptionTwo.Name = "chkOuterLines"
        Me.CheckOptionTwo.Size = New System.Drawing.Size(88, 20)
        Me.CheckOptionTwo.TabIndex = 15
        Me.CheckOptionTwo.Text = "边线编号:"
        Me.CheckOptionTwo.UseVisualStyleBackColor = True
        '
        'FourthPage
        '
        Me.FourthPage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FourthPage.BackColor = System.Drawing.Color.Transparent
        Me.FourthPage.Controls.Add(Me.LayerCheckBox)
        Me.FourthPage.Controls.Add(Me.OneByOnePanel)
        Me.FourthPage.Controls.Add(Me.LabelStepThree)
        Me.FourthPage.Controls.Add(Me.LabelNine)
        Me.FourthPage.Controls.Add(Me.CheckOptionEleven)
        Me.FourthPage.Controls.Add(Me.CheckOptionTen)
        Me.FourthPage.Controls.Add(Me.CheckOptionThree)
        Me.FourthPage.Controls.Add(Me.CheckOptionSix)
        Me.FourthPage.Controls.Add(Me.CheckOptionSeven)
        Me.FourthPage.Controls.Add(Me.CheckOptionEight)
        Me.FourthPage.Controls.Add(Me.CheckOptionNine)
        Me.FourthPage.Location = New System.Drawing.Point(7, 12)
        Me.FourthPage.Name = "mFinalPage"
        Me.FourthPage.Size = New System.Drawing.Size(550, 251)
        Me.FourthPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FourthPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FourthPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FourthPage.TabIndex = 10
        '
        'LayerCheckBox
        '
        Me.LayerCheckBox.AutoSize = True
        Me.LayerCheckBox.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayerCheckBox.Location = New System.Drawing.Point(63, 226)
        Me.LayerCheckBox.Name = "chkNewLayer"
        Me.LayerCheckBox.Size = New System.Drawing.Size(138, 20)
        Me.LayerCheckBox.TabIndex = 27
        Me.LayerCheckBox.Text = "创建排样图新图层"
        Me.LayerCheckBox.UseVisualStyleBackColor = True
        '
        'OneByOnePanel
        '
        Me.OneByOnePanel.CanvasColor = System.Drawing.Color.Transparent
        Me.OneByOnePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.OneByOnePanel.Controls.Add(Me.CloseButton)
        Me.OneByOnePanel.Controls.Add(Me.ApplyToAllCheck)
        Me.OneByOnePanel.Controls.Add(Me.AddButton)
        Me.OneByOnePanel.Controls.Add(Me.BrowseButton2)
        Me.OneByOnePanel.Controls.Add(Me.CancelButton)
        Me.OneByOnePanel.Controls.Add(Me.ClearButton)
        Me.OneByOnePanel.Controls.Add(Me.CenterViewCheck)
        Me.OneByOnePanel.Controls.Add(Me.OneByOneSlider)
        Me.OneByOnePanel.Location = New System.Drawing.Point(265, 64)
        Me.OneByOnePanel.Name = "PanelEx1"
        Me.OneByOnePanel.Size = New System.Drawing.Size(200, 187)
        Me.OneByOnePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.OneByOnePanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.OneByOnePanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.OneByOnePanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.OneByOnePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.OneByOnePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.OneByOnePanel.Style.GradientAngle = 90
        Me.OneByOnePanel.TabIndex = 26
        Me.OneByOnePanel.Visible = False
        '
        'CloseButton
        '
        Me.CloseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CloseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.CloseButton.Image = CType(resources.GetObject("btnClipOptions.Image"), System.Drawing.Image)
        Me.CloseButton.Location = New System.Drawing.Point(49, 34)
        Me.CloseButton.Name = "btnClipOptions"
        Me.CloseButton.Size = New System.Drawing.Size(29, 28)
        Me.CloseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.CloseButton.TabIndex = 29
        '
        'ApplyToAllCheck
        '
        Me.ApplyToAllCheck.AutoSize = True
        Me.ApplyToAllCheck.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyToAllCheck.Location = New System.Drawing.Point(14, 161)
        Me.ApplyToAllCheck.Name = "chkAddPart"
        Me.ApplyToAllCheck.Size = New System.Drawing.Size(80, 20)
        Me.ApplyToAllCheck.TabIndex = 28
        Me.ApplyToAllCheck.Text = "添入零件"
        Me.ApplyToAllCheck.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AddButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.AddButton.Image = CType(resources.GetObject("btnSmaller.Image"), System.Drawing.Image)
        Me.AddButton.Location = New System.Drawing.Point(84, 34)
        Me.AddButton.Name = "btnSmaller"
        Me.AddButton.Size = New System.Drawing.Size(29, 28)
        Me.AddButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.AddButton.TabIndex = 26
        '
        'BrowseButton2
        '
        Me.BrowseButton2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BrowseButton2.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BrowseButton2.Image = CType(resources.GetObject("btnLarger.Image"), System.Drawing.Image)
        Me.BrowseButton2.Location = New System.Drawing.Point(119, 34)
        Me.BrowseButton2.Name = "btnLarger"
        Me.BrowseButton2.Size = New System.Drawing.Size(29, 28)
        Me.BrowseButton2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.BrowseButton2.TabIndex = 27
        '
        'CancelButton
        '
        Me.CancelButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CancelButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.CancelButton.Location = New System.Drawing.Point(14, 69)
        Me.CancelButton.Name = "btnFrames"
        Me.CancelButton.Size = New System.Drawing.Size(134, 28)
        Me.CancelButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.CancelButton.TabIndex = 25
        Me.CancelButton.Text = "零件外框大小"
        '
        'ClearButton
        '
        Me.ClearButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ClearButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ClearButton.Image = CType(resources.GetObject("btnLines.Image"), System.Drawing.Image)
        Me.ClearButton.Location = New System.Drawing.Point(14, 34)
        Me.ClearButton.Name = "btnLines"
        Me.ClearButton.Size = New System.Drawing.Size(29, 28)
        Me.ClearButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.ClearButton.TabIndex = 24
        '
        'CenterViewCheck
        '
        Me.CenterViewCheck.AutoSize = True
        Me.CenterViewCheck.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CenterViewCheck.Location = New System.Drawing.Point(14, 6)
        Me.CenterViewCheck.Name = "chkClipLines"
        Me.CenterViewCheck.Size = New System.Drawing.Size(89, 20)
        Me.CenterViewCheck.TabIndex = 23
        Me.CenterViewCheck.Text = "切断零件:"
        Me.CenterViewCheck.UseVisualStyleBackColor = True
        '
        'OneByOneSlider
        '
        Me.OneByOneSlider.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OneByOneSlider.LabelVisible = False
        Me.OneByOneSlider.Location = New System.Drawing.Point(176, 6)
        Me.OneByOneSlider.Name = "Slider1"
        Me.OneByOneSlider.Size = New System.Drawing.Size(20, 175)
        Me.OneByOneSlider.SliderOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.OneByOneSlider.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.OneByOneSlider.TabIndex = 17
        Me.OneByOneSlider.Value = 0
        '
        'LabelStepThree
        '
        Me.LabelStepThree.AutoSize = True
        Me.LabelStepThree.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelStepThree.Location = New System.Drawing.Point(60, 173)
        Me.LabelStepThree.Name = "Label1"
        Me.LabelStepThree.Size = New System.Drawing.Size(66, 20)
        Me.LabelStepThree.TabIndex = 25
        Me.LabelStepThree.Text = "切料设置"
        '
        'LabelNine
        '
        Me.LabelNine.AutoSize = True
        Me.LabelNine.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNine.Location = New System.Drawing.Point(60, 3)
        Me.LabelNine.Name = "Label6"
        Me.LabelNine.Size = New System.Drawing.Size(123, 20)
        Me.LabelNine.TabIndex = 24
        Me.LabelNine.Text = "创建排样图设置"
        '
        'CheckOptionEleven
        '
        Me.CheckOptionEleven.AutoSize = True
        Me.CheckOptionEleven.Checked = True
        Me.CheckOptionEleven.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckOptionEleven.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOptionEleven.Location = New System.Drawing.Point(64, 38)
        Me.CheckOptionEleven.Name = "chkNestBorder"
        Me.CheckOptionEleven.Size = New System.Drawing.Size(102, 20)
        Me.CheckOptionEleven.TabIndex = 23
        Me.CheckOptionEleven.Text = "排样图边框:"
        Me.CheckOptionEleven.UseVisualStyleBackColor = True
        '
        'CheckOptionTen
        '
        Me.CheckOptionTen.AutoSize = True
        Me.CheckOptionTen.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOptionTen.Location = New System.Drawing.Point(265, 38)
        Me.CheckOptionTen.Name = "chkBracket"
        Me.CheckOptionTen.Size = New System.Drawing.Size(136, 20)
        Me.CheckOptionTen.TabIndex = 22
        Me.CheckOptionTen.Text = "多点定位连线:"
        Me.CheckOptionTen.UseVisualStyleBackColor = True
        '
        'CheckOptionThree
        '
        Me.CheckOptionThree.AutoSize = True
        Me.CheckOptionThree.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOptionThree.Location = New System.Drawing.Point(63, 201)
        Me.CheckOptionThree.Name = "chkRemainder"
        Me.CheckOptionThree.Size = New System.Drawing.Size(123, 20)
        Me.CheckOptionThree.TabIndex = 14
        Me.CheckOptionThree.Text = "重置板件为余料"
        Me.CheckOptionThree.UseVisualStyleBackColor = True
        '
        'CheckOptionSix
        '
        Me.CheckOptionSix.AutoSize = True
        Me.CheckOptionSix.Checked = True
        Me.CheckOptionSix.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckOptionSix.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOptionSix.Location = New System.Drawing.Point(63, 114)
        Me.CheckOptionSix.Name = "chkClip"
        Me.CheckOptionSix.Size = New System.Drawing.Size(95, 20)
        Me.CheckOptionSix.TabIndex = 21
        Me.CheckOptionSix.Text = "切断零件线"
        Me.CheckOptionSix.UseVisualStyleBackColor = True
        '
        'CheckOptionSeven
        '
        Me.CheckOptionSeven.AutoSize = True
        Me.CheckOptionSeven.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOptionSeven.Location = New System.Drawing.Point(63, 141)
        Me.CheckOptionSeven.Name = "chkChangeSurface"
        Me.CheckOptionSeven.Size = New System.Drawing.Size(94, 20)
        Me.CheckOptionSeven.TabIndex = 20
        Me.CheckOptionSeven.Text = "更换表面"
        Me.CheckOptionSeven.UseVisualStyleBackColor = True
        Me.CheckOptionSeven.Visible = False
        '
        'CheckOptionEight
        '
        Me.CheckOptionEight.AutoSize = True
        Me.CheckOptionEight.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOptionEight.Location = New System.Drawing.Point(63, 88)
        Me.CheckOptionEight.Name = "chkNestLine"
        Me.CheckOptionEight.Size = New System.Drawing.Size(151, 20)
        Me.CheckOptionEight.TabIndex = 19
        Me.CheckOptionEight.Text = "创建零件为排样线"
        Me.CheckOptionEight.UseVisualStyleBackColor = True
        '
        'CheckOptionNine
        '
        Me.CheckOptionNine.AutoSize = True
        Me.CheckOptionNine.Checked = True
        Me.CheckOptionNine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckOptionNine.Font = New System.Drawing.Font("宋体", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOptionNine.Location = New System.Drawing.Point(63, 64)
        Me.CheckOptionNine.Name = "chkSrfArea"
        Me.CheckOptionNine.Size = New System.Drawing.Size(133, 20)
        Me.CheckOptionNine.TabIndex = 18
        Me.CheckOptionNine.Text = "排样图面积计算"
        Me.CheckOptionNine.UseVisualStyleBackColor = True
        '
        'SliceDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(564, 320)
        Me.Controls.Add(Me.MainWizard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SliceDlg"
        Me.Text = "零件切分"
        Me.MainWizard.ResumeLayout(False)
        Me.FirstPage.ResumeLayout(False)
        Me.FirstPage.PerformLayout()
        CType(Me.MeshToleranceBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConfirmPage.ResumeLayout(False)
        Me.ConfirmPage.PerformLayout()
        CType(Me.CountInputThree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CountInputOne, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MeshPage.ResumeLayout(False)
        Me.MeshPage.PerformLayout()
        CType(Me.CountInputTwo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FourthPage.ResumeLayout(False)
        Me.FourthPage.PerformLayout()
        Me.OneByOnePanel.ResumeLayout(False)
        Me.OneByOnePanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
