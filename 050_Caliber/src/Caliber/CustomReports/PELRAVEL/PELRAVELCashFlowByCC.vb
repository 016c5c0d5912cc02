' Builds a printable HTML cash flow report with one page per cost center, using only the DataSet
' handed to the constructor. The constructor copies the report settings and the cost center list
' out of that DataSet. RunReport hands off to RunHTMLReport, which writes the shared page head and
' styles, then calls RunHTMLReportPage once per cost center in list order and joins the pages into
' the inherited mHTML. Each page reads its beginning balances from the NVP table and sorts
' Balances rows into operating and reserve inflows and outflows using the four account-number
' range functions. It then derives the ending balances as beginning balance plus inflows minus
' outflows.
Imports CaliberData
Imports CommonClasses
Imports CommonObjects
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports System.Text
Namespace Caliber.CustomReports.PELRAVEL
''' <summary>
''' Report built entirely from in-memory DataSet tables; the rendered HTML is left in the base class
''' field mHTML, and callers check the Boolean results for success.
''' </summary>
Public Class PELRAVELCashFlowByCC
    Inherits ReportBase

#Region "  Member Variables  "

    ''' <summary>
    ''' Source DataSet; the code reads tables InputCostCenters (CostCenterID, CostCenterName),
    ''' Balances (CostCenterID, AccountID, AccountNumber, AccountName, TransactionCount, Balance)
    ''' and NVP (CCID, Name, Value), so a missing table or column surfaces as an exception caught in
    ''' the report methods.
    ''' </summary>
    Private mDSBalances As DataSet
    Private mFYMonth As Integer = 1
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    ''' <summary>
    ''' Period bounds appear only in each page header, formatted as short dates, so the time parts
    ''' set in the constructor do not change what is printed.
    ''' </summary>
    Private mPostingStart As DateTime
    Private mPostingEnd As DateTime
    Dim mbShowAccountNumber As Boolean = False

    Private mNetIncomeLabel As String = ""

    Private mARSummaryObjects As ArrayList
    Private mARDateRanges As ArrayList
    Private mActualStartingBalance As Decimal = 0D
    Private mBudgetStartingBalance As Decimal = 0D
    ''' <summary>
    ''' Cost centers in the order rows appear in InputCostCenters; this order is the page order of
    ''' the report, and a cost center listed twice is rendered as two pages.
    ''' </summary>
    Private mCostCenters As List(Of SharedObjects.ComboObj)

#End Region

