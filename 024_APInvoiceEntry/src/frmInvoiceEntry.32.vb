' Event handlers for the invoice entry form. Payee combo changes update the view buttons and
' reload payment methods. Leaving a payee combo can offer a matching recurring invoice to load.
' The view buttons open detail or edit dialogs, and the approval checkboxes are turned off again
' whenever the user's role lacks the matching permission. Every handler follows one pattern:
' MethodTimeLogger.Enter, a stopwatch, the work, FsThemeFix, Fault plus rethrow on error, and a
' Finally that logs the elapsed milliseconds. The recurring check is gated by the form flags
' bVendorLeaving and bDontCheckForRecurring, which it sets itself.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports APClasses
Imports APClasses.InvoiceEntry
Imports CaliberDocuments
Imports CommonObjects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports Common_Objects
Imports CaliberPrinting
Imports MCBClasses
Imports ControlsLib
Imports StaticObjects
Imports SharedObjects
Imports System.Diagnostics
Imports LoggingService
Imports System.Reflection
Imports Serilog

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Runs on every index change of the owner combo, including changes made from code while the
    ''' list is being filled.
    ''' </summary>
    Private Sub cboOwners_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOwners.SelectedIndexChanged

        ' Entry is logged with the module name and the raw event arguments before any work, so a
        ' fault is always preceded by an Enter record.
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        ' The stopwatch is read in the Finally block, so the logged time covers both successful
        ' and failed runs.
        Dim sw = Stopwatch.StartNew()

        Try

            pbViewOwner.Visible = (cboOwners.SelectedItem IsNot Nothing) And rdoHomeowner.Checked
            pbViewOwner.Visible = False

            If pbViewOwner.Visible AndAlso cboOwners.SelectedItem IsNot Nothing Then

                Dim selectedVendor As ListItem = TryCast(cboOwners.SelectedItem, ListItem)

                LoadPaymentMethodsForSelectedVendor()

            End If

            ' FsThemeFix is the last step on the success path of each handler here; an exception
            ' skips it and goes straight to Fault.
            FsThemeFix()

        Catch ex As Exception
            ' Fault records the exception against this method, and the bare Throw rethrows it with
            ' its original stack trace intact.
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            ' The Finally block runs even when the Catch rethrows, so every call gets a timing
            ' entry.
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub


    ''' <summary>
    ''' Keeps the employee view button in step with the selection and refreshes the payment methods
    ''' for the chosen employee.
    ''' </summary>
    Private Sub cboEmployees_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboEmployees.SelectedIndexChanged

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            ' VB's And does not short-circuit, so both sides are evaluated. The button shows only
            ' when an item is selected and the Employee radio is checked.
            pbViewEmployee.Visible = (cboEmployees.SelectedItem IsNot Nothing) And rEmployee.Checked

            ' Only one payee-type view button should be visible, so showing the employee one hides
            ' the vendor, other-payee and owner buttons.
            If pbViewEmployee.Visible Then
                pbViewVendor.Visible = False
                pbViewOtherPayee.Visible = False
                pbViewOwner.Visible = False
            End If

            ' Called on every change, including when the selection becomes empty, so the
            ' payment-method list is refreshed even with no employee chosen.
            LoadPaymentMethodsForSelectedVendor()

            FsThemeFix()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Shared Leave handler for the client and payee combos. On a new, empty invoice it looks up
    ''' recurring invoices for the chosen client and payee, and it loads the one the user picks.
    ''' </summary>
    Private Sub TestForRecurringInvoices(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboClients.Leave, cboEmployees.Leave, cboOtherPayees.Leave, cboOwners.Leave

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try

            Dim strError As String
            Dim dsResults As System.Data.DataSet
            Dim strSQL As String
            Dim strPayeeName As String = Nothing

            Dim i As Int32
            Dim iItemCount As Int32

            Try
                strSQL = ""
                ' An Exit Sub here still runs the outer Finally, so the call is timed. It skips
                ' the reset of bVendorLeaving and FsThemeFix at the end.
                If bVendorLeaving = True Then Exit Sub
                If bDontCheckForRecurring = True Then Exit Sub
                ' The flag is set before any lookup, so every later Leave event returns early
                ' until something resets it. The popup is offered at most once per reset.
                bDontCheckForRecurring = True
                ' sender is typed Object, so .Name is resolved late-bound at run time; only a
                ' sender named cboVendors sets bVendorLeaving.
                If sender.Name = "cboVendors" Then
                    bVendorLeaving = True
                End If

                ' A per-user AP option can turn the popup off completely.
                If Globals.APUserOptions.AllowRecurringPopup = False Then Exit Sub
                'Lets get a count of ILIS items.
                iItemCount = 0
                ' A row counts as entered if its Amount is nonzero, or else if its Expense GL
                ' Account is nonzero. Rows (Amount 0, GL 5010) and (Amount 12.50, GL 0) give a
                ' count of 2, while a row with both at 0 adds nothing.
                For i = 0 To gvILIS.RowCount - 1
                    If gvILIS.GetRow(i) IsNot Nothing Then
                        If xNullFunctions.decNull(gvILIS.GetRow(i)("Amount"), 0, True) <> 0 Then
                            iItemCount = iItemCount + 1
                        Else
                            If xNullFunctions.iNull(gvILIS.GetRow(i)("Expense GL Account"), 0, True) <> 0 Then
                                iItemCount = iItemCount + 1
                            End If
                        End If

                    End If
                Next

                ' The lookup runs only for an unsaved invoice (InvoiceID 0) with a client and no
                ' entered lines, so loading a recurring invoice cannot overwrite lines already
                ' typed in. And evaluates all three parts, so curInvoice must already exist.
                If cboClients.SelectedItem IsNot Nothing And Me.curInvoice.InvoiceID = 0 And iItemCount = 0 Then
                    dsResults = New System.Data.DataSet
                    strError = ""

                    strSQL = ""
                    ' The checked radio button picks the payee type. Each branch builds the same
                    ' procedure call from three integers: client ID, object type and payee ID, and
                    ' records a display name for the dialog.
                    If Me.rVendor.Checked = True And Me.cboVendors.SelectedItem IsNot Nothing Then
                        strSQL = "EXEC FindRecurringInvoices " & xNullFunctions.iNull(CType(Me.cboClients.SelectedItem, InvoiceClient).ClientID, 1, True) & ", " & xNullFunctions.iNull(Enums.ObjectTypes.Vendor, 1, True) & ", " & xNullFunctions.iNull(CType(Me.cboVendors.SelectedItem, Invoiceentry.Vendor).Id, 1, True)
                        strPayeeName = CType(Me.cboVendors.SelectedItem, Invoiceentry.Vendor).Name
                    ElseIf Me.rEmployee.Checked = True And Me.cboEmployees.SelectedItem IsNot Nothing Then
                        ' The employee combo can hold either Employee objects or ListItem
                        ' wrappers. The ID comes from EmployeeID or from ListItem.Value
                        ' accordingly.
                        If TypeOf (Me.cboEmployees.SelectedItem) Is Employee Then
                            strSQL = "EXEC FindRecurringInvoices " & xNullFunctions.iNull(CType(Me.cboClients.SelectedItem, InvoiceClient).ClientID, 1, True) & ", " & xNullFunctions.iNull(Enums.ObjectTypes.Employee, 1, True) & ", " & xNullFunctions.iNull(CType(Me.cboEmployees.SelectedItem, Employee).EmployeeID, 1, True)
                            strPayeeName = CType(Me.cboEmployees.SelectedItem, Employee).DisplayNameFL

                        ElseIf TypeOf (Me.cboEmployees.SelectedItem) Is ListItem Then

                            strSQL = "EXEC FindRecurringInvoices " & xNullFunctions.iNull(CType(Me.cboClients.SelectedItem, InvoiceClient).ClientID, 1, True) & ", " & xNullFunctions.iNull(Enums.ObjectTypes.Employee, 1, True) & ", " & xNullFunctions.iNull(CType(Me.cboEmployees.SelectedItem, ListItem).Value, 1, True)
                            strPayeeName = CType(Me.cboEmployees.SelectedItem, ListItem).Text

                        End If
                    ElseIf Me.rdoOtherPayee.Checked = True And Me.cboOtherPayees.SelectedItem IsNot Nothing Then
                        If TypeOf (Me.cboOtherPayees.SelectedItem) Is ListItem Then
                            ' The "<new payee>" placeholder entry is skipped, so strSQL stays
                            ' empty and no lookup runs for it.
                            If CType(Me.cboOtherPayees.SelectedItem, ListItem).Text <> "<new payee>" Then
                                strSQL = "EXEC FindRecurringInvoices " & xNullFunctions.iNull(CType(Me.cboClients.SelectedItem, InvoiceClient).ClientID, 1, True) & ", " & xNullFunctions.iNull(Enums.ObjectTypes.OtherPayee, 1, True) & ", " & xNullFunctions.iNull(CType(Me.cboOtherPayees.SelectedItem, ListItem).Value, 1, True)
                                strPayeeName = CType(Me.cboOtherPayees.SelectedItem, ListItem).Text
                            End If
                        ElseIf TypeOf (Me.cboOtherPayees.SelectedItem) Is Payee Then
                            If CType(cboOtherPayees.SelectedItem, Payee).PayeeName <> "<new payee>" Then
                                strSQL = "EXEC FindRecurringInvoices " & xNullFunctions.iNull(CType(Me.cboClients.SelectedItem, InvoiceClient).ClientID, 1, True) & ", " & xNullFunctions.iNull(Enums.ObjectTypes.OtherPayee, 1, True) & ", " & xNullFunctions.iNull(CType(Me.cboOtherPayees.SelectedItem, Payee).PayeeID, 1, True)
                                strPayeeName = CType(Me.cboOtherPayees.SelectedItem, Payee).PayeeName
                            End If
                        End If

                    ElseIf Me.rdoHomeowner.Checked And Me.cboOwners.SelectedItem IsNot Nothing Then

                        Dim v As Payee = TryCast(Me.cboOwners.SelectedItem, Payee)

                    End If
                    ' An empty strSQL means no branch produced a query, so the database is not
                    ' touched.
                    If strSQL <> "" Then
                        ' SelectFill fills a table named "RI" in dsResults. When it returns False,
                        ' nothing is shown and the error text is not displayed.
                        If Globals.DT.SelectFill(strSQL, "RI", dsResults, strError) Then
                            If dsResults.Tables("RI").Rows.Count > 0 Then
                                'OK...WAAAAY too much duplicated code here, but it is almost 10 pm
                                'and I am really, really tired of all this...
                                If strPayeeName IsNot Nothing Then
                                    ' The dialog receives the matching rows along with the client
                                    ' and payee names it displays.
                                    Dim frmSRI As New frmSelectRecurringInvoice(dsResults.Tables("RI").Rows, CType(cboClients.SelectedItem, InvoiceClient).ClientName, strPayeeName)

                                    ' The invoice loads only when the user confirms with OK and
                                    ' has actually selected a row.
                                    If frmSRI.ShowDialog() = DialogResult.OK Then
                                        If frmSRI.SelectedInvoice IsNot Nothing Then
                                            LoadThisRecurringInvoice(frmSRI.SelectedInvoice)
                                        End If
                                    End If
                                End If

                            End If

                        End If
                    End If

                End If
            Catch ex As Exception
                ' This inner catch logs the error with a MethodName property and swallows it, so
                ' lookup failures never reach the outer Fault and rethrow. The lines below still
                ' run.
                _logger.ForContext("MethodName", System.Reflection.MethodInfo.GetCurrentMethod.Name, False).Error(ex, ex.Message)
            End Try
            ' Clears the vendor flag so a later vendor Leave can run the check again;
            ' bDontCheckForRecurring is left set.
            bVendorLeaving = False
            FsThemeFix()


        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' The log dialog opens only for a saved invoice, one with a positive InvoiceID. New invoices
    ''' (ID 0) and a missing curInvoice do nothing.
    ''' </summary>
    Private Sub bbiInvoiceLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbiInvoiceLog.ItemClick

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try

            If Me.curInvoice IsNot Nothing Then
                If Me.curInvoice.InvoiceID > 0 Then
                    Dim f As New frmInvoiceLog(Me.curInvoice.InvoiceID)
                    f.ShowDialog()
                End If
            End If
            FsThemeFix()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the address dialog for the selected employee, but only when the selection is a
    ''' ListItem; a directly selected Employee object opens nothing.
    ''' </summary>
    Private Sub pbViewEmployee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbViewEmployee.Click

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try

            Dim emp As Employee
            If Me.cboEmployees.SelectedItem IsNot Nothing Then
                If TypeOf (Me.cboEmployees.SelectedItem) Is ListItem Then
                    ' The Employee is taken from the ListItem's Tag. A Tag of another type throws
                    ' InvalidCastException, and a Nothing Tag fails on emp.DisplayNameFL; both go
                    ' to Fault and are rethrown.
                    emp = CType(CType(Me.cboEmployees.SelectedItem, ListItem).Tag, Employee)
                    Dim frmA As New frmAddress(emp.DisplayNameFL, emp.Address, emp.EmployeeID)
                    frmA.ShowDialog()
                End If

            End If

            FsThemeFix()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub


    ''' <summary>
    ''' Opens the payee editor for a selected Payee and, after OK, rebuilds the other-payee list and
    ''' reselects the edited payee.
    ''' </summary>
    Private Sub pbViewOtherPayee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbViewOtherPayee.Click

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try


            If Me.cboOtherPayees.SelectedItem IsNot Nothing Then
                If TypeOf (Me.cboOtherPayees.SelectedItem) Is Payee Then
                    Dim frmP As New frmPayee(CType(Me.cboOtherPayees.SelectedItem, Payee), Nothing, False, False, Me.curClientID)
                    If frmP.ShowDialog = DialogResult.OK Then
                        'Reload the other payees list and select this one
                        Dim piID As Int32
                        ' The ID is captured before LoadOtherPayees replaces the combo items,
                        ' because the old selected object is gone after the reload.
                        piID = frmP.Payee.PayeeID
                        LoadOtherPayees()
                        ' The search starts at index 1, so the first item is never matched. If no
                        ' ID matches, the selection stays as LoadOtherPayees left it.
                        For i As Int32 = 1 To cboOtherPayees.Items.Count - 1

                            If CType(cboOtherPayees.Items(i), Payee).PayeeID = piID Then
                                cboOtherPayees.SelectedIndex = i
                                Exit For
                            End If
                        Next

                    End If
                End If


            End If

            FsThemeFix()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    Private Sub pbViewOwner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbViewOwner.Click

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try

            If Me.cboOwners.SelectedItem IsNot Nothing Then

                Dim selectedOwner As ListItem = TryCast(Me.cboOwners.SelectedItem, ListItem)

            End If


            FsThemeFix()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub


    ''' <summary>
    ''' Each EnabledChanged handler below undoes an enable when the user lacks the named role
    ''' property. Setting Enabled to False raises EnabledChanged again, but Enabled is then False,
    ''' so the second call skips the check and the recursion stops.
    ''' </summary>
    Private Sub chkAPApproved_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAPApproved.EnabledChanged

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            If Me.chkAPApproved.Enabled = True Then
                ' Requires the "Approve Invoices as AP" role property for the AP approval checkbox
                ' to stay enabled.
                If gUsr.CheckRoleProperty("Approve Invoices as AP", True) = False Then
                    Me.chkAPApproved.Enabled = False
                End If
            End If

            FsThemeFix()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Same guard as the AP checkbox, keyed to the board-member approval role property.
    ''' </summary>
    Private Sub chkBoardApproved_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBoardApproved.EnabledChanged

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try
            If Me.chkBoardApproved.Enabled = True Then
                If gUsr.CheckRoleProperty("Approve Invoices as Board Member", True) = False Then
                    Me.chkBoardApproved.Enabled = False
                End If
            End If


            FsThemeFix()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Same guard, keyed to the manager approval role property.
    ''' </summary>
    Private Sub chkMgrApproved_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMgrApproved.EnabledChanged

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try

            If Me.chkMgrApproved.Enabled = True Then
                If gUsr.CheckRoleProperty("Approve Invoices as Manager", True) = False Then
                    Me.chkMgrApproved.Enabled = False
                End If
            End If


            FsThemeFix()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Same guard for the on-hold checkbox, keyed to "Place Invoices on Hold".
    ''' </summary>
    Private Sub chkOnHold_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOnHold.EnabledChanged

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try

            If Me.chkOnHold.Enabled = True Then
                If gUsr.CheckRoleProperty("Place Invoices on Hold", True) = False Then
                    Me.chkOnHold.Enabled = False
                End If
            End If


            FsThemeFix()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

    ''' <summary>
    ''' Same guard for the GL posting checkbox, keyed to "Post Invoices to GL".
    ''' </summary>
    Private Sub chkPostToGL_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPostToGL.EnabledChanged

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try

            If Me.chkPostToGL.Enabled = True Then
                If gUsr.CheckRoleProperty("Post Invoices to GL", True) = False Then
                    Me.chkPostToGL.Enabled = False
                End If
            End If

            FsThemeFix()

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw

        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try

    End Sub

End Class
