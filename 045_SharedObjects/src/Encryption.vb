Imports System.Security.Cryptography
Imports System.Text

Namespace Encryption

    ''' <summary>
    ''' Bytes to encrypt or decrypt, or a key; read and written as text (UTF-8), hex or Base64.
    ''' </summary>
    Public Class Data
        Private mBytes As Byte() = New Byte() {}

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public Property Bytes() As Byte()
            Get
                Return mBytes
            End Get
            Set(ByVal value As Byte())
                mBytes = If(value, New Byte() {})
            End Set
        End Property

        Public Property Text() As String
            Get
                Return Encoding.UTF8.GetString(mBytes)
            End Get
            Set(ByVal value As String)
                mBytes = Encoding.UTF8.GetBytes(If(value, ""))
            End Set
        End Property

        Public Property Hex() As String
            Get
                Return BitConverter.ToString(mBytes).Replace("-", "")
            End Get
            Set(ByVal value As String)
                Dim b(value.Length \ 2 - 1) As Byte
                For i As Integer = 0 To b.Length - 1
                    b(i) = Convert.ToByte(value.Substring(i * 2, 2), 16)
                Next
                mBytes = b
            End Set
        End Property

        Public Function ToBase64() As String
            Return Convert.ToBase64String(mBytes)
        End Function
    End Class

    ''' <summary>
    ''' Symmetric encryption with a key taken from the hash of the key data. With the default
    ''' initialization vector the IV also comes from the key; else a random IV leads the output.
    ''' </summary>
    Public Class Symmetric
        Public Enum Provider
            TripleDES
            Rijndael
            AES256
        End Enum

        Private ReadOnly mProvider As Provider
        Private ReadOnly mUseDefaultIV As Boolean

        Public Sub New(ByVal p As Provider, Optional ByVal useDefaultInitializationVector As Boolean = True)
            mProvider = p
            mUseDefaultIV = useDefaultInitializationVector
        End Sub

        Public Function Encrypt(ByVal d As Data, ByVal key As Data) As Data
            Using alg As SymmetricAlgorithm = CreateAlgorithm(key)
                Dim prefix As Byte() = New Byte() {}
                If Not mUseDefaultIV Then
                    alg.GenerateIV()
                    prefix = alg.IV
                End If
                Using enc As ICryptoTransform = alg.CreateEncryptor()
                    Dim body As Byte() = enc.TransformFinalBlock(d.Bytes, 0, d.Bytes.Length)
                    Dim result As New Data
                    result.Bytes = prefix.Concat(body).ToArray()
                    Return result
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Returns Nothing when the data does not decrypt with this key.
        ''' </summary>
        Public Function Decrypt(ByVal d As Data, ByVal key As Data) As Data
            Using alg As SymmetricAlgorithm = CreateAlgorithm(key)
                Dim block As Integer = alg.BlockSize \ 8
                Dim skip As Integer = If(mUseDefaultIV, 0, block)
                ' Cipher text is whole blocks after the IV; anything else cannot decrypt.
                If d.Bytes.Length - skip <= 0 OrElse (d.Bytes.Length - skip) Mod block <> 0 Then Return Nothing
                If skip > 0 Then alg.IV = d.Bytes.Take(skip).ToArray()
                Try
                    Using dec As ICryptoTransform = alg.CreateDecryptor()
                        Dim result As New Data
                        result.Bytes = dec.TransformFinalBlock(d.Bytes, skip, d.Bytes.Length - skip)
                        Return result
                    End Using
                Catch ex As CryptographicException
                    Return Nothing
                End Try
            End Using
        End Function

        Private Function CreateAlgorithm(ByVal key As Data) As SymmetricAlgorithm
            Dim alg As SymmetricAlgorithm
            Select Case mProvider
                Case Provider.TripleDES
                    alg = System.Security.Cryptography.TripleDES.Create()
                    alg.KeySize = 192
                Case Provider.Rijndael
                    alg = New RijndaelManaged()
                    alg.KeySize = 256
                Case Else
                    alg = Aes.Create()
                    alg.KeySize = 256
            End Select
            Using sha As SHA256 = SHA256.Create()
                Dim h As Byte() = sha.ComputeHash(key.Bytes)
                alg.Key = h.Take(alg.KeySize \ 8).ToArray()
                alg.IV = sha.ComputeHash(h).Take(alg.BlockSize \ 8).ToArray()
            End Using
            Return alg
        End Function
    End Class

    ''' <summary>
    ''' Public-key encryption for a payload sent to a service (005 frmMain's task agent requests).
    ''' The key is the RSA public key in .NET's XML form.
    ''' </summary>
    Public Class AsymmetricRSA
        Public Shared Function RSAEncrypt(data As Byte(), publicKeyXml As String) As Byte()
            Using rsa As New RSACryptoServiceProvider()
                rsa.FromXmlString(publicKeyXml)
                Return rsa.Encrypt(data, True)
            End Using
        End Function
    End Class

End Namespace
