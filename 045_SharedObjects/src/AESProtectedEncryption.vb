Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' AES-256 (CBC, PKCS7) with the key taken from the SHA-256 hash of the given key bytes. With
''' randomIV a fresh IV leads the output; else the IV comes from the key.
''' </summary>
Public Class AESProtectedEncryption

    Public Function EncryptAES(ByVal plainText As String, ByVal key As Byte(), ByVal randomIV As Boolean) As Byte()
        Using aes As Aes = CreateAes(key)
            Dim prefix As Byte() = New Byte() {}
            If randomIV Then
                aes.GenerateIV()
                prefix = aes.IV
            End If
            Dim data As Byte() = Encoding.UTF8.GetBytes(If(plainText, ""))
            Using enc As ICryptoTransform = aes.CreateEncryptor()
                Return prefix.Concat(enc.TransformFinalBlock(data, 0, data.Length)).ToArray()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Throws CryptographicException when the bytes were not made with this key.
    ''' </summary>
    Public Function DecryptAES(ByVal cipher As Byte(), ByVal key As Byte(), ByVal randomIV As Boolean) As String
        Using aes As Aes = CreateAes(key)
            Dim skip As Integer = 0
            If randomIV Then
                skip = aes.BlockSize \ 8
                If cipher.Length < skip Then Throw New CryptographicException("The data is too short.")
                aes.IV = cipher.Take(skip).ToArray()
            End If
            Using dec As ICryptoTransform = aes.CreateDecryptor()
                Return Encoding.UTF8.GetString(dec.TransformFinalBlock(cipher, skip, cipher.Length - skip))
            End Using
        End Using
    End Function

    Private Shared Function CreateAes(ByVal key As Byte()) As Aes
        Dim aes As Aes = Aes.Create()
        aes.KeySize = 256
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        Using sha As SHA256 = SHA256.Create()
            aes.Key = sha.ComputeHash(key)
            aes.IV = sha.ComputeHash(aes.Key).Take(16).ToArray()
        End Using
        Return aes
    End Function
End Class
