' Fetches bank statements for a set of accounts in parallel and caches each result by account ID,
' and supplies a comparer that orders statement date strings newest first.
' PrepopulateAccountStatements filters the accounts, builds one statement request per account from
' client, management company and bank integration settings, and stores each returned result in
' _preloadAccountStatements. StatementDateSorter is a separate comparer with no shared state.
Imports Common_Objects
Imports Common_Objects.AccountType
Imports Common_Objects.ControlsHelper
Imports Common_Objects.TooltipHelper
Imports ZalnoTia
Imports Common_Objects.ReportsUtilities
Imports DevExpress.XtraPrinting
Imports System.Collections.Concurrent
Imports Integrations.Banking
Imports Caliber.Base.Models
Imports Caliber.BankingIntegration.Clients
Imports Caliber.BankingIntegration.Models
Imports DevExpress.XtraReports.UI

Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

    Private Delegate Sub DEL_CreateDGRow(ByVal dg As ControlsLib.BMDataGridView, obj() As Object)
    Private Delegate Sub DEL_SetTag(ByVal dg As ControlsLib.DJDataGridView, ByRef dgvr As ControlsLib.DJDataGridViewRow, obj As Object)
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As ControlsLib.BMDataGridView)
    Private Delegate Sub DEL_SetToolStripItemEnabled(ByVal ts As ControlsLib.DJToolStrip, tsb As ToolStripItem, ByVal enabled As Boolean)
    Private Delegate Function DEL_GetDG(ByVal dg As ControlsLib.DJDataGridView) As ControlsLib.DJDataGridView

    ''' <summary>
    ''' Completes once every selected account has been handled; per-account failures are not
    ''' rethrown, so callers cannot tell from the task which accounts got no cached statements.
    ''' </summary>
    Private Async Function PrepopulateAccountStatements(accounts As IEnumerable(Of Common_Objects.Account)) As Task
        Const maxDegreeOfParallelism As Integer = 5
        ' Only accounts whose bank has an integration and that are not IsMCBank are processed,
        ' with 5 passed to ForEachAsync as the degree of parallelism.
        Await (From account In accounts
               Where account.Bank.HasIntegration AndAlso Not account.IsMCBank
               Select account).ForEachAsync(maxDegreeOfParallelism,
            Function(account) Task.Run(
                Async Function()
                    ' Each account's work is wrapped on its own, so an exception for one account
                    ' only writes a console message and the remaining accounts still run.
                    Try
                        Dim m_clientName = CommonFunctions.GetClientNameFromClientID(account.ClientID, Globals.DT)
                        Dim mgmtCoSettings = CommonFunctions.GetMgmtCoSetting(Globals.DT)
                        Dim bankAccountProvider = CommonFunctions.GetBankIntegrationPartner(account.Bank.BankID)

                        Dim newBankAccountProvider = CommonFunctions.GetBankAccountProvider(account.Bank.BankID, Globals.DT, False)
                        Dim lockbox = CommonFunctions.GetLockbox(account.ClientID, account.Bank.BankID)
                        Dim statementRequest = New BankStatementRequest() With {
                            .BankAccountNumber = account.BankAccountNumber,
                            .ManagementCode = account.Bank.MgmtCoID,
                            .RoutingNumber = account.Bank.CheckRoutingNumber,
                            .AssociationCode = lockbox,
                            .ClientId = bankAccountProvider.ClientId,
                            .ClientSecret = bankAccountProvider.ClientSecret,
                            .ManagementCompanyName = mgmtCoSettings.Name,
                            .CustomerId = CStr(account.ClientID),
                            .CustomerName = m_clientName
                        }

                        ' For integration partner IDs 13 or 9, the lambda returns before
                        ' requesting statements, so those accounts get no cache entry.
                        If bankAccountProvider.IntegrationPartnerID = 13 OrElse bankAccountProvider.IntegrationPartnerID = 9 Then
                            Return
                        End If
                        Dim statements = Await Task.Run(Function() newBankAccountProvider.GetBankStatements(statementRequest))
                        ' The key is the account ID as a string, so a repeated account ID
                        ' overwrites the earlier entry.
                        _preloadAccountStatements(CStr(account.AccountID)) = statements
                    Catch ex As Exception
                        Console.WriteLine($"Error running the account {account}: {ex.Message}")
                    End Try
                End Function))
    End Function

End Class

Public Class StatementDateSorter
    Implements IComparer(Of String)

    Public Function Compare(x As String, y As String) As Integer Implements IComparer(Of String).Compare
        ' When both strings parse as dates, a later x returns -1, so later dates sort first.
        If (IsDate(x) And IsDate(y)) Then
            If CDate(x) > CDate(y) Then
                Return -1
            ElseIf CDate(x) < CDate(y) Then
                Return 1
            Else
                Return 0
            End If
        Else
            ' If either string is not a date, plain string comparison is used, still in descending
            ' order, so a mixed pair is compared as text.
            If x > y Then
                Return -1
            ElseIf x < y Then
                Return 1
            End If
            Return 0
        End If
    End Function
End Class
