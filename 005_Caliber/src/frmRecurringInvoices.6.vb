' Helper routines and menu, grid and checkbox handlers for the memorized-invoice form, built
' around a shared data object `DT` and the current user `gUsr`. The helpers build SQL text by
' concatenation, run it through `DT`'s scalar, update and insert calls, and return empty strings
' or fallback values when a call reports failure. `ApprovalsAndActions` instead fills an invoice's
' pending-approval and workflow-action collections in memory. The handlers act on the invoice
' object stored in the selected `dgMain` row's `Tag` or on the category list `clstCategories`, and
' write to the database before they touch the in-memory objects or the controls. Every method
' wraps its body in `MethodTimeLogger` `Enter`/`Fault`/`Log` calls around a `Stopwatch`, so an
' escaping exception is logged and then rethrown.
Imports System.Data.OleDb
Imports Common_Objects
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports ControlsLib
Imports ControlsLib.Controls.XtraCore
Imports Serilog
Imports DevExpress.XtraEditors
Imports System.Reflection
Imports DevExpress.Utils.CommonDialogs.Internal
Imports SharedObjects
Partial Public Class frmRecurringInvoices
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Functions/Methods"


    ''' <summary>
    ''' Adds one pending approval and one workflow action per pass, all stamped with the current
    ''' user and time. When num is 2 the loop runs for i = 1 and 2 and adds two of each, while num
    ''' of 0 or 1 adds nothing. Only inv's collections are changed.
    ''' </summary>
    Private Sub ApprovalsAndActions(ByVal ApproverType As APClasses.Approval.ApproverTypes, ByVal num As Integer, ByRef inv As APClasses.Invoice)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", {ApproverType, num, inv}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'these are approvals that needs to be added as they will be 'onetime used' to push through the invoice.
            'that is why we skipped the first approval (the first approval is always delcared and handled by the state of the invoice)
            'so now we are just making sure we have a pending approval for each of the extras (these extra records will want all of the same approvals)
            If num > 1 Then
                For i = 1 To num
                    'CREATE PENDING APPROVAL
                    Dim a As New APClasses.Approval(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    a.ApprovalDate = Now
                    a.ApproverID = gUsr.RefID
                    a.ApproverName = gUsr.DisplayFL
                    a.ApproverRefType = AlmeVo.Enums.UserTypes.User
                    a.ApproverType = ApproverType
                    a.ClientID = inv.ClientID
                    a.InvoiceID = inv.InvoiceID
                    a.State = AlmeVo.Enums.ObjectStates.Active
                    inv.PendingApprovals.Add(a)


                    'PEND THE ACTION
                    Dim w As New WorkFlowAction
                    w.ActionDate = Now
                    ' The nested `IIf` maps AP to APApproval and Manager to ManagerApproval, and
                    ' sends any other approver type to BoardApproval. `IIf` evaluates every branch
                    ' and returns Object, so the result is converted on assignment.
                    w.ActionType = IIf(ApproverType = APClasses.Approval.ApproverTypes.AP, AlmeVo.Enums.WorkFlowActionTypes.APApproval, IIf(ApproverType = APClasses.Approval.ApproverTypes.Manager, AlmeVo.Enums.WorkFlowActionTypes.ManagerApproval, AlmeVo.Enums.WorkFlowActionTypes.BoardApproval))
                    w.ItemID = inv.InvoiceID
                    w.ItemType = AlmeVo.Enums.WorkFlowItemTypes.Invoice
                    w.Notes = ""
                    ' Builds the note label with the same AP/Manager/otherwise-Board mapping as
                    ' the action type, replacing the empty note set just above.
                    w.Notes = gUsr.DisplayFL & " overrode all remaining " & IIf(ApproverType = APClasses.Approval.ApproverTypes.AP, "AP", IIf(ApproverType = APClasses.Approval.ApproverTypes.Manager, "Manager", "Board")) & " approvals (via 'generate memorized invoice' process)."
                    w.PersonID = gUsr.RefID
                    w.PersonType = Common_Objects.WorkFlowAction.PersonTypes.Employee
                    inv.NewWorkFlowActions.Add(w)


                Next i
            End If

        Catch ex As Exception
            ' A bare `Throw` rethrows the exception with its original stack trace after the fault
            ' is logged.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on success, on failure and on early `Return`, so elapsed time is logged for
            ' every call.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the `GenerateInvoiceNumber` procedure for a number for the client and posting date. It
    ''' returns the scalar text when `SelectScalarString` reports success, otherwise an empty
    ''' string, and the error text in `sTempErrOut` is not passed on.
    ''' </summary>
    Private Function AutoGenerateInvoiceNumber(ByVal cID As Integer, ByVal postingdate As Date) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", {cID, postingdate}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim sTempRefNumOut As String
            Dim sTempErrOut As String
            Dim sSQL As String
            sTempRefNumOut = ""
            sTempErrOut = ""
            sSQL = ""
            ' The arguments are inlined as SQL literals by `iNull` and `dNull`, so the procedure
            ' call is a single text command.
            sSQL = "EXEC GenerateInvoiceNumber " & AlmeVo.xNullFunctions.iNull(cID, 1) & ", " & AlmeVo.xNullFunctions.dNull(postingdate, 1)
            If DT.SelectScalarString(sSQL, sTempRefNumOut, sTempErrOut) = True Then
                Return sTempRefNumOut
            Else
                Return ""
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Function

    ''' <summary>
    ''' A non-empty pName is returned unchanged without touching the database. Because VB string
    ''' comparison treats Nothing like "", a Nothing name also falls through to the
    ''' `dbo.GetPayeeName` lookup, and a failed lookup yields "".
    ''' </summary>
    Private Function GetPayeeName(pType As AlmeVo.Enums.ObjectTypes, pID As Integer, pName As String) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", {pType, pID, pName}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If pName <> "" Then Return pName
            Dim sTempRefNumOut As String
            Dim sTempErrOut As String
            Dim sSQL As String
            sTempRefNumOut = ""
            sTempErrOut = ""
            sSQL = ""
            sSQL = "SELECT dbo.GetPayeeName(" & AlmeVo.xNullFunctions.iNull(pType) & ", " & AlmeVo.xNullFunctions.iNull(pID) & ")"
            If DT.SelectScalarString(sSQL, sTempRefNumOut, sTempErrOut) = True Then
                Return sTempRefNumOut
            Else
                Return ""
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Function

    ''' <summary>
    ''' Reads the client's current `APGLAccountID`. The passed APAccountID comes back only when
    ''' `SelectScalarInteger` returns False. On success the value read is returned even if it equals
    ''' the 0 the variable starts with.
    ''' </summary>
    Private Function GetCurrentAPAccountID(ClientID As Integer, APAccountID As Integer) As Integer
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", {ClientID, APAccountID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim lTempAcctNumOut As Integer = 0
            Dim sTempErrOut As String
            Dim sSQL As String
            sTempErrOut = ""
            sSQL = ""
            sSQL = "SELECT APGLAccountID FROM Clients WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(ClientID)
            Dim blnOK = DT.SelectScalarInteger(sSQL, lTempAcctNumOut, sTempErrOut)
            If blnOK = True Then
                Return lTempAcctNumOut
            Else
                Return APAccountID
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Function
#End Region

