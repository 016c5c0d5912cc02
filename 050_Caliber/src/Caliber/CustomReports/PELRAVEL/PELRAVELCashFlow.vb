' Renders a cash flow statement as an XHTML page from a DataSet supplied by the caller, with
' separate Operating and Reserve amount columns. The constructor stores the client name, the
' posting window and the DataSet. RunReport hands off to RunHTMLReport, which reads the opening
' balances from the NVP table. It then picks inflow and outflow accounts from the Balances table
' using the shared account-number tests and writes one row per account, then the column totals.
' Each column's ending balance is its beginning balance plus inflow minus outflow. On success the
' markup is left in the inherited mHTML field; on failure the message goes back through erMsg
' instead of being thrown.
Imports System.Data.SqlClient
Imports CaliberData
Imports AlmeVo

Namespace Caliber.CustomReports.PELRAVEL
    ''' <summary>
    ''' The base class receives the CashFlow report type. All state is set once in the constructor
    ''' and only read by RunHTMLReport, so running the same instance again renders the same data.
    ''' </summary>
    Public Class PELRAVELCashFlow
        Inherits CommonClasses.ReportBase


#Region "Private Variables"
        ''' <summary>
        ''' Holds the caller's DataSet by reference, so any changes the caller makes before
        ''' RunReport show up in the output. RunHTMLReport needs a table named "NVP" with Name and
        ''' Value columns. It also needs a table named "Balances" with AccountID, AccountNumber,
        ''' AccountName, Balance and TransactionCount columns.
        ''' </summary>
        Private mDSBalances As DataSet
        Private mFYMonth As Integer = 1

        Private mClientID As Integer = 0
        Private mClientName As String = ""
        ''' <summary>
        ''' Both posting dates are normalised in the constructor and appear only in the third header
        ''' row of the page.
        ''' </summary>
        Private mPostingStart As Date
        Private mPostingEnd As Date
        Private mbShowAccountNumber As Boolean = False
        Private mNetIncomeLabel As String = ""

#End Region

