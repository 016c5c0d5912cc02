' Imports accounts-payable invoices from XML files. The user builds a queue of file paths in
' lstFiles through Browse, which adds a path only after ValidateFile confirms the tables and
' columns that ReadXml infers. btnImport_Click asks for a workflow level, then re-reads each
' queued file and turns every Invoice row and its LineItem children into an APClasses.Invoice.
' Each invoice is checked by ValidateInfo, given the workflow actions the client's workflow
' definition allows, optionally given a downloaded scanned document, and saved. Progress shows on
' the status strip, and outcomes collect in txtResults, which can be saved to a text file. Every
' method has the same wrapper: MethodTimeLogger.Enter, a Stopwatch, Fault plus rethrow on an
' exception, and Log of the elapsed time in Finally.
Imports AlmeVo

''' <summary>
''' Working state is held in controls rather than fields. lstFiles is the import queue of validated
''' paths, txtResults is the run log written by WriteResults and ValidateInfo, and sbMain and pbMain
''' on StatusStrip1 report progress during an import.
''' </summary>
Public Class frmImportInvoices
    ''' <summary>
    ''' Opening the form starts with an empty queue and shows the file dialog at once. If that
    ''' dialog is cancelled, the form stays open with nothing listed.
    ''' </summary>
    Private Sub frmImportInvoices_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Clearing before Browse guarantees the duplicate check in Browse starts from nothing
            ' on every load.
            lstFiles.Items.Clear()


            Browse()


        Catch ex As Exception
            ' Fault records the exception before Throw rethrows it unchanged, so the caller still
            ' sees the original failure. Finally then logs the elapsed time whether the handler
            ' returned or threw.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Browsing again adds to the current queue without clearing it. Files already listed are
    ''' skipped by Browse, so repeated browsing only grows the list with new paths.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Browse()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Shows the open-file dialog and appends each chosen path that passes ValidateFile. Nothing
    ''' changes unless the dialog returns OK. Paths are compared as exact strings, so the same path
    ''' chosen twice is ignored without a message. The same file written with different casing would
    ''' be listed twice, because the comparison is case-sensitive.
    ''' </summary>
    Private Sub Browse()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' FileNames holds every selected file, or a single entry when only one was picked.
                ' Each path is handled on its own, so one bad file doesn't stop the others from
                ' being added.
                For Each fName As String In ofd.FileNames
                    If Not lstFiles.Items.Contains(fName) Then
                        If ValidateFile(fName) Then
                            lstFiles.Items.Add(fName)
                        Else
                            ' A file that fails validation gets one message box naming it and is
                            ' left out of the queue. Valid files from the same selection are still
                            ' added.
                            MsgBox("The file '" & fName & "' is not a properly formatted Caliber Invoice import file.", MsgBoxStyle.Exclamation, "Improper Format")
                        End If
                    End If
                Next
            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the XML loads into a DataSet whose inferred layout matches an invoice
    ''' import file. That means an Invoice table followed by a LineItem table, optionally preceded
    ''' by a Caliber table, with the required columns present. Browse calls it before listing a
    ''' file, and btnImport_Click calls it again at import time, because the file can change between
    ''' the two.
    ''' </summary>
    Private Function ValidateFile(ByVal [file] As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {[file]}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            'Validates the xml file for format, etc. before its added to the list of files
            Dim ds As New DataSet()
            ' These defaults describe the two-table layout, where Invoice is table 0 and LineItem
            ' is table 1. The Caliber branch shifts both positions by one.
            Dim hasCaliberTable As Boolean = False
            Dim invoiceTableOrdinal As Integer = 0
            Dim invoiceLineItemTableOrdinal As Integer = 1
            Try
                ' ReadXml infers a table for each repeating element level. Unreadable or malformed
                ' XML throws here and is turned into False by the inner Catch.
                ds.ReadXml([file])
                ' Example: a file whose inferred tables are Caliber, Invoice and LineItem gives a
                ' count of 3 with Caliber first, so the ordinals become 1 and 2. Three tables with
                ' any other first name fail the checks below.
                If ds.Tables.Count = 3 AndAlso ds.Tables(0).TableName = "Caliber" Then
                    hasCaliberTable = True
                    invoiceTableOrdinal = 1
                    invoiceLineItemTableOrdinal = 2
                End If
                ' Only two shapes get past this test: exactly two tables, or the three-table
                ' Caliber shape. Four tables, one table, or three tables without Caliber first all
                ' fall through to Return False.
                If ds.Tables.Count = 2 Or hasCaliberTable Then
                    ' Table order matters as well as names. A file whose tables are LineItem and
                    ' then Invoice fails, even though both names are present.
                    If ds.Tables(invoiceTableOrdinal).TableName = "Invoice" And ds.Tables(invoiceLineItemTableOrdinal).TableName = "LineItem" Then
                        ' These six invoice columns are the only ones required. Total,
                        ' InvoiceNumber, PONumber and ScannedInvoiceURL are read during import
                        ' without a Columns check, so a file lacking them passes here. Such a file
                        ' then throws inside the import's per-file Catch, and the rest of that
                        ' file is skipped.
                        If ds.Tables(invoiceTableOrdinal).Columns.Contains("AssociationID") And ds.Tables(invoiceTableOrdinal).Columns.Contains("VendorID") And ds.Tables(invoiceTableOrdinal).Columns.Contains("PaymentAccountID") And ds.Tables(invoiceTableOrdinal).Columns.Contains("InvoiceDate") And ds.Tables(invoiceTableOrdinal).Columns.Contains("DueDate") And ds.Tables(invoiceTableOrdinal).Columns.Contains("PostingDate") Then
                            ' These are the four required line item columns. WorkOrderNumber is
                            ' read during import but isn't checked here.
                            If ds.Tables(invoiceLineItemTableOrdinal).Columns.Contains("Description") And ds.Tables(invoiceLineItemTableOrdinal).Columns.Contains("ExpenseAccountID") And ds.Tables(invoiceLineItemTableOrdinal).Columns.Contains("Amount") And ds.Tables(invoiceLineItemTableOrdinal).Columns.Contains("PostingDate") Then
                                Return True
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any failure while reading or inspecting the DataSet means "not a valid file"
                ' rather than an error. Because of this, the outer Fault and rethrow path is
                ' reached only by failures outside this inner block.
                Return False
            End Try
            ' Reached when the XML loads but a table count, table name or column check fails.
            Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Function
    ''' <summary>
    ''' The View item is enabled only while a list entry is selected. Together with
    ''' lstFiles_MouseDown selecting the right-clicked row, this makes the menu act on the entry
    ''' under the cursor.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ViewToolStripMenuItem.Enabled = Not lstFiles.SelectedItem Is Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the selected file through explorer.exe, which hands it to the program associated with
    ''' its extension. The existence check is repeated because the file may have been moved or
    ''' deleted since it was queued; a missing file does nothing, with no message.
    ''' </summary>
    Private Sub ViewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim sPath As String
            If Not lstFiles.SelectedItem Is Nothing Then
                sPath = CStr(lstFiles.SelectedItem)
                If System.IO.File.Exists(sPath) Then
                    ' The path is wrapped in quotes so a path containing spaces reaches
                    ' explorer.exe as one argument. Shell returns without waiting for the opened
                    ' program.
                    Shell("explorer.exe """ + sPath + """", AppWinStyle.NormalFocus)
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Empties only the import queue. txtResults keeps the previous run's log until btnClearResults
    ''' is used or a new import starts.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            lstFiles.Items.Clear()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the import for every queued file, using the workflow level picked in
    ''' frmSelectWorkFlowLevel. Per invoice the order is fixed: map the row, resolve the payment
    ''' account, run ValidateInfo, compute postGl from the APBasis that ValidateInfo filled, build
    ''' the line items, load the client's workflow definition, add the workflow actions, attach any
    ''' scanned document, then Save. A failure at any step writes one result line and moves to the
    ''' next invoice. An exception abandons the rest of the current file only.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' err receives failure text passed ByRef through ValidateInfo, SelectFill and Save. It
            ' is written to the results whenever ValidateInfo or Save returns False.
            Dim err As String = ""
            Dim WFLevelName As String = ""
            Dim dlg As New frmSelectWorkFlowLevel
            ' These flags mirror the columns of the client's PaymentWorkflowDefinitions row. They
            ' are reset before each invoice's query, so a failed query leaves every stage off.
            Dim WF_Received As Boolean = False
            Dim WF_Validated As Boolean = False
            Dim WF_OnHold As Boolean = False
            Dim WF_PostedToGL As Boolean = False
            Dim WF_APApproved As Boolean = False
            Dim WF_MgrApproved As Boolean = False
            Dim WF_BoardApproved As Boolean = False
            Dim WF_ReadyToPay As Boolean = False
            Dim WF_AutoCheck As Boolean = False
            ' receivedDate stays at the date the import started and stamps the Received, Validated
            ' and OnHold stages. approvedDate is replaced for each invoice by its PostingDate and
            ' stamps the posting, approval and ready-to-pay stages.
            Dim receivedDate As Date = Today
            Dim approvedDate As Date = Today
            Dim sql As String = ""
            ' Cancelling the workflow dialog ends the click with nothing imported and the previous
            ' results left as they were.
            If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The level is matched later by exact text, both in the postGl test and in the
                ' Select Case. A level name that matches neither gives only the Created action.
                WFLevelName = dlg.cboWorkflowLevels.SelectedItem.ToString
                Dim postGl As Boolean = False
                ' Assigning rather than appending starts each run with a fresh log, so results
                ' from an earlier run are discarded here.
                txtResults.Text = "Import Start:  " & Now & vbCrLf
                ' Files deleted or moved since they were queued fail the existence test and are
                ' skipped without any result line.
                For Each inFile As String In lstFiles.Items
                    If System.IO.File.Exists(inFile) Then
                        WriteResults("Processing file:  " & inFile)
                        sbMain.Text = "Validating file..."
                        pbMain.Value = 0
                        pbMain.Visible = True
                        StatusStrip1.Refresh()
                        ' The check is repeated because the file may have changed since Browse
                        ' accepted it. A file that no longer passes is reported and skipped.
                        If ValidateFile(inFile) Then
                            WriteResults("File is in the proper format")
                            Try
                                Dim ds As New DataSet
                                Dim Counter As Integer = 0
                                Dim Total As Integer = 0
                                ' A fresh DataSet is used for each file. The WF table is later
                                ' added to this same DataSet and reused across that file's
                                ' invoices.
                                ds.ReadXml(inFile)
                                ' The loop body runs only when Total is at least 1, so the
                                ' percentage below never divides by zero.
                                Total = ds.Tables("Invoice").Rows.Count
                                WriteResults("File contains " & Total & " invoice" & IIf(Total = 1, "", "s"))
                                For Each dr As DataRow In ds.Tables("Invoice").Rows
                                    Counter += 1
                                    sbMain.Text = "Creating Invoice (" & Counter & " of " & Total & ")  "
                                    ' Example: invoice 3 of 8 gives 300 / 8 = 37.5, and CInt
                                    ' rounds half to even, giving 38. The last invoice always
                                    ' gives exactly 100.
                                    pbMain.Value = CInt((100 * Counter) / Total)
                                    StatusStrip1.Refresh()
                                    ' amt keeps the file's Total for the success line, separate
                                    ' from the inv.Amount set below.
                                    Dim amt As Decimal = xNullFunctions.decNull(dr!Total)
                                    ' A new Invoice is built for each row, so nothing carries over
                                    ' between rows except the shared workflow variables, which are
                                    ' reset before use.
                                    Dim inv As New APClasses.Invoice(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                                    Dim scannedInvoiceUrl As String = ""

                                    inv.ClientID = xNullFunctions.iNull(dr.Item("AssociationID"))
                                    inv.PayeeType = AlmeVo.Enums.ObjectTypes.Vendor
                                    inv.PayeeID = xNullFunctions.iNull(dr.Item("VendorID"))
                                    inv.InvoiceNumber = xNullFunctions.sNull(dr.Item("InvoiceNumber"))
                                    inv.Amount = xNullFunctions.decNull(dr!Total)
                                    inv.PONumber = xNullFunctions.sNull(dr.Item("PONumber"))
                                    ' The file supplies an account number, which is resolved to an
                                    ' AccountID within the invoice's client. A result of 0 means
                                    ' no match and sends the invoice to the "PaymentGLAccountID
                                    ' could not be matched" result.
                                    inv.PaymentGLAccountID1 = GetAccountIDFromAccountNumber(xNullFunctions.sNull(dr.Item("PaymentAccountID")), inv.ClientID)
                                    ' CombinePayments is optional, because ValidateFile doesn't
                                    ' require it. The Columns.Contains guard avoids an exception
                                    ' when the column is absent, leaving the Invoice's own default
                                    ' in place.
                                    If dr.Table.Columns.Contains("CombinePayments") Then inv.CombinePayments = xNullFunctions.bNull(dr.Item("CombinePayments"))
                                    ' approvedDate is taken from the invoice row's PostingDate, so
                                    ' each invoice's approval-stage dates follow its own file
                                    ' data.
                                    approvedDate = xNullFunctions.dNull(dr.Item("PostingDate"))
                                    If inv.PaymentGLAccountID1 > 0 Then
                                        inv.InvoiceDate = xNullFunctions.dNull(dr.Item("InvoiceDate"))
                                        inv.DueDate = xNullFunctions.dNull(dr.Item("DueDate"))
                                        ' PaymentMethod is optional as well. When the column is
                                        ' absent, every invoice in the file defaults to
                                        ' PaymentTypes.Check.
                                        If dr.Table.Columns.Contains("PaymentMethod") Then
                                            inv.PaymentTypeID = xNullFunctions.iNull(dr.Item("PaymentMethod"))
                                        Else
                                            inv.PaymentTypeID = AlmeVo.Enums.PaymentTypes.Check
                                        End If
                                        ' ScannedInvoiceURL has no Contains guard. If the column
                                        ' is missing, this line throws into the per-file Catch.
                                        scannedInvoiceUrl = xNullFunctions.sNull(dr.Item("ScannedInvoiceURL"))
                                        ' ValidateInfo receives the Invoice table's first child
                                        ' relation, the one ReadXml inferred to its nested
                                        ' LineItem rows. It also fills inv.APBasis and the client
                                        ' and vendor names, so it must run before postGl is
                                        ' computed.
                                        If ValidateInfo(inv, dr, ds.Tables("Invoice").ChildRelations(0), err) Then
                                            ' even becomes True when a line item's expense account
                                            ' can't be resolved. It then blocks the save and
                                            ' selects the "ExpenseGLAccountIDs could not be
                                            ' matched" result.
                                            Dim even As Boolean = False
                                            sbMain.Text = "Creating Invoice (" & Counter & " of " & Total & ") - Importing invoice line items..."
                                            StatusStrip1.Refresh()
                                            ' postGl is True only when the chosen level is Post to
                                            ' GL or a later stage, and the client's AP basis,
                                            ' filled by ValidateInfo, is Accrual. Example: level
                                            ' "Validated" gives False; level "AP Approved" on a
                                            ' non-Accrual client also gives False.
                                            postGl = (WFLevelName = "Post to GL" Or WFLevelName = "AP Approved" Or WFLevelName = "Manager Approved" Or WFLevelName = "Board Approved" Or WFLevelName = "Ready to Pay") And inv.APBasis = AlmeVo.Enums.AccountingBasis.Accrual
                                            ' Line items are the rows nested under this invoice
                                            ' element, reached through the invoice table's
                                            ' inferred child relation.
                                            For Each drLI As DataRow In dr.GetChildRows(ds.Tables("Invoice").ChildRelations(0))
                                                Dim ili As New APClasses.InvoiceLineItem(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                                                ili.Description = xNullFunctions.sNull(drLI.Item("Description"))
                                                ili.ExpenseGLAccountID = GetAccountIDFromAccountNumber(xNullFunctions.sNull(drLI.Item("ExpenseAccountID")), inv.ClientID)
                                                ' The first unmatched expense account stops the
                                                ' loop. Line items already added stay on this
                                                ' Invoice, but it is never saved.
                                                If ili.ExpenseGLAccountID = 0 Then
                                                    even = True
                                                    Exit For
                                                End If
                                                ' A negative amount becomes a vendor credit stored
                                                ' as a positive value. Example: -40.00 sets
                                                ' VendorCredit and ManualVendorCredit, and Amount
                                                ' becomes 40.00.
                                                If xNullFunctions.decNull(drLI.Item("Amount")) < 0 Then
                                                    ili.VendorCredit = True
                                                    ili.ManualVendorCredit = True
                                                End If
                                                ili.Amount = Math.Abs(xNullFunctions.decNull(drLI.Item("Amount")))
                                                ili.WorkOrderNumber = xNullFunctions.sNull(drLI.Item("WorkOrderNumber"))
                                                ' Each line item keeps the PostingDate from its own
                                                ' row, which can differ from the invoice row's
                                                ' PostingDate.
                                                ili.PostingDate = xNullFunctions.dNull(drLI.Item("PostingDate"))
                                                inv.LineItems.Add(ili)
                                            Next
                                            If Not even Then
                                                ' Created is the first action added for every
                                                ' invoice that reaches this point. The stage actions
                                                ' below are added after it, in workflow order.
                                                inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Created)
                                                ' The WF table persists in this file's DataSet
                                                ' between invoices. Clearing its rows keeps rows
                                                ' from the previous invoice's query from being the
                                                ' first row read for this client.
                                                If ds.Tables.Contains("WF") Then ds.Tables("WF").Clear()
                                                WF_Received = False
                                                WF_Validated = False
                                                WF_OnHold = False
                                                WF_PostedToGL = False
                                                WF_APApproved = False
                                                WF_MgrApproved = False
                                                WF_BoardApproved = False
                                                WF_ReadyToPay = False
                                                WF_AutoCheck = False
                                                ' The workflow definition is looked up by the
                                                ' invoice's client, ignoring deleted rows.
                                                sql = "SELECT Received, Validated, OnHold, PostedToGL, APApproved, MgrApproved, BoardApproved, ReadyToPay, AutoCheck FROM PaymentWorkflowDefinitions WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(inv.ClientID, 1)
                                                ' If SelectFill returns False, every flag stays
                                                ' False and the invoice gets only the Created
                                                ' action. The text left in err isn't reported here,
                                                ' because the import continues.
                                                If Caliber.Globals.DT.SelectFill(sql, "WF", ds, err) Then
                                                    For Each drWF As DataRow In ds.Tables("WF").Rows
                                                        WF_Received = xNullFunctions.bNull(drWF("Received"))
                                                        WF_Validated = xNullFunctions.bNull(drWF("Validated"))
                                                        WF_OnHold = xNullFunctions.bNull(drWF("OnHold"))
                                                        WF_PostedToGL = xNullFunctions.bNull(drWF("PostedToGL"))
                                                        WF_APApproved = xNullFunctions.bNull(drWF("APApproved"))
                                                        WF_MgrApproved = xNullFunctions.bNull(drWF("MgrApproved"))
                                                        WF_BoardApproved = xNullFunctions.bNull(drWF("BoardApproved"))
                                                        WF_ReadyToPay = xNullFunctions.bNull(drWF("ReadyToPay"))
                                                        WF_AutoCheck = xNullFunctions.bNull(drWF("AutoCheck"))
                                                        ' Only the first definition row is used, even if the
                                                        ' client has several non-deleted rows.
                                                        Exit For
                                                    Next
                                                End If
                                                ' Each level is cumulative: it adds every earlier
                                                ' stage that the client's definition enables, then
                                                ' its own. A stage turned off in the definition is
                                                ' skipped without stopping the later ones. Example:
                                                ' choosing "Validated" for a client with Received
                                                ' off and Validated on gives Created and Validated
                                                ' only.
                                                Select Case WFLevelName
                                                    ' The lowest level records only the Received stage,
                                                    ' and only when the client's workflow includes it.
                                                    Case "Received"
                                                        If WF_Received Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Received)
                                                            With inv
                                                                .Received = True
                                                                .ReceivedDate = receivedDate
                                                            End With
                                                        End If
                                                    Case "Validated"
                                                        If WF_Received Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Received)
                                                            With inv
                                                                .Received = True
                                                                .ReceivedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_Validated Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validated)
                                                            With inv
                                                                .Validated = True
                                                                .ValidatedDate = receivedDate
                                                            End With
                                                        End If
                                                    ' On Hold adds the hold stage after Received and
                                                    ' Validated. No approval, posting or payment stage
                                                    ' is added at this level.
                                                    Case "On Hold"
                                                        If WF_Received Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Received)
                                                            With inv
                                                                .Received = True
                                                                .ReceivedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_Validated Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validated)
                                                            With inv
                                                                .Validated = True
                                                                .ValidatedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_OnHold Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.OnHold)
                                                            With inv
                                                                .OnHold = True
                                                                .OnHoldDate = receivedDate
                                                            End With
                                                        End If
                                                    ' Posting needs both the client's PostedToGL stage
                                                    ' and postGl. Inside this branch the level part of
                                                    ' postGl is already met, so in effect only Accrual
                                                    ' clients are posted.
                                                    Case "Post to GL"
                                                        If WF_Received Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Received)
                                                            With inv
                                                                .Received = True
                                                                .ReceivedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_Validated Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validated)
                                                            With inv
                                                                .Validated = True
                                                                .ValidatedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_PostedToGL And postGl Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostedToGL)
                                                            With inv
                                                                .APPosted = True
                                                                .PostingDate = approvedDate
                                                            End With
                                                        End If
                                                    ' AP Approved adds the stages up to AP approval,
                                                    ' then may mark the invoice ready to pay.
                                                    Case "AP Approved"
                                                        If WF_Received Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Received)
                                                            With inv
                                                                .Received = True
                                                                .ReceivedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_Validated Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validated)
                                                            With inv
                                                                .Validated = True
                                                                .ValidatedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_PostedToGL And postGl Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostedToGL)
                                                            With inv
                                                                .APPosted = True
                                                                .PostingDate = approvedDate
                                                            End With
                                                        End If
                                                        If WF_APApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APApproved)
                                                            With inv
                                                                .APApproved = True
                                                                .APApprovedDate = approvedDate
                                                            End With
                                                        End If
                                                        ' At AP Approved, an invoice is auto-marked ready to
                                                        ' pay only when AutoCheck is on and the client has
                                                        ' neither a manager nor a board approval stage.
                                                        ' Example: AutoCheck on with MgrApproved on gives no
                                                        ' ReadytoPay action.
                                                        If WF_AutoCheck And Not WF_BoardApproved And Not WF_MgrApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReadytoPay)
                                                            With inv
                                                                .ReadyToPay = True
                                                                .ReadyToPayDate = approvedDate
                                                            End With
                                                        End If
                                                    ' Manager Approved adds everything up to and
                                                    ' including manager approval.
                                                    Case "Manager Approved"
                                                        If WF_Received Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Received)
                                                            With inv
                                                                .Received = True
                                                                .ReceivedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_Validated Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validated)
                                                            With inv
                                                                .Validated = True
                                                                .ValidatedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_PostedToGL And postGl Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostedToGL)
                                                            With inv
                                                                .APPosted = True
                                                                .PostingDate = approvedDate
                                                            End With
                                                        End If
                                                        If WF_APApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APApproved)
                                                            With inv
                                                                .APApproved = True
                                                                .APApprovedDate = approvedDate
                                                            End With
                                                        End If
                                                        If WF_MgrApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ManagerApproved)
                                                            With inv
                                                                .MgrApproved = True
                                                                .MgrApprovedDate = approvedDate
                                                            End With
                                                        End If
                                                        ' At Manager Approved, only a board approval stage
                                                        ' blocks the AutoCheck shortcut to ready to pay.
                                                        If WF_AutoCheck And Not WF_BoardApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReadytoPay)
                                                            With inv
                                                                .ReadyToPay = True
                                                                .ReadyToPayDate = approvedDate
                                                            End With
                                                        End If
                                                    ' Board Approved is the last approval stage, so the
                                                    ' AutoCheck test below has no further conditions.
                                                    Case "Board Approved"
                                                        If WF_Received Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Received)
                                                            With inv
                                                                .Received = True
                                                                .ReceivedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_Validated Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validated)
                                                            With inv
                                                                .Validated = True
                                                                .ValidatedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_PostedToGL And postGl Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostedToGL)
                                                            With inv
                                                                .APPosted = True
                                                                .PostingDate = approvedDate
                                                            End With
                                                        End If
                                                        If WF_APApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APApproved)
                                                            With inv
                                                                .APApproved = True
                                                                .APApprovedDate = approvedDate
                                                            End With
                                                        End If
                                                        If WF_MgrApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ManagerApproved)
                                                            With inv
                                                                .MgrApproved = True
                                                                .MgrApprovedDate = approvedDate
                                                            End With
                                                        End If
                                                        If WF_BoardApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.BoardApproved)
                                                            With inv
                                                                .BoardApproved = True
                                                                .BoardApprovedDate = approvedDate
                                                            End With
                                                        End If
                                                        ' At Board Approved, AutoCheck alone is enough to
                                                        ' mark the invoice ready to pay.
                                                        If WF_AutoCheck Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReadytoPay)
                                                            With inv
                                                                .ReadyToPay = True
                                                                .ReadyToPayDate = approvedDate
                                                            End With
                                                        End If
                                                    ' Ready to Pay adds every enabled stage. Unlike the
                                                    ' approval levels, the final stage here depends on
                                                    ' the definition's ReadyToPay column rather than on
                                                    ' AutoCheck.
                                                    Case "Ready to Pay"
                                                        If WF_Received Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Received)
                                                            With inv
                                                                .Received = True
                                                                .ReceivedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_Validated Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Validated)
                                                            With inv
                                                                .Validated = True
                                                                .ValidatedDate = receivedDate
                                                            End With
                                                        End If
                                                        If WF_PostedToGL And postGl Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostedToGL)
                                                            With inv
                                                                .APPosted = True
                                                                .PostingDate = approvedDate
                                                            End With
                                                        End If
                                                        If WF_APApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APApproved)
                                                            With inv
                                                                .APApproved = True
                                                                .APApprovedDate = approvedDate
                                                            End With
                                                        End If
                                                        If WF_MgrApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ManagerApproved)
                                                            With inv
                                                                .MgrApproved = True
                                                                .MgrApprovedDate = approvedDate
                                                            End With
                                                        End If
                                                        If WF_BoardApproved Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.BoardApproved)
                                                            With inv
                                                                .BoardApproved = True
                                                                .BoardApprovedDate = approvedDate
                                                            End With
                                                        End If
                                                        If WF_ReadyToPay Then
                                                            inv.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReadytoPay)
                                                            With inv
                                                                .ReadyToPay = True
                                                                .ReadyToPayDate = approvedDate
                                                            End With
                                                        End If
                                                End Select
                                                ' A non-empty ScannedInvoiceURL means a scanned copy
                                                ' should be downloaded and attached to the invoice
                                                ' before it is saved.
                                                If scannedInvoiceUrl <> "" Then ' invoice is scanned
                                                    sbMain.Text = "Creating Invoice (" & Counter & " of " & Total & ") - Downloading vendor invoice..."
                                                    StatusStrip1.Refresh()
                                                    Dim myWebClient As New System.Net.WebClient()
                                                    ' The file name is the text after the last "/".
                                                    ' Example: a URL ending in /scans/INV100.pdf gives
                                                    ' INV100.pdf. A URL with no "/" leaves the whole
                                                    ' string, because LastIndexOf returns -1.
                                                    Dim fileName As String = scannedInvoiceUrl.Substring(scannedInvoiceUrl.LastIndexOf("/") + 1)
                                                    ' The settings path is joined to "temp" with no
                                                    ' separator added, so it must already end in a
                                                    ' separator for the folder to land inside it.
                                                    Dim tempPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                                                    If Not System.IO.Directory.Exists(tempPath & "temp") Then
                                                        System.IO.Directory.CreateDirectory(tempPath & "temp")
                                                    End If

                                                    Try
                                                        ' GetFileName removes any backslash-separated folder
                                                        ' part still left after the "/" split, so the
                                                        ' download stays in the temp folder.
                                                        fileName = System.IO.Path.GetFileName(fileName)
                                                        Try
                                                            ' An old copy with the same name is deleted so the
                                                            ' download doesn't mix with a stale file. If the
                                                            ' delete throws, for example because the file is
                                                            ' open, the Catch picks a new name instead.
                                                            If System.IO.File.Exists(tempPath & "temp\" + fileName) Then
                                                                System.IO.File.Delete(tempPath & "temp\" + fileName)
                                                            End If
                                                        Catch ex As Exception
                                                            Dim counter2 As Integer = 1
                                                            Do
                                                                ' The counter is appended to the name as it now
                                                                ' stands. Example: INV100.pdf becomes INV100_1.pdf,
                                                                ' and if that also exists, INV100_1_2.pdf. A name
                                                                ' with no "." makes Substring throw, and the outer
                                                                ' Catch then skips the attachment.
                                                                fileName = fileName.Substring(0, fileName.LastIndexOf(".")) & "_" & CStr(counter2) & fileName.Substring(fileName.LastIndexOf("."))
                                                                counter2 += 1
                                                            Loop Until Not System.IO.File.Exists(tempPath & "temp\" + fileName)
                                                        End Try
                                                        ' DownloadFile blocks the UI thread until the
                                                        ' transfer finishes or fails.
                                                        myWebClient.DownloadFile(scannedInvoiceUrl, tempPath & "temp\" + fileName)
                                                        ' The document is attached only if the downloaded
                                                        ' file exists on disk.
                                                        If System.IO.File.Exists(tempPath & "temp\" + fileName) Then
                                                            Dim doc As New CommonClasses.Document
                                                            err = ""
                                                            doc.CreatedBy = SharedObjects.Globals.gUsr.RefID
                                                            doc.AddedBy = SharedObjects.Globals.gUsr.FirstName & " " & SharedObjects.Globals.gUsr.LastName
                                                            doc.DocTitle = "Vendor Invoice"
                                                            doc.DocPath = tempPath & "temp\" + fileName
                                                            ' The stored extension has no leading dot. Example:
                                                            ' INV100.pdf gives "pdf".
                                                            doc.Extension = System.IO.Path.GetExtension(fileName).TrimStart("."c)
                                                            doc.ItemID = inv.InvoiceID
                                                            doc.ItemType = AlmeVo.Enums.ObjectTypes.PayableInvoice
                                                            ' LoadBin's result isn't checked. The document is
                                                            ' marked Added and attached whatever err receives
                                                            ' here.
                                                            doc.LoadBin(tempPath & "temp\" + fileName, err)
                                                            doc.State = AlmeVo.Enums.ObjectStates.Added
                                                            inv.Documents.Add(doc)
                                                        End If
                                                    Catch ex As System.Net.HttpListenerException

                                                    Catch ex As Exception

                                                    End Try
                                                End If
                                                sbMain.Text = "Creating Invoice (" & Counter & " of " & Total & ") - Saving invoice..."
                                                StatusStrip1.Refresh()
                                                ' Save receives the Invoice with its line items,
                                                ' workflow actions and any document. The success
                                                ' line labels the row's PostingDate as "Invoice
                                                ' Date", shows amt from the file's Total, and counts
                                                ' all LineItem rows under the invoice.
                                                If inv.Save(err) Then
                                                    WriteResults("Created invoice " & Counter & " of " & Total & " (Invoice Date: " & CDate(xNullFunctions.dNull(dr.Item("PostingDate"))).ToShortDateString & ", " & FormatCurrency(amt) & ", " & CStr(dr.GetChildRows(ds.Tables("Invoice").ChildRelations(0)).Count) & " line item" & IIf(dr.GetChildRows(ds.Tables("Invoice").ChildRelations(0)).Count = 1, "", "s") & ")")
                                                Else
                                                    ' err holds the reason Save returned, and the loop
                                                    ' moves on to the next invoice.
                                                    WriteResults("Creation of this invoice failed for the following reason:  " & err)
                                                End If
                                            Else
                                                ' Reached only when a line item's expense account
                                                ' number had no match for the client, so the Invoice
                                                ' was never saved.
                                                WriteResults("Creation of this invoice failed for the following reason:  One or more ExpenseGLAccountIDs could not be matched")
                                            End If

                                        Else
                                            ' err carries ValidateInfo's message, such as a
                                            ' missing client, an unassigned vendor, unmatched
                                            ' accounts or a duplicate.
                                            WriteResults("Creation of this invoice failed for the following reason:  " & err)
                                        End If
                                    Else
                                        ' The payment account number didn't resolve for the
                                        ' client. ValidateInfo isn't run, so no client or vendor
                                        ' checks happen for this invoice.
                                        WriteResults("Creation of this invoice failed for the following reason:  PaymentGLAccountID could not be matched")
                                    End If
                                Next
                            Catch ex As Exception
                                ' Any exception inside a file, such as a missing column or a
                                ' rethrown database error, abandons that file's remaining
                                ' invoices. Invoices already saved stay saved, and the outer loop
                                ' continues with the next file.
                                WriteResults("Invoice failed to import and will be skipped.  The error was:  " & ex.Message)
                            End Try
                        Else
                            ' The file changed since it was queued and no longer passes
                            ' ValidateFile. None of its invoices are read.
                            WriteResults("File is NOT in the proper format and will be skipped")
                        End If
                    End If
                Next

                ' The count is every queued entry, including files skipped as missing or badly
                ' formatted.
                WriteResults("Import Invoices completed. " & CStr(lstFiles.Items.Count) & " file" & IIf(lstFiles.Items.Count = 1, "", "s") & " processed.")
                WriteResults("Import End:  " & Now)
                sbMain.Text = "Import Complete"
                pbMain.Value = 0
                StatusStrip1.Refresh()
                ' Timer1 clears "Import Complete" after its interval. Its Tick handler disables it
                ' again, so it fires once per import.
                Timer1.Enabled = True
                pbMain.Value = 0
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Appends one line to the run log and keeps the newest line in view. The import runs on the UI
    ''' thread, so Refresh is needed for the text to repaint while the loop is still working.
    ''' </summary>
    Private Sub WriteResults(ByVal txt As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {txt}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            With txtResults
                .Text &= txt & vbCrLf
                ' Moving the caret to the end before ScrollToCaret scrolls the box to the last
                ' line written.
                txtResults.SelectionStart = txtResults.Text.Length
                txtResults.ScrollToCaret()
                txtResults.Refresh()
            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Resolves an account number to its AccountID among the client's non-deleted accounts. It
    ''' returns 0 when SelectScalarInteger returns False or throws, and the error text is discarded.
    ''' Callers treat 0 as "not matched".
    ''' </summary>
    Private Function GetAccountIDFromAccountNumber(ByVal AccountNumber As String, ByVal ClientID As Integer) As Integer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {AccountNumber, ClientID}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim Err As String = ""
            Dim accountID As Integer = 0
            Dim SQL As String = ""

            SQL = "SELECT AccountID FROM Accounts WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(ClientID, 1) & " AND AccountNumber = " & xNullFunctions.sNull(AccountNumber, 1)
            Try
                If Caliber.Globals.DT.SelectScalarInteger(SQL, accountID, Err) Then
                    Return accountID
                End If
            Catch ex As Exception

            End Try
            Return 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Function
    ''' <summary>
    ''' Checks an invoice row against the database, in order: the client exists, the vendor exists
    ''' and may be used by that client, all account numbers resolve for the client, and no matching
    ''' invoice already exists. It returns False with the reason in eMsg at the first failure. ByRef
    ''' inv is filled along the way with the client's APBasis, name and AP account, then the
    ''' vendor's name and terms. Those values are set even when a later check fails.
    ''' </summary>
    Private Function ValidateInfo(ByRef inv As APClasses.Invoice, ByVal dr As DataRow, ByVal rel As DataRelation, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {inv, dr, rel, eMsg}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' A local DataSet holds the C and V lookup tables, separate from the import file's
            ' DataSet.
            Dim ds As New DataSet
            Dim AssociationID As Integer = xNullFunctions.iNull(dr.Item("AssociationID"))
            Dim associationName As String = ""
            Dim AssociationAPBasis As Integer = 0
            Dim APAccountID As Integer = 0
            Dim VendorID As Integer = xNullFunctions.iNull(dr.Item("VendorID"))
            Dim CompanyName As String = ""
            Dim AcctTermID As Integer = 0
            Dim combinedAmt As Decimal = 0
            Dim SQL As String = ""
            Dim ids As New ArrayList
            SQL = "SELECT ClientID, ClientName, APBasis, APGLAccountID FROM Clients WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(AssociationID, 1)
            ' If SelectFill returns False, the result is False and eMsg keeps whatever the call
            ' wrote.
            If Caliber.Globals.DT.SelectFill(SQL, "C", ds, eMsg) Then
                If ds.Tables("C") IsNot Nothing Then
                    If ds.Tables("C").Rows.Count > 0 Then
                        ' Only the first client row is read. ClientID is used as the key, so at
                        ' most one row is expected.
                        For Each drC As DataRow In ds.Tables("C").Rows
                            AssociationAPBasis = xNullFunctions.iNull(drC.Item("APBasis"))
                            associationName = xNullFunctions.sNull(drC.Item("ClientName"))
                            APAccountID = xNullFunctions.iNull(drC.Item("APGLAccountID"))
                            Exit For
                        Next
                        inv.APBasis = AssociationAPBasis
                        inv.ClientName = associationName
                        inv.APAccountID = APAccountID
                    Else
                        ' An AssociationID of 0 gets the missing-tag message. Any other id with no
                        ' row is reported as a nonexistent client.
                        If AssociationID = 0 Then
                            eMsg = "<AssociationID> tag is missing or equals 0"
                        Else
                            eMsg = "ClientID (" & CStr(AssociationID) & ") does not exist"
                        End If
                        Return False
                    End If
                Else
                    eMsg = "ClientID (" & CStr(AssociationID) & ") does not exist"
                    Return False
                End If

                SQL = "SELECT CompanyName, AcctTermsID FROM Vendors WHERE IsDeleted = 0 AND VendorID = " & xNullFunctions.iNull(VendorID, 1)
                ' The vendor lookup shares eMsg and the DataSet, adding table V next to C.
                If Caliber.Globals.DT.SelectFill(SQL, "V", ds, eMsg) Then
                    If ds.Tables("V") IsNot Nothing Then
                        If ds.Tables("V").Rows.Count > 0 Then
                            Dim intCnt As Integer = 0
                            ' The query yields the number of allowed assignments of this vendor to
                            ' this client. When there are none, it yields 1 if the vendor has no
                            ' assignments at all and 0 otherwise. Example: a vendor assigned only
                            ' to clients 5 and 7, imported for client 9, gives 0 and is rejected.
                            ' A vendor with no assignments gives 1 and is accepted.
                            SQL = "SELECT CASE WHEN COUNT(*) = 0 THEN CASE WHEN (SELECT COUNT(*) FROM VendorAssignments WHERE VendorID = " & xNullFunctions.iNull(VendorID, 1) & ") > 0 THEN 0 ELSE 1 END ELSE COUNT(*) END FROM VendorAssignments WHERE VendorID = " & xNullFunctions.iNull(VendorID, 1) & " AND ISNULL(DoNotAllow, 0) = 0 AND RefType = 1 AND RefID = " & xNullFunctions.iNull(AssociationID, 1)
                            ' The call's Boolean result is ignored. If it fails, intCnt stays 0
                            ' and the vendor is reported as not assigned.
                            Caliber.Globals.DT.SelectScalarInteger(SQL, intCnt, eMsg)
                            If intCnt > 0 Then
                                For Each drV As DataRow In ds.Tables("V").Rows
                                    CompanyName = xNullFunctions.sNull(drV.Item("CompanyName"))
                                    AcctTermID = xNullFunctions.iNull(drV.Item("AcctTermsID"))
                                    Exit For
                                Next
                                ' PayeeName and AcctTermID come from the first vendor row.
                                inv.PayeeName = CompanyName
                                inv.AcctTermID = AcctTermID
                            Else
                                eMsg = "Vendor associated with VendorID (" & CStr(VendorID) & ") is not assigned to the client associated with ClientID (" & CStr(AssociationID) & ")"
                                Return False
                            End If
                        Else
                            If VendorID = 0 Then
                                eMsg = "<VendorID> tag is missing or equals 0"
                            Else
                                eMsg = "VendorID (" & CStr(VendorID) & ") does not exist"
                            End If
                            Return False
                        End If
                    Else
                        eMsg = "VendorID (" & CStr(VendorID) & ") does not exist"
                        Return False
                    End If

                    ' ids collects the account numbers to verify: the payment account first, then
                    ' each distinct expense account. combinedAmt sums the signed line amounts, so
                    ' credits reduce it.
                    ids.Add(xNullFunctions.sNull(dr.Item("PaymentAccountID")))
                    For Each drLI As DataRow In dr.GetChildRows(rel)
                        combinedAmt += xNullFunctions.decNull(drLI.Item("Amount"))
                        If Not ids.Contains(xNullFunctions.sNull(drLI.Item("ExpenseAccountID"))) Then
                            ids.Add(xNullFunctions.sNull(drLI.Item("ExpenseAccountID")))
                        End If
                    Next
                    ' A mismatch between the line total and the invoice total doesn't fail
                    ' validation. A note is written straight into txtResults and validation
                    ' continues. Example: lines of 60 and -10 sum to 50; against a Total of 55,
                    ' the note is written.
                    If combinedAmt <> inv.Amount Then
                        With txtResults
                            .Text &= "The total of line item amounts (" & FormatCurrency(combinedAmt) & ") does not match the invoice total (" & FormatCurrency(inv.Amount) & ")" & vbCrLf
                            .Text &= "The invoice total will be updated to reflect the line item total" & vbCrLf
                            txtResults.SelectionStart = txtResults.Text.Length
                            txtResults.ScrollToCaret()
                        End With
                    End If
                    Dim accts As String = ""
                    Dim intCount As Integer = 0
                    ' This builds one OR clause over the collected numbers. Example: ids "1000"
                    ' and "5000" give (AccountNumber = … OR AccountNumber = …), with each value
                    ' formatted by sNull.
                    For i As Integer = 0 To ids.Count - 1
                        If accts = "" Then
                            accts = "(AccountNumber = " & xNullFunctions.sNull(ids(i), 1)
                        Else
                            accts &= " OR AccountNumber = " & xNullFunctions.sNull(ids(i), 1)
                        End If
                    Next
                    If accts <> "" Then
                        accts &= ")"
                    Else
                        accts = "1 = 2"
                    End If
                    ' The query counts the client's non-deleted accounts whose number is in the
                    ' list.
                    SQL = "SELECT COUNT(*) FROM Accounts WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(AssociationID, 1) & " AND " & accts
                    If Not Caliber.Globals.DT.SelectScalarInteger(SQL, intCount, eMsg) Then
                        Return False
                    ElseIf intCount <> ids.Count Then
                        eMsg = "One or more AccountIDs do not exist or do not match with the AssociationID"
                        Return False
                    Else
                        Dim dupCount As Integer = 0
                        ' A duplicate is a non-deleted, non-voided invoice with the same amount,
                        ' client, payee, payment account, invoice date and invoice number.
                        SQL = "SELECT COUNT(*) FROM Invoices WHERE IsDeleted = 0 AND Voided = 0 AND Amount = " & xNullFunctions.decNull(inv.Amount, 1) & " AND ClientID = " & xNullFunctions.iNull(AssociationID, 1) & " AND PayeeID = " & xNullFunctions.iNull(inv.PayeeID, 1) & " AND PaymentGLAccountID = " & xNullFunctions.iNull(inv.PaymentGLAccountID1, 1) & " AND InvoiceDate = " & xNullFunctions.dNull(inv.InvoiceDate, 1) & " AND InvoiceNumber = " & xNullFunctions.sNull(inv.InvoiceNumber, 1)
                        ' Only a count above zero rejects the invoice. If the duplicate query
                        ' itself fails, the check is passed over and validation succeeds.
                        If Caliber.Globals.DT.SelectScalarInteger(SQL, dupCount, eMsg) Then
                            If dupCount > 0 Then
                                eMsg = "This is a duplicate invoice and will be skipped"
                                Return False
                            End If
                        End If
                        Return True
                    End If
                Else
                    ' The vendor SelectFill returned False, and eMsg holds its text.
                    Return False
                End If
            Else
                ' The client SelectFill returned False, and eMsg holds its text.
                Return False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Function

    ''' <summary>
    ''' Closes the form with a Cancel result, even after invoices have been imported.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' A right-click selects the row under the pointer before the context menu opens, so Opening
    ''' and View act on that row. IndexFromPoint returns -1 when the pointer isn't over an item, and
    ''' the range test then leaves the selection unchanged.
    ''' </summary>
    Private Sub lstFiles_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstFiles.MouseDown
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Dim index As Integer
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                index = lstFiles.IndexFromPoint(e.Location)
                If index >= 0 And index < lstFiles.Items.Count Then
                    lstFiles.SelectedIndex = index
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the run log to a text file. The suggested name is built from the current time text
    ''' with spaces, "/" and ":" removed, because "/" and ":" aren't allowed in file names.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            sfd.FileName = "Invoice Import Results - " & Now.ToString.Replace(" ", "").Replace("/", "").Replace(":", "") & ".txt"
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' FileMode.Create replaces any existing file with the same name.
                Dim fs As New System.IO.FileStream(sfd.FileName, System.IO.FileMode.Create)
                Dim sw As System.IO.StreamWriter
                sw = New System.IO.StreamWriter(fs)
                sw.Write(txtResults.Text)
                ' The writer buffers its output and is never closed itself, so Flush must come
                ' before the FileStream is closed for the text to reach the file.
                sw.Flush()
                fs.Close()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Empties only the run log. The queued files stay listed for another import.
    ''' </summary>
    Private Sub btnClearResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearResults.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            txtResults.Text = ""
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the status text one timer interval after an import completes. The timer disables
    ''' itself so it doesn't tick again until the next import enables it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            sbMain.Text = ""
            StatusStrip1.Refresh()
            Timer1.Enabled = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
    ''' <summary>
    ''' Repaints the gradient background over the whole client area on every Paint event, including
    ''' the repaints caused by Refresh calls during an import.
    ''' </summary>
    Private Sub frmImportInvoices_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AP.Import Invoices", New Object() {sender, e}, False)
        Dim method As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            method.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, method.ElapsedMilliseconds, "AP.Import Invoices")
        End Try
    End Sub
End Class
