''' <summary>
''' Builds a QR code when the form loads. A JSON-style string is made from the management customer
''' ID and the current user's RefID, and the CAMApiURL setting is added when it is non-empty; if
''' reading that setting throws, the braces are simply closed. The string is then encrypted with
''' AES-CBC and PKCS7 padding using the form's key and IV. QRCoder renders the Base64 ciphertext at
''' ECC level Q into picQRCode, and OK closes the form.
''' </summary>
Public Class frmCommunityManagerQRCode

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Dim AESKey As String = "YOUR_AES_KEY_PLACEHOLDER_32CHARS"
    Dim AESIVKey As String = "YOUR_AES_IV_HERE"

    Private Sub frmCommunityManagerQRCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim qrStr As String = "{""CustomerId"": " & gMgmtCO.CustomerID.ToString & ", ""UserId"": " & SharedObjects.Globals.gUsr.RefID.ToString
        Try
            Dim camApiUrl As String = Common_Objects.QRGenerator.GetSetting("CAMApiURL")
            qrStr &= IIf(String.IsNullOrEmpty(camApiUrl), "", ", ""ApiUrl"" : """ & camApiUrl & """") & "}"

        Catch ex As Exception
            qrStr &= "}"
        End Try

        Dim encryptedQRStr = New Encryption.AESEncryption(System.Security.Cryptography.CipherMode.CBC,
                                                          System.Security.Cryptography.PaddingMode.PKCS7, 256, 128).encrypt(qrStr, AESKey, AESIVKey, Encryption.CipherTextFormat.Base64)

        ' create a QR code generator
        Dim qrGen = New QRCoder.QRCodeGenerator()
        Dim qrData = qrGen.CreateQrCode(encryptedQRStr, QRCoder.QRCodeGenerator.ECCLevel.Q)
        Dim qrCode = New QRCoder.QRCode(qrData)
        Dim qrCodeImage = qrCode.GetGraphic(20)
        ' set the qr code image to the picture box 
        picQRCode.Image = qrCodeImage
    End Sub

End Class
