Namespace RhinoNest
Partial Class ListDlg
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ListDlg))
        Me.WizardControl = New DevComponents.DotNetBar.Wizard
        Me.ListPage = New DevComponents.DotNetBar.WizardPage
        Me.HeaderLabel = New System.Windows.Forms.Label
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.SelectButton = New DevComponents.DotNetBar.ButtonX
        Me.ResultPage = New DevComponents.DotNetBar.WizardPage
        Me.PrimaryButton = New DevComponents.DotNetBar.ButtonX
        Me.ListPanel = New System.Windows.Forms.Panel
        Me.FilterRadio = New System.Windows.Forms.RadioButton
        Me.SortRadio = New System.Windows.Forms.RadioButton
        Me.GroupRadio = New System.Windows.Forms.RadioButton
        Me.ExportRadio = New System.Windows.Forms.RadioButton
        Me.EnableCheckBox = New System.Windows.Forms.CheckBox
        Me.BrowseButton = New DevComponents.DotNetBar.ButtonX
        Me.CustomAngleBox = New System.Windows.Forms.TextBox
        Me.CustomAngleCheckBox = New System.Windows.Forms.CheckBox
        Me.SingleRadio = New System.Windows.Forms.RadioButton
        Me.CountLabel = New System.Windows.Forms.Label
        Me.AllRadio = New System.Windows.Forms.RadioButton
        Me.SelectedRadio = New System.Windows.Forms.RadioButton
        Me.CustomRadio = New System.Windows.Forms.RadioButton
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.ApplyCheckBox = New System.Windows.Forms.CheckBox
        Me.MoveUpButton = New DevComponents.DotNetBar.ButtonX
        Me.ContentPanel = New DevComponents.DotNetBar.PanelEx
        Me.SecondaryButton = New DevComponents.DotNetBar.ButtonX
        Me.DescriptionBox = New System.Windows.Forms.TextBox
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.TestButton = New DevComponents.DotNetBar.ButtonX
        Me.SaveButton = New DevComponents.DotNetBar.ButtonX
        Me.PathLabel = New System.Windows.Forms.Label
        Me.ApplyToAllCheckBox = New System.Windows.Forms.CheckBox
        Me.CountUpDown = New System.Windows.Forms.NumericUpDown
        Me.MoveDownButton = New DevComponents.DotNetBar.ButtonX
        Me.ApplyButton = New DevComponents.DotNetBar.ButtonX
        Me.BackButton = New DevComponents.DotNetBar.ButtonX
        Me.ResetButton = New DevComponents.DotNetBar.ButtonX
        Me.NextButton = New DevComponents.DotNetBar.ButtonX
        Me.FooterLabel = New System.Windows.Forms.Label
        Me.EditButton = New DevComponents.DotNetBar.ButtonX
        Me.DeleteButton = New DevComponents.DotNetBar.ButtonX
        Me.RemoveButton = New DevComponents.DotNetBar.ButtonX
        Me.AddButton = New DevComponents.DotNetBar.ButtonX
        Me.ObjectModeCheckBox = New System.Windows.Forms.CheckBox
        Me.ProgressBar = New DevComponents.DotNetBar.Controls.ProgressBarX
        Me.ThemeManager = New DevComponents.DotNetBar.StyleManager(Me._components)
        Me.WizardControl.SuspendLayout()
        Me.ListPage.SuspendLayout()
        Me.ResultPage.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        CType(Me.CountUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackColor = System.Drawing.SystemColors.Control
        Me.WizardControl.CancelButtonText = "取消"
        Me.WizardControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButtonTabIndex = 3
        Me.WizardControl.FooterHeight = 45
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
        Me.WizardControl.HeaderCaptionFont = New System.Drawing.Font("微软雅黑", 8.25!, System.Drawing.FontStyle.Bold)
        Me.WizardControl.HeaderDescriptionFont = New System.Drawing.Font("微软雅黑", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.WizardControl.HeaderDescriptionIndent = 16
        Me.WizardControl.HeaderHeight = 0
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
        Me.WizardControl.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "wizard1"
        Me.WizardControl.Size = New System.Drawing.Size(517, 353)
        Me.WizardControl.TabIndex = 1
        Me.WizardControl.WizardPages.AddRange(New DevComponents.DotNetBar.WizardPage() {Me.ListPage, Me.ResultPage})
        '
        'ListPage
        '
        Me.ListPage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListPage.Controls.Add(Me.HeaderLabel)
        Me.ListPage.Controls.Add(Me.DescriptionLabel)
        Me.ListPage.Controls.Add(Me.SelectButton)
        Me.ListPage.Location = New System.Drawing.Point(7, 12)
        Me.ListPage.Name = "wizardPage1"
        Me.ListPage.Size = New System.Drawing.Size(503, 284)
        '
        '
        '
        Me.ListPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ListPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ListPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ListPage.TabIndex = 7
        '
        'HeaderLabel
        '
        Me.HeaderLabel.AutoSize = True
        Me.HeaderLabel.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HeaderLabel.Location = New System.Drawing.Point(57, 10)
        Me.HeaderLabel.Name = "label1"
        Me.HeaderLabel.Size = New System.Drawing.Size(172, 20)
        Me.HeaderLabel.TabIndex = 12
        Me.HeaderLabel.Text = "自动套料完成！"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel.Location = New System.Drawing.Point(183, 186)
        Me.DescriptionLabel.Name = "labErrorMessage"
        Me.DescriptionLabel.Size = New System.Drawing.Size(0, 16)
        Me.DescriptionLabel.TabIndex = 8
        '
        'SelectButton
        '
        Me.SelectButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SelectButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.SelectButton.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectButton.Location = New System.Drawing.Point(155, 95)
        Me.SelectButton.Name = "bt_autoNest"
        Me.SelectButton.Size = New System.Drawing.Size(217, 72)
        Me.SelectButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SelectButton.TabIndex = 0
        Me.SelectButton.Text = "自动套料"
        '
        'ResultPage
        '
        Me.ResultPage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResultPage.AutoSize = True
        Me.ResultPage.Controls.Add(Me.PrimaryButton)
        Me.ResultPage.Controls.Add(Me.ListPanel)
        Me.ResultPage.Controls.Add(Me.EnableCheckBox)
        Me.ResultPage.Controls.Add(Me.BrowseButton)
        Me.ResultPage.Controls.Add(Me.CustomAngleBox)
        Me.ResultPage.Controls.Add(Me.CustomAngleCheckBox)
        Me.ResultPage.Controls.Add(Me.SingleRadio)
        Me.ResultPage.Controls.Add(Me.CountLabel)
        Me.ResultPage.Controls.Add(Me.AllRadio)
        Me.ResultPage.Controls.Add(Me.SelectedRadio)
        Me.ResultPage.Controls.Add(Me.CustomRadio)
        Me.ResultPage.Controls.Add(Me.NoteLabel)
        Me.ResultPage.Controls.Add(Me.ApplyCheckBox)
        Me.ResultPage.Controls.Add(Me.MoveUpButton)
        Me.ResultPage.Controls.Add(Me.ContentPanel)
        Me.ResultPage.Controls.Add(Me.ProgressBar)
        Me.ResultPage.Location = New System.Drawing.Point(7, 12)
        Me.ResultPage.Name = "wizardPage3"
        Me.ResultPage.Size = New System.Drawing.Size(544, 300)
        '
        '
        '
        Me.ResultPage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ResultPage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ResultPage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ResultPage.TabIndex = 8
        '
        'PrimaryButton
        '
        Me.PrimaryButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.PrimaryButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.PrimaryButton.Location = New System.Drawing.Point(420, 63)
        Me.PrimaryButton.Name = "btNextYBase2"
        Me.PrimaryButton.Size = New System.Drawing.Size(28, 21)
        Me.PrimaryButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PrimaryButton.TabIndex = 49
        Me.PrimaryButton.Text = "取消"
        '
        'ListPanel
        '
        Me.ListPanel.Controls.Add(Me.FilterRadio)
        Me.ListPanel.Controls.Add(Me.SortRadio)
        Me.ListPanel.Controls.Add(Me.GroupRadio)
        Me.ListPanel.Controls.Add(Me.ExportRadio)
        Me.ListPanel.Location = New System.Drawing.Point(210, 87)
        Me.ListPanel.Name = "panel2"
        Me.ListPanel.Size = New System.Drawing.Size(238, 41)
        Me.ListPanel.TabIndex = 50
        '
        'FilterRadio
        '
        Me.FilterRadio.Image = Global.CurveTools.Resources3.TypeList041
        Me.FilterRadio.Location = New System.Drawing.Point(155, 0)
        Me.FilterRadio.Name = "radioButton16"
        Me.FilterRadio.Size = New System.Drawing.Size(46, 41)
        Me.FilterRadio.TabIndex = 43
        Me.FilterRadio.UseVisualStyleBackColor = True
        '
        'SortRadio
        '
        Me.SortRadio.Image = Global.CurveTools.Resources3.TypeList031
        Me.SortRadio.Location = New System.Drawing.Point(106, 0)
        Me.SortRadio.Name = "radioButton14"
        Me.SortRadio.Size = New System.Drawing.Size(46, 41)
        Me.SortRadio.TabIndex = 42
        Me.SortRadio.UseVisualStyleBackColor = True
        '
        'GroupRadio
        '
        Me.GroupRadio.Image = Global.CurveTools.Resources3.TypeList021
        Me.GroupRadio.Location = New System.Drawing.Point(57, 0)
        Me.GroupRadio.Name = "radioButton13"
        Me.GroupRadio.Size = New System.Drawing.Size(46, 41)
        Me.GroupRadio.TabIndex = 41
        Me.GroupRadio.UseVisualStyleBackColor = True
        '
        'ExportRadio
        '
        Me.ExportRadio.Checked = True
        Me.ExportRadio.Image = Global.CurveTools.Resources3.TypeList011
        Me.ExportRadio.Location = New System.Drawing.Point(8, 0)
        Me.ExportRadio.Name = "radioButton15"
        Me.ExportRadio.Size = New System.Drawing.Size(46, 41)
        Me.ExportRadio.TabIndex = 40
        Me.ExportRadio.TabStop = True
        Me.ExportRadio.UseVisualStyleBackColor = True
        '
        'EnableCheckBox
        '
        Me.EnableCheckBox.AutoSize = True
        Me.EnableCheckBox.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EnableCheckBox.Location = New System.Drawing.Point(344, 35)
        Me.EnableCheckBox.Name = "checkBox13"
        Me.EnableCheckBox.Size = New System.Drawing.Size(96, 20)
        Me.EnableCheckBox.TabIndex = 49
        Me.EnableCheckBox.Text = "套最外圈等"
        Me.EnableCheckBox.UseVisualStyleBackColor = True
        '
        'BrowseButton
        '
        Me.BrowseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BrowseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BrowseButton.Location = New System.Drawing.Point(55, 95)
        Me.BrowseButton.Name = "btAbandon"
        Me.BrowseButton.Size = New System.Drawing.Size(123, 23)
        Me.BrowseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BrowseButton.TabIndex = 48
        Me.BrowseButton.Text = "任意式套法"
        '
        'CustomAngleBox
        '
        Me.CustomAngleBox.Enabled = False
        Me.CustomAngleBox.Location = New System.Drawing.Point(218, 63)
        Me.CustomAngleBox.Name = "textBox6"
        Me.CustomAngleBox.Size = New System.Drawing.Size(197, 20)
        Me.CustomAngleBox.TabIndex = 45
        '
        'CustomAngleCheckBox
        '
        Me.CustomAngleCheckBox.AutoSize = True
        Me.CustomAngleCheckBox.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomAngleCheckBox.Location = New System.Drawing.Point(55, 63)
        Me.CustomAngleCheckBox.Name = "checkBox9"
        Me.CustomAngleCheckBox.Size = New System.Drawing.Size(88, 20)
        Me.CustomAngleCheckBox.TabIndex = 44
        Me.CustomAngleCheckBox.Text = "设定边缝"
        Me.CustomAngleCheckBox.UseVisualStyleBackColor = True
        '
        'SingleRadio
        '
        Me.SingleRadio.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SingleRadio.Location = New System.Drawing.Point(409, -12)
        Me.SingleRadio.Name = "radioButton1"
        Me.SingleRadio.Size = New System.Drawing.Size(132, 24)
        Me.SingleRadio.TabIndex = 43
        Me.SingleRadio.Text = "嵌套排列方向"
        Me.SingleRadio.UseVisualStyleBackColor = True
        Me.SingleRadio.Visible = False
        '
        'CountLabel
        '
        Me.CountLabel.AutoSize = True
        Me.CountLabel.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CountLabel.Location = New System.Drawing.Point(55, 37)
        Me.CountLabel.Name = "labelX5"
        Me.CountLabel.Size = New System.Drawing.Size(66, 16)
        Me.CountLabel.TabIndex = 42
        Me.CountLabel.Text = "排列间距："
        '
        'AllRadio
        '
        Me.AllRadio.Image = Global.CurveTools.Resources3.Picture2
        Me.AllRadio.Location = New System.Drawing.Point(282, 29)
        Me.AllRadio.Name = "radioButton4"
        Me.AllRadio.Size = New System.Drawing.Size(38, 31)
        Me.AllRadio.TabIndex = 41
        Me.AllRadio.UseVisualStyleBackColor = True
        '
        'SelectedRadio
        '
        Me.SelectedRadio.Image = Global.CurveTools.Resources3.TextImage
        Me.SelectedRadio.Location = New System.Drawing.Point(206, 33)
        Me.SelectedRadio.Name = "radioButton5"
        Me.SelectedRadio.Size = New System.Drawing.Size(70, 24)
        Me.SelectedRadio.TabIndex = 40
        Me.SelectedRadio.UseVisualStyleBackColor = True
        '
        'CustomRadio
        '
        Me.CustomRadio.Checked = True
        Me.CustomRadio.Image = Global.CurveTools.Resources3.DotImage
        Me.CustomRadio.Location = New System.Drawing.Point(151, 33)
        Me.CustomRadio.Name = "radioButton6"
        Me.CustomRadio.Size = New System.Drawing.Size(38, 24)
        Me.CustomRadio.TabIndex = 39
        Me.CustomRadio.TabStop = True
        Me.CustomRadio.UseVisualStyleBackColor = True
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = True
        Me.NoteLabel.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoteLabel.Location = New System.Drawing.Point(97, 3)
        Me.NoteLabel.Name = "label7"
        Me.NoteLabel.Size = New System.Drawing.Size(135, 20)
        Me.NoteLabel.TabIndex = 38
        Me.NoteLabel.Text = "自动套料设定"
        '
        'ApplyCheckBox
        '
        Me.ApplyCheckBox.AutoSize = True
        Me.ApplyCheckBox.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyCheckBox.Location = New System.Drawing.Point(58, 127)
        Me.ApplyCheckBox.Name = "checkBox6"
        Me.ApplyCheckBox.Size = New System.Drawing.Size(136, 20)
        Me.ApplyCheckBox.TabIndex = 36
        Me.ApplyCheckBox.Text = "坐标系对齐方式"
        Me.ApplyCheckBox.UseVisualStyleBackColor = True
        '
        'MoveUpButton
        '
        Me.MoveUpButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.MoveUpButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.MoveUpButton.Image = Global.CurveTools.Resources3.refresh
        Me.MoveUpButton.Location = New System.Drawing.Point(58, 3)
        Me.MoveUpButton.Name = "btBoundaryRefreash"
        Me.MoveUpButton.Size = New System.Drawing.Size(29, 28)
        Me.MoveUpButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MoveUpButton.TabIndex = 35
        '
        'ContentPanel
        '
        Me.ContentPanel.CanvasColor = System.Drawing.Color.Transparent
        Me.ContentPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ContentPanel.Controls.Add(Me.SecondaryButton)
        Me.ContentPanel.Controls.Add(Me.DescriptionBox)
        Me.ContentPanel.Controls.Add(Me.StatusLabel)
        Me.ContentPanel.Controls.Add(Me.TestButton)
        Me.ContentPanel.Controls.Add(Me.SaveButton)
        Me.ContentPanel.Controls.Add(Me.PathLabel)
        Me.ContentPanel.Controls.Add(Me.ApplyToAllCheckBox)
        Me.ContentPanel.Controls.Add(Me.CountUpDown)
        Me.ContentPanel.Controls.Add(Me.MoveDownButton)
        Me.ContentPanel.Controls.Add(Me.ApplyButton)
        Me.ContentPanel.Controls.Add(Me.BackButton)
        Me.ContentPanel.Controls.Add(Me.ResetButton)
        Me.ContentPanel.Controls.Add(Me.NextButton)
        Me.ContentPanel.Controls.Add(Me.FooterLabel)
        Me.ContentPanel.Controls.Add(Me.EditButton)
        Me.ContentPanel.Controls.Add(Me.DeleteButton)
        Me.ContentPanel.Controls.Add(Me.RemoveButton)
        Me.ContentPanel.Controls.Add(Me.AddButton)
        Me.ContentPanel.Controls.Add(Me.ObjectModeCheckBox)
        Me.ContentPanel.Location = New System.Drawing.Point(56, 151)
        Me.ContentPanel.Name = "panelEx1"
        Me.ContentPanel.Size = New System.Drawing.Size(392, 122)
        Me.ContentPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ContentPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ContentPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ContentPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.ContentPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ContentPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ContentPanel.Style.GradientAngle = 90
        Me.ContentPanel.TabIndex = 27
        Me.ContentPanel.Visible = False
        '
        'SecondaryButton
        '
        Me.SecondaryButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SecondaryButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.SecondaryButton.Location = New System.Drawing.Point(356, 66)
        Me.SecondaryButton.Name = "btBoundurySet"
        Me.SecondaryButton.Size = New System.Drawing.Size(29, 21)
        Me.SecondaryButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SecondaryButton.TabIndex = 55
        Me.SecondaryButton.Text = "取消"
        '
        'DescriptionBox
        '
        Me.DescriptionBox.Location = New System.Drawing.Point(180, 66)
        Me.DescriptionBox.Name = "textBox1"
        Me.DescriptionBox.Size = New System.Drawing.Size(170, 20)
        Me.DescriptionBox.TabIndex = 54
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(128, 70)
        Me.StatusLabel.Name = "label2"
        Me.StatusLabel.Size = New System.Drawing.Size(34, 16)
        Me.StatusLabel.TabIndex = 53
        Me.StatusLabel.Text = "边缝"
        '
        'TestButton
        '
        Me.TestButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.TestButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.TestButton.Image = CType(resources.GetObject("btNextYBase1.Image"), System.Drawing.Image)
        Me.TestButton.Location = New System.Drawing.Point(321, 29)
        Me.TestButton.Name = "btNextYBase1"
        Me.TestButton.Size = New System.Drawing.Size(29, 28)
        Me.TestButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.TestButton.TabIndex = 50
        '
        'SaveButton
        '
        Me.SaveButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SaveButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.SaveButton.Image = CType(resources.GetObject("btOneExplodeSet.Image"), System.Drawing.Image)
        Me.SaveButton.Location = New System.Drawing.Point(356, 29)
        Me.SaveButton.Name = "btOneExplodeSet"
        Me.SaveButton.Size = New System.Drawing.Size(29, 28)
        Me.SaveButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SaveButton.TabIndex = 51
        '
        'PathLabel
        '
        Me.PathLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PathLabel.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PathLabel.Location = New System.Drawing.Point(154, 92)
        Me.PathLabel.Name = "label8"
        Me.PathLabel.Size = New System.Drawing.Size(161, 16)
        Me.PathLabel.TabIndex = 47
        Me.PathLabel.Text = "(单位 mm  两张板重叠：        "
        Me.PathLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ApplyToAllCheckBox
        '
        Me.ApplyToAllCheckBox.AutoSize = True
        Me.ApplyToAllCheckBox.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyToAllCheckBox.Location = New System.Drawing.Point(6, 92)
        Me.ApplyToAllCheckBox.Name = "bt_autoFlip"
        Me.ApplyToAllCheckBox.Size = New System.Drawing.Size(80, 20)
        Me.ApplyToAllCheckBox.TabIndex = 52
        Me.ApplyToAllCheckBox.Text = "自动反转"
        Me.ApplyToAllCheckBox.UseVisualStyleBackColor = True
        '
        'CountUpDown
        '
        Me.CountUpDown.DecimalPlaces = 2
        Me.CountUpDown.Location = New System.Drawing.Point(321, 92)
        Me.CountUpDown.Name = "numElevation"
        Me.CountUpDown.Size = New System.Drawing.Size(64, 20)
        Me.CountUpDown.TabIndex = 46
        Me.CountUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CountUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'MoveDownButton
        '
        Me.MoveDownButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.MoveDownButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.MoveDownButton.Image = Global.CurveTools.Resources3.icoFlip1
        Me.MoveDownButton.Location = New System.Drawing.Point(216, 29)
        Me.MoveDownButton.Name = "btPrevoiusPlateYBase"
        Me.MoveDownButton.Size = New System.Drawing.Size(29, 28)
        Me.MoveDownButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MoveDownButton.TabIndex = 36
        '
        'ApplyButton
        '
        Me.ApplyButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ApplyButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ApplyButton.Image = CType(resources.GetObject("btOneExplodeY7.Image"), System.Drawing.Image)
        Me.ApplyButton.Location = New System.Drawing.Point(286, 29)
        Me.ApplyButton.Name = "btOneExplodeY7"
        Me.ApplyButton.Size = New System.Drawing.Size(29, 28)
        Me.ApplyButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ApplyButton.TabIndex = 39
        '
        'BackButton
        '
        Me.BackButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BackButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.BackButton.Image = Global.CurveTools.Resources3.RemapBasePoint1
        Me.BackButton.Location = New System.Drawing.Point(146, 29)
        Me.BackButton.Name = "btOneExplodeY6"
        Me.BackButton.Size = New System.Drawing.Size(29, 28)
        Me.BackButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BackButton.TabIndex = 35
        '
        'ResetButton
        '
        Me.ResetButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ResetButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.ResetButton.Image = CType(resources.GetObject("btOneExplodeY5.Image"), System.Drawing.Image)
        Me.ResetButton.Location = New System.Drawing.Point(251, 29)
        Me.ResetButton.Name = "btOneExplodeY5"
        Me.ResetButton.Size = New System.Drawing.Size(29, 28)
        Me.ResetButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ResetButton.TabIndex = 38
        '
        'NextButton
        '
        Me.NextButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.NextButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.NextButton.Image = Global.CurveTools.Resources3.RemapSelectFace
        Me.NextButton.Location = New System.Drawing.Point(181, 29)
        Me.NextButton.Name = "btOneExplodeY2"
        Me.NextButton.Size = New System.Drawing.Size(29, 28)
        Me.NextButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.NextButton.TabIndex = 34
        '
        'FooterLabel
        '
        Me.FooterLabel.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FooterLabel.Location = New System.Drawing.Point(6, 7)
        Me.FooterLabel.Name = "btOneExplodeY1"
        Me.FooterLabel.Size = New System.Drawing.Size(134, 16)
        Me.FooterLabel.TabIndex = 33
        Me.FooterLabel.Text = "一次套料设定"
        Me.FooterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'EditButton
        '
        Me.EditButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.EditButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.EditButton.Image = Global.CurveTools.Resources3.ToolIcon02
        Me.EditButton.Location = New System.Drawing.Point(41, 29)
        Me.EditButton.Name = "label3"
        Me.EditButton.Size = New System.Drawing.Size(29, 28)
        Me.EditButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.EditButton.TabIndex = 30
        '
        'DeleteButton
        '
        Me.DeleteButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.DeleteButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.DeleteButton.Image = Global.CurveTools.Resources3.ToolIcon01
        Me.DeleteButton.Location = New System.Drawing.Point(6, 29)
        Me.DeleteButton.Name = "btOneExplodeY4"
        Me.DeleteButton.Size = New System.Drawing.Size(29, 28)
        Me.DeleteButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.DeleteButton.TabIndex = 25
        '
        'RemoveButton
        '
        Me.RemoveButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.RemoveButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.RemoveButton.Image = Global.CurveTools.Resources3.ToolIcon04
        Me.RemoveButton.Location = New System.Drawing.Point(111, 29)
        Me.RemoveButton.Name = "btOneExplodeY3"
        Me.RemoveButton.Size = New System.Drawing.Size(29, 28)
        Me.RemoveButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RemoveButton.TabIndex = 32
        '
        'AddButton
        '
        Me.AddButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.AddButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.AddButton.Image = Global.CurveTools.Resources3.ToolIcon03
        Me.AddButton.Location = New System.Drawing.Point(76, 29)
        Me.AddButton.Name = "btOneExplodeY8"
        Me.AddButton.Size = New System.Drawing.Size(29, 28)
        Me.AddButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.AddButton.TabIndex = 31
        '
        'ObjectModeCheckBox
        '
        Me.ObjectModeCheckBox.AutoSize = True
        Me.ObjectModeCheckBox.Font = New System.Drawing.Font("微软雅黑", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ObjectModeCheckBox.Location = New System.Drawing.Point(6, 66)
        Me.ObjectModeCheckBox.Name = "btOneExplodeY9"
        Me.ObjectModeCheckBox.Size = New System.Drawing.Size(105, 20)
        Me.ObjectModeCheckBox.TabIndex = 23
        Me.ObjectModeCheckBox.Text = "用Y向直长板"
        Me.ObjectModeCheckBox.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        '
        '
        '
        Me.ProgressBar.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar.Location = New System.Drawing.Point(56, 276)
        Me.ProgressBar.Name = "progressBarX1"
        Me.ProgressBar.Size = New System.Drawing.Size(392, 21)
        Me.ProgressBar.TabIndex = 7
        Me.ProgressBar.TextVisible = True
        '
        'ThemeManager
        '
        Me.ThemeManager.ManagerStyle = DevComponents.DotNetBar.eStyle.Office2010Silver
        Me.ThemeManager.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(0, Byte), Integer)))
        '
        'ListDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 353)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ListDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "一张板自动套料"
        Me.WizardControl.ResumeLayout(False)
        Me.WizardControl.PerformLayout()
        Me.ListPage.ResumeLayout(False)
        Me.ListPage.PerformLayout()
        Me.ResultPage.ResumeLayout(False)
        Me.ResultPage.PerformLayout()
        Me.ListPanel.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ContentPanel.PerformLayout()
        CType(Me.CountUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
