' Handles the toolbar actions for this chart-of-accounts form and provides helpers that move grid
' and toolbar changes onto the UI thread. Each helper checks InvokeRequired and, from a worker
' thread, calls itself again on the form's thread through Invoke. The import handler works in
' stages: it picks a source (master list, file mapper or another client), optionally collects
' specific account IDs, warns about accounts already in use, runs the import procedure and finally
' reloads the accounts. The Print handler builds a grid report from gvMain, and the View handler
' delegates to View. Every method is wrapped the same way: MethodTimeLogger Enter, a stopwatch,
' Fault logging with a rethrow, and an elapsed-time Log in Finally.
Imports System.Reflection
Imports AlmeVo

Partial Public Class frmMasterChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills the caller's row with cells shaped by dg's columns and the values in obj. Off the UI
    ''' thread it re-enters itself through Invoke, so CreateCells only ever runs on the grid's
    ''' owning thread.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(dg As DataGridView, ByRef dgvr As DataGridViewRow, obj As Object())
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {dg, dgvr, obj}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_CreateDGRow(AddressOf Me.CreateDGRow_THREADSAFE)
                ' Invoke blocks until the UI thread has finished, so the row is populated when
                ' this returns. The nested call logs its own Enter and timing, so a marshalled
                ' call produces two log entries.
                Invoke(d, New Object() {dg, dgvr, obj})
            Else
                dgvr.CreateCells(dg, obj)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            ' Exceptions thrown on the UI thread come back through Invoke into this Catch as well,
            ' so one failure can be logged at both levels before it propagates.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Appends a row that has already been prepared to the grid. The row should have its cells
    ''' created first, for example through CreateDGRow_THREADSAFE.
    ''' </summary>
    Private Sub AddDGRow_THREADSAFE(dg As DataGridView, dgvr As DataGridViewRow)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {dg, dgvr}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_AddDGRow(AddressOf Me.AddDGRow_THREADSAFE)
                Invoke(d, New Object() {dg, dgvr})
            Else
                dg.Rows.Add(dgvr)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Attaches an arbitrary object to the row's Tag, marshalled to the UI thread the same way as
    ''' the other helpers.
    ''' </summary>
    Private Sub SetTag_THREADSAFE(dg As DataGridView, ByRef dgvr As DataGridViewRow, obj As Object)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {dg, dgvr, obj}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetTag(AddressOf Me.SetTag_THREADSAFE)
                Invoke(d, New Object() {dg, dgvr, obj})
            Else
                dgvr.Tag = obj
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' A ToolStripItem is not itself a control, so the owning ToolStrip decides whether marshalling
    ''' is needed before Enabled is set.
    ''' </summary>
    Private Sub SetToolStripItemEnabled_THREADSAFE(ts As ToolStrip, tsb As ToolStripItem, enabled As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {ts, tsb, enabled}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If ts.InvokeRequired Then
                Dim d As New DEL_SetToolStripItemEnabled(AddressOf Me.SetToolStripItemEnabled_THREADSAFE)
                Invoke(d, New Object() {ts, tsb, enabled})
            Else
                tsb.Enabled = enabled
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    Private Sub tsbImport_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbImport.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' clientID stays 0 when no client is loaded, and 0 is what the data mapper receives in
            ' that case.
            Dim clientID As Integer = 0
            Dim sSQL As String = ""
            If mCurrentClient IsNot Nothing Then
                clientID = mCurrentClient.ClientID
            End If

            ' With no current client, only the data mapper is offered. GoTo Jump skips the source
            ' dialog but still reloads the accounts.
            If clientID = 0 Then
                Dim core = Globals.gCore
                Dim frmD As New DataImport.frmDataMapperChartOfAccounts(core, clientID)
                Globals.gCore = core
                frmD.ShowDialog()
                GoTo Jump
            End If

            Dim frmI As New frmImportFrom()
            ' Cancelling the source dialog does no import but still reloads the accounts.
            If frmI.ShowDialog() <> Windows.Forms.DialogResult.OK Then GoTo Jump

            Dim selectSpecificAccounts As Boolean = frmI.chkSelectSpecificAccounts.Checked
            Dim toBeImportedAccountIDs As String = ""
            Dim clientIdForExternalImport As Integer = 0
            ' For another client as the source, the selected ListItem's Value is that client's ID.
            ' For the master source it stays 0 when passed to frmSelectAccounts.
            If frmI.rOther.Checked Then clientIdForExternalImport = CType(CType(frmI.cboClients.SelectedItem, Common_Objects.ListItem).Value, Integer)

            ' Specific-account selection applies only to the master and other-client sources; the
            ' file source ignores the checkbox.
            If selectSpecificAccounts And (frmI.rMaster.Checked Or frmI.rOther.Checked) Then
                Dim frmSA As New frmSelectAccounts(clientIdForExternalImport)
                If frmSA.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    ' Cancelling account selection exits without reloading, unlike GoTo Jump;
                    ' Finally still logs the timing.
                    Exit Sub
                Else
                    For Each dgvr As DataGridViewRow In frmSA.dgMain.Rows
                        ' Column 0 is read as the selection flag, and a null value counts as
                        ' unselected.
                        If xNullFunctions.bNull(dgvr.Cells(0).Value, 0, True) Then
                            ' Builds a pipe-delimited ID list; for example, checked accounts 12,
                            ' 15 and 40 give "12|15|40". An empty string means import everything.
                            If toBeImportedAccountIDs = "" Then
                                toBeImportedAccountIDs = CType(dgvr.Tag, Common_Objects.Account).AccountID.ToString
                            Else
                                toBeImportedAccountIDs += "|" + CType(dgvr.Tag, Common_Objects.Account).AccountID.ToString
                            End If
                        End If
                    Next
                End If
            End If

            If frmI.rMaster.Checked = True Then
                Dim importPostingCodes As Boolean = False
                Dim errMsg As String = ""
                ' Cancel aborts the whole import, Yes sets the flag, and No continues with posting
                ' codes off.
                Select Case MsgBox("Do you also want to import Posting Codes from the Master list?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Import Posting Codes")
                    Case = MsgBoxResult.Cancel
                        Exit Sub
                    Case = MsgBoxResult.Yes
                        importPostingCodes = True
                End Select

                Dim ds As New DataSet()
                Dim sMessage As String = ""
                'check if there are used values in the df file (accounts or posting codes already used in transactions)
                'if so warn the user
                sSQL = "EXEC [GetUsedCOAValues] " & xNullFunctions.iNull(mCurrentClient.ClientID, 1, True)
                ' The usage counts land in the table "COAVals". On failure the error is shown and
                ' nothing is imported.
                If Not Globals.DT.SelectFill(sSQL, "COAVals", ds, errMsg) Then
                    MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                ' Only the first row is examined, because both paths through the loop body end
                ' with Exit For.
                For Each dr As DataRow In ds.Tables("COAVals").Rows
                    ' With COACount 3 and InvCount 2 the combined transactions-and-invoices
                    ' warning is chosen. With COACount 3 and InvCount 0 only the transactions
                    ' warning is chosen.
                    If xNullFunctions.iNull(dr("COACount"), 0, True) > 0 Then
                        If xNullFunctions.iNull(dr("InvCount"), 0, True) > 0 Then 'we need to check specifically if there are some in the invoices
                            sMessage = "This client contains existing accounts with transactions and existing accounts linked to invoices, those accounts will not be overwritten."
                        Else
                            sMessage = "This client contains existing accounts with transactions, those accounts will not be overwritten."
                        End If
                    End If
                    ' The empty-message check stops this from replacing the warnings chosen above,
                    ' so the invoice-only text appears only when COACount is 0.
                    If CBool(xNullFunctions.iNull(dr("InvCount"), 0, True) > 0 And sMessage = "") Then
                        sMessage = "This client contains existing accounts linked to invoices, those accounts will not be overwritten."
                    End If
                    ' The posting-code note is added only when the user asked to import posting
                    ' codes. If no earlier warning was set, the message starts with two spaces.
                    If CBool(importPostingCodes And xNullFunctions.iNull(dr("PCCount"), 0, True) > 0) Then
                        sMessage += "  This client also contains used posting codes, they will not be overwritten."
                        Exit For
                    End If
                    Exit For
                Next

                'warn the user
                If sMessage <> "" Then
                    ' Answering No aborts before any data changes and skips the reload.
                    Dim response As MsgBoxResult = MsgBox("Warning: " & sMessage & vbCrLf & "Do you wish to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, AlmeVo.Globals.gBrandName)
                    If response = MsgBoxResult.No Then Exit Sub
                End If

                ' The wait cursor stays on while the procedure runs and is reset on both the
                ' success and the failure path.
                Me.Cursor = Cursors.WaitCursor
                Cursor.Show()

                ' Arguments in order: source 0 for the master list, the target client, the
                ' posting-code flag, a literal 1, and the ID list. Math.Abs turns -1, VB's integer
                ' value for True, into 1, so the flag goes through as 0 or 1.
                sSQL = "EXEC ImportFromMasterChartOfAccounts 0, " &
                    xNullFunctions.iNull(mCurrentClient.ClientID, 1, True) & ", " &
                    Math.Abs(xNullFunctions.iNull(importPostingCodes, 1, True)) & ", 1, " &
                    xNullFunctions.sNull(toBeImportedAccountIDs, 1, True)
                ' Only a specific-account import is wrapped with the current client ID; a
                ' whole-chart import runs the bare statement.
                If toBeImportedAccountIDs <> "" Then
                    sSQL = Functions.WrapCOAImportPreservingExistingAccounts(sSQL, mCurrentClient.ClientID)
                End If

                ' If execution fails, the cursor is restored, the error is shown, and the handler
                ' exits without reloading.
                If Not Globals.DT.ExecuteSQL(sSQL, errMsg, Nothing) Then
                    Me.Cursor = Cursors.Default
                    Cursor.Show()
                    MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    Me.Cursor = Cursors.Default
                    Cursor.Show()
                    If importPostingCodes Then
                        Try
                            ' Failures of the notification event are swallowed, so a successful
                            ' import is not reported as failed and the reload still runs.
                            EventFactory.Factory.RaisePostingCodeImportHappened()
                        Catch ex As Exception
                        End Try
                    End If
                End If

            ElseIf frmI.rFile.Checked = True Then
                'import from data mapper
                Dim core = Globals.gCore
                ' The file source opens the data mapper for the current client.
                Dim frmD As New DataImport.frmDataMapperChartOfAccounts(core, clientID)
                Globals.gCore = core
                frmD.ShowDialog()

            ElseIf frmI.rOther.Checked Then
                ' This prompt offers only Yes or No, so there is no way to cancel at this step.
                Dim importPostingCodes As Boolean = False
                Dim errMsg As String = ""

                If MsgBox("Do you also want to import Posting Codes from the " + CType(frmI.cboClients.SelectedItem, Common_Objects.ListItem).Text + " list?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Import Posting Codes") = MsgBoxResult.Yes Then
                    importPostingCodes = True
                End If

                Dim ds As New DataSet()
                Dim sMessage As String = ""
                'check if there are used values in the df file (accounts or posting codes already used in transactions)
                'if so warn the user
                sSQL = "EXEC [GetUsedCOAValues] " & xNullFunctions.iNull(mCurrentClient.ClientID, 1, True)
                If Not Globals.DT.SelectFill(sSQL, "COAVals", ds, errMsg) Then
                    MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                ' Unlike the master branch, invoice counts are not checked here. As before, only
                ' the first row is examined.
                For Each dr As DataRow In ds.Tables("COAVals").Rows
                    If xNullFunctions.iNull(dr("COACount"), 0, True) > 0 Then
                        sMessage = "This client contains existing Accounts with transactions, they will not be overwritten."
                    End If
                    If CBool(importPostingCodes And xNullFunctions.iNull(dr("PCCount"), 0, True) > 0) Then
                        ' If there was no accounts warning, the message begins with a line break.
                        sMessage += vbCrLf + "This client also contains used Posting Codes, they will not be overwritten."
                        Exit For
                    End If
                    Exit For
                Next

                'warn the user
                If sMessage <> "" Then
                    Dim response As MsgBoxResult = MsgBox("Warning: " & sMessage & vbCrLf & "Do you wish to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, AlmeVo.Globals.gBrandName)
                    If response = MsgBoxResult.No Then Exit Sub
                End If

                Me.Cursor = Cursors.WaitCursor
                Cursor.Show()

                ' The first argument is the chosen source client's ID instead of 0; the remaining
                ' arguments follow the same order as in the master import.
                sSQL = "EXEC ImportFromMasterChartOfAccounts " &
                    xNullFunctions.iNull(CType(frmI.cboClients.SelectedItem, Common_Objects.ListItem).Value, 1, True) & ", " &
                    xNullFunctions.iNull(mCurrentClient.ClientID, 1, True) & ", " &
                    xNullFunctions.bNull(importPostingCodes, 1, True) & " , 1, " &
                    xNullFunctions.sNull(toBeImportedAccountIDs, 1, True)
                If toBeImportedAccountIDs <> "" Then
                    sSQL = Functions.WrapCOAImportPreservingExistingAccounts(sSQL, mCurrentClient.ClientID)
                End If

                If Not Globals.DT.ExecuteSQL(sSQL, errMsg, Nothing) Then
                    Me.Cursor = Cursors.Default
                    Cursor.Show()
                    MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    Me.Cursor = Cursors.Default
                    Cursor.Show()
                    If importPostingCodes Then
                        Try
                            EventFactory.Factory.RaisePostingCodeImportHappened()
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If

' Reached after every completed import branch, after the no-client mapper, and after a cancelled
' source dialog. All Exit Sub paths bypass it.
Jump:
            'reload chart of accounts for the current client
            LoadAccounts()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' All viewing logic lives in View; this handler only adds the timing and fault logging.
    ''' </summary>
    Private Sub tsbView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            View()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' The inner Catch shows any report error as a message box, so it does not reach the outer
    ''' Catch that logs the fault and rethrows.
    ''' </summary>
    Private Sub tsbPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "GL.Master Chart of Accounts", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim clientID As Integer = 0
                Dim sReportName As String = ""
                ' With no client the title is the master list title and client ID 0 is passed;
                ' otherwise the title is the client's Name followed by " Chart of Accounts List".
                If mCurrentClient Is Nothing Then
                    sReportName = "Master Chart of Accounts List"
                Else
                    clientID = mCurrentClient.ClientID
                    sReportName = mCurrentClient.Name & " Chart of Accounts List"
                End If

                ' The report is built from gvMain's current grid view, using connection details
                ' from Globals.DT and the current user.
                Dim rpt As New Reports.DXGridViewReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), gvMain, sReportName, "", clientID)
                Dim sErrMsg As String = ""
                ' When RunReport returns False, its error text is shown and the viewer is never
                ' opened.
                If Not rpt.RunReport(sErrMsg) Then
                    MsgBox(sErrMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    ReportGenUtility.Functions.ShowReportViewer(rpt, False)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Master Chart of Accounts")
        End Try
    End Sub

End Class
