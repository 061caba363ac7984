' Builds a modal prompt at run time with a label, a single-line text box and OK/Cancel buttons,
' then returns the button choice. The caller's value seeds the text box and is overwritten through
' ByRef with the edited text once the dialog closes.
Imports AppResources

Namespace RhinoNestTools
Public Class InputBox

  Public Shared Function InputBoxTool(ByVal title As String, ByVal promptText As String, ByRef value As String) As DialogResult
    Dim result As DialogResult
    Dim inputForm As New Form()
    Dim promptLabel As New Label()
    Dim inputTextBox As New TextBox()
    Dim okButton As New Button()
    Dim cancelButton As New Button()

    inputForm.Text = title
    promptLabel.Text = promptText
    inputTextBox.Text = value

    okButton.Text = StringTable.ReadString(9392)
    cancelButton.Text = StringTable.ReadString(9397)
    okButton.DialogResult = DialogResult.OK
    cancelButton.DialogResult = DialogResult.Cancel

    promptLabel.SetBounds(9, 20, 372, 13)
    inputTextBox.SetBounds(12, 36, 372, 20)
    okButton.SetBounds(228, 72, 75, 23)
    cancelButton.SetBounds(309, 72, 75, 23)

    promptLabel.AutoSize = True
    inputTextBox.Anchor = inputTextBox.Anchor Or AnchorStyles.Right
    okButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    cancelButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right

    inputForm.ClientSize = New Size(396, 107)
    inputForm.Controls.AddRange(New Control() {promptLabel, inputTextBox, okButton, cancelButton})
    ' This runs after the label is added and auto-sized, so Right reflects the measured prompt; a
    ' short prompt still gets 300 pixels, and a long one gets the label's right edge plus 10.
    inputForm.ClientSize = New Size(Math.Max(300, promptLabel.Right + 10), inputForm.ClientSize.Height)
    inputForm.FormBorderStyle = FormBorderStyle.FixedDialog
    inputForm.StartPosition = FormStartPosition.CenterScreen
    inputForm.MinimizeBox = False
    inputForm.MaximizeBox = False
    inputForm.AcceptButton = okButton
    inputForm.CancelButton = cancelButton

    result = inputForm.ShowDialog()
    ' This is copied back on Cancel too, so callers must check the returned result before trusting
    ' value.
    value = inputTextBox.Text
    inputForm.Dispose()
    Return result
  End Function

End Class
End Namespace
