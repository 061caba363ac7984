' Wraps a QlmLicense object to decide whether the product is licensed, and keeps user and key
' details between sessions. The constructor defines the product, loads the stored keys and checks
' them. If they are not valid, it falls back to the default product key and checks again. Most
' property setters write their value straight through Register.SaveOnCU, and the product and
' computer keys are encrypted first. Each Is... query runs CheckLicense before reading the flag it
' returns, but RemainingDays does not.
Imports QlmLicenseLib
Namespace RhinoNestTools
Partial Public Class License
	Private ReadOnly _qlmLicense As QlmLicense
	Private _problem As LicenseProblems = LicenseProblems.Unset

	Private _evaluationFlag As Boolean
	''' <summary>
	''' These start as expired with -1 days, so the license reads as expired with no days left until
	''' a check changes them.
	''' </summary>
	Private _expiredFlag As Boolean = True
	Private _daysLeft As Integer = -1

	Private _activationNeeded As Boolean
	Private _isZooLicense As Boolean

	Private Const DefaultProductKey As String = "BEVM1-P0R00-27JFK-181FN-4Q3ST-61DUF-TAHMQ-NVYRH-E78HTU"

	'Local Values 
	Private _storedValue53 As String
	Private _company As String
	Private _email As String
	Private _country As String
	Private _phone As String
	Private _productKey As String
	Private _computerKey As String
	Private _reservedText As String
	Private _machineId As String
	Private _isValid As Boolean

	Public Sub New()
		_qlmLicense = New QlmLicense

		'define the product & version for this license
		Dim bDefined As Boolean = _qlmLicense.DefineProduct(14, "RhinoNestTools", 3, 0, "YOUR_PRODUCT_ENCRYPTION_KEY", "YOUR_PRODUCT_GUID")

		'Set Rest of Values
		_qlmLicense.PublicKey = "MIICKDCCAZGgAwIBAgIQpvqdIVoXL5wLoCsRZPXqreKZQqEiBeWLPPJNLCqnSPAEXyBBUBAWT4YlRISMdEMfiN9ZJMFyv77qnZVlEn0oXPEcJIMuDZC6YXuzEl6xUUWhDyEoHnV6WUizOYkaYIGJEfJUAGOIV7AkRFNOfVOjbQ7KELUed62uiCHYnnBILhzxxntA1c8SCZNWKTWVvGXviUpJfXZFiqkyXvJsXoHQLtWqyODNOXU0mTygkXK3dWm1mXM3e0LywjOu9Z/XtinwShgmD1fgrMEiYj+8NvQ1QbjMvVnkgGZ2+z9bmgHNyBLW9XGOB32B9mpwBi7lNKQFfzNGPMyAtB+CPDGNaZaHfynPpIgf6u8YVUD+rRMiA3aUMOcDuTHJHiKJRBFUMlTzJsNYDSJKA0NYYAFkRXJHEq8c1dB6YJbvOyB3K57bSqlBbAPQ0bXUF53oqSFNSqeCIS7tDBhusMNc0KMEfdjOBpICuGrc9vrupqmSEQzpjPfi2vcIfx4tXwfVxmdmy62wZqj09wAQ04Opg4XclakiTxMgni6bFjW08FIAwWNEgwqk1fa5t6v4xQJo" 'public key that must match the one used when the licenses are generated
		_qlmLicense.Version = "3.0.1.0" 'this is the exact version number of our product that we are checking
		' The machine name is the default machine id; SetZooLicense can replace it.
		_machineId = System.Environment.MachineName     'id 

		_qlmLicense.CommunicationEncryptionKey = "YOUR_COMMUNICATION_ENCRYPTION_KEY"
		_isValid = False

		LoadStoredKeys()
		' IsValid itself runs CheckLicense, so the stored keys are checked here. Only when that
		' fails is the default key saved and checked a second time.
		If (IsValid() = False) Then
			' Assigning through the ProductKey property rather than the field also saves this key,
			' encrypted, as the stored ProductKey value.
			ProductKey = "BEVM1-P0R00-27JFK-181FN-4Q3ST-61DUF-TAHMQ-NVYRH-E78HTU"
			CheckLicense()
		End If


	End Sub



	Public Property UserName() As String
		Get
			Return Me._storedValue53
		End Get
		Set
			Me._storedValue53 = value
			Register.SaveOnCU("UserName", Me._storedValue53)
		End Set
	End Property

	''' <summary>
	''' SetZooLicense</summary>
	''' <param name="productKey">productKey</param>
	''' <param name="computerKey">computerKey</param>
	''' <param name="machineID">machineID</param>
	Public Sub SetZooLicense(productKey As String, computerKey As String, machineID As String)
		' The fields are set directly rather than through the properties, so these keys and this
		' machine id are not persisted through Register.SaveOnCU.
		_isZooLicense = True
		_productKey = productKey
		_computerKey = computerKey
		_machineId = machineID
		CheckLicense()
	End Sub
	Public Property Company() As String
		Get
			Return Me._company
		End Get
		Set
			Me._company = value
			Dim b As Boolean = Register.SaveOnCU("Company", _company)
		End Set
	End Property

	Public Property Email() As String
		Get
			Return Me._email
		End Get
		Set
			Me._email = value
			Dim a As Boolean = Register.SaveOnCU("Email", _email)
		End Set
	End Property

	Public Property Phone() As String
		Get
			Return Me._phone
		End Get
		Set
			Me._phone = value
			Dim b As Boolean = Register.SaveOnCU("Phone", _phone)
		End Set
	End Property

	Public Property Country() As String
		Get
			Return Me._country
		End Get
		Set
			Me._country = value
			Dim a As Boolean = Register.SaveOnCU("Country", Me._country)
		End Set
	End Property

	Public Property ProductKey() As String
		Get
			Return Me._productKey
		End Get
		Set
			Me._productKey = value
			' Only the encrypted form is persisted; the field keeps the plain key.
			Dim encProdKey As String = Encryption.Encrypt(Me._productKey)
			Register.SaveOnCU("ProductKey", encProdKey)
		End Set
	End Property
	Public ReadOnly Property MachineId() As String
		Get
			Return _machineId
		End Get
	End Property
	Public Sub SetEvalProductKey()
		' This is the same key as the constructor fallback. The setter saves it, but no check runs
		' until one of the query methods is called.
		ProductKey = "BEVM1-P0R00-27JFK-181FN-4Q3ST-61DUF-TAHMQ-NVYRH-E78HTU"
	End Sub
	Public Property ComputerKey() As String
		Get
			Return Me._computerKey
		End Get
		Set
			Me._computerKey = value
			Dim encCompKey As String = Encryption.Encrypt(Me._computerKey)
			Dim b As Boolean = Register.SaveOnCU("ComputerKey", encCompKey)
		End Set
	End Property

	'Here is how we tell if the product is valid or not: (call this function which sets many other useful properties along the way
	Public Function IsValid() As Boolean
		CheckLicense()
		Return _isValid
	End Function

	Public Function IsEvaluation() As Boolean
		CheckLicense()
		Return _evaluationFlag
	End Function
	Public Function IsExpired() As Boolean
		CheckLicense()
		Return _expiredFlag
	End Function

	Public Function IsNeededToBeActivate() As Boolean
		CheckLicense()
		Return _activationNeeded
	End Function

	''' <summary>
	''' There is no CheckLicense call here, so the value is whatever the last check left, or -1 if
	''' nothing has changed it.
	''' </summary>
	Public Function RemainingDays() As Integer
		Return _daysLeft
	End Function

End Class
End Namespace
