' Stand-in for the small outside helper class RijndaelSimple that the program calls to encrypt
' and decrypt short strings with a pass phrase (see README.md). Written from the program's calls
' on the framework's own Rijndael (AES) and PasswordDeriveBytes: text in, Base64 text out.
Imports System.Security.Cryptography
Imports System.Text

Public Class RijndaelSimple

    Private Shared Function CreateCipher(ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String,
                                         ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As RijndaelManaged
        Dim password As New PasswordDeriveBytes(passPhrase, Encoding.ASCII.GetBytes(saltValue), hashAlgorithm, passwordIterations)
        Dim cipher As New RijndaelManaged()
        cipher.Mode = CipherMode.CBC
        cipher.Key = password.GetBytes(keySize \ 8)
        cipher.IV = Encoding.ASCII.GetBytes(initVector)
        Return cipher
    End Function

    ''' <summary>Encrypts plainText (UTF-8) and returns the cipher bytes as Base64.</summary>
    Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String,
                                   ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Using cipher As RijndaelManaged = CreateCipher(passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            Dim data As Byte() = Encoding.UTF8.GetBytes(plainText)
            Using enc As ICryptoTransform = cipher.CreateEncryptor()
                Return Convert.ToBase64String(enc.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Using
    End Function

    ''' <summary>The reverse of Encrypt: Base64 cipher text back to the plain text.</summary>
    Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String,
                                   ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Using cipher As RijndaelManaged = CreateCipher(passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            Dim data As Byte() = Convert.FromBase64String(cipherText)
            Using dec As ICryptoTransform = cipher.CreateDecryptor()
                Return Encoding.UTF8.GetString(dec.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Using
    End Function
End Class
