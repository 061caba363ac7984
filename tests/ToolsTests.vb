Imports RhinoNestTools
Imports RhinoNestTools.GlobalFunction

''' <summary>Part 003: the licence, its dialogs, the input box and the polyline reduction.</summary>
<Collection("Forms")>
Public Class ToolsTests

    Public Sub New()
        ClearLicenseRegistry()
        GlobalFunction.license = New License()
    End Sub

    <Fact>
    Public Sub FreshLicenseIsRefusedAndFallsBackToTheEvaluationKey()
        Dim license As License = GlobalFunction.license
        Assert.False(license.IsValid())
        Assert.True(license.IsExpired())
        Assert.Equal(-1, license.RemainingDays())
        Assert.Equal(LicenseProblems.LicenseExpired, license.LicenseProblem)
        Assert.False(String.IsNullOrEmpty(license.ProductKey))
        Dim stored As String = StoredLicenseValue("ProductKey")
        Assert.NotEqual(license.ProductKey, stored)
        Assert.Equal(license.ProductKey, Encryption.Decrypt(stored))
    End Sub

    <Fact>
    Public Sub ContactFieldsAndKeysSurviveANewLicense()
        Dim license As License = GlobalFunction.license
        license.UserName = "Ada"
        license.Company = "Works"
        license.Email = "ada@works.example"
        license.Phone = "555"
        license.Country = "ES"
        license.ProductKey = "KEY-1"
        license.ComputerKey = "CK-2"
        ' Both keys are stored encrypted.
        Assert.Equal("KEY-1", Encryption.Decrypt(StoredLicenseValue("ProductKey")))
        Assert.Equal("CK-2", Encryption.Decrypt(StoredLicenseValue("ComputerKey")))
        Assert.NotEqual("CK-2", StoredLicenseValue("ComputerKey"))

        Dim reloaded As New License()
        Assert.Equal("Ada", reloaded.UserName)
        Assert.Equal("Works", reloaded.Company)
        Assert.Equal("ada@works.example", reloaded.Email)
        Assert.Equal("555", reloaded.Phone)
        Assert.Equal("ES", reloaded.Country)
        Assert.Equal("CK-2", reloaded.ComputerKey)
        ' The refused stored product key is replaced by the evaluation key, as the constructor says.
        Assert.False(reloaded.IsValid())
        Assert.NotEqual("KEY-1", reloaded.ProductKey)
        Assert.Equal(reloaded.ProductKey, Encryption.Decrypt(StoredLicenseValue("ProductKey")))
    End Sub

    <Fact>
    Public Sub ActivationDialogWalksItsPagesAndTheServerRefuses()
        Using dlg As New LicenseSetupDlg()
            dlg.Show()
            PumpUntil(Function() dlg.Visible)
            ' The refused licence opens the dialog on its first page.
            Assert.Equal(225, dlg.Height)
            Assert.False(Member(Of Control)(dlg, "KeyEntryPanel").Visible)

            ' The evaluation choice stores the evaluation key.
            Member(Of RadioButton)(dlg, "BetaLicenseRadio").Checked = True
            Assert.False(Member(Of Control)(dlg, "ProductKeyBox").Visible)
            Dim evaluationKey As String = GlobalFunction.license.ProductKey

            ' A typed product key is upper-cased and replaces it; the computer key is cleared.
            Member(Of Control)(dlg, "ProductKeyBox").Text = "abcd-efgh"
            Assert.Equal("ABCD-EFGH", GlobalFunction.license.ProductKey)
            Assert.NotEqual(evaluationKey, GlobalFunction.license.ProductKey)
            Assert.True(Member(Of RadioButton)(dlg, "ProductKeyRadio").Checked)

            ' Contact fields go to the licence; a bad e-mail keeps the info icon at KO.
            Member(Of Control)(dlg, "UserNameBox").Text = "Ada"
            Member(Of Control)(dlg, "CompanyBox").Text = "Works"
            Member(Of Control)(dlg, "EmailBox").Text = "no-at-sign"
            Member(Of Control)(dlg, "PhoneBox").Text = "555"
            Assert.Equal("Works", GlobalFunction.license.Company)
            Assert.Equal("no-at-sign", GlobalFunction.license.Email)
            Assert.False(Member(Of Control)(dlg, "ActivationPanel").Visible)
            Member(Of ComboBox)(dlg, "CountryBox").SelectedIndex = 0
            Member(Of Control)(dlg, "EmailBox").Text = "ada@works.example"
            Assert.Equal(505, dlg.Height)
            Assert.True(Member(Of Control)(dlg, "ActivateButton").Visible)

            ' Activate asks the refusing server; the licence stays invalid.
            Member(Of Button)(dlg, "ActivateButton").PerformClick()
            Assert.True(PumpUntil(Function() Member(Of Object)(dlg, "_activationWorker") Is Nothing))
            Assert.True(Member(Of Control)(dlg, "StatusLabel").Visible)
            Assert.False(GlobalFunction.license.IsValid())

            ' Offline opens the offline dialog; a refused key leaves it open until it is closed.
            Dim offlineSeen As Boolean = False
            WhenShown(Of OffLineDlg)(Sub(offline)
                                         Member(Of Control)(offline, "textBoxComputerKey").Text = "OFFLINE-KEY"
                                         offlineSeen = offline.Visible
                                         offline.Close()
                                     End Sub)
            Member(Of Button)(dlg, "BuyButton").PerformClick()
            Assert.True(offlineSeen)
            Assert.Equal("OFFLINE-KEY", GlobalFunction.license.ComputerKey)
            Assert.False(GlobalFunction.license.IsValid())

            ' The exit button closes the dialog.
            Member(Of Button)(dlg, "OkButton").PerformClick()
            Assert.False(dlg.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub OfflineDialogStoresTheKeyAndStaysOpenWhenRefused()
        Using dlg As New OffLineDlg()
            dlg.Show()
            PumpUntil(Function() dlg.Visible)
            Assert.Equal(Environment.MachineName, Member(Of Control)(dlg, "textBoxMachineId").Text)
            Member(Of Control)(dlg, "textBoxComputerKey").Text = "TYPED-KEY"
            Application.DoEvents()
            Assert.True(dlg.Visible)
            Assert.Equal("TYPED-KEY", Encryption.Decrypt(StoredLicenseValue("ComputerKey")))
        End Using
    End Sub

    <Fact>
    Public Sub InputBoxReturnsTheTypedTextAndTheButton()
        WhenShown(Of Form)(Sub(box)
                               box.Controls.OfType(Of TextBox)().Single().Text = "typed"
                               DirectCast(box.AcceptButton, Button).PerformClick()
                           End Sub)
        Dim value As String = "start"
        Assert.Equal(DialogResult.OK, InputBox.InputBoxTool("Title", "Prompt", value))
        Assert.Equal("typed", value)

        WhenShown(Of Form)(Sub(box)
                               box.Controls.OfType(Of TextBox)().Single().Text = "dropped"
                               DirectCast(box.CancelButton, Button).PerformClick()
                           End Sub)
        Assert.Equal(DialogResult.Cancel, InputBox.InputBoxTool("Title", "Prompt", value))
        Assert.Equal("dropped", value)
    End Sub

    <Fact>
    Public Sub DouglasPeuckerDropsAZigZagWithinToleranceAndKeepsACorner()
        Dim zigZag As New List(Of PointSimplify) From {
            New PointSimplify(0, 0), New PointSimplify(1, 0.05), New PointSimplify(2, -0.05),
            New PointSimplify(3, 0.05), New PointSimplify(4, 0)}
        Dim reduced As List(Of PointSimplify) = Geometry.DouglasPeuckerReduction(zigZag, 0.1)
        Assert.Equal({0.0, 4.0}, reduced.Select(Function(p) p.X))

        Dim corner As New List(Of PointSimplify) From {
            New PointSimplify(0, 0), New PointSimplify(2, 0.01), New PointSimplify(4, 0),
            New PointSimplify(4, 2), New PointSimplify(4, 4)}
        reduced = Geometry.DouglasPeuckerReduction(corner, 0.1)
        Assert.Equal({0.0, 4.0, 4.0}, reduced.Select(Function(p) p.X))
        Assert.Equal({0.0, 0.0, 4.0}, reduced.Select(Function(p) p.Y))
    End Sub
End Class
