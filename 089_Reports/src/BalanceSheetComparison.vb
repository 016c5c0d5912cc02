' Produces a comparative balance sheet in HTML for one client, showing each balance at a current
' and a prior period end plus the change between them. RunReport runs a stored procedure once per
' period end, merges both result sets into one Balances table keyed by AccountID, then calls
' ParseOutData and RunHTMLReport in that order. ParseOutData folds every subaccount into its
' top-level account, places balance-sheet accounts into the Assets and Liabilities & Equity
' groups, and accumulates income, expense and retained-earnings amounts into the operating and
' reserve fields. RunHTMLReport reads only that prepared state and writes mHTML, in a fixed layout
' when no UserReportDefinition was given and in a definition-driven layout otherwise.
Imports Common_Objects

Public Class BalanceSheetComparison
	Inherits CommonClasses.ReportBase

	''' <summary>
	''' Filled by RunReport, first with a CurrBalances and a PriorBalances table, then reduced to a
	''' single merged table renamed Balances, which ParseOutData and AddChildBalances query by
	''' ParentID.
	''' </summary>
	Private mDSBalances						As DataSet

	''' <summary>
	''' Top-level groups rebuilt on every ParseOutData call; accounts whose type passes IsAsset go
	''' into mAssets, and every other balance-sheet type goes into mLiabilities.
	''' </summary>
	Private mAssets							As PrimaryType
	Private mLiabilities					As PrimaryType

	''' <summary>
	''' RunReport rewrites both end dates to 23:59:59 of the same day before querying; the HTML
	''' headers print them with ToShortDateString, so the time part does not appear on the page.
	''' </summary>
	Private mCurrentPeriodEndDate			As Date
	Private mPriorPeriodEndDate				As Date

	''' <summary>
	''' Passed to each ReportAccount built from a balance row, which decides how the account is
	''' labelled when printed.
	''' </summary>
	Private mbShowAccountNumber				As Boolean = False

	''' <summary>
	''' Printed as the label of the net income rows, with an Operating or Reserve prefix when those
	''' funds are shown apart.
	''' </summary>
	Private mNetIncomeLabel					As String = ""

	''' <summary>
	''' ParseOutData clears these and the RE totals below at the start of each run, then adds
	''' to them or clears them.
	''' </summary>
	Private mCurrOperatingNetIncome			As Decimal = 0.0
	''' <summary>
	''' Prior-period operating net income: the sum of PriorYTDBalance over income and expense root
	''' accounts, printed multiplied by -1.
	''' </summary>
	Private mPriorOperatingNetIncome		As Decimal = 0.0
	''' <summary>
	''' Reserve net income from reserve income and reserve expense roots; ParseOutData adds it into
	''' the operating figure and zeroes it when no RE account landed in a category and there is no
	''' reserve RE account ID.
	''' </summary>
	Private mCurrReserveNetIncome			As Decimal = 0.0
	Private mPriorReserveNetIncome			As Decimal = 0.0

	''' <summary>
	''' Retained-earnings totals per fund and period: the split-out RE account's RE plus YTD
	''' balance, plus the REBalance of income and expense roots, whose YTD part goes to net income
	''' instead.
	''' </summary>
	Private mOperatingCurrRENetIncome		As Decimal = 0.0
	Private mOperatingPriorRENetIncome		As Decimal = 0.0
	Private mReserveCurrRENetIncome			As Decimal = 0.0
	Private mReservePriorRENetIncome		As Decimal = 0.0

	''' <summary>
	''' Nothing when the first constructor is used; RunHTMLReport then writes the fixed layout and
	''' ParseOutData always keeps the RE accounts out of the categories.
	''' </summary>
	Private mURD							As UserReportDefinition = Nothing
	''' <summary>
	''' GL account IDs of the operating and reserve retained-earnings accounts, compared against
	''' each root row's AccountID; ParseOutData may set the reserve ID to 0, and a value above 0 is
	''' what makes the fixed layout print separate Operating and Reserve rows.
	''' </summary>
	Private mOperatingREGLAccountID			As Integer = 0
	Private mReserveREGLAccountID			As Integer = 0

	''' <summary>
	''' Fiscal-year start dates set by SetFYSTartDate and sent to the stored procedure with the
	''' matching period end.
	''' </summary>
	Private mCurrentFYStartDate				As Date
	Private mPriorFYStartDate				As Date

	''' <summary>
	''' Starts True, so AddAccountRow and the zero-balance checks fold each account's ChildAccounts
	''' into that account's own row instead of listing them indented beneath it.
	''' </summary>
	Private mTotalUpSubAccounts				As Boolean = True
	''' <summary>
	''' Default label for the retained-earnings rows; the definition-based constructor replaces it
	''' with the definition's RELabel when that is not blank.
	''' </summary>
	Private mRELabel						As String = "Retained Earnings"

	Public Overrides ReadOnly Property ReportName As String
		Get
			Return "BalanceSheetComparison"
		End Get
	End Property

	''' <summary>
	''' Builds a report without a user report definition, which selects the fixed HTML layout and
	''' always splits the RE accounts into their own rows.
	''' </summary>
	Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
				   ByVal iClientID As Integer,
				   ByVal sClientName As String,
				   ByVal sReportName As String,
				   ByVal CurrentPeriodEndDate As Date,
				   ByVal PriorPeriodEndDate As Date,
				   ByVal bShowAccountNumber As Boolean,
				   ByVal sNetIncomeLabel As String,
				   ByVal RetainedEarningsGLAccount As Integer,
				   ByVal ReserveREGLAccountID As Integer,
				   ByVal FYSTartMonth As Integer)
		' The base class receives the connection parameters and the report type; ClientID,
		' ClientName and ReportTitle set below are what the HTML headers print.
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BalanceSheetComparison)

		ClientID = iClientID
		ClientName = sClientName
		ReportTitle = sReportName

		mCurrentPeriodEndDate = CurrentPeriodEndDate
		mPriorPeriodEndDate = PriorPeriodEndDate
		mbShowAccountNumber = bShowAccountNumber
		mNetIncomeLabel = sNetIncomeLabel
		mOperatingREGLAccountID = RetainedEarningsGLAccount
		mReserveREGLAccountID = ReserveREGLAccountID

		' Must run after both period end dates are stored, since SetFYSTartDate reads their months
		' and years.
		SetFYSTartDate(FYSTartMonth)
	End Sub

	''' <summary>
	''' Same as the first constructor but keeps a user report definition, so the HTML comes from the
	''' definition-driven branch and the RE split flags and zero-hiding come from it.
	''' </summary>
	Public Sub New(ByVal _cp As CaliberData.ConnectionParameters,
				   ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String,
				   ByVal CurrentPeriodEndDate As Date,
				   ByVal PriorPeriodEndDate As Date,
				   ByVal bShowAccountNumber As Boolean,
				   ByVal sNetIncomeLabel As String,
				   ByVal urd As UserReportDefinition,
				   ByVal RetainedEarningsGLAccount As Integer,
				   ByVal ReserveREGLAccountID As Integer,
				   ByVal FYSTartMonth As Integer)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BalanceSheetComparison)

		ClientID = iClientID
		ClientName = sClientName
		ReportTitle = sReportName

		mCurrentPeriodEndDate = CurrentPeriodEndDate
		mPriorPeriodEndDate = PriorPeriodEndDate
		mbShowAccountNumber = bShowAccountNumber
		mNetIncomeLabel = sNetIncomeLabel

		mURD = urd
		' urd must not be Nothing here and neither may its RELabel, because both are dereferenced;
		' a blank or all-space label keeps the default label.
		If mURD.RELabel.Trim <> "" Then mRELabel = mURD.RELabel

		mOperatingREGLAccountID = RetainedEarningsGLAccount
		mReserveREGLAccountID = ReserveREGLAccountID

		SetFYSTartDate(FYSTartMonth)
	End Sub

	''' <summary>
	''' Picks the first day of the fiscal-year start month that falls on or before each period end.
	''' Example: a period ending in month 3 of year Y with FYSTartMonth 7 gives the 1st of month 7
	''' in Y-1; FYSTartMonth 1 gives the 1st of month 1 in Y; FYSTartMonth 3 gives the 1st of month
	''' 3 in Y. A month outside 1 to 12 makes the Date constructor throw.
	''' </summary>
	Private Sub SetFYSTartDate(ByVal FYSTartMonth As Integer)
		Dim iPeriodEndMonth As Integer = mCurrentPeriodEndDate.Month

		If iPeriodEndMonth = FYSTartMonth Then
			mCurrentFYStartDate = New Date(mCurrentPeriodEndDate.Year, iPeriodEndMonth, 1)
		ElseIf FYSTartMonth < iPeriodEndMonth Then
			mCurrentFYStartDate = New Date(mCurrentPeriodEndDate.Year, FYSTartMonth, 1)
		ElseIf FYSTartMonth > iPeriodEndMonth Then
			mCurrentFYStartDate = New Date(mCurrentPeriodEndDate.Year - 1, FYSTartMonth, 1)
		End If

		' Repeats the same three-way choice for the prior period end, giving the prior fiscal
		' year's start independently of the current one.
		iPeriodEndMonth = mPriorPeriodEndDate.Month
		If iPeriodEndMonth = FYSTartMonth Then
			mPriorFYStartDate = New Date(mPriorPeriodEndDate.Year, iPeriodEndMonth, 1)
		ElseIf FYSTartMonth < iPeriodEndMonth Then
			mPriorFYStartDate = New Date(mPriorPeriodEndDate.Year, FYSTartMonth, 1)
		ElseIf FYSTartMonth > iPeriodEndMonth Then
			mPriorFYStartDate = New Date(mPriorPeriodEndDate.Year - 1, FYSTartMonth, 1)
		End If
	End Sub

	''' <summary>
	''' Loads, merges, parses and renders the report; returns False with erMsg set when a query,
	''' ParseOutData or RunHTMLReport fails, and rethrows any unexpected exception after logging it.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

		Dim sSql As String
		Dim SWTemp As New System.Diagnostics.Stopwatch
		SWTemp.Start()

		Try

			' A fresh DataSet each run, so tables left from an earlier run cannot clash with the
			' table names filled below.
			mDSBalances = New DataSet()


			Dim bSplitREByReserve As Boolean = False

			If mURD IsNot Nothing Then
				bSplitREByReserve = mURD.SplitOutREAccount
			End If

			' Moves the end date to the last second of its day before it is sent, so the cutoff
			' covers that whole day; the field keeps this time for the rest of the object's life.
			mCurrentPeriodEndDate = New Date(mCurrentPeriodEndDate.Year, mCurrentPeriodEndDate.Month, mCurrentPeriodEndDate.Day, 23, 59, 59)

			sSql = ""
			' Arguments are the client, the period end and the fiscal-year start, built into an
			' EXEC string through the null helpers; the result fills a table named CurrBalances.
			sSql = "EXEC [LoadReportingAccountBalances_PlusInactivesWithNonZeroBalance] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mCurrentPeriodEndDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mCurrentFYStartDate, 1, True)

			' A False from SelectFill ends the run at once with False; erMsg is handed to it ByRef
			' and returned to the caller.
			If Not Globals.DT.SelectFill(sSql, "CurrBalances", mDSBalances, erMsg) Then Return False

			mPriorPeriodEndDate = New Date(mPriorPeriodEndDate.Year, mPriorPeriodEndDate.Month, mPriorPeriodEndDate.Day, 23, 59, 59)

			' Same procedure for the prior period end and prior fiscal-year start, filling
			' PriorBalances in the same DataSet.
			sSql = "EXEC [LoadReportingAccountBalances_PlusInactivesWithNonZeroBalance] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPriorPeriodEndDate, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPriorFYStartDate, 1, True)

			If Not Globals.DT.SelectFill(sSql, "PriorBalances", mDSBalances, erMsg) Then Return False

			' The extra columns are added in the same order to both tables so that, given
			' identical procedure columns, the ItemArray copy further down lines up values by
			' position.
			mDSBalances.Tables("CurrBalances").Columns.Add("PriorREBalance", GetType(Decimal))
			mDSBalances.Tables("PriorBalances").Columns.Add("PriorREBalance", GetType(Decimal))
			mDSBalances.Tables("CurrBalances").Columns.Add("PriorYTDBalance", GetType(Decimal))
			mDSBalances.Tables("PriorBalances").Columns.Add("PriorYTDBalance", GetType(Decimal))

			' Used marks prior rows that matched a current account; the column exists only until
			' the merge is done.
			mDSBalances.Tables("CurrBalances").Columns.Add("Used", GetType(String))
			mDSBalances.Tables("PriorBalances").Columns.Add("Used", GetType(String))

			' Joins prior balances onto current rows by AccountID. If several prior rows share one
			' AccountID, the last one's balances win while every one's TransactionCount is added
			' and every one is marked used.
			For Each dr As DataRow In mDSBalances.Tables("CurrBalances").Rows
				Dim drPriorRows As DataRow() = mDSBalances.Tables("PriorBalances").Select("AccountID = " & AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True))

				For Each drPrior As DataRow In drPriorRows
					dr("PriorREBalance") = drPrior("REBalance")
					dr("PriorYTDBalance") = drPrior("YTDBalance")
					' Transaction counts of both periods are summed, e.g. 3 current plus 2 prior
					' gives 5, so an account active only in the prior period still passes
					' ParseOutData's count test.
					dr("TransactionCount") = AlmeVo.xNullFunctions.iNull(dr("TransactionCount"), 0, True) + AlmeVo.xNullFunctions.iNull(drPrior("TransactionCount"), 0, True)

					drPrior("Used") = "X"
				Next
			Next

			' Prior rows never matched are accounts with a prior balance but no current row.
			Dim drPriorUnusedRows As DataRow() = mDSBalances.Tables("PriorBalances").Select("Used IS NULL")

			For Each drPriorUnused As DataRow In drPriorUnusedRows
				' Their figures are shifted into the prior columns and the current ones zeroed,
				' e.g. REBalance 400 becomes PriorREBalance 400 and REBalance 0, so they print as
				' prior-only accounts.
				drPriorUnused("PriorREBalance") = drPriorUnused("REBalance")
				drPriorUnused("REBalance") = 0
				drPriorUnused("PriorYTDBalance") = drPriorUnused("YTDBalance")
				drPriorUnused("YTDBalance") = 0

				drPriorUnused("Used") = "X"

				' Copies the values by position into the current table; a DataRow cannot be added
				' to a second table, hence the copy instead of moving the row.
				mDSBalances.Tables("CurrBalances").Rows.Add(drPriorUnused.ItemArray)
			Next

			' From here on only the merged table exists, under the name Balances that ParseOutData
			' and AddChildBalances query.
			mDSBalances.Tables.Remove("PriorBalances")
			mDSBalances.Tables("CurrBalances").Columns.Remove("Used")
			mDSBalances.Tables("CurrBalances").TableName = "Balances"
			' Commits all additions and edits so the table holds plain unchanged rows before
			' parsing.
			mDSBalances.AcceptChanges()

			' ParseOutData must finish before RunHTMLReport, which reads only the groups and
			' totals it fills.
			If Not ParseOutData(erMsg) Then Return False
			If Not RunHTMLReport(erMsg) Then Return False
			Return True

		Catch ex As Exception
			' Unexpected errors are logged and rethrown rather than turned into a False result.
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			SWTemp.Stop()
			' Runs on every exit path, including the early Return False cases, so the elapsed time
			' is logged for each run.
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), SWTemp.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

	''' <summary>
	''' Turns the Balances table into the report model: one ReportAccount per top-level
	''' balance-sheet account with all its subaccounts summed in, plus the net income and
	''' retained-earnings totals for each fund and period. Returns False with erMsg set on any
	''' exception.
	''' </summary>
	Private Function ParseOutData(ByRef erMsg As String) As Boolean
		Try
			Dim bSeparateOutREAccount As Boolean = False

			' With a definition the split follows its SplitOutREAccount flag; without one the RE
			' accounts are always kept out of the categories and shown as separate rows.
			If mURD IsNot Nothing Then
				bSeparateOutREAccount = mURD.SplitOutREAccount
			Else
				bSeparateOutREAccount = True
			End If

			' New groups each run, so calling ParseOutData a second time does not double the
			' accounts.
			mAssets = New PrimaryType("Assets")
			mLiabilities = New PrimaryType("Liabilities & Equity")

			mCurrOperatingNetIncome = 0.0
			mPriorOperatingNetIncome = 0.0
			mCurrReserveNetIncome = 0.0
			mPriorReserveNetIncome = 0.0
			mOperatingCurrRENetIncome = 0.0
			mOperatingPriorRENetIncome = 0.0
			mReserveCurrRENetIncome = 0.0
			mReservePriorRENetIncome = 0.0

			' Remember the category that received each RE account, which happens only when RE
			' accounts are not split out; after the loop they decide where the computed retained
			' earnings go.
			Dim catOperatingNetIncome As Common_Objects.Category = Nothing
			Dim catReserveNetIncome As Common_Objects.Category = Nothing

			' Only root rows, with ParentID 0 or null, are visited; subaccounts reach the report
			' only through AddChildBalances. Ordering by SortOrder, AccountNumber and CategoryName
			' sets the order in which categories and accounts are added and later printed.
			For Each dr0 As DataRow In mDSBalances.Tables("Balances").Select("(ParentID = 0 OR ParentID IS NULL)", "SortOrder,AccountNumber,CategoryName")
				' Accounts with no prior row have null prior columns, which the null helpers read
				' as zero here.
				Dim REAccountBal As Decimal = AlmeVo.xNullFunctions.decNull(dr0("REBalance"), 0, True)
				Dim PriorREAccountBal As Decimal = AlmeVo.xNullFunctions.decNull(dr0("PriorREBalance"), 0, True)
				Dim YTDAccountBal As Decimal = AlmeVo.xNullFunctions.decNull(dr0("YTDBalance"), 0, True)
				Dim PriorYTDAccountBal As Decimal = AlmeVo.xNullFunctions.decNull(dr0("PriorYTDBalance"), 0, True)

				Dim iTotalTrans As Integer = AlmeVo.xNullFunctions.iNull(dr0("TransactionCount"), 0, True)

				' Adds the balances and transaction counts of all descendants into the four
				' balance locals and iTotalTrans, which are passed ByRef. Example: a root with YTD
				' 500 and one child with YTD 200 leaves YTDAccountBal at 700.
				AddChildBalances(AlmeVo.xNullFunctions.iNull(dr0("AccountID"), 0, True), REAccountBal, YTDAccountBal, PriorREAccountBal, PriorYTDAccountBal, iTotalTrans)

				' Each RE account gets one extra count so it passes the test below even with no
				' transactions in either period.
				If AlmeVo.xNullFunctions.iNull(dr0("AccountID"), 0, True) = mOperatingREGLAccountID Then iTotalTrans += 1
				If AlmeVo.xNullFunctions.iNull(dr0("AccountID"), 0, True) = mReserveREGLAccountID Then iTotalTrans += 1

				' Roots with no transactions in themselves or any descendant, across both periods,
				' are left out of the report entirely.
				If iTotalTrans > 0 Then
					' Split-out RE account: its RE and year-to-date balances go into the RE total
					' instead of a category row. Example: REBalance -9000 and YTDBalance -1000 add
					' -10000 to the current operating RE total.
					If AlmeVo.xNullFunctions.iNull(dr0("AccountID"), 0, True) = mOperatingREGLAccountID And bSeparateOutREAccount Then
						mOperatingCurrRENetIncome += (REAccountBal + YTDAccountBal)
						mOperatingPriorRENetIncome += (PriorREAccountBal + PriorYTDAccountBal)

					ElseIf AlmeVo.xNullFunctions.iNull(dr0("AccountID"), 0, True) = mReserveREGLAccountID And bSeparateOutREAccount Then
						mReserveCurrRENetIncome += (REAccountBal + YTDAccountBal)
						mReservePriorRENetIncome += (PriorREAccountBal + PriorYTDAccountBal)

					ElseIf IsBalanceSheetItem(AlmeVo.xNullFunctions.sNull(dr0("AccountType"), 0, True)) Then
						' Balance-sheet accounts become one row each, carrying RE plus YTD balance
						' for each period; IsAsset picks the group.
						Dim catBoth As Common_Objects.Category = Nothing

						If IsAsset(AlmeVo.xNullFunctions.sNull(dr0("AccountType"), 0, True)) Then
							catBoth = mAssets.GetCategory(dr0)
							catBoth.ChildAccounts.Add(CreateChildAccount(dr0, YTDAccountBal + REAccountBal, PriorYTDAccountBal + PriorREAccountBal, mbShowAccountNumber))
						Else
							catBoth = mLiabilities.GetCategory(dr0)
							catBoth.ChildAccounts.Add(CreateChildAccount(dr0, YTDAccountBal + REAccountBal, PriorYTDAccountBal + PriorREAccountBal, mbShowAccountNumber))
						End If

						' An RE account reaches this point only when splitting is off, since the
						' two branches above take it otherwise.
						If AlmeVo.xNullFunctions.iNull(dr0("AccountID"), 0, True) = mOperatingREGLAccountID Then
							catOperatingNetIncome = catBoth
						End If

						If AlmeVo.xNullFunctions.iNull(dr0("AccountID"), 0, True) = mReserveREGLAccountID Then
							catReserveNetIncome = catBoth
						End If

					ElseIf IsIncome(AlmeVo.xNullFunctions.sNull(dr0("AccountType"), 0, True)) Or IsExpense(AlmeVo.xNullFunctions.sNull(dr0("AccountType"), 0, True)) Then
						' Income and expense roots: the year-to-date amount adds to net income and
						' the REBalance adds to operating retained earnings. Example: YTD -3000
						' and REBalance -10000 add -3000 to net income and -10000 to RE.
						mCurrOperatingNetIncome += YTDAccountBal
						mPriorOperatingNetIncome += PriorYTDAccountBal
						mOperatingCurrRENetIncome += REAccountBal
						mOperatingPriorRENetIncome += PriorREAccountBal

					ElseIf IsReserveIncome(AlmeVo.xNullFunctions.sNull(dr0("AccountType"), 0, True)) Or IsReserveExpense(AlmeVo.xNullFunctions.sNull(dr0("AccountType"), 0, True)) Then
						' Reserve income and reserve expense roots are accumulated the same way
						' into the reserve fields.
						mCurrReserveNetIncome += YTDAccountBal
						mPriorReserveNetIncome += PriorYTDAccountBal
						mReserveCurrRENetIncome += REAccountBal
						mReservePriorRENetIncome += PriorREAccountBal
					End If
				End If
			Next

			' With no RE account placed in any category, reserve figures are either kept apart or
			' merged into the operating ones.
			If catOperatingNetIncome Is Nothing And catReserveNetIncome Is Nothing Then
				If mURD IsNot Nothing Then
					' Split RE without a split by equity reserve clears the field itself, so the
					' HTML and any later run also see no reserve RE account.
					If mURD.SplitOutREAccount And mURD.SplitREByEquityReserve = False Then mReserveREGLAccountID = 0
				End If

				' No reserve RE account: reserve RE and reserve net income are added to the
				' operating totals and zeroed, e.g. operating RE -1000 and reserve RE -200 become
				' -1200 and 0.
				If mReserveREGLAccountID = 0 Then
					mOperatingCurrRENetIncome += mReserveCurrRENetIncome
					mOperatingPriorRENetIncome += mReservePriorRENetIncome
					mReserveCurrRENetIncome = 0.0
					mReservePriorRENetIncome = 0.0
					mCurrOperatingNetIncome += mCurrReserveNetIncome
					mPriorOperatingNetIncome += mPriorReserveNetIncome
					mCurrReserveNetIncome = 0.0
					mPriorReserveNetIncome = 0.0
				End If
			End If

			' The operating RE account sits in a category; without a reserve RE account, reserve
			' RE is merged into operating RE, while reserve net income stays separate here.
			If catOperatingNetIncome IsNot Nothing Then
				If mReserveREGLAccountID = 0 Then
					mOperatingCurrRENetIncome += mReserveCurrRENetIncome
					mOperatingPriorRENetIncome += mReservePriorRENetIncome
					mReserveCurrRENetIncome = 0.0
					mReservePriorRENetIncome = 0.0
				End If

				' A category is captured only when splitting is off, which needs a definition, so
				' this test holds whenever this block is reached.
				If bSeparateOutREAccount = False And (Not mURD Is Nothing) Then
					Dim bFound As Boolean = False

					' Adds the computed operating RE to the RE account's own row, so it prints as
					' one balance inside its category.
					For Each ra As ReportAccount In catOperatingNetIncome.ChildAccounts
						If ra.AccountID = mOperatingREGLAccountID Then
							ra.Total += mOperatingCurrRENetIncome
							ra.PriorTotal += mOperatingPriorRENetIncome
							bFound = True
							Exit For
						End If
					Next

					If bFound = False Then
						' When the RE account row is not in the captured category, a synthetic row
						' with AccountID -1 carries the computed amount instead.
						Dim raREAddOn As New ReportAccount(False)

						raREAddOn.AccountID = -1
						raREAddOn.AccountName = "Calculated Retained Earnings"
						raREAddOn.AccountNumber = ""
						raREAddOn.Total += mOperatingCurrRENetIncome
						raREAddOn.PriorTotal += mOperatingPriorRENetIncome

						' Zeroed so the amount appears only in the synthetic row.
						mOperatingCurrRENetIncome = 0.0
						mOperatingPriorRENetIncome = 0.0

						catOperatingNetIncome.ChildAccounts.Add(raREAddOn)
					End If
				End If
			End If

			' Same placement for the reserve RE account's category, using the reserve totals.
			If catReserveNetIncome IsNot Nothing Then
				If bSeparateOutREAccount = False And (Not mURD Is Nothing) Then
					Dim bFound As Boolean = False

					For Each ra As ReportAccount In catReserveNetIncome.ChildAccounts
						If ra.AccountID = mReserveREGLAccountID Then
							ra.Total += mReserveCurrRENetIncome
							ra.PriorTotal += mReservePriorRENetIncome
							bFound = True
							Exit For
						End If
					Next

					If bFound = False Then
						Dim raReserveREAddOn As New ReportAccount(False)

						raReserveREAddOn.AccountID = -1
						raReserveREAddOn.AccountName = "Calculated Retained Earnings"
						raReserveREAddOn.AccountNumber = ""
						raReserveREAddOn.Total = mReserveCurrRENetIncome
						raReserveREAddOn.PriorTotal = mReservePriorRENetIncome

						mReserveCurrRENetIncome = 0.0
						mReservePriorRENetIncome = 0.0

						catReserveNetIncome.ChildAccounts.Add(raReserveREAddOn)
					End If
				End If
			End If

			Return True

		Catch ex As Exception
			' Any failure while parsing becomes erMsg and a False result, which RunReport returns
			' as is.
			erMsg = ex.Message
			Return False
		End Try
	End Function

	''' <summary>
	''' Recursive depth-first sum over the ParentID tree below ParentID, adding each descendant's
	''' four balances and transaction count into the ByRef accumulators. Parent links must form a
	''' tree; a cycle would recurse without end.
	''' </summary>
	Private Sub AddChildBalances(ByVal ParentID As Integer, ByRef REAccountBal As Decimal, ByRef YTDAccountBal As Decimal, ByRef PriorREAccountBal As Decimal, ByRef PriorYTDAccountBal As Decimal, ByRef TotTransCount As Integer)
		For Each dr As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & AlmeVo.xNullFunctions.iNull(ParentID, 1, True))
			' Null balances count as zero, so a descendant missing in one period adds nothing for
			' that period.
			REAccountBal += AlmeVo.xNullFunctions.decNull(dr("REBalance"), 0, True)

			YTDAccountBal += AlmeVo.xNullFunctions.decNull(dr("YTDBalance"), 0, True)
			PriorREAccountBal += AlmeVo.xNullFunctions.decNull(dr("PriorREBalance"), 0, True)
			PriorYTDAccountBal += AlmeVo.xNullFunctions.decNull(dr("PriorYTDBalance"), 0, True)

			TotTransCount += AlmeVo.xNullFunctions.iNull(dr("TransactionCount"), 0, True)

			' Descends into this row's own children, so grandchildren are included at any depth.
			AddChildBalances(AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True), REAccountBal, YTDAccountBal, PriorREAccountBal, PriorYTDAccountBal, TotTransCount)
		Next
	End Sub

	''' <summary>
	''' Builds one report row from a balance row with the combined balances passed in. A failure
	''' to read the row is passed on to the caller.
	''' </summary>
	Private Function CreateChildAccount(ByVal dr As DataRow, ByVal TotalBalance As Decimal, ByVal PriorTotalBalance As Decimal, ByVal bShowAccountNumber As Boolean) As ReportAccount
		Try
			Dim ra As New ReportAccount(bShowAccountNumber)

			ra.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True)
			ra.AccountName = AlmeVo.xNullFunctions.sNull(dr("AccountName"), 0, True)
			ra.AccountNumber = AlmeVo.xNullFunctions.sNull(dr("AccountNumber"), 0, True)
			ra.Total = TotalBalance
			ra.PriorTotal = PriorTotalBalance

			Return ra

		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Writes the whole HTML document into mHTML from the state ParseOutData built. Without a
	''' definition it uses a fixed style and layout; with one, styles come from
	''' Functions.BuildStyleSection and the definition's columns, zero-hiding and RE split flags.
	''' Returns False with erMsg on an error.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

		Dim SWTemp As New System.Diagnostics.Stopwatch
		SWTemp.Start()

		Try
			Try
				' Fixed layout: every category and account is listed whatever its balance, and
				' reserve rows appear only when a reserve RE account ID is set.
				If mURD Is Nothing Then
					Dim HTML As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					HTML.AppendLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					HTML.AppendLine("<head><title>")
					HTML.AppendLine("Balance Sheet")
					HTML.AppendLine("</title>")

					' fPrint hides the elements with ids lPrint and lClose while the browser
					' prints, then shows them again; it relies on document.all.
					HTML.AppendLine("<script language=""javascript"" type=""text/javascript""> ")
					HTML.AppendLine("function fPrint()")
					HTML.AppendLine("{")
					HTML.AppendLine(" document.all.lPrint.style.visibility = ""hidden"";")
					HTML.AppendLine(" document.all.lClose.style.visibility = ""hidden"";")
					HTML.AppendLine(" window.print();")
					HTML.AppendLine(" document.all.lPrint.style.visibility = ""visible"";")
					HTML.AppendLine(" document.all.lClose.style.visibility = ""visible"";")
					HTML.AppendLine("}")
					HTML.AppendLine("</script> </head><body>")

					HTML.AppendLine("<style type=""text/css"">")
					HTML.AppendLine("table.headerStyle {")
					HTML.AppendLine("background-color: white;")
					HTML.AppendLine("}")
					HTML.AppendLine("table.headerStyle th {")
					HTML.AppendLine("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
					HTML.AppendLine("}")
					HTML.AppendLine("table.headerStyle td {")
					HTML.AppendLine("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
					HTML.AppendLine("}")

					HTML.AppendLine("table.bodyStyle {")
					HTML.AppendLine("background-color: white;")
					HTML.AppendLine("}")
					HTML.AppendLine("table.bodyStyle th {")
					HTML.AppendLine("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
					HTML.AppendLine("}")
					HTML.AppendLine("table.bodyStyle td {")
					HTML.AppendLine("font-family: Arial;font-size:8pt;")
					' mso-number-format with \@ asks Excel to keep the cell contents as text when
					' the HTML is opened there.
					HTML.AppendLine("mso-number-format:\@;")
					HTML.AppendLine("}")
					HTML.AppendLine("table.bodyStyle td.total {")
					HTML.AppendLine("font-family: Arial;font-size:8pt;")
					HTML.AppendLine("mso-number-format:\@;")
					HTML.AppendLine("border-style:groove;")
					HTML.AppendLine("border-bottom-width:0px;")
					HTML.AppendLine("border-top-width:2px;")
					HTML.AppendLine("border-right-width:0px;")
					HTML.AppendLine("border-left-width:0px;")
					HTML.AppendLine("text-decoration: none;")
					HTML.AppendLine("}")
					HTML.AppendLine("table.bodyStyle td.header {")
					HTML.AppendLine("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
					HTML.AppendLine("}")
					HTML.AppendLine("table.bodyStyle tf {")
					HTML.AppendLine("font-family: Arial;font-size:8pt; font-color:red;")
					HTML.AppendLine("}")
					' Repeats the thead header rows at the top of each printed page.
					HTML.AppendLine("@media print {")
					HTML.AppendLine("thead {display: table-header-group;}")
					HTML.AppendLine("}")
					HTML.AppendLine("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
					HTML.AppendLine("</style>")

					HTML.AppendLine("<table width = ""100%"" border = ""0"">")

					Dim TotSectionColumns As Integer = 7

					'' summary page
					HTML.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
					HTML.AppendLine("<thead>")
					HTML.Append("<tr><td colspan=""")
					HTML.Append(TotSectionColumns.ToString)
					HTML.AppendLine(""" class=""header"">")
					HTML.AppendLine(ClientName)
					HTML.AppendLine("</td></tr>")
					HTML.Append("<tr><td colspan=""")
					HTML.Append(TotSectionColumns.ToString)
					HTML.AppendLine(""" class=""header"">")
					HTML.AppendLine(ReportTitle)
					HTML.AppendLine("</td></tr>")
					HTML.Append("<tr><td colspan=""")
					HTML.Append(TotSectionColumns.ToString)
					HTML.Append(""" class=""header"">As Of ")
					HTML.AppendLine(mCurrentPeriodEndDate.ToShortDateString)
					HTML.AppendLine("</td></tr>")
					HTML.Append("<tr><td colspan=""")
					HTML.Append(TotSectionColumns.ToString)
					HTML.AppendLine(""" class=""header"">&nbsp;</td></tr>")

					HTML.AppendLine("<tr>")
					HTML.AppendLine("<th width=""10%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""30%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"" style=""text-align:right;"">Balance</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"" style=""text-align:right;"">Balance</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")
					HTML.AppendLine("<tr>")
					HTML.AppendLine("<th width=""10%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""30%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"" style=""text-align:right;""><u>")
					HTML.AppendLine(mCurrentPeriodEndDate.ToShortDateString)
					HTML.AppendLine("</u></th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"" style=""text-align:right;""><u>")
					HTML.AppendLine(mPriorPeriodEndDate.ToShortDateString)
					HTML.AppendLine("</u></th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"" style=""text-align:right;""><u>Change</u></th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")
					HTML.AppendLine("</thead>")
					HTML.AppendLine("<tr>")
					HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
					HTML.AppendLine("<td width=""30%"">Assets</td>")
					HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
					HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
					HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
					HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
					HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
					HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
					HTML.AppendLine("</tr>")

					' Asset categories in the order ParseOutData created them; each gets a heading
					' row, its account rows and a total row.
					For Each cat As category In mAssets.Categories
						HTML.AppendLine("<tr>")
						HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
						HTML.AppendLine("<td width=""30%""><u>")
						HTML.AppendLine(cat.CategoryName)
						HTML.AppendLine("</u></td>")
						HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("</tr>")

						For Each AcctBal As ReportAccount In cat.ChildAccounts
							' debitPositive False: asset amounts are printed with the sign they
							' are stored with.
							AddAccountRow(HTML, AcctBal, 0, mTotalUpSubAccounts, False)
						Next

						HTML.AppendLine("<tr>")
						HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
						HTML.AppendLine("<td width=""30%""><u>")
						HTML.AppendLine(cat.CategoryName)
						HTML.AppendLine(" Total</u></td>")
						HTML.AppendLine("<td width=""15%"" class=""total"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(cat.Total, 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"" class=""total"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(cat.PriorTotal, 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"" class=""total"" style=""text-align:right;"">")
						' The change column is current minus prior, e.g. 12000 and 10000 give
						' 2000.
						HTML.AppendLine(FormatCurrency(AlmeVo.xNullFunctions.decNull(AlmeVo.xNullFunctions.decNull(cat.Total, 0, True) - AlmeVo.xNullFunctions.decNull(cat.PriorTotal, 0, True), 0, True), 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("</tr>")
						HTML.AppendLine("<tr><td>&nbsp;</td></tr>")
					Next

					HTML.AppendLine("<tr>")
					HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
					HTML.AppendLine("<td width=""30%"" style=""font-style:italic;"">Assets Total</td>")
					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					HTML.AppendLine(FormatCurrency(mAssets.Total, 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					HTML.AppendLine(FormatCurrency(mAssets.PriorTotal, 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")

					HTML.AppendLine(FormatCurrency(mAssets.Total - mAssets.PriorTotal, 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")
					HTML.AppendLine("<tr><td>&nbsp;</td></tr>")

					HTML.AppendLine("<tr>")
					HTML.AppendLine("<th width=""10%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""30%""><b>Liabilities and Equity</b></th>")
					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")

					' Liabilities and equity are printed negated, so a stored -5000 shows as 5000.
					For Each cat As category In mLiabilities.Categories
						HTML.AppendLine("<tr>")
						HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
						HTML.AppendLine("<td width=""30%""><u>")
						HTML.AppendLine(cat.CategoryName)
						HTML.AppendLine("</u></td>")
						HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("</tr>")

						For Each AcctBal As ReportAccount In cat.ChildAccounts
							' debitPositive True negates each account's current, prior and change
							' amounts.
							AddAccountRow(HTML, AcctBal, 0, mTotalUpSubAccounts, True)
						Next

						HTML.AppendLine("<tr>")
						HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
						HTML.AppendLine("<td width=""30%""><u>")
						HTML.AppendLine(cat.CategoryName)
						HTML.AppendLine(" Total</u></td>")
						HTML.AppendLine("<td width=""15%"" class=""total"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(cat.Total * -1, 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"" class=""total"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(cat.PriorTotal * -1, 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"" class=""total"" style=""text-align:right;"">")

						' Negated change, e.g. totals -5000 now and -4000 before print 5000, 4000
						' and a change of 1000.
						HTML.AppendLine(FormatCurrency((cat.Total * -1) - (cat.PriorTotal * -1), 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("</tr>")
						HTML.AppendLine("<tr><td>&nbsp;</td></tr>")
					Next

					HTML.AppendLine("<tr>")
					HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
					HTML.AppendLine("<td width=""30%""><u>")
					' The Operating prefix appears only when a reserve RE account ID is set, which
					' also adds the Reserve row below.
					HTML.AppendLine(IIf(mReserveREGLAccountID > 0, "Operating ", ""))
					HTML.AppendLine(mRELabel)
					HTML.AppendLine("</u></td>")
					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					' Retained earnings and net income are never in a category in this layout, so
					' they get their own rows between the categories and the grand total.
					HTML.AppendLine(FormatCurrency((mOperatingCurrRENetIncome * -1), 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					HTML.AppendLine(FormatCurrency((mOperatingPriorRENetIncome * -1), 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					HTML.AppendLine(FormatCurrency((mOperatingCurrRENetIncome - mOperatingPriorRENetIncome) * -1, 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")

					If mReserveREGLAccountID > 0 Then
						HTML.AppendLine("<tr>")
						HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
						HTML.AppendLine("<td width=""30%""><u>Reserve ")
						HTML.AppendLine(mRELabel)
						HTML.AppendLine("</u></td>")
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency((mReserveCurrRENetIncome * -1), 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency((mReservePriorRENetIncome * -1), 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency((mReserveCurrRENetIncome - mReservePriorRENetIncome) * -1, 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("</tr>")
					End If

					HTML.AppendLine("<tr><td>&nbsp;</td></tr>")

					HTML.AppendLine("<tr>")
					HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
					HTML.AppendLine("<td width=""30%""><u>")
					HTML.AppendLine(IIf(mReserveREGLAccountID > 0, "Operating ", ""))
					HTML.AppendLine(mNetIncomeLabel)
					HTML.AppendLine("</u></td>")
					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					' Net income is negated like the other equity figures, e.g. a stored -1500
					' prints as 1500.
					HTML.AppendLine(FormatCurrency((mCurrOperatingNetIncome * -1), 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					HTML.AppendLine(FormatCurrency((mPriorOperatingNetIncome * -1), 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					HTML.AppendLine(FormatCurrency((mCurrOperatingNetIncome - mPriorOperatingNetIncome) * -1, 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")

					If mReserveREGLAccountID > 0 Then
						HTML.AppendLine("<tr>")
						HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
						HTML.AppendLine("<td width=""30%""><u>")
						HTML.AppendLine(IIf(mReserveREGLAccountID > 0, "Reserve ", ""))
						HTML.AppendLine(mNetIncomeLabel)
						HTML.AppendLine("</u></td>")
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency((mCurrReserveNetIncome * -1), 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency((mPriorReserveNetIncome * -1), 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency((mCurrReserveNetIncome - mPriorReserveNetIncome) * -1, 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
						HTML.AppendLine("</tr>")
					End If

					HTML.AppendLine("<tr><td>&nbsp;</td></tr>")

					HTML.AppendLine("<tr>")
					HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
					HTML.AppendLine("<td width=""30%"" style=""font-style:italic;"">")
					HTML.Append(mLiabilities.Name)
					HTML.AppendLine(" Total</td>")
					' The grand total adds net income and RE of both funds to the liability
					' categories for each period; the change is current minus prior, negated.
					' Example: Total -8000, net income -1500 and RE -2500 give -12000, printed as
					' 12000.
					Dim LiabiltiesEquityVar As Decimal = (mLiabilities.Total + (mCurrOperatingNetIncome + mCurrReserveNetIncome) + (mOperatingCurrRENetIncome + mReserveCurrRENetIncome) - (mLiabilities.PriorTotal + (mPriorOperatingNetIncome + mPriorReserveNetIncome) + (mOperatingPriorRENetIncome + mReservePriorRENetIncome)))

					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					HTML.AppendLine(FormatCurrency((mLiabilities.Total + (mCurrOperatingNetIncome + mCurrReserveNetIncome) + (mOperatingCurrRENetIncome + mReserveCurrRENetIncome)) * -1, 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					HTML.AppendLine(FormatCurrency((mLiabilities.PriorTotal + (mPriorOperatingNetIncome + mPriorReserveNetIncome) + (mOperatingPriorRENetIncome + mReservePriorRENetIncome)) * -1, 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")

					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					HTML.AppendLine(FormatCurrency(LiabiltiesEquityVar * -1, 2))

					HTML.AppendLine("</td>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")

					HTML.AppendLine("</table></td></tr>")
					HTML.AppendLine("</table>")

					HTML.AppendLine("</body></html>")
					' The finished document is kept in mHTML.
					mHTML = HTML.ToString()


				Else
					'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
					'   URD Report Begins Here
					'+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
					mURD.SortColumns()

					' Definition columns that style the category, account and amount cells; each
					' stays Nothing if the definition has no column of that type, and the first
					' dereference then raises an error that the inner Catch turns into False.
					Dim ColCategory As UserReportDefinition.URDCol = Nothing
					Dim ColAccount As UserReportDefinition.URDCol = Nothing
					Dim ColAmount As UserReportDefinition.URDCol = Nothing

					' After SortColumns, the last column of each type wins; a section-total column
					' is accepted but not used for styling.
					For Each URDc As UserReportDefinition.URDCol In mURD.URDColumns1
						Select Case URDc.ColumnType
							Case UserReportDefinition.ColumnTypes.BalShtAccountBalances
								ColAmount = URDc

							Case UserReportDefinition.ColumnTypes.BalShtAccounts
								ColAccount = URDc

							Case UserReportDefinition.ColumnTypes.BalShtCategories
								ColCategory = URDc

							Case UserReportDefinition.ColumnTypes.BalShtSectionTotal

						End Select
					Next

					Dim IncludeCat As Boolean = True

					Dim bSplitREByReserve As Boolean = False

					' Chooses between separate operating and reserve RE rows and one combined RE
					' row when SplitOutREAccount is on.
					bSplitREByReserve = mURD.SplitREByEquityReserve

					Dim HTML As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					HTML.AppendLine("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					HTML.AppendLine("<head><title>")

					HTML.AppendLine(ReportTitle)
					HTML.AppendLine("</title>")

					HTML.AppendLine("<script language=""javascript"" type=""text/javascript""> ")
					HTML.AppendLine("function fPrint()")
					HTML.AppendLine("{")
					HTML.AppendLine(" document.all.lPrint.style.visibility = ""hidden"";")
					HTML.AppendLine(" document.all.lClose.style.visibility = ""hidden"";")
					HTML.AppendLine(" window.print();")
					HTML.AppendLine(" document.all.lPrint.style.visibility = ""visible"";")
					HTML.AppendLine(" document.all.lClose.style.visibility = ""visible"";")
					HTML.AppendLine("}")
					HTML.AppendLine("</script> </head><body>")

					' Styles come from the definition instead of the fixed CSS used without one.
					HTML.AppendLine(Functions.BuildStyleSection(mURD, False, 0))

					HTML.AppendLine("<table width = ""100%"" border = ""0"">")

					' Header cells span 8 columns, matching the eight cells per body row.
					Dim TotSectionColumns As Integer = 8

					'' summary page
					HTML.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
					HTML.AppendLine("<thead>")
					HTML.Append("<tr><td colspan=""")
					HTML.Append(TotSectionColumns.ToString)
					HTML.AppendLine(""" class=""header"">")
					HTML.AppendLine(ClientName)
					HTML.AppendLine("</td></tr>")
					HTML.Append("<tr><td colspan=""")
					HTML.Append(TotSectionColumns.ToString)
					HTML.AppendLine(""" class=""header"">")
					HTML.AppendLine(ReportTitle)
					HTML.AppendLine("</td></tr>")
					HTML.Append("<tr><td colspan=""")
					HTML.Append(TotSectionColumns.ToString)
					HTML.Append(""" class=""header"">As Of ")
					HTML.AppendLine(mCurrentPeriodEndDate.ToShortDateString)
					HTML.AppendLine("</td></tr>")
					HTML.Append("<tr><td colspan=""")
					HTML.Append(TotSectionColumns.ToString)
					HTML.AppendLine(""" class=""header"">&nbsp;</td></tr>")
					HTML.AppendLine("<tr>")
					HTML.AppendLine("<th width=""10%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""30%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"" style=""text-align:right;"">Balance</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"" style=""text-align:right;"">Balance</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")
					HTML.AppendLine("<tr>")
					HTML.AppendLine("<th width=""10%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""30%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"" style=""text-align:right;""><u>")
					HTML.AppendLine(mCurrentPeriodEndDate.ToShortDateString)
					HTML.AppendLine("</u></th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"" style=""text-align:right;""><u>")
					HTML.AppendLine(mPriorPeriodEndDate.ToShortDateString)
					HTML.AppendLine("</u></th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"" style=""text-align:right;""><u>Change</u></th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")
					HTML.AppendLine("</thead>")
					HTML.AppendLine("<tbody>")
					HTML.AppendLine("<tr>")

					HTML.AppendLine("<th width=""10%"">&nbsp;</th>")
					HTML.Append("<th width=""30%"" class=""")
					' The Assets heading already reads ColCategory, so a definition without a
					' categories column fails at this point.
					HTML.Append(ColCategory.ColumnType.ToString)
					HTML.Append(""" align=""")
					HTML.Append(ColCategory.TextAlign)
					HTML.AppendLine(""">Assets</th>")

					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")

					' An asset category is shown when zero balances are not hidden, when its own
					' totals are non-zero, or when any account summed with its subaccounts is
					' non-zero in either period; the category column must also be marked Include.
					For Each cat As category In mAssets.Categories
						IncludeCat = False

						If mURD.HideZeroBalances = False Then IncludeCat = True

						If cat.Total <> 0 Or cat.PriorTotal <> 0 Then IncludeCat = True

						For Each AcctBal As ReportAccount In cat.ChildAccounts
							Dim curTot As Decimal = AcctBal.Total
							Dim priorTot As Decimal = AcctBal.PriorTotal

							' Mirrors AddAccountRow's subaccount rollup so the category test
							' matches what the account rows will show.
							If mTotalUpSubAccounts AndAlso AcctBal.ChildAccounts.Count > 0 Then
								For Each acctChild As ReportAccount In AcctBal.ChildAccounts
									GetChildAccountTotals(acctChild, curTot, priorTot)
								Next
							End If

							If curTot <> 0 Or priorTot <> 0 Then IncludeCat = True
						Next

						If IncludeCat AndAlso ColCategory.Include Then
							HTML.AppendLine("<tr>")
							HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
							HTML.Append("<td width=""30%"" class=""")
							HTML.Append(ColCategory.ColumnType.ToString)
							HTML.Append(""" align=""")
							HTML.Append(ColCategory.TextAlign)
							HTML.AppendLine(""">")
							HTML.AppendLine(cat.CategoryName)
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("</tr>")

							For Each AcctBal As ReportAccount In cat.ChildAccounts
								' Passing the definition columns sends AddAccountRow down its
								' definition path, which may also hide zero-balance accounts.
								AddAccountRow(HTML, AcctBal, 0, mTotalUpSubAccounts, False, ColAccount, ColAmount)
							Next

							HTML.AppendLine("<tr>")
							HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
							HTML.Append("<td width=""30%"" class=""")
							HTML.Append(ColCategory.ColumnType.ToString)
							HTML.Append(""" align=""")
							HTML.Append(ColCategory.TextAlign)
							HTML.AppendLine("""><u>")
							HTML.AppendLine(cat.CategoryName)
							HTML.AppendLine(" Total</u></td>")
							' The cell class is the word total followed by the amount column's
							' type name.
							HTML.Append("<td class=""total")
							HTML.Append(ColAmount.ColumnType.ToString)
							HTML.Append(""" align=""")
							HTML.Append(ColAmount.TextAlign)
							HTML.AppendLine(""">")
							HTML.AppendLine(FormatCurrency(cat.Total, 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.Append("<td class=""total")
							HTML.Append(ColAmount.ColumnType.ToString)
							HTML.Append(""" align=""")
							HTML.Append(ColAmount.TextAlign)
							HTML.AppendLine(""">")
							HTML.AppendLine(FormatCurrency(cat.PriorTotal, 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.Append("<td class=""total")
							HTML.Append(ColAmount.ColumnType.ToString)
							HTML.Append(""" align=""")
							HTML.Append(ColAmount.TextAlign)
							HTML.AppendLine(""">")
							HTML.AppendLine(FormatCurrency(AlmeVo.xNullFunctions.decNull(AlmeVo.xNullFunctions.decNull(cat.Total, 0, True) - AlmeVo.xNullFunctions.decNull(cat.PriorTotal, 0, True), 0, True), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("</tr>")
							HTML.AppendLine("<tr><td>&nbsp;</td></tr>")
						End If
					Next

					' Assets grand total row: the label and amount classes are built from the
					' category column's type name with the prefixes total and Amount.
					HTML.AppendLine("<tr>")
					HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
					HTML.Append("<td width=""30%"" class=""total")
					HTML.Append(ColCategory.ColumnType.ToString)
					HTML.Append(""" align=""")
					HTML.Append(ColCategory.TextAlign)
					HTML.AppendLine(""">Assets Total</td>")

					HTML.Append("<td width=""15%"" class=""Amount")
					HTML.Append(ColCategory.ColumnType.ToString)
					HTML.Append(""" align=""")
					HTML.Append(ColCategory.TextAlign)
					HTML.AppendLine(""">")

					HTML.AppendLine(FormatCurrency(mAssets.Total, 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<td width=""5%"">&nbsp;</td>")

					HTML.Append("<td width=""15%"" class=""Amount")
					HTML.Append(ColCategory.ColumnType.ToString)
					HTML.Append(""" align=""")
					HTML.Append(ColCategory.TextAlign)
					HTML.AppendLine(""">")

					HTML.AppendLine(FormatCurrency(mAssets.PriorTotal, 2))
					HTML.AppendLine("</td>")
					HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
					HTML.Append("<td width=""15%"" class=""Amount")
					HTML.Append(ColCategory.ColumnType.ToString)
					HTML.Append(""" align=""")
					HTML.Append(ColCategory.TextAlign)
					HTML.AppendLine(""">")

					HTML.AppendLine(FormatCurrency(mAssets.Total - mAssets.PriorTotal, 2))
					HTML.AppendLine("</td>")

					HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
					HTML.AppendLine("</tr>")
					HTML.AppendLine("<tr><td>&nbsp;</td></tr>")

					HTML.AppendLine("<tr>")
					HTML.AppendLine("<th width=""10%"">&nbsp;</th>")
					HTML.Append("<th width=""30%"" class=""")
					HTML.Append(ColCategory.ColumnType.ToString)
					HTML.Append(""" align=""")
					HTML.Append(ColCategory.TextAlign)
					HTML.AppendLine(""">Liabilities and Equity</th>")
					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""15%"">&nbsp;</th>")
					HTML.AppendLine("<th width=""5%"">&nbsp;</th>")
					HTML.AppendLine("</tr>")

					' Liability categories use the same inclusion test; any category passing it is
					' shown.
					For Each cat As category In mLiabilities.Categories
						IncludeCat = False

						If mURD.HideZeroBalances = False Then IncludeCat = True

						If cat.Total <> 0 Or cat.PriorTotal <> 0 Then IncludeCat = True

						For Each AcctBal As ReportAccount In cat.ChildAccounts
							Dim curTot As Decimal = AcctBal.Total
							Dim priorTot As Decimal = AcctBal.PriorTotal

							If mTotalUpSubAccounts AndAlso AcctBal.ChildAccounts.Count > 0 Then
								For Each acctChild As ReportAccount In AcctBal.ChildAccounts
									GetChildAccountTotals(acctChild, curTot, priorTot)
								Next
							End If

							If curTot <> 0 Or priorTot <> 0 Then IncludeCat = True
						Next

						If IncludeCat Then
							HTML.AppendLine("<tr>")
							HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
							HTML.Append("<td width=""30%"" class=""")
							HTML.Append(ColCategory.ColumnType.ToString)
							HTML.Append(""" align=""")
							HTML.Append(ColCategory.TextAlign)
							HTML.AppendLine(""">")
							HTML.AppendLine(cat.CategoryName)
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("</tr>")

							For Each AcctBal As ReportAccount In cat.ChildAccounts
								AddAccountRow(HTML, AcctBal, 0, mTotalUpSubAccounts, True, ColAccount, ColAmount)
							Next

							HTML.AppendLine("<tr>")
							HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""30%""><u>")
							HTML.AppendLine(cat.CategoryName)
							HTML.AppendLine(" Total</u></td>")
							HTML.Append("<td class=""total")
							HTML.Append(ColAmount.ColumnType.ToString)
							HTML.Append(""" align=""")
							HTML.Append(ColAmount.TextAlign)
							HTML.AppendLine(""">")
							' Negated like the fixed layout, so credit balances stored as
							' negatives print as positives.
							HTML.AppendLine(FormatCurrency(cat.Total * -1, 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.Append("<td class=""total")
							HTML.Append(ColAmount.ColumnType.ToString)
							HTML.Append(""" align=""")
							HTML.Append(ColAmount.TextAlign)
							HTML.AppendLine(""">")
							HTML.AppendLine(FormatCurrency(cat.PriorTotal * -1, 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.Append("<td class=""total")
							HTML.Append(ColAmount.ColumnType.ToString)
							HTML.Append(""" align=""")
							HTML.Append(ColAmount.TextAlign)
							HTML.AppendLine(""">")
							HTML.AppendLine(FormatCurrency((cat.Total * -1) - (cat.PriorTotal * -1), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("</tr>")
							HTML.AppendLine("<tr><td>&nbsp;</td></tr>")
						End If
					Next

					' Combined net income of both funds for each period, reused in the grand total
					' below.
					Dim iVarianceREAccountBal As Decimal = mCurrOperatingNetIncome + mCurrReserveNetIncome
					Dim iPriorVarianceREAccountBal As Decimal = mPriorOperatingNetIncome + mPriorReserveNetIncome

					' SplitOutREAccount on: RE gets its own rows here because ParseOutData kept it
					' out of the categories.
					If mURD.SplitOutREAccount Then
						If bSplitREByReserve Then
							HTML.AppendLine("<tr>")
							HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""30%""><u>")

							' The Operating prefix appears when there is a reserve RE account ID
							' or any reserve RE amount in either period.
							HTML.AppendLine(IIf(mReserveREGLAccountID > 0 Or mReserveCurrRENetIncome <> 0 Or mReservePriorRENetIncome <> 0, "Operating ", ""))
							HTML.AppendLine(mRELabel)
							HTML.AppendLine("</u></td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency((mOperatingCurrRENetIncome * -1), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency((mOperatingPriorRENetIncome * -1), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency((mOperatingCurrRENetIncome - mOperatingPriorRENetIncome) * -1, 2))

							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("</tr>")

							' The Reserve RE row follows the same condition as the prefix above.
							If mReserveREGLAccountID > 0 Or mReserveCurrRENetIncome <> 0 Or mReservePriorRENetIncome <> 0 Then
								HTML.AppendLine("<tr>")
								HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
								HTML.AppendLine("<td width=""30%""><u>Reserve ")
								HTML.AppendLine(mRELabel)
								HTML.AppendLine("</u></td>")
								HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
								HTML.AppendLine(FormatCurrency((mReserveCurrRENetIncome * -1), 2))
								HTML.AppendLine("</td>")
								HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
								HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
								HTML.AppendLine(FormatCurrency((mReservePriorRENetIncome * -1), 2))
								HTML.AppendLine("</td>")
								HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
								HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
								HTML.AppendLine(FormatCurrency((mReserveCurrRENetIncome - mReservePriorRENetIncome) * -1, 2))
								HTML.AppendLine("</td>")
								HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
								HTML.AppendLine("</tr>")
							End If

							HTML.AppendLine("<tr><td>&nbsp;</td></tr>")

							HTML.AppendLine("<tr>")
							HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""30%""><u>")
							' The net income prefix looks at reserve net income, not reserve RE,
							' so the two prefixes can differ.
							HTML.AppendLine(IIf(mReserveREGLAccountID > 0 Or mCurrReserveNetIncome <> 0 Or mPriorReserveNetIncome <> 0, "Operating ", ""))
							HTML.AppendLine(mNetIncomeLabel)
							HTML.AppendLine("</u></td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency((mCurrOperatingNetIncome * -1), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency((mPriorOperatingNetIncome * -1), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency((mCurrOperatingNetIncome - mPriorOperatingNetIncome) * -1, 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("</tr>")

							' The Reserve net income row appears under the same condition as its
							' prefix above.
							If mReserveREGLAccountID > 0 Or mCurrReserveNetIncome <> 0 Or mPriorReserveNetIncome <> 0 Then
								HTML.AppendLine("<tr>")
								HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
								HTML.AppendLine("<td width=""30%""><u>")
								HTML.AppendLine(IIf(mReserveREGLAccountID > 0 Or mReserveCurrRENetIncome <> 0 Or mReservePriorRENetIncome <> 0, "Reserve ", ""))
								HTML.AppendLine(mNetIncomeLabel)
								HTML.AppendLine("</u></td>")
								HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
								HTML.AppendLine(FormatCurrency((mCurrReserveNetIncome * -1), 2))
								HTML.AppendLine("</td>")
								HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
								HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
								HTML.AppendLine(FormatCurrency((mPriorReserveNetIncome * -1), 2))
								HTML.AppendLine("</td>")
								HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
								HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
								HTML.AppendLine(FormatCurrency((mCurrReserveNetIncome - mPriorReserveNetIncome) * -1, 2))

								HTML.AppendLine("</td>")
								HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
								HTML.AppendLine("</tr>")
							End If

							HTML.AppendLine("<tr><td>&nbsp;</td></tr>")
						Else
							' No split by reserve: one RE row with both funds combined, then one
							' net income row. Example: operating RE -1000 and reserve RE -200
							' print as 1200.
							HTML.AppendLine("<tr>")
							HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""30%""><u>")
							HTML.AppendLine(mRELabel)
							HTML.AppendLine("</u></td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency(((mOperatingCurrRENetIncome + mReserveCurrRENetIncome) * -1), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency(((mOperatingPriorRENetIncome + mReservePriorRENetIncome) * -1), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency(((mOperatingCurrRENetIncome - mOperatingPriorRENetIncome) + (mReserveCurrRENetIncome - mReservePriorRENetIncome)) * -1, 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("</tr>")

							HTML.AppendLine("<tr><td>&nbsp;</td></tr>")

							HTML.AppendLine("<tr>")
							HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""30%""><u>")
							HTML.AppendLine(mNetIncomeLabel)
							HTML.AppendLine("</u></td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency(((mCurrOperatingNetIncome + mCurrReserveNetIncome) * -1), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency(((mPriorOperatingNetIncome + mPriorReserveNetIncome) * -1), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
							HTML.AppendLine(FormatCurrency((((mCurrOperatingNetIncome - mPriorOperatingNetIncome) + (mCurrReserveNetIncome - mPriorReserveNetIncome)) * -1), 2))
							HTML.AppendLine("</td>")
							HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
							HTML.AppendLine("</tr>")

							HTML.AppendLine("<tr><td>&nbsp;</td></tr>")
						End If
					Else
						' REaccount not shown on report
						HTML.AppendLine("<tr>")
						' Only net income is printed; with splitting off, ParseOutData put
						' retained earnings into the RE account's category row or a calculated row
						' when that account sat in a category.
						HTML.AppendLine("<td width=""10%"">&nbsp;</td>")
						HTML.AppendLine("<td width=""30%""><u>")
						HTML.AppendLine(mNetIncomeLabel)
						HTML.AppendLine("</u></td>")
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(((mCurrOperatingNetIncome + mCurrReserveNetIncome) * -1), 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(((mPriorOperatingNetIncome + mPriorReserveNetIncome) * -1), 2))
						HTML.AppendLine("</td>")
						HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(((mCurrOperatingNetIncome + mCurrReserveNetIncome - (mPriorOperatingNetIncome + mPriorReserveNetIncome)) * -1), 2))

						HTML.AppendLine("</td>")
						HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
						HTML.AppendLine("</tr>")
						HTML.AppendLine("<tr><td>&nbsp;</td></tr>")
					End If

					HTML.AppendLine("<tr>")
					HTML.AppendLine("<td width=""10%"">&nbsp;</td>")

					HTML.Append("<td width=""30%"" class=""total")
					HTML.Append(ColCategory.ColumnType.ToString)
					HTML.Append(""" align=""")
					HTML.Append(ColCategory.TextAlign)
					HTML.AppendLine(""">")
					HTML.Append(mLiabilities.Name)
					HTML.AppendLine(" Total</td>")

					Dim LiabilitiesEquityVariance As Decimal = 0.0
					' With split-out RE the grand total adds both funds' net income and RE to the
					' categories; otherwise only net income is added, because any retained
					' earnings ParseOutData placed went into a category row.
					If mURD.SplitOutREAccount Then
						LiabilitiesEquityVariance = (mLiabilities.Total + iVarianceREAccountBal + mOperatingCurrRENetIncome + mReserveCurrRENetIncome) - (mLiabilities.PriorTotal + iPriorVarianceREAccountBal + mOperatingPriorRENetIncome + mReservePriorRENetIncome)

						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(((mLiabilities.Total + iVarianceREAccountBal + mOperatingCurrRENetIncome + mReserveCurrRENetIncome) * -1), 2))
						HTML.AppendLine("</td>")
					Else
						LiabilitiesEquityVariance = (mLiabilities.Total + iVarianceREAccountBal) - (mLiabilities.PriorTotal + iPriorVarianceREAccountBal)

						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(((mLiabilities.Total + iVarianceREAccountBal) * -1), 2))
						HTML.AppendLine("</td>")
					End If

					HTML.AppendLine("<td width=""5%"">&nbsp;</td>")

					If mURD.SplitOutREAccount Then
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(((mLiabilities.PriorTotal + iPriorVarianceREAccountBal + mOperatingPriorRENetIncome + mReservePriorRENetIncome) * -1), 2))
						HTML.AppendLine("</td>")
					Else
						HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
						HTML.AppendLine(FormatCurrency(((mLiabilities.PriorTotal + iPriorVarianceREAccountBal) * -1), 2))
						HTML.AppendLine("</td>")
					End If

					HTML.AppendLine("<td width=""5%"">&nbsp;</td>")

					HTML.AppendLine("<td width=""15%"" style=""text-align:right;"">")
					' The change is negated like every other liabilities and equity figure.
					HTML.AppendLine(FormatCurrency(LiabilitiesEquityVariance * -1, 2))

					HTML.AppendLine("</td>")
					HTML.AppendLine("<td width=""5%"">&nbsp;</td>")
					HTML.AppendLine("</tr>")

					HTML.AppendLine("</tbody>")

					HTML.AppendLine("</table></td></tr>")
					HTML.AppendLine("</table>")


					HTML.AppendLine("</body></html>")

					mHTML = HTML.ToString()


				End If

				Return True
			Catch ex As Exception
				' Errors while building, such as a missing definition column, end in erMsg and
				' False; the Finally below still logs the timing.
				erMsg = ex.Message
				Return False
			End Try
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			SWTemp.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), SWTemp.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

	''' <summary>
	''' Writes one account row with current, prior and change cells, then its subaccounts when they
	''' are not totalled into it. debitPositive negates all three amounts; the optional columns are
	''' needed only when a definition is present.
	''' </summary>
	Private Sub AddAccountRow(ByRef HTML As System.Text.StringBuilder, ByVal acct As ReportAccount, ByVal NestCount As Integer, ByVal TotalSubAccounts As Boolean, ByVal debitPositive As Boolean, Optional ByVal AccountURD As UserReportDefinition.URDCol = Nothing, Optional ByVal AccountBalURD As UserReportDefinition.URDCol = Nothing)
		Dim curTot As Decimal = acct.Total
		Dim priorTot As Decimal = acct.PriorTotal


		' With totalling on, the row shows the account plus every descendant, e.g. 100 with a
		' child of 40 and a grandchild of 10 shows 150.
		If TotalSubAccounts AndAlso acct.ChildAccounts.Count > 0 Then
			For Each acctChild As ReportAccount In acct.ChildAccounts
				GetChildAccountTotals(acctChild, curTot, priorTot)
			Next
		End If

		If mURD IsNot Nothing Then
			Dim VarAmount As Decimal

			' 7-22-2015 if HideZeroBalances and the balances are zero don't show the account
			If (mURD.HideZeroBalances = True And Not (curTot = 0 And priorTot = 0)) Or mURD.HideZeroBalances = False Then
				HTML.Append("<tr>")
				HTML.Append("<td width=""10%"">&nbsp;</td>")

				HTML.Append("<td width=""30%"">")
				' The indent is NestCount plus one groups of three spaces: 3 at the top level, 6
				' for a first-level subaccount.
				For i As Integer = 0 To NestCount
					HTML.Append("&nbsp;&nbsp;&nbsp;")
				Next
				HTML.Append(acct.ToString)
				HTML.Append("</td>")
				HTML.Append("<td class=""")
				' AccountBalURD must be set in this path; a Nothing column raises an error here.
				HTML.Append(AccountBalURD.ColumnType.ToString)
				HTML.Append(""" align=""")
				HTML.Append(AccountBalURD.TextAlign)
				HTML.Append(""">")

				HTML.Append(IIf(debitPositive, FormatCurrency((curTot * -1), 2), FormatCurrency(curTot, 2)))
				HTML.Append("</td>")
				HTML.Append("<td width=""5%"">&nbsp;</td>")
				HTML.Append("<td class=""")
				HTML.Append(AccountBalURD.ColumnType.ToString)
				HTML.Append(""" align=""")
				HTML.Append(AccountBalURD.TextAlign)
				HTML.Append(""">")


				HTML.Append(IIf(debitPositive, FormatCurrency((priorTot * -1), 2), FormatCurrency(priorTot, 2)))
				HTML.Append("</td>")
				HTML.Append("<td width=""5%"">&nbsp;</td>")
				HTML.Append("<td class=""")
				HTML.Append(AccountBalURD.ColumnType.ToString)
				HTML.Append(""" align=""")
				HTML.Append(AccountBalURD.TextAlign)
				HTML.Append(""">")
				' Example with debitPositive: current -5000 and prior -4000 give VarAmount -1000,
				' printed as 1000.
				VarAmount = curTot - priorTot
				HTML.Append(IIf(debitPositive, FormatCurrency((VarAmount * -1), 2), FormatCurrency(VarAmount, 2)))

				HTML.Append("</td>")
				HTML.Append("<td width=""5%"">&nbsp;</th>")
				HTML.Append("</tr>")

				' Subaccounts are written only when the parent row was written, one indent deeper.
				If TotalSubAccounts = False AndAlso acct.ChildAccounts.Count > 0 Then
					NestCount += 1
					For Each acctChild As ReportAccount In acct.ChildAccounts
						AddAccountRow(HTML, acctChild, NestCount, TotalSubAccounts, debitPositive, AccountURD, AccountBalURD)
					Next
				End If
			End If

		Else
			' Fixed path: every account is written, zero or not, with right-aligned amount cells.
			HTML.Append("<tr>")
			HTML.Append("<td width=""10%"">&nbsp;</td>")
			HTML.Append("<td width=""30%"">")
			For i As Integer = 0 To NestCount
				HTML.Append("&nbsp;&nbsp;&nbsp;")
			Next
			HTML.Append(acct.ToString)
			HTML.Append("</td>")
			HTML.Append("<td width=""15%"" align=""right"">")
			HTML.Append(IIf(debitPositive, FormatCurrency((curTot * -1), 2), FormatCurrency(curTot, 2)))
			HTML.Append("</td>")
			HTML.Append("<th width=""5%"">&nbsp;</th>")

			HTML.Append("<td width=""15%"" align=""right"">")
			HTML.Append(IIf(debitPositive, FormatCurrency((priorTot * -1), 2), FormatCurrency(priorTot, 2)))
			HTML.Append("</td>")
			HTML.Append("<th width=""5%"">&nbsp;</th>")
			Dim VarAmount As Decimal = curTot - priorTot

			HTML.Append("<td width=""15%"" align=""right"">")
			HTML.Append(IIf(debitPositive, FormatCurrency((VarAmount * -1), 2), FormatCurrency(VarAmount, 2)))

			HTML.Append("</td>")
			HTML.Append("<th width=""5%"">&nbsp;</th>")
			HTML.Append("</tr>")

			' With totalling off, subaccounts are listed beneath, one indent deeper.
			If TotalSubAccounts = False AndAlso acct.ChildAccounts.Count > 0 Then
				NestCount += 1
				For Each acctChild As ReportAccount In acct.ChildAccounts
					AddAccountRow(HTML, acctChild, NestCount, TotalSubAccounts, debitPositive, AccountURD, AccountBalURD)
				Next
			End If
		End If
	End Sub

	''' <summary>
	''' Adds acct and its whole subtree into the ByRef totals; callers pass the parent's own totals
	''' as starting values, so the parent is counted once and each descendant once.
	''' </summary>
	Private Sub GetChildAccountTotals(ByVal acct As ReportAccount, ByRef CurrAcctTotal As Decimal, ByRef PriorAcctTotal As Decimal)
		CurrAcctTotal += acct.Total
		PriorAcctTotal += acct.PriorTotal

		If acct.ChildAccounts.Count > 0 Then
			For Each acctChild As ReportAccount In acct.ChildAccounts
				GetChildAccountTotals(acctChild, CurrAcctTotal, PriorAcctTotal)
			Next
		End If
	End Sub

	''' <summary>
	''' Reads a local file fully into memory, stores it through Globals.DT.UploadObject in the
	''' ReconciliationReport column of the BankReconciliations row whose ReconciliationID is
	''' ReconID, then tries to delete the file. Returns False with erMsg if reading or uploading
	''' fails, leaving the file in place.
	''' </summary>
	Private Function UploadFile(ByVal fileName As String, ByVal ReconID As Integer, ByRef erMsg As String) As Boolean
		Try
#Disable Warning CA2000
			Dim fs As New System.IO.FileStream(fileName, IO.FileMode.Open, IO.FileAccess.Read)
#Enable Warning CA2000
			' The buffer is sized to the whole file; an empty file gives an upper bound of -1,
			' which VB treats as a zero-length array.
			Dim Buff(fs.Length - 1) As Byte
			fs.Read(Buff, 0, fs.Length)
			fs.Flush()
			fs.Close()
			fs = Nothing

			If Not Globals.DT.UploadObject(Buff, "BankReconciliations", "ReconciliationID", "ReconciliationReport", ReconID, erMsg) Then Return False

		Catch ex As Exception
			erMsg = ex.Message
			Return False

		End Try

		' Delete failures are ignored; the upload has already succeeded, so the result stays True.
		Try
			System.IO.File.Delete(fileName)

		Catch ex As Exception
			' Just let the file be there. Eventually it will get deleted somehow
		End Try

		Return True
	End Function
End Class
