' Builds an HTML report of vendor payments and invoices from the options chosen on this form and
' shows it in the report viewer. RunReport checks the selections and turns the checked clients,
' the date range and the sort choices into SQL text fragments. It passes them to the stored
' procedure LoadVendorPaymentAndInvoiceReport2, which fills table "VPI" and may return a second
' table. It then changes the rows in memory and hands the DataSet to WriteReport, which walks the
' rows once to emit HTML and keep client subtotals and grand totals. WriteReport reads the
' TotalPaymentAmount column that RunReport adds, so it can only run after that step.
Imports System.Data.OleDb
Imports System.Text
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports DevExpress.XtraEditors
Imports ReportGenUtility.Functions

Partial Public Class frmSelectInvoicesOptions
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Checks the inputs in a fixed order (clients, then columns) and returns before any database
    ''' call if either check fails, so nothing is queried for an incomplete selection.
    ''' </summary>
    Private Sub RunReport()
        Dim ClientString As String = ""
        Dim OrderString As String = ""
        Dim DateString As String = ""
        Dim i As Integer

        'build client string
        For i = 0 To clstClients.Items.Count - 1
            ' Each client item's Tag holds a DataRow, and its ClientID is pasted into the filter
            ' text.
            If clstClients.GetItemChecked(i) Then
                Dim dr As DataRow = CType(clstClients.Items(i), ListItem).Tag

                ' The first checked client opens the parenthesis and later ones add OR terms, so
                ' the whole group acts as one AND condition. For example, checking clients 5 and 8
                ' gives " AND (c.ClientID = 5 OR c.ClientID = 8)" once the closing parenthesis is
                ' added below.
                If ClientString = "" Then
                    ClientString = " AND (c.ClientID = " & dr("ClientID")
                Else
                    ClientString &= " OR c.ClientID = " & dr("ClientID")
                End If
            End If
        Next

        ' An empty string here means no client was checked, since every checked item adds text.
        If ClientString <> "" Then
            ClientString &= ")"
        Else
            MsgBox("You must select at least one client.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Exit Sub
        End If

        If clstColumns.CheckedItems.Count = 0 Then
            MsgBox("You must select at least one column.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            Exit Sub
        End If

        ' Unless all dates are wanted, limits rows to an inclusive BETWEEN on p.PaymentDate, using
        ' dt_Start and dt_End as formatted by xNullFunctions.dNull.
        If Not dt_All Then
            DateString = " AND p.PaymentDate BETWEEN " & xNullFunctions.dNull(dt_Start, 1, True) & " AND " & xNullFunctions.dNull(dt_End, 1, True)
        End If

        'build order by string
        If chkGroupByClient.Checked Then
            ' Putting ClientName first keeps each client's rows together. WriteReport relies on
            ' this, because it starts a new client section whenever the name differs from the
            ' previous row.
            OrderString = "c.ClientName"
        End If

        ' Index 0 of the sort combo means no sort. The secondary sort is only looked at inside
        ' this block, so it is ignored unless a primary sort is chosen.
        If cboSortBy.SelectedIndex > 0 Then
            ' The item's Tag is the column text for ORDER BY. A column already in the list is
            ' skipped, so grouping by client and also sorting on the same ClientName column does
            ' not repeat it.
            If Not OrderString.Contains(CType(cboSortBy.SelectedItem, ListItem).Tag.ToString()) Then
                If OrderString = "" Then
                    OrderString = CType(cboSortBy.SelectedItem, ListItem).Tag.ToString() & IIf(chkSortByDESC.Checked, " DESC", "")
                Else
                    OrderString &= ", " & CType(cboSortBy.SelectedItem, ListItem).Tag.ToString() & IIf(chkSortByDESC.Checked, " DESC", "")
                End If
            End If

            ' Adds the secondary column only when it is not already present. For example, grouping
            ' plus sort T1 with DESC ticked and then-sort T2 gives "c.ClientName, T1 DESC, T2".
            If cboThenSortBy.SelectedIndex > 0 And Not OrderString.Contains(CType(cboThenSortBy.SelectedItem, ListItem).Tag.ToString()) Then
                OrderString &=
                    ", " & CType(cboThenSortBy.SelectedItem, ListItem).Tag.ToString() & IIf(chkThenSortByDESC.Checked, " DESC", "")
            End If
        End If

        Dim ArgList As New ArrayList
        Dim ds As New DataSet
        Dim sError As String = ""

        ' All filter and order fragments go to the procedure as string parameters. The client list
        ' and order text use LongVarChar with no size, and the date range goes as VarChar with
        ' size 200.
        ArgList.Add(BuildParam.BuildParam(OleDbType.Integer, mPayeeType, "@PayeeType", ParameterDirection.Input, 0))
        ArgList.Add(BuildParam.BuildParam(OleDbType.Integer, mPayeeID, "@PayeeID", ParameterDirection.Input, 0))
        ArgList.Add(BuildParam.BuildParam(OleDbType.LongVarChar, ClientString, "@Clients", ParameterDirection.Input, 0))
        ArgList.Add(BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(DateString, 0, True), "@DateRange", ParameterDirection.Input, 200))
        ArgList.Add(BuildParam.BuildParam(OleDbType.LongVarChar, OrderString, "@OrderBy", ParameterDirection.Input, 0))
        ' Line-item detail is only requested when detail is ticked and the no-grouping layout is
        ' chosen.
        ArgList.Add(BuildParam.BuildParam(OleDbType.Boolean, chkShowDetail.Checked And rNoGrouping.Checked, "@ShowLineItemDetail", ParameterDirection.Input, 0))
        ' The current user's RefID is passed along with the report options.
        ArgList.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

        ' ArrayList.ToArray with a type gives the typed OleDbParameter array that ExecuteSPFill
        ' takes.
        Dim sp As OleDbParameter() = CType(ArgList.ToArray(GetType(OleDbParameter)), OleDbParameter())

        ' On a False result nothing is written, and the text left in sError is shown instead.
        If DT.ExecuteSPFill("LoadVendorPaymentAndInvoiceReport2", sp, "VPI", ds, sError) Then
            If rNoGrouping.Checked Then
                'find invoices that appear on more than one payment
                Dim SplitInvoices As New ArrayList

                ' The first pass collects each InvoiceID that occurs on more than one row. The
                ' Contains check stops an ID from being added again for its later rows.
                For Each dr As DataRow In ds.Tables("VPI").Rows
                    If ds.Tables("VPI").Select("InvoiceID = " & xNullFunctions.iNull(dr("InvoiceID"), 0, True)).Length > 1 AndAlso Not SplitInvoices.Contains(xNullFunctions.iNull(dr("InvoiceID"), 0, True)) Then
                        SplitInvoices.Add(xNullFunctions.iNull(dr("InvoiceID"), 0, True))
                    End If
                Next

                'show the remaining balance only once per invoice
                For Each InvoiceID As Integer In SplitInvoices
                    Dim Counter As Integer = 0

                    ' The rows of one split invoice are sorted by PaymentAmount ascending. The
                    ' first row keeps its RemainingBalance and all later rows get 0, so the
                    ' balance is counted once. For example, invoice 7 paid by 100 and 250 keeps
                    ' its balance on the 100 row, and the 250 row shows 0.
                    For Each InvoiceRow As DataRow In ds.Tables("VPI").Select("InvoiceID = " & xNullFunctions.iNull(InvoiceID, 1, True), "PaymentAmount ASC")
                        If Counter > 0 Then
                            InvoiceRow("RemainingBalance") = 0.0F
                        Else
                            ' Counter only needs to pass zero once, so it works as a "first row
                            ' seen" flag.
                            Counter += 1
                        End If
                    Next
                Next
            End If

            'total amount of each payment across all its invoices
            ds.Tables("VPI").Columns.Add("TotalPaymentAmount", GetType(Decimal))

            ' Each row's TotalPaymentAmount is its own PaymentAmount plus the PaymentAmount of
            ' every other row with the same PaymentID and a different InvoiceID. For example,
            ' payment 3 covering invoice 7 (100) and invoice 9 (40) gives 140 on both rows.
            For Each dr As DataRow In ds.Tables("VPI").Rows
                dr("TotalPaymentAmount") = dr("PaymentAmount")

                For Each OtherRow As DataRow In ds.Tables("VPI").Select("PaymentID = " & xNullFunctions.iNull(dr("PaymentID"), 1, True) & " AND InvoiceID <> " & xNullFunctions.iNull(dr("InvoiceID"), 1, True))
                    dr("TotalPaymentAmount") += xNullFunctions.decNull(OtherRow("PaymentAmount"), 0, True, Nothing)
                Next
            Next

            WriteReport(ds)
        Else
            MsgBox(sError, MsgBoxStyle.Exclamation, "Report Error")
        End If
    End Sub

    ''' <summary>
    ''' Builds the whole page as a single string: doctype, head with print script, CSS, title
    ''' header, data rows with running totals, then optional subtotal and total rows.
    ''' </summary>
    Private Sub WriteReport(ByVal ds As DataSet)
        Dim sBuilder As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        ' "Invoice" appears in the title only when payments are grouped by invoice. Every other
        ' layout says "Payment".
        Dim ReportTitle As String = "Vendor " & IIf(rGroupPaymentsByInvoice.Checked, "Invoice", "Payment") & " Report"

        ' Payee type 99 changes the prefix to "Other Payee" and 10 changes it to "Employee". Any
        ' other value keeps "Vendor".
        If mPayeeType = 99 Then
            ReportTitle = "Other Payee " & IIf(rGroupPaymentsByInvoice.Checked, "Invoice", "Payment") & " Report"
        ElseIf mPayeeType = 10 Then
            ReportTitle = "Employee " & IIf(rGroupPaymentsByInvoice.Checked, "Invoice", "Payment") & " Report"
        End If

        ' The payee name is only part of the visible header and the viewer title. The HTML title
        ' tag uses ReportTitle alone.
        Dim HTMLTitle As String = ReportTitle & " - " & mVendorName

        sBuilder.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        sBuilder.Append("<head><title>")
        sBuilder.Append(ReportTitle)
        sBuilder.Append("</title>")

        'start print script
        sBuilder.Append("<script language=""javascript"" type=""text/javascript""> ")
        ' fPrint hides the elements with ids lPrint and lClose, prints the window, and then shows
        ' them again, so those controls do not appear on paper.
        sBuilder.Append("function fPrint()")
        sBuilder.Append("{")
        sBuilder.Append(" document.all.lPrint.style.visibility = ""hidden"";")
        sBuilder.Append(" document.all.lClose.style.visibility = ""hidden"";")
        sBuilder.Append(" window.print();")
        sBuilder.Append(" document.all.lPrint.style.visibility = ""visible"";")
        sBuilder.Append(" document.all.lClose.style.visibility = ""visible"";")
        sBuilder.Append("}")
        sBuilder.Append("</script> </head><body>")
        'end print script

        sBuilder.Append("<style type=""text/css"">")
        ' bodyStyle is used for the main tables. bodyStyle_detail is a smaller dark-red style for
        ' the nested detail tables written under a payment or invoice.
        sBuilder.Append("table.bodyStyle {")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("background-color: white;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("cellpadding:0;cellspacing:0;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("}")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("table.bodyStyle_detail {")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("background-color: white;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("cellpadding:0;cellspacing:0;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("color:darkred;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("font-size:6pt;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("}")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("table.bodyStyle th {")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("cellpadding:0;cellspacing:0;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-style:groove;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-bottom-width:2px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-top-width:0px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-right-width:0px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-left-width:0px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("padding-left:5px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("padding-right:5px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("}")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("table.bodyStyle_detail th {")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("font-family:Arial;font-size:6pt; font-weight:bold;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("cellpadding:0;cellspacing:0;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-style:groove;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-bottom-width:2px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-top-width:0px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-right-width:0px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-left-width:0px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("padding-left:5px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("padding-right:5px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("}")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("table.bodyStyle td.header {")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("}")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("table.bodyStyle_detail td.header_detail {")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("font-family:Arial;font-size:6pt; text-align:center;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("color:darkred;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("}")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("table.bodyStyle td {")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("font-family:Arial;font-size:8pt;")
        sBuilder.Append(vbCrLf)
        ' mso-number-format:\@ is a Microsoft Office CSS extension that makes cells load as text
        ' when the page is opened in Excel, so values are not reformatted.
        sBuilder.Append("mso-number-format:\@;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("padding-left:5px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("padding-right:5px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("}")
        sBuilder.Append("table.bodyStyle td.total {")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("font-family:Arial;font-size:8pt;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("cellpadding:0;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-style:groove;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-bottom-width:0px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-top-width:1px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-right-width:0px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("border-left-width:0px;")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("}")
        ' In print, thead is shown as a table header group, so the title and date rows repeat at
        ' the top of each printed page.
        sBuilder.Append("@media print {")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("thead {display: table-header-group;}")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("}")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
        sBuilder.Append("</style>")
        sBuilder.Append(vbCrLf)

        'Create body
        sBuilder.Append("<table width = ""100%"" class=""bodyStyle"" border = ""0""><tr><td>")
        sBuilder.Append(vbCrLf)

        'build header
        sBuilder.Append("<thead>")
        ' The header holds the payee title, then the text from GetDateString, then a blank spacer
        ' row.
        sBuilder.Append("<tr><td class=""header"">")
        sBuilder.Append(HTMLTitle)
        sBuilder.Append("</td></tr>")
        sBuilder.Append("<tr><td class=""header"">")
        sBuilder.Append(GetDateString())
        sBuilder.Append("</td></tr>")
        sBuilder.Append("<tr><td>&nbsp;</td></tr>")
        sBuilder.Append("</thead>")
        sBuilder.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
        sBuilder.Append(vbCrLf)

        'build body
        Dim ClientName As String = ""
        ' addHeader is True only until the first row is handled, so without client grouping the
        ' column header is written just once.
        Dim addHeader As Boolean = True

        'for quick total
        'by client - payment amount
        Dim TotalPaymentForClient As Decimal
        'by client - invoice amount
        Dim TotalInvoiceForClient As Decimal
        'by client - amount paid
        Dim TotalPaidForClient As Decimal
        'by client - remaining balance
        Dim TotalBalanceForClient As Decimal

        'for grand total
        'by all clients - payment amount
        Dim GrandTotalPaymentAmount As Decimal
        'by all clients - invoice amount
        Dim GrandTotalInvoiceAmount As Decimal
        'by all clients - amount paid
        Dim GrandTotalAmountPaid As Decimal
        'by all clients - remaining balance
        Dim GrandTotalRemainingBalance As Decimal

        ' These hold the previous row's ids so that a new payment or invoice is found by comparing
        ' with the row before. Rows of one id must therefore be adjacent.
        Dim tPaymentID As Integer = 0
        Dim tInvoiceID As Integer = 0
        ' These flags are reset for each row. AddUnderline marks the first row of a payment, whose
        ' TotalPaymentAmount then counts once. AddInvoiceTotal marks rows whose invoice amount,
        ' amount paid and balance are added.
        Dim AddUnderline As Boolean
        Dim AddInvoiceTotal As Boolean
        Dim tbPayments As DataTable = ds.Tables("VPI")
        Dim tbLineItems As DataTable = Nothing

        ' A second table, when present, is passed to AddLineItemDataRow as the line-item source.
        If ds.Tables.Count > 1 Then tbLineItems = ds.Tables(1)

        For Each dr As DataRow In tbPayments.Rows
            AddUnderline = False
            AddInvoiceTotal = False

            ' The client break uses mSettings.GroupByClient, not the checkbox. When the client
            ' changes, the previous client's subtotal is written (if subtotals are on) and the
            ' four client totals are reset before the new client row and column header.
            If mSettings.GroupByClient And ClientName <> xNullFunctions.sNull(dr("ClientName"), 0, True) Then
                'this condition executes if the payment is for a different client
                If ClientName <> "" And chkShowSubTotals.Checked Then
                    sBuilder.Append(SubTotal(TotalPaymentForClient, TotalInvoiceForClient, TotalPaidForClient, TotalBalanceForClient))
                    TotalPaymentForClient = 0
                    TotalInvoiceForClient = 0
                    TotalPaidForClient = 0
                    TotalBalanceForClient = 0
                End If

                'start a new table for new client
                ClientName = xNullFunctions.sNull(dr("ClientName"), 0, True) 'this is used to determine the break by client
                sBuilder.Append(NewClientRow(ClientName))
                sBuilder.Append(NewRowHeader)
            ElseIf Not mSettings.GroupByClient And addHeader Then
                sBuilder.Append(NewRowHeader)
            End If

            If rNoGrouping.Checked Then
                ' In the no-grouping layout every row is written. The payment total counts only
                ' when PaymentID changes, while invoice figures count on every row, relying on the
                ' balances already zeroed for split invoices.
                sBuilder.Append(AddDataRow(dr))

                If chkShowDetail.Checked Then
                    sBuilder.Append(AddLineItemDataRow(CType(xNullFunctions.iNull(dr("InvoiceID"), 0, True), Integer), tbLineItems))
                End If

                If tPaymentID <> xNullFunctions.iNull(dr("PaymentID"), 0, True) Then
                    AddUnderline = True
                    tPaymentID = CType(xNullFunctions.iNull(dr("PaymentID"), 0, True), Integer)
                End If

                AddInvoiceTotal = True
            ElseIf rGroupInvoicesByPayment.Checked Then
                'GROUP BY PAYMENT
                If tPaymentID <> xNullFunctions.iNull(dr("PaymentID"), 0, True) Then
                    ' In the group-by-payment layout, only the first row of each PaymentID writes
                    ' the payment row. Invoice figures are never totalled here because
                    ' AddInvoiceTotal stays False.
                    sBuilder.Append(AddDataRow(dr))

                    If chkShowDetail.Checked Then
                        sBuilder.Append(NewInvoiceRowHeaderDetail())
                    End If

                    tPaymentID = CType(xNullFunctions.iNull(dr("PaymentID"), 0, True), Integer)
                    AddUnderline = True
                End If

                ' Each row adds its invoice as a detail line under the current payment.
                If chkShowDetail.Checked Then sBuilder.Append(AddInvoiceDataRow(dr))

                'condition to add close of table
                If tbPayments.Rows.IndexOf(dr) = tbPayments.Rows.Count - 1 Then
                    'last record in dtset
                    If chkShowDetail.Checked Then sBuilder.Append("</table><br /></td></tr>")
                ElseIf tbPayments.Rows(tbPayments.Rows.IndexOf(dr) + 1)("PaymentID") <> tPaymentID Then
                    ' The nested detail table is closed when the next row has a different
                    ' PaymentID, or, by the branch above, when this is the last row.
                    If chkShowDetail.Checked Then sBuilder.Append("</table><br /></td></tr>")
                End If
            ElseIf rGroupPaymentsByInvoice.Checked Then
                'GROUP BY INVOICE
                If tInvoiceID <> xNullFunctions.iNull(dr("InvoiceID"), 0, True) Then
                    ' In the group-by-invoice layout, only the first row of each InvoiceID writes
                    ' the invoice row and counts its figures. Payment totals are never added here
                    ' because AddUnderline stays False.
                    sBuilder.Append(AddDataRow(dr))

                    If chkShowDetail.Checked Then
                        sBuilder.Append(NewPaymentRowHeaderDetail())
                    End If

                    tInvoiceID = CType(xNullFunctions.iNull(dr("InvoiceID"), 0, True), Integer)
                    AddInvoiceTotal = True
                End If

                If chkShowDetail.Checked Then sBuilder.Append(AddPaymentDataRow(dr))

                'condition to add close of table
                If tbPayments.Rows.IndexOf(dr) = tbPayments.Rows.Count - 1 Then
                    'last record in dtset
                    If chkShowDetail.Checked Then sBuilder.Append("</table><br /></td></tr>")
                ElseIf tbPayments.Rows(tbPayments.Rows.IndexOf(dr) + 1)("InvoiceID") <> tInvoiceID Then
                    ' The nested payment table is closed when the next row has a different
                    ' InvoiceID, or after the last row.
                    If chkShowDetail.Checked Then sBuilder.Append("</table><br /></td></tr>")
                End If
            End If

            ' TotalPaymentAmount already sums every invoice on the payment, so it is added once
            ' per payment and not once per row.
            If AddUnderline Then
                TotalPaymentForClient = TotalPaymentForClient + xNullFunctions.decNull(dr("TotalPaymentAmount"), 0, True, Nothing)
                GrandTotalPaymentAmount = GrandTotalPaymentAmount + xNullFunctions.decNull(dr("TotalPaymentAmount"), 0, True, Nothing)
            End If

            If AddInvoiceTotal Then
                TotalInvoiceForClient = TotalInvoiceForClient + xNullFunctions.decNull(dr("InvoiceAmount"), 0, True, Nothing)
                GrandTotalInvoiceAmount = GrandTotalInvoiceAmount + xNullFunctions.decNull(dr("InvoiceAmount"), 0, True, Nothing)
                TotalPaidForClient = TotalPaidForClient + xNullFunctions.decNull(dr("AmountPaid"), 0, True, Nothing)
                GrandTotalAmountPaid = GrandTotalAmountPaid + xNullFunctions.decNull(dr("AmountPaid"), 0, True, Nothing)
                TotalBalanceForClient = TotalBalanceForClient + xNullFunctions.decNull(dr("RemainingBalance"), 0, True, Nothing)
                GrandTotalRemainingBalance = GrandTotalRemainingBalance + xNullFunctions.decNull(dr("RemainingBalance"), 0, True, Nothing)
            End If

            ' Cleared after the first row, so the non-grouped column header is not written again.
            addHeader = False

        Next

        'create a new sub-total report if chkShowSubTotals checked
        If chkShowSubTotals.Checked Then sBuilder.Append(SubTotal(TotalPaymentForClient, TotalInvoiceForClient, TotalPaidForClient, TotalBalanceForClient))

        'add total line if chkShowTotals checked
        If chkShowTotals.Checked Then
            ' A blank row spanning VisibleColumns columns separates the grand total from the body.
            sBuilder.Append("<tr><td colspan=""")
            sBuilder.Append(VisibleColumns)
            sBuilder.Append(""">&nbsp;</td></tr>")
            sBuilder.Append(Total(GrandTotalPaymentAmount, GrandTotalInvoiceAmount, GrandTotalAmountPaid, GrandTotalRemainingBalance))
        End If

        ' Closes the header cell, the outer table and the inner data table that were opened before
        ' the body.
        sBuilder.Append("</td></tr></table>")
        sBuilder.Append("</table>")
        sBuilder.Append(vbCrLf)
        sBuilder.Append("</body></html>")

        ' The finished HTML goes to the viewer as an InvoiceLog report, with HTMLTitle as its
        ' title.
        ShowReportViewer(sBuilder.ToString, ReportTypes.InvoiceLog, HTMLTitle)
    End Sub

End Class
