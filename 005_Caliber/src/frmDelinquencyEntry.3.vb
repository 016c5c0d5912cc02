' Handles the grid events of the delinquency entry form. Edits in one row's cells fill the other
' cells of that row from the current client's ClientSpecificRowSettings (ccs). A combo item's
' position is used as the index into that client's parallel account, owner and address lists, so
' those lists must keep the combo's order. SetTransactions stores the account's AR transaction
' rows in the row's DelDataRowTag, and a click in the Transactions column later passes them to
' frmSelectCharges. Form fields such as mCurClientID, mLastProcess, mLastStage, mLastTAcct and
' mLastDelDate carry values from one edit to the next. Every method wraps its body in
' MethodTimeLogger calls that record entry, elapsed time and faults.
Imports System.Reflection
Imports System.Windows.Forms.DataGridView
Imports Caliber.Common_Objects
Imports Caliber.Constants
Imports Caliber.Services
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports AlmeVo

Partial Public Class FrmDelinquencyEntry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Switches dgMain between single-line cell borders and no borders to match the checkbox. The
    ''' Enter and Log calls around the body appear in every method here: Enter records the call with
    ''' its arguments, and Log in the Finally records the elapsed milliseconds even when the body
    ''' throws.
    ''' </summary>
    Private Sub chkShowGridlines_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowGridlines.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()

        Try

            If chkShowGridlines.Checked Then
                dgMain.CellBorderStyle = DataGridViewCellBorderStyle.Single
            Else
                dgMain.CellBorderStyle = DataGridViewCellBorderStyle.None
            End If

        Catch ex As Exception
            ' The fault is logged and then rethrown with Throw alone, which keeps the original
            ' stack trace for the caller.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Sub dgMain_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellContentClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()
        Try
            ' A RowIndex of -1 means the header row, so only clicks on data rows in the
            ' Transactions column are handled.
            If e.RowIndex > -1 Then
                If e.ColumnIndex = colTransactions.Index Then
                    ' A row gets a tag only after SetTransactions or other code has put one on it,
                    ' so clicking an untouched row does nothing.
                    If dgMain.Rows(e.RowIndex).Tag IsNot Nothing Then
                        Dim rt As DelDataRowTag = dgMain.Rows(e.RowIndex).Tag
                        ' The dialog starts from the row's current transaction list. On OK the
                        ' tag's list is replaced with the selection; on cancel the earlier list
                        ' stays.
                        Dim frmCharges As New frmSelectCharges(rt.ARTransactions)
                        If frmCharges.ShowDialog = Windows.Forms.DialogResult.OK Then
                            ''get the selected items into the tag....
                            rt.ARTransactions = frmCharges.SelectedCharges
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try

    End Sub

    ''' <summary>
    ''' Runs when any cell of dgMain leaves edit mode and, depending on the column, fills dependent
    ''' cells of the same row. The whole cascade is skipped while bBillingRecordLoading is True.
    ''' </summary>
    Private Sub dgMain_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellEndEdit
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", New Object() {sender, e}, False)
        Dim watch = Stopwatch.StartNew()


        Try
            If bBillingRecordLoading = False Then
                ' Any exception in the cascade below is caught here, logged and shown to the user,
                ' and the row keeps whatever cells were already set.
                Try
                    ' The cells are cast to DataGridViewComboBoxCell so their Items lists can be
                    ' scanned by position. cbStage is the row's stage cell itself, so setting its
                    ' Value changes the grid.
                    Dim cbClientName As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colClientName.Index)
                    Dim cbClientID As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colClientCode.Index)
                    Dim cbAcct As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colAccount.Index)
                    Dim cbOwners As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colOwner.Index)
                    Dim cbAddress As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colAddress.Index)
                    Dim cbProcess As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colDelProcess.Index)
                    Dim cbStage As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colStage.Index)
                    ' Stays -1 when no client item matches, and is passed to LoadClientBasedCombos
                    ' unchanged.
                    Dim iClientIndex As Integer = -1

                    Dim ccs As ClientSpecificRowSettings = Nothing

                    ' ccs is found from mCurClientID as it stood before this edit and stays
                    ' Nothing when no settings entry has that client ID.
                    For Each c As ClientSpecificRowSettings In mARClientSettings
                        If c.ClientID = mCurClientID Then
                            ccs = c
                            Exit For
                        End If
                    Next

                    Select Case e.ColumnIndex
                        Case colClientName.Index
                            For i As Integer = 0 To cbClientName.Items.Count() - 1

                                ' The first combo item whose text equals the cell value is taken,
                                ' and arClients is read at that same index. The name combo must
                                ' therefore list clients in arClients order.
                                If cbClientName.Items(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                    mCurClientID = DirectCast(arClients(i), Common_Objects.Client).ClientID
                                    dgMain.Rows(e.RowIndex).Cells(colClientCode.Index).Value = DirectCast(arClients(i), Common_Objects.Client).Code
                                    iClientIndex = i
                                    Exit For
                                End If

                            Next
                            'load the client based combos...

                            LoadClientBasedCombos(e.RowIndex, iClientIndex)

                        ' Mirrors the client-name case: a matching code sets mCurClientID and
                        ' writes the client's name into the name cell.
                        Case colClientCode.Index
                            For i As Integer = 0 To cbClientID.Items.Count() - 1

                                If cbClientID.Items(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                    mCurClientID = DirectCast(arClients(i), Common_Objects.Client).ClientID
                                    dgMain.Rows(e.RowIndex).Cells(colClientName.Index).Value = DirectCast(arClients(i), Common_Objects.Client).Name
                                    iClientIndex = i
                                    Exit For
                                End If

                            Next
                            'load the client based combos...

                            LoadClientBasedCombos(e.RowIndex, iClientIndex)

                        ' The matched account's position i is also used to read ccs.OBJOwners and
                        ' ccs.OBJAddresses. The owner and address cells are overwritten, and the
                        ' transactions are reloaded for that account.
                        Case colAccount.Index
                            For i As Integer = 0 To cbAcct.Items.Count - 1
                                If cbAcct.Items(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                    ''borderline case... set other cells in the row...
                                    dgMain.Rows(e.RowIndex).Cells(colOwner.Index).Value = ccs.OBJOwners(i).ToString
                                    dgMain.Rows(e.RowIndex).Cells(colAddress.Index).Value = ccs.OBJAddresses(i).ToString
                                    SetTransactions(e.RowIndex, ccs, i)
                                    Exit For
                                End If
                            Next

                        Case colOwner.Index
                            ' Owner names can repeat across accounts, so every exact match is
                            ' collected. For example, if the items at indexes 2 and 5 both equal
                            ' the typed name, arMatches holds {2, 5} and the selection dialog
                            ' opens. If only index 2 matches, the row is filled directly. A blank
                            ' value skips the search, leaves iMatches at 0 and changes nothing.
                            Dim iMatches As Integer = 0
                            Dim iMatchIndex As Integer = 0

                            Dim arMatches As New ArrayList

                            If xNullFunctions.sNull(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, 0, True) <> "" Then
                                ''try to find an exact match here...
                                For i As Integer = 0 To cbOwners.Items.Count() - 1

                                    If cbOwners.Items(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                        iMatchIndex = i
                                        arMatches.Add(i)
                                        iMatches = iMatches + 1
                                    End If
                                Next

                            End If


                            If iMatches = 1 Then
                                'the row changed...or the client...

                                dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value = DirectCast(ccs.OBJAccounts(iMatchIndex), Common_Objects.UnitAccount).AccountNumber
                                dgMain.Rows(e.RowIndex).Cells(colAddress.Index).Value = ccs.OBJAddresses(iMatchIndex).ToString
                                SetTransactions(e.RowIndex, ccs, iMatchIndex)

                            ElseIf iMatches > 1 Then

                                Dim arOptions As New ArrayList
                                For Each matchIndex As Integer In arMatches
                                    ' Each option carries its list index, its address and its
                                    ' account number so the user can tell owners with the same
                                    ' name apart. The dialog's SelectedItem is then used as the
                                    ' index into the ccs lists.
                                    Dim ows As New OwnerSelection(matchIndex, 0, ccs.OBJAddresses(matchIndex), DirectCast(ccs.OBJAccounts(matchIndex), Common_Objects.UnitAccount).AccountNumber)
                                    arOptions.Add(ows)
                                Next

                                Dim frmSelect As New frmOwnerSelect(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, arOptions)

                                ' If the dialog is cancelled, the row's account, address and
                                ' transactions stay as they were.
                                If frmSelect.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    iMatchIndex = frmSelect.SelectedItem
                                    dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value = DirectCast(ccs.OBJAccounts(iMatchIndex), Common_Objects.UnitAccount).AccountNumber
                                    dgMain.Rows(e.RowIndex).Cells(colAddress.Index).Value = ccs.OBJAddresses(iMatchIndex).ToString
                                    SetTransactions(e.RowIndex, ccs, iMatchIndex)



                                End If
                            End If

                        ' One address can belong to several accounts. The first loop takes the
                        ' first matching account flagged IsCurrent. For example, with the address
                        ' at index 1 (not current) and index 4 (current), index 4 is used.
                        Case colAddress.Index

                            Dim bSetToCurrentOwner As Boolean = False

                            For i As Integer = 0 To cbAddress.Items.Count - 1
                                If cbAddress.Items(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value And DirectCast(ccs.OBJAccounts(i), Common_Objects.UnitAccount).IsCurrent Then
                                    ''borderline case... set other cells in the row...
                                    dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value = DirectCast(ccs.OBJAccounts(i), Common_Objects.UnitAccount).AccountNumber
                                    dgMain.Rows(e.RowIndex).Cells(colOwner.Index).Value = ccs.OBJOwners(i).ToString
                                    bSetToCurrentOwner = True
                                    SetTransactions(e.RowIndex, ccs, i)
                                    Exit For
                                End If
                            Next

                            If Not bSetToCurrentOwner Then


                                ' Reached only when no current account has this address. The first
                                ' matching account of any status is used, which is index 1 in the
                                ' example above.
                                For i As Integer = 0 To cbAddress.Items.Count - 1
                                    If cbAddress.Items(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                        ''borderline case... set other cells in the row...

                                        dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value = DirectCast(ccs.OBJAccounts(i), Common_Objects.UnitAccount).AccountNumber
                                        dgMain.Rows(e.RowIndex).Cells(colOwner.Index).Value = ccs.OBJOwners(i).ToString
                                        SetTransactions(e.RowIndex, ccs, i)
                                        bSetToCurrentOwner = True
                                        Exit For
                                    End If
                                Next
                            End If


                        ' The chosen process name is remembered for later rows. The loop does not
                        ' exit early, so the last process with that name supplies iProcessID,
                        ' which stays 0 if none matches.
                        Case colDelProcess.Index

                            Dim sProcess As String
                            sProcess = dgMain.Rows(e.RowIndex).Cells(colDelProcess.Index).Value

                            mLastProcess = sProcess
                            Dim iProcessID As Integer = 0
                            For i As Integer = 0 To ccs.DelinquencyProcesses.Count - 1
                                If ccs.DelinquencyProcesses(i).ToString = sProcess Then
                                    iProcessID = DirectCast(ccs.DelinquencyProcesses(i), Common_Objects.ListItem).Value
                                End If
                            Next

                            ''reload stage names for this ccs
                            Dim bStageSet As Boolean = False

                            ' The stage combo is rebuilt from the "DS" rows of the chosen process,
                            ' in the table's row order.
                            cbStage.Items.Clear()
                            ' ccs.DelinquencyStages is held per client, not per row. After this it
                            ' holds only the chosen process's stages, in the same order as
                            ' cbStage.Items, because the manual flag check below reads it by the combo index.
                            ccs.DelinquencyStages.Clear()

                            For Each row As DataRow In mDSDel.Tables("DS").Select("ProcessID = " & xNullFunctions.iNull(iProcessID, 1, True))
                                Dim li As New Common_Objects.ListItem(xNullFunctions.sNull(row("StageName"), 0, True), xNullFunctions.iNull(row("StageID"), 0, True))
                                ccs.DelinquencyStages.Add(li)
                                cbStage.Items.Add(li.Text)

                                ' Preselects the stage named by mLastStage, so consecutive rows
                                ' keep the same stage. When mLastStage is empty, the first stage
                                ' becomes it. For example, with stages A, B and C, mLastStage "B"
                                ' selects B, and "" selects A.
                                If bStageSet = False Then
                                    If mLastStage = "" Then mLastStage = li.Text
                                    If mLastStage = li.Text Then
                                        cbStage.Value = li.Text
                                        bStageSet = True
                                    End If


                                End If


                            Next

                            ''check to see if one of them is set...
                            If bStageSet = False Then
                                ' When mLastStage names no stage of this process, the first stage
                                ' is used and remembered. When the process has no stages, the
                                ' stage cell keeps its old value.
                                If cbStage.Items.Count > 0 Then
                                    dgMain.Rows(e.RowIndex).Cells(colStage.Index).Value = cbStage.Items(0).ToString
                                    mLastStage = dgMain.Rows(e.RowIndex).Cells(colStage.Index).Value
                                End If

                            End If

                            ''check the manual stage flag...

                            For i As Integer = 0 To cbStage.Items.Count - 1
                                ' Finds the selected stage's position, reads that position's
                                ' ListItem to get the StageID, and writes the stage's manual flag
                                ' into the Manual column.
                                If cbStage.Items(i).ToString = dgMain.Rows(e.RowIndex).Cells(colStage.Index).Value Then
                                    ''borderline case... set other cells in the row...

                                    Dim li As Common_Objects.ListItem = ccs.DelinquencyStages.Item(i)

                                    dgMain.Rows(e.RowIndex).Cells(colManual.Index).Value = getManualStageStatus(li.Value, mCurClientID)
                                    Exit For
                                End If
                            Next


                        ' Records the stage for later rows and finds the process ID from the row's
                        ' process text. The last match wins, and the ID is 0 when nothing matches.
                        ' The StageID is then looked up in "DS" rather than in
                        ' ccs.DelinquencyStages, because that list holds the stages of whichever
                        ' process was last edited for this client.
                        Case colStage.Index

                            mLastStage = dgMain.Rows(e.RowIndex).Cells(colStage.Index).Value

                            Dim iRowProcessID As Integer = 0
                            For i As Integer = 0 To ccs.DelinquencyProcesses.Count - 1
                                If ccs.DelinquencyProcesses(i).ToString = dgMain.Rows(e.RowIndex).Cells(colDelProcess.Index).Value Then
                                    iRowProcessID = DirectCast(ccs.DelinquencyProcesses(i), Common_Objects.ListItem).Value
                                End If
                            Next

                            ''check the manual stage flag...
                            For Each row As DataRow In mDSDel.Tables("DS").Select("ProcessID = " & xNullFunctions.iNull(iRowProcessID, 1, True))
                                If xNullFunctions.sNull(row("StageName"), 0, True) = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                    dgMain.Rows(e.RowIndex).Cells(colManual.Index).Value = getManualStageStatus(xNullFunctions.iNull(row("StageID"), 0, True), mCurClientID)
                                    Exit For
                                End If
                            Next
                        Case colTransAccount.Index

                            ' mLastTAcct is shared by the whole form and remembers the last value
                            ' entered on any row; transactions are reselected on every edit.
                                mLastTAcct = dgMain.Rows(e.RowIndex).Cells(colTransAccount.Index).Value

                                ' Transactions are reloaded for the account already in the row's
                                ' account cell, now filtered by the new transaction account in
                                ' SetTransactions. If the account cell matches no item, nothing is
                                ' reloaded.
                                For i As Integer = 0 To cbAcct.Items.Count - 1
                                    If cbAcct.Items(i).ToString = dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value Then
                                        ''borderline case... set other cells in the row...

                                        SetTransactions(e.RowIndex, ccs, i)
                                        Exit For
                                    End If
                                Next


                        Case colDelinquencyDate.Index
                            ''check and format the date
                            ''May be a numeric entry that we'll handle....
                            Dim sDelDate As String = dgMain.Rows(e.RowIndex).Cells(colDelinquencyDate.Index).Value
                            ' Digits-only entries of 6 or 8 characters get slashes inserted. For
                            ' example, "031524" becomes "03/15/2024", and "03152024" becomes
                            ' "03/15/2024". Any other text is passed to IsDate unchanged.
                            If Not sDelDate.Contains("/") And IsNumeric(sDelDate) And (sDelDate.Length = 6 Or sDelDate.Length = 8) Then
                                'This is a numeric entry with a length of what should be only 6 or 8
                                If sDelDate.Length = 6 Then
                                    sDelDate = sDelDate.Substring(0, 2) & "/" & sDelDate.Substring(2, 2) & "/20" & sDelDate.Substring(4)
                                Else
                                    sDelDate = sDelDate.Substring(0, 2) & "/" & sDelDate.Substring(2, 2) & "/" & sDelDate.Substring(4)
                                End If
                            End If
                            ' IsDate and CDate parse by the current culture. A valid date is
                            ' written back as entered, and its short-date form is kept in
                            ' mLastDelDate for later rows.
                            If IsDate(sDelDate) Then
                                dgMain.Rows(e.RowIndex).Cells(colDelinquencyDate.Index).Value = sDelDate
                                mLastDelDate = CDate(sDelDate).ToShortDateString
                            Else
                                ' An invalid entry clears the cell and warns the user, while
                                ' mLastDelDate keeps its previous value.
                                dgMain.Rows(e.RowIndex).Cells(colDelinquencyDate.Index).Value = ""
                                MsgBox("The date entered is not a valid date. Please return to the date field and try again.", MsgBoxStyle.Exclamation, "Invalid Date")

                            End If


                    End Select


                Catch ex As Exception
                    ' This inner handler shows the message and does not rethrow, so the outer
                    ' Catch and its Throw are not reached for errors in the cascade.
                    LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End Try

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try

    End Sub

    ''' <summary>
    ''' This function will check the manual stage flag.
    ''' </summary>
    Private Function getManualStageStatus(ByVal iStageID As Integer, ByVal iClientID As Integer) As Boolean
        ' Returns the ManualStage flag of the first "DO" row matching both the stage and the
        ' client, so a client's own row takes precedence. Without one, it uses the first "DS" row
        ' for the stage, and without either it returns False. Any exception during the lookup also
        ' returns False, without logging a fault.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", New Object() {iStageID, iClientID}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            Try
                Dim drDel() As DataRow = mDSDel.Tables("DO").Select("StageID = " & xNullFunctions.iNull(iStageID, 1, True) & " AND ClientID = " & xNullFunctions.iNull(iClientID, 1, True))
                For Each drs As DataRow In drDel
                    Return xNullFunctions.bNull(drs("ManualStage"), 0, True)
                Next
                Dim drDS As DataRow() = mDSDel.Tables("DS").Select("StageID = " & xNullFunctions.iNull(iStageID, 1, True))
                For Each dr As DataRow In drDS
                    Return xNullFunctions.bNull(dr("ManualStage"), 0, True)
                Next
            Catch ex As Exception
                Return False

            End Try
            Return False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Function

    ''' <summary>
    ''' Finds the TAcctID whose name equals the row's transaction-account cell; the last match wins,
    ''' and the ID is 0 when there is none. It then collects the matching "ART" rows of the client's
    ''' transaction data set into the row's tag.
    ''' </summary>
    Private Sub SetTransactions(rowIndex As Integer, ccs As ClientSpecificRowSettings, itemIndex As Integer)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Delinquency.Enter Account Delinquencies", New Object() {rowIndex, ccs, itemIndex}, False)
        Dim watch = Stopwatch.StartNew()

        Try
            ''first locate the TACCTID
            Dim iTAcctID As Integer = 0
            For Each ta As TransactionAccount In ccs.TransAccounts
                If ta.TAcctName = dgMain.Rows(rowIndex).Cells(colTransAccount.Index).Value Then
                    iTAcctID = ta.TAcctID
                End If
            Next

            Dim alTransactions As New ArrayList
            Dim rt As DelDataRowTag = Nothing
            ' Reuses the row's existing tag. Otherwise it creates one stamped with the client ID
            ' and attaches it to the row, so later clicks in the Transactions column find it.
            If dgMain.Rows(rowIndex).Tag IsNot Nothing Then
                rt = dgMain.Rows(rowIndex).Tag
            Else
                rt = New DelDataRowTag
                rt.ClientID = ccs.ClientID
                dgMain.Rows(rowIndex).Tag = rt
            End If

            ' The filter always restricts rows to the unit account at itemIndex, and adds a
            ' TAcctID condition only when one was found. For example, account ID 17 with TAcctID 3
            ' gives "UnitAccountID = 17 AND TAcctID = 3", while no transaction account gives
            ' "UnitAccountID = 17" and returns all of that account's rows.
            For Each drtran As DataRow In ccs.ARTransactionsDataSet.Tables("ART").Select("UnitAccountID = " & _
                                                                                         xNullFunctions.iNull(DirectCast(ccs.OBJAccounts.Item(itemIndex), UnitAccount).ID, 1, True) & _
                                                                                         IIf(iTAcctID > 0, " AND TAcctID = " & xNullFunctions.iNull(iTAcctID, 1, True), ""))
                alTransactions.Add(drtran)
            Next
            ' Assigned after the loop, so when no ART rows match the tag holds an empty list.
            rt.ARTransactions = alTransactions
        Catch ex As Exception
            ' Errors here are logged and rethrown to the calling CellEndEdit handler, whose inner
            ' Catch shows them to the user.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, watch.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub


End Class
