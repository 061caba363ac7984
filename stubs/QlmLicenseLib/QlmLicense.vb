' Stand-in for the licence library QlmLicenseLib and its licence server, which can't be had here.
' It always refuses: every key validates as invalid, activation and release fail, and nothing
' (no key, setting or call) makes it accept.
Namespace QlmLicenseLib

    Public Enum ELicenseType
        Unknown = 0
        Evaluation = 1
        Permanent = 2
    End Enum

    Public Interface ILicenseInfo
        Property ComputerKey As String
    End Interface

    Public Class LicenseInfo
        Implements ILicenseInfo
        Public Property ComputerKey As String Implements ILicenseInfo.ComputerKey
    End Class

    Public Class QlmLicense
        ''' <summary>The status the refusing server gives every key: the key is invalid.</summary>
        Public Const StatusInvalid As Integer = 8
        Private Const Refusal As String = "The licence server refuses this key."

        Public Property PublicKey As String
        Public Property Version As String
        Public Property CommunicationEncryptionKey As String
        Private _status As Integer = StatusInvalid

        Public Function DefineProduct(productId As Integer, productName As String, majorVersion As Integer, minorVersion As Integer, encryptionKey As String, productGuid As String) As Boolean
            Return True
        End Function

        Public Function ValidateLicenseEx(key As String, computerName As String) As String
            _status = StatusInvalid
            Return Refusal
        End Function

        Public Function GetStatus() As Integer
            Return _status
        End Function

        Public ReadOnly Property DaysLeft As Integer
            Get
                Return -1
            End Get
        End Property

        Public ReadOnly Property LicenseType As ELicenseType
            Get
                Return ELicenseType.Unknown
            End Get
        End Property

        Public ReadOnly Property Features As Integer
            Get
                Return 0
            End Get
        End Property

        Public Function IsEvaluation() As Boolean
            Return False
        End Function

        Public Sub ActivateLicenseForUser(webServiceUrl As String, licenseKey As String, userName As String, computerName As String, computerId As String, application As String, email As String, extra As String, ByRef response As String)
            response = Refusal
        End Sub

        Public Function ParseResults(response As String, ByRef info As ILicenseInfo, ByRef message As String) As Boolean
            message = Refusal
            Return False
        End Function

        Public Sub StoreKeys(productKey As String, computerKey As String)
        End Sub

        Public Sub ReleaseLicense(webServiceUrl As String, licenseKey As String, computerName As String, ByRef response As String)
            response = Refusal
        End Sub
    End Class
End Namespace
