Imports Microsoft.Win32

Namespace RhinoNestTools
Public NotInheritable Class Register

  ''' <summary>
  ''' Every method reads or writes values under this one subkey, in either the current-user or the
  ''' local-machine hive.
  ''' </summary>
  Private Const RegistryPath As String = "REGISTRY_PATH_PLACEHOLDER"

  Private Sub New()
  End Sub

  ''' <summary>
  ''' Rejects a null or empty value before touching the registry. It then makes sure the subkey
  ''' exists and reopens it writable. Registry exceptions are not caught here.
  ''' </summary>
  Public Shared Function SaveOnCU(ByVal key As String, ByVal value As String) As Boolean
    If String.IsNullOrEmpty(value) Then
      Return False
    End If
    If Not EnsureCurrentUserKey() Then
      Return False
    End If
    Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryPath, True)
    If regKey IsNot Nothing Then
      regKey.SetValue(key, value)
      regKey.Close()
      Return True
    End If
    Return False
  End Function

  ''' <summary>
  ''' Mirrors SaveOnCU for the local-machine hive. Here any exception, such as lacking rights to
  ''' write that hive, returns False.
  ''' </summary>
  Public Shared Function SaveOnLM(ByVal key As String, ByVal value As String) As Boolean
    Dim regKey As Object
    Try
      If String.IsNullOrEmpty(value) Then
        Return False
      End If
      If Not EnsureLocalMachineKey() Then
        Return False
      End If
      regKey = Registry.LocalMachine.OpenSubKey(RegistryPath, True)
      If regKey IsNot Nothing Then
        regKey.SetValue(key, value)
        regKey.Close()
        Return True
      End If
    Catch ex As Exception
      Return False
    End Try
    Return False
  End Function

  ''' <summary>
  ''' A missing subkey or value gives an empty string. A non-string value is returned as its
  ''' ToString text. Exceptions are not caught.
  ''' </summary>
  Public Shared Function LoadOnCU(ByVal key As String) As String
    Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryPath, False)
    Dim result As String = String.Empty
    If regKey IsNot Nothing Then
      result = regKey.GetValue(key, String.Empty).ToString()
      regKey.Close()
    End If
    Return result
  End Function

  Public Shared Function LoadOnLM(ByVal key As String) As String
    Try
      Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(RegistryPath, False)
      Dim result As String = String.Empty
      If regKey IsNot Nothing Then
        Dim value As Object = regKey.GetValue(key)
        If value Is Nothing Then
          regKey.Close()
          Return String.Empty
        End If
        ' DirectCast requires a string. Any other value type throws, and the catch below turns
        ' that into an empty string.
        result = DirectCast(value, String)
        regKey.Close()
      End If
      Return result
    Catch ex As Exception
      Return String.Empty
    End Try
  End Function

  ''' <summary>
  ''' Returns True when the subkey exists or could be created. The handle is closed, so callers
  ''' reopen it with the access they need.
  ''' </summary>
  Private Shared Function EnsureCurrentUserKey() As Boolean
    Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryPath, True)
    If regKey Is Nothing Then
      regKey = Registry.CurrentUser.CreateSubKey(RegistryPath)
      If regKey Is Nothing Then
        Return False
      End If
    End If
    regKey.Close()
    Return True
  End Function

  Private Shared Function EnsureLocalMachineKey() As Boolean
    Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(RegistryPath, True)
    If regKey Is Nothing Then
      regKey = Registry.LocalMachine.CreateSubKey(RegistryPath)
      If regKey Is Nothing Then
        Return False
      End If
    End If
    regKey.Close()
    Return True
  End Function

End Class
End Namespace
