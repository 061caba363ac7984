#Region "Form Designer Support Routines"

Namespace RhinoNest
Partial Class ListDlg
    Inherits System.Windows.Forms.Form

    Friend WithEvents WizardControl As DevComponents.DotNetBar.Wizard
    Friend WithEvents ListPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents SelectButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ResultPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ProgressBar As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents ContentPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents BackButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents NextButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents RemoveButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents AddButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents EditButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents DeleteButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ObjectModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MoveUpButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ApplyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MoveDownButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents EnableCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BrowseButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents CountUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents CustomAngleBox As System.Windows.Forms.TextBox
    Friend WithEvents CustomAngleCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SingleRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents AllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SelectedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents CustomRadio As System.Windows.Forms.RadioButton
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents ApplyButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ResetButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TestButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SaveButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ApplyToAllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents FilterRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SortRadio As System.Windows.Forms.RadioButton
    Friend WithEvents GroupRadio As System.Windows.Forms.RadioButton
    Friend WithEvents ExportRadio As System.Windows.Forms.RadioButton

End Class
End Namespace
#End Region
