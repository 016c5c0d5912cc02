' Matches bank auto-reconciliation items for the current account against the rows of the check
' grid and the deposit grid, ticking each matched row and storing the bank item's ID and cleared
' date on the row's tag. Checks are matched in two passes and deposits in three, moving from an
' exact reference, to amount plus check number or same-day posting date, to amount within a date
' tolerance. The shared state is a transient "Used" column on the AutoRecItems table of mDS. A row
' marked "X" there drops out of every later Select query. Only grid rows whose checkbox column 0
' is still false are considered, so earlier passes and manual ticks take precedence. Progress goes
' out through bwAutoRec, grid ticks go through SetDGCellValue_THREADSAFE, and each match is also
' checked in the popup from GetRecItemPopup_THREADSAFE.
Imports System.Reflection
Imports AlmeVo
Imports Common_Objects

Partial Public Class frmReconciliation
    Inherits Form

    Private Sub RunAutoRecItems()
        ' Enter runs before the outer Try, so an exception thrown here is neither logged as a
        ' fault nor timed.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Reconciliation", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        ' The two Try blocks split error handling. The inner one shows any matching failure to the
        ' user and returns. The outer one only logs and rethrows what escapes the inner handler.
        ' Its Finally times every exit, including the early returns.
        Try
            Try
                Dim strSQL As String = ""
                Dim strErrMsg As String

                ' This return still passes through the outer Finally, so the elapsed time is
                ' logged even when auto-rec is disabled.
                If Not bEnableAutoRecItems Then Exit Sub

                ' The table is emptied before the refill so that rows from an earlier run,
                ' possibly for another account, cannot be matched again.
                If mDS.Tables.Contains("AutoRecItems") Then mDS.Tables("AutoRecItems").Clear()

                strErrMsg = ""
                ' mAccountID is concatenated into the EXEC text, so the loaded bank items are
                ' scoped to that account.
                strSQL = "EXEC LoadAutoRecItems " & xNullFunctions.iNull(mAccountID, 1, True)

                ' SelectFill returns False and fills strErrMsg on failure. The user sees that text
                ' and nothing is matched.
                If Not Globals.DT.SelectFill(strSQL, "AutoRecItems", mDS, strErrMsg) Then
                    MsgBox(strErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' Dropping and re-adding Used yields a column that is DBNull on every loaded row,
                ' so all items start unconsumed. The "Used IS NULL" filters and IsDBNull tests
                ' below rely on this, and "X" marks an item as consumed.
                If mDS.Tables("AutoRecItems").Columns.Contains("Used") Then mDS.Tables("AutoRecItems").Columns.Remove("Used")
                mDS.Tables("AutoRecItems").Columns.Add("Used", GetType(String))

                ' The time is stripped and one day added to form an exclusive upper bound. For
                ' example, a statement date of 31 Mar 14:30 becomes 1 Apr 00:00, so "ClearedDate <
                ' 1 Apr" keeps anything cleared at any time on 31 Mar.
                Dim dtmCurr As Date = New Date(dtpStatementDate.Value.Year, dtpStatementDate.Value.Month, dtpStatementDate.Value.Day, 0, 0, 0)
                dtmCurr = dtmCurr.AddDays(1)

                ' These are the candidates for direct-reference matching. RefID > 0 excludes items
                ' with no reference, and with chkHide ticked, items cleared after the statement
                ' date are left out. The array is a snapshot, while the Used column it was
                ' filtered on keeps changing.
                Dim drs() As DataRow = _
                 mDS.Tables("AutoRecItems").Select("RefID > 0 AND Used IS NULL" & _
                    IIf(chkHide.Checked, " AND ClearedDate < #" & xNullFunctions.dNull(dtmCurr, 0, True) & "#", ""))

                Dim intCount As Integer = 0

                ' The check rows are copied into a working list so the list can be altered without
                ' touching the grid's own row collection.
                Dim alist1 As New ArrayList
                Dim alist2 As New ArrayList

                For Each arow As DataGridViewRow In dgChecks.AllRows
                    alist1.Add(arow)
                Next

                ' Matches are mirrored into this popup. The first argument is 0 for the check side
                ' and 1 for the deposit side. The last argument gives the reference kind, 0 for a
                ' GL ID and 1 for a deposit ID, mirroring RefType.
                Dim po As frmReconciliationPopup = DirectCast(GetRecItemPopup_THREADSAFE(), frmReconciliationPopup)

                ' Check pass 1 pairs each bank item with any unticked check row whose GL IDs
                ' contain the item's RefID.
                For Each drNew As DataRow In drs
                    Dim blnFound As Boolean = False
                    Dim drFound As DataRow = Nothing
                    Dim drMatch As DataGridViewRow = Nothing
                    intCount += 1

                    ' In VB `/` is floating division, and the result is converted to Integer for
                    ' ReportProgress. For example, 1 of 3 gives 33.33, which becomes 33. The loop
                    ' body only runs when drs is non-empty, so drs.Length is never zero here.
                    bwAutoRec.ReportProgress(100 * intCount / drs.Length, "Matching auto-rec check items, 1st Try" & ControlChars.NewLine & "(" & intCount & " Of " & drs.Length & ")")

                    For Each dgRow As DataGridViewRow In alist1
                        ' Rows already ticked, by the user or by an earlier match, are skipped.
                        If xNullFunctions.bNull(dgChecks.GetCellValue(dgRow, 0), 0, True) = False Then
                            ' A check row can carry several GL IDs, and any one of them equal to
                            ' RefID counts as a match.
                            For Each GLID As Integer In CType(dgRow.Tag, ReconciliationItem).GLIDS
                                ' RefType 0 means RefID holds a GL ID; deposit slips later use
                                ' RefType 1 with a deposit ID. The IsDBNull test reads the live
                                ' Used value rather than the state at Select time.
                                If GLID = xNullFunctions.iNull(drNew("RefID"), 0, True) And xNullFunctions.iNull(drNew("RefType"), 0, True) = 0 AndAlso IsDBNull(drNew("Used")) Then
                                    Dim chk As ReconciliationItem = dgRow.Tag
                                    blnFound = True
                                    drFound = drNew

                                    ' The bank item's ID and cleared date are stored on the tag
                                    ' object so they travel with the grid row.
                                    chk.AutoRecItemID = xNullFunctions.iNull(drNew("AutoRecItemID"), 0, True)
                                    chk.AutoRecClearedDate = xNullFunctions.dNull(drNew("ClearedDate"), 0, True)

                                    po.SetItemChecked(0, chk.AutoRecItemID, GLID, 0)
                                    SetDGCellValue_THREADSAFE(dgChecks, dgRow, 0, True)

                                    alist2.Add(dgRow)
                                    ' This leaves only the GLIDS loop. The scan continues with the
                                    ' next grid row.
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                    ' The bank item is marked consumed once the grid scan for it ends. From then
                    ' on, every Used filter and IsDBNull test excludes it.
                    If blnFound AndAlso drFound IsNot Nothing Then
                        drFound("Used") = "X"
                        If drMatch IsNot Nothing Then
                            alist1.Remove(drMatch)
                        End If
                    End If
                Next

                ' drs is re-read so items consumed in check pass 1 drop out. This array also
                ' drives deposit pass 1. Items consumed in check pass 2 are still in it, and the
                ' live IsDBNull test there excludes them.
                drs = mDS.Tables("AutoRecItems").Select("RefID > 0 And Used Is NULL" & _
                    IIf(chkHide.Checked, " And ClearedDate < #" & xNullFunctions.dNull(dtmCurr, 0, True) & "#", ""))

                intCount = 0

                Dim alistRemove As New ArrayList

                ' Check pass 2 matches the still-unticked checks by amount and check number.
                For Each dgRow As DataGridViewRow In alist1
                    intCount += 1

                    ' The denominator is the full grid row count, not the size of alist1.
                    bwAutoRec.ReportProgress(100 * intCount / dgChecks.AllRows.Count, "Matching auto-rec check items, 2nd Try" & ControlChars.NewLine & "(" & intCount & " Of " & dgChecks.AllRows.Count & ")")

                    If xNullFunctions.bNull(dgChecks.GetCellValue(dgRow, 0), 0, True) = False Then

                        Dim blnItemFound As Boolean = False
                        Dim intItemCount As Integer = 0
                        Dim al As ReconciliationItem = dgRow.Tag
                        Dim drFound As DataRow = Nothing

                        ' The Select runs fresh for each row, so items marked Used earlier in this
                        ' pass are already excluded.
                        For Each drView As DataRow In mDS.Tables("AutoRecItems").Select("CheckAmount = " & xNullFunctions.decNull(al.Amount, 1, True, Nothing) & " And Used Is NULL" & _
                            IIf(chkHide.Checked, " AND ClearedDate < #" & xNullFunctions.dNull(dtmCurr, 0, True) & "#", ""))

                            ' Check numbers are compared as strings, and on this first attempt
                            ' only ItemType Check is accepted.
                            If xNullFunctions.sNull(drView("CheckNumber"), 0, True) = al.CheckNumber Then
                                Select Case CType(xNullFunctions.iNull(drView("ItemType"), 0, True), Common_Objects.AutoRecItem.ItemTypes)
                                    Case Common_Objects.AutoRecItem.ItemTypes.Check
                                        blnItemFound = True
                                        ' Every candidate is counted, but the row is only ticked
                                        ' when exactly one is found.
                                        intItemCount += 1
                                        drFound = drView
                                        al.AutoRecItemID = xNullFunctions.iNull(drView("AutoRecItemID"), 0, True)
                                        al.AutoRecClearedDate = xNullFunctions.dNull(drView("ClearedDate"), 0, True)
                                        po.SetItemChecked(0, al.AutoRecItemID, al.GLIDS(0), 0)
                                End Select
                            End If
                        Next

                        ' The fallback pairs a check that has a check number with a bank item
                        ' whose CheckNumber is "0". The item must be a Check or CheckVoid, with a
                        ' cleared date within IsInDateRange tolerance 4 of the posting date.
                        If Not blnItemFound Then

                            For Each drView As DataRow In mDS.Tables("AutoRecItems").Select("CheckAmount = " & xNullFunctions.decNull(al.Amount, 1, True, Nothing) & " And Used Is NULL" & _
                                IIf(chkHide.Checked, " AND ClearedDate < #" & xNullFunctions.dNull(dtmCurr, 0, True) & "#", ""))

                                If (al.CheckNumber <> "" = True And xNullFunctions.sNull(drView("CheckNumber"), 0, True) = "0" = True) AndAlso _
                                    IsInDateRange(al.PostingDate, xNullFunctions.dNull(drView("ClearedDate"), 0, True), 4) Then
                                    Select Case CType(xNullFunctions.iNull(drView("ItemType"), 0, True), Common_Objects.AutoRecItem.ItemTypes)
                                        Case Common_Objects.AutoRecItem.ItemTypes.Check, Common_Objects.AutoRecItem.ItemTypes.CheckVoid
                                            blnItemFound = True
                                            intItemCount += 1
                                            drFound = drView
                                            al.AutoRecItemID = xNullFunctions.iNull(drView("AutoRecItemID"), 0, True)
                                            al.AutoRecClearedDate = xNullFunctions.dNull(drView("ClearedDate"), 0, True)
                                            po.SetItemChecked(0, al.AutoRecItemID, al.GLIDS(0), 0)
                                    End Select
                                End If
                            Next
                        End If

                        ' The grid tick and the Used mark need exactly one candidate. For example,
                        ' two unused bank checks with the same amount and number give a count of
                        ' 2, and the row stays unticked. The tag and popup updates above run for
                        ' each candidate regardless of the count.
                        If blnItemFound And intItemCount = 1 Then
                            SetDGCellValue_THREADSAFE(dgChecks, dgRow, 0, True)
                            alistRemove.Add(dgRow)
                            If drFound IsNot Nothing Then
                                drFound("Used") = "X"
                            End If
                        End If

                    End If

                Next

                ' Removal happens after the loop because modifying an ArrayList while For Each
                ' enumerates it throws.
                For Each drow As DataGridViewRow In alistRemove
                    alist1.Remove(drow)
                Next

                '**********************************************************************************************************************************************
                '************************************************************* D E P O S I T   P O R T I O N **************************************************
                '**********************************************************************************************************************************************

                intCount = 0

                ' Deposit rows get their own working list. Matched rows are removed after each
                ' scan so later passes only see unmatched ones.
                Dim alistDeposits As New ArrayList
                alistRemove = New ArrayList

                For Each rw As DataGridViewRow In dgDeposits.AllRows
                    alistDeposits.Add(rw)
                Next

                ' Deposit pass 1 walks the drs snapshot taken after check pass 1.
                For Each drNew As DataRow In drs
                    Dim blnFound As Boolean = False
                    Dim drFound As DataRow = Nothing
                    intCount += 1
                    bwAutoRec.ReportProgress(100 * intCount / drs.Length, "Matching auto-rec deposit items, 1st Try" & ControlChars.NewLine & "(" & intCount & " Of " & drs.Length & ")")

                    For Each dgRow As DataGridViewRow In alistDeposits
                        If xNullFunctions.bNull(dgDeposits.GetCellValue(dgRow, 0), 0, True) = False Then
                            ' The deposit grid holds two tag types. A ReconciliationItem matches
                            ' by GL ID with RefType 0, and a ReconciliationDepositSlip matches by
                            ' DepositID with RefType 1.
                            If TypeOf dgRow.Tag Is ReconciliationItem Then
                                For Each GLID As Integer In CType(dgRow.Tag, ReconciliationItem).GLIDS
                                    If GLID = xNullFunctions.iNull(drNew("RefID"), 0, True) And xNullFunctions.iNull(drNew("RefType"), 0, True) = 0 AndAlso IsDBNull(drNew("Used")) Then
                                        Dim dc As ReconciliationItem = dgRow.Tag
                                        blnFound = True
                                        drFound = drNew

                                        dc.AutoRecItemID = xNullFunctions.iNull(drNew("AutoRecItemID"), 0, True)
                                        dc.AutoRecClearedDate = xNullFunctions.dNull(drNew("ClearedDate"), 0, True)

                                        po.SetItemChecked(1, dc.AutoRecItemID, GLID, 0)
                                        SetDGCellValue_THREADSAFE(dgDeposits, dgRow, 0, True)

                                        alistRemove.Add(dgRow)
                                        ' This leaves only the GLIDS loop, not the scan over
                                        ' deposit rows.
                                        Exit For
                                    End If
                                Next
                            ElseIf TypeOf dgRow.Tag Is ReconciliationDepositSlip Then
                                If CType(dgRow.Tag, ReconciliationDepositSlip).DepositID = xNullFunctions.iNull(drNew("RefID"), 0, True) And _
                                   xNullFunctions.iNull(drNew("RefType"), 0, True) = 1 AndAlso IsDBNull(drNew("Used")) Then

                                    Dim dc As ReconciliationDepositSlip = dgRow.Tag
                                    blnFound = True
                                    drFound = drNew

                                    dc.AutoRecItemID = xNullFunctions.iNull(drNew("AutoRecItemID"), 0, True)
                                    dc.AutoRecClearedDate = xNullFunctions.dNull(drNew("ClearedDate"), 0, True)

                                    po.SetItemChecked(1, dc.AutoRecItemID, dc.DepositID, 1)
                                    SetDGCellValue_THREADSAFE(dgDeposits, dgRow, 0, True)

                                    alistRemove.Add(dgRow)
                                    ' With no inner loop in this branch, this Exit For ends the
                                    ' scan over deposit rows for the current bank item.
                                    Exit For
                                End If
                            End If
                        End If
                    Next

                    ' alistRemove is not reset for each bank item, so earlier rows are removed
                    ' again. ArrayList.Remove ignores items that are absent.
                    For Each drow As DataGridViewRow In alistRemove
                        alistDeposits.Remove(drow)
                    Next

                    ' From here on, the consumed bank item is excluded by the Used filters and the
                    ' IsDBNull checks.
                    If blnFound AndAlso drFound IsNot Nothing Then
                        drFound("Used") = "X"
                    End If
                Next

                intCount = 0

                alistRemove = New ArrayList

                ' Deposit pass 2 matches unticked deposits by amount and same-day date, first with
                ' the description and then without it.
                For Each dgRow As DataGridViewRow In alistDeposits
                    intCount += 1

                    bwAutoRec.ReportProgress(100 * intCount / dgDeposits.AllRows.Count, "Matching auto-rec deposit items, 2nd Try" & ControlChars.NewLine & "(" & intCount & " Of " & dgDeposits.AllRows.Count & ")")

                    If xNullFunctions.bNull(dgDeposits.GetCellValue(dgRow, 0), 0, True) = False Then

                        If TypeOf dgRow.Tag Is ReconciliationItem Then

                            Dim al As ReconciliationItem = dgRow.Tag
                            Dim blnItemFound As Boolean = False
                            Dim intItemCount As Integer = 0
                            Dim drFound As DataRow = Nothing

                            ' Single quotes are doubled to fit the DataTable expression string
                            ' literal. For example, Owner's Draw becomes 'Owner''s Draw'.
                            For Each drView As DataRow In mDS.Tables("AutoRecItems").Select("CheckAmount = " & xNullFunctions.decNull(al.Amount, 1, True, Nothing) & " And Description = '" & xNullFunctions.sNull(al.Description, 0, True).Replace("'", "''") & "' And Used Is NULL" & _
                                IIf(chkHide.Checked, " AND ClearedDate < #" & xNullFunctions.dNull(dtmCurr, 0, True) & "#", ""))

                                ' The posting date must equal the bank cleared date exactly. Only
                                ' receipt-like types, debit cards and check voids qualify.
                                If al.PostingDate = CDate(xNullFunctions.dNull(drView("ClearedDate"), 0, True)) Then
                                    Select Case CType(xNullFunctions.iNull(drView("ItemType"), 0, True), Common_Objects.AutoRecItem.ItemTypes)
                                        Case Common_Objects.AutoRecItem.ItemTypes.Receipt, Common_Objects.AutoRecItem.ItemTypes.ReceiptCorrection, Common_Objects.AutoRecItem.ItemTypes.DebitCard, Common_Objects.AutoRecItem.ItemTypes.CheckVoid
                                            blnItemFound = True
                                            intItemCount += 1
                                            drFound = drView
                                            al.AutoRecItemID = xNullFunctions.iNull(drView("AutoRecItemID"), 0, True)
                                            al.AutoRecClearedDate = xNullFunctions.dNull(drView("ClearedDate"), 0, True)
                                            po.SetItemChecked(1, al.AutoRecItemID, al.GLIDS(0), 0)
                                            ' The first hit ends the loop, so intItemCount never
                                            ' exceeds 1 here, and the exactly-one test below
                                            ' reduces to whether anything was found.
                                            Exit For
                                    End Select
                                End If
                            Next

                            ' The fallback drops the description requirement and keeps amount,
                            ' exact date and item type.
                            If Not blnItemFound Then

                                For Each drView As DataRow In mDS.Tables("AutoRecItems").Select("CheckAmount = " & xNullFunctions.decNull(al.Amount, 1, True, Nothing) & " And Used Is NULL" & _
                                    IIf(chkHide.Checked, " AND ClearedDate < #" & xNullFunctions.dNull(dtmCurr, 0, True) & "#", ""))

                                    If al.PostingDate = CDate(xNullFunctions.dNull(drView("ClearedDate"), 0, True)) Then
                                        Select Case CType(xNullFunctions.iNull(drView("ItemType"), 0, True), Common_Objects.AutoRecItem.ItemTypes)
                                            Case Common_Objects.AutoRecItem.ItemTypes.Receipt, Common_Objects.AutoRecItem.ItemTypes.ReceiptCorrection, Common_Objects.AutoRecItem.ItemTypes.DebitCard, Common_Objects.AutoRecItem.ItemTypes.CheckVoid
                                                blnItemFound = True
                                                intItemCount += 1
                                                drFound = drView
                                                al.AutoRecItemID = xNullFunctions.iNull(drView("AutoRecItemID"), 0, True)
                                                al.AutoRecClearedDate = xNullFunctions.dNull(drView("ClearedDate"), 0, True)
                                                po.SetItemChecked(1, al.AutoRecItemID, al.GLIDS(0), 0)
                                                Exit For
                                        End Select
                                    End If
                                Next
                            End If

                            If blnItemFound And intItemCount = 1 Then
                                SetDGCellValue_THREADSAFE(dgDeposits, dgRow, 0, True)
                                alistRemove.Add(dgRow)
                                If drFound IsNot Nothing Then
                                    drFound("Used") = "X"
                                End If
                            End If

                        ElseIf TypeOf dgRow.Tag Is ReconciliationDepositSlip Then

                            ' Deposit slips match on CalculatedAmount and PostingDateDate, with no
                            ' description attempt.
                            Dim al As ReconciliationDepositSlip = dgRow.Tag
                            Dim blnItemFound As Boolean = False
                            Dim intItemCount As Integer = 0
                            Dim drFound As DataRow = Nothing

                            For Each drView As DataRow In mDS.Tables("AutoRecItems").Select("CheckAmount = " & xNullFunctions.decNull(al.CalculatedAmount, 1, True, Nothing) & " And Used Is NULL" & _
                                IIf(chkHide.Checked, " AND ClearedDate < #" & xNullFunctions.dNull(dtmCurr, 0, True) & "#", ""))

                                If xNullFunctions.dNull(al.PostingDateDate, 0, True) = CDate(xNullFunctions.dNull(drView("ClearedDate"), 0, True)) Then
                                    Select Case CType(xNullFunctions.iNull(drView("ItemType"), 0, True), Common_Objects.AutoRecItem.ItemTypes)
                                        Case Common_Objects.AutoRecItem.ItemTypes.Receipt, Common_Objects.AutoRecItem.ItemTypes.ReceiptCorrection, Common_Objects.AutoRecItem.ItemTypes.DebitCard, Common_Objects.AutoRecItem.ItemTypes.CheckVoid
                                            blnItemFound = True
                                            intItemCount += 1
                                            drFound = drView
                                            al.AutoRecItemID = xNullFunctions.iNull(drView("AutoRecItemID"), 0, True)
                                            al.AutoRecClearedDate = xNullFunctions.dNull(drView("ClearedDate"), 0, True)
                                            po.SetItemChecked(1, al.AutoRecItemID, al.DepositID, 1)
                                            Exit For
                                    End Select
                                End If
                            Next

                            ' A slip is ticked and its bank item consumed only after a single
                            ' same-day hit.
                            If blnItemFound And intItemCount = 1 Then
                                SetDGCellValue_THREADSAFE(dgDeposits, dgRow, 0, True)
                                alistRemove.Add(dgRow)
                                If drFound IsNot Nothing Then
                                    drFound("Used") = "X"
                                End If
                            End If

                        End If

                    End If

                Next

                ' Rows matched in pass 2 are removed, so pass 3 only looks at deposits still
                ' unmatched.
                For Each drow As DataGridViewRow In alistRemove
                    alistDeposits.Remove(drow)
                Next

                ' The counter restarts for pass 3's progress report.
                intCount = 0

                'Pass 3 -- Associate desposits to Auto Recs based on a 1 Deposit to 1 rec match of Dollar Amount/ClearedDate (+-7 days) -- but only if 1 deposit was there and 1 rec, and no Dep# key match

                For Each dgRow As DataGridViewRow In alistDeposits
                    intCount += 1

                    bwAutoRec.ReportProgress(100 * intCount / dgDeposits.AllRows.Count, "Matching auto-rec deposit items, 3rd Try" & ControlChars.NewLine & "(" & intCount & " Of " & dgDeposits.AllRows.Count & ")")

                    If xNullFunctions.bNull(dgDeposits.GetCellValue(dgRow, 0), 0, True) = False Then

                        If TypeOf dgRow.Tag Is ReconciliationItem Then

                            Dim al As ReconciliationItem = dgRow.Tag
                            Dim blnItemFound As Boolean = False
                            Dim intItemCount As Integer = 0
                            Dim drFound As DataRow = Nothing

                            For Each drView As DataRow In mDS.Tables("AutoRecItems").Select("CheckAmount = " & xNullFunctions.decNull(al.Amount, 1, True, Nothing) & " And Used Is NULL" & _
                                IIf(chkHide.Checked, " AND ClearedDate < #" & xNullFunctions.dNull(dtmCurr, 0, True) & "#", ""))

                                ' Pass 3 widens the date test to IsInDateRange with tolerance 7
                                ' against the bank cleared date. The first qualifying item is
                                ' taken.
                                If IsInDateRange(al.PostingDate, xNullFunctions.dNull(drView("ClearedDate"), 0, True), 7) Then
                                    Select Case CType(xNullFunctions.iNull(drView("ItemType"), 0, True), Common_Objects.AutoRecItem.ItemTypes)
                                        Case Common_Objects.AutoRecItem.ItemTypes.Receipt, Common_Objects.AutoRecItem.ItemTypes.ReceiptCorrection, Common_Objects.AutoRecItem.ItemTypes.DebitCard, Common_Objects.AutoRecItem.ItemTypes.CheckVoid
                                            blnItemFound = True
                                            intItemCount += 1
                                            drFound = drView
                                            al.AutoRecItemID = xNullFunctions.iNull(drView("AutoRecItemID"), 0, True)
                                            al.AutoRecClearedDate = xNullFunctions.dNull(drView("ClearedDate"), 0, True)
                                            po.SetItemChecked(1, al.AutoRecItemID, al.GLIDS(0), 0)
                                            Exit For
                                    End Select
                                End If
                            Next

                            If Not blnItemFound Then

                                For Each drView As DataRow In mDS.Tables("AutoRecItems").Select("CheckAmount = " & xNullFunctions.decNull(al.Amount, 1, True, Nothing) & " And Used Is NULL" & _
                                    IIf(chkHide.Checked, " AND ClearedDate < #" & xNullFunctions.dNull(dtmCurr, 0, True) & "#", ""))

                                    If IsInDateRange(al.PostingDate, xNullFunctions.dNull(drView("ClearedDate"), 0, True), 7) Then
                                        Select Case CType(xNullFunctions.iNull(drView("ItemType"), 0, True), Common_Objects.AutoRecItem.ItemTypes)
                                            Case Common_Objects.AutoRecItem.ItemTypes.Receipt, Common_Objects.AutoRecItem.ItemTypes.ReceiptCorrection, Common_Objects.AutoRecItem.ItemTypes.DebitCard, Common_Objects.AutoRecItem.ItemTypes.CheckVoid
                                                blnItemFound = True
                                                intItemCount += 1
                                                drFound = drView
                                                al.AutoRecItemID = xNullFunctions.iNull(drView("AutoRecItemID"), 0, True)
                                                al.AutoRecClearedDate = xNullFunctions.dNull(drView("ClearedDate"), 0, True)
                                                po.SetItemChecked(1, al.AutoRecItemID, al.GLIDS(0), 0)
                                                Exit For
                                        End Select
                                    End If
                                Next
                            End If

                            ' The exactly-one rule holds again, and because of the Exit For above
                            ' it amounts to whether any item qualified.
                            If blnItemFound And intItemCount = 1 Then
                                SetDGCellValue_THREADSAFE(dgDeposits, dgRow, 0, True)
                                If drFound IsNot Nothing Then
                                    drFound("Used") = "X"
                                End If
                            End If

                        ElseIf TypeOf dgRow.Tag Is ReconciliationDepositSlip Then

                            Dim al As ReconciliationDepositSlip = dgRow.Tag
                            Dim blnItemFound As Boolean = False
                            Dim intItemCount As Integer = 0
                            Dim drFound As DataRow = Nothing

                            For Each drView As DataRow In mDS.Tables("AutoRecItems").Select("CheckAmount = " & xNullFunctions.decNull(al.CalculatedAmount, 1, True, Nothing) & " And Used Is NULL" & _
                                IIf(chkHide.Checked, " AND ClearedDate < #" & xNullFunctions.dNull(dtmCurr, 0, True) & "#", ""))

                                ' Slips use the same 7-day tolerance on PostingDateDate against
                                ' the bank cleared date.
                                If IsInDateRange(al.PostingDateDate, xNullFunctions.dNull(drView("ClearedDate"), 0, True), 7) Then
                                    Select Case CType(xNullFunctions.iNull(drView("ItemType"), 0, True), Common_Objects.AutoRecItem.ItemTypes)
                                        Case Common_Objects.AutoRecItem.ItemTypes.Receipt, Common_Objects.AutoRecItem.ItemTypes.ReceiptCorrection, Common_Objects.AutoRecItem.ItemTypes.DebitCard, Common_Objects.AutoRecItem.ItemTypes.CheckVoid
                                            blnItemFound = True
                                            intItemCount += 1
                                            drFound = drView
                                            al.AutoRecItemID = xNullFunctions.iNull(drView("AutoRecItemID"), 0, True)
                                            al.AutoRecClearedDate = xNullFunctions.dNull(drView("ClearedDate"), 0, True)
                                            po.SetItemChecked(1, al.AutoRecItemID, al.DepositID, 1)
                                            Exit For
                                    End Select
                                End If
                            Next

                            If blnItemFound And intItemCount = 1 Then
                                SetDGCellValue_THREADSAFE(dgDeposits, dgRow, 0, True)
                                If drFound IsNot Nothing Then
                                    drFound("Used") = "X"
                                End If
                            End If

                        End If

                    End If

                Next

            Catch ex As Exception
                ' Any matching error ends the run here with an information box. Ticks already made
                ' stay in place.
                MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End Try
        Catch exFault As Exception
            ' Only exceptions raised outside the inner handler, such as from its MsgBox, reach
            ' this point. They are logged as faults and rethrown.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exFault)
            Throw
        Finally
            ' This runs on every exit path, so each call logs its elapsed time under the same
            ' category used by Enter.
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swTimer.ElapsedMilliseconds, "GL.Reconciliation")
        End Try
    End Sub

End Class
