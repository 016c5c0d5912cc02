' Adds, edits and deletes chart-of-accounts entries for this form's grid, and moves grid and
' column updates onto the UI thread. Add and Edit open frmAccount modally and copy its values onto
' an Account only when it returns OK. They keep at most one ACH account among the grid rows, save,
' and then refresh gcMain and gvMain. Delete counts the account's uses through a stored procedure
' and a Clients query, refuses while any use exists, and otherwise marks the account and its
' direct children deleted. All three share mCurrentClient, bIsMaster, DT, the Accounts list and
' the grid, while each _THREADSAFE helper re-invokes itself through a delegate when called from a
' worker thread.
Imports CaliberData
Imports Common_Objects
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports AlmeVo
Imports AlmeVo.Globals
Imports SharedObjects
Imports System.ComponentModel
Imports System.Linq

Partial Public Class frmMasterChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Member Variables and Routines"

    ''' <summary>
    ''' Creates an account from the dialog's values. Nothing is saved or listed unless the dialog
    ''' returns OK, and a non-empty error from Save ends the method before the Accounts list or grid
    ''' is touched.
    ''' </summary>
    Public Sub Add()
        ' Enter here pairs with Log in the Finally block, so the elapsed time is recorded whether
        ' the method succeeds, exits early or throws. Fault records the exception before it is
        ' rethrown to the caller; every method in this file follows the same pattern.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", False)
        Dim oTimeLogger As Stopwatch = Stopwatch.StartNew()
        Try
            ' With no current client this stays 0, and the same 0 is written to the new account's
            ' ClientID below.
            Dim LastClientID As Integer = 0
            If Not mCurrentClient Is Nothing Then
                LastClientID = mCurrentClient.ClientID
            End If

            ' The Using block disposes the dialog when it ends, so every read of af, including
            ' AddNew at the end, must stay inside it.
            Using af As New frmAccount(False, bIsMaster, LastClientID, Not bIsMaster)
            If af.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim t As New Account(DT.ConnectionString, DT.URL, DT.ConnectionType)
                Dim Err As String = ""
                With t
                    If Not mCurrentClient Is Nothing Then
                        .ClientID = mCurrentClient.ClientID
                    Else
                        .ClientID = 0
                    End If
                    .Active = af.Active
                    .AccountName = af.AccountName
                    .AccountNumber = af.AccountNumber
                    .AccountTypeID = af.AccountTypeID
                    .AccountTypeName = af.AccountTypeName
                    .CategoryID = af.CategoryID
                    .CategoryName = af.CategoryName
                    .Description = af.Description
                    .Bank = af.Bank
                    .BankAccountNumber = af.BankAccountNumber
                    .ParentID = af.ParentID
                    .ACHAccount = af.ACHAccount
                    .Reserve = af.ReserveAccount
                    .TransferToReserve = af.TransferToReserves
                    .ACHCompanyIDString = af.ACHCompanyID
                    ' When no bank is chosen the display options are forced to fixed values. Every
                    ' bank-less account is saved with these flags off, UseName on, an empty
                    ' OtherName, override off and a zero ThresholdAmount.
                    If Not af.Bank Is Nothing Then
                        .ShowBankAddress = af.BankAddress
                        .ShowLocation = af.Location
                        .ShowFractional = af.Fractional
                        .ShowAccountName = af.ShowAccountName
                        ' UseName and UseOther are always saved as opposites. OtherName is taken
                        ' from the dialog only when the other name is in use and is emptied
                        ' otherwise.
                        If af.UseName = True Then
                            .UseName = True
                            .UseOther = False
                            .OtherName = ""
                        Else
                            .UseName = False
                            .UseOther = True
                            .OtherName = af.OtherAccountName
                        End If
                        .OverrideDigitalSignature = af.OverrideDigitalSignature
                        ' ThresholdAmount is copied only when the override is on; otherwise the
                        ' new Account keeps whatever value it was constructed with.
                        If .OverrideDigitalSignature Then
                            .ThresholdAmount = af.ThresholdAmount
                        End If
                    Else
                        .ShowBankAddress = False
                        .ShowLocation = False
                        .ShowFractional = False
                        .ShowAccountName = False
                        .UseName = True
                        .UseOther = False
                        .OtherName = ""
                        .OverrideDigitalSignature = False
                        .ThresholdAmount = 0
                    End If

                    ' The ACH flag is kept on at most one grid row. Each other row that has it is
                    ' cleared and saved at once, before t itself is saved. In Add, t is not yet in
                    ' the grid, so the identity test only guards the general case.
                    If .ACHAccount Then
                        'In this case, we need to turn off ACHAccount from every other row
                        For r As Integer = 0 To Me.gvMain.RowCount - 1
                            Dim t0 As Account = CType(Me.gvMain.GetRow(r), Account)
                            If Not t0 Is t AndAlso t0.ACHAccount Then
                                t0.ACHAccount = False
                                t0.Save("")
                            End If
                        Next
                    End If
                    ' A new account gets check number series 1 unless the dialog holds a current
                    ' account, in which case that account's series is reused.
                    If af.CurrentAccount Is Nothing Then
                        .CheckNumberSeries = 1
                    Else
                        .CheckNumberSeries = af.CurrentAccount.CheckNumberSeries
                    End If
                    ' Any exception from reading or assigning the starting check number is
                    ' swallowed, leaving the property at its prior value.
                    Try
                        .StartingCheckNumber = af.StartingCheckNumber
                    Catch ex As Exception

                    End Try

                    .Save(Err)
                    ' Exiting here still runs End Using and the Finally block, so the dialog is
                    ' disposed and the timing is logged.
                    If Err <> "" Then Exit Sub
                End With

                ' Inserts t before the first entry whose AccountNumber compares greater, keeping
                ' the list in number order. With entries 1000, 2000 and 3000, a new 2500 goes in
                ' at index 2 before 3000, while a new 4000 finds nothing greater and is appended.
                Dim iInsertedNewAccount As Boolean = False
                For i As Integer = 0 To Me.Accounts.Count - 1
                    If Me.Accounts.Item(i).AccountNumber > t.AccountNumber Then
                        Me.Accounts.Insert(i, t)
                        iInsertedNewAccount = True
                        Exit For
                    End If
                Next

                If iInsertedNewAccount = False Then
                    Me.Accounts.Add(t)
                End If

                ' The Accounts list changed underneath the grid, so both the data source and the
                ' view are refreshed before the columns are fitted again.
                Me.gcMain.RefreshDataSource()
                Me.gvMain.RefreshData()
                Me.gvMain.BestFitColumns()

                ' When the dialog asks for another entry, the accounts are reloaded and tsbNew is
                ' clicked programmatically, which runs that button's handler at once.
                If af.AddNew Then
                    LoadAccountsThreaded()
                    Me.tsbNew.PerformClick()
                End If
            End If
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            oTimeLogger.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, oTimeLogger.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the focused row in place. A negative handle means no data row is focused, and then
    ''' nothing happens.
    ''' </summary>
    Public Sub Edit()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", False)
        Dim oTimeLogger As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.gvMain.FocusedRowHandle >= 0 Then
                Dim t As Account = CType(Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle), Account)
                Dim bActive As Boolean = t.Active
                Dim LastClientID As Integer = 0
                If Not mCurrentClient Is Nothing Then
                    LastClientID = mCurrentClient.ClientID
                End If

                ' The current account t is passed in so the dialog opens with its values.
                ' bReadonly is passed through as the first argument.
                Using af As New frmAccount(bReadonly, bIsMaster, LastClientID, Not bIsMaster, t)
                If af.ShowDialog = Windows.Forms.DialogResult.OK Then
                    With t
                        ' bNeedReset decides whether the whole list is reloaded after saving. The
                        ' edit is applied to the row object in place and the list is never
                        ' reordered here, so a changed parent or account number needs a reload to
                        ' be reflected.
                        Dim bNeedReset As Boolean = False
                        Dim Err As String = ""

                        'need to check if the account is a sub account and if the user changed the parent account id
                        If TypeOf af.SelectedSubAccount Is ListItem Then
                            If .ParentID <> CType(af.SelectedSubAccount, ListItem).Value Then
                                bNeedReset = True
                            End If
                        Else
                            bNeedReset = af.SubAccount
                        End If

                        ' An account-number change also forces the reload. For example,
                        ' renumbering 2500 to 1500 leaves it at its old position in the list until
                        ' the accounts are loaded again.
                        If Not bNeedReset And .AccountNumber <> af.AccountNumber Then
                            bNeedReset = True
                        End If

                        ' These assignments write straight onto the object the grid row is bound
                        ' to, so the grid shows the new values even when Save reports an error.
                        ' That case triggers the reload below.
                        .Active = af.Active
                        .AccountNumber = af.AccountNumber
                        .AccountName = af.AccountName
                        .Description = af.Description
                        .AccountTypeID = af.AccountTypeID
                        .AccountTypeName = af.AccountTypeName
                        .CategoryID = af.CategoryID
                        .CategoryName = af.CategoryName
                        .ParentID = af.ParentID
                        .Bank = af.Bank
                        .BankAccountNumber = af.BankAccountNumber
                        ' Unlike Add, the check series and starting number come straight from the
                        ' dialog, with no fallback to 1 and no exception guard.
                        .CheckNumberSeries = af.CheckNumberSeries
                        .StartingCheckNumber = af.StartingCheckNumber
                        .ACHAccount = af.ACHAccount
                        .Reserve = af.ReserveAccount
                        .TransferToReserve = af.TransferToReserves
                        .ACHCompanyIDString = af.ACHCompanyID
                        If Not af.Bank Is Nothing Then
                            .ShowBankAddress = af.BankAddress
                            .ShowLocation = af.Location
                            .ShowFractional = af.Fractional
                            .ShowAccountName = af.ShowAccountName
                            If af.UseName = True Then
                                .UseName = True
                                .UseOther = False
                                .OtherName = ""
                            Else
                                .UseName = False
                                .UseOther = True
                                .OtherName = af.OtherAccountName
                            End If
                            .OverrideDigitalSignature = af.OverrideDigitalSignature
                            If .OverrideDigitalSignature Then
                                .ThresholdAmount = af.ThresholdAmount
                            End If
                        Else
                            .ShowBankAddress = False
                            .ShowLocation = False
                            .ShowFractional = False
                            .ShowAccountName = False
                            .UseName = True
                            .UseOther = False
                            .OtherName = ""
                            .OverrideDigitalSignature = False
                            .ThresholdAmount = 0
                        End If

                        ' Same single-ACH rule as in Add. Here the identity test matters, because
                        ' t is one of the grid rows and must not have its own flag cleared.
                        If .ACHAccount Then
                            'In this case, we need to turn off ACHAccount from every other row
                            For r As Integer = 0 To Me.gvMain.RowCount - 1
                                Dim t0 As Account = CType(Me.gvMain.GetRow(r), Account)
                                If Not t0 Is t AndAlso t0.ACHAccount Then
                                    t0.ACHAccount = False
                                    t0.Save("")
                                End If
                            Next
                        End If

                        .Save(Err)
                        ' Reloads the accounts when the hierarchy or number changed, or when Save
                        ' returned an error text. Otherwise only the local refresh below runs.
                        If bNeedReset Or Err <> "" Then LoadAccountsThreaded()

                        Me.gcMain.RefreshDataSource()
                        Me.gvMain.RefreshData()
                        Me.gvMain.BestFitColumns()
                    End With
                End If
                End Using
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            oTimeLogger.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, oTimeLogger.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the focused account only when nothing references it. The delete is a soft delete:
    ''' rows are flagged IsDeleted rather than removed.
    ''' </summary>
    Public Sub Delete()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", False)
        Dim oTimeLogger As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.gvMain.FocusedRowHandle >= 0 Then
                Dim t As Account = CType(Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle), Account)
                Dim Msg As String = "Are you sure you want to delete this Account?"
                Dim Err As String = "", sSQL As String = ""

                Dim ds As New DataSet
                'first check if the account has any transactions or posting codes before deleting account
                Dim iClientID As Integer = 0
                If Not mCurrentClient Is Nothing Then iClientID = mCurrentClient.ClientID
                sSQL = "EXEC [GetUsedAccountValues] " & iNull(iClientID, 1) & "," & iNull(t.AccountID, 1)
                ds = New DataSet
                ' On a query failure the error is shown and Exit Try jumps to Finally, so nothing
                ' is deleted and the timing is still logged.
                If Not DT.SelectFill(sSQL, "COAVals", ds, Err) Then
                    MsgBox(Err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If
                Dim iTransactionCount As Integer = 0
                Dim iPostingCodeCount As Integer = 0
                Dim iBudgetCounts As Integer = 0
                ' The counts are overwritten on each row, so only the last returned row counts.
                ' With no rows all three stay at zero.
                For Each r As DataRow In ds.Tables("COAVals").Rows
                    iTransactionCount = CInt(iNull(r("COACount"), 0))
                    iPostingCodeCount = CInt(iNull(r("PCCount"), 0))
                    iBudgetCounts = CInt(iNull(r("BudgCount"), 0))
                Next

                ' Counts non-deleted clients that use this account as their APGLAccountID. The
                ' call's return value is ignored, so a failed query leaves iClientDef at 0.
                sSQL = "SELECT COUNT(*) FROM Clients WHERE IsDeleted = 0 AND APGLAccountID = " & iNull(t.AccountID, 1)
                Dim iClientDef = 0
                DT.SelectScalarInteger(sSQL, iClientDef)

                ' Any transaction, posting code, budget, client default or existing sub-account
                ' blocks deletion. Only one message is shown, chosen in this order: transactions
                ' with posting codes, transactions, client default, budget, posting codes, then
                ' sub-accounts. For example, an account with 0 transactions, 2 budget rows and
                ' sub-accounts gets only the budget message.
                If iTransactionCount > 0 Or iPostingCodeCount > 0 Or iBudgetCounts > 0 Or iClientDef > 0 Or t.HasSubAccounts = True Then
                    'in this case cannot delete account
                    Dim SQLErr As String = ""
                    If iTransactionCount > 0 And iPostingCodeCount > 0 Then
                        If t.HasSubAccounts = True Then
                            SQLErr = "This account or a sub-account has associated transactions and is assigned to at least one posting code and therefore cannot be deleted."
                        Else
                            SQLErr = "This account has associated transactions and is assigned to at least one posting code and therefore cannot be deleted."
                        End If
                    ElseIf iTransactionCount > 0 Then
                        If t.HasSubAccounts = True Then
                            SQLErr = "This account or a sub-account has associated transactions and cannot be deleted."
                        Else
                            SQLErr = "This account has associated transactions and cannot be deleted."
                        End If
                    ElseIf iClientDef > 0 Then
                        SQLErr = "This account is configured as the Default AP GL Account and cannot be deleted."
                    ElseIf iBudgetCounts > 0 Then
                        SQLErr = "This account is part of an existing budget and cannot be deleted."
                    ElseIf iPostingCodeCount > 0 Then
                        If t.HasSubAccounts = True Then
                            SQLErr = "This account or a sub-account is assigned to at least one posting code and therefore cannot be deleted."
                        Else
                            SQLErr = "This account is assigned to at least one posting code and therefore cannot be deleted."
                        End If
                    Else
                        SQLErr = "This account has one or more sub-accounts and cannot be deleted until the sub accounts are removed."
                    End If

                    MsgBox(SQLErr, MsgBoxStyle.Information, "Account Deletion Error") : Exit Try
                Else
                    If t.HasSubAccounts = True Then
                        Msg = "Deleting this Account will also delete all sub-accounts. " & Msg
                    End If
                    ' Only an explicit Yes proceeds; any other answer leaves the account
                    ' untouched.
                    If MsgBox(Msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete Action") = MsgBoxResult.Yes Then
                        'Update Account to IsDeleted = 1, set LastModified = GETDATE(), set ModifiedBy = current user
                        sSQL = "UPDATE Accounts SET IsDeleted = 1, LastModified = getdate(), ModifiedBy = " & SharedObjects.Globals.gUsr.RefID & " WHERE IsDeleted = 0 AND (AccountID = " & iNull(t.AccountID, 1) & " OR ParentID = " & iNull(t.AccountID, 1) & ")"
                        DT.Update(sSQL, Err)
                        If Err <> "" Then MsgBox(Err, MsgBoxStyle.Exclamation, "Account Deletion Error") : Exit Try

                        ' After a child is deleted, the parent is found among the grid rows and
                        ' its live children are counted in the database. At zero, the parent's
                        ' HasSubAccounts is cleared so it no longer blocks the parent's own
                        ' deletion. Every path leaves the loop once the parent is found, and a
                        ' failed count leaves the flag as it was.
                        If t.ParentID > 0 Then 'if it is a child account then check if all the child accounts are 
                            For i = 0 To gvMain.RowCount - 1
                                Dim ta As Account = CType(Me.gvMain.GetRow(i), Account)
                                If ta.AccountID = t.ParentID Then
                                    Dim iChildCount As Integer = 0
                                    sSQL = "SELECT COUNT(*) FROM Accounts WHERE ParentID = " & t.ParentID & " AND IsDeleted = 0"
                                    If DT.SelectScalarInteger(sSQL, iChildCount, Err) Then
                                        If iChildCount = 0 Then
                                            ta.HasSubAccounts = False
                                            Exit For
                                        End If
                                    Else
                                        Exit For
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        ' Only the in-memory list and view are updated here; unlike Edit, no
                        ' reload is done.
                        Accounts.Remove(t)
                        Me.gvMain.RefreshData()
                        Me.gvMain.BestFitColumns()
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            oTimeLogger.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, oTimeLogger.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

#End Region

#Region "THREADSAFE Member Subs"

    ''' <summary>
    ''' Off the UI thread, the method wraps itself in a delegate and gc.Invoke runs it synchronously
    ''' on the control's thread. On that thread InvokeRequired is false, so the data source is
    ''' assigned there.
    ''' </summary>
    Private Sub SetGridControlDataSource_THREADSAFE(ByVal gc As DevExpress.XtraGrid.GridControl, ByVal datasource As Object)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {gc, datasource}, False)
        Dim oTimeLogger As Stopwatch = Stopwatch.StartNew()
        Try
            If gc.InvokeRequired Then
                Dim objD As New DEL_SetGridControlDataSource(AddressOf SetGridControlDataSource_THREADSAFE)
                gc.Invoke(objD, gc, datasource)
            Else
                If gc.InvokeRequired Then
                    Dim objD As New DEL_SetGridControlDataSource(AddressOf SetGridControlDataSource_THREADSAFE)
                    gc.Invoke(objD, gc, datasource)
                Else
                    gc.DataSource = datasource
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            oTimeLogger.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, oTimeLogger.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' The column's ShowInCustomizationForm option follows its visibility, so a hidden column is
    ''' also left out of the grid's customization form.
    ''' </summary>
    Private Sub SetGridColumnVisible_THREADSAFE(ByVal gc As DevExpress.XtraGrid.GridControl, ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {gc, col, value}, False)
        Dim oTimeLogger As Stopwatch = Stopwatch.StartNew()
        Try
            If gc.InvokeRequired Then
                Dim objD As New DEL_SetGridColumnVisible(AddressOf SetGridColumnVisible_THREADSAFE)
                gc.Invoke(objD, gc, col, value)
            Else
                col.Visible = value
                col.OptionsColumn.ShowInCustomizationForm = col.Visible
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            oTimeLogger.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, oTimeLogger.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the column's display position. The assignment only happens on the control's thread,
    ''' with the same self-invoking pattern as the data source setter.
    ''' </summary>
    Private Sub SetGridColumnVisibleIndex_THREADSAFE(ByVal gc As DevExpress.XtraGrid.GridControl, ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {gc, col, value}, False)
        Dim oTimeLogger As Stopwatch = Stopwatch.StartNew()
        Try
            If gc.InvokeRequired Then
                Dim objD As New DEL_SetGridColumnVisibleIndex(AddressOf SetGridColumnVisibleIndex_THREADSAFE)
                gc.Invoke(objD, gc, col, value)
            Else
                col.VisibleIndex = value
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            oTimeLogger.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, oTimeLogger.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the column header text, marshalled to the grid's thread with the same delegate
    ''' re-invocation when called from another thread.
    ''' </summary>
    Private Sub SetGridColumnCaption_THREADSAFE(ByVal gc As DevExpress.XtraGrid.GridControl, ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {gc, col, value}, False)
        Dim oTimeLogger As Stopwatch = Stopwatch.StartNew()
        Try
            If gc.InvokeRequired Then
                Dim objD As New DEL_SetGridColumnCaption(AddressOf SetGridColumnCaption_THREADSAFE)
                gc.Invoke(objD, gc, col, value)
            Else
                col.Caption = value
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            oTimeLogger.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, oTimeLogger.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the DataGridView's rows on the UI thread. When marshalling is needed it goes through
    ''' the form's own Invoke rather than the grid's, and the call blocks until the rows are
    ''' cleared.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As DataGridView)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {dg}, False)
        Dim oTimeLogger As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim objD As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                Invoke(objD, dg)
            Else
                dg.Rows.Clear()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            oTimeLogger.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, oTimeLogger.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub
#End Region

End Class
