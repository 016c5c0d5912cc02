' Reads a local file, Base64-encodes it and uploads it as a payer file through the TALBERO
' DataVault SDK, returning success as a Boolean and any failure text through the ByRef erMsg.
Imports System.IO
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports EventFactory

Partial Public Class LockboxValidationFile
    Private Function UploadFileForTALBEROAutomation(filename As String, mgmtcoid As String, filepath As String, ldt As CaliberData.Data, ppbiset As PPBIAPISetting, ByRef erMsg As String) As Boolean
        Try
            ' The whole file is read into memory; a missing or unreadable path throws and ends in
            ' the Catch.
            Dim pbytes = File.ReadAllBytes(filepath)
            Dim pb64 = Convert.ToBase64String(pbytes)

            Dim NewFile As New TALBERO.DataVault.Sdk.PayerFile
            NewFile.CompanyID = mgmtcoid
            NewFile.FileData = pb64
            NewFile.FileName = filename

            Dim apiConfig As New TALBERO.DataVault.Sdk.ApiTaskConfig
            apiConfig.Version = "1"
            apiConfig.BaseUrl = "https://api.ppbdata.com"
            apiConfig.ClientID = ppbiset.PPBIAPICode
            ' The ClientID and ClientSecret come from the passed settings object.
            apiConfig.ClientSecret = ppbiset.QUAVENOPassword

            Dim api As New TALBERO.DataVault.Sdk.FileResource(apiConfig)

            Dim startdate As DateTime = Now

            Dim result = api.UploadPayer(NewFile)
            Dim totaltime As Integer = DateDiff(DateInterval.Second, Now, startdate)
            If result.Succeeded = False Then
                ' Failure text joins the error code, details and message.
                erMsg = result.Error.ErrorCode & "  " & result.Error.ErrorDetails & " - " & result.Error.ErrorMessage
                Return False
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        ' Reached only when no exception occurred and Succeeded was true; erMsg is left unchanged
        ' here.
        Return True
    End Function

End Class
