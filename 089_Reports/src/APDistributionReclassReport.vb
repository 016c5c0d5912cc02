' Builds an HTML report of accounts-payable distribution lines for one client over a date range,
' grouped either by GL account or by payee, and can also collect invoice summaries, documents and
' payment images to go with it. RunReport fills the shared DataSet mDS. It resolves the account
' IDs, loading the client's bank-linked GL accounts when none were given, and runs the data
' procedure once per account into a single "Data" table. It loads the "Summary", "Docs" and "PI"
' tables only for the enabled options, then calls RunHTMLReport. RunHTMLReport reads mDS and the
' constructor settings, writes the page into mHTML, and fills the ordered attachment list that
' Attachments and HasAttachments expose, so it depends on RunReport having filled mDS first.
Imports System.Data.OleDb
Imports System.Net
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports AlmeVo
Imports LoggingService

Public Class APDistributionReclassReport
    Inherits ReportBase

    ''' <summary>
    ''' Range bounds; each constructor replaces them and widens them to whole days, so the
    ''' Date.Today initial values never reach a query.
    ''' </summary>
    Private mStartDate As Date = Date.Today
    Private mEndDate As Date = Date.Today
    ''' <summary>
    ''' Saved user report definition. It stays Nothing with the first constructor, which means the
    ''' default sort orders and account grouping are used.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Holds the "Data" table plus, depending on the options, the "Summary", "Docs" and "PI"
    ''' tables. RunReport creates it, and RunHTMLReport and InvoiceSummary read it.
    ''' </summary>
    Private mDS As DataSet
    Private mAcctTotals As ArrayList
    ''' <summary>
    ''' Account IDs to report on, with matching labels in mARGLNAmes at the same index. Nothing
    ''' makes RunReport load them from the client's bank-linked GL accounts.
    ''' </summary>
    Private mARGLIDS As ArrayList
    Private mARGLNAmes As ArrayList
    ''' <summary>
    ''' True switches RunHTMLReport from per-account blocks to per-payee blocks; only the
    ''' constructor taking a UserReportDefinition can set it.
    ''' </summary>
    Private mGroupByPayee As Boolean = False
    Private mbIncludeAttachment As Boolean = False
    Private mbIncludeSummary As Boolean = False
    Private mbIncludeCheckImage As Boolean = False
    ''' <summary>
    ''' Output of RunHTMLReport in report order: for each invoice, its summary HTML, then its
    ''' documents, then payment images not already listed. It stays Nothing when none of the three
    ''' include options is set.
    ''' </summary>
    Private mOrderedDocumentsAttachments As ArrayList

    ''' <summary>
    ''' Fixed name of this report type; the title printed on the page comes from the constructor's
    ''' report name instead.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "AP Distribution Reclass Report"
        End Get
    End Property

    ''' <summary>
    ''' Builds a report with default sorting and account grouping. Passing Nothing for ARGLIDS
    ''' leaves account selection to RunReport.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, ByVal ARGLIDS As ArrayList, ByVal ARAccountNames As ArrayList, ByVal bIncludeAttachments As Boolean, ByVal bIncludeSummary As Boolean, ByVal bIncludeCheckImages As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.AP_DISTRIBUTION_RECLASS_INVOICE)
        ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mbIncludeAttachment = bIncludeAttachments
        mbIncludeSummary = bIncludeSummary
        mbIncludeCheckImage = bIncludeCheckImages

        ' Start is moved to midnight and end to 23:59:59 so the whole end day is included; e.g. an
        ' end date of 3/15 at 14:30 becomes 3/15 23:59:59.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)

        ' The field keeps a reference to the caller's ArrayList, so if that list is empty
        ' RunReport's fallback entry is added to that same list.
        mARGLIDS = ARGLIDS
        mARGLNAmes = ARAccountNames
        ReportID = AlmeVo.Enums.ReportTypes.AP_DISTRIBUTION_RECLASS_INVOICE
    End Sub

    ''' <summary>
    ''' Same as the other constructor, but the saved definition also supplies the sort column, the
    ''' sort order and the GroupByPayee setting.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, ByVal ARGLIDS As ArrayList, ByVal ARAccountNames As ArrayList, ByVal bIncludeAttachments As Boolean, ByVal bIncludeSummary As Boolean, ByVal bIncludeCheckImages As Boolean, ByVal urd As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.AP_DISTRIBUTION_RECLASS_INVOICE)
        mURD = urd
        ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mbIncludeAttachment = bIncludeAttachments
        mbIncludeSummary = bIncludeSummary
        mbIncludeCheckImage = bIncludeCheckImages

        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)

        mARGLIDS = ARGLIDS
        mARGLNAmes = ARAccountNames

        ' Properties are loaded on demand. Only the first GroupByPayee property found is used and
        ' the loop stops there; with none present, grouping stays by account.
        If mURD.PropertyList Is Nothing Then
            mURD.LoadProperties()
        End If
        For Each prop As UserReportProperty In mURD.PropertyList
            If prop.PropertyType = UserReportDefinition.ReportProperties.GroupByPayee Then
                mGroupByPayee = CBool(xNullFunctions.bNull(prop.PropertyValue))
                Exit For
            End If
        Next

        ReportID = AlmeVo.Enums.ReportTypes.AP_DISTRIBUTION_RECLASS_INVOICE
    End Sub

    ''' <summary>
    ''' Renders mDS into an XHTML page in mHTML. Returns False with erMsg set when the body throws
    ''' or an invoice summary fails, and in both cases mHTML is not assigned, because that happens
    ''' only at the end.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The MethodInfo is looked up with a ByRef String signature so the timing logger matches
        ' this override; the same lookup is repeated for the fault and elapsed-time logging.
        MethodTimeLogger.Enter(GetType(APDistributionReclassReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            mAcctTotals = New ArrayList
            Try
                ' The page is built as one string: doctype, print script and inline styles, then
                ' an outer table wrapping the body table whose thead holds the header rows.
                Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</title>")
                ' fPrint hides the elements with ids lPrint and lClose while the browser prints,
                ' then shows them again.
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> </head><body>")
                sb.Append("<style type=""text/css"">")

                sb.Append("table.bodyStyle {")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle th {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format set to text keeps spreadsheet programs that honour it from
                ' turning invoice and check numbers into numbers or dates when the HTML is opened
                ' there.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("}")

                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:1px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;}")
                sb.Append(vbCrLf)
                sb.Append(vbCrLf)
                ' When printing, the thead rows (client, title, date range, column headings)
                ' repeat at the top of every page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

                sb.Append("</style>")
                sb.Append(vbCrLf)

                ' Number of columns in every row. Header cells span all of them and total rows use
                ' lCols - 1 for the label plus one amount cell, so adding a column means changing
                ' this value and both heading branches.
                Dim lCols As Integer = 8

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(lCols.ToString)
                sb.Append(""">")
                sb.Append(WebUtility.HtmlEncode(ClientName) & "</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(lCols.ToString)
                sb.Append(""">")
                sb.Append(WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(lCols.ToString)
                sb.Append(""">")
                sb.Append(mStartDate.ToShortDateString)
                sb.Append(" - ")
                sb.Append(mEndDate.ToShortDateString)
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                ' Both layouts have the same eight columns. Only the first and fourth headings
                ' swap between Account and Payee, because the grouping key is shown in its own
                ' heading row.
                If mGroupByPayee = False Then

                    sb.Append("<tr>")
                    sb.Append("<th align=""left"">Account</th>")
                    sb.Append("<th align=""left"">Posting Date</th>")
                    sb.Append("<th align=""left"">Check Date</th>")
                    sb.Append("<th align=""left"">Payee</th>")
                    sb.Append("<th align=""left"">Description</th>")
                    sb.Append("<th align=""left"">Invoice #</th>")
                    sb.Append("<th align=""center"">Check #</th>")
                    sb.Append("<th align=""right"">Amount</th>")
                    sb.Append("</tr>")
                Else
                    sb.Append("<tr>")
                    sb.Append("<th align=""left"">Payee</th>")
                    sb.Append("<th align=""left"">Posting Date</th>")
                    sb.Append("<th align=""left"">Check Date</th>")
                    sb.Append("<th align=""left"">Account</th>")
                    sb.Append("<th align=""left"">Description</th>")
                    sb.Append("<th align=""left"">Invoice #</th>")
                    sb.Append("<th align=""center"">Check #</th>")
                    sb.Append("<th align=""right"">Amount</th>")
                    sb.Append("</tr>")
                End If

                sb.Append("</thead>")


                ' lAcctID is the control-break key for the account layout, with 0 meaning no
                ' account started yet. lAcctTotal is the running subtotal for the current account
                ' or payee, and lGTTotal is the grand total over every row shown.
                Dim lAcctID As Integer = 0
                Dim lAcctTotal As Decimal = 0
                Dim lGTTotal As Decimal = 0

                Dim str As String = ""

                ' Distinct InvoiceIDs in the order they first appear in the report. This list sets
                ' the order of attachments and stays Nothing when no include option is set.
                Dim mOrderedInvoices As ArrayList = Nothing

                ' The attachment list is recreated on every render when any include option is on,
                ' so a repeated run does not duplicate entries.
                If mbIncludeAttachment Or mbIncludeSummary Or mbIncludeCheckImage Then
                    mOrderedDocumentsAttachments = New ArrayList
                    mOrderedInvoices = New ArrayList
                End If
                If mGroupByPayee = False Then
                    ' The account is always the first sort key so each account's rows are
                    ' contiguous for the control break below; the saved sort column only picks the
                    ' second key. E.g. SortColumn APDistCheckNumber with DESC gives "AccountNumber
                    ' ASC, CheckNumber DESC", and an unmatched column keeps the default.
                    Dim sSort As String = "AccountNumber ASC, PostingDate"
                    If mURD IsNot Nothing Then
                        Select Case mURD.SortColumn
                            Case UserReportDefinition.ColumnTypes.APDistCheckDate
                                sSort = "AccountNumber ASC, CheckDate" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistCheckNumber
                                sSort = "AccountNumber ASC, CheckNumber" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistDescription
                                sSort = "AccountNumber ASC, Description" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistInvoiceNumber
                                sSort = "AccountNumber ASC, InvoiceNumber" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistPayee
                                sSort = "AccountNumber ASC, Payee" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistPostingDate
                                sSort = "AccountNumber ASC, PostingDate" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                        End Select
                    End If

                    ' Select with an empty filter returns every row of "Data" in sSort order.
                    Dim arow() As DataRow = mDS.Tables("Data").Select("", sSort)
                    For Each r As DataRow In arow
                        ' When the account changes and one was already open, that account's
                        ' subtotal row is written before the new account's heading.
                        If lAcctID <> xNullFunctions.iNull(r("AccountID")) Then
                            If lAcctID <> 0 Then
                                'Account Totals

                                sb.Append("<tr>")
                                ' The label spans lCols - 1 cells, followed by one cell for
                                ' the amount.
                                sb.Append("<td class=""total"" align=""right"" colspan = """)
                                sb.Append((lCols - 1).ToString)
                                sb.Append(""">Total ")
                                sb.Append(WebUtility.HtmlEncode(str))
                                sb.Append(": </td>")
                                sb.Append("<td class=""total"" align=""right"">")
                                sb.Append(FormatCurrency(lAcctTotal, 2))
                                sb.Append("</td>")
                                sb.Append("</tr>")
                                ' The subtotal is reset here so the next account starts from zero.
                                lAcctTotal = 0
                                sb.Append("<tr><td>&nbsp;</td></tr>")
                            End If
                        End If

                        ' The account heading row closes this row tag when the account changes,
                        ' and a new row is then opened for the detail line; otherwise the tag
                        ' starts the detail line directly.
                        sb.Append("<tr>")
                        If lAcctID <> xNullFunctions.iNull(r("AccountID")) Then
                            'Account Header

                            sb.Append("<td colspan = """)
                            sb.Append(lCols.ToString)
                            sb.Append(""">")
                            sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("AccountNumber"))))
                            sb.Append(" - ")
                            sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("AccountName"))))
                            sb.Append("</td>")
                            sb.Append("</tr>")

                            sb.Append("<tr>")
                            ' The current account and its label are kept for the subtotal line
                            ' written when the account next changes or after the loop. Rows whose
                            ' AccountID reads as 0 before any other account get no heading and no
                            ' subtotal, but still add to the grand total.
                            lAcctID = xNullFunctions.iNull(r("AccountID"))
                            str = xNullFunctions.sNull(r("AccountNumber")) & " - " & xNullFunctions.sNull(r("AccountName"))
                        End If
                        ' Each line counts only its paid part, LineItemAmount minus UnpaidAmount.
                        ' E.g. 500.00 with 200.00 unpaid adds 300.00 to both totals and shows
                        ' 300.00 in the Amount column.
                        lAcctTotal = lAcctTotal + (xNullFunctions.decNull(r("LineItemAmount")) - xNullFunctions.decNull(r("UnpaidAmount")))
                        lGTTotal = lGTTotal + (xNullFunctions.decNull(r("LineItemAmount")) - xNullFunctions.decNull(r("UnpaidAmount")))
                        ' The Account column is left blank on detail lines because the account
                        ' already appears in the heading row above them.
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td align=""left"">")
                        sb.Append(CDate(xNullFunctions.dNull(r("PostingDate"))).ToShortDateString)
                        sb.Append("</td>")
                        sb.Append("<td align=""left"">")
                        ' A missing check date, or one on or before 1/1/2000, is shown as blank;
                        ' e.g. 12/31/1999 prints nothing while 1/2/2000 prints the date.
                        If IsDBNull(r("CheckDate")) OrElse CDate(xNullFunctions.dNull(r("CheckDate"))) <= #1/1/2000# Then
                            sb.Append("&nbsp;")
                        Else
                            sb.Append(CDate(xNullFunctions.dNull(r("CheckDate"))).ToShortDateString)
                        End If
                        sb.Append("</td>")
                        sb.Append("<td align=""left"">")
                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Payee"))))
                        sb.Append("</td>")
                        sb.Append("<td align=""left"">")
                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Description"))))
                        sb.Append("</td>")
                        sb.Append("<td align=""left"">")
                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("InvoiceNumber"))))
                        sb.Append("</td>")
                        sb.Append("<td align=""center"">")
                        sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("CheckNumber"))))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(xNullFunctions.decNull(r("LineItemAmount")) - xNullFunctions.decNull(r("UnpaidAmount")), 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        ' Each invoice is recorded once, at its first line, so an invoice split
                        ' across several accounts contributes its attachments only once, at its
                        ' earliest position.
                        If mbIncludeAttachment Or mbIncludeSummary Or mbIncludeCheckImage Then
                            If mOrderedInvoices.Contains(xNullFunctions.iNull(r("InvoiceID"))) = False Then
                                mOrderedInvoices.Add(xNullFunctions.iNull(r("InvoiceID")))
                            End If
                        End If

                    Next
                    ' Writes the subtotal of the last account, which the loop only emits when
                    ' another account follows. No subtotal is written when "Data" had no rows.
                    If lAcctID <> 0 Then
                        'Account Totals
                        sb.Append("<tr>")
                        sb.Append("<td class=""total"" align=""right"" colspan = """)
                        sb.Append((lCols - 1).ToString)
                        sb.Append(""">Total ")
                        sb.Append(WebUtility.HtmlEncode(str))
                        sb.Append(": </td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(lAcctTotal, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        lAcctTotal = 0
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                    End If


                Else
                    ' In the payee layout the sorted payee list fixes the block order, so within a
                    ' block the sort string only decides line order; most saved choices order by
                    ' posting date first and then by the chosen column.
                    Dim sSort As String = "Payee ASC, PostingDate"
                    If mURD IsNot Nothing Then
                        Select Case mURD.SortColumn
                            Case UserReportDefinition.ColumnTypes.APDistCheckDate
                                sSort = "PostingDate ASC, CheckDate" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistCheckNumber
                                sSort = "PostingDate ASC, CheckNumber" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistDescription
                                sSort = "PostingDate ASC, Description" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistInvoiceNumber
                                sSort = "PostingDate ASC, InvoiceNumber" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistPayee
                                sSort = "PostingDate ASC, Payee" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistPostingDate
                                sSort = "Payee ASC, PostingDate" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                        End Select
                    End If
                    ' Collects each distinct payee name once, in table order, then sorts the names
                    ' with the default string comparer to fix the block order.
                    Dim payeeList As List(Of String) = New List(Of String)
                    For Each dr As DataRow In mDS.Tables("Data").Rows
                        If payeeList.Contains(xNullFunctions.sNull(dr("Payee"))) = False Then
                            payeeList.Add(xNullFunctions.sNull(dr("Payee")))
                        End If
                    Next
                    payeeList.Sort()
                    For Each p As String In payeeList
                        ' The subtotal restarts for each payee. Every payee in the list comes from
                        ' at least one row, so each block gets a total line.
                        lAcctTotal = 0
                        sb.Append("<tr>")
                        sb.Append("<td colspan = """)
                        sb.Append(lCols.ToString)
                        sb.Append(""">")
                        sb.Append(WebUtility.HtmlEncode(p))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        ' Each payee pass selects and sorts the whole table again and keeps only
                        ' rows whose payee text matches exactly, so every row lands in exactly one
                        ' block.
                        Dim arow() As DataRow = mDS.Tables("Data").Select("", sSort)
                        For Each r As DataRow In arow
                            If xNullFunctions.sNull(r("Payee")) = p Then
                                sb.Append("<tr>")
                                lAcctTotal = lAcctTotal + (xNullFunctions.decNull(r("LineItemAmount")) - xNullFunctions.decNull(r("UnpaidAmount")))
                                lGTTotal = lGTTotal + (xNullFunctions.decNull(r("LineItemAmount")) - xNullFunctions.decNull(r("UnpaidAmount")))
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append("<td align=""left"">")
                                sb.Append(CDate(xNullFunctions.dNull(r("PostingDate"))).ToShortDateString)
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                If IsDBNull(r("CheckDate")) OrElse CDate(xNullFunctions.dNull(r("CheckDate"))) <= #1/1/2000# Then
                                    sb.Append("&nbsp;")
                                Else
                                    sb.Append(CDate(xNullFunctions.dNull(r("CheckDate"))).ToShortDateString)
                                End If
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                ' Here the Account column carries both number and name, since the
                                ' block heading shows the payee.
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("AccountNumber"))))
                                sb.Append(" - ")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("AccountName"))))
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Description"))))
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("InvoiceNumber"))))
                                sb.Append("</td>")
                                sb.Append("<td align=""center"">")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("CheckNumber"))))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(xNullFunctions.decNull(r("LineItemAmount")) - xNullFunctions.decNull(r("UnpaidAmount")), 2))
                                sb.Append("</td>")
                                sb.Append("</tr>")
                                If mbIncludeAttachment Or mbIncludeSummary Or mbIncludeCheckImage Then
                                    If mOrderedInvoices.Contains(xNullFunctions.iNull(r("InvoiceID"))) = False Then
                                        mOrderedInvoices.Add(xNullFunctions.iNull(r("InvoiceID")))
                                    End If
                                End If

                            End If
                        Next
                        ' The payee subtotal is written without the blank spacer row that the
                        ' account layout adds after each subtotal.
                        sb.Append("<tr>")
                        sb.Append("<td class=""total"" align=""right"" colspan = """)
                        sb.Append((lCols - 1).ToString)
                        sb.Append(""">Total ")
                        sb.Append(WebUtility.HtmlEncode(p))
                        sb.Append(": </td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(lAcctTotal, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                    Next
                End If

                ' The grand total adds the paid amount of every displayed line across all blocks,
                ' in either layout.
                sb.Append("<tr><td>&nbsp;</td></tr>")
                'Grand Totals
                sb.Append("<tr>")
                sb.Append("<td align=""right"" colspan = """)
                sb.Append((lCols - 1).ToString)
                sb.Append("""><b>Grand Total: </b></td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(lGTTotal, 2))
                sb.Append("</td>")
                sb.Append("</tr>")
                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")
                ' Attachments are gathered per invoice in report order. For each invoice the
                ' summary comes first, then its documents, then its payment images.
                If (mbIncludeAttachment Or mbIncludeSummary Or mbIncludeCheckImage) AndAlso mOrderedInvoices IsNot Nothing Then
                    For Each InvoiceID As Integer In mOrderedInvoices
                        If mbIncludeSummary = True Then
                            ' The summary report gets its own connection parameters built from the
                            ' global data connection and the current user. It reads from the same
                            ' mDS, which holds the "Summary" table because mbIncludeSummary was
                            ' set.
                            Dim invSumm As New InvoiceSummary(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), mDS, InvoiceID)
                            ' A failed summary stops the whole render; erMsg then holds the
                            ' summary's message and mHTML is not assigned.
                            If invSumm.RunReport(erMsg) = False Then
                                Return False
                            End If
                            mOrderedDocumentsAttachments.Add(invSumm.ReportHTML)
                        End If


                        If mbIncludeAttachment = True Then
                            ' Documents come from the "Docs" table, which RunReport loads only
                            ' when attachments are requested; rows are filtered by this invoice's
                            ' ID.
                            For Each drDoc As DataRow In mDS.Tables("Docs").Select("InvoiceID = " & xNullFunctions.iNull(InvoiceID, 1))
                                Dim doc As New Document(drDoc)
                                mOrderedDocumentsAttachments.Add(doc)
                            Next

                        End If

                        ' Payment images come from the "PI" table, which RunReport loads only when
                        ' check images are requested.
                        If mbIncludeCheckImage = True Then
                            For Each drPayImg As DataRow In mDS.Tables("PI").Select("InvoiceID = " & xNullFunctions.iNull(InvoiceID, 1))
                                Dim paymentImage As New PaymentImage(drPayImg)
                                Dim bInclude As Boolean = False
                                ' A payment image is skipped when one with the same PaymentID is
                                ' already in the list, so a payment covering several invoices is
                                ' attached once, after the first of them.
                                For Each obj In mOrderedDocumentsAttachments
                                    If TypeOf obj Is PaymentImage Then
                                        If CType(obj, PaymentImage).PaymentID = paymentImage.PaymentID Then
                                            bInclude = True
                                        End If
                                    End If
                                Next
                                If bInclude = False Then
                                    mOrderedDocumentsAttachments.Add(paymentImage)

                                End If
                            Next

                        End If

                    Next
                End If
                ' The page is stored only after every attachment step has succeeded.
                mHTML = sb.ToString
            Catch ex As Exception
                ' Exceptions inside the body become a False return carrying the message; the outer
                ' handler logs and rethrows anything that escapes this.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(APDistributionReclassReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            ' Elapsed time is logged whether the method returned True, returned False or threw.
            sw.Stop()
            MethodTimeLogger.Log(GetType(APDistributionReclassReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Loads all the data the report needs into mDS, then renders it through RunHTMLReport. Returns
    ''' False with erMsg set when a stored procedure call fails or an exception occurs. A new mDS is
    ''' created on every call, so a second run starts from empty tables.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(APDistributionReclassReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim sql As String = ""
                Dim p() As OleDb.OleDbParameter
                mDS = New DataSet
                Dim ds As DataSet

                ' With no account list given, the accounts are the client's bank-linked GL
                ' accounts, labelled "number-name". If that query fails, the lists stay empty and
                ' the fallback below handles them.
                If mARGLIDS Is Nothing Then
                    mARGLIDS = New ArrayList
                    mARGLNAmes = New ArrayList
                    sql = "EXEC [LoadAPBankLinkedGLAccounts] " & xNullFunctions.iNull(ClientID, 1)
                    ds = New DataSet()
                    Dim msg As String = ""
                    If Globals.DT.SelectFill(sql, "GLAccts", ds, msg) Then
                        For Each dr As DataRow In ds.Tables("GLAccts").Rows
                            mARGLIDS.Add(xNullFunctions.iNull(dr.Item("AccountID")))
                            mARGLNAmes.Add(xNullFunctions.sNull(dr.Item("AccountNumber")) & "-" & xNullFunctions.sNull(dr.Item("AccountName")))
                        Next
                    End If
                End If
                ' An empty list gets a single 0 entry with an empty label, so the data procedure
                ' still runs once, with @AccountID = 0.
                If mARGLIDS.Count = 0 Then
                    mARGLIDS.Add(0)
                    mARGLNAmes.Add("")
                End If
                Dim rptDS As DataSet
                Dim htmls As New ArrayList
                ' The data procedure runs once per account ID with the same client and date range.
                ' All results end up in one "Data" table, so RunHTMLReport cannot tell which call
                ' a row came from.
                For Each iActID As Integer In mARGLIDS

                    p = New ArrayList From {
                                BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"),
                                BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate"),
                                BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate"),
                                BuildParam.BuildParam(OleDbType.Integer, iActID, "@AccountID")
                                }.ToArray(GetType(OleDb.OleDbParameter))
                    rptDS = New DataSet
                    ' A failed call ends the run with the procedure's message in erMsg; rows
                    ' gathered so far stay in mDS, but no HTML is produced.
                    If Not Globals.DT.ExecuteSPFill("[GetAPDistributionReclassReportData]", p, "Data", rptDS, erMsg) Then
                        Return False
                    End If
                    ' The first result is copied in as "Data" and later results are merged into
                    ' it. Copy is needed because a DataTable can belong to only one DataSet, and
                    ' it also keeps the rows intact once rptDS is disposed.
                    If mDS.Tables.Contains("Data") Then
                        mDS.Tables("Data").Merge(rptDS.Tables("Data").Copy)
                    Else
                        mDS.Tables.Add(rptDS.Tables("Data").Copy)
                    End If

                    rptDS.Dispose()
                Next

                ' The summary, document and image tables cover the whole client and date range
                ' rather than one account; RunHTMLReport filters the document and image tables by
                ' InvoiceID.
                If mbIncludeSummary = True Then
                    p = New ArrayList From {
                             BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"),
                             BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate"),
                             BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate")
                             }.ToArray(GetType(OleDb.OleDbParameter))
                    If Not Globals.DT.ExecuteSPFill("[RPT_CheckRegisterExtendedDetails]", p, "Summary", mDS, erMsg) Then
                        Return False
                    End If
                End If

                If mbIncludeAttachment = True Then
                    p = New ArrayList From {
                             BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"),
                             BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate"),
                             BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate")
                             }.ToArray(GetType(OleDb.OleDbParameter))
                    If Not Globals.DT.ExecuteSPFill("[RPT_CheckRegisterDocumentDetails]", p, "Docs", mDS, erMsg) Then
                        Return False
                    End If
                End If

                If mbIncludeCheckImage = True Then
                    p = New ArrayList From {
                             BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"),
                             BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate"),
                             BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate")
                             }.ToArray(GetType(OleDb.OleDbParameter))
                    If Not Globals.DT.ExecuteSPFill("[RPT_CheckRegisterPaymentImages]", p, "PI", mDS, erMsg) Then
                        Return False
                    End If
                End If


                ' Rendering runs last because it reads every table loaded above.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(APDistributionReclassReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(APDistributionReclassReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' The ordered attachment list from the last render; it can be Nothing when no include option
    ''' was set.
    ''' </summary>
    Public Overrides ReadOnly Property Attachments As ArrayList
        Get
            Return mOrderedDocumentsAttachments
        End Get
    End Property

    ''' <summary>
    ''' Returns False both when the list was never created and when it is empty, e.g. when no
    ''' invoices were reported.
    ''' </summary>
    Public Overrides ReadOnly Property HasAttachments As Boolean
        Get
            If mOrderedDocumentsAttachments Is Nothing Then
                Return False
            End If
            If mOrderedDocumentsAttachments.Count = 0 Then
                Return False
            End If
            Return True
        End Get
    End Property
End Class
