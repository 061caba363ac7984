Imports System.Security.Cryptography
Imports System.Text

Namespace RhinoNestTools
Public NotInheritable Class Encryption

  ''' <summary>
  ''' Shared provider used by both Encrypt and Decrypt. Each call sets Key and Mode again before
  ''' transforming, so both directions run with the same key and ECB mode.
  ''' </summary>
  Private Shared ReadOnly TripleDes As New TripleDESCryptoServiceProvider()
  Private Shared ReadOnly HashProvider As New MD5CryptoServiceProvider()

  Private Const EncryptionKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

  Private Sub New()
  End Sub

  ''' <summary>
  ''' The MD5 digest is 16 bytes, which TripleDES accepts directly as a key.
  ''' </summary>
  Private Shared Function HashKey(ByVal value As String) As Byte()
    Return HashProvider.ComputeHash(Encoding.ASCII.GetBytes(value))
  End Function

  ''' <summary>
  ''' Null or empty input, text that is not Base64 and a failed decryption all return an empty
  ''' string instead of throwing. Callers therefore treat each of these as "no value".
  ''' </summary>
  Public Shared Function Decrypt(ByVal encryptedString As String) As String
    If String.IsNullOrEmpty(encryptedString) Then
      Return String.Empty
    End If
    Try
      TripleDes.Key = HashKey(EncryptionKey)
      TripleDes.Mode = CipherMode.ECB
      Dim buffer As Object = Convert.FromBase64String(encryptedString)
      Return Encoding.ASCII.GetString(TripleDes.CreateDecryptor().TransformFinalBlock(buffer, 0, buffer.Length))
    Catch
      Return String.Empty
    End Try
  End Function

  ''' <summary>
  ''' Produces Base64 text that Decrypt reverses. The text is encoded as ASCII, so any non-ASCII
  ''' character comes back as '?'. Unlike Decrypt, there is no guard for empty or null input.
  ''' </summary>
  Public Shared Function Encrypt(ByVal stringToEncrypt As String) As String
    TripleDes.Key = HashKey(EncryptionKey)
    TripleDes.Mode = CipherMode.ECB
    Dim buffer As Object = Encoding.ASCII.GetBytes(stringToEncrypt)
    Return Convert.ToBase64String(TripleDes.CreateEncryptor().TransformFinalBlock(buffer, 0, buffer.Length))
  End Function

End Class
End Namespace
