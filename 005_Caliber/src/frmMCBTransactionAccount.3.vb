' Builds the ledger grid for one transaction account. LoadThisTransactionAccount picks the account
' ID and runs two stored procedures whose results land in the same DataSet. It then merges invoice
' groups from FillInvoiceTransactions, payment groups from FillPaymentTransactions and single
' non-billable rows into one list. That list is sorted by date and each entry is handed to
' LoadARTRow with a running balance and a row colour. The ThreadSafe helpers use Invoke to move
' grid binding and column setup onto the thread that created the grid, so loading may run from a
' background thread.
Imports Common_Objects
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports AlmeVo.Enums
Imports MCBClasses.MCBTransactions

Partial Public Class frmMCBTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Special Enums"
#End Region

#Region "Declarations"

#End Region

#Region "Form Loading"
#End Region

#Region "NODES"
    ''' <summary>
    ''' Replaces mCurUnitTransactionAccount with freshly loaded data and refills the grid. Any
    ''' failed lookup or query shows its message and returns before the grid is bound.
    ''' </summary>
    Private Sub LoadThisTransactionAccount()

        Dim DS As New DataSet
        Dim SQL As String = ""
        Dim err_msg As String = ""
        Dim drCurrent As DataRow
        Dim iTAcctID As Integer

        Dim n As Integer = 0
        Dim TransactionAccountOpenBalance As Decimal
        Dim p As Decimal

        ClearDGMain_THREADSAFE()
        If bIsNormal Then
            iTAcctID = mCurUnitTransactionAccount.TAcctID
        Else
            ' When bIsNormal is false, the account comes from the first AR transaction of
            ' mCurTransaction, and GetTAccountName must first resolve its name into TAcctName.
            iTAcctID = mCurTransaction.ARTransactions.FirstOrDefault().TAcctID
            Dim AcctDescription As String = ""
            If Not GetTAccountName(iTAcctID, TAcctName, AcctDescription, err_msg) Then
                MsgBox(err_msg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        End If

        SQL = "EXEC LoadTransactionAccount " & iNull(iTAcctID, 1, True)
        ' Only the first row of table TA is used, because of the Exit For. If TA has no rows,
        ' mCurUnitTransactionAccount keeps its previous value.
        If Not DT.SelectFill(SQL, "TA", DS, err_msg) Then
            MsgBox(err_msg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        Else
            For Each drCurrent In DS.Tables("TA").Rows
                mCurUnitTransactionAccount = New TransactionAccount(drCurrent)
                Exit For
            Next
        End If

        ' Loads the detail rows for this client and account into table Det of the same DataSet.
        ' Both grouping functions and the non-billable filter below read that table.
        SQL = "EXEC [MCB_LoadClientTransactionAccountDetails] " & iNull(mClientID, 1, True) & ", " & iNull(iTAcctID, 1, True)

        If Not DT.SelectFill(SQL, "Det", DS, err_msg) Then
            MsgBox(err_msg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub

        End If
        Dim lstTransactions = New List(Of IMcbTransaction)

        Dim lstInvoiceTransactions = FillInvoiceTransactions(DS.Tables("Det"))
        If lstInvoiceTransactions.Any Then
            lstTransactions.AddRange(lstInvoiceTransactions)
        End If

        Dim lstPaymentTransactions = FillPaymentTransactions(DS.Tables("Det"))

        If lstPaymentTransactions.Any Then
            lstTransactions.AddRange(lstPaymentTransactions)
        End If

        ' Each row whose RefundInvoiceID is null or zero becomes its own non-billable entry.
        ' Distinct on DataRow compares row references, so rows with equal values are not merged.
        ' Rows with a positive RefundInvoiceID are left to the two grouping functions, which take
        ' only PostingCodeType 0 or 1.
        Dim GroupedNonBillableTransactions As IEnumerable(Of DataRow) =
            DS.Tables("Det").AsEnumerable().Where(Function(row) IsDBNull(row("RefundInvoiceID")) OrElse (iNull(row("RefundInvoiceID"), 0, True) = 0)).Distinct()
        For Each dRows As DataRow In GroupedNonBillableTransactions
            lstTransactions.Add(New McbArNonBillableTransaction(dRows))
        Next

        ' Sorting is by PostingDate, with DateCreated breaking ties. TransactionAccountOpenBalance
        ' accumulates OpenAmount, so each row carries the balance through itself. For example,
        ' open amounts 100, -40 and 25 give balances 100, 60 and 85.
        For Each curTransaction As IMcbTransaction In lstTransactions.OrderBy(Function(masterTransaction) masterTransaction.PostingDate).ThenBy(Function(masterTransaction) masterTransaction.DateCreated)
            n += 1
            TransactionAccountOpenBalance += curTransaction.OpenAmount
            ' p only counts entries posted before the start of tomorrow, which excludes
            ' future-dated items. If the 25 above were posted next week, p would be 60 while the
            ' full balance is 85.
            If curTransaction.PostingDate < DateAdd(DateInterval.Day, 1, Today()) Then
                p += curTransaction.OpenAmount
            End If

            ' The colour checks run in priority order: reversed, then in dispute, then a partly
            ' applied invoice, then a partly applied payment. Anything else stays transparent. The
            ' parity of n switches between two close shades so that neighbouring rows are striped.
            Dim rowColor As Color = Color.Transparent

            If curTransaction.IsReversed() Then
                If n Mod 2 = 0 Then rowColor = Color.FromArgb(244, 241, 132) Else rowColor = Color.FromArgb(251, 248, 139)

            ElseIf curTransaction.IsInDispute() Then
                If n Mod 2 = 0 Then rowColor = Color.FromArgb(248, 140, 0) Else rowColor = Color.FromArgb(255, 147, 7)

            ElseIf curTransaction.TransactionType = MCBTransactionType.Invoice AndAlso curTransaction.Amount <> curTransaction.AppliedAmount Then
                If n Mod 2 = 0 Then rowColor = Color.FromArgb(194, 86, 95) Else rowColor = Color.FromArgb(201, 93, 102)

            ElseIf curTransaction.TransactionType = MCBTransactionType.Payment AndAlso Not -curTransaction.Amount = curTransaction.AppliedAmount Then
                ' A payment counts as fully applied when AppliedAmount equals its Amount negated.
                ' For example, Amount -50 with AppliedAmount 50 skips this colour.
                If n Mod 2 = 0 Then rowColor = Color.FromArgb(124, 191, 114) Else rowColor = Color.FromArgb(131, 198, 121)

            End If

            LoadARTRow(curTransaction, TransactionAccountOpenBalance, rowColor)
        Next
        ' The label shows the balance up to today. The second argument is True only when
        ' future-dated open amounts make p differ from the full running total.
        SetlblTodaysBalance_THREADSAFE("Balance as of today:  " & Functions.FormatCurrency(p, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), p <> TransactionAccountOpenBalance)
        ' Binding happens after every row has gone through LoadARTRow. Column widths are set
        ' afterwards because they are applied to the view's columns.
        SetDGDataSourceThreadSafe(dgMain, SourceDT)

        SetDGColumnWidthsThreadSafe(dgMain)
        RefreshForm_THREADSAFE()
    End Sub

    ''' <summary>
    ''' Groups Det rows that have a positive RefundInvoiceID and PostingCodeType 0 into one
    ''' McbArInvoiceTransaction per distinct RefundInvoiceID. Amount, AppliedAmount and OpenAmount
    ''' are sums over the ARTransaction built from each row in the group. For example, rows with
    ''' Amount 100 and 50 and applied 100 and 20 give Amount 150 and AppliedAmount 120.
    ''' </summary>
    Private Function FillInvoiceTransactions(datatable As DataTable) As List(Of IMcbTransaction)
        Dim lstTransactions = New List(Of IMcbTransaction)
        Dim OpenAmountAll As Decimal
        Dim AmountAll As Decimal
        Dim AmountBillable As Decimal
        Dim IsRefund As Boolean
        Dim IsVoidInvoice As Boolean
        Dim PaymentType As PaymentTypes = 0
        Dim InvoiceNumber As String = Nothing
        Dim InvoiceDate As Date = Nothing

        Dim GroupedInvoiceTransactions As IEnumerable(Of DataRow) =
            datatable.AsEnumerable().Where(Function(row) Not IsDBNull(row("RefundInvoiceID")) AndAlso iNull(row("RefundInvoiceID"), 0, True) > 0 AndAlso iNull(row("PostingCodeType"), 0, True) = 0).Distinct()

        For Each InvoiceTran As Object In (From row In GroupedInvoiceTransactions Select iNull(row("RefundInvoiceID"), 0, True)).Distinct().ToList()
            ' The totals and header values are reset for each invoice group so that values from
            ' the previous group do not carry over.
            OpenAmountAll = 0
            AmountBillable = 0
            AmountAll = 0
            IsRefund = False
            PaymentType = 0
            InvoiceDate = Nothing
            Dim lsTransactions = New List(Of ARTransaction)

            For Each drCurrent As DataRow In GroupedInvoiceTransactions.Where(Function(row) iNull(row("RefundInvoiceID"), 0) = InvoiceTran)
                Dim arTrans = New ARTransaction(drCurrent, 1)
                lsTransactions.Add(arTrans)
                AmountAll += arTrans.Amount
                AmountBillable += arTrans.AppliedAmount
                OpenAmountAll += arTrans.OpenAmount
                ' InvoiceDate still holding the default Date marks that no row of this group has
                ' been read, so the header fields come from the first row. If the date read also
                ' equals the default, the test stays true and the next row overwrites these
                ' values.
                If InvoiceDate = Nothing Then
                    InvoiceDate = dNull(drCurrent("InvoiceDateCreated"), 0, True)
                    IsRefund = bNull(drCurrent("IsInvoiceRefund"), 0, True)
                    IsVoidInvoice = bNull(drCurrent("IsInvoiceVoided"), 0, True)
                    PaymentType = iNull(drCurrent("InvoicePaymentType"), 0, True)
                    InvoiceNumber = sNull(drCurrent("InvoiceNumber"), 0, True)
                End If
            Next

            If lsTransactions.Any Then
                Dim mcbTransaction = New McbArInvoiceTransaction With {
                    .RefundInvoiceID = InvoiceTran,
                    .PaymentType = PaymentType,
                    .DateCreated = InvoiceDate,
                    .InvoiceNumber = InvoiceNumber,
                    .Refund = IsRefund,
                    .IsInvoiceVoided = IsVoidInvoice,
                    .ARTransactions = lsTransactions,
                    .Amount = AmountAll,
                    .AppliedAmount = AmountBillable,
                    .OpenAmount = OpenAmountAll
                }
                lstTransactions.Add(mcbTransaction)
            End If
        Next

        Return lstTransactions
    End Function

    ''' <summary>
    ''' Groups Det rows that have a positive RefundInvoiceID and PostingCodeType 1 into one
    ''' McbArPaymentTransaction per pair of RefundInvoiceID and PaymentID, summing the amounts the
    ''' same way as the invoice grouping.
    ''' </summary>
    Private Function FillPaymentTransactions(datatable As DataTable) As List(Of IMcbTransaction)
        Dim lstTransactions = New List(Of IMcbTransaction)
        Dim OpenAmountAll As Decimal
        Dim AmountAll As Decimal
        Dim AmountBillable As Decimal
        Dim IsRefund As Boolean
        Dim IsVoidInvoice As Boolean
        Dim IsVoidPayment As Boolean
        Dim PaymentType As PaymentTypes = 0
        Dim InvoiceNumber As String = Nothing
        Dim InvoiceDate As Date = Nothing
        Dim CheckNumber As String

        Dim GroupedPaymentTransactions As IEnumerable(Of DataRow) =
            datatable.AsEnumerable().Where(Function(row) Not IsDBNull(row("RefundInvoiceID")) AndAlso iNull(row("RefundInvoiceID"), 0, True) > 0 AndAlso iNull(row("PostingCodeType"), 0, True) = 1).Distinct()

        For Each InvoiceTran As Integer In (From row In GroupedPaymentTransactions Select iNull(row("RefundInvoiceID"), 0, True)).Distinct().ToList()

            ' Every distinct PaymentID is tried against every distinct invoice ID, and pairs with
            ' no rows are dropped by the Any check. With invoices {10, 11}, payments {7, 8} and
            ' rows only for (10, 7) and (11, 8), four pairs are tried and two objects are created.
            For Each PaymentTran As Integer In (From row In GroupedPaymentTransactions Select iNull(row("PaymentID"), 0, True)).Distinct().ToList()
                OpenAmountAll = 0
                AmountBillable = 0
                AmountAll = 0
                IsRefund = False
                IsVoidPayment = False
                PaymentType = 0
                InvoiceDate = Nothing
                Dim lsTransactions = New List(Of ARTransaction)
                CheckNumber = ""
                For Each drCurrent As DataRow In GroupedPaymentTransactions.Where(Function(row) iNull(row("PaymentID"), 0) = PaymentTran AndAlso iNull(row("RefundInvoiceID"), 0) = InvoiceTran)
                    Dim arTrans = New ARTransaction(drCurrent, 1)
                    lsTransactions.Add(arTrans)
                    AmountAll += arTrans.Amount
                    AmountBillable += arTrans.AppliedAmount
                    OpenAmountAll += arTrans.OpenAmount
                    ' Header fields, including CheckNumber and the payment-voided flag, are taken
                    ' from the first row of the pair, as in the invoice grouping.
                    If InvoiceDate = Nothing Then
                        InvoiceDate = dNull(drCurrent("InvoiceDateCreated"), 0, True)
                        IsRefund = bNull(drCurrent("IsInvoiceRefund"), 0, True)
                        IsVoidInvoice = bNull(drCurrent("IsInvoiceVoided"), 0, True)
                        IsVoidPayment = bNull(drCurrent("IsPaymentVoided"), 0, True)
                        PaymentType = iNull(drCurrent("InvoicePaymentType"), 0, True)
                        InvoiceNumber = sNull(drCurrent("InvoiceNumber"), 0, True)
                        CheckNumber = sNull(drCurrent("CheckNumber"), 0, True)
                    End If
                Next

                If lsTransactions.Any Then
                    Dim mcbTransaction = New McbArPaymentTransaction With {
                        .PaymentId = PaymentTran,
                        .CheckNumber = CheckNumber,
                        .DateCreated = InvoiceDate,
                        .PaymentType = PaymentType,
                        .RefundInvoiceID = InvoiceTran,
                        .Refund = IsRefund,
                        .IsInvoiceVoided = IsVoidInvoice,
                        .IsPaymentVoided = IsVoidPayment,
                        .ARTransactions = lsTransactions,
                        .Amount = AmountAll,
                        .AppliedAmount = AmountBillable,
                        .InvoiceNumber = InvoiceNumber,
                        .OpenAmount = OpenAmountAll
                    }
                    lstTransactions.Add(mcbTransaction)
                End If
            Next
        Next

        Return lstTransactions
    End Function

    ''' <summary>
    ''' Binds dt to the grid. When called off the UI thread, it re-enters itself through the
    ''' DEL_SetDGDataSource delegate on the form's thread. Any exception is shown in a message box
    ''' instead of being passed to the caller.
    ''' </summary>
    Private Sub SetDGDataSourceThreadSafe(dg As GridControl, dt As DataTable)
        Try

            ' InvokeRequired required compares the thread ID of the
            ' calling thread to the thread ID of the creating thread.
            ' If these threads are different, it returns true.
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGDataSource(AddressOf SetDGDataSourceThreadSafe)
                Dim args() As Object = {dg, dt}
                Me.Invoke(d, args)
            Else
                dg.DataSource = dt
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Formats the columns of gvmain, using the same Invoke re-entry as the data source setter.
    ''' </summary>
    Private Sub SetDGColumnWidthsThreadSafe(dg As GridControl)
        Dim d As DEL_SetDGColumnWidths
        Dim DefaultWidth As Integer
        Try
            ' InvokeRequired required compares the thread ID of the
            ' calling thread to the thread ID of the creating thread.
            ' If these threads are different, it returns true.
            If dg.InvokeRequired Then
                d = New DEL_SetDGColumnWidths(AddressOf SetDGColumnWidthsThreadSafe)
                Dim args() As Object = {dg}
                Me.Invoke(d, args)
            Else
                DefaultWidth = 80
                ' Sorting and filtering are turned off on every column so the grid keeps the date
                ' order built during loading. Field names are trimmed and lower-cased before
                ' matching, so spacing and case do not matter.
                For Each column As DevExpress.XtraGrid.Columns.GridColumn In gvmain.Columns
                    column.OptionsColumn.AllowSort = DefaultBoolean.False
                    column.OptionsFilter.AllowFilter = False
                    If column.FieldName.Trim.ToLower = "balance" Then
                        ' Balance, amount and open amount get the same setup: a fixed width of 80,
                        ' right-aligned headers and two-decimal currency format.
                        column.Width = DefaultWidth
                        column.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Far
                        column.DisplayFormat.FormatString = "c2"
                        column.DisplayFormat.FormatType = FormatType.Numeric
                        column.OptionsColumn.FixedWidth = True
                    ElseIf column.FieldName.Trim.ToLower = "amount" Then
                        column.Width = DefaultWidth
                        column.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Far
                        column.DisplayFormat.FormatString = "c2"
                        column.DisplayFormat.FormatType = FormatType.Numeric
                        column.OptionsColumn.FixedWidth = True
                    ElseIf column.FieldName.Trim.ToLower = "open amount" Then
                        column.Width = DefaultWidth
                        column.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Far
                        column.DisplayFormat.FormatString = "c2"
                        column.DisplayFormat.FormatType = FormatType.Numeric
                        column.OptionsColumn.FixedWidth = True
                    ElseIf column.FieldName.Trim.ToLower = "ref #" Then
                    ElseIf column.FieldName.Trim.ToLower = "posting date" Then
                        column.Width = DefaultWidth
                        column.OptionsColumn.FixedWidth = True
                    End If
                Next
                ' With auto width on, the columns that are not fixed share whatever width remains
                ' after the fixed columns.
                gvmain.OptionsView.ColumnAutoWidth = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

#End Region

End Class
