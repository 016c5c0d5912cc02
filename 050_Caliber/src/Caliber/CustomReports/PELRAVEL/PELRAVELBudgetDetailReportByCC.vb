' Builds a landscape HTML budget report with a detail section and a summary section for each cost
' center that has a positive budget figure. RunReport collects the distinct cost centers from the
' input DataSet and adds an ID 0 "None" entry. It gives each cost center twelve monthly date
' ranges from the fiscal-year start and reads starting balances from the "NVP" table. ParseOutData
' then reads the per-period tables "Budgeted0" to "Budgeted11" and fills one SummaryObject per
' period plus per-account period amounts under the Expense and Reserve Expense types.
' RunHTMLReport writes the stylesheet and calls GenerateHTML for each shown cost center, which
' uses AddTheadSection and AddPrimaryObjSection. ParseOutData must run before RunHTMLReport,
' because the HTML methods only read what it built.
Imports System.ComponentModel
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports System.Text

Namespace Caliber.CustomReports.PELRAVEL
''' <summary>
''' Report of type BudgetDetail. The constructor and RunReport fill its state, and the HTML methods
''' read that state in the order RunReport calls them.
''' </summary>
Public Class PELRAVELBudgetDetailReportByCC
    Inherits ReportBase

    ''' <summary>
    ''' Input data. The code reads a "CostCenters" table (CostCenterID, CostCenterName), an "NVP"
    ''' table (Name, Value, optional CCID) and one "Budgeted&lt;n&gt;" table per period. The period
    ''' tables have ParentID, CostCenterID, AccountID, AccountType, BudgetedAmount, CategoryName,
    ''' AccountNumber and AccountName columns.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' Fiscal-year start month. It is used as the month argument of a Date, so a value outside 1 to
    ''' 12 makes RunReport throw before any output is built.
    ''' </summary>
    Private mFYMonth As Integer = 1
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    ''' <summary>
    ''' The constructor sets this to midnight of the start date. RunReport replaces it with the
    ''' first day of the fiscal year, and AddTheadSection shows the day before it as the
    ''' cash-balance date.
    ''' </summary>
    Private mPostingStart As Date
    ''' <summary>
    ''' Set to the last second of the end date. Only its year and month are read later, to choose
    ''' which fiscal year the twelve ranges cover.
    ''' </summary>
    Private mPostingEnd As Date
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' Cost centers as ID/name pairs. The ID 0 "None" entry always comes first, followed by each
    ''' distinct ID from the "CostCenters" table.
    ''' </summary>
    Private mCostCenters As List(Of ComboObj)
    ''' <summary>
    ''' One object per entry of mCostCenters, in the same order. ParseOutData and RunHTMLReport both
    ''' walk it in this order.
    ''' </summary>
    Private mCostCenterObjects As List(Of PELRAVELCostCenterObject)

    ''' <summary>
    ''' Copies the report settings into fields. Neither start date nor end date is checked against
    ''' the other here.
    ''' </summary>
    Public Sub New(ByVal cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String,
                   ByVal sReportName As String, ByVal dStartDate As Date, ByVal dEndDate As Date,
                   ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String,
                   ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal dsInput As DataSet)

        ' The base class receives the connection parameters and the BudgetDetail report type.
        MyBase.New(cp, AlmeVo.Enums.ReportTypes.BudgetDetail)

        mClientID = iClientID
        mClientName = sClientName
        ' The title is the end date's year followed by " - Budget Detail Report".
        ReportTitle = dEndDate.Year.ToString + " - Budget Detail Report"

        ReportTitle = Me.ReportTitle
        ' The time parts are set so that the range covers whole days, from midnight of the start
        ' day to 23:59:59 of the end day.
        mPostingStart = New Date(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        mPostingEnd = New Date(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mDSBalances = dsInput
        mFYMonth = FYSTartMonth
        ' Landscape matches the "@page {size: landscape;}" rule that RunHTMLReport writes into the
        ' print stylesheet.
        Landscape = True

        Landscape = True

    End Sub
    ''' <summary>
    ''' Builds the cost-center list, the date ranges and the starting balances, then calls
    ''' ParseOutData and RunHTMLReport in that order. It returns False with erMsg from the first
    ''' step that fails, and only then.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        'need to get cost centers
        mCostCenters = New List(Of ComboObj)
        ' IDs already added from the table. A repeated CostCenterID keeps the name from its first
        ' row.
        Dim addedCostCenterIDs As New List(Of Integer)

        ' ID 0 is not put into addedCostCenterIDs. A "CostCenters" row whose ID is 0 therefore
        ' adds a second entry with ID 0.
        mCostCenters.Add(New ComboObj(0, "None"))


        ' A missing "CostCenters" table makes this line throw. That exception is not caught inside
        ' RunReport.
        For Each dr As DataRow In mDSBalances.Tables("CostCenters").Rows
            Dim CCID As Integer = iNull(dr("CostCenterID"),, True)
            Dim CCname As String = sNull(dr("CostCenterName"),, True)
            Dim obj As ComboObj = New ComboObj(CCID, CCname)
            If Not addedCostCenterIDs.Contains(obj.ID) Then
                addedCostCenterIDs.Add(obj.ID)
                mCostCenters.Add(obj)
            End If
        Next


        mCostCenterObjects = New List(Of PELRAVELCostCenterObject)

        'build a list of date ranges for the report.
        For Each co As ComboObj In mCostCenters
            ' Fiscal-year start: if the start month is later than the end month, the fiscal year
            ' began in the previous calendar year. For example, start month 7 with an end in month
            ' 3 of year Y gives the 1st of month 7 in year Y-1. Start month 1 with the same end
            ' gives the 1st of month 1 in year Y, and equal months give the 1st of the end month.
            Dim year As Integer = mPostingEnd.Year
            Dim month As Integer = mPostingEnd.Month
            If mFYMonth > mPostingEnd.Month Then
                year = mPostingEnd.Year - 1
            End If
            Dim d As Date = New Date(year, mFYMonth, 1, 0, 0, 0)
            d.AddMinutes(-1)
            ' The same value is assigned on every pass of the loop. What stays in the field
            ' afterwards is midnight on the fiscal-year start day.
            mPostingStart = d
            Dim dStart As Date = mPostingStart

            Dim cCenter As New PELRAVELCostCenterObject(co.ID, co.Text)

            ' Twelve consecutive one-month ranges. Each starts on the 1st and ends on the day
            ' before the next 1st, so a start of the 1st of month 7 gives month 7 through month 6
            ' of the next year. Because dStart always falls on the 1st, AddMonths never clamps the
            ' day.
            For i = 0 To 11
                Dim doRange As New DateRangeObject(dStart, dStart.AddMonths(1).AddDays(-1))
                ' The position of a range in ARDateRanges, 0 to 11, is later used both as the
                ' suffix of the "Budgeted" table name and as the stored period index.
                cCenter.ARDateRanges.Add(doRange)
                dStart = dStart.AddMonths(1)
            Next

            mCostCenterObjects.Add(cCenter)

            'get the starting balances for the cost center
            If mDSBalances.Tables("NVP").Columns.Contains("CCID") Then
                Dim adrRows() As DataRow = mDSBalances.Tables("NVP").Select("CCID = " & iNull(co.ID, 1, True))

                For Each dr As DataRow In adrRows
                    Dim dname As String = sNull(dr("Name"),, True)
                    ' Names other than the two starting-balance names are ignored. A cost center
                    ' with no matching row keeps whatever starting balance the object was created
                    ' with.
                    Select Case dname
                        Case "ActualStartingBalance"
                            cCenter.ActualStartingBalance = decNull(dr("Value"))
                        Case "BudgetStartingBalance"
                            cCenter.BudgetStartingBalance = decNull(dr("Value"))
                    End Select
                Next
            Else
                For Each dr As DataRow In mDSBalances.Tables("NVP").Rows
                    Dim dname As String = sNull(dr("Name"),, True)
                    Select Case dname

                        Case "ActualStartingBalance"
                            cCenter.ActualStartingBalance = decNull(dr("Value"))
                        Case "BudgetStartingBalance"
                            cCenter.BudgetStartingBalance = decNull(dr("Value"))
                    End Select
                Next
            End If
        Next

        ' ParseOutData creates the summary objects and account amounts that RunHTMLReport reads.
        ' If it fails, the HTML step is not run.
        If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False

        If Not RunHTMLReport(erMsg) Then Return False

        Return True

    End Function
    ''' <summary>
    ''' For each cost center, it creates one SummaryObject per date range, in the same order, so
    ''' index n of ARSummaryObjects belongs to range n. It reads the top-level rows of that period's
    ''' table, adds each row's direct children to its budget, and adds the result to the period's
    ''' inflow or expense budget. Expense and reserve-expense rows are also stored as per-account
    ''' period amounts. Any exception ends the whole run with erMsg set and returns False; objects
    ''' filled before the failure keep their values.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
        Try

            For Each cCenter As PELRAVELCostCenterObject In mCostCenterObjects
                ' New collections on each run keep a repeated call from adding a second set of
                ' summaries or accounts.
                cCenter.ARSummaryObjects = New ArrayList

                cCenter.Expense = New PELRAVELPrimaryType("Expense")
                cCenter.ReserveExpense = New PELRAVELPrimaryType("Reserve Expense")
                'add the heading value.
                Dim obj As New PELRAVELObject
                ' A heading entry named "Period" with ID 0 is the only entry added to each type's
                ' CostCenters here. Every account amount below is stored under it.
                obj.CostCenterID = 0
                obj.CostCenterName = "Period"

                cCenter.Expense.CostCenters.Add(obj)

                obj = New PELRAVELObject
                obj.CostCenterID = 0
                obj.CostCenterName = "Period"

                cCenter.ReserveExpense.CostCenters.Add(obj)
                Dim dr As DataRow

                For Each da As DateRangeObject In cCenter.ARDateRanges

                    Dim aro As New SummaryObject
                    cCenter.ARSummaryObjects.Add(aro)
                    ' Every period of a cost center carries the same starting balances. They are
                    ' not rolled forward from period to period here.
                    aro.StartingBalanceActual = cCenter.ActualStartingBalance
                    aro.StartingBalanceBudget = cCenter.BudgetStartingBalance

                    'get the periodic balances.
                    Dim adr() As DataRow = mDSBalances.Tables("Budgeted" & cCenter.ARDateRanges.IndexOf(da).ToString).Select("(ParentID = 0  OR ParentID IS NULL) AND CostCenterID = " & iNull(cCenter.CostCenterID, 1, True),
                                                                                                                   "CategoryName, AccountNumber")

                    For Each dr In adr

                        If iNull(dr("CostCenterID"),, True) = cCenter.CostCenterID Then
                            ' The parent's own budget is the base amount. The loop that follows
                            ' adds the budgets of its direct children.
                            Dim td As Decimal = decNull(dr("BudgetedAmount"))

                            'now we need to get all of the child accounts for which this child account (or parent account) is a master account.
                            Dim adrChildren() As DataRow = mDSBalances.Tables("Budgeted" & cCenter.ARDateRanges.IndexOf(da).ToString).Select("ParentID = " & iNull(dr("AccountID"),, True) _
                                        & " AND CostCenterID = " & iNull(cCenter.CostCenterID, 1, True))

                            'now we need to add the total of all of them
                            For Each drNew As DataRow In adrChildren

                                td += decNull(drNew("BudgetedAmount"))

                            Next

                            ' The first matching test decides where the amount goes. A row that is
                            ' neither expense nor income adds to neither summary total.
                            If IsExpense(sNull(dr("AccountType"),, True)) Then
                                aro.ExpenseBudget += td
                            ElseIf IsIncome(sNull(dr("AccountType"),, True)) Then
                                aro.InflowBudget += td

                            End If
                            ' Balance-sheet rows can still count toward the totals above, but they
                            ' get no detail line.
                            If Not IsBalanceSheetItem(sNull(dr("AccountType"),, True)) Then

                                Dim p As PELRAVELPrimaryType = Nothing


                                ' Only expense and reserve-expense rows get a detail line. For any
                                ' other type p stays Nothing and the row is skipped here.
                                If IsExpense(sNull(dr("AccountType"),, True)) Then
                                    p = cCenter.Expense
                                ElseIf IsReserveExpense(sNull(dr("AccountType"),, True)) Then
                                    p = cCenter.ReserveExpense
                                End If
                                If Not p Is Nothing Then
                                    ' The row is passed to the type before its amount is stored
                                    ' under the type's first cost-center entry.
                                    p.GetCategory(dr)

                                    Dim cc As PELRAVELObject = Nothing

                                    ' Takes the first entry of CostCenters, which is the "Period"
                                    ' heading object added above.
                                    For Each obj In p.CostCenters
                                        cc = obj
                                        Exit For
                                    Next

                                    If Not cc Is Nothing Then
                                        Dim pelravelAc As PELRAVELAccount = Nothing
                                        ' The account is found by its AccountID. When the account
                                        ' already exists, this period's budget is set rather than
                                        ' added, so a second top-level row for the same account
                                        ' and period replaces the first amount.
                                        pelravelAc = cc.GetChildAccount(iNull(dr("AccountID"),, True))

                                        If Not pelravelAc Is Nothing Then
                                            Dim mpa As New PELRAVELPeriodAmounts

                                            mpa = pelravelAc.GetPeriodAmount(cCenter.ARDateRanges.IndexOf(da))
                                            If mpa Is Nothing Then
                                                mpa = New PELRAVELPeriodAmounts
                                                mpa.PeriodIndex = cCenter.ARDateRanges.IndexOf(da)
                                                mpa.BudgetTotal = td
                                                pelravelAc.PeriodAmounts.Add(mpa)
                                            Else
                                                mpa.BudgetTotal = td

                                            End If

                                        Else
                                            ' The first time an account is seen, it is created
                                            ' with a zero actual total and zero year-to-date
                                            ' total, and with this period's budget as its only
                                            ' period amount.
                                            cc.ChildAccounts.Add(CreateCCChildAccount(dr, 0, 0, td, bShowAccountNumber, cCenter.ARDateRanges.IndexOf(da)))

                                        End If

                                    End If


                                End If

                            End If

                        End If
                    Next

                Next
            Next
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Builds an account carrying one period amount. A failure to read any field from the row is
    ''' passed on to the caller.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal,
                                          ByVal BudgetAmount As Decimal, ByVal bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As PELRAVELAccount
        Try
            Dim pelravelChildAccount As New PELRAVELAccount(bShowAccountNumber)
            pelravelChildAccount.AccountID = iNull(dr("AccountID"),, True)
            pelravelChildAccount.AccountName = sNull(dr("AccountName"),, True)
            pelravelChildAccount.AccountNumber = sNull(dr("AccountNumber"),, True)
            ' The cost-center ID is always 0, whatever the row holds. The caller places the
            ' account under the cost center it belongs to.
            pelravelChildAccount.CostCenterID = 0
            pelravelChildAccount.Total = TotBalance
            pelravelChildAccount.YTDTotal = YTDTotBalance

            ' The single period amount carries both the actual total and the budget figure for
            ' that period index.
            Dim mpa As New PELRAVELPeriodAmounts

            mpa.Total = TotBalance
            mpa.BudgetTotal = BudgetAmount
            mpa.PeriodIndex = PeriodIndex
            pelravelChildAccount.PeriodAmounts.Add(mpa)

            Return pelravelChildAccount
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds an account carrying only a year-to-date total and no period amounts. A failure to
    ''' read any field from the row is passed on to the caller.
    ''' </summary>
    Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As PELRAVELAccount
        Try
            Dim pelravelChildAccount As New PELRAVELAccount(bShowAccountNumber)
            pelravelChildAccount.AccountID = iNull(dr("AccountID"),, True)
            pelravelChildAccount.AccountName = sNull(dr("AccountName"),, True)
            pelravelChildAccount.AccountNumber = sNull(dr("AccountNumber"),, True)
            pelravelChildAccount.CostCenterID = 0
            ' Only the year-to-date total is set. Total and PeriodAmounts stay as the new account
            ' was created.
            pelravelChildAccount.YTDTotal = totBalance
            Return pelravelChildAccount
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds the whole document in one StringBuilder: doctype, head, stylesheet, then one section
    ''' per cost center whose summaries show any positive budget. The result is stored in mHTML only
    ''' when everything succeeds. Otherwise erMsg receives the exception message and the method
    ''' returns False.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try

            ' XHTML 1.0 Transitional doctype and namespace.
            Dim HTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

            HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            HTML.Append("<head><title>")
            HTML.Append("</title>")
            HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
            HTML.Append("</script></head><body>")
            ' The CSS classes defined from here on are used by name in GenerateHTML,
            ' AddTheadSection and AddPrimaryObjSection, so renaming one here means renaming it
            ' there too.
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
            ' The "mso-number-format:\@" property is read by Microsoft Excel when it opens HTML.
            ' It keeps these cell values as text.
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
            ' When printing, thead and tfoot repeat on every page, so each page gets the report
            ' heading and the bottom border row that AddTheadSection writes.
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
            ' Forces a page break after the element. Used between cost-center sections and between
            ' a section's detail and summary tables.
            HTML.Append("p.break { page-break-after: always; }")
            HTML.Append(vbCrLf)
            HTML.Append("</style>")

            HTML.Append(vbCrLf)
            ' The first GenerateHTML call writes its detail table as a row of this outer table.
            HTML.Append("<table width = ""100%"" border = ""0"">")
            HTML.Append(vbCrLf)

            For Each cCenter As PELRAVELCostCenterObject In mCostCenterObjects
                ' A section is shown when any period has a positive expense, gain/loss or inflow
                ' budget. When every value is zero or negative, the cost center is left out
                ' entirely.
                Dim bShow As Boolean = False
                For Each sum As SummaryObject In cCenter.ARSummaryObjects
                    If sum.ExpenseBudget > 0 Then
                        bShow = True
                        Exit For
                    End If
                    ' GainLossBudget is only assigned in GenerateHTML, which runs after this
                    ' check. Its value here is what the summary held before this cost center's
                    ' HTML was written.
                    If sum.GainLossBudget > 0 Then
                        bShow = True
                        Exit For
                    End If

                    If sum.InflowBudget > 0 Then
                        bShow = True
                        Exit For
                    End If
                Next

                If bShow Then
                    If Not GenerateHTML(HTML, cCenter, erMsg) Then Return False

                    ' A page break follows every shown section except the last cost center in the
                    ' list. If the later cost centers are hidden, a break can still follow the
                    ' last visible section.
                    If mCostCenterObjects.IndexOf(cCenter) < (mCostCenterObjects.Count - 1) Then
                        HTML.Append("<p class=""break"">&nbsp;</p>")

                    End If
                End If
            Next


            HTML.Append("</body></html>")

            ' mHTML is the output field of the base report. It is left unchanged when any step
            ' above fails.
            mHTML = HTML.ToString

        Catch ex As Exception
            erMsg = ex.Message
            Return False

        End Try
        Return True

    End Function
    ''' <summary>
    ''' Writes one cost center: a detail table for the Expense type, a page break, and a summary
    ''' table with Inflow, Expense, Net, Gain/Loss, Cash and More/Less rows, each with one value per
    ''' period. The two end columns hold the year totals and, on some rows, an over/under figure.
    ''' Any exception sets erMsg and returns False.
    ''' </summary>
    Private Function GenerateHTML(ByRef HTML As StringBuilder, ByVal cCenter As PELRAVELCostCenterObject, ByRef erMsg As String) As Boolean
        Try
            Dim bContainsAccount As Boolean = True
            Dim bContainsPeriod As Boolean = True
            Dim bContainsYTD As Boolean = True

            HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
            ' Two columns per date range (value and spacer) plus account, total and over/under
            ' columns. Twelve ranges give 27.
            Dim TotColumnCount As Integer = (cCenter.ARDateRanges.Count * 2) + 3
            Dim col1width As String = """" & "18" & "%"""
            ' Width of each period column as a quoted attribute value. For twelve ranges this is
            ' 72 / 12 = 6, giving "6%". With the 18% first column, that leaves 10% for the spacer
            ' and end columns.
            Dim standardcolwid As String = """" & Math.Round(72 / cCenter.ARDateRanges.Count, 2).ToString & "%"""

            AddTheadSection(HTML, TotColumnCount, cCenter)

            ' Only the Expense type is rendered in the detail table. No DataTable or column list
            ' is passed.
            If Not AddPrimaryObjSection(cCenter.Expense, HTML, col1width, standardcolwid, TotColumnCount, Nothing, Nothing, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg, cCenter) Then Return False

            HTML.Append("</table>")
            HTML.Append(vbCrLf)
            HTML.Append("</td></tr>")




            HTML.Append("</table>")
            HTML.Append(vbCrLf)

            'summary table

            HTML.Append("<p class=""break"">&nbsp;</p>")
            HTML.Append("<table width = ""100%"" border = ""0"">")
            HTML.Append(vbCrLf)
            HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
            AddTheadSection(HTML, TotColumnCount, cCenter)
            Dim dActualPrior As Decimal = 0
            Dim dActualCurrent As Decimal = 0


            Dim dBudgetPrior As Decimal = 0
            Dim dBudgetCurrent As Decimal = 0

            Dim bNeg As Boolean = True
            Dim dExpenseActual As Decimal = 0
            Dim dGainLoss As Decimal = 0

            ' dGainLoss is the negated sum of the actual inflow over all periods. It offsets the
            ' inflow budget total in the Inflow row's over/under figure.
            For Each da As DateRangeObject In cCenter.ARDateRanges


                Dim sumOBJ As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(da))

                dGainLoss += (sumOBJ.InflowActual * -1)

            Next
            ' Header row that sets the column widths: one first column, a value cell and a 2px
            ' spacer per range, then the two end columns.
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<th align=""left"" width=")
            HTML.Append(col1width)
            HTML.Append("></th>")
            HTML.Append(vbCrLf)


            For Each da As DateRangeObject In cCenter.ARDateRanges
                HTML.Append("<th align=""right"" width=")
                HTML.Append(standardcolwid)
                HTML.Append("></th>")
                HTML.Append(vbCrLf)
                HTML.Append("<th align=""right"" width=""2px""></th>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<th width=")
            HTML.Append(standardcolwid)
            HTML.Append("></th>")
            HTML.Append(vbCrLf)
            HTML.Append("<th width = ""2""></th>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            'Inflow
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"" width=")
            HTML.Append(col1width)
            HTML.Append(">Inflow</td>")
            HTML.Append(vbCrLf)

            For Each da As DateRangeObject In cCenter.ARDateRanges
                Dim sumOBJ As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(da))

                HTML.Append("<td align=""right"" width=""")
                HTML.Append(standardcolwid.ToString)
                HTML.Append(""">")
                HTML.Append(FormatCurrency(sumOBJ.InflowBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td width=""2px"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                ' dBudgetCurrent becomes the year's total inflow budget and is shown in the totals
                ' column.
                dBudgetCurrent += sumOBJ.InflowBudget
            Next
            Dim TotGLBudget As Decimal = 0
            ' bNeg is True here, so TotGLBudget = -(inflow budget total - dGainLoss). For example,
            ' an inflow budget of 1200 with dGainLoss 0 gives -1200, which is shown as -1200 and
            ' kept in dBudgetPrior.
            TotGLBudget = (dBudgetCurrent - dGainLoss) * IIf(bNeg, -1, 1)

            Dim GLPercentBudget As Decimal = 0
            If dBudgetCurrent > 0 Then GLPercentBudget = TotGLBudget / dBudgetCurrent

            dBudgetPrior = IIf(bNeg, TotGLBudget, (TotGLBudget * -1))
            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatCurrency(dBudgetCurrent, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">")
            HTML.Append(FormatCurrency(IIf(bNeg, TotGLBudget, (TotGLBudget * -1)), 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append("<tr><td class=""account"" width=")
            HTML.Append(col1width)
            HTML.Append(">&nbsp;</td>")
            ' The fixed colspan of 24 equals two cells for each of the twelve ranges that
            ' RunReport always creates.
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            dBudgetCurrent = 0


            dActualCurrent = 0


            dActualPrior = 0

            ' For the Expense row bNeg is False, so no sign reversal is applied below.
            bNeg = False

            dExpenseActual = 0

            'Expense
            For Each da As DateRangeObject In cCenter.ARDateRanges
                Dim sumOBJ As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(da))
                ' dExpenseActual is the actual expense summed over all periods.
                dExpenseActual += sumOBJ.ExpenseActual
            Next

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Expense</td>")
            HTML.Append(vbCrLf)

            For Each da As DateRangeObject In cCenter.ARDateRanges
                Dim sumOBJ As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(da))
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(sumOBJ.ExpenseBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)

                ' dBudgetCurrent now holds the year's total expense budget.
                dBudgetCurrent += sumOBJ.ExpenseBudget

            Next
            Dim TotGL As Decimal = 0
            ' TotGL ends as the expense budget total minus the actual expense total, because bNeg
            ' is False. For example, a budget of 1000 with 0 actual gives 1000. It is shown as
            ' 1000, and dActualPrior becomes -1000.
            TotGL = (dBudgetCurrent + dExpenseActual) - IIf(bNeg, (dExpenseActual * -1), dExpenseActual)
            TotGL = (dBudgetCurrent) - IIf(bNeg, (dExpenseActual * -1), dExpenseActual)
            Dim GLPercent As Decimal = 0
            If dBudgetCurrent > 0 Then GLPercent = TotGL / dBudgetCurrent

            dActualPrior = IIf(bNeg, TotGL, (TotGL * -1))
            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatCurrency(dBudgetCurrent, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">")
            HTML.Append(FormatCurrency(IIf(bNeg, (TotGL * -1), TotGL), 2))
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

            'Net
            dBudgetCurrent = 0


            dActualCurrent = 0

            bNeg = False

            dExpenseActual = 0

            'Net

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Net</td>")
            HTML.Append(vbCrLf)

            For Each da As DateRangeObject In cCenter.ARDateRanges
                Dim sumOBJ As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(da))
                HTML.Append("<td align=""right"">")
                ' The per-period net figure comes from the summary object itself. It is not
                ' computed here.
                HTML.Append(FormatCurrency(sumOBJ.NetBudget, 2))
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


            'G/L Row
            dBudgetCurrent = 0


            dActualCurrent = 0

            bNeg = False

            dExpenseActual = 0

            Dim TotIncomeExpense As Decimal = 0
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Gain/Loss</td>")
            HTML.Append(vbCrLf)

            ' Gain/Loss is a running total of the net budget, and it is written back into each
            ' summary. For example, net values of 100, -40 and 60 give 100, 60 and 120. A later
            ' RunHTMLReport call sees these stored values in its show check.
            For Each da As DateRangeObject In cCenter.ARDateRanges
                Dim sumOBJ As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(da))
                TotIncomeExpense += sumOBJ.NetBudget
                sumOBJ.GainLossBudget = TotIncomeExpense
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(sumOBJ.GainLossBudget, 2))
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
            ' The totals-column cells of four consecutive rows read "Position", "Different",
            ' "Expected" and "by". The figure that goes with them is in the last column of the
            ' More/Less row.
            HTML.Append("<td class=""lrBorders"">Position</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            'Position row
            dBudgetCurrent = 0


            dActualCurrent = 0

            bNeg = False

            dExpenseActual = 0

            TotIncomeExpense = 0


            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Cash</td>")
            HTML.Append(vbCrLf)


            For Each da As DateRangeObject In cCenter.ARDateRanges
                Dim sumOBJ As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(da))

                HTML.Append("<td align=""right"">")
                ' The per-period cash balance is read from the summary object.
                HTML.Append(FormatCurrency(sumOBJ.CashBalanceBudget, 2))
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

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">More/Less</td>")
            HTML.Append(vbCrLf)


            For Each da As DateRangeObject In cCenter.ARDateRanges
                Dim sumOBJ As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(da))

                HTML.Append("<td align=""right"">")
                ' The More/Less figure is also read from the summary object for each period.
                HTML.Append(FormatCurrency(sumOBJ.MoreLess, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)


            Next

            HTML.Append("<td class=""lrBorders"">by</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">")
            ' This works out to TotGL + TotGLBudget: the expense budget left over plus the negated
            ' inflow balance. For example, an inflow budget of 1200, an expense budget of 1000 and
            ' zero actuals give 1000 + (-1200) = -200.
            HTML.Append(FormatCurrency((dActualPrior * -1) - (dBudgetPrior * -1), 2))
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
            ' Closes the summary table together with its outer row and outer table.
            HTML.Append("</td></tr></table>")
            HTML.Append(vbCrLf)

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try


        Return True
    End Function
    ''' <summary>
    ''' Writes the repeated table head: a client-name row, a title row with the cost-center label
    ''' and the estimated starting cash balance, a blank row, and the column-title row. It then
    ''' writes a tfoot whose bottom-bordered row closes the box on each printed page.
    ''' </summary>
    Private Sub AddTheadSection(ByRef HTML As StringBuilder, ByVal totColumnCount As Integer, ByVal cCenter As PELRAVELCostCenterObject)
        Dim CC As String = ""
        ' Cost center 0 is always labelled "None", whatever name it carries.
        If cCenter.CostCenterID = 0 Then

            CC = "None"

        Else

            CC = cCenter.CostCenterName


        End If

        HTML.Append("<thead>")
        HTML.Append("<tr>")
        HTML.Append("<td colspan = 3>&nbsp;</td>")
        HTML.Append("<td class=""header""  colspan=""")
        ' Three cells on the left and four on the right, so the centred cell spans the rest. For
        ' 27 columns that is 27 - 7 = 20, and 3 + 20 + 4 = 27.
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
        HTML.Append("Budget Detail Report - [" & CC & "] </td>")
        HTML.Append(vbCrLf)
        ' mPostingStart is midnight on the fiscal-year start day, so subtracting one minute gives
        ' the day before. The amount shown is the budgeted starting balance, not the actual one.
        HTML.Append("<td colspan=""4"" align=""right"">" & "Cash Balance Est " & mPostingStart.AddMinutes(-1).ToShortDateString & "  " & FormatCurrency(cCenter.BudgetStartingBalance, 2) & "</td>")

        HTML.Append(vbCrLf)
        HTML.Append("</tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """>&nbsp;</td></tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<tr class=""outerborder"">")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""accountheader"">Account</td>")
        HTML.Append(vbCrLf)
        ' Each range writes its label cell and a spacer cell, matching the two columns per range
        ' counted in totColumnCount.
        For Each dRange As DateRangeObject In cCenter.ARDateRanges
            HTML.Append("<td class=""monthheader"">")
            HTML.Append(dRange.DateRangeString)
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""monthheader"">&nbsp;</td>")
            HTML.Append(vbCrLf)

        Next
        HTML.Append("<td class=""altheader"">Yr To Date</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""endheader"">Over/Under</td>")
        HTML.Append(vbCrLf)
        HTML.Append("</tr>")
        HTML.Append(vbCrLf)
        HTML.Append("</thead>")
        HTML.Append(vbCrLf)
        HTML.Append("<tfoot>")
        HTML.Append("</tr>")
        HTML.Append("<tr><td class=""accountb"">&nbsp;</td>")
        ' Spans the twelve ranges' 24 cells, the same fixed width as the body's spacer rows.
        HTML.Append("<td class=""bbBorders"" colspan=""24"">&nbsp;</td>")
        HTML.Append("<td class=""lrbBorders"">&nbsp;</td>")
        HTML.Append("<td class=""endlrbBorders"">&nbsp;</td>")

        HTML.Append("</tfoot>")
    End Sub


    ''' <summary>
    ''' Writes one account type's detail rows: a width header, then for each category a heading row,
    ''' and for each account a budget row, an actual row and a spacer row. The budget row shows
    ''' per-period budgets, the budget total and an over/under amount. The actual row shows the
    ''' actual total and a percentage. Any exception sets erMsg and returns False before Landscape
    ''' is set.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As PELRAVELPrimaryType, _
                                ByRef HTML As StringBuilder, ByVal col1Width As String, _
                                ByVal standardColWid As String, ByVal totColumnCount As Integer, _
                                ByRef dt As DataTable, ByRef arColumns As ArrayList, _
                                ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, _
                                ByVal bContainsYTD As Boolean, _
                                ByRef erMsg As String, ByVal cCenter As PELRAVELCostCenterObject) As Boolean
        Try


            ' Extra per-cost-center columns appear only when there is more than one cost-center
            ' entry. ParseOutData adds just the single "Period" entry, so with that data these
            ' cells are not written and the Total heading is empty.
            Dim bShowTotal As Boolean = PrimObj.CostCenters.Count > 1
            Dim bIsExpense As Boolean = False

            'We will generate a Header Row followed by the total for the cost center.  

            'reverse sign for expenses for display purposes.
            If PrimObj.Name.Trim.ToLower.Contains("income") Then
                bIsExpense = True
            Else
                bIsExpense = False
            End If


            'HTML Report.
            HTML.Append("<tr>")
            HTML.Append("<th align=""left"" width=")
            HTML.Append(col1Width)
            HTML.Append("></th>")

            Dim priorPeriod As Decimal = 0
            'Get the distinct list of cost centers and write the heading
            If bShowTotal Then

                For Each obj As PELRAVELObject In PrimObj.CostCenters
                    HTML.Append("<th align=""right"" width=")
                    HTML.Append(standardColWid)
                    HTML.Append(">")
                    HTML.Append(obj.CostCenterName)
                    HTML.Append("</th>")
                Next

            End If

            For Each dRange As DateRangeObject In cCenter.ARDateRanges
                HTML.Append("<th align=""right"" width=")

                HTML.Append(standardColWid)
                HTML.Append("></th>")

                HTML.Append("<th align=""right"" width=""2px""></th>")

            Next

            HTML.Append("<th width=")
            HTML.Append(standardColWid)
            HTML.Append(">")
            HTML.Append(IIf(bShowTotal, "Total", ""))
            HTML.Append("</th>")
            HTML.Append("<th width = ""2""></th>")

            If bShowTotal Then

                For Each obj As PELRAVELObject In PrimObj.CostCenters
                    HTML.Append("<th align=""right"" width=")
                    HTML.Append(standardColWid)
                    HTML.Append(">")
                    HTML.Append(obj.CostCenterName)
                    HTML.Append("</th>")
                Next

            End If

            'close TR for detail subheader
            HTML.Append("</tr>")


            Dim periodTotal As Decimal = 0
            Dim ytdTotal As Decimal = 0

            'Now loop thru each category
            For Each cat As PELRAVELCategory In PrimObj.Categories

                periodTotal = 0

                'write the heading in each primary object
                HTML.Append("<tr><td class=""lrCategory"" colspan=""1""><b>")
                HTML.Append(cat.CategoryName)
                HTML.Append("</b></td>")
                HTML.Append("<td class=""lrCategory"" colspan=""24""></b></td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")

                HTML.Append("</tr>")


                ' Account types are sorted in place before their rows are written. The order
                ' therefore follows that type's own comparison.
                cat.AccountTypes.Sort()

                'get the individual account
                For Each at As PELRAVELAccountType In cat.AccountTypes

                    HTML.Append("<tr>")
                    'write the account row
                    HTML.Append("<td class=""account"">")
                    HTML.Append(at.AccountNumber1)
                    HTML.Append("</td>")


                    Dim total As Decimal = 0
                    Dim totaldiff As Decimal = 0
                    'for each cost center get the child accounts for a totaled balance and display next to period column
                    Dim total2 As Decimal = 0
                    Dim totalpct As Decimal = 0
                    For Each ccObj As PELRAVELObject In PrimObj.CostCenters
                        Dim acctName As String = at.AccountName1
                        ' Account names longer than 28 characters are cut to their first 28
                        ' characters for the actual row.
                        If acctName.Length > 28 Then acctName = acctName.Substring(0, 28)
                        For Each dRange As DateRangeObject In cCenter.ARDateRanges
                            Dim TotPeriodAmount As Decimal = 0
                            Dim msiaccount As PELRAVELAccount = Nothing
                            ' Only the first child account with a matching ID is used. A period
                            ' with no stored amount contributes 0 to that cell and to both totals.
                            For Each msiaccount In ccObj.ChildAccounts
                                If msiaccount.AccountID = at.AccountID Then
                                    Dim mpa As PELRAVELPeriodAmounts = msiaccount.GetPeriodAmount(cCenter.ARDateRanges.IndexOf(dRange))
                                    If mpa Is Nothing Then
                                        Exit For
                                    End If
                                    TotPeriodAmount += mpa.BudgetTotal
                                    ' totaldiff builds up the year's budget and total builds up
                                    ' the actual amounts over all periods. For example, a budget
                                    ' of 100 in each of 12 periods gives totaldiff = 1200.
                                    totaldiff += mpa.BudgetTotal
                                    total += mpa.Total
                                    Exit For
                                End If
                            Next
                            HTML.Append("<td align=""right"">")
                            HTML.Append((FormatCurrency(TotPeriodAmount, 2)))
                            HTML.Append("</td>")

                            HTML.Append("<td>&nbsp</td>")
                        Next

                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append((FormatCurrency(totaldiff, 2)))
                        HTML.Append("</td>")
                        ' total2 is budget minus actual, with the actual sign-reversed when the
                        ' flag is set. With the flag False, a budget of 1200 and actual of 0 give
                        ' total2 = 1200, shown as -1200.
                        total2 = totaldiff - (IIf(bIsExpense, total * -1, total))
                        ' Guards the division: a zero or negative budget total gives a 0% figure.
                        ' In the example above, totalpct = 1200 / 1200 = 1.
                        If totaldiff > 0 Then totalpct = total2 / totaldiff Else totalpct = 0
                        HTML.Append("<td class=""endlrBorders"">")
                        HTML.Append(FormatCurrency(IIf(bIsExpense, total2, (total2 * -1)), 2))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")


                        HTML.Append("<tr>")
                        'write the account row
                        HTML.Append("<td class=""account"">")
                        HTML.Append(acctName)
                        HTML.Append("</td>")
                        ' In the actual row, each period writes only empty cells. The actual
                        ' amounts appear only as the total in the next column.
                        For Each dRange As DateRangeObject In cCenter.ARDateRanges
                            Dim TotPeriodAmount As Decimal = 0
                            Dim msiaccount As PELRAVELAccount = Nothing
                            For Each msiaccount In ccObj.ChildAccounts
                                If msiaccount.AccountID = at.AccountID Then
                                    Dim mpa As PELRAVELPeriodAmounts = msiaccount.GetPeriodAmount(cCenter.ARDateRanges.IndexOf(dRange))
                                    If mpa Is Nothing Then
                                        Exit For
                                    End If
                                    TotPeriodAmount += mpa.Total
                                    Exit For
                                End If
                            Next

                            HTML.Append("</td>")
                            HTML.Append("<td align=""right""></td>")
                            HTML.Append("<td>&nbsp</td>")

                        Next
                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append((FormatCurrency(IIf(bIsExpense, total * -1, total), 2)))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""endlrBorders"">")
                        ' FormatPercent multiplies by 100, so a totalpct of 1 with the flag False
                        ' is shown as -100.00%.
                        HTML.Append((FormatPercent(IIf(bIsExpense, totalpct, (totalpct * -1)), 2)))
                        HTML.Append("</td>")

                        HTML.Append("</tr>")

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
        ' Reached only when no exception occurred. The report is marked landscape after the detail
        ' section is written.
        Me.Landscape = True
        Me.Landscape = True


        Return True


    End Function

    ''' <summary>
    ''' Net line for a pair of types. For each cost-center index it adds the income and expense
    ''' totals for each period and shows the sum with its sign reversed. It then adds the
    ''' year-to-date totals per index into a grand total. Entries are paired by position, so the
    ''' expense type needs at least as many cost-center entries as the income type, or indexing
    ''' fails.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As String, ByVal PrimObjIncome As PELRAVELPrimaryType, _
                                 ByVal PrimObjExpense As PELRAVELPrimaryType, ByVal NetLabel As String, _
                                 ByRef dt As DataTable, ByVal cCenter As PELRAVELCostCenterObject)
        Dim periodtotal1 As Decimal = 0
        Dim ytdtotal As Decimal = 0
        Dim bShowTotal = PrimObjIncome.CostCenters.Count > 1
        'write the net income
        HTML.Append("<"c)
        HTML.Append("<"c)
        HTML.Append(CChar(NetLabel))
        HTML.Append("<"c)
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim ccObjIncome As PELRAVELObject = PrimObjIncome.CostCenters(i)
            Dim ccObjExpense As PELRAVELObject = PrimObjExpense.CostCenters(i)
            For Each dRange As DateRangeObject In cCenter.ARDateRanges
                ' Reset for each period, so each cell holds only that period's income-plus-expense
                ' sum.
                periodtotal1 = 0
                Dim periodTotal1A As Decimal = ccObjIncome.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dRange))
                Dim periodTotal1B As Decimal = ccObjExpense.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dRange))
                periodtotal1 += (periodTotal1A + periodTotal1B)
                HTML.Append("<"c)
                HTML.Append(CChar(FormatCurrency(periodtotal1 * -1, 2)))
                HTML.Append("<"c)
                HTML.Append("<"c)
            Next
        Next

        ytdtotal = 0
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim ycObjIncome As PELRAVELObject = PrimObjIncome.CostCenters(i)
            Dim ycObjExpense As PELRAVELObject = PrimObjExpense.CostCenters(i)
            ' For example, an income YTD of -500 and an expense YTD of 300 give -200 for this
            ' index, shown as 200 and added to the grand total.
            Dim ytdtotal1 As Decimal = (ycObjIncome.YTDCostCenterTotal + ycObjExpense.YTDCostCenterTotal)
            ytdtotal += ytdtotal1
            ' Per-cost-center YTD values are output only when there is more than one entry. The
            ' grand total is always output.
            If bShowTotal Then
                HTML.Append("<"c)
                HTML.Append(CChar(FormatCurrency(ytdtotal1 * -1, 2)))
                HTML.Append("<"c)
            End If

        Next

        'write the grand total
        HTML.Append("<"c)
        HTML.Append(CChar(FormatCurrency(ytdtotal * -1, 2)))
        HTML.Append("<"c)
        HTML.Append("<"c)

    End Sub
    ''' <summary>
    ''' Same as the net line, but over four types paired by position: income, expense, reserve
    ''' income and reserve expense. All four need at least as many cost-center entries as the income
    ''' type.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As String, ByVal PrimObjIncome As PELRAVELPrimaryType, _
                                 ByVal PrimObjExpense As PELRAVELPrimaryType, ByVal PrimObjResIncome As PELRAVELPrimaryType, _
                                 ByVal PrimObjResExpense As PELRAVELPrimaryType, _
                                 ByRef dt As DataTable, ByVal cCenter As PELRAVELCostCenterObject)

        Dim periodtotal1 As Decimal = 0
        Dim ytdtotal As Decimal = 0
        Dim bShowTotal = PrimObjIncome.CostCenters.Count > 1
        'write the net income
        HTML.Append("<"c)
        HTML.Append("<"c)
        ' The label comes from the constructor's net-income label, not from a parameter.
        HTML.Append(CChar(mNetIncomeLabel))
        HTML.Append("<"c)
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim ccObjIncome As PELRAVELObject = PrimObjIncome.CostCenters(i)
            Dim ccObjExpense As PELRAVELObject = PrimObjExpense.CostCenters(i)
            Dim ccObjResIncome As PELRAVELObject = PrimObjResIncome.CostCenters(i)
            Dim ccObjResExpense As PELRAVELObject = PrimObjResExpense.CostCenters(i)
            For Each dRange As DateRangeObject In cCenter.ARDateRanges
                periodtotal1 = 0
                Dim periodTotal1A As Decimal = ccObjIncome.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dRange))
                Dim periodTotal1B As Decimal = ccObjExpense.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dRange))
                Dim periodTotal1C As Decimal = ccObjResIncome.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dRange))
                Dim periodTotal1D As Decimal = ccObjResExpense.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dRange))
                periodtotal1 += (periodTotal1A + periodTotal1B + periodTotal1C + periodTotal1D)
                ' When there is more than one cost-center entry, each period's sum is output
                ' twice: once here and once just below.
                If bShowTotal Then
                    HTML.Append("<"c)
                    HTML.Append(CChar(FormatCurrency(periodtotal1 * -1, 2)))
                    HTML.Append("<"c)
                End If
                HTML.Append("<"c)
                HTML.Append(CChar(FormatCurrency(periodtotal1 * -1, 2)))
                HTML.Append("<"c)
                HTML.Append("<"c)
            Next
        Next

        ytdtotal = 0
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim ycObjIncome As PELRAVELObject = PrimObjIncome.CostCenters(i)
            Dim ycObjExpense As PELRAVELObject = PrimObjExpense.CostCenters(i)
            Dim ycObjResIncome As PELRAVELObject = PrimObjResIncome.CostCenters(i)
            Dim ycObjResExpense As PELRAVELObject = PrimObjResExpense.CostCenters(i)
            Dim ytdtotal1 As Decimal = (ycObjIncome.YTDCostCenterTotal + ycObjExpense.YTDCostCenterTotal _
                                        + ycObjResIncome.YTDCostCenterTotal + ycObjResExpense.YTDCostCenterTotal)
            ytdtotal += ytdtotal1
            If bShowTotal Then
                HTML.Append("<"c)
                HTML.Append(CChar(FormatCurrency(ytdtotal1 * -1, 2)))
                HTML.Append("<"c)
            End If

        Next

        'write the grand total
        HTML.Append("<"c)
        HTML.Append(CChar(FormatCurrency(ytdtotal * -1, 2)))
        HTML.Append("<"c)
        HTML.Append("<"c)


    End Sub

    ''' <summary>
    ''' Fixed name for this report, independent of the title set in the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "Budget Detail"

        End Get
    End Property

End Class
End Namespace
