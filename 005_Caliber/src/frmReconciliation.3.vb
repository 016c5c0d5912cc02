' Reloads the reconciliation grids for the selected account while keeping which items the user had
' ticked. LoadTransactions first collects the GLIDs of ticked rows in dgChecks and dgDeposits. It
' then reloads unreconciled transactions and deposit slips into mDS, merges split check lines, and
' sorts and filters rows by the statement date. Rows are split into check and deposit lists, and
' both grids are rebuilt with ticks and slip colors restored; IsAfterStatementCutoff supplies the
' date test for that filter. The form stays disabled with a wait cursor during the load, is
' re-enabled before each exit, and a background worker runs behind a modal status form at the end.
Imports System.ComponentModel
Imports System.Reflection
Imports Caliber.BaseModels
Imports Common_Objects
Imports ControlsLib
Imports AlmeVo

Partial Public Class frmReconciliation
    Inherits System.Windows.Forms.Form

#Region " Member Variables "

#End Region

#Region " Methods "
    ''' <summary>
    ''' Reads the current grid ticks before the grids are cleared, which is how ticks survive a
    ''' reload; mDS, the four lists and both grids are rebuilt from scratch on each call.
    ''' </summary>
    Private Sub LoadTransactions()
        Dim Sql As String
        Dim ARRecs As ArrayList
        Dim HideDeposits As Boolean
        Dim StatementDate As Date
        Dim StatementCutoff As Date
        Dim AutoRecGLIDs As ArrayList
        Dim AutoRecCDs As ArrayList
        Dim SnapSize As Size
        Dim UsePostingDate As Boolean
        Dim SortString As String

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", False)
        Dim w As Stopwatch = Stopwatch.StartNew

        Try
            ' Nothing runs unless mAccountID converts to True, so with no account the grids stay
            ' as they are.
            If mAccountID Then
                Me.Cursor = Cursors.WaitCursor
                Me.Enabled = False
                ' DoEvents lets the wait cursor and disabled state paint before the long load
                ' starts.
                Application.DoEvents()

                'get all transactions for account
                Sql = ""
                ARRecs = New ArrayList
                AutoRecCDs = New ArrayList
                HideDeposits = chkHide.Checked
                StatementDate = dtpStatementDate.Value
                ' Cutoff is midnight at the start of the day after the statement date, e.g. a
                ' statement date of 31-Oct 15:30 gives 1-Nov 00:00, so anything auto-cleared
                ' during 31-Oct still passes the strict less-than test below.
                StatementCutoff = StatementDate.AddDays(1)
                StatementCutoff = New Date(StatementCutoff.Year, StatementCutoff.Month, StatementCutoff.Day, 0, 0, 0)
                AutoRecGLIDs = New ArrayList
                ' With Hide checked, only ticked items auto-cleared before the cutoff are
                ' collected; otherwise every ticked item counts. A GLID already collected is
                ' skipped, while ARRecs receives the item once for each new GLID it contributes.
                For Each r As DataGridViewRow In dgChecks.AllRows
                    If CBool(dgChecks.GetCellValue(r, 0)) Then
                        If TypeOf (r.Tag) Is ReconciliationItem Then
                            Dim RI As ReconciliationItem = CType(r.Tag, ReconciliationItem)
                            If ((RI.AutoRecClearedDate < StatementCutoff) And HideDeposits) Or (Not HideDeposits) Then
                                For Each j As Integer In CType(r.Tag, ReconciliationItem).GLIDS
                                    If Not AutoRecGLIDs.Contains(j) Then
                                        AutoRecGLIDs.Add(j)
                                        ARRecs.Add(RI)
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
                ' Deposit rows are handled the same way, except that a row tagged with a deposit
                ' slip contributes each of the slip's items separately.
                For Each r As DataGridViewRow In dgDeposits.AllRows
                    If CBool(dgDeposits.GetCellValue(r, 0)) Then
                        If TypeOf (r.Tag) Is ReconciliationItem Then
                            Dim RI As ReconciliationItem = CType(r.Tag, ReconciliationItem)
                            If ((RI.AutoRecClearedDate < StatementCutoff) And HideDeposits) Or (Not HideDeposits) Then
                                For Each j As Integer In CType(r.Tag, ReconciliationItem).GLIDS
                                    If Not AutoRecGLIDs.Contains(j) Then
                                        AutoRecGLIDs.Add(j)
                                        ARRecs.Add(RI)
                                    End If
                                Next
                            End If
                        ElseIf TypeOf (r.Tag) Is ReconciliationDepositSlip Then
                            Dim dsRI As ReconciliationItem
                            For Each dsRI In CType(r.Tag, ReconciliationDepositSlip).ReconciliationItems
                                If ((dsRI.AutoRecClearedDate < StatementCutoff) And HideDeposits) Or (Not HideDeposits) Then
                                    For Each j As Integer In dsRI.GLIDS
                                        If Not AutoRecGLIDs.Contains(j) Then
                                            AutoRecGLIDs.Add(j)
                                            ARRecs.Add(dsRI)
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    End If
                Next
                mDS = New DataSet
                SortString = ""

                ' The account ID goes into the SQL text through iNull; if the fill fails, the
                ' cursor and form are restored and the text left in SortString is shown before
                ' leaving.
                Sql = "EXEC LoadUnReconciledTransactions " & xNullFunctions.iNull(mAccountID, 1, True)
                If Not DT.SelectFill(Sql, "Transactions", mDS, SortString) Then
                    Me.Cursor = Cursors.Default
                    Me.Enabled = True
                    Application.DoEvents()
                    MsgBox(SortString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    ' Combined is a working flag for the merge below and is dropped afterwards;
                    ' ExtraGLIDS keeps the GLIDs folded into a row.
                    mDS.Tables("Transactions").Columns.Add("Combined", GetType(System.String))
                    mDS.Tables("Transactions").Columns.Add("ExtraGLIDS", GetType(System.String))

                    Dim CheckCombineRows As New ArrayList
                    Dim da As DataRow

                    ' Lines of one check split across GL rows are folded into one row. A row with
                    ' the same payee, numeric nonzero check number, Debit value and posting date
                    ' but another GLID has its amount added and its GLID appended. E.g. check 1001
                    ' rows of 100 and 50 on one date become one row of 150, whose ExtraGLIDS is a
                    ' pipe followed by the second GLID.
                    For Each dr As DataRow In mDS.Tables("Transactions").Select("CheckNumber IS NOT NULL")
                        ' Rows already folded into an earlier row carry Combined = X and are
                        ' skipped, and the Combined IS NULL filter stops a row being folded twice.
                        If xNullFunctions.sNull(dr("Combined"), 0, True) = "" Then
                            If IsNumeric(xNullFunctions.sNull(dr("CheckNumber"), 0, True)) And xNullFunctions.iNull(dr("CheckNumber"), 0, True) <> 0 Then
                                For Each da In mDS.Tables("Transactions").Select("PayeeID = " & xNullFunctions.iNull(dr("PayeeID"), 0, True) & " AND CheckNumber = " & xNullFunctions.sNull(dr("CheckNumber"), 1, True) & " AND Debit = " & xNullFunctions.iNull(dr("Debit"), 0, True) & " AND Combined IS NULL AND GLID <> " & xNullFunctions.iNull(dr("GLID"), 0, True))
                                    If xNullFunctions.dNull(dr("PostingDate"), 0, True) = xNullFunctions.dNull(da("PostingDate"), 0, True) Then
                                        dr("Amount") = xNullFunctions.decNull(dr("Amount"), 0, True) + xNullFunctions.decNull(da("Amount"), 0, True)
                                        dr("ExtraGLIDS") = xNullFunctions.sNull(dr("ExtraGLIDS"), 0, True) & "|" & xNullFunctions.iNull(da("GLID"), 0, True)
                                        da("Combined") = "X"
                                        CheckCombineRows.Add(da)
                                    End If
                                Next
                            End If
                        End If
                    Next
                    ' Merged rows are removed only after all merging is done; AcceptChanges then
                    ' commits the amount edits and removals.
                    For Each dr As DataRow In CheckCombineRows
                        mDS.Tables("Transactions").Rows.Remove(dr)
                    Next
                    mDS.Tables("Transactions").Columns.Remove("Combined")
                    mDS.Tables("Transactions").AcceptChanges()
                End If

                'get all deposit slip info for account
                Sql = "EXEC [LoadReconciliationDepositSlips] " & xNullFunctions.iNull(mAccountID, 1, True)

                If Not DT.SelectFill(Sql, "DepositSlips", mDS, SortString) Then
                    Me.Cursor = Cursors.Default
                    Me.Enabled = True
                    Application.DoEvents()
                    MsgBox(SortString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                mARChecks = New ArrayList
                mARDeposits = New ArrayList
                mARDepositSlips = New ArrayList
                mARDepositList = New ArrayList
                ' Slip colors are built only when no color list exists yet, with one more entry
                ' than the slip count; later reloads reuse the existing list.
                Dim LoadSlipColors As Boolean = False

                If mARDepositSlipColors1 Is Nothing Then
                    LoadSlipColors = True
                End If

                For Each dr As DataRow In mDS.Tables("DepositSlips").Rows
                    Dim ds As ReconciliationDepositSlip = New ReconciliationDepositSlip(dr)
                    ''# Check if deposit slip (DepositID) has already been added to ARDepositSlips to avoid duplicate entry
                    Dim dsAddItem As Boolean = True

                    ' A slip is skipped when a slip with the same DepositID was already added,
                    ' so a duplicate DepositID keeps the first slip.
                    For Each rds As ReconciliationDepositSlip In mARDepositSlips
                        If rds.DepositID = ds.DepositID Then dsAddItem = False : Exit For
                    Next
                    If dsAddItem Then mARDepositSlips.Add(ds)
                Next

                If LoadSlipColors Then
                    LoadColors(mARDepositSlips.Count + 1)
                End If

                dgChecks.ClearDG()
                dgDeposits.ClearDG()

                ''# Set StatementCutoff to the end of the day; comparing e.g. 31-Oct-2005
                ''# 23:00 > 31-Oct-2005 00:00 left out items even though they fall before
                ''# the end of the month
                StatementCutoff = New Date(dtpStatementDate.Value.Year, dtpStatementDate.Value.Month, dtpStatementDate.Value.Day, 23, 59, 59)

                '*********************************************************************************
                'sort by GLPostingDate if combine deposits is unchecked
                '*********************************************************************************

                UsePostingDate = Not chkCombineDeposits.Checked AndAlso mDS.Tables("Transactions").Columns.Contains("GLPostingDate")
                ' E.g. with Combine Deposits unchecked and a GLPostingDate column present, rows
                ' sort by GLPostingDate then CheckNumber; otherwise by PostingDate then
                ' CheckNumber.
                SortString = IIf(UsePostingDate = True, "GLPostingDate", "PostingDate") & ", CheckNumber"

                'this rs should sort by PostingDate, so we can have it in the correct sequence
                For Each dr As DataRow In mDS.Tables("Transactions").Select("", SortString)
                    ' With Hide checked, rows dated after the end of the statement day are
                    ' dropped; IsAfterStatementCutoff prefers GLPostingDate when it is present.
                    Dim DCheck As Boolean = True
                    'check filter
                    If chkHide.Checked = True Then 'filter not in place, GLID is in sequence, means I have to look at the dates after this first time
                        'date is used to filter, and transaction may not need to be shown
                        If IsAfterStatementCutoff(dr, StatementCutoff) Then DCheck = False
                    End If

                    If DCheck Then
                        ' When sorting by GLPostingDate, that date replaces PostingDate before the
                        ' item is built, so the item shows the same date it was sorted by.
                        If UsePostingDate AndAlso Not IsDBNull(dr("GLPostingDate")) Then
                            dr("PostingDate") = dr("GLPostingDate")
                        End If
                        ' The item takes the auto-clear date of the first collected item whose
                        ' GLIDS include this row's GLID.
                        Dim RecItem As ReconciliationItem = New ReconciliationItem(dr)

                        'see if there is a change to autoclear date for this GLID
                        For Each int As ReconciliationItem In ARRecs
                            If int.GLIDS.Contains(dr("GLID")) Then
                                RecItem.AutoRecClearedDate = int.AutoRecClearedDate
                                Exit For
                            End If
                        Next

                        'Checks is a check payment
                        'ReconciliationItem contains the data for the 1 dg line
                        If Not xNullFunctions.bNull(dr("Debit"), 0, True) Then
                            ' Rows whose Debit is false or null land here as checks; the Else
                            ' branch treats the rest as deposits.
                            mARChecks.Add(RecItem)
                        Else
                            Dim DepositExists As Boolean = False
                            ' With Combine Deposits checked, a deposit with a DepositID is
                            ' attached to its slip. If no loaded slip has that ID, the DepositID
                            ' is cleared so the item falls back to an individual row later. Every
                            ' deposit, attached or not, also goes into mARDepositList, which
                            ' drives the grid build.
                            If chkCombineDeposits.Checked And xNullFunctions.iNull(dr("DepositID"), 0, True) <> 0 Then
                                For Each dsp As ReconciliationDepositSlip In mARDepositSlips
                                    If dsp.DepositID = RecItem.DepositID Then
                                        dsp.ReconciliationItems.Add(RecItem)
                                        DepositExists = True
                                    End If
                                Next
                                If Not DepositExists Then RecItem.DepositID = Nothing
                            End If
                            If Not DepositExists Then mARDeposits.Add(RecItem)

                            mARDepositList.Add(RecItem)
                        End If
                    End If
                Next

                ' Each check row is tagged with its item and ticked when any of its GLIDs was
                ' ticked before the reload.
                For Each rd As ReconciliationItem In mARChecks
                    Dim dgr As New DJDataGridViewRow()
                    dgr.CreateCells(dgChecks, LoadRow(rd))
                    dgr.Tag = rd
                    For Each i As Integer In rd.GLIDS
                        If AutoRecGLIDs.Contains(i) Then dgChecks.SetCellValue(dgr, 0, True)
                    Next


                    'If the check is void, set the row color to tomato
                    If rd.Voided Then
                        dgChecks.SetCustomColor(dgr, Color.Tomato)
                    End If
                Next
                Dim SnapshotSequence As Integer
                Dim LoadedDeposits As New ArrayList

                ' A deposit shows as a single row when it has no slip or combining is off.
                ' Otherwise one row is made per slip, for the first item seen with that DepositID,
                ' and later items of the slip are skipped through LoadedDeposits.
                For Each rd As ReconciliationItem In mARDepositList
                    'load GL transactions with deposits not associated with deposit slips as individual rows
                    If rd.DepositID = 0 Or chkCombineDeposits.Checked = False Then

                        Dim rb As DJDataGridViewRow
                        rb = New DJDataGridViewRow()
                        rb.CreateCells(dgDeposits, LoadRow(rd))
                        rb.Tag = rd
                        For Each i As Integer In rd.GLIDS
                            If AutoRecGLIDs.Contains(i) Then dgDeposits.SetCellValue(rb, 0, True)
                        Next
                        If rd.DepositID <> 0 Then
                            ' SnapshotSequence ends as the slip's position in mARDepositSlips,
                            ' which indexes the color list; an item whose slip is not found gets
                            ' no custom color.
                            SnapshotSequence = 0

                            'Choose the color
                            For Each rds As ReconciliationDepositSlip In mARDepositSlips
                                If rds.DepositID = rd.DepositID Then
                                    dgDeposits.SetCustomColor(rb, mARDepositSlipColors1(SnapshotSequence))
                                    Exit For
                                End If
                                SnapshotSequence += 1
                            Next

                        End If

                    Else
                        ' DepositID is nonzero here and always has a matching slip, since
                        ' unmatched IDs were cleared to zero while the lists were built.
                        If Not LoadedDeposits.Contains(rd.DepositID) Then
                            For Each rds As ReconciliationDepositSlip In mARDepositSlips
                                If rds.DepositID = rd.DepositID Then
                                    SnapshotSequence = mARDepositSlips.IndexOf(rds)
                                    Dim dgr As New DJDataGridViewRow()
                                    dgr.CreateCells(dgDeposits, LoadRow(rds))
                                    dgr.Tag = rds
                                    ' The slip row's tick depends only on the GLIDs of this first
                                    ' item, not on those of the slip's other items.
                                    For Each i As Integer In rd.GLIDS
                                        If AutoRecGLIDs.Contains(i) Then dgDeposits.SetCellValue(dgr, 0, True)
                                    Next
                                    LoadedDeposits.Add(rd.DepositID)
                                    ' The slip's index in mARDepositSlips picks its color, the
                                    ' same index used to color its items when combining is off.
                                    dgDeposits.SetCustomColor(dgr, mARDepositSlipColors1(SnapshotSequence))
                                End If
                            Next
                        End If
                    End If
                Next

                ''# Set properties on all grids neccessary for form to function correctly
                dgChecks.SetProperties()
                dgDeposits.SetProperties()

                ' A new worker is created and started on each load; ShowDialog then blocks this
                ' method until the status form is closed, so the steps after it run only once that
                ' happens.
                bwAutoRec = New BackgroundWorker
                bwAutoRec.WorkerReportsProgress = True
                bwAutoRec.WorkerSupportsCancellation = True
                bwAutoRec.RunWorkerAsync()

                'Show Status Form that reports % complete
                fStatus = New frmStatus("Matching auto-rec items", True, True, False)
                fStatus.ShowDialog()

                '*** fix for repainting issue.
                'have also tried repaint
                SnapSize = dgChecks.Size
                ' Shrinking each grid by one pixel and restoring its size forces a relayout before
                ' Refresh.
                dgChecks.Size = New Size(dgChecks.Width, dgChecks.Height - 1)
                dgChecks.Size = SnapSize
                dgChecks.Refresh()

                SnapSize = dgDeposits.Size
                dgDeposits.Size = New Size(dgDeposits.Width, dgDeposits.Height - 1)
                dgDeposits.Size = SnapSize
                dgDeposits.Refresh()

                Me.Cursor = Cursors.Default
                Me.Enabled = True
                Application.DoEvents()
            End If

        Catch ex As Exception
            ' On any error the fault is logged and the form restored before rethrowing, so callers
            ' still see the exception; the Finally logs elapsed time on every path, including the
            ' early exits.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            Throw
        Finally
            w.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), w.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the row's date is strictly later than maxPostingDate, using GLPostingDate
    ''' when that column exists and is not null, else PostingDate. E.g. with a cutoff of 31-Oct
    ''' 23:59:59, a row at 31-Oct 23:00 gives False and is kept, while one at 1-Nov 00:00 gives
    ''' True.
    ''' </summary>
    Private Shared Function IsAfterStatementCutoff(rr As DataRow, maxPostingDate As Date) As Boolean
        Dim postingDate As Object

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", New Object() {rr, maxPostingDate}, False)
        Dim w As Stopwatch = Stopwatch.StartNew

        Try
            postingDate = rr("PostingDate")
            'handle items that have been removed from GL but there are still check records in com_Checks - uses GLPostingDate instead
            If rr.Table.Columns.Contains("GLPostingDate") AndAlso Not IsDBNull(rr("GLPostingDate")) Then
                postingDate = rr("GLPostingDate")
            End If

            Return xNullFunctions.dNull(postingDate, 0, True) > maxPostingDate

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            ' Faults are logged and rethrown to LoadTransactions, whose own handler then restores
            ' the form.
            Throw
        Finally
            w.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), w.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Function
#End Region

End Class
