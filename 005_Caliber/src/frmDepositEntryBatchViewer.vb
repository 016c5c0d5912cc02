' Shows the entries of one deposit-entry batch, chosen by a GL transaction ID, in a read-only
' grid. From there the user can reverse checked entries, print the grid as an HTML report or open
' a stored batch report. On load, the batch rows are fetched into deTable and rebuilt into a fixed
' column layout that the grid binds to, and the stored report HTML is fetched. Reversal loads each
' selected row's original AR or GL entry, collects the reverse entries it produces, posts them,
' and flags the source rows as Reversed, which drives row styling, the net amount, the print
' prefix and unselecting. Most methods log entry, faults and elapsed time, and rethrow any
' exception after logging it.
Imports System.Reflection
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions

Public Class frmDepositEntryBatchViewer
    ''' <summary>
    ''' Column layout settings whose BatchList names the columns to show and their order; created in
    ''' Load before LoadData because ConstructDepositEntryTable reads it.
    ''' </summary>
    Private mDESettings As DepositEntrySettings
    ''' <summary>
    ''' Holds the rows returned by the batch query at first, then is replaced by the rebuilt table
    ''' the grid binds to; the DataSourceChanged handler reads it, and reversal marking writes to
    ''' its rows.
    ''' </summary>
    Private deTable As DataTable
    Private mGLTransactionID As Integer
    ''' <summary>
    ''' Client this viewer was opened for; when rows of other clients are present, the view is
    ''' filtered to this client unless the entire batch is shown.
    ''' </summary>
    Private mClientID As Integer
    ''' <summary>
    ''' Stored batch report text; empty means no report and keeps the show-report button disabled.
    ''' </summary>
    Private mReportHTML As String
    Private mTokenID As Integer = 0
    ''' <summary>
    ''' Records whether the last Refresh-type selection change selected rows, so the next Refresh
    ''' clears the selection instead; see gvMain_SelectionChanged.
    ''' </summary>
    Private mAllItemsChecked As Boolean = False

    ''' <summary>
    ''' glTransID selects the batch that LoadData and LoadReportHTML fetch; cID is kept for the
    ''' client filter.
    ''' </summary>
    Public Sub New(ByVal glTransID As Integer, cID As Integer)
        ' This call is required by the designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        mGLTransactionID = glTransID
        mClientID = cID
    End Sub


    Private Sub frmDepositEntryBatchViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Must exist before LoadData runs, because ConstructDepositEntryTable reads its
            ' BatchList to order and show columns.
            mDESettings = New DepositEntrySettings


            LoadData()
            LoadReportHTML()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub
    Private Sub LoadData()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim erMsg, SQL As String
            SQL = ""
            erMsg = ""

            SQL = "EXEC LoadDepositEntryBatch " & iNull(mGLTransactionID, 1, True)

            ' Fills deTable with the batch rows; an error comes back through erMsg and is shown,
            ' but the table is still rebuilt from whatever deTable then holds, and a Nothing table
            ' gives an empty grid with the full column set.
            DT.SelectFillTable(SQL, deTable, erMsg, "")
            If erMsg <> "" Then MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            ConstructDepositEntryTable()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    Private Sub LoadReportHTML()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim erMsg, SQL As String

            SQL = ""
            erMsg = ""

            mReportHTML = ""

            SQL = "EXEC GetBatchReport " & iNull(mGLTransactionID, 1, True)
            ' The stored procedure returns the report as one string; error text in erMsg is not
            ' shown here.
            DT.SelectScalarString(SQL, mReportHTML, erMsg)

            ' An empty result disables the show-report button, so the viewer isn't opened on an
            ' empty report.
            tsbShowReport.Enabled = mReportHTML <> ""

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds deTable with a fixed schema from the fetched rows, formats dates and amounts for
    ''' display, orders and hides columns per the settings, binds the grid and refreshes the totals.
    ''' Source columns absent from the query result stay DBNull in the new rows, and source columns
    ''' outside the schema are dropped.
    ''' </summary>
    Private Sub ConstructDepositEntryTable()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim oTable As DataTable = Nothing

            ' The copy keeps the fetched rows available after deTable is replaced below.
            If Not deTable Is Nothing Then oTable = deTable.Copy()

            gcMain.DataSource = Nothing

            deTable = New DataTable()
            ' Display columns such as PostingDate and Amount are text, so the grid shows
            ' preformatted strings; the ID columns are Int32, and Reversed is the Boolean read by
            ' styling, totals, selection and printing.
            deTable.Columns.Add("Post", Type.GetType("System.Boolean"))
            deTable.Columns.Add("TransactionAccount", Type.GetType("System.String"))
            deTable.Columns.Add("PostingCode", Type.GetType("System.String"))
            deTable.Columns.Add("CostCenter", Type.GetType("System.String"))
            deTable.Columns.Add("PostingDate", Type.GetType("System.String"))
            deTable.Columns.Add("RefNumber", Type.GetType("System.String"))
            deTable.Columns.Add("Amount", Type.GetType("System.String"))
            deTable.Columns.Add("Description", Type.GetType("System.String"))
            deTable.Columns.Add("DepositSlip", Type.GetType("System.Boolean"))
            deTable.Columns.Add("Client", Type.GetType("System.String"))
            deTable.Columns.Add("Owner", Type.GetType("System.String"))
            deTable.Columns.Add("Address", Type.GetType("System.String"))
            deTable.Columns.Add("AccountNumber", Type.GetType("System.String"))
            deTable.Columns.Add("DebitGLAccount", Type.GetType("System.String"))
            deTable.Columns.Add("CreditGLAccount", Type.GetType("System.String"))
            deTable.Columns.Add("ClientID", Type.GetType("System.Int32"))
            deTable.Columns.Add("ContactID", Type.GetType("System.Int32"))
            deTable.Columns.Add("DepositType", Type.GetType("System.Int32"))
            deTable.Columns.Add("TAcctID", Type.GetType("System.Int32"))
            deTable.Columns.Add("PostingCodeID", Type.GetType("System.Int32"))
            deTable.Columns.Add("CostCenterID", Type.GetType("System.Int32"))
            deTable.Columns.Add("DebitGLAccountID", Type.GetType("System.Int32"))
            deTable.Columns.Add("CreditGLAccountID", Type.GetType("System.Int32"))
            deTable.Columns.Add("UnitAccountID", Type.GetType("System.Int32"))
            deTable.Columns.Add("RefID", Type.GetType("System.Int32"))
            deTable.Columns.Add("Reversed", Type.GetType("System.Boolean"))
            deTable.AcceptChanges()

            If Not oTable Is Nothing Then
                ' Create table from data in db
                For Each oDR As DataRow In oTable.Rows
                    Dim oNR As DataRow = deTable.NewRow()

                    If oDR.Table.Columns.Contains("Post") Then oNR("Post") = oDR("Post")
                    If oDR.Table.Columns.Contains("TransactionAccount") Then oNR("TransactionAccount") = oDR("TransactionAccount")
                    If oDR.Table.Columns.Contains("PostingCode") Then oNR("PostingCode") = oDR("PostingCode")
                    If oDR.Table.Columns.Contains("CostCenter") Then oNR("CostCenter") = oDR("CostCenter")
                    ' dNull supplies the date with 0 as the fallback, and only the short date text
                    ' is kept, so the time of day is dropped.
                    If oDR.Table.Columns.Contains("PostingDate") Then oNR("PostingDate") = CDate(dNull(oDR("PostingDate"), 0, True)).ToShortDateString
                    If oDR.Table.Columns.Contains("RefNumber") Then oNR("RefNumber") = oDR("RefNumber")
                    ' The sign is removed before formatting, so a stored -250.50 and a stored
                    ' 250.50 show as the same positive currency text; RecomputeTotals and the
                    ' print total later read this text back.
                    If oDR.Table.Columns.Contains("Amount") Then oNR("Amount") = FormatCurrency(Math.Abs(decNull(oDR("Amount"), 0, True, Nothing)), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                    If oDR.Table.Columns.Contains("Description") Then oNR("Description") = oDR("Description")
                    If oDR.Table.Columns.Contains("DepositSlip") Then oNR("DepositSlip") = oDR("DepositSlip")
                    If oDR.Table.Columns.Contains("Client") Then oNR("Client") = oDR("Client")
                    If oDR.Table.Columns.Contains("Owner") Then oNR("Owner") = oDR("Owner")
                    If oDR.Table.Columns.Contains("Address") Then oNR("Address") = oDR("Address")
                    If oDR.Table.Columns.Contains("AccountNumber") Then oNR("AccountNumber") = oDR("AccountNumber")
                    If oDR.Table.Columns.Contains("DebitGLAccount") Then oNR("DebitGLAccount") = oDR("DebitGLAccount")
                    If oDR.Table.Columns.Contains("CreditGLAccount") Then oNR("CreditGLAccount") = oDR("CreditGLAccount")
                    If oDR.Table.Columns.Contains("ClientID") Then oNR("ClientID") = oDR("ClientID")
                    If oDR.Table.Columns.Contains("ContactID") Then oNR("ContactID") = oDR("ContactID")
                    If oDR.Table.Columns.Contains("DepositType") Then oNR("DepositType") = oDR("DepositType")
                    If oDR.Table.Columns.Contains("TAcctID") Then oNR("TAcctID") = oDR("TAcctID")
                    If oDR.Table.Columns.Contains("PostingCodeID") Then oNR("PostingCodeID") = oDR("PostingCodeID")
                    If oDR.Table.Columns.Contains("CostCenterID") Then oNR("CostCenterID") = oDR("CostCenterID")
                    If oDR.Table.Columns.Contains("DebitGLAccountID") Then oNR("DebitGLAccountID") = oDR("DebitGLAccountID")
                    If oDR.Table.Columns.Contains("CreditGLAccountID") Then oNR("CreditGLAccountID") = oDR("CreditGLAccountID")
                    If oDR.Table.Columns.Contains("UnitAccountID") Then oNR("UnitAccountID") = oDR("UnitAccountID")
                    If oDR.Table.Columns.Contains("RefID") Then oNR("RefID") = oDR("RefID")
                    If oDR.Table.Columns.Contains("Reversed") Then oNR("Reversed") = oDR("Reversed")

                    deTable.Rows.Add(oNR)
                    ' Accepting after each add leaves every copied row Unchanged, so the rebuilt
                    ' table carries no pending edits.
                    deTable.AcceptChanges()
                Next
            End If

            deTable.Columns("Post").SetOrdinal(0) 'set the post column to the first column.

            Dim i As Integer
            ' Each BatchList name moves to position i+1 after Post; a name with no matching column
            ' returns Nothing and is skipped. Example: BatchList {"Client","Amount"} puts Post at
            ' 0, Client at 1, Amount at 2 and the remaining columns after them.
            For i = 0 To mDESettings.BatchList.Count - 1
                Dim oColumn As DataColumn = deTable.Columns(mDESettings.BatchList.Item(i))
                If Not oColumn Is Nothing Then
                    oColumn.SetOrdinal(i + 1)
                End If
            Next
            deTable.AcceptChanges()

            ' Binding raises DataSourceChanged, whose handler scans deTable, which already holds
            ' the rebuilt rows at this point.
            gcMain.DataSource = deTable

            Dim oGVColumn As DevExpress.XtraGrid.Columns.GridColumn
            ' Only columns named in BatchList are visible, and Post stays hidden even if listed;
            ' every column is read-only, so checking rows for reversal works through grid
            ' selection only.
            For Each oGVColumn In gvMain.Columns
                oGVColumn.Visible = mDESettings.BatchList.Contains(oGVColumn.FieldName) And oGVColumn.FieldName <> "Post"
                oGVColumn.OptionsColumn.ReadOnly = True
            Next

            gvMain.BestFitColumns()
            ' Totals are taken from the bound view's rows, so this has to follow the binding.
            RecomputeTotals()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    ''' <summary>
    ''' Gives reversed rows a vertical gradient that includes yellow, placing the yellow according
    ''' to the row's current text color so the text stays readable.
    ''' </summary>
    Private Sub gvMain_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvMain.RowStyle
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Negative row handles don't map to data rows, so only data rows are looked up and
            ' styled.
            If e.RowHandle >= 0 AndAlso bNull(DirectCast(gvMain.GetRow(e.RowHandle), System.Data.DataRowView).Row("Reversed"), 0, True) Then
                ' High priority lets this appearance take precedence over the view's other
                ' appearance settings for the row.
                e.HighPriority = True
                e.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical

                ' Dark text, with all three channels below 125, keeps the existing background as
                ' the gradient start and fades into yellow; black (0,0,0) text takes this branch.
                ' Lighter text, such as white (255,255,255), instead gets a yellow start and is
                ' switched to black.
                If e.Appearance.ForeColor.R < 125 And e.Appearance.ForeColor.G < 125 And e.Appearance.ForeColor.B < 125 Then
                    e.Appearance.BackColor2 = Color.Yellow
                    e.Appearance.BackColor = e.Appearance.BackColor
                Else
                    e.Appearance.BackColor2 = e.Appearance.BackColor
                    e.Appearance.BackColor = Color.Yellow
                    e.Appearance.ForeColor = Color.Black
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    ''' <summary>
    ''' Handles select-all toggling, keeps reversed rows out of the selection, and then enables the
    ''' reverse button only while something is selected.
    ''' </summary>
    Private Sub gvMain_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gvMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' A Refresh action toggles mAllItemsChecked: the first one keeps the new selection and
            ' sets the flag, and the next one clears the selection and resets the flag, so
            ' repeated select-all alternates between select and deselect.
            If e.Action = ComponentModel.CollectionChangeAction.Refresh Then
                If mAllItemsChecked Then
                    gvMain.ClearSelection()
                    mAllItemsChecked = False
                Else
                    mAllItemsChecked = True
                End If
            End If

            ' After rows are added or the whole selection changes, every reversed row in the view
            ' is unselected, so a select-all doesn't leave already reversed entries checked.
            If e.Action = ComponentModel.CollectionChangeAction.Add Or e.Action = ComponentModel.CollectionChangeAction.Refresh Then
                Dim i As Integer
                For i = 0 To gvMain.RowCount - 1
                    Dim reversed As Boolean = bNull(DirectCast(gvMain.GetRow(i), System.Data.DataRowView).Row("Reversed"), 0, True)

                    If reversed Then
                        gvMain.UnselectRow(i)
                    End If
                Next
            End If

            tsbReverseChecked.Enabled = gvMain.SelectedRowsCount > 0
            ' With nothing selected the flag resets, so the next Refresh selects rather than
            ' clears.
            If Not tsbReverseChecked.Enabled Then mAllItemsChecked = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the entire-batch toggle only when the batch holds rows of another client, then clicks
    ''' it so its handler applies the client filter and recomputes totals. It reads deTable rather
    ''' than the grid's source, so deTable must already be the table being bound.
    ''' </summary>
    Private Sub gcMain_DataSourceChanged(sender As Object, e As EventArgs) Handles gcMain.DataSourceChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Hidden first; if every row's ClientID equals mClientID or the table has no rows, the
            ' toggle stays hidden and this handler applies no filter.
            tsbShowEntireBatch.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

            For Each dr As DataRow In deTable.Rows
                If iNull(dr("ClientID"), 0, True) <> mClientID Then
                    tsbShowEntireBatch.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    tsbShowEntireBatch.PerformClick()
                    Exit For
                End If
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation and a posting date, builds reverse entries for every selected row,
    ''' posts them, and flags the rows whose reversals posted.
    ''' </summary>
    Private Sub tsbReverseChecked_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbReverseChecked.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim linked As Boolean = False
            Dim reason As String = ""

            If gvMain.RowCount > 0 Then
                If MsgBox("Are you sure you want to reverse the checked transactions?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Action") = MsgBoxResult.Yes Then
                    Dim postingDate As Date = Today
                    ' minDate starts at the first day of 2000 and rises to the latest PostingDate
                    ' among the view's rows, selected or not; rows posted on the 5th and the 12th
                    ' of a month set it to the 12th.
                    Dim minDate As Date = New Date(2000, 1, 1)

                    Dim x As Integer
                    For x = 0 To gvMain.RowCount - 1
                        ' PostingDate holds the short date text made in
                        ' ConstructDepositEntryTable, so CDate parses it back into a date for the
                        ' comparison.
                        Dim pDate As String = dNull(DirectCast(gvMain.GetRow(x), System.Data.DataRowView).Row("PostingDate"), 0, True)
                        If CDate(pDate) > minDate Then minDate = CDate(pDate)
                    Next

                    Dim isEntry As Boolean = True
                    ' The date dialog repeats until the chosen date is not earlier than minDate;
                    ' cancelling leaves the handler before anything is built or posted.
                    While isEntry
                        Dim frmDate As New SharedObjects.frmSelectDate

                        If frmDate.ShowDialog = Windows.Forms.DialogResult.OK Then
                            postingDate = frmDate.SelectedDate

                            If postingDate < minDate Then
                                MsgBox("The minimum date that can be used to reverse these transactions is '" & minDate.ToShortDateString & "'.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            Else
                                isEntry = False
                            End If
                        Else
                            Exit Sub
                        End If
                    End While

                    Dim ararts As New ArrayList
                    Dim gldeposits As New ArrayList
                    ' GetSelectedRows gives view row handles; each row's reverse entries go into
                    ' ararts or gldeposits depending on its DepositType.
                    Dim selectedrows() As Integer = gvMain.GetSelectedRows
                    Dim entryRows As New Dictionary(Of Object, DataRow)
                    For Each selectedrow As Integer In selectedrows
                        Dim dr As DataRow = DirectCast(gvMain.GetRow(selectedrow), System.Data.DataRowView).Row
                        ' The list counts taken before the call mark where this row's new
                        ' reversals start, so only those are keyed to this row in entryRows.
                        Dim arCount As Integer = ararts.Count
                        Dim glCount As Integer = gldeposits.Count
                        ReverseBatchItem(dr, ararts, gldeposits, postingDate, reason)
                        ' Each added reversal is tied to its row, and the row is marked once that
                        ' reversal posts. Marking the row makes it render yellow, drop out of Net
                        ' Amount and get unchecked by the selection handler.
                        For k As Integer = arCount To ararts.Count - 1
                            entryRows(ararts(k)) = dr
                        Next
                        For k As Integer = glCount To gldeposits.Count - 1
                            entryRows(gldeposits(k)) = dr
                        Next
                        ' Set for each selected row, so totals are recomputed after posting
                        ' whenever at least one row was selected.
                        linked = True
                    Next

                    Dim pID As Integer = 0
                    Dim ccID As Integer = 0

                    Dim arTransProcess As TransactionProcess = Nothing
                    Dim erMsg As String = ""

                    ' AR reversals post in runs: a new TransactionProcess starts whenever the
                    ' posting code ID or cost center ID differs from the previous reversal's, and
                    ' the previous run posts first. Only adjacent reversals are grouped, so pairs
                    ' (P1,C1),(P1,C1),(P2,C1),(P1,C1) give three posts of two, one and one
                    ' reversals.
                    For Each reversal As ARTransaction In ararts
                        If reversal.PostingCode.ID <> pID Or reversal.CostCenterID <> ccID Then
                            If Not arTransProcess Is Nothing Then
                                If arTransProcess.ARTransactions.Count > 0 Then
                                    ' A failed post shows the message and leaves the handler.
                                    ' Later runs, all GL deposits and the selection clearing
                                    ' are then skipped.
                                    If Not arTransProcess.PostBatchReversalAR(DT, erMsg) Then
                                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        RecomputeTotals()
                                        Exit Sub
                                    End If
                                    ' Only rows whose reversals were in this posted run are
                                    ' flagged, so a later failed run leaves the earlier runs
                                    ' flagged and its own rows unflagged.
                                    MarkReversed(arTransProcess.ARTransactions, entryRows)
                                End If
                            End If

                            arTransProcess = New TransactionProcess(reversal.CostCenterID)
                            arTransProcess.Description = reversal.Description
                            arTransProcess.PostingCode = reversal.PostingCode
                            ' ccID is read back from the posting code below, so it equals
                            ' reversal.CostCenterID when the next reversal is compared.
                            arTransProcess.PostingCode.CostCenterID = reversal.CostCenterID
                            arTransProcess.CostCenterID = reversal.CostCenterID
                            arTransProcess.PostingDate = reversal.PostingDate
                            arTransProcess.Source = 0
                            arTransProcess.IsReversal = True
                            pID = arTransProcess.PostingCode.ID
                            ccID = arTransProcess.PostingCode.CostCenterID
                        End If
                        arTransProcess.ARTransactions.Add(reversal)
                    Next

                    ' Posts the last run, which the loop leaves open.
                    If Not arTransProcess Is Nothing Then
                        If arTransProcess.ARTransactions.Count > 0 Then
                            If Not arTransProcess.PostBatchReversalAR(DT, erMsg) Then
                                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                RecomputeTotals()
                                Exit Sub
                            End If
                            MarkReversed(arTransProcess.ARTransactions, entryRows)
                        End If
                    End If

                    ' GL reversals post independently: a deposit that reports an error shows its
                    ' message and the loop goes on, and only deposits that post with no error text
                    ' flag their row.
                    For Each deposit As GLDeposit In gldeposits
                        erMsg = ""
                        deposit.Post(erMsg)
                        If erMsg <> "" Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Else
                            entryRows(deposit)("Reversed") = True
                        End If
                    Next

                    If linked Then
                        RecomputeTotals()
                    End If

                    ' Clearing the selection lets the selection handler disable the reverse button
                    ' again.
                    gvMain.ClearSelection()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the grid as currently shown: BuildSupportingTextFromDG turns the view's rows into
    ''' HTML, which opens landscape in a report viewer. The builder's erMsg isn't shown, so a build
    ''' failure yields an empty page.
    ''' </summary>
    Private Sub tsbPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim erMsg As String = ""
            Dim newDetails As String = BuildSupportingTextFromDG(erMsg)

            Dim vwr As New ReportGenUtility.frmSuperReportViewer(gAppName)

            Dim rpt As New Reports.BasicHTMLReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), "Batch Details", newDetails)

            rpt.Landscape = True

            vwr.AddPage(newDetails, ReportTypes.BasicHTML, "Batch Details", rpt)

            vwr.Show()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the stored report fetched by LoadReportHTML; the button is enabled only when that text
    ''' was not empty.
    ''' </summary>
    Private Sub tsbShowReport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbShowReport.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim vwr As New ReportGenUtility.frmSuperReportViewer(gAppName)

            Dim rpt As New Reports.BasicHTMLReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), "Batch Report", mReportHTML)

            vwr.AddPage(mReportHTML, ReportTypes.BasicHTML, "Batch Report", rpt)

            vwr.Show()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    ''' <summary>
    ''' An unchecked toggle filters the view to mClientID's rows, and a checked one sets an empty
    ''' filter that shows every client; with mClientID 42 the filter is "ClientID = 42". Column
    ''' widths and totals are redone because both depend on the visible rows.
    ''' </summary>
    Private Sub tsbShowEntireBatch_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbShowEntireBatch.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim filterString As New System.Text.StringBuilder()

            If Not tsbShowEntireBatch.Checked Then
                filterString.Append("ClientID = " & mClientID)
            End If

            gvMain.ActiveFilterString = filterString.ToString
            gvMain.BestFitColumns()
            RecomputeTotals()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the original entry behind one batch row by its RefID and DepositType and lets it
    ''' append its reverse entries to the AR or GL list passed in. Only the first row of the detail
    ''' result is used; a failed load, an empty result or any other DepositType adds nothing, and
    ''' the local erMsg is not passed back to the caller.
    ''' </summary>
    Private Sub ReverseBatchItem(ByRef dr As DataRow, ByRef arARTs As ArrayList, ByRef arGLDs As ArrayList, pd As Date, Optional reason As String = "")
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", New Object() {dr, arARTs, arGLDs, pd, reason}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim erMsg As String = ""

            Dim refID As Integer = iNull(dr("RefID"), 0, True)

            Dim ds As New DataSet
            Dim SQL As String = ""

            If dr("DepositType") = DepositTypes.AR Then
                SQL = "EXEC LoadARTransactionDetail " & iNull(refID, 1, True)

                If DT.SelectFill(SQL, "AR", ds, erMsg) Then
                    Dim orgART As ARTransaction = Nothing
                    Dim dr2 As DataRow

                    For Each dr2 In ds.Tables("AR").Rows
                        orgART = New ARTransaction(dr2, 0)
                        Exit For
                    Next

                    If Not orgART Is Nothing Then
                        orgART.GetReverseEntryART(pd, False, erMsg, arARTs, reason)
                    End If
                End If

            ElseIf dr("DepositType") = DepositTypes.GL Then
                SQL = "EXEC LoadGLTransactionDetail " & iNull(refID, 1, True)

                If DT.SelectFill(SQL, "GL", ds, erMsg) Then
                    Dim orgGLD As GLDeposit = Nothing
                    Dim dr2 As DataRow

                    For Each dr2 In ds.Tables("GL").Rows
                        orgGLD = New GLDeposit(dr2)
                        Exit For
                    Next

                    If Not orgGLD Is Nothing Then
                        orgGLD.GetReverseEntry(pd, erMsg, arGLDs, reason)
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub


    ''' <summary>
    ''' Flags as Reversed the source row of each posted entry found in entryRows; entries with no
    ''' key are ignored.
    ''' </summary>
    Private Sub MarkReversed(ByVal entries As IEnumerable, ByVal entryRows As Dictionary(Of Object, DataRow))
        For Each entry As Object In entries
            If entryRows.ContainsKey(entry) Then entryRows(entry)("Reversed") = True
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the count and amount captions from the rows the view currently shows, so
    ''' filtered-out rows are excluded. Amount sums every visible row's absolute amount; Net Amount
    ''' leaves out reversed rows and is shown only when it differs. Visible rows of 100, 50
    ''' (reversed) and 25 give Amount 175 and Net Amount 125; with none reversed only Amount 175
    ''' appears.
    ''' </summary>
    Private Sub RecomputeTotals()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim amt As Decimal = 0
            Dim netAmt As Decimal = 0
            Dim count As Integer = 0

            For i As Integer = 0 To gvMain.RowCount - 1
                Dim dr As DataRow = DirectCast(gvMain.GetRow(i), System.Data.DataRowView).Row

                amt += Math.Abs(decNull(dr("Amount"), 0, True, Nothing))

                If Not bNull(dr("Reversed"), 0, True) Then
                    netAmt += Math.Abs(decNull(dr("Amount"), 0, True, Nothing))
                End If

                count += 1
            Next

            sbCount.Caption = "Count:  " & count & ", "
            If amt = netAmt Then
                sbAmount.Caption = "Amount:  " & FormatCurrency(amt, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            Else
                sbAmount.Caption = "Amount:  " & FormatCurrency(amt, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & ", Net Amount:  " & FormatCurrency(netAmt, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an XHTML page from the visible grid columns and rows, with one table for each run of
    ''' rows sharing a ClientID, each table having its own header, a total row, and a page break
    ''' before the next. Rows are taken in view order, so a client whose rows are not adjacent gets
    ''' more than one table. Rows for clients 5, 5, 7 give a table of the two client-5 rows and
    ''' their total, a break, then a client-7 table. Exceptions while building become erMsg and an
    ''' empty result.
    ''' </summary>
    Public Function BuildSupportingTextFromDG(ByRef erMsg As String) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Accounting.Batch Viewer.Deposit Entry Batches", New Object() {erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim RetStr As String
            Try
                Dim supportDetails As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                'loops through the grid to format the supporting text
                Dim total As Decimal = 0
                supportDetails.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                supportDetails.Append("<head><title>")
                supportDetails.Append("Batch Report")
                supportDetails.Append("</title>")
                supportDetails.Append("<style type=""text/css"">")
                supportDetails.Append(vbCrLf)
                ' The style block defines the header and body table styles; the print rule sets
                ' thead as a table header group so header rows can repeat on printed pages.
                supportDetails.Append("table.headerStyle {")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("background-color: white;")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("}")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("table.headerStyle th {")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                supportDetails.Append("}")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("table.headerStyle td {")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                supportDetails.Append("}")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("table.bodyStyle {")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("background-color: white;")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("}")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("table.bodyStyle th {")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                supportDetails.Append("}")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("table.bodyStyle td {")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("font-family: Arial;font-size:8pt;")
                supportDetails.Append("}")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("table.bodyStyle td.header {")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                supportDetails.Append("}")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("table.bodyStyle tf {")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("font-family: Arial;font-size:8pt; font-color:red;")
                supportDetails.Append("}")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("@media print {")
                supportDetails.Append("thead {display: table-header-group;}")
                supportDetails.Append("}")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("p.break { page-break-after: always; }")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("</style>")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("<table width=""100%"" class=""bodyStyle"" border=""0"">")
                'first body row
                supportDetails.Append("<thead>")
                supportDetails.Append("<tr><td colspan=""" & gvMain.Columns.Count - 1 & """ class=""header"">Batch Information</td></tr>")
                supportDetails.Append("<tr>")
                Dim columnCount As Integer = 0
                ' amtIndex is the position of the column captioned "amount" in the full column
                ' collection, hidden columns included; it stays 0 when no visible column has that
                ' caption, and the total rows are then left out.
                Dim amtIndex As Integer = 0
                Dim totalColumnCount As Integer = 0
                Dim gColumn As DevExpress.XtraGrid.Columns.GridColumn
                For Each gColumn In gvMain.Columns
                    If gColumn.Caption <> "" And gColumn.Visible Then
                        totalColumnCount += 1
                        supportDetails.Append("<th>")
                        supportDetails.Append(gColumn.Caption)
                        supportDetails.Append("</th>")
                        If gColumn.Caption.Trim.ToLower = "amount" Then amtIndex = gvMain.Columns.IndexOf(gColumn)
                        columnCount += 1
                    End If
                Next
                supportDetails.Append("</tr>")
                supportDetails.Append("</thead>")
                Dim j As Integer
                Dim clientID As Integer = 0
                For j = 0 To gvMain.RowCount - 1
                    Dim dr As DataRow = DirectCast(gvMain.GetRow(j), System.Data.DataRowView).Row
                    Dim cID As Integer = iNull(dr("ClientID"), 0, True)

                    ' A change of ClientID after the first row closes the current table with its
                    ' total, resets the running total and opens a new table after a page break;
                    ' the first row only records its client.
                    If clientID > 0 And clientID <> cID Then
                        If amtIndex > 0 Then
                            supportDetails.Append("<tr>")
                            supportDetails.Append("<td colspan=""" & amtIndex - 1 & """><b>Total</b></td>")
                            supportDetails.Append("<td colspan=""" & gvMain.Columns.Count - amtIndex & """ align=""right""><b>" & FormatCurrency(total, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "</b></td>")
                            supportDetails.Append("</tr>")
                        End If

                        supportDetails.Append("</table>")
                        supportDetails.Append(vbCrLf)

                        total = 0

                        supportDetails.Append("<p class=""break"">&nbsp;</p>")
                        supportDetails.Append(vbCrLf)
                        supportDetails.Append("<table width=""100%"" class=""bodyStyle"" border=""0"">")
                        'first body row
                        supportDetails.Append("<thead>")
                        supportDetails.Append("<tr><td colspan=""" & gvMain.Columns.Count - 1 & """ class=""header"">Batch Information</td></tr>")
                        supportDetails.Append("<tr>")
                        For Each gColumn In gvMain.Columns
                            If gColumn.Caption <> "" And gColumn.Visible Then
                                supportDetails.Append("<th>")
                                supportDetails.Append(gColumn.Caption)
                                supportDetails.Append("</th>")
                            End If
                        Next
                        supportDetails.Append("</tr>")
                        supportDetails.Append("</thead>")

                        clientID = cID
                    ElseIf clientID = 0 Then
                        clientID = cID
                    End If

                    supportDetails.Append("<tr>")

                    For Each gColumn In gvMain.Columns
                        If gColumn.FieldName <> "" And gColumn.Visible Then
                            ' The Amount cell's display text is written out and also added to the
                            ' running total through decNull.
                            If gColumn.FieldName.Trim.ToLower = "amount" Then

                                supportDetails.Append("<td align=""right"">")
                                supportDetails.Append(gvMain.GetRowCellValue(j, gColumn).ToString)
                                supportDetails.Append("</td>")

                                total += decNull(gvMain.GetRowCellValue(j, gColumn), 0, True, Nothing)
                            ElseIf gColumn.FieldName.Trim.ToLower = "description" Then
                                ' Reversed rows stay in the printout and count toward the totals,
                                ' but their description gets a [REVERSED] prefix.
                                If bNull(dr("Reversed"), 0, True) Then
                                    supportDetails.Append("<td>[REVERSED] ")
                                    supportDetails.Append(gvMain.GetRowCellValue(j, gColumn))
                                    supportDetails.Append("</td>")
                                Else
                                    supportDetails.Append("<td>")
                                    supportDetails.Append(gvMain.GetRowCellValue(j, gColumn).ToString)
                                    supportDetails.Append("</td>")
                                End If
                            Else
                                supportDetails.Append("<td>")
                                supportDetails.Append(gvMain.GetRowCellValue(j, gColumn).ToString)
                                supportDetails.Append("</td>")
                            End If

                            columnCount += 1
                        End If
                    Next

                    supportDetails.Append("</tr>")
                Next
                ' Total row for the last client's table, written after the loop because no client
                ' change follows the last row.
                If amtIndex > 0 Then
                    supportDetails.Append("<tr>")
                    supportDetails.Append("<td colspan=""" & amtIndex - 1 & """ align=""right""><b>Total:&nbsp;&nbsp;</b></td>")
                    supportDetails.Append("<td align=""right""><b>" & FormatCurrency(total, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "</b></td>")
                    supportDetails.Append("<td colspan=""" & totalColumnCount - amtIndex & """>&nbsp;</td>")
                    supportDetails.Append("</tr>")
                End If
                supportDetails.Append("</table>")
                supportDetails.Append(vbCrLf)
                supportDetails.Append("</body></html>")

                RetStr = supportDetails.ToString()
            Catch ex As Exception
                erMsg = ex.Message
                RetStr = ""
            End Try

            Return RetStr
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer.Deposit Entry Batches")
        End Try
    End Function
End Class
