' Lists memorized (recurring) general-ledger journal entries in a grid, filtered by the client and
' category checklists, a last-used cutoff and a schedule check, and posts the checked ones as real
' ledger entries. On load, LoadLists fills both checklists with every item checked, and
' LoadRecurringJournalEntries then builds a SQL filter from whatever is checked and refills the
' grid. Each grid row's Tag holds its source DataRow, and the view, edit, generate, remove and
' post actions read that row back. The bIsLoading flag keeps ItemCheck from reloading the grid
' during bulk changes, and bPostFailed carries per-entry posting failures back to the batch post.
' Every handler logs its entry and elapsed time, logs any exception and then rethrows it.
Imports ControlsLib
Imports CaliberData
Imports DevExpress.XtraEditors.Controls
Imports SharedObjects.Globals
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Public Class frmRecurringGLEntries
    ''' <summary>
    ''' True until form load finishes and again during the check-all and uncheck-all loops, so that
    ''' ItemCheck does not reload the grid once per item.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Makes the Activated handler's selection reset and column sizing run only on the first
    ''' activation.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' The value the next click on the check-column header writes into every row; it flips after
    ''' each click, so the first click unchecks the rows that were loaded checked.
    ''' </summary>
    Private bSelect As Boolean = False
    Dim curCIdx As Integer = -1
    Dim curCIdxCheckedValue As Boolean = False
    Dim curCatIdx As Integer = -1
    Dim curCatIdxCheckedValue As Boolean = False
    ''' <summary>
    ''' Reset by the batch post before its loop and set by PostEntry on any failure, so one final
    ''' message can report whether every checked entry posted.
    ''' </summary>
    Private bPostFailed As Boolean = False

