' Builds a twelve-month budget-versus-actual report as an HTML page from a DataSet handed to the
' constructor. RunReport sets the fiscal-year window, lays out twelve monthly date ranges and
' reads the two starting balances. It then calls ParseOutData and RunHTMLReport, and the rendering
' pass reads the lists and totals that the parse pass leaves in the class fields. ParseOutData
' folds child rows into their parents, fills one SummaryObject per month, and files each month's
' actual and budget amounts as per-account period entries under the Expense and Reserve Expense
' objects. RunHTMLReport writes the detail page through AddPrimaryObjSection and a summary page of
' inflow, expense, net and cash rows, then stores the markup in the base class.
Imports CommonClasses
Imports CommonClasses.Helper
Imports AlmeVo.xNullFunctions
Imports AlmeVo


''' <summary>
''' ReportTitle, Landscape and the mHTML output buffer come from ReportBase. The whole report runs
''' inside one instance because ParseOutData leaves its results in fields that RunHTMLReport and its
''' helpers read afterwards.
''' </summary>
Public Class PELRAVELBudgetComparison
       Inherits CommonClasses.ReportBase

	''' <summary>
	''' The report both reads and alters this caller-supplied DataSet. It must hold an NVP table, a
	''' ytdBalances table and Budgeted0 through Budgeted11, while any of Balances0 through
	''' Balances11 may be absent. ParseOutData adds Used columns and rewrites parent Balance and
	''' TransactionCount values, so a second parse of the same DataSet fails.
	''' </summary>
	Private mDSBalances As DataSet         '	Balance Data
       ''' <summary>
       ''' Expense primary object, rebuilt on each ParseOutData call with a single cost center named
       ''' Period. Every expense account's monthly actual and budget amounts hang off that one cost
       ''' center, and AddPrimaryObjSection renders it as the first page.
       ''' </summary>
       Private mExpense As PELRAVELPrimaryType
	''' <summary>
	''' Counterpart of mExpense for accounts whose AccountType passes IsReserveExpense. The same
	''' placement loops in ParseOutData fill it.
	''' </summary>
	Private mReserveExpense As PELRAVELPrimaryType
	''' <summary>
	''' Fiscal-year start month. It becomes the month argument of a New DateTime in RunReport, so a
	''' value outside 1 to 12 throws there, and the exception is logged and rethrown.
	''' </summary>
	Private mFYMonth As Integer = 1
       Private mClientID As Integer = 0
       ''' <summary>
       ''' Printed as the first header line of both tables by AddTheadSection.
       ''' </summary>
       Private mClientName As String = ""
	''' <summary>
	''' Start of the reporting window. The constructor sets it from the caller's start date, but
	''' RunReport overwrites it with midnight on the first day of the fiscal year. AddTheadSection
	''' prints that value and the day before it.
	''' </summary>
	Private mPostingStart As DateTime
	''' <summary>
	''' End of the reporting window, set to 23:59:59 of the caller's end date. Months whose range
	''' PostingEnd falls on or before it count toward the year-to-date, over/under and ratio
	''' figures.
	''' </summary>
	Private mPostingEnd As DateTime
	''' <summary>
	''' Passed to every PELRAVELAccount constructor call.
	''' </summary>
	Private mbShowAccountNumber As Boolean = False
	Private mNetIncomeLabel As String = ""

	''' <summary>
	''' Holds one SummaryObject per month, added in the same order as mARDateRanges, so the index of
	''' a range also finds its summary. RunHTMLReport reads these objects and writes back into them
	''' for the gain/loss rows.
	''' </summary>
	Private mARSummaryObjects As ArrayList
	''' <summary>
	''' The twelve DateRangeObjects built by RunReport. Each range's position supplies the suffix of
	''' its Balances and Budgeted table names and the PeriodIndex of the amounts stored for it.
	''' </summary>
	Private mARDateRanges As ArrayList
	''' <summary>
	''' Opening balances read from the NVP table. They are copied into every month's SummaryObject
	''' and printed in the header as the estimated and actual cash balances.
	''' </summary>
	Private mActualStartingBalance As Decimal = 0.0
	Private mBudgetStartingBalance As Decimal = 0.0

       ''' <summary>
       ''' Only stores the inputs and sets the title and orientation. Nothing is read from dsInput
       ''' until RunReport runs.
       ''' </summary>
       Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As DateTime, ByVal dEndDate As DateTime, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, ByVal dsInput As DataSet)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.rptPELRAVELBudgetComparison)

		mClientID = iClientID
		mClientName = sClientName
		Me.ReportTitle = "Budget Comparison Report"
           MyBase.ReportTitle = Me.ReportTitle

           ' Both times are normalised so the window covers whole days. The start drops to
           ' midnight and the end moves to 23:59:59, so a month range ending on the requested end
           ' date still passes the later PostingEnd <= mPostingEnd tests.
           mPostingStart = New DateTime(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0, 0)
           mPostingEnd = New DateTime(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59, 0)
           mbShowAccountNumber = bShowAccountNumber
           mNetIncomeLabel = sNetIncomeLabel
           mDSBalances = dsInput
           mFYMonth = FYSTartMonth
           MyBase.Landscape = True
           Me.Landscape = True
       End Sub

       ''' <summary>
       ''' Entry point of the report, and the order of its steps matters. The month ranges and
       ''' starting balances must exist before ParseOutData runs, and RunHTMLReport renders only
       ''' what ParseOutData stored. A False from ParseOutData returns with erMsg already set, while
       ''' any exception escaping these steps is logged as a fault and rethrown.
       ''' </summary>
       Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
           ' The logging entry and stopwatch pair with the Finally block, so the elapsed time is
           ' logged whether the report succeeds, returns False or throws.
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
           Dim _execMethodWatch = Stopwatch.StartNew()

           Try
               ' Finds the calendar year in which the fiscal year containing mPostingEnd began.
               ' With end month 3 and fiscal start month 7, 7 > 3, so the year steps back by one
               ' and the fiscal year starts in July of the previous year. When the start month is
               ' less than or equal to the end month, the year of mPostingEnd is kept.
               Dim periodYear As Integer = mPostingEnd.Year
               Dim periodMonth As Integer = mPostingEnd.Month
               If mFYMonth > mPostingEnd.Month Then
                   periodYear = mPostingEnd.Year - 1
               End If
               ' Midnight on the first day of the fiscal start month, which becomes the report
               ' start.
               Dim dtPeriodReference As DateTime = New DateTime(periodYear, mFYMonth, 1, 0, 0, 0)

               dtPeriodReference.AddMinutes(-1)
               ' From here on mPostingStart is the fiscal-year start just built, not the caller's
               ' start date. The month ranges and the header dates both derive from it.
               mPostingStart = dtPeriodReference
               Dim dtStart As DateTime = mPostingStart

			mARDateRanges = New ArrayList()
			Dim dRange As DateRangeObject

			' Builds twelve back-to-back calendar months. Each range runs from the first of a
			' month to the day before the next month's first, so a July start gives the first to
			' last day of July, then August, and so on through June. dtStart is always the first
			' of a month, so AddMonths never has to clip the day.
			For f As Integer = 0 To 11
				dRange = New DateRangeObject(dtStart, dtStart.AddMonths(1).AddDays(-1))
				Me.mARDateRanges.Add(dRange)
				dtStart = dtStart.AddMonths(1)
			Next

               ' Scans the NVP name/value table for the two starting balances. Other names are
               ' ignored, a missing name leaves that balance at 0, and when a name repeats, the
               ' last row wins.
               For Each dr As DataRow In mDSBalances.Tables("NVP").Rows
                   If xNullFunctions.sNull(dr("Name")) = "ActualStartingBalance" Then
                       mActualStartingBalance = xNullFunctions.decNull(dr("Value"))
                   ElseIf xNullFunctions.sNull(dr("Name")) = "BudgetStartingBalance" Then
                       mBudgetStartingBalance = xNullFunctions.decNull(dr("Value"))
                   End If
               Next

               ' ParseOutData must finish before rendering. On failure its message is already in
               ' erMsg and no HTML is produced.
               If Not ParseOutData(mbShowAccountNumber, erMsg) Then
                   Return False
               End If

               ' RunHTMLReport's result becomes the report's result, and its rendering errors
               ' arrive as False with erMsg set.
               Return Me.RunHTMLReport(erMsg)

		Catch ex As Exception
               ' Exceptions reaching here come from building the ranges, from the NVP scan (for
               ' example when the NVP table is missing) or from rethrows in the helpers. They are
               ' logged as faults and propagated unchanged.
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
               Throw
           Finally
               _execMethodWatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), _execMethodWatch.ElapsedMilliseconds, "Shared.Report Execution")
           End Try
       End Function

       ''' <summary>
       ''' Turns the raw DataSet into the report model in three passes. First it notes which
       ''' accounts count as operating outflows in any month. Then, for each month, it folds child
       ''' rows into their parents, accumulates the monthly summaries and files actual and budget
       ''' amounts as per-account period entries. Finally it adds year-to-date-only accounts from
       ''' ytdBalances rows that no month consumed. Any exception is reported through erMsg with a
       ''' False return rather than thrown.
       ''' </summary>
       Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
		Dim CCEnumerator As IEnumerator
		Dim CostCenterObj As PELRAVELObject

		Try
			' All result containers are recreated here, so the model reflects only this call. The
			' changes made to the DataSet below are not undone.
			mARSummaryObjects = New ArrayList

			mExpense = New PELRAVELPrimaryType("Expense")
			mReserveExpense = New PELRAVELPrimaryType("Reserve Expense")

			' Each primary object gets exactly one cost center, with ID 0 and the name Period.
			' Every later lookup takes the first cost center from the enumerator, so all accounts
			' of a primary object collect under this single object.
			CostCenterObj = New PELRAVELObject()
			CostCenterObj.CostCenterID = 0
			CostCenterObj.CostCenterName = "Period"
			mExpense.CostCenters.Add(CostCenterObj)

			CostCenterObj = New PELRAVELObject()
			CostCenterObj.CostCenterID = 0
			CostCenterObj.CostCenterName = "Period"
			mReserveExpense.CostCenters.Add(CostCenterObj)

			' This column marks ytdBalances rows once a month or the final pass has consumed them.
			' Adding a column whose name already exists throws, so a second ParseOutData over the
			' same DataSet ends in the Catch and returns False.
			mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(System.Int32))
			Dim incomeexpenseAccounts As ArrayList = New ArrayList ' accounts checked for month bals, we only report on items whose amounts have NOT been zeroed out

			' First pass, which only reads: for every month whose Balances table exists, it sums
			' each top-level row with its direct children. An account is recorded once in
			' incomeexpenseAccounts if its combined count and balance are both nonzero in at least
			' one month and IsOperatingOutflow accepts its number. In the second pass such an
			' account then feeds ExpenseActual in every month.
			For Each dr As DateRangeObject In Me.mARDateRanges
				If mDSBalances.Tables.Contains("Balances" + Me.mARDateRanges.IndexOf(dr).ToString) = True Then
					' Top-level rows have ParentID 0 or null, and child rows point at their
					' parent's AccountID.
					Dim balRows() As DataRow = mDSBalances.Tables("Balances" + Me.mARDateRanges.IndexOf(dr).ToString).Select("ParentID = 0  OR ParentID IS NULL")
					For i As Integer = 0 To balRows.Length - 1
						Dim balRow As DataRow = balRows(i)
						Dim netTotalBalance As Decimal = xNullFunctions.decNull(balRow("Balance"))
						Dim netTotalCount As Integer = xNullFunctions.iNull(balRow("TransactionCount"))
						Dim childRows() As DataRow = mDSBalances.Tables("Balances" + Me.mARDateRanges.IndexOf(dr).ToString).Select("ParentID = " & xNullFunctions.iNull(balRow("AccountID"), 1), "CategoryName, AccountNumber")
						For j As Integer = 0 To childRows.Length - 1
							Dim balRowChild As DataRow = childRows(j)
							netTotalBalance += xNullFunctions.decNull(balRowChild("Balance"))
							netTotalCount += xNullFunctions.iNull(balRowChild("TransactionCount"))
						Next
                           ' Both figures must be nonzero. An account whose transactions net to
                           ' zero, or one with a balance but no transactions, is not flagged in
                           ' this month.
                           If ((netTotalCount <> 0) And (netTotalBalance <> 0)) Then
                               If PELRAVELSharedFunctions.IsOperatingOutflow(xNullFunctions.iNull(balRow("AccountNumber"))) Then
                                   If incomeexpenseAccounts.Contains(xNullFunctions.iNull(balRow("AccountID"))) = False Then
                                       incomeexpenseAccounts.Add(xNullFunctions.iNull(balRow("AccountID")))
								End If
							End If
						End If
					Next
				End If

			Next

               ' Second pass, one iteration per month in range order. The month's SummaryObject is
               ' created first, so the summary list stays aligned with mARDateRanges even when the
               ' month has no Balances table.
               For Each dr As DateRangeObject In Me.mARDateRanges
                   Dim summary As New SummaryObject()
                   mARSummaryObjects.Add(summary)

                   ' Both starting balances go into every month's summary, not just the first
                   ' month's.
                   summary.StartingBalanceActual = mActualStartingBalance
                   summary.StartingBalanceBudget = mBudgetStartingBalance

                   ' A missing Balances table skips only that month's actual amounts; the budget
                   ' part further down still runs.
                   If mDSBalances.Tables.Contains("Balances" + Me.mARDateRanges.IndexOf(dr).ToString) = True Then
                       ' Balances tables get a string Used column only when they lack one, and
                       ' this pass marks absorbed children with X.
                       If mDSBalances.Tables("Balances" + Me.mARDateRanges.IndexOf(dr).ToString).Columns.Contains("Used") = False Then
                           mDSBalances.Tables("Balances" + Me.mARDateRanges.IndexOf(dr).ToString).Columns.Add("Used", GetType(String))
                       End If
                       ' Rows are processed in category order, then by account number.
                       Dim balRows As DataRow() = mDSBalances.Tables("Balances" + Me.mARDateRanges.IndexOf(dr).ToString).Select("ParentID = 0  OR ParentID IS NULL", "CategoryName, AccountNumber")
                       For Each balRow As DataRow In balRows
                           ' Children already marked Used are excluded. If two top-level rows
                           ' shared an AccountID, the first one in sort order would absorb the
                           ' children and the second would receive none.
                           Dim childRows As DataRow() = mDSBalances.Tables("Balances" + Me.mARDateRanges.IndexOf(dr).ToString).Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(balRow("AccountID"), 1), "CategoryName, AccountNumber")
                           For Each balRowChild As DataRow In childRows
                               ' The parent row itself is rewritten: its Balance and
                               ' TransactionCount become the family totals, and every later read
                               ' of balRow in this iteration sees the combined figures. For
                               ' example, a parent of 100 with children of 40 and -15 becomes 125.
                               balRow("Balance") = balRow("Balance") + xNullFunctions.decNull(balRowChild("Balance"))
                               balRow("TransactionCount") = balRow("TransactionCount") + xNullFunctions.iNull(balRowChild("TransactionCount"))
                               balRowChild("Used") = "X"
                           Next

                           ' InflowActual takes the combined balance of every top-level row whose
                           ' account number IsOperatingInFlow accepts, with no zero or count test.
                           ' The summary page shows this value negated.
                           If PELRAVELSharedFunctions.IsOperatingInFlow(xNullFunctions.iNull(balRow("AccountNumber"))) Then
                               summary.InflowActual += xNullFunctions.decNull(balRow("Balance"))
                           End If

                           ' ExpenseActual takes the combined balance only for accounts flagged in
                           ' the first pass. It does so in every month the account appears, even
                           ' months where its own balance or count is zero.
                           If incomeexpenseAccounts.Contains(xNullFunctions.iNull(balRow("AccountID"))) = True Then
                               summary.ExpenseActual += xNullFunctions.decNull(balRow("Balance"))
                           End If

                           ' Despite its name, ytdTotalBalance holds this month's combined balance
                           ' and becomes the month's actual Total. AdjustedBalance and
                           ' ytdTotalCount pick up what the ytdBalances table holds for the same
                           ' account.
                           Dim ytdTotalBalance As Decimal = xNullFunctions.decNull(balRow("Balance"))
                           Dim AdjustedBalance As Decimal = 0
                           Dim ytdTotalCount As Integer = xNullFunctions.iNull(balRow("TransactionCount"))
                           '	Retrieve the CHILD row/rows for this account in the "ytd" table
                           Dim ytdChildRows As DataRow() = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(balRow("AccountID")))
                           ' ytdBalances rows are consumed by the first month whose top-level row
                           ' carries the account. Each matching row and its unused children are
                           ' marked Used = 1, so later months find nothing there and their
                           ' AdjustedBalance stays 0. The final pass handles the rows that no
                           ' month consumes.
                           For Each ytdBalRowChild In ytdChildRows
                               AdjustedBalance = xNullFunctions.decNull(ytdBalRowChild("Balance"))
                               ytdTotalCount += xNullFunctions.iNull(ytdBalRowChild("TransactionCount"))
                               ytdBalRowChild("Used") = 1
                               Dim ytdGrandChildRows As DataRow() = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(balRow("AccountID")))
                               For Each ytdGrandBalRowChild In ytdGrandChildRows
                                   AdjustedBalance += xNullFunctions.decNull(ytdGrandBalRowChild("Balance"))
                                   ytdTotalCount += xNullFunctions.iNull(ytdGrandBalRowChild("TransactionCount"))
                                   ytdGrandBalRowChild("Used") = 1
                               Next
                           Next

                           ' The account enters the model for this month only if the month and ytd
                           ' rows together have a positive transaction count and either the month
                           ' balance or the ytd amount is nonzero. A month balance of 0 with a ytd
                           ' amount of 250 and a count of 3 passes. A month balance of 75 with a
                           ' count of 0 and no ytd rows does not.
                           If ((ytdTotalCount > 0) And ((ytdTotalBalance <> 0) Or (AdjustedBalance <> 0))) Then
                               ' Balance sheet accounts are left out. Of the rest, IsExpense is
                               ' tested before IsReserveExpense, and an account passing neither
                               ' gets no primary object and is skipped.
                               If Me.IsBalanceSheetItem(xNullFunctions.sNull(balRow("AccountType"))) = False Then
                                   Dim PrimObj As PELRAVELPrimaryType = Nothing
                                   If Me.IsExpense(xNullFunctions.sNull(balRow("AccountType"))) = True Then
                                       PrimObj = mExpense
                                   ElseIf Me.IsReserveExpense(xNullFunctions.sNull(balRow("AccountType"))) = True Then
                                       PrimObj = mReserveExpense
                                   End If

                                   If PrimObj Is Nothing = False Then
                                       ' The row is handed to GetCategory before any amounts are
                                       ' stored. AddPrimaryObjSection later lists
                                       ' PrimObj.Categories and shows amounts only for account
                                       ' types whose AccountID matches a child account filed
                                       ' below.
                                       PrimObj.GetCategory(balRow)
                                       ' Takes the first cost center and stops, so CCObj is the
                                       ' Period object added at the start of this method.
                                       CCEnumerator = PrimObj.CostCenters.GetEnumerator()
                                       Dim CCObj As PELRAVELObject = Nothing
                                       While CCEnumerator.MoveNext()
                                           CostCenterObj = CType(CCEnumerator.Current, PELRAVELObject)
                                           CCObj = CostCenterObj
                                           Exit While
                                       End While

                                       If CCObj Is Nothing = False Then
                                           Dim ChildAccountObject As PELRAVELAccount = Nothing
                                           ' Each PELRAVELAccount is keyed by AccountID and holds
                                           ' one PELRAVELPeriodAmounts per month index. An
                                           ' existing entry for this month is added to; otherwise
                                           ' a new entry is created. An account not seen before is
                                           ' created with this month as its first entry.
                                           ChildAccountObject = CCObj.GetChildAccount(xNullFunctions.iNull(balRow("AccountID")))
                                           If ChildAccountObject Is Nothing = False Then
                                               Dim mspa As PELRAVELPeriodAmounts = New PELRAVELPeriodAmounts
                                               mspa = ChildAccountObject.GetPeriodAmount(Me.mARDateRanges.IndexOf(dr))
                                               If mspa Is Nothing = True Then
                                                   mspa = New PELRAVELPeriodAmounts
                                                   mspa.PeriodIndex = Me.mARDateRanges.IndexOf(dr)
                                                   mspa.Total = ytdTotalBalance
                                                   ChildAccountObject.PeriodAmounts.Add(mspa)
                                               Else
                                                   mspa.Total += ytdTotalBalance
                                               End If
                                           Else
                                               ' For a new account, the month balance becomes both
                                               ' its Total and the period's Total, AdjustedBalance
                                               ' becomes its YTDTotal, and the month's budget
                                               ' starts at 0.
                                               CCObj.ChildAccounts.Add(CreateCCChildAccount(balRow, ytdTotalBalance, AdjustedBalance, 0, bShowAccountNumber, Me.mARDateRanges.IndexOf(dr)))
                                           End If
                                       End If
                                   End If
                               End If
                           End If
                       Next
                   End If

                   ' Budget part of the month. Unlike Balances, the Budgeted table is read without
                   ' an existence check, so a missing Budgeted table for any of the twelve months
                   ' makes this Select fail and ParseOutData returns False through the Catch.
                   Dim budgetRows As DataRow() = mDSBalances.Tables("Budgeted" + Me.mARDateRanges.IndexOf(dr).ToString).Select("ParentID = 0  OR ParentID IS NULL", "CategoryName, AccountNumber")
                   Dim budgetPrimObj As PELRAVELPrimaryType
                   For Each balRow As DataRow In budgetRows
                       Dim netBalanceTotal As Decimal = xNullFunctions.decNull(balRow("BudgetedAmount"))
                       ' Budget children are summed without Used marking, and the parent rows are
                       ' not rewritten. Each top-level row's total is its own BudgetedAmount plus
                       ' that of its direct children.
                       For Each balRowChild As DataRow In mDSBalances.Tables("Budgeted" + Me.mARDateRanges.IndexOf(dr).ToString).Select("ParentID = " & xNullFunctions.iNull(balRow("AccountID")))
                           netBalanceTotal += xNullFunctions.decNull(balRowChild("BudgetedAmount"))
                       Next

                       ' For the monthly summary budgets, IsExpense accounts add to ExpenseBudget
                       ' and IsIncome accounts add to InflowBudget. An account passing neither
                       ' adds to no summary total, and no count or zero test applies here.
                       If Me.IsExpense(xNullFunctions.sNull(balRow("AccountType"))) Then
                           summary.ExpenseBudget += netBalanceTotal
                       ElseIf Me.IsIncome(xNullFunctions.sNull(balRow("AccountType"))) Then
                           summary.InflowBudget += netBalanceTotal
                       End If


                       ' Uses the same placement as the actual amounts, but into BudgetTotal. A
                       ' budgeted expense account with no actual activity still gets a child
                       ' account whose Total for the month is 0.
                       If Me.IsBalanceSheetItem(xNullFunctions.sNull(balRow("AccountType"))) = False Then
                           budgetPrimObj = Nothing
                           If Me.IsExpense(xNullFunctions.sNull(balRow("AccountType"))) = True Then
                               budgetPrimObj = mExpense
                           ElseIf Me.IsReserveExpense(xNullFunctions.sNull(balRow("AccountType"))) = True Then
                               budgetPrimObj = mReserveExpense
                           End If

                           If budgetPrimObj Is Nothing = False Then
                               budgetPrimObj.GetCategory(balRow)
                               CCEnumerator = budgetPrimObj.CostCenters.GetEnumerator()
                               Dim CCObj As PELRAVELObject = Nothing
                               While CCEnumerator.MoveNext()
                                   CostCenterObj = CType(CCEnumerator.Current, PELRAVELObject)
                                   CCObj = CostCenterObj
                                   Exit While
                               End While

                               If CCObj Is Nothing = False Then
                                   Dim ChildAccountObject As PELRAVELAccount = Nothing
                                   ChildAccountObject = CCObj.GetChildAccount(xNullFunctions.iNull(balRow("AccountID")))
                                   If ChildAccountObject Is Nothing = False Then
                                       Dim mspa As PELRAVELPeriodAmounts = New PELRAVELPeriodAmounts
                                       mspa = ChildAccountObject.GetPeriodAmount(Me.mARDateRanges.IndexOf(dr))
                                       If mspa Is Nothing = True Then
                                           mspa = New PELRAVELPeriodAmounts
                                           mspa.PeriodIndex = Me.mARDateRanges.IndexOf(dr)
                                           mspa.BudgetTotal = netBalanceTotal
                                           ChildAccountObject.PeriodAmounts.Add(mspa)
                                       Else
                                           mspa.BudgetTotal += netBalanceTotal
                                       End If
                                   Else
                                       ' For a new account from a budget row, Total and YTDTotal
                                       ' start at 0 and BudgetTotal is set for this month only.
                                       CCObj.ChildAccounts.Add(CreateCCChildAccount(balRow, 0, 0, netBalanceTotal, bShowAccountNumber, Me.mARDateRanges.IndexOf(dr)))
                                   End If
                               End If
                           End If
                       End If
                   Next
               Next dr

               '	We have to now handle the accounts that were not rolled into the YTD because of an MonthBalance 
               '	marker.  So we simply set the YTD object to its "balance" amount.  These accounts have to
               '	be shown in the YTD area for the Budget v Actual^2 report as we do not have the start and YTD 
               '	balances on them.
               For Each balRow As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")
                   ' The Select above returns a snapshot. Earlier iterations of this loop mark
                   ' children Used after that snapshot was taken, so rows already absorbed as
                   ' another row's child are skipped here instead of being counted twice.
                   If Not IsDBNull(balRow("Used")) Then Continue For
                   balRow("Used") = 1
                   Dim netBalanceTotal As Decimal = xNullFunctions.decNull(balRow("Balance"))
                   Dim netCountTotal As Integer = xNullFunctions.iNull(balRow("TransactionCount"))
                   ' Folds unused direct children into this row's totals and marks them, mirroring
                   ' the month pass.
                   For Each balRowChild As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(balRow("AccountID")))
                       netBalanceTotal += xNullFunctions.decNull(balRowChild("Balance"))
                       netCountTotal += xNullFunctions.iNull(balRowChild("TransactionCount"))
                       balRowChild("Used") = 1
                   Next
                   ' These rows have no monthly breakdown. Only a positive summed count and a
                   ' non-balance-sheet type let them into the model; unlike the month pass, a zero
                   ' balance does not exclude them.
                   If ((netCountTotal > 0) AndAlso Not Me.IsBalanceSheetItem(xNullFunctions.sNull(balRow("AccountType")))) Then
                       Dim PrimObj As PELRAVELPrimaryType = Nothing
                       If Me.IsExpense(xNullFunctions.sNull(balRow("AccountType"))) = True Then
                           PrimObj = mExpense
                       ElseIf Me.IsReserveExpense(xNullFunctions.sNull(balRow("AccountType"))) = True Then
                           PrimObj = mReserveExpense
                       End If

                       If PrimObj Is Nothing = False Then

                           '	The PELRAVELPrimaryType object (expense/reserve expense) has
                           '	an objects list that consists of the various account
                           '	categories for that primary object
                           PrimObj.GetCategory(balRow)

                           '	Now, get the first cost center object, because this is a P&L report
                           '	and for a P and L report, there is ONE virtual cost center per 
                           '	primary object.  The contents of those accounts will
                           '	be reported in the primary object's toplevel object list (Categories)
                           CCEnumerator = PrimObj.CostCenters.GetEnumerator()
                           Dim CCObj As PELRAVELObject = Nothing
                           While CCEnumerator.MoveNext()
                               CostCenterObj = CType(CCEnumerator.Current, PELRAVELObject)
                               CCObj = CostCenterObj
                               Exit While
                           End While

                           If CCObj Is Nothing = False Then
                               ' The account is appended with only its YTDTotal set. If the month
                               ' pass already filed this AccountID, AddPrimaryObjSection stops at
                               ' the first match and keeps using that earlier account.
                               CCObj.ChildAccounts.Add(CreateYTDCCChildAccount(balRow, netBalanceTotal, bShowAccountNumber))
                           End If
                       End If
                   End If
               Next
           Catch ex As Exception
               ' Any failure, such as a missing table or a duplicate Used column, puts the
               ' exception text in erMsg and returns False. The model may then be only partly
               ' built.
               erMsg = ex.Message
               Return False
           End Try


           Return True
       End Function

       ''' <summary>
       ''' Builds an account with a single period entry for PeriodIndex. Total holds the month's
       ''' actual, BudgetTotal the month's budget, and YTDTotal the ytd amount. Any failure is passed
       ''' on to the caller.
       ''' </summary>
       Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal BudgetAmount As Decimal, _
                                             ByVal bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As PELRAVELAccount
           Dim child As PELRAVELAccount

           Try
               child = New PELRAVELAccount(bShowAccountNumber)
               child.AccountID = xNullFunctions.iNull(dr("AccountID"))
               child.AccountName = xNullFunctions.sNull(dr("AccountName"))
               child.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
               child.CostCenterID = 0            ' since it is 0 we can accumulate account balances from multi bank accounts
               child.Total = TotBalance
               child.YTDTotal = YTDTotBalance

               ' GetPeriodAmount finds this single period entry for PeriodIndex. ParseOutData
               ' appends entries for other months to PeriodAmounts later.
               Dim psDetail As PELRAVELPeriodAmounts = New PELRAVELPeriodAmounts()
               psDetail.Total = TotBalance
               psDetail.BudgetTotal = BudgetAmount
               psDetail.PeriodIndex = PeriodIndex
               child.PeriodAmounts.Add(psDetail)

               Return child
           Catch ex As Exception
               Throw
           End Try

       End Function

       ''' <summary>
       ''' Builds a year-to-date-only account for the final ParseOutData pass. Unlike
       ''' CreateCCChildAccount, it adds no period entry and leaves Total unset, and any failure is
       ''' passed on to the caller.
       ''' </summary>
       Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As PELRAVELAccount
           Dim child As PELRAVELAccount

           Try
               child = New PELRAVELAccount(bShowAccountNumber)
               child.AccountID = xNullFunctions.iNull(dr("AccountID"))
               child.AccountName = xNullFunctions.sNull(dr("AccountName"))
               child.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
               child.CostCenterID = 0            ' since it is 0 we can accumulate account balances from multi bank accounts
               child.YTDTotal = totBalance

               Return child
           Catch ex As Exception
               Throw
           End Try
       End Function

       ''' <summary>
       ''' Produces the HTML as two tables separated by a printed page break. The first holds the
       ''' detail of mExpense, the second a summary of inflow, expense, net, gain/loss and cash rows
       ''' built from mARSummaryObjects. It relies on ParseOutData having run. Rendering errors
       ''' return False with erMsg, and the outer Catch only sees exceptions raised outside the
       ''' inner Try, which it logs and rethrows.
       ''' </summary>
       Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
           LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
           Dim _execMethodWatch = Stopwatch.StartNew()

           Try
               Dim bReportExpense As Boolean = True
               Dim bReportReserveExpense As Boolean = True
               Dim bReportIncome As Boolean = True

               Try
                   ' All markup is built in one StringBuilder and assigned to mHTML only once
                   ' complete, so a failure part-way through leaves mHTML untouched by this call.
                   Dim sHTML As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                   sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")

                   sHTML.Append("<head><title>")
                   sHTML.Append(Me.ReportTitle)
                   sHTML.Append("</title>")
                   sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                   sHTML.Append("</script></head><body>")

                   ' Stylesheet for the cell classes used below. lrBorders, endlrBorders and their
                   ' bold and bottom-border variants draw the vertical rules around the three
                   ' right-hand totals columns. account and lrCategory frame the first column, and
                   ' monthheader, accountheader, altheader and endheader style the column header
                   ' row.
                   sHTML.Append("<style type=""text/css"">")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("table.headerStyle {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("background-color: white;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("}")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("table.headerStyle th {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
                   sHTML.Append("}")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("table.headerStyle td {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                   sHTML.Append("}")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("table.bodyStyle {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("background-color: white;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("}")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("table.bodyStyle th {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("border-style:groove;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:2px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:0px;}")

                   sHTML.Append(vbCrLf)
                   sHTML.Append("table.bodyStyle td.header {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                   sHTML.Append("}")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("table.bodyStyle td {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   ' mso-number-format:\@ is the Excel text format, so when the page is opened in
                   ' Excel the cells keep their formatted text instead of being reparsed as
                   ' numbers.
                   sHTML.Append("mso-number-format:\@;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("}")

                   sHTML.Append("table.bodyStyle td.total {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("border-style:groove;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:0px;}")

                   sHTML.Append("table.bodyStyle td.monthheader {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:right;border-color:black;")
                   sHTML.Append("border-style:solid;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:0px;}")

                   sHTML.Append("table.bodyStyle td.accountheader {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:left;border-color:black;")
                   sHTML.Append("border-style:solid;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.endheader {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:left;border-color:black;")
                   sHTML.Append("border-style:solid;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.altheader {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:right;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.account {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:left;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.btext {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-weight: bold;}")

                   sHTML.Append("table.bodyStyle td.accountb {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:left;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.lrBorders {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:right;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.lrBordersbtext {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:right;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.lrbBorders {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:right;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.bbBorders {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:right;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:0px;}")

                   sHTML.Append("table.bodyStyle td.lrCategory {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:left;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.endlrBorders {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:right;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.endlrBordersbtext {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:right;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   sHTML.Append("table.bodyStyle td.endlrbBorders {")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("font-family:Arial;font-size:8pt;")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("text-align:right;border-color:black;")
                   sHTML.Append("border-style:double;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")

                   ' When printed, the thead and tfoot written by AddTheadSection repeat on every
                   ' page, and the page is set to landscape.
                   sHTML.Append("@media print {")
                   sHTML.Append("thead {display: table-header-group;} ")
                   sHTML.Append("tfoot {display: table-footer-group;} ")
                   sHTML.Append("@page {size: landscape;} } ")

                   sHTML.Append(vbCrLf)
                   sHTML.Append("")

                   sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                   sHTML.Append("p.BorderAround {")
                   sHTML.Append("font-family:Arial;font-size:8pt;text-align:center;")
                   sHTML.Append("border-style:groove;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:2px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:1px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:2px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:1px;}")


                   sHTML.Append("p.underline {")
                   sHTML.Append("cellpadding:0;")
                   sHTML.Append("border-style:groove;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-bottom-width:2px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-top-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-right-width:0px;")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("border-left-width:0px;} ")

                   sHTML.Append(vbCrLf)
                   ' A paragraph of class break forces a new printed page; one separates the
                   ' detail table from the summary table.
                   sHTML.Append("p.break { page-break-after: always; }")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</style>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<table width = ""100%"" border = ""0"">")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                   ' The columns are one account column, a value column and a spacer column per
                   ' month, and three totals columns. With the twelve months RunReport always
                   ' builds, this is 1 + 24 + 3 = 28, matching the hard-coded colspan of 24 used
                   ' in the spacer rows.
                   Dim totColumnCount As Integer = (Me.mARDateRanges.Count * 2) + 4
                   Dim column1Wid As String = """18%"""
                   ' Each month's value column gets an equal share of 72 percent, which is 6 for
                   ' twelve months, written as the quoted attribute value 6%.
                   Dim standardColumnWidth As String = """" & Math.Round(72 / Me.mARDateRanges.Count, 2).ToString & "%"""
                   '	Add the table header for HTML to the report
                   AddTheadSection(sHTML, totColumnCount)

                   ' The detail table lists mExpense. A False return here leaves at once with
                   ' AddPrimaryObjSection's message in erMsg.
                   If Me.AddPrimaryObjSection(mExpense, sHTML, column1Wid, standardColumnWidth, totColumnCount, Nothing, Nothing, bReportIncome, bReportExpense, bReportReserveExpense, erMsg) = False Then
                       Return False
                   End If

                   sHTML.Append("</table>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</td></tr>")
                   sHTML.Append("</table>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("<p class=""break"">&nbsp;</p>")

                   sHTML.Append("<table width = ""100%"" border = ""0"">")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                   ' The summary table gets its own copy of the header and footer, so both printed
                   ' sections carry them.
                   AddTheadSection(sHTML, totColumnCount)

                   Dim InflowTotal As Decimal = 0.0
                   Dim netEarnings As Decimal = 0.0
                   Dim ytdInflow As Decimal = 0.0
                   Dim ExpenseActualTotal As Decimal = 0.0
                   Dim inflowbudgetTotal As Decimal = 0.0
                   ' bFlipSign is True for the inflow block and set to False before the expense
                   ' block. It decides whether differences and ratios are negated before display.
                   Dim bFlipSign As Boolean = True
                   ' Year-to-date actual inflow: InflowActual, negated, summed over months whose
                   ' range ends on or before mPostingEnd. The expense block later reuses this
                   ' variable for its own total.
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       If dr.PostingEnd <= Me.mPostingEnd Then
                           ExpenseActualTotal += (summary.InflowActual * -1)
                       End If
                   Next

                   ' Width-setting row of empty cells that gives the browser one width per column.
                   ' The account column gets 18 percent, each month gets the standard width plus a
                   ' 2px spacer, and the three totals columns follow.
                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td align=""left"" width=")
                   sHTML.Append(column1Wid)
                   sHTML.Append("></td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       sHTML.Append("<th align=""right"" width=")
                       sHTML.Append(standardColumnWidth)
                       sHTML.Append("></th>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<th align=""right"" width=""2px""></th>")
                       sHTML.Append(vbCrLf)
                   Next dr
                   sHTML.Append("<th width=")
                   sHTML.Append(standardColumnWidth)
                   sHTML.Append("></th>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<th width = ""2""></th>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<th align=""right"" width=")
                   sHTML.Append(standardColumnWidth)
                   sHTML.Append("></th>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"" width=")
                   sHTML.Append(column1Wid)
                   sHTML.Append(">Inflow</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       sHTML.Append("<td align=""right"" width=""")
                       sHTML.Append(standardColumnWidth.ToString)
                       sHTML.Append(""">")
                       sHTML.Append(FormatCurrency(summary.InflowBudget, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td width=""2px"">&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                       ' inflowbudgetTotal sums all twelve months for the Tot Budget column.
                       ' InflowTotal sums only the months up to mPostingEnd, for the Yr To Date
                       ' column.
                       inflowbudgetTotal += summary.InflowBudget
                       If dr.PostingEnd <= Me.mPostingEnd Then
                           InflowTotal += summary.InflowBudget
                       End If
                   Next

                   Dim exputotal As Decimal = 0.0
                   Dim gaintotal As Decimal = 0.0
                   ' Computes the inflow over/under and its ratio. A year-to-date budget of 1000
                   ' and stored InflowActual totalling -1200 give ExpenseActualTotal 1200 and
                   ' exputotal (1000 - 1200) × -1 = 200. gaintotal is then 200 / 1000 = 0.2, shown
                   ' as 20.00%. A budget total of zero or less gives a ratio of 0 instead of
                   ' dividing.
                   exputotal = (InflowTotal - ExpenseActualTotal) * IIf(bFlipSign = True, -1, 1)
                   If InflowTotal > 0 Then
                       gaintotal = exputotal / InflowTotal
                   Else
                       gaintotal = 0.0
                   End If

                   ' netEarnings keeps the inflow difference, 200 in the example, for the final
                   ' amount on the More/Less row.
                   netEarnings = IIf(bFlipSign = False, exputotal * -1, exputotal)

                   sHTML.Append("<td class=""lrBorders"">")
                   sHTML.Append(FormatCurrency(InflowTotal, 2))
                   sHTML.Append("</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""lrBorders"">")
                   sHTML.Append(FormatCurrency(IIf(bFlipSign = False, (exputotal * -1), exputotal), 2))
                   sHTML.Append("</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""endlrBorders"">")
                   sHTML.Append(FormatCurrency(inflowbudgetTotal, 2))
                   sHTML.Append("</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       sHTML.Append("<td align=""right"" width=""")
                       sHTML.Append(standardColumnWidth.ToString)
                       sHTML.Append(""">")
                       ' The second inflow line shows actuals. The stored InflowActual is negated
                       ' for display, matching the sign of the year-to-date total.
                       sHTML.Append(FormatCurrency(summary.InflowActual * -1, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td>&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                   Next
                   sHTML.Append("<td class=""lrBorders"">")
                   sHTML.Append(FormatCurrency(ExpenseActualTotal, 2))
                   sHTML.Append("</td>")
                   sHTML.Append("<td class=""lrBorders"">")
                   sHTML.Append(FormatPercent(IIf(bFlipSign = True, gaintotal, gaintotal * -1), 2))
                   sHTML.Append("</td>")
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("</tr>")
                   sHTML.Append("<tr><td class=""account"" width=")
                   sHTML.Append(column1Wid)
                   sHTML.Append(">&nbsp;</td>")
                   ' Spacer row in which the colspan of 24 covers the twelve month-and-spacer
                   ' column pairs.
                   sHTML.Append("<td colspan=""24"">&nbsp;</td>")
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append("</tr>")

                   InflowTotal = 0
                   ExpenseActualTotal = 0
                   inflowbudgetTotal = 0
                   ' Totals are reset and the sign flag is turned off for the expense block, which
                   ' reuses the same variables.
                   bFlipSign = False

                   ' Year-to-date actual expense: the ExpenseActual of every month ending on or
                   ' before mPostingEnd, without negation.
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       If dr.PostingEnd <= Me.mPostingEnd Then
                           ExpenseActualTotal += summary.ExpenseActual
                       End If
                   Next

                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"">Expense</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       sHTML.Append("<td align=""right"">")
                       sHTML.Append(FormatCurrency(summary.ExpenseBudget, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td>&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                       inflowbudgetTotal += summary.ExpenseBudget
                       If dr.PostingEnd <= Me.mPostingEnd Then
                           InflowTotal += summary.ExpenseBudget
                       End If
                   Next

                   exputotal = 0.0
                   gaintotal = 0.0
                   exputotal = InflowTotal + ExpenseActualTotal - IIf(bFlipSign = True, ExpenseActualTotal * -1, ExpenseActualTotal)
                   ' Because bFlipSign is False here, the expense difference is budget minus
                   ' actual. A budget of 800 and an actual of 900 give -100, and a ratio of -100 /
                   ' 800 = -0.125.
                   exputotal = InflowTotal - IIf(bFlipSign = True, ExpenseActualTotal * -1, ExpenseActualTotal)

                   If InflowTotal > 0 Then
                       gaintotal = exputotal / InflowTotal
                   Else
                       gaintotal = 0
                   End If

                   ' ytdInflow holds the negated expense difference, 100 in the example, and the
                   ' percent cell below shows the negated ratio, 12.50%.
                   ytdInflow = IIf(bFlipSign = False, exputotal * -1, exputotal)

                   sHTML.Append("<td class=""lrBorders"">")
                   sHTML.Append(FormatCurrency(InflowTotal, 2))
                   sHTML.Append("</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""lrBorders"">")
                   sHTML.Append(FormatCurrency(ytdInflow, 2))
                   sHTML.Append("</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""endlrBorders"">")
                   sHTML.Append(FormatCurrency(inflowbudgetTotal, 2))
                   sHTML.Append("</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       sHTML.Append("<td align=""right"">")
                       sHTML.Append(FormatCurrency(summary.ExpenseActual, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td>&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                   Next
                   sHTML.Append("<td class=""lrBorders"">")
                   sHTML.Append(FormatCurrency(ExpenseActualTotal, 2))
                   sHTML.Append("</td>")
                   sHTML.Append("<td class=""lrBorders"">")
                   sHTML.Append(FormatPercent(IIf(bFlipSign = True, gaintotal, gaintotal * -1), 2))
                   sHTML.Append("</td>")
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("</tr>")
                   sHTML.Append("<tr><td class=""account"">&nbsp;</td>")
                   sHTML.Append("<td colspan=""24"">&nbsp;</td>")
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append("</tr>")


                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"">Net</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       sHTML.Append("<td align=""right"">")
                       sHTML.Append(FormatCurrency(summary.NetBudget, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td>&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                   Next
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       sHTML.Append("<td align=""right"">")
                       sHTML.Append(FormatCurrency(summary.NetActual, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td>&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                   Next
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("</tr>")
                   sHTML.Append("<tr><td class=""account"">&nbsp;</td>")
                   sHTML.Append("<td colspan=""24"">&nbsp;</td>")
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append("</tr>")

                   Dim GainLossBudget As Decimal = 0.0
                   Dim GainLossActual As Decimal = 0.0

                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"">Gain/Loss</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       ' The gain/loss rows are running totals of each month's net, written back
                       ' into the summaries. Monthly NetBudget values of 50, -20 and 30 give 50,
                       ' 30 and 60.
                       GainLossBudget += summary.NetBudget
                       summary.GainLossBudget = GainLossBudget

                       sHTML.Append("<td align=""right"">")
                       sHTML.Append(FormatCurrency(summary.GainLossBudget, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td>&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                   Next
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       GainLossActual += summary.NetActual
                       summary.GainLossActual = GainLossActual
                       sHTML.Append("<td align=""right"">")
                       sHTML.Append(FormatCurrency(summary.GainLossActual, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td>&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                   Next
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("</tr>")
                   sHTML.Append("<tr><td class=""account"">&nbsp;</td>")
                   sHTML.Append("<td colspan=""24"">&nbsp;</td>")
                   ' The words Position, Different, Than, Expected and by run down the Yr To Date
                   ' column of successive rows. Together they label the amount printed on the
                   ' More/Less row.
                   sHTML.Append("<td class=""lrBorders"">Position</td>")
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append("</tr>")

                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"">Cash</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       sHTML.Append("<td align=""right"">")
                       sHTML.Append(FormatCurrency(summary.CashBalanceBudget, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td>&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                   Next
                   sHTML.Append("<td class=""lrBorders"">Different</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"">Balance</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       sHTML.Append("<td align=""right"">")
                       sHTML.Append(FormatCurrency(summary.CashBalanceActual, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td>&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                   Next
                   sHTML.Append("<td class=""lrBorders"">Than</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("</tr>")
                   sHTML.Append("<tr><td class=""account"">&nbsp;</td>")
                   sHTML.Append("<td colspan=""24"">&nbsp;</td>")
                   sHTML.Append("<td class=""lrBorders"">Expected</td>")
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append("</tr>")

                   sHTML.Append("<tr>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""account"">More/Less</td>")
                   sHTML.Append(vbCrLf)
                   For Each dr As DateRangeObject In Me.mARDateRanges
                       Dim summary As SummaryObject = CType(Me.mARSummaryObjects.Item(Me.mARDateRanges.IndexOf(dr)), SummaryObject)
                       sHTML.Append("<td align=""right"">")
                       sHTML.Append(FormatCurrency(summary.MoreLess, 2))
                       sHTML.Append("</td>")
                       sHTML.Append(vbCrLf)
                       sHTML.Append("<td>&nbsp;</td>")
                       sHTML.Append(vbCrLf)
                   Next
                   sHTML.Append("<td class=""lrBorders"">by</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""lrBorders"">")
                   ' Final figure of the summary. With bFlipSign False the factor is -1, so the
                   ' result is netEarnings - ytdInflow; with the examples above that is 200 - 100
                   ' = 100.
                   sHTML.Append(FormatCurrency(IIf(bFlipSign = True, 1, -1) * (ytdInflow - netEarnings), 2))
                   sHTML.Append("</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</tr>")
                   sHTML.Append(vbCrLf)

                   sHTML.Append("</tr>")
                   sHTML.Append("<tr><td class=""account"">&nbsp;</td>")
                   sHTML.Append("<td colspan=""24"">&nbsp;</td>")
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                   sHTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                   sHTML.Append("</tr>")

                   sHTML.Append("</table>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</td></tr></table>")
                   sHTML.Append(vbCrLf)
                   sHTML.Append("</body></html>")

                   ' The finished page is handed to the base class, which holds the report output.
                   MyBase.mHTML = sHTML.ToString

               Catch ex As Exception
                   ' A rendering error becomes a False return with the exception text in erMsg,
                   ' and the Finally block still logs the elapsed time.
                   erMsg = ex.Message
                   Return False
               End Try

               Return True
           Catch ex As Exception
               LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
               Throw
           Finally
               _execMethodWatch.Stop()
               LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), _execMethodWatch.ElapsedMilliseconds, "Shared.Report Execution")
           End Try
       End Function

       ''' <summary>
       ''' Writes the header block shared by both tables. A centred band holds the client name,
       ''' report title and date range, with the budget/actual legend on the left and the two
       ''' opening cash balances on the right. The column header row follows, then a footer row that
       ''' closes the borders. It is called once per table.
       ''' </summary>
       Private Sub AddTheadSection(ByRef HTML As System.Text.StringBuilder, ByVal totColumnCount As Integer)
           HTML.Append("<thead>")

           HTML.Append("<tr>")
           ' The 3 left cells, the centred band of totColumnCount - 7 cells and the 4 right cells
           ' fill the full width: 3 + 21 + 4 = 28 for twelve months.
           HTML.Append("<td colspan = 3>&nbsp;</td>")
           HTML.Append("<td class=""header""  colspan=""")
           HTML.Append((totColumnCount - 7).ToString)
           HTML.Append(""">")
           HTML.Append(mClientName)
           HTML.Append("</td>")
           HTML.Append(vbCrLf)
           HTML.Append("<td colspan=""4"" align=""right"">&nbsp;</td>")
           HTML.Append("</tr>")
           HTML.Append("<tr>")
           HTML.Append(vbCrLf)
           HTML.Append("<td colspan = 3>Top line is budget</td>")
           HTML.Append("<td class=""header""  colspan=""")
           HTML.Append((totColumnCount - 7).ToString)
           HTML.Append(""">")
           HTML.Append(Me.ReportTitle)
           HTML.Append("</td>")
           HTML.Append(vbCrLf)
           HTML.Append("<td colspan=""4"" align=""right"">Cash Balance Est ")
           ' One minute before mPostingStart falls on the previous day, so both balances are dated
           ' the last day before the fiscal year starts.
           HTML.Append(mPostingStart.AddMinutes(-1).ToShortDateString)
           HTML.Append("  ")
           HTML.Append(FormatCurrency(Me.mBudgetStartingBalance, 2))
           HTML.Append("</td>")
           HTML.Append(vbCrLf)
           HTML.Append("</tr>")
           HTML.Append(vbCrLf)

           HTML.Append("<tr>")
           HTML.Append(vbCrLf)
           HTML.Append("<td colspan=""3"">Bottom line is actual</td>")
           HTML.Append(vbCrLf)
           HTML.Append("<td class=""header"" colspan=""")
           HTML.Append((totColumnCount - 7).ToString)
           HTML.Append(""">")
           ' The range shown runs from the fiscal-year start set in RunReport to the caller's end
           ' date.
           HTML.Append(mPostingStart.ToShortDateString)
           HTML.Append(" - ")
           HTML.Append(mPostingEnd.ToShortDateString)
           HTML.Append("</td>")
           HTML.Append(vbCrLf)
           HTML.Append("<td colspan=""4"" align=""right"">Cash Balance Act ")
           HTML.Append(mPostingStart.AddMinutes(-1).ToShortDateString)
           HTML.Append("  ")
           HTML.Append(FormatCurrency(Me.mActualStartingBalance, 2))
           HTML.Append("</td>")
           HTML.Append(vbCrLf)
           HTML.Append("</tr>")
           HTML.Append(vbCrLf)
           HTML.Append("<tr><td colspan=""")
           HTML.Append(totColumnCount.ToString)
           HTML.Append(""">&nbsp;</td></tr>")
           HTML.Append(vbCrLf)

           HTML.Append("<tr class=""outerborder"">")
           HTML.Append(vbCrLf)
           HTML.Append("<td class=""accountheader"">Account</td>")
           HTML.Append(vbCrLf)
           ' Writes one label cell and one blank spacer per month, in the same order as the data
           ' columns.
           For Each dr As DateRangeObject In Me.mARDateRanges
               HTML.Append("<td class=""monthheader"">")
               HTML.Append(dr.DateRangeString)
               HTML.Append("</td>")
               HTML.Append(vbCrLf)
               HTML.Append("<td class=""monthheader"">&nbsp;</td>")
               HTML.Append(vbCrLf)
           Next
           HTML.Append("<td class=""altheader"">Yr To Date</td>")
           HTML.Append(vbCrLf)
           HTML.Append("<td class=""altheader"">Over/Under</td>")
           HTML.Append(vbCrLf)
           HTML.Append("<td class=""endheader"">Tot Budget</td>")
           HTML.Append(vbCrLf)
           HTML.Append("</tr>")
           HTML.Append(vbCrLf)

           HTML.Append("</thead>")
           HTML.Append(vbCrLf)
           ' The footer row draws a bottom border across all 28 columns, and with the print
           ' styling it repeats at the foot of each page.
           HTML.Append("<tfoot>")
           HTML.Append("</tr>")
           HTML.Append("<tr><td class=""accountb"">&nbsp;</td>")
           HTML.Append("<td class=""bbBorders"" colspan=""24"">&nbsp;</td>")
           HTML.Append("<td class=""lrbBorders"">&nbsp;</td>")
           HTML.Append("<td class=""lrbBorders"">&nbsp;</td>")
           HTML.Append("<td class=""endlrbBorders"">&nbsp;</td>")
           HTML.Append("</tr>")
           HTML.Append("</tfoot>")
       End Sub

	''' <summary>
	''' Writes the detail rows for one primary object. Each account type in a category gets a pair
	''' of rows, budget on top and actual below, and each category ends with two total rows. Amounts
	''' come from the child accounts filed by ParseOutData, matched on AccountID and month index.
	''' Errors set erMsg and return False.
	''' </summary>
	Private Function AddPrimaryObjSection(ByRef PrimObj As PELRAVELPrimaryType, ByRef HTML As System.Text.StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean

		Try
			Dim costCenterCnt As Integer = PrimObj.CostCenters.Count
			Dim OneCostCenterObj As PELRAVELObject

			' The sign flag is set only when the object's name contains income, ignoring case. For
			' the Expense and Reserve Expense objects it stays False, so differences and ratios
			' are negated for display.
			Dim bFlipSign As Boolean = False
			If PrimObj.Name.Trim.ToLower.Contains("income") Then
				bFlipSign = True
			End If

			' Opening spacer row that carries the right-hand column borders, so the vertical rules
			' stay continuous.
			HTML.Append("<tr><td class=""account"">&nbsp;</td>")
			HTML.Append("<td colspan=""24"">&nbsp;</td>")
			HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
			HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
			HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
			HTML.Append("</tr>")

			Dim EndingBalTot As Decimal = 0.0
			Dim netEarningTot As Decimal = 0.0
			Dim ratioTot As Decimal = 0.0
			Dim budgetbalTot As Decimal = 0.0
			Dim CalcTot As Decimal = 0.0

			' Twelve fixed slots each hold the monthly budget totals (CatTot) and actual totals
			' (Tot) of the current category, chosen by column index 0 to 11. A thirteenth month
			' would add to none of them.
			Dim EndingBalTotMonth1 As Decimal = 0.0
			Dim EndingBalTotMonth2 As Decimal = 0.0
			Dim EndingBalTotMonth3 As Decimal = 0.0
			Dim EndingBalTotMonth4 As Decimal = 0.0
			Dim EndingBalTotMonth5 As Decimal = 0.0
			Dim EndingBalTotMonth6 As Decimal = 0.0
			Dim EndingBalTotMonth7 As Decimal = 0.0
			Dim EndingBalTotMonth8 As Decimal = 0.0
			Dim EndingBalTotMonth9 As Decimal = 0.0
			Dim EndingBalTotMonth10 As Decimal = 0.0
			Dim EndingBalTotMonth11 As Decimal = 0.0
			Dim EndingBalTotMonth12 As Decimal = 0.0
			Dim EndingBalCatTotMonth1 As Decimal = 0.0
			Dim EndingBalCatTotMonth2 As Decimal = 0.0
			Dim EndingBalCatTotMonth3 As Decimal = 0.0
			Dim EndingBalCatTotMonth4 As Decimal = 0.0
			Dim EndingBalCatTotMonth5 As Decimal = 0.0
			Dim EndingBalCatTotMonth6 As Decimal = 0.0
			Dim EndingBalCatTotMonth7 As Decimal = 0.0
			Dim EndingBalCatTotMonth8 As Decimal = 0.0
			Dim EndingBalCatTotMonth9 As Decimal = 0.0
			Dim EndingBalCatTotMonth10 As Decimal = 0.0
			Dim EndingBalCatTotMonth11 As Decimal = 0.0
			Dim EndingBalCatTotMonth12 As Decimal = 0.0
			Dim Bal As Decimal = 0.0


			' Each category produces a bold heading row, two rows per account type, and two total
			' rows.
			For Each catObj As PELRAVELCategory In PrimObj.Categories
				EndingBalCatTotMonth1 = 0.0
				EndingBalCatTotMonth2 = 0.0
				EndingBalCatTotMonth3 = 0.0
				EndingBalCatTotMonth4 = 0.0
				EndingBalCatTotMonth5 = 0.0
				EndingBalCatTotMonth6 = 0.0
				EndingBalCatTotMonth7 = 0.0
				EndingBalCatTotMonth8 = 0.0
				EndingBalCatTotMonth9 = 0.0
				EndingBalCatTotMonth10 = 0.0
				EndingBalCatTotMonth11 = 0.0
				EndingBalCatTotMonth12 = 0.0

				EndingBalTotMonth1 = 0.0
				EndingBalTotMonth2 = 0.0
				EndingBalTotMonth3 = 0.0
				EndingBalTotMonth4 = 0.0
				EndingBalTotMonth5 = 0.0
				EndingBalTotMonth6 = 0.0
				EndingBalTotMonth7 = 0.0
				EndingBalTotMonth8 = 0.0
				EndingBalTotMonth9 = 0.0
				EndingBalTotMonth10 = 0.0
				EndingBalTotMonth11 = 0.0
				EndingBalTotMonth12 = 0.0

				' All totals restart for each category, so the total rows show that category
				' alone.
				EndingBalTot = 0.0
				netEarningTot = 0.0
				CalcTot = 0.0
				ratioTot = 0.0
				budgetbalTot = 0.0
				Bal = 0.0

				HTML.Append("<tr><td class=""lrCategory"" colspan=""1""><b>")
				HTML.Append(catObj.CategoryName)
				HTML.Append("</b></td>")
				HTML.Append("<td border=""0"" colspan=""24""></b></td>")
				HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
				HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
				HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
				HTML.Append("</tr>")

				' Account types are sorted before listing, using the ordering PELRAVELAccountType
				' provides.
				catObj.AccountTypes.Sort()
				For Each accttypeObj As PELRAVELAccountType In catObj.AccountTypes
					HTML.Append("<tr>")

					' The budget row is labelled with AccountNumber1; the actual row beneath it
					' uses the account name.
					HTML.Append("<td class=""account"">")
					HTML.Append(accttypeObj.AccountNumber1)
					HTML.Append("</td>")

					Dim EndingBal As Decimal = 0.0
					Dim netEarning As Decimal = 0.0
					Dim netEarningde As Decimal = 0.0
					Dim ratiode As Decimal = 0.0
					Dim budgetbal As Decimal = 0.0

					' columnIndex maps each month to one of the twelve total slots and is reset
					' before the actual row.
					Dim columnIndex As Integer = 0
					Dim CostCenterObject1 As IEnumerator = PrimObj.CostCenters.GetEnumerator()
					' With the single Period cost center built by ParseOutData, this loop runs
					' once per account type.
					While CostCenterObject1.MoveNext()
						OneCostCenterObj = CType(CostCenterObject1.Current, PELRAVELObject)

						Dim acctName As String
						For Each dr As DateRangeObject In Me.mARDateRanges
							Bal = 0.0
							' Finds the first child account with this AccountID. A missing
							' account, or one with no entry for the month, leaves Bal at 0 for
							' that column.
							For Each child As PELRAVELAccount In OneCostCenterObj.ChildAccounts
								If child.AccountID = accttypeObj.AccountID Then
									Dim spAmts As PELRAVELPeriodAmounts = child.GetPeriodAmount(Me.mARDateRanges.IndexOf(dr))
									If spAmts Is Nothing Then
										Exit For
									End If
									' Three budget sums are kept per account: Bal for the month
									' cell, EndingBal for months ending by mPostingEnd (Yr To
									' Date) and budgetbal for all twelve months (Tot Budget).
									' netEarning collects the actual Totals for the same
									' year-to-date months.
									Bal += spAmts.BudgetTotal
									If dr.PostingEnd <= Me.mPostingEnd Then
										EndingBal += spAmts.BudgetTotal
										netEarning += spAmts.Total
									End If

									budgetbal += spAmts.BudgetTotal
									Exit For
								End If
							Next
							HTML.Append("<td align=""right"">")
							HTML.Append(FormatCurrency(Bal, 2))
							HTML.Append("</td>")
							HTML.Append("<td>&nbsp</td>")
							'	Get totals across all cost centers for each month in report (period column headers)
							Select Case columnIndex
								Case 0
									EndingBalCatTotMonth1 += Bal
								Case 1
									EndingBalCatTotMonth2 += Bal
								Case 2
									EndingBalCatTotMonth3 += Bal
								Case 3
									EndingBalCatTotMonth4 += Bal
								Case 4
									EndingBalCatTotMonth5 += Bal
								Case 5
									EndingBalCatTotMonth6 += Bal
								Case 6
									EndingBalCatTotMonth7 += Bal
								Case 7
									EndingBalCatTotMonth8 += Bal
								Case 8
									EndingBalCatTotMonth9 += Bal
								Case 9
									EndingBalCatTotMonth10 += Bal
								Case 10
									EndingBalCatTotMonth11 += Bal
								Case 11
									EndingBalCatTotMonth12 += Bal
							End Select
							columnIndex += 1
						Next

						HTML.Append("<td class=""lrBorders"">")
						HTML.Append(FormatCurrency(EndingBal, 2))
						HTML.Append("</td>")
						' Over/under for the account is year-to-date budget minus actual, with the
						' actual negated first only for income objects. A budget of 500 and an
						' actual of 600 give -100, displayed as 100 after the expense negation.
						' The ratio is -100 / 500 = -0.2, shown on the actual row as 20.00%, and a
						' budget of zero or less gives a ratio of 0.
						netEarningde = EndingBal - IIf(bFlipSign = True, netEarning * -1, netEarning)

						If EndingBal > 0 Then
							ratiode = netEarningde / EndingBal
						Else
							ratiode = 0.0
						End If

						HTML.Append("<td class=""lrBorders"">")
						HTML.Append(FormatCurrency(IIf(bFlipSign = True, netEarningde, netEarningde * -1), 2))
						HTML.Append("</td>")

						HTML.Append("<td class=""endlrBorders"">")
						HTML.Append(FormatCurrency(budgetbal, 2))
						HTML.Append("</td>")

						HTML.Append("</tr>")
						' Category accumulators for the year-to-date and full-year budgets, plus
						' the displayed, already sign-adjusted over/under and ratio.
						EndingBalTot += EndingBal
						budgetbalTot += budgetbal

						If bFlipSign = False Then
							CalcTot += netEarningde * -1
							ratioTot += ratiode * -1
						Else
							CalcTot += netEarningde
							ratioTot += ratiode
						End If
						HTML.Append("<tr>")

						' Account names are cut to 28 characters to keep the first column narrow.
						acctName = accttypeObj.AccountName1
						If acctName.Length > 28 Then
							acctName = acctName.Substring(0, 28)
						End If

						HTML.Append("<td class=""account"">")
						HTML.Append(acctName)
						HTML.Append("</td>")

						columnIndex = 0
						' The actual row uses the same lookup as the budget row but reads Total.
						' The monthly slots add the raw value, while the cell shows it negated for
						' income objects.
						For Each dr As DateRangeObject In Me.mARDateRanges
							Bal = 0.0
							For Each child As PELRAVELAccount In OneCostCenterObj.ChildAccounts
								If child.AccountID = accttypeObj.AccountID Then
									Dim spAmts As PELRAVELPeriodAmounts = child.GetPeriodAmount(Me.mARDateRanges.IndexOf(dr))
									If spAmts Is Nothing Then
										Exit For
									End If
									Bal += spAmts.Total
									Exit For
								End If
							Next

							HTML.Append("</td>")
							HTML.Append("<td align=""right"">")
							HTML.Append(FormatCurrency(IIf(bFlipSign = True, Bal * -1, Bal), 2))
							HTML.Append("</td>")

							'	Get totals across all cost centers for each month in report (period column headers)
							HTML.Append("<td>&nbsp</td>")
							Select Case columnIndex
								Case 0
									EndingBalTotMonth1 += Bal
								Case 1
									EndingBalTotMonth2 += Bal
								Case 2
									EndingBalTotMonth3 += Bal
								Case 3
									EndingBalTotMonth4 += Bal
								Case 4
									EndingBalTotMonth5 += Bal
								Case 5
									EndingBalTotMonth6 += Bal
								Case 6
									EndingBalTotMonth7 += Bal
								Case 7
									EndingBalTotMonth8 += Bal
								Case 8
									EndingBalTotMonth9 += Bal
								Case 9
									EndingBalTotMonth10 += Bal
								Case 10
									EndingBalTotMonth11 += Bal
								Case 11
									EndingBalTotMonth12 += Bal
							End Select
							columnIndex += 1
						Next
						HTML.Append("<td class=""lrBorders"">")
						'	Expense/Reserve Expense total across all cost centers
						HTML.Append(FormatCurrency(IIf(bFlipSign = True, netEarning * -1, netEarning), 2))
						HTML.Append("</td>")
						HTML.Append("<td class=""lrBorders"">")

						' Prints the ratio computed on the budget row, with the same sign handling
						' as the over/under.
						HTML.Append(FormatPercent(IIf(bFlipSign = True, ratiode, ratiode * -1), 2))
						HTML.Append("</td>")

						HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")

						'	Summarize actual activity for all cost centers in primary object
						netEarningTot += netEarning

						HTML.Append("</tr>")

						' A spacer goes between cost centers only when another one follows; with
						' the single Period cost center none is written.
						If PrimObj.CostCenters.IndexOf(OneCostCenterObj) < PrimObj.CostCenters.Count - 1 Then
							HTML.Append("<tr><td class=""account"">&nbsp;</td>")
							HTML.Append("<td border=""0"" colspan=""24"">&nbsp;</td>")
							HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
							HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
							HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
							HTML.Append("</tr>")
						End If
					End While

					HTML.Append("<tr><td class=""account"">&nbsp;</td>")
					HTML.Append("<td border=""0"" colspan=""24"">&nbsp;</td>")
					HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
					HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
					HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
					HTML.Append("</tr>")
				Next

				HTML.Append("<tr><td class=""account"">&nbsp;</td>")
				HTML.Append("<td colspan=""24"">&nbsp;</td>")
				HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
				HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
				HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
				HTML.Append("</tr>")

				'	Category totals across all cost centers and account types in category
				HTML.Append("<tr> ")
				' First total row: the monthly budget totals, then the year-to-date budget, the
				' summed over/under and the full-year budget.
				HTML.Append(vbCrLf)
				HTML.Append("<td class=""lrCategory""><b>")
				HTML.Append(catObj.CategoryName)
				HTML.Append(" Total</b></td> ")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth1, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth2, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth3, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth4, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth5, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth6, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth7, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth8, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth9, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth10, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth11, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalCatTotMonth12, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)

				HTML.Append("<td class=""lrBordersbtext"">")
				HTML.Append(FormatCurrency(EndingBalTot, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td class=""lrBordersbtext"">")
				HTML.Append(FormatCurrency(CalcTot, 2))
				HTML.Append("</td> ")
				HTML.Append(vbCrLf)
				HTML.Append("<td class=""endlrBordersbtext"">")
				' A digit count of -1 tells FormatCurrency to use the regional default number of
				' decimals, unlike the fixed 2 used elsewhere.
				HTML.Append(FormatCurrency(budgetbalTot, -1))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("</tr> ")
				HTML.Append(vbCrLf)

				' Second total row: the monthly actual totals, the year-to-date actual, and the
				' ratio of the summed over/under to the year-to-date budget.
				Dim ratio11 As Decimal
				HTML.Append("<tr> ")
				HTML.Append(vbCrLf)
				HTML.Append("<td class=""account"">&nbsp;</td> ")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth1, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth2, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth3, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth4, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth5, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth6, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth7, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth8, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth9, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth10, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth11, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td align=""right"" class=""btext"">")
				HTML.Append(FormatCurrency(EndingBalTotMonth12, 2))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td>&nbsp</td>")
				HTML.Append(vbCrLf)
				ratio11 = 0.0
				' Decimal division by zero throws, so a zero year-to-date budget total gives a
				' ratio of 0 through this Catch. A CalcTot of 100 with an EndingBalTot of 500
				' gives 20.00%.
				Try
					ratio11 = CalcTot / EndingBalTot
				Catch ex As Exception
					ratio11 = 0.0
				End Try
				HTML.Append("<td class=""lrBordersbtext"">")
				' Year-to-date actual total, printed without negation even for income objects and
				' in the regional default number of decimals.
				HTML.Append(FormatCurrency(netEarningTot, -1))
				HTML.Append("</td>")
				HTML.Append(vbCrLf)
				HTML.Append("<td class=""lrBordersbtext"">")
				HTML.Append(FormatPercent(ratio11, 2))
				HTML.Append("</td> ")
				HTML.Append(vbCrLf)
				HTML.Append("<td class=""endlrBordersbtext"">&nbsp;</td>")
				HTML.Append(vbCrLf)
				HTML.Append("</tr> ")
				HTML.Append(vbCrLf)
				HTML.Append("</tr>")

				HTML.Append("<tr><td class=""account"">&nbsp;</td>")
				HTML.Append("<td colspan=""24"">&nbsp;</td>")
				HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
				HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
				HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
				HTML.Append("</tr>")

			Next

		Catch ex As Exception
			' Any rendering error stops the section and returns False with the message, and
			' RunHTMLReport then returns False as well.
			erMsg = ex.Message
			Return False
		End Try
           MyBase.Landscape = True
           Me.Landscape = True
           Return True
       End Function

	''' <summary>
	''' Fixed display name of the report, separate from the longer ReportTitle set in the
	''' constructor.
	''' </summary>
	Public Overrides ReadOnly Property ReportName() As String
		Get
			Return "Budget Comparison"
		End Get
	End Property

   End Class
