' Loads integration credentials and account records through CaliberData.Data stored procedures,
' and maps each result row onto output parameters or objects. GetPPBIAPIInfo and GetAABAPIInfo
' fill ByRef strings from a single-table query. The first decrypts two of those strings, and the
' second lets an integration partner token override the stored key. LoadTransactionAccounts builds
' TransactionAccount objects and joins in system account ids from GetSystemTAccts, which is given
' the same connection. GetClientBankAccounts and GetAllBankAccounts share one row-to-Account
' mapping and differ only in the procedure and its parameter; each makes a further GetBank call
' per row.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports Integrations
Imports SharedObjects
Imports System.Web

Partial Public Class CommonFunctions

    ''' <summary>
    ''' Fills three ByRef outputs from the GetPPBIAPIInfo result. apicode and apipwd are cleared
    ''' first but companyid is not, so when the query fails or returns no rows, companyid keeps
    ''' whatever value the caller passed in. Any exception is caught and ignored, which leaves the
    ''' outputs as far as they got, so callers can judge the outcome only from the output values.
    ''' </summary>
    Public Shared Sub GetPPBIAPIInfo(ByVal RefType As Integer, ByVal RefID As Integer, ByRef companyid As String, ByRef apicode As String, ByRef apipwd As String, ByVal localDT As CaliberData.Data)
        Dim rst As New DataSet
        Dim strError As String = ""
        apicode = ""
        apipwd = ""
        Dim myQuery As String = ""

        Try
            myQuery = "EXEC GetPPBIAPIInfo " & xNullFunctions.iNull(RefType, 1, True) & ", " & xNullFunctions.iNull(RefID, 1, True)
            ' SelectFill reports failure by returning False with a message in strError, which is
            ' not examined here; the outputs then stay as initialised above.
            If localDT.SelectFill(myQuery, "QUAVENO", rst, strError) Then
                ' If several rows come back, each one overwrites the outputs, so the last row's
                ' values are the ones returned.
                For Each mySingleRow As DataRow In rst.Tables("QUAVENO").Rows
                    companyid = xNullFunctions.sNull(mySingleRow("PPBIBEBCompanyID"))
                    ' The stored code and password are passed through DECRYPT64 before being
                    ' handed back, while companyid is returned unchanged.
                    apicode = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(mySingleRow("PPBIAPICode")))
                    apipwd = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(mySingleRow("PPBIPWD")))
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the management company id and auth key for a reference, running SelectFill on the
    ''' shared DT member instead of on a caller-supplied connection. Both outputs are cleared first,
    ''' so an empty or failed query leaves them as empty strings unless the partner token below
    ''' applies.
    ''' </summary>
    Public Shared Sub GetAABAPIInfo(ByVal RefType As Integer, ByVal RefID As Integer, ByRef mgmtcoid As String, ByRef mgmtcoauthkey As String)
        Dim rst As New DataSet
        Dim strError As String = ""
        mgmtcoid = ""
        mgmtcoauthkey = ""
        Dim myQuery As String = ""

        Try
            myQuery = "EXEC GetAABAPIInfo " & xNullFunctions.iNull(RefType, 1, True) & ", " & xNullFunctions.iNull(RefID, 1, True)
            If DT.SelectFill(myQuery, "ELMENIA", rst, strError) Then
                ' With several rows, the last row's values win.
                For Each mySingleRow As DataRow In rst.Tables("ELMENIA").Rows
                    mgmtcoauthkey = xNullFunctions.sNull(mySingleRow("ELMENIAMgmtCoAuthKey"))
                    mgmtcoid = xNullFunctions.sNull(mySingleRow("MgmtCoID"))
                Next
            End If
            ' The partner lookup runs whether or not the query returned rows, so a token can be
            ' supplied even when no database row exists; mgmtcoid then stays empty.
            Dim partner = GetIntegrationPartner(15)


            If partner IsNot Nothing AndAlso Not String.IsNullOrEmpty(partner.Token) Then
                ' A non-empty token from integration partner 15 replaces the auth key read
                ' from the database, so the stored ELMENIAMgmtCoAuthKey is used only when that
                ' partner or its token is absent.
                mgmtcoauthkey = partner.Token
            End If
        Catch ex As Exception

            ' Any failure in the query, the row reading or the partner lookup is rethrown as this
            ' one generic exception, and because the outputs are ByRef they may already be partly
            ' set when it reaches the caller.
            Throw New Exception("Unable to load ELMENIA API information.")
        End Try
    End Sub

    ''' <summary>
    ''' Maps every TAcctID to its SystemTAcctID, storing an empty string when that column is DBNull.
    ''' For rows (5, NULL) and (7, "X") the result is {5: "", 7: "X"}. A repeated TAcctID makes
    ''' Dictionary.Add throw, and a failed procedure call or a missing result table throws as well.
    ''' </summary>
    Private Shared Function GetSystemTAccts(ByVal ldt As CaliberData.Data) As Dictionary(Of Integer, String)
        If ldt Is Nothing Then
            Throw New ArgumentNullException("ldt")
        End If

        Dim dataset As New DataSet
        Dim error_message = String.Empty

        If Not ldt.ExecuteSPFill("[GetSystemTAccts]", "accts", dataset, error_message) Then
            Throw New Exception(error_message)
        End If

        If dataset.Tables("accts") Is Nothing Then
            Throw New Exception("Unable to load transaction accounts from the database.")
        End If

        Dim tacctids_systemtacctids As New Dictionary(Of Integer, String)

        For Each dRow As DataRow In dataset.Tables("accts").Rows
            ' The key is added with an empty value first, so the null check below only has to
            ' overwrite it.
            tacctids_systemtacctids.Add(dRow("TAcctID"), String.Empty)
            If Not IsDBNull(dRow("SystemTAcctID")) Then
                tacctids_systemtacctids(dRow("TAcctID")) = dRow("SystemTAcctID")
            End If
        Next

        Return tacctids_systemtacctids
    End Function

    ''' <summary>
    ''' Runs LoadTransactionAccounts and builds one TransactionAccount per row. Only non-null
    ''' columns are copied, so null columns keep the new object's default values. System account ids
    ''' come from a second procedure call through GetSystemTAccts on the same connection.
    ''' </summary>
    Public Shared Function LoadTransactionAccounts(ByVal ldt As CaliberData.Data) As List(Of TransactionAccount)

        If ldt Is Nothing Then
            Throw New ArgumentNullException("ldt")
        End If

        Dim dataset As New DataSet
        Dim error_message = String.Empty

        If Not ldt.ExecuteSPFill("[LoadTransactionAccounts]", "accts", dataset, error_message) Then
            Throw New Exception(error_message)
        End If

        If dataset.Tables("accts") Is Nothing Then
            Throw New Exception("Unable to load transaction accounts from the database.")
        End If

        Dim tacctids_systemtacctids As New Dictionary(Of Integer, String)
        ' Any failure from GetSystemTAccts, including a duplicate TAcctID, is ignored. The
        ' dictionary then stays empty, so no account gets a SystemTAcctID, but the accounts
        ' themselves still load.
        Try
            tacctids_systemtacctids = GetSystemTAccts(ldt)
        Catch ex As Exception

        End Try

        Dim accts As New List(Of TransactionAccount)

        For Each dRow As DataRow In dataset.Tables("accts").Rows
            Dim acct As New TransactionAccount

            If Not IsDBNull(dRow("TAcctID")) Then acct.TAcctID = xNullFunctions.iNull(dRow("TAcctID"))
            If Not IsDBNull(dRow("TAcctName")) Then acct.TAcctName = xNullFunctions.sNull(dRow("TAccTName"))
            If Not IsDBNull(dRow("Description")) Then acct.Description = xNullFunctions.sNull(dRow("Description"))
            If Not IsDBNull(dRow("DefaultLinkToClient")) Then acct.DefaultLinkToClient = xNullFunctions.bNull(dRow("DefaultLinkToClient"))
            If Not IsDBNull(dRow("InterestBearing")) Then acct.InterestBearing = xNullFunctions.bNull(dRow("InterestBearing"))
            If Not IsDBNull(dRow("Interest")) Then acct.Interest = xNullFunctions.fNull(dRow("Interest"))
            If Not IsDBNull(dRow("ACHOutputAccount")) Then acct.ACHOutputAccount = xNullFunctions.bNull(dRow("ACHOutputAccount"))
            If Not IsDBNull(dRow("IsDefault")) Then acct.IsDefault = xNullFunctions.bNull(dRow("IsDefault"))
            If Not IsDBNull(dRow("SecDeposit")) Then acct.SecurityDepositAccount = xNullFunctions.bNull(dRow("SecDeposit"))

            ' An account with no entry in the map keeps SystemTAcctID unset, while one whose row
            ' had a DBNull SystemTAcctID gets an empty string.
            If tacctids_systemtacctids.ContainsKey(acct.TAcctID) Then
                acct.SystemTAcctID = tacctids_systemtacctids.Item(acct.TAcctID)
            End If

            accts.Add(acct)
        Next

        Return accts

    End Function



    ''' <summary>
    ''' Delegates to the two-argument GetBank overload, passing the shared DT member as the
    ''' connection.
    ''' </summary>
    Private Shared Function GetBank(ByVal bankId As Integer) As Bank
        Return GetBank(bankId, DT)
    End Function

    Public Shared Function GetClientBankAccounts(ByVal clientId As Integer, ByVal ldt As CaliberData.Data) As List(Of Account)
        Dim sp_params(0) As System.Data.OleDb.OleDbParameter
        Dim rst As DataSet = New DataSet


        Dim myQuery As String = ""
        Dim items As New List(Of Account)
        If ldt Is Nothing Then Throw New ArgumentNullException()

        sp_params(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, clientId, "@ClientID", ParameterDirection.Input, 0)

        If Not ldt.ExecuteSPFill("[LoadBankAccountsForClientID]", sp_params, "accts", rst, myQuery) Then
            Throw New Exception(myQuery)
        End If

        If rst.Tables.Contains("accts") Then
            For Each dr As DataRow In rst.Tables("accts").Rows
                Dim act As New Account(ldt.ConnectionString, ldt.URL, ldt.ConnectionType)

                act.AccountID = xNullFunctions.iNull(dr("AccountID"))
                act.ClientID = xNullFunctions.iNull(dr("ClientID"))
                act.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
                act.AccountName = xNullFunctions.sNull(dr("AccountName"))
                act.AccountTypeID = xNullFunctions.iNull(dr("AccountTypeID"))
                act.DisplayOrder = xNullFunctions.iNull(dr("DisplayOrder"))
                act.ParentID = xNullFunctions.iNull(dr("ParentID"))
                act.Description = xNullFunctions.sNull(dr("Description"))


                ' Each row makes its own GetBank call against ldt, so a list of N accounts means N
                ' extra GetBank calls beyond the one procedure call.
                If dr("BankID") IsNot Nothing Then
                    act.Bank = GetBank(xNullFunctions.iNull(dr("BankID")), ldt)
                End If

                act.BankAccountNumber = xNullFunctions.sNull(dr("BankAccountNumber"))
                act.CheckNumberSeries = xNullFunctions.iNull(dr("CheckNumberSeries"))
                act.StartingCheckNumber = xNullFunctions.iNull(dr("StartingCheckNumber"))
                act.ACHAccount = xNullFunctions.bNull(dr("ACHAccount"))
                act.ShowBankAddress = xNullFunctions.bNull(dr("ShowBankAddress"))
                act.ShowLocation = xNullFunctions.bNull(dr("ShowLocation"))
                act.ShowFractional = xNullFunctions.bNull(dr("ShowFractional"))
                act.ShowAccountName = xNullFunctions.sNull(dr("ShowAccountName"))
                act.UseName = xNullFunctions.bNull(dr("UseName"))
                act.UseOther = xNullFunctions.bNull(dr("UseOther"))
                act.OtherName = xNullFunctions.sNull(dr("OtherName"))
                act.Reserve = xNullFunctions.bNull(dr("Reserve"))
                act.TransferToReserve = xNullFunctions.bNull(dr("TransferToReserve"))
                act.ACHCompanyIDString = xNullFunctions.sNull(dr("ACHCompanyID"))
                act.OverrideDigitalSignature = xNullFunctions.bNull(dr("OverrideDigitalSignature"))
                act.ThresholdAmount = xNullFunctions.decNull(dr("ThresholdAmount"))
                items.Add(act)

            Next
        End If

        Return items
    End Function


    Public Shared Function GetAllBankAccounts(bankId As Integer, ByVal ldt As CaliberData.Data) As List(Of Account)

        Dim sp_params(0) As System.Data.OleDb.OleDbParameter
        Dim rst As DataSet = New DataSet


        Dim myQuery As String = ""
        Dim items As New List(Of Account)
        If ldt Is Nothing Then Throw New ArgumentNullException()

        sp_params(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, bankId, "@in_BankID", ParameterDirection.Input, 0)

        ' On failure, myQuery holds the error text from ExecuteSPFill, and that text becomes the
        ' exception message.
        If Not ldt.ExecuteSPFill("[LoadBankAccountsByBankID]", sp_params, "accts", rst, myQuery) Then
            Throw New Exception(myQuery)
        End If

        If rst.Tables.Contains("accts") Then
            For Each dr As DataRow In rst.Tables("accts").Rows
                Dim act As New Account(ldt.ConnectionString, ldt.URL, ldt.ConnectionType)

                act.AccountID = xNullFunctions.iNull(dr("AccountID"))
                act.ClientID = xNullFunctions.iNull(dr("ClientID"))
                act.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
                act.AccountName = xNullFunctions.sNull(dr("AccountName"))
                act.AccountTypeID = xNullFunctions.iNull(dr("AccountTypeID"))
                act.DisplayOrder = xNullFunctions.iNull(dr("DisplayOrder"))
                act.ParentID = xNullFunctions.iNull(dr("ParentID"))
                act.Description = xNullFunctions.sNull(dr("Description"))


                If dr("BankID") IsNot Nothing Then
                    act.Bank = GetBank(xNullFunctions.iNull(dr("BankID")), ldt)
                End If

                act.BankAccountNumber = xNullFunctions.sNull(dr("BankAccountNumber"))
                act.CheckNumberSeries = xNullFunctions.iNull(dr("CheckNumberSeries"))
                act.StartingCheckNumber = xNullFunctions.iNull(dr("StartingCheckNumber"))
                act.ACHAccount = xNullFunctions.bNull(dr("ACHAccount"))
                act.ShowBankAddress = xNullFunctions.bNull(dr("ShowBankAddress"))
                act.ShowLocation = xNullFunctions.bNull(dr("ShowLocation"))
                act.ShowFractional = xNullFunctions.bNull(dr("ShowFractional"))
                act.ShowAccountName = xNullFunctions.sNull(dr("ShowAccountName"))
                act.UseName = xNullFunctions.bNull(dr("UseName"))
                act.UseOther = xNullFunctions.bNull(dr("UseOther"))
                act.OtherName = xNullFunctions.sNull(dr("OtherName"))
                act.Reserve = xNullFunctions.bNull(dr("Reserve"))
                act.TransferToReserve = xNullFunctions.bNull(dr("TransferToReserve"))

                act.ACHCompanyIDString = xNullFunctions.sNull(dr("ACHCompanyID"))

                act.OverrideDigitalSignature = xNullFunctions.bNull(dr("OverrideDigitalSignature"))
                act.ThresholdAmount = xNullFunctions.decNull(dr("ThresholdAmount"))
                items.Add(act)

            Next
        End If

        ' The list is empty when the bank has no accounts or the result lacks an accts table.
        Return items
    End Function


End Class
