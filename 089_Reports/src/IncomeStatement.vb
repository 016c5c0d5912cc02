Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports System.Runtime.InteropServices
Imports System.Text
Imports AlmeVo.AlmeVo

Public Class IncomeStatement
	Inherits ReportBase

#Region "Class Variables"
	''' <summary>
	''' Holds the "CCS", "ytdBalances" and "Balances" tables; RunReport fills them and ParseOutData
	''' reads them, so ParseOutData can only run after RunReport's queries.
	''' </summary>
	Dim mDSBalances As DataSet

	''' <summary>
	''' Rebuilt on every ParseOutData call; RunHTMLReport uses mIncome's cost center count to choose
	''' between the single and multiple cost center layouts.
	''' </summary>
	Dim mIncome As CCPrimaryType
	Dim mExpense As CCPrimaryType

	''' <summary>
	''' The reserve groups are printed only when at least one of them has items.
	''' </summary>
	Dim mReserveIncome As CCPrimaryType
	Dim mReserveExpense As CCPrimaryType

	''' <summary>
	''' Default of 1 is replaced by the client's FYStartMonth in RunReport before the year-to-date
	''' start is computed.
	''' </summary>
	Dim mFYMonth As Integer = 1
	''' <summary>
	''' Start is set to midnight and end to 23:59:59 of their days, so every posting on the end day
	''' falls inside the range.
	''' </summary>
	Dim mPostingStart As Date
	Dim mPostingEnd As Date
	Dim mbShowAccountNumber As Boolean = False
	''' <summary>
	''' Label printed on the final line that combines operating and reserve results.
	''' </summary>
	Private mNetIncomeLabel As String = ""

	''' <summary>
	''' When Nothing, RunHTMLReport and its helpers write the fixed layout straight into the
	''' StringBuilder; when set, they fill a DataTable whose columns the definition selects and
	''' orders.
	''' </summary>
	Private mURD As UserReportDefinition = Nothing
	''' <summary>
	''' Cost center IDs to report. Nothing means every ID returned by LoadCostCenters; an ID of 0
	''' adds the synthetic "Other" cost center.
	''' </summary>
	Private mARCostCenters As ArrayList
#End Region

	''' <summary>
	''' Leaves mURD as Nothing, so the report uses the fixed HTML layout. Both dates lose their time
	''' part, e.g. a posting end passed as 10:15 on the last day becomes 23:59:59 that day.
	''' </summary>
	Public Sub New(_cp As CaliberData.ConnectionParameters _
			, iClientID As Integer _
			, sClientName As String _
			, ReportName As String _
			, dPostingStart As Date _
			, dPostingEnd As Date _
			, sNetIncomeLabel As String _
			, bShowAccountNumber As Boolean _
		, arCostCenters As ArrayList)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatement)

		ClientID = iClientID
		ClientName = sClientName
		ReportTitle = ReportName
		mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
		mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
		mbShowAccountNumber = bShowAccountNumber
		mNetIncomeLabel = sNetIncomeLabel
		mARCostCenters = arCostCenters
	End Sub

	''' <summary>
	''' Same setup as the other constructor, plus the report definition that switches RunHTMLReport
	''' to the configurable column layout.
	''' </summary>
	Public Sub New(_cp As CaliberData.ConnectionParameters _
		   , iClientID As Integer _
		   , sClientName As String _
		   , ReportName As String _
		   , dPostingStart As Date _
		   , dPostingEnd As Date _
		   , sNetIncomeLabel As String _
		   , bShowAccountNumber As Boolean _
		  , arcostCenters As ArrayList _
		   , URD As UserReportDefinition)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatement)

		ClientID = iClientID
		ClientName = sClientName
		ReportTitle = ReportName
		mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
		mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
		mbShowAccountNumber = bShowAccountNumber
		mNetIncomeLabel = sNetIncomeLabel
		mURD = URD
		mARCostCenters = arcostCenters
	End Sub

	''' <summary>
	''' Fixed identifier for this report type, independent of the title given to the constructor.
	''' </summary>
	Public Overrides ReadOnly Property ReportName As String
		Get
			Return "IncomeStatement"
		End Get
	End Property

	''' <summary>
	''' Loads data, parses it, then renders it, in that order. Data-access failures return False
	''' with erMsg set by the DT call; unexpected exceptions are logged and rethrown, and the
	''' elapsed time is logged in Finally either way.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		Dim sw = System.Diagnostics.Stopwatch.StartNew
		Try
#If (Not DebugXX) Then
			LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Report Execution", True)
#End If
			' A new DataSet on each run keeps tables from an earlier run from being merged into
			' again.
			mDSBalances = New DataSet

			Dim Sql As String = ""

			Sql = "EXEC [LoadCostCenters] " & iNull(ClientID, 1)

			If Not DT.SelectFill(Sql, "CCS", mDSBalances, erMsg) Then Return False


			'make datatable of cost centers to use if they were not selected (or all selected)
			'MAKE sure ALL is not sent so that OTHER gets included
			If mARCostCenters Is Nothing Then
				' With no selection every loaded cost center ID becomes selected; the "Other" row
				' below is added only if ID 0 is in this list.
				mARCostCenters = New ArrayList
				For Each dr As DataRow In mDSBalances.Tables("CCS").Rows
					mARCostCenters.Add(iNull(dr.Item("CostCenterID")))
				Next
			End If
			' Unselected rows are collected first and removed afterwards, because removing rows
			' from the Rows collection while enumerating it would throw.
			Dim arddr As ArrayList = New ArrayList
			For Each dr As DataRow In mDSBalances.Tables("CCS").Rows
				If Not (mARCostCenters.Contains(iNull(dr.Item("CostCenterID")))) Then arddr.Add(dr)
			Next
			For Each dr As DataRow In arddr
				mDSBalances.Tables("CCS").Rows.Remove(dr)
			Next

			' ID 0 adds an "Other" row after filtering so the filter cannot remove it; it then
			' gets its own balance queries like any other cost center.
			If mARCostCenters.Contains(0) Then
				Dim tdr As DataRow = mDSBalances.Tables("CCS").NewRow
				tdr.Item("CostCenterID") = 0
				tdr.Item("ClientID") = ClientID
				tdr.Item("CostCenterName") = "Other"
				mDSBalances.Tables("CCS").Rows.Add(tdr)
			End If
			' Commits the removals and the added row so the table holds exactly the final cost
			' center list before it drives the balance queries.
			mDSBalances.Tables("CCS").AcceptChanges()

			' The fiscal-year start month sets where the year-to-date range begins.
			Sql = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & iNull(ClientID, 1)

			If Not DT.SelectScalarInteger(Sql, mFYMonth, erMsg) Then Return False

			'find the end of the previous
			Dim iFYear As Integer = mPostingEnd.Year
			Dim iMonthEnd As Integer = mPostingEnd.Month

			'if the posting end is in a year AFTER the fiscal year end, or equal, then go back to the previous year for the fiscal year end
			If mFYMonth > mPostingEnd.Month Then iFYear = mPostingEnd.Year - 1

			' Example: start month 7 and a posting end in month 3 of year Y gives 7 > 3, so the
			' range starts on the first of month 7 of year Y-1; a posting end in month 8 keeps
			' year Y. A posting end in the start month itself starts on day 1 of that month.
			Dim dFYMonth As New DateTime(iFYear, mFYMonth, 1, 0, 0, 0)

			'Balances to current posting
			Dim dsYTDBalances = New DataSet
			' One stored procedure call per cost center over the fiscal-year-to-date range; the
			' per-call results are accumulated into a single "ytdBalances" table.
			For Each drCC As DataRow In mDSBalances.Tables("CCS").Rows
				' A fresh DataSet per call so SelectFill fills an empty "ytdBalances" table for
				' this cost center only.
				dsYTDBalances = New DataSet
				Sql = "EXEC [LoadReportingCCAccountBalancesByRange] " & iNull(ClientID, 1) & "," & dNull(dFYMonth, 1) & "," & dNull(mPostingEnd, 1) & "," & iNull(drCC.Item("CostCenterID"), 1)

				If Not DT.SelectFill(Sql, "ytdBalances", dsYTDBalances, erMsg) Then Return False
				If mDSBalances.Tables.Contains("ytdBalances") Then
					mDSBalances.Tables("ytdBalances").Merge(dsYTDBalances.Tables("ytdBalances"))
				Else
					' The first result is added as a copy because a DataTable can belong to only
					' one DataSet at a time; later results are merged into it.
					mDSBalances.Tables.Add(dsYTDBalances.Tables("ytdBalances").Copy)
				End If
			Next
			' Second pass over the same cost centers for the report period itself, accumulated the
			' same way into "Balances".
			For Each drCC As DataRow In mDSBalances.Tables("CCS").Rows
				dsYTDBalances = New DataSet
				Sql = "EXEC [LoadReportingCCAccountBalancesByRange] " & iNull(ClientID, 1) & "," & dNull(mPostingStart, 1) & "," & dNull(mPostingEnd, 1) & "," & iNull(drCC.Item("CostCenterID"), 1)

				If Not DT.SelectFill(Sql, "Balances", dsYTDBalances, erMsg) Then Return False
				If mDSBalances.Tables.Contains("Balances") Then
					mDSBalances.Tables("Balances").Merge(dsYTDBalances.Tables("Balances"))
				Else
					mDSBalances.Tables.Add(dsYTDBalances.Tables("Balances").Copy)
				End If
			Next

			' Needs both "Balances" and "ytdBalances" to exist, so it must follow both loops.
			If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False

			' Rendering reads the groups ParseOutData just built.
			If Not RunHTMLReport(erMsg) Then Return False

			Return True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
