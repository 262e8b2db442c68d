Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Module Module2

    ''' <summary>
    ''' Encrypts and decrypts the passwords of the user file with Rijndael (AES) in CBC mode. The key
    ''' is derived from the pass phrase, the salt, the hash algorithm and the iterations; the server
    ''' and the management must use the same values.
    ''' </summary>
    Public Class RijndaelSimple

        Public Shared Function Encrypt(plainText As String, passPhrase As String, saltValue As String, hashAlgorithm As String, passwordIterations As Integer, initVector As String, keySize As Integer) As String
            Using encryptor As ICryptoTransform = CreateCipher(passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize).CreateEncryptor()
                Dim plainBytes As Byte() = Encoding.UTF8.GetBytes(plainText)
                Return Convert.ToBase64String(encryptor.TransformFinalBlock(plainBytes, 0, plainBytes.Length))
            End Using
        End Function

        Public Shared Function Decrypt(cipherText As String, passPhrase As String, saltValue As String, hashAlgorithm As String, passwordIterations As Integer, initVector As String, keySize As Integer) As String
            If cipherText = "" Then Return ""
            Using decryptor As ICryptoTransform = CreateCipher(passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize).CreateDecryptor()
                Dim cipherBytes As Byte() = Convert.FromBase64String(cipherText)
                Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(cipherBytes, 0, cipherBytes.Length))
            End Using
        End Function

        Private Shared Function CreateCipher(passPhrase As String, saltValue As String, hashAlgorithm As String, passwordIterations As Integer, initVector As String, keySize As Integer) As RijndaelManaged
            Dim password As New PasswordDeriveBytes(passPhrase, Encoding.ASCII.GetBytes(saltValue), hashAlgorithm, passwordIterations)
            Dim cipher As New RijndaelManaged
            cipher.Mode = CipherMode.CBC
            cipher.Key = password.GetBytes(keySize \ 8)
            cipher.IV = Encoding.ASCII.GetBytes(initVector)
            Return cipher
        End Function

    End Class

End Module
