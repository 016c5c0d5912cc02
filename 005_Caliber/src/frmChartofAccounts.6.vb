' Event handlers on the chart-of-accounts form act on the account selected in the gvCOA grid. Each
' grid DataRow holds its Common_Objects.Account object in the "Tag" column. A change of selection
' enables the view, edit and delete buttons. The context menu's Opening handler rebuilds the bank
' items for the selected account from its bank data, the user's roles and several CommonFunctions
' bank checks, and the click handlers open the GL viewer, reconciliation, prior reconciliation
' reports or a check register report for that same account. Every handler follows one
' MethodTimeLogger pattern: Enter, Fault with rethrow, and a timed Log in Finally.
Imports Common_Objects
Imports ReportGenUtility
Imports SharedObjects
Imports AlmeVo.Enums

Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Opens the selected account in a modal frmGLViewer if the user holds any one of three roles.
    ''' VB's Or evaluates all three CheckRoleProperty calls rather than stopping at the first True.
    ''' With no row selected, nothing happens and no message is shown.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, tsbView.Click
        ' Enter gets the method, the "GL.Chart of Accounts" category and the handler arguments.
        ' The matching Log in Finally records the elapsed milliseconds even when the body leaves
        ' through Exit Sub or an exception.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            If gUsr.CheckRoleProperty("View Journal Entries") Or gUsr.CheckRoleProperty("Manage Journal Entries") Or gUsr.CheckRoleProperty("Accounting Administrator") Then
                If gvCOA.SelectedRowsCount > 0 Then
                    ' DoEvents lets the wait cursor paint before the viewer is built, but it also
                    ' pumps other messages, which is why the disposed checks follow.
                    Cursor.Current = Cursors.WaitCursor
                    System.Windows.Forms.Application.DoEvents()
                    Using f As New frmGLViewer(_invoiceEntry)
                    ' Pumped messages can close the form and dispose the grid control. Exiting
                    ' here leaves the Using block, so the viewer is still disposed.
                    If dgMain.IsDisposed Then Exit Sub
                    ' GetSelectedRows returns row handles. Only the first handle is used, even
                    ' when several rows are selected.
                    Dim tmpRow As DataRow = gvCOA.GetDataRow(gvCOA.GetSelectedRows().GetValue(0))
                    Dim account As Account = tmpRow("Tag")
                    f.LoadForm(account, mCurrClient, bReadonly, fMain.Location, fMain.Size)
                    ' Writes back to the Tag column whatever object account refers to once
                    ' LoadForm returns.
                    tmpRow("Tag") = account
                    ' Location and size are passed to LoadForm and also set again just before
                    ' ShowDialog, so the modal viewer opens at the main window's position and
                    ' size.
                    f.Location = fMain.Location
                    f.Size = fMain.Size
                    f.ShowDialog()
                    If dgMain.IsDisposed Then Exit Sub
                    ' Re-reads the selected row after the dialog closes, because the selection may
                    ' have changed while the viewer was open.
                    Dim acct As Common_Objects.Account = gvCOA.GetDataRow(gvCOA.GetSelectedRows().GetValue(0))("Tag")
                    ' If the viewer ends on a different account, the loop finds the first row
                    ' whose Tag has that AccountID, selects it and returns. For example, opened on
                    ' AccountID 5 and left on 9, the row tagged 9 is selected. If no row matches,
                    ' the loop selects nothing.
                    If f.Account.AccountID <> acct.AccountID Then
                        For i As Integer = 0 To gvCOA.RowCount - 1
                            If dgMain.IsDisposed Then Exit Sub
                            ' "TAG" still finds the "Tag" column because DataRow lookup by column
                            ' name falls back to a case-insensitive match.
                            If CType(gvCOA.GetDataRow(i)("TAG"), Common_Objects.Account).AccountID = f.Account.AccountID Then
                                gvCOA.SelectRow(i)
                                Exit Sub
                            End If
                        Next
                    End If
                    End Using
                End If
            Else
                MsgBox("The current user lacks sufficient permissions to access this area.", MsgBoxStyle.Information, gBrandName)
            End If
        Catch ex As Exception
            ' Fault records the exception, and Throw rethrows it with its original stack trace.
            ' The same pattern appears in every handler here.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub
    ''' <summary>
    ''' Enables toolbar buttons from the selection count. View needs a selected row, and edit also
    ''' needs the form not to be read-only. Delete is updated only when the form is not read-only,
    ''' so in read-only mode it keeps whatever state it had before.
    ''' </summary>
    Private Sub gvCOA_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvCOA.FocusedRowChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            tsbView.Enabled = gvCOA.SelectedRowsCount > 0
            tsbEdit.Enabled = gvCOA.SelectedRowsCount > 0 And Not bReadonly
            If Not bReadonly Then
                tsbDelete.Enabled = gvCOA.SelectedRowsCount > 0
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the reconciliation dialog for the selected account's bank. A row must be selected;
    ''' with none, GetValue(0) throws on the empty array, and the Catch logs and rethrows.
    ''' </summary>
    Private Sub mniReconcileTransactions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniReconcileTransactions.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim tmpRow As DataRow = gvCOA.GetDataRow(gvCOA.GetSelectedRows().GetValue(0))
            Dim account As Common_Objects.Account = tmpRow("Tag")
            If account.Bank Is Nothing Then
                MsgBox("No bank information has been assigned to this account.  You must assign a bank before the account can be reconciled.", MsgBoxStyle.Information, gBrandName)
            Else
                ' The dialog title part joins name and number with a dash; for example, name
                ' "Operating" and number "1000" give "Operating-1000".
                Dim f As New frmReconciliation(account.AccountID, account.Bank.BankID, account.ClientID, mCurrClient.Name, String.Concat(account.AccountName, "-", account.AccountNumber), account.Bank.Name)
                ' SRV is brought to the front only when the dialog returns OK and SRV is set.
                If f.ShowDialog = DialogResult.OK Then
                    If Not SRV Is Nothing Then
                        SRV.BringToFront()
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub
    ''' <summary>
    ''' Hides every bank item first and then turns items on in stages for a selected bank-linked
    ''' account. Later stages overwrite earlier ones, so the order of the blocks below decides the
    ''' final menu.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            ' The same menu instance is reused on each opening. Without this reset, items shown
            ' for the previously selected account would stay visible.
            Me.mniReconcileTransactions.Visible = False
            sepReports.Visible = False
            sepCheckingReport.Visible = False
            Me.mniCheckRegister.Visible = False
            Me.ViewReconciliationReportsToolStripMenuItem.Visible = False
            sepTransfer.Visible = False
            Me.BankTransferToolStripMenuItem.Visible = False
            Me.ViewActualBankBalanceToolStripMenuItem.Visible = False
            Me.ViewBankStatementToolStripMenuItem.Visible = False
            Me.ViewPendingTransactionsToolStripMenuItem.Visible = False
            tsbRequestTALBEROAccount.Visible = False
            tsbCheckAccountStatus.Visible = False
            toolstripMenuItemOpenBankAcount.Visible = False

            ' For a master record, only Open is hidden and the handler returns early. Finally
            ' still logs, but the Delete, New and Edit enabling at the end is skipped.
            If bIsMaster Then
                OpenToolStripMenuItem.Visible = False
                Exit Sub
            End If

            ' With no selection, every bank item stays hidden and only the enabling at the end
            ' runs.
            If Me.gvCOA.SelectedRowsCount > 0 Then
                Dim account As Common_Objects.Account = Me.gvCOA.GetDataRow(Me.gvCOA.GetSelectedRows().GetValue(0))("Tag")
                ' Accounts that are not bank-linked skip every bank item, including reports and
                ' the check register.
                If account.IsBankLink Then
                    If gUsr.CheckRoleProperty("Accounting Administrator") Or gUsr.CheckRoleProperty("Reconcile Bank Transactions") Then
                        mniReconcileTransactions.Visible = True
                    End If


                    If gUsr.CheckRoleProperty("Accounting Administrator") Then
                        ' Trimming and lowercasing let a type name such as " Bank " match "bank".
                        Select Case account.AccountTypeName.Trim.ToLower
                            Case "bank"
                                If Not account.Bank Is Nothing Then

                                    ' Both AdvancedIntegration cases depend on the request ID and
                                    ' the bank account number. In the first case, a nonzero
                                    ' request ID shows the status item, for example 42 whatever
                                    ' the number. Otherwise an empty number shows the request
                                    ' item. If neither holds, neither item is shown.
                                    Select Case account.Bank.AdvancedIntegration
                                        Case Enums.AdvancedIntegrationBanks.USAA
                                            If account.BankAccountRequestID <> 0
                                                tsbCheckAccountStatus.Visible = True
                                                sepTransfer.Visible = True
                                            ElseIf account.BankAccountNumber = ""
                                                tsbRequestTALBEROAccount.Visible = True
                                                sepTransfer.Visible = True
                                            End If
                                        ' This case acts only when the account number is empty; a
                                        ' request ID of 0 shows the open-account item, and any
                                        ' other ID shows the status item. Available is set as
                                        ' well, because the blocks below read Available.
                                        Case Enums.AdvancedIntegrationBanks.QUAVENO
                                            'quaveno / aam
                                            If String.IsNullOrEmpty(account.BankAccountNumber)
                                                If account.BankAccountRequestID = 0 Then
                                                    toolstripMenuItemOpenBankAcount.Visible = True
                                                    toolstripMenuItemOpenBankAcount.Available = True
                                                Else
                                                    tsbCheckAccountStatus.Visible = True
                                                    tsbCheckAccountStatus.Available = True
                                                End If
                                            End If
                                    End Select

                                End If
                        End Select

                    End If

                    ' Reconciliation reports and the check register appear for every bank-linked
                    ' account, whatever the user's roles.
                    sepReports.Visible = True
                    Me.ViewReconciliationReportsToolStripMenuItem.Visible = True
                    sepCheckingReport.Visible = True
                    mniCheckRegister.Visible = True
                    If account.Bank IsNot Nothing Then
                        ' Transfer is offered only if the first entry in listAllowTransferBankIDs
                        ' whose Value equals the bank's ID is found. The separator shows on any
                        ' match, but the item also needs the Manage Journal Entries role and an
                        ' active account.
                        For Each itm In listAllowTransferBankIDs
                            If itm.Value = account.Bank.BankID Then
                                sepTransfer.Visible = True
                                If gUsr.CheckRoleProperty("Manage Journal Entries", True) And account.Active Then
                                    BankTransferToolStripMenuItem.Visible = True
                                End If

                                Exit For
                            End If
                        Next

                    End If

                    ' The DalviTec balance appears only while this beta check returns True.
                    If LanbeDexBeta() Then
                        ' Looked up by AccountID rather than through account.Bank, so this runs
                        ' even when Bank is Nothing.
                        Dim bankType = CommonFunctions.BankIsAdvancedIntegration(account.AccountID)
                        If bankType = Enums.AdvancedIntegrationBanks.DalviTec Then
                            ViewActualBankBalanceToolStripMenuItem.Visible = True
                        End If
                    End If

                    ' Shows the balance unconditionally, and shows statements and pending
                    ' transactions according to their roles.
                    If CommonFunctions.BankIsQUAVENO(account.AccountID, False) Then
                        ViewActualBankBalanceToolStripMenuItem.Visible = True
                        If gUsr.CheckRoleProperty("View Bank Statements", True) Then
                            ViewBankStatementToolStripMenuItem.Visible = True
                        End If
                        If gUsr.CheckRoleProperty("View Pending Bank Tranactions", True) Then
                            ViewPendingTransactionsToolStripMenuItem.Visible = True
                        End If
                    End If

                    ' Or calls both ELMENIA and HasBankStatements. This can hide statements that 186
                    ' made visible.
                    If (CommonFunctions.BankIsELMENIA(account.AccountID) Or CommonFunctions.HasBankStatements(account.AccountID)) AndAlso gUsr.CheckRoleProperty("View Bank Statements", True) Then
                        ' Available is read here rather than Visible because a ToolStripItem's
                        ' Visible getter reports False while its menu is not yet shown, as during
                        ' Opening. Available returns the value last set. Setting Visible to False
                        ' at the top of this method clears it again, so only the QUAVENO branch above
                        ' can make it True.
                        ViewBankStatementToolStripMenuItem.Visible = Not toolstripMenuItemOpenBankAcount.Available And Not tsbCheckAccountStatus.Available
                    End If
                    ' Balance for a BankIsELMENIA account follows the same Available rule as
                    ' statements: it stays hidden while the open-account or status item is
                    ' available.
                    If CommonFunctions.BankIsELMENIA(account.AccountID) Then
                        ViewActualBankBalanceToolStripMenuItem.Visible = Not toolstripMenuItemOpenBankAcount.Available And Not tsbCheckAccountStatus.Available
                    End If
                    If gUsr.CheckRoleProperty("View Pending Bank Tranactions", True) Then
                        ' This replaces the result of 189 whenever the role is held. For example,
                        ' a QUAVENO account with an empty account number ends with pending
                        ' transactions hidden.
                        ViewPendingTransactionsToolStripMenuItem.Visible = Not String.IsNullOrEmpty(account.BankAccountNumber) And Not tsbCheckAccountStatus.Available
                    End If


                    ' Can only add the statements item, never hide it. The role is required here
                    ' even though some partner cases below show statements without it.
                    If CommonFunctions.BankIsUnion(account.AccountID) AndAlso gUsr.CheckRoleProperty("View Bank Statements", True) Then
                        ViewBankStatementToolStripMenuItem.Visible = True
                    End If


                    ' bool is a nullable Boolean and is Nothing when Bank is Nothing; the partner
                    ' check forces it to True. Comparing Nothing = True yields Nothing, which If
                    ' treats as False.
                    Dim bool = account.Bank?.IsBankIntegrationV2
                    If CommonFunctions.IsBankIntegrationPartner(account.AccountID) Then bool = True

                    If bool = True Then
                        ' Bank can still be Nothing here when only the partner check set bool. The
                        ' Else branch then shows the balance, plus statements if the role is held.
                        If Not account.Bank Is Nothing Then
                            ' id is a nullable Integer because of ?., but Bank is non-null here,
                            ' so it has a value. IDs without a case, such as 11 or 15, fall to
                            ' Case Else.
                            Dim id = account.Bank?.IntegrationPartnerID
                            ' Each case sets up to four items and overrides earlier blocks. Cases
                            ' 6, 7, 8 and Else show statements only with the role, otherwise
                            ' keeping the earlier value. Cases 9 to 17 show statements without a
                            ' role check, and 18 hides them. Case 7 shows transfer even if the
                            ' earlier role or Active check hid it. Case Else leaves transfer and
                            ' pending as set above.
                            Select Case id
                                Case 6  'ncfcu
                                    ViewActualBankBalanceToolStripMenuItem.Visible = True
                                    BankTransferToolStripMenuItem.Visible = False
                                    ViewPendingTransactionsToolStripMenuItem.Visible = False
                                    ViewReconciliationReportsToolStripMenuItem.Visible = True
                                    If gUsr.CheckRoleProperty("View Bank Statements", True) Then
                                        ViewBankStatementToolStripMenuItem.Visible = True
                                    End If
                                Case 7 'One source
                                    ViewActualBankBalanceToolStripMenuItem.Visible = True
                                    If gUsr.CheckRoleProperty("View Bank Statements", True) Then
                                        ViewBankStatementToolStripMenuItem.Visible = True
                                    End If
                                    BankTransferToolStripMenuItem.Visible = True
                                    ViewPendingTransactionsToolStripMenuItem.Visible = False
                                Case 8
                                    ViewActualBankBalanceToolStripMenuItem.Visible = True
                                    If gUsr.CheckRoleProperty("View Bank Statements", True) Then
                                        ViewBankStatementToolStripMenuItem.Visible = True
                                    End If
                                    BankTransferToolStripMenuItem.Visible = True
                                    ViewPendingTransactionsToolStripMenuItem.Visible = True
                                Case 9
                                    ViewActualBankBalanceToolStripMenuItem.Visible = True
                                    BankTransferToolStripMenuItem.Visible = True
                                    ViewBankStatementToolStripMenuItem.Visible = True
                                    ViewPendingTransactionsToolStripMenuItem.Visible = False
                                Case 10
                                    ViewActualBankBalanceToolStripMenuItem.Visible = False
                                    BankTransferToolStripMenuItem.Visible = False
                                    ViewBankStatementToolStripMenuItem.Visible = True
                                    ViewPendingTransactionsToolStripMenuItem.Visible = False
                                Case 12
                                    ViewActualBankBalanceToolStripMenuItem.Visible = True
                                    BankTransferToolStripMenuItem.Visible = True
                                    ViewBankStatementToolStripMenuItem.Visible = True
                                    ViewPendingTransactionsToolStripMenuItem.Visible = False
                                Case 13
                                    ViewActualBankBalanceToolStripMenuItem.Visible = True
                                    BankTransferToolStripMenuItem.Visible = True
                                    ViewBankStatementToolStripMenuItem.Visible = True
                                    ViewPendingTransactionsToolStripMenuItem.Visible = True
                                Case 14
                                    ViewActualBankBalanceToolStripMenuItem.Visible = False
                                    BankTransferToolStripMenuItem.Visible = False
                                    ViewBankStatementToolStripMenuItem.Visible = True
                                    ViewPendingTransactionsToolStripMenuItem.Visible = False
                                Case 16 'MidFirst Bank avails a file for statements
                                    ViewActualBankBalanceToolStripMenuItem.Visible = True
                                    BankTransferToolStripMenuItem.Visible = False
                                    ViewBankStatementToolStripMenuItem.Visible = True
                                    ViewPendingTransactionsToolStripMenuItem.Visible = False
                                    'SLF
                                Case 17
                                    ViewActualBankBalanceToolStripMenuItem.Visible = True
                                    BankTransferToolStripMenuItem.Visible = False
                                    ViewBankStatementToolStripMenuItem.Visible = True
                                    ViewPendingTransactionsToolStripMenuItem.Visible = False
                                    'TIAA 
                                Case 18
                                    ViewActualBankBalanceToolStripMenuItem.Visible = True
                                    BankTransferToolStripMenuItem.Visible = False
                                    ViewBankStatementToolStripMenuItem.Visible = False
                                    ViewPendingTransactionsToolStripMenuItem.Visible = False
                                Case Else
                                    ViewActualBankBalanceToolStripMenuItem.Visible = True
                                    If gUsr.CheckRoleProperty("View Bank Statements", True) Then
                                        ViewBankStatementToolStripMenuItem.Visible = True
                                    End If
                            End Select
                        Else
                            ViewActualBankBalanceToolStripMenuItem.Visible = True
                            If gUsr.CheckRoleProperty("View Bank Statements", True) Then
                                ViewBankStatementToolStripMenuItem.Visible = True
                            End If
                        End If
                    End If
                End If
            End If
            ' Context menu items copy the enabled state of their toolbar buttons, which
            ' FocusedRowChanged sets for view, edit and delete.
            DeleteToolStripMenuItem.Enabled = tsbDelete.Enabled
            NewToolStripMenuItem.Enabled = tsbNew.Enabled
            EditToolStripMenuItem.Enabled = tsbEdit.Enabled
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub
    ''' <summary>
    ''' Prior reconciliation reports also need a bank assigned and show the same message otherwise.
    ''' The form gets only the AccountID.
    ''' </summary>
    Private Sub ViewReconciliationReportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewReconciliationReportsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Dim tmpRow As DataRow = Me.gvCOA.GetDataRow(Me.gvCOA.GetSelectedRows().GetValue(0))
            Dim account As Common_Objects.Account = tmpRow("Tag")
            If account.Bank Is Nothing Then
                MsgBox("No bank information has been assigned to this account.  You must assign a bank before the account can be reconciled.", MsgBoxStyle.Information, gBrandName)
            Else
                Dim f As New frmPriorReconReports(account.AccountID)
                f.ShowDialog()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub
    ''' <summary>
    ''' The inner Try shows any failure to the user as a message and does not rethrow it. The outer
    ''' Catch therefore sees only errors raised while that message is shown.
    ''' </summary>
    Private Sub mniCheckRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniCheckRegister.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Chart of Accounts", New Object() {sender, e}, False)
        Dim watch As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim tmpRow As DataRow = Me.gvCOA.GetDataRow(Me.gvCOA.GetSelectedRows().GetValue(0))
                Dim account As Common_Objects.Account = tmpRow("Tag")
                Using f As New SharedObjects.frmCRReportOptions(False)
                ' On Cancel, Exit Sub leaves the Using block, so the options form is disposed and
                ' Finally still logs.
                If f.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

                ' title is passed to RunReport and shown as the message when RunReport returns
                ' False.
                Dim title As String = ""
                ' The report receives connection parameters built from DT and gUsr, and the client
                ' and account IDs. It also gets a label of the form "number name" (for example
                ' "1000 Operating"), the chosen date range, a fixed title, the client name and the
                ' void flag.
                Dim cr As New Reports.CheckRegisterReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), mCurrClient.ClientID, account.AccountID, String.Concat(account.AccountNumber, " ", account.AccountName), f.FromDate, f.ToDate, "Complete Check Register", mCurrClient.Name, f.ShowVoids)
                If Not cr.RunReport(title) Then
                    MsgBox(title, MsgBoxStyle.Exclamation, gBrandName)
                Else
                    ' The viewer opens only after RunReport has succeeded.
                    ShowReportViewer(cr, False)
                End If
                End Using
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

End Class
