Namespace RhinoNest
Partial Class LicenseInfoControl
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ButtonLicenseManager = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonRelease = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelLicenseType = New DevComponents.DotNetBar.LabelX()
        Me.LabelFive = New DevComponents.DotNetBar.LabelX()
        Me.LabelLicensing = New DevComponents.DotNetBar.LabelX()
        Me.LabelThree = New DevComponents.DotNetBar.LabelX()
        Me.LabelCountry = New DevComponents.DotNetBar.LabelX()
        Me.LabelFour = New DevComponents.DotNetBar.LabelX()
        Me.LabelPhone = New DevComponents.DotNetBar.LabelX()
        Me.LabelTwo = New DevComponents.DotNetBar.LabelX()
        Me.LabelEmail = New DevComponents.DotNetBar.LabelX()
        Me.LabelCompany = New DevComponents.DotNetBar.LabelX()
        Me.LabelName = New DevComponents.DotNetBar.LabelX()
        Me.LabelSixteen = New DevComponents.DotNetBar.LabelX()
        Me.LabelFifteen = New DevComponents.DotNetBar.LabelX()
        Me.LabelFourteen = New DevComponents.DotNetBar.LabelX()
        Me.GroupPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonLicenseManager
        '
        Me.ButtonLicenseManager.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonLicenseManager.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonLicenseManager.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonLicenseManager.Location = New System.Drawing.Point(451, 260)
        Me.ButtonLicenseManager.Name = "ButtonCluster"
        Me.ButtonLicenseManager.Size = New System.Drawing.Size(151, 30)
        Me.ButtonLicenseManager.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.ButtonLicenseManager.TabIndex = 42
        Me.ButtonLicenseManager.Text = "组织机构"
        '
        'ButtonRelease
        '
        Me.ButtonRelease.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonRelease.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRelease.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonRelease.Location = New System.Drawing.Point(301, 260)
        Me.ButtonRelease.Name = "ButtonContact"
        Me.ButtonRelease.Size = New System.Drawing.Size(144, 30)
        Me.ButtonRelease.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.ButtonRelease.TabIndex = 41
        Me.ButtonRelease.Text = "联系我们"
        '
        'GroupPanel2
        '
        Me.GroupPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.GroupPanel2.Controls.Add(Me.LabelLicenseType)
        Me.GroupPanel2.Controls.Add(Me.LabelFive)
        Me.GroupPanel2.Controls.Add(Me.LabelLicensing)
        Me.GroupPanel2.Controls.Add(Me.LabelThree)
        Me.GroupPanel2.Controls.Add(Me.LabelCountry)
        Me.GroupPanel2.Controls.Add(Me.LabelFour)
        Me.GroupPanel2.Controls.Add(Me.LabelPhone)
        Me.GroupPanel2.Controls.Add(Me.LabelTwo)
        Me.GroupPanel2.Controls.Add(Me.LabelEmail)
        Me.GroupPanel2.Controls.Add(Me.LabelCompany)
        Me.GroupPanel2.Controls.Add(Me.LabelName)
        Me.GroupPanel2.Controls.Add(Me.LabelSixteen)
        Me.GroupPanel2.Controls.Add(Me.LabelFifteen)
        Me.GroupPanel2.Controls.Add(Me.LabelFourteen)
        Me.GroupPanel2.Location = New System.Drawing.Point(3, 3)
        Me.GroupPanel2.Name = "GroupPanel1"
        Me.GroupPanel2.Size = New System.Drawing.Size(600, 251)
        '
        '
        '
        Me.GroupPanel2.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2.TabIndex = 40
        Me.GroupPanel2.Text = "注册信息"
        '
        'LabelLicenseType
        '
        Me.LabelLicenseType.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelLicenseType.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelLicenseType.Font = New System.Drawing.Font("微软雅黑", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicenseType.Location = New System.Drawing.Point(135, 113)
        Me.LabelLicenseType.Name = "LabelX9"
        Me.LabelLicenseType.Size = New System.Drawing.Size(487, 16)
        Me.LabelLicenseType.TabIndex = 40
        Me.LabelLicenseType.Text = "LabelX9"
        Me.LabelLicenseType.WordWrap = True
        '
        'LabelFive
        '
        Me.LabelFive.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelFive.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelFive.Location = New System.Drawing.Point(12, 113)
        Me.LabelFive.Name = "LabelX7"
        Me.LabelFive.Size = New System.Drawing.Size(92, 16)
        Me.LabelFive.TabIndex = 39
        Me.LabelFive.Text = "版本联系人："
        Me.LabelFive.WordWrap = True
        '
        'LabelLicensing
        '
        Me.LabelLicensing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelLicensing.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelLicensing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelLicensing.Font = New System.Drawing.Font("微软雅黑", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelLicensing.Location = New System.Drawing.Point(135, 138)
        Me.LabelLicensing.Name = "LabelX6"
        Me.LabelLicensing.Size = New System.Drawing.Size(450, 75)
        Me.LabelLicensing.TabIndex = 38
        Me.LabelLicensing.Text = "LabelX9"
        Me.LabelLicensing.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelLicensing.WordWrap = True
        '
        'LabelThree
        '
        Me.LabelThree.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelThree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelThree.Location = New System.Drawing.Point(12, 138)
        Me.LabelThree.Name = "LabelX5"
        Me.LabelThree.Size = New System.Drawing.Size(92, 16)
        Me.LabelThree.TabIndex = 37
        Me.LabelThree.Text = "版本说明："
        Me.LabelThree.WordWrap = True
        '
        'LabelCountry
        '
        Me.LabelCountry.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelCountry.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelCountry.Font = New System.Drawing.Font("微软雅黑", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCountry.Location = New System.Drawing.Point(135, 91)
        Me.LabelCountry.Name = "LabelX4"
        Me.LabelCountry.Size = New System.Drawing.Size(487, 16)
        Me.LabelCountry.TabIndex = 36
        Me.LabelCountry.Text = "LabelX9"
        Me.LabelCountry.WordWrap = True
        '
        'LabelFour
        '
        Me.LabelFour.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelFour.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelFour.Location = New System.Drawing.Point(12, 91)
        Me.LabelFour.Name = "LabelX3"
        Me.LabelFour.Size = New System.Drawing.Size(92, 16)
        Me.LabelFour.TabIndex = 35
        Me.LabelFour.Text = "版本有效期："
        Me.LabelFour.WordWrap = True
        '
        'LabelPhone
        '
        Me.LabelPhone.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelPhone.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelPhone.Font = New System.Drawing.Font("微软雅黑", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPhone.Location = New System.Drawing.Point(135, 69)
        Me.LabelPhone.Name = "LabelX1"
        Me.LabelPhone.Size = New System.Drawing.Size(487, 16)
        Me.LabelPhone.TabIndex = 34
        Me.LabelPhone.Text = "LabelX9"
        Me.LabelPhone.WordWrap = True
        '
        'LabelTwo
        '
        Me.LabelTwo.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelTwo.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelTwo.Location = New System.Drawing.Point(12, 69)
        Me.LabelTwo.Name = "LabelX2"
        Me.LabelTwo.Size = New System.Drawing.Size(92, 16)
        Me.LabelTwo.TabIndex = 33
        Me.LabelTwo.Text = "软件版本号："
        Me.LabelTwo.WordWrap = True
        '
        'LabelEmail
        '
        Me.LabelEmail.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelEmail.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelEmail.Font = New System.Drawing.Font("微软雅黑", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEmail.Location = New System.Drawing.Point(135, 47)
        Me.LabelEmail.Name = "LabelX8"
        Me.LabelEmail.Size = New System.Drawing.Size(487, 16)
        Me.LabelEmail.TabIndex = 32
        Me.LabelEmail.Text = "LabelX9"
        Me.LabelEmail.WordWrap = True
        '
        'LabelCompany
        '
        Me.LabelCompany.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelCompany.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelCompany.Font = New System.Drawing.Font("微软雅黑", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCompany.Location = New System.Drawing.Point(135, 25)
        Me.LabelCompany.Name = "LabelX10"
        Me.LabelCompany.Size = New System.Drawing.Size(487, 16)
        Me.LabelCompany.TabIndex = 31
        Me.LabelCompany.Text = "LabelX9"
        Me.LabelCompany.WordWrap = True
        '
        'LabelName
        '
        Me.LabelName.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelName.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelName.Font = New System.Drawing.Font("微软雅黑", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelName.Location = New System.Drawing.Point(135, 3)
        Me.LabelName.Name = "LabelX16"
        Me.LabelName.Size = New System.Drawing.Size(487, 16)
        Me.LabelName.TabIndex = 30
        Me.LabelName.Text = "LabelX9"
        Me.LabelName.WordWrap = True
        '
        'LabelSixteen
        '
        Me.LabelSixteen.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelSixteen.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelSixteen.Location = New System.Drawing.Point(12, 47)
        Me.LabelSixteen.Name = "LabelX17"
        Me.LabelSixteen.Size = New System.Drawing.Size(92, 16)
        Me.LabelSixteen.TabIndex = 28
        Me.LabelSixteen.Text = "软件名称："
        Me.LabelSixteen.WordWrap = True
        '
        'LabelFifteen
        '
        Me.LabelFifteen.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelFifteen.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelFifteen.Location = New System.Drawing.Point(12, 25)
        Me.LabelFifteen.Name = "LabelX18"
        Me.LabelFifteen.Size = New System.Drawing.Size(114, 16)
        Me.LabelFifteen.TabIndex = 27
        Me.LabelFifteen.Text = "客户/单位简称："
        Me.LabelFifteen.WordWrap = True
        '
        'LabelFourteen
        '
        Me.LabelFourteen.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.LabelFourteen.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelFourteen.Location = New System.Drawing.Point(12, 3)
        Me.LabelFourteen.Name = "LabelX19"
        Me.LabelFourteen.Size = New System.Drawing.Size(92, 16)
        Me.LabelFourteen.TabIndex = 26
        Me.LabelFourteen.Text = "客户/单位："
        Me.LabelFourteen.WordWrap = True
        '
        'LicenseInfoControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonLicenseManager)
        Me.Controls.Add(Me.ButtonRelease)
        Me.Controls.Add(Me.GroupPanel2)
        Me.Name = "LicenseInfoControl"
        Me.Size = New System.Drawing.Size(606, 462)
        Me.GroupPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
