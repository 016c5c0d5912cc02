' Builds a printable HTML report of prepaid (credit) account balances, with one page per cost
' center. RunReport fills mDS with three result sets: account balances, refund balances and cost
' centers. It keeps the cost centers that occur in either balance set, plus a catch-all entry with
' ID 0. It then calls RunHTMLReport once to write the document head and open an outer table, and
' RunHTMLPage once per kept cost center to append a nested table, and finally closes the table and
' document itself. mHTML is the shared output buffer: RunHTMLReport replaces it and RunHTMLPage
' only appends, so the head must be written before any page.
Imports System.Reflection
Imports CaliberData
Imports CommonClasses
Imports SharedObjects
Imports AlmeVo

Public Class PrePaidReportbyCC
    Inherits ReportBase


    ''' <summary>
    ''' Holds the tables "total", "refundbalance" and "CC", filled by RunReport and read by
    ''' RunHTMLPage for every cost center page.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Only the date part is used: RunReport rebuilds it as 23:59:59 of the same day before passing
    ''' it to the stored procedures.
    ''' </summary>
    Private mASOfDate As Date
    ''' <summary>
    ''' Both owner flags go to both stored procedures; the first constructor keeps them True, the
    ''' second copies them from the report definition.
    ''' </summary>
    Private mIncludePrior As Boolean = True
    Private mIncludeCurrent As Boolean = True
    Private mTotalCount As Integer = 0
    ''' <summary>
    ''' Per-page accumulators, reset at the start of each RunHTMLPage, so totals never carry over
    ''' from one cost center to the next.
    ''' </summary>
    Private mTotalSum As Decimal = 0
    ''' <summary>
    ''' Nothing selects the fixed default layout; a definition switches every part of the output to
    ''' its configurable columns, sorting and styles.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' Cost centers to print, in the order LoadCostCenters returned them with the ID 0 entry last;
    ''' rebuilt on every RunReport call.
    ''' </summary>
    Private mCostCenters As ArrayList

    ''' <summary>
    ''' Creates a report without a user definition, so the default layout is used and both current
    ''' and prior owners are included.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date)

        MyBase.New(_cp, Enums.ReportTypes.PREPAID)


        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mIncludePrior = True
        mASOfDate = dAsOfDate

    End Sub
    ''' <summary>
    ''' Creates a report driven by a user definition; the owner flags and the column layout both
    ''' come from udr.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal udr As UserReportDefinition)

        MyBase.New(_cp, Enums.ReportTypes.PREPAID)


        ClientID = iClientID
        ReportTitle = sReportName
        ClientName = sClientName
        mASOfDate = dAsOfDate
        mURD = udr
        ' udr is dereferenced directly, so passing Nothing here raises an exception instead of
        ' falling back to the default layout.
        mIncludePrior = udr.IncludePriorOwners
        mIncludeCurrent = udr.IncludeCurrentOwners
    End Sub

    ''' <summary>
    ''' Fixed identifier for this report type, independent of the ReportTitle text shown in the
    ''' output.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "PrepaidReportByCC"
        End Get
    End Property

    ''' <summary>
    ''' Runs the whole report and leaves the finished HTML in mHTML; returns False with erMsg set
    ''' when a query or the HTML building fails.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter([MethodBase].GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sSQL As String = ""


            ' The inner Try turns any exception into erMsg plus a False result; only exceptions
            ' escaping it reach the outer Catch, which logs them and rethrows.
            Try
                mDS = New DataSet

                ' The as-of value is rebuilt at 23:59:59 so the entire day is included; for
                ' example, an input with a time of 09:15 becomes the same day at 23:59:59. The
                ' values are concatenated into the SQL text through the xNullFunctions helpers.
                sSQL = "EXEC  [GetPrepaidAccountBalancesCC] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.bNull(mIncludeCurrent, 1) & "," & xNullFunctions.bNull(mIncludePrior, 1) & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1)
                ' A False from SelectFill stops the report at once; erMsg is passed ByRef, so
                ' whatever SelectFill writes there reaches the caller.
                If Not DT.SelectFill(sSQL, "total", mDS, erMsg) Then Return False
                sSQL = "EXEC [GetPrepaidRefundBalance] " & xNullFunctions.iNull(ClientID) & ", " & xNullFunctions.bNull(mIncludeCurrent, 1) & "," & xNullFunctions.bNull(mIncludePrior, 1) & "," & xNullFunctions.dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1)
                If Not DT.SelectFill(sSQL, "refundbalance", mDS, erMsg) Then Return False

                sSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(ClientID, 1)
                If Not DT.SelectFill(sSQL, "CC", mDS, erMsg) Then Return False
                Dim dr As DataRow
                Dim obj As ComboObj
                ' Each cost center becomes a ComboObj whose text is "number-name"; that text later
                ' appears in the page heading after the report title.
                mCostCenters = New ArrayList
                For Each dr In mDS.Tables("CC").Rows
                    obj = New ComboObj(xNullFunctions.iNull(dr("CostCenterID")), xNullFunctions.sNull(dr("CostCenterNumber"), 0, True) & "-" & xNullFunctions.sNull(dr("CostCenterName"), 0, True))
                    mCostCenters.Add(obj)
                Next

                ' The ID 0 entry collects balance rows whose CostCenterID is 0, so they still get
                ' a page titled NONE.
                mCostCenters.Add(New ComboObj(0, "NONE"))

                'Remove cost centers that don't have data on this report
                Dim sl As New ArrayList
                For Each obj In mCostCenters
                    'If we have data in the refund or total tables then add it
                    If (mDS.Tables("total").Select("CostCenterID = " & xNullFunctions.iNull(obj.ID, 1)).Length > 0) Or (mDS.Tables("refundbalance").Select("CostCenterID = " & xNullFunctions.iNull(obj.ID, 1)).Length > 0) Then
                        sl.Add(obj)
                    End If
                Next
                ' Replacing the list keeps the original order, so pages come out in
                ' LoadCostCenters order with NONE last.
                mCostCenters = sl


                ' RunHTMLReport must run first because it opens the outer table that each page row
                ' is appended into.
                mHTML = ""
                If Not (RunHTMLReport(erMsg)) Then Return False

                'run each cost center as a page
                For Each tcc As ComboObj In mCostCenters
                    If Not (RunHTMLPage(erMsg, tcc)) Then Return False
                    ' A break paragraph goes between pages only: with three cost centers, two
                    ' breaks are written, and with one, none. With no cost centers left, only the
                    ' head and the closing tags are produced.
                    If mCostCenters.IndexOf(tcc) < (mCostCenters.Count - 1) Then mHTML &= "<p class=""break"">&nbsp;</p>" 'add a page break after all but the last one
                Next
                ' Closes the outer table that RunHTMLReport left open.
                mHTML &= "</table>" & vbCrLf 'close table
                mHTML &= "</body></html>" 'close body and html

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault([MethodBase].GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log([MethodBase].GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function


    ''' <summary>
    ''' Replaces mHTML with the document head, a print script and styles, then opens the outer
    ''' layout table that RunReport closes after all pages.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter([MethodBase].GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' RunHTMLPage resets this again per page, so the total shown on a page never depends
            ' on this reset.
            mTotalSum = 0


            'user defined report
            If Not (mURD Is Nothing) Then
                Try
                    ' Called once per run, before any page reads URDColumns1 or the sort settings.
                    mURD.SortColumns()
                    Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</title>")


                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sb.Append("function fPrint()")
                    sb.Append("{")
                    sb.Append(" document.all.lPrint.style.visibility = """ & "hidden" & """;")
                    sb.Append(" document.all.lClose.style.visibility = """ & "hidden" & """;")
                    sb.Append(" window.print();")
                    sb.Append(" document.all.lPrint.style.visibility = """ & "visible" & """;")
                    sb.Append(" document.all.lClose.style.visibility = """ & "visible" & """;")
                    sb.Append("}")
                    sb.Append("</script> </head><body>")
                    ' In this branch the CSS comes from BuildStyleSection, built from the
                    ' definition, instead of the fixed rules written in the default branch.
                    sb.Append(BuildStyleSection(mURD, True, 0))


                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbCrLf)
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                'default report
            Else
                Try

                    Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sb.Append("</title>")


                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sb.Append("function fPrint()")
                    sb.Append("{")
                    sb.Append(" document.all.lPrint.style.visibility = """ & "hidden" & """;")
                    sb.Append(" document.all.lClose.style.visibility = """ & "hidden" & """;")
                    sb.Append(" window.print();")
                    sb.Append(" document.all.lPrint.style.visibility = """ & "visible" & """;")
                    sb.Append(" document.all.lClose.style.visibility = """ & "visible" & """;")
                    sb.Append("}")
                    sb.Append("</script> </head><body>")

                    ' The style block is written after the head has been closed, inside the body.
                    ' It defines the classes used by the pages, the repeating print header and the
                    ' p.break rule used between pages.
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
                    ' This Office-specific property makes Excel treat cell contents as text when
                    ' the HTML is opened there, so values such as account numbers keep their
                    ' leading zeros.
                    sb.Append("mso-number-format:\@;")
                    sb.Append(vbCrLf)
                    sb.Append("}")

                    sb.Append("table.bodyStyle td.total {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;")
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
                    sb.Append("@media print {")
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("p.break { page-break-before: always; }")
                    sb.Append(vbCrLf)
                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append("</style>")
                    sb.Append(vbCrLf)
                    ' The outer table is left open on purpose; each page appends one row into it.
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbCrLf)
                    mHTML = sb.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
            End If

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault([MethodBase].GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log([MethodBase].GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Appends one cost center's page as a single row of the outer table: a repeating header, one
    ''' line per negative balance, an optional open refund balance line and a total line. It relies
    ''' on mDS filled and mHTML started by RunReport.
    ''' </summary>
    Public Function RunHTMLPage(ByRef erMsg As String, ByVal CCCombo As ComboObj) As Boolean

        'start this cost center page
        'ok now get the totals for this page
        mTotalSum = 0
        ' Both counters restart here, so a page's total covers only its own credits plus its own
        ' refund balance.
        mTotalCount = 0

        'user defined report
        If Not (mURD Is Nothing) Then
            Try
                Dim sb As New System.Text.StringBuilder()

                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                'this tells the print dialiog to repeat the header on each page
                sb.Append("<thead>")

                sb.Append("<tr><td class=""header"" colspan=""")
                ' Header cells span the visible columns plus one, because every row starts with an
                ' extra empty cell; for example, four visible columns give colspan 5.
                sb.Append((mURD.VisibleColumnCount + 1).ToString)
                sb.Append(""">")
                sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                sb.Append("</td></tr>")

                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append((mURD.VisibleColumnCount + 1).ToString)
                sb.Append(""">")
                sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sb.Append(": ")
                sb.Append(System.Net.WebUtility.HtmlEncode(CCCombo.Text))
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append((mURD.VisibleColumnCount + 1).ToString)
                sb.Append(""">Period Through: ")
                sb.Append(mASOfDate.ToShortDateString)

                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append((mURD.VisibleColumnCount + 1).ToString)
                sb.Append(""">&nbsp;</td></tr>")
                sb.Append("<tr>")

                sb.Append("<th>&nbsp;</th>")
                Dim tct As UserReportDefinition.ColumnTypes
                ' tct tracks the last non-blank column type, so a blank column inherits the CSS
                ' class of the column before it. For example, the columns PrepaidAccountNumber,
                ' Blank, PrepaidBalance get the classes PrepaidAccountNumber,
                ' PrepaidAccountNumber, PrepaidBalance, and a leading blank keeps the class Blank.
                tct = UserReportDefinition.ColumnTypes.Blank
                'build the column headers
                For Each c As UserReportDefinition.URDCol In mURD.URDColumns1

                    If c.Include Then 'only if this column should be included
                        'set the last ColumnType passed
                        If Not (c.ColumnType = UserReportDefinition.ColumnTypes.Blank) Then tct = c.ColumnType
                        'only print a blank if we haven't established the Column Type yet
                        If c.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                            ' This writes into the shared definition object, so the changed
                            ' DisplayName persists for later pages and later runs that use the
                            ' same definition.
                            c.DisplayName = "&nbsp;"
                        End If


                        sb.Append("<th class=""")
                        sb.Append(tct.ToString)
                        sb.Append(""" align=""")
                        sb.Append(c.HeaderAlign)
                        sb.Append(""">")
                        sb.Append(c.DisplayName)

                        sb.Append("</th>")

                    End If
                Next


                sb.Append("</tr>")

                sb.Append("</thead>")


                'now build the body of the page including the summaries for each cost center
                Dim sOrder As String = ""
                'Sorting of the columns within a cost center
                Select Case mURD.SortColumn
                    Case UserReportDefinition.ColumnTypes.PrepaidAccountNumber
                        sOrder = "AccountNumber"
                    Case UserReportDefinition.ColumnTypes.PrepaidBalance
                        sOrder = "Balance"
                    Case UserReportDefinition.ColumnTypes.PrepaidDisplayName
                        sOrder = "displayname"
                    Case UserReportDefinition.ColumnTypes.PrepaidOwnerLastName1
                        sOrder = "lastname1, entity"
                    Case UserReportDefinition.ColumnTypes.PrepaidOwnerFirstName1
                        sOrder = "firstname1, entity"
                    Case UserReportDefinition.ColumnTypes.PrepaidUnitNumber
                        sOrder = "lotnumber,unitnumber"
                    Case UserReportDefinition.ColumnTypes.PrepaidAddress
                        sOrder = "address1"
                    Case UserReportDefinition.ColumnTypes.GroupCode
                        sOrder = "GroupCode"
                    Case UserReportDefinition.ColumnTypes.GroupName
                        sOrder = "GroupName"

                End Select

                ' The direction is appended once, so under DataTable sort syntax it applies only
                ' to the last listed column. For example, PrepaidUnitNumber with DESC gives
                ' "lotnumber,unitnumber DESC": lots ascending, then units descending within a lot.
                If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then sOrder &= " ASC"
                If mURD.SortORder = UserReportDefinition.SortOrders.DESC Then sOrder &= " DESC"

                Dim drs() As DataRow = mDS.Tables("total").Select("CostCenterID = " & xNullFunctions.iNull(CCCombo.ID), sOrder)
                Dim dr As DataRow
                'Start of the Transaction loop
                For n As Integer = 0 To drs.Length - 1
                    dr = drs(n)
                    ' Only negative balances, meaning credits, are listed and counted; rows with
                    ' zero or positive balances are skipped entirely. A balance of -125.50 adds 1
                    ' to the count and 125.50 to the sum, and displays as 125.50 in currency
                    ' format.
                    If xNullFunctions.decNull(dr("balance")) < 0 Then
                        mTotalCount += 1
                        mTotalSum += xNullFunctions.decNull(dr("balance")) * -1

                        sb.Append("<tr>")
                        sb.Append("<td>&nbsp;</td>")


                        'for repeating the column header
                        Dim ct As UserReportDefinition.ColumnTypes
                        ct = UserReportDefinition.ColumnTypes.Blank
                        ' The cell classes repeat the same last-non-blank rule as the header row,
                        ' so each body cell matches the class of its header cell.
                        For Each c As UserReportDefinition.URDCol In mURD.URDColumns1

                            'set the last ColumnType passed
                            If c.Include Then 'only if this column should be included
                                If Not (c.ColumnType = UserReportDefinition.ColumnTypes.Blank) Then ct = c.ColumnType
                                If c.ColumnType = UserReportDefinition.ColumnTypes.PrepaidBalance Then
                                    sb.Append("<td class=""")
                                    sb.Append(c.ColumnType.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(c.TextAlign)
                                    sb.Append(""">")
                                    ' The balance column is negated before formatting so credits
                                    ' print as positive amounts. The other columns write the
                                    ' GetColumnValue result as returned, while their class follows
                                    ' ct.
                                    sb.Append(FormatCurrency(xNullFunctions.decNull(c.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank)) * -1))
                                    sb.Append("</td>")
                                Else
                                    sb.Append("<td class=""")
                                    sb.Append(ct.ToString)
                                    sb.Append(""" align=""")
                                    sb.Append(c.TextAlign)
                                    sb.Append(""">")
                                    sb.Append(c.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                    sb.Append("</td>")
                                End If

                            End If
                        Next

                        sb.Append("</tr>")


                    End If
                Next

                ' This spacer row separates the account lines from the refund and total lines.
                sb.Append("<tr><td colspan=""")
                sb.Append(mURD.VisibleColumnCount)
                sb.Append(""">&nbsp;</td></tr>")

                'Now finish subtotal line by checking for the refund balance for this costcenter

                Dim dRB As Decimal = 0
                ' The table was filled as "refundbalance"; DataSet table lookup ignores case when
                ' only one table matches, so this finds it. All rows for this cost center are
                ' summed.
                For Each dr2 As DataRow In mDS.Tables("RefundBalance").Rows
                    If xNullFunctions.iNull(dr2("CostCenterID")) = CCCombo.ID Then
                        dRB += xNullFunctions.decNull(dr2("Balance"))
                    End If
                Next
                ' Only a positive refund sum is shown and added to the total; zero or negative
                ' sums are left out of both. For example, credits of 125.50 plus a refund balance
                ' of 40.00 give a total of 165.50.
                If dRB > 0 Then
                    sb.Append("<tr>")
                    sb.Append("<td colspan=""" & mURD.VisibleColumnCount & """ align=""right""><b>Open Refund Balance:</b></td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(dRB))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                    mTotalSum += dRB
                    sb.Append("<tr><td colspan=""" & mURD.VisibleColumnCount & """>&nbsp;</td></tr>")
                End If

                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")

                'for repeating the column header
                Dim ct2 As UserReportDefinition.ColumnTypes
                ct2 = UserReportDefinition.ColumnTypes.Blank
                For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                    'set the last ColumnType passed
                    If c.Include Then 'only if this column should be included
                        If Not (c.ColumnType = UserReportDefinition.ColumnTypes.Blank) Then ct2 = c.ColumnType

                        ' The page total is placed only under the PrepaidBalance column; every
                        ' other included column gets an empty total cell, so the amount lines up
                        ' under the balances.
                        Select Case c.ColumnType
                            Case UserReportDefinition.ColumnTypes.PrepaidBalance
                                sb.Append("<td class=""total")
                                sb.Append(c.ColumnType.ToString)
                                sb.Append("""align=""")
                                sb.Append(c.TextAlign)
                                sb.Append(""">")
                                sb.Append(FormatCurrency(mTotalSum))
                                sb.Append("</td>")
                            Case Else
                                sb.Append("<td class=""total")
                                sb.Append(c.ColumnType.ToString)
                                sb.Append(""">&nbsp;</td>")
                        End Select
                    End If
                Next

                sb.Append("</tr>")

                sb.Append("</table></td></tr>")
                mHTML &= sb.ToString

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

        Else
            'use the default
            Try
                Dim sb As New System.Text.StringBuilder()

                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                ' Used only for the header colspans of the fixed layout.
                Dim numcols As Integer = 9
                'this tells the print dialiog to repeat the header on each page
                sb.Append("<thead>")

                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(numcols.ToString)
                sb.Append(""">")
                sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                sb.Append("</td></tr>")

                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(numcols.ToString)

                sb.Append(""">")
                sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sb.Append(": ")
                sb.Append(System.Net.WebUtility.HtmlEncode(CCCombo.Text))
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""")
                sb.Append(numcols.ToString)
                sb.Append(""">Period Through: ")
                sb.Append(mASOfDate.ToShortDateString)

                sb.Append("</td></tr>")


                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")


                sb.Append("<th></th>")
                ' This scans every row of the total table, not only this cost center's rows, so
                ' one empty UnitNumber anywhere labels the column "Lot" on every page.
                Dim UseLots As Boolean = False
                For Each drLo As DataRow In mDS.Tables("total").Rows
                    If xNullFunctions.sNull(drLo("UnitNumber")) = "" Then
                        UseLots = True
                        Exit For
                    End If
                Next
                sb.Append("<th align=""left"">")
                sb.Append(IIf(UseLots, "Lot", "Unit"))
                sb.Append("</th>")
                sb.Append("<th align=""left"">Account Number</th>")
                sb.Append("<th align=""left"">Homeowner</th>")
                sb.Append("<th align=""left"">Address</th>")
                sb.Append("<th align=""right"">Balance</th>")

                sb.Append("</tr>")


                sb.Append("</thead>")


                'now build the body of the page including the summaries for each cost center
                Dim drs() As DataRow = mDS.Tables("total").Select("CostCenterID = " & xNullFunctions.iNull(CCCombo.ID, 1))
                Dim dr As DataRow
                'Start of the Transaction loop
                For n As Integer = 0 To drs.Length - 1
                    dr = drs(n)
                    ' Same rule as the user-defined branch: only credits are listed, counted and
                    ' added to the sum, each shown as a positive amount.
                    If xNullFunctions.decNull(dr("balance")) < 0 Then
                        mTotalCount += 1
                        mTotalSum += xNullFunctions.decNull(dr("balance")) * -1

                        sb.Append("<tr>")
                        'blank first column for subtotal
                        Dim tUnitNum As String = ""
                        ' The lot number is used when the unit number is empty, and a value of "0"
                        ' is shown as an empty cell.
                        If xNullFunctions.sNull(dr("UnitNumber")) = "" Then
                            tUnitNum = xNullFunctions.sNull(dr("LotNumber"))
                        Else
                            tUnitNum = xNullFunctions.sNull(dr("UnitNumber"))
                        End If
                        If tUnitNum = "0" Then tUnitNum = ""
                        sb.Append("<td></td>")
                        sb.Append("<td>")
                        sb.Append(System.Net.WebUtility.HtmlEncode(tUnitNum))
                        sb.Append("</td>")
                        Dim unit_string = ""
                        unit_string = xNullFunctions.sNull(dr("AccountNumber"))
                        ' The PriorOwner column is optional in the result set; the " * " marker is
                        ' added only when the column exists and is true for this row.
                        If Not dr.Table.Columns("PriorOwner") Is Nothing Then
                            If xNullFunctions.bNull(dr("PriorOwner")) = True Then
                                unit_string = " * " & xNullFunctions.sNull(dr("AccountNumber"))
                            End If
                        End If

                        sb.Append("<td>")
                        sb.Append(System.Net.WebUtility.HtmlEncode(unit_string))
                        sb.Append("</td>")
                        'homeowner dba
                        sb.Append("<td align=""left"">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("DisplayName"))))
                        sb.Append("</td>")
                        'address
                        sb.Append("<td align=""left"">")
                        sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Address1"))))
                        sb.Append("</td>")

                        'Unit Balance
                        sb.Append("<td align=""right"">")
                        sb.Append(IIf(xNullFunctions.decNull(dr("balance")) < 0, FormatCurrency(xNullFunctions.decNull(dr("balance")) * -1), ""))
                        sb.Append("</td>")

                        sb.Append("</tr>")


                    End If
                Next

                sb.Append("<tr><td>&nbsp;</td></tr>")

                'Now finish subtotal line by checking for the refund balance for this costcenter

                Dim dRB As Decimal = 0
                ' The same refund rule as the user-defined branch: all rows for this cost center
                ' are summed, and only a positive result is shown and added to the total.
                For Each dr2 As DataRow In mDS.Tables("RefundBalance").Rows
                    If xNullFunctions.iNull(dr2("CostCenterID")) = CCCombo.ID Then
                        dRB += xNullFunctions.decNull(dr2("Balance"))
                    End If
                Next
                If dRB > 0 Then
                    sb.Append("<tr>")
                    sb.Append("<td colspan=""5"" align=""right""><b>Open Refund Balance:</b></td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(dRB))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                    mTotalSum += dRB
                    sb.Append("<tr><td>&nbsp;</td></tr>")

                End If

                'cost center totals
                sb.Append("<tr>")
                ' colspan 5 covers the leading blank, unit, account number, homeowner and address
                ' cells, so the amount lands under the Balance header.
                sb.Append("<td colspan=""5"" align=""right""><b>Totals:</b></td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(mTotalSum))
                sb.Append("</td>")
                sb.Append("</tr>")

                ' Closes the nested page table and its row in the outer table; RunReport inserts
                ' page breaks between these rows.
                sb.Append("</table></td></tr>")
                mHTML &= sb.ToString

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

        End If


        ' Reached only when the chosen branch finished without an exception; failures have already
        ' returned False with erMsg set.
        Return True
    End Function
    Private Function GetAddress(ByVal dr As DataRow) As String
        'returns address1 and address2 if present
        Dim s As String = ""
        If Not (xNullFunctions.sNull(dr("Address1")) = "") Then s &= xNullFunctions.sNull(dr("Address1"))

        If Not (xNullFunctions.sNull(dr("Address1")) = "") Then
            s &= IIf(s = "", "", " ") & xNullFunctions.sNull(dr("Address1"))
        End If

        Return s
    End Function


End Class
