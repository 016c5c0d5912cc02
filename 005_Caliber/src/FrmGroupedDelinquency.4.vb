' Code-behind for a form that shows one unit account's delinquencies as a group, with tabs for
' summary, charges and notes. LoadSummary runs first: it builds mARDelinquencies from the incoming
' data set and picks mPrimaryDelinquency. LoadCharges and LoadNotes then build their queries from
' that list. Each loader sets its own loaded flag only after it succeeds, so repeat calls do
' nothing and a failed load is retried next time. btnActionNow advances the stage of every grouped
' delinquency at once and sets mChanged, which callers read through SomethingChanged.
Imports AlmeVo
Imports DevExpress.XtraEditors
Imports Common_Objects
Imports DataCore

Partial Public Class FrmGroupedDelinquency
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Load Data"
    ''' <summary>
    ''' Queries the notes of every delinquency in mARDelinquencies and binds them to dgNotes,
    ''' merging duplicates first. Duplicate notes have the same text and the same note date, and
    ''' they become one row whose NoteIDs column joins their IDs with "|". mARDelinquencies must
    ''' already be filled by LoadSummary.
    ''' </summary>
    Private Sub LoadNotes()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", False)
        Dim methodTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The inner Try shows any load error to the user and swallows it. The outer Catch only
            ' logs and rethrows what escapes that handler. Finally records the elapsed time even
            ' on the early Exit Sub below.
            Try
                If mbNotesLoaded Then Exit Sub

                Dim notesDS As New DataSet
                Dim sqlWhere As String = ""
                ' Builds an OR chain over the delinquency IDs. Two delinquencies, 10 and 11, give
                ' "(d.DelinquencyID = 10 OR d.DelinquencyID = 11)".
                For Each curDelinquency As Delinquency.Delinquency In mARDelinquencies
                    If sqlWhere = "" Then
                        sqlWhere = "(d.DelinquencyID = " & curDelinquency.DelinquencyID.ToString
                    Else
                        sqlWhere = sqlWhere & " OR d.DelinquencyID = " & curDelinquency.DelinquencyID.ToString
                    End If
                Next
                sqlWhere = sqlWhere + ")"
                Dim fillError As String = ""
                DT.SelectFill("EXEC [LoadDelinquencySummaryNotes] " & sNull(sqlWhere, 1, True), "Notes", notesDS, fillError)

                ' Clone copies only the schema of the fetched table, so mergedNotes starts empty
                ' with the same columns plus NoteIDs.
                Dim mergedNotes As DataTable = notesDS.Tables("notes").Clone()
                mergedNotes.Columns.Add("NoteIDs", GetType(String))
                Dim prevNoteDR As DataRow
                Dim notesRows() As DataRow
                Dim notesDR As DataRow
                Dim i As Integer

                'compress notes
                For Each notesDR In notesDS.Tables("Notes").Rows
                    ' No merged row has this note text yet, so the row is copied as is. ItemArray
                    ' leaves the extra NoteIDs column empty, so it is filled from this row's
                    ' NoteID.
                    If mergedNotes.Select("Note = " & sNull(notesDR.Item("Note"), 1, True)).Count() = 0 Then
                        mergedNotes.Rows.Add(notesDR.ItemArray)
                        mergedNotes.Rows(mergedNotes.Rows.Count - 1)("NoteIDs") = sNull(notesDR.Item("NoteID"), 0, True)
                    Else
                        notesRows = mergedNotes.Select("Note = " & sNull(notesDR.Item("Note"), 1, True))
                        ' Walks the merged rows with the same text. A date match appends this
                        ' NoteID and stops. Reaching the last candidate without a match adds a new
                        ' row. Example: note text A as ID 5 on day X, ID 7 on day X and ID 9 on
                        ' day Y gives two rows, "5|7" for day X and "9" for day Y.
                        For i = 0 To notesRows.Length - 1
                            prevNoteDR = notesRows(i)
                            'check date, if the date is the same, merge the rows and join the notesIDs
                            If dNull(prevNoteDR.Item("Note Date"), 0, True) = dNull(notesDR.Item("Note Date"), 0, True) Then
                                prevNoteDR.Item("NoteIDs") &= "|" & sNull(notesDR.Item("NoteID"), 0, True)
                                Exit For
                            ElseIf i = notesRows.Length - 1 Then
                                mergedNotes.Rows.Add(notesDR.ItemArray)
                                mergedNotes.Rows(mergedNotes.Rows.Count - 1)("NoteIDs") = sNull(notesDR.Item("NoteID"), 0, True)
                            End If
                        Next
                    End If
                Next
                ' Swaps the merged table into the data set under the same "Notes" name, so the
                ' grid binds to the compressed rows rather than the raw ones.
                notesDS.Tables.Remove("Notes")
                mergedNotes.TableName = "Notes"
                notesDS.Tables.Add(mergedNotes)
                dgNotes.DataSource = notesDS.Tables("Notes")
                SetProperties(gvNotes, dgNotes)
                mbNotesLoaded = True
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Queries the charges of all grouped delinquencies with the same ID clause as LoadNotes and
    ''' binds them to dgCharges. It then formats the posting date as a short date and the amount as
    ''' currency.
    ''' </summary>
    Private Sub LoadCharges()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", False)
        Dim methodTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                If mbChargesLoaded Then Exit Sub

                Dim chargesDS As New DataSet
                Dim sqlWhere As String = ""
                For Each curDelinquency As Delinquency.Delinquency In mARDelinquencies
                    If sqlWhere = "" Then
                        sqlWhere = "(d.DelinquencyID = " & curDelinquency.DelinquencyID.ToString
                    Else
                        sqlWhere = sqlWhere & " OR d.DelinquencyID = " & curDelinquency.DelinquencyID.ToString
                    End If
                Next
                sqlWhere = sqlWhere + ")"
                Dim fillError As String = ""
                DT.SelectFill("EXEC [LoadDelinquencySummaryChargesMultiple] " & sNull(sqlWhere, 1, True), "Charges", chargesDS, fillError)
                ' On a fill error the message is shown and mbChargesLoaded stays false, so a later
                ' call tries again.
                If fillError <> "" Then
                    MsgBox(fillError)
                    Exit Sub
                End If
                dgCharges.DataSource = chargesDS.Tables("Charges")

                For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvCharges.Columns
                    If col.FieldName = "Posting Date" Then
                        col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        col.DisplayFormat.FormatString = "d"
                    ElseIf col.FieldName = "Amount" Then
                        col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        col.DisplayFormat.FormatString = "c2"
                    ElseIf col.FieldName = "" Then
                        col.Visible = False
                        col.OptionsColumn.ShowInCustomizationForm = False
                    End If
                Next
                SetProperties(gvCharges, dgCharges)
                mbChargesLoaded = True
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the delinquency group for the unit account in mSummaryDR and fills the summary grid,
    ''' header labels, contact fields and status. It then loads next actions and info. It needs
    ''' mSummaryDR and table "D" of mIncomingDS to be set beforehand.
    ''' </summary>
    Private Sub LoadSummary()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", False)
        Dim methodTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                If mbSummaryLoaded Then Exit Sub
                If mSummaryDR Is Nothing Then Exit Sub

                ' The list is rebuilt from scratch on each real load. LoadNotes, LoadCharges and
                ' btnActionNow all read this list.
                mARDelinquencies = New ArrayList
                Dim unitID As Integer = 0
                Dim unitAccountID As Integer = 0
                Dim clientID As Integer = 0
                Dim groupID As Integer = 0
                Dim delinquencyRows() As DataRow = mIncomingDS.Tables("D").Select("UnitAccountID = " & iNull(mSummaryDR.Item("UnitAccountID"), 0, True))

                For Each delinquencyDR As DataRow In delinquencyRows
                    Dim curDelinquency As New Delinquency.Delinquency(delinquencyDR)
                    curDelinquency.LoadActions()

                    'Load extra info from first delinquency
                    If mARDelinquencies.Count = 0 Then
                        unitID = curDelinquency.UnitID
                        unitAccountID = curDelinquency.UnitAccountID
                        clientID = curDelinquency.ClientID
                        groupID = curDelinquency.GroupID
                    End If
                    mARDelinquencies.Add(curDelinquency)

                    ' The primary delinquency is the first one whose current stage equals
                    ' mMostAdvancedStageID. Any value already in mPrimaryDelinquency is kept,
                    ' because it is only set while still Nothing.
                    If curDelinquency.CurrentStageID = mMostAdvancedStageID And mPrimaryDelinquency Is Nothing Then
                        mPrimaryDelinquency = curDelinquency
                    End If
                Next

                ' Falls back to the first delinquency when none is at the most advanced stage.
                If mPrimaryDelinquency Is Nothing And mARDelinquencies.Count > 0 Then mPrimaryDelinquency = mARDelinquencies(0)

                mCurUnit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, unitID)
                mCurClient = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, clientID)
                mCurGroup = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, groupID)

                dgSummary.DataSource = mARDelinquencies

                ' Hides every column generated from the Delinquency properties, then shows only
                ' the six listed ones, formatting amounts as currency and dates as short dates.
                ' Names are matched trimmed and lower-cased.
                For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvSummary.Columns
                    col.Visible = False
                    If col.FieldName.Trim.ToLower = "calculatedcharges" Then
                        col.Visible = True
                        col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        col.DisplayFormat.FormatString = "c2"
                    ElseIf col.FieldName.Trim.ToLower = "delinquencydate" Then
                        col.Visible = True
                        col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        col.DisplayFormat.FormatString = "d"
                    ElseIf col.FieldName.Trim.ToLower = "openamounts" Then
                        col.Visible = True
                        col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        col.DisplayFormat.FormatString = "c2"
                    ElseIf col.FieldName.Trim.ToLower = "nextactiondate" Then
                        col.Visible = True
                        col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        col.DisplayFormat.FormatString = "d"
                    ElseIf col.FieldName.Trim.ToLower = "ismanualprocessonly" Then
                        col.Visible = True
                    ElseIf col.FieldName.Trim.ToLower = "manualreasonstring" Then
                        col.Visible = True
                    End If
                Next
                SetProperties(gvSummary, dgSummary)

                lblClient.Text = sNull(mSummaryDR.Item("Client"), 0, True)
                lblGroup.Text = sNull(mSummaryDR.Item("Group"), 0, True)
                lblLotNumber.Text = sNull(mSummaryDR.Item("Lot Number"), 0, True)
                ' Optional parts are added only when non-empty. Address1 "A", an empty Address2
                ' and UnitNumber "4" give "A, #4".
                lblAddress.Text = mCurUnit.Address1 & IIf(mCurUnit.Address2 <> "", ", " + mCurUnit.Address2, "") & IIf(mCurUnit.UnitNumber <> "", ", #" + mCurUnit.UnitNumber, "")


                ' The primary contact is loaded only when not already cached, and its fields are
                ' shown only if one was found.
                If mCurUnitAccountPrimaryContact Is Nothing Then LoadPrimaryContact(unitAccountID)

                If Not mCurUnitAccountPrimaryContact Is Nothing Then
                    lblRecipient.Text = mCurUnitAccountPrimaryContact.Contact.DisplayName
                    chkOwner.Checked = mCurUnitAccountPrimaryContact.IsOwner
                    chkOccupant.Checked = mCurUnitAccountPrimaryContact.IsOccupant
                End If

                ' Open maps to index 0 and Closed to index 1. Other statuses leave the selection
                ' unchanged. The combo is read-only here either way.
                If mPrimaryDelinquency.Status = Enums.DelinquencyStatuses.Open Then
                    cboStatus.SelectedIndex = 0
                ElseIf mPrimaryDelinquency.Status = Enums.DelinquencyStatuses.Closed Then
                    cboStatus.SelectedIndex = 1
                End If
                cboStatus.Enabled = False

                LoadNextActions()

                ' The flag is set before LoadInfo, so an error raised there is caught below
                ' without causing the summary to load again on the next call.
                mbSummaryLoaded = True

                LoadInfo()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' True once Action Now has been used, so the caller can tell whether the group's data needs
    ''' refreshing.
    ''' </summary>
    Public ReadOnly Property SomethingChanged As Boolean
        Get
            Return mChanged
        End Get
    End Property

    Private Sub RadButton_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency", New Object() {sender, e}, False)
        Dim methodTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Setting DialogResult on a modally shown form closes it, and the caller sees Cancel.
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency")
        End Try
    End Sub

    ''' <summary>
    ''' Advances all grouped delinquencies together, using an action date derived from the
    ''' "Scheduled For" picker and the latest existing action on the primary delinquency.
    ''' </summary>
    Private Sub btnActionNow_Click(sender As Object, e As EventArgs) Handles btnActionNow.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Delinquency Viewer.Grouped Delinquency.Action Now", New Object() {sender, e}, True)
        Dim methodTimer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Drops the time part so the date comparisons below work on whole days.
            dpNextFollowUpDate.Value = New DateTime(dpNextFollowUpDate.Value.Year, dpNextFollowUpDate.Value.Month, dpNextFollowUpDate.Value.Day, 0, 0, 0)
            Dim strError As String = ""

            If mPrimaryDelinquency.Charges Is Nothing Then LoadCharges()
            'Find latest action date
            Dim lastActionDate As New DateTime(2000, 1, 1)
            For Each action As DelinquencyAction In mPrimaryDelinquency.Actions
                If action.ActionDate > lastActionDate Then lastActionDate = action.ActionDate
            Next
            ' Blocks scheduling before the day of the latest action. It resets the picker to that
            ' action's date and exits without changing anything.
            If New DateTime(lastActionDate.Year, lastActionDate.Month, lastActionDate.Day, 0, 0, 0) > dpNextFollowUpDate.Value Then
                MsgBox("An action cannot be taken prior to existing actions, please adjust the 'Scheduled For:' date before proceeding.", MsgBoxStyle.Information, gBrandName)
                dpNextFollowUpDate.Value = lastActionDate
                Exit Sub
            End If

            Dim actionDate As DateTime
            ' A future schedule is recorded with the latest action date when one exists and is not
            ' after today, otherwise with today. Example: scheduled tomorrow with the last action
            ' three days ago gives that action's date. A schedule for today or earlier uses the
            ' picked date as is.
            If dpNextFollowUpDate.Value > Today Then
                'use the latest action date, but never a date after today
                If lastActionDate > Today OrElse lastActionDate = New DateTime(2000, 1, 1) Then
                    actionDate = Today
                Else
                    actionDate = lastActionDate
                End If
            Else 'Backdated action
                actionDate = dpNextFollowUpDate.Value
            End If

            Dim delinquencyIDs As New ArrayList
            ' Collects distinct delinquency IDs so that each delinquency is advanced only once.
            For Each curDelinquency As Delinquency.Delinquency In mARDelinquencies
                If Not delinquencyIDs.Contains(curDelinquency.DelinquencyID) Then delinquencyIDs.Add(curDelinquency.DelinquencyID)
            Next

            If AdvanceStageForMultiple(actionDate, delinquencyIDs, strError) = True Then
                ' On success the primary's cached actions are cleared and the next-action and
                ' action views are reloaded to show the new stage.
                mPrimaryDelinquency.Actions.Clear()
                LoadNextActions()
                LoadActions(True)
            Else
                If strError <> "" Then MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
            End If

            ' Marked as changed whether or not the advance succeeded. DialogResult None keeps the
            ' dialog open after the click.
            mChanged = True
            Me.DialogResult = DialogResult.None
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer.Grouped Delinquency.Action Now")
        End Try
    End Sub


End Class
