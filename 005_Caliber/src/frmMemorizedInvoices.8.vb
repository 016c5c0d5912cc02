' Supports the memorized (recurring) invoice form: it adds override approvals and workflow actions
' to an invoice, asks the database for generated invoice numbers, payee names and a client's AP
' account, and edits a recurrence's description and schedule. Every method uses the same wrapper:
' it logs entry with its arguments, times the body with a stopwatch, logs and rethrows any fault,
' and logs the elapsed time in Finally. Schedule edits go from the selected grid row's Tag DataRow
' to DisplayRecurringConfig, which saves the recurrence. It then updates the in-memory
' _memorizedInvoices cache (client, then category, then recurrence, then DataRow) through
' ChangeCacheCategory and ChangeCacheUseAmount.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Abstracts.AP.Invoice
Imports Abstracts.AP.Recurrence
Imports APBusiness
Imports APClasses
Imports APForms.Forms
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports DevExpress.XtraGrid.Columns

Partial Public Class frmMemorizedInvoices
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Adds num matching pairs to the invoice passed ByRef: a pending Approval stamped with the
	''' current user, and a WorkFlowAction that records the override. Nothing is saved here; the
	''' entries stay in the invoice's PendingApprovals and NewWorkFlowActions collections.
	''' </summary>
	Private Sub ApprovalsAndActions(ByVal ApproverType As APClasses.Approval.ApproverTypes, ByVal num As Integer, ByRef inv As APClasses.Invoice)
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {ApproverType, num, inv}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               Dim i As Integer
               ' The loop runs only when num exceeds 1, and it runs 1 To num inclusive. A num of 0
               ' or 1 adds nothing, and a num of 3 adds three approvals and three actions.
               If (num > 1) Then
                   For i = 1 To num
                       ' Each pass builds a new Approval on the shared connection settings, so the
                       ' entries are separate objects and not one object added again.
                       Dim appOver As Approval = New APClasses.Approval(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, Globals.gUsr.RefID)
                       appOver.ApprovalDate = Now
                       appOver.ApproverID = Globals.gUsr.RefID
                       appOver.ApproverName = Globals.gUsr.DisplayFL
                       appOver.ApproverRefType = UserTypes.CaliberUser
                       appOver.ApproverType = ApproverType
                       appOver.ClientID = inv.ClientID
                       appOver.InvoiceID = inv.InvoiceID
                       ' Marked as Add so that a later save of the invoice treats each approval as
                       ' a new record.
                       appOver.State = ObjectStates.Add
                       inv.PendingApprovals.Add(appOver)

                       Dim paWF3 As Common_Objects.WorkFlowAction = New Common_Objects.WorkFlowAction()
                       paWF3.ActionDate = Now
                       ' The nested IIf maps AP to APOverride and Manager to ManagerOverride, and
                       ' any other approver type falls to BoardOverride. IIf evaluates every
                       ' branch and returns Object, which is converted on assignment.
                       paWF3.ActionType = IIf(ApproverType = Approval.ApproverTypes.AP, WorkFlowActionTypes.APOverride, IIf(ApproverType = Approval.ApproverTypes.Manager, WorkFlowActionTypes.ManagerOverride, WorkFlowActionTypes.BoardOverride))
                       paWF3.ItemID = inv.InvoiceID
                       paWF3.ItemType = WorkFlowItemTypes.Invoices
                       paWF3.Notes = ""
                       ' Overwrites the empty note just set. The label uses the same AP, Manager
                       ' and otherwise Board mapping as the action type above.
                       paWF3.Notes = Globals.gUsr.DisplayFL & " overrode all remaining " & IIf(ApproverType = Approval.ApproverTypes.AP, "AP", IIf(ApproverType = Approval.ApproverTypes.Manager, "Manager", "Board")) & " approvals (via 'generate memorized invoice' process)."
                       paWF3.PersonID = Globals.gUsr.RefID
                       paWF3.PersonType = Common_Objects.WorkFlowAction.PersonTypes.Employee
                       inv.NewWorkFlowActions.Add(paWF3)
                   Next
               End If
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               ' A bare Throw keeps the original stack trace after the fault has been logged.
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Sub
	''' <summary>
	''' Asks the GenerateInvoiceNumber stored procedure for a number for this client and posting
	''' date. It returns an empty string when the query reports failure, so callers must treat "" as
	''' no number.
	''' </summary>
	Private Function AutoGenerateInvoiceNumber(ByVal cID As Integer, ByVal postingdate As Date) As String
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {cID, postingdate}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               Dim ret As String = ""
               Dim q As String = ""
               Dim err As String = ""
               ' The SQL text is built by concatenation, and the client ID and date are formatted
               ' through iNull and dNull.
               q = "EXEC GenerateInvoiceNumber " & iNull(cID, 1) & ", " & dNull(postingdate, 1)

               ' SelectScalarString fills ret by reference and reports success as a Boolean. The
               ' err text it returns is not used here.
               If Globals.DT.SelectScalarString(q, ret, err) = True Then
                   Return ret
               Else
                   Return ""
               End If
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Function
	''' <summary>
	''' Returns the supplied name when it is not blank, and otherwise looks the payee up through the
	''' database function dbo.GetPayeeName by type and ID.
	''' </summary>
	Private Function GetPayeeName(ByVal pType As ObjectTypes, ByVal pID As Integer, ByVal pName As String) As String
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {pType, pID, pName}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               ' A name that is already known skips the database round trip entirely.
               If pName <> "" Then Return pName
               Dim ret As String = ""
               Dim q As String = ""
               Dim err As String = ""
               q = "SELECT dbo.GetPayeeName(" & iNull(pType, 1) & ", " & iNull(pID, 1) & ")"

               If Globals.DT.SelectScalarString(q, ret, err) = True Then
                   Return ret
               Else
                   ' A failed lookup yields "" and not an exception, so a missing payee shows as
                   ' blank.
                   Return ""
               End If
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Function
	''' <summary>
	''' Prefers the AP GL account stored on the client record. The passed APAccountID is only a
	''' fallback, used when the scalar query does not succeed.
	''' </summary>
	Private Function GetCurrentAPAccountID(ByVal ClientID As Integer, ByVal APAccountID As Integer) As Integer
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {ClientID, APAccountID}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               Dim loc As Integer = 0
               Dim err As String = ""
               Dim qt As String = ""
               qt = "SELECT APGLAccountID FROM Clients WHERE ClientID = " & iNull(ClientID, 1)
               ' For example, if the Clients row gives 17 the method returns 17 whatever was
               ' passed. If the query fails and 42 was passed, it returns 42.
               If Globals.DT.SelectScalarInteger(qt, loc, err) = True Then Return loc
               Return APAccountID
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Function
	Private Sub chkSchedule_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSchedule.CheckedChanged
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               ' Toggling the schedule checkbox reloads the whole recurring invoice list.
               LoadRecurringInvoices()
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Sub
	''' <summary>
	''' Renames the selected row's recurrence through an input box. It saves a full recurrence
	''' rebuilt from the row's columns, then mirrors the new name into the row and the grid.
	''' </summary>
	Private Sub EditDescriptionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditDescriptionToolStripMenuItem.Click
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               If (dgMain.SelectedRows.Count > 0) Then
                   Dim data As New APApplicationLayer.APInvoiceEntry(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, Globals.gUsr.RefID, Globals.gUsr.Username, Globals.gUsr.Password, Globals.gUsr.DisplayFL)
                   ' Each grid row carries its source DataRow in Tag, and all fields for the save
                   ' are read from that row.
                   Dim dr As DataRow = dgMain.SelectedRows(0).Tag
                   Dim des As String = sNull(dr("RecurringDescription"))
                   ' An empty recurrence is filled from every stored column so that the save
                   ' writes the current schedule, category and amount settings along with the new
                   ' name, not blanks.
                   Dim newItem As RecurrenceABS = APFactory.GetEmptyRecurrence
                   newItem.RecurrenceName = InputBox("Please enter a description for this invoice:", "Memorized Invoice Description", des)
                   ' InputBox returns "" both on Cancel and on a cleared entry, so either one
                   ' leaves without saving. Exit Sub inside Try still runs Finally, so the timing
                   ' is logged.
                   If newItem.RecurrenceName = "" Then Exit Sub
                   newItem.RecurrenceID = iNull(dr("RecurrenceID"))
                   newItem.CategoryID = iNull(dr("CategoryID"))
                   newItem.InvoiceID = iNull(dr("InvoiceID"))
                   newItem.Frequency = iNull(dr("Frequency"))
                   newItem.StartDate = dNull(dr("StartDate"))
                   newItem.EndDate = dNull(dr("EndDate"))
                   newItem.UseAmounts = bNull(dr("UseAmounts"))
                   ' Save errors are shown to the user and swallowed here. The row and grid change
                   ' only after SaveRecurrence returns, so a failed save leaves the displayed name
                   ' unchanged.
                   Try
                       data.SaveRecurrence(newItem)
                       dr("RecurrenceName") = newItem.RecurrenceName
                       ' Both name columns are set so that later reads of either one match the
                       ' saved name.
                       dr("RecurringDescription") = newItem.RecurrenceName
                       dgMain.SetCellValue(dgMain.SelectedRows(0), colDescription.Index, newItem.RecurrenceName)
                       dgMain.Refresh()
                   Catch ex As Exception
                       XtraMessageBox.Show(ex.Message, "Error Saving Changes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                   End Try
               End If
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Sub
	''' <summary>
	''' A double-click only forwards to the View Line Items menu action, and only when a row is
	''' selected.
	''' </summary>
	Private Sub dgMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.DoubleClick
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               If dgMain.SelectedRows.Count > 0 Then
                   ViewLineItemsToolStripMenuItem.PerformClick()
               End If
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Sub
	''' <summary>
	''' Loads the recurrence for the invoice, shows the configuration dialog with the available
	''' categories, and on OK saves it. It then brings the cached row into line with any change of
	''' category or use-amounts flag.
	''' </summary>
	Private Sub DisplayRecurringConfig(ByVal clientID As Integer, ByVal invoiceID As Integer)
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {clientID, invoiceID}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               Dim data As New APApplicationLayer.APInvoiceEntry(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, Globals.gUsr.RefID, Globals.gUsr.Username, Globals.gUsr.Password, Globals.gUsr.DisplayFL)
               Dim recurr As RecurrenceABS = data.Recurrence(invoiceID)
               ' The old category and flag are captured before the dialog opens, and they are
               ' compared with the recurrence after the save to decide which cache updates to run.
               Dim _oldcatid As Integer = recurr.CategoryID
               Dim _olduseamounts As Boolean = recurr.UseAmounts
               ' Using disposes the dialog whatever the outcome, including Cancel or an exception.
               Using dlg As frmRecurringInvoiceConfig = New frmRecurringInvoiceConfig(recurr, data.RecurrenceCatagories)
               If dlg.ShowDialog() = DialogResult.OK Then
                   Try
                       data.SaveRecurrence(recurr)
                       ' The category move must run before the use-amounts update.
                       ' ChangeCacheUseAmount looks the row up under the new category, and it
                       ' finds the row only after ChangeCacheCategory has moved it there.
                       If _oldcatid <> recurr.CategoryID Then
                           ChangeCacheCategory(clientID, recurr.RecurrenceID, recurr.CategoryID, recurr.Category, _oldcatid)
                       End If
                       If _olduseamounts <> recurr.UseAmounts Then
                           ChangeCacheUseAmount(clientID, recurr.CategoryID, recurr.RecurrenceID, recurr.UseAmounts)
                       End If
                   Catch ex As Exception
                       XtraMessageBox.Show(ex.Message, "Error Saving Recurrence", MessageBoxButtons.OK, MessageBoxIcon.Error)
                   End Try
               End If
               End Using
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Sub
	''' <summary>
	''' Sets UseAmounts on the cached row when one exists. A row not in the cache is silently
	''' skipped, and the grid is not redrawn here.
	''' </summary>
	Private Sub ChangeCacheUseAmount(ByVal clientID As Integer, ByVal categoryID As Integer, ByVal recurrenceID As Integer, ByVal useAmounts As Boolean)
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {clientID, categoryID, recurrenceID, useAmounts}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               Dim dr As DataRow = GetCacheData(clientID, categoryID, recurrenceID)
               If dr IsNot Nothing Then
                   dr("UseAmounts") = useAmounts
               End If
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Sub
	''' <summary>
	''' Walks the three-level cache one key at a time and returns Nothing as soon as any level is
	''' missing, instead of letting the dictionary throw on an absent key.
	''' </summary>
	Private Function GetCacheData(ByVal clientID As Integer, ByVal categoryID As Integer, ByVal recurrenceID As Integer) As DataRow
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {clientID, categoryID, recurrenceID}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               Dim dr As DataRow
               ' For example, client 5 with no category 9 returns Nothing at the second check,
               ' even if recurrence 12 exists under another category.
               If Not _memorizedInvoices.ContainsKey(clientID) Then Return Nothing
               If Not _memorizedInvoices(clientID).ContainsKey(categoryID) Then Return Nothing
               If Not _memorizedInvoices(clientID)(categoryID).ContainsKey(recurrenceID) Then Return Nothing
               dr = _memorizedInvoices(clientID)(categoryID)(recurrenceID)
               Return dr
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Function
	''' <summary>
	''' Moves a cached row from the old category bucket to the new one and updates its CategoryID
	''' and Category columns to match. It then redraws the list so the row appears under its new
	''' group.
	''' </summary>
	Private Sub ChangeCacheCategory(ByVal clientID As Integer, ByVal recurrenceID As Integer, ByVal categoryIDNew As Integer, ByVal categoryDesc As String, ByVal categoryIDOld As Integer)
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {clientID, recurrenceID, categoryIDNew, categoryDesc, categoryIDOld}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               ' AndAlso stops at the first missing level, so a recurrence that is not cached
               ' under the old category leaves the cache and the display untouched.
               If _memorizedInvoices.ContainsKey(clientID) AndAlso _memorizedInvoices(clientID).ContainsKey(categoryIDOld) AndAlso _memorizedInvoices(clientID)(categoryIDOld).ContainsKey(recurrenceID) Then
                   Dim dr As DataRow = _memorizedInvoices(clientID)(categoryIDOld)(recurrenceID)
                   dr("CategoryID") = categoryIDNew
                   dr("Category") = categoryDesc
                   ' The row is removed from the old bucket before it is added to the new one, so
                   ' it is never listed under two categories. The old bucket stays in place even
                   ' when it becomes empty.
                   _memorizedInvoices(clientID)(categoryIDOld).Remove(recurrenceID)
                   AddCacheData(clientID, categoryIDNew, recurrenceID, dr)
                   ' The redraw happens only after the move, so the display reflects the new
                   ' grouping.
                   DisplayRecurringInvoices()
               End If
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Sub
	''' <summary>
	''' Opens the schedule editor for the selected row, using the invoice and client IDs stored on
	''' the row's DataRow. It does nothing when no row is selected.
	''' </summary>
	Private Sub EditScheduleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditScheduleToolStripMenuItem.Click
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sender, e}, False)
           Dim stopwatch As Stopwatch = Stopwatch.StartNew()
           Try
               If (dgMain.SelectedRows.Count = 0) Then Exit Sub
               Dim dr As DataRow = dgMain.SelectedRows(0).Tag
               ' The IDs are read through iNull with the same second argument used elsewhere in
               ' this form.
               Dim invoiceID As Integer = iNull(dr("InvoiceID"), 1)
               Dim clientID As Integer = iNull(dr("ClientID"), 1)
               DisplayRecurringConfig(clientID, invoiceID)
           Catch ex As System.Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
               Throw
           Finally
               stopwatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Memorized Invoices")
           End Try

	End Sub
   End Class
