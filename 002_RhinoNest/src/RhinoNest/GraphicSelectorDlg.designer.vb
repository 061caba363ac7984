Namespace RhinoNest
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GraphicSelectorDlg
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PartListView = New DevComponents.DotNetBar.Controls.ListViewEx()
        Me.PartImages = New System.Windows.Forms.ImageList(Me.components)
        Me.CountUpDown = New System.Windows.Forms.NumericUpDown()
        Me.InvertButton = New DevComponents.DotNetBar.ButtonX()
        Me.SelectNoneButton = New DevComponents.DotNetBar.ButtonX()
        Me.SelectAllButton = New DevComponents.DotNetBar.ButtonX()
        Me.ConfirmButton = New DevComponents.DotNetBar.ButtonX()
        Me.OkButton = New DevComponents.DotNetBar.ButtonX()
        Me.CancelButton = New DevComponents.DotNetBar.ButtonX()
        Me.HelpButton = New DevComponents.DotNetBar.ButtonX()
        Me.SelectionPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.CriterionCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.CriterionLabel = New DevComponents.DotNetBar.LabelX()
        Me.OrientationCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.OrientationLabel = New DevComponents.DotNetBar.LabelX()
        Me.SpacingLabel = New DevComponents.DotNetBar.LabelX()
        Me.SpacingUpDown = New System.Windows.Forms.NumericUpDown()
        Me.CountLabel = New DevComponents.DotNetBar.LabelX()
        Me.LayerCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        CType(Me.CountUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectionPanel.SuspendLayout()
        CType(Me.SpacingUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PartListView
        '
        '
        '
        '
        Me.PartListView.Border.Class = "ListViewBorder"
        Me.PartListView.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PartListView.LabelEdit = True
        Me.PartListView.LargeImageList = Me.PartImages
        Me.PartListView.Location = New System.Drawing.Point(12, 7)
        Me.PartListView.Name = "PartListView"
        Me.PartListView.Size = New System.Drawing.Size(779, 384)
        Me.PartListView.TabIndex = 0
        Me.PartListView.UseCompatibleStateImageBehavior = False
        '
        'PartImages
        '
        Me.PartImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.PartImages.ImageSize = New System.Drawing.Size(120, 80)
        Me.PartImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'CountUpDown
        '
        Me.CountUpDown.Location = New System.Drawing.Point(122, 13)
        Me.CountUpDown.Maximum = New Decimal(New Integer() {9000, 0, 0, 0})
        Me.CountUpDown.Name = "CountUpDown"
        Me.CountUpDown.Size = New System.Drawing.Size(88, 20)
        Me.CountUpDown.TabIndex = 8
        Me.CountUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.CountUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'InvertButton
        '
        Me.InvertButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.InvertButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.InvertButton.Image = Global.CurveTools.Resources3.invert1
        Me.InvertButton.Location = New System.Drawing.Point(870, 361)
        Me.InvertButton.Name = "InvertButton"
        Me.InvertButton.Size = New System.Drawing.Size(30, 30)
        Me.InvertButton.TabIndex = 7
        '
        'SelectNoneButton
        '
        Me.SelectNoneButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SelectNoneButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.SelectNoneButton.Image = Global.CurveTools.Resources3.none1
        Me.SelectNoneButton.Location = New System.Drawing.Point(834, 361)
        Me.SelectNoneButton.Name = "SelectNoneButton"
        Me.SelectNoneButton.Size = New System.Drawing.Size(30, 30)
        Me.SelectNoneButton.TabIndex = 6
        '
        'SelectAllButton
        '
        Me.SelectAllButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SelectAllButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.SelectAllButton.Image = Global.CurveTools.Resources3.SelectAllImage2
        Me.SelectAllButton.Location = New System.Drawing.Point(798, 361)
        Me.SelectAllButton.Name = "SelectAllButton"
        Me.SelectAllButton.Size = New System.Drawing.Size(30, 30)
        Me.SelectAllButton.TabIndex = 5
        '
        'ConfirmButton
        '
        Me.ConfirmButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ConfirmButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ConfirmButton.Location = New System.Drawing.Point(906, 361)
        Me.ConfirmButton.Name = "ConfirmButton"
        Me.ConfirmButton.Size = New System.Drawing.Size(110, 30)
        Me.ConfirmButton.TabIndex = 9
        Me.ConfirmButton.Text = "Approach"
        '
        'OkButton
        '
        Me.OkButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OkButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.OkButton.Location = New System.Drawing.Point(461, 397)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(106, 26)
        Me.OkButton.TabIndex = 10
        Me.OkButton.Text = "OK"
        '
        'CancelButton
        '
        Me.CancelButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CancelButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.CancelButton.Location = New System.Drawing.Point(573, 397)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(106, 26)
        Me.CancelButton.TabIndex = 11
        Me.CancelButton.Text = "Apply"
        '
        'HelpButton
        '
        Me.HelpButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.HelpButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.HelpButton.Location = New System.Drawing.Point(685, 397)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(106, 26)
        Me.HelpButton.TabIndex = 12
        Me.HelpButton.Text = "Cancel"
        '
        'SelectionPanel
        '
        Me.SelectionPanel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.SelectionPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.SelectionPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SelectionPanel.Controls.Add(Me.CriterionCombo)
        Me.SelectionPanel.Controls.Add(Me.CriterionLabel)
        Me.SelectionPanel.Controls.Add(Me.OrientationCombo)
        Me.SelectionPanel.Controls.Add(Me.OrientationLabel)
        Me.SelectionPanel.Controls.Add(Me.SpacingLabel)
        Me.SelectionPanel.Controls.Add(Me.SpacingUpDown)
        Me.SelectionPanel.Controls.Add(Me.CountLabel)
        Me.SelectionPanel.Controls.Add(Me.CountUpDown)
        Me.SelectionPanel.Location = New System.Drawing.Point(797, 3)
        Me.SelectionPanel.Name = "SelectionPanel"
        Me.SelectionPanel.Size = New System.Drawing.Size(219, 196)
        '
        '
        '
        Me.SelectionPanel.Style.BackColor = System.Drawing.Color.Transparent
        Me.SelectionPanel.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.SelectionPanel.Style.BackColorGradientAngle = 90
        Me.SelectionPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SelectionPanel.Style.BorderBottomWidth = 1
        Me.SelectionPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.SelectionPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SelectionPanel.Style.BorderLeftWidth = 1
        Me.SelectionPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SelectionPanel.Style.BorderRightWidth = 1
        Me.SelectionPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SelectionPanel.Style.BorderTopWidth = 1
        Me.SelectionPanel.Style.CornerDiameter = 4
        Me.SelectionPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.SelectionPanel.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.SelectionPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.SelectionPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.SelectionPanel.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectionPanel.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectionPanel.TabIndex = 13
        Me.SelectionPanel.Text = " Graphs "
        '
        'CriterionCombo
        '
        Me.CriterionCombo.DisplayMember = "Text"
        Me.CriterionCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CriterionCombo.FormattingEnabled = True
        Me.CriterionCombo.Location = New System.Drawing.Point(18, 148)
        Me.CriterionCombo.Name = "CriterionCombo"
        Me.CriterionCombo.Size = New System.Drawing.Size(190, 21)
        Me.CriterionCombo.TabIndex = 21
        Me.CriterionCombo.WatermarkText = "Select Object Criterion"
        '
        'CriterionLabel
        '
        Me.CriterionLabel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CriterionLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CriterionLabel.Location = New System.Drawing.Point(3, 121)
        Me.CriterionLabel.Name = "CriterionLabel"
        Me.CriterionLabel.Size = New System.Drawing.Size(86, 21)
        Me.CriterionLabel.TabIndex = 20
        Me.CriterionLabel.Text = "Select Criterion"
        '
        'OrientationCombo
        '
        Me.OrientationCombo.DisplayMember = "Text"
        Me.OrientationCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.OrientationCombo.FormattingEnabled = True
        Me.OrientationCombo.Location = New System.Drawing.Point(18, 94)
        Me.OrientationCombo.Name = "OrientationCombo"
        Me.OrientationCombo.Size = New System.Drawing.Size(190, 21)
        Me.OrientationCombo.TabIndex = 19
        Me.OrientationCombo.WatermarkText = "Select Object Criterion"
        '
        'OrientationLabel
        '
        Me.OrientationLabel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.OrientationLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.OrientationLabel.Location = New System.Drawing.Point(3, 66)
        Me.OrientationLabel.Name = "OrientationLabel"
        Me.OrientationLabel.Size = New System.Drawing.Size(75, 21)
        Me.OrientationLabel.TabIndex = 12
        Me.OrientationLabel.Text = "Orientation"
        '
        'SpacingLabel
        '
        Me.SpacingLabel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.SpacingLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SpacingLabel.Location = New System.Drawing.Point(3, 39)
        Me.SpacingLabel.Name = "SpacingLabel"
        Me.SpacingLabel.Size = New System.Drawing.Size(75, 21)
        Me.SpacingLabel.TabIndex = 10
        Me.SpacingLabel.Text = "Distance"
        '
        'SpacingUpDown
        '
        Me.SpacingUpDown.Location = New System.Drawing.Point(122, 39)
        Me.SpacingUpDown.Name = "SpacingUpDown"
        Me.SpacingUpDown.Size = New System.Drawing.Size(88, 20)
        Me.SpacingUpDown.TabIndex = 11
        Me.SpacingUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SpacingUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CountLabel
        '
        Me.CountLabel.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.CountLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CountLabel.Location = New System.Drawing.Point(3, 13)
        Me.CountLabel.Name = "CountLabel"
        Me.CountLabel.Size = New System.Drawing.Size(75, 21)
        Me.CountLabel.TabIndex = 0
        Me.CountLabel.Text = "Label Start At:"
        '
        'LayerCombo
        '
        Me.LayerCombo.DisplayMember = "Text"
        Me.LayerCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LayerCombo.FormattingEnabled = True
        Me.LayerCombo.Location = New System.Drawing.Point(798, 397)
        Me.LayerCombo.Name = "LayerCombo"
        Me.LayerCombo.Size = New System.Drawing.Size(218, 21)
        Me.LayerCombo.TabIndex = 20
        '
        'GraphicSelectorDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1020, 432)
        Me.Controls.Add(Me.LayerCombo)
        Me.Controls.Add(Me.SelectionPanel)
        Me.Controls.Add(Me.InvertButton)
        Me.Controls.Add(Me.SelectNoneButton)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.SelectAllButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ConfirmButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.PartListView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "GraphicSelectorDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NC Report"
        CType(Me.CountUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectionPanel.ResumeLayout(False)
        CType(Me.SpacingUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PartListView As DevComponents.DotNetBar.Controls.ListViewEx
    Friend WithEvents PartImages As System.Windows.Forms.ImageList
    Friend WithEvents SelectNoneButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents HelpButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CancelButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CountUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents InvertButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OkButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SelectAllButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ConfirmButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SelectionPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents CountLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents OrientationLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpacingLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SpacingUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents LayerCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents CriterionCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents OrientationCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents CriterionLabel As DevComponents.DotNetBar.LabelX
End Class
End Namespace
