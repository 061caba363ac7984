Namespace RhinoNest
Partial Class SliceDlg
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainWizard As DevComponents.DotNetBar.Wizard
    Friend WithEvents ThemeManager As DevComponents.DotNetBar.StyleManager
    Friend WithEvents FirstPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents ConfirmPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents MeshPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents FourthPage As DevComponents.DotNetBar.WizardPage
    Friend WithEvents BrowseButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CheckDisplayMesh As System.Windows.Forms.CheckBox
    Friend WithEvents LabelOne As System.Windows.Forms.Label
    Friend WithEvents CountInputOne As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelObjectCount As System.Windows.Forms.Label
    Friend WithEvents CountInputTwo As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelPrefixTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LabelMeshOptions As System.Windows.Forms.Label
    Friend WithEvents ModeRadioOne As System.Windows.Forms.RadioButton
    Friend WithEvents ModeRadioTwo As System.Windows.Forms.RadioButton
    Friend WithEvents ModeRadioThree As System.Windows.Forms.RadioButton
    Friend WithEvents CheckOptionTwo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOptionThree As System.Windows.Forms.CheckBox
    Friend WithEvents LabelFour As System.Windows.Forms.Label
    Friend WithEvents LabelFive As System.Windows.Forms.Label
    Friend WithEvents ActionButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ProgressBar As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents LabelMeshCount As System.Windows.Forms.Label
    Friend WithEvents LabelMeshSize As System.Windows.Forms.Label
    Friend WithEvents CheckOptionFour As System.Windows.Forms.CheckBox
    Friend WithEvents CountInputThree As System.Windows.Forms.NumericUpDown
    Friend WithEvents CapWithBrepCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OneByOneSlider As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents CheckOptionSix As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOptionSeven As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOptionEight As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOptionNine As System.Windows.Forms.CheckBox
    Friend WithEvents ModeRadioFour As System.Windows.Forms.RadioButton
    Friend WithEvents CheckOptionTen As System.Windows.Forms.CheckBox
    Friend WithEvents CheckOptionEleven As System.Windows.Forms.CheckBox
    Friend WithEvents LabelEight As System.Windows.Forms.Label
    Friend WithEvents LabelNine As System.Windows.Forms.Label
    Friend WithEvents OneByOnePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents CenterViewCheck As System.Windows.Forms.CheckBox
    Friend WithEvents LabelStepThree As System.Windows.Forms.Label
    Friend WithEvents BrowseButton2 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents AddButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ClearButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ApplyToAllCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CloseButton As DevComponents.DotNetBar.ButtonX

End Class
End Namespace
