Imports System.Security.Cryptography
Imports System.Text

Public NotInheritable Class Encrypt
  Private TripleDes As New TripleDESCryptoServiceProvider

  Public Sub New(ByVal key As String)
    ' Initialize the crypto tools with encryption key
    TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
    TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
  End Sub

  Private Function TruncateHash( _
      ByVal key As String, ByVal length As Integer) As Byte()

    Dim Sha1 As New SHA1CryptoServiceProvider
    ' Hash the key
    Dim KeyBytes() As Byte = _
        System.Text.Encoding.Unicode.GetBytes(key)
    Dim HashBytes() As Byte = Sha1.ComputeHash(KeyBytes)
    ReDim Preserve HashBytes(length - 1)
    Return HashBytes
  End Function

  Public Function EncryptData( _
        ByVal plaintext As String) As String

    ' Convert from text to bytes
    Dim plaintextBytes() As Byte = _
          System.Text.Encoding.Unicode.GetBytes(plaintext)

    Dim ms As New System.IO.MemoryStream
    Dim encStream As New CryptoStream(ms, _
        TripleDes.CreateEncryptor(), CryptoStreamMode.Write)
    ' Write bytes to the encryption stream, then flush
    encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
    encStream.FlushFinalBlock()

    ' Convert to a base 64 encoded string
    Dim ciphertext As String = _
        Convert.ToBase64String(ms.ToArray)

    Return ciphertext

  End Function

End Class
