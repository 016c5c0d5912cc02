' Builds a twelve-period budget detail report for one client and stores it as an HTML string.
' RunReport derives the fiscal-year start from the posting end date and the fiscal start month,
' builds twelve monthly date ranges and reads the starting balances from the "NVP" table.
' ParseOutData then reads one "Budgeted" table per period, adds each parent account's children
' into it, and fills two things: per-period SummaryObject totals and an Expense / Reserve Expense
' tree of categories, cost centers, accounts and period amounts. RunHTMLReport renders the expense
' detail page, then a summary page with Inflow, Expense, Net, Gain/Loss, Cash and More/Less rows.
' mARDateRanges and mARSummaryObjects are parallel lists matched by period index, so RunReport
' must fill the ranges before the other two methods run.
Imports Caliber.CustomReports.PELRAVEL
Imports CommonClasses.HTMLConvert
Imports System.Data
Imports System
Imports System.Text
Imports CommonClasses
Imports AlmeVo
Namespace Caliber.CustomReports.PELRAVEL


''' <summary>
''' Report object driven through ReportBase: the constructor stores the inputs, RunReport does the
''' computing and rendering, and the finished page ends up in the inherited mHTML field.
''' </summary>
Public Class PELRAVELBudgetDetailReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Input data set supplied by the caller. The code reads a "NVP" name/value table plus one
    ''' table per period named "Budgeted0" through "Budgeted11".
    ''' </summary>
    Private mDSBalances As DataSet

    ''' <summary>
    ''' Roots of the detail tree, rebuilt on each ParseOutData call. Only mExpense is rendered by
    ''' RunHTMLReport; mReserveExpense is filled but not drawn on either page.
    ''' </summary>
    Private mExpense As PELRAVELPrimaryType
    Private mReserveExpense As PELRAVELPrimaryType

    ''' <summary>
    ''' Fiscal-year start month, 1 to 12. A value outside that range makes the Date constructor in
    ''' RunReport throw, which RunReport turns into a False result.
    ''' </summary>
    Private mFYMonth As Integer = 1

    Private mClientID As Integer = 0
    Private mClientName As String = ""
    ''' <summary>
    ''' Set from the constructor argument, then replaced in RunReport by the fiscal-year start. The
    ''' header's "Cash Balance Est" date is derived from it.
    ''' </summary>
    Private mPostingStart As Date
    Private mPostingEnd As Date
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""

    ''' <summary>
    ''' One SummaryObject per period, at the same index as its range in mARDateRanges. It holds the
    ''' budget totals that the summary page reads back by index.
    ''' </summary>
    Private mARSummaryObjects As ArrayList
    ''' <summary>
    ''' Twelve consecutive monthly DateRangeObjects, starting at the fiscal-year start. Period index
    ''' 0 is the first fiscal month, and table "Budgeted" &amp; index supplies its rows.
    ''' </summary>
    Private mARDateRanges As ArrayList

    ''' <summary>
    ''' Copied into every period's SummaryObject. mBudgetStartingBalance is also shown in the header
    ''' next to the day before the fiscal start.
    ''' </summary>
    Private mActualStartingBalance As Decimal = 0.0
    Private mBudgetStartingBalance As Decimal = 0.0


    ''' <summary>
    ''' Only stores state; no data is read here. The start date is normalised to midnight and the
    ''' end date to 23:59:59, so the whole last day falls inside the range.
    ''' </summary>
    Public Sub New(ByVal cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As Date,
                 ByVal dEndDate As Date, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String,
                   ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal dsInput As DataSet)

        MyBase.New(cp, AlmeVo.Enums.ReportTypes.BudgetReport)
        mClientID = iClientID
        mClientName = sClientName
        ReportTitle = dEndDate.Year.ToString & " - Budget Detail Report"

        ReportTitle = ReportTitle
        mPostingStart = New Date(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        ' The end time of 23:59:59 matters, because RunReport takes both the report year and the
        ' fiscal-year decision from this value.
        mPostingEnd = New Date(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mDSBalances = dsInput
        mFYMonth = FYSTartMonth
        ' A landscape layout is needed because the table holds 27 columns: the account column,
        ' twelve periods each followed by a spacer, and two closing columns.
        Landscape = True
        Landscape = True

    End Sub


    ''' <summary>
    ''' Sets up the periods and starting balances, then calls ParseOutData and RunHTMLReport in that
    ''' order. Each later step depends on state the earlier one leaves behind. Any failure returns
    ''' False, and erMsg is prefixed with the stage that failed.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Try

            ' The fiscal year is anchored on the end date's year. It is moved back one year when
            ' the fiscal start month is later in the calendar than the end month.
            Dim iYear As Integer = mPostingEnd.Year
            Dim iMonth As Integer = mPostingEnd.Month

            ' Example: with a fiscal start month of 7 and an end in month 3, the fiscal year
            ' started in month 7 of the prior year. The twelve periods then run from that month
            ' through month 6 of the end year.
            If mFYMonth > mPostingEnd.Month Then
                iYear = mPostingEnd.Year - 1
            End If

            ' First day of the fiscal year at midnight. It becomes both the first period's start
            ' and the value the header later shows as the "Cash Balance Est" day, after
            ' subtracting a minute.
            Dim dFYStart As New Date(iYear, mFYMonth, 1, 0, 0, 0)
            dFYStart.AddMinutes(-1)

            ' Overwrites the constructor's start date. From here on the report always covers a
            ' full fiscal year, whatever start date was passed in.
            mPostingStart = dFYStart

            Dim nextStart As Date = mPostingStart

            mARDateRanges = New ArrayList()

            ' Exactly twelve periods are built. RunHTMLReport relies on this in its hard-coded
            ' colspan of 24, which equals twelve periods times two cells.
            For i As Integer = 0 To 11
                ' Each range ends on the day before the next month starts, at midnight. Example: a
                ' start on the first day of month 7 gives an end on the last day of month 7.
                Dim dateRange As New DateRangeObject(nextStart, nextStart.AddMonths(1).AddDays(-1))
                mARDateRanges.Add(dateRange)
                nextStart = nextStart.AddMonths(1)

            Next

            ' Only rows named "ActualStartingBalance" or "BudgetStartingBalance" are used; other
            ' names are ignored. A missing row leaves the balance at 0. If a name repeats, the
            ' last row wins.
            For Each dr As DataRow In mDSBalances.Tables("NVP").Rows

                If AlmeVo.xNullFunctions.sNull(dr("Name")) = "ActualStartingBalance" Then
                    mActualStartingBalance = AlmeVo.xNullFunctions.decNull(dr("Value"))
                ElseIf AlmeVo.xNullFunctions.sNull(dr("Name")) = "BudgetStartingBalance" Then
                    mBudgetStartingBalance = AlmeVo.xNullFunctions.decNull(dr("Value"))
                End If

            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        ' Runs outside the Try above. ParseOutData and RunHTMLReport catch their own exceptions
        ' and report them through erMsg.
        If Not ParseOutData(mbShowAccountNumber, erMsg) Then
            erMsg = "Parse Data: " & erMsg
            Return False
        End If

        If Not RunHTMLReport(erMsg) Then
            erMsg = "Run HTML: " & erMsg
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the summary objects and the Expense / Reserve Expense trees from the per-period
    ''' budget tables. It requires mARDateRanges from RunReport, because table names and period
    ''' indexes come from each range's position in that list.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean

        Try
            Dim cc As PELRAVELObject

            ' Fresh lists on every call, so running the report twice does not add duplicate
            ' periods or accounts.
            mARSummaryObjects = New ArrayList()

            mExpense = New PELRAVELPrimaryType("Expense")
            mReserveExpense = New PELRAVELPrimaryType("Reserve Expense")

            ' Each primary type gets one cost center with ID 0 named "Period". The loop below
            ' always posts into the first cost center, so this single entry holds every account.
            ' It also makes AddPrimaryObjSection treat the section as single cost center.
            cc = New PELRAVELObject()
            cc.CostCenterID = 0
            cc.CostCenterName = "Period"
            mExpense.CostCenters.Add(cc)

            cc = New PELRAVELObject()
            cc.CostCenterID = 0
            cc.CostCenterName = "Period"
            mReserveExpense.CostCenters.Add(cc)

            Dim categoryObjectsAdded As New ArrayList

            ' The outer loop goes by period and the inner loop by account. An account's
            ' PeriodAmounts list therefore grows in period order, one entry per period in which
            ' the account appears.
            For Each dateRange As DateRangeObject In mARDateRanges

                ' The summary object is added before it is filled, so mARSummaryObjects stays
                ' index-aligned with mARDateRanges even if a period's table has no rows.
                Dim so As New SummaryObject
                mARSummaryObjects.Add(so)
                ' Every period gets the same fiscal-year starting balances; no balance is carried
                ' forward from the previous period here.
                so.StartingBalanceActual = mActualStartingBalance
                so.StartingBalanceBudget = mBudgetStartingBalance


                ' Only top-level rows (ParentID 0 or null) are walked, sorted by category then
                ' account number. Child rows are folded into their parent below and never get
                ' their own entry. A missing "BudgetedN" table throws, which is caught and
                ' returned as a parse error.
                For Each dr As DataRow In mDSBalances.Tables("Budgeted" & mARDateRanges.IndexOf(dateRange).ToString).Select("ParentID = 0  OR ParentID IS NULL", "CategoryName, AccountNumber")

                    Dim totBudgetBalance As Decimal
                    totBudgetBalance = AlmeVo.xNullFunctions.decNull(dr("BudgetedAmount"))
                    ' Child rows are matched on ParentID equal to this row's AccountID. Example: a
                    ' parent budgeted at 100 with children at 40 and 60 gives a total of 200,
                    ' filed under the parent's account and type.
                    Dim childbudRow() As DataRow = mDSBalances.Tables("Budgeted" & mARDateRanges.IndexOf(dateRange).ToString).Select("ParentID = " & AlmeVo.xNullFunctions.iNull(dr("AccountID")))
                    For Each cbr As DataRow In childbudRow
                        totBudgetBalance += AlmeVo.xNullFunctions.decNull(cbr("BudgetedAmount"))
                    Next

                    ' The total goes to ExpenseBudget when IsExpense holds, otherwise to
                    ' InflowBudget when IsIncome holds. A row passing neither test adds nothing to
                    ' the summary but can still reach the detail tree below.
                    If IsExpense(xNullFunctions.sNull(dr("AccountType"))) Then
                        so.ExpenseBudget += totBudgetBalance
                    ElseIf IsIncome(xNullFunctions.sNull(dr("AccountType"))) Then
                        so.InflowBudget += totBudgetBalance
                    End If

                    ' Balance-sheet types feed only the summary totals above; they are kept out of
                    ' the detail tree.
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"))) Then
                        '********** EXPENSE ITEMS **********************

                        Dim PrimObj As PELRAVELPrimaryType = Nothing
                        ' An expense type goes to mExpense and a reserve-expense type to
                        ' mReserveExpense. Any other non-balance-sheet type leaves PrimObj as
                        ' Nothing and is skipped.
                        If IsExpense(xNullFunctions.sNull(dr("AccountType"))) Then
                            PrimObj = mExpense
                        ElseIf IsReserveExpense(xNullFunctions.sNull(dr("AccountType"))) Then
                            PrimObj = mReserveExpense
                        End If

                        If PrimObj IsNot Nothing Then

                            ' Called for its effect on PrimObj's categories, using the row's data.
                            ' The returned category is not used further here.
                            Dim c As PELRAVELCategory = PrimObj.GetCategory(dr)

                            Dim CostCenter As PELRAVELObject = Nothing
                            ' Takes only the first cost center. With the single "Period" entry
                            ' added above, every account of this primary type lands there.
                            For Each cc In PrimObj.CostCenters
                                CostCenter = cc
                                Exit For
                            Next

                            If CostCenter IsNot Nothing Then

                                Dim ChildAcct As PELRAVELAccount = Nothing

                                ' An account already seen in an earlier period is updated in place
                                ' rather than added again. Each AccountID therefore appears once
                                ' per cost center.
                                ChildAcct = CostCenter.GetChildAccount(xNullFunctions.iNull(dr("AccountID")))

                                If ChildAcct IsNot Nothing Then

                                    Dim pa As New PELRAVELPeriodAmounts
                                    ' Looks for this period's entry on the existing account.
                                    ' Normally none exists yet, because each period's table is
                                    ' read only once.
                                    pa = ChildAcct.GetPeriodAmount(mARDateRanges.IndexOf(dateRange))
                                    ' Adds a new period entry carrying only BudgetTotal. An
                                    ' existing entry has its budget replaced, not added to, so a
                                    ' duplicate top-level row for the same account in one period
                                    ' keeps the last total.
                                    If pa Is Nothing Then
                                        pa = New PELRAVELPeriodAmounts
                                        pa.PeriodIndex = mARDateRanges.IndexOf(dateRange)
                                        pa.BudgetTotal = totBudgetBalance
                                        ChildAcct.PeriodAmounts.Add(pa)
                                    Else
                                        pa.BudgetTotal = totBudgetBalance
                                    End If

                                Else
                                    ' First sighting of the account: it is created with zero
                                    ' actual and YTD values and this period's budget as its first
                                    ' period entry.
                                    CostCenter.ChildAccounts.Add(CreateCCChildAccount(dr, 0.0, 0.0, totBudgetBalance, bShowAccountNumber, mARDateRanges.IndexOf(dateRange)))
                                End If

                            End If

                        End If 'Prim Obj

                    End If

                Next

            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Builds a detail account from a budget row plus one period entry holding the actual, budget
    ''' and period index given. PeriodIndex is declared Decimal and is passed an Integer index from
    ''' ParseOutData.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal BudgetAmount As Decimal, ByVal bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As PELRAVELAccount
        Try
            Dim ChildAcct As New PELRAVELAccount(bShowAccountNumber)

            ChildAcct.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"))
            ChildAcct.AccountName = AlmeVo.xNullFunctions.sNull(dr("AccountName"))
            ChildAcct.AccountNumber = AlmeVo.xNullFunctions.sNull(dr("AccountNumber"))
            ' Cost center ID 0 matches the single "Period" cost center that ParseOutData creates.
            ChildAcct.CostCenterID = 0
            ChildAcct.Total = TotBalance
            ChildAcct.YTDTotal = YTDTotBalance

            ' The account starts with exactly one period entry. Later periods are appended by
            ' ParseOutData through GetPeriodAmount and PeriodAmounts.Add.
            Dim pa As New PELRAVELPeriodAmounts
            pa.Total = TotBalance
            pa.BudgetTotal = BudgetAmount
            pa.PeriodIndex = PeriodIndex
            ChildAcct.PeriodAmounts.Add(pa)

            Return ChildAcct

        Catch ex As Exception
            ' Rethrows so the caller's Try reports the failure through erMsg.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Builds a detail account that carries only a YTD total and no period entries, so
    ''' GetPeriodAmount on it finds nothing for any period.
    ''' </summary>
    Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As PELRAVELAccount
        Try
            Dim ChildAcct As New PELRAVELAccount(bShowAccountNumber)

            ChildAcct.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"))
            ChildAcct.AccountName = AlmeVo.xNullFunctions.sNull(dr("AccountName"))
            ChildAcct.AccountNumber = AlmeVo.xNullFunctions.sNull(dr("AccountNumber"))
            ChildAcct.CostCenterID = 0
            ChildAcct.YTDTotal = totBalance

            Return ChildAcct

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Renders the full report into mHTML: a style block, then a detail table for mExpense, a page
    ''' break, then a summary table of per-period budget totals. It requires RunReport and
    ''' ParseOutData to have run, since it reads mARDateRanges, mARSummaryObjects and mExpense.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        Try

            Dim bThisYearOnly As Boolean = True
            Dim bLastYearOnly As Boolean = True
            Dim bThisAndLastYear As Boolean = True

            ' XHTML transitional document. The whole page is built in one StringBuilder and
            ' assigned to mHTML only at the end, so a failure part-way leaves mHTML unchanged.
            Dim HTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            HTML.Append("<head><title>")
            HTML.Append(ReportTitle)
            HTML.Append("</title>")
            HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
            HTML.Append("</script></head><body>")
            ' The class names defined here (account, lrBorders, endlrBorders, monthheader and so
            ' on) are the ones the table cells below and in AddTheadSection refer to. Renaming one
            ' requires changing both sides.
            HTML.Append("<style type=""text/css"">")

            HTML.Append(vbCrLf)
            HTML.Append("table.headerStyle {")
            HTML.Append(vbCrLf)
            HTML.Append("background-color: white;")
            HTML.Append(vbCrLf)
            HTML.Append("}")
            HTML.Append(vbCrLf)
            HTML.Append("table.headerStyle th {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
            HTML.Append("}")
            HTML.Append(vbCrLf)
            HTML.Append("table.headerStyle td {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            HTML.Append("}")
            HTML.Append(vbCrLf)
            HTML.Append("table.bodyStyle {")
            HTML.Append(vbCrLf)
            HTML.Append("background-color: white;")
            HTML.Append(vbCrLf)
            HTML.Append("}")
            HTML.Append(vbCrLf)
            HTML.Append("table.bodyStyle th {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            HTML.Append("cellpadding:0;")
            HTML.Append("border-style:groove;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:2px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:0px;}")
            HTML.Append(vbCrLf)
            HTML.Append("table.bodyStyle td.header {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            HTML.Append("}")
            HTML.Append(vbCrLf)
            HTML.Append("table.bodyStyle td {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            ' mso-number-format is a Microsoft Office style property; "\@" asks for cell text to
            ' be kept as text when the HTML is opened in Excel.
            HTML.Append("mso-number-format:\@;")

            HTML.Append(vbCrLf)
            HTML.Append("}")
            HTML.Append("table.bodyStyle td.total {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("border-style:groove;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:0px;}")
            HTML.Append("table.bodyStyle td.monthheader {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:right;border-color:black;")
            HTML.Append("border-style:solid;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:0px;}")
            HTML.Append("table.bodyStyle td.accountheader {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:left;border-color:black;")
            HTML.Append("border-style:solid;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append("table.bodyStyle td.endheader {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:left;border-color:black;")
            HTML.Append("border-style:solid;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append("table.bodyStyle td.altheader {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:right;border-color:black;")
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append("table.bodyStyle td.account {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:left;border-color:black;")
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append("table.bodyStyle td.accountb {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:left;border-color:black;")
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append("table.bodyStyle td.lrBorders {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:right;border-color:black;")
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append("table.bodyStyle td.lrbBorders {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:right;border-color:black;")
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append("table.bodyStyle td.bbBorders {")
            HTML.Append(vbCrLf)
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:right;border-color:black;")
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:0px;}")
            HTML.Append("table.bodyStyle td.lrCategory {")
            HTML.Append(vbCrLf)
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:left;border-color:black;")
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append("table.bodyStyle td.endlrBorders {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:right;border-color:black;")
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append("table.bodyStyle td.endlrbBorders {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;")
            HTML.Append("cellpadding:0;")
            HTML.Append("text-align:right;border-color:black;")
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            ' When printed, thead and tfoot repeat on every page, so the client name, title and
            ' column headings from AddTheadSection appear on each sheet.
            HTML.Append("@media print {")
            HTML.Append("thead {display: table-header-group;} ")
            HTML.Append("tfoot {display: table-footer-group;} ")
            HTML.Append("@page {size: landscape;} } ")
            HTML.Append(vbCrLf)
            HTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            HTML.Append("p.BorderAround {")
            HTML.Append("font-family:Arial;font-size:8pt;text-align:center;")
            HTML.Append("border-style:groove;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:2px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:2px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append("p.underline {")
            HTML.Append("cellpadding:0;")
            HTML.Append("border-style:groove;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:2px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:0px;} ")
            HTML.Append(vbCrLf)
            HTML.Append("p.break { page-break-after: always; }")
            HTML.Append(vbCrLf)
            HTML.Append("</style>")
            HTML.Append(vbCrLf)
            ' Outer layout table holding the detail table. The same wrapper is repeated for the
            ' summary page below.
            HTML.Append("<table width = ""100%"" border = ""0"">")
            HTML.Append(vbCrLf)
            HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

            ' Total column count: 2 × 12 periods + 3 = 27. AddTheadSection sizes its spans from
            ' this, for example 27 − 7 = 20 for the centred title cell.
            Dim PeriodCount As Integer = ((2 * mARDateRanges.Count) + 3)
            Dim Col1 = """18%"""

            ' Per-period width share: 72 / 12 = 6, giving "6%". Together with the 18% account
            ' column, twelve period columns and the YTD column use 18 + 72 + 6 = 96 percent.
            Dim Width As Double = Math.Round(72 / mARDateRanges.Count, 2)

            ' Width is wrapped in double quotes so it can be dropped directly into a width=
            ' attribute.
            Dim PeriodStdColWid As String = """" & Width.ToString & "%"""

            '****** THE HEADER SECTIONS ********
            AddTheadSection(HTML, PeriodCount)


            ' Only the Expense tree is rendered. The last three arguments land in the method's
            ' bContainsAccount, bContainsPeriod and bContainsYTD parameters.
            If Not AddPrimaryObjSection(mExpense, HTML, Col1, PeriodStdColWid, PeriodCount, Nothing, Nothing, bThisAndLastYear, bThisYearOnly, bLastYearOnly, erMsg) Then
                Return False
            End If

            HTML.Append("</table>")
            HTML.Append(vbCrLf)
            HTML.Append("</td></tr>")
            HTML.Append("</table>")
            HTML.Append(vbCrLf)
            ' The page break keeps the summary table on its own printed page after the expense
            ' detail.
            HTML.Append("<p class=""break"">&nbsp;</p>")

            HTML.Append("<table width = ""100%"" border = ""0"">")
            HTML.Append(vbCrLf)
            HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

            ' The summary table repeats the same header block, so its columns line up with the
            ' detail page.
            AddTheadSection(HTML, PeriodCount)

            Dim GainLoss As Decimal = 0.0
            Dim moreLess As Decimal = 0.0
            Dim priorCash As Decimal = 0.0

            Dim MoreLessTotal As Decimal = 0.0
            Dim bHigher As Boolean = True

            ' Sums InflowActual across all periods with its sign flipped. The result is the
            ' comparison figure for the Inflow row's YTD variance.
            For Each dateRng As DateRangeObject In mARDateRanges

                Dim sO As SummaryObject = CType(mARSummaryObjects.Item(mARDateRanges.IndexOf(dateRng)), SummaryObject)
                MoreLessTotal += sO.InflowActual * -1


            Next

            ' Invisible heading row that only fixes column widths: the account column, then a
            ' value cell and a 2px spacer per period, then the YTD and variance columns.
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<th align=""left"" width=")
            HTML.Append(Col1)
            HTML.Append("></th>")
            HTML.Append(vbCrLf)
            For Each dtR As DateRangeObject In mARDateRanges
                HTML.Append("<th align=""right"" width=")
                HTML.Append(PeriodStdColWid)
                HTML.Append("></th>")
                HTML.Append(vbCrLf)
                HTML.Append("<th align=""right"" width=""2px""></th>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<th width=")
            HTML.Append(PeriodStdColWid)
            HTML.Append("></th>")
            HTML.Append(vbCrLf)
            HTML.Append("<th width = ""2""></th>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")

            HTML.Append(vbCrLf)
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"" width=")
            HTML.Append(Col1)
            HTML.Append(">Inflow</td>")
            HTML.Append(vbCrLf)

            ' Inflow row: each period shows its InflowBudget, and moreLess collects the
            ' fiscal-year budget total that is shown in the YTD column.
            For Each dtR As DateRangeObject In mARDateRanges

                Dim sO As SummaryObject = CType(mARSummaryObjects.Item(mARDateRanges.IndexOf(dtR)), SummaryObject)
                HTML.Append("<td align=""right"" width=""")
                HTML.Append(PeriodStdColWid.ToString)
                HTML.Append(""">")
                HTML.Append(FormatCurrency(sO.InflowBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td width=""2px"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                moreLess += sO.InflowBudget

            Next

            Dim moreByDiff As Decimal = 0.0

            ' With bHigher True the difference is negated. Example: budgets summing to 1000 and
            ' InflowActual summing to −800 (so MoreLessTotal is 800) give (1000 − 800) × −1 =
            ' −200.
            moreByDiff = (moreLess - MoreLessTotal) * IIf(bHigher, -1, 1)

            Dim pct As Decimal = 0.0
            ' The ratio is only taken when the budget total is positive, so a zero total never
            ' causes a division.
            If moreLess > 0 Then
                pct = moreByDiff / moreLess
            End If

            ' Keeps the Inflow variance (−200 in the example) for the final "by" amount on the
            ' More/Less row.
            priorCash = IIf(bHigher, moreByDiff, (moreByDiff * -1))

            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatCurrency(moreLess, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">")
            HTML.Append(FormatCurrency(IIf(bHigher, moreByDiff, (moreByDiff * -1)), 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append("<tr><td class=""account"" width=")
            HTML.Append(Col1)
            HTML.Append(">&nbsp;</td>")
            ' The span of 24 covers the twelve period cells and their spacers. Blank separator
            ' rows use it to reach the two closing columns.
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            '***** with Expense
            moreLess = 0.0

            ' Resets the accumulators for the Expense row. bHigher False makes the variance below
            ' budget minus actual, without a sign flip.
            MoreLessTotal = 0.0
            bHigher = False

            ' Sums ExpenseActual over all periods, without changing its sign, as the Expense row's
            ' comparison figure.
            For Each dateRng As DateRangeObject In mARDateRanges

                Dim sO As SummaryObject = CType(mARSummaryObjects.Item(mARDateRanges.IndexOf(dateRng)), SummaryObject)
                MoreLessTotal += sO.ExpenseActual


            Next

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Expense</td>")
            HTML.Append(vbCrLf)

            ' Expense row: each period shows its ExpenseBudget, and moreLess gathers the
            ' fiscal-year budget total.
            For Each dtR As DateRangeObject In mARDateRanges

                Dim sO As SummaryObject = CType(mARSummaryObjects.Item(mARDateRanges.IndexOf(dtR)), SummaryObject)
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(sO.ExpenseBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
                moreLess += sO.ExpenseBudget

            Next

            moreByDiff = 0.0
            ' This value is replaced on the next line, so the variance shown comes from that line
            ' alone.
            moreByDiff = (moreLess + MoreLessTotal) - IIf(bHigher, (MoreLessTotal * -1), MoreLessTotal)

            ' With bHigher False this is budget minus actual. Example: budget 500 and actual 300
            ' give 200.
            moreByDiff = (moreLess - IIf(bHigher, (MoreLessTotal * -1), MoreLessTotal))
            If moreLess > 0 Then
                pct = moreByDiff / moreLess
            End If

            ' GainLoss is stored as the negated variance (−200 in the example). The "by" amount on
            ' the More/Less row reads it back.
            GainLoss = IIf(bHigher, moreByDiff, ((moreByDiff * -1)))

            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatCurrency(moreLess, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">")
            ' With bHigher False the variance is shown as computed, 200 in the example.
            HTML.Append(FormatCurrency(IIf(bHigher, (moreByDiff * -1), (moreByDiff)), 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")


            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Net</td>")
            HTML.Append(vbCrLf)

            ' Net row: each period's NetBudget as held by its SummaryObject; the YTD and variance
            ' cells stay blank.
            For Each dtR As DateRangeObject In mARDateRanges

                Dim sO As SummaryObject = CType(mARSummaryObjects.Item(mARDateRanges.IndexOf(dtR)), SummaryObject)
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(sO.NetBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next

            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            ' Running total for the Gain/Loss row, starting from zero rather than from a starting
            ' balance.
            Dim GainLossTotal As Decimal = 0.0

            '**** Gain/Loss ********
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Gain/Loss</td>")
            HTML.Append(vbCrLf)

            ' Gain/Loss is cumulative. Example: NetBudget values of 100, −30 and 50 show as 100,
            ' 70 and 120.
            For Each dtR As DateRangeObject In mARDateRanges

                Dim sO As SummaryObject = CType(mARSummaryObjects.Item(mARDateRanges.IndexOf(dtR)), SummaryObject)
                ' The cumulative figure is written back into each SummaryObject, so anything
                ' reading GainLossBudget after this loop sees the running total up to that period.
                GainLossTotal += sO.NetBudget
                sO.GainLossBudget = GainLossTotal

                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(sO.GainLossBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next

            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            ' The labels "Position", "Different", "Expected" and "by" sit one per row down the YTD
            ' column of the last four row pairs, with the amount beside "by".
            HTML.Append("<td class=""lrBorders"">Position</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")


            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Cash</td>")
            HTML.Append(vbCrLf)

            ' Cash row: each period's CashBalanceBudget as held by its SummaryObject.
            For Each dtR As DateRangeObject In mARDateRanges

                Dim sO As SummaryObject = CType(mARSummaryObjects.Item(mARDateRanges.IndexOf(dtR)), SummaryObject)
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(sO.CashBalanceBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next

            HTML.Append("<td class=""lrBorders"">Different</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">Expected</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            '*** MORE/LESS (end)             

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">More/Less</td>")
            HTML.Append(vbCrLf)

            ' More/Less row: each period's MoreLess value from its SummaryObject.
            For Each dtR As DateRangeObject In mARDateRanges

                Dim sO As SummaryObject = CType(mARSummaryObjects.Item(mARDateRanges.IndexOf(dtR)), SummaryObject)
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(sO.MoreLess, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next

            HTML.Append("<td class=""lrBorders"">by</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">")
            ' This is −GainLoss + priorCash, that is, the Expense variance plus the Inflow
            ' variance. With the examples above: 200 + (−200) = 0.
            HTML.Append(FormatCurrency(((GainLoss * -1) - (priorCash * -1)), 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            HTML.Append("</table>")
            HTML.Append(vbCrLf)
            HTML.Append("</td></tr></table>")

            HTML.Append(vbCrLf)
            HTML.Append("</body></html>")

            ' Assigned only after the whole page has been built without error.
            mHTML = HTML.ToString

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try


        Return True

    End Function

    ''' <summary>
    ''' Writes the thead shared by both tables (client name, title, estimated opening cash, column
    ''' headings) and a tfoot closing row. The caller's totColumnCount must match the real column
    ''' count, or the spans no longer line up.
    ''' </summary>
    Private Sub AddTheadSection(ByRef HTML As StringBuilder, ByVal totColumnCount As Integer)

        HTML.Append("<thead>")
        HTML.Append("<tr>")
        ' Three blank leading columns, a centred span of totColumnCount − 7 and four trailing
        ' columns add up to the full width: 3 + 20 + 4 = 27.
        HTML.Append("<td colspan = 3>&nbsp;</td>")
        HTML.Append("<td class=""header""  colspan=""")
        ' The client name is inserted without HTML encoding.
        HTML.Append((totColumnCount - 7).ToString)
        HTML.Append("""" & ">")
        HTML.Append(mClientName)
        HTML.Append("</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=""4"" align=""right"">&nbsp;</td>")
        HTML.Append("</tr>")
        HTML.Append("<tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan = 3></td>")
        HTML.Append("<td class=""header""  colspan=""")
        HTML.Append((totColumnCount - 7).ToString)
        HTML.Append("""" & ">")
        HTML.Append(ReportTitle)
        HTML.Append("</td>")
        HTML.Append(vbCrLf)
        ' The four trailing columns hold the estimated opening cash balance, using the budget
        ' starting balance read in RunReport.
        HTML.Append("<td colspan=""4"" align=""right"">Cash Balance Est ")
        ' One minute before the fiscal-year start falls on the previous day, so the date shown is
        ' the last day before the first period.
        HTML.Append(mPostingStart.AddMinutes(-1).ToShortDateString)
        HTML.Append("  ")
        HTML.Append(FormatCurrency(mBudgetStartingBalance, 2))
        HTML.Append("</td>")
        HTML.Append(vbCrLf)
        HTML.Append("</tr>")
        HTML.Append(vbCrLf)
        ' Blank spacer row spanning all columns between the title block and the column headings.
        HTML.Append("<tr><td colspan=""")
        HTML.Append(totColumnCount.ToString)
        HTML.Append("""" & ">&nbsp;</td></tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<tr class=""outerborder"">")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""accountheader"">Account</td>")
        HTML.Append(vbCrLf)

        ' One heading per period using its DateRangeString, followed by an empty cell over the
        ' spacer column.
        For Each dtr As DateRangeObject In mARDateRanges

            HTML.Append("<td class=""monthheader"">")
            HTML.Append(dtr.DateRangeString)
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""monthheader"">&nbsp;</td>")
            HTML.Append(vbCrLf)
        Next

        ' The last two columns are the fiscal-year total and its variance ("Over/Under"). The row
        ' builders fill them with lrBorders and endlrBorders cells.
        HTML.Append("<td class=""altheader"">Yr To Date</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""endheader"">Over/Under</td>")
        HTML.Append(vbCrLf)
        HTML.Append("</tr>")
        HTML.Append(vbCrLf)
        HTML.Append("</thead>")

        HTML.Append(vbCrLf)
        ' The footer row draws the bottom border under the account, period and closing columns.
        ' Its span of 24 assumes twelve periods.
        HTML.Append("<tfoot>")
        HTML.Append("</tr>")
        HTML.Append("<tr><td class=""accountb"">&nbsp;</td>")
        HTML.Append("<td class=""bbBorders"" colspan=""24"">&nbsp;</td>")
        HTML.Append("<td class=""lrbBorders"">&nbsp;</td>")
        HTML.Append("<td class=""endlrbBorders"">&nbsp;</td>")
        HTML.Append("</tr>")
        HTML.Append("</tfoot>")

    End Sub

    ''' <summary>
    ''' Renders one primary type's categories and account types as row pairs. The first row of a
    ''' pair holds per-period budgets, the YTD budget and the over/under amount. The second holds
    ''' the truncated account name, blank period cells, the YTD actual and the percentage variance.
    ''' The dt, arColumns and three flag parameters are not read here.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As PELRAVELPrimaryType, ByRef HTML As StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean
        Try
            ' More than one cost center adds named cost-center heading columns. ParseOutData gives
            ' each type one cost center, so for its trees this is False.
            Dim bMultiCostCenter As Boolean = (PrimObj.CostCenters.Count > 1)
            Dim bIsIncome As Boolean = False
            ' A name containing "income" flips the signs of the actual and variance figures.
            ' "Expense" and "Reserve Expense" do not match, so their figures are shown unflipped.
            If PrimObj.Name.Trim.ToLower.Contains("income") Then
                bIsIncome = True
            End If

            ' Width-setting heading row, laid out like the summary table's, with an optional
            ' "Total" heading when there are several cost centers.
            HTML.Append("<tr>")
            HTML.Append("<th align=""left"" width=")
            HTML.Append(col1Width)
            HTML.Append("></th>")

            If bMultiCostCenter Then
                For Each cc As PELRAVELObject In PrimObj.CostCenters
                    HTML.Append("<th align=""right"" width=")
                    HTML.Append(standardColWid)
                    HTML.Append(">")
                    HTML.Append(cc.CostCenterName)
                    HTML.Append("</th>")
                Next
            End If

            For Each dtR As DateRangeObject In mARDateRanges
                HTML.Append("<th align=""right"" width=")
                HTML.Append(standardColWid)
                HTML.Append("></th>")
                HTML.Append("<th align=""right"" width=""2px""></th>")
            Next

            HTML.Append("<th width=")
            HTML.Append(standardColWid)
            HTML.Append(">")
            HTML.Append(IIf(bMultiCostCenter, "Total", ""))
            HTML.Append("</th>")
            HTML.Append("<th width = ""2""></th>")

            If bMultiCostCenter Then
                For Each cc As PELRAVELObject In PrimObj.CostCenters
                    HTML.Append("<th align=""right"" width=")
                    HTML.Append(standardColWid)
                    HTML.Append(">")
                    HTML.Append(cc.CostCenterName)
                    HTML.Append("</th>")
                Next
            End If

            HTML.Append("</tr>")

            ' Holds one cell's budget; reset before each period so that a period without data
            ' prints zero.
            Dim CCGTotal As Decimal = 0.0

            ' Categories and account types come from PrimObj's own collections, filled through
            ' GetCategory in ParseOutData. The amounts come from the matching ChildAccounts of
            ' each cost center.
            For Each c As PELRAVELCategory In PrimObj.Categories

                CCGTotal = 0

                ' Category heading row: bold name, a blank span across the period columns, and
                ' empty closing columns.
                HTML.Append("<tr><td class=""lrCategory"" colspan=""1""><b>")
                HTML.Append(c.CategoryName)
                HTML.Append("</b></td>")
                HTML.Append("<td class=""lrCategory"" colspan=""24""></b></td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")

                ' Sorts the category's own list in place, using the account type's ordering,
                ' before its rows are written.
                c.AccountTypes.Sort()

                ' Each account type is matched to detail accounts by AccountID, since categories
                ' hold types and cost centers hold the amounts.
                For Each at As PELRAVELAccountType In c.AccountTypes

                    HTML.Append("<tr>")
                    HTML.Append("<td class=""account"">")
                    HTML.Append(at.AccountNumber1)
                    HTML.Append("</td>")

                    ' Per-type accumulators. GrandTotal gathers actual totals and grandTotalYTD
                    ' gathers budget totals, across every period and cost center.
                    Dim GrandTotal As Decimal = 0.0
                    Dim grandTotalYTD As Decimal = 0.0
                    Dim grandTotalVar As Decimal = 0.0
                    Dim PercentChange As Decimal = 0.0

                    ' YTD, variance and the closing of both rows sit inside this loop, so each
                    ' cost center yields its own row pair. With the single "Period" cost center,
                    ' that is one pair per account type.
                    For Each o As PELRAVELObject In PrimObj.CostCenters

                        For Each dtR As DateRangeObject In mARDateRanges

                            ' Only the first account whose AccountID matches is used, through Exit
                            ' For, so duplicates in ChildAccounts are not added twice.
                            CCGTotal = 0
                            For Each a As PELRAVELAccount In o.ChildAccounts
                                If a.AccountID = at.AccountID Then
                                    ' The period index is the range's position in mARDateRanges,
                                    ' matching the PeriodIndex that ParseOutData stored.
                                    Dim thisPeriodSet As PELRAVELPeriodAmounts = a.GetPeriodAmount(mARDateRanges.IndexOf(dtR))
                                    ' An account with no entry for a period leaves CCGTotal at 0,
                                    ' so that cell prints as zero currency.
                                    If thisPeriodSet Is Nothing Then
                                        Exit For
                                    End If
                                    CCGTotal += thisPeriodSet.BudgetTotal

                                    ' The YTD budget is the sum of the periods just printed.
                                    ' Example: twelve periods of 100 give 1200.
                                    grandTotalYTD += thisPeriodSet.BudgetTotal
                                    GrandTotal += thisPeriodSet.Total

                                    Exit For

                                End If
                            Next


                            HTML.Append("<td align=""right"">")
                            HTML.Append(FormatCurrency(CCGTotal, 2))
                            HTML.Append("</td>")
                            HTML.Append("<td>&nbsp</td>")

                        Next

                        ' YTD budget cell; its value has already built up over every period of
                        ' this cost center.
                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append(FormatCurrency(grandTotalYTD, 2))
                        HTML.Append("</td>")

                        ' For non-income types this is budget minus actual. Example: YTD budget
                        ' 1200 and actual 900 give 300.
                        grandTotalVar = grandTotalYTD - IIf(bIsIncome, (GrandTotal * -1), GrandTotal)
                        ' The percentage is only computed for a positive YTD budget; zero or
                        ' negative budgets show 0%. In the example, 300 / 1200 = 0.25.
                        If grandTotalYTD > 0 Then
                            PercentChange = grandTotalVar / grandTotalYTD
                        Else
                            PercentChange = 0
                        End If

                        HTML.Append("<td class=""endlrBorders"">")
                        ' For non-income types the variance is negated before display, so the
                        ' example shows −300 in the Over/Under column.
                        HTML.Append(FormatCurrency(IIf(bIsIncome, (grandTotalVar), (grandTotalVar * -1)), 2))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")

                        HTML.Append("<tr>")
                        Dim AcctN As String = at.AccountName1
                        ' Names are cut to 28 characters to keep the account column from wrapping;
                        ' shorter names pass through unchanged.
                        If AcctN.Length > 28 Then AcctN = AcctN.Substring(0, 28)
                        HTML.Append("<td class=""account"">")
                        HTML.Append(AcctN)
                        HTML.Append("</td>")

                        ' The loop finds each period's actual amount, but every period cell of
                        ' this second row is written without a value.
                        For Each dtR As DateRangeObject In mARDateRanges

                            CCGTotal = 0
                            For Each a As PELRAVELAccount In o.ChildAccounts
                                If a.AccountID = at.AccountID Then
                                    Dim thisPeriodSet As PELRAVELPeriodAmounts = a.GetPeriodAmount(mARDateRanges.IndexOf(dtR))
                                    If thisPeriodSet Is Nothing Then
                                        Exit For
                                    End If
                                    CCGTotal += thisPeriodSet.Total
                                    Exit For
                                End If
                            Next
                            HTML.Append("</td>")
                            HTML.Append("<td align=""right""></td>")
                            HTML.Append("<td>&nbsp</td>")

                        Next

                        ' YTD actual, negated only for income types. ParseOutData writes 0.0 into
                        ' Total when it creates an account's first period entry.
                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append(FormatCurrency(IIf(bIsIncome, (GrandTotal * -1), (GrandTotal)), 2))
                        HTML.Append("</td>")

                        HTML.Append("<td class=""endlrBorders"">")
                        ' For non-income types the percentage is negated to match the Over/Under
                        ' sign, so the example shows −25.00%.
                        HTML.Append(FormatPercent(IIf(bIsIncome, (PercentChange), (PercentChange * -1)), 2))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")

                        ' Blank separator row after each account pair, spanning the 24 period
                        ' cells.
                        HTML.Append("<tr><td class=""account"">&nbsp;</td>")
                        HTML.Append("<td colspan=""24"">&nbsp;</td>")
                        HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                        HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                        HTML.Append("</tr>")
                    Next
                Next
            Next


        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Landscape = True
        Landscape = True
        Return True

    End Function

    ''' <summary>
    ''' Per-period and YTD net line for a pair of primary types. Income and expense cost centers are
    ''' paired by position, so PrimObjExpense must have at least as many cost centers as
    ''' PrimObjIncome. Every amount is negated before formatting.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As String, ByVal PrimObjIncome As PELRAVELPrimaryType,
                                 ByVal PrimObjExpense As PELRAVELPrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)

        Dim YTDTotal As Decimal = 0
        ' The cost-center count is taken from the income side only. It decides whether
        ' per-cost-center YTD cells are written.
        Dim bMultiCostCenter As Boolean = (PrimObjIncome.CostCenters.Count > 1)

        HTML.Append("<"c)
        HTML.Append("<"c)
        HTML.Append(NetLabel)
        HTML.Append("<"c)

        ' For each cost center and each period, the income and expense period totals are added
        ' into one monthly net.
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim ccInc As PELRAVELObject = CType(PrimObjIncome.CostCenters.Item(i), PELRAVELObject)
            Dim ccExp As PELRAVELObject = CType(PrimObjExpense.CostCenters.Item(i), PELRAVELObject)

            For Each dtR As DateRangeObject In mARDateRanges
                ' YTDTotal is reset for every period, so each period cell shows that month's
                ' combined total rather than a running sum.
                YTDTotal = 0
                Dim CCMonthTotal As Decimal = ccInc.PeriodCostCenterTotal(mARDateRanges.IndexOf(dtR)) +
                       ccExp.PeriodCostCenterTotal(mARDateRanges.IndexOf(dtR))

                YTDTotal += CCMonthTotal
                HTML.Append("<"c)
                ' Example: an income period total of −500 and an expense period total of 300 give
                ' −200, which is shown as 200.
                HTML.Append(FormatCurrency(YTDTotal * -1, 2))
                HTML.Append("<"c)
                HTML.Append("<"c)
            Next


        Next

        ' Second pass: the fiscal-year net, summed over all cost centers from each one's
        ' YTDCostCenterTotal.
        YTDTotal = 0
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim ccInc As PELRAVELObject = CType(PrimObjIncome.CostCenters.Item(i), PELRAVELObject)
            Dim ccExp As PELRAVELObject = CType(PrimObjExpense.CostCenters.Item(i), PELRAVELObject)

            Dim ccTotal As Decimal = ccInc.YTDCostCenterTotal + ccExp.YTDCostCenterTotal
            YTDTotal += ccTotal
            ' Per-cost-center YTD cells appear only when there are several cost centers; the
            ' combined YTD total is always written.
            If bMultiCostCenter Then
                HTML.Append("<"c)
                HTML.Append(FormatCurrency(ccTotal * -1, 2))
                HTML.Append("<"c)
            End If

        Next

        ' Closing cell with the negated combined YTD net over every cost center.
        HTML.Append("<"c)
        HTML.Append(FormatCurrency(YTDTotal * -1, 2))
        HTML.Append("<"c)
        HTML.Append("<"c)

    End Sub

    ''' <summary>
    ''' Same layout as AddNetIncomeLine, but over four primary types (income, expense, reserve
    ''' income, reserve expense) and labelled with mNetIncomeLabel. All four must have at least as
    ''' many cost centers as PrimObjIncome, because they are paired by position.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As String, ByVal PrimObjIncome As PELRAVELPrimaryType,
                                 ByVal PrimObjExpense As PELRAVELPrimaryType, ByVal PrimObjResIncome As PELRAVELPrimaryType, ByVal PrimObjResExpense As PELRAVELPrimaryType, ByRef dt As DataTable)

        Dim YTDTotal As Decimal = 0
        ' As in AddNetIncomeLine, the income side alone decides whether per-cost-center cells are
        ' written.
        Dim bMultiCostCenter As Boolean = (PrimObjIncome.CostCenters.Count > 1)

        HTML.Append("<"c)
        HTML.Append("<"c)
        HTML.Append(mNetIncomeLabel)
        HTML.Append("<"c)

        ' Per-period net: the four types' period totals for the same cost center position are
        ' added together.
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim ccInc As PELRAVELObject = CType(PrimObjIncome.CostCenters.Item(i), PELRAVELObject)
            Dim ccExp As PELRAVELObject = CType(PrimObjExpense.CostCenters.Item(i), PELRAVELObject)
            Dim ccResIncome As PELRAVELObject = CType(PrimObjResIncome.CostCenters.Item(i), PELRAVELObject)
            Dim ccResExpense As PELRAVELObject = CType(PrimObjResExpense.CostCenters.Item(i), PELRAVELObject)

            For Each dtR As DateRangeObject In mARDateRanges
                YTDTotal = 0
                ' Example: period totals of −500, 300, −50 and 20 give −230, which is shown as
                ' 230.
                Dim CCMonthTotal As Decimal = ccInc.PeriodCostCenterTotal(mARDateRanges.IndexOf(dtR)) +
                        ccExp.PeriodCostCenterTotal(mARDateRanges.IndexOf(dtR)) + ccResIncome.PeriodCostCenterTotal(mARDateRanges.IndexOf(dtR)) +
                        ccResExpense.PeriodCostCenterTotal(mARDateRanges.IndexOf(dtR))

                YTDTotal += CCMonthTotal
                ' Several cost centers add a per-cost-center monthly cell ahead of the combined
                ' cell. Both hold the same value here, because YTDTotal was just reset.
                If bMultiCostCenter Then
                    HTML.Append("<"c)
                    HTML.Append(FormatCurrency(CCMonthTotal * -1, 2))
                    HTML.Append("<"c)
                End If

                HTML.Append("<"c)
                HTML.Append(FormatCurrency(YTDTotal * -1, 2))
                HTML.Append("<"c)
                HTML.Append("<"c)
            Next


        Next

        ' Fiscal-year pass: each cost center's four YTD totals are summed, then added across all
        ' cost centers.
        YTDTotal = 0
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim ccInc As PELRAVELObject = CType(PrimObjIncome.CostCenters.Item(i), PELRAVELObject)
            Dim ccExp As PELRAVELObject = CType(PrimObjExpense.CostCenters.Item(i), PELRAVELObject)
            Dim ccResIncome As PELRAVELObject = CType(PrimObjResIncome.CostCenters.Item(i), PELRAVELObject)
            Dim ccResExpense As PELRAVELObject = CType(PrimObjResExpense.CostCenters.Item(i), PELRAVELObject)

            ' Example: YTD totals of −6000, 3600, −600 and 240 give −2760 for that cost center,
            ' shown as 2760.
            Dim ccTotal As Decimal = ccInc.YTDCostCenterTotal + ccExp.YTDCostCenterTotal + ccResIncome.YTDCostCenterTotal +
                ccResExpense.YTDCostCenterTotal
            YTDTotal += ccTotal
            If bMultiCostCenter Then
                HTML.Append("<"c)
                HTML.Append(FormatCurrency(ccTotal * -1, 2))
                HTML.Append("<"c)
            End If
        Next

        ' Closing cell with the negated combined YTD net across every cost center and all four
        ' types.
        HTML.Append("<"c)
        HTML.Append(FormatCurrency(YTDTotal * -1, 2))
        HTML.Append("<"c)
        HTML.Append("<"c)

    End Sub


    ''' <summary>
    ''' Fixed display name for this report type.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            ReportName = "Budget Detail"
        End Get
    End Property
End Class
End Namespace
