' Stand-in for the DevComponents DotNetBar check box's styles, which can't be had here: in radio
' style a check box clears the radio-style check boxes beside it when it is checked, and a click
' does not clear it again.
Namespace DevComponents.DotNetBar

    Public Enum eCheckBoxStyle
        CheckBox
        RadioButton
    End Enum
End Namespace

Namespace DevComponents.DotNetBar.Controls

    Partial Public Class CheckBoxX
        Public Property CheckBoxStyle As eCheckBoxStyle
        Public Property CheckValue As Object

        Protected Overrides Sub OnClick(e As EventArgs)
            ' A checked radio is clicked without the toggle.
            Dim keep As Boolean = CheckBoxStyle = eCheckBoxStyle.RadioButton AndAlso Checked
            If keep Then AutoCheck = False
            MyBase.OnClick(e)
            If keep Then AutoCheck = True
        End Sub

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            If CheckBoxStyle = eCheckBoxStyle.RadioButton AndAlso Checked AndAlso Parent IsNot Nothing Then
                For Each sibling As Control In Parent.Controls
                    Dim other As CheckBoxX = TryCast(sibling, CheckBoxX)
                    If other IsNot Nothing AndAlso other IsNot Me AndAlso other.CheckBoxStyle = eCheckBoxStyle.RadioButton Then other.Checked = False
                Next
            End If
            MyBase.OnCheckedChanged(e)
        End Sub
    End Class
End Namespace
