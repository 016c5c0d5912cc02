' Shows one payment batch read-only: each batch-taking constructor copies the batch's header
' values into text boxes, stores the batch kind in _batchType and the id in _batchId, then runs
' the history and payments loaders, which branch on _batchType. Payments load in stages: one
' stored-procedure call fills the master payment table, the distinct payment and batch ids from it
' go as one-column table inputs to the history and invoice procedures, and DataRelations on
' PaymentId link the three tables. The linked rows are copied into model lists that feed a
' DevExpress master-detail grid whose two detail levels are registered under the same relation
' names. Load failures surface as exceptions that the loaders log and show in a message box, and
' double-clicking an invoice row passes its InvoiceId to the callback supplied at construction.
Imports System.Data.OleDb
Imports APClasses
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports LoggingService
Imports Serilog
Imports SharedObjects

''' <summary>
''' Read-only details window for one batch. Each batch-taking constructor sets _batchType to
''' "Veltalix" or "Avid", and the loaders branch on that exact string.
''' </summary>
Public Class frmAPAutomationBatchDetails

#Region "Private Members"

    ''' <summary>
    ''' Set by the batch-taking constructors before any loader runs; the loaders, and the
    ''' Avid/Veltalix column hiding in the invoice detail view, compare it against the exact strings
    ''' "Veltalix" and "Avid", so any other value loads and hides nothing.
    ''' </summary>
    Private _batchType As String
    Private _batchId As Integer
    ''' <summary>
    ''' Used only inside the catch blocks of the two load dispatchers, so every load error is logged
    ''' before it is shown.
    ''' </summary>
    Private _logger As Serilog.ILogger
    ''' <summary>
    ''' Receives the InvoiceId of a double-clicked invoice row; when it is Nothing, a warning is
    ''' shown instead.
    ''' </summary>
    Private _openInvoiceCallback As Action(Of Integer)

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The fields must be set before the two loaders are called at the end, because both branch on
    ''' _batchType and query by _batchId.
    ''' </summary>
    Public Sub New(batch As VeltalixBatch, openInvoiceCallback As Action(Of Integer))
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        _logger = LogService.GetLogger(Me.GetType(), Nothing)
        _openInvoiceCallback = openInvoiceCallback
        _batchType = "Veltalix"
        _batchId = batch.BatchId

        txtBatchId.Text = batch.BatchId.ToString()
        txtClientName.Text = batch.ClientName
        txtBatchStatus.Text = batch.BatchStatus
        txtRelatedBatchId.Text = batch.RelatedBatchId.ToString()
        ' A missing date leaves the box blank instead of showing a default date; a present one is
        ' shown as month/day/year with no leading zeros.
        txtDateCreated.Text = If(batch.DateCreated.HasValue, batch.DateCreated.Value.ToString("M/d/yyyy"), String.Empty)
        txtLastModified.Text = If(batch.LastModified.HasValue, batch.LastModified.Value.ToString("M/d/yyyy"), String.Empty)
        txtTotalPayments.Text = batch.TotalPayments.ToString()
        ' FormatCurrency uses the current culture's currency format with two decimal places.
        txtTotalAmount.Text = FormatCurrency(batch.TotalAmount, 2)
        txtNotes.Text = batch.Notes

        ' Show batch history section
        lblBatchHistory.Visible = True
        ' The history grid is visible for this batch kind, and the Avid constructor hides it and
        ' moves the payments grid into its place.
        gridControlBatchHistory.Visible = True

        ' Runs before the payments load; each loader catches its own errors, so a history failure
        ' still lets the payments grid load.
        LoadBatchHistoryForBatch()

        ' Load payments for this batch
        LoadPaymentsForBatch()
    End Sub

    ''' <summary>
    ''' Unlike the Veltalix constructor, this one repurposes the related-batch field, hides the
    ''' history section and resizes the payments grid, so the same designer layout serves both batch
    ''' kinds.
    ''' </summary>
    Public Sub New(batch As AvidBatch, openInvoiceCallback As Action(Of Integer))
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        _logger = LogService.GetLogger(Me.GetType(), Nothing)
        _openInvoiceCallback = openInvoiceCallback
        _batchType = "Avid"
        _batchId = batch.BatchId

        txtBatchId.Text = batch.BatchId.ToString()
        txtBatchStatus.Text = batch.BatchStatus
        txtDateCreated.Text = If(batch.DateCreated.HasValue, batch.DateCreated.Value.ToString("M/d/yyyy"), String.Empty)
        txtLastModified.Text = If(batch.LastModified.HasValue, batch.LastModified.Value.ToString("M/d/yyyy"), String.Empty)
        txtTotalPayments.Text = batch.TotalPayments.ToString()
        txtTotalAmount.Text = FormatCurrency(batch.TotalAmount, 2)
        txtNotes.Text = batch.Notes

        ' Avid shows AvidBatchId in the Related Batch ID field
        lblRelatedBatchId.Text = "Avid Batch ID:"
        ' Assigned as it stands with no ToString, so AvidBatchId is shown here as the text
        ' identifier from the Avid system rather than as an integer.
        txtRelatedBatchId.Text = batch.AvidBatchId
        lblRelatedBatchId.Visible = True
        txtRelatedBatchId.Visible = True

        ' Avid doesn't have a Client ID
        txtClientName.Text = "N/A"

        ' Hide batch history for Avid
        lblBatchHistory.Visible = False
        gridControlBatchHistory.Visible = False

        ' Move payments section up since batch history is hidden
        lblPayments.Location = New Point(12, 230)
        gridControlPayments.Location = New Point(12, 250)
        gridControlPayments.Size = New Size(876, 435)

        ' LoadBatchHistoryForBatch only loads when _batchType is "Veltalix", so for Avid this call
        ' loads nothing.
        LoadBatchHistoryForBatch()

        ' Load Avid payments (without batch history)
        LoadPaymentsForBatch()
    End Sub

    ''' <summary>
    ''' Leaves _batchType, _batchId and the callback unset and calls no loader, so both grids stay
    ''' empty.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        _logger = LogService.GetLogger(Me.GetType(), Nothing)
    End Sub

#End Region

#Region "Load Data"

    ''' <summary>
    ''' Exceptions thrown anywhere in the history load, including a failed procedure call, are
    ''' caught here, logged and shown to the user, so they never leave the constructor.
    ''' </summary>
    Private Sub LoadBatchHistoryForBatch()
        Try
            If _batchType = "Veltalix" Then
                LoadVeltalixBatchHistory()
            End If
        Catch ex As Exception
            _logger.Error(ex, "Error loading batch history")
            XtraMessageBox.Show("Error loading batch history: " & ex.Message, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The batch id is wrapped in a one-item list because the history procedure takes a table of
    ''' ids as input rather than a scalar.
    ''' </summary>
    Private Sub LoadVeltalixBatchHistory()
        Dim batchIds As New List(Of Integer) From {_batchId}
        Dim dsBatches As New DataSet

        ' The returned DataSet is the same instance that was passed in; reassigning it only keeps
        ' the call pattern of the payment loaders.
        dsBatches = FillDataSetForBatches(dsBatches, "[AP_GetVeltalixBatchesHistory_APAutomation]", "VeltalixBatchHistory", batchIds)

        Dim batchHistoryList As New List(Of VeltalixBatchHistory)

        ' If the procedure returned no table under this name, the list stays empty and the grid is
        ' bound to an empty list without error.
        If dsBatches.Tables.Contains("VeltalixBatchHistory") Then
            For Each row As DataRow In dsBatches.Tables("VeltalixBatchHistory").Rows
                Dim batchHistory As New VeltalixBatchHistory With {
                    .BatchHistoryId = iNull(row("BatchHistoryId"), 0, True),
                    .BatchId = iNull(row("BatchId"), 0, True),
                    .BatchStatus = sNull(row("BatchStatus"), 0, True),
                    .DateCreated = dNull(row("DateCreated"), 0, True),
                    .Notes = sNull(row("Notes"), 0, True)
                }
                batchHistoryList.Add(batchHistory)
            Next
        End If

        ' Bound to the model list rather than the DataTable, so the grid's columns come from the
        ' VeltalixBatchHistory property names.
        gridControlBatchHistory.DataSource = batchHistoryList
        ' PopulateColumns builds columns from the VeltalixBatchHistory properties, so the column
        ' names used below must match those property names.
        gridControlBatchHistory.MainView.PopulateColumns()

        ' Apply view customizations (configure widths)
        ' Note: No EventHandler needed for batch history - it's a flat grid, not master-detail
        If batchHistoryList.Count > 0 Then
            With gridViewBatchHistory.Columns
                ' Adjust column widths for better display
                .Item("BatchHistoryId").Width = 100
                .Item("BatchId").Width = 80
                .Item("BatchStatus").Width = 150
                .Item("DateCreated").Width = 150
                ' DateCreated is shown as month/day/year, the same format the header date boxes
                ' use.
                .Item("DateCreated").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                .Item("DateCreated").DisplayFormat.FormatString = "M/d/yyyy"
                .Item("Notes").MinWidth = 200
                ' Set Notes as the auto-fill column
                gridViewBatchHistory.AutoFillColumn = .Item("Notes")
            End With
        End If
    End Sub

    ''' <summary>
    ''' An exception thrown by either payment loader, such as a failed procedure call or a missing
    ''' column name, ends up here and is logged and shown; any _batchType other than the two known
    ''' strings loads nothing.
    ''' </summary>
    Private Sub LoadPaymentsForBatch()
        Try
            If _batchType = "Veltalix" Then
                LoadVeltalixPayments()
            ElseIf _batchType = "Avid" Then
                LoadAvidPayments()
            End If
        Catch ex As Exception
            _logger.Error(ex, "Error loading payments for batch")
            XtraMessageBox.Show("Error loading payments: " & ex.Message, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs five steps in a fixed order: master fill, id collection, detail fills with their
    ''' relations, model build, grid setup. Each relation can only be built after both of its tables
    ''' exist.
    ''' </summary>
    Private Sub LoadVeltalixPayments()
        Dim spParams As New ArrayList()

        ' Create parameters for the payment stored procedures
        spParams.Add(New OleDbParameter("@BatchId", OleDbType.Integer) With {
            .Value = _batchId,
            .Direction = ParameterDirection.Input
        })

        ' Start and end dates are sent as DBNull, so this form passes no date range and filters on
        ' @BatchId alone.
        spParams.Add(New OleDbParameter("@StartDate", OleDbType.Date) With {
            .Value = DBNull.Value,
            .Direction = ParameterDirection.Input
        })

        spParams.Add(New OleDbParameter("@EndDate", OleDbType.Date) With {
            .Value = DBNull.Value,
            .Direction = ParameterDirection.Input
        })

        Dim dsPayments As New DataSet()

        ' ToArray with the element type turns the untyped ArrayList into the OleDbParameter array
        ' that FillDataSet expects.
        dsPayments = FillDataSet(dsPayments, "[AP_GetVeltalixPayments_APAutomation]", "VeltalixBatchPayments", spParams.ToArray(GetType(System.Data.OleDb.OleDbParameter)))

        ' Get the master payment IDs and batch IDs
        Dim dtVeltalixBatchPayments As DataTable = dsPayments.Tables("VeltalixBatchPayments")
        ' HashSets drop duplicate ids, and ids of 0 or below are skipped; for example, PaymentId
        ' values 5, 5, 7 and 0 give the set {5, 7}.
        Dim PaymentIDs = New HashSet(Of Integer)()
        Dim BatchIDs = New HashSet(Of Integer)()

        For Each paymentResultRow As DataRow In dtVeltalixBatchPayments.Rows
            Dim paymentId As Integer = iNull(paymentResultRow("PaymentId"), 0, True)
            If (paymentId > 0) Then
                PaymentIDs.Add(paymentId)
            End If

            Dim batchId As Integer = iNull(paymentResultRow("BatchId"), 0, True)
            If (batchId > 0) Then
                BatchIDs.Add(batchId)
            End If
        Next

        Dim paymentIdsList As List(Of Integer) = PaymentIDs.ToList()
        Dim batchIdsList As List(Of Integer) = BatchIDs.ToList()

        ' Fill the remaining datasets with the sub-level data
        dsPayments = FillDataSetForPayments(dsPayments, "[AP_GetVeltalixPaymentsHistory_APAutomation]", "VeltalixBatchPaymentsHistory", paymentIdsList, batchIdsList)
        ' The relation name "PaymentHistoryDetails" must match the name passed to
        ' PopulateVeltalixPaymentsModel below, because the child rows are looked up by that name.
        dsPayments = BuildMasterDetailRelationship(dsPayments, "VeltalixBatchPayments", "VeltalixBatchPaymentsHistory", "PaymentId", "PaymentId", "PaymentHistoryDetails")

        dsPayments = FillDataSetForPayments(dsPayments, "[AP_GetVeltalixPaymentsInvoices_APAutomation]", "Invoices", paymentIdsList, batchIdsList)
        ' This relation shares its name with the Invoices table, and the same name is later used
        ' for the grid's invoice level.
        dsPayments = BuildMasterDetailRelationship(dsPayments, "VeltalixBatchPayments", "Invoices", "PaymentId", "PaymentId", "Invoices")

        ' Set the data source for the payments grid
        Dim veltalixPayments As List(Of VeltalixBatchPayments) = PopulateVeltalixPaymentsModel(dsPayments, "VeltalixBatchPayments", "PaymentHistoryDetails", "Invoices")

        ' Apply view customizations (master-detail relationships, column widths)
        ConfigureVeltalixPaymentColumns(veltalixPayments, "PaymentHistoryDetails", "Invoices")
    End Sub

    ''' <summary>
    ''' Same staged load as the Veltalix path, but against the Avid procedures and the
    ''' "AvidBatchPayments" and "AvidBatchPaymentsHistory" table names. The relation names stay
    ''' "PaymentHistoryDetails" and "Invoices", so the grid's level nodes are identical for both
    ''' batch kinds.
    ''' </summary>
    Private Sub LoadAvidPayments()
        Dim spParams As New ArrayList()

        ' Create parameters for the payment stored procedures
        spParams.Add(New OleDbParameter("@BatchId", OleDbType.Integer) With {
            .Value = _batchId,
            .Direction = ParameterDirection.Input
        })

        ' As on the Veltalix path, no date range is sent; the procedure filters on @BatchId alone.
        spParams.Add(New OleDbParameter("@StartDate", OleDbType.Date) With {
            .Value = DBNull.Value,
            .Direction = ParameterDirection.Input
        })

        spParams.Add(New OleDbParameter("@EndDate", OleDbType.Date) With {
            .Value = DBNull.Value,
            .Direction = ParameterDirection.Input
        })

        Dim dsPayments As New DataSet()

        dsPayments = FillDataSet(dsPayments, "[AP_GetAvidPayments_APAutomation]", "AvidBatchPayments", spParams.ToArray(GetType(System.Data.OleDb.OleDbParameter)))

        ' Get the master payment IDs and batch IDs
        Dim dtAvidBatchPayments As DataTable = dsPayments.Tables("AvidBatchPayments")
        ' Duplicate ids are collapsed and non-positive ids are ignored before the ids go out as
        ' table inputs.
        Dim PaymentIDs = New HashSet(Of Integer)()
        Dim BatchIDs = New HashSet(Of Integer)()

        For Each paymentResultRow As DataRow In dtAvidBatchPayments.Rows
            Dim paymentId As Integer = iNull(paymentResultRow("PaymentId"), 0, True)
            If (paymentId > 0) Then
                PaymentIDs.Add(paymentId)
            End If

            Dim batchId As Integer = iNull(paymentResultRow("BatchId"), 0, True)
            If (batchId > 0) Then
                BatchIDs.Add(batchId)
            End If
        Next

        Dim paymentIdsList As List(Of Integer) = PaymentIDs.ToList()
        Dim batchIdsList As List(Of Integer) = BatchIDs.ToList()

        ' Fill the remaining datasets with the sub-level data
        dsPayments = FillDataSetForPayments(dsPayments, "[AP_GetAvidPaymentsHistory_APAutomation]", "AvidBatchPaymentsHistory", paymentIdsList, batchIdsList)
        ' History rows are joined to payments on PaymentId alone, so the model builder filters
        ' them by BatchId afterwards.
        dsPayments = BuildMasterDetailRelationship(dsPayments, "AvidBatchPayments", "AvidBatchPaymentsHistory", "PaymentId", "PaymentId", "PaymentHistoryDetails")

        dsPayments = FillDataSetForPayments(dsPayments, "[AP_GetAvidPaymentsInvoices_APAutomation]", "Invoices", paymentIdsList, batchIdsList)
        ' Built only after the Invoices table has been filled by the call above; if either table
        ' or its PaymentId column is missing, no relation is added.
        dsPayments = BuildMasterDetailRelationship(dsPayments, "AvidBatchPayments", "Invoices", "PaymentId", "PaymentId", "Invoices")

        ' Set the data source for the payments grid
        Dim avidPayments As List(Of AvidBatchPayments) = PopulateAvidPaymentsModel(dsPayments, "AvidBatchPayments", "PaymentHistoryDetails", "Invoices")

        ' Apply view customizations (master-detail relationships, column widths)
        ConfigureAvidPaymentColumns(avidPayments, "PaymentHistoryDetails", "Invoices")
    End Sub

    ''' <summary>
    ''' Builds one VeltalixBatchPayments per master row and fills its two child lists from the rows
    ''' reached through the named relations. The ByRef DataSet is only read, never replaced.
    ''' </summary>
    Private Function PopulateVeltalixPaymentsModel(ByRef dtPayments As DataSet, ByVal masterTable As String, ByVal detailsHistoryRelation As String, ByVal detailsInvoiceRelation As String) As List(Of VeltalixBatchPayments)
        Dim payments As New List(Of VeltalixBatchPayments)

        For Each paymentResultRow As DataRow In dtPayments.Tables(masterTable).Rows
            Dim payment As New VeltalixBatchPayments With {
                .PaymentId = iNull(paymentResultRow("PaymentId"), 0, True),
                .BatchId = iNull(paymentResultRow("BatchId"), 0, True),
                .ClientName = sNull(paymentResultRow("ClientName"), 0, True),
                .Type = sNull(paymentResultRow("Type"), 0, True),
                .PayeeName = sNull(paymentResultRow("PayeeName"), 0, True),
                .PaymentStatus = sNull(paymentResultRow("PaymentStatus"), 0, True)
            }
            ' Dates go through ToNullableDate, so a null, unparseable or minimum-value date
            ' becomes Nothing rather than a default date.
            payment.Amount = fNull(paymentResultRow("Amount"), 0, True)
            payment.InvoiceNumbers = sNull(paymentResultRow("InvoiceNumbers"), 0, True)
            payment.CheckNumber = sNull(paymentResultRow("CheckNumber"), 0, True)
            payment.SubmissionDate = ToNullableDate(paymentResultRow("SubmissionDate"))
            payment.LastModified = ToNullableDate(paymentResultRow("LastModified"))
            payment.Notes = sNull(paymentResultRow("Notes"), 0, True)

            ' Initialize collections
            payment.Invoices = New List(Of Invoices)()
            payment.PaymentHistoryDetails = New List(Of VeltalixBatchPaymentsHistory)()

            With payment
                ' Add history details
                For Each historyRow As DataRow In paymentResultRow.GetChildRows(detailsHistoryRelation)
                    Dim history As New VeltalixBatchPaymentsHistory With {
                        .PaymentHistoryId = iNull(historyRow("PaymentHistoryId"), 0, True),
                        .PaymentId = iNull(historyRow("PaymentId"), 0, True),
                        .BatchId = iNull(historyRow("BatchId"), 0, True),
                        .VeltalixPaymentId = iNull(historyRow("VeltalixPaymentId"), 0, True),
                        .PaymentStatus = sNull(historyRow("PaymentStatus"), 0, True),
                        .DateCreated = dNull(historyRow("DateCreated"), 0, True),
                        .Notes = sNull(historyRow("Notes"), 0, True)
                    }
                    ' The relation matches on PaymentId only, so child rows are kept only when
                    ' their BatchId equals the payment's; for example, payment 5 in batch 10 keeps
                    ' its batch-10 history rows and drops any batch-12 rows returned for the same
                    ' PaymentId.
                    If (history.BatchId = .BatchId) Then
                        .PaymentHistoryDetails.Add(history)
                    End If
                Next

                ' Add invoice details
                For Each invoiceRow As DataRow In paymentResultRow.GetChildRows(detailsInvoiceRelation)
                    Dim invoice As New Invoices With {
                        .InvoiceId = iNull(invoiceRow("InvoiceId"), 0, True),
                        .PaymentId = iNull(invoiceRow("PaymentId"), 0, True),
                        .VeltalixTransactionId = iNull(invoiceRow("VeltalixTransactionId"), 0, True),
                        .BatchId = iNull(invoiceRow("BatchId"), 0, True),
                        .InvoiceNumber = sNull(invoiceRow("InvoiceNumber"), 0, True),
                        .InvoiceDate = dNull(invoiceRow("InvoiceDate"), 0, True)
                    }
                    invoice.Amount = fNull(invoiceRow("Amount"), 0, True)
                    invoice.Notes = sNull(invoiceRow("Notes"), 0, True)
                    ' The same batch filter applies to invoices, so an invoice row linked by
                    ' PaymentId but carrying another BatchId is left out.
                    If (invoice.BatchId = .BatchId) Then
                        .Invoices.Add(invoice)
                    End If
                Next
            End With

            payments.Add(payment)
        Next

        Return payments
    End Function

    ''' <summary>
    ''' Mirrors PopulateVeltalixPaymentsModel for Avid rows, adding the AvidPaymentId, AvidBatchId
    ''' and PaymentType fields and an empty ChildPayments list.
    ''' </summary>
    Private Function PopulateAvidPaymentsModel(ByRef dtPayments As DataSet, ByVal masterTable As String, ByVal detailsHistoryRelation As String, ByVal detailsInvoiceRelation As String) As List(Of AvidBatchPayments)
        Dim payments As New List(Of AvidBatchPayments)

        For Each paymentResultRow As DataRow In dtPayments.Tables(masterTable).Rows
            Dim payment As New AvidBatchPayments With {
                .PaymentId = iNull(paymentResultRow("PaymentId"), 0, True),
                .BatchId = iNull(paymentResultRow("BatchId"), 0, True),
                .ClientName = sNull(paymentResultRow("ClientName"), 0, True),
                .AvidPaymentId = sNull(paymentResultRow("AvidPaymentId"), 0, True),
                .AvidBatchId = sNull(paymentResultRow("AvidBatchId"), 0, True),
                .PayeeName = sNull(paymentResultRow("PayeeName"), 0, True),
                .PaymentStatus = sNull(paymentResultRow("PaymentStatus"), 0, True),
                .PaymentType = sNull(paymentResultRow("PaymentType"), 0, True)
            }
            payment.Amount = fNull(paymentResultRow("Amount"), 0, True)
            payment.InvoiceNumbers = sNull(paymentResultRow("InvoiceNumbers"), 0, True)
            payment.CheckNumber = sNull(paymentResultRow("CheckNumber"), 0, True)
            payment.SubmissionDate = ToNullableDate(paymentResultRow("SubmissionDate"))
            payment.LastModified = ToNullableDate(paymentResultRow("LastModified"))
            payment.Notes = sNull(paymentResultRow("Notes"), 0, True)

            ' Initialize collections
            payment.Invoices = New List(Of Invoices)()
            payment.PaymentHistoryDetails = New List(Of AvidBatchPaymentsHistory)()
            ' Created empty so the property is never Nothing; this method adds no rows to it.
            payment.ChildPayments = New List(Of AvidChildPayments)()

            With payment
                ' Add history details
                For Each historyRow As DataRow In paymentResultRow.GetChildRows(detailsHistoryRelation)
                    Dim history As New AvidBatchPaymentsHistory With {
                        .PaymentHistoryId = iNull(historyRow("PaymentHistoryId"), 0, True),
                        .PaymentId = iNull(historyRow("PaymentId"), 0, True),
                        .BatchId = iNull(historyRow("BatchId"), 0, True),
                        .AvidPaymentId = iNull(historyRow("AvidPaymentId"), 0, True),
                        .PaymentStatus = sNull(historyRow("PaymentStatus"), 0, True),
                        .DateCreated = dNull(historyRow("DateCreated"), 0, True),
                        .Notes = sNull(historyRow("Notes"), 0, True)
                    }
                    ' Keeps only history rows whose BatchId matches the payment's, because the
                    ' relation joins on PaymentId alone.
                    If (history.BatchId = .BatchId) Then
                        .PaymentHistoryDetails.Add(history)
                    End If
                Next

                ' Add invoice details
                For Each invoiceRow As DataRow In paymentResultRow.GetChildRows(detailsInvoiceRelation)
                    Dim invoice As New Invoices With {
                        .InvoiceId = iNull(invoiceRow("InvoiceId"), 0, True),
                        .PaymentId = iNull(invoiceRow("PaymentId"), 0, True),
                        .AvidPaymentId = iNull(invoiceRow("AvidPaymentId"), 0, True),
                        .BatchId = iNull(invoiceRow("BatchId"), 0, True),
                        .InvoiceNumber = sNull(invoiceRow("InvoiceNumber"), 0, True),
                        .InvoiceDate = dNull(invoiceRow("InvoiceDate"), 0, True)
                    }
                    invoice.Amount = fNull(invoiceRow("Amount"), 0, True)
                    invoice.Notes = sNull(invoiceRow("Notes"), 0, True)
                    ' Invoices from other batches that share the PaymentId are dropped here.
                    If (invoice.BatchId = .BatchId) Then
                        .Invoices.Add(invoice)
                    End If
                Next
            End With

            payments.Add(payment)
        Next

        Return payments
    End Function

#End Region

#Region "Grid Configuration"

    ''' <summary>
    ''' Registers the two detail levels, binds the payment list, generates columns and then sizes
    ''' them. The level names must equal the child-list property names on the model so the grid can
    ''' pair each list with its detail view.
    ''' </summary>
    Private Sub ConfigureVeltalixPaymentColumns(payments As List(Of VeltalixBatchPayments), detailsHistoryRelation As String, detailsInvoiceRelationShip As String)
        ' With this set, only the levels registered in LevelTree appear as details, so
        ' ChildPayments and any other list property gets no detail tab.
        gridControlPayments.ShowOnlyPredefinedDetails = True
        gridControlPayments.LevelTree.Nodes.Add(detailsHistoryRelation, gridViewPaymentHistory)
        gridControlPayments.LevelTree.Nodes.Add(detailsInvoiceRelationShip, gridViewInvoices)

        ' The data source is set after the level nodes are added, so the detail views are already
        ' registered when the grid builds its levels from the bound list.
        gridControlPayments.DataSource = payments
        ' Columns are regenerated from the model's properties, which is why the .Item names below
        ' must exist on VeltalixBatchPayments.
        gridControlPayments.MainView.PopulateColumns()
        gridControlPayments.MainView.SynchronizeClones = False ' For handling differences between payment types
        ' Every name below must be a property of VeltalixBatchPayments. A missing name fails here
        ' and is reported through LoadPaymentsForBatch.
        With gridViewPayments.Columns
            ' Configure payment columns
            .Item("PaymentId").Width = 80
            .Item("BatchId").Width = 80
            .Item("ClientName").Width = 150
            .Item("PayeeName").Width = 150
            .Item("PaymentStatus").Width = 150
            ' MinWidth rather than Width, so Type can grow but never shrinks below 80 pixels.
            .Item("Type").MinWidth = 80
            .Item("Amount").Width = 80
            .Item("Amount").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            .Item("Amount").DisplayFormat.FormatString = "c"
            .Item("InvoiceNumbers").Width = 150
            .Item("CheckNumber").Width = 80
            .Item("SubmissionDate").Width = 100
            .Item("SubmissionDate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            .Item("SubmissionDate").DisplayFormat.FormatString = "M/d/yyyy"
            .Item("LastModified").Width = 80
            .Item("LastModified").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            .Item("LastModified").DisplayFormat.FormatString = "M/d/yyyy"
            .Item("Notes").MinWidth = 200
            ' Set Notes as the auto-fill column
            gridViewPayments.AutoFillColumn = .Item("Notes")
            gridViewPayments.OptionsView.ColumnAutoWidth = False

        End With
    End Sub

    ''' <summary>
    ''' Same grid setup as the Veltalix version; the payment list type and the Avid-only column
    ''' names differ.
    ''' </summary>
    Private Sub ConfigureAvidPaymentColumns(payments As List(Of AvidBatchPayments), detailsHistoryRelation As String, detailsInvoiceRelationShip As String)
        gridControlPayments.ShowOnlyPredefinedDetails = True
        gridControlPayments.LevelTree.Nodes.Add(detailsHistoryRelation, gridViewPaymentHistory)
        gridControlPayments.LevelTree.Nodes.Add(detailsInvoiceRelationShip, gridViewInvoices)

        gridControlPayments.DataSource = payments
        ' Regenerates the columns from AvidBatchPayments; any .Item name below that is not a
        ' property of that type throws.
        gridControlPayments.MainView.PopulateColumns()
        gridControlPayments.MainView.SynchronizeClones = False ' For handling differences between payment types
        ' Every name below must be a property of AvidBatchPayments. The Avid model has
        ' PaymentType, AvidPaymentId and AvidBatchId where the Veltalix model has Type.
        With gridViewPayments.Columns
            ' Configure payment columns
            .Item("PaymentId").Width = 80
            .Item("BatchId").Width = 80
            .Item("ClientName").Width = 150
            .Item("PayeeName").Width = 150
            .Item("PaymentStatus").Width = 120
            .Item("PaymentType").Width = 120
            .Item("AvidPaymentId").MinWidth = 110
            .Item("AvidBatchId").MinWidth = 100
            .Item("Amount").Width = 80
            .Item("Amount").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            .Item("Amount").DisplayFormat.FormatString = "c"
            .Item("InvoiceNumbers").Width = 150
            .Item("CheckNumber").Width = 80
            .Item("SubmissionDate").Width = 100
            .Item("SubmissionDate").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            .Item("SubmissionDate").DisplayFormat.FormatString = "M/d/yyyy"
            .Item("LastModified").Width = 80
            .Item("LastModified").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            .Item("LastModified").DisplayFormat.FormatString = "M/d/yyyy"
            .Item("Notes").MinWidth = 200
            ' Set Notes as the auto-fill column
            gridViewPayments.AutoFillColumn = .Item("Notes")
            ' Notes absorbs the leftover width while the fixed columns keep their sizes; when the
            ' total is wider than the grid, it scrolls horizontally.
            gridViewPayments.OptionsView.ColumnAutoWidth = False
        End With
    End Sub

    ''' <summary>
    ''' The detail rows are shown in clones of gridViewInvoices, so the handler reads from sender
    ''' rather than the designer field; only a double-click (Clicks above 1) acts.
    ''' </summary>
    Private Sub gridViewInvoices_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles gridViewInvoices.RowClick
        If e.Clicks > 1 Then
            ' sender is the view that was clicked, so e.RowHandle is resolved in that view's own
            ' rows.
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

            ' Get the selected row object
            Dim row As Object = view.GetRow(e.RowHandle)

            ' Check if it's an Invoices object and has a valid InvoiceId
            If TypeOf row Is Invoices Then
                ' The bound rows are the Invoices objects built by the model builders, so the cast
                ' returns the original object.
                Dim invoice As Invoices = CType(row, Invoices)
                Dim invoiceId As Integer? = invoice?.InvoiceId

                If invoiceId.HasValue Then
                    ' Open the invoice through the caller-supplied callback
                    If _openInvoiceCallback IsNot Nothing Then
                        ' Return skips the warning below, so the warning shows only when no
                        ' callback was supplied.
                        _openInvoiceCallback.Invoke(invoiceId.Value)
                        Return
                    End If

                    XtraMessageBox.Show("Unable to open invoice detail.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Used as a hook to adjust the columns of a detail view once the grid asks for its tab
    ''' caption; the caption itself is left unchanged.
    ''' </summary>
    Private Sub gridViewPayments_MasterRowGetRelationDisplayCaption(sender As Object, e As DevExpress.XtraGrid.Views.Grid.MasterRowGetRelationNameEventArgs) Handles gridViewPayments.MasterRowGetRelationDisplayCaption
        ' GetDetailView returns Nothing when the detail for this row and relation has not been
        ' created yet, and the early return below covers that case.
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView).GetDetailView(e.RowHandle, e.RelationIndex), DevExpress.XtraGrid.Views.Grid.GridView)
        If view Is Nothing Then
            Return
        End If

        ' Level names are the relation names registered in the level tree, so these strings must
        ' match them.
        If view.LevelName = "PaymentHistoryDetails" OrElse view.LevelName = "PaymentHistoryDetails" Then
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In view.Columns
                Select Case col.FieldName
                    ' These match the values already shown in the parent payment row, so they are
                    ' hidden in the detail view.
                    Case "PaymentId", "BatchId"
                        col.Visible = False
                End Select
            Next

        ElseIf view.LevelName = "Invoices" OrElse view.LevelName = "Invoices" Then
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In view.Columns
                Select Case col.FieldName
                    Case "PaymentId", "BatchId"
                        col.Visible = False
                    ' Each invoice carries an id column for each batch kind, and the one that does
                    ' not apply to the current _batchType is hidden.
                    Case "VeltalixTransactionId"
                        If _batchType = "Avid" Then
                            col.Visible = False
                        End If
                    Case "AvidPaymentId"
                        If _batchType = "Veltalix" Then
                            col.Visible = False
                        End If
                    Case "Amount"
                        ' Amount is shown as currency, as in the payments grid.
                        col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        col.DisplayFormat.FormatString = "c"
                    Case Else
                        Continue For
                End Select
            Next
        End If
    End Sub

#End Region

#Region "Helper Functions"

    ''' <summary>
    ''' Turns a cell value into a nullable date: Nothing and DBNull give Nothing, and otherwise the
    ''' value's text is parsed with the current culture. For example, a cell holding
    ''' DateTime.MinValue parses but is returned as Nothing, so the grid shows a blank cell.
    ''' </summary>
    Private Function ToNullableDate(ByVal value As Object) As DateTime?
        If value Is Nothing OrElse IsDBNull(value) Then
            Return Nothing
        Else
            Dim parsedDate As DateTime
            If DateTime.TryParse(value.ToString(), parsedDate) AndAlso parsedDate <> DateTime.MinValue Then
                Return parsedDate
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' The ByRef parameter means an omitted array is replaced by an empty one before the call. The
    ''' method throws only when the call returns False and also sets the message; otherwise ds is
    ''' returned as filled.
    ''' </summary>
    Private Function FillDataSet(ByRef ds As DataSet, ByVal spName As String, ByVal tableName As String, Optional ByRef spParams() As OleDbParameter = Nothing) As DataSet
        Dim e As String = ""
        If spParams Is Nothing Then
            spParams = New OleDb.OleDbParameter() {}
        End If
        ' Both operands are evaluated because And does not short-circuit, which is harmless here
        ' because e is a local string.
        If Not Common_Objects.Globals.DT.ExecuteSPFill(spName, spParams, tableName, ds, e) And Not String.IsNullOrEmpty(e) Then
            Throw New Exception(e)
        End If
        Return ds
    End Function

    Private Function FillDataSetForBatches(ByRef ds As DataSet, ByVal detailsSPName As String, ByVal detailsTableName As String, ByRef BatchIDs As List(Of Integer), Optional ByRef spParams() As OleDbParameter = Nothing) As DataSet
        Dim tablesListIds As Dictionary(Of String, DataTable) = New Dictionary(Of String, DataTable) From {
            {"@BatchIDs", BuildIdIdListDatatable(BatchIDs)}
        }

        Return FillDataSetForTableInputs(tablesListIds, ds, detailsSPName, detailsTableName, spParams)
    End Function

    Private Function FillDataSetForPayments(ByRef ds As DataSet, ByVal detailsSPName As String, ByVal detailsTableName As String, ByRef PaymentsIDs As List(Of Integer), ByRef BatchIDs As List(Of Integer), Optional ByRef spParams() As OleDbParameter = Nothing) As DataSet
        Dim tablesListIds As Dictionary(Of String, DataTable) = New Dictionary(Of String, DataTable) From {
            {"@PaymentsIDs", BuildIdIdListDatatable(PaymentsIDs)},
            {"@BatchesIDs", BuildIdIdListDatatable(BatchIDs)}
        }

        Return FillDataSetForTableInputs(tablesListIds, ds, detailsSPName, detailsTableName, spParams)
    End Function

    ''' <summary>
    ''' Same error rule as FillDataSet: a False result raises an exception only when a message is
    ''' set, and the message becomes the exception text.
    ''' </summary>
    Private Function FillDataSetForTableInputs(ByVal tablesListIds As Dictionary(Of String, DataTable), ByRef ds As DataSet, ByVal detailsSPName As String, ByVal detailsTableName As String, Optional ByRef spParams() As OleDbParameter = Nothing) As DataSet
        Dim e As String = ""
        If spParams Is Nothing Then spParams = New OleDbParameter() {}
        If Not Common_Objects.Globals.DT.ExecuteSPFillWithTableInputs(tablesListIds, spParams, detailsSPName, detailsTableName, ds, e) And Not String.IsNullOrEmpty(e) Then
            Throw New Exception(e)
        End If

        Return ds
    End Function

    ''' <summary>
    ''' Links master and detail rows by name, so callers and the model builders share one relation
    ''' name. When either table or either column is missing, nothing is added and ds is returned
    ''' unchanged.
    ''' </summary>
    Private Function BuildMasterDetailRelationship(ByRef ds As DataSet, ByVal masterTableName As String, ByVal detailsTableName As String, ByVal masterKey As String, ByVal detailsKey As String, ByVal relationName As String) As DataSet
        Dim objPK1 = ds.Tables(masterTableName)?.Columns(masterKey)
        Dim objFK1 = ds.Tables(detailsTableName)?.Columns(detailsKey)
        If objPK1 IsNot Nothing AndAlso objFK1 IsNot Nothing Then
            ' The False argument adds no unique or foreign key constraints, so duplicate master
            ' keys or detail rows without a master do not throw.
            Dim relation As DataRelation = New DataRelation(relationName, objPK1, objFK1, False)
            ' Adding a second relation with the same name would throw; each loader builds a new
            ' DataSet, so each name is added once.
            ds.Relations.Add(relation)
        End If

        Return ds
    End Function

    ''' <summary>
    ''' Builds the one-column Int32 table sent as a table input, one row per id in list order; for
    ''' example, {5, 7} gives two rows, 5 then 7, and an empty list gives a table with no rows.
    ''' </summary>
    Public Function BuildIdIdListDatatable(ByVal idValues As List(Of Integer)) As DataTable
        Dim dataSource As DataTable = New DataTable("IdListTable")
        dataSource.Columns.Add("ID", GetType(System.Int32))
        idValues.ForEach(Sub(id) dataSource.Rows.Add(id))
        Return dataSource
    End Function

#End Region

End Class
