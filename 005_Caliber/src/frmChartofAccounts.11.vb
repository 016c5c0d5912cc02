' Code-behind for the chart-of-accounts toolbox: a grid of accounts (each row carries its Account
' object in a "Tag" column), toolbar handlers that act on the first selected row, and a background
' loader. The row-style handler strikes through inactive accounts. The request and status-check
' handlers go through the configured web service or bank integration, save the issued number and
' reload the grid. The background worker clears the grid, reloads accounts and permissions, then
' blocks until the prefetch tasks finish.
Imports SharedObjects
Imports AlmeVo
Imports System.ComponentModel
Imports APClasses
Imports Common_Objects
Imports APCheckPrinting
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports APVendorManagement
Imports Caliber.Base.Models
Imports DevExpress.XtraGrid.Export
Imports DevExpress.Utils.Menu

Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Marked Serializable so an instance can go through .NET serialization; both options default
    ''' to False.
    ''' </summary>
    <Serializable>
    Private Class COAToolboxSettings

        Public Sub New()
        End Sub

        Private mHideInactiveAccounts As Boolean = False
        Public Property HideInactiveAccounts() As Boolean
            Get
                Return mHideInactiveAccounts
            End Get
            Set(value As Boolean)
                mHideInactiveAccounts = value
            End Set
        End Property

        Private mZeroBalanceByFiscalYear As Boolean = False
        Public Property ZeroBalanceByFiscalYear() As Boolean
            Get
                Return mZeroBalanceByFiscalYear
            End Get
            Set(value As Boolean)
                mZeroBalanceByFiscalYear = value
            End Set
        End Property

    End Class

    Private Sub dgSearch_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Runs for every painted row. Rows with no data row, or whose Tag is not an Account, keep
    ''' their default look, and any exception is swallowed so a bad row cannot break painting.
    ''' </summary>
    Private Sub gvCOA_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvCOA.RowStyle
        Try
            Dim oAccount As Account = Nothing
            ' GetDataRow returns Nothing for handles without a data row, such as group rows, so
            ' the Nothing check guards the "Tag" lookup.
            If gvCOA.GetDataRow(e.RowHandle) IsNot Nothing AndAlso TypeOf (gvCOA.GetDataRow(e.RowHandle)("Tag")) Is Account Then oAccount = gvCOA.GetDataRow(e.RowHandle)("Tag")

            If oAccount IsNot Nothing Then
                If oAccount.Active = False Then
                    ' Both branches build a new font from the current name and size, so only the
                    ' style differs between active and inactive accounts.
                    e.Appearance.Font = New System.Drawing.Font(e.Appearance.Font.Name, e.Appearance.Font.Size, FontStyle.Strikeout)
                Else
                    e.Appearance.Font = New System.Drawing.Font(e.Appearance.Font.Name, e.Appearance.Font.Size, FontStyle.Regular)
                End If
            End If
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on the first selected row. After the dialog closes with OK, the grid is reloaded
    ''' so the new request state shows.
    ''' </summary>
    Private Sub tsbRequestTALBEROAccount_Click(sender As Object, e As EventArgs) Handles tsbRequestTALBEROAccount.Click
        Try
            If gvCOA.SelectedRowsCount > 0 Then
                ' Refuses to run when no web service URL is set or the built-in development
                ' address is still in place.
                If DT.URL = "" Or DT.URL = "http://devserver.example/wsDev/wsService.asmx" Then
                    MsgBox("This operation requires a configured web service connection, please adjust your connection settings and try again.", vbInformation, gBrandName)
                    Return
                End If

                ' The Tag value is converted to Account implicitly; if it is something else, the
                ' conversion error is caught and shown below.
                Dim oAccount As Account = gvCOA.GetDataRow(gvCOA.GetSelectedRows(0))("Tag")

                Dim res As frmTALBERONewAccountRequest = New Caliber.frmTALBERONewAccountRequest(oAccount.ClientID, oAccount.AccountID, mCurrClient)
                If res.ShowDialog() = DialogResult.OK Then
                    LoadAccounts()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Each integration branch only sets accountnumber and success; the shared code after the
    ''' Select decides what to save and report. Accounts without a bank do nothing.
    ''' </summary>
    Private Sub tsbCheckAccountStatus_Click(sender As Object, e As EventArgs) Handles tsbCheckAccountStatus.Click
        Try
            If gvCOA.SelectedRowsCount > 0 Then

                Dim oAccount As Account = gvCOA.GetDataRow(gvCOA.GetSelectedRows(0))("Tag")

                If oAccount.Bank Is Nothing = False Then
                    Dim strErr As String = ""
                    Dim accountnumber As String = ""
                    Dim success As Boolean = False


                    Select Case oAccount.Bank.AdvancedIntegration
                        Case Enums.AdvancedIntegrationBanks.TALBERO

                            If DT.URL = "" Or DT.URL = "http://devserver.example/wsDev/wsService.asmx" Then
                                MsgBox("This operation requires a configured web service connection, please adjust your connection settings and try again.", vbInformation, gBrandName)
                                Return
                            End If

                            Dim reqID = 0
                            ' The request ID is AccountID followed by ClientID as text: AccountID
                            ' 12 and ClientID 345 give 12345. If the joined digits exceed Int32
                            ' (123456 and 78901 give 12345678901), TryParse fails and AccountID
                            ' alone is used.
                            If Not Integer.TryParse($"{oAccount.AccountID}{oAccount.ClientID}", reqID) Then
                                reqID = oAccount.AccountID
                            End If

                            ' When the status call returns False, only its error text is shown;
                            ' the outcome is still judged by success afterwards.
                            If Not New IntegrationUtils.DataVault.DataVaultAccountRequest(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.Username, gUsr.Password, gUsr.RefID, strErr).CheckTALBERORequestStatus(reqID, accountnumber, success, strErr) Then
                                MsgBox(strErr, vbInformation, gBrandName)
                            End If
                        ' Succeeds when the account number on the stored request for
                        ' BankAccountRequestID appears among the accounts the API returns. An
                        ' empty list or a missing request leaves success False.
                        Case Enums.AdvancedIntegrationBanks.FNB
                            Dim api As New ZalnoTia.AllianceAPI(oAccount.Bank.MgmtCoID, oAccount.Bank.ELMENIAMgmtCoAuthKey, gUsr.RefID)
                            Dim accounts As New List(Of ZalnoTia.AccountInformation)
                            Try
                                If Not api.GetAccountList(accounts, strErr) Then
                                    Throw New Exception(strErr)
                                End If

                                If accounts.Count > 0 Then
                                    Dim awm = CommonFunctions.GetBankAccountRequest(oAccount.BankAccountRequestID, DT)
                                    If awm Is Nothing = False Then
                                        accountnumber = awm.AccountNumber
                                        success = accounts.Any(Function(c) c.AccountNumber = awm.AccountNumber)
                                    End If
                                End If
                            Catch ex As Exception
                                ' Errors here are shown but do not leave the handler, so the "not
                                ' completed" message below also appears.
                                MsgBox(ex.Message, vbInformation, gBrandName)
                            End Try
                    End Select


                    ' Any integration value not handled above leaves success False, so the user
                    ' sees "not completed".
                    If success Then
                        oAccount.BankAccountNumber = accountnumber
                        ' The account is saved with its new number first. The request record, with
                        ' Status 1, is written only after that save succeeds.
                        If oAccount.Save(strErr) Then
                            Dim bankAccountRequest As New BankAccountRequest()
                            bankAccountRequest.AccountId = oAccount.AccountID
                            bankAccountRequest.Status = 1
                            bankAccountRequest.AccountNumber = accountnumber
                            bankAccountRequest.RequestId = oAccount.BankAccountRequestID
                            bankAccountRequest.UserId = gUsr.RefID

                            Try
                                SaveBankAccountRequest(bankAccountRequest, DT)
                            Catch ex As Exception
                                MsgBox(ex.Message, vbInformation, gBrandName)
                                ' If writing the request fails, the account keeps its saved
                                ' number, but the completion message and the reload are skipped.
                                Return
                            End Try

                            MsgBox($"This bank account request has been completed And account number '{accountnumber}' has been issued.", vbInformation, gBrandName)
                            LoadAccounts()
                        Else
                            MsgBox(strErr, vbInformation, gBrandName)
                        End If
                    Else
                        MsgBox("This bank account request has not been completed.", vbInformation, gBrandName)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Requires the selected account to have a bank. The missing-bank case is thrown so it reaches
    ''' the same error dialog as other failures.
    ''' </summary>
    Private Sub toolstripMenuItemOpenBankAcount_Click(sender As Object, e As EventArgs) Handles toolstripMenuItemOpenBankAcount.Click
        Try
            If gvCOA.SelectedRowsCount > 0 Then
                Dim oAccount As Account = gvCOA.GetDataRow(gvCOA.GetSelectedRows(0))("Tag")

                If oAccount.Bank Is Nothing Then
                    Throw New Exception("Account not associated to a bank.")
                End If

                Dim res As frmRequestNewBankAccount = New Caliber.frmRequestNewBankAccount(oAccount.AccountID, oAccount.Bank.BankID)
                If res.ShowDialog() = DialogResult.OK Then
                    LoadAccounts()
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The grid is cleared through the thread-safe helper before the
    ''' reload, and the prefetch over _prefetchingAccounts is waited on so the worker finishes only
    ''' after it.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwLoad.DoWork

        ClearDGRows_THREADSAFE(dgMain)
        LoadAccounts()
        LoadPermissions()

        ' GetAwaiter().GetResult() blocks this thread and rethrows the first task exception
        ' unwrapped, which the BackgroundWorker then reports as its error.
        PrefetchStatementV2Integration(_prefetchingAccounts).GetAwaiter().GetResult()

    End Sub

    ''' <summary>
    ''' Starts one Task.Run per account and completes when all of them have; an empty list completes
    ''' at once.
    ''' </summary>
    Private Async Function PrefetchStatementV2Integration(accounts As List(Of Account)) As Task
        Dim accountTasks As List(Of Task) = New List(Of Task)
        For Each act As Account In accounts
            accountTasks.Add(Task.Run(Async Function()
                                      End Function))
        Next

        Await Task.WhenAll(accountTasks)
    End Function

End Class