#Region "Event Handlers"
    Private Sub frmRecurringGLEntries_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' Activated fires each time the form regains focus, so without this flag the user's
            ' selection would be cleared every time they come back from a dialog.
            If bIsFirst Then
                Me.dgMain.ClearSelection()
                Me.dgMain.AutoResizeColumns()
                Me.dgMain.Focus()
                bIsFirst = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub frmRecurringGLEntries_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            Me.Icon = SharedObjects.Globals.Favicon
            ' The check column's header is drawn with a symbol font, and the header click handler
            ' swaps its text and tooltip between the same two values kept here.
            Me.dgMain.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
            Me.dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgMain.Columns(0).HeaderText = "£"
            Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            ' The lists must be filled before the grid loads, because the grid's filter is built
            ' from the checked list items; with empty lists the filter would match nothing.
            LoadLists()
            LoadRecurringJournalEntries()
            ' The cutoff defaults to the first day of the current month, for example 1 March when
            ' opened on 17 March. Only CloseUp and the checkbox handlers reload the grid, so
            ' setting Value here does not trigger a query.
            Me.dpLastUsedBefore.Value = New Date(Now.Year, Now.Month, 1)
            ' Cleared last so that list changes made during setup do not trigger ItemCheck
            ' reloads.
            bIsLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the client and category checklists with every item checked, so the first grid load
    ''' shows entries for all active clients and all categories.
    ''' </summary>
    Private Sub LoadLists()
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", False)
        Dim watch = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet, lstError As String = "", sQuery As String = ""
            Dim i As Common_Objects.ListItem
            Me.clstClients.Items.Clear()
            Me.clstCategories.Items.Clear()

            ' The current user's RefID scopes the client list to the clients assigned to that
            ' user.
            sQuery = "EXEC LoadAssignedClients " & AlmeVo.xNullFunctions.iNull(gUsr.RefID, 1, True)
            If DT.SelectFill(sQuery, "Clients", ds, lstError) Then
                For Each drs As DataRow In ds.Tables("Clients").Rows
                    ' Inactive clients are left out, so their entries can never pass the client
                    ' filter and never show in the grid.
                    If Not AlmeVo.xNullFunctions.bNull(drs("Inactive"), 0, True) Then
                        i = New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(drs("ClientName"), 0, True), AlmeVo.xNullFunctions.iNull(drs("ClientID"), 0, True))
                        ' Keeps the full client row on the list item for later use; the filter
                        ' itself reads only Value.
                        i.Tag = drs
                        Me.clstClients.Items.Add(i, True)
                    End If
                Next
            End If

            sQuery = "EXEC LoadRecurringGLCategories"
            ' The same DataSet is reused, and each result goes into its own named table, so the
            ' client rows stay intact.
            If DT.SelectFill(sQuery, "Cat", ds, lstError) Then
                Dim DR As DataRow
                For Each DR In ds.Tables("Cat").Rows
                    i = New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(DR("Category"), 0, True), AlmeVo.xNullFunctions.iNull(DR("CategoryID"), 0, True))
                    Me.clstCategories.Items.Add(i, True)
                Next
            End If

            ' A pseudo-category with value 0 is always appended last. LoadRecurringJournalEntries
            ' treats value 0 as meaning entries with no category, and new categories are inserted
            ' at the top, so this item stays at the bottom.
            Dim NoneLi As Common_Objects.ListItem
            NoneLi = New Common_Objects.ListItem("<none>", 0)
            Me.clstCategories.Items.Add(NoneLi, True)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch by turning the checklist and filter controls into a SQL WHERE
    ''' fragment and passing it to the LoadAllRecurringJournalEntries procedure. Every clause starts
    ''' with " AND ", so the procedure can append the fragment to its own condition. Callers are the
    ''' load, filter and check-all handlers, the edit and generate actions when their dialog returns
    ''' OK, and the batch post when it finishes.
    ''' </summary>
    Private Sub LoadRecurringJournalEntries()
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", False)
        Dim watch = Stopwatch.StartNew()

        Try
            Dim sClients As String = "", sCats As String = "", sLastUsedBefore As String = "", sRecurring As String = ""
            Dim ds As New DataSet, lstError As String = "", sQuery As String = ""

            ' Rows are cleared before the query, so a failed query leaves the grid empty rather
            ' than stale.
            Me.dgMain.Rows.Clear()

            Dim i As Common_Objects.ListItem, r As System.Windows.Forms.DataGridViewRow
            For ii = 0 To Me.clstClients.Items.Count - 1
                If Me.clstClients.GetItemChecked(ii) Then
                    i = DirectCast(Me.clstClients.Items(ii), Common_Objects.ListItem)
                    ' The first checked client opens a parenthesized OR group and each later one
                    ' extends it. For example, checked clients with values 5 and 9 yield " AND
                    ' (s.ClientID = 5 OR s.ClientID = 9)" once the closing parenthesis is added
                    ' below.
                    If sClients = "" Then
                        sClients = " AND (s.ClientID = " & AlmeVo.xNullFunctions.iNull(i.Value, 1, True)
                    Else
                        sClients &= " OR s.ClientID = " & AlmeVo.xNullFunctions.iNull(i.Value, 1, True)
                    End If
                End If
            Next
            ' With no client checked, the clause becomes the always-false " AND 1 = 2", so the
            ' query returns no rows instead of dropping the client filter.
            If sClients <> "" Then sClients &= ")" Else sClients = " AND 1 = 2"

            For ii = 0 To Me.clstCategories.Items.Count - 1
                If Me.clstCategories.GetItemChecked(ii) Then
                    i = DirectCast(Me.clstCategories.Items(ii), Common_Objects.ListItem)
                    If sCats = "" Then
                        sCats = " AND (s.RecGLCategoryID = " & AlmeVo.xNullFunctions.iNull(i.Value, 1, True)
                    Else
                        sCats &= " OR s.RecGLCategoryID = " & AlmeVo.xNullFunctions.iNull(i.Value, 1, True)
                    End If

                    If i.Value = 0 Then
                        sCats &= " OR s.RecGLCategoryID IS NULL"
                    End If
                End If
            Next
            ' As with clients, an empty category selection turns into a false condition, so the
            ' grid comes back empty.
            If sCats <> "" Then sCats &= ")" Else sCats = " AND 1 = 2"

            If Me.chkLastUsedBefore.Checked Then
                ' The comparison is strictly before the picked date, so an entry last used on the
                ' cutoff day itself is excluded.
                sLastUsedBefore = " AND s.LastUsed < " & AlmeVo.xNullFunctions.dNull(Me.dpLastUsedBefore.Value, 1, True)
            End If

            If Me.chkSchedule.Checked Then
                ' With the schedule box ticked, entries with no start date, or a start date on or
                ' before 1/1/2000, always pass. Every other entry must be reported as due today by
                ' the database function IsTodayInScheduleWindow, which receives its frequency,
                ' start, end settings and last-used date.
                sRecurring = " AND (ISNULL(s.StartDate, '1/1/2000') <= '1/1/2000' OR (SELECT dbo.IsTodayInScheduleWindow(s.Frequency, s.StartDate, s.EndType, s.EndDate, s.LastUsed)) = 1)"
            End If

            ' The four fragments are joined in a fixed order and passed to the procedure as one
            ' quoted string argument.
            sQuery = "EXEC LoadAllRecurringJournalEntries " & AlmeVo.xNullFunctions.sNull(sClients & sCats & sLastUsedBefore & sRecurring, 1, True)
            If DT.SelectFill(sQuery, "JE", ds, lstError) Then
                For Each DR As DataRow In ds.Tables("JE").Rows
                    r = New DataGridViewRow
                    r.Tag = DR
                    ' The first cell is True, so every row starts checked for posting. A LastUsed
                    ' value at or below the value dNull gives for Nothing is shown as "<never>";
                    ' otherwise the date is shown in short form. The grid therefore holds text in
                    ' this column, and SortCompare converts it back to a date for sorting.
                    r.CreateCells(Me.dgMain, True, AlmeVo.xNullFunctions.sNull(DR("ClientName"), 0, True), AlmeVo.xNullFunctions.sNull(DR("DisplayName"), 0, True), AlmeVo.xNullFunctions.sNull(DR("Category"), 0, True), AlmeVo.xNullFunctions.decNull(DR("DebitAmount"), 0, True, Nothing), IIf(AlmeVo.xNullFunctions.dNull(DR("LastUsed"), 0, True) <= AlmeVo.xNullFunctions.dNull(Nothing, 0, True), "<never>", CDate(AlmeVo.xNullFunctions.dNull(DR("LastUsed"), 0, True)).ToShortDateString))
                    Me.dgMain.Rows.Add(r)
                Next
            End If

            ' Clearing the selection makes the row actions need a fresh click before they act on
            ' any row.
            Me.dgMain.ClearSelection()
            Me.dgMain.AutoResizeColumns()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub dgMain_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' Only the check-column header is handled here; clicks on other headers fall through
            ' to the grid's normal sorting.
            If e.ColumnIndex = 0 Then
                Me.dgMain.ClearSelection()
                ' Ends any cell edit in progress, so a check cell being edited does not keep its
                ' old value against the bulk assignment.
                Me.dgMain.EndEdit()
                For Each r As DataGridViewRow In Me.dgMain.Rows
                    r.Cells(0).Value = bSelect
                Next
                ' After writing, the flag and header flip together, so the header always shows the
                ' action the next click will perform.
                bSelect = Not bSelect
                If bSelect Then
                    Me.dgMain.Columns(0).HeaderText = "R"
                    Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
                Else
                    Me.dgMain.Columns(0).HeaderText = "£"
                    Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Handles both checklists. The sender's control name tells which list changed, and any change
    ''' outside a bulk update reloads the grid.
    ''' </summary>
    Private Sub clstClients_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clstClients.ItemCheck, clstCategories.ItemCheck
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            If Not bIsLoading Then
                ' The name is read through late binding on the sender, so this relies on the two
                ' lists keeping the names compared below.
                Dim nameVal = sender.name
                If nameVal = "clstClients" Then
                    curCIdx = e.Index - 1
                    curCIdxCheckedValue = IIf(e.NewValue = CheckState.Checked, True, False)
                    curCatIdx = -1
                ElseIf nameVal = "clstCategories" Then
                    curCatIdx = e.Index - 1
                    curCatIdxCheckedValue = IIf(e.NewValue = CheckState.Checked, True, False)
                    curCIdx = -1
                End If
                LoadRecurringJournalEntries()

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub RemoveFromRecurringListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveFromRecurringListToolStripMenuItem.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            Dim sQuery As String = ""
            ' Only the first selected row is removed, even if more are selected.
            If Me.dgMain.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure you want to remove this Memorized Journal Entry?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Removal") = MsgBoxResult.Yes Then
                    Dim lstError As String = ""
                    Dim DR As DataRow = DirectCast(Me.dgMain.SelectedRows(0).Tag, DataRow)
                    ' This is a soft delete: the setting is flagged IsDeleted with the user and
                    ' time, and the next update flags its lines. The grid row is removed only
                    ' after both updates succeed, so a failure leaves the row visible and shows
                    ' the error.
                    sQuery = "UPDATE RecurringGLSettings SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & AlmeVo.xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE SettingID = " & AlmeVo.xNullFunctions.iNull(DR("SettingID"), 1, True)
                    If Not DT.Update(sQuery, lstError) Then
                        MsgBox(lstError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    ' PostEntry reads only lines with IsDeleted = 0, so flagging them here also
                    ' keeps them from being posted.
                    sQuery = "UPDATE RecurringGLEntries SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & AlmeVo.xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE SettingID = " & AlmeVo.xNullFunctions.iNull(DR("SettingID"), 1, True)
                    If Not DT.Update(sQuery, lstError) Then
                        MsgBox(lstError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    Me.dgMain.Rows.Remove(Me.dgMain.SelectedRows(0))
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub chkLastUsedBefore_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkLastUsedBefore.CheckedChanged
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' The date picker is usable only while its filter is on, and the grid reloads right
            ' away in both directions.
            Me.dpLastUsedBefore.Enabled = Me.chkLastUsedBefore.Checked
            LoadRecurringJournalEntries()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads when the date picker's drop-down closes, which is when a picked cutoff date takes
    ''' effect.
    ''' </summary>
    Private Sub dpLastUsedBefore_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dpLastUsedBefore.CloseUp
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            LoadRecurringJournalEntries()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' The dialog result is set to Cancel so a caller that shows this form modally gets a
            ' definite result.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub chkSchedule_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSchedule.CheckedChanged
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            LoadRecurringJournalEntries()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the journal entry form for the selected row's client, loaded with that memorized entry
    ''' as of today. No reload follows, because this path shows the entry without the follow-up the
    ''' edit path has.
    ''' </summary>
    Private Sub ViewRecurringJournalEntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewRecurringJournalEntryToolStripMenuItem.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            If Me.dgMain.SelectedRows.Count > 0 Then
                Dim DR As DataRow = DirectCast(Me.dgMain.SelectedRows(0).Tag, DataRow)
                Dim clientID As Integer = AlmeVo.xNullFunctions.iNull(DR("ClientID"), 0, True)
                Dim fJ As New frmJournalEntryDX(clientID, False, True, False)
                fJ.LoadForm()
                ' The flag is set after LoadForm and before LoadRecurringEntries, the same order
                ' used by the edit and generate actions.
                fJ.LoadingFromJE = True
                fJ.LoadRecurringEntries(DR, Today())
                fJ.ShowDialog()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Same as the view action but with a different second constructor flag. The grid reloads only
    ''' when the dialog returns OK, so cancelling keeps the current rows and their check marks.
    ''' </summary>
    Private Sub EditRecurringJournalEntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditRecurringJournalEntryToolStripMenuItem.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            If Me.dgMain.SelectedRows.Count > 0 Then
                Dim DR As DataRow = DirectCast(Me.dgMain.SelectedRows(0).Tag, DataRow)
                Dim clientID As Integer = AlmeVo.xNullFunctions.iNull(DR("ClientID"), 0, True)
                Dim fJ As New frmJournalEntryDX(clientID, True, True, False)
                fJ.LoadForm()
                fJ.LoadingFromJE = True
                fJ.LoadRecurringEntries(DR, Today())
                If fJ.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    LoadRecurringJournalEntries()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Posts one memorized entry through the journal entry form instead of the batch path. The user
    ''' picks a posting date first; cancelling that prompt does nothing.
    ''' </summary>
    Private Sub GenerateJournalEntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateJournalEntryToolStripMenuItem.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            If Me.dgMain.SelectedRows.Count > 0 Then

                Dim postDate As Date = Now.Today
                Dim fDate As New SharedObjects.frmSelectDate("Please select the Posting Date")
                If fDate.ShowDialog() = DialogResult.OK Then
                    ' Converting through the short date string drops any time of day, so the
                    ' posting date is a bare date.
                    postDate = CDate(fDate.SelectedDate.ToShortDateString)


                    Dim DR As DataRow = DirectCast(Me.dgMain.SelectedRows(0).Tag, DataRow)
                    Dim clientID As Integer = AlmeVo.xNullFunctions.iNull(DR("ClientID"), 0, True)
                    Dim fJ As New frmJournalEntryDX(clientID, True, True, True)
                    fJ.LoadForm()
                    fJ.LoadingFromJE = True
                    fJ.LoadRecurringEntries(DR, postDate)
                    If fJ.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        LoadRecurringJournalEntries()
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Batch-posts every checked row. The steps run in this order: pick a posting date, validate it
    ''' against the posting-days limit, confirm any closed periods per client, post each checked row
    ''' through PostEntry, reload the grid, and report the shared failure flag. Cancelling at any
    ''' prompt exits before anything is posted.
    ''' </summary>
    Private Sub btnGenerateInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateInvoices.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            Dim postDate As Date = Now.Today
            Dim fDate As New SharedObjects.frmSelectDate("Please select the Posting Date")
            If fDate.ShowDialog() = DialogResult.OK Then
                postDate = CDate(fDate.SelectedDate.ToShortDateString)
                Dim DV As New Validation.DateValidation(Common_Objects.Globals.gMgmtCoPostingDaysLimit)
                ' A date that fails validation asks a Yes/No question with the validator's
                ' message, and posting goes ahead unless the answer is No. Because OrElse
                ' short-circuits, a valid date shows no prompt.
                If DV.ValidateDate(postDate, DateTime.Today) OrElse MsgBox(DV.ErrorMessage, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") <> MsgBoxResult.No Then
                    Dim usedClients As New ArrayList
                    Dim closedClients As New ArrayList
                    ' The closed-period scan covers every grid row, checked or not. Each client ID
                    ' above zero is tested once; usedClients prevents repeats.
                    For Each r As DataGridViewRow In Me.dgMain.Rows
                        Dim drs As DataRow = DirectCast(r.Tag, DataRow)
                        If AlmeVo.xNullFunctions.iNull(drs("ClientID"), 0, True) > 0 Then
                            Dim clientIdInt As Integer = AlmeVo.xNullFunctions.iNull(drs("ClientID"), 0, True)
                            If Not usedClients.Contains(clientIdInt) Then
                                usedClients.Add(clientIdInt)

                                ' Collects the clients whose ledger period is closed for this
                                ' posting date, keeping ID and name for the multi-client prompt.
                                If Not CCSettings.AllowPostingToThisPeriod(clientIdInt, AlmeVo.Enums.ClosingTypes.MGLClosing, postDate) Then
                                    Dim item As New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(drs("ClientID"), 0, True), AlmeVo.xNullFunctions.sNull(drs("ClientName"), 0, True))
                                    closedClients.Add(item)
                                End If

                            End If
                        End If
                    Next

                    ' One closed client gets the single-period prompt, and several get a prompt
                    ' that lists them. Refusing either cancels the whole batch before any entry is
                    ' posted.
                    If closedClients.Count > 0 Then
                        If closedClients.Count = 1 Then
                            If Not ClosedPeriodMsgBox(Me, gUsr, False, "") Then
                                MsgBox("Cancelled by user.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If
                        Else
                            If Not ClosedPeriodMsgBoxMulti(gUsr, closedClients) Then
                                MsgBox("Cancelled by user.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If
                        End If
                    End If

                    ' Reset before the loop; PostEntry sets it on any failure and never clears it,
                    ' so one bad entry marks the whole run.
                    bPostFailed = False
                    For Each r As DataGridViewRow In Me.dgMain.Rows
                        ' The check cell is read through bNull, so a cell holding Nothing counts
                        ' as unchecked and is skipped.
                        If AlmeVo.xNullFunctions.bNull(r.Cells(0).Value, 0, True) Then
                            PostEntry(DirectCast(r.Tag, DataRow), postDate)
                        End If
                    Next
                    ' Reloaded before the summary message, so updated last-used dates and schedule
                    ' filtering already show when the message appears.
                    LoadRecurringJournalEntries()
                    If bPostFailed Then
                        MsgBox("Some memorized journal entries could not be posted.", MsgBoxStyle.Exclamation, "Memorized Journal Entries")
                    Else
                        MsgBox("These memorized journal entries have been posted.", MsgBoxStyle.Information, "Memorized Journal Entries Posted")
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Posts one memorized entry's lines to the ledger under a new transaction token, then
    ''' finalizes the token and stamps the setting's LastUsed with the posting date. Failures show a
    ''' message and set bPostFailed instead of throwing, so the batch loop goes on to the next row.
    ''' </summary>
    Private Sub PostEntry(drs As DataRow, PostingDate As Date)
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {drs, PostingDate}, True)
        Dim watch = Stopwatch.StartNew()

        Try
            Dim lstError As String = ""
            Dim bAlreadyExists As Boolean = False
            Dim gls As New ArrayList
            Dim transactionID As Integer = 0
            Dim clientID As Integer = AlmeVo.xNullFunctions.iNull(drs("ClientID"), 0, True)

            Dim ds As New DataSet, sQuery As String = ""

            ' transactionID is always zero at this point, so a fresh token is always requested.
            If transactionID = 0 Then
                sQuery = "EXEC GetTransactionConfirmationToken"
                ' The token is needed before the lines are built, because every line is stamped
                ' with it below; without one the entry is skipped and counted as failed.
                If Not DT.SelectScalarInteger(sQuery, transactionID, lstError) Then
                    MsgBox(lstError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    bPostFailed = True
                    Exit Sub
                End If
            Else
                sQuery = "EXEC GetTransactionConfirmationTokenFromID " & AlmeVo.xNullFunctions.iNull(transactionID, 1, True)
                DT.SelectScalarInteger(sQuery, bAlreadyExists, lstError)
                If bAlreadyExists Then
                    MsgBox("This transaction has already been written to the database.", MsgBoxStyle.Exclamation, "Transaction Already Completed")
                    Exit Sub
                End If
            End If

            ' Only active lines of this setting are read, so lines soft-deleted by the remove
            ' action are never posted.
            sQuery = "SELECT * FROM RecurringGLEntries WHERE IsDeleted = 0 AND SettingID = " & AlmeVo.xNullFunctions.iNull(drs("SettingID"), 1, True)
            If DT.SelectFill(sQuery, "JEs", ds, lstError) Then
                For Each dr As DataRow In ds.Tables("JEs").Rows
                    Dim gl As New CaliberData.GeneralLedgerEntry
                    ' Lines with a zero or negative amount are skipped, so each posted line has a
                    ' positive amount and its side comes from the Debit flag alone.
                    If AlmeVo.xNullFunctions.decNull(dr("Amount"), 0, True, Nothing) > 0 Then
                        With gl
                            If AlmeVo.xNullFunctions.bNull(dr("Debit"), 0, True) Then
                                .Debit = True
                                .Amount = AlmeVo.xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                            Else
                                .Debit = False
                                .Amount = AlmeVo.xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
                            End If

                            .ClientID = clientID
                            ' An empty line description falls back to the entry's display name
                            ' from the grid row, so every posted line carries some text.
                            .Description = IIf(AlmeVo.xNullFunctions.sNull(dr("Description"), 0, True) <> "", AlmeVo.xNullFunctions.sNull(dr("Description"), 0, True), AlmeVo.xNullFunctions.sNull(drs("DisplayName"), 0, True))
                            ' The date is reduced to its short form again so the posted date
                            ' carries no time part.
                            .PostingDate = CDate(PostingDate.ToShortDateString)
                            .Source = GeneralLedgerEntry.GLSources.ManualGLEntry
                            .TransactionID = transactionID
                            .AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True)
                            .CostCenterID = AlmeVo.xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                        End With
                        gls.Add(gl)
                    End If
                Next
            End If

            ' The token is finalized only after the lines post; the result of finalizing is not
            ' checked.
            If DT.PostGLEntries(gls, lstError) Then
                sQuery = "EXEC FinalizeTransactionConfirmation " & AlmeVo.xNullFunctions.iNull(transactionID, 1, True)
                DT.ExecuteSQL(sQuery, lstError, Nothing)

                ' LastUsed is set to the posting date, not today. With the schedule filter on,
                ' this is what the window function later sees as the entry's last use.
                sQuery = "UPDATE RecurringGLSettings SET LastUsed = " & AlmeVo.xNullFunctions.dNull(PostingDate, 1, True) & ", LastModified = getdate(), ModifiedBy = " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE SettingID = " & AlmeVo.xNullFunctions.iNull(drs("SettingID"), 1, True)
                If Not DT.Update(sQuery, lstError) Then
                    MsgBox(lstError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    bPostFailed = True
                End If
            Else
                MsgBox(lstError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                bPostFailed = True
                Exit Sub
            End If

            ' Local only; the value is discarded when the method returns.
            transactionID = 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub AddCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddCategoryToolStripMenuItem.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' The inner Try shows errors to the user without rethrowing, while the outer Try keeps
            ' the same logging pattern as the other handlers.
            Dim newCatName As String = "", lstError As String = "", sQuery As String = ""
            Dim newID As Integer

            Try
                newCatName = InputBox("Please enter the new Category:", "Enter New Category")
                ' An empty input, including a cancelled prompt, adds nothing.
                If newCatName <> "" Then
                    For Each i As Common_Objects.ListItem In Me.clstCategories.Items
                        If i.Text = newCatName Then
                            MsgBox("This category already exists.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Entry")
                            Exit Sub
                        End If
                    Next
                    sQuery = "INSERT INTO RecurringGLCategories(Category) VALUES (" & AlmeVo.xNullFunctions.sNull(newCatName, 1, True) & ")"
                    newID = 0
                    ' InsertUnique returns the new category's ID through newID; the list item is
                    ' added only after the insert succeeds, so the list never shows a category
                    ' without an ID.
                    If Not DT.InsertUnique(sQuery, lstError, newID) Then
                        MsgBox(lstError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    Dim newItem As New Common_Objects.ListItem(newCatName, newID)
                    Me.clstCategories.Items.Insert(0, newItem)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub EditCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditCategoryToolStripMenuItem.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            Try
                ' The Opening handler disables this action when nothing is selected, so a category
                ' is expected here.
                Dim selCat As Common_Objects.ListItem = Me.clstCategories.SelectedItem
                Dim newCatName As String = "", lstError As String = "", sQuery As String = ""
                newCatName = InputBox("Please enter the revised Category:", "Edit Category")
                ' An empty input or an unchanged name skips the update.
                If newCatName <> "" And newCatName <> selCat.Text Then
                    sQuery = "UPDATE RecurringGLCategories SET Category = " & AlmeVo.xNullFunctions.sNull(newCatName, 1, True) & " WHERE CategoryID = " & AlmeVo.xNullFunctions.iNull(selCat.Value, 1, True)
                    If Not DT.ExecuteSQL(sQuery, lstError, Nothing) Then
                        MsgBox(lstError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    selCat.Text = newCatName

                    ' The item is removed and reinserted at the same index so the list redraws its
                    ' new text, and its checked state is then restored. If it was checked,
                    ' restoring the check raises ItemCheck and so reloads the grid, picking up the
                    ' new category name.
                    Dim selIdx As Integer = Me.clstCategories.Items.IndexOf(selCat)
                    Dim selChecked As Boolean = Me.clstCategories.GetItemChecked(selIdx)
                    Me.clstCategories.Items.Remove(selCat)
                    Me.clstCategories.Items.Insert(selIdx, selCat)
                    Me.clstCategories.SetItemChecked(selIdx, selChecked)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub DeleteCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteCategoryToolStripMenuItem.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            Try
                Dim selCat As Common_Objects.ListItem = Me.clstCategories.SelectedItem
                Dim lstError As String = "", sQuery As String = "", nUsed As Integer = 0

                ' The count includes only settings that are not soft-deleted, so a category used
                ' only by removed entries can still be deleted.
                sQuery = "SELECT COUNT(*) FROM RecurringGLSettings WHERE IsDeleted = 0 AND RecGLCategoryID = " & AlmeVo.xNullFunctions.iNull(selCat.Value, 1, True)
                If Not DT.SelectScalarInteger(sQuery, nUsed, lstError) Then
                    MsgBox(lstError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' A category still in use cannot be deleted, which keeps active settings from
                ' pointing to a missing category.
                If nUsed > 0 Then
                    MsgBox("This category cannot be deleted, it is tied to existing memorized journal entries.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If


                ' The dialog has only Yes and No, so anything but No counts as Yes.
                If MsgBox("Are you sure that you wish to permanently delete this category", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then Exit Sub
                sQuery = "DELETE FROM RecurringGLCategories WHERE CategoryID = " & AlmeVo.xNullFunctions.iNull(selCat.Value, 1, True)
                If Not DT.ExecuteSQL(sQuery, lstError, Nothing) Then
                    MsgBox(lstError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' Removing the item from the list does not raise ItemCheck, so the grid keeps its
                ' rows until the next reload.
                Me.clstCategories.Items.Remove(selCat)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub mnuCategories_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mnuCategories.Opening
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' Edit and delete both act on the selected category, so they are enabled only when one
            ' is selected; add is always available.
            If Me.clstCategories.SelectedItem IsNot Nothing Then
                Me.EditCategoryToolStripMenuItem.Enabled = True
                Me.DeleteCategoryToolStripMenuItem.Enabled = True
            Else
                Me.EditCategoryToolStripMenuItem.Enabled = False
                Me.DeleteCategoryToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the grid through a grid report. The check column is hidden first so it does not
    ''' appear in the report.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            Dim rpt As Reports.DataGridReport, lstError As String
            ' The inner Try catches report errors so that the code after it always makes the check
            ' column visible again.
            Try
                Me.dgMain.Columns(0).Visible = False
                rpt = New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), Me.dgMain, "Recurring GL Report", "", 0)
                lstError = ""
                If Not rpt.RunReport(lstError) Then
                    MsgBox(lstError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    ReportGenUtility.Functions.ShowReportViewer(rpt, False)
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(methodName, ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
            Me.dgMain.Columns(0).Visible = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub clstClients_MouseUp(sender As Object, e As MouseEventArgs) Handles clstClients.MouseUp
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub frmRecurringGLEntries_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' Paints a gradient across the form's client area on every repaint.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub chkClientCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkClientCheckAll.CheckedChanged

        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' Any change to this box puts it back to checked, so it never holds an unchecked
            ' state; the real work happens in the Click handler.
            Me.chkClientCheckAll.Checked = True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub chkClientCheckAll_Click(sender As Object, e As EventArgs) Handles chkClientCheckAll.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' bIsLoading stays on while every item is checked, so the grid reloads once at the end
            ' rather than once per client.
            bIsLoading = True
            For i = 0 To Me.clstClients.Items.Count - 1
                Me.clstClients.SetItemChecked(i, True)
            Next
            curCIdx = -1
            curCatIdx = -1
            bIsLoading = False

            LoadRecurringJournalEntries()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub chkClientUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkClientUncheckAll.CheckedChanged
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' Any change to this box puts it back to unchecked; the Click handler does the
            ' uncheck-all work.
            Me.chkClientUncheckAll.Checked = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub chkClientUncheckAll_Click(sender As Object, e As EventArgs) Handles chkClientUncheckAll.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' Suppresses per-item reloads while unchecking; the one reload afterward sees no
            ' client checked, so the false " AND 1 = 2" filter empties the grid.
            bIsLoading = True
            For i = 0 To Me.clstClients.Items.Count - 1
                Me.clstClients.SetItemChecked(i, False)
            Next
            curCIdx = -1
            curCatIdx = -1
            bIsLoading = False

            LoadRecurringJournalEntries()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub chkCatCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCatCheckAll.CheckedChanged
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' Puts this box back to checked on every change; the Click handler checks every
            ' category.
            Me.chkCatCheckAll.Checked = True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub chkCatCheckAll_Click(sender As Object, e As EventArgs) Handles chkCatCheckAll.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            bIsLoading = True
            For i = 0 To Me.clstCategories.Items.Count - 1
                Me.clstCategories.SetItemChecked(i, True)
            Next
            curCatIdx = -1
            curCIdx = -1
            bIsLoading = False

            LoadRecurringJournalEntries()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub chkCatUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCatUncheckAll.CheckedChanged
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' Puts this box back to unchecked on every change; the Click handler clears the
            ' categories.
            Me.chkCatUncheckAll.Checked = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub chkCatUncheckAll_Click(sender As Object, e As EventArgs) Handles chkCatUncheckAll.Click
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ' Clears every category with reloads suppressed. The single reload afterward finds no
            ' category checked, so the filter is false and the grid is empty.
            bIsLoading = True
            For i = 0 To Me.clstCategories.Items.Count - 1
                Me.clstCategories.SetItemChecked(i, False)
            Next
            curCatIdx = -1
            curCIdx = -1
            bIsLoading = False

            LoadRecurringJournalEntries()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' The Amount and LastUsed columns are compared as numbers and dates instead of text, so 100
    ''' sorts after 20. Other columns are left to the grid's default comparison.
    ''' </summary>
    Private Sub dgMain_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            If e.Column Is colAmount Then

                Dim fValue, sValue As Decimal

                Try
                    fValue = AlmeVo.xNullFunctions.decNull(e.CellValue1, 0, True, Nothing)
                    sValue = AlmeVo.xNullFunctions.decNull(e.CellValue2, 0, True, Nothing)
                    ' If either value cannot be converted, the exception sets the result to 0, so
                    ' such a pair counts as equal instead of stopping the sort.
                    e.SortResult = Decimal.Compare(fValue, sValue)
                Catch ex As Exception
                    e.SortResult = 0
                End Try
                ' Handled tells the grid to use this result and not run its own comparison.
                e.Handled = True

            ElseIf e.Column Is colLastUsed Then


                Dim fValue, sValue As Date

                Try
                    ' LastUsed cells hold short date strings or "<never>", so they are converted
                    ' back to dates before comparing. Any conversion that throws leaves the pair
                    ' counted as equal.
                    fValue = CDate(AlmeVo.xNullFunctions.dNull(e.CellValue1, 0, True))
                    sValue = CDate(AlmeVo.xNullFunctions.dNull(e.CellValue2, 0, True))
                    e.SortResult = Date.Compare(fValue, sValue)
                Catch ex As Exception
                    e.SortResult = 0
                End Try
                e.Handled = True


            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub

    Private Sub dpLastUsedBefore_CloseUp(sender As Object, e As CloseUpEventArgs) Handles dpLastUsedBefore.CloseUp
        Dim methodName = Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(methodName, "GL.Memorized Journal Entries", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(methodName, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(methodName, watch.ElapsedMilliseconds, "GL.Memorized Journal Entries")
        End Try
    End Sub
#End Region
End Class
