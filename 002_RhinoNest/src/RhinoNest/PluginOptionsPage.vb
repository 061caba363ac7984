Imports Rhino.UI
Imports CurveTools

Namespace RhinoNest

''' <summary>The plug-in's page in the host's options: the licence's state and contact details.</summary>
Public Class PluginOptionsPage
    Inherits OptionsDialogPage

    Private ReadOnly _control As New LicenseInfoControl()

    Public Sub New()
        MyBase.New(PathSettings.ProductName)
    End Sub

    Public Overrides ReadOnly Property PageControl As Object
        Get
            _control.AddLicenseInfoToUI()
            Return _control
        End Get
    End Property
End Class
End Namespace
