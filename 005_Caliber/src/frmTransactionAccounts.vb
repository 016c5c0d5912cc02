' Maintains the list of transaction accounts in a grid with an editor panel beside it. The
' accounts are loaded once from a stored procedure into TAccounts, which is bound to the grid, and
' focusing a row copies that account into the editors. Editor change events mark the form dirty by
' turning the close button into " Cancel", and leaving the row or the form while dirty goes
' through CheckForChanges or btnClose_Click. Saving writes the editors back into curTA, persists
' it, and reinserts it into TAccounts by name so the grid stays ordered. bIsLoading stops
' code-driven editor changes from marking the form dirty, and bCancel lets a Cancel press block
' the next form close.
Imports System.Reflection
Imports Common_Objects
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports Serilog
Public Class frmTransactionAccounts
    ''' <summary>
    ''' The account shown in the editor panel. It is the same object as the grid row it was loaded
    ''' from, so TAccounts.Remove finds it by reference. A TAcctID of 0 marks an account not yet
    ''' saved, and ClearForm sets this to Nothing.
    ''' </summary>
    Dim curTA As Common_Objects.TransactionAccount
    ''' <summary>
    ''' Starts True so that change events raised while the form loads and binds do not enable Save.
    ''' Load clears it after the first fill, and code that fills the editors sets it around that
    ''' work.
    ''' </summary>
    Dim bIsLoading As Boolean = True
    ''' <summary>
    ''' Set by the Cancel branch of btnClose_Click. While it is True, CheckForChanges skips its
    ''' prompt, and the next FormClosing cancels the close and clears it.
    ''' </summary>
    Dim bCancel As Boolean = False
    ''' <summary>
    ''' Backing list for the grid. The position of a saved account in this list is later used as the
    ''' grid row handle to refocus it.
    ''' </summary>
    Dim TAccounts As New List(Of TransactionAccount)
    ''' <summary>
    ''' Applied only when saving a new account. With 36 accounts listed, saving an account whose
    ''' TAcctID is 0 is refused (35 still allows one more), while edits to existing accounts go
    ''' through.
    ''' </summary>
    Private Const ALLOWED_TACCT_TOTAL As Integer = 36

    Private Sub frmTransactionAccounts_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Each method in this form follows the same pattern: it logs entry, times the body with a
        ' stopwatch, logs any exception as a fault and rethrows it, and logs the elapsed
        ' milliseconds in Finally whether or not the body failed.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            If bCancel Then
                e.Cancel = True
                bCancel = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    Private Sub frmTransactionAccounts_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            LoadTransactionAccounts()
            ' Cleared only after the grid is bound and focused, so the change events raised by
            ' that first fill do not enable Save.
            bIsLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Fills TAccounts from the LoadTransactionAccounts procedure, binds it to the grid, and sets
    ''' up the columns. Rows are appended to TAccounts as it stands, which is empty when Load makes
    ''' its single call.
    ''' </summary>
    Private Sub LoadTransactionAccounts()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try

            Dim ds As New DataSet
            Dim ProcName, ErrStr As String
            ProcName = ""
            ErrStr = ""
            ProcName = "EXEC LoadTransactionAccounts"
            ' The result set is read back from the DataSet table named "TA", the name passed here.
            Globals.DT.SelectFill(ProcName, "TA", ds, ErrStr)

            For Each r As DataRow In ds.Tables("TA").Rows
                ' Each row is wrapped in a TransactionAccount, so the grid rows and the TAccounts
                ' entries are the same instances.
                TAccounts.Add(New Common_Objects.TransactionAccount(r))
            Next

            gcMain.DataSource = TAccounts

            ' Only TAcctName and Description are shown, in that order. IndexOf gives them visible
            ' indexes 0 and 1 and gives -1 to every other field, which keeps those columns hidden.
            ' TAcctName is captioned "Name", and the others keep their field name.
            Dim lst As String() = {"TAcctName", "Description"}

            For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
                c.Visible = lst.Contains(c.FieldName)
                c.VisibleIndex = lst.ToList().IndexOf(c.FieldName)
                c.Caption = Me.FixColumnHeader(c.FieldName)
            Next
            gvMain.BestFitColumns()
            gvMain.ClearSelection()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the focused grid row into curTA and the editors, and does nothing when the focused
    ''' handle is negative, meaning no data row is focused. Setting the editors raises their change
    ''' events, so a caller that must not mark the form dirty sets bIsLoading first, as
    ''' gvMain_FocusedRowChanged does.
    ''' </summary>
    Private Sub LoadCurrentTransactionAccount()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            If gvMain.FocusedRowHandle >= 0 Then
                curTA = gvMain.GetRow(gvMain.FocusedRowHandle)
                With curTA
                    txtAcctName.Text = .TAcctName
                    txtDescription.Text = .Description
                    chkDefaultLinkToClient.Checked = .DefaultLinkToClient
                    chkInterestBearing.Checked = .InterestBearing
                    chkValidationAccount.Checked = .ACHOutputAccount
                    chkDefault.Checked = .IsDefault
                    chkSecDep.Checked = .SecurityDepositAccount
                    ' Shows 0 for an account that does not bear interest, whatever Interest holds.
                    ' This matches btnSave_Click, which stores 0 in that case.
                    If .InterestBearing = True Then
                        nudInterest.Value = .Interest
                    Else
                        nudInterest.Value = 0
                    End If
                End With
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    Private Sub tsbNew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            ClearForm()
            ' Must follow ClearForm, because ClearForm sets curTA to Nothing. In the reverse order
            ' btnSave_Click would dereference Nothing.
            curTA = New TransactionAccount
            pnlMain.Enabled = True
            btnSave.Enabled = True
            btnClose.Text = "Cancel"
            txtAcctName.Focus()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the focused account only when it has no transactions and the user confirms. It needs
    ''' both a focused row and a loaded curTA.
    ''' </summary>
    Private Sub tsbDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDelete.ItemClick

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            If gvMain.FocusedRowHandle >= 0 Then
                Dim iTotal As Integer = 0
                Dim tCurTAcct As Common_Objects.TransactionAccount = gvMain.GetRow(gvMain.FocusedRowHandle)
                Dim strSQL As String = ""
                If Not tCurTAcct Is Nothing AndAlso Not curTA Is Nothing Then
                    ' The usage count is returned in iTotal, and any non-zero count blocks the
                    ' delete. For example, 3 gives "... it has 3 transactions associated with it."
                    Globals.DT.SelectScalarInteger("GetTransactionAccountUsageCount " & AlmeVo.xNullFunctions.iNull(tCurTAcct.TAcctID, 1, True), iTotal, "")
                    If iTotal > 0 Then
                        MsgBox("This transaction account cannot be deleted, it has " & IIf(iTotal = 1, " 1 transaction", iTotal & " transactions") & " associated with it.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    If MsgBox("Are you sure you want to delete this transaction account?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                        Dim ErrStr As String = ""
                        ' The procedure receives the account ID followed by the current user's
                        ' RefID.
                        strSQL = "EXEC DeleteTransactionAccount " & tCurTAcct.TAcctID & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                        Globals.DT.ExecuteSQL(strSQL, ErrStr, Nothing)
                        ' On an error message the error is shown, and the list, grid and editors
                        ' are left as they were.
                        If ErrStr <> "" Then
                            MsgBox(ErrStr, MsgBoxStyle.Critical, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                        curTA = Nothing
                        ClearForm()
                        btnSave.Enabled = False
                        btnClose.Text = "Close"
                        pnlMain.Enabled = False
                        ' Removal is by reference: tCurTAcct is the object the grid shows, so
                        ' after RefreshData the row disappears from the grid too.
                        TAccounts.Remove(tCurTAcct)
                        gvMain.RefreshData()
                        gvMain.BestFitColumns()
                    End If
                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try

    End Sub

    Private Sub tsbPrint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the editors into curTA, saves it, puts it back into TAccounts at its name position,
    ''' and refocuses it. It relies on curTA being set, as tsbNew and row focus ensure.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            If curTA.TAcctID = 0 AndAlso TAccounts.Count >= ALLOWED_TACCT_TOTAL Then
                MessageBox.Show("You cannot add more than '" & ALLOWED_TACCT_TOTAL & "' transaction accounts!", "Not Allowed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim isNewRecord As Boolean = (curTA.TAcctID = 0)
            ' Must be taken before the With block copies chkDefaultLinkToClient into curTA. Taken
            ' afterwards, the two values would always match and UpdateTAcctLinks would never run.
            Dim bIsACHOutputChanged As Boolean = (curTA.DefaultLinkToClient <> chkDefaultLinkToClient.Checked)
            Dim ErrStr As String = ""
            Dim iNewIndex As Integer = -1
            Dim strSQL As String = ""

            With curTA
                .TAcctName = txtAcctName.Text
                .Description = txtDescription.Text
                .DefaultLinkToClient = chkDefaultLinkToClient.Checked
                .InterestBearing = chkInterestBearing.Checked
                .ACHOutputAccount = chkValidationAccount.Checked
                .IsDefault = chkDefault.Checked
                .SecurityDepositAccount = chkSecDep.Checked
                If .InterestBearing = True Then
                    .Interest = nudInterest.Value
                Else
                    .Interest = 0
                End If

                .Save()
                If bIsACHOutputChanged = True Then
                    ' Runs only when the link-to-client setting changed. The Boolean is
                    ' concatenated into the SQL as its text, "True" or "False".
                    strSQL = "EXEC UpdateTAcctLinks " & AlmeVo.xNullFunctions.iNull(curTA.TAcctID, 1, True) & ", " & .DefaultLinkToClient & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                    Globals.DT.ExecuteSQL(strSQL, ErrStr, Nothing)
                End If

                'reinsert into order if new account or name changed
                Dim bFound As Boolean = False
                ' An edited account is taken out first so that it appears once, at its possibly
                ' new name position. A new account was never in the list.
                If Not isNewRecord Then
                    TAccounts.Remove(curTA)
                End If
                ' Inserting before the first name that compares greater keeps TAccounts ordered by
                ' name, provided it was ordered already. For example, with [Cash, Escrow, Trust]
                ' and "Deposit", Cash is not greater but Escrow is, so it goes in at index 1. If
                ' no name is greater, the account is appended at the last index.
                For i As Integer = 0 To TAccounts.Count - 1
                    If TAccounts(i).TAcctName > curTA.TAcctName Then
                        TAccounts.Insert(i, curTA)
                        bFound = True
                        iNewIndex = i
                        Exit For
                    End If
                Next
                If bFound = False Then
                    TAccounts.Add(curTA)
                    iNewIndex = TAccounts.Count - 1
                End If

            End With
            ' Save is disabled and the caption becomes "Close" before focus moves. That way the
            ' FocusedRowChanged raised by setting FocusedRowHandle passes CheckForChanges without
            ' a prompt and reloads the panel from the saved account.
            btnSave.Enabled = False
            btnClose.Text = "Close"
            gvMain.RefreshData()
            gvMain.BestFitColumns()
            ' The list index is used directly as the grid row handle.
            gvMain.FocusedRowHandle = iNewIndex
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Handles both the button and the form's FormClosing. When the caption is " Cancel" (leading
    ''' space, as the change handlers set it), it discards the edits. Otherwise it requires a
    ''' default account before the form may close.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click, Me.FormClosing
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            If btnClose.Text = " Cancel" Then
                bCancel = True
                ' An unsaved account (TAcctID 0) is cleared and the panel locked. An existing one
                ' is reloaded from its grid row, which still holds the saved values because only
                ' btnSave_Click writes the editors into curTA.
                If curTA.TAcctID = 0 Then
                    ClearForm()
                    pnlMain.Enabled = False
                Else
                    LoadCurrentTransactionAccount()
                End If
                btnSave.Enabled = False
                btnClose.Text = " Close"
                btnClose.ImageIndex = 4
            Else
                Dim bIsValid As Boolean = False
                ' With no rows the default check is skipped. With rows, at least one must have
                ' IsDefault; otherwise DialogResult is set to None and the method exits without
                ' setting OK.
                If (gvMain.RowCount > 0) Then
                    For i As Integer = 0 To gvMain.RowCount - 1
                        If DirectCast(gvMain.GetRow(i), Common_Objects.TransactionAccount).IsDefault = True Then
                            bIsValid = True
                            Exit For
                        End If
                    Next
                    If Not bIsValid Then
                        MsgBox("Before leaving this screen you must designate one account as default.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                        Me.DialogResult = DialogResult.None
                        Exit Sub
                    End If
                End If
                ' When FormClosing raises this handler the sender is the form itself, so
                ' DialogResult becomes OK only for a button click. On a modal form that assignment
                ' closes it.
                If Not sender Is Me Then Me.DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Pending edits are offered for saving before the editors move to the new row. If the user
    ''' cancels, the editors keep their edits and are not reloaded. Delete is enabled only while a
    ''' data row is focused.
    ''' </summary>
    Private Sub gvMain_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            If CheckForChanges() Then
                ' Wraps the reload so that the editor change events it raises do not mark the form
                ' dirty again.
                bIsLoading = True
                If gvMain.FocusedRowHandle >= 0 Then
                    LoadCurrentTransactionAccount()
                    pnlMain.Enabled = True
                Else
                    ClearForm()
                    pnlMain.Enabled = False
                End If
                bIsLoading = False
            End If
            tsbDelete.Enabled = (gvMain.FocusedRowHandle >= 0) ' must have a selection to delete
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' A user edit (any change while bIsLoading is False) enables Save and turns the close button
    ''' into " Cancel" with image 1. The two default checkboxes are handled in
    ''' chkDefault_CheckedChanged instead.
    ''' </summary>
    Private Sub txtAcctName_TextChanged(sender As Object, e As EventArgs) Handles txtAcctName.TextChanged, txtDescription.TextChanged, chkInterestBearing.CheckedChanged, nudInterest.ValueChanged, chkValidationAccount.CheckedChanged, chkSecDep.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            If Not bIsLoading Then
                btnSave.Enabled = True
                btnClose.Text = " Cancel"
                btnClose.ImageIndex = 1
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub
    ''' <summary>
    ''' chkInterestBearing also raises the dirty handler above. This handler only keeps the rate
    ''' input enabled in step with the box.
    ''' </summary>
    Private Sub chkInterestBearing_CheckedChanged(sender As Object, e As EventArgs) Handles chkInterestBearing.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            nudInterest.Enabled = chkInterestBearing.Checked
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps at most one default account and ties default to link-to-client. It handles both
    ''' checkboxes, but the scan runs only when chkDefault itself was checked.
    ''' </summary>
    Private Sub chkDefault_CheckedChanged(sender As Object, e As EventArgs) Handles chkDefault.CheckedChanged, chkDefaultLinkToClient.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            Dim tTA As TransactionAccount
            If Not bIsLoading Then
                If chkDefault.Checked = True And sender Is chkDefault Then
                    For i As Integer = 0 To gvMain.RowCount - 1
                        tTA = gvMain.GetRow(i)
                        ' Parsed as (tTA Is curTA) = False, so the account being edited is skipped
                        ' and only a different default account blocks the check.
                        If tTA Is curTA = False And tTA.IsDefault = True Then
                            MsgBox("Only one account can be the default transaction account, " & tTA.TAcctName & " is already the default account, that must be unchecked first", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            ' The box is unchecked under bIsLoading, so the event this raises
                            ' neither scans again nor marks the form dirty.
                            bIsLoading = True
                            chkDefault.Checked = False
                            Application.DoEvents()
                            bIsLoading = False
                            Exit Sub
                        End If
                    Next
                End If
                ' Checking default also checks link-to-client. That assignment raises this handler
                ' again with chkDefaultLinkToClient as sender, which skips the scan and just marks
                ' the form dirty.
                If chkDefault.Checked Then chkDefaultLinkToClient.Checked = True
                If Not bIsLoading Then
                    btnSave.Enabled = True
                    btnClose.Text = " Cancel"
                    btnClose.ImageIndex = 1
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Maps a grid field name to its column caption: "TAcctName" becomes "Name", and any other
    ''' name, such as "Description", is returned unchanged.
    ''' </summary>
    Public Function FixColumnHeader(fn As String) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", New Object() {fn}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            Select Case fn
                Case "TAcctName"
                    Return "Name"
                Case Else
                    Return fn
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Function

    ''' <summary>
    ''' Clears the name and description, resets link-to-client to checked and default to unchecked,
    ''' and drops curTA. A caller that goes on editing must assign curTA afterwards.
    ''' </summary>
    Private Sub ClearForm()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            txtAcctName.Text = ""
            txtDescription.Text = ""
            chkDefaultLinkToClient.Checked = True
            chkDefault.Checked = False
            curTA = Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the caller may move on and False when the user chose to keep editing. It
    ''' prompts only when the caption is " Cancel" and no Cancel press is pending.
    ''' </summary>
    Private Function CheckForChanges() As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Master Transaction Accounts", False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start measuring time
        Try
            If btnClose.Text = " Cancel" And Not bCancel Then
                ' AbortRetryIgnore (2) Or OkCancel (1) gives 3, the YesNoCancel style, which is
                ' why the cases test Yes, No and Cancel.
                Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel, "Save Changes")
                    Case MsgBoxResult.Yes
                        ' Saves through the button's click handler, which reinserts and refocuses
                        ' the account before this returns True.
                        btnSave.PerformClick()
                        Return True
                    Case MsgBoxResult.No 'discard changes
                        btnSave.Enabled = False
                        btnClose.Text = "Close"
                        Return True
                    ' Cancel keeps the pending edits, so the panel is not reloaded.
                    Case MsgBoxResult.Cancel
                        Return False
                End Select
            Else
                Return True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop measuring time
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Master Transaction Accounts")
        End Try
    End Function
End Class
