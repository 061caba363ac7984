Namespace RhinoNestTools
Partial Public Class License

  ''' <summary>
  ''' The getter first reruns CheckLicense and discards its text, so the problem it returns reflects
  ''' a fresh validation.
  ''' </summary>
  Public Property LicenseProblem() As LicenseProblems
    Get
      Dim dummy = CheckLicense() 'make silence check license
      Return _problem
    End Get
    Set(value As LicenseProblems)
      _problem = value
    End Set
  End Property

#Region "Inicia"
  Public ReadOnly Property IsZooLicense As Boolean
    Get
      Return _isZooLicense
    End Get
  End Property


  ''' <summary>
  ''' Falls back to the AnimalsPark.Feed product key when none is loaded, then validates. A failure
  ''' is mapped to one problem in this priority order: activation needed, then expired, then invalid
  ''' key. Every branch returns _reservedText, which TryValidateLicense fills through its ByRef
  ''' message argument.
  ''' </summary>
  Public Function CheckLicense() As String
    If String.IsNullOrEmpty(_productKey) Then
      _productKey = AnimalsPark.Feed
    End If
    _isValid = TryValidateLicense(_productKey, _computerKey, _machineId, _activationNeeded, _reservedText)
    If Not _isValid Then
      If _activationNeeded Then
        _problem = LicenseProblems.LicenseNeedsToBeActivated
        Return _reservedText
      End If


      If _expiredFlag Then
        _problem = LicenseProblems.LicenseExpired
        Return _reservedText
      End If
      _problem = LicenseProblems.LicenseInvalidProductKey
      Return _reservedText
    End If
    ' Reached only after a successful validation, so the evaluation state is read only from a
    ' license that passed.
    _evaluationFlag = _qlmLicense.IsEvaluation()
    Return _reservedText
  End Function

  ''' <summary>
  ''' First validates the current keys. If validation asks for activation, it activates, parses the
  ''' reply, validates again and stores both keys. Otherwise it stores the keys, except for an
  ''' expired evaluation. Any exception leaves _isValid False.
  ''' </summary>
  Public Sub ActivateLicense()
    Try
      If String.IsNullOrEmpty(_computerKey) Then
        If String.IsNullOrEmpty(_productKey) Then
          ProductKey = AnimalsPark.Feed
        End If
      End If

      ' Check the key values:
      '
      Dim res As Boolean = True
      Dim def As String = String.Empty
      ' TryValidateLicense sets res to False at its start. Only the activation-needed branch sets
      ' res back to True, so the True assigned above is always overwritten.
      _isValid = TryValidateLicense(_productKey, _computerKey, Environment.MachineName, res, def)

      ' If the key values are insufficient, then try to activate:
      '
      If res Then
        ' The activation reply arrives in def. ParseResults below then replaces def with its own
        ' message.
        _qlmLicense.ActivateLicenseForUser("AnyLicenseString", _productKey, _email, Environment.MachineName, _
                                          Environment.MachineName, "MYAPPLICATION", _email, _
                    String.Empty, def)

        Dim info As QlmLicenseLib.ILicenseInfo = New QlmLicenseLib.LicenseInfo()
        ' On failure def holds the message shown to the user, and the method returns without
        ' storing any keys.
        If _qlmLicense.ParseResults(def, info, def) Then
          ' If all went well, then check our keys again:
          '
          _isValid = TryValidateLicense(_productKey, _computerKey, Environment.MachineName, res, def)
          ' The computer key from the activation reply replaces the current one before both keys
          ' are saved.
          ComputerKey = info.ComputerKey

          '
          ' Save the keys so as to not bother the user the next time we start:
          '
          _qlmLicense.StoreKeys(_productKey, _computerKey)
          _evaluationFlag = Me.IsEvaluation()
        Else
          ' if the license is NOT activated
          MsgBox(def, "48", "License")
          Return
        End If

      Else
        '
        ' Save the keys so as to not bother the user the next time we start:
        '
        If _evaluationFlag Then
          If Not _expiredFlag Then
            _qlmLicense.StoreKeys(_productKey, _computerKey)
            _isValid = True
          End If
        Else
          _qlmLicense.StoreKeys(_productKey, _computerKey)
          _isValid = True
        End If
      End If

    Catch
      _isValid = False
    End Try
  End Sub

  Public Sub ShowActivationDialog()
    Dim setup As Object = New LicenseSetupDlg()
    setup.ShowDialog(Rhino.RhinoApp.MainWindow())
  End Sub

#End Region

  ''' <summary>
  ''' Reads contact fields and the two encrypted keys from the current-user hive. Decrypt turns a
  ''' missing or unreadable value into an empty string, which triggers the default product key
  ''' below.
  ''' </summary>
  Private Sub LoadStoredKeys()
    _storedValue53 = Register.LoadOnCU(AnimalsPark.Food)
    _company = Register.LoadOnCU(AnimalsPark.Water)
    _email = Register.LoadOnCU(AnimalsPark.Bakery)
    _phone = Register.LoadOnCU(AnimalsPark.Restaurant)
    _country = Register.LoadOnCU(AnimalsPark.Education)
    _productKey = Encryption.Decrypt(Register.LoadOnCU(AnimalsPark.Legal))
    _computerKey = Encryption.Decrypt(Register.LoadOnCU(AnimalsPark.Competition))

    If String.IsNullOrEmpty(_productKey) Then
      ProductKey = AnimalsPark.Feed
    End If

  End Sub

  ''' <summary>
  ''' An empty computer key means no activation result has been stored.
  ''' </summary>
  Public Function IsEmpty() As Boolean
    Return String.IsNullOrEmpty(_computerKey)
  End Function

  ''' <summary>
  ''' Features is compared by equality, not by bit test. A combined value such as 3 therefore
  ''' matches none of the four checks.
  ''' </summary>
  Public Function IsCommercial() As Boolean
    Return _qlmLicense.Features = 1
  End Function

  Public Function IsEducational() As Boolean
    Return _qlmLicense.Features = 2
  End Function

  Public Function IsLabSchool() As Boolean
    Return _qlmLicense.Features = 4
  End Function

  Public Function IsNotForResale() As Boolean
    Return _qlmLicense.Features = 8
  End Function


  ''' <summary>
  ''' Uses the computer key if present, otherwise the product key. If both are empty, it returns
  ''' False without calling the validator and leaves def unchanged. A result of True means the key
  ''' validated and needs no activation.
  ''' </summary>
  Private Function TryValidateLicense(ByVal productKeyValue As String, ByVal computerKeyValue As String, _
                                    ByVal compName As String, ByRef res As Boolean, ByRef def As String) As Boolean
    Dim result As Boolean = False
    res = False

    Dim key As String = computerKeyValue
    If String.IsNullOrEmpty(key) Then
      key = productKeyValue
      If String.IsNullOrEmpty(key) Then
        Return False
      End If
    End If

    ' Validate the licence key:
    '
    def = _qlmLicense.ValidateLicenseEx(key, compName)

    Dim value As Object = CInt(_qlmLicense.GetStatus())

    ' Any of flags 8, 16, 32, 256 or 128 rejects the key. For status 6, each test fails, since 6
    ' And 8 = 0 equals neither 6 nor 8. The test for flag 4 then passes (6 And 4 = 4), so the
    ' license counts as an evaluation. A status of 0 matches every flag and is rejected as an
    ' invalid key.
    If Not HasStatusFlag(value, 8) AndAlso Not HasStatusFlag(value, 16) _
        AndAlso Not HasStatusFlag(value, 32) AndAlso Not HasStatusFlag(value, 256) _
        AndAlso Not HasStatusFlag(value, 128) Then
      If HasStatusFlag(value, 4) Then
        _evaluationFlag = True
        If HasStatusFlag(value, 64) Then
          _problem = LicenseProblems.LicenseExpired
          _expiredFlag = True
        Else
          result = True
          _daysLeft = _qlmLicense.DaysLeft

        End If
      ElseIf HasStatusFlag(value, 2) Then
        _evaluationFlag = False
        result = True
      End If
    Else
      _problem = LicenseProblems.LicenseInvalidProductKey
    End If

    If result Then
      ' A license that validated but has type 65 is turned into a failure with res set to True.
      ' ActivateLicense uses that combination as its signal to start activation.
      If _qlmLicense.LicenseType = CType(65, QlmLicenseLib.ELicenseType) Then
        _problem = LicenseProblems.LicenseNeedsToBeActivated
        res = True
        result = False
      End If
    End If

    Return result
  End Function


  ''' <summary>
  ''' Returns True when all bits of flag are set in status, or when status has no bits outside flag.
  ''' For example, status 0 gives 0 And 8 = 0, which equals status.
  ''' </summary>
  Private Function HasStatusFlag(ByVal status As Integer, ByVal flag As Integer) As Boolean
    ' have to make allowances for those pesky zero flag values:
    If ((status And flag) = status) OrElse ((status And flag) = flag) Then
      Return True
    End If
    Return False
  End Function

  '*
  ' * Release a floating license:
  ' *
  Public Function ReleaseLicense(ByRef resposte As String) As Boolean
    resposte = String.Empty
    Try
      If IsValid() Then
        _qlmLicense.ReleaseLicense("AnyLicenseString", _productKey, Environment.MachineName, resposte)
        If resposte.Contains("STANDARD OK") Then
          ' Remove our reference to the license, in case we decide to reuse the license mgr object:
          ProductKey = String.Empty
          ComputerKey = String.Empty
          _qlmLicense.StoreKeys(ProductKey, ComputerKey)
          Return True
        Else
          Return False
        End If
      End If
    Catch ex As Exception
      resposte = ex.ToString()
      Return False
    End Try
    Return False
  End Function

End Class
End Namespace
