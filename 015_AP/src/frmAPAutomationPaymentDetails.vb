Imports DevExpress.XtraGrid.Views.Grid
Imports Serilog
Imports System.Data.OleDb
Imports AlmeVo.xNullFunctions
Imports APClasses

''' <summary>
''' Read-only details form for one payment. _paymentType holds "Veltalix" or "Avid" and decides which
''' stored procedures run and which fields are shown. Each constructor fills the fields, then the
''' history, the invoices and, for Avid only, the child payments.
''' </summary>
Public Class frmAPAutomationPaymentDetails

    ' Private fields
    Private _paymentType As String
    ''' <summary>
    ''' Sent to every stored procedure as a one-item ID list, next to _batchId.
    ''' </summary>
    Private _paymentId As Integer
    ''' <summary>
    ''' Must be set before the history, invoice and child-payment loaders run, because each of them
    ''' sends it as the batch ID list.
    ''' </summary>
    Private _batchId As Integer
    Private _logger As ILogger
    ''' <summary>
    ''' Only the two constructors that take a payment object set this. A form built from a payment
    ''' id leaves it Nothing, and double-clicking an invoice then shows a warning.
    ''' </summary>
    Private _openInvoiceCallback As Action(Of Integer)

    ''' <summary>
    ''' Stays False when the lookup by id finds no row, throws, or gets a type other than Avid or
    ''' Veltalix. Callers should check it before showing the form.
    ''' </summary>
    Public Property PaymentLoaded As Boolean = False

    ''' <summary>
    ''' Constructor for VeltalixBatchPayments object
    ''' </summary>
    Public Sub New(payment As VeltalixBatchPayments, openInvoiceCallback As Action(Of Integer))
        InitializeComponent()
        ' The same setup runs in every constructor, so the icon and logger exist before any load
        ' step can log an error.
        Me.Icon = SharedObjects.Globals.Favicon
        _logger = LoggingService.LogService.GetLogger(Me.GetType, Nothing)
        _openInvoiceCallback = openInvoiceCallback

        ' The loaders compare this exact string with =, so any other spelling or casing loads no
        ' history and no invoices.
        _paymentType = "Veltalix"
        _paymentId = payment.PaymentId
        _batchId = payment.BatchId

        ' Set the payment data values
        txtPaymentId.Text = payment.PaymentId.ToString()
        txtBatchId.Text = payment.BatchId.ToString()
        txtClientName.Text = payment.ClientName
        txtPayeeName.Text = payment.PayeeName
        txtType.Text = payment.Type
        txtPaymentStatus.Text = payment.PaymentStatus
        ' FormatCurrency uses the current culture's currency symbol and decimal places.
        txtAmount.Text = FormatCurrency(payment.Amount)
        txtCheckNumber.Text = payment.CheckNumber
        ' A missing date shows as an empty box. "M/d/yyyy" drops leading zeros, so a day 7 prints
        ' as 7 and not 07.
        txtSubmissionDate.Text = If(payment.SubmissionDate.HasValue, payment.SubmissionDate.Value.ToString("M/d/yyyy"), String.Empty)
        txtLastModified.Text = If(payment.LastModified.HasValue, payment.LastModified.Value.ToString("M/d/yyyy"), String.Empty)
        txtNotes.Text = payment.Notes

        ' Load payment history
        LoadPaymentHistoryForPayment()

        ' Load invoices
        LoadInvoicesForPayment()
        ' Set even when the history or invoice load failed, because those loaders catch, log and
        ' report their own errors.
        PaymentLoaded = True
    End Sub

    ''' <summary>
    ''' Constructor for AvidBatchPayments object
    ''' </summary>
    Public Sub New(payment As AvidBatchPayments, openInvoiceCallback As Action(Of Integer))
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        _logger = LoggingService.LogService.GetLogger(Me.GetType, Nothing)
        _openInvoiceCallback = openInvoiceCallback

        _paymentType = "Avid"
        _paymentId = payment.PaymentId
        _batchId = payment.BatchId

        ' Set the payment data values
        txtPaymentId.Text = payment.PaymentId.ToString()
        txtBatchId.Text = payment.BatchId.ToString()
        txtClientName.Text = payment.ClientName
        txtPayeeName.Text = payment.PayeeName
        ' The Avid-only boxes are hidden in the designer, so filling them shows nothing until the
        ' lines below make them visible.
        txtAvidPaymentId.Text = payment.AvidPaymentId
        txtAvidBatchId.Text = payment.AvidBatchId
        txtPaymentStatus.Text = payment.PaymentStatus
        txtPaymentType.Text = payment.PaymentType
        txtAmount.Text = FormatCurrency(payment.Amount)
        txtCheckNumber.Text = payment.CheckNumber
        txtSubmissionDate.Text = If(payment.SubmissionDate.HasValue, payment.SubmissionDate.Value.ToString("M/d/yyyy"), String.Empty)
        txtLastModified.Text = If(payment.LastModified.HasValue, payment.LastModified.Value.ToString("M/d/yyyy"), String.Empty)
        txtNotes.Text = payment.Notes

        ' Show Avid-specific fields
        lblAvidPaymentId.Visible = True
        txtAvidPaymentId.Visible = True
        lblAvidBatchId.Visible = True
        txtAvidBatchId.Visible = True
        ' Payment Type sits at the same location as Type, so Type has to be hidden below or the
        ' two will overlap.
        lblPaymentType.Visible = True
        txtPaymentType.Visible = True

        ' Hide Veltalix-specific field
        lblType.Visible = False
        txtType.Visible = False

        ' Load payment history
        LoadPaymentHistoryForPayment()

        ' Load invoices
        LoadInvoicesForPayment()

        ' Load child payments (Avid-specific)
        LoadChildPayments()
        ' Set after the child payments load, which catch their own errors, so a failed child load
        ' still counts as loaded.
        PaymentLoaded = True
    End Sub

    ''' <summary>
    ''' Constructor for loading payment data directly from database by paymentId and paymentType
    ''' </summary>
    Public Sub New(ByVal paymentId As Integer, ByVal paymentType As AlmeVo.Enums.PaymentTypes)
        InitializeComponent()
        ' The invoice callback is never set here, so invoice double-clicks show the warning
        ' instead of opening the invoice.
        Me.Icon = SharedObjects.Globals.Favicon
        _logger = LoggingService.LogService.GetLogger(Me.GetType, Nothing)
        ' Must be assigned before the Load call, because the stored procedure parameter reads
        ' _paymentId.
        _paymentId = paymentId

        ' Convert PaymentTypes to string
        If paymentType = AlmeVo.Enums.PaymentTypes.Veltalix Then
            _paymentType = "Veltalix"
            LoadVeltalixPaymentData()
        ElseIf paymentType = AlmeVo.Enums.PaymentTypes.Avid Then
            _paymentType = "Avid"
            LoadAvidPaymentData()
        Else
            ' Thrown before any data loads, so PaymentLoaded stays False and the form is never
            ' filled.
            Throw New ArgumentException("Invalid payment type. Only Avid and Veltalix are supported.")
        End If
    End Sub

    ''' <summary>
    ''' Loads Veltalix payment data from database
    ''' </summary>
    Private Sub LoadVeltalixPaymentData()
        ' Every failure is logged and shown here and not passed on, so the constructor finishes
        ' with PaymentLoaded still False.
        Try
            ' Use stored procedure to get Veltalix payment by id
            Dim ds As New DataSet()

            'Prepare parameters
            Dim objArray As New ArrayList()
            objArray.Add(New System.Data.OleDb.OleDbParameter("@PaymentId", OleDbType.Integer) With {.Value = _paymentId, .Direction = ParameterDirection.Input})

            Dim param As OleDbParameter() = objArray.ToArray(GetType(OleDbParameter))
            ' The table name given here must match the name checked and read below; a mismatch
            ' makes the lookup fail.
            ds = FillDataSet(ds, "[AP_GetVeltalixPaymentById_APAutomation]", "VeltalixPayment", param)

            ' Only the first row is used. Any extra rows the procedure returns are ignored.
            If ds.Tables("VeltalixPayment").Rows.Count > 0 Then
                Dim row = ds.Tables("VeltalixPayment").Rows(0)

                ' Has to be assigned before the history and invoice loaders below run, because
                ' they send it as the batch ID list.
                _batchId = AlmeVo.xNullFunctions.iNull(row("BatchId"), 0, True)

                ' Map data from database to textboxes
                txtPaymentId.Text = AlmeVo.xNullFunctions.iNull(row("PaymentId"), 0, True).ToString()
                txtBatchId.Text = AlmeVo.xNullFunctions.iNull(row("BatchId"), 0, True).ToString()
                txtClientName.Text = AlmeVo.xNullFunctions.sNull(row("ClientName"), 0, True)
                txtPayeeName.Text = AlmeVo.xNullFunctions.sNull(row("PayeeName"), 0, True)
                txtType.Text = AlmeVo.xNullFunctions.sNull(row("Type"), 0, True)
                txtPaymentStatus.Text = AlmeVo.xNullFunctions.sNull(row("PaymentStatus"), 0, True)
                txtAmount.Text = FormatCurrency(AlmeVo.xNullFunctions.fNull(row("Amount"), 0, True, Nothing))
                txtCheckNumber.Text = AlmeVo.xNullFunctions.sNull(row("CheckNumber"), 0, True)
                ' TryParse guards the CDate call, so a null or unparseable value leaves the box
                ' empty and does not throw. Both calls parse with the current culture.
                txtSubmissionDate.Text = If(DateTime.TryParse(AlmeVo.xNullFunctions.sNull(row("SubmissionDate"), 0, True), Nothing), CDate(AlmeVo.xNullFunctions.sNull(row("SubmissionDate"), 0, True)).ToString("M/d/yyyy"), String.Empty)
                txtLastModified.Text = If(DateTime.TryParse(AlmeVo.xNullFunctions.sNull(row("LastModified"), 0, True), Nothing), CDate(AlmeVo.xNullFunctions.sNull(row("LastModified"), 0, True)).ToString("M/d/yyyy"), String.Empty)
                txtNotes.Text = AlmeVo.xNullFunctions.sNull(row("Notes"), 0, True)

                ' Load payment history
                LoadPaymentHistoryForPayment()

                ' Load invoices
                LoadInvoicesForPayment()
                ' Mark payment as loaded
                PaymentLoaded = True
            Else
                ' Shown when no row matches the id. PaymentLoaded stays False, so the caller can
                ' skip showing an empty form.
                DevExpress.XtraEditors.XtraMessageBox.Show("Payment not submitted. The payment information is not available.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' The caught exception is logged with its stack. Only its message reaches the user.
            _logger.Error(ex, "Error loading Veltalix payment data")
            DevExpress.XtraEditors.XtraMessageBox.Show("Error loading payment data: " & ex.Message, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Loads Avid payment data from database
    ''' </summary>
    Private Sub LoadAvidPaymentData()
        Try
            ' Use stored procedure to get Avid payment by id
            Dim ds As New DataSet()

            'Prepare parameters
            Dim objArray As New ArrayList()
            objArray.Add(New System.Data.OleDb.OleDbParameter("@PaymentId", OleDbType.Integer) With {.Value = _paymentId, .Direction = ParameterDirection.Input})

            Dim param As OleDbParameter() = objArray.ToArray(GetType(OleDbParameter))
            ' Same pattern as the Veltalix lookup, but the result table is named "AvidPayment".
            ds = FillDataSet(ds, "[AP_GetAvidPaymentById_APAutomation]", "AvidPayment", param)

            If ds.Tables("AvidPayment").Rows.Count > 0 Then
                Dim row = ds.Tables("AvidPayment").Rows(0)
                ' Must be set before the loaders below, which send it as the batch ID list.
                _batchId = AlmeVo.xNullFunctions.iNull(row("BatchId"), 0, True)

                ' Map data from database to textboxes
                txtPaymentId.Text = AlmeVo.xNullFunctions.iNull(row("PaymentId"), 0, True).ToString()
                txtBatchId.Text = AlmeVo.xNullFunctions.iNull(row("BatchId"), 0, True).ToString()
                txtClientName.Text = AlmeVo.xNullFunctions.sNull(row("ClientName"), 0, True)
                txtPayeeName.Text = AlmeVo.xNullFunctions.sNull(row("PayeeName"), 0, True)
                txtAvidPaymentId.Text = AlmeVo.xNullFunctions.sNull(row("AvidPaymentId"), 0, True)
                txtAvidBatchId.Text = AlmeVo.xNullFunctions.sNull(row("AvidBatchId"), 0, True)
                txtPaymentStatus.Text = AlmeVo.xNullFunctions.sNull(row("PaymentStatus"), 0, True)
                txtPaymentType.Text = AlmeVo.xNullFunctions.sNull(row("PaymentType"), 0, True)
                txtAmount.Text = FormatCurrency(AlmeVo.xNullFunctions.fNull(row("Amount"), 0, True, Nothing))
                txtCheckNumber.Text = AlmeVo.xNullFunctions.sNull(row("CheckNumber"), 0, True)
                ' TryParse guards CDate, so a null or bad date shows an empty box and does not
                ' throw.
                txtSubmissionDate.Text = If(DateTime.TryParse(AlmeVo.xNullFunctions.sNull(row("SubmissionDate"), 0, True), Nothing), CDate(AlmeVo.xNullFunctions.sNull(row("SubmissionDate"), 0, True)).ToString("M/d/yyyy"), String.Empty)
                txtLastModified.Text = If(DateTime.TryParse(AlmeVo.xNullFunctions.sNull(row("LastModified"), 0, True), Nothing), CDate(AlmeVo.xNullFunctions.sNull(row("LastModified"), 0, True)).ToString("M/d/yyyy"), String.Empty)
                txtNotes.Text = AlmeVo.xNullFunctions.sNull(row("Notes"), 0, True)

                ' Show Avid-specific fields
                lblAvidPaymentId.Visible = True
                txtAvidPaymentId.Visible = True
                lblAvidBatchId.Visible = True
                txtAvidBatchId.Visible = True
                lblPaymentType.Visible = True
                txtPaymentType.Visible = True

                ' Hide Veltalix-specific field
                lblType.Visible = False
                txtType.Visible = False

                ' Load payment history
                LoadPaymentHistoryForPayment()

                ' Load invoices
                LoadInvoicesForPayment()

                ' Load child payments (Avid-specific)
                LoadChildPayments()
                ' Mark payment as loaded
                PaymentLoaded = True
            Else
                ' No matching row: PaymentLoaded stays False.
                DevExpress.XtraEditors.XtraMessageBox.Show("Payment not submitted. The payment information is not available.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            _logger.Error(ex, "Error loading Avid payment data")
            DevExpress.XtraEditors.XtraMessageBox.Show("Error loading payment data: " & ex.Message, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ' Parameterless constructor
    Public Sub New()
        InitializeComponent()
        ' With no payment set, _paymentType is Nothing and the loaders would load nothing.
        Me.Icon = SharedObjects.Globals.Favicon
        _logger = LoggingService.LogService.GetLogger(Me.GetType, Nothing)
    End Sub

    ''' <summary>
    ''' Loads payment history for the specific payment
    ''' </summary>
    Private Sub LoadPaymentHistoryForPayment()
        ' Errors are caught here, not in the constructor, so a failed history load does not stop
        ' the invoices from loading.
        Try
            ' Any other value of _paymentType loads nothing, and the grid stays unbound.
            If _paymentType = "Veltalix" Then
                LoadVeltalixPaymentHistory()
            ElseIf _paymentType = "Avid" Then
                LoadAvidPaymentHistory()
            End If
        Catch ex As Exception
            _logger.Error(ex, "Error loading payment history")
            DevExpress.XtraEditors.XtraMessageBox.Show("Error loading payment history: " & ex.Message, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Loads Veltalix payment history for the specific payment
    ''' </summary>
    Private Sub LoadVeltalixPaymentHistory()
        ' The procedure takes table-valued ID lists. This form always sends one payment and one
        ' batch.
        Dim paymentIds As New List(Of Integer) From {_paymentId}
        Dim batchIds As New List(Of Integer) From {_batchId}

        Dim ds As New DataSet()
        Dim storeProcedure As String = "[AP_GetVeltalixPaymentsHistory_APAutomation]"
        ' Must match the name tested with Contains below. Otherwise no rows are mapped and the
        ' grid binds an empty list.
        Dim tableName As String = "VeltalixBatchPaymentsHistory"
        ' Fill the dataset with the data (passing the lists of paymentIds and batchIds)
        ds = FillDataSetForPayments(ds, storeProcedure, tableName, paymentIds, batchIds)
        ' Create a list to store the mapped payment history data
        Dim paymentHistories As New List(Of VeltalixBatchPaymentsHistory)

        ' Add payment history data to the list
        If ds.Tables.Contains("VeltalixBatchPaymentsHistory") Then
            ' Each DataRow is copied into a model object, so the grid columns come from the
            ' model's properties and not from the result columns.
            For Each row As DataRow In ds.Tables("VeltalixBatchPaymentsHistory").Rows
                ' Map each row of data to an VeltalixBatchPaymentsHistory object
                Dim paymentHistory As New VeltalixBatchPaymentsHistory() With {
                .PaymentHistoryId = AlmeVo.xNullFunctions.iNull(row("PaymentHistoryId"), 0, True),
                .PaymentId = AlmeVo.xNullFunctions.iNull(row("PaymentId"), 0, True),
                .BatchId = AlmeVo.xNullFunctions.iNull(row("BatchId"), 0, True),
                .VeltalixPaymentId = AlmeVo.xNullFunctions.iNull(row("VeltalixPaymentId"), 0, True),
                .PaymentStatus = AlmeVo.xNullFunctions.sNull(row("PaymentStatus"), 0, True),
                .DateCreated = AlmeVo.xNullFunctions.dNull(row("DateCreated"), 0, True),
                .Notes = AlmeVo.xNullFunctions.sNull(row("Notes"), 0, True)
            }

                ' Add each paymentHistory object to the list
                paymentHistories.Add(paymentHistory)
            Next
        End If

        ' Bind the list of VeltalixBatchPaymentsHistory objects to the grid
        gridControlPaymentHistory.DataSource = paymentHistories

        ' Populate columns and set properties
        gridControlPaymentHistory.MainView.PopulateColumns()

        ' Column setup is skipped when there are no rows. The column names must match the property
        ' names of VeltalixBatchPaymentsHistory.
        If paymentHistories.Count > 0 Then
            Dim gridColumns As DevExpress.XtraGrid.Columns.GridColumnCollection = gridViewPaymentHistory.Columns

            ' Set column properties
            gridColumns("PaymentHistoryId").Width = 120
            gridColumns("PaymentId").Width = 80
            gridColumns("BatchId").Width = 80
            gridColumns("VeltalixPaymentId").Width = 120
            gridColumns("PaymentStatus").Width = 150
            gridColumns("DateCreated").Width = 150
            ' Without FormatType DateTime, the format string below has no effect on the column.
            gridColumns("DateCreated").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gridColumns("DateCreated").DisplayFormat.FormatString = "M/d/yyyy"

            ' Notes fills whatever width is left over after the fixed columns, but never drops
            ' below 200.
            gridColumns("Notes").MinWidth = 200

            ' Set Notes column to autofill remaining space
            gridViewPaymentHistory.AutoFillColumn = gridColumns("Notes")
        End If

    End Sub

    ''' <summary>
    ''' Loads Avid payment history for the specific payment
    ''' </summary>
    Private Sub LoadAvidPaymentHistory()
        ' Prepare the paymentIds list for the SP call
        Dim paymentIds As New List(Of Integer) From {_paymentId}
        ' One-item list, the same as the payment list above. The procedure filters on both.
        Dim batchIds As New List(Of Integer) From {_batchId}
        ' Create the dataset and add the SP result to the dataset
        Dim ds As New DataSet()

        Dim storeProcedure As String = "[AP_GetAvidPaymentsHistory_APAutomation]"
        ' Must match the name tested with Contains below.
        Dim tableName As String = "AvidBatchPaymentsHistory"
        ' Fill the dataset with the data (passing the lists of paymentIds and batchIds)
        ds = FillDataSetForPayments(ds, storeProcedure, tableName, paymentIds, batchIds)

        ' Create a list to store the mapped payment history data
        Dim paymentHistories As New List(Of AvidBatchPaymentsHistory)

        ' Iterate through the dataset and map data to AvidBatchPaymentsHistory model
        If ds.Tables.Contains("AvidBatchPaymentsHistory") Then
            For Each row As DataRow In ds.Tables("AvidBatchPaymentsHistory").Rows
                ' Map each row of data to an AvidBatchPaymentsHistory object
                Dim paymentHistory As New AvidBatchPaymentsHistory() With {
                .PaymentHistoryId = AlmeVo.xNullFunctions.iNull(row("PaymentHistoryId"), 0, True),
                .PaymentId = AlmeVo.xNullFunctions.iNull(row("PaymentId"), 0, True),
                .BatchId = AlmeVo.xNullFunctions.iNull(row("BatchId"), 0, True),
                .AvidPaymentId = AlmeVo.xNullFunctions.iNull(row("AvidPaymentId"), 0, True),
                .PaymentStatus = AlmeVo.xNullFunctions.sNull(row("PaymentStatus"), 0, True),
                .DateCreated = AlmeVo.xNullFunctions.dNull(row("DateCreated"), 0, True),
                .Notes = AlmeVo.xNullFunctions.sNull(row("Notes"), 0, True)
            }

                ' Add the mapped AvidBatchPaymentsHistory object to the list
                paymentHistories.Add(paymentHistory)
            Next
        End If

        ' Bind the list of AvidBatchPaymentsHistory objects to the grid
        gridControlPaymentHistory.DataSource = paymentHistories

        ' Populate columns and set properties
        gridControlPaymentHistory.MainView.PopulateColumns()

        ' Column names must match the properties of AvidBatchPaymentsHistory. Setup is skipped
        ' when the list is empty.
        If paymentHistories.Count > 0 Then
            Dim gridColumns As DevExpress.XtraGrid.Columns.GridColumnCollection = gridViewPaymentHistory.Columns

            ' Set column properties
            gridColumns("PaymentHistoryId").Width = 120
            gridColumns("PaymentId").Width = 80
            gridColumns("BatchId").Width = 80
            ' AvidPaymentId replaces the Veltalix ID column used in the Veltalix history grid.
            gridColumns("AvidPaymentId").Width = 110
            gridColumns("PaymentStatus").Width = 150
            gridColumns("DateCreated").Width = 150
            gridColumns("DateCreated").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gridColumns("DateCreated").DisplayFormat.FormatString = "M/d/yyyy"
            gridColumns("Notes").MinWidth = 200

            ' Set Notes column to autofill remaining space
            gridViewPaymentHistory.AutoFillColumn = gridColumns("Notes")
        End If
    End Sub

    ''' <summary>
    ''' Loads invoices associated with this payment
    ''' </summary>
    Private Sub LoadInvoicesForPayment()
        ' Errors are caught here, so a failed invoice load does not block the child payments that
        ' load after it.
        Try
            If _paymentType = "Veltalix" Then
                LoadVeltalixInvoices()
            ElseIf _paymentType = "Avid" Then
                LoadAvidInvoices()
            End If
        Catch ex As Exception
            _logger.Error(ex, "Error loading invoices for payment")
            DevExpress.XtraEditors.XtraMessageBox.Show("Error loading invoices: " & ex.Message, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Loads Veltalix invoices associated with this payment
    ''' </summary>
    Private Sub LoadVeltalixInvoices()
        Dim paymentIds As New List(Of Integer) From {_paymentId}
        Dim batchIds As New List(Of Integer) From {_batchId}

        Dim ds As New DataSet()
        Dim storeProcedure As String = "[AP_GetVeltalixPaymentsInvoices_APAutomation]"
        ' Both providers use the table name "Invoices", so the Contains check below is the same
        ' for both.
        Dim tableName As String = "Invoices"
        ' Fill the dataset with the data (passing the lists of paymentIds and batchIds)
        ds = FillDataSetForPayments(ds, storeProcedure, tableName, paymentIds, batchIds)
        ' Create a list to store the mapped Invoices data
        Dim invoiceList As New List(Of Invoices)


        If ds.Tables.Contains("Invoices") Then
            For Each row As DataRow In ds.Tables("Invoices").Rows
                ' Map each row of data to an Invoices object using the model's structure
                Dim invoice As New Invoices() With {
            .InvoiceId = AlmeVo.xNullFunctions.iNull(row("InvoiceId"), 0, True),
            .PaymentId = AlmeVo.xNullFunctions.iNull(row("PaymentId"), 0, True),
            .VeltalixTransactionId = AlmeVo.xNullFunctions.iNull(row("VeltalixTransactionId"), 0, True),
            .BatchId = AlmeVo.xNullFunctions.iNull(row("BatchId"), 0, True),
            .InvoiceNumber = AlmeVo.xNullFunctions.sNull(row("InvoiceNumber"), 0, True),
            .InvoiceDate = AlmeVo.xNullFunctions.dNull(row("InvoiceDate"), 0, True),
            .Amount = AlmeVo.xNullFunctions.fNull(row("Amount"), 0, True, Nothing),
            .Notes = AlmeVo.xNullFunctions.sNull(row("Notes"), 0, True)
        }

                ' Add each invoice object to the list
                invoiceList.Add(invoice)
            Next
        End If

        ' Bind the list of Invoices objects to the grid
        gridControlInvoices.DataSource = invoiceList

        ' Populate columns and set properties
        gridControlInvoices.MainView.PopulateColumns()
        ' Both providers share the Invoices model, so the other provider's ID column is hidden.
        ' This happens even when no invoices came back, because this line is outside the row-count
        ' check.
        gridViewInvoices.Columns("AvidPaymentId").Visible = False

        If invoiceList.Count > 0 Then
            Dim gridColumns As DevExpress.XtraGrid.Columns.GridColumnCollection = gridViewInvoices.Columns

            ' Set column properties for invoices
            gridColumns("InvoiceId").Width = 80
            gridColumns("PaymentId").Width = 80
            gridColumns("VeltalixTransactionId").Width = 130
            gridColumns("BatchId").Width = 80
            gridColumns("InvoiceNumber").Width = 120
            gridColumns("InvoiceDate").Width = 100
            gridColumns("InvoiceDate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gridColumns("InvoiceDate").DisplayFormat.FormatString = "M/d/yyyy"
            gridColumns("Amount").Width = 80
            gridColumns("Amount").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            ' "c" formats the amount as currency in the current culture.
            gridColumns("Amount").DisplayFormat.FormatString = "c"
            gridColumns("Notes").MinWidth = 200

            ' Set Notes column to autofill remaining space
            gridViewInvoices.AutoFillColumn = gridColumns("Notes")
            ' Turned off so the widths set above are kept and not rescaled to fit the grid.
            gridViewInvoices.OptionsView.ColumnAutoWidth = False
        End If
    End Sub

    ''' <summary>
    ''' Loads Avid invoices associated with this payment
    ''' </summary>
    Private Sub LoadAvidInvoices()
        Dim paymentIds As New List(Of Integer) From {_paymentId}
        Dim batchIds As New List(Of Integer) From {_batchId}

        Dim ds As New DataSet()
        Dim storeProcedure As String = "[AP_GetAvidPaymentsInvoices_APAutomation]"
        Dim tableName As String = "Invoices"
        ' Fill the dataset with the data (passing the lists of paymentIds and batchIds)
        ds = FillDataSetForPayments(ds, storeProcedure, tableName, paymentIds, batchIds)
        ' Create a list to store the mapped Invoices data
        Dim invoiceList As New List(Of Invoices)

        If ds.Tables.Contains("Invoices") Then
            For Each row As DataRow In ds.Tables("Invoices").Rows
                ' Map each row of data to an Invoices object using the model's structure
                Dim invoice As New Invoices() With {
            .InvoiceId = AlmeVo.xNullFunctions.iNull(row("InvoiceId"), 0, True),
            .PaymentId = AlmeVo.xNullFunctions.iNull(row("PaymentId"), 0, True),
            .AvidPaymentId = AlmeVo.xNullFunctions.iNull(row("AvidPaymentId"), 0, True),
            .BatchId = AlmeVo.xNullFunctions.iNull(row("BatchId"), 0, True),
            .InvoiceNumber = AlmeVo.xNullFunctions.sNull(row("InvoiceNumber"), 0, True),
            .InvoiceDate = AlmeVo.xNullFunctions.dNull(row("InvoiceDate"), 0, True),
            .Amount = AlmeVo.xNullFunctions.fNull(row("Amount"), 0, True, Nothing),
            .Notes = AlmeVo.xNullFunctions.sNull(row("Notes"), 0, True)
        }

                ' Add each invoice object to the list
                invoiceList.Add(invoice)
            Next
        End If

        ' Bind the list of Invoices objects to the grid
        gridControlInvoices.DataSource = invoiceList

        ' Populate columns and set properties
        gridControlInvoices.MainView.PopulateColumns()
        ' Hides the Veltalix ID column of the shared Invoices model. This happens even when no
        ' invoices came back.
        gridViewInvoices.Columns("VeltalixTransactionId").Visible = False

        If invoiceList.Count > 0 Then
            Dim gridColumns As DevExpress.XtraGrid.Columns.GridColumnCollection = gridViewInvoices.Columns

            ' Set column properties for invoices
            gridColumns("InvoiceId").Width = 80
            gridColumns("PaymentId").Width = 80
            ' AvidPaymentId replaces the Veltalix transaction column in this layout.
            gridColumns("AvidPaymentId").Width = 110
            gridColumns("BatchId").Width = 80
            gridColumns("InvoiceNumber").Width = 120
            gridColumns("InvoiceDate").Width = 100
            gridColumns("InvoiceDate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            gridColumns("InvoiceDate").DisplayFormat.FormatString = "M/d/yyyy"
            gridColumns("Amount").Width = 80
            gridColumns("Amount").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            gridColumns("Amount").DisplayFormat.FormatString = "c"
            gridColumns("Notes").MinWidth = 200

            ' Set Notes column to autofill remaining space
            gridViewInvoices.AutoFillColumn = gridColumns("Notes")
            ' Keeps the fixed widths above and does not rescale them to fit the grid.
            gridViewInvoices.OptionsView.ColumnAutoWidth = False
        End If
    End Sub

    ''' <summary>
    ''' Loads child payments for Avid payments
    ''' </summary>
    Private Sub LoadChildPayments()
        ' Child payments exist only for Avid. For other types this does nothing, and the grid and
        ' label stay hidden.
        If _paymentType = "Avid" Then
            Try
                ' Create the list for parent payments IDs
                Dim paymentIds As New List(Of Integer) From {_paymentId}
                Dim batchIds As New List(Of Integer) From {_batchId}


                ' Create the dataset and add the SP result to the dataset
                Dim ds As New DataSet()

                ' Takes the same one-payment, one-batch ID lists as the history and invoice
                ' procedures.
                Dim storeProcedure As String = "[AP_GetAvidChildPayments_APAutomation]"
                Dim tableName As String = "AvidChildPayments"
                ' Fill the dataset with the data (passing the lists of paymentIds and batchIds)
                ds = FillDataSetForPayments(ds, storeProcedure, tableName, paymentIds, batchIds)

                ' Create a list to store the mapped Child Payments data
                Dim childPayments As New List(Of AvidChildPayments)

                ' Iterate through the dataset and map data to AvidChildPayments model
                If ds.Tables.Contains("AvidChildPayments") Then
                    For Each row As DataRow In ds.Tables("AvidChildPayments").Rows
                        ' Map each row of data to an AvidChildPayments object
                        Dim childPayment As New AvidChildPayments() With {
                            .ChildPaymentId = AlmeVo.xNullFunctions.iNull(row("ChildPaymentId"), 0, True),
                            .PaymentId = AlmeVo.xNullFunctions.iNull(row("PaymentId"), 0, True),
                            .BatchId = AlmeVo.xNullFunctions.fNull(row("BatchId"), 0, True, Nothing),
                            .BatchPaymentId = AlmeVo.xNullFunctions.iNull(row("BatchPaymentId"), 0, True),
                            .AvidChildPaymentId = AlmeVo.xNullFunctions.iNull(row("AvidChildPaymentId"), 0, True),
                            .AvidParentPaymentId = AlmeVo.xNullFunctions.iNull(row("AvidParentPaymentId"), 0, True),
                            .AvidChildPaymentStatus = AlmeVo.xNullFunctions.sNull(row("AvidChildPaymentStatus"), 0, True),
                            .AvidChildPaymentMethod = AlmeVo.xNullFunctions.sNull(row("AvidChildPaymentMethod"), 0, True),
                            .AvidChildPaymentAmount = AlmeVo.xNullFunctions.fNull(row("AvidChildPaymentAmount"), 0, True, Nothing),
                            .DateCreated = AlmeVo.xNullFunctions.dNull(row("DateCreated"), 0, True),
                            .Notes = AlmeVo.xNullFunctions.sNull(row("Notes"), 0, True)
                        }

                        ' Add the mapped AvidChildPayments object to the list
                        childPayments.Add(childPayment)
                    Next
                End If

                ' The label and grid start hidden in the designer and are shown only when child
                ' rows exist. With none, the form keeps a blank area at the bottom.
                If childPayments.Count > 0 Then
                    lblChildPayments.Visible = True
                    gridControlChildPayments.Visible = True
                    ' The data source is bound before PopulateColumns, so the columns are built
                    ' from the AvidChildPayments properties.
                    gridControlChildPayments.DataSource = childPayments
                    gridControlChildPayments.MainView.PopulateColumns()

                    ' Column names must match the properties of AvidChildPayments.
                    Dim gridColumns As DevExpress.XtraGrid.Columns.GridColumnCollection = gridViewChildPayments.Columns

                    ' Set column properties
                    gridColumns("ChildPaymentId").Width = 100
                    gridColumns("PaymentId").Width = 80
                    gridColumns("BatchId").Width = 80
                    gridColumns("BatchPaymentId").Width = 100
                    gridColumns("AvidChildPaymentId").Width = 130
                    gridColumns("AvidParentPaymentId").Width = 130
                    gridColumns("AvidChildPaymentStatus").Width = 120
                    gridColumns("AvidChildPaymentMethod").Width = 120
                    gridColumns("AvidChildPaymentAmount").Width = 100
                    gridColumns("AvidChildPaymentAmount").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    gridColumns("AvidChildPaymentAmount").DisplayFormat.FormatString = "c"
                    gridColumns("DateCreated").Width = 120
                    gridColumns("Notes").MinWidth = 200

                    ' Set Notes column to autofill remaining space
                    gridViewChildPayments.AutoFillColumn = gridColumns("Notes")
                    gridViewChildPayments.OptionsView.ColumnAutoWidth = False
                End If

            Catch ex As Exception
                _logger.Error(ex, "Error loading child payments")
                DevExpress.XtraEditors.XtraMessageBox.Show("Error loading child payments: " & ex.Message, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Single-table fill for the lookups by id. A failure with a reported message is thrown, so the
    ''' caller's Catch logs and shows it.
    ''' </summary>
    Private Function FillDataSet(ByRef ds As DataSet, ByVal spName As String, ByVal tableName As String,
                             Optional ByRef spParams() As OleDbParameter = Nothing) As DataSet
        Dim errMsg As String = ""
        ' Passes an empty array instead of Nothing to ExecuteSPFill when a call gives no
        ' parameters.
        spParams = If(spParams, New OleDbParameter() {}) ' Set default empty parameter array if Nothing

        ' Call the stored procedure and fill the dataset
        If Not Common_Objects.Globals.DT.ExecuteSPFill(spName, spParams, tableName, ds, errMsg) And Not String.IsNullOrEmpty(errMsg) Then
            Throw New Exception(errMsg)
        End If

        Return ds
    End Function


    ''' <summary>
    ''' Populates a DataSet with the results of a stored procedure for the provided paymentIds and batchIds
    ''' </summary>
    ''' <param name="ds">DataSet to be filled with data</param>
    ''' <param name="detailsSPName">Stored Procedure Name for fetching details</param>
    ''' <param name="detailsTableName">Table name to execute the SP and populate data</param>
    ''' <param name="PaymentsIDs">List of Payment Ids</param>
    ''' <param name="BatchIDs">List of Batch Ids</param>
    ''' <param name="spParams">Optional stored procedure parameters</param>
    ''' <returns>Filled DataSet</returns>
    Private Function FillDataSetForPayments(ByRef ds As DataSet, ByVal detailsSPName As String, ByVal detailsTableName As String,
                                            ByRef PaymentsIDs As List(Of Integer), ByRef BatchIDs As List(Of Integer),
                                            Optional ByRef spParams() As OleDbParameter = Nothing) As DataSet

        ' The keys are the stored procedures' table-valued parameter names and must match the
        ' names declared in SQL. Each table holds the IDs of one list.
        Dim tablesListIds As New Dictionary(Of String, DataTable) From {
            {"@PaymentsIDs", BuildIdIdListDatatable(PaymentsIDs)},
            {"@BatchesIDs", BuildIdIdListDatatable(BatchIDs)}
    }

        ' Call the method with the prepared dictionary and parameters
        Return FillDataSetForTableInputs(tablesListIds, ds, detailsSPName, detailsTableName, spParams)
    End Function

    ''' <summary>
    ''' Populates a DataSet with table inputs for stored procedure calls
    ''' </summary>
    ''' <param name="tablesListIds">Dictionary of table inputs for stored procedures</param>
    ''' <param name="ds">DataSet to be filled with data</param>
    ''' <param name="detailsSPName">Stored Procedure Name for fetching details</param>
    ''' <param name="detailsTableName">Table name to execute the SP and populate data</param>
    ''' <param name="spParams">Optional stored procedure parameters</param>
    ''' <returns>Filled DataSet</returns>
    Private Function FillDataSetForTableInputs(ByVal tablesListIds As Dictionary(Of String, DataTable), ByRef ds As DataSet,
                                               ByVal detailsSPName As String, ByVal detailsTableName As String,
                                               Optional ByRef spParams() As OleDbParameter = Nothing) As DataSet
        ' ExecuteSPFillWithTableInputs fills this with the error text when a call fails.
        Dim errMsg As String = ""
        ' Passes an empty array instead of Nothing when a call gives no extra parameters.
        spParams = If(spParams, New OleDbParameter() {}) ' Set default empty parameter array if Nothing

        ' Call the stored procedure with the signature that accepts the dictionary of tables
        If Not Common_Objects.Globals.DT.ExecuteSPFillWithTableInputs(tablesListIds, spParams, detailsSPName, detailsTableName, ds, errMsg) And Not String.IsNullOrEmpty(errMsg) Then
            ' Rethrown with the reported message so the loader's Catch can log it and show it.
            Throw New Exception(errMsg)
        End If

        Return ds
    End Function

    ''' <summary>
    ''' Builds an ID list DataTable for table-valued parameters
    ''' </summary>
    ''' <param name="idValues">List of IDs to add to the DataTable</param>
    ''' <returns>DataTable with ID column</returns>
    Public Function BuildIdIdListDatatable(ByVal idValues As List(Of Integer)) As DataTable
        ' One Integer column named ID. Its shape has to match the table type the stored procedures
        ' expect.
        Dim idListTable As New DataTable("IdListTable")
        idListTable.Columns.Add("ID", GetType(Integer))

        ' Add the IDs to the DataTable
        idValues.ForEach(Sub(id) idListTable.Rows.Add(id))

        Return idListTable
    End Function

    ''' <summary>
    ''' Handles opening invoice details when clicking row with more than 1 click on Invoices grid view
    ''' </summary>
    ''' <param name="sender">The source of the event</param>
    ''' <param name="e">The event data</param>
    Private Sub gridViewInvoices_RowClick(sender As Object, e As RowClickEventArgs) Handles gridViewInvoices.RowClick
        ' Check if the click count is greater than 1
        If e.Clicks > 1 Then
            ' Retrieve the selected row
            Dim invoiceObject As Object = DirectCast(sender, GridView).GetRow(e.RowHandle)

            ' Check if the selected row corresponds to the Invoices model
            If TypeOf invoiceObject Is Invoices Then
                ' Get the InvoiceId and trigger the open details form
                Dim invoiceId As Integer? = DirectCast(invoiceObject, Invoices)?.InvoiceId
                ' A row other than an Invoices object, such as one with no data behind it, never
                ' reaches this point because of the type check above.
                If invoiceId.HasValue Then
                    ' Without a callback, as with a form built from a payment id, the user gets a
                    ' warning and the invoice is not opened.
                    If _openInvoiceCallback IsNot Nothing Then
                        _openInvoiceCallback(invoiceId.Value)
                    Else
                        DevExpress.XtraEditors.XtraMessageBox.Show("Unable to open invoice detail.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End If
        End If
    End Sub

End Class