#Region "Constructor"
        ''' <summary>
        ''' Stores the values needed for rendering and normalises the date range. Nothing is
        ''' computed here; all reading of the DataSet happens in RunHTMLReport.
        ''' </summary>
        Public Sub New(ByVal cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal dsInput As DataSet)
            ' Passes the connection parameters and the CashFlow report type to the base before any
            ' fields are set.
            MyBase.New(cp, Enums.ReportTypes.CashFlow)

            ' The client name becomes the first header row of the page, and the ID is kept
            ' alongside it.
            mClientID = iClientID
            mClientName = sClientName
            ' ReportTitle is always "Cash Flow" and is written as the second header row.
            ReportTitle = "Cash Flow"

            ReportTitle = ReportTitle

            ' Drops any time-of-day part so the range starts at midnight on the first day.
            mPostingStart = New Date(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
            ' Pushes the end to the last second of the day, so an end date of 3/31 becomes 3/31
            ' 23:59:59 and the whole last day is inside the range.
            mPostingEnd = New Date(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
            mbShowAccountNumber = bShowAccountNumber
            mNetIncomeLabel = sNetIncomeLabel
            ' Only the reference is assigned; the DataSet is not copied here.
            mDSBalances = dsInput
            mFYMonth = FYSTartMonth

        End Sub
#End Region

        Private mActualStartingBalance As Decimal = 0D
        Private mBudgetStartingBalance As Decimal = 0D
        Private mARSummaryObjects As ArrayList
        Private mARDateRanges As ArrayList

        ''' <summary>
        ''' Returns True only when RunHTMLReport succeeds. On failure, erMsg already holds the
        ''' exception message set by RunHTMLReport.
        ''' </summary>
        Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
            If Not RunHTMLReport(erMsg) Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Builds the whole page in one StringBuilder pass: head and script, styles, header rows,
        ''' beginning balances, inflows, outflows and ending balances. Any exception along the way
        ''' ends the method with False, and mHTML is assigned only as the last step.
        ''' </summary>
        Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
            Try

                ' The XHTML Transitional doctype comes first so the browser renders the page in
                ' standards mode.
                Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append("Cash Flow")
                sb.Append("</title>")
                'This is the print preference function called on the pop up window.
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                ' The embedded print function hides the lPrint and lClose elements so they don't
                ' appear on paper. It calls window.print and then makes both elements visible
                ' again.
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> </head><body>")
                ' The style block sets Arial sizes for header and body cells and a groove bottom
                ' border under th cells, which underlines the column captions.
                sb.Append("<style type=""text/css"">")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle {")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle th {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.headerStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle {")
                sb.Append(vbCrLf)
                sb.Append("background-color: white;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle th {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbCrLf)
                sb.Append("font-family: Arial;font-size:8pt;")
                ' mso-number-format:\@ makes Excel treat each body cell as text when the HTML is
                ' opened there, so formatted currency strings keep their symbols and separators.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbCrLf)
                sb.Append("font-family: Arial;font-size:8pt;")
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("border-style:groove;")
                sb.Append(vbCrLf)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-top-width:2px;")
                sb.Append(vbCrLf)
                sb.Append("border-right-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("border-left-width:0px;")
                sb.Append(vbCrLf)
                sb.Append("text-decoration: none;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append(".double_underline {")
                sb.Append(vbCrLf)
                sb.Append("border-bottom: 3px double;}")
                sb.Append("table.bodyStyle tf {")
                sb.Append(vbCrLf)
                sb.Append("font-family: Arial;font-size:8pt; font-color:red;")
                sb.Append("}")
                sb.Append(vbCrLf)
                ' In print, thead is repeated at the top of every page, so the client, title and
                ' date rows show on each sheet.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)
                '// Build the table header
                Dim iColumnSpan As Integer = 6
                ' The report table has six columns, and the three header rows inside thead each
                ' span all of them through iColumnSpan.
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
                sb.Append("<thead>")
                sb.Append("<tr><td colspan=""")
                sb.Append(iColumnSpan.ToString)
                sb.Append(""" class=""header"">")
                sb.Append(mClientName)
                sb.Append("</td></tr>")
                sb.Append("<tr><td colspan=""")
                sb.Append(iColumnSpan.ToString)
                sb.Append(""" class=""header"">")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("<tr><td colspan=""")
                sb.Append(iColumnSpan.ToString)
                sb.Append(""" class=""header"">")
                ' Both dates use the current culture's short date format, so the range reads like
                ' 1/1/2024 - 3/31/2024 under an en-US culture.
                sb.Append(mPostingStart.ToShortDateString)
                sb.Append(" - ")
                sb.Append(mPostingEnd.ToShortDateString)
                sb.Append("</td></tr>")
                sb.Append("</thead>")
                sb.Append("<tr>")
                sb.Append(vbCrLf)
                ' Sets the column order every body row follows: spacer, Description, spacer,
                ' Operating, Reserve, spacer.
                sb.Append("<th width=""10%"">&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th width=""40%"" align=""left"">Description</th>")
                sb.Append(vbCrLf)
                sb.Append("<th width=""10%"">&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""right"" width=""15%"">Operating</th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""right"" width=""15%"">Reserve</th>")
                sb.Append(vbCrLf)
                sb.Append("<th width=""15%"">&nbsp;</th>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)

                ' Both opening balances stay at zero when the NVP table has no matching row.
                Dim dOperatingBeginbalance As Decimal = 0D
                Dim dReserveBeginBalance As Decimal = 0D

                ' Names are compared after trimming and lowercasing, so " OperatingBeginBalance "
                ' matches. If a name appears more than once, the last row read wins.
                For Each row As DataRow In mDSBalances.Tables("NVP").Rows
                    If xNullFunctions.sNull(row("Name")).Trim.ToLower = "operatingbeginbalance" Then
                        dOperatingBeginbalance = xNullFunctions.decNull(row("Value"))
                    ElseIf xNullFunctions.sNull(row("Name")).Trim.ToLower = "reservebeginbalance" Then
                        dReserveBeginBalance = xNullFunctions.decNull(row("Value"))
                    ElseIf xNullFunctions.sNull(row("Name")).Trim.ToLower = "operatingendbalance" Then
                        Dim dOBalance As Decimal = xNullFunctions.decNull(row("Value"))
                    ElseIf xNullFunctions.sNull(row("Name")).Trim.ToLower = "reserveendbalance" Then
                        Dim dRBalance As Decimal = xNullFunctions.decNull(row("Value"))
                    End If
                Next

                ' Collects each qualifying AccountID once. ArrayList.Contains compares the boxed
                ' integers by value, so an account with several Balances rows is added a single
                ' time.
                Dim InflowAccounts As New ArrayList
                ' An empty filter with the "AccountNumber" sort returns every row in ascending
                ' account-number order. That order sets the display order and decides which
                ' account is last and gets underlined.
                For Each row As DataRow In mDSBalances.Tables("Balances").Select("", "AccountNumber")
                    ' An account qualifies if it had any transactions or has a non-zero balance.
                    ' VB's Or evaluates both sides. A row with TransactionCount 0 and Balance 0 is
                    ' left off the report.
                    If xNullFunctions.iNull(row("TransactionCount"), 0, True) <> 0 Or xNullFunctions.decNull(row("Balance")) <> 0 Then
                        ' Which accounts count as inflows is decided only by account number
                        ' through the shared functions. An account is kept if either the operating
                        ' test or the reserve test accepts it.
                        If PELRAVELSharedFunctions.IsOperatingInFlow(xNullFunctions.iNull(row("AccountNumber"), 0, True)) Or PELRAVELSharedFunctions.IsReserveInflow(xNullFunctions.iNull(row("AccountNumber"), 0, True)) Then
                            If Not InflowAccounts.Contains(xNullFunctions.iNull(row("AccountID"), 0, True)) Then InflowAccounts.Add(xNullFunctions.iNull(row("AccountID"), 0, True))
                        End If

                    End If
                Next

                sb.Append("<tr>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>Beginning Cash Balance</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right""><u>")
                ' FormatCurrency uses the current culture's currency format for both opening
                ' figures. The surrounding u tags draw a rule under them.
                sb.Append(FormatCurrency(dOperatingBeginbalance))
                sb.Append("</u></td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right""><u>")
                sb.Append(FormatCurrency(dReserveBeginBalance))
                sb.Append("</u></td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)

                sb.Append("<tr>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>Cash Received</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td></td>")
                sb.Append(vbCrLf)
                sb.Append("<td></td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)

                'Inflow subsection
                Dim dTotalInflowOps As Decimal = 0D
                Dim dTotalInflowRes As Decimal = 0D
                ' Walks the inflow accounts in the order collected and re-selects their rows by
                ' AccountID. If Balances holds several rows for one AccountID, each becomes its
                ' own line and adds to the total.
                For Each nAcctID As Integer In InflowAccounts
                    ' The filter is built by plain string concatenation of the integer ID, giving
                    ' a DataTable expression such as "AccountID = 4010".
                    For Each row As DataRow In mDSBalances.Tables("Balances").Select("AccountID = " & xNullFunctions.iNull(nAcctID))
                        sb.Append("<tr>")
                        sb.Append(vbCrLf)
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append(vbCrLf)
                        sb.Append("<td>")
                        sb.Append(xNullFunctions.sNull(row("AccountNumber")))
                        sb.Append(" ")
                        sb.Append(xNullFunctions.sNull(row("AccountName")))
                        sb.Append("</td>")
                        sb.Append(vbCrLf)
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append(vbCrLf)
                        Dim sBoldOpen As String = ""
                        Dim sBoldClose As String = ""
                        ' The last account in the list gets its amounts wrapped in u tags, which
                        ' underlines the figures directly above Total Inflow. Despite the variable
                        ' names, this is underline, not bold. Every row of that last account is
                        ' underlined.
                        If InflowAccounts.IndexOf(nAcctID) = InflowAccounts.Count - 1 Then
                            sBoldOpen = "<u>"
                            sBoldClose = "</u>"
                        End If
                        Dim dBal As Decimal = 0D
                        ' Inflow balances are sign-flipped before display and totalling. A stored
                        ' Balance of -1500.00 is shown as 1,500.00, and 1500 is added to the
                        ' column total.
                        dBal = (xNullFunctions.decNull(row("Balance"))) * (-1)
                        ' The reserve test is checked first. An account number that passes both
                        ' the reserve and operating tests is shown and totalled only in the
                        ' Reserve column, with 0 under Operating.
                        If PELRAVELSharedFunctions.IsReserveInflow(xNullFunctions.iNull(row("AccountNumber"), 0, True)) Then
                            sb.Append("<td align=""right"">")
                            sb.Append(sBoldOpen)
                            sb.Append(FormatCurrency(0))
                            sb.Append(sBoldClose)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td align=""right"">")
                            sb.Append(sBoldOpen)
                            sb.Append(FormatCurrency(dBal))
                            sb.Append(sBoldClose)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            ' Only the column holding the amount accumulates it; the zero written
                            ' to the other column is not added anywhere.
                            dTotalInflowRes += dBal
                        ElseIf PELRAVELSharedFunctions.IsOperatingInFlow(xNullFunctions.iNull(row("AccountNumber"), 0, True)) Then
                            sb.Append("<td align=""right"">")
                            sb.Append(sBoldOpen)
                            sb.Append(FormatCurrency(dBal))
                            sb.Append(sBoldClose)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td align=""right"">")
                            sb.Append(sBoldOpen)
                            sb.Append(FormatCurrency(0))
                            sb.Append(sBoldClose)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            dTotalInflowOps += dBal
                        End If
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append(vbCrLf)
                        sb.Append("</tr>")
                        sb.Append(vbCrLf)
                    Next
                Next
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                ' The totals are exactly the sums of the amounts shown above in each column,
                ' already sign-flipped.
                sb.Append("<td>Total Inflow</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"">")
                sb.Append(FormatCurrency(dTotalInflowOps))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"">")
                sb.Append(FormatCurrency(dTotalInflowRes))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>Cash Disbursed</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right""></td>")
                sb.Append(vbCrLf)

                sb.Append("<td align=""right""></td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                ' Outflow accounts are chosen the same way as inflows: distinct AccountIDs in
                ' account-number order, kept when they had transactions or a non-zero balance.
                Dim OutflowAccounts As New ArrayList
                For Each row As DataRow In mDSBalances.Tables("Balances").Select("", "AccountNumber")
                    If xNullFunctions.iNull(row("TransactionCount"), 0, True) <> 0 Or xNullFunctions.decNull(row("Balance")) <> 0 Then
                        If PELRAVELSharedFunctions.IsOperatingOutflow(xNullFunctions.iNull(row("AccountNumber"), 0, True)) Or PELRAVELSharedFunctions.IsReserveOutflow(xNullFunctions.iNull(row("AccountNumber"), 0, True)) Then
                            If Not OutflowAccounts.Contains(xNullFunctions.iNull(row("AccountID"), 0, True)) Then OutflowAccounts.Add(xNullFunctions.iNull(row("AccountID"), 0, True))
                        End If

                    End If
                Next

                Dim dTotalOutFlowOps As Decimal = 0D
                Dim dTotalOutFlowRes As Decimal = 0D
                ' Same per-row layout as the inflow section, including underlining the rows of the
                ' last account above Total Outflow.
                For Each nAcctID As Integer In OutflowAccounts
                    For Each row As DataRow In mDSBalances.Tables("Balances").Select("AccountID = " & xNullFunctions.iNull(nAcctID))
                        sb.Append("<tr>")
                        sb.Append(vbCrLf)
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append(vbCrLf)
                        sb.Append("<td>")
                        sb.Append(xNullFunctions.sNull(row("AccountNumber")))
                        sb.Append(" ")
                        sb.Append(xNullFunctions.sNull(row("AccountName")))
                        sb.Append("</td>")
                        sb.Append(vbCrLf)
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append(vbCrLf)
                        Dim sBoldOpen As String = ""
                        Dim sBoldClose As String = ""
                        If OutflowAccounts.IndexOf(nAcctID) = OutflowAccounts.Count - 1 Then
                            sBoldOpen = "<u>"
                            sBoldClose = "</u>"
                        End If
                        Dim dBal As Decimal = 0
                        ' Unlike inflows, outflow balances keep their stored sign. A Balance of
                        ' 800.00 is shown as 800.00 disbursed and adds 800 to the total.
                        dBal = xNullFunctions.decNull(row("Balance"))
                        ' Reserve is again tested before operating, so an account matching both
                        ' reports under Reserve only.
                        If PELRAVELSharedFunctions.IsReserveOutflow(xNullFunctions.iNull(row("AccountNumber"), 0, True)) Then

                            sb.Append("<td align=""right"">")
                            sb.Append(sBoldOpen)
                            sb.Append(FormatCurrency(0))
                            sb.Append(sBoldClose)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td align=""right"">")
                            ' The opening tag and amount are joined before appending, which
                            ' produces the same markup as the inflow branch.
                            sb.Append(sBoldOpen & FormatCurrency(dBal))
                            sb.Append(sBoldClose)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            dTotalOutFlowRes += dBal
                        ElseIf PELRAVELSharedFunctions.IsOperatingOutflow(xNullFunctions.iNull(row("AccountNumber"), 0, True)) Then
                            sb.Append("<td align=""right"">")
                            sb.Append(sBoldOpen)
                            sb.Append(FormatCurrency(dBal))
                            sb.Append(sBoldClose)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            sb.Append("<td align=""right"">")
                            sb.Append(sBoldOpen)
                            sb.Append(FormatCurrency(0))
                            sb.Append(sBoldClose)
                            sb.Append("</td>")
                            sb.Append(vbCrLf)
                            dTotalOutFlowOps += dBal
                        End If
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append(vbCrLf)
                        sb.Append("</tr>")
                        sb.Append(vbCrLf)
                    Next
                Next
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                dTotalOutFlowOps = dTotalOutFlowOps
                dTotalOutFlowRes = dTotalOutFlowRes
                sb.Append("<tr>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>Total Outflow</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"">")
                ' Outflow totals print with their stored sign and are subtracted when the ending
                ' balances are computed.
                sb.Append(FormatCurrency(dTotalOutFlowOps))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right"">")
                sb.Append(FormatCurrency(dTotalOutFlowRes))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                ' Each column's ending balance is its beginning balance plus inflow minus outflow.
                ' For example, begin 10,000.00, inflow 2,500.00 and outflow 1,200.00 give an
                ' ending balance of 11,300.00.
                Dim dEndingBalOperating As Decimal = dOperatingBeginbalance + (dTotalInflowOps - dTotalOutFlowOps)
                Dim dEndingBalReserve As Decimal = dReserveBeginBalance + (dTotalInflowRes - dTotalOutFlowRes)
                sb.Append("<tr>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>Ending Cash Balance</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right""><u>")
                ' The ending figures are underlined the same way as the beginning balances, so the
                ' two sets of figures match visually.
                sb.Append(FormatCurrency(dEndingBalOperating))
                sb.Append("</u></td>")
                sb.Append(vbCrLf)
                sb.Append("<td align=""right""><u>")
                sb.Append(FormatCurrency(dEndingBalReserve))
                sb.Append("</u></td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)
                ' Closes the six-column report table opened after the style block.
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")

                ' mHTML is assigned only after the full page is built, so a failure partway
                ' through never leaves a partial page in it.
                mHTML = sb.ToString

            Catch ex As Exception
                ' The exception message is handed back to the caller, and the markup built so far
                ' is discarded.
                erMsg = ex.Message
                Return False
            End Try

            ' Reached only when no exception occurred and mHTML holds the finished page.
            Return True
        End Function

        ''' <summary>
        ''' Returns a fixed name that matches the page title and ReportTitle, whatever arguments the
        ''' constructor received.
        ''' </summary>
        Public Overrides ReadOnly Property ReportName As String
            Get
                Return "Cash Flow"
            End Get
        End Property

    End Class

End Namespace
