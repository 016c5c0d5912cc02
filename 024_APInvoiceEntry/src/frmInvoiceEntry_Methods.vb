' Partial form class holding helper routines for an accounts-payable invoice entry screen. The
' main routine copies a recurring invoice template into the current invoice. It loads the
' template's line items from the database when it has none, clones each one as a new unsaved line,
' adds a grid row per line and fills its cells. It then selects the header combos whose ids match
' the template and asks a stored procedure for a fresh invoice number. The other helpers reload
' the vendor list while keeping the selection, turn Enter into Tab, join email addresses from a
' stored procedure and release the TIFF viewer button. Each method follows the same pattern: it
' logs entry, times its body with a stopwatch, logs and rethrows any fault, and logs the elapsed
' time in Finally even when an exception escapes.
Imports System.ComponentModel
Imports APClasses
Imports Common_Objects
Imports CommonClasses
Imports ControlsLib
Imports EventFactory
Imports AlmeVo
Imports LoggingService
Imports Reports
Imports sharedobjects
Imports DevExpress.XtraEditors
Imports Common_Objects.Classes
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports AP___Invoice_Entry.APClasses
Imports DevExpress.Utils
Imports AP___Invoice_Entry.InvoiceEntry

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'Line Item Grid Columns

    Private Sub LoadThisRecurringInvoice(ByVal inv As APClasses.Invoice)
        ' The template is passed to the entry log as the only argument; the Finally block records
        ' elapsed time whether loading succeeds or throws.
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", {inv}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Failures while loading are logged and shown to the user as a warning instead of
            ' propagating, so FsThemeFix still runs; only exceptions escaping this inner block
            ' reach the outer fault-and-rethrow.
            Try
                If inv IsNot Nothing Then
                    ' A template with no line items gets them from the database by its InvoiceID,
                    ' and they are appended to inv.LineItems itself, so the caller's object is
                    ' changed. The grid's Master rows are cleared first so the rows added below
                    ' start from empty.
                    If inv.LineItems.Count = 0 Then
                        mLISource.Tables("Master").Rows.Clear()
                        Dim ds As New DataSet
                        Dim ErrMsg As String = ""
                        Dim sSQL As String = ""
                        sSQL = "EXEC LoadInvoiceLineItems " & xNullFunctions.iNull(inv.InvoiceID, 1, True)
                        Call DT.SelectFill(sSQL, "ILI", ds, ErrMsg)
                        For Each r As DataRow In ds.Tables("ILI").Rows
                            Dim il As New InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, r)
                            inv.LineItems.Add(il)
                            'set budgeted item flag
                            For Each gl As ListItem In arGLExpense
                                If gl.Value = il.ExpenseGLAccountID Then
                                    il.IsBudgetedItem = xNullFunctions.bNull(gl.Tag, 0, True)
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                    ' Lines are rebuilt as new objects with InvoiceID and LineItemID set to 0, so
                    ' the new invoice holds no references to the template's rows.
                    curInvoice.LineItems.Clear()
                    For Each li As InvoiceLineItem In inv.LineItems
                        Dim iNewli As New InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                        With li
                            iNewli.Adjustment = .Adjustment
                            ' A nonzero RecNextAmount overrides Amount: Amount 100 with
                            ' RecNextAmount 120 gives 120, while RecNextAmount 0 keeps 100.
                            iNewli.Amount = IIf(.RecNextAmount = 0, .Amount, .RecNextAmount)
                            iNewli.AmountApplied = .AmountApplied
                            iNewli.CostCenterID = .CostCenterID
                            iNewli.Description = .Description
                            iNewli.LongDescription = .LongDescription
                            iNewli.ExpenseGLAccountID = .ExpenseGLAccountID
                            iNewli.InvoiceID = 0
                            iNewli.Is1099Item = .Is1099Item
                            iNewli.IsBudgetedItem = .IsBudgetedItem
                            iNewli.LineItemID = 0
                            iNewli.PaymentAmount = .PaymentAmount
                            ' PostingDate is not taken from the template; it is set from dNull of
                            ' Nothing.
                            iNewli.PostingDate = xNullFunctions.dNull(Nothing, 0, True)
                            ' Quantity is copied only when previous amounts are reused; otherwise
                            ' the new line keeps its own default.
                            If inv.UsePrevAmounts = True Then
                                iNewli.Quantity = .Quantity
                            End If
                            iNewli.RemainingBalance = .RemainingBalance
                            iNewli.State = Enums.ObjectStates.SavedUnchanged
                            iNewli.UnitOfMeasure = .UnitOfMeasure
                            iNewli.UnitPrice = .UnitPrice
                            iNewli.VendorCode = .VendorCode
                            iNewli.VendorCodeID = .VendorCodeID
                            iNewli.VendorCredit = .VendorCredit
                            curInvoice.LineItems.Add(iNewli)
                        End With
                    Next
                    ' For each line a Master row is added and the data source reset before the
                    ' line is assigned to Me.Item at its index, so the row exists before the
                    ' assignment.
                    For Each ili As InvoiceLineItem In curInvoice.LineItems
                        'verify appropriate number of rows
                        If mLISource Is Nothing Then
                            BuildLineItemSource()
                        End If
                        mLISource.Tables("Master").Rows.Add()
                        ResetDataSource()
                        Me.Item(curInvoice.LineItems.IndexOf(ili)) = ili

                        'get values that are not mapped and override regular heritage
                        If Not inv.UsePrevAmounts Then ili.Amount = 0

                        'add values on the grid
                        Dim thisRow As Integer = curInvoice.LineItems.IndexOf(ili) + 1
                        With ili
                            LoadCell(thisRow, colCode, .VendorCode)
                            LoadCell(thisRow, colDescription, .Description)
                            LoadCell(thisRow, colLongDescription, .LongDescription)
                            LoadCell(thisRow, colExpenseGLAccount, .ExpenseGLAccountID)
                            ' Extended price follows the same RecNextAmount-over-Amount rule as
                            ' the line's amount when previous amounts are used, and is 0
                            ' otherwise.
                            LoadCell(thisRow, colExtendedPrice, IIf(inv.UsePrevAmounts, IIf(.RecNextAmount = 0, .Amount, .RecNextAmount), 0))
                            LoadCell(thisRow, colCostCenter, .CostCenterID)
                            If inv.UsePrevAmounts Then LoadCell(thisRow, colQuantity, .Quantity)
                            LoadCell(thisRow, colUnitofMeasure, .UnitOfMeasure)
                            LoadCell(thisRow, colUnitPrice, .UnitPrice)
                            LoadCell(thisRow, col1099Item, .Is1099Item)
                            LoadCell(thisRow, colAdjustment, .Adjustment)
                            LoadCell(thisRow, colVendorCredit, .VendorCredit)
                            ' Both the vendor credit and manual vendor credit cells receive the
                            ' same VendorCredit value.
                            LoadCell(thisRow, colManualVendorCredit, .VendorCredit)

                            ' The grid is refreshed once per line, inside the loop.
                            gvILIS.RefreshData()
                        End With
                    Next
                    'set the total
                    UpdateTotal()
                    ' Each header combo is set by scanning for the first item whose value matches
                    ' the template's id; with no match the current selection is left unchanged.
                    For i = 0 To cboBankGLAccounts.Items.Count - 1
                        Dim l As ListItem = Me.cboBankGLAccounts.Items(i)
                        If inv.PaymentGLAccountID1 = CInt(l.Value) Then
                            cboBankGLAccounts.SelectedIndex = i
                            Exit For
                        End If
                    Next
                    For i = 0 To cboPaymentMethods.Items.Count - 1
                        Dim l As ListItem = Me.cboPaymentMethods.Items(i)
                        If inv.PaymentTypeID = CInt(l.Value) Then
                            cboPaymentMethods.SelectedIndex = i
                            Exit For
                        End If
                    Next
                    For i = 0 To cmbCostCenter.Items.Count - 1
                        Dim c As ComboObj = cmbCostCenter.Items(i)
                        If inv.PaymentCCID = c.ID Then
                            cmbCostCenter.SelectedIndex = i
                            Exit For
                        End If
                    Next
                    For i = 0 To cboPaymentTerms.Items.Count - 1
                        Dim l As ListItem = Me.cboPaymentTerms.Items(i)
                        If inv.AcctTermID = CInt(l.Value) Then
                            cboPaymentTerms.SelectedIndex = i
                            Exit For
                        End If
                    Next
                    'check do not combine payments check
                    chkCombine.Checked = inv.CombinePayments
                    chkRecurring.Checked = True
                    chkUsePreviousAmounts.Checked = inv.UsePrevAmounts
                    ' A new invoice number is generated rather than copied; the date sent is
                    ' PostingDate for cash-basis invoices and InvoiceDate otherwise.
                    txtInvoiceNumber.Text = AutoGenerateInvoiceNumber(inv.ClientID, IIf(inv.APBasis = Enums.AccountingBasis.Cash, inv.PostingDate, inv.InvoiceDate))
                    'select recurring invoice info
                    For i = 0 To cboRecurringCategory.Items.Count - 1
                        If xNullFunctions.iNull(CType(cboRecurringCategory.Items(i), ListItem).Value, 0, True) = inv.RecInvCategoryID Then
                            cboRecurringCategory.SelectedIndex = i
                            Exit For
                        End If
                    Next
                    ' These fields mark the form as working from a recurring template and remember
                    ' its id. The schedule fields are copied so the new invoice carries the same
                    ' recurrence.
                    mIsRecurringInvoice = True
                    'set recurring invoice id
                    mRecurringInvoiceID = inv.InvoiceID
                    'set the schedule information
                    curInvoice.SchFrequency = inv.SchFrequency
                    curInvoice.SchStartDate = inv.SchStartDate
                    curInvoice.SchEndType = inv.SchEndType
                    curInvoice.SchEndDate = inv.SchEndDate
                End If
                ' Focus goes to the first visible column of the first row; a failure here is only
                ' logged as a warning and does not show the load-failure message.
                Try
                    For Each col As GridColumn In gvILIS.Columns
                        If col.VisibleIndex = 0 Then
                            gvILIS.FocusedRowHandle = 0
                            gvILIS.SelectRow(0)
                            gvILIS.SelectCell(0, col)
                            gvILIS.FocusedColumn = col
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                    _logger.ForContext("MethodName", System.Reflection.MethodInfo.GetCurrentMethod.Name).Warning(ex, ex.Message)
                End Try
            Catch ex As Exception
                _logger.ForContext("MethodName", System.Reflection.MethodInfo.GetCurrentMethod.Name).Warning(ex, ex.Message)
                XtraMessageBox.Show("The recurring invoice could not be fully loaded." & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the scalar from GenerateInvoiceNumber, or an empty string when SelectScalarString
    ''' reports failure; the error text is discarded. Callers may pass an invoice date rather than a
    ''' posting date, depending on the accounting basis.
    ''' </summary>
    Private Function AutoGenerateInvoiceNumber(ByVal cID As Integer, ByVal postingDate As Date) As String
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", {cID, postingDate}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim retStr As String = ""
            Dim ErrorString As String = ""
            Dim sSQL As String = ""
            'set up the SQL Statement
            sSQL = "EXEC GenerateInvoiceNumber " & xNullFunctions.iNull(cID, 1, True) & "," & xNullFunctions.dNull(postingDate, 1, True)

            Return If(DT.SelectScalarString(sSQL, retStr, ErrorString), retStr, "")
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function
    ''' <summary>
    ''' Sets the TIFF viewer toggle button back to its released state after the viewer closes.
    ''' </summary>
    Private Sub ClosedTiffViewer()
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Me.bbiTiffViewer.Down = False
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the current vendor and the combo's enabled state across a full reload of the vendor
    ''' list. bSelecting is set for the duration of the reload and cleared at the end.
    ''' </summary>
    Private Sub ReloadVendors()
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            'called by the Vendor Shortcut Form, if it has changed
            'reload the vendor list
            Dim ActiveStatus As Boolean = cboVendors.Enabled
            bSelecting = True
            Dim id As Integer = 0
            If cboVendors.SelectedItem IsNot Nothing Then
                id = (CType(cboVendors.SelectedItem, APClasses.InvoiceEntry.Vendor).Id)
            End If
            LoadVendors(Nothing)
            ' An id of 0 means no vendor was selected, so nothing is reselected; if the old vendor
            ' is no longer in the list, the selection stays as LoadVendors left it.
            If id > 0 Then
                For i = 0 To cboVendors.Items.Count - 1
                    If (CType(cboVendors.Items(i), APClasses.InvoiceEntry.Vendor).Id = id) Then
                        cboVendors.Selectedindex = i
                        Exit For
                    End If
                Next
            End If
            ' Both vendor combos get back the enabled state that cboVendors had before the reload.
            cboVendors.Enabled = ActiveStatus
            cboVendorCode.Enabled = ActiveStatus
            bSelecting = False
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", {msg, keyData}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' When the setting is on, Enter sends a Tab keystroke, and returning True marks the
            ' key as handled so the base class does not also process it; all other keys go to the
            ' base implementation.
            If mFS.UseEnterKeyAsTabKey AndAlso keyData = Keys.Enter Then
                Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function
    ''' <summary>
    ''' Joins the EmailAddress column of each returned row with "; " in row order: rows "a" and "b"
    ''' give "a; b". The result is empty when the query fails or returns no rows.
    ''' </summary>
    Private Function GetEmailAddresses(id As Integer, type As Enums.ObjectTypes) As String
        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.New Invoice Entry", {id, type}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim Addresses As String = ""
            Dim ds As New DataSet
            Dim ErrorMessage As String = ""
            Dim sSQL As String = ""
            sSQL = "EXEC GetEmailAddressesFromID " & xNullFunctions.iNull(id, 1, True) & ", " & xNullFunctions.iNull(type, 1, True)
            If DT.SelectFill(sSQL, "E", ds, ErrorMessage) Then
                For Each r As DataRow In ds.Tables("E").Rows
                    If Addresses = "" Then
                        Addresses = xNullFunctions.sNull(r("EmailAddress"), 0, True)
                    Else
                        Addresses &= "; " & xNullFunctions.sNull(r("EmailAddress"), 0, True)
                    End If
                Next
            End If
            Return Addresses
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function
End Class
