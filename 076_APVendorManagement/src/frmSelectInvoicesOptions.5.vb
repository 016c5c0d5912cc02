' Builds the HTML pieces of a payment and invoice report, with one method each for a payment row,
' an invoice row, a header row for either kind, an invoice's line-item subtable, and a totals row.
' The cell order in every piece follows the order of the items checked in clstColumns, so headers,
' data rows and totals line up column for column. Payment methods emit cells only for the payment
' fields and invoice methods only for the invoice fields, so a single checked list can serve both
' kinds of row. The header methods leave a nested table open for the rows appended after them,
' while the line-item method opens and closes its own.
Imports System.Text
Imports Common_Objects
Imports ControlsLib
Imports AlmeVo
Partial Public Class frmSelectInvoicesOptions
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns one table row for a payment, with a cell for each checked column that belongs to the
    ''' payment field set, in checked order.
    ''' </summary>
    Private Function AddPaymentDataRow(dr As DataRow) As String
        Dim sb As New System.Text.StringBuilder("")

        sb.Append("<tr>")
        For x As Integer = 0 To clstColumns.CheckedItems.Count - 1
            Dim li As ListItem = clstColumns.CheckedItems(x)
            ' The row is indexed by the tag of every checked column before the field-set test, so
            ' the row must carry a column named by each checked tag; values go through sNull and
            ' then HtmlEncode so markup characters are written as text.
            Dim sField As String = System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr(li.Tag), 0, True))

            Dim sAlignment As String = "left"

            ' Checked columns outside this payment set add no cell, which keeps invoice columns
            ' out of payment rows.
            If li.Tag = "ClientName" _
                Or li.Tag = "PayeeName" _
                Or li.Tag = "PaymentType" _
                Or li.Tag = "PaymentGLAccount" _
                Or li.Tag = "CheckNumber" _
                Or li.Tag = "PaymentAmount" _
                Or li.Tag = "PaymentDate" _
                Or li.Tag = "PayeeAddress" _
                Or li.Tag = "CostCenter" Then

                ' CleanseData receives the tag, the encoded value and the default "left" alignment
                ' before both are written into the cell.
                CleanseData(li.Tag, sField, sAlignment)

                sb.Append("<td class=""header_detail"" nowrap=""nowrap"" align=""" & sAlignment & """>")
                sb.Append(sField)
                sb.Append("</td>")
            End If
        Next
        sb.Append("</tr>")

        Return sb.ToString
    End Function


    ''' <summary>
    ''' Opens a full-width row holding a nested table and writes the header cells for the checked
    ''' payment columns.
    ''' </summary>
    Private Function NewPaymentRowHeaderDetail() As String
        Dim sb As New System.Text.StringBuilder("")


        ' Only the inner header row is closed here; the nested table, its spanning cell and the
        ' outer row stay open for the rows appended after this string.
        sb.Append("<tr><td colspan=""" & VisibleColumns.ToString & """><table class=""bodyStyle_detail"" cellspacing=""0"" cellpadding=""0"" border=""0""><tr>")
        For x As Integer = 0 To clstColumns.CheckedItems.Count - 1
            Dim li As ListItem = clstColumns.CheckedItems(x)

            Dim sAlignment As String = "left"

            If li.Tag = "ClientName" _
                Or li.Tag = "PayeeName" _
                Or li.Tag = "PaymentType" _
                Or li.Tag = "PaymentGLAccount" _
                Or li.Tag = "CheckNumber" _
                Or li.Tag = "PaymentAmount" _
                Or li.Tag = "PaymentDate" _
                Or li.Tag = "PayeeAddress" _
                Or li.Tag = "CostCenter" Then

                CleanseHeaderData(li.Tag, sAlignment)

                sb.Append("<th nowrap=""nowrap"" align=""" & sAlignment & """>")
                ' The item's display text goes out as is, without HTML encoding, unlike the data
                ' cell values.
                sb.Append(li.Text)
                sb.Append("</th>")
            End If
        Next
        sb.Append("</tr>")

        Return sb.ToString
    End Function


    ''' <summary>
    ''' Same structure as the payment header, restricted to the invoice field set, and likewise
    ''' leaves the nested table open.
    ''' </summary>
    Private Function NewInvoiceRowHeaderDetail() As String
        Dim sb As New System.Text.StringBuilder("")


        sb.Append("<tr><td colspan=""" & VisibleColumns.ToString & """><table class=""bodyStyle_detail"" cellspacing=""0"" cellpadding=""0"" border=""0""><tr>")
        For x As Integer = 0 To clstColumns.CheckedItems.Count - 1
            Dim li As ListItem = clstColumns.CheckedItems(x)

            Dim sAlignment As String = "left"

            If li.Tag = "InvoiceNumber" _
                Or li.Tag = "InvoiceAmount" _
                Or li.Tag = "PONumber" _
                Or li.Tag = "InvoicePaymentGLAccount" _
                Or li.Tag = "InvoiceDate" _
                Or li.Tag = "DueDate" _
                Or li.Tag = "ReadyToPayDate" _
                Or li.Tag = "AmountPaid" _
                Or li.Tag = "RemainingBalance" Then

                CleanseHeaderData(li.Tag, sAlignment)

                sb.Append("<th nowrap=""nowrap"" align=""" & sAlignment & """>")
                sb.Append(li.Text)
                sb.Append("</th>")
            End If
        Next
        sb.Append("</tr>")

        Return sb.ToString
    End Function


    ''' <summary>
    ''' dr is typed Object, so dr(li.Tag) is resolved late bound at run time; the passed object
    ''' needs a default indexer that accepts each checked tag.
    ''' </summary>
    Private Function AddInvoiceDataRow(dr As Object) As String
        Dim sb As New System.Text.StringBuilder("")

        sb.Append("<tr>")
        For x As Integer = 0 To clstColumns.CheckedItems.Count - 1
            Dim li As ListItem = clstColumns.CheckedItems(x)
            Dim sField As String = System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr(li.Tag), 0, True))

            Dim sAlignment As String = "left"
            ' Only invoice fields get a cell here, mirroring the payment set used by
            ' AddPaymentDataRow.
            If li.Tag = "InvoiceNumber" _
                Or li.Tag = "InvoiceAmount" _
                Or li.Tag = "PONumber" _
                Or li.Tag = "InvoicePaymentGLAccount" _
                Or li.Tag = "InvoiceDate" _
                Or li.Tag = "DueDate" _
                Or li.Tag = "ReadyToPayDate" _
                Or li.Tag = "AmountPaid" _
                Or li.Tag = "RemainingBalance" Then

                CleanseData(li.Tag, sField, sAlignment)

                sb.Append("<td class=""header_detail"" nowrap=""nowrap"" align=""" & sAlignment & """>")
                sb.Append(sField)
                sb.Append("</td>")
            End If
        Next
        sb.Append("</tr>")

        Return sb.ToString
    End Function


    Private Function AddLineItemDataRow(InvoiceID As Int32, dt As DataTable) As String
        Dim sb As New System.Text.StringBuilder("")

        ' Nothing is emitted unless detail is switched on and the table has rows; in that case the
        ' caller receives an empty string.
        If dt IsNot Nothing AndAlso Me.chkShowDetail.Checked AndAlso dt.Rows.Count > 0 Then

            ' New row
            sb.Append("<tr><td colspan=""" & VisibleColumns.ToString & """><table class=""bodyStyle_detail"" cellspacing=""0"" cellpadding=""0"" border=""0""><tr>")

            ' Header row
            sb.Append("<th nowrap=""nowrap"" align=""left"">Description</th>")
            sb.Append("<th nowrap=""nowrap"" align=""left"">Expense Account</th>")
            sb.Append("<th nowrap=""nowrap"" align=""right"">Amount</th>")
            sb.Append("<th nowrap=""nowrap"" align=""left"">Cost Center</th>")
            sb.Append("<th nowrap=""nowrap"" align=""center"">Posting Date</th>")
            sb.Append("</tr>")

            ' Line item rows
            For Each dr As DataRow In dt.Select("InvoiceID = " & InvoiceID, "LineItemID")
                ' Rows come from dt.Select with a filter such as "InvoiceID = 42", sorted by
                ' LineItemID; an invoice with no matching rows still gets the header row above
                ' with no body rows.
                sb.Append("<tr>")
                sb.Append("<td nowrap=""nowrap"" align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Description"), 0, True)) & "</td>")
                sb.Append("<td nowrap=""nowrap"" align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("ExpenseAccount"), 0, True)) & "</td>")

                ' Vendor credits are shown in parentheses around the formatted amount, e.g. Amount
                ' 25.5 with VendorCredit true gives "($25.50)" under a US culture; the sign of the
                ' amount itself is left unchanged.
                sb.Append("<td nowrap=""nowrap"" align=""right"">" & IIf(xNullFunctions.bNull(dr("VendorCredit"), 0, True), "(", ""))
                sb.Append(FormatCurrency(xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)))
                sb.Append(IIf(xNullFunctions.bNull(dr("VendorCredit"), 0, True), ")", "") & "</td>")

                sb.Append("<td nowrap=""nowrap"" align=""left"">" & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("CostCenter"), 0, True)) & "</td>")
                ' The value from dNull is converted with CDate and printed in the current
                ' culture's short date form.
                sb.Append("<td nowrap=""nowrap"" align=""center"">" & CDate(xNullFunctions.dNull(dr("PostingDate"), 0, True)).ToShortDateString & "</td>")

                ' End line item row
                sb.Append("</tr>")
            Next

            ' End line item row data table
            sb.Append("</table><br /></td></tr>")

        End If

        ' The subtable closes its own nested table and outer row, so it can follow any data row
        ' directly.
        Return sb.ToString
    End Function


    ''' <summary>
    ''' Builds the totals row, putting a "Total:" label in the first qualifying column, formatted
    ''' sums under the amount columns, and blank cells elsewhere, using the same column filtering as
    ''' the data rows of the active grouping mode.
    ''' </summary>
    Private Function Total(PaymentAmount As Decimal, InvoiceAmount As Decimal, AmountPaid As Decimal, RemainingBalance As Decimal) As String
        Dim sb As New System.Text.StringBuilder("")
        Dim IsFirst As Boolean = True
        Dim FirstItem As ListItem = Nothing

        ' New row
        sb.Append("<tr>")
        For x As Integer = 0 To clstColumns.CheckedItems.Count - 1

            Dim li As ListItem = clstColumns.CheckedItems(x)
            ' The label is placed only while none has been written, and only if the current column
            ' is not the amount column of the active mode and that amount column is listed in
            ' mSettings.ColumnList. And binds tighter than Or, so the two amount checks are
            ' alternatives.
            If (IsFirst And (li.Tag.ToString <> "PaymentAmount" And (rGroupInvoicesByPayment.Checked Or rNoGrouping.Checked) And mSettings.ColumnList.Contains("PaymentAmount") _
                Or (li.Tag.ToString <> "InvoiceAmount" And (rGroupPaymentsByInvoice.Checked Or rNoGrouping.Checked) And mSettings.ColumnList.Contains("InvoiceAmount")))) Then
                ' With no grouping any column can take the label; in the grouped modes only a
                ' column from that mode's field set can, and a column outside it gets no cell at
                ' all, matching the data rows.
                If rNoGrouping.Checked Then
                    sb.Append("<td><b>Total:</b>&nbsp;&nbsp;</td>")
                    IsFirst = False
                    FirstItem = li
                ElseIf rGroupInvoicesByPayment.Checked _
                    And (li.Tag = "ClientName" _
                    Or li.Tag = "PayeeName" _
                    Or li.Tag = "PaymentType" _
                    Or li.Tag = "PaymentGLAccount" _
                    Or li.Tag = "CheckNumber" _
                    Or li.Tag = "PaymentAmount" _
                    Or li.Tag = "PaymentDate" _
                    Or li.Tag = "PayeeAddress" _
                    Or li.Tag = "CostCenter") Then

                    sb.Append("<td><b>Total:</b>&nbsp;&nbsp;</td>")
                    IsFirst = False
                    FirstItem = li
                ElseIf rGroupPaymentsByInvoice.Checked _
                     And (li.Tag = "InvoiceNumber" _
                    Or li.Tag = "InvoiceAmount" _
                    Or li.Tag = "PONumber" _
                    Or li.Tag = "InvoicePaymentGLAccount" _
                    Or li.Tag = "InvoiceDate" _
                    Or li.Tag = "DueDate" _
                    Or li.Tag = "ReadyToPayDate" _
                    Or li.Tag = "AmountPaid" _
                    Or li.Tag = "RemainingBalance") Then

                    sb.Append("<td><b>Total:</b>&nbsp;&nbsp;</td>")
                    IsFirst = False
                    FirstItem = li
                End If
            ElseIf li.Tag.ToString = "PaymentAmount" And (rGroupInvoicesByPayment.Checked Or rNoGrouping.Checked) And mSettings.ColumnList.Contains("PaymentAmount") Then

                ' Each amount total appears only when its grouping mode allows it and the column
                ' is listed in mSettings.ColumnList. E.g. with no grouping and checked PayeeName,
                ' PaymentAmount, InvoiceAmount, the row is the label, then the payment sum, then
                ' the invoice sum.
                sb.Append("<td class=""total"" align=""right""><b>" & FormatCurrency(PaymentAmount) & "</b></td>")
            ElseIf li.Tag.ToString = "InvoiceAmount" And (rGroupPaymentsByInvoice.Checked Or rNoGrouping.Checked) And mSettings.ColumnList.Contains("InvoiceAmount") Then

                sb.Append("<td class=""total"" align=""right""><b>" & FormatCurrency(InvoiceAmount) & "</b></td>")
            ElseIf li.Tag.ToString = "AmountPaid" And (rGroupPaymentsByInvoice.Checked Or rNoGrouping.Checked) And mSettings.ColumnList.Contains("AmountPaid") Then

                sb.Append("<td class=""total"" align=""right""><b>" & FormatCurrency(AmountPaid) & "</b></td>")
            ElseIf li.Tag.ToString = "RemainingBalance" And (rGroupPaymentsByInvoice.Checked Or rNoGrouping.Checked) And mSettings.ColumnList.Contains("RemainingBalance") Then

                sb.Append("<td class=""total"" align=""right""><b>" & FormatCurrency(RemainingBalance) & "</b></td>")
            Else
                ' Remaining columns get an empty cell under the same per-mode field-set rules, so
                ' the totals row keeps the same cell count as the rows above it.
                If rNoGrouping.Checked Then
                    If li IsNot FirstItem Then sb.Append("<td>&nbsp;</td>")
                ElseIf rGroupInvoicesByPayment.Checked _
                    And (li.Tag = "ClientName" _
                    Or li.Tag = "PayeeName" _
                    Or li.Tag = "PaymentType" _
                    Or li.Tag = "PaymentGLAccount" _
                    Or li.Tag = "CheckNumber" _
                    Or li.Tag = "PaymentAmount" _
                    Or li.Tag = "PaymentDate" _
                    Or li.Tag = "PayeeAddress" _
                    Or li.Tag = "CostCenter") Then

                    If li IsNot FirstItem Then sb.Append("<td>&nbsp;</td>")
                ElseIf rGroupPaymentsByInvoice.Checked _
                     And (li.Tag = "InvoiceNumber" _
                    Or li.Tag = "InvoiceAmount" _
                    Or li.Tag = "PONumber" _
                    Or li.Tag = "InvoicePaymentGLAccount" _
                    Or li.Tag = "InvoiceDate" _
                    Or li.Tag = "DueDate" _
                    Or li.Tag = "ReadyToPayDate" _
                    Or li.Tag = "AmountPaid" _
                    Or li.Tag = "RemainingBalance") Then

                    If li IsNot FirstItem Then sb.Append("<td>&nbsp;</td>")
                End If
            End If

        Next

        ' End row
        sb.Append("</tr>")

        Return sb.ToString
    End Function

End Class
