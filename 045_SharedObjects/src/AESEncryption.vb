Imports System.Security.Cryptography
Imports System.Text

Namespace Encryption

    ''' <summary>How encrypted bytes are written out as text.</summary>
    Public Enum CipherTextFormat
        Base64
        Hex
    End Enum

    ''' <summary>
    ''' AES with the mode, padding, key size and block size given, the key and IV taken as UTF-8
    ''' text (the QR code for the community manager app is encrypted so).
    ''' </summary>
    Public Class AESEncryption
        Private ReadOnly mMode As CipherMode
        Private ReadOnly mPadding As PaddingMode
        Private ReadOnly mKeySize As Integer
        Private ReadOnly mBlockSize As Integer

        Public Sub New(mode As CipherMode, padding As PaddingMode, keySize As Integer, blockSize As Integer)
            mMode = mode
            mPadding = padding
            mKeySize = keySize
            mBlockSize = blockSize
        End Sub

        Public Function encrypt(plainText As String, key As String, iv As String, format As CipherTextFormat) As String
            Using aes As Aes = Aes.Create()
                aes.KeySize = mKeySize
                aes.BlockSize = mBlockSize
                aes.Mode = mMode
                aes.Padding = mPadding
                aes.Key = Encoding.UTF8.GetBytes(key)
                aes.IV = Encoding.UTF8.GetBytes(iv)
                Dim data As Byte() = Encoding.UTF8.GetBytes(If(plainText, ""))
                Using enc As ICryptoTransform = aes.CreateEncryptor()
                    Dim cipher As Byte() = enc.TransformFinalBlock(data, 0, data.Length)
                    If format = CipherTextFormat.Hex Then Return BitConverter.ToString(cipher).Replace("-", "")
                    Return Convert.ToBase64String(cipher)
                End Using
            End Using
        End Function
    End Class
End Namespace
