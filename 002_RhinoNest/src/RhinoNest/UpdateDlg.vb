' Dialog that announces a newer version and offers a download link. The caller must set newVersion
' and linkDownload before the form loads. Load builds the status text from newVersion, and the
' Download button starts a process with linkDownload as its file name. The checkbox writes the
' same CHECKUPDATES setting that the manual check command resets.
Imports CurveTools

Namespace RhinoNest
Public Class UpdateDlg

    Public newVersion As String
    Public linkDownload As String

    Private Sub UpdateDlg_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.SetTopLevel(True)

        Text = CurveGeometryHelpers.GetLocalizedString("Software Update")
        DownloadButton.Text = CurveGeometryHelpers.GetLocalizedString("Download")
        CloseButton.Text = CurveGeometryHelpers.GetLocalizedString("Remind in 24h")
        SkipUpdateCheckBox.Text = CurveGeometryHelpers.GetLocalizedString("Auf weitere Updates prüfen")
        Dim meldung As String
        meldung = CurveGeometryHelpers.GetLocalizedString("RhinoNest wurde aktuallisiert")
        meldung += vbNewLine
        meldung += String.Format("Neue Version: Version {0}", newVersion)

        StatusLabel.Text = meldung

    End Sub

    Private Sub DownloadButton_Click(sender As System.Object, e As System.EventArgs) Handles DownloadButton.Click

        Me.SetTopLevel(False)
        Me.Hide()

        Using proc As New System.Diagnostics.Process

        proc.StartInfo.FileName = linkDownload

        Dim success As Boolean = proc.Start()
        End Using

        Me.Close()

    End Sub

    Private Sub SkipUpdateCheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles SkipUpdateCheckBox.CheckedChanged
        ' Checked writes TRUE and unchecked writes FALSE on every toggle, so the stored value
        ' always follows the box.
        If SkipUpdateCheckBox.Checked Then
            CurveGeometryHelpers.WriteSetting("CHECKUPDATES", "TRUE")
        Else
            CurveGeometryHelpers.WriteSetting("CHECKUPDATES", "FALSE")
        End If
    End Sub

    Private Sub CloseButton_Click(sender As System.Object, e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
End Namespace
