' Shows the current license state in a user control: owner details, license type, a status message
' and whether a Release button is offered. AddLicenseInfoToUI reads everything from the shared
' GlobalFunction.license object and writes it into the labels, so it must be called again whenever
' that license changes. The two buttons open the Release form or the license's own activation
' dialog but do not refresh the labels themselves.
Imports RhinoNestTools
Imports CurveTools

Namespace RhinoNest
Partial Public Class LicenseInfoControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents ButtonLicenseManager As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonRelease As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelLicenseType As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelFive As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelLicensing As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelThree As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelCountry As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelFour As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelPhone As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelTwo As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelEmail As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelCompany As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelName As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelSixteen As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelFifteen As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelFourteen As DevComponents.DotNetBar.LabelX

    ''' <summary>
    ''' InitializeComponent creates the child controls, so it must run before AddLicenseInfoToUI
    ''' touches any label.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub HandleNoOpEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the Release form closes; the labels are not refreshed here
    ''' afterwards.
    ''' </summary>
    Private Sub ButtonRelease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRelease.Click
        Dim frm As New Release
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Delegates to the shared license object; any change it makes shows up only after
    ''' AddLicenseInfoToUI is called again.
    ''' </summary>
    Private Sub ButtonLicenseManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLicenseManager.Click
        GlobalFunction.license.ShowActivationDialog()
    End Sub

    ''' <summary>
    ''' Fills the owner fields first, then picks the type label, status text and Release visibility
    ''' from the validity, evaluation and problem checks.
    ''' </summary>
    Public Sub AddLicenseInfoToUI()
        LabelName.Text = GlobalFunction.license.UserName
        LabelCompany.Text = GlobalFunction.license.Company
        LabelEmail.Text = GlobalFunction.license.Email
        LabelPhone.Text = GlobalFunction.license.Phone
        LabelCountry.Text = License.GetCountryName(GlobalFunction.license.Country)
        ' Stays empty when an invalid license reports a problem other than the three handled
        ' below, leaving the licensing label blank.
        Dim str As String = String.Empty
        If GlobalFunction.license.IsValid() Then
            If GlobalFunction.license.IsEvaluation() Then
                ' The resource text is used as a format string, and RemainingDays fills its
                ' placeholder.
                str = String.Format(CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(29716)), GlobalFunction.license.RemainingDays())
                If GlobalFunction.license.IsEvaluation() Then
                    LabelLicenseType.Text = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(29821))
                End If
                ButtonRelease.Visible = False
            Else
                str = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(29858))
                ' These checks are independent, so if several are true the last matching one sets
                ' the label.
                If GlobalFunction.license.IsCommercial() Then
                    LabelLicenseType.Text = StringResources2.GetString(29935)
                End If
                If GlobalFunction.license.IsEducational() Then
                    LabelLicenseType.Text = StringResources2.GetString(29972)
                End If
                If GlobalFunction.license.IsLabSchool() Then
                    LabelLicenseType.Text = StringResources2.GetString(30011)
                End If
                If GlobalFunction.license.IsNotForResale() Then
                    LabelLicenseType.Text = StringResources2.GetString(30048)
                End If
                If GlobalFunction.license.IsEvaluation() Then
                    LabelLicenseType.Text = StringResources2.GetString(30093)
                End If
                ButtonRelease.Visible = True
            End If
            ' Applied after both branches, so this hides Release even for a non-evaluation license
            ' that just showed it.
            If GlobalFunction.license.IsZooLicense Then
                ButtonRelease.Visible = False
            End If
        Else
            ' An invalid license never offers Release, and its type label is a fixed resource
            ' string.
            ButtonRelease.Visible = False
            LabelLicenseType.Text = StringResources2.GetString(29267)
            Dim licenseProblem As LicenseProblems = GlobalFunction.license.LicenseProblem
            ' There is no Case Else, so any other problem value keeps str empty.
            Select Case licenseProblem
                Case LicenseProblems.FingerPrintProblem
                    str = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(30130))
                Case LicenseProblems.DateTimeProblem
                    str = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(30316))
                Case LicenseProblems.AlreadyInstalled
                    str = CurveGeometryHelpers.GetLocalizedString(StringResources2.GetString(30564))
            End Select
        End If
        LabelLicensing.Text = CStr(str)
    End Sub
End Class
End Namespace
