' Runs the chart-of-accounts toolbar and menu actions: it gates editing by role, creates and edits
' accounts through the frmAccount dialog, deletes accounts after checking their usage, and routes
' grid double-clicks. New and Edit copy the dialog's values into a Common_Objects.Account, enforce
' a single ACH account across the grid rows, save, and then either reload the grid or patch the
' edited row's cells. Delete runs usage queries first and soft-deletes the account and its direct
' children only when nothing refers to them. The methods share bIsMaster, bReadonly and
' mCurrClientID, and read the grid rows through gvCOA, whose Tag column holds each row's Account
' object.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils

Imports Newtonsoft.Json

Imports System

Imports System.Reflection
Imports DevExpress.Data
Imports DevExpress.Export
Imports DevExpress.XtraPrinting
Imports Caliber.Global.Common
Imports SharedObjects.Globals
Imports AlmeVo.xNullFunctions
Partial Public Class frmChartofAccounts
    Inherits Common_Objects.ToolboxBase

    '=====================================================================
    Private Sub LoadPermissions()
        ' The reflection lookup finds this method by name, and the empty Type array selects the
        ' parameterless signature, so entry is logged under the method itself.
        LoggingService.MethodTimeLogger.Enter(GetType(frmChartofAccounts).GetMethod("LoadPermissions", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "GL.Chart of Accounts", False)

        ' The stopwatch runs across the whole Try, and the Finally block logs the elapsed time
        ' whether the method returns or throws.
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' bReadonly is reset on every call, so a read-only state from an earlier load never
            ' persists once the user holds the role. The master and client charts are governed by
            ' different role properties.
            bReadonly = False
            If bIsMaster Then
                If Not gUsr.CheckRoleProperty("Manage Master Chart of Accounts", True) Then bReadonly = True
            Else
                If Not gUsr.CheckRoleProperty("Manage Client Chart of Accounts", True) Then bReadonly = True
            End If

            ' In read-only mode all four editing buttons are disabled. The writable branch sets
            ' only Import and New, so Edit and Delete keep whatever enabled state they already
            ' had.
            If bReadonly Then
                SetToolStripItemEnabled_THREADSAFE(Me.ToolStrip1, Me.tsbImport, False)
                SetToolStripItemEnabled_THREADSAFE(Me.ToolStrip1, Me.tsbNew, False)
                SetToolStripItemEnabled_THREADSAFE(Me.ToolStrip1, Me.tsbDelete, False)
                SetToolStripItemEnabled_THREADSAFE(Me.ToolStrip1, Me.tsbEdit, False)
            Else
                ' Import needs a separate role on top of the manage role, so a user who can edit
                ' may still be unable to import.
                SetToolStripItemEnabled_THREADSAFE(Me.ToolStrip1, Me.tsbImport, gUsr.CheckRoleProperty("Import Chart of Accounts", True))
                SetToolStripItemEnabled_THREADSAFE(Me.ToolStrip1, Me.tsbNew, True)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw ' Preserve the call stack and rethrow the exception

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub
    '=====================================================================


    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click, tsbNew.Click
        ' The Type array (Object, EventArgs) matches this handler's parameters, and the sender and
        ' event arguments are passed along for the entry log.
        LoggingService.MethodTimeLogger.Enter(GetType(frmChartofAccounts).GetMethod("NewToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim lRet As Integer
            lRet = 0
            lRet = mCurrClientID
            ' The first argument is False here, while the Edit handler passes bReadonly in the
            ' same position, so a new account always opens in an editable dialog. The current
            ' client ID and the master flag come from the form's state.
            Dim f As New frmAccount(False, bIsMaster, lRet, Not bIsMaster)
            ' Nothing is created or saved unless the dialog closes with OK.
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim a As New Common_Objects.Account(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType)
                Dim msg As String = ""

                With a
                    .ClientID = mCurrClientID
                    .Active = f.Active
                    .AccountName = f.AccountName
                    .AccountNumber = f.AccountNumber
                    .AccountTypeID = f.AccountTypeID
                    .CategoryID = f.CategoryID
                    .Description = f.Description
                    .Bank = f.Bank
                    .BankAccountNumber = f.BankAccountNumber
                    .ParentID = f.ParentID
                    .ACHAccount = f.ACHAccount
                    .Reserve = f.ReserveAccount
                    .TransferToReserve = f.TransferToReserves
                    .ACHCompanyIDString = f.ACHCompanyID

                    ' Check-printing display options only apply when a bank is set. UseName and
                    ' UseOther are always set as opposites, and OtherName is blanked whenever the
                    ' account name is used.
                    If f.Bank IsNot Nothing Then
                        .ShowBankAddress = f.BankAddress
                        .ShowLocation = f.Location
                        .ShowFractional = f.Fractional
                        .ShowAccountName = f.ShowAccountName
                        If f.UseName Then
                            .UseName = True
                            .UseOther = False
                            .OtherName = ""
                        Else
                            .UseName = False
                            .UseOther = True
                            .OtherName = f.OtherAccountName
                        End If
                        .OverrideDigitalSignature = f.OverrideDigitalSignature
                        If .OverrideDigitalSignature Then
                            ' The threshold is copied only when the signature override is on.
                            ' Otherwise the new object keeps its initial ThresholdAmount.
                            .ThresholdAmount = f.ThresholdAmount
                        End If
                    Else
                        ' Without a bank, every display flag is reset to a fixed default: the name
                        ' is used, no alternate name is kept, there is no override, and the
                        ' threshold is 0.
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

                    ' The new account is not in the grid yet, so the identity test never matches
                    ' and every listed account flagged as ACH has its flag cleared and is saved.
                    If .ACHAccount Then
                        ' Each cleared account is saved immediately, one row at a time, before the
                        ' new account itself is saved below.
                        For i As Integer = 0 To gvCOA.RowCount - 1
                            ' The row's TAG column holds the Account object that backs that grid
                            ' row.
                            Dim other As Common_Objects.Account = CType(gvCOA.GetDataRow(i).Item("TAG"), Common_Objects.Account)
                            If other.ACHAccount AndAlso other IsNot a Then
                                other.ACHAccount = False
                                other.Save("")
                            End If
                        Next
                    End If

                    ' A dialog with no CurrentAccount starts the check number series at 1.
                    ' Otherwise the series is taken from that account.
                    If f.CurrentAccount Is Nothing Then
                        .CheckNumberSeries = 1
                    Else
                        .CheckNumberSeries = f.CurrentAccount.CheckNumberSeries
                    End If

                    ' Any exception raised while reading or assigning the starting check number is
                    ' discarded, and the account is saved with whatever starting number it already
                    ' had.
                    Try
                        .StartingCheckNumber = f.StartingCheckNumber
                    Catch ex As Exception

                    End Try

                    .Save(msg)
                    ' When AddNew is checked, the grid reloads in the background and clicking New
                    ' again re-enters this handler, which opens a fresh dialog for the next
                    ' account. The chain stops when the user cancels or leaves AddNew unchecked.
                    ' Each repeat nests another call of this handler.
                    If f.AddNew Then
                        LoadAccountsThreaded()
                        tsbNew.PerformClick()
                    Else
                        LoadAccounts()
                    End If
                End With
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw ' Preserve the call stack and rethrow the exception

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' A new BackgroundWorker is created on every call, so RunWorkerAsync never meets a worker that
    ''' is still busy. The method returns at once, and the loading itself is done by the worker's
    ''' handlers.
    ''' </summary>
    Private Sub LoadAccountsThreaded()
        LoggingService.MethodTimeLogger.Enter(GetType(frmChartofAccounts).GetMethod("LoadAccountsThreaded", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "GL.Chart of Accounts", False)

        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            'Start the background worker.
            bwLoad = New System.ComponentModel.BackgroundWorker
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.RunWorkerAsync()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw ' Preserve the call stack and rethrow the exception

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click, tsbEdit.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmChartofAccounts).GetMethod("EditToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Without a selected row the handler does nothing.
            If gvCOA.SelectedRowsCount > 0 Then
                Dim idx As Integer
                ' GetSelectedRows returns row handles. Only the first one is used, so with several
                ' rows selected only that row is edited.
                idx = CInt(Me.gvCOA.GetSelectedRows.GetValue(0))

                ' The Account object from the row is changed in place, so the row keeps a
                ' reference to the updated values even when the grid is not reloaded.
                Dim a As Common_Objects.Account = gvCOA.GetDataRow(idx).Item("Tag")
                Dim bActive As Boolean = a.Active
                Dim lRet As Integer
                lRet = 0
                lRet = mCurrClientID
                ' bReadonly is passed through, so a user without the manage role can open the
                ' account but the dialog receives the read-only flag.
                Dim f As New frmAccount(Me.bReadonly, bIsMaster, lRet, Not bIsMaster, a)
                If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                    With a
                        ' An active account with sub-accounts cannot be turned inactive. Exit Sub
                        ' leaves before any field is copied, so the Account object is unchanged,
                        ' and the Finally block still logs the timing.
                        If a.Active AndAlso (a.HasSubAccounts And f.Active = False) Then
                            MsgBox("This account has a sub-account and can therefore not be made inactive.")
                            Exit Sub
                        End If

                        Dim bLoadAccounts As Boolean = False
                        Dim msg As String = ""

                        ' These checks must run before the copy below, because they compare the
                        ' dialog's values with the account's current ParentID, AccountNumber and
                        ' Active. A full reload is chosen when any of these change, because the
                        ' row patch further down only rewrites the Name, Category and Type cells.
                        ' For example, renumbering an account from 4000 to 4100 forces
                        ' LoadAccounts.
                        If TypeOf f.SelectedSubAccount Is Common_Objects.ListItem Then
                            bLoadAccounts = (.ParentID <> CType(f.SelectedSubAccount, Common_Objects.ListItem).Value)
                        Else
                            ' When the dialog gives no ListItem for the parent, its SubAccount
                            ' flag alone decides whether to reload.
                            bLoadAccounts = f.SubAccount
                        End If

                        If bLoadAccounts = False And .AccountNumber <> f.AccountNumber Then
                            bLoadAccounts = True
                        End If
                        If bLoadAccounts = False And .Active <> f.Active Then
                            bLoadAccounts = True
                        End If

                        .Active = f.Active
                        .AccountNumber = f.AccountNumber
                        .AccountName = f.AccountName
                        .Description = f.Description
                        .AccountTypeID = f.AccountTypeID
                        .CategoryID = f.CategoryID
                        .CategoryName = f.CategoryName
                        .ParentID = f.ParentID
                        .Bank = f.Bank
                        .BankAccountNumber = f.BankAccountNumber
                        ' Unlike the New handler, the check series and starting number are copied
                        ' directly from the dialog with no fallback or exception guard.
                        .CheckNumberSeries = f.CheckNumberSeries
                        .StartingCheckNumber = f.StartingCheckNumber
                        .ACHAccount = f.ACHAccount
                        .Reserve = f.ReserveAccount
                        .TransferToReserve = f.TransferToReserves
                        .ACHCompanyIDString = f.ACHCompanyID

                        If f.Bank IsNot Nothing Then
                            .ShowBankAddress = f.BankAddress
                            .ShowLocation = f.Location
                            .ShowFractional = f.Fractional
                            .ShowAccountName = f.ShowAccountName
                            If f.UseName Then
                                .UseName = True
                                .UseOther = False
                                .OtherName = ""
                            Else
                                .UseName = False
                                .UseOther = True
                                .OtherName = f.OtherAccountName
                            End If
                            .OverrideDigitalSignature = f.OverrideDigitalSignature
                            If .OverrideDigitalSignature Then
                                .ThresholdAmount = f.ThresholdAmount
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

                        ' The edited account is already in the grid, so the identity test skips
                        ' its own row. Every other ACH account has its flag cleared and is saved,
                        ' leaving at most one ACH account among the listed rows.
                        If .ACHAccount Then
                            For i As Integer = 0 To gvCOA.RowCount - 1
                                If CType(gvCOA.GetDataRow(i).Item("Tag"), Common_Objects.Account).ACHAccount = True AndAlso gvCOA.GetDataRow(i).Item("Tag") IsNot a Then
                                    CType(gvCOA.GetDataRow(i).Item("Tag"), Common_Objects.Account).ACHAccount = False
                                    CType(gvCOA.GetDataRow(i).Item("Tag"), Common_Objects.Account).Save("")
                                End If
                            Next
                        End If

                        ' The edited account is saved before the grid is either reloaded or
                        ' patched.
                        .Save(msg)
                        If bLoadAccounts Then
                            LoadAccounts()
                        Else
                            If TypeOf f.SelectedSubAccount Is Common_Objects.ListItem Then
                                ' A sub-account is shown as the parent's list text, a colon and
                                ' two spaces, then its own name. For example, a parent with text
                                ' "1000 Cash" and the name "Petty" gives "1000 Cash:  Petty". IIf
                                ' evaluates both branches, and the cast is safe because the TypeOf
                                ' check has already passed.
                                gvCOA.SetRowCellValue(idx, "Name", IIf(.ParentID = 0, "", CType(f.SelectedSubAccount, Common_Objects.ListItem).Text & ":  ") & .AccountName)
                            Else
                                gvCOA.SetRowCellValue(idx, "Name", .AccountName)
                            End If
                            ' Category and Type are filled from the dialog's display names rather
                            ' than from the saved IDs.
                            gvCOA.SetRowCellValue(idx, "Category", f.CategoryName)
                            gvCOA.SetRowCellValue(idx, "Type", f.AccountTypeName)
                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw ' Preserve the call stack and rethrow the exception

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click, tsbDelete.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmChartofAccounts).GetMethod("DeleteToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            If gvCOA.SelectedRowsCount > 0 Then
                Dim idx As Integer
                ' As in Edit, only the first selected row handle is used.
                idx = CInt(Me.gvCOA.GetSelectedRows.GetValue(0))

                Dim a As Common_Objects.Account = gvCOA.GetDataRow(idx).Item("Tag")
                Dim msg As String = "Are you sure you want to delete this Account?"
                Dim strError As String = ""
                Dim sSQL As String = ""
                Dim dsExists As New DataSet
                Dim lRet As Integer
                lRet = 0
                lRet = mCurrClientID
                ' The stored procedure receives the current client ID and the account ID, each
                ' formatted with iNull and joined into the SQL text.
                sSQL = "EXEC [GetUsedAccountValues] " & iNull(lRet, 1, True) & "," & iNull(a.AccountID, 1, True)

                Dim ds As New DataSet
                ' A failed query skips every check and shows the returned error text instead.
                If Globals.DT.SelectFill(sSQL, "COAVals", ds, strError) Then
                    Dim nCOACount As Integer = 0
                    Dim nPCCount As Integer = 0
                    Dim nBudgCount As Integer = 0
                    Dim nSubAccountCount As Integer = 0

                    ' Each row overwrites the four counts, so the last row decides. An empty
                    ' result leaves all counts at 0, which the code treats as unused.
                    For Each row As DataRow In ds.Tables("COAVals").Rows
                        nCOACount = CInt(iNull(row("COACount"), 0, True))
                        nPCCount = CInt(iNull(row("PCCount"), 0, True))
                        nBudgCount = CInt(iNull(row("BudgCount"), 0, True))
                        nSubAccountCount = CInt(iNull(row("SubAccountCount"), 0, True))
                    Next

                    ' The account is also blocked while any non-deleted client uses it as its
                    ' default AP GL account.
                    sSQL = "SELECT COUNT(*) FROM Clients WHERE IsDeleted = 0 AND APGLAccountID = " & iNull(a.AccountID, 1, True)
                    Dim nAPGLAccountCount As Integer = 0
                    Globals.DT.SelectScalarInteger(sSQL, nAPGLAccountCount)

                    ' The flag is only ever set to True here and never cleared, so an earlier True
                    ' value stays in effect.
                    If nSubAccountCount > 0 Then
                        a.HasSubAccounts = True
                    End If

                    ' Any usage blocks deletion, and only one message is shown, chosen in this
                    ' order: transactions together with posting codes, transactions, AP default,
                    ' budget, posting codes, and finally sub-accounts alone. For example, with no
                    ' transactions, 2 posting codes and 1 budget, the budget message is shown.
                    If nCOACount > 0 Or nPCCount > 0 Or nBudgCount > 0 Or nAPGLAccountCount > 0 Or a.HasSubAccounts Then
                        Dim eMsg As String = ""
                        If nCOACount > 0 And nPCCount > 0 Then
                            If a.HasSubAccounts Then
                                eMsg = "This account or a sub-account has associated transactions and is assigned to at least one posting code and therefore cannot be deleted."
                            Else
                                eMsg = "This account has associated transactions and is assigned to at least one posting code and therefore cannot be deleted."
                            End If

                        ElseIf nCOACount > 0 Then
                            If a.HasSubAccounts Then
                                eMsg = "This account or a sub-account has associated transactions and cannot be deleted."
                            Else
                                eMsg = "This account has associated transactions and cannot be deleted."
                            End If

                        ElseIf nAPGLAccountCount > 0 Then
                            eMsg = "This account is configured as the Default AP GL Account and cannot be deleted."

                        ElseIf nBudgCount > 0 Then
                            eMsg = "This account is part of an existing budget and cannot be deleted."

                        ElseIf nPCCount > 0 Then
                            If a.HasSubAccounts Then
                                eMsg = "This account or a sub-account is assigned to at least one posting code and therefore cannot be deleted."
                            Else
                                eMsg = "This account is assigned to at least one posting code and therefore cannot be deleted."
                            End If

                        Else
                            eMsg = "This account has one or more sub-accounts and cannot be deleted until the sub accounts are removed."
                        End If

                        MsgBox(eMsg, vbInformation, "Account Deletion Error")
                    Else
                        If a.HasSubAccounts Then
                            msg = "Deleting this Account will also delete all sub-accounts. " & msg
                        End If

                        If MsgBox(msg, vbQuestion Or vbYesNo, "Confirm Delete Action") = vbYes Then
                            ' This is a soft delete. It marks the account and its direct children
                            ' as deleted and stamps the modifier, but deeper descendants are not
                            ' touched.
                            sSQL = "UPDATE Accounts SET IsDeleted = 1, LastModified = getdate(), ModifiedBy = " & gUsr.RefID & " WHERE IsDeleted = 0 AND (AccountID = " & iNull(a.AccountID, 1, True) & " OR ParentID = " & iNull(a.AccountID, 1, True) & ")"
                            strError = ""
                            Globals.DT.Update(sSQL, strError)
                            ' If the update reports an error, the handler leaves before the grid
                            ' row is removed, so the grid still matches the database.
                            If Not String.IsNullOrEmpty(strError) Then
                                MsgBox(strError, vbExclamation, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If

                            ' After a sub-account is deleted, its parent's live children are
                            ' recounted. The parent's HasSubAccounts flag is cleared only when the
                            ' count succeeds and is 0, which lets that parent be deactivated or
                            ' deleted later. For example, deleting one of two sub-accounts leaves
                            ' a count of 1, so the flag stays set.
                            If a.ParentID > 0 Then 'Check if a sub account
                                For i As Integer = 0 To gvCOA.RowCount - 1
                                    Dim ab As Common_Objects.Account = gvCOA.GetDataRow(i).Item("Tag")
                                    If ab.AccountID = a.ParentID Then
                                        Dim nSubCount As Integer = 0
                                        sSQL = "SELECT COUNT(*) FROM Accounts WHERE ParentID = " & CType(a.ParentID, String) & " AND IsDeleted = 0"
                                        If Globals.DT.SelectScalarInteger(sSQL, nSubCount, strError) = False OrElse nSubCount <> 0 Then Exit For
                                        ab.HasSubAccounts = False 'No more sub accounts
                                        Exit For
                                    End If
                                Next
                            End If

                            ' The row is removed from the view directly, with no reload, using the
                            ' handle captured before the confirmation.
                            gvCOA.DeleteRow(idx)
                        End If
                    End If
                Else
                    MsgBox(strError, vbExclamation, AlmeVo.Globals.gBrandName)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw ' Preserve the call stack and rethrow the exception

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmChartofAccounts).GetMethod("dgMain_CellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "GL.Chart of Accounts", New Object() {sender, e}, False)

        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' A double-click on a master chart opens the account for editing. On a client chart it
            ' triggers the Open menu item instead.
            If bIsMaster Then
                Call Me.EditToolStripMenuItem.PerformClick()
            Else
                Call Me.OpenToolStripMenuItem.PerformClick()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw ' Preserve the call stack and rethrow the exception

        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

End Class
