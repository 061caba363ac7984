' Lets the user release a product license through QlmLicense. On load, the form fills localized
' labels and prefills the key box with a cleaned copy of the stored "Not_Approved" setting.
' Release normalizes the key further and sends it with PathSettings.CautionPath. When the result
' holds the success marker, the original box text is saved as "License_Approved" and the form
' closes. The release button is enabled only while the key box has text.
Imports QlmLicenseLib
Imports CurveTools

Namespace RhinoNest
Public Class Release

    Private QLMLic As QlmLicense


    Private Sub Release_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.TitleLabel.Text = String.Format(CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Title"), PathSettings.ProductName)
        Me.Text = String.Format(CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Title"), PathSettings.ProductName)
        Me.InfoLabel.Text = CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Msg1") & "　　" & CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Msg2")
        Me.NoticeLabel.Text = CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Msg3")
        ' Places the notice 10 pixels below the info label, so it doesn't overlap however tall the
        ' message makes that label.
        Me.NoticeLabel.Top = Me.InfoLabel.Bottom + 10
        Me.ProductCodeTextBox.Text = PathSettings.CautionPath

        Me.StatusLabel.Text = CurveGeometryHelpers.GetLocalizedString("ReleaseForm_ID")
        ' Starts disabled; filling the key box later fires TextChanged, which re-enables the
        ' button if the text isn't empty.
        Me.ReleaseButton.Enabled = False

        Dim str As String = CurveGeometryHelpers.ReadSetting("Not_Approved")
        ' In VB, a Nothing string equals "", so a missing setting also lands here and shows the
        ' warning.
        If str = "" Or str = "ReleaseForm_Msg4" Then
            MsgBox(CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Msg2"), vbCritical, PathSettings.ProductName)
        Else
            ' Uppercases the stored value and strips fixed phrases, '#' and '!', but keeps dashes
            ' and spaces so the key stays readable in the box.
            str = str.ToUpper
            str = str.Replace("System_EnterStr", "ReleaseForm_Msg4")
            str = str.Replace("#", "")
            str = str.Replace("!", "")
            str = str.Replace("开始注册", "")
            str = str.Replace("返回", "")
            str = str.Replace("请保留好标识和序列号发返回注册码", "")
            str = str.Replace("XXXX-XXXXXXXXXXXX-XXXXXXXXXX-XXXXXXXXXXXX-XXXX", "")
        End If
        ' Guards the branch above, where str may still be Nothing.
        If Not (str Is Nothing) Then
            Me.LicenseKeyTextBox.Text = str
        End If
        Me.ReleaseButton.Text = CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Msg7")
        Me.CloseButton.Text = CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Msg8")
        Me.ShowFormButton.Text = CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Msg9")

    End Sub


    Private Sub ReleaseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReleaseButton.Click

        QLMLic = New QlmLicense
        QLMLic.CommunicationEncryptionKey = "ReleaseForm_Msg10"
        Dim bRegDefineOK As Boolean = QLMLic.DefineProduct(6, "RhinoNest", 2, 0, "ReleaseForm_Msg11", "ReleaseForm_Msg12")

        Dim str As String = Me.LicenseKeyTextBox.Text
        str = str.ToUpper
        ' Unlike the load cleanup, this also drops spaces and dashes, so "abcd-ef 12" is sent as
        ' "ABCDEF12".
        str = str.Replace("System_EnterStr", "ReleaseForm_Msg4")
        str = str.Replace("#", "")
        str = str.Replace("!", "")
        str = str.Replace(" ", "")
        str = str.Replace("-", "")
        Dim strResult As String = String.Empty 'Contient le résultat de l'opération

        QLMLic.ReleaseLicense("505-0101940", str, PathSettings.CautionPath, strResult)
        If strResult.Contains("ReleaseForm_Msg13") Then
            ' Stores the box text as typed, not the normalized str.
            CurveGeometryHelpers.WriteSetting("License_Approved", Me.LicenseKeyTextBox.Text)
            ' A failed machine-level write is swallowed, so the user setting, success message and
            ' close still happen.
            Try
                CurveGeometryHelpers.WriteMachineSetting("License_Approved", Me.LicenseKeyTextBox.Text)
            Catch ex As Exception
            End Try
            MsgBox(CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Msg14"), vbInformation, PathSettings.ProductName)
            Me.Close()
        Else
            MsgBox(CurveGeometryHelpers.GetLocalizedString("ReleaseForm_Msg15"), vbInformation, PathSettings.ProductName)
        End If


    End Sub


    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As Boolean

        Dim bAns As Boolean = False
        Dim objReader As System.IO.StreamWriter
        Try
            ' True opens the file in append mode, so repeated calls add to its end.
            objReader = New System.IO.StreamWriter(FullPath, True)

            objReader.Write(strData)

            objReader.Close()
            bAns = True
        Catch Ex As Exception
            ' On failure the result stays False and the exception message is returned through
            ' ErrInfo.
            ErrInfo = Ex.Message
        End Try
        SaveTextToFile = bAns

    End Function

    Private Function AndCheck(ByVal iInput As Integer, ByVal iVal As Integer) As Boolean
        Dim Result As Boolean
        ' True when either value's set bits are all contained in the other's. 5 (101) with 4 (100)
        ' gives 4, equal to iVal, so True; 3 with 4 gives 0, matching neither, so False; an input
        ' of 0 is always True.
        If ((iInput And iVal) = iInput) Or ((iInput And iVal) = iVal) Then
            Result = True
        Else
            Result = False
        End If
        AndCheck = Result
    End Function

    Private Sub ShowFormButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowFormButton.Click
        Dim frm As RhinoNest.Form5
        ' Each click opens a new modeless instance of Form5.
        frm = New Form5
        frm.Show()
    End Sub

    Private Sub LicenseKeyTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LicenseKeyTextBox.TextChanged
        If Me.LicenseKeyTextBox.Text = "" Then
            ReleaseButton.Enabled = False
        Else
            ReleaseButton.Enabled = True
        End If
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
End Namespace
