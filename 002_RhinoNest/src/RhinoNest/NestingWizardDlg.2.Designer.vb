Namespace RhinoNest
Partial Class NestingWizardDlg
    Inherits System.Windows.Forms.Form

    Friend WithEvents WizardControl As DevComponents.DotNetBar.Wizard
    Friend WithEvents SettingsPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents BrowsePage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents OptionsPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents FinishPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents BrowseButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents StatusLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents PickButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents OrientationCombo As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents AllowRotationCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FlipAllowedCheck As System.Windows.Forms.CheckBox
    Friend WithEvents MarginNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents MarginLabel As System.Windows.Forms.Label
    Friend WithEvents MarginInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents IterationsNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents SpacingLabel As System.Windows.Forms.Label
    Friend WithEvents IterationsLabel As System.Windows.Forms.Label
    Friend WithEvents NestingProgressBar As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents StartButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ProgressPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ProgressLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SheetPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents RotateCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents FlipCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ImportPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents UsageLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents UtilizationLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents WasteLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents CountLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents HeightInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents SheetWidthLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SheetHeightNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents SheetHeightLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents OutputTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PartsListView As System.Windows.Forms.ListView
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents QuantityColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents SizeColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ResultsListView As System.Windows.Forms.ListView
    Friend WithEvents WidthColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents HeightColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents GapNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents GapLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents PreviousButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents NextButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ExportButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ClearButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SaveButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OptimizeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents PreviewLabel As System.Windows.Forms.Label
    Friend WithEvents MinCornerLabel As System.Windows.Forms.Label
    Friend WithEvents MaxCornerLabel As System.Windows.Forms.Label
    Friend WithEvents OpenButton As DevComponents.DotNetBar.ButtonX

End Class
End Namespace
