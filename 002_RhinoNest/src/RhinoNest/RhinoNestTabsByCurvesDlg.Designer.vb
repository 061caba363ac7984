Namespace RhinoNest
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RhinoNestTabsByCurvesDlg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FirstPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.FirstClearButton = New System.Windows.Forms.Button()
        Me.FirstPreview = New System.Windows.Forms.PictureBox()
        Me.PickFirstButton = New System.Windows.Forms.Button()
        Me.FirstLabel = New DevComponents.DotNetBar.LabelX()
        Me.SecondPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.SecondClearButton = New System.Windows.Forms.Button()
        Me.SecondPreview = New System.Windows.Forms.PictureBox()
        Me.PickSecondButton = New System.Windows.Forms.Button()
        Me.SecondLabel = New DevComponents.DotNetBar.LabelX()
        Me.OptionsPanel = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.SecondLayerCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LayerItem = New DevComponents.Editors.ComboItem()
        Me.FirstLayerCombo = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.TabsCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.OffsetNumeric = New System.Windows.Forms.NumericUpDown()
        Me.DeleteSourcesCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.OffsetLabel = New DevComponents.DotNetBar.LabelX()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.FirstPanel.SuspendLayout()
        CType(Me.FirstPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecondPanel.SuspendLayout()
        CType(Me.SecondPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsPanel.SuspendLayout()
        CType(Me.OffsetNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FirstPanel
        '
        Me.FirstPanel.BackColor = System.Drawing.Color.Transparent
        Me.FirstPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.FirstPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.FirstPanel.Controls.Add(Me.FirstClearButton)
        Me.FirstPanel.Controls.Add(Me.FirstPreview)
        Me.FirstPanel.Controls.Add(Me.PickFirstButton)
        Me.FirstPanel.Location = New System.Drawing.Point(6, 5)
        Me.FirstPanel.Name = "FirstPanel"
        Me.FirstPanel.Size = New System.Drawing.Size(157, 152)
        '
        '
        '
        Me.FirstPanel.Style.BackColor = System.Drawing.Color.Transparent
        Me.FirstPanel.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.FirstPanel.Style.BackColorGradientAngle = 90
        Me.FirstPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FirstPanel.Style.BorderBottomWidth = 1
        Me.FirstPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.FirstPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FirstPanel.Style.BorderLeftWidth = 1
        Me.FirstPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FirstPanel.Style.BorderRightWidth = 1
        Me.FirstPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.FirstPanel.Style.BorderTopWidth = 1
        Me.FirstPanel.Style.CornerDiameter = 4
        Me.FirstPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.FirstPanel.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.FirstPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.FirstPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.FirstPanel.TabIndex = 24
        Me.FirstPanel.Text = "Tab"
        '
        'FirstClearButton
        '
        Me.FirstClearButton.Image = Global.CurveTools.Resources3.BIN_transparent
        Me.FirstClearButton.Location = New System.Drawing.Point(117, 102)
        Me.FirstClearButton.Name = "FirstClearButton"
        Me.FirstClearButton.Size = New System.Drawing.Size(25, 25)
        Me.FirstClearButton.TabIndex = 23
        Me.FirstClearButton.UseVisualStyleBackColor = True
        '
        'FirstPreview
        '
        Me.FirstPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FirstPreview.Image = Global.CurveTools.Resources3.FONS_QUADRETS
        Me.FirstPreview.Location = New System.Drawing.Point(9, 5)
        Me.FirstPreview.Name = "FirstPreview"
        Me.FirstPreview.Size = New System.Drawing.Size(133, 91)
        Me.FirstPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.FirstPreview.TabIndex = 0
        Me.FirstPreview.TabStop = False
        '
        'PickFirstButton
        '
        Me.PickFirstButton.Location = New System.Drawing.Point(9, 102)
        Me.PickFirstButton.Name = "PickFirstButton"
        Me.PickFirstButton.Size = New System.Drawing.Size(105, 25)
        Me.PickFirstButton.TabIndex = 1
        Me.PickFirstButton.Text = "Definir Tall"
        Me.PickFirstButton.UseVisualStyleBackColor = True
        '
        'FirstLabel
        '
        Me.FirstLabel.BackColor = System.Drawing.Color.Transparent
        Me.FirstLabel.Location = New System.Drawing.Point(9, 84)
        Me.FirstLabel.Name = "FirstLabel"
        Me.FirstLabel.Size = New System.Drawing.Size(212, 19)
        Me.FirstLabel.TabIndex = 73
        Me.FirstLabel.Text = "Definir els trets de tall."
        '
        'SecondPanel
        '
        Me.SecondPanel.BackColor = System.Drawing.Color.Transparent
        Me.SecondPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.SecondPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SecondPanel.Controls.Add(Me.SecondClearButton)
        Me.SecondPanel.Controls.Add(Me.SecondPreview)
        Me.SecondPanel.Controls.Add(Me.PickSecondButton)
        Me.SecondPanel.Location = New System.Drawing.Point(173, 5)
        Me.SecondPanel.Name = "SecondPanel"
        Me.SecondPanel.Size = New System.Drawing.Size(157, 152)
        '
        '
        '
        Me.SecondPanel.Style.BackColor = System.Drawing.Color.Transparent
        Me.SecondPanel.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.SecondPanel.Style.BackColorGradientAngle = 90
        Me.SecondPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SecondPanel.Style.BorderBottomWidth = 1
        Me.SecondPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.SecondPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SecondPanel.Style.BorderLeftWidth = 1
        Me.SecondPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SecondPanel.Style.BorderRightWidth = 1
        Me.SecondPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.SecondPanel.Style.BorderTopWidth = 1
        Me.SecondPanel.Style.CornerDiameter = 4
        Me.SecondPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.SecondPanel.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.SecondPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.SecondPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.SecondPanel.TabIndex = 25
        Me.SecondPanel.Text = "Seleccionar tots els trets"
        '
        'SecondClearButton
        '
        Me.SecondClearButton.Image = Global.CurveTools.Resources3.BIN_transparent
        Me.SecondClearButton.Location = New System.Drawing.Point(117, 102)
        Me.SecondClearButton.Name = "SecondClearButton"
        Me.SecondClearButton.Size = New System.Drawing.Size(25, 25)
        Me.SecondClearButton.TabIndex = 24
        Me.SecondClearButton.UseVisualStyleBackColor = True
        '
        'SecondPreview
        '
        Me.SecondPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SecondPreview.Image = Global.CurveTools.Resources3.FONS_QUADRETS
        Me.SecondPreview.Location = New System.Drawing.Point(9, 5)
        Me.SecondPreview.Name = "SecondPreview"
        Me.SecondPreview.Size = New System.Drawing.Size(133, 91)
        Me.SecondPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SecondPreview.TabIndex = 0
        Me.SecondPreview.TabStop = False
        '
        'PickSecondButton
        '
        Me.PickSecondButton.Location = New System.Drawing.Point(9, 102)
        Me.PickSecondButton.Name = "PickSecondButton"
        Me.PickSecondButton.Size = New System.Drawing.Size(102, 25)
        Me.PickSecondButton.TabIndex = 1
        Me.PickSecondButton.Text = "Definir Tall"
        Me.PickSecondButton.UseVisualStyleBackColor = True
        '
        'SecondLabel
        '
        Me.SecondLabel.BackColor = System.Drawing.Color.Transparent
        Me.SecondLabel.Location = New System.Drawing.Point(9, 131)
        Me.SecondLabel.Name = "SecondLabel"
        Me.SecondLabel.Size = New System.Drawing.Size(212, 19)
        Me.SecondLabel.TabIndex = 73
        Me.SecondLabel.Text = "Definir el que cal retallar."
        '
        'OptionsPanel
        '
        Me.OptionsPanel.BackColor = System.Drawing.Color.Transparent
        Me.OptionsPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.OptionsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.OptionsPanel.Controls.Add(Me.SecondLayerCombo)
        Me.OptionsPanel.Controls.Add(Me.FirstLayerCombo)
        Me.OptionsPanel.Controls.Add(Me.SecondLabel)
        Me.OptionsPanel.Controls.Add(Me.FirstLabel)
        Me.OptionsPanel.Controls.Add(Me.TabsCheckBox)
        Me.OptionsPanel.Controls.Add(Me.OffsetNumeric)
        Me.OptionsPanel.Controls.Add(Me.DeleteSourcesCheckBox)
        Me.OptionsPanel.Controls.Add(Me.OffsetLabel)
        Me.OptionsPanel.Location = New System.Drawing.Point(336, 5)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Size = New System.Drawing.Size(237, 200)
        '
        '
        '
        Me.OptionsPanel.Style.BackColor = System.Drawing.Color.Transparent
        Me.OptionsPanel.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.OptionsPanel.Style.BackColorGradientAngle = 90
        Me.OptionsPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.OptionsPanel.Style.BorderBottomWidth = 1
        Me.OptionsPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.OptionsPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.OptionsPanel.Style.BorderLeftWidth = 1
        Me.OptionsPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.OptionsPanel.Style.BorderRightWidth = 1
        Me.OptionsPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.OptionsPanel.Style.BorderTopWidth = 1
        Me.OptionsPanel.Style.CornerDiameter = 4
        Me.OptionsPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.OptionsPanel.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.OptionsPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.OptionsPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.OptionsPanel.TabIndex = 26
        Me.OptionsPanel.Text = "Opcions"
        '
        'SecondLayerCombo
        '
        Me.SecondLayerCombo.DisplayMember = "Text"
        Me.SecondLayerCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.SecondLayerCombo.FormattingEnabled = True
        Me.SecondLayerCombo.Items.AddRange(New Object() {Me.LayerItem})
        Me.SecondLayerCombo.Location = New System.Drawing.Point(9, 153)
        Me.SecondLayerCombo.Name = "SecondLayerCombo"
        Me.SecondLayerCombo.Size = New System.Drawing.Size(139, 21)
        Me.SecondLayerCombo.TabIndex = 79
        '
        'LayerItem
        '
        Me.LayerItem.ImageIndex = 0
        Me.LayerItem.Text = "Pendent"
        '
        'FirstLayerCombo
        '
        Me.FirstLayerCombo.DisplayMember = "Text"
        Me.FirstLayerCombo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.FirstLayerCombo.FormattingEnabled = True
        Me.FirstLayerCombo.Location = New System.Drawing.Point(9, 106)
        Me.FirstLayerCombo.Name = "FirstLayerCombo"
        Me.FirstLayerCombo.Size = New System.Drawing.Size(139, 21)
        Me.FirstLayerCombo.TabIndex = 78
        '
        'TabsCheckBox
        '
        Me.TabsCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.TabsCheckBox.Checked = True
        Me.TabsCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TabsCheckBox.CheckValue = "Y"
        Me.TabsCheckBox.Location = New System.Drawing.Point(9, 58)
        Me.TabsCheckBox.Name = "TabsCheckBox"
        Me.TabsCheckBox.Size = New System.Drawing.Size(222, 23)
        Me.TabsCheckBox.TabIndex = 77
        Me.TabsCheckBox.Text = "Definir color tots els trets:"
        '
        'OffsetNumeric
        '
        Me.OffsetNumeric.DecimalPlaces = 2
        Me.OffsetNumeric.Location = New System.Drawing.Point(147, 13)
        Me.OffsetNumeric.Name = "OffsetNumeric"
        Me.OffsetNumeric.Size = New System.Drawing.Size(74, 20)
        Me.OffsetNumeric.TabIndex = 76
        Me.OffsetNumeric.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.OffsetNumeric.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'DeleteSourcesCheckBox
        '
        Me.DeleteSourcesCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DeleteSourcesCheckBox.Checked = True
        Me.DeleteSourcesCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DeleteSourcesCheckBox.CheckValue = "Y"
        Me.DeleteSourcesCheckBox.Location = New System.Drawing.Point(9, 35)
        Me.DeleteSourcesCheckBox.Name = "DeleteSourcesCheckBox"
        Me.DeleteSourcesCheckBox.Size = New System.Drawing.Size(212, 23)
        Me.DeleteSourcesCheckBox.TabIndex = 75
        Me.DeleteSourcesCheckBox.Text = "Eliminar el contorn retallat."
        '
        'OffsetLabel
        '
        Me.OffsetLabel.BackColor = System.Drawing.Color.Transparent
        Me.OffsetLabel.Location = New System.Drawing.Point(9, 14)
        Me.OffsetLabel.Name = "OffsetLabel"
        Me.OffsetLabel.Size = New System.Drawing.Size(132, 19)
        Me.OffsetLabel.TabIndex = 74
        Me.OffsetLabel.Text = "Diámetre del llapis:"
        '
        'PreviewButton
        '
        Me.PreviewButton.Location = New System.Drawing.Point(87, 167)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(79, 38)
        Me.PreviewButton.TabIndex = 70
        Me.PreviewButton.Tag = "Carregar"
        Me.PreviewButton.Text = "Carregar"
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'HelpButton
        '
        Me.HelpButton.Location = New System.Drawing.Point(252, 167)
        Me.HelpButton.Name = "HelpButton"
        Me.HelpButton.Size = New System.Drawing.Size(76, 38)
        Me.HelpButton.TabIndex = 69
        Me.HelpButton.Text = "Help"
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(171, 167)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(76, 38)
        Me.CancelButton.TabIndex = 68
        Me.CancelButton.Text = "Cancel·lar"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(6, 167)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(76, 38)
        Me.OkButton.TabIndex = 67
        Me.OkButton.Text = "Retallar"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'RhinoNestTabsByCurvesDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 212)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.OptionsPanel)
        Me.Controls.Add(Me.SecondPanel)
        Me.Controls.Add(Me.FirstPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "RhinoNestTabsByCurvesDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Retallar el contorn d'enganxos segons línies  "
        Me.FirstPanel.ResumeLayout(False)
        CType(Me.FirstPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecondPanel.ResumeLayout(False)
        CType(Me.SecondPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsPanel.ResumeLayout(False)
        CType(Me.OffsetNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FirstPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents FirstPreview As System.Windows.Forms.PictureBox
    Friend WithEvents PickFirstButton As System.Windows.Forms.Button
    Friend WithEvents FirstLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SecondPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents SecondLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SecondPreview As System.Windows.Forms.PictureBox
    Friend WithEvents PickSecondButton As System.Windows.Forms.Button
    Friend WithEvents OptionsPanel As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents TabsCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents OffsetNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents DeleteSourcesCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents OffsetLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents FirstLayerCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents SecondLayerCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LayerItem As DevComponents.Editors.ComboItem
    Friend WithEvents FirstClearButton As System.Windows.Forms.Button
    Friend WithEvents SecondClearButton As System.Windows.Forms.Button
End Class
End Namespace
