' Builds an HTML balance sheet from a DataSet whose "Balances" table holds one row per ledger
' account, with parent links, year-to-date and retained-earnings balances and transaction counts.
' RunReport first calls ParseOutData. That method rolls every descendant's balances into its
' top-level account. It then files each result into an asset or liability/equity category, or adds
' it to one of two running equity figures. RunReport then calls RunHTMLReport, which renders those
' structures into the inherited mHTML field. Liability and equity amounts are multiplied by -1
' when rendered, while asset amounts print as stored. Failures in either step are caught and
' reported through erMsg instead of being thrown.
Imports CommonClasses
Imports Common_Objects
Imports CommonObjects
Imports CaliberData
Imports AlmeVo

Namespace Caliber.CustomReports.Melretro
Public Class CustomReport
    Inherits ReportBase

    ''' <summary>
    ''' Source data. Only its "Balances" table is read, using AccountID, ParentID, AccountType,
    ''' AccountName, AccountNumber, CategoryName, REBalance, YTDBalance and TransactionCount; rows
    ''' whose ParentID is 0 or null are the top-level accounts.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' Created anew by each ParseOutData call and read by RunHTMLReport, so rendering before
    ''' parsing finds Nothing here and fails inside its Try.
    ''' </summary>
    Private mAssets As PrimaryType
    Private mLiabilities As PrimaryType
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mReportName As String = ""
    ''' <summary>
    ''' Printed in the report header and read by SetFYSTartDate, so it must be assigned before that
    ''' call.
    ''' </summary>
    Private mdPeriodEnd As Date
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' Sum of year-to-date balances of income, expense, reserve income and reserve expense
    ''' accounts. ParseOutData adds to it without resetting it, so it reflects one run per instance.
    ''' </summary>
    Private mNetIncome As Decimal = 0
    ''' <summary>
    ''' Retained-earnings balances of the income and expense type accounts, plus both balances of
    ''' the retained earnings GL account.
    ''' </summary>
    Private mRENetIncome As Decimal = 0
    ''' <summary>
    ''' The top-level account whose balances go into the equity figures instead of a category row.
    ''' </summary>
    Private mREGLAccountID As Integer = 0
    ''' <summary>
    ''' Replaced by the matching account's name when ParseOutData meets the retained earnings row.
    ''' </summary>
    Private mRELabel As String = "Retained Earnings"
    ''' <summary>
    ''' First day of the fiscal year that contains the period end, set by SetFYSTartDate.
    ''' </summary>
    Private mFiscalYearStartDate As Date
    ''' <summary>
    ''' True makes AddAccountRow fold descendant totals into one row instead of printing indented
    ''' child rows.
    ''' </summary>
    Private mTotalUpSubAccounts As Boolean = True ' no option

    Public Sub New(ByVal cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String,
                   ByVal sReportName As String, ByVal dStartDate As Date, ByVal dEndDate As Date,
                   ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean,
                   ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer,
                   ByVal FYSTartMonth As Integer, ByVal ds As DataSet)
        ' The net income caption printed is the fixed text assigned after SetFYSTartDate, which
        ' replaces sNetIncomeLabel.
        MyBase.New(cp, Enums.ReportTypes.BalanceSheet)
        mClientID = iClientID
        mClientName = sClientName
        mReportName = sReportName
        mdPeriodEnd = dEndDate
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mREGLAccountID = RetainedEarningsGLAccount
        SetFYSTartDate(FYSTartMonth)
        mNetIncomeLabel = "Net Income (Loss)"
        mDSBalances = ds

    End Sub
    Public Sub New(ByVal cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String,
                   ByVal sReportName As String, ByVal dStartDate As Date, ByVal dEndDate As Date,
                   ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean,
                   ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer,
                   ByVal FYSTartMonth As Integer, ByVal ds As DataSet, ByVal ReportID As Integer)
        ' Assigns the same fields in the same order as the constructor above.
        MyBase.New(cp, Enums.ReportTypes.BalanceSheet)
        mClientID = iClientID
        mClientName = sClientName
        mReportName = sReportName
        mdPeriodEnd = dEndDate
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mREGLAccountID = RetainedEarningsGLAccount
        SetFYSTartDate(FYSTartMonth)
        mNetIncomeLabel = "Net Income (Loss)"
        mDSBalances = ds

    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return mReportName
        End Get
    End Property
    ''' <summary>
    ''' Picks the most recent month-start of the fiscal start month that is not after the period-end
    ''' month. With end month 9 and start month 4, the result is the first of month 4 in the same
    ''' year. With end month 2 and start month 7, it is the first of month 7 in the year before.
    ''' </summary>
    Private Sub SetFYSTartDate(FYSTartMonth As Integer)
        ' 0 is treated as January. A value outside 1 to 12 reaches a Date constructor below that
        ' throws, and the constructor calling this does not catch it.
        If FYSTartMonth = 0 Then FYSTartMonth = 1
        Dim iEndMonth As Integer = mdPeriodEnd.Month
        If iEndMonth = FYSTartMonth Then
            mFiscalYearStartDate = New Date(mdPeriodEnd.Year, iEndMonth, 1)
        ElseIf FYSTartMonth < iEndMonth Then
            mFiscalYearStartDate = New Date(mdPeriodEnd.Year, FYSTartMonth, 1)
        ElseIf FYSTartMonth > iEndMonth Then
            mFiscalYearStartDate = New Date(mdPeriodEnd.Year - 1, FYSTartMonth, 1)
        End If
    End Sub
    ''' <summary>
    ''' Order is required: RunHTMLReport reads the sections and totals that ParseOutData fills. The
    ''' first failure stops the run and leaves its message in erMsg.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        If Not ParseOutData(erMsg) Then Return False
        If Not RunHTMLReport(erMsg) Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Visits only top-level accounts, each carrying its whole subtree's balances, and routes each
    ''' by account type into a report section or into mNetIncome and mRENetIncome.
    ''' </summary>
    Friend Function ParseOutData(ByRef erMsg As String) As Boolean
        Try

            Dim bTraceInit As Boolean = False
            ' Holding True sends the retained earnings account into the first branch below, which
            ' adds it to the equity figures.
            bTraceInit = True

            mAssets = New PrimaryType("ASSETS")
            mLiabilities = New PrimaryType("LIABILITIES & MEMBERS EQUITY")

            Dim ReserveCat As Category = Nothing

            Dim drs() As DataRow

            ' The sort by AccountNumber, then CategoryName, sets the order in which rows are
            ' visited and appended to their categories.
            drs = mDSBalances.Tables("Balances").Select("(ParentID = 0 OR ParentID IS NULL)", "AccountNumber,CategoryName")

            For Each dr As DataRow In drs
                Dim crtTotREAccountBal As Decimal = xNullFunctions.decNull(dr("REBalance"))
                Dim crtTotYTDAccountBal As Decimal = xNullFunctions.decNull(dr("YTDBalance"))
                ' Own balances first, then AddChildBalances adds every descendant's. A parent with
                ' YTD 100 and RE 20 that has one child with YTD 30 and RE 5 ends with YTD 130 and
                ' RE 25.
                Dim totTransCount As Integer = xNullFunctions.iNull(dr("TransactionCount"), 0, True)

                AddChildBalances(xNullFunctions.iNull(dr("AccountID"), 0, True), crtTotREAccountBal, crtTotYTDAccountBal, totTransCount)
                ' The extra count lets the retained earnings account pass the test below even when
                ' nothing under it has transactions.
                If xNullFunctions.iNull(dr("AccountID"), 0, True) = mREGLAccountID Then totTransCount += 1
                If xNullFunctions.iNull(dr("AccountID"), 0, True) = mREGLAccountID Then mRELabel = xNullFunctions.sNull(dr("AccountName"), 0, True)

                ' An account whose whole subtree has no transactions is skipped, whatever its
                ' balances.
                If totTransCount > 0 Then
                    ' The retained earnings account gets no category row. Both of its balances go
                    ' into mRENetIncome and appear in the equity section.
                    If (xNullFunctions.iNull(dr("AccountID"), 0, True) = mREGLAccountID) And (bTraceInit = True) Then
                        'IsRetainedEarningsGLAccount
                        mRENetIncome += crtTotYTDAccountBal
                        mRENetIncome += crtTotREAccountBal
                    ElseIf Me.IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                        Dim drPrim As PrimaryType
                        ' Any balance-sheet type that IsAsset rejects is filed under liabilities
                        ' and members equity.
                        If Me.IsAsset(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                            drPrim = mAssets
                        Else
                            drPrim = mLiabilities
                        End If
                        Dim drCat As Category = drPrim.GetCategory(dr)
                        ' One line per top-level account, holding YTD plus RE for the whole
                        ' subtree. With the figures above, the line total is 130 + 25 = 155.
                        drCat.ChildAccounts.Add(CreateChildAccount(dr, crtTotYTDAccountBal + crtTotREAccountBal, mbShowAccountNumber))
                        If xNullFunctions.iNull(dr("AccountID"), 0, True) = mREGLAccountID Then ReserveCat = drCat
                    ElseIf Me.IsIncome(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                        ' Income and expense type accounts produce no row. Their YTD balance goes
                        ' to mNetIncome and their RE balance to mRENetIncome. The four type tests
                        ' run in this order, and a type matching none of them is dropped.
                        mNetIncome += crtTotYTDAccountBal
                        mRENetIncome += crtTotREAccountBal
                    ElseIf Me.IsExpense(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                        mNetIncome += crtTotYTDAccountBal
                        mRENetIncome += crtTotREAccountBal
                    ElseIf Me.IsReserveIncome(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                        mNetIncome += crtTotYTDAccountBal
                        mRENetIncome += crtTotREAccountBal
                    ElseIf Me.IsReserveExpense(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                        'in MEmbers Equity Section - Revenue minus Expense = Net Income
                        mNetIncome += crtTotYTDAccountBal
                        mRENetIncome += crtTotREAccountBal
                    End If
                End If
            Next
            ' When a reserve category was recorded and tracing is off, the accumulated retained
            ' earnings are added to that category's retained earnings line. Otherwise a line with
            ' AccountID -1 is appended, and mRENetIncome is zeroed so the amount is not shown
            ' again in the equity section.
            If ReserveCat IsNot Nothing Then
                If bTraceInit = False Then
                    'add category total here..
                    Dim INREExists As Boolean = False
                    For Each rea As ReportAccount In ReserveCat.ChildAccounts
                        If rea.AccountID = mREGLAccountID Then
                            rea.Total += mRENetIncome
                            INREExists = True
                            Exit For
                        End If
                    Next
                    If INREExists = False Then
                        Dim drRE As New Common_Objects.ReportAccount(False)
                        drRE.AccountID = -1
                        drRE.AccountName = "Calculated Retained Earnings"
                        drRE.AccountNumber = ""
                        drRE.Total = mRENetIncome
                        mRENetIncome = 0
                        ReserveCat.ChildAccounts.Add(drRE)
                    End If
                End If
            End If

        Catch ex As Exception
            ' Sections and totals built before the exception remain as they were.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Depth-first walk through every descendant of ParentID, adding each row's balances and counts
    ''' into the ByRef totals. A grandchild therefore counts toward its top-level ancestor. Parent
    ''' links must form a tree: a cycle would recurse until the stack overflows.
    ''' </summary>
    Private Sub AddChildBalances(ParentID As Integer, ByRef REAccountBal As Decimal, ByRef YTDAccountBal As Decimal, ByRef TotTransCount As Integer)
        Dim drs() As DataRow = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(ParentID, 1, True))
        For Each dr As DataRow In drs
            REAccountBal += xNullFunctions.decNull(dr("REBalance"))
            YTDAccountBal += xNullFunctions.decNull(dr("YTDBalance"))
            TotTransCount += xNullFunctions.iNull(dr("TransactionCount"), 0, True)
            AddChildBalances(xNullFunctions.iNull(dr("AccountID"), 0, True), REAccountBal, YTDAccountBal, TotTransCount)
        Next
    End Sub

    ''' <summary>
    ''' Builds a report line for one account with a precomputed total, which already includes its
    ''' descendants. An exception while reading the row is passed on to the caller.
    ''' </summary>
    Private Function CreateChildAccount(dr As System.Data.DataRow, TotalBalance As Decimal, bShowAccountNumber As Boolean) As Common_Objects.ReportAccount
        Try
            Dim ra As New Common_Objects.ReportAccount(bShowAccountNumber)
            ra.AccountID = xNullFunctions.iNull(dr("AccountID"), 0, True)
            ra.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
            ra.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)
            ' TotalBalance is the YTD plus RE sum computed in ParseOutData over the account's
            ' whole subtree.
            ra.Total = TotalBalance

            Dim drs() As DataRow = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(ra.AccountID, 1, True))

            For Each drChild As DataRow In drs
            Next
            Return ra
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Assembles the whole page in a StringBuilder and assigns it to mHTML only at the end. An
    ''' exception therefore leaves mHTML unchanged and returns False with the message.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try
            Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append("Balance Sheet")
            sb.Append("</title>")
            ' fPrint hides the elements with ids lPrint and lClose, prints the window, and then
            ' shows them again.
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

            ' Defines the classes used below: bodyStyle, header, header2, total, double and
            ' totalsText.
            sb.Append("<style type=""text/css"">")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.headerStyle {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("background-color: white;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.headerStyle th {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family:""Times New Roman"";font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.headerStyle td {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family:""Times New Roman"";font-size:9pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.bodyStyle {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("background-color: white;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.bodyStyle th {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family:""Times New Roman"";font-size:8pt; font-weight:bold;text-align:left;")
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.bodyStyle th.header {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family:""Times New Roman"";font-size:11pt; font-weight:bold;text-align:center;")
            sb.Append("border-style:groove;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-bottom-width:1px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-top-width:1px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-right-width:0px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-left-width:0px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-color:black;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.bodyStyle td {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family: ""Times New Roman"";font-size:8pt;")
            ' mso-number-format:\@ makes Excel treat the cell as text when it opens this HTML, so
            ' formatted currency strings stay as written.
            sb.Append("mso-number-format:\@;")

            sb.Append(Chr(13) + Chr(10))
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.bodyStyle td.total {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family: ""Times New Roman"";font-size:8pt;")
            sb.Append("mso-number-format:\@;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-style:groove;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-bottom-width:0px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-top-width:1px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-right-width:0px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-left-width:0px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-color:black;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("text-decoration: none;")
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.bodyStyle td.double {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family: ""Times New Roman"";font-size:9pt;")
            sb.Append("mso-number-format:\@;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-style:double;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-bottom-width:0px black;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-top-width:0px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-right-width:0px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("border-left-width:0px;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("text-decoration: none;")
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.bodyStyle td.totalsText {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family: ""Times New Roman"";font-size:9pt;font-style:bold;")
            sb.Append("mso-number-format:\@;")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("text-decoration:bold;")
            sb.Append("}")

            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.bodyStyle td.header {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family:""Times New Roman"";font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.bodyStyle td.header2 {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family:""Times New Roman"";font-size:13pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("table.bodyStyle tf {")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("font-family: ""Times New Roman"";font-size:8pt; font-color:red;")
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))

            ' Repeats the thead rows (client name, report name, period end) at the top of each
            ' printed page.
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")
            sb.Append(Chr(13) + Chr(10))

            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("</style>")
            sb.Append(Chr(13) + Chr(10))
            ' The table has seven columns. Their widths in the spacer row below add up to 100%,
            ' and section headers span the five columns between two spacers. Change the count, the
            ' widths and the spans together.
            Dim HTMLcolspanInt As Integer = 7
            sb.Append("<table width = ""100%"" border = ""0"">")
            sb.Append(Chr(13) + Chr(10))

            sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
            sb.Append("<thead>")
            ' Client and report names are HTML-encoded before being placed in the page.
            sb.Append("<tr><td colspan=""" & HTMLcolspanInt.ToString & """ class=""header2"">" & System.Net.WebUtility.HtmlEncode(mClientName) & "</td></tr>")
            sb.Append("<tr><td colspan=""" & HTMLcolspanInt.ToString & """ class=""header"">" & System.Net.WebUtility.HtmlEncode(mReportName) & "</td></tr>")
            ' ToShortDateString uses the current culture's date format.
            sb.Append("<tr><td colspan=""" & HTMLcolspanInt.ToString & """ class=""header"">" & mdPeriodEnd.ToShortDateString & "</td></tr>")
            sb.Append("</thead>")
            sb.Append("<tr>")
            sb.Append("<td colspan=""" & HTMLcolspanInt.ToString & """>&nbsp;</td>")
            sb.Append("</tr>")
            '' Asset
            sb.Append("<tr>")
            sb.Append("<th>&nbsp;</th>") 'first spacer
            sb.Append("<th colspan =""" & (HTMLcolspanInt - 2).ToString & """ class=""header"">" & "ASSETS" & "</th>")
            sb.Append("<th>&nbsp;</th>") 'last spacer
            sb.Append("</tr>")
            sb.Append("<tr>")
            sb.Append("<td width=""5%"">&nbsp;</td>") 'first spacer
            sb.Append("<td width=""10%"">&nbsp;</td>") 'second spacer
            sb.Append("<td width=""50%"">&nbsp;</td>")
            sb.Append("<td width=""7%"">&nbsp;</td>")
            sb.Append("<td width=""13%"">&nbsp;</td>")
            sb.Append("<td width=""10%"">&nbsp;</td>") 'after account total spacer
            sb.Append("<td width=""5%"">&nbsp;</td>") 'end spacer
            sb.Append("</tr>")
            For Each cat As Category In mAssets.Categories
                'CREATE Category Header row
                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td><b>" & System.Net.WebUtility.HtmlEncode(cat.CategoryName) & "</b></td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("</tr>")
                For Each childacct As Common_Objects.ReportAccount In cat.ChildAccounts
                    ' False prints asset amounts as stored. Nesting starts at 0, which gives a
                    ' three-space indent.
                    AddAccountRow(sb, childacct, 0, mTotalUpSubAccounts, False)
                Next
                '''''''''''''''''''''''''''''''''
                'ADD Category TOTAL row here
                '''''''''''''''''''''''''''''''''
                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td><b>Total " & System.Net.WebUtility.HtmlEncode(cat.CategoryName) & "</b></td>")
                sb.Append("<td>&nbsp;</td>")
                ' FormatCurrency with 2 decimals uses the current culture's currency symbol and
                ' negative pattern.
                sb.Append("<td class=""total"" style=""text-align:right;""><b>" & FormatCurrency(cat.Total, 2) & "</b></td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("</tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                '''next category
            Next
            ''''''''''''''''''''''''''''''''
            'ADD TOTAL ASSETS ROW  here
            ''''''''''''''''''''''''''''''''

            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td class=""totalsText""><b>TOTAL ASSETS</b></td>")
            sb.Append("<td>&nbsp;</td>")
            ' Inline styles add a single rule above and a double rule below the grand total.
            sb.Append("<td style=""text-align:right;border-bottom:6px double black;border-top:1px solid black;"" class=""double""><b>" & FormatCurrency(mAssets.Total, 2) & "</b></td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")
            sb.Append("<tr><td>&nbsp;</td></tr>")

            '' Lib/Equity Total
            sb.Append("<tr>")
            sb.Append("<th>&nbsp;</th>") 'first spacer
            sb.Append("<th colspan =""" & (HTMLcolspanInt - 2).ToString & """ class=""header"">" & mLiabilities.Name & "</th>")
            sb.Append("<th>&nbsp;</th>") 'last spacer
            sb.Append("</tr>")
            sb.Append("<tr>")
            sb.Append("<td colspan=""" & HTMLcolspanInt.ToString & """> &nbsp;</td>")
            sb.Append("</tr>")
            For Each cat As Category In mLiabilities.Categories
                'CREATE Category Header row
                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td><b>" & System.Net.WebUtility.HtmlEncode(cat.CategoryName) & "</b></td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("</tr>")
                For Each childacct As Common_Objects.ReportAccount In cat.ChildAccounts
                    ' True makes AddAccountRow flip the sign, so a liability stored as -5000
                    ' prints as 5,000.
                    AddAccountRow(sb, childacct, 0, mTotalUpSubAccounts, True)
                Next
                '''''''''''''''''''''''''''''''''
                'ADD Category TOTAL row here
                '''''''''''''''''''''''''''''''''
                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td><b>Total " & System.Net.WebUtility.HtmlEncode(cat.CategoryName) & "</b></td>")
                sb.Append("<td>&nbsp;</td>")
                ' The category total gets the same sign flip as its rows.
                sb.Append("<td class=""total"" style=""text-align:right;""><b>" & FormatCurrency(cat.Total * -1, 2) & "</b></td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("</tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                '''next category
            Next


            'net income (provides Members Equity total)
            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td><b>Members Equity</b></td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")

            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>")
            For i As Integer = 0 To 1
                sb.Append("&nbsp;&nbsp;&nbsp;")
            Next
            sb.Append(System.Net.WebUtility.HtmlEncode(mRELabel))
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            ' Printed negated: an mRENetIncome of -500 shows as 500.
            sb.Append("<td align=""right"">" & FormatCurrency(mRENetIncome * -1, 2) & "</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")

            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>")
            For i As Integer = 0 To 1
                sb.Append("&nbsp;&nbsp;&nbsp;")
            Next
            sb.Append(mNetIncomeLabel)
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            ' Printed negated: an mNetIncome of -1500 shows as 1,500.
            sb.Append("<td align=""right"">" & FormatCurrency(mNetIncome * -1, 2) & "</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")
            'total members equity
            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td><b>Total Members Equity</b></td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td class=""total"" style=""text-align:right;"">")
            ' With the figures above, (-1500 + -500) * -1 prints 2,000.
            sb.Append("" & FormatCurrency((mNetIncome + mRENetIncome) * -1, 2) & "</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")
            sb.Append("<tr><td>&nbsp;</td></tr>")


            ''''''''''''''''''''''''''''''''
            'ADD TOTAL LIABLILTIES AND MEMBERS EQUITY ROW  here -
            ''''''''''''''''''''''''''''''''

            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td class=""totalsText""><b>TOTAL " & mLiabilities.Name & "</b></td>")
            sb.Append("<td>&nbsp;</td>")
            ' Combines the liability categories with both equity figures. With mLiabilities.Total
            ' at -8000 and the figures above, (-8000 - 1500 - 500) * -1 prints 10,000.
            sb.Append("<td style=""text-align:right;border-bottom:6px double black;border-top:1px solid black;"" class=""double""><b>" & FormatCurrency((mLiabilities.Total + mNetIncome + mRENetIncome) * -1, 2) & "</b></td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")
            ' Closes the inner bodyStyle table and the outer cell that holds it. The next line
            ' closes the outer table.
            sb.Append("</td></tr></table>")

            sb.Append("</table>")
            sb.Append(Chr(13) + Chr(10))
            sb.Append("</body></html>")
            mHTML = sb.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Emits one table row for acct and, when sub-accounts are not totalled, recursive rows for its
    ''' children at one deeper indent. debitPositive True negates the printed amount.
    ''' </summary>
    Private Sub AddAccountRow(ByRef HTML As System.Text.StringBuilder, acct As Common_Objects.ReportAccount, NestCount As Integer, TotalSubAccounts As Boolean, debitPositive As Boolean)
        Dim chartAmount As Decimal = acct.Total

        ' When totalling, every descendant's Total is added to the account's own. A child of 100
        ' with a grandchild of 40 adds 140.
        If TotalSubAccounts AndAlso acct.ChildAccounts.Count > 0 Then
            'sub total up amounts
            For Each child As Common_Objects.ReportAccount In acct.ChildAccounts
                GetChildAccountTotals(child, chartAmount)
            Next
        End If
        ' Zero amounts print no row, and then the children are not printed either, because their
        ' rows are nested inside this test.
        If chartAmount <> 0 Then
            HTML.Append("<tr>")
            HTML.Append("<td>&nbsp;</td>")
            HTML.Append("<td>&nbsp;</td>")
            HTML.Append("<td>")
            ' The loop runs NestCount + 1 times: level 0 indents three spaces, and level 1 indents
            ' six.
            For i As Integer = 0 To NestCount
                HTML.Append("&nbsp;&nbsp;&nbsp;")
            Next
            HTML.Append(System.Net.WebUtility.HtmlEncode(acct.AccountName.ToString))
            HTML.Append("</td>")
            HTML.Append("<td>&nbsp;</td>")
            ' IIf evaluates both FormatCurrency calls and returns the chosen string as an Object.
            HTML.Append("<td align=""right"">" & IIf(debitPositive, FormatCurrency(chartAmount * -1, 2), FormatCurrency(chartAmount, 2)) & "</td>")
            HTML.Append("<td>&nbsp;</td>")
            HTML.Append("<td>&nbsp;</td>")
            HTML.Append("</tr>")
            ' Only reached when sub-accounts are not totalled. Each child is printed below the
            ' parent at one more indent level, under the same zero-amount rule.
            If Not TotalSubAccounts AndAlso acct.ChildAccounts.Count > 0 Then
                NestCount += 1
                For Each child As Common_Objects.ReportAccount In acct.ChildAccounts
                    AddAccountRow(HTML, child, NestCount, TotalSubAccounts, debitPositive)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds acct.Total and then, recursively, the Total of every descendant into acctTotal.
    ''' </summary>
    Private Sub GetChildAccountTotals(acct As Common_Objects.ReportAccount, ByRef acctTotal As Decimal)
        acctTotal += acct.Total
        If acct.ChildAccounts.Count > 0 Then
            'sub total up amounts
            For Each child As Common_Objects.ReportAccount In acct.ChildAccounts
                GetChildAccountTotals(child, acctTotal)
            Next
        End If
    End Sub

End Class
End Namespace
