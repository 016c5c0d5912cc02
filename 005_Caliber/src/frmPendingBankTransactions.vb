' Shows an account's pending bank transactions in a DevExpress grid, each with a running balance.
' The form is built for one account ID. On load it first gets a starting balance, then builds a
' DataTable of pending items by branching on the bank's integration type, and finally shows the
' starting balance in a label. Each integration reads rows from its own bank service and subtracts
' every transaction amount from a running total, in the order the service returns them. Errors
' thrown while loading are shown in a message box and the form is closed.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports Common_Objects
Imports AlmeVo.Enums
Imports Caliber.BankingIntegration.Clients
Imports Caliber.BankingIntegration.Models
Imports Caliber.Base.Models

Public Class frmPendingBankTransactions
    ''' <summary>
    ''' The balance the running totals start from. GetStartingBalance sets it, and the QUAVENO
    ''' branch overwrites it with the balance the bank returns.
    ''' </summary>
    Private mStartingBalance As Decimal
    ''' <summary>
    ''' ID of the account whose bank data is shown. Both data methods look the account up again from
    ''' it on each call.
    ''' </summary>
    Private _accountId As Integer
    ''' <summary>
    ''' Nothing is fetched here; all bank calls wait until the form loads.
    ''' </summary>
    Public Sub New(accountId As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        _accountId = accountId
    End Sub

    Private Sub frmPendingBankTransactions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This must run before GetPendingTransactions, which seeds its running balance from
        ' mStartingBalance.
        ' Failures from any bank service, including a wrapped task exception, surface here as a
        ' message box.
        Try
            mStartingBalance = GetStartingBalance()
            dgMain.DataSource = GetPendingTransactions()
            ' This is set after the grid is filled, so the label shows the balance the QUAVENO
            ' branch refreshed rather than the first value.
            lblStartingBalance.Text = Functions.FormatCurrency(mStartingBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error Loading Pending Transactions", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
        dgMain.SetProperties(True, gvMain, False, False)

        ' Only the two money columns get currency formatting; the other columns keep the grid's
        ' defaults.
        For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
            If c.FieldName = "Amount" Then
                c.DisplayFormat.FormatString = "c"
                c.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            ElseIf c.FieldName = "Balance" Then
                c.DisplayFormat.FormatString = "c"
                c.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            End If
        Next

        ' Turning off the add-row stops users from typing rows that no bank returned.
        gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
    End Sub

    ''' <summary>
    ''' Reports Cancel to a caller that showed the form as a dialog.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Builds one row per pending transaction, in the order the bank returns them. Balance is the
    ''' starting balance less every amount up to and including that row. For example, a start of
    ''' 1000 with amounts 200 then -50 gives balances 800 then 850. Returns Nothing when the account
    ''' has no bank. For a BankIntegration bank that is not version 2, it returns a table with
    ''' columns but no rows.
    ''' </summary>
    Private Function GetPendingTransactions() As DataTable
        Dim dt As New DataTable()
        Dim acct As Account = CommonFunctions.GetAccount(_accountId, Globals.DT)

        ' Taken before any bank call. The QUAVENO path takes it again once it has fetched the balance.
        Dim runningBalance As Decimal = mStartingBalance

        ' These column names are the keys that the row code and the Load formatting use, so
        ' renaming one means changing both.
        dt.Columns.Add("Transaction Date", GetType(Date))
        dt.Columns.Add("Tran Code", GetType(Integer))
        dt.Columns.Add("Description", GetType(String))
        dt.Columns.Add("Source", GetType(String))
        dt.Columns.Add("Check #", GetType(String))
        dt.Columns.Add("Amount", GetType(Decimal))
        dt.Columns.Add("Balance", GetType(Decimal))

        'this function may need to be changed to accommodate pending transactions from bank accounts that are
        'not connected to QUAVENO or Western Alliance
        If acct.Bank Is Nothing Then Return Nothing
        Select Case acct.Bank.AdvancedIntegration
            Case AdvancedIntegrationBanks.QUAVENO
                Dim clientId As String = ""
                Dim secret As String = ""
                Dim certificate As String = ""
                CommonFunctions.GetPPBIAPIInfo(1, acct.AccountID, clientId, secret, certificate)
                Dim quavenoIntegration As New QUAVENO.Integration(clientId, secret, certificate)
                Try
                    Dim errorMessage As String = ""
                    Dim accountDate As Date = Today()
                    ' A false result throws with the bank's message, so no partial table is
                    ' returned and Load shows that message.
                    If Not quavenoIntegration.GetAccountBalance(acct.AccountNumber, mStartingBalance, accountDate, errorMessage) Then Throw New Exception(errorMessage)
                    runningBalance = mStartingBalance

                    Dim pendingTransactions As New List(Of QUAVENO.PendingTransaction)
                    If Not quavenoIntegration.GetPendingTransactions(acct.BankAccountNumber, pendingTransactions, errorMessage) Then Throw New Exception(errorMessage)

                    For Each pendingTransaction In pendingTransactions
                        Dim newRow As DataRow = dt.NewRow()
                        ' The subtraction happens before the row is filled, so each Balance
                        ' already includes its own transaction.
                        runningBalance -= pendingTransaction.TransactionAmount
                        newRow("Transaction Date") = pendingTransaction.TransactionDate
                        newRow("Tran Code") = pendingTransaction.TrancodeID
                        newRow("Description") = pendingTransaction.TransactionDescription
                        newRow("Source") = pendingTransaction.SourceID
                        newRow("Check #") = pendingTransaction.CheckNumber
                        newRow("Amount") = pendingTransaction.TransactionAmount
                        newRow("Balance") = runningBalance
                        dt.Rows.Add(newRow)
                    Next
                Catch ex As Exception
                    Throw
                End Try
            Case AdvancedIntegrationBanks.BayBanks
                Dim api_key As String = ""
                Dim api_secret As String = ""

                CommonFunctions.GetAABAPIInfo(1, acct.AccountID, api_key, api_secret)
                ' Both values are required. If either is missing, the load stops with a message
                ' before any service call is made.
                If String.IsNullOrEmpty(api_key) Or String.IsNullOrEmpty(api_secret) Then
                    Throw New Exception("Error loading credentials for Western Alliance bank account.")
                End If

                Dim allianceApi As New ZalnoTia.AllianceAPI(api_key, api_secret, SharedObjects.Globals.gUsr.RefID)
                ' The bank account number must parse as a Long, or the parse throws and the load
                ' fails.
                Dim accountNumbers As New List(Of Long) From {Long.Parse(acct.BankAccountNumber)}
                ' Requests today's activity only. Rows come from every intra-day transaction of
                ' every returned history.
                Dim accountHistories As List(Of ZalnoTia.AccountHistoryRecord) = allianceApi.GetTransactions(accountNumbers, Today, Today)

                For Each accountHistory In accountHistories
                    For Each transaction In accountHistory.IntraDayTransactions
                        Dim newRow As DataRow = dt.NewRow()
                        runningBalance -= transaction.TransactionAmount
                        newRow("Transaction Date") = transaction.TransactionDate
                        newRow("Tran Code") = transaction.TransactionCode
                        newRow("Description") = transaction.TransactionCodeDescription
                        newRow("Source") = transaction.TransactionSource
                        newRow("Check #") = transaction.CheckNumber
                        newRow("Amount") = transaction.TransactionAmount
                        newRow("Balance") = runningBalance
                        dt.Rows.Add(newRow)
                    Next
                Next

            Case AdvancedIntegrationBanks.BankIntegration
                ' The provider is obtained before the version checks, so it is fetched even when
                ' no version 2 work follows.
                Dim bankAccountProvider As IBankAccountProvider = CommonFunctions.GetBankAccountProvider(acct.Bank.BankID, Globals.DT, False)
                If acct.Bank.IsBankIntegrationV1() Then
                    'presently no implementation for Bank Integration Version 1.0
                End If
                If acct.Bank.IsBankIntegrationV2() Then
                    Dim clientName As String = CommonFunctions.GetClientNameFromClientID(acct.ClientID, Globals.DT)
                    Dim mgmtCompanySetting As MgmtCoSetting = CommonFunctions.GetMgmtCoSetting(Globals.DT)

                    Dim balanceRequest As BalanceRequest
                    Dim pendingTransactionsRequest As PendingTransactionsRequest

                    Dim bankIntegrationPartner As Integrations.Banking.BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(acct.Bank.BankID)

                    balanceRequest = New BalanceRequest() With {.AccountNumber = acct.BankAccountNumber, .ManagementCode = acct.Bank.MgmtCoID, .ShortName = acct.Bank.ShortName, .ManagementCompanyName = mgmtCompanySetting.Name, .CustomerId = acct.ClientID.ToString(), .CustomerName = clientName}
                    pendingTransactionsRequest = New PendingTransactionsRequest() With {.AccountNumber = acct.BankAccountNumber, .ManagementCode = acct.Bank.MgmtCoID, .ShortName = acct.Bank.ShortName, .ManagementCompanyName = mgmtCompanySetting.Name, .CustomerId = acct.ClientID.ToString(), .CustomerName = clientName}

                    ' Only for this partner ID are the partner's client credentials copied onto
                    ' both requests.
                    If bankIntegrationPartner.IntegrationPartnerID = 13 Then
                        balanceRequest.ClientId = bankIntegrationPartner.ClientId
                        balanceRequest.ClientSecret = bankIntegrationPartner.ClientSecret
                        pendingTransactionsRequest.ClientId = bankIntegrationPartner.ClientId
                        pendingTransactionsRequest.ClientSecret = bankIntegrationPartner.ClientSecret
                    End If
                    ' Task.Run followed by Result blocks the form until the call ends, and a
                    ' failure arrives as a wrapped task exception.
                    Dim balanceTask As Task(Of Balance) = Task.Run(Function() bankAccountProvider.GetBalanceAsync(balanceRequest))
                    ' This branch restarts the running total from the provider's available
                    ' balance, using zero when the result or the balance is absent.
                    ' mStartingBalance and the label are left unchanged.
                    runningBalance = (balanceTask?.Result?.AvailableBalance).GetValueOrDefault()

                    Dim displayedTransactions As IEnumerable(Of Transaction)
                    Dim paginatedListTransactions As Threading.Tasks.Task(Of IEnumerable(Of PaginatedListViewModel(Of Transaction)))
                    paginatedListTransactions = Task.Run(Function() bankAccountProvider.GetTransactionsAsync(pendingTransactionsRequest))

                    displayedTransactions = Nothing
                    ' Only the Data of the first returned page is listed.
                    displayedTransactions = paginatedListTransactions.Result.FirstOrDefault().Data
                    For Each trans As Transaction In displayedTransactions
                        Dim newRow As DataRow = dt.NewRow()
                        runningBalance -= trans.Amount
                        newRow("Transaction Date") = trans.Date
                        ' These transactions carry no code, so the cell is left null. Source shows
                        ' the account's own number instead.
                        newRow("Tran Code") = DBNull.Value
                        newRow("Description") = trans.Description
                        newRow("Source") = acct.AccountNumber
                        newRow("Check #") = trans.CheckNumber
                        newRow("Amount") = trans.Amount
                        newRow("Balance") = runningBalance
                        dt.Rows.Add(newRow)
                    Next
                End If
            Case Else
                ' Any other integration type ends the load, and Load's handler shows this message.
                Throw New NotSupportedException($"Pending transactions are not supported for the specified bank ({acct.Bank.AdvancedIntegration.ToString}.")
        End Select

        Return dt
    End Function

    ''' <summary>
    ''' Returns a live balance only for BayBanks. Every other case, and a missing account or bank,
    ''' gives 0; for QUAVENO that 0 is later replaced in GetPendingTransactions.
    ''' </summary>
    Private Function GetStartingBalance() As Decimal
        Dim acct As Account = CommonFunctions.GetAccount(_accountId, Globals.DT)

        If acct Is Nothing Then Return 0
        If acct.Bank Is Nothing Then Return 0

        Select Case acct.Bank.AdvancedIntegration
            Case AdvancedIntegrationBanks.BayBanks
                Dim api_key As String = ""
                Dim api_secret As String = ""

                CommonFunctions.GetAABAPIInfo(1, _accountId, api_key, api_secret)

                If String.IsNullOrEmpty(api_key) Or String.IsNullOrEmpty(api_secret) Then
                    Throw New Exception("Error loading credentials for Western Alliance bank account.")
                End If

                Dim allianceApi As New ZalnoTia.AllianceAPI(api_key, api_secret, SharedObjects.Globals.gUsr.RefID)
                Try
                    ' A failed balance call falls back to 0 without telling the user, unlike the
                    ' credential check above, which throws.
                    GetStartingBalance = allianceApi.GetRealTimeAccountBalance(CLng(acct.BankAccountNumber))
                Catch ex As Exception
                    GetStartingBalance = 0
                End Try
            Case Else
                Return 0
        End Select

    End Function

End Class
