' Shows time entries in a grid and lets the user add, edit, delete, approve or reject them, or run
' a time tracking report. LoadForm fills the grid through LoadList and attaches the Status cell
' colouring. Each action reads the focused row into a TimeEntry, saves or deletes it through the
' shared DT connection settings and gUsr, and then changes the bound DataTable in place instead of
' reloading it. After approve or reject, the button states are recomputed from the new status.
' Every method wraps its body in the same MethodTimeLogger enter, fault and elapsed-time pattern.
Imports System.Text

Imports CaliberData
Imports Caliber.Base.Extensions
Imports CommonClasses.LoggingService
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects

Public Class frmTimeEntries
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Entry point for the form: loads the list first, then hooks the cell-style handler so
    ''' colouring applies to the bound rows. Each call adds another handler to RowCellStyle.
    ''' </summary>
    Public Sub LoadForm()
        Const procName As String = "LoadForm"
        ' The constant must match this method's name and the empty Type array its parameter list.
        ' Otherwise GetMethod returns Nothing and the logger gets no method to report on.
        Dim degbugHelper As System.Reflection.MethodBase = GetType(frmTimeEntries).GetMethod(procName, New Type() {})
        MethodTimeLogger.Enter(degbugHelper, "Corporate Accounting Dashboard.Time Tracking", False)
        Dim timer = Stopwatch.StartNew()

        Try
            LoadList()

            ' Runs for every cell but reads the row's Status and changes only the Status column.
            ' Approved gives light green, Rejected gives light pink, and any other value, Open
            ' included, gives white.
            AddHandler Me.gvMain.RowCellStyle, Sub(sender, e)
                                                   Dim status As String = xNullFunctions.sNull(TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView).GetRowCellValue(e.RowHandle, "Status"), 0, True)
                                                   If e.Column.FieldName = "Status" Then
                                                       e.Appearance.BackColor = If(status = "Approved", Color.LightGreen, If(status = "Rejected", Color.LightPink, Color.White))

                                                   End If
                                               End Sub
        Catch exc As Exception
            ' Faults are logged and rethrown unchanged. The Finally block still records the
            ' elapsed time on both the success and the failure path.
            MethodTimeLogger.Fault(degbugHelper, exc)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(degbugHelper, timer.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try

    End Sub

    ''' <summary>
    ''' Runs the TT_GetTimeEntries stored procedure into a table named TE and binds that table to
    ''' gcMain. The other handlers edit this same DataTable directly, so its column names are the
    ''' contract they all depend on.
    ''' </summary>
    Sub LoadList()
        Const ProcName As String = "LoadList"

        Dim degbugHelper As System.Reflection.MethodBase = GetType(frmTimeEntries).GetMethod(ProcName, New Type() {})
        MethodTimeLogger.Enter(degbugHelper, "Corporate Accounting Dashboard.Time Tracking", False)
        Dim timer = Stopwatch.StartNew()

        Try
            ' The inner Catch is empty, so an exception raised while filling or binding ends the
            ' load with no message. Such an exception never reaches the outer Fault and Throw
            ' path.
            Try


                Dim ds As DataSet = New DataSet
                Dim msg As String = ""
                ' On failure the returned message is shown and the method exits. The grid keeps
                ' whatever it was bound to before.
                If Not DT.ExecuteSPFill("[TT_GetTimeEntries]", "TE", ds, msg) Then
                    MsgBox(msg, vbInformation, gBrandName)
                    Exit Sub

                End If

                ' The old binding is cleared and the grid refreshed before the new table is
                ' attached.
                Me.gcMain.DataSource = Nothing
                Me.gcMain.Update()

                Me.gcMain.DataSource = ds.Tables("TE")
                ' Whitelist of column captions the user sees, matched case-sensitively against
                ' each column's FieldName. Columns such as TimeID and ClientID stay in the table
                ' but are hidden; the add, edit and delete handlers still read and write them.
                Dim visCols As Generic.List(Of String) = New Generic.List(Of String)
                visCols.Add("Client")
                visCols.Add("Entry Date")
                visCols.Add("Time (hh:mm:ss)")
                visCols.Add("Employee")
                visCols.Add("Description")
                visCols.Add("IsBillable")
                visCols.Add("Status")


                For Each col As DevExpress.XtraGrid.Columns.GridColumn In Me.gvMain.Columns
                    If Not visCols.Contains(col.FieldName) Then
                        col.Visible = False
                    End If


                Next
                Me.gvMain.OptionsView.ColumnAutoWidth = True
                Me.gvMain.RowHeight = 22


            Catch ex As Exception

            End Try

        Catch exc As Exception
            MethodTimeLogger.Fault(degbugHelper, exc)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(degbugHelper, timer.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes which toolbar buttons are usable for the focused row. Within this class it is
    ''' called directly by the approve and reject handlers after a status change.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs)
        Const ProcName As String = "dgMain_SelectionChanged"
        Dim degbugHelper As System.Reflection.MethodBase = GetType(frmTimeEntries).GetMethod(ProcName, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing)
        MethodTimeLogger.Enter(degbugHelper, "Corporate Accounting Dashboard.Time Tracking", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()

        Try
            ' Everything is disabled first, so an empty selection leaves all four buttons off.
            bbiDelete.Enabled = False
            bbiEdit.Enabled = False
            bbiReject.Enabled = False
            bbiApprove.Enabled = False
            If Me.gvMain.SelectedRowsCount > 0 Then
                bbiDelete.Enabled = True
                bbiEdit.Enabled = True
                ' Only the focused row is examined, even when several rows are selected.
                Dim row As DataRow = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle).Row
                Dim entry As New MCBClasses.TimeTracking.TimeEntry(row)
                ' Approved enables only Reject and Open enables only Approve. Any other status,
                ' such as Rejected, leaves both disabled while Edit and Delete stay enabled.
                If entry.Status = "Approved" Then
                    bbiReject.Enabled = True
                End If
                If entry.Status = "Open" Then
                    bbiApprove.Enabled = True
                End If

            End If

        Catch exc As Exception
            MethodTimeLogger.Fault(degbugHelper, exc)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(degbugHelper, timer.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try

    End Sub


    ''' <summary>
    ''' Opens the entry dialog in a Using block, saves the new entry and appends it to the bound
    ''' table, so the grid shows it without another stored-procedure call.
    ''' </summary>
    Private Sub bbiAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAdd.ItemClick
        Const ProcName As String = "bbiAdd_ItemClick"
        Dim degbugHelper As System.Reflection.MethodBase = GetType(frmTimeEntries).GetMethod(ProcName, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing)
        MethodTimeLogger.Enter(degbugHelper, "Corporate Accounting Dashboard.Time Tracking", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()

        Try

            Using frm As New frmTimeTracking
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim entry As MCBClasses.TimeTracking.TimeEntry = frm.TimeEntry

                    Dim Msg As New StringBuilder("")


                    ' If the save fails, its message is shown and the method exits before any row
                    ' is added, so the grid and the database stay in step.
                    If Not entry.Save(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr, Msg) Then
                        MsgBox(Msg.ToString, vbInformation, gBrandName)
                        Exit Sub

                    End If

                    ' The DataSource is the TE table bound in LoadList. Each column name written
                    ' below must exist in it, otherwise the indexer throws.
                    Dim table As DataTable = Me.gcMain.DataSource
                    Dim dr As DataRow = table.NewRow


                    ' TimeID is copied after Save, so the row carries whatever id the entry holds
                    ' at that point. Delete later reads this value back.
                    dr("TimeID") = entry.TimeID
                    dr("Client") = entry.ClientName
                    dr("ClientID") = entry.ClientID
                    dr("Entry Date") = entry.EntryDate
                    dr("Time (hh:mm:ss)") = entry.FormattedTimeSpan
                    dr("Description") = entry.Description
                    dr("Employee") = entry.WorkUser
                    dr("IsBillable") = entry.IsBillable
                    dr("Status") = entry.Status
                    table.Rows.Add(dr)
                    Me.gcMain.Update()
                    Me.gvMain.OptionsView.ColumnAutoWidth = True
                End If
            End Using

        Catch exc As Exception
            MethodTimeLogger.Fault(degbugHelper, exc)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(degbugHelper, timer.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a TimeEntry from the focused row, lets the user change it in the dialog, saves it and
    ''' writes the saved values back into that same DataRow.
    ''' </summary>
    Private Sub bbiEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEdit.ItemClick

        Const ProcName As String = "bbiEdit_ItemClick"
        Dim degbugHelper As System.Reflection.MethodBase = GetType(frmTimeEntries).GetMethod(ProcName, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing)
        MethodTimeLogger.Enter(degbugHelper, "Corporate Accounting Dashboard.Time Tracking", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try

            ' With nothing selected there is no row to edit, so the method returns before GetRow
            ' is called.
            If Me.gvMain.SelectedRowsCount = 0 Then
                Exit Sub
            End If

            Dim row As DataRow = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle).Row
            Dim entry As New MCBClasses.TimeTracking.TimeEntry(row)

            Dim frm As New frmTimeTracking(entry)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim entry1 As MCBClasses.TimeTracking.TimeEntry = frm.TimeEntry

                Dim Msg As New StringBuilder("")

                If Not entry1.Save(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr, Msg) Then
                    MsgBox(Msg.ToString, vbInformation, gBrandName)
                    Exit Sub

                End If
                ' All columns that Add fills are overwritten, including the hidden ones, so the
                ' row matches the saved entry field for field.
                row("TimeID") = entry1.TimeID
                row("Client") = entry1.ClientName
                row("ClientID") = entry1.ClientID
                row("Entry Date") = entry1.EntryDate
                row("Time (hh:mm:ss)") = entry1.FormattedTimeSpan
                row("Description") = entry1.Description
                row("Employee") = entry1.WorkUser
                row("IsBillable") = entry1.IsBillable
                row("Status") = entry1.Status
                Me.gcMain.Update()
                Me.gvMain.OptionsView.ColumnAutoWidth = True
            End If

        Catch exc As Exception
            MethodTimeLogger.Fault(degbugHelper, exc)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(degbugHelper, timer.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the focused entry after a Yes/No confirmation, then removes its row from the bound
    ''' table.
    ''' </summary>
    Private Sub bbiDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDelete.ItemClick
        Const ProcName As String = "bbiDelete_ItemClick"
        Dim degbugHelper As System.Reflection.MethodBase = GetType(frmTimeEntries).GetMethod(ProcName, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing)
        MethodTimeLogger.Enter(degbugHelper, "Corporate Accounting Dashboard.Time Tracking", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()

        Try
            If Me.gvMain.SelectedRowsCount = 0 Then Exit Sub
            ' Answering No stops before any data is touched.
            If MsgBox("Are you sure that you wish to permanently delete this time entry?", vbYesNo + vbQuestion, "Confirm") = vbNo Then Exit Sub

            Dim row As DataRow = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle).Row
            Dim ID As Integer = CInt(xNullFunctions.iNull(row("TimeID"), 0, True))

            ' The entry is built from its id alone, not from the whole row, because Delete needs
            ' only the identity.
            Dim entry As New MCBClasses.TimeTracking.TimeEntry(ID)

            Dim msg As New StringBuilder

            If Not entry.Delete(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr, msg) Then
                MsgBox(msg.ToString, vbInformation, gBrandName)
                Exit Sub
            End If
            ' Rows.Remove drops the row from the table at once rather than marking it deleted, so
            ' no pending change is left on the DataTable.
            row.Table.Rows.Remove(row)
            Me.gcMain.Update()

        Catch exc As Exception
            MethodTimeLogger.Fault(degbugHelper, exc)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(degbugHelper, timer.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try

    End Sub

    ''' <summary>
    ''' Blanks the display text of startdate and enddate columns whose value is earlier than 1 Jan
    ''' 2001. The field name is trimmed and lower-cased first, so a column named StartDate also
    ''' matches.
    ''' </summary>
    Private Sub gvMain_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvMain.CustomColumnDisplayText
        Const ProcName As String = "gvMain_CustomColumnDisplayText"
        Dim degbugHelper As System.Reflection.MethodBase = GetType(frmTimeEntries).GetMethod(ProcName, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs)}, Nothing)
        MethodTimeLogger.Enter(degbugHelper, "Corporate Accounting Dashboard.Time Tracking", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()

        Try
            Try

                If e.Column.FieldName.Trim.ToLower = "startdate" Or
                    e.Column.FieldName.Trim.ToLower = "enddate" Then


                    ' Example: a display text of 1/1/1900 parses to a date before the cutoff and
                    ' is shown empty, while 3/15/2020 is left as it is. Text that cannot be parsed
                    ' throws, and the inner Catch leaves that text unchanged.
                    If Date.Parse(e.DisplayText) < #1/1/2001# Then
                        e.DisplayText = ""
                    End If

                End If

            Catch ex As Exception

            End Try

        Catch exc As Exception
            MethodTimeLogger.Fault(degbugHelper, exc)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(degbugHelper, timer.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try

    End Sub

    ''' <summary>
    ''' Asks for report options, builds the time tracking report for the chosen date range and
    ''' detail setting, runs it, and shows it as a page in the report viewer.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick

        Const ProcName As String = "BarButtonItem1_ItemClick"
        Dim degbugHelper As System.Reflection.MethodBase = GetType(frmTimeEntries).GetMethod(ProcName, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing)
        MethodTimeLogger.Enter(degbugHelper, "Corporate Accounting Dashboard.Time Tracking", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()

        Try

            Dim frm As New Common_Objects.frmTTReportOptions
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The report gets its own ConnectionParameters built from the global DT settings
                ' and gUsr, the same values the save and delete calls use.
                Dim MyReport As New Reports.TimeTrackingReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr),
                                                              "Time Tracking Report", frm.StartDate, frm.EndDate, frm.ShowDetail)
                Dim reportMsg As String = ""
                ' The report is run before it is added to the viewer, so the viewer receives a
                ' report that has already been run.
                MyReport.RunReport(reportMsg)
                Dim rptView As New ReportGenUtility.frmSuperReportViewer("Caliber")

                rptView.AddPage(MyReport, False)
                rptView.ShowDialog()
            End If

        Catch exc As Exception
            MethodTimeLogger.Fault(degbugHelper, exc)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(degbugHelper, timer.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the focused entry's status to Approved and saves it. On success it updates the row and
    ''' refreshes the buttons.
    ''' </summary>
    Private Sub bbiApprove_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiApprove.ItemClick
        Const procName As String = "bbiApprove_ItemClick"
        Dim degbugHelper As System.Reflection.MethodBase = GetType(frmTimeEntries).GetMethod(procName, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing)
        MethodTimeLogger.Enter(degbugHelper, "Corporate Accounting Dashboard.Time Tracking", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()

        Try
            If Me.gvMain.SelectedRowsCount = 0 Then
                Exit Sub
            End If

            Dim row As DataRow = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle).Row
            Dim entry As New MCBClasses.TimeTracking.TimeEntry(row)
            ' Only Status is changed; every other field comes from the row as displayed, so Save
            ' persists those grid values together with the new status.
            entry.Status = "Approved"
            Dim Msg As New StringBuilder

            If Not entry.Save(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr, Msg) Then
                MsgBox(Msg.ToString, vbInformation, gBrandName)
                Exit Sub

            End If
            ' The row is updated only after a successful save. The RowCellStyle handler then
            ' colours the cell light green.
            row("Status") = entry.Status
            Me.gcMain.Update()
            ' Recomputing the buttons here means an entry that was Open and is now Approved gets
            ' Reject enabled and Approve disabled.
            dgMain_SelectionChanged(Me.gvMain, EventArgs.Empty)


        Catch exc As Exception
            MethodTimeLogger.Fault(degbugHelper, exc)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(degbugHelper, timer.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the approve handler with the status Rejected.
    ''' </summary>
    Private Sub bbiReject_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiReject.ItemClick
        Const procName As String = "bbiReject_ItemClick"
        Dim degbugHelper As System.Reflection.MethodBase = GetType(frmTimeEntries).GetMethod(procName, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing)
        MethodTimeLogger.Enter(degbugHelper, "Corporate Accounting Dashboard.Time Tracking", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()

        Try
            If Me.gvMain.SelectedRowsCount = 0 Then
                Exit Sub
            End If

            Dim row As DataRow = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle).Row
            Dim entry As New MCBClasses.TimeTracking.TimeEntry(row)
            entry.Status = "Rejected"
            Dim Msg As New StringBuilder

            If Not entry.Save(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr, Msg) Then
                MsgBox(Msg.ToString, vbInformation, gBrandName)
                Exit Sub

            End If
            ' Once the row holds Rejected, the Status cell turns light pink.
            row("Status") = entry.Status
            Me.gcMain.Update()
            ' With Rejected, the button refresh leaves both Approve and Reject disabled, since
            ' neither status test matches.
            dgMain_SelectionChanged(Me.gvMain, EventArgs.Empty)


        Catch exc As Exception
            MethodTimeLogger.Fault(degbugHelper, exc)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(degbugHelper, timer.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try

    End Sub


End Class
