' Builds an accounts-payable distribution report as HTML for one client and date range, with
' optional invoice summaries, attached documents and check images. RunReport fills the shared
' DataSet mDS: it runs one data query per GL account ID, merges the results into a "Data" table,
' and loads the "Summary", "Docs" and "PI" tables only for the flags that are set. It then calls
' RunHTMLReport, which reads mDS and writes rows grouped by account, or by payee when the
' GroupByPayee property is on. While writing rows it records invoice IDs in the order they first
' appear. After the table is finished, it turns those IDs into the ordered
' mOrderedDocumentsAttachments list that Attachments and HasAttachments expose.
Imports AlmeVo
Imports System.Data
Imports System.Text
Imports CommonClasses

''' <summary>
''' Sets or reads ClientID, ReportTitle, ClientName, ReportID, DT and mHTML, none of which are
''' declared in this class, so they come from ReportBase.
''' </summary>
Public Class APDistributionReport
    Inherits ReportBase

    Private mStartDate As Date = Date.Today
    Private mEndDate As Date = Date.Today
    ''' <summary>
    ''' Stays Nothing when the first constructor is used, so RunHTMLReport then uses the default
    ''' sort and never groups by payee.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Created anew by each RunReport call, and read by RunHTMLReport by table name ("Data",
    ''' "Docs", "PI"), so RunHTMLReport only works after RunReport has loaded those tables.
    ''' </summary>
    Private mDS As DataSet
    Private mAcctTotals As ArrayList
    ''' <summary>
    ''' Each entry causes one GetAPDistributionReportData call in RunReport. When Nothing, RunReport
    ''' loads the list itself. When empty, a single 0 entry is added so one query still runs.
    ''' </summary>
    Private mARGLIDS As ArrayList
    Private mARGLNAmes As ArrayList
    ''' <summary>
    ''' Only the second constructor can set this to True, from the first GroupByPayee property in
    ''' the report definition.
    ''' </summary>
    Private mGroupByPayee As Boolean = False
    Private mbIncludeAttachment As Boolean = False
    Private mbIncludeSummary As Boolean = False
    Private mbIncludeCheckImage As Boolean = False
    ''' <summary>
    ''' Holds a mix of invoice-summary HTML strings, CommonClasses.Document objects and PaymentImage
    ''' objects, in report order. It is created only when at least one of the three include flags is
    ''' set; otherwise it stays Nothing.
    ''' </summary>
    Private mOrderedDocumentsAttachments As ArrayList

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "APDistributionReport"
        End Get
    End Property

    ''' <summary>
    ''' Constructor without a saved report definition. Passing Nothing for ARGLIDS makes RunReport
    ''' look up the bank-linked GL accounts itself.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, ByVal ARGLIDS As ArrayList, ByVal ARAccountNames As ArrayList, ByVal bIncludeAttachments As Boolean, ByVal bIncludeSummary As Boolean, ByVal bIncludeCheckImages As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.APDistribution)
        ClientID = iClientID
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        mbIncludeAttachment = bIncludeAttachments
        mbIncludeSummary = bIncludeSummary
        mbIncludeCheckImage = bIncludeCheckImages
        ' Widens the range to whole days so rows from the entire end date qualify. For example, a
        ' start of 3/5 10:30 becomes 3/5 00:00:00, and an end of 3/7 08:00 becomes 3/7 23:59:59.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
        mARGLIDS = ARGLIDS
        mARGLNAmes = ARAccountNames
        ReportID = Enums.ReportTypes.APDistribution
    End Sub
    ''' <summary>
    ''' Same setup as the first constructor, plus a user report definition that supplies the sort
    ''' column, sort order and group-by-payee setting. The urd argument must not be Nothing, because
    ''' its PropertyList is read straight away.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, ByVal ARGLIDS As ArrayList, ByVal ARAccountNames As ArrayList, ByVal bIncludeAttachments As Boolean, ByVal bIncludeSummary As Boolean, ByVal bIncludeCheckImages As Boolean, ByVal urd As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.APDistribution)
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
        ' Loads the definition's properties on demand so the loop below has something to scan.
        If mURD.PropertyList Is Nothing Then mURD.LoadProperties()

        For Each p As UserReportProperty In mURD.PropertyList
            If p.PropertyType = UserReportDefinition.ReportProperties.GroupByPayee Then
                ' Only the first GroupByPayee property counts; Exit For ignores any later
                ' duplicates.
                mGroupByPayee = xNullFunctions.bNull(p.PropertyValue, , True)
                Exit For
            End If
        Next
        ReportID = Enums.ReportTypes.APDistribution
    End Sub

    ''' <summary>
    ''' Writes the full HTML page into mHTML from the tables RunReport loaded into mDS. It also
    ''' builds the ordered attachment list when any include flag is set. It returns False with erMsg
    ''' set if an exception occurs or an invoice summary fails; in that case mHTML is not replaced.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            mAcctTotals = New ArrayList()
            Try
                'Build header html:
                Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" _
                            & " ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</title>")

                'add print script:
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                ' The script hides the elements with ids lPrint and lClose while the browser
                ' prints, then shows them again.
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> </head><body>")

                ' These styles are emitted after the body tag has opened, so they follow the
                ' head's title and script.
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
                ' Tells Excel to treat the cells as text when this HTML is opened there, so values
                ' such as check and invoice numbers keep their leading zeros.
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
                ' Repeats the thead rows (client, title, date range and column headings) at the
                ' top of each printed page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)

                ' Column count for the data rows. Header rows span all 8 columns, and total labels
                ' span intColumns - 2 = 6 columns before the amount cell.
                Dim intColumns As Integer = 8

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sb.Append("<thead>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(intColumns.ToString)
                sb.Append(""">")
                sb.Append(System.Net.WebUtility.HtmlEncode(ClientName) & "</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(intColumns.ToString)
                sb.Append(""">")
                sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(intColumns.ToString)
                sb.Append(""">")
                sb.Append(mStartDate.ToShortDateString)
                sb.Append(" - ")
                sb.Append(mEndDate.ToShortDateString)
                sb.Append("</td></tr>")
                ' Empty spacer row between the title block and the column headings.
                sb.Append("<tr><td>&nbsp;</td></tr>")

                ' Both layouts have the same 8 columns. Only the first column and the fourth
                ' column swap between Account and Payee, matching the two grouping modes below.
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

                ' Running state for the grouping loop. iCurAcctID of 0 means no account group has
                ' been opened yet. acctTotal is also reused as the per-payee total in payee mode.
                Dim iCurAcctID As Integer = 0
                Dim acctTotal As Decimal = 0.0
                Dim grandTotal As Decimal = 0.0
                Dim sCurAcct As String = ""
                Dim orderedInvoiceIDs As ArrayList = Nothing

                '   Add documents or document summaries if requested.
                If mbIncludeAttachment Or mbIncludeSummary Or mbIncludeCheckImage = True Then
                    ' Created only when attachments, summaries or check images are wanted.
                    ' orderedInvoiceIDs stays Nothing otherwise, and the attachment pass after the
                    ' table is skipped on that condition.
                    mOrderedDocumentsAttachments = New ArrayList
                    orderedInvoiceIDs = New ArrayList
                End If

                If mGroupByPayee = False Then
                    ' AccountNumber is always the first sort key, so each account's rows come out
                    ' together and the change-of-account test below can emit one subtotal per
                    ' group. The report definition only picks the secondary column and its
                    ' direction; an unmatched column keeps PostingDate ascending.
                    Dim sort As String = "AccountNumber ASC, PostingDate"
                    If Not mURD Is Nothing Then
                        Select Case mURD.SortColumn
                            Case UserReportDefinition.ColumnTypes.APDistCheckDate
                                sort = "AccountNumber ASC, CheckDate" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistCheckNumber
                                sort = "AccountNumber ASC, CheckNumber" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistDescription
                                sort = "AccountNumber ASC, Description" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistInvoiceNumber
                                sort = "AccountNumber ASC, InvoiceNumber" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistPayee
                                sort = "AccountNumber ASC, Payee" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistPostingDate
                                sort = "AccountNumber ASC, PostingDate" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                        End Select
                    End If
                    ' Select with an empty filter returns every row of "Data", ordered by the sort
                    ' string.
                    For Each dr As DataRow In mDS.Tables("Data").Select("", sort)
                        ' When the AccountID changes and a group is already open, the previous
                        ' account's subtotal is closed before the new header is written. The first
                        ' row skips this because iCurAcctID is still 0.
                        If Not iCurAcctID = xNullFunctions.iNull(dr("AccountID")) Then
                            If iCurAcctID <> 0 Then
                                sb.Append("<tr>")
                                sb.Append("<td class=""total"" align=""right"" colspan = """)
                                sb.Append((intColumns - 2).ToString)
                                sb.Append(""">Total ")
                                sb.Append(System.Net.WebUtility.HtmlEncode(sCurAcct))
                                sb.Append(": </td>")
                                sb.Append("<td class=""total"" align=""right"">")
                                sb.Append(FormatCurrency(acctTotal, 2))
                                sb.Append("</td>")
                                sb.Append("</tr>")
                                acctTotal = 0.0
                                sb.Append("<tr><td>&nbsp;</td></tr>")
                            End If
                        End If
                        sb.Append("<tr>")
                        ' Opens a new account group: a full-width "number - name" row, then a
                        ' fresh row for this line's cells. It remembers the ID and label for the
                        ' next subtotal.
                        If iCurAcctID <> xNullFunctions.iNull(dr("AccountID")) Then
                            sb.Append("<td colspan = """)
                            sb.Append(intColumns.ToString)
                            sb.Append(""">")
                            sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AccountNumber"))))
                            sb.Append(" - ")
                            sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AccountName"))))
                            sb.Append("</td>")
                            sb.Append("</tr>")
                            sb.Append("<tr>")
                            iCurAcctID = xNullFunctions.iNull(dr("AccountID"))
                            sCurAcct = xNullFunctions.sNull(dr("AccountNumber")) & " - " & xNullFunctions.sNull(dr("AccountName"))
                        End If
                        ' Only the paid part of each line counts. For example, LineItemAmount
                        ' 100.00 with UnpaidAmount 40.00 adds 60.00 to both the account total and
                        ' the grand total, and 60.00 is also the amount shown in the row.
                        acctTotal += xNullFunctions.decNull(dr("LineItemAmount")) - xNullFunctions.decNull(dr("UnpaidAmount"))
                        grandTotal += xNullFunctions.decNull(dr("LineItemAmount")) - xNullFunctions.decNull(dr("UnpaidAmount"))
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append("<td align=""left"">")
                        ' The first cell is left blank; in account mode the account appears in its
                        ' own header row instead.
                        sb.Append(CDate(xNullFunctions.dNull(dr("PostingDate"))).ToShortDateString)
                        sb.Append("</td>")
                        sb.Append("<td align=""left"">")
                        ' A missing check date, or one on or before 1/1/2000, prints as a blank
                        ' cell instead of a date.
                        If IsDBNull(dr("CheckDate")) Then
                            sb.Append("&nbsp;")
                        ElseIf CDate(xNullFunctions.dNull(dr("CheckDate"))) <= #01/01/2000# Then
                            sb.Append("&nbsp;")
                        Else
                            sb.Append(CDate(xNullFunctions.dNull(dr("CheckDate"))).ToShortDateString)
                        End If
                        sb.Append("</td>")
                        sb.Append("<td align=""left"">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Payee"))))
                        sb.Append("</td>")
                        sb.Append("<td align=""left"">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Description"))))
                        sb.Append("</td>")
                        sb.Append("<td align=""left"">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("InvoiceNumber"))))
                        sb.Append("</td>")
                        sb.Append("<td align=""center"">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("CheckNumber"))))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(xNullFunctions.decNull(dr("LineItemAmount")) - xNullFunctions.decNull(dr("UnpaidAmount")), 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        '   Add to our list or invoices if we are including Attachments, Summary or Check Image.
                        If (mbIncludeAttachment Or mbIncludeSummary Or mbIncludeCheckImage) Then
                            ' Each invoice is recorded once, at its first appearance, so
                            ' attachments follow the order of the printed rows even when an
                            ' invoice has several line items.
                            If Not orderedInvoiceIDs.Contains(xNullFunctions.iNull(dr("InvoiceID"))) Then
                                orderedInvoiceIDs.Add(xNullFunctions.iNull(dr("InvoiceID")))
                            End If
                        End If

                    Next

                    ' The loop only closes a group when the next one starts, so the last account's
                    ' subtotal is written here. The test is skipped when there were no rows at
                    ' all.
                    If Not iCurAcctID = 0 Then
                        sb.Append("<tr>")
                        sb.Append("<td class=""total"" align=""right"" colspan = """)
                        sb.Append((intColumns - 2).ToString)
                        sb.Append(""">Total ")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sCurAcct))
                        sb.Append(": </td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(acctTotal, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                        acctTotal = 0.0
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                    End If
                Else
                    ' In payee mode the outer grouping comes from the payee loop below, so the
                    ' sort string orders rows inside each payee. The default is PostingDate
                    ' ascending. A definition-chosen column is sorted after PostingDate ascending.
                    Dim sort As String = "Payee ASC, PostingDate"
                    If Not mURD Is Nothing Then
                        Select Case mURD.SortColumn
                            Case UserReportDefinition.ColumnTypes.APDistCheckDate
                                sort = "PostingDate ASC, CheckDate" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistCheckNumber
                                sort = "PostingDate ASC, CheckNumber" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistDescription
                                sort = "PostingDate ASC, Description" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistInvoiceNumber
                                sort = "PostingDate ASC, InvoiceNumber" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistPayee
                                sort = "PostingDate ASC, Payee" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                            Case UserReportDefinition.ColumnTypes.APDistPostingDate
                                sort = "PostingDate ASC, PostingDate" & IIf(mURD.SortORder = UserReportDefinition.SortOrders.DESC, " DESC", " ASC")
                        End Select
                    End If
                    ' Collects each distinct payee string once. An empty or null payee, as
                    ' returned by sNull, becomes a group of its own.
                    Dim payees As New List(Of String)
                    For Each dr As DataRow In mDS.Tables("Data").Rows
                        If Not payees.Contains(xNullFunctions.sNull(dr("Payee"))) Then
                            payees.Add(xNullFunctions.sNull(dr("Payee")))
                        End If
                    Next
                    ' Payee groups appear in the order of List(Of String).Sort, which uses the
                    ' default culture-aware string comparison.
                    payees.Sort()
                    For Each sCurrentPayee As String In payees
                        ' Resets the running total for this payee; the grand total keeps
                        ' accumulating across payees.
                        acctTotal = 0.0
                        sb.Append("<td colspan = """)
                        sb.Append(intColumns.ToString)
                        sb.Append(""">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sCurrentPayee))
                        sb.Append("</td>")
                        ' Rescans every row for each payee and keeps only those matching it. The
                        ' work therefore grows with payees times rows, but each payee's rows keep
                        ' the chosen sort order.
                        For Each dr As DataRow In mDS.Tables("Data").Select("", sort)
                            If xNullFunctions.sNull(dr("Payee")) = sCurrentPayee Then
                                sb.Append("<tr>")
                                acctTotal += xNullFunctions.decNull(dr("LineItemAmount")) - xNullFunctions.decNull(dr("UnpaidAmount"))
                                grandTotal += xNullFunctions.decNull(dr("LineItemAmount")) - xNullFunctions.decNull(dr("UnpaidAmount"))
                                sb.Append("<td>&nbsp;</td>")
                                sb.Append("<td align=""left"">")
                                sb.Append(CDate(xNullFunctions.dNull(dr("PostingDate"))).ToShortDateString)
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                If IsDBNull(dr("CheckDate")) Then
                                    sb.Append("&nbsp;")
                                ElseIf CDate(xNullFunctions.dNull(dr("CheckDate"))) <= #01/01/2000# Then
                                    sb.Append("&nbsp;")
                                Else
                                    sb.Append(CDate(xNullFunctions.dNull(dr("CheckDate"))).ToShortDateString)
                                End If
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AccountNumber"))))
                                sb.Append(" - ")
                                sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("AccountName"))))
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Description"))))
                                sb.Append("</td>")
                                sb.Append("<td align=""left"">")
                                sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("InvoiceNumber"))))
                                sb.Append("</td>")
                                sb.Append("<td align=""center"">")
                                sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("CheckNumber"))))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(xNullFunctions.decNull(dr("LineItemAmount")) - xNullFunctions.decNull(dr("UnpaidAmount")), 2))
                                sb.Append("</td>")
                                sb.Append("</tr>")
                                '   Add to our list or invoices if we are including Attachments, Summary or Check Image.
                                If (mbIncludeAttachment Or mbIncludeSummary Or mbIncludeCheckImage) Then
                                    If Not orderedInvoiceIDs.Contains(xNullFunctions.iNull(dr("InvoiceID"))) Then
                                        orderedInvoiceIDs.Add(xNullFunctions.iNull(dr("InvoiceID")))
                                    End If
                                End If
                            End If
                        Next
                        ' Each payee ends with its own total row; there is no closing step after
                        ' the loop as in account mode.
                        sb.Append("<tr>")
                        sb.Append("<td class=""total"" align=""right"" colspan = """)
                        sb.Append((intColumns - 2).ToString)
                        sb.Append(""">Total ")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sCurrentPayee))
                        sb.Append(": </td>")
                        sb.Append("<td class=""total"" align=""right"">")
                        sb.Append(FormatCurrency(acctTotal, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                    Next

                End If
                ' The grand total sums LineItemAmount - UnpaidAmount over every printed row in
                ' either grouping mode.
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")
                sb.Append("<td align=""right"" colspan = """)
                sb.Append((intColumns - 2).ToString)
                sb.Append(""">" & "<b>Grand Total: </b>" & "</td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(grandTotal, 2))
                sb.Append("</td>")
                sb.Append("</tr>")
                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")


                '   Build the document summaries and the document attachments if they are requested.
                If (mbIncludeAttachment Or mbIncludeSummary Or mbIncludeCheckImage) And Not orderedInvoiceIDs Is Nothing Then
                    ' For each invoice in report order, this adds its summary HTML first, then its
                    ' documents, then its check images. Together these build the list exposed by
                    ' Attachments.
                    For Each i As Integer In orderedInvoiceIDs
                        If mbIncludeSummary = True Then
                            ' Each summary gets a new ConnectionParameters built from DT's
                            ' connection settings and the global user, plus the shared mDS, which
                            ' holds the "Summary" table when summaries are requested. A failure
                            ' here returns False at once, with erMsg as set by the summary report.
                            Dim invoiceReport As New InvoiceSummary(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), mDS, i)
                            If Not invoiceReport.RunReport(erMsg) = True Then Return False
                            mOrderedDocumentsAttachments.Add(invoiceReport.ReportHTML)
                        End If
                        If mbIncludeAttachment = True Then
                            ' Pulls this invoice's rows from the "Docs" table that RunReport
                            ' loaded; each row becomes one Document in the list.
                            Dim docRows() As DataRow = mDS.Tables("Docs").Select("InvoiceID = " & xNullFunctions.iNull(i, 1))
                            For Each dr As DataRow In docRows
                                Dim d As New CommonClasses.Document(dr)
                                mOrderedDocumentsAttachments.Add(d)
                            Next

                        End If
                        If mbIncludeCheckImage = True Then
                            ' Pulls this invoice's payment-image rows from the "PI" table. Several
                            ' invoices paid by the same payment can return the same image.
                            Dim chkImageRows() As DataRow = mDS.Tables("PI").Select("InvoiceID = " & xNullFunctions.iNull(i, 1))
                            For Each dr As DataRow In chkImageRows
                                Dim image As New Common_Objects.PaymentImage(dr)
                                Dim isAlreadyIncludedAsAttachment As Boolean = False
                                'Cheque image would not normally be added an attachment document but it can occur and 
                                'if so then we would be printing it twice, if that happens then ignore it.
                                For Each o As Object In mOrderedDocumentsAttachments
                                    ' Only PaymentImage entries are compared, by PaymentID. An
                                    ' image already added for an earlier invoice with the same
                                    ' PaymentID is therefore skipped, so each payment's image
                                    ' appears once.
                                    If TypeOf o Is Common_Objects.PaymentImage Then
                                        If DirectCast(o, Common_Objects.PaymentImage).PaymentID = image.PaymentID Then
                                            isAlreadyIncludedAsAttachment = True
                                        End If
                                    End If
                                Next
                                If Not isAlreadyIncludedAsAttachment Then mOrderedDocumentsAttachments.Add(image)
                            Next

                        End If
                    Next
                End If

                ' mHTML is assigned only here, after the table and the attachment list are
                ' complete.
                mHTML = sb.ToString
            Catch ex As Exception
                ' Any exception while building the page becomes erMsg and False, so callers see
                ' failure through the return value.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' Runs on every exit, including early returns and rethrows, so the elapsed time is
            ' always logged.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Loads all data for the report into a new mDS, then calls RunHTMLReport to produce mHTML. Any
    ''' failed load returns False with erMsg as filled by the data call, and no HTML is built in
    ''' that case.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try

                'Get the array list of account IDs to determine which accounts to pull if we have not already saved them.
                Dim SQL As String = ""
                Dim prms() As OleDb.OleDbParameter
                Dim ds As System.Data.DataSet
                Dim tempDS As System.Data.DataSet

                ' Starts from an empty DataSet on each run, so data from an earlier run never
                ' mixes into this one.
                mDS = New DataSet
                'First if the ARGL accounts array list has not been populated we should do that now.
                If mARGLIDS Is Nothing Then
                    ' The account list is fetched only when the caller did not supply one. Once
                    ' loaded, it stays in these fields and later runs reuse it.
                    mARGLIDS = New ArrayList
                    mARGLNAmes = New ArrayList
                    ' ClientID is concatenated into the command text instead of being passed as a
                    ' parameter; the rows must supply AccountID, AccountNumber and AccountName.
                    SQL = "EXEC [LoadAPBankLinkedGLAccounts] " & xNullFunctions.iNull(ClientID, 1)

                    ds = New DataSet
                    If DT.SelectFill(SQL, "GLAccts", ds, "") Then
                        For Each dr As DataRow In ds.Tables("GLAccts").Rows
                            mARGLIDS.Add(xNullFunctions.iNull(dr("AccountID")))
                            mARGLNAmes.Add(xNullFunctions.sNull(dr("AccountNumber")) & "-" & xNullFunctions.sNull(dr("AccountName")))
                        Next
                    End If
                End If
                ' When no accounts are found, or the lookup fails, one 0 ID and an empty name are
                ' added so the loop below still runs a single query.
                If mARGLIDS.Count = 0 Then
                    mARGLIDS.Add(0)
                    mARGLNAmes.Add("")
                End If

                Dim al As New ArrayList
                ' Runs the data procedure once per account with the same client and date
                ' parameters. Each result is copied into the shared "Data" table: the first result
                ' is added as the table, and later results are merged into it.
                For Each id As Integer In mARGLIDS
                    prms = New ArrayList() From {BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID"), BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate"), BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate"), BuildParam.BuildParam(OleDb.OleDbType.Integer, id, "@AccountID")}.ToArray(GetType(OleDb.OleDbParameter))
                    tempDS = New DataSet
                    If Not DT.ExecuteSPFill("[GetAPDistributionReportData]", prms, "Data", tempDS, erMsg) Then
                        Return False
                    Else
                        ' The first result's table is added to mDS, and later results are merged
                        ' into it, so RunHTMLReport always sees one "Data" table.
                        If mDS.Tables.Contains("Data") Then
                            mDS.Tables("Data").Merge(tempDS.Tables("Data").Copy())
                        Else
                            mDS.Tables.Add(tempDS.Tables("Data").Copy())
                        End If
                    End If
                    tempDS.Dispose()
                Next

                ' The extended-details rows go into mDS as "Summary" for the per-invoice summaries
                ' built in RunHTMLReport.
                If Me.mbIncludeSummary Then
                    prms = New ArrayList() From {BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID"), BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate"), BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate")}.ToArray(GetType(OleDb.OleDbParameter))
                    If Not DT.ExecuteSPFill("[RPT_CheckRegisterExtendedDetails]", prms, "Summary", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' Document rows are stored as "Docs"; RunHTMLReport filters them by InvoiceID.
                If Me.mbIncludeAttachment Then
                    prms = New ArrayList() From {BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID"), BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate"), BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate")}.ToArray(GetType(OleDb.OleDbParameter))
                    If Not DT.ExecuteSPFill("[RPT_CheckRegisterDocumentDetails]", prms, "Docs", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' Payment-image rows are stored as "PI"; RunHTMLReport filters them by InvoiceID
                ' and skips repeated PaymentIDs.
                If Me.mbIncludeCheckImage Then
                    prms = New ArrayList() From {BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID"), BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate"), BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate")}.ToArray(GetType(OleDb.OleDbParameter))
                    If Not DT.ExecuteSPFill("[RPT_CheckRegisterPaymentImages]", prms, "PI", mDS, erMsg) Then
                        Return False
                    End If
                End If
                ' The HTML is built only after every requested table has loaded, because
                ' RunHTMLReport reads them all from mDS.
                If Not Me.RunHTMLReport(erMsg) Then
                    Return False
                End If

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function


    ''' <summary>
    ''' Returns Nothing unless a run had at least one include flag set; otherwise it returns the
    ''' mixed list in report order.
    ''' </summary>
    Public Overrides ReadOnly Property Attachments As ArrayList
        Get
            Return mOrderedDocumentsAttachments
        End Get
    End Property
    ''' <summary>
    ''' False both when the list was never created (no include flags, or no run yet) and when it was
    ''' created but nothing was added.
    ''' </summary>
    Public Overrides ReadOnly Property HasAttachments() As Boolean
        Get
            If mOrderedDocumentsAttachments Is Nothing Then
                Return False
            Else
                If mOrderedDocumentsAttachments.Count = 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
        End Get
    End Property
End Class
