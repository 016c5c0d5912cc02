' Builds the HTML pieces of a payment and invoice report from the columns checked in clstColumns
' and the grouping radio buttons: header rows, data rows, subtotal rows and client heading rows,
' plus a text label for the chosen date range. NewRowHeader must run before the other rows of a
' table, because it resets and counts VisibleColumns, which AddDataRow pads to and NewClientRow
' spans. With no grouping, every checked column is shown; grouping invoices by payment keeps only
' payment-level columns; grouping payments by invoice keeps only invoice-level columns.
' CleanseData and CleanseHeaderData apply the same alignment rules, so cells line up under their
' headings.
Imports CommonObjects.Common_Objects
Imports APClasses
Imports AlmeVo
Imports CommonClasses.SharedModule
Imports ControlsLib
Imports Caliber.Base
Imports DevExpress.XtraSpellChecker
Imports DevExpress.Utils
Imports ThemeTools
Imports Caliber.Base.Interfaces
Imports APApplicationLayer.ApplicationLayer
Imports DevExpress.XtraTreeList
Imports System.Text
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Grid
Imports CaliberDocuments.Caliber_Documents
Imports APClasses.APFunctions
Imports CommonObjects
Imports DevExpress.XtraGrid
Imports SharedObjects.SharedModule
Imports Notes.Calculations
Imports APInvoiceEntry
Imports EmailLibrary.EmailFunctions
Imports EmailFormsLibrary