#If (Not DebugXY) Then
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
#End If
		End Try
	End Function

	''' <summary>
	''' Builds the four groups in two passes. Pass one walks top-level period rows and attaches each
	''' account's period and year-to-date totals; pass two picks up year-to-date rows that pass one
	''' did not consume, i.e. accounts with activity this fiscal year but no top-level period row.
	''' Errors come back as False with the exception message in erMsg.
	''' </summary>
	Private Function ParseOutData(bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
		Try
			' Group names matter: AddPrimaryObjSection negates every amount of a group whose name
			' contains "income", which covers "Income" and "Reserve Income".
			mIncome = New CCPrimaryType("Income")
			mExpense = New CCPrimaryType("Expense")
			mReserveIncome = New CCPrimaryType("Reserve Income")
			mReserveExpense = New CCPrimaryType("Reserve Expense")

			Dim CC As CostCenter

			' Each group gets its own CostCenter objects in the same order as "CCS"; the net
			' income lines rely on that by pairing cost centers of different groups by index.
			For Each drCC As DataRow In mDSBalances.Tables("CCS").Rows
				CC = New CostCenter
				CC.CostCenterID = iNull(drCC.Item("CostCenterID"))
				CC.CostCenterName = sNull(drCC.Item("CostCenterName"))
				mIncome.CostCenters.Add(CC)

				CC = New CostCenter
				CC.CostCenterID = iNull(drCC.Item("CostCenterID"))
				CC.CostCenterName = sNull(drCC.Item("CostCenterName"))
				mExpense.CostCenters.Add(CC)

				CC = New CostCenter
				CC.CostCenterID = iNull(drCC.Item("CostCenterID"))
				CC.CostCenterName = sNull(drCC.Item("CostCenterName"))
				mReserveIncome.CostCenters.Add(CC)

				CC = New CostCenter
				CC.CostCenterID = iNull(drCC.Item("CostCenterID"))
				CC.CostCenterName = sNull(drCC.Item("CostCenterName"))
				mReserveExpense.CostCenters.Add(CC)
			Next

			'Current Period Balances
			'******************************************************************
			mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))

			' Only rows with ParentID 0 or null are visited; their children are folded in below.
			' The "Used" column just added to "ytdBalances" marks year-to-date rows already
			' consumed so pass two skips them.
			For Each dr As DataRow In mDSBalances.Tables("Balances").Select("ParentID = 0 " _
																	 & " OR ParentID IS NULL" _
																   , "SortOrder, CategoryName, AccountNumber")

				'calculate the total for the child accounts with the parent account total
				Dim TotBalance As Decimal = decNull(dr.Item("Balance"))
				' Stays 0 when no unused year-to-date row matches this account and cost center.
				Dim YTDTotBalance As Decimal = 0
				' Collects period and year-to-date transaction counts; the account is shown only
				' if the combined count is above zero.
				Dim TransCount As Integer = iNull(dr.Item("TransactionCount"))
				' Children of this account in the same cost center are added to the parent's
				' period balance, e.g. parent 100 with children 20 and -5 gives 115.
				For Each child As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & iNull(dr.Item("AccountID")) & " AND CostCenterID = " & iNull(dr.Item("CostCenterID"), 1))
					TotBalance += decNull(child.Item("Balance"))
					TransCount += iNull(child.Item("TransactionCount"))
				Next

				' Finds the matching unused year-to-date row for the same account and cost center;
				' its balance is assigned, then its year-to-date children are added and every row
				' taken is marked Used.
				For Each child As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & iNull(dr.Item("AccountID")) & " AND CostCenterID = " & iNull(dr.Item("CostCenterID"), 1))
					YTDTotBalance = decNull(child.Item("Balance"))
					TransCount += iNull(child.Item("TransactionCount"))
					child.Item("Used") = 1
					' Marking the children Used keeps pass two from printing them again as
					' standalone accounts.
					For Each ychild As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(dr.Item("AccountID")) & " AND CostCenterID = " & iNull(dr.Item("CostCenterID"), 1))
						YTDTotBalance += decNull(ychild.Item("Balance"))
						TransCount += iNull(ychild.Item("TransactionCount"))
						ychild.Item("Used") = 1
					Next
				Next

				' Balance sheet account types are excluded; types matching none of the four checks
				' below leave PrimObj Nothing and are dropped as well.
				If TransCount > 0 AndAlso Not Me.IsBalanceSheetItem(sNull(dr.Item("AccountType"))) Then

					Dim PrimObj As CCPrimaryType = Nothing
					' Checks run in this order and the first match wins, so a type satisfying more
					' than one goes to the earliest group.
					If Me.IsIncome(sNull(dr.Item("AccountType"))) Then
						PrimObj = mIncome
					ElseIf Me.IsExpense(sNull(dr.Item("AccountType"))) Then
						PrimObj = mExpense
					ElseIf Me.IsReserveIncome(sNull(dr.Item("AccountType"))) Then
						PrimObj = mReserveIncome
					ElseIf Me.IsReserveExpense(sNull(dr.Item("AccountType"))) Then
						PrimObj = mReserveExpense
					End If

					If Not PrimObj Is Nothing Then
						'get the category
						PrimObj.GetCategory(dr)

						'get the cost center off of it
						Dim ccFound As CostCenter = Nothing
						' Linear search for the group's CostCenter with the row's cost center ID;
						' rows whose cost center is not in the group are not added.
						For Each cct As CostCenter In PrimObj.CostCenters
							If cct.CostCenterID = iNull(dr.Item("CostCenterID"), 0) Then
								ccFound = cct
								Exit For
							End If
						Next

						If Not ccFound Is Nothing Then
							' Carries both the period total and the year-to-date total for this
							' account.
							ccFound.ChildAccounts.Add(CreateCCChildAccount(dr, TotBalance, YTDTotBalance, bShowAccountNumber))
						End If
					End If
				End If
			Next

			' Pass two: year-to-date rows left unmarked after pass one, ordered by category name
			' and account number.
			For Each dr As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")
				' Select returns a snapshot, so a row in it may have been marked Used earlier in
				' this loop as another row's child; the check skips it.
				If Not IsDBNull(dr.Item("Used")) Then Continue For
				dr.Item("Used") = 1

				'calculate the total for the child accounts with the parent account total
				Dim TotBalance As Decimal = decNull(dr.Item("Balance"))
				' Here the transaction count comes from year-to-date rows only, since these
				' accounts had no top-level period row.
				Dim TransCount As Integer = iNull(dr.Item("TransactionCount"))
				' Only unused children are added and each is marked, so no row is counted under
				' two parents.
				For Each child As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & iNull(dr.Item("AccountID")) & " AND CostCenterID = " & iNull(dr.Item("CostCenterID"), 1))
					TotBalance += decNull(child.Item("Balance"))
					TransCount += iNull(child.Item("TransactionCount"))
					child.Item("Used") = 1
				Next

				If TransCount > 0 Then
					If Not Me.IsBalanceSheetItem(sNull(dr.Item("AccountType"))) Then

						Dim PrimObj As CCPrimaryType = Nothing
						If Me.IsIncome(sNull(dr.Item("AccountType"))) Then
							PrimObj = mIncome
						ElseIf Me.IsExpense(sNull(dr.Item("AccountType"))) Then
							PrimObj = mExpense
						ElseIf Me.IsReserveIncome(sNull(dr.Item("AccountType"))) Then
							PrimObj = mReserveIncome
						ElseIf Me.IsReserveExpense(sNull(dr.Item("AccountType"))) Then
							PrimObj = mReserveExpense
						End If

						If Not PrimObj Is Nothing Then
							'get the category
							PrimObj.GetCategory(dr)

							'get the cost center off of it
							Dim ccFound As CostCenter = Nothing
							For Each cct As CostCenter In PrimObj.CostCenters
								If cct.CostCenterID = iNull(dr.Item("CostCenterID"), 0) Then
									ccFound = cct
									Exit For
								End If
							Next

							If Not ccFound Is Nothing Then
								' Only the year-to-date total is set for these accounts; the
								' period total is not assigned.
								ccFound.ChildAccounts.Add(CreateYTDCCChildAccount(dr, TotBalance, bShowAccountNumber))
							End If
						End If
					End If
				End If
			Next

		Catch ex As Exception
			' Failures are reported through erMsg and the False result rather than thrown to
			' RunReport.
			erMsg = ex.Message
			Return False
		End Try

		Return True
	End Function

	''' <summary>
	''' Copies the row's identity fields and attaches the totals already rolled up by ParseOutData;
	''' the account-number flag goes to the CCAccount constructor.
	''' </summary>
	Private Function CreateCCChildAccount(dr As DataRow, TotBalance As Decimal, YTDTotBalance As Decimal, bShowAccountNumber As Boolean) As CCAccount
		Try
			Dim DP As New CCAccount(bShowAccountNumber)
			DP.AccountID = iNull(dr.Item("AccountID"))
			DP.AccountName = sNull(dr.Item("AccountName"))
			DP.AccountNumber = sNull(dr.Item("AccountNumber"))
			DP.CostCenterID = iNull(dr.Item("CostCenterID"))
			DP.Total = TotBalance
			DP.YTDTotal = YTDTotBalance
			Return DP

		Catch ex As Exception
			Throw
		End Try
	End Function
	''' <summary>
	''' Variant for accounts found only in the year-to-date data, so only YTDTotal is assigned.
	''' </summary>
	Private Function CreateYTDCCChildAccount(dr As DataRow, totBalance As Decimal, bShowAccountNumber As Boolean) As CCAccount
		Try
			Dim DP As New CCAccount(bShowAccountNumber)
			DP.AccountID = iNull(dr.Item("AccountID"))
			DP.AccountName = sNull(dr.Item("AccountName"))
			DP.AccountNumber = sNull(dr.Item("AccountNumber"))
			DP.CostCenterID = iNull(dr.Item("CostCenterID"))
			DP.YTDTotal = totBalance
			Return DP

		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' With a report definition, cells are built as HTML strings in a DataTable, its columns
	''' reordered to the definition, and the table written out row by row; without one, the fixed
	''' layout is written directly. Both paths store the result in mHTML and return True on success.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		Dim sw = System.Diagnostics.Stopwatch.StartNew
		Try
#If (Not DebugXX) Then
			LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Report Execution", True)
#End If
			Dim bShowPeriod As Boolean = True
			Dim bShowYTD As Boolean = True
			Dim bShowAccount As Boolean = True

			If Not mURD Is Nothing Then
				Try
					'start building the html
					Dim multCC As Boolean = If(mIncome.CostCenters.Count > 1, True, False)
					Dim dt As New DataTable
					Dim arColumns As ArrayList = New ArrayList
					' Column names follow a fixed scheme that the helpers rely on: "Accounts",
					' "PeriodCC" plus each cost center name, "PeriodTotal", "YTDCC" plus each
					' name, "YTDTotal". Two cost centers with the same name would make Columns.Add
					' throw, which ends up in erMsg.
					dt.Columns.Add("Accounts", GetType(String))
					If multCC Then
						For Each cc As CostCenter In mIncome.CostCenters
							dt.Columns.Add("PeriodCC" & cc.CostCenterName, GetType(String))
						Next
					End If
					dt.Columns.Add("PeriodTotal", GetType(String))
					If multCC Then
						For Each cc As CostCenter In mIncome.CostCenters
							dt.Columns.Add("YTDCC" & cc.CostCenterName, GetType(String))
						Next
					End If
					dt.Columns.Add("YTDTotal", GetType(String))

					mURD.SortColumns()

					' Sections start hidden; only column types present in the definition turn them
					' on.
					bShowPeriod = False
					bShowYTD = False
					bShowAccount = False
					For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
						Select Case c.ColumnType
							Case UserReportDefinition.ColumnTypes.IncomeAccounts
								arColumns.Add("Accounts")
								bShowAccount = True
							Case UserReportDefinition.ColumnTypes.IncomePeriods
								bShowPeriod = True
								For Each dc As DataColumn In dt.Columns
									' The lower-cased "period" prefix picks up every PeriodCC
									' column and PeriodTotal in their table order.
									If dc.ColumnName.Trim.ToLower.StartsWith("period") Then
										arColumns.Add(dc.ColumnName)
									End If
								Next
							Case UserReportDefinition.ColumnTypes.IncomeYTD
								bShowYTD = True
								For Each dc As DataColumn In dt.Columns
									' Likewise the "ytd" prefix picks up every YTDCC column and
									' YTDTotal.
									If dc.ColumnName.Trim.ToLower.StartsWith("ytd") Then
										arColumns.Add(dc.ColumnName)
									End If
								Next
						End Select
					Next

					' Moves the chosen columns to the front in definition order, e.g. [Accounts,
					' YTDTotal] become ordinals 0 and 1; columns not chosen stay behind them.
					For X As Integer = 0 To arColumns.Count - 1
						dt.Columns(dt.Columns.IndexOf(arColumns(X))).SetOrdinal(X)
					Next

					'build the Html object
					Dim HTML As New StringBuilder
					'build the top HTML portion
					HTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
					' Same document head as the fixed layout, but the style section comes from the
					' report definition.
					HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					HTML.Append("<head><title>")
					HTML.Append(ReportTitle)
					HTML.Append("</title>")
					HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
					HTML.Append("</script></head><body>")

					'add the style section
					HTML.Append(Functions.BuildStyleSection(mURD, True, 0))

					'********** add start of table for content display **********

					HTML.Append("<table width = ""100%"" border = ""0"">")

					' Line breaks only make the generated source readable; they do not affect
					' layout.
					HTML.Append(vbCrLf)
					'this table gets another table with content (this makes it come out to a nice border)
					HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

					'build the actual report content - tough part
					Dim tc As Integer = 2 + If(mIncome.CostCenters.Count > 1, mIncome.CostCenters.Count * 2, 0) + 2

					' The widths carry their own quotes so they can be pasted directly after
					' "width=".
					Dim colAcctWid As String = """25%"""
					Dim colWid As String = """8%"""

					' A single cost center with an ID above 0 adds its name to the title; a lone
					' "Other" cost center (ID 0) adds nothing.
					Dim strSingleCC As String = ""
					If mIncome.CostCenters.Count = 1 Then
						For Each de As CostCenter In mIncome.CostCenters
							If de.CostCenterID > 0 Then strSingleCC = de.CostCenterName
						Next
					End If

					' tc is the colspan of the header rows. With one cost center it becomes 7
					' instead of the 4 computed above; with three cost centers it stays 2 + 3*2 +
					' 2 = 10.
					If Not multCC Then
						tc = 7		'account + coliumn + total + spacer + column + total
					End If

					'report info across the top
					HTML.Append("<thead>")
					' Each header line spans all tc columns inside thead.
					HTML.Append("<tr><td class=""header"" colspan=""" & tc.ToString & """>" & ClientName & "</th></tr>")
					HTML.Append("<tr><td class=""header""  colspan=""" & tc.ToString & """>" & ReportTitle & If(strSingleCC = "", "", " - " & strSingleCC) & "</th></tr>")
					HTML.Append("<tr><td class=""header""  colspan=""" & tc.ToString & """>" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</td></tr>")

					HTML.Append("<tr><td></td>")

					HTML.Append("</thead>")


					'first add all of the htmi for the period/ytd columns
					'  -- if there is cost center - put the main header, if not then the cost center
					'  -- for multi, add rows for the cost centers
					'  -- add html for period only if selected, same with YTD
					'these should be headers, append header to the value in the corresponding column in the dt
					Dim thdr As DataRow = dt.NewRow
					' The first data row carries the block headers above the period and
					' year-to-date columns.
					dt.Rows.Add(thdr)
					Dim bAdded As Boolean = False

					If bShowPeriod Then
						For Each col As DataColumn In dt.Columns
							If col.ColumnName.Trim.ToLower.StartsWith("period") Then
								If Not bAdded Then
									' The first period column gets a header spanning the whole
									' block: 2 columns for one cost center (PeriodTotal is written
									' with colspan 2 then), otherwise one per cost center plus the
									' total, e.g. 4 for three. The remaining period columns get
									' the "-|-" marker, which serialization turns into nothing
									' because the spanning cell covers them.
									thdr.Item(col.ColumnName) = "<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 2, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>"
									bAdded = True
								Else
									thdr.Item(col.ColumnName) = "-|-"
								End If
							End If
						Next
					End If
					' Reset so the year-to-date block gets its own spanning header.
					bAdded = False
					If bShowYTD Then
						For Each col As DataColumn In dt.Columns
							If col.ColumnName.Trim.ToLower.StartsWith("ytd") Then
								If Not bAdded Then
									thdr.Item(col.ColumnName) = "<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 2, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">Year To Date</p></td>"
									bAdded = True
								Else
									thdr.Item(col.ColumnName) = "-|-"
								End If
							End If
						Next
					End If

					' In this path the section writes rows into dt and leaves HTML untouched; the
					' rows are serialized further down.
					If Not AddPrimaryObjSection(PrimObj:=mIncome _
						, HTML:=HTML _
						, col1Width:=colAcctWid _
						, standardColWid:=colWid _
						, totColumnCount:=tc _
						, dt:=dt _
						, arColumns:=arColumns _
						, bContainsAccount:=bShowAccount _
						, bContainsPeriod:=bShowPeriod _
						, bContainsYTD:=bShowYTD _
						, erMsg:=erMsg) Then Return False

					If Not AddPrimaryObjSection(PrimObj:=mExpense _
						, HTML:=HTML _
						, col1Width:=colAcctWid _
						, standardColWid:=colWid _
						, totColumnCount:=tc _
						, dt:=dt _
						, arColumns:=arColumns _
						, bContainsAccount:=bShowAccount _
						, bContainsPeriod:=bShowPeriod _
						, bContainsYTD:=bShowYTD _
						, erMsg:=erMsg) Then Return False

					' Operating result comes from the income and expense groups only.
					AddNetIncomeLine(HTML, mIncome, mExpense, "Operating Net Income", dt)

					'spacer line
					Dim dr As DataRow = dt.NewRow
					dt.Rows.Add(dr)
					' Spacer rows fill only the first column (the first chosen one after
					' reordering); the other columns come out as empty cells.
					dr.Item(0) = "<td>&nbsp;</td>"

					'now addd the reserve lines
					If (mReserveIncome.HasItems Or mReserveExpense.HasItems) Then

						If Not AddPrimaryObjSection(PrimObj:=mReserveIncome _
						   , HTML:=HTML _
						   , col1Width:=colAcctWid _
						   , standardColWid:=colWid _
						   , totColumnCount:=tc _
						   , dt:=dt _
						   , arColumns:=arColumns _
						   , bContainsAccount:=bShowAccount _
						   , bContainsPeriod:=bShowPeriod _
						   , bContainsYTD:=bShowYTD _
						   , erMsg:=erMsg) Then Return False

						If Not AddPrimaryObjSection(PrimObj:=mReserveExpense _
							, HTML:=HTML _
							, col1Width:=colAcctWid _
							, standardColWid:=colWid _
							, totColumnCount:=tc _
							, dt:=dt _
							, arColumns:=arColumns _
							, bContainsAccount:=bShowAccount _
							, bContainsPeriod:=bShowPeriod _
							, bContainsYTD:=bShowYTD _
							, erMsg:=erMsg) Then Return False

						AddNetIncomeLine(HTML, mReserveIncome, mReserveExpense, "Reserve Net Income", dt)
					End If

					'spacer line
					dr = dt.NewRow
					dt.Rows.Add(dr)
					dr.Item(0) = "<td>&nbsp;</td>"

					' The closing line combines all four groups under the caller's net income
					' label.
					AddTotalNetIncomeLine(HTML, mIncome, mExpense, mReserveIncome, mReserveExpense, dt)

					' Serializes dt: one tr per row, with each column's stored cell string written
					' in column order.
					For Each dtRow As DataRow In dt.Rows
						HTML.Append("<tr>")
						HTML.Append(vbCrLf)
						For Each col As DataColumn In dt.Columns
							Dim s As String = sNull(dtRow.Item(col.ColumnName))
							' Empty cells become an empty td so the columns stay aligned; the
							' "-|-" marker becomes nothing because a spanning header cell already
							' covers that position.
							If s = "" And Not s = "-|-" Then
								s = "<td></td>"
							ElseIf s = "-|-" Then
								s = ""
							End If
							HTML.Append(s)

							If col.ColumnName.Trim.ToLower.StartsWith("Accounts") Or col.ColumnName.Trim.ToLower = "periodtotal" Or col.ColumnName.Trim.ToLower = "ytdtotal" Then
								'space after each total col, except the last
								If Not dt.Columns.IndexOf(col) = dt.Columns.Count - 1 And (col.ColumnName.Trim.ToLower = "periodtotal" Or col.ColumnName.Trim.ToLower = "ytdtotal") Then
									HTML.Append("<td>&nbsp</td>")
								End If
							End If
						Next

						' With a single cost center each row gets an extra narrow blank cell at
						' the end.
						If Not multCC Then
							HTML.Append("<td width=""5%"">&nbsp;</td>")
							HTML.Append(vbCrLf)
						End If
						HTML.Append("</tr>")
						HTML.Append(vbCrLf)
					Next

					'close all of the loose tags 
					HTML.Append("</td></tr></table>")	 ' close the content display table
					HTML.Append("</td></tr></table>")		'close the border table
					HTML.Append(vbCrLf)
					HTML.Append("</body></html>")

					' mHTML holds the finished document for whatever consumes the report.
					mHTML = HTML.ToString

				Catch ex As Exception
					erMsg = ex.Message
					Return False
				End Try

				' Returns here so the fixed layout below is not also built.
				Return True
			End If

			' Fixed layout used without a report definition: every section is shown and the
			' stylesheet is written inline.
			Try
				'build the Html object
				Dim HTML As New StringBuilder
				'build the top HTML portion
				HTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
				HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
				HTML.Append("<head><title>")
				HTML.Append(ReportTitle)
				HTML.Append("</title>")
				HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
				HTML.Append("</script></head><body>")

				'add the style section
				HTML.Append("<style type=""text/css"">")
				HTML.Append(vbCrLf)
				' The classes defined here (headerStyle, bodyStyle, td.header, td.total,
				' BorderAround, underline) are the ones the fixed layout's markup refers to.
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
				' mso-number-format:\@ is the Office HTML style that makes Excel treat each cell's
				' content as text when the page is opened there.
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
				'has to be here to show the title at the top of the second page when you print
				HTML.Append("@media print {")
				HTML.Append("thead {display: table-header-group;}")
				HTML.Append("}")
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
				HTML.Append("border-left-width:0px;}")
				HTML.Append("</style>")
				HTML.Append(vbCrLf)

				'********** add start of table for content display **********

				HTML.Append("<table width = ""100%"" border = ""0"">")

				HTML.Append(vbCrLf)
				'this table gets another table with content (this makes it come out to a nice border)
				HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

				'build the actual report content - tough part
				Dim tc As Integer = 2 + If(mIncome.CostCenters.Count > 1, mIncome.CostCenters.Count * 2, 0) + 2

				Dim colAcctWid As String = """25%"""
				Dim colWid As String = """8%"""

				Dim strSingleCC As String = ""
				If mIncome.CostCenters.Count = 1 Then
					For Each de As CostCenter In mIncome.CostCenters
						If de.CostCenterID > 0 Then strSingleCC = de.CostCenterName
					Next
				End If

				'report info across the top
				HTML.Append("<thead>")
				' Client name, title and date range each span all tc columns of the report.
				HTML.Append("<tr><td class=""header"" colspan=""" & tc.ToString & """>" & ClientName & "</th></tr>")
				HTML.Append("<tr><td class=""header""  colspan=""" & tc.ToString & """>" & ReportTitle & If(strSingleCC = "", "", " - " & strSingleCC) & "</th></tr>")
				HTML.Append("<tr><td class=""header""  colspan=""" & tc.ToString & """>" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</td></tr>")

				HTML.Append("<tr><td></td>")

				' Block headers span 1 column with one cost center and cost center count plus 1
				' otherwise, e.g. 4 for three cost centers.
				HTML.Append("<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>")
				' This empty cell lines up with the spacer column each section writes between the
				' period and year-to-date blocks.
				HTML.Append("<td></td>")
				HTML.Append("<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">Year To Date</p></td>")

				HTML.Append("</tr>")
				HTML.Append("</thead>")

				' dt and arColumns are Nothing here; with mURD Nothing the helpers write straight
				' to HTML and never touch them.
				If Not AddPrimaryObjSection(PrimObj:=mIncome _
					, HTML:=HTML _
					, col1Width:=colAcctWid _
					, standardColWid:=colWid _
					, totColumnCount:=tc _
					, dt:=Nothing _
					, arColumns:=Nothing _
					, bContainsAccount:=bShowAccount _
					, bContainsPeriod:=bShowPeriod _
					, bContainsYTD:=bShowYTD _
					, erMsg:=erMsg) Then Return False

				If Not AddPrimaryObjSection(PrimObj:=mExpense _
					, HTML:=HTML _
					, col1Width:=colAcctWid _
					, standardColWid:=colWid _
					, totColumnCount:=tc _
					, dt:=Nothing _
					, arColumns:=Nothing _
					, bContainsAccount:=bShowAccount _
					, bContainsPeriod:=bShowPeriod _
					, bContainsYTD:=bShowYTD _
					, erMsg:=erMsg) Then Return False


				AddNetIncomeLine(HTML, mIncome, mExpense, "Operating Net Income", Nothing)

				'now addd the reserve lines
				If (mReserveIncome.HasItems Or mReserveExpense.HasItems) Then
					' A blank row separates the operating result from the reserve sections.
					HTML.Append("<tr><td>&nbsp;</td></tr>")

					If Not AddPrimaryObjSection(PrimObj:=mReserveIncome _
					   , HTML:=HTML _
					   , col1Width:=colAcctWid _
					   , standardColWid:=colWid _
					   , totColumnCount:=tc _
					   , dt:=Nothing _
					   , arColumns:=Nothing _
					   , bContainsAccount:=bShowAccount _
					   , bContainsPeriod:=bShowPeriod _
					   , bContainsYTD:=bShowYTD _
					   , erMsg:=erMsg) Then Return False

					If Not AddPrimaryObjSection(PrimObj:=mReserveExpense _
						, HTML:=HTML _
						, col1Width:=colAcctWid _
						, standardColWid:=colWid _
						, totColumnCount:=tc _
						, dt:=Nothing _
						, arColumns:=Nothing _
						, bContainsAccount:=bShowAccount _
						, bContainsPeriod:=bShowPeriod _
						, bContainsYTD:=bShowYTD _
						, erMsg:=erMsg) Then Return False

					AddNetIncomeLine(HTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
				End If

				HTML.Append("<tr><td>&nbsp;</td></tr>")

				' Same combined line as the definition path, written as HTML instead of a dt row.
				AddTotalNetIncomeLine(HTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)

				'close all of the loose tags 
				HTML.Append("</td></tr></table>")	 ' close the content display table
				HTML.Append("</td></tr></table>")		'close the border table
				HTML.Append(vbCrLf)
				HTML.Append("</body></html>")

				mHTML = HTML.ToString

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
#If (Not DebugXX) Then
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
#End If
		End Try
	End Function

	''' <summary>
	''' Renders one group: a header row, then for each category a title row, one row per sorted
	''' account type and a category total row, and finally a group total row. Amounts are negated
	''' when the group name contains "income", e.g. an income balance of -500 shows as 500 formatted
	''' as currency. Both branches add two blank rows at the end and return False with the message
	''' in erMsg on error.
	''' </summary>
	Private Function AddPrimaryObjSection(ByRef PrimObj As CCPrimaryType, ByRef HTML As StringBuilder, col1Width As String, standardColWid As String _
								, totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, bContainsAccount As Boolean _
								, bContainsPeriod As Boolean, bContainsYTD As Boolean, ByRef erMsg As String) As Boolean

		If Not mURD Is Nothing Then
			Try
				' Each group decides per-cost-center columns from its own cost center count.
				Dim multCC As Boolean = If(PrimObj.CostCenters.Count > 1, True, False)
				Dim bInvert As Boolean = False
				If PrimObj.Name.Trim.ToLower.Contains("income") Then bInvert = True
				' Rows are added to dt first and filled afterwards; the DataRow stays linked, so
				' later assignments still land in the table.
				Dim dtHeaderRow As DataRow = dt.NewRow()
				dt.Rows.Add(dtHeaderRow)
				Dim lineTotal As Decimal
				Dim dtRow As DataRow
				Dim totalRow As DataRow

				' Class names are built from the column type names, so style rules can target each
				' column type.
				If bContainsAccount Then dtHeaderRow.Item("Accounts") = "<th class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """ align=""left"" width=" & col1Width & ">" & PrimObj.Name & "</th>"
				If bContainsPeriod Then
					If multCC Then
						For Each cc As CostCenter In PrimObj.CostCenters
							dtHeaderRow.Item("PeriodCC" & cc.CostCenterName) = "<th class=""" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ width=" & standardColWid & ">" & cc.CostCenterName & "</th>"
						Next
					End If
					' With one cost center the total header has no text and spans 2 columns; with
					' several it reads "Total" and spans 1.
					dtHeaderRow.Item("PeriodTotal") = "<th class=""" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ colspan = """ & If(multCC, 1, 2) & """ >" & If(multCC, "Total", "") & "</th>"
				End If
				If bContainsYTD Then
					If multCC Then
						For Each cc As CostCenter In PrimObj.CostCenters
							dtHeaderRow.Item("YTDCC" & cc.CostCenterName) = "<th class=""" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ width=" & standardColWid & ">" & cc.CostCenterName & "</th>"
						Next
					End If
					dtHeaderRow.Item("YTDTotal") = "<th class=""" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ colspan = """ & If(multCC, 1, 2) & """ >" & If(multCC, "Total", "") & "</th>"
				End If
				lineTotal = 0
				For Each csh As CCCategory In PrimObj.Categories
					dtRow = dt.NewRow()
					dt.Rows.Add(dtRow)
					lineTotal = 0

					If bContainsAccount Then dtRow.Item("Accounts") = "<td class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """ width=""" & col1Width & """>" & csh.CategoryName & "</td>"

					' Account types are sorted in place before output, so later renders see the
					' sorted order too.
					csh.AccountTypes.Sort()
					For Each acNum As CCAccountType In csh.AccountTypes
						dtRow = dt.NewRow()
						dt.Rows.Add(dtRow)
						If bContainsAccount Then dtRow.Item("Accounts") = "<td class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """>" & acNum.ToString & "</td>"
						lineTotal = 0
						' For each cost center the first child account with this account ID is
						' added to the line total, e.g. 100 in one cost center and 50 in another
						' give a period total of 150 (shown as -150 when inverted).
						For Each cc As CostCenter In PrimObj.CostCenters
							For Each dp As CCAccount In cc.ChildAccounts
								If dp.AccountID = acNum.AccountID Then
									lineTotal += dp.Total
									If multCC AndAlso bContainsPeriod Then dtRow.Item("PeriodCC" & cc.CostCenterName) = "<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(If(bInvert, dp.Total * -1, dp.Total), 2) & "</td>"
									Exit For
								End If
							Next
						Next
						If bContainsPeriod Then dtRow.Item("PeriodTotal") = "<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ colspan = """ & If(multCC, 1, 2) & """ align=""right"">" & FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2) & "</td>"
						lineTotal = 0
						' Same lookup for the year-to-date figures using YTDTotal.
						For Each cc As CostCenter In PrimObj.CostCenters
							For Each dp As CCAccount In cc.ChildAccounts
								If dp.AccountID = acNum.AccountID Then
									lineTotal += dp.YTDTotal
									If multCC AndAlso bContainsYTD Then dtRow.Item("YTDCC" & cc.CostCenterName) = "<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ colspan = """ & If(multCC, 1, 2) & """ align=""right"">" & FormatCurrency(If(bInvert, dp.YTDTotal * -1, dp.YTDTotal), 2) & "</td>"
									Exit For
								End If
							Next
						Next
						If bContainsYTD Then dtRow.Item("YTDTotal") = "<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ colspan = """ & If(multCC, 1, 2) & """ align=""right"">" & FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2) & "</td>"
					Next

					' Category totals come from the category's per-cost-center totals; a cost
					' center with no total gets a blank cell when per-cost-center columns are
					' shown.
					totalRow = dt.NewRow()
					dt.Rows.Add(totalRow)
					If bContainsAccount Then totalRow.Item("Accounts") = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """ width=" & col1Width & ">Total " & csh.CategoryName & "</td>"

					lineTotal = 0
					For Each de As CostCenter In PrimObj.CostCenters
						Dim subLineTotal As Decimal = 0
						Dim ct As CCTotal = csh.GetCostCenterTotal(de)
						If Not ct Is Nothing Then
							subLineTotal = ct.Total
							If multCC And bContainsPeriod Then totalRow.Item("PeriodCC" & de.CostCenterName) = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(If(bInvert, subLineTotal * -1, subLineTotal), 2) & "</td>"
							lineTotal += subLineTotal
						ElseIf multCC And bContainsPeriod Then
							totalRow.Item("PeriodCC" & de.CostCenterName) = "<td>&nbsp;</td>"
						End If

					Next
					If bContainsPeriod Then totalRow.Item("PeriodTotal") = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ colspan = """ & If(multCC, 1, 2) & """  align=""right"">" & FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2) & "</td>"

					lineTotal = 0
					For Each de As CostCenter In PrimObj.CostCenters
						Dim subLineTotal As Decimal = 0
						' The year-to-date category totals use the separate YTD cost center totals
						' in the same way.
						Dim ct As CCTotal = csh.GetYTDCostCenterTotal(de)
						If Not ct Is Nothing Then
							subLineTotal = ct.Total
							If multCC And bContainsYTD Then totalRow.Item("YTDCC" & de.CostCenterName) = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ align=""right"">" & FormatCurrency(If(bInvert, subLineTotal * -1, subLineTotal), 2) & "</td>"
							lineTotal += subLineTotal
						ElseIf multCC And bContainsYTD Then
							totalRow.Item("YTDCC" & de.CostCenterName) = "<td>&nbsp;</td>"
						End If

					Next
					If bContainsYTD Then totalRow.Item("YTDTotal") = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ colspan = """ & If(multCC, 1, 2) & """ align=""right"">" & FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2) & "</td>"

					'spacer line
					dtRow = dt.NewRow
					dt.Rows.Add(dtRow)
					dtRow.Item(0) = "<td>&nbsp;</td>"
				Next

				' The group total adds CostCenterTotal of each cost center that holds at least one
				' child account.
				dtRow = dt.NewRow()
				dt.Rows.Add(dtRow)

				If bContainsAccount Then dtRow.Item("Accounts") = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """>Total " & PrimObj.Name & "</td>"

				lineTotal = 0
				For Each de As CostCenter In PrimObj.CostCenters
					If de.ChildAccounts.Count > 0 Then
						If multCC And bContainsPeriod Then dtRow.Item("PeriodCC" & de.CostCenterName) = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ colspan = """ & If(multCC, 1, 2) & """ align=""right"">" & FormatCurrency(If(bInvert, de.CostCenterTotal * -1, de.CostCenterTotal), 2) & "</td>"
						lineTotal += de.CostCenterTotal
					End If
				Next
				If bContainsPeriod Then dtRow.Item("PeriodTotal") = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ colspan = """ & If(multCC, 1, 2) & """  align=""right"">" & FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2) & "</td>"
				lineTotal = 0
				' Year-to-date group total uses YTDCostCenterTotal under the same rule.
				For Each de As CostCenter In PrimObj.CostCenters
					If de.ChildAccounts.Count > 0 Then
						If multCC And bContainsYTD Then dtRow.Item("YTDCC" & de.CostCenterName) = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ align=""right"">" & FormatCurrency(If(bInvert, de.YTDCostCenterTotal * -1, de.YTDCostCenterTotal), 2) & "</td>"
						lineTotal += de.YTDCostCenterTotal
					End If
				Next
				If bContainsYTD Then dtRow.Item("YTDTotal") = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ colspan = """ & If(multCC, 1, 2) & """  align=""right"">" & FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2) & "</td>"

				'two more spacer lines
				dtRow = dt.NewRow
				dt.Rows.Add(dtRow)
				dtRow.Item(0) = "<td>&nbsp;</td>"

				dtRow = dt.NewRow
				dt.Rows.Add(dtRow)
				dtRow.Item(0) = "<td>&nbsp;</td>"

			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try

		Else

			' Fixed layout: the same rows are written directly into HTML in the column order
			' period block, spacer column, year-to-date block.
			Try
				Dim multCC As Boolean = If(PrimObj.CostCenters.Count > 1, True, False)
				Dim bInvert As Boolean = False
				If PrimObj.Name.Trim.ToLower.Contains("income") Then bInvert = True

				'add a line for the primary object
				HTML.Append("<tr>")

				' Header row: group name, a heading per cost center and a Total heading for each
				' block when there are several cost centers.
				HTML.Append("<td align=""left"" width=" & col1Width & "><b>" & PrimObj.Name & "</b></td>")
				If multCC Then
					For Each cc As CostCenter In PrimObj.CostCenters
						HTML.Append("<th align=""right"" width=" & standardColWid & ">" & cc.CostCenterName & "</th>")
					Next
				End If
				HTML.Append("<th width=" & standardColWid & ">" & If(multCC, "Total", "") & "</th>")

				' Narrow spacer heading between the period and year-to-date blocks.
				HTML.Append("<th width = ""2"">&nbsp</th>")
				If multCC Then
					For Each cc As CostCenter In PrimObj.CostCenters
						HTML.Append("<th align=""right"" width=" & standardColWid & ">" & cc.CostCenterName & "</th>")
					Next
				End If
				HTML.Append("<th align=""right"" width=" & standardColWid & ">" & If(multCC, "Total", "") & "</th>")

				HTML.Append("</tr>")

				Dim lineTotal As Decimal = 0
				For Each csh As CCCategory In PrimObj.Categories
					lineTotal = 0
					' Category title row spans all columns.
					HTML.Append("<tr><td colspan=""" & totColumnCount & """><u>" & csh.CategoryName & "</u></td></tr>")

					csh.AccountTypes.Sort()
					For Each acNum As CCAccountType In csh.AccountTypes
						HTML.Append("<tr>")
						HTML.Append("<td>" & acNum.ToString & "</td>")
						lineTotal = 0
						' Per-cost-center cells are written only with several cost centers; the
						' line total still sums every cost center.
						For Each cc As CostCenter In PrimObj.CostCenters
							If multCC Then HTML.Append("<td align=""right"">")

							For Each dp As CCAccount In cc.ChildAccounts
								If dp.AccountID = acNum.AccountID Then
									If multCC Then
										HTML.Append(FormatCurrency(If(bInvert, dp.Total * -1, dp.Total), 2))
									End If
									lineTotal += dp.Total
									Exit For
								End If
							Next

							HTML.Append("</td>")
						Next
						HTML.Append("<td align=""right"">")
						HTML.Append(FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2))
						HTML.Append("</td>")
						' Spacer cell between the period and year-to-date blocks on each account
						' row.
						HTML.Append("<td>&nbsp</td>")

						lineTotal = 0
						For Each cc As CostCenter In PrimObj.CostCenters
							If multCC Then HTML.Append("<td align=""right"">")

							For Each dp As CCAccount In cc.ChildAccounts
								If dp.AccountID = acNum.AccountID Then
									If multCC Then
										HTML.Append(FormatCurrency(If(bInvert, dp.YTDTotal * -1, dp.YTDTotal), 2))
									End If
									lineTotal += dp.YTDTotal
									Exit For
								End If
							Next

							HTML.Append("</td>")
						Next
						HTML.Append("<td align=""right"">")
						HTML.Append(FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2))
						HTML.Append("</td>")
						HTML.Append("</tr>")
					Next

					HTML.Append("<tr>")

					HTML.Append("<td width=" & col1Width & "><u>Total " & csh.CategoryName & "</u></td>")

					' Category total row takes each cost center's total from the category; missing
					' totals give a blank cell in multi cost center mode.
					lineTotal = 0
					For Each de As CostCenter In PrimObj.CostCenters
						If multCC Then HTML.Append("<td class=""total"" align=""right"">")
						Dim subLineTotal As Decimal = 0
						Dim ct As CCTotal = csh.GetCostCenterTotal(de)
						If Not ct Is Nothing Then
							subLineTotal = ct.Total

							If multCC Then HTML.Append(FormatCurrency(If(bInvert, subLineTotal * -1, subLineTotal), 2))
							lineTotal += subLineTotal
						ElseIf multCC Then
							HTML.Append("&nbsp;")
						End If
						If multCC Then HTML.Append("</td>")
					Next
					HTML.Append("<td class=""total"" align=""right"">")
					HTML.Append(FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2))
					HTML.Append("</td>")

					'print empty tds there is a spacer here
					HTML.Append("<td></td>")

					lineTotal = 0
					For Each de As CostCenter In PrimObj.CostCenters
						If multCC Then HTML.Append("<td class=""total"" align=""right"">")
						Dim subLineTotal As Decimal = 0
						Dim ct As CCTotal = csh.GetYTDCostCenterTotal(de)
						If Not ct Is Nothing Then
							subLineTotal = ct.Total

							If multCC Then HTML.Append(FormatCurrency(If(bInvert, subLineTotal * -1, subLineTotal), 2))
							lineTotal += subLineTotal
						ElseIf multCC Then
							HTML.Append("&nbsp;")
						End If
						If multCC Then HTML.Append("</td>")
					Next
					HTML.Append("<td class=""total"" align=""right"">")
					HTML.Append(FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2))
					HTML.Append("</td>")
					HTML.Append("</tr>")

					HTML.Append("<tr><td>&nbsp;</td></tr>")
				Next

				' Group total row, built the same way as in the definition path but written
				' directly.
				HTML.Append("<tr>")
				HTML.Append("<td style=""font-style:italic;"">Total " & PrimObj.Name & "</td>")

				lineTotal = 0
				For Each de As CostCenter In PrimObj.CostCenters
					If multCC Then HTML.Append("<td align=""right"">")
					If de.ChildAccounts.Count > 0 Then
						If multCC Then HTML.Append(FormatCurrency(If(bInvert, de.CostCenterTotal * -1, de.CostCenterTotal), 2))
						lineTotal += de.CostCenterTotal
					End If
				Next
				HTML.Append("</td>")
				HTML.Append("<td align=""right"">")
				HTML.Append(FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2))
				HTML.Append("</td>")

				'print empty tds there is a spacer here
				HTML.Append("<td></td>")

				lineTotal = 0
				For Each de As CostCenter In PrimObj.CostCenters
					If multCC Then HTML.Append("<td align=""right"">")
					If de.ChildAccounts.Count > 0 Then
						If multCC Then HTML.Append(FormatCurrency(If(bInvert, de.YTDCostCenterTotal * -1, de.YTDCostCenterTotal), 2))
						lineTotal += de.YTDCostCenterTotal
					End If
				Next
				HTML.Append("</td>")
				HTML.Append("<td align=""right"">")
				HTML.Append(FormatCurrency(If(bInvert, lineTotal * -1, lineTotal), 2))
				HTML.Append("</td>")

				HTML.Append("</tr>")

				' Two blank rows after each group.
				HTML.Append("<tr><td>&nbsp;</td></tr>")
				HTML.Append("<tr><td>&nbsp;</td></tr>")

			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try

		End If
		Return True
	End Function

	''' <summary>
	''' Writes one net line from an income group and an expense group by adding their cost center
	''' totals and negating the sum, e.g. income -1000 and expense 700 give -300, shown as 300. Cost
	''' centers are paired by index, which depends on ParseOutData having built both groups from the
	''' same rows in the same order.
	''' </summary>
	Private Sub AddNetIncomeLine(ByRef HTML As StringBuilder, PrimObjIncome As CCPrimaryType, PrimObjExpense As CCPrimaryType, NetLabel As String, ByRef dt As DataTable)
		If Not mURD Is Nothing Then
			Dim lineTotal As Decimal = 0
			Dim multCC As Boolean = If(PrimObjIncome.CostCenters.Count > 1, True, False)
			Dim dr As DataRow = dt.NewRow
			dt.Rows.Add(dr)
			dr.Item("Accounts") = "<td class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """>" & NetLabel & "</td>"
			For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1

				Dim IncomeCC As CostCenter = PrimObjIncome.CostCenters(i)
				Dim ExpCC As CostCenter = PrimObjExpense.CostCenters(i)
				' Unlike the group total row, each cost center's total is added here whether or
				' not it holds child accounts.
				Dim ccTotal As Decimal = IncomeCC.CostCenterTotal + ExpCC.CostCenterTotal

				lineTotal += ccTotal

				' The expense cost center's name picks the column; at the same index it matches
				' the income cost center's name.
				If multCC Then dr.Item("PeriodCC" & ExpCC.CostCenterName) = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(ccTotal * -1, 2) & "</td>"
			Next

			dr.Item("PeriodTotal") = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ colspan = """ & If(multCC, 1, 2) & """  align=""right"">" & FormatCurrency(lineTotal * -1, 2) & "</td>"

			lineTotal = 0
			' Second pass for the year-to-date figures, paired by index the same way.
			For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1

				Dim IncomeCC As CostCenter = PrimObjIncome.CostCenters(i)
				Dim ExpCC As CostCenter = PrimObjExpense.CostCenters(i)
				Dim ccTotal As Decimal = IncomeCC.YTDCostCenterTotal + ExpCC.YTDCostCenterTotal

				lineTotal += ccTotal

				If multCC Then dr.Item("YTDCC" & ExpCC.CostCenterName) = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ align=""right"">" & FormatCurrency(ccTotal * -1, 2) & "</td>"
			Next

			dr.Item("YTDTotal") = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ colspan = """ & If(multCC, 1, 2) & """ align=""right"">" & FormatCurrency(lineTotal * -1, 2) & "</td>"
		Else
			' Fixed layout version: the same sums written as cells directly into HTML.
			Dim lineTotal As Decimal = 0
			Dim multCC As Boolean = If(PrimObjIncome.CostCenters.Count > 1, True, False)
			HTML.Append("<tr>")
			HTML.Append("<td>" & NetLabel & "</td>")
			For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1

				Dim IncomeCC As CostCenter = PrimObjIncome.CostCenters(i)
				Dim ExpCC As CostCenter = PrimObjExpense.CostCenters(i)
				Dim ccTotal As Decimal = IncomeCC.CostCenterTotal + ExpCC.CostCenterTotal

				lineTotal += ccTotal

				If multCC Then HTML.Append("<td class=""total"" align=""right"">")

				If multCC Then HTML.Append(FormatCurrency(ccTotal * -1, 2))

				If multCC Then HTML.Append("</td>")

			Next

			HTML.Append("<td class=""total"" align=""right"">")
			HTML.Append(FormatCurrency(lineTotal * -1, 2))
			HTML.Append("</td>")

			' Spacer cell between the period and year-to-date blocks.
			HTML.Append("<td>&nbsp;</td>")

			lineTotal = 0
			For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1

				Dim IncomeCC As CostCenter = PrimObjIncome.CostCenters(i)
				Dim ExpCC As CostCenter = PrimObjExpense.CostCenters(i)
				Dim ccTotal As Decimal = IncomeCC.YTDCostCenterTotal + ExpCC.YTDCostCenterTotal

				lineTotal += ccTotal

				If multCC Then HTML.Append("<td class=""total"" align=""right"">")

				If multCC Then HTML.Append(FormatCurrency(ccTotal * -1, 2))

				If multCC Then HTML.Append("</td>")

			Next

			HTML.Append("<td class=""total"" align=""right"">")
			HTML.Append(FormatCurrency(lineTotal * -1, 2))
			HTML.Append("</td>")

			HTML.Append("</tr>")
		End If
	End Sub

	''' <summary>
	''' Writes the closing line: per cost center the sum of all four groups' totals, negated, e.g.
	''' income -1000, expense 700, reserve income -200 and reserve expense 100 give -400, shown as
	''' 400. All four groups are indexed by the income group's cost center positions.
	''' </summary>
	Private Sub AddTotalNetIncomeLine(ByRef HTML As StringBuilder, PrimObjIncome As CCPrimaryType, PrimObjExpense As CCPrimaryType _
										, PrimObjResIncome As CCPrimaryType, PrimObjResExpense As CCPrimaryType, ByRef dt As DataTable)
		If Not mURD Is Nothing Then
			Dim lineTotal As Decimal = 0
			Dim multCC As Boolean = If(PrimObjIncome.CostCenters.Count > 1, True, False)
			Dim dr As DataRow = dt.NewRow
			dt.Rows.Add(dr)
			dr.Item("Accounts") = "<td class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """>" & mNetIncomeLabel & "</td>"
			For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1

				Dim IncomeCC As CostCenter = PrimObjIncome.CostCenters(i)
				Dim ExpCC As CostCenter = PrimObjExpense.CostCenters(i)
				Dim IncomeResCC As CostCenter = PrimObjResIncome.CostCenters(i)
				Dim ExpResCC As CostCenter = PrimObjResExpense.CostCenters(i)
				Dim ccTotal As Decimal = IncomeCC.CostCenterTotal + ExpCC.CostCenterTotal + IncomeResCC.CostCenterTotal + ExpResCC.CostCenterTotal

				lineTotal += ccTotal

				' Columns are named after the income group's cost center at this index.
				If multCC Then dr.Item("PeriodCC" & DirectCast(PrimObjIncome.CostCenters(i), CostCenter).CostCenterName) = "<td class=""total"" align=""right"">" & FormatCurrency(ccTotal * -1, 2) & "</td>"
			Next

			dr.Item("PeriodTotal") = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ colspan = """ & If(multCC, 1, 2) & """  align=""right"">" & FormatCurrency(lineTotal * -1, 2) & "</td>"

			lineTotal = 0
			' Year-to-date figures are summed across the four groups the same way.
			For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1

				Dim IncomeCC As CostCenter = PrimObjIncome.CostCenters(i)
				Dim ExpCC As CostCenter = PrimObjExpense.CostCenters(i)
				Dim IncomeResCC As CostCenter = PrimObjResIncome.CostCenters(i)
				Dim ExpResCC As CostCenter = PrimObjResExpense.CostCenters(i)
				Dim ccTotal As Decimal = IncomeCC.YTDCostCenterTotal + ExpCC.YTDCostCenterTotal + IncomeResCC.YTDCostCenterTotal + ExpResCC.YTDCostCenterTotal

				lineTotal += ccTotal

				If multCC Then dr.Item("YTDCC" & DirectCast(PrimObjIncome.CostCenters(i), CostCenter).CostCenterName) = "<td class=""total"" align=""right"">" & FormatCurrency(ccTotal * -1, 2) & "</td>"
			Next

			dr.Item("YTDTotal") = "<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ colspan = """ & If(multCC, 1, 2) & """  align=""right"">" & FormatCurrency(lineTotal * -1, 2) & "</td>"
		Else
			' Fixed layout version of the combined line, labeled with mNetIncomeLabel.
			Dim lineTotal As Decimal = 0
			Dim multCC As Boolean = If(PrimObjIncome.CostCenters.Count > 1, True, False)
			HTML.Append("<tr>")
			HTML.Append("<td>" & mNetIncomeLabel & "</td>")
			For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1

				Dim IncomeCC As CostCenter = PrimObjIncome.CostCenters(i)
				Dim ExpCC As CostCenter = PrimObjExpense.CostCenters(i)
				Dim IncomeResCC As CostCenter = PrimObjResIncome.CostCenters(i)
				Dim ExpResCC As CostCenter = PrimObjResExpense.CostCenters(i)
				Dim ccTotal As Decimal = IncomeCC.CostCenterTotal + ExpCC.CostCenterTotal + IncomeResCC.CostCenterTotal + ExpResCC.CostCenterTotal

				lineTotal += ccTotal

				If multCC Then HTML.Append("<td class=""total"" align=""right"">")

				If multCC Then HTML.Append(FormatCurrency(ccTotal * -1, 2))

				If multCC Then HTML.Append("</td>")

			Next

			HTML.Append("<td class=""total"" align=""right"">")
			HTML.Append(FormatCurrency(lineTotal * -1, 2))
			HTML.Append("</td>")

			' Spacer cell between the period and year-to-date blocks.
			HTML.Append("<td>&nbsp;</td>")

			lineTotal = 0
			For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1

				Dim IncomeCC As CostCenter = PrimObjIncome.CostCenters(i)
				Dim ExpCC As CostCenter = PrimObjExpense.CostCenters(i)
				Dim IncomeResCC As CostCenter = PrimObjResIncome.CostCenters(i)
				Dim ExpResCC As CostCenter = PrimObjResExpense.CostCenters(i)
				Dim ccTotal As Decimal = IncomeCC.YTDCostCenterTotal + ExpCC.YTDCostCenterTotal + IncomeResCC.YTDCostCenterTotal + ExpResCC.YTDCostCenterTotal

				lineTotal += ccTotal

				If multCC Then HTML.Append("<td class=""total"" align=""right"">")

				If multCC Then HTML.Append(FormatCurrency(ccTotal * -1, 2))

				If multCC Then HTML.Append("</td>")

			Next

			HTML.Append("<td class=""total"" align=""right"">")
			HTML.Append(FormatCurrency(lineTotal * -1, 2))
			HTML.Append("</td>")

			HTML.Append("</tr>")
		End If
	End Sub

End Class
