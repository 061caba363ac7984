Namespace RhinoNest
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Raster2VectorIXVANORDlg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Raster2VectorIXVANORDlg))
        Me.panelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.progressBarX1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.buttonPreview = New DevComponents.DotNetBar.ButtonX()
        Me.buttonOK = New DevComponents.DotNetBar.ButtonX()
        Me.buttonX6 = New DevComponents.DotNetBar.ButtonX()
        Me.buttonCancel = New DevComponents.DotNetBar.ButtonX()
        Me.groupPanelImage = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.buttonTrace = New DevComponents.DotNetBar.ButtonX()
        Me.buttonShowPicture = New DevComponents.DotNetBar.ButtonX()
        Me.buttonInvert = New DevComponents.DotNetBar.ButtonX()
        Me.buttonRotateToRight = New DevComponents.DotNetBar.ButtonX()
        Me.buttonRotateToLeft = New DevComponents.DotNetBar.ButtonX()
        Me.buttonMirrorVertical = New DevComponents.DotNetBar.ButtonX()
        Me.buttonMirrorHorizontal = New DevComponents.DotNetBar.ButtonX()
        Me.buttonOpen = New DevComponents.DotNetBar.ButtonX()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.groupPanelParameters = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.sliderSharpness = New DevComponents.DotNetBar.Controls.Slider()
        Me.sliderCleaning = New DevComponents.DotNetBar.Controls.Slider()
        Me.sliderSmothing = New DevComponents.DotNetBar.Controls.Slider()
        Me.numericTolerance = New System.Windows.Forms.NumericUpDown()
        Me.labelXTolerance = New DevComponents.DotNetBar.LabelX()
        Me.backgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.AppStyleManager = New DevComponents.DotNetBar.StyleManager(Me.components)
        Me.panelEx1.SuspendLayout()
        Me.groupPanelImage.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupPanelParameters.SuspendLayout()
        CType(Me.numericTolerance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelEx1
        '
        Me.panelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.panelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panelEx1.Controls.Add(Me.progressBarX1)
        Me.panelEx1.Controls.Add(Me.buttonPreview)
        Me.panelEx1.Controls.Add(Me.buttonOK)
        Me.panelEx1.Controls.Add(Me.buttonX6)
        Me.panelEx1.Controls.Add(Me.buttonCancel)
        Me.panelEx1.Controls.Add(Me.groupPanelImage)
        Me.panelEx1.Controls.Add(Me.groupPanelParameters)
        Me.panelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelEx1.Location = New System.Drawing.Point(0, 0)
        Me.panelEx1.Name = "panelEx1"
        Me.panelEx1.Size = New System.Drawing.Size(227, 472)
        Me.panelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.panelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panelEx1.Style.GradientAngle = 90
        Me.panelEx1.TabIndex = 1
        '
        'progressBarX1
        '
        Me.progressBarX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.progressBarX1.Location = New System.Drawing.Point(13, 402)
        Me.progressBarX1.Name = "progressBarX1"
        Me.progressBarX1.Size = New System.Drawing.Size(200, 23)
        Me.progressBarX1.TabIndex = 56
        Me.progressBarX1.TextVisible = True
        '
        'buttonPreview
        '
        Me.buttonPreview.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonPreview.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.buttonPreview.Image = CType(resources.GetObject("buttonPreview.Image"), System.Drawing.Image)
        Me.buttonPreview.Location = New System.Drawing.Point(186, 438)
        Me.buttonPreview.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.buttonPreview.Name = "buttonPreview"
        Me.buttonPreview.Size = New System.Drawing.Size(28, 28)
        Me.buttonPreview.TabIndex = 55
        '
        'buttonOK
        '
        Me.buttonOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonOK.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.buttonOK.Image = CType(resources.GetObject("buttonOK.Image"), System.Drawing.Image)
        Me.buttonOK.Location = New System.Drawing.Point(13, 438)
        Me.buttonOK.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.Size = New System.Drawing.Size(28, 28)
        Me.buttonOK.TabIndex = 52
        '
        'buttonX6
        '
        Me.buttonX6.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonX6.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.buttonX6.Image = CType(resources.GetObject("buttonX6.Image"), System.Drawing.Image)
        Me.buttonX6.Location = New System.Drawing.Point(69, 438)
        Me.buttonX6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.buttonX6.Name = "buttonX6"
        Me.buttonX6.Size = New System.Drawing.Size(28, 28)
        Me.buttonX6.TabIndex = 54
        '
        'buttonCancel
        '
        Me.buttonCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buttonCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.buttonCancel.Image = CType(resources.GetObject("buttonCancel.Image"), System.Drawing.Image)
        Me.buttonCancel.Location = New System.Drawing.Point(41, 438)
        Me.buttonCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(28, 28)
        Me.buttonCancel.TabIndex = 53
        '
        'groupPanelImage
        '
        Me.groupPanelImage.CanvasColor = System.Drawing.SystemColors.Control
        Me.groupPanelImage.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.groupPanelImage.Controls.Add(Me.buttonTrace)
        Me.groupPanelImage.Controls.Add(Me.buttonShowPicture)
        Me.groupPanelImage.Controls.Add(Me.buttonInvert)
        Me.groupPanelImage.Controls.Add(Me.buttonRotateToRight)
        Me.groupPanelImage.Controls.Add(Me.buttonRotateToLeft)
        Me.groupPanelImage.Controls.Add(Me.buttonMirrorVertical)
        Me.groupPanelImage.Controls.Add(Me.buttonMirrorHorizontal)
        Me.groupPanelImage.Controls.Add(Me.buttonOpen)
        Me.groupPanelImage.Controls.Add(Me.pictureBox1)
        Me.groupPanelImage.Location = New System.Drawing.Point(13, 13)
        Me.groupPanelImage.Name = "groupPanelImage"
        Me.groupPanelImage.Size = New System.Drawing.Size(200, 188)
        '
        '
        '
        Me.groupPanelImage.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.groupPanelImage.Style.BackColorGradientAngle = 90
        Me.groupPanelImage.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.groupPanelImage.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanelImage.Style.BorderBottomWidth = 1
        Me.groupPanelImage.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.groupPanelImage.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanelImage.Style.BorderLeftWidth = 1
        Me.groupPanelImage.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanelImage.Style.BorderRightWidth = 1
        Me.groupPanelImage.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanelImage.Style.BorderTopWidth = 1
        Me.groupPanelImage.Style.CornerDiameter = 4
        Me.groupPanelImage.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.groupPanelImage.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.groupPanelImage.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.groupPanelImage.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.groupPanelImage.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.groupPanelImage.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.groupPanelImage.TabIndex = 7
        Me.groupPanelImage.Text = "对比"
        '
        'buttonTrace
        '
        Me.buttonTrace.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonTrace.Checked = True
        Me.buttonTrace.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.buttonTrace.Image = CType(resources.GetObject("buttonTrace.Image"), System.Drawing.Image)
        Me.buttonTrace.Location = New System.Drawing.Point(165, 140)
        Me.buttonTrace.Name = "buttonTrace"
        Me.buttonTrace.Size = New System.Drawing.Size(24, 24)
        Me.buttonTrace.TabIndex = 62
        '
        'buttonShowPicture
        '
        Me.buttonShowPicture.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonShowPicture.Checked = True
        Me.buttonShowPicture.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.buttonShowPicture.Image = CType(resources.GetObject("buttonShowPicture.Image"), System.Drawing.Image)
        Me.buttonShowPicture.Location = New System.Drawing.Point(138, 140)
        Me.buttonShowPicture.Name = "buttonShowPicture"
        Me.buttonShowPicture.Size = New System.Drawing.Size(24, 24)
        Me.buttonShowPicture.TabIndex = 61
        '
        'buttonInvert
        '
        Me.buttonInvert.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonInvert.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.buttonInvert.Image = CType(resources.GetObject("buttonInvert.Image"), System.Drawing.Image)
        Me.buttonInvert.Location = New System.Drawing.Point(111, 140)
        Me.buttonInvert.Name = "buttonInvert"
        Me.buttonInvert.Size = New System.Drawing.Size(24, 24)
        Me.buttonInvert.TabIndex = 58
        '
        'buttonRotateToRight
        '
        Me.buttonRotateToRight.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonRotateToRight.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.buttonRotateToRight.Image = CType(resources.GetObject("buttonRotateToRight.Image"), System.Drawing.Image)
        Me.buttonRotateToRight.Location = New System.Drawing.Point(84, 140)
        Me.buttonRotateToRight.Name = "buttonRotateToRight"
        Me.buttonRotateToRight.Size = New System.Drawing.Size(24, 24)
        Me.buttonRotateToRight.TabIndex = 60
        '
        'buttonRotateToLeft
        '
        Me.buttonRotateToLeft.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonRotateToLeft.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.buttonRotateToLeft.Image = CType(resources.GetObject("buttonRotateToLeft.Image"), System.Drawing.Image)
        Me.buttonRotateToLeft.Location = New System.Drawing.Point(57, 140)
        Me.buttonRotateToLeft.Name = "buttonRotateToLeft"
        Me.buttonRotateToLeft.Size = New System.Drawing.Size(24, 24)
        Me.buttonRotateToLeft.TabIndex = 59
        '
        'buttonMirrorVertical
        '
        Me.buttonMirrorVertical.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonMirrorVertical.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.buttonMirrorVertical.Image = CType(resources.GetObject("buttonMirrorVertical.Image"), System.Drawing.Image)
        Me.buttonMirrorVertical.Location = New System.Drawing.Point(30, 140)
        Me.buttonMirrorVertical.Name = "buttonMirrorVertical"
        Me.buttonMirrorVertical.Size = New System.Drawing.Size(24, 24)
        Me.buttonMirrorVertical.TabIndex = 58
        '
        'buttonMirrorHorizontal
        '
        Me.buttonMirrorHorizontal.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonMirrorHorizontal.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.buttonMirrorHorizontal.Image = CType(resources.GetObject("buttonMirrorHorizontal.Image"), System.Drawing.Image)
        Me.buttonMirrorHorizontal.Location = New System.Drawing.Point(3, 140)
        Me.buttonMirrorHorizontal.Name = "buttonMirrorHorizontal"
        Me.buttonMirrorHorizontal.Size = New System.Drawing.Size(24, 24)
        Me.buttonMirrorHorizontal.TabIndex = 57
        '
        'buttonOpen
        '
        Me.buttonOpen.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.buttonOpen.ColorTable = DevComponents.DotNetBar.eButtonColor.Magenta
        Me.buttonOpen.Location = New System.Drawing.Point(4, 3)
        Me.buttonOpen.Name = "buttonOpen"
        Me.buttonOpen.Size = New System.Drawing.Size(187, 23)
        Me.buttonOpen.TabIndex = 8
        Me.buttonOpen.Text = "打开"
        '
        'pictureBox1
        '
        Me.pictureBox1.Location = New System.Drawing.Point(4, 28)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(187, 107)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pictureBox1.TabIndex = 0
        Me.pictureBox1.TabStop = False
        '
        'groupPanelParameters
        '
        Me.groupPanelParameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.groupPanelParameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.groupPanelParameters.Controls.Add(Me.sliderSharpness)
        Me.groupPanelParameters.Controls.Add(Me.sliderCleaning)
        Me.groupPanelParameters.Controls.Add(Me.sliderSmothing)
        Me.groupPanelParameters.Controls.Add(Me.numericTolerance)
        Me.groupPanelParameters.Controls.Add(Me.labelXTolerance)
        Me.groupPanelParameters.Location = New System.Drawing.Point(13, 207)
        Me.groupPanelParameters.Name = "groupPanelParameters"
        Me.groupPanelParameters.Size = New System.Drawing.Size(200, 188)
        '
        '
        '
        Me.groupPanelParameters.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.groupPanelParameters.Style.BackColorGradientAngle = 90
        Me.groupPanelParameters.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.groupPanelParameters.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanelParameters.Style.BorderBottomWidth = 1
        Me.groupPanelParameters.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.groupPanelParameters.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanelParameters.Style.BorderLeftWidth = 1
        Me.groupPanelParameters.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanelParameters.Style.BorderRightWidth = 1
        Me.groupPanelParameters.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.groupPanelParameters.Style.BorderTopWidth = 1
        Me.groupPanelParameters.Style.CornerDiameter = 4
        Me.groupPanelParameters.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.groupPanelParameters.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.groupPanelParameters.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.groupPanelParameters.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.groupPanelParameters.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.groupPanelParameters.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.groupPanelParameters.TabIndex = 6
        Me.groupPanelParameters.Text = "参数"
        '
        'sliderSharpness
        '
        Me.sliderSharpness.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sliderSharpness.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Top
        Me.sliderSharpness.Location = New System.Drawing.Point(3, 90)
        Me.sliderSharpness.Maximum = 40
        Me.sliderSharpness.Name = "sliderSharpness"
        Me.sliderSharpness.Size = New System.Drawing.Size(187, 37)
        Me.sliderSharpness.TabIndex = 56
        Me.sliderSharpness.Text = "锐度:"
        Me.sliderSharpness.Value = 1
        '
        'sliderCleaning
        '
        Me.sliderCleaning.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sliderCleaning.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Top
        Me.sliderCleaning.Location = New System.Drawing.Point(4, 47)
        Me.sliderCleaning.Maximum = 25
        Me.sliderCleaning.Name = "sliderCleaning"
        Me.sliderCleaning.Size = New System.Drawing.Size(187, 37)
        Me.sliderCleaning.TabIndex = 13
        Me.sliderCleaning.Text = "清洁度："
        Me.sliderCleaning.Value = 1
        '
        'sliderSmothing
        '
        Me.sliderSmothing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sliderSmothing.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Top
        Me.sliderSmothing.Location = New System.Drawing.Point(3, 4)
        Me.sliderSmothing.Name = "sliderSmothing"
        Me.sliderSmothing.Size = New System.Drawing.Size(187, 37)
        Me.sliderSmothing.TabIndex = 12
        Me.sliderSmothing.Text = "光滑度："
        Me.sliderSmothing.Value = 50
        '
        'numericTolerance
        '
        Me.numericTolerance.DecimalPlaces = 2
        Me.numericTolerance.Location = New System.Drawing.Point(112, 140)
        Me.numericTolerance.Name = "numericTolerance"
        Me.numericTolerance.Size = New System.Drawing.Size(78, 20)
        Me.numericTolerance.TabIndex = 8
        Me.numericTolerance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.numericTolerance.Value = New Decimal(New Integer() {25, 0, 0, 131072})
        '
        'labelXTolerance
        '
        Me.labelXTolerance.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.labelXTolerance.Location = New System.Drawing.Point(4, 137)
        Me.labelXTolerance.Name = "labelXTolerance"
        Me.labelXTolerance.Size = New System.Drawing.Size(102, 23)
        Me.labelXTolerance.TabIndex = 9
        Me.labelXTolerance.Text = "去重阈值："
        '
        'backgroundWorker1
        '
        Me.backgroundWorker1.WorkerSupportsCancellation = True
        '
        'AppStyleManager
        '
        Me.AppStyleManager.ManagerStyle = DevComponents.DotNetBar.eStyle.Office2010Silver
        Me.AppStyleManager.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(0, Byte), Integer)))
        '
        'Raster2VectorIXVANORDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(227, 472)
        Me.Controls.Add(Me.panelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Raster2VectorIXVANORDlg"
        Me.ShowIcon = False
        Me.Text = "Raster2VectorIXVANORDlg"
        Me.panelEx1.ResumeLayout(False)
        Me.groupPanelImage.ResumeLayout(False)
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupPanelParameters.ResumeLayout(False)
        CType(Me.numericTolerance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents panelEx1 As DevComponents.DotNetBar.PanelEx
    Private WithEvents progressBarX1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Private WithEvents buttonPreview As DevComponents.DotNetBar.ButtonX
    Private WithEvents buttonOK As DevComponents.DotNetBar.ButtonX
    Private WithEvents buttonX6 As DevComponents.DotNetBar.ButtonX
    Private WithEvents buttonCancel As DevComponents.DotNetBar.ButtonX
    Private WithEvents groupPanelImage As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents buttonTrace As DevComponents.DotNetBar.ButtonX
    Private WithEvents buttonShowPicture As DevComponents.DotNetBar.ButtonX
    Private WithEvents buttonInvert As DevComponents.DotNetBar.ButtonX
    Private WithEvents buttonRotateToRight As DevComponents.DotNetBar.ButtonX
    Private WithEvents buttonRotateToLeft As DevComponents.DotNetBar.ButtonX
    Private WithEvents buttonMirrorVertical As DevComponents.DotNetBar.ButtonX
    Private WithEvents buttonMirrorHorizontal As DevComponents.DotNetBar.ButtonX
    Private WithEvents buttonOpen As DevComponents.DotNetBar.ButtonX
    Private WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents groupPanelParameters As DevComponents.DotNetBar.Controls.GroupPanel
    Private WithEvents sliderSharpness As DevComponents.DotNetBar.Controls.Slider
    Private WithEvents sliderCleaning As DevComponents.DotNetBar.Controls.Slider
    Private WithEvents sliderSmothing As DevComponents.DotNetBar.Controls.Slider
    Private WithEvents numericTolerance As System.Windows.Forms.NumericUpDown
    Private WithEvents labelXTolerance As DevComponents.DotNetBar.LabelX
    Private WithEvents backgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents AppStyleManager As DevComponents.DotNetBar.StyleManager
End Class
End Namespace
