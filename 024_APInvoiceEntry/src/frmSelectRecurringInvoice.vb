' Shows a modal picker listing the memorized invoices for one client and vendor, so the user can
' start from one of them or cancel to create a new invoice. The constructor keeps the supplied
' data rows and fills in the prompt text. Load turns each row into a grid row whose Tag holds an
' Invoice built from it, and SelectedInvoice reads that Tag back from the first selected row. The
' Select button, the menu item, a double-click and the Enter key all end in btnSelect_Click, which
' sets DialogResult. Each event handler and LoadCell uses the same wrapper: log entry, start a
' stopwatch, log and rethrow any fault, then log the elapsed time in Finally.
Imports APClasses
Imports Common_Objects
Imports System.Windows.Forms
Imports IFX = AlmeVo.xNullFunctions
Imports Caliber.AP.Forms

Public Class frmSelectRecurringInvoice

    ''' <summary>
    ''' Reference to the caller's rows, read only when Load fills the grid, so the collection must
    ''' still hold its rows when the form loads.
    ''' </summary>
    Private mDRC As DataRowCollection
    Private ClientName As String
    Private VendorName As String
    ''' <summary>
    ''' Prompt template; the constructor replaces the [ClientName] and [VendorName] tokens before
    ''' showing it in Label1.
    ''' </summary>
    Private lblText As String = "One or more memorized invoices exists for the selected client ([ClientName]) and vendor ([VendorName]).  Please select a memorized invoice or click 'Cancel' to create a new invoice record."
    ''' <summary>
    ''' True until the first Activated event, so column auto-sizing happens only once and not on
    ''' every return of focus.
    ''' </summary>
    Private bIsFirst As Boolean = True

    Public Sub New(ByVal drc As DataRowCollection, ByVal cName As String, ByVal vName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mDRC = drc
        ClientName = cName
        VendorName = vName
        ' The replacements run in sequence, so a client name that itself contains "[VendorName]"
        ' also gets that token replaced by the vendor name in the second call.
        Me.Label1.Text = Me.lblText.Replace("[ClientName]", Me.ClientName).Replace("[VendorName]", Me.VendorName)
    End Sub

    ''' <summary>
    ''' Returns the Invoice stored in the Tag of the first selected row, or Nothing when no row is
    ''' selected. It does not look at DialogResult, so a caller must check DialogResult to tell
    ''' Select from Cancel.
    ''' </summary>
    Public ReadOnly Property SelectedInvoice() As Invoice
        Get
            If Me.dgMain.SelectedRows.Count > 0 Then
                SelectedInvoice = CType(Me.dgMain.SelectedRows.Item(0).Tag, Invoice)
            Else
                SelectedInvoice = Nothing
            End If
        End Get
    End Property

    Private Sub frmSelectRecurringInvoice_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Finds this handler's MethodInfo by its name string and exact parameter types. Renaming
        ' the method or changing its signature without updating the string makes GetMethod return
        ' Nothing for the logger.
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("frmSelectRecurringInvoice_Activated", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try

            ' WinForms raises Load before the first Activated, so the grid already holds its rows
            ' when the columns are sized to fit them.
            If Me.bIsFirst Then
                Me.dgMain.AutoResizeColumns()
                Me.bIsFirst = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("frmSelectRecurringInvoice_Activated", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            ' Rethrows the same exception after logging, keeping its stack trace, so the caller
            ' still sees the failure.
            Throw
        Finally
            perfStopwatch.Stop()
            ' In Finally so the elapsed time is logged whether the handler succeeded or threw.
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("frmSelectRecurringInvoice_Activated", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    Private Sub frmSelectRecurringInvoice_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("frmSelectRecurringInvoice_Load", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try

            Dim drr As DataGridViewRow
            Dim ino As Invoice

            ' Starts from an empty grid. The rows added below are built by hand, so their cell
            ' values must follow the designer's column order.
            Me.dgMain.Rows.Clear()

            For Each drn As DataRow In mDRC
                drr = New DataGridViewRow
                ' The full Invoice is built from the data row using the shared connection settings
                ' and the current user's RefID. Keeping it on the grid row lets SelectedInvoice
                ' return the object and not just the displayed text.
                ino = New Invoice(drn, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                drr.Tag = ino
                ' Values follow the grid's column order: category, total and date. For example, an
                ' InvoiceTotal of 1234.5 shows as "$1,234.50" under an en-US culture, and the date
                ' uses the current culture's short date form.
                drr.CreateCells(Me.dgMain, IFX.sNull(drn("Category")), CStr(FormatCurrency(IFX.decNull(drn("InvoiceTotal")))), CStr(CDate(IFX.dNull(drn("InvoiceDate"))).ToShortDateString))
                Me.dgMain.Rows.Add(drr)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("frmSelectRecurringInvoice_Load", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            perfStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("frmSelectRecurringInvoice_Load", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("btnSelect_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try

            ' Three outcomes: a selected row gives OK, which closes the modal dialog. An empty
            ' grid gives Cancel, since there is nothing to pick. Rows with none selected show a
            ' warning and leave the dialog open.
            If Me.dgMain.SelectedRows.Count > 0 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                If Me.dgMain.Rows.Count = 0 Then
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Else
                    MsgBox("You must first select a memorized invoice. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("btnSelect_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            perfStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("btnSelect_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("btnCancel_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try

            ' Setting DialogResult on a form shown with ShowDialog closes it. Any row that is
            ' still selected stays readable through SelectedInvoice.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("btnCancel_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            perfStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("btnCancel_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Handles both the menu item and a double-click on the grid. It routes through btnSelect so
    ''' the selection checks stay in one place. A double-click with no row selected therefore gives
    ''' the same warning as the button.
    ''' </summary>
    Private Sub SelectToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectToolStripMenuItem.Click, dgMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("SelectToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try
            btnSelect.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("SelectToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            perfStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("SelectToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub ViewLineItemsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewLineItemsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("ViewLineItemsToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try
            Dim SQL As String = ""

            ' Does nothing when no row is selected, so the menu command is silently ignored in
            ' that case.
            If Me.dgMain.SelectedRows.Count > 0 Then
                Dim ino As Invoice = CType(Me.dgMain.SelectedRows.Item(0).Tag, Invoice)
                Dim ds As New DataSet
                Dim message As String = ""
                ' A fresh line-item form is created on each call and disposed once its modal
                ' display returns.
                Dim f As New frmShowRecurringInvoiceLineItems
                Dim drn As DataRow

                f.dgMain.Rows.Clear()

                ' An empty LineItems collection means the items have not been fetched yet. They
                ' are loaded from the database and added to the invoice, so viewing the same
                ' invoice again skips the query. An invoice that truly has no items is queried
                ' every time.
                If ino.LineItems.Count = 0 Then
                    ' The invoice ID is passed through iNull and appended to the EXEC text as a
                    ' number.
                    SQL = "EXEC LoadInvoiceLineItems " & IFX.iNull(ino.InvoiceID)
                    ' Fills a table named "ILI" in ds. The status text goes into message, and the
                    ' loop below reads that table by name.
                    Globals.DT.SelectFill(SQL, "ILI", ds, message)
                    For Each drn In ds.Tables("ILI").Rows
                        Dim item As New InvoiceLineItem(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, drn)

                        ' The empty row is added and tagged before its cells are filled, because
                        ' LoadCell always writes into the grid's last row.
                        f.dgMain.Rows.Add()
                        f.dgMain.Rows.Item(f.dgMain.Rows.Count - 1).Tag = item
                        With item
                            ' LoadCell turns the expense GL account and cost center IDs into names
                            ' through database lookups. Every other value is written as given,
                            ' with money amounts already formatted as currency.
                            LoadCell(f.dgMain, "colCode", .VendorCode)
                            LoadCell(f.dgMain, "colDescription", .Description)
                            LoadCell(f.dgMain, "colLongDescription", .LongDescription)
                            LoadCell(f.dgMain, "colExpenseGLAccount", .ExpenseGLAccountID)
                            LoadCell(f.dgMain, "colExtendedPrice", FormatCurrency(.Amount))
                            LoadCell(f.dgMain, "colCostCenter", .CostCenterID)
                            LoadCell(f.dgMain, "colQuantity", .Quantity)
                            LoadCell(f.dgMain, "colUnitOfMeasure", .UnitOfMeasure)
                            LoadCell(f.dgMain, "colUnitPrice", FormatCurrency(.UnitPrice))
                            LoadCell(f.dgMain, "col1099Item", .Is1099Item)
                            LoadCell(f.dgMain, "colAdjustment", FormatCurrency(.Adjustment))
                            LoadCell(f.dgMain, "colWorkOrderNum", .WorkOrderNumber)
                            LoadCell(f.dgMain, "colVendorCredit", .VendorCredit)
                        End With
                        ' Caches the item on the invoice so later views use the else branch below.
                        ino.LineItems.Add(item)
                    Next
                Else
                    ' The cached path fills the same columns in the same order. LoadCell still
                    ' runs one account-name query and one cost-center-name query per row.
                    Dim itm As InvoiceLineItem
                    For Each itm In ino.LineItems
                        f.dgMain.Rows.Add()
                        f.dgMain.Rows.Item(f.dgMain.Rows.Count - 1).Tag = itm
                        With itm
                            LoadCell(f.dgMain, "colCode", .VendorCode)
                            LoadCell(f.dgMain, "colDescription", .Description)
                            LoadCell(f.dgMain, "colLongDescription", .LongDescription)
                            LoadCell(f.dgMain, "colExpenseGLAccount", .ExpenseGLAccountID)
                            LoadCell(f.dgMain, "colExtendedPrice", FormatCurrency(.Amount))
                            LoadCell(f.dgMain, "colCostCenter", .CostCenterID)
                            LoadCell(f.dgMain, "colQuantity", .Quantity)
                            LoadCell(f.dgMain, "colUnitOfMeasure", .UnitOfMeasure)
                            LoadCell(f.dgMain, "colUnitPrice", FormatCurrency(.UnitPrice))
                            LoadCell(f.dgMain, "col1099Item", .Is1099Item)
                            LoadCell(f.dgMain, "colAdjustment", FormatCurrency(.Adjustment))
                            LoadCell(f.dgMain, "colWorkOrderNum", .WorkOrderNumber)
                            LoadCell(f.dgMain, "colVendorCredit", .VendorCredit)
                        End With
                    Next
                End If
                ' Blocks until the user closes the line-item form.
                f.ShowDialog()
                f.Dispose()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("ViewLineItemsToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            perfStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("ViewLineItemsToolStripMenuItem_Click", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Writes value into the column named colName of the last row of dg. It scans the columns by
    ''' name, and if none matches it writes nothing. For example, "colCostCenter" with value 12 runs
    ''' "EXEC GetCostCenterName 12" and shows the returned name. If the lookup fails, the cell gets
    ''' an empty string.
    ''' </summary>
    Private Sub LoadCell(ByRef dg As DataGridView, ByVal colName As String, ByVal value As Object)
        ' The ByRef DataGridView parameter must be matched with MakeByRefType, or this reflection
        ' lookup would not find LoadCell.
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("LoadCell", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DataGridView).MakeByRefType(), GetType(String), GetType(Object)}, Nothing), "AP.New Invoice Entry", New Object() {dg, colName, value}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try

            Dim m As String = ""
            Dim k As String = ""
            ' Index of the last row; this relies on the caller having just added the row it wants
            ' filled.
            Dim i As Integer = dg.Rows.Count - 1
            Dim SQL As String = ""
            For Each col As DataGridViewColumn In dg.Columns
                If col.Name = colName Then
                    If colName = "colExpenseGLAccount" Then
                        SQL = "EXEC GetAccountName " & IFX.iNull(value)
                        ' SelectScalarString returns True on success and puts the name in k, with
                        ' a status message in m. On False the cell is cleared so it never shows a
                        ' raw ID.
                        If Globals.DT.SelectScalarString(SQL, k, m) Then
                            dg.Rows.Item(i).Cells(col.Index).Value = k
                        Else
                            dg.Rows.Item(i).Cells(col.Index).Value = ""
                        End If
                    ElseIf colName = "colCostCenter" Then
                        SQL = "EXEC GetCostCenterName " & IFX.iNull(value)
                        If Globals.DT.SelectScalarString(SQL, k, m) Then
                            dg.Rows.Item(i).Cells(col.Index).Value = k
                        Else
                            dg.Rows.Item(i).Cells(col.Index).Value = ""
                        End If
                    Else

                        ' Columns without a lookup receive the value unchanged, whether it is
                        ' already formatted text, a number or a Boolean.
                        dg.Rows.Item(i).Cells(col.Index).Value = value
                    End If
                    ' Stops after the first column whose name matches.
                    Exit For
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("LoadCell", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DataGridView).MakeByRefType(), GetType(String), GetType(Object)}, Nothing), ex)
            Throw
        Finally
            perfStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("LoadCell", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DataGridView).MakeByRefType(), GetType(String), GetType(Object)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Marks Enter as handled to block the grid's default move to the next row. Because
    ''' SuppressKeyPress is not set, the KeyPress handler below still sees the Enter and performs
    ''' the selection.
    ''' </summary>
    Private Sub dgMain_KeyDown(sender As Object, e As KeyEventArgs) Handles dgMain.KeyDown
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("dgMain_KeyDown", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.KeyEventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("dgMain_KeyDown", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.KeyEventArgs)}, Nothing), ex)
            Throw
        Finally
            perfStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("dgMain_KeyDown", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.KeyEventArgs)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub dgMain_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgMain.KeyPress
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("dgMain_KeyPress", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.KeyPressEventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try
            ' Chr(Keys.Enter) is the carriage-return character that KeyPress reports for the Enter
            ' key. Pressing Enter therefore acts like the Select button, including its warning
            ' when no row is selected.
            If e.KeyChar = Chr(Keys.Enter) Then
                btnSelect.PerformClick()
                e.Handled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("dgMain_KeyPress", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.KeyPressEventArgs)}, Nothing), ex)
            Throw
        Finally
            perfStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("dgMain_KeyPress", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.KeyPressEventArgs)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub frmSelectRecurringInvoice_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("frmSelectRecurringInvoice_Paint", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try
            ' Repaints the gradient background across the whole client area on every Paint event.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("frmSelectRecurringInvoice_Paint", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), ex)
            Throw
        Finally
            perfStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("frmSelectRecurringInvoice_Paint", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.PaintEventArgs)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Only records entry, faults and elapsed time. The current selection is read when needed by
    ''' SelectedInvoice and btnSelect_Click.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmSelectRecurringInvoice).GetMethod("dgMain_SelectionChanged", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim perfStopwatch = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSelectRecurringInvoice).GetMethod("dgMain_SelectionChanged", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            perfStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSelectRecurringInvoice).GetMethod("dgMain_SelectionChanged", System.Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), perfStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
End Class