#Region "Events"

    ''' <summary>
    ''' Every change in either direction rebuilds the list through `LoadRecurringInvoices`.
    ''' </summary>
    Private Sub chkSchedule_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchedule.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            LoadRecurringInvoices()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the memorized description of the selected invoice, which is held in the row's `Tag`.
    ''' With no row selected nothing happens.
    ''' </summary>
    Private Sub EditDescriptionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditDescriptionToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim inv As APClasses.Invoice = dgMain.SelectedRows(0).Tag
                ' `InputBox` returns "" on Cancel, so cancelling and clearing the text both leave
                ' the description as it was.
                Dim sDesc As String = InputBox("Please enter a description for this invoice:", "Memorized Invoice Description", inv.RecurringDescription)

                Dim sTempErrOut As String = ""
                Dim sSQL As String = ""

                ' The database is written first. The invoice object and the grid cell change only
                ' after `DT.Update` reports success, and a failed update leaves both untouched
                ' with no message.
                If sDesc <> "" And sDesc <> inv.RecurringDescription Then
                    sSQL = "UPDATE Invoices SET RecurringDescription = " & AlmeVo.xNullFunctions.sNull(sDesc) & " WHERE InvoiceID = " & AlmeVo.xNullFunctions.iNull(inv.InvoiceID)
                    If DT.Update(sSQL, sTempErrOut) = True Then
                        inv.RecurringDescription = sDesc
                        dgMain.SetCellValue(dgMain.SelectedRows(0), colDescription.Index, sDesc)
                        dgMain.Refresh()
                    End If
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

    ''' <summary>
    ''' With a row selected, a double-click runs the View Line Items menu handler through
    ''' `PerformClick`, so both entry points share one code path.
    ''' </summary>
    Private Sub dgMain_DoubleClick(sender As Object, e As EventArgs) Handles dgMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgMain.SelectedRows.Count > 0 Then
                ViewLineItemsToolStripMenuItem.PerformClick()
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
    ''' Takes one of two paths by `DT.UseNewAPProcess`. The new path loads a recurrence through
    ''' `APInvoiceEntry`, shows the config dialog and saves on OK. The other path edits the four Sch
    ''' fields of the invoice directly.
    ''' </summary>
    Private Sub EditScheduleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditScheduleToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgMain.SelectedRows.Count > 0 Then
                If DT.UseNewAPProcess Then
                    Dim inv As APClasses.Invoice = dgMain.SelectedRows(0).Tag
                    Dim persist = New APApplicationLayer.APInvoiceEntry(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL)
                    Dim rc = persist.Recurrence(inv.InvoiceID)
                    ' `SaveRecurrence` receives the same rc instance that was handed to the
                    ' dialog, and nothing is read back from frm.
                    Dim frm As New APForms.Forms.frmRecurringInvoiceConfig(rc, persist.RecurrenceCatagories)
                    If frm.ShowDialog() = DialogResult.OK Then
                        ' Save errors are shown in a message box and not rethrown, so the outer
                        ' `Fault` logger does not record them.
                        Try
                            persist.SaveRecurrence(rc)
                        Catch ex As Exception
                            XtraMessageBox.Show(ex.Message, "Error Saving Recurrence", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                Else
                    Dim inv As APClasses.Invoice = dgMain.SelectedRows(0).Tag

                    Dim frm As New frmSetSchedule

                    Dim sTempErrOut As String = ""
                    Dim sSQL As String = ""

                    ' The dialog is seeded from the invoice's current schedule so OK without
                    ' changes writes the same values back.
                    frm.Frequency = inv.SchFrequency
                    frm.StartDate = inv.SchStartDate
                    frm.EndType = inv.SchEndType
                    frm.EndDate = inv.SchEndDate

                    If frm.ShowDialog = DialogResult.OK Then
                        ' One `UPDATE` writes frequency, start, end type and end date together, so
                        ' they change as a unit in the database.
                        sSQL = "UPDATE Invoices SET SchFrequency = " & AlmeVo.xNullFunctions.iNull(frm.Frequency) & ", SchStartDate = " & AlmeVo.xNullFunctions.dNull(frm.StartDate) & ", SchEndType = " & AlmeVo.xNullFunctions.iNull(frm.EndType) & ", SchEndDate = " & AlmeVo.xNullFunctions.dNull(frm.EndDate) & " WHERE InvoiceID = " & AlmeVo.xNullFunctions.iNull(inv.InvoiceID)
                        If DT.Update(sSQL, sTempErrOut) = True Then
                            ' Values are copied into inv only after the update succeeds, keeping
                            ' the in-memory invoice matched to the stored row. On failure the
                            ' error text is shown instead.
                            With frm
                                inv.SchFrequency = .Frequency
                                inv.SchStartDate = .StartDate
                                inv.SchEndType = .EndType
                                inv.SchEndDate = .EndDate
                            End With
                        Else
                            MsgBox(sTempErrOut, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        End If
                    End If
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

    ''' <summary>
    ''' Adds a category after asking for its name. Cancel or an empty name does nothing.
    ''' </summary>
    Private Sub AddCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddCategoryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim sNewCat As String = ""
            Dim sTempErrOut As String = ""
            Dim sSQL As String = ""
            Dim li As Common_Objects.ListItem

            ' The inner `Try` turns any error in the add step into a message box, so only failures
            ' outside it reach the outer `Fault` logging and rethrow.
            Try
                sNewCat = InputBox("Please enter the new Category:", "Enter New Category", "")
                If sNewCat <> "" Then



                    ' Rejects a name whose Text already matches an existing item by `=`, before
                    ' any database write. `Exit Sub` still runs the outer `Finally`, so the timing
                    ' is logged.
                    For i As Integer = 0 To Me.clstCategories.Items.Count - 1
                        If CType(Me.clstCategories.Items(i), Common_Objects.ListItem).Text = sNewCat Then
                            MsgBox("This category already exists.  Please try again.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Duplicate Entry")
                            Exit Sub
                        End If
                    Next i


                    sSQL = "INSERT INTO RecurringInvoiceCategories(Category) VALUES (" & AlmeVo.xNullFunctions.sNull(sNewCat) & ")"

                    ' refId starts at 0, is passed to `InsertUnique`, and after a successful
                    ' insert becomes the new list item's value.
                    Dim refId = 0
                    If Not DT.InsertUnique(sSQL, sTempErrOut, refId) Then
                        MsgBox(sTempErrOut, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    li = New Common_Objects.ListItem(sNewCat, refId)
                    ' The new category goes to the top of the list, unchecked.
                    Me.clstCategories.Items.Insert(0, li)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Renames the selected category. The prompt starts empty, so the user retypes the full name,
    ''' and an empty or unchanged name does nothing.
    ''' </summary>
    Private Sub EditCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditCategoryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim cat As Common_Objects.ListItem
            Dim sNewCat As String = ""
            Dim sTempErrOut As String = ""
            Dim sSQL As String = ""
            Dim idx As Integer

            Try
                ' With no selection, cat is Nothing. Since `And` evaluates both sides, reading
                ' `cat.Text` raises an exception, which the inner `Catch` shows as a message box.
                cat = Me.clstCategories.SelectedItem
                sNewCat = InputBox("Please enter the revised Category:", "Edit Category", "")
                If sNewCat <> "" And sNewCat <> cat.Text Then
                    sSQL = "UPDATE RecurringInvoiceCategories SET Category = " & AlmeVo.xNullFunctions.sNull(sNewCat) & " WHERE CategoryID = " & AlmeVo.xNullFunctions.iNull(cat.Value)
                    ' On a failed `ExecuteSQL` the error is shown and the handler exits before the
                    ' list item's text is changed.
                    If DT.ExecuteSQL(sSQL, sTempErrOut) = False Then MsgBox(sTempErrOut, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub
                    cat.Text = sNewCat
                    ' The index and check state are taken before `Remove`. Reinserting at that
                    ' index with that state shows the new Text while keeping position and check
                    ' mark.
                    idx = Me.clstCategories.Items.IndexOf(cat)
                    Dim bWasChecked As Boolean = Me.clstCategories.GetItemChecked(idx)
                    Me.clstCategories.Items.Remove(cat)
                    Me.clstCategories.Items.Insert(idx, cat, bWasChecked)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

#End Region

End Class