Partial Public Class frmSelectInvoicesOptions
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private methods"


    ''' <summary>
    ''' Builds one totals row with the same cell layout as the header. Amount columns get a bold
    ''' currency total when the grouping mode allows it and mSettings.ColumnList contains the
    ''' column. Other columns shown in the current mode get a blank cell. Columns hidden by the
    ''' grouping get no cell, so the cell count matches NewRowHeader's.
    ''' </summary>
    Private Function SubTotal(ByVal PaymentAmount As Decimal, ByVal InvoiceAmount As Decimal, ByVal AmountPaid As Decimal, ByVal RemainingBalance As Decimal) As String
        Dim sb As New StringBuilder("")
        sb.Append("<tr>")
        For i As Integer = 0 To clstColumns.CheckedItems.Count - 1
            Dim lstitm As ListItem = clstColumns.CheckedItems.Item(i)
            ' PaymentAmount is totalled only when grouping by payment or not grouping. The three
            ' invoice amounts are totalled only when grouping by invoice or not grouping. A
            ' checked amount column missing from ColumnList falls through to the blank-cell
            ' branches below.
            If lstitm.Tag.ToString = "PaymentAmount" And (rGroupInvoicesByPayment.Checked Or rNoGrouping.Checked) And mSettings.ColumnList.Contains("PaymentAmount") Then
                sb.Append("<td class=""total"" align=""right""><b>")
                sb.Append(FormatCurrency(PaymentAmount))
                sb.Append("</b></td>")
            ElseIf lstitm.Tag.ToString = "InvoiceAmount" And (rGroupPaymentsByInvoice.Checked Or rNoGrouping.Checked) And mSettings.ColumnList.Contains("InvoiceAmount") Then
                sb.Append("<td class=""total"" align=""right""><b>")
                sb.Append(FormatCurrency(InvoiceAmount))
                sb.Append("</b></td>")
            ElseIf lstitm.Tag.ToString = "AmountPaid" And (rGroupPaymentsByInvoice.Checked Or rNoGrouping.Checked) And mSettings.ColumnList.Contains("AmountPaid") Then
                sb.Append("<td class=""total"" align=""right""><b>")
                sb.Append(FormatCurrency(AmountPaid))
                sb.Append("</b></td>")
            ElseIf lstitm.Tag.ToString = "RemainingBalance" And (rGroupPaymentsByInvoice.Checked Or rNoGrouping.Checked) And mSettings.ColumnList.Contains("RemainingBalance") Then
                sb.Append("<td class=""total"" align=""right""><b>")
                sb.Append(FormatCurrency(RemainingBalance))
                sb.Append("</b></td>")
            ElseIf rNoGrouping.Checked Then
                sb.Append("<td>&nbsp;</td>")
            ElseIf rGroupInvoicesByPayment.Checked And (lstitm.Tag = "ClientName" Or lstitm.Tag = "PayeeName" Or lstitm.Tag = "PaymentType" Or lstitm.Tag = "PaymentGLAccount" Or lstitm.Tag = "CheckNumber" Or lstitm.Tag = "PaymentAmount" Or lstitm.Tag = "PaymentDate" Or lstitm.Tag = "PayeeAddress" Or lstitm.Tag = "CostCenter") Then
                sb.Append("<td>&nbsp;</td>")
            ElseIf rGroupPaymentsByInvoice.Checked And (lstitm.Tag = "InvoiceNumber" Or lstitm.Tag = "InvoiceAmount" Or lstitm.Tag = "PONumber" Or lstitm.Tag = "InvoicePaymentGLAccount" Or lstitm.Tag = "InvoiceDate" Or lstitm.Tag = "DueDate" Or lstitm.Tag = "ReadyToPayDate" Or lstitm.Tag = "AmountPaid" Or lstitm.Tag = "RemainingBalance") Then
                sb.Append("<td>&nbsp;</td>")
            End If
        Next
        sb.Append("</tr>")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Builds one data row in the current grouping mode, HTML-encoding each formatted value. The
    ''' grouped modes rely on VisibleColumns having been set by NewRowHeader.
    ''' </summary>
    Private Function AddDataRow(ByVal dr As DataRow) As String
        Dim sb As New StringBuilder("")
        sb.Append("<tr>")
        If rNoGrouping.Checked Then
            For i As Integer = 0 To clstColumns.CheckedItems.Count - 1
                Dim lstitm As ListItem = clstColumns.CheckedItems.Item(i)
                ' The item's Tag is used as the DataRow column name, so every checked tag must
                ' exist as a column in dr.
                Dim DataString As String = xNullFunctions.sNull(dr.Item(lstitm.Tag), 0, True)
                Dim Align As String = "left"
                CleanseData(lstitm.Tag, DataString, Align)
                sb.Append("<td nowrap=""nowrap"" align=""")
                sb.Append(Align)
                sb.Append(""">")
                sb.Append(System.Net.WebUtility.HtmlEncode(DataString))
                sb.Append("</td>")
            Next
        ElseIf rGroupInvoicesByPayment.Checked Then
            ' VisibleColumns is used to leave an empty space to the left of the table cell for Invoice rows if any of the sub categories are set to 
            ' invisible.  This keeps all of the invoice row data nested under the payment row
            Dim VisCol As Integer = 0
            For i As Integer = 0 To clstColumns.CheckedItems.Count - 1
                Dim lstitm As ListItem = clstColumns.CheckedItems.Item(i)
                Dim DataString As String = xNullFunctions.sNull(dr.Item(lstitm.Tag), 0, True)
                Dim Align As String = "left"
                ' When invoices are grouped under a payment, the payment row shows the
                ' TotalPaymentAmount column instead of the row's own PaymentAmount.
                If lstitm.Tag.ToString.Trim.ToLower = "paymentamount" Then
                    DataString = xNullFunctions.sNull(dr.Item("TotalPaymentAmount"), 0, True)
                End If
                If lstitm.Tag = "ClientName" Or lstitm.Tag = "PayeeName" Or lstitm.Tag = "PaymentType" Or lstitm.Tag = "PaymentGLAccount" Or lstitm.Tag = "CheckNumber" Or lstitm.Tag = "PaymentAmount" Or lstitm.Tag = "PaymentDate" Or lstitm.Tag = "PayeeAddress" Or lstitm.Tag = "CostCenter" Then
                    CleanseData(lstitm.Tag, DataString, Align)
                    sb.Append("<td nowrap=""nowrap"" align=""")
                    sb.Append(Align)
                    sb.Append(""">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(DataString))
                    sb.Append("</td>")
                    VisCol += 1
                End If
            Next
            ' Pads the row with blank cells up to the header's count. For example, VisibleColumns
            ' 5 and VisCol 3 add two blank cells; if VisCol is already at or past VisibleColumns,
            ' the loop adds none.
            For i As Integer = VisCol To VisibleColumns - 1
                sb.Append("<td>&nbsp;</td>")
            Next
        ElseIf rGroupPaymentsByInvoice.Checked Then
            Dim VisCol As Integer = 0
            For i As Integer = 0 To clstColumns.CheckedItems.Count - 1
                Dim lstitm As ListItem = clstColumns.CheckedItems.Item(i)
                Dim DataString As String = xNullFunctions.sNull(dr.Item(lstitm.Tag), 0, True)
                Dim Align As String = "left"
                If lstitm.Tag = "InvoiceNumber" Or lstitm.Tag = "InvoiceAmount" Or lstitm.Tag = "PONumber" Or lstitm.Tag = "InvoicePaymentGLAccount" Or lstitm.Tag = "InvoiceDate" Or lstitm.Tag = "DueDate" Or lstitm.Tag = "ReadyToPayDate" Or lstitm.Tag = "AmountPaid" Or lstitm.Tag = "RemainingBalance" Then
                    CleanseData(lstitm.Tag, DataString, Align)
                    sb.Append("<td nowrap=""nowrap"" align=""")
                    sb.Append(Align)
                    sb.Append(""">")
                    sb.Append(System.Net.WebUtility.HtmlEncode(DataString))
                    sb.Append("</td>")
                    VisCol += 1
                End If
            Next
            ' Same padding as the payment-grouped branch, up to the header's column count.
            For i As Integer = VisCol To VisibleColumns - 1
                sb.Append("<td>&nbsp;</td>")
            Next
        End If

        sb.Append("</tr>")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Formats a cell's text and picks its alignment by column name. Unlisted columns stay
    ''' left-aligned with their text unchanged.
    ''' </summary>
    Private Sub CleanseData(ByVal colName As String, ByRef txt As String, ByRef align As String)
        align = "left"
        Select Case colName
            Case "PaymentAmount", "InvoiceAmount", "AmountPaid", "RemainingBalance"
                align = "right"
                ' FormatCurrency uses the current culture's currency format and needs text that
                ' converts to a number.
                txt = FormatCurrency(txt)
            Case "CheckNumber"
                align = "center"
            Case "PaymentDate", "InvoiceDate", "DueDate", "ReadyToPayDate"
                align = "right"
                ' A date at or before the value dNull returns for Nothing is treated as missing
                ' and shown as an empty cell rather than as a placeholder date.
                If xNullFunctions.dNull(txt, 0, True) <= xNullFunctions.dNull(Nothing, 0, True) Then
                    txt = ""
                Else
                    ' Dates use the fixed M/d/yyyy pattern, not the culture's short date.
                    txt = Format(xNullFunctions.dNull(txt, 0, True), "M/d/yyyy")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same alignment rules as CleanseData, so each heading sits over its column's values.
    ''' </summary>
    Private Sub CleanseHeaderData(ByVal colName As String, ByRef align As String)
        align = "left"
        Select Case colName
            Case "PaymentAmount", "InvoiceAmount", "AmountPaid", "RemainingBalance", "PaymentDate", "InvoiceDate", "DueDate", "ReadyToPayDate"
                align = "right"
            Case "CheckNumber"
                align = "center"
        End Select
    End Sub

    ''' <summary>
    ''' Builds the header row for the current grouping mode and records in VisibleColumns how many
    ''' heading cells it wrote.
    ''' </summary>
    Private Function NewRowHeader() As String
        Dim sb As New StringBuilder("")
        sb.Append("<tr>")
        ' The reset keeps repeated calls from adding to the previous count, which AddDataRow
        ' padding and NewClientRow colspan depend on.
        VisibleColumns = 0
        If rNoGrouping.Checked Then
            For i As Integer = 0 To clstColumns.CheckedItems.Count - 1
                Dim lstitm As ListItem = clstColumns.CheckedItems.Item(i)
                Dim Align As String = "left"
                CleanseHeaderData(lstitm.Tag, Align)
                sb.Append("<th nowrap=""nowrap"" align=""")
                sb.Append(Align)
                sb.Append(""">")
                ' Headings use the item's display text, while data lookups use its Tag.
                sb.Append(lstitm.Text)
                sb.Append("</th>")
                VisibleColumns += 1
            Next
        ElseIf rGroupInvoicesByPayment.Checked Then
            For i As Integer = 0 To clstColumns.CheckedItems.Count - 1
                Dim lstitm As ListItem = clstColumns.CheckedItems.Item(i)
                Dim align As String = "left"
                If lstitm.Tag = "ClientName" Or lstitm.Tag = "PayeeName" Or lstitm.Tag = "PaymentType" Or lstitm.Tag = "PaymentGLAccount" Or lstitm.Tag = "CheckNumber" Or lstitm.Tag = "PaymentAmount" Or lstitm.Tag = "PaymentDate" Or lstitm.Tag = "PayeeAddress" Or lstitm.Tag = "CostCenter" Then
                    CleanseHeaderData(lstitm.Tag, align)
                    sb.Append("<th nowrap=""nowrap"" align=""")
                    sb.Append(align)
                    sb.Append(""">")
                    sb.Append(lstitm.Text)
                    sb.Append("</th>")
                    VisibleColumns += 1
                End If
            Next
        ElseIf rGroupPaymentsByInvoice.Checked Then
            For i As Integer = 0 To clstColumns.CheckedItems.Count - 1
                Dim lstitm As ListItem = clstColumns.CheckedItems.Item(i)
                Dim Align As String = "left"
                If lstitm.Tag = "InvoiceNumber" Or lstitm.Tag = "InvoiceAmount" Or lstitm.Tag = "PONumber" Or lstitm.Tag = "InvoicePaymentGLAccount" Or lstitm.Tag = "InvoiceDate" Or lstitm.Tag = "DueDate" Or lstitm.Tag = "ReadyToPayDate" Or lstitm.Tag = "AmountPaid" Or lstitm.Tag = "RemainingBalance" Then
                    CleanseHeaderData(lstitm.Tag, Align)
                    sb.Append("<th nowrap=""nowrap"" align=""")
                    sb.Append(Align)
                    sb.Append(""">")
                    sb.Append(lstitm.Text)
                    sb.Append("</th>")
                    VisibleColumns += 1
                End If
            Next
        End If
        sb.Append("</tr>")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The single cell spans VisibleColumns, so this must follow NewRowHeader to match the table's
    ''' width; the line break adds space above each client block.
    ''' </summary>
    Private Function NewClientRow(ByVal ClientName As String) As String
        Return "<tr><td style=""font-size:12px; color:blue;"" colspan=""" & VisibleColumns & """><br /><b>" & System.Net.WebUtility.HtmlEncode(ClientName) & "</b></td></tr>"
    End Function

    ''' <summary>
    ''' Returns the label for the selected date-range option, using the dt_Start and dt_End fields.
    ''' </summary>
    Private Function GetDateString() As String
        Dim strDate As String
        If rdAll.Checked Or rdToday.Checked Then
            ' The All option shows today's date, just as Today does.
            strDate = Date.Today.ToShortDateString
        ElseIf rdYesterday.Checked Then
            ' Yesterday shows only the start date.
            strDate = dt_Start.ToShortDateString
        ElseIf rdLastWeek.Checked Or rdThisWeek.Checked Or rdLastQuarter.Checked Or rdThisQuarter.Checked Or rdBetween.Checked Then
            strDate = dt_Start.ToShortDateString & " - " & dt_End.ToShortDateString
        ElseIf rdLastMonth.Checked Or rdThisMonth.Checked Then
            ' Choose is 1-based, so month 3 selects "March", followed by a space and the year.
            strDate = Choose(dt_Start.Month, "January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December") & " " & dt_Start.Year.ToString
        ElseIf rdSince.Checked Then
            strDate = "Since " & dt_Start.ToShortDateString
        ElseIf rdLastYear.Checked Or rdThisYear.Checked Then
            ' The integer year is converted to a string by assignment.
            strDate = dt_Start.Year
        Else
            ' If no range option is checked, the label is empty.
            strDate = ""
        End If
        Return strDate
    End Function

#End Region

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns Cancel to the
        ' caller.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmSelectInvoicesOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Redraws the gradient background over the client area on every paint.
        PaintGradient(ClientRectangle, e)
    End Sub
End Class
