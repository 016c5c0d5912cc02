' Reads and writes bank data for the shared CommonFunctions class. Bank account requests are saved
' and loaded through stored procedures with OleDb parameters, while the other lookups build SQL
' text and either read a single value or fill a DataSet. Methods that take a CaliberData.Data run
' on that object, and the three request methods throw ArgumentNullException when it is Nothing;
' the rest call DT. Row fields that are DBNull are skipped, so model properties keep their
' defaults. Several lookups swallow exceptions and return their starting value (0, "" or False),
' so a failed query can look the same as no match.
Imports System
Imports System.IO
Imports System.Net.Mail
Imports Caliber.Base.Extensions
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports CommonClasses
Imports Caliber.Base.Models
Imports Caliber.TaskAgent
Imports Bank

Partial Public Class CommonFunctions

#Region "BANK"

    Public Shared Sub SaveBankAccountRequest(request As Telmevia.Base.Models.BankAccountRequest, ldt As CaliberData.Data)
        If ldt Is Nothing Then
            Throw New ArgumentNullException("Data class cannot be null.")
        End If
        ' Dim p(5) gives six slots, indices 0 through 5, one per parameter below, so adding a
        ' parameter means growing this bound too.
        Dim p(5) As System.Data.OleDb.OleDbParameter
        p(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, request.AccountId, "@in_AccountID", ParameterDirection.Input, 0)
        p(1) = BuildParam.BuildParam(OleDb.OleDbType.Date, request.SubmittedDate, "@in_SubmitDate", ParameterDirection.Input, 0)
        p(2) = BuildParam.BuildParam(OleDb.OleDbType.VarChar, request.AccountNumber, "@in_AccountNumber", ParameterDirection.Input, 0)
        p(3) = BuildParam.BuildParam(OleDb.OleDbType.Integer, request.Status, "@in_Status", ParameterDirection.Input, 0)
        p(4) = BuildParam.BuildParam(OleDb.OleDbType.Integer, request.UserId, "@in_UserID", ParameterDirection.Input, 0)
        p(5) = BuildParam.BuildParam(OleDb.OleDbType.Integer, request.RequestId, "@io_RequestID", ParameterDirection.InputOutput, 0)
        Try
            Dim errMsg As String = ""
            If Not ldt.ExecuteSP("[SaveBankAccountRequest2]", p, errMsg) Then
                Throw New Exception(errMsg)
            End If
            ' The output is copied only when it is neither DBNull nor Nothing; otherwise the
            ' RequestId the caller passed in is kept.
            If Not IsDBNull(p(5).Value) AndAlso p(5).Value IsNot Nothing Then request.RequestId = p(5).Value
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Always returns an object: when GetBankAccountRequest yields no row, the result is a new
    ''' BankAccountRequest with every property at its default, RequestId included, so callers cannot
    ''' detect "not found" by testing for Nothing. A failed fill throws with the procedure's error
    ''' text.
    ''' </summary>
    Public Shared Function GetBankAccountRequest(requestId As Integer, ldt As CaliberData.Data) As Telmevia.Base.Models.BankAccountRequest
        Dim bankAcctReq As New Telmevia.Base.Models.BankAccountRequest
        If ldt Is Nothing Then
            Throw New ArgumentNullException("Data class cannot be null.")
        End If
        Dim myParams(0) As System.Data.OleDb.OleDbParameter
        myParams(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, requestId, "@in_RequestID", ParameterDirection.Input, 0)

        Try
            Dim ds As New DataSet
            Dim errMsg As String = ""
            If Not ldt.ExecuteSPFill("[GetBankAccountRequest]", myParams, "accts", ds, errMsg) Then
                Throw New Exception(errMsg)
            End If
            If ds.Tables("accts").Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables("accts").Rows(0)
                ' RequestId comes from the argument, not the row, and only the first row is read
                ' even if several come back.
                bankAcctReq.RequestId = requestId

                If Not IsDBNull(row("AccountID")) Then
                    bankAcctReq.AccountId = row("AccountID")
                End If
                If Not IsDBNull(row("SubmittedDate")) Then
                    bankAcctReq.SubmittedDate = row("SubmittedDate")
                End If
                If Not IsDBNull(row("AccountNumber")) Then
                    bankAcctReq.AccountNumber = row("AccountNumber")
                End If
                If Not IsDBNull(row("Status")) Then
                    bankAcctReq.Status = row("Status")
                End If
                If Not IsDBNull(row("UserID")) Then
                    bankAcctReq.UserId = row("UserID")
                End If
            End If

        Catch ex As Exception
            Throw
        End Try

        Return bankAcctReq
    End Function

    ''' <summary>
    ''' Builds one BankAccountRequest per row of GetPendingBankAccountRequests and returns an empty
    ''' list when there are none. RequestID is assigned without a DBNull check, so each row must
    ''' carry it; the other five columns are optional and stay at their defaults when DBNull.
    ''' </summary>
    Public Shared Function GetPendingBankAccountRequests(ldt As CaliberData.Data) As List(Of Telmevia.Base.Models.BankAccountRequest)
        If ldt Is Nothing Then
            Throw New ArgumentNullException("ldt")
        End If
        Dim ds As New DataSet
        Dim errMsg As String = ""
        If Not ldt.ExecuteSPFill("[GetPendingBankAccountRequests]", "accts", ds, errMsg) Then
            Throw New Exception(errMsg)
        End If
        Dim l As New List(Of Telmevia.Base.Models.BankAccountRequest)
        For Each row As DataRow In ds.Tables("accts").Rows
            Dim req As New Telmevia.Base.Models.BankAccountRequest With {
                .RequestId = row("RequestID")
            }
            If Not IsDBNull(row("AccountID")) Then
                req.AccountId = row("AccountID")
            End If
            If Not IsDBNull(row("SubmittedDate")) Then
                req.SubmittedDate = row("SubmittedDate")
            End If
            If Not IsDBNull(row("AccountNumber")) Then
                req.AccountNumber = row("AccountNumber")
            End If
            If Not IsDBNull(row("Status")) Then
                req.Status = row("Status")
            End If
            If Not IsDBNull(row("UserID")) Then
                req.UserId = row("UserID")
            End If
            l.Add(req)
        Next
        Return l
    End Function

    ''' <summary>
    ''' Loads the bank's settings group, decrypts the client ID and secret with DECRYPT64, keeps the
    ''' URL as stored, and then reads MgmtCoID from Banks; everything comes back through the ByRef
    ''' arguments. The return value is set to False only when the settings fill fails. erMsg is
    ''' overwritten by the later checks, so it holds only the last problem found. For example,
    ''' BankID 12 gives the group name "12MOO", since an enum's ToString yields its member name.
    ''' </summary>
    Public Shared Function GetMOOInfo(BankID As Integer, ByRef Url As String, ByRef ClientID As String, ByRef ClientSecret As String, ByRef MgmtCoID As String, ByRef erMsg As String)
        ' The group name is the bank ID followed by the enum member name, as Bank.Save writes it
        ' for a MutualPay bank; it is passed as VarChar(50).
        Dim Credvalues As String = BankID.ToString & AdvancedIntegrationBanks.MOO.ToString
        ' The single parameter is wrapped in an ArrayList and turned back into an array with
        ' ToArray(GetType(OleDbParameter)), which yields an OleDbParameter array matching the
        ' declared type.
        Dim p As OleDb.OleDbParameter() = New ArrayList(
                New OleDb.OleDbParameter() {
                    BuildParam.BuildParam(OleDb.OleDbType.VarChar, sNull(Credvalues, 0, True), "@GroupName", ParameterDirection.Input, 50)
                    }
        ).ToArray(GetType(OleDb.OleDbParameter))

        Dim ds As New DataSet
        If Not DT.ExecuteSPFill("[LoadBulkSettingbyGroupName]", p, "BCS", ds, erMsg) Then
            GetMOOInfo = False
        Else
            'Bank Credential Settings Class
            'Use this to strongly type the Bank Credential Table
            Dim BCS As New Bank.BankCredentialSettings(Credvalues)


            ' Every row is first wrapped as a BankCredentialSetting and collected; the next loop
            ' then picks out the settings it knows by name.
            For Each row As DataRow In ds.Tables("BCS").Rows
                Dim cred As New Bank.BankCredentialSettings.BankCredentialSetting(row)
                BCS.CredentialSettings.Add(cred)
            Next
            For Each cred As Bank.BankCredentialSettings.BankCredentialSetting In BCS.CredentialSettings
                ' Both the setting name and each enum member pass through iNull before comparison.
                ' Settings that match no case are ignored, and if a name appears twice, the later
                ' row overwrites the earlier value.
                Select Case iNull(cred.SettingName, 0, True)
                    Case iNull(AdvancedIntegrationCredentialTypes.AIMOOClientID, 0, True)
                        ClientID = SharedObjects.Functions.DECRYPT64(cred.SettingValue)
                    Case iNull(AdvancedIntegrationCredentialTypes.AIMOOClientSecret, 0, True)
                        ClientSecret = SharedObjects.Functions.DECRYPT64(cred.SettingValue)
                    Case iNull(AdvancedIntegrationCredentialTypes.URL, 0, True)
                        Url = cred.SettingValue
                End Select

            Next

            'We need to ensure that the URL is being passed over from the table correctly. Due to a bug. Then we need to ensure that it has a trailing / 
            If Url.Contains("\") Then
                ' Example: a stored value "a\b" becomes "a/b" here, and the next check then
                ' appends a slash, giving "a/b/".
                Url = Url.Replace("\", "/")
            End If
            ' An empty URL is left empty, and the Url <> "" test runs first so Substring is never
            ' called on a zero-length string.
            If Url <> "" AndAlso Not Url.Substring(Url.Length - 1, 1) = "/" Then
                Url = Url & "/"
            End If

            'Get the MoneyOnObjects Management Company ID from their database for each bank
            Dim sql As String = ""
            sql = "SELECT MgmtCoID FROM Banks WHERE BankID = " & iNull(BankID, 1, True)
            DT.SelectScalarString(sql, MgmtCoID, erMsg)
            ' This check comes before the credentials check, so when both fail, erMsg ends with
            ' only the credentials message.
            If MgmtCoID = "" Then
                erMsg = "Management Company ID Is missing from the bank record."
            End If


            If ClientID = "" Or ClientSecret = "" Or Url = "" Then
                erMsg = "Your credentials are missing. Please check the Advanced Integration settings for the bank in your Master Bank List."
            End If
        End If

    End Function

    ''' <summary>
    ''' Only BillPayment references are looked up: the bank is reached through the debit account of
    ''' the AR transaction whose GLTransactionID equals RefID, and the first row's
    ''' UseAdvancedIntegration is read into ret. Any other RefType returns None without a query, and
    ''' the error text is never passed back.
    ''' </summary>
    Public Shared Function AdvancedBankingIntegrationType(RefType As Integer, RefID As Integer) As AdvancedIntegrationBanks
        Dim ret As AdvancedIntegrationBanks = AdvancedIntegrationBanks.None
        Dim erMsg As String = ""
        Dim sql As String = ""
        Select Case RefType
            Case TransactionTypes.BillPayment
                sql = "SELECT TOP 1 UseAdvancedIntegration FROM Banks b INNER JOIN Accounts a ON b.BankID = a.BankID INNER JOIN ARTransactions art ON a.AccountID = art.DebitAccountID WHERE art.GLTransactionID = " & iNull(RefID, 1, True)
                DT.SelectScalarInteger(sql, ret, erMsg)
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' The WHERE clause requires UseAdvancedIntegration to equal Integrated, so that is the only
    ''' value the query can return; ret starts at None. Deleted banks are excluded.
    ''' </summary>
    Public Shared Function GetAdvancedBankingIntegrationType() As AdvancedIntegrationBanks
        Dim ret As AdvancedIntegrationBanks = AdvancedIntegrationBanks.None
        Dim erMsg As String = ""
        Dim sql As String = ""
        sql = "SELECT TOP 1 UseAdvancedIntegration FROM Banks b WHERE IsDeleted = 0 AND UseAdvancedIntegration = " & iNull(AdvancedIntegrationBanks.Integrated, 1, True)

        DT.SelectScalarInteger(sql, ret, erMsg)
        Return ret
    End Function
    ''' <summary>
    ''' Same check as the parameterless overload, narrowed to a single bank ID.
    ''' </summary>
    Public Shared Function GetAdvancedBankingIntegrationType(bankid As Integer) As AdvancedIntegrationBanks
        Dim ret As AdvancedIntegrationBanks = AdvancedIntegrationBanks.None
        Dim erMsg As String = ""
        Dim sql As String = ""
        sql = "SELECT TOP 1 UseAdvancedIntegration FROM Banks b WHERE IsDeleted = 0 AND UseAdvancedIntegration = " & iNull(AdvancedIntegrationBanks.Integrated, 1, True) & " AND BankID = " & iNull(bankid, 1, True)

        DT.SelectScalarInteger(sql, ret, erMsg)
        Return ret
    End Function

    ''' <summary>
    ''' Looks up the bank name for an account, excluding deleted accounts and deleted banks.
    ''' Exceptions are caught and dropped, so a failure returns the starting value "".
    ''' </summary>
    Public Shared Function GetBankName(AccountID As Integer) As String
        Dim sql As String = ""
        Dim ret As String = ""
        Dim ermsg As String = ""
        Try
            sql = "SELECT b.Name FROM Accounts a INNER JOIN Banks b ON a.BankID = b.BankID WHERE a.IsDeleted = 0 AND b.IsDeleted = 0 AND a.AccountID = " & iNull(AccountID, 1, True)
            DT.SelectScalarString(sql, ret, ermsg)
        Catch ex As Exception

        End Try

        Return ret
    End Function

    Public Shared Function GetClientIDFromBankAccountNumber(BankAccountNumber As String, localDT As CaliberData.Data) As Integer
        Dim ret As Integer = 0
        Dim ermsg As String = ""
        Dim sql As String = ""
        Try
            ' Accounts whose account or client is deleted are excluded. ret starts at 0 and is
            ' returned as is when no client matches; an exception is passed to the caller.
            sql = "SELECT c.ClientID FROM Accounts a INNER JOIN Clients c ON c.ClientID = a.ClientID WHERE c.IsDeleted = 0 AND a.IsDeleted = 0 AND a.BankAccountNumber = " & sNull(BankAccountNumber, 1, True)
            localDT.SelectScalarInteger(sql, ret, ermsg)
        Catch ex As Exception
            Throw
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Uses the same join and filters as GetClientIDFromBankAccountNumber but returns AccountID. An
    ''' exception is caught and its message is kept only in a local, so the caller gets the starting
    ''' value 0.
    ''' </summary>
    Public Shared Function GetAccountIDFromBankAccountNumber(BankAccountNumber As String, localDT As CaliberData.Data) As Integer
        Dim ret As Integer = 0
        Dim ermsg As String = ""
        Dim sql As String = ""
        Try
            sql = "SELECT a.AccountID FROM Accounts a INNER JOIN Clients c ON c.ClientID = a.ClientID WHERE c.IsDeleted = 0 AND a.IsDeleted = 0 AND a.BankAccountNumber = " & sNull(BankAccountNumber, 1, True)
            localDT.SelectScalarInteger(sql, ret, ermsg)
        Catch ex As Exception
            ermsg = ex.Message
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' The reverse of the lookup above, mapping AccountID to its bank account number with the same
    ''' deleted-row filters; a caught exception leaves the result as "".
    ''' </summary>
    Public Shared Function GetBankAccountNumberFromAccountID(AccountID As Integer, localDT As CaliberData.Data) As String
        Dim ret As String = ""
        Dim ermsg As String = ""
        Dim sql As String = ""
        Try
            sql = "SELECT a.BankAccountNumber FROM Accounts a INNER JOIN Clients c ON c.ClientID = a.ClientID WHERE c.IsDeleted = 0 AND a.IsDeleted = 0 AND a.AccountID = " & iNull(AccountID, 1, True)
            localDT.SelectScalarString(sql, ret, ermsg)
        Catch ex As Exception
            ermsg = ex.Message
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Runs GetQUAVENOBankInfo for the account through DT and converts both numbers with decNull.
    ''' If several rows come back, the last row's values remain. If the fill fails or throws, both
    ''' ByRef arguments keep whatever the caller passed in.
    ''' </summary>
    Public Shared Sub GetQUAVENOBankInfo(AccountID As Integer, ByRef RoutingNumber As Decimal, ByRef AccountNumber As Decimal)
        Dim ds As New DataSet
        Dim ermsg As String = ""
        Dim sql As String = ""
        Try
            sql = "EXEC GetQUAVENOBankInfo " & iNull(AccountID, 1, True)
            If DT.SelectFill(sql, "QUAVENO", ds, ermsg) Then
                For Each row As DataRow In ds.Tables("QUAVENO").Rows
                    RoutingNumber = decNull(row("RoutingNumber"), 0, True, Nothing)
                    AccountNumber = decNull(row("BankAccountNumber"), 0, True, Nothing)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    'Added for GetAllClients SDK Integration
    Public Shared Function LoadAllClients(ldt As CaliberData.Data) As List(Of HomeownersAssociation)
        ' Maps each row of LoadAllClients to a HomeownersAssociation. A failed fill throws with
        ' its error text, and each DBNull column leaves that property at its default.
        Dim ds As New DataSet
        Dim ErMsg As String = String.Empty
        Dim HoaList As New List(Of HomeownersAssociation)

        If Not ldt.SelectFill("EXEC LoadAllClients", "clients", ds, ErMsg) Then
            Throw New Exception(ErMsg)
        End If

        For Each row As DataRow In ds.Tables("clients").Rows
            Dim Hoa As New HomeownersAssociation()

            If Not IsDBNull(row("ClientName")) Then
                Hoa.ClientName = row("ClientName")
            End If
            If Not IsDBNull(row("DivisionID")) Then
                Hoa.DivisionId = row("DivisionID")
            End If
            If Not IsDBNull(row("ClientID")) Then
                Hoa.ClientId = row("ClientID")
            End If
            If Not IsDBNull(row("ClientCode")) Then
                Hoa.ClientCode = row("ClientCode")
            End If
            If Not IsDBNull(row("APBasis")) Then
                ' The basis, GL account and month columns are converted with CInt, and the two
                ' flags below with CBool; the first four columns are assigned directly.
                Hoa.ApBasis = CInt(row("APBasis"))
            End If
            If Not IsDBNull(row("APGLAccountID")) Then
                Hoa.ApGlAccountId = CInt(row("APGLAccountID"))
            End If
            If Not IsDBNull(row("ARBasis")) Then
                Hoa.ArBasis = CInt(row("ARBasis"))
            End If
            If Not IsDBNull(row("LastPaymentGLAccountID")) Then
                Hoa.LastPaymentGlAccountId = CInt(row("LastPaymentGLAccountID"))
            End If
            If Not IsDBNull(row("FYStartMonth")) Then
                Hoa.FyStartMonth = CInt(row("FYStartMonth"))
            End If
            If Not IsDBNull(row("CostCenters")) Then
                Hoa.CostCenters = CBool(row("CostCenters"))
            End If
            If Not IsDBNull(row("Inactive")) Then
                Hoa.Inactive = CBool(row("Inactive"))
            End If

            HoaList.Add(Hoa)
        Next

        Return HoaList
    End Function

    ''' <summary>
    ''' Same as the overload above, except that it runs on the data object passed in instead of DT.
    ''' </summary>
    Public Shared Sub GetQUAVENOBankInfo(AccountID As Integer, ByRef RoutingNumber As Decimal, ByRef AccountNumber As Decimal, localDT As CaliberData.Data)
        Dim ds As New DataSet
        Dim ermsg As String = ""
        Dim sql As String = ""
        Try
            sql = "EXEC GetQUAVENOBankInfo " & iNull(AccountID, 1, True)
            If localDT.SelectFill(sql, "QUAVENO", ds, ermsg) Then
                For Each row As DataRow In ds.Tables("QUAVENO").Rows
                    RoutingNumber = decNull(row("RoutingNumber"), 0, True, Nothing)
                    AccountNumber = decNull(row("BankAccountNumber"), 0, True, Nothing)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Reads only BankAccountNumber; the last row wins, and a failed or throwing call leaves the
    ''' argument unchanged.
    ''' </summary>
    Public Shared Sub GetELMENIABankInfo(AccountID As Integer, ByRef AccountNumber As Decimal)
        Dim ds As New DataSet
        Dim ermsg As String = ""
        Dim sql As String = ""
        Try
            sql = "EXEC GetELMENIABankInfo " & iNull(AccountID, 1, True)
            If DT.SelectFill(sql, "ELMENIA", ds, ermsg) Then
                For Each row As DataRow In ds.Tables("ELMENIA").Rows
                    AccountNumber = decNull(row("BankAccountNumber"), 0, True, Nothing)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    'Sets the value used to determine if a bank is QUAVENO or not. This distinction is used to set the photoEx in the export file
    Public Shared Function BankIsQUAVENO(AccountID As Integer, Optional bCheckForNoPositivePay As Boolean = False) As Boolean
        ' Delegates to the four-argument overload with DT, and the error text it receives is
        ' discarded here.
        Dim ermsg As String = ""
        Return BankIsQUAVENO(AccountID, bCheckForNoPositivePay, ermsg, DT)
    End Function
    Public Shared Function BankIsQUAVENO(AccountID As Integer, bCheckForNoPositivePay As Boolean, ByRef ermsg As String, ldt As CaliberData.Data) As Boolean
        Dim ret As Boolean = False
        Dim sql As String = ""
        Try
            Dim plutusdb As String = ""
            ' The account ID and the positive-pay flag go to IsBankQUAVENO as two positional
            ' arguments, converted with iNull and bNull.
            sql = "EXEC IsBankQUAVENO " & iNull(AccountID, 1, True) & ", " & bNull(bCheckForNoPositivePay, 1, True)
            ' A failure is written to ermsg, and the result stays False. False alone does not
            ' tell a non-QUAVENO bank from a failed call.
            ldt.SelectScalarObject(sql, ret, "b", plutusdb)
        Catch ex As Exception
            ermsg = ex.Message
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Works like BankIsQUAVENO on DT, but has no positive-pay flag and drops exceptions without
    ''' any error text, so False also covers a failed call.
    ''' </summary>
    Public Shared Function BankIsELMENIA(AccountID As Integer) As Boolean
        Dim ret As Boolean = False
        Dim sql As String = ""
        Try
            Dim plutusdb As String = ""
            sql = "EXEC IsBankELMENIA " & iNull(AccountID, 1, True)
            DT.SelectScalarObject(sql, ret, "b", plutusdb)
        Catch ex As Exception

        End Try
        Return ret
    End Function

#End Region

End Class
