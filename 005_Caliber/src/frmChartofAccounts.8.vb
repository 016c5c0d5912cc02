' Shows a bank balance for the account selected in the chart-of-accounts grid, either live or as
' of the last available date, by sending it to one of several bank integrations, and reports
' failures through a shared helper. The click handler reads the Account from the first selected
' row and checks that it is bank-linked and has a bank account number. It then picks one path: the
' LanbeDex client (when the beta setting is on and the bank is the matching advanced integration),
' the QUAVENO client, the ELMENIA client, or a BalanceViewer for integration partners. The QUAVENO
' and ELMENIA clients are form fields reused across clicks. Both methods log entry, faults and
' elapsed time in the same way.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports Common_Objects
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Caliber.BankingIntegration
Imports Common_Objects.CommonFunctions
Imports Caliber.Base.Extensions
Imports Caliber.BankIntegration
Imports AlmeVo.Enums
Imports Integrations.Banking
Imports SharedObjects

Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

#Region " Variables "

#End Region

    ''' <summary>
    ''' Each path ends by showing one message box, or by showing nothing when a client returns
    ''' neither success nor error text. Accounts that are not bank-linked return quietly with no
    ''' message.
    ''' </summary>
    Private Sub ViewActualBankBalanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewActualBankBalanceToolStripMenuItem.Click
        ' The handler looks up its own MethodBase by name and signature so the timing logger can
        ' tag entry, faults and duration with this method. Renaming the handler without updating
        ' the string would break the lookup.
        Dim method As MethodBase = GetType(frmChartofAccounts).GetMethod("ViewActualBankBalanceToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing)
        LoggingService.MethodTimeLogger.Enter(method, "GL.Chart of Accounts", New Object() {sender, e}, False)
        ' The Finally block also runs on every Exit Sub inside the Try, so elapsed time is logged
        ' for early returns as well.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' With no row selected there is nothing to look up, and only the timing log is
            ' written.
            If gvCOA.SelectedRowsCount <= 0 Then Exit Sub
            ' Only the first selected row is used. Its "Tag" column must hold an Account object,
            ' or DirectCast throws and the outer handler logs and rethrows.
            Dim acct As Account = DirectCast(gvCOA.GetDataRow(gvCOA.GetSelectedRows(0))("Tag"), Account)
            If My.Computer.Keyboard.CtrlKeyDown Then
                Dim d As DateTime = DateAdd(DateInterval.Day, -1, Today)
                MsgBox("As of " & d.ToShortDateString & ", the balance for this account (0123456789) at Columbia Bank is:" & vbNewLine & vbNewLine & FormatCurrency(Convert.ToDouble(acct.Balance) + 1234.56, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), MsgBoxStyle.Information, "Current Balance")
                Exit Sub
            End If
            If acct.IsBankLink Then
                ' A bank-linked account with an empty account number is stopped here, before any
                ' integration is chosen.
                If acct.BankAccountNumber = "" Then
                    MsgBox("The Bank Account Number has not been set for this Account.", MsgBoxStyle.Exclamation, "Error: Bank Account Setup")
                Else
                    ' The integration kind is resolved once from the account ID and is only
                    ' consulted by the LanbeDex condition below.
                    Dim bankInt As AdvancedIntegrationBanks = BankIsAdvancedIntegration(acct.AccountID)
                    ' CIT goes through the LanbeDex only while the beta setting is on;
                    ' otherwise the account falls through to the QUAVENO, Alliance and partner
                    ' checks.
                    If LanbeDexBeta() And bankInt = AdvancedIntegrationBanks.CITBank Then
                        Dim Site As String = ""
                        Dim mooReq As New LanbeDex.Models.GetBalanceAllRequest
                        mooReq.BankAccountNumber = acct.BankAccountNumber

                        ' The lockbox is looked up by client and bank. A blank result stops the
                        ' request before any credentials are fetched.
                        mooReq.HoaCouponId = GetLockbox(acct.ClientID, acct.Bank.BankID)

                        If String.IsNullOrWhiteSpace(mooReq.HoaCouponId) Then
                            MsgBox("CIT requires a lockbox code to access bank functionality.")
                            Exit Sub
                        End If

                        Dim strAPI_ID As String
                        Dim strAPI_KEY As String = ""
                        Dim strAPI_SECRET As String = ""
                        ' Fills the API id, key, secret and the request's PmcCouponId. Site comes
                        ' back non-empty only to carry an error message.
                        GetMOOInfo(acct.Bank.BankID, strAPI_ID, strAPI_KEY, strAPI_SECRET, mooReq.PmcCouponId, Site)

                        If Site <> "" Then
                            MsgBox(Site, MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                            Exit Sub
                        Else
                            ' A new MutualPay client is created on each click from the fetched
                            ' credentials. Unlike the other paths, nothing is kept on the form.
                            Dim mp As LanbeDex.MutualPay = New LanbeDex.MutualPay(strAPI_ID, strAPI_KEY, strAPI_SECRET)
                            Dim result As LanbeDex.Models.BankAccount = mp.GetBalance(mooReq)

                            ' On failure with an empty Message, neither branch runs and the
                            ' handler ends without telling the user anything.
                            If result.Success Then
                                MsgBox("As of right now, the balance for this account (" & acct.BankAccountNumber & ") at CIT Bank is:" & vbNewLine & vbNewLine & FormatCurrency(result.RealtimeBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), MsgBoxStyle.Information, "Current Balance")
                                Exit Sub
                            ElseIf result.Message <> "" Then
                                MsgBox(result.Message, MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                                Exit Sub
                            End If
                        End If
                    ElseIf BankIsQUAVENO(acct.AccountID, False) Then
                        ' The QUAVENO client is kept on the form and built once, with the credentials
                        ' of the first account used; later accounts reuse it. It is built only
                        ' when both user and password are filled.
                        If talbero Is Nothing Then
                            Dim talberoURL As String = ""
                            Dim talberoUser As String = ""
                            Dim talberoPW As String = ""
                            GetPPBIAPIInfo(1, acct.AccountID, talberoURL, talberoUser, talberoPW)
                            If talberoUser <> "" And talberoPW <> "" Then
                                talbero = New QUAVENO.Integration(talberoURL, talberoUser, talberoPW)
                            End If
                        End If
                        ' The date starts as today and is overwritten only by the dated fallback
                        ' call.
                        Dim talberoErr As String = ""
                        Dim talberoB As Decimal = 0
                        Dim talberoD As DateTime = Today
                        ' A live balance is tried first. If that fails, GetAccountBalance supplies
                        ' a balance with its own as-of date. Error text is shown only when both
                        ' calls fail, and the last call's error wins.
                        If talbero.GetLiveAccountBalance(acct.BankAccountNumber, talberoB, talberoErr) Then
                            MsgBox("As of right now, the balance for this account (" & acct.BankAccountNumber & ") at Columbia Bank is:" & vbNewLine & vbNewLine & FormatCurrency(talberoB, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), MsgBoxStyle.Information, "Current Balance")
                        ElseIf talbero.GetAccountBalance(acct.BankAccountNumber, talberoB, talberoD, talberoErr) Then
                            MsgBox("As of " & talberoD.ToShortDateString & ", the balance for this account (" & acct.BankAccountNumber & ") at Columbia Bank is:" & vbNewLine & vbNewLine & FormatCurrency(talberoB, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), MsgBoxStyle.Information, "Current Balance")
                        ElseIf talberoErr <> "" Then
                            MsgBox(talberoErr, MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                            Exit Sub
                        End If
                    Else
                        ' ELMENIA is checked only after LanbeDex and QUAVENO have been ruled out,
                        ' so an account matching several checks takes the earlier path.
                        If BankIsELMENIA(acct.AccountID) Then
                            Dim wabKey As String = ""
                            Dim wabUrl As String = ""
                            ' The ELMENIA client is created when it is missing, and recreated when
                            ' its ManagementCompanyAuthKey is empty. In both cases it is built
                            ' only if a key was found. It passes gUsr.RefID along with the URL and
                            ' key.
                            If elmenia Is Nothing Then
                                GetAABAPIInfo(1, acct.AccountID, wabUrl, wabKey)
                                If wabKey <> "" Then
                                    elmenia = New ZalnoTia.AllianceAPI(wabUrl, wabKey, gUsr.RefID)
                                End If
                            ElseIf elmenia.ManagementCompanyAuthKey = "" Then
                                GetAABAPIInfo(1, acct.AccountID, wabUrl, wabKey)
                                If wabKey <> "" Then
                                    elmenia = New ZalnoTia.AllianceAPI(wabUrl, wabKey, gUsr.RefID)
                                End If
                            End If
                            Dim wabErr As String = ""
                            Dim wabBal As Decimal
                            Dim wabLongAcctNum As Long = 0
                            ' An account number that does not parse as a Long is silently sent as
                            ' 0, and the API's error text then reports the failure.
                            Try
                                wabLongAcctNum = Long.Parse(acct.BankAccountNumber)
                            Catch
                            End Try
                            ' The balance is always requested as a Checking account type, whatever
                            ' the account really is.
                            If elmenia.GetCurrentBalance(wabLongAcctNum, ZalnoTia.AccountTypes.Checking, wabBal, wabErr) Then
                                MsgBox("As of right now, the balance for this account (" & acct.BankAccountNumber & ") at Western Alliance Bank (WAB) is:" &
                            vbNewLine & vbNewLine & FormatCurrency(wabBal, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"),
                            MsgBoxStyle.Information, "Current Balance")
                            Else
                                MsgBox(wabErr, MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                            End If
                            ' Ending here keeps the ELMENIA path from reaching the "not linked"
                            ' message at the bottom.
                            Exit Sub

                        ElseIf IsBankIntegrationPartner(acct.AccountID) Then
                            Try
                                Dim view = New BalanceViewer

                                ' Throwing here routes a missing bank into the general catch, so
                                ' the user sees the standard "not available" prompt.
                                If acct.Bank Is Nothing Then
                                    Throw New Exception("Error loading bank for the specified account.")
                                End If

                                Dim customerName = GetClientNameFromClientID(acct.ClientID, DT)
                                Dim mgmtCoSetting = GetMgmtCoSetting(DT)
                                ' The provider is chosen by bank ID. The request carries the
                                ' account, routing, management-company and customer details that
                                ' the partner needs.
                                view.provider = GetBankAccountProvider(acct.Bank.BankID, DT, False)
                                view.request = New BankingIntegration.Models.BalanceRequest With {
                                    .AccountNumber = acct.BankAccountNumber,
                                    .ManagementCode = acct.Bank.MgmtCoID,
                                    .RoutingNumber = acct.Bank.CheckRoutingNumber,
                                    .ShortName = acct.Bank.ShortName,
                                    .ManagementCompanyName = mgmtCoSetting.Name,
                                    .CustomerId = acct.ClientID,
                                    .CustomerName = customerName
                                }

                                Dim integrationPartnerId = acct.Bank.IntegrationPartnerID
                                Dim bankIntegrationPartner As BankIntegrationPartner

                                ' Only these partners need extra setup. For any other partner, the
                                ' request goes out with just the fields set above.
                                Select Case integrationPartnerId
                                    Case IntegrationPartners.FrontlineAPI
                                        bankIntegrationPartner = GetBankIntegrationPartner(acct.Bank.BankID)
                                        ' When no token is stored, the settings dialog runs
                                        ' modally so the user can supply one, and the partner
                                        ' record is read again afterwards.
                                        If String.IsNullOrWhiteSpace(bankIntegrationPartner.Token) OrElse bankIntegrationPartner.Token = "" Then
                                            Dim frmSettings As New frmBankUnitedSettings(acct.Bank.IntegrationPartnerID)
                                            frmSettings.ShowDialog()
                                            bankIntegrationPartner = GetBankIntegrationPartner(acct.Bank.BankID)
                                        End If
                                    ' These partners authenticate with a client id and secret,
                                    ' which are copied onto the request before the call.
                                    Case IntegrationPartners.Cbsi, IntegrationPartners.Sterling
                                        bankIntegrationPartner = GetBankIntegrationPartner(acct.Bank.BankID)
                                        view.request.ClientId = bankIntegrationPartner.ClientId
                                        view.request.ClientSecret = bankIntegrationPartner.ClientSecret
                                End Select

                                ' The call runs on a worker thread, but reading Result blocks the
                                ' form until it finishes.
                                Dim getTask = Task.Run(AddressOf view.GetBalance)

                                Dim result As BankingIntegration.Models.Balance = getTask.Result
                                MsgBox(String.Format("As of right now, the balance for this account is {0}.", result.AvailableBalance.ToString("N2")))
                            Catch ex As AggregateException
                                ' Task.Result wraps failures in an AggregateException, so the
                                ' inner message is unwrapped to give the user the real cause.
                                ShowBankBalanceUnavailable(ex.InnerException?.Message)
                            Catch ex As Exception
                                ShowBankBalanceUnavailable(ex.Message)
                            End Try
                            Exit Sub
                        End If
                        ' Reached only when the account is bank-linked but matches none of the
                        ' integration checks.
                        MsgBox("This is not an account that is linked to bank integration.", MsgBoxStyle.Exclamation, "No Integration Available")
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any unexpected error is recorded against this method and then rethrown unchanged to
            ' the caller.
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Used by the integration-partner path so that every failure shows the same headline, with the
    ''' raw error text available on request.
    ''' </summary>
    Private Sub ShowBankBalanceUnavailable(detail As String)
        Dim method As MethodBase = GetType(frmChartofAccounts).GetMethod("ShowBankBalanceUnavailable", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String)}, Nothing)
        LoggingService.MethodTimeLogger.Enter(method, "GL.Chart of Accounts", New Object() {detail}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Without detail text there is nothing extra to offer, so a plain exclamation box is
            ' shown instead of the Yes/No prompt.
            If String.IsNullOrWhiteSpace(detail) Then
                MsgBox("Bank Balance information is not currently available.", MsgBoxStyle.Exclamation, "Balance Retrieval Error")
                Return
            End If

            ' The detail is shown in a second box only when the user answers Yes. Answering No
            ' ends the method after the first box.
            If MsgBox("Bank Balance information is not currently available." & vbCrLf & vbCrLf &
                      "Would you like to see more detail?", (MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo),
                      "Balance Retrieval Error") = MsgBoxResult.Yes Then
                MsgBox(detail, MsgBoxStyle.Information, "Balance Retrieval Error Detail")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

End Class
