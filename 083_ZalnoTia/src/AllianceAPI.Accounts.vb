Partial Public Class AllianceAPI

    ''' <summary>
    ''' Loads the management company's accounts at the bank into accounts. False, with the bank's
    ''' reason in eMsg, when the bank refuses or the call fails.
    ''' </summary>
    Public Function GetAccountList(ByRef accounts As List(Of AccountInformation), ByRef eMsg As String) As Boolean
        Try
            Dim response As ListAccountsResponse = Post(Of ListAccountsResponse)("ListAccounts", New With {.ManagementCompanyId = mMgmtCoId})
            If response Is Nothing OrElse Not response.IsSuccessful Then
                eMsg = If(response Is Nothing, "", response.StatusMessage)
                Return False
            End If
            accounts = If(response.Accounts, New List(Of AccountInformation))
            Return True
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function
End Class