#Region "  Constructors  "

    ''' <summary>
    ''' Only the client ID, client name, dates, account-number flag, net income label, fiscal year
    ''' month and DataSet are stored; the other arguments are accepted but not kept by this
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As DateTime, ByVal dEndDate As DateTime, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal dsInput As DataSet)
        ' The base class is given the connection parameters and the report type, but no query is
        ' issued here; all data comes from dsInput.
        MyBase.New(cp, ReportTypes.CashFlow2021)
        mClientID = iClientID
        mClientName = sClientName

        MyBase.ReportTitle = "Cash Flow"
        MyBase.ReportTitle = MyBase.ReportTitle

        'set to end of the day.
        mPostingStart = New DateTime(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        mPostingEnd = New DateTime(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)

        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mDSBalances = dsInput
        mFYMonth = FYSTartMonth
        mCostCenters = New List(Of SharedObjects.ComboObj)
        ' Each InputCostCenters row becomes one ComboObj; a null CostCenterID or CostCenterName
        ' goes through the xNullFunctions helpers instead of being read raw, and a null value
        ' would otherwise throw at this point.
        For Each drCC As DataRow In dsInput.Tables("InputCostCenters").Rows
            Dim cc As New SharedObjects.ComboObj(xNullFunctions.iNull(drCC.Item("CostCenterID"), 0, True), xNullFunctions.sNull(drCC.Item("CostCenterName"), 0, True))
            mCostCenters.Add(cc)
        Next
    End Sub

#End Region

#Region "  Public Methods  "

    ''' <summary>
    ''' Entry point used by the report framework; success or failure comes straight from
    ''' RunHTMLReport, and erMsg carries the exception text on failure.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        ' Collects each distinct cost center ID once; for example the IDs 3, 5, 3 yield the list
        ' 3, 5.
        Dim ccs2Report As New System.Collections.Generic.List(Of Integer)
        For Each cc As SharedObjects.ComboObj In mCostCenters
            If Not ccs2Report.Contains(cc.ID) Then ccs2Report.Add(cc.ID)
        Next

        ' The empty Then branch means only a False result changes the outcome; on True the
        ' function falls through to return True.
        If RunHTMLReport(erMsg) Then
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True only for account numbers 100000-119999, exactly 130500, 200000-219999,
    ''' 300000-319999 and 400000-479999. For example 105000 and 450000 are operating inflows, while
    ''' 130499 and 130501 are not. The ranges do not overlap, so the order of the checks does not
    ''' affect the result, and numbers outside every range (below 100000 or above 979999) fall
    ''' through to False.
    ''' </summary>
    Public Shared Function IsOperatingInFlow(ByVal acctNum As Integer) As Boolean
        'OPERATING INFLOWS
        If acctNum >= 100000 And acctNum <= 119999 Then Return True 'ASSET
        If acctNum >= 120000 And acctNum <= 129999 Then Return False 'ASSET
        If acctNum >= 130000 And acctNum <= 130499 Then Return False 'ASSET
        If acctNum = 130500 Then Return True 'ASSET
        If acctNum >= 130501 And acctNum <= 139999 Then Return False 'ASSET
        If acctNum >= 140000 And acctNum <= 140499 Then Return False 'ASSET
        If acctNum = 140500 Then Return False 'ASSET
        If acctNum >= 140501 And acctNum <= 199999 Then Return False 'ASSET
        If acctNum >= 200000 And acctNum <= 219999 Then Return True 'LIABILITY
        If acctNum >= 220000 And acctNum <= 229999 Then Return False 'LIABILITY
        If acctNum >= 230000 And acctNum <= 299999 Then Return False 'LIABILITY
        If acctNum >= 300000 And acctNum <= 319999 Then Return True 'NETASSETS
        If acctNum >= 320000 And acctNum <= 329999 Then Return False 'NETASSETS
        If acctNum >= 330000 And acctNum <= 399999 Then Return False 'NETASSETS
        If acctNum >= 400000 And acctNum <= 479999 Then Return True 'REVENUE
        If acctNum >= 480000 And acctNum <= 599999 Then Return False 'REVENUE
        If acctNum >= 600000 And acctNum <= 699999 Then Return False 'EXPENSES
        If acctNum >= 700000 And acctNum <= 799999 Then Return False 'EXPENSES
        If acctNum >= 800000 And acctNum <= 879999 Then Return False 'EXPENSES
        If acctNum >= 880000 And acctNum <= 899999 Then Return False 'EXPENSES
        If acctNum >= 900000 And acctNum <= 979999 Then Return False 'EXPENSES
        Return False
    End Function

    ''' <summary>
    ''' Returns True only for 120000-129999, exactly 140500, 220000-229999, 320000-329999 and
    ''' 800000-879999. These sets never overlap those of IsOperatingInFlow, so a number is at most
    ''' one kind of inflow; for example 125000 and 850000 are reserve inflows. Numbers such as
    ''' 135000 or 550000 are neither kind of inflow and never appear on the report's inflow side.
    ''' </summary>
    Public Shared Function IsReserveInflow(ByVal acctNum As Integer) As Boolean
        'RESERVE INFLOWS
        If acctNum >= 100000 And acctNum <= 119999 Then Return False 'ASSET
        If acctNum >= 120000 And acctNum <= 129999 Then Return True 'ASSET
        If acctNum >= 130000 And acctNum <= 130499 Then Return False 'ASSET
        If acctNum = 130500 Then Return False 'ASSET
        If acctNum >= 130501 And acctNum <= 139999 Then Return False 'ASSET
        If acctNum >= 140000 And acctNum <= 140499 Then Return False 'ASSET
        If acctNum = 140500 Then Return True 'ASSET
        If acctNum >= 140501 And acctNum <= 199999 Then Return False 'ASSET
        If acctNum >= 200000 And acctNum <= 219999 Then Return False 'LIABILITY
        If acctNum >= 220000 And acctNum <= 229999 Then Return True 'LIABILITY
        If acctNum >= 230000 And acctNum <= 299999 Then Return False 'LIABILITY
        If acctNum >= 300000 And acctNum <= 319999 Then Return False 'NETASSETS
        If acctNum >= 320000 And acctNum <= 329999 Then Return True 'NETASSETS
        If acctNum >= 330000 And acctNum <= 399999 Then Return False 'NETASSETS
        If acctNum >= 400000 And acctNum <= 479999 Then Return False 'REVENUE
        If acctNum >= 480000 And acctNum <= 599999 Then Return False 'REVENUE
        If acctNum >= 600000 And acctNum <= 699999 Then Return False 'EXPENSES
        If acctNum >= 700000 And acctNum <= 799999 Then Return False 'EXPENSES
        If acctNum >= 800000 And acctNum <= 879999 Then Return True 'EXPENSES
        If acctNum >= 880000 And acctNum <= 899999 Then Return False 'EXPENSES
        If acctNum >= 900000 And acctNum <= 979999 Then Return False 'EXPENSES
        Return False
    End Function
    ''' <summary>
    ''' Returns True only for 600000-699999; for example 650000 is an operating outflow, while
    ''' 750000 is not any of the four categories and is left off the report.
    ''' </summary>
    Public Shared Function IsOperatingOutflow(ByVal acctNum As Integer) As Boolean
        'OPERATING OUTFLOWS
        If acctNum >= 100000 And acctNum <= 119999 Then Return False 'ASSET
        If acctNum >= 120000 And acctNum <= 129999 Then Return False 'ASSET
        If acctNum >= 130000 And acctNum <= 130499 Then Return False 'ASSET
        If acctNum = 130500 Then Return False 'ASSET
        If acctNum >= 130501 And acctNum <= 139999 Then Return False 'ASSET
        If acctNum >= 140000 And acctNum <= 140499 Then Return False 'ASSET
        If acctNum = 140500 Then Return False 'ASSET
        If acctNum >= 140501 And acctNum <= 199999 Then Return False 'ASSET
        If acctNum >= 200000 And acctNum <= 219999 Then Return False 'LIABILITY
        If acctNum >= 220000 And acctNum <= 229999 Then Return False 'LIABILITY
        If acctNum >= 230000 And acctNum <= 299999 Then Return False 'LIABILITY
        If acctNum >= 300000 And acctNum <= 319999 Then Return False 'NETASSETS
        If acctNum >= 320000 And acctNum <= 329999 Then Return False 'NETASSETS
        If acctNum >= 330000 And acctNum <= 399999 Then Return False 'NETASSETS
        If acctNum >= 400000 And acctNum <= 479999 Then Return False 'REVENUE
        If acctNum >= 480000 And acctNum <= 599999 Then Return False 'REVENUE
        If acctNum >= 600000 And acctNum <= 699999 Then Return True 'EXPENSES
        If acctNum >= 700000 And acctNum <= 799999 Then Return False 'EXPENSES
        If acctNum >= 800000 And acctNum <= 879999 Then Return False 'EXPENSES
        If acctNum >= 880000 And acctNum <= 899999 Then Return False 'EXPENSES
        If acctNum >= 900000 And acctNum <= 979999 Then Return False 'EXPENSES
        Return False
    End Function
    ''' <summary>
    ''' Returns True only for 900000-979999; for example 950000 is a reserve outflow, while 985000
    ''' matches no range and returns False.
    ''' </summary>
    Public Shared Function IsReserveOutflow(ByVal acctNum As Integer) As Boolean
        'RESERVE OUTFLOWS
        If acctNum >= 100000 And acctNum <= 119999 Then Return False 'ASSET
        If acctNum >= 120000 And acctNum <= 129999 Then Return False 'ASSET
        If acctNum >= 130000 And acctNum <= 130499 Then Return False 'ASSET
        If acctNum = 130500 Then Return False 'ASSET
        If acctNum >= 130501 And acctNum <= 139999 Then Return False 'ASSET
        If acctNum >= 140000 And acctNum <= 140499 Then Return False 'ASSET
        If acctNum = 140500 Then Return False 'ASSET
        If acctNum >= 140501 And acctNum <= 199999 Then Return False 'ASSET
        If acctNum >= 200000 And acctNum <= 219999 Then Return False 'LIABILITY
        If acctNum >= 220000 And acctNum <= 229999 Then Return False 'LIABILITY
        If acctNum >= 230000 And acctNum <= 299999 Then Return False 'LIABILITY
        If acctNum >= 300000 And acctNum <= 319999 Then Return False 'NETASSETS
        If acctNum >= 320000 And acctNum <= 329999 Then Return False 'NETASSETS
        If acctNum >= 330000 And acctNum <= 399999 Then Return False 'NETASSETS
        If acctNum >= 400000 And acctNum <= 479999 Then Return False 'REVENUE
        If acctNum >= 480000 And acctNum <= 599999 Then Return False 'REVENUE
        If acctNum >= 600000 And acctNum <= 699999 Then Return False 'EXPENSES
        If acctNum >= 700000 And acctNum <= 799999 Then Return False 'EXPENSES
        If acctNum >= 800000 And acctNum <= 879999 Then Return False 'EXPENSES
        If acctNum >= 880000 And acctNum <= 899999 Then Return False 'EXPENSES
        If acctNum >= 900000 And acctNum <= 979999 Then Return True 'EXPENSES
        Return False
    End Function
    ''' <summary>
    ''' Assembles the complete document: page head, print script and styles, then one page table per
    ''' cost center inside an outer table. mHTML is assigned only after every page succeeded, so on
    ''' any failure it keeps its previous value, and erMsg holds the failing page's message or the
    ''' caught exception text.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        Try
            Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head>")
            sb.Append("<title>")
            sb.Append("Balance Sheet")
            sb.Append("</title>")
            sb.Append("<script language=""javascript"" type=""text/javascript""> ")
            sb.Append("function fPrint()")
            sb.Append("{")
            ' Hide Print and Close link. 
            sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
            sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
            ' Call the print function. 
            sb.Append(" window.print();")
            'Show Print and Close link 
            sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
            sb.Append(" document.all.lClose.style.visibility = ""visible"";")
            sb.Append("}")
            sb.Append("</script>")
            sb.Append(" </head>")
            sb.Append("<body>")
            sb.Append("<style type=""text/css"">")
            sb.Append("" & vbNewLine)
            sb.Append("table.headerStyle {" & vbNewLine)
            sb.Append("background-color: white;" & vbNewLine)
            sb.Append("}" & vbNewLine)
            sb.Append("table.headerStyle th {" & vbNewLine)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}" & vbNewLine)
            sb.Append("table.headerStyle td {" & vbNewLine)
            sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            sb.Append("}" & vbNewLine)
            sb.Append("table.bodyStyle {" & vbNewLine)
            sb.Append("background-color: white;" & vbNewLine)
            sb.Append("}" & vbNewLine)
            sb.Append("table.bodyStyle th {" & vbNewLine)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sb.Append("border-style:groove;" & vbNewLine)
            sb.Append("border-bottom-width:2px;" & vbNewLine)
            sb.Append("border-top-width:0px;" & vbNewLine)
            sb.Append("border-right-width:0px;" & vbNewLine)
            sb.Append("border-left-width:0px;" & vbNewLine)
            sb.Append("}" & vbNewLine)
            sb.Append("table.bodyStyle td {" & vbNewLine)
            sb.Append("font-family: Arial;font-size:8pt;")
            ' The mso-number-format value makes Excel treat cell contents as text when the HTML is
            ' opened there, so formatted currency strings are not reparsed as numbers.
            sb.Append("mso-number-format:\@;" & vbNewLine)
            sb.Append("}" & vbNewLine)
            sb.Append("table.bodyStyle td.total {" & vbNewLine)
            sb.Append("font-family: Arial;font-size:8pt;")
            sb.Append("mso-number-format:\@;" & vbNewLine)
            sb.Append("border-style:groove;" & vbNewLine)
            sb.Append("border-bottom-width:0px;" & vbNewLine)
            sb.Append("border-top-width:2px;" & vbNewLine)
            sb.Append("border-right-width:0px;" & vbNewLine)
            sb.Append("border-left-width:0px;" & vbNewLine)
            sb.Append("text-decoration: none;")
            sb.Append("}" & vbNewLine)
            sb.Append("table.bodyStyle td.header {" & vbNewLine)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}" & vbNewLine)
            sb.Append(".double_underline {" & vbNewLine)
            sb.Append("border-bottom: 3px double;}")
            sb.Append("table.bodyStyle tf {" & vbNewLine)
            sb.Append("font-family: Arial;font-size:8pt; font-color:red;")
            sb.Append("}" & vbNewLine)
            sb.Append("@media print {")
            ' Printing a thead as a table-header-group repeats each page's client name, title and
            ' date rows at the top of every printed sheet when one cost center runs over several
            ' sheets.
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}" & vbNewLine)
            ' The break class is what separates cost centers onto their own printed pages; the
            ' paragraph emitted between pages below relies on it.
            sb.Append("p.break { page-break-before: always; }" & vbNewLine)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("</style>" & vbNewLine)

            sb.Append("<table width = ""100%"" border = ""0"">" & vbNewLine)
            ' Length before any page is appended; comparing against it tells whether at least one
            ' earlier cost center already produced output.
            Dim bodyStart As Integer = sb.Length
            For Each cc As SharedObjects.ComboObj In mCostCenters
                Dim pageHtml As String = ""
                ' The first failing cost center stops the whole report; pages produced so far are
                ' discarded because mHTML is not assigned.
                If Not RunHTMLReportPage(cc, pageHtml, erMsg) Then Return False
                ' A page break goes between printed cost centers only, never after the last one.
                If pageHtml <> "" AndAlso sb.Length > bodyStart Then sb.Append("<p class=""break"">&nbsp;</p>")
                sb.Append(pageHtml)
            Next
            sb.Append("</table>")
            sb.Append("</body></html>")
            ' The inherited mHTML is the only output of the report; callers read it after a True
            ' result.
            mHTML = sb.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Renders one cost center's page into shtml and returns True, or returns False with erMsg set
    ''' when an exception occurs. When Balances has no row for the cost center, shtml comes back
    ''' empty and the result is still True, which RunHTMLReport uses to skip the page. Amounts are
    ''' taken as stored, with inflows sign-flipped and outflows shown as-is, and no rounding is
    ''' applied beyond FormatCurrency's display formatting.
    ''' </summary>
    Public Function RunHTMLReportPage(ByVal cc As SharedObjects.ComboObj, ByRef shtml As String, ByRef erMsg As String) As Boolean
        Try

            Dim sb As New StringBuilder()

            ' Column count used for the header colspans; it must match the six th cells written
            ' below or the header rows will not span the table.
            Dim nColumns As Integer = 6

            ' Gate for the whole page: rows of any account type count, so a cost center with only
            ' unclassified accounts still gets a page showing just balances and zero totals.
            If mDSBalances.Tables("Balances").Select("CostCenterID = " & xNullFunctions.iNull(cc.ID, 1, True)).Count > 0 Then
                Dim ccName As String = ""
                ' ID 0 is labelled None in the title instead of using the list's text.
                If cc.ID = 0 Then ccName = "None" Else ccName = cc.Text
                sb.Append("<tr><td>")
                sb.Append("<table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""0"">")
                'Table Headers
                sb.Append("<thead>")
                sb.Append("<tr><td colspan=""" & nColumns.ToString & """ class=""header"">" & mClientName & "</td></tr>")
                sb.Append("<tr><td colspan=""" & nColumns.ToString & """ class=""header"">" & " Cash Flow Report - [" & ccName & "] </td></tr>")
                sb.Append("<tr><td colspan=""" & nColumns.ToString & """ class=""header"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</td></tr>")
                sb.Append("</thead>")
                sb.Append("<tr>")
                sb.Append(vbNewLine)
                sb.Append("<th width=""10%"">&nbsp;</th>")
                sb.Append(vbNewLine)
                sb.Append("<th width=""40%"" align=""left"">Description</th>")
                sb.Append(vbNewLine)
                sb.Append("<th width=""10%"">&nbsp;</th>")
                sb.Append(vbNewLine)
                sb.Append("<th align=""right"" width=""15%"">Operating</th>")
                sb.Append(vbNewLine)
                sb.Append("<th align=""right"" width=""15%"">Reserve</th>")
                sb.Append(vbNewLine)
                sb.Append("<th width=""15%"">&nbsp;</th>")
                sb.Append(vbNewLine)
                sb.Append("</tr>")
                sb.Append(vbNewLine)
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)

                'BEGINNING BALANCE
                Dim mOperatingBegBalance As Decimal = 0D
                Dim mReserveBegBalance As Decimal = 0D

                ' Name matching is trimmed and case-insensitive, so " OperatingBeginBalance"
                ' matches; if several rows share a name the last one read wins, and a missing name
                ' leaves the balance at 0.
                For Each nvp As DataRow In mDSBalances.Tables("NVP").Select("CCID = " & xNullFunctions.iNull(cc.ID, 1, True))
                    If xNullFunctions.sNull(nvp("Name"), 0, True).Trim.ToLower = "operatingbeginbalance" Then
                        mOperatingBegBalance = xNullFunctions.decNull(nvp("Value"), 0, True, Nothing)
                    ElseIf xNullFunctions.sNull(nvp("Name"), 0, True).Trim.ToLower = "reservebeginbalance" Then
                        mReserveBegBalance = xNullFunctions.decNull(nvp("Value"), 0, True, Nothing)
                    ElseIf xNullFunctions.sNull(nvp("Name"), 0, True).Trim.ToLower = "operatingendbalance" Then
                        ' Ending balances from NVP are converted but not stored; the ending
                        ' balance row below is computed from the flows instead.
                        xNullFunctions.decNull(nvp("Value"), 0, True, Nothing)
                    ElseIf xNullFunctions.sNull(nvp("Name"), 0, True).Trim.ToLower = "reserveendbalance" Then
                        xNullFunctions.decNull(nvp("Value"), 0, True, Nothing)
                    End If
                Next

                'Fill Inflow Accounts
                Dim aryOperatingInflows As New ArrayList
                ' Select with an empty filter returns all Balances rows sorted by AccountNumber,
                ' so inflow rows print in ascending account order with operating and reserve
                ' accounts interleaved.
                For Each acct As DataRow In mDSBalances.Tables("Balances").Select("", "AccountNumber")
                    If xNullFunctions.iNull(acct("CostCenterID"), 0, True) = cc.ID Then
                        ' An account is listed when it had any transactions or holds a non-zero
                        ' balance; an account with both zero is left out of the page entirely.
                        If xNullFunctions.iNull(acct("TransactionCount"), 0, True) <> 0 Or xNullFunctions.decNull(acct("Balance"), 0, True, Nothing) <> 0 Then
                            If IsOperatingInFlow(xNullFunctions.iNull(acct("AccountNumber"), 0, True)) Then
                                aryOperatingInflows.Add(xNullFunctions.iNull(acct("AccountID"), 0, True))
                            ElseIf IsReserveInflow(xNullFunctions.iNull(acct("AccountNumber"), 0, True)) Then
                                aryOperatingInflows.Add(xNullFunctions.iNull(acct("AccountID"), 0, True))
                            End If
                        End If
                    End If
                Next

                'Beginning Cash Row
                sb.Append("<tr>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>Beginning Cash Balance</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                ' The beginning balances are underlined to close off the opening figure before the
                ' flow sections.
                sb.Append("<td align=""right""><u>" & FormatCurrency(mOperatingBegBalance) & "</u></td>")
                sb.Append(vbNewLine)
                sb.Append("<td align=""right""><u>" & FormatCurrency(mReserveBegBalance) & "</u></td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("</tr>")
                sb.Append(vbNewLine)

                'Empty Row
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)
                'Empty Row
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)
                'Cash Received Header
                sb.Append("<tr>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>Cash Received</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("<td></td>")
                sb.Append(vbNewLine)
                sb.Append("<td></td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("</tr>")
                sb.Append(vbNewLine)
                'Empty Row
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)
                'OPERATING INFLOWS
                Dim nTotalOpInflow As Decimal = 0D
                Dim nTotalResInflow As Decimal = 0D

                For Each i As Integer In aryOperatingInflows
                    ' Balances holds rows for every cost center, so the lookup by AccountID is
                    ' narrowed again by CostCenterID on the next line.
                    For Each acct As DataRow In mDSBalances.Tables("Balances").Select("AccountID = " & xNullFunctions.iNull(i, 1, True))
                        If xNullFunctions.iNull(acct("CostCenterID"), 0, True) = cc.ID Then
                            sb.Append("<tr>")
                            sb.Append(vbNewLine)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbNewLine)
                            sb.Append("<td>" & xNullFunctions.sNull(acct("AccountNumber"), 0, True) & " " & xNullFunctions.sNull(acct("AccountName"), 0, True) & "</td>")
                            sb.Append(vbNewLine)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbNewLine)
                            Dim startNumFormat As String = ""
                            Dim endNumFormat As String = ""
                            ' Underlines the amounts on the last listed account as the rule above
                            ' the total; IndexOf finds the first position of the ID, so it
                            ' compares that position with the final index.
                            If aryOperatingInflows.IndexOf(i) = aryOperatingInflows.Count - 1 Then
                                startNumFormat = "<u>"
                                endNumFormat = "</u>"
                            End If
                            Dim nAmount As Decimal = 0D
                            ' Inflow balances are sign-flipped for display: a stored balance of
                            ' -5000 on account 410000 prints as 5,000 in the Operating column and
                            ' adds 5000 to the operating total.
                            nAmount = xNullFunctions.decNull(acct("Balance"), 0, True, Nothing) * -1
                            ' Reserve is tested before operating; because the two range sets do
                            ' not overlap, each listed account fills exactly one money column and
                            ' shows 0 in the other.
                            If IsReserveInflow(xNullFunctions.iNull(acct("AccountNumber"), 0, True)) Then
                                sb.Append("<td align=""right"">" & startNumFormat & FormatCurrency(0) & endNumFormat & "</td>")
                                sb.Append(vbNewLine)
                                sb.Append("<td align=""right"">" & startNumFormat & FormatCurrency(nAmount) & endNumFormat & "</td>")
                                sb.Append(vbNewLine)
                                nTotalResInflow += nAmount
                            ElseIf IsOperatingInFlow(xNullFunctions.iNull(acct("AccountNumber"), 0, True)) Then
                                sb.Append("<td align=""right"">" & startNumFormat & FormatCurrency(nAmount) & endNumFormat & "</td>")
                                sb.Append(vbNewLine)
                                sb.Append("<td align=""right"">" & startNumFormat & FormatCurrency(0) & endNumFormat & "</td>")
                                sb.Append(vbNewLine)
                                nTotalOpInflow += nAmount
                            End If

                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbNewLine)
                            sb.Append("</tr>")
                            sb.Append(vbNewLine)
                        End If
                    Next
                Next
                'Empty Row
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)

                'Total Inflow Row
                sb.Append("<tr>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>Total Inflow</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                ' Totals are printed without underline and feed the ending balance computation
                ' further down.
                sb.Append("<td align=""right"">" & FormatCurrency(nTotalOpInflow) & "</td>")
                sb.Append(vbNewLine)
                sb.Append("<td align=""right"">" & FormatCurrency(nTotalResInflow) & "</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("</tr>")
                sb.Append(vbNewLine)
                'Empty Row
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)
                'Empty Row
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)
                'Cash Disbursed Header
                sb.Append("<tr>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>Cash Disbursed</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("<td align=""right""></td>")
                sb.Append(vbNewLine)
                sb.Append("<td align=""right""></td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("</tr>")
                sb.Append(vbNewLine)
                'Empty Row
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)

                'OPERATING OUTFLOWS

                'Fill Outflow Accounts
                Dim aryOperatingOutflows As New ArrayList
                ' Same sorted scan and activity filter as the inflow list, but keeping accounts
                ' that are operating or reserve outflows.
                For Each acct As DataRow In mDSBalances.Tables("Balances").Select("", "AccountNumber")
                    If xNullFunctions.iNull(acct("CostCenterID"), 0, True) = cc.ID Then
                        If (xNullFunctions.iNull(acct("TransactionCount"), 0, True) <> 0 Or xNullFunctions.decNull(acct("Balance"), 0, True, Nothing) <> 0) Then
                            If (IsOperatingOutflow(xNullFunctions.iNull(acct("AccountNumber"), 0, True)) Or IsReserveOutflow(xNullFunctions.iNull(acct("AccountNumber"), 0, True))) Then
                                aryOperatingOutflows.Add(xNullFunctions.iNull(acct("AccountID"), 0, True))
                            End If
                        End If
                    End If
                Next

                Dim nTotalOpOutflow As Decimal = 0D
                Dim nTotalResOutflow As Decimal = 0D

                For Each i As Integer In aryOperatingOutflows
                    For Each acct As DataRow In mDSBalances.Tables("Balances").Select("AccountID = " & xNullFunctions.iNull(i, 1, True))
                        If xNullFunctions.iNull(acct("CostCenterID"), 0, True) = cc.ID Then
                            sb.Append("<tr>")
                            sb.Append(vbNewLine)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbNewLine)
                            sb.Append("<td>" & xNullFunctions.sNull(acct("AccountNumber"), 0, True) & " " & xNullFunctions.sNull(acct("AccountName"), 0, True) & "</td>")
                            sb.Append(vbNewLine)
                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbNewLine)

                            Dim startNumFormat As String = ""
                            Dim endNumFormat As String = ""
                            ' Same last-row underline rule as for inflows, applied to the outflow
                            ' list.
                            If aryOperatingOutflows.IndexOf(i) = aryOperatingOutflows.Count - 1 Then
                                startNumFormat = "<u>"
                                endNumFormat = "</u>"
                            End If
                            Dim nAmount As Decimal = 0D
                            ' Outflow balances keep their stored sign, unlike inflows: a balance
                            ' of 3000 on account 650000 prints as 3,000 under Operating and raises
                            ' the operating outflow total by 3000.
                            nAmount = xNullFunctions.decNull(acct("Balance"), 0, True, Nothing)
                            ' Reserve outflow is checked first; the two outflow ranges are
                            ' disjoint, so each listed account lands in exactly one column.
                            If IsReserveOutflow(xNullFunctions.iNull(acct("AccountNumber"), 0, True)) Then
                                sb.Append("<td align=""right"">" & startNumFormat & FormatCurrency(0) & endNumFormat & "</td>")
                                sb.Append(vbNewLine)
                                sb.Append("<td align=""right"">" & startNumFormat & FormatCurrency(nAmount) & endNumFormat & "</td>")
                                sb.Append(vbNewLine)
                                nTotalResOutflow += nAmount
                            ElseIf IsOperatingOutflow(xNullFunctions.iNull(acct("AccountNumber"), 0, True)) Then
                                sb.Append("<td align=""right"">" & startNumFormat & FormatCurrency(nAmount) & endNumFormat & "</td>")
                                sb.Append(vbNewLine)
                                sb.Append("<td align=""right"">" & startNumFormat & FormatCurrency(0) & endNumFormat & "</td>")
                                sb.Append(vbNewLine)
                                nTotalOpOutflow += nAmount
                            End If

                            sb.Append("<td>&nbsp;</td>")
                            sb.Append(vbNewLine)
                            sb.Append("</tr>")
                            sb.Append(vbNewLine)
                        End If
                    Next
                Next

                'Empty Row
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)

                'Total Outflow Row
                nTotalOpOutflow = nTotalOpOutflow
                nTotalResOutflow = nTotalResOutflow
                sb.Append("<tr>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>Total Outflow</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("<td align=""right"">" & FormatCurrency(nTotalOpOutflow) & "</td>")
                sb.Append(vbNewLine)
                sb.Append("<td align=""right"">" & FormatCurrency(nTotalResOutflow) & "</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("</tr>")
                sb.Append(vbNewLine)
                'Empty Row
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append(vbNewLine)

                ' Ending Cash Balance 
                Dim nTotalOpEndBalance As Decimal = mOperatingBegBalance + (nTotalOpInflow - nTotalOpOutflow)
                Dim nTotalResEndBalance As Decimal = mReserveBegBalance + (nTotalResInflow - nTotalResOutflow)
                sb.Append("<tr>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>Ending Cash Balance</td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                ' Ending balances are underlined like the beginning balances to mark the closing
                ' figures.
                sb.Append("<td align=""right""><u>" & FormatCurrency(nTotalOpEndBalance) & "</u></td>")
                sb.Append(vbNewLine)
                sb.Append("<td align=""right""><u>" & FormatCurrency(nTotalResEndBalance) & "</u></td>")
                sb.Append(vbNewLine)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("</tr>")
                sb.Append(vbNewLine)

                sb.Append("</table>")
                sb.Append(vbNewLine)
            End If
            ' Assigned even when the gate above failed, so shtml is an empty string rather than
            ' left at the caller's value.
            shtml = sb.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Fixed display name for this report, independent of the title set in the constructor and the
    ''' title written into the HTML head.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "Cash Flow Report"
        End Get
    End Property

#End Region

End Class

End Namespace
