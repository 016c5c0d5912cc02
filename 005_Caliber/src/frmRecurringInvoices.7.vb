' Code-behind for the memorized (recurring) invoices form. It deletes categories, enables the
' category context menu, paints the background, prints the grid, checks or unchecks all categories
' or clients, and takes checked invoices off the memorized list. Every handler uses the same
' timing wrapper: it calls MethodTimeLogger.Enter, starts a Stopwatch, sends any escaping
' exception to Fault and rethrows it, and logs the elapsed milliseconds in Finally. The check-all
' handlers share the form state bIsLoading, bCheckChange, curCatIdx and curCIdx, and they set it
' before calling LoadRecurringInvoices.
Imports System.Reflection
Imports AlmeVo
Imports SharedObjects
Imports Reports
Imports APClasses

Partial Public Class frmRecurringInvoices
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declararations"

#End Region

    ''' <summary>
    ''' Confirms the deletion, deletes the category row, clears that category from invoices, and
    ''' only then removes the list item. The inner Try shows failures in a message box, so they
    ''' never reach the outer logging Catch, and Exit Try still lets the outer Finally log the
    ''' timing.
    ''' </summary>
    Private Sub DeleteCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteCategoryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' With no selection, l_ListItem is Nothing and reading its Value throws; the inner
                ' Catch then shows that message. The usual menu path avoids this because
                ' mnuCategories_Opening disables this item when nothing is selected.
                Dim l_ListItem As Common_Objects.ListItem = CType(clstCategories.SelectedItem, Common_Objects.ListItem)
                Dim sErr As String = ""
                Dim sSQL As String = ""
                ' Answering No leaves through Exit Try before any SQL is built or run.
                If MsgBox("Are you sure that you wish to permanently delete this category", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.No Then
                    Exit Try
                End If
                ' The category row is deleted first, and the invoice update is only built in the
                ' Else branch, so a failed delete leaves the invoices untouched.
                sSQL = "DELETE FROM RecurringInvoiceCategories WHERE CategoryID = " & xNullFunctions.iNull(l_ListItem.Value, 1, True)
                If DT.ExecuteSQL(sSQL, sErr, Nothing) = False Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Try
                Else
                    ' Invoices that pointed at the deleted category get RecInvCategoryID 0, the
                    ' same value DjButton1_Click writes when an invoice is taken off the memorized
                    ' list.
                    sSQL = "UPDATE Invoices SET RecInvCategoryID = 0 WHERE RecInvCategoryID = " & xNullFunctions.iNull(l_ListItem.Value, 0, True)
                End If
                ' sSQL now holds the UPDATE. If it fails, the category row is already gone from
                ' the table, but the list item stays because the removal below is skipped.
                If DT.ExecuteSQL(sSQL, sErr, Nothing) = False Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Try
                End If
                ' This line is reached only when both statements succeeded.
                clstCategories.Items.Remove(l_ListItem)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            ' Only exceptions raised outside the inner Try, such as from the Enter call, arrive
            ' here; they are recorded and rethrown to the caller.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Edit and Delete are usable only while clstCategories has a selected item, which keeps the
    ''' delete handler from running without one through this menu.
    ''' </summary>
    Private Sub mnuCategories_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mnuCategories.Opening
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If clstCategories.SelectedItem Is Nothing = False Then
                EditCategoryToolStripMenuItem.Enabled = True
                DeleteCategoryToolStripMenuItem.Enabled = True
            Else
                EditCategoryToolStripMenuItem.Enabled = False
                DeleteCategoryToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the whole client rectangle with the theme gradient on every repaint.
    ''' </summary>
    Private Sub frmRecurringInvoices_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Call ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item share this handler, so both print the same way.
    ''' </summary>
    Private Sub mniPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click, mniPrint.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            PrintList()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Temporarily reshapes dgMain for printing: it hides the check column and inserts a 60-pixel
    ''' blank spacer column. It then builds a DataGridReport from the grid and restores the check
    ''' column on every path. The Finally block removes the spacer whether the report succeeded,
    ''' failed or threw, so the grid returns to its on-screen layout.
    ''' </summary>
    Private Sub PrintList()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim l_spacer As DataGridViewColumn = Nothing
            Try
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' The check-box column is hidden so it does not appear in the printed report.
                dgMain.Columns(colCheck.Index).Visible = False
                l_spacer = New DataGridViewTextBoxColumn
                l_spacer.HeaderText = ""
                l_spacer.Width = 60
                l_spacer.MinimumWidth = 60
                l_spacer.Name = "colSpacer"
                ' Inserting at colLastUsed.Index places the spacer directly left of that column.
                ' For example, if colLastUsed is at index 5, the spacer takes index 5 and
                ' colLastUsed moves to 6.
                Call dgMain.Columns.Insert(colLastUsed.Index, l_spacer)

                Dim report As New DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), CType(dgMain, Object), "Memorized Invoices", "", 2, 0)
                Dim sErr As String = ""
                ' On a False result the check column is shown again before sErr is displayed, and
                ' Exit Try still runs the Finally that removes the spacer.
                If report.RunReport(sErr) = False Then
                    dgMain.Columns(colCheck.Index).Visible = True
                    MsgBox(sErr, MsgBoxStyle.Information, gBrandName)
                    Exit Try
                End If
                dgMain.Columns(colCheck.Index).Visible = True
                ' The check column is restored before the viewer opens, so the form's grid is back
                ' to normal while the report is shown.
                Call ReportGenUtility.Functions.ShowReportViewer(report, False)
                Me.Cursor = Cursors.Default
                Application.DoEvents()
            Catch ex As Exception
                dgMain.Columns(colCheck.Index).Visible = True
                MsgBox(ex.Message)
            Finally
                If l_spacer Is Nothing = False Then
                    If dgMain.Columns.Contains(l_spacer) Then
                        dgMain.Columns.Remove(l_spacer)
                    End If
                End If
            End Try
            ' The cursor is reset here as well, because on the failure and exception paths the
            ' reset inside the inner Try was skipped.
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Checks every category and reloads the invoices. bIsLoading stays True only while the items
    ''' are checked and is cleared before the reload. bCheckChange stays True through
    ''' LoadRecurringInvoices and is cleared after it. The box itself is forced back to Checked.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            chkCheckAll.Checked = True
            bIsLoading = True
            bCheckChange = True
            Dim i As Integer
            For i = 0 To clstCategories.Items.Count - 1
                clstCategories.SetItemChecked(i, True)
            Next
            ' Records the selected category index and sets the client index to -1. The client
            ' handlers do the reverse, so at most one of the two indexes is set after any of these
            ' handlers.
            curCatIdx = clstCategories.SelectedIndex
            curCIdx = -1
            bIsLoading = False
            Call LoadRecurringInvoices()
            bCheckChange = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks every category and reloads. Setting Checked back to False raises CheckedChanged
    ''' again when the box had been checked, so the body runs once nested inside itself. That nested
    ''' run finds the box already False and raises nothing further.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            chkUncheckAll.Checked = False
            bIsLoading = True
            bCheckChange = True
            Dim i As Integer
            For i = 0 To clstCategories.Items.Count - 1
                clstCategories.SetItemChecked(i, False)
            Next
            curCatIdx = clstCategories.SelectedIndex
            curCIdx = -1
            bIsLoading = False
            Call LoadRecurringInvoices()
            bCheckChange = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Client-list counterpart of chkCheckAll_CheckedChanged: it checks all clients and reloads.
    ''' </summary>
    Private Sub chkClntCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkClntCheckAll.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            chkClntCheckAll.Checked = True
            bIsLoading = True
            bCheckChange = True
            Dim i As Integer
            For i = 0 To clstClients.Items.Count - 1
                clstClients.SetItemChecked(i, True)
            Next
            ' The selected client index is kept and the category index is cleared to -1.
            curCIdx = clstClients.SelectedIndex
            curCatIdx = -1
            bIsLoading = False
            Call LoadRecurringInvoices()
            bCheckChange = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Client-list counterpart of chkUncheckAll_CheckedChanged, with the same re-raised
    ''' CheckedChanged when Checked is set back to False.
    ''' </summary>
    Private Sub chkClntUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkClntUncheckAll.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            chkClntUncheckAll.Checked = False
            bIsLoading = True
            bCheckChange = True
            Dim i As Integer
            For i = 0 To clstClients.Items.Count - 1
                clstClients.SetItemChecked(i, False)
            Next
            curCIdx = clstClients.SelectedIndex
            curCatIdx = -1
            bIsLoading = False
            Call LoadRecurringInvoices()
            bCheckChange = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Takes every row whose column-0 cell is True off the memorized list. It clears Recurring,
    ''' UsePrevAmounts and RecInvCategoryID, and stamps LastModified with the database server time
    ''' (GETDATE) and ModifiedBy with gUsr.RefID. The row leaves the grid only after its update
    ''' reports no error.
    ''' </summary>
    Private Sub DjButton1_Click(sender As Object, e As EventArgs) Handles DjButton1.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sSQL As String = ""
            ' Checked rows are gathered into al first, so dgMain.RemoveRow never runs while
            ' AllRows is being enumerated.
            Dim al As New ArrayList
            For Each Dr As DataGridViewRow In dgMain.AllRows
                If CBool(dgMain.GetCellValue(Dr, 0)) = True Then
                    al.Add(Dr)
                End If
            Next
            ' When nothing is checked, no confirmation is shown and nothing changes.
            If al.Count > 0 Then
                If MsgBox("Are you sure you want to remove these checked Memorized Invoices?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Removal") = MsgBoxResult.Yes Then
                    Dim sErr As String = ""
                    For Each Row As DataGridViewRow In al
                        ' Each row's Tag must hold an Invoice; DirectCast throws
                        ' InvalidCastException for anything else, and the outer Catch logs and
                        ' rethrows it.
                        Dim iv As Invoice = DirectCast(Row.Tag, Invoice)
                        sSQL = "UPDATE Invoices SET Recurring = 0, UsePrevAmounts = 0, RecInvCategoryID = 0, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE InvoiceID = " & xNullFunctions.iNull(iv.InvoiceID, 1, True)
                        ' Success is judged only by sErr being non-empty after DT.Update, so it is
                        ' cleared before each call to keep an earlier message from being mistaken
                        ' for a new failure.
                        sErr = ""
                        DT.Update(sSQL, sErr)
                        If sErr <> "" Then
                            MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                            ' Processing stops at the first failure. Rows already updated are gone
                            ' from the grid, while the failing row and any later ones stay there,
                            ' still checked.
                            Exit For
                        End If
                        dgMain.RemoveRow(Row)
                    Next
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    Private Sub dgMain_Click(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMain.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

End Class
