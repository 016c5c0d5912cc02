' Saves a memorized journal entry and its schedule, gives the combo box a type-ahead search, and
' handles closing the form. SaveRecurringEntry works in a fixed order. It saves the setting row
' first, then saves one entry per grid data row. It then marks as deleted any stored entries the
' grid no longer holds, and finally rebuilds the pending posting dates. The key handlers keep a
' typed-search buffer in theString across keystrokes, and Leave empties it. Every method wraps its
' body in the same timing logger: Enter, Fault then rethrow, and Log in Finally.
Imports System.Reflection

Partial Public Class frmJournalEntryDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Declarations "

#End Region

    ''' <summary>
    ''' Every later query keys on recSettings.ID, so the setting must be saved before its entries
    ''' and pending actions. A failed setting save exits before anything else is written.
    ''' </summary>
    Private Sub SaveRecurringEntry()
        ' The reflected method and the stopwatch feed the Finally block, so elapsed time is logged
        ' on success and on failure alike.
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "GL.Make Journal Entries", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim qry As String
            qry = ""

            Dim ErrMsg As String
            ErrMsg = ""

            Dim tDate As Date
            tDate = xNullFunctions.dNull(Nothing)

            Dim sDesc As String
            sDesc = ""

            ' Unless this is an editable recurring entry that already has a name, the default
            ' description is the first grid row with a non-empty Description. Otherwise the
            ' existing DisplayName is kept.
            If Not (bFromRecurring And bIsReadOnly = False And recSettings.DisplayName <> "") Then
                For i As Integer = 0 To gvMain.RowCount - 1
                    'require a description

                    If gvMain.GetRow(i) Is Nothing = False Then
                        If xNullFunctions.sNull(gvMain.GetRow(i)("Description")) <> "" Then
                            sDesc = CStr(gvMain.GetRow(i)("Description"))
                            Exit For
                        End If

                    End If
                Next
            Else
                sDesc = recSettings.DisplayName
            End If

            ' And binds tighter than Or, so this reads as (recurring, editable and the button
            ' caption is exactly " Post", leading space included) Or bPostedRecurringJournalEntry.
            If bFromRecurring And bIsReadOnly = False And btnSave.Text = " Post" Or bPostedRecurringJournalEntry = True Then
                tDate = Date.Today
            End If

            With recSettings
                If bFromRecurring And bAllowPostRecurringJE = False Then
                    ' The default offered is sDesc. InputBox returns an empty string if the user
                    ' cancels, so DisplayName can end up empty.
                    .DisplayName = InputBox("Please enter a description for this memorized journal entry.", "Memorized Journal Entry Description", sDesc)
                End If

                ' Only a setting not yet stored (ID of zero or less) gets LastUsed from tDate. An
                ' existing setting keeps its stored value.
                If .ID <= 0 Then
                    .LastUsed = tDate
                End If

                ' Arguments are concatenated in position order, so this list must stay in step
                ' with the procedure's parameter order.
                qry = "EXEC SaveRecurringGLSetting " _
                    & xNullFunctions.iNull(.ID, 1) & ", " _
                    & xNullFunctions.iNull(curClientID, 1) & ", " _
                    & xNullFunctions.sNull(.DisplayName, 1) & ", " _
                    & xNullFunctions.dNull(.StartDate, 1) & ", " _
                    & xNullFunctions.dNull(.EndDate, 1) & ", " _
                    & xNullFunctions.iNull(.Frequency, 1) & ", " _
                    & xNullFunctions.iNull(.PostingDay, 1) & ", " _
                    & xNullFunctions.iNull(.RecGLCategoryID, 1) & ", " _
                    & xNullFunctions.iNull(.EndType, 1) & ", " _
                    & xNullFunctions.dNull(.LastUsed, 1) & ", " _
                    & xNullFunctions.iNull(gUsr.RefID, 1)
                ' recSettings.ID is passed in here, and everything after this point reads
                ' recSettings.ID. On failure the error is shown and nothing else is saved.
                If Not Globals.DT.SelectScalarInteger(qry, .ID, ErrMsg) Then
                    MsgBox(ErrMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            End With

            '------------------------------
            'get the GLE's for this setting:
            'save to a dataset, keep track of which are used, delete the rest afterwards
            '------------------------------
            Dim ds As New DataSet

            ' Loads every stored entry for this setting, so any entry not matched by a returned ID
            ' can be marked deleted further down.
            qry = "SELECT * FROM RecurringGLEntries WHERE SettingID = " & xNullFunctions.iNull(recSettings.ID, 1)

            ds = New DataSet
            Call Globals.DT.SelectFill(qry, "GLE", ds, ErrMsg)

            ' Used is added only to the client-side table and starts as null. Rows later set to
            ' "X" survive, and rows left null are deleted.
            ds.Tables("GLE").Columns.Add("Used", GetType(System.String))

            '------------------------------
            'save the entries
            '------------------------------
            Dim vQueries As New List(Of String)

            Debug.Print("MakeJournalEntries:SaveR1")
            ' One SaveRecurringGLEntry call is queued for each grid row that has a data row. The
            ' write-back loop below must skip exactly the same rows so the results line up.
            For i As Integer = 0 To gvMain.RowCount - 1
                'skip empty rows
                If CType(gvMain, DevExpress.XtraGrid.Views.Grid.GridView).GetDataRow(i) Is Nothing Then Continue For

                Dim EntryID As Integer
                EntryID = 0

                Dim glaid As Integer
                glaid = 0

                Dim IsDebit As Boolean = True
                Dim Amount As Decimal = 0

                Dim Desc As String
                Desc = xNullFunctions.sNull(gvMain.GetRow(i)("Description"))

                Dim debitAmount As Decimal = 0
                Dim creditAmount As Decimal = 0

                glaid = xNullFunctions.iNull(gvMain.GetRow(i)("General Ledger Account"))
                debitAmount = xNullFunctions.decNull(gvMain.GetRow(i)("Debit"))
                creditAmount = xNullFunctions.decNull(gvMain.GetRow(i)("Credit"))

                Dim CostCenterGLID As Integer = xNullFunctions.iNull(gvMain.GetRow(i)("Cost Center"))

                '-------------
                'GL amount stuff fixed - we're using native currencies and since the module no longer does conversions or multicurrency
                'this has become a bit easier...
                '-----------
                If debitAmount > 0 Then
                    ' A positive debit wins. Otherwise the row is saved as a credit of the Credit
                    ' value. For example, Debit 0 and Credit 250 give IsDebit False and Amount
                    ' 250. A row with both positive saves only the debit, and a row with both zero
                    ' saves a credit of 0.
                    IsDebit = True
                    Amount = debitAmount
                Else
                    IsDebit = False
                    Amount = creditAmount
                End If
                '-----------
                EntryID = xNullFunctions.iNull(gvMain.GetRow(i)("EntryID"))

                ' EntryID comes from the grid's EntryID column. The procedure's scalar result is
                ' the entry's ID, which is read back below.
                qry = "EXEC SaveRecurringGLEntry " _
                        & xNullFunctions.iNull(EntryID, 1) & ", " _
                        & xNullFunctions.iNull(recSettings.ID, 1) & ", " _
                        & xNullFunctions.bNull(IsDebit, 1) & ", " _
                        & xNullFunctions.decNull(Amount, 1) & ", " _
                        & xNullFunctions.iNull(curClientID, 1) & ", " _
                        & xNullFunctions.sNull(Desc, 1) & ", " _
                        & xNullFunctions.iNull(glaid, 1) & ", " _
                        & xNullFunctions.iNull(CostCenterGLID, 1) & ", " _
                        & xNullFunctions.iNull(gUsr.RefID, 1)

                vQueries.Add(qry)

            Next

            Dim results() As Integer

            ' The queries run as one batch, and results holds one integer per query in the same
            ' order. A failure shows the message, but the method carries on.
            If Not Globals.DT.SelectScalarIntegerMultiple(vQueries.ToArray, results, ErrMsg) Then
                MsgBox(ErrMsg, MsgBoxStyle.Exclamation, gBrandName)
            End If

            '------------------------------
            'set the gridview entryID to the EntryID from the GLE
            'mark the dataset row as being used for later intersect/delta
            '------------------------------
            Dim iResult As Integer = 0
            ' results is consumed in order and only for rows with a data row. For example, if rows
            ' 0 and 2 have data rows and row 1 does not, results(0) goes to row 0 and results(1)
            ' goes to row 2.
            For l As Integer = 0 To gvMain.RowCount - 1

                If CType(gvMain, DevExpress.XtraGrid.Views.Grid.GridView).GetDataRow(l) Is Nothing Then Continue For

                Dim iEntryID = results(iResult)
                iResult += 1

                ' Writing the returned ID into the grid means the next save sends this ID instead
                ' of the old one.
                Me.gvMain.GetRow(l)("EntryID") = iEntryID

                'set the row to "used" in the dataset
                Dim dca() As DataRow
                ' Any stored entry whose EntryID came back from this save is flagged as used.
                dca = ds.Tables("GLE").Select("EntryID = " & xNullFunctions.iNull(iEntryID, 1))

                For j As Integer = 0 To dca.Length - 1
                    dca(j)("Used") = "X"
                Next

            Next

            '------------------------------
            'delete GLE's that aren't used
            '------------------------------
            Dim sDeleteIDs As String = String.Empty

            ' Rows still unflagged are stored entries that no current grid row produced.
            For Each dr As DataRow In ds.Tables("GLE").Select("Used IS NULL")
                sDeleteIDs = sDeleteIDs & xNullFunctions.iNull(dr("EntryID"), 0) & ","
            Next

            If String.IsNullOrEmpty(sDeleteIDs) = False Then
                ' Trims the trailing comma, so "5,9," becomes "5,9" for the IN list.
                sDeleteIDs = sDeleteIDs.Substring(0, sDeleteIDs.Length - 1)
                ' Entries are marked IsDeleted = 1 rather than removed.
                qry = String.Format("UPDATE RecurringGLEntries SET IsDeleted = 1 WHERE EntryID IN ({0})", sDeleteIDs)
                If Not Globals.DT.ExecuteSQL(qry, ErrMsg) Then
                    MsgBox(ErrMsg, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If

            '------------------------------
            'add pending actions for the new setting
            'delete old pending GL actions before creating the new ones.
            '------------------------------
            Dim sd As Date
            sd = recSettings.StartDate

            Dim ed As Date
            ' If PostingDay is zero or less, ed keeps this default and the loop below starts from
            ' it.
            ed = xNullFunctions.dNull(Nothing)

            'if the posting day is less than the setting's start date day, until higher than the end date, don't loop
            If recSettings.PostingDay > 0 Then
                ' Picks the first posting date on or after the start, e.g. start 10 Mar with day
                ' 15 gives 15 Mar, start 20 Mar gives 15 Apr. The day is capped at the last day
                ' of that month.
                If sd.Day <= recSettings.PostingDay Then
                    'get the day of this month
                    ed = New Date(sd.Year, sd.Month, Math.Min(CInt(recSettings.PostingDay), Date.DaysInMonth(sd.Year, sd.Month)))
                Else
                    'get the day of next month
                    sd = DateAdd(DateInterval.Month, 1, sd)
                    ' DateAdd keeps the day where the new month allows it and otherwise uses that
                    ' month's last day. For example, a start of 31 Jan with day 15 moves to the
                    ' end of February, and ed becomes 15 Feb.
                    ed = New Date(sd.Year, sd.Month, Math.Min(CInt(recSettings.PostingDay), Date.DaysInMonth(sd.Year, sd.Month)))
                End If
            End If

            ' Existing pending actions for the setting are cleared first, so saving again does not
            ' leave the old dates alongside the new ones. A failure exits before any dates are
            ' added.
            qry = "EXEC DeletePendingGLActions " & xNullFunctions.iNull(recSettings.ID, 1)
            If Not Globals.DT.ExecuteSQL(qry, ErrMsg) Then
                MsgBox(ErrMsg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            ' The body runs at least once, and only dates after today are added. For example,
            ' Monthly from 15 Mar with today 1 Apr and an end of 30 Jun adds 15 Apr, 15 May and 15
            ' Jun, then stops at 15 Jul.
            Do
                If ed > Date.Today Then
                    qry = "EXEC AddPendingGLAction 0, " & xNullFunctions.iNull(recSettings.ID, 1) & ", " & xNullFunctions.dNull(ed, 1)
                    If Not Globals.DT.ExecuteSQL(qry, ErrMsg) Then
                        MsgBox(ErrMsg, MsgBoxStyle.Exclamation, gBrandName)
                        ' A failed insert shows the error and stops adding further dates.
                        Exit Do
                    End If
                End If
                'ed is being over-written in the select case below

                Select Case recSettings.Frequency
                    Case Enums.Frequencies.Monthly
                        ' Each step starts from the previous date, so a day shortened by a short
                        ' month stays shortened. For example, 31 Jan becomes 28 Feb and then 28
                        ' Mar.
                        ed = DateAdd(DateInterval.Month, 1, ed)
                    Case Enums.Frequencies.Quarterly
                        ed = DateAdd(DateInterval.Month, 3, ed)
                    Case Enums.Frequencies.SemiAnnually
                        ed = DateAdd(DateInterval.Month, 6, ed)
                    Case Enums.Frequencies.Annually
                        ed = DateAdd(DateInterval.Year, 1, ed)
                End Select

            Loop Until ed > recSettings.EndDate

        Catch ex As Exception
            ' The exception is logged and rethrown unchanged to the caller. Finally still records
            ' the elapsed time.
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' The Try block is empty, so a call only produces the Enter and elapsed-time log entries.
    ''' </summary>
    Private Sub SaveAutoReverse()
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "GL.Make Journal Entries", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' On a form shown modally, setting DialogResult closes it with Cancel, which raises
            ' FormClosing.
            DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub


    Private Sub cb_KeyDown(sender As Object, e As KeyEventArgs) Handles cb.KeyDown
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' if you type something and user presses the down arrow...
            If e.KeyValue = Keys.Down And cb.DroppedDown = False Then
                ' Opens the list only when it is closed. Marking the key handled keeps the Down
                ' arrow from also acting as ordinary combo navigation.
                cb.DroppedDown = True
                e.Handled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    Private Sub cb_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cb.KeyPress
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim found As Boolean = False

            'Set the string to what has been highlighted in the level combo via mouse
            If theString = "" Then
                ' The buffer is seeded only when empty, such as on the first keystroke after
                ' Leave. It takes the highlighted text if there is any, otherwise the whole combo
                ' text.
                If cb.SelectedText <> "" Then
                    theString = cb.SelectedText
                ElseIf cb.Text <> "" Then
                    theString = cb.Text
                End If
            End If

            'If backspace remove last character
            If Asc(e.KeyChar) = Keys.Back And cb.SelectedText <> cb.Text Then 'backspace
                ' Backspace shortens the buffer only when the selection is not the whole text, for
                ' example "ab" becomes "a". An empty buffer is left as is.
                If theString.Length > 0 Then
                    theString = theString.Substring(0, theString.Length - 1)
                End If
            Else
                'If not backspace append char to string
                theString &= e.KeyChar.ToString
            End If

            'If the string is not empty see if it can be found
            If theString <> "" Then
                ' The match is a case-insensitive substring rather than a prefix, and the first
                ' matching item in list order wins.
                For i As Integer = 0 To cb.Items.Count - 1
                    If cb.Items(i).ToString.ToLower.Contains(theString.ToLower) Then
                        cb.SelectedIndex = i
                        cb.Text = cb.Items(i).ToString
                        ' Highlights the matched part of the item. For example, the buffer "cash"
                        ' against the item "Petty Cash" gives IndexOf 6 and length 4, which
                        ' selects "Cash".
                        cb.Select(cb.Items(i).ToString.ToLower.IndexOf(theString.ToLower), theString.Length)
                        found = True
                        ' The item text has already been set, so marking the key handled keeps the
                        ' typed character from being inserted a second time.
                        e.Handled = True
                        Exit For
                    End If
                Next

                'If not found, clear the selected item
                If found = False Then 'no match
                    ' With no match, the selection is cleared. In must-match mode the buffer and
                    ' text are both emptied. Otherwise the buffer is reset to whatever text the
                    ' combo shows.
                    cb.SelectedIndex = -1
                    If mMustMatch = True Then
                        theString = ""
                        cb.Text = ""
                    Else
                        theString = cb.Text
                    End If
                    ' Leaving from inside Try still runs Finally, so the timing is logged.
                    Exit Sub
                End If

                'If the string is empty then clear the selected item
            Else
                ' An empty buffer clears the combo text only in must-match mode.
                If cb.Text <> "" And mMustMatch = True Then
                    cb.Text = ""
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    Private Sub frmJournalEntry_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The TimerTick handler is detached only if the timer exists. The timer itself is not
            ' stopped or disposed here.
            If mSaveTimer IsNot Nothing Then
                RemoveHandler mSaveTimer.Tick, AddressOf TimerTick
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

    ''' <summary>
    ''' Handles cb.Leave, so the buffer resets whenever the combo loses focus.
    ''' </summary>
    Private Sub cb_Leave(sender As Object, e As EventArgs) Handles cb.Leave
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "GL.Make Journal Entries", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' An empty buffer makes the next KeyPress reseed from the combo's selection or text.
            theString = ""
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Make Journal Entries")
        End Try
    End Sub

End Class
