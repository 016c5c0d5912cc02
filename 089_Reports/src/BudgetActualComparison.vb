' Builds a budget-comparison report as an HTML page. RunReport loads the line items of two budgets
' into one shared DataSet and merges them by AccountID into a single table that carries both
' amounts. When the year-to-date option is on, it also loads posted account balances. It then
' calls RunHTMLReport, which walks the merged table by account type and category and writes
' detail, subtotal and total rows. The optional columns are produced by small helpers that each
' return finished table cells. RunReport must run first, because RunHTMLReport and the balance
' lookups read only the tables it leaves in mDSBalances.
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports LoggingService
Imports System.Reflection
Imports System.Text
Imports System.Math
Imports System.Web


''' <summary>
''' Holds the budgets and column switches set by the constructor and reads them in both phases. The
''' merged data lives in mDSBalances between RunReport and RunHTMLReport, so one instance carries
''' the state from loading to rendering.
''' </summary>
Public Class BudgetActualComparison
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' After RunReport this holds the tables CurrBudget, PriorBudget and, when the year-to-date
    ''' option is on, YTDBalances. RunHTMLReport renders only CurrBudget after the merge has filled
    ''' it. If RunReport has not run, the first table access in RunHTMLReport fails and is reported
    ''' through erMsg.
    ''' </summary>
    Private mDSBalances As DataSet
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Each switch adds columns in the header, detail, subtotal and total rows alike. iColspan in
    ''' RunHTMLReport must grow by the same number of cells, or the title rows stop spanning the
    ''' full table.
    ''' </summary>
    Private mbIncludeMoneyChange As Boolean = False
    Private mbIncludePercentChange As Boolean = False
    Private mbIncludeMonthlyBudget As Boolean = False
    Private mbIncludeYTDActual As Boolean = False
    ''' <summary>
    ''' Only BudgetID, Name and Year are read from these objects: the ID selects the detail rows and
    ''' the fiscal-year start, and the name or year labels the columns.
    ''' </summary>
    Private mBudgetCurrent As Budget = Nothing
    Private mBudgetProjection As Budget = Nothing

    ''' <summary>
    ''' Returns a fixed key that is independent of ReportTitle, which the caller may set to any
    ''' display text.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "BudgetEvaluation"
        End Get
    End Property

	''' <summary>
	''' Only stores its arguments; no data is read until RunReport is called.
	''' </summary>
	Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, _
	   budgetCurrent As Budget, budgetProjection As Budget, bIncludeMoney As Boolean, bIncludePercent As Boolean, _
	   bIncludeMonthly As Boolean, bIncludeYTD As Boolean)

		' The report type passed to the base constructor is fixed, whatever sReportName says.
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BudgetEvaluation)

        ClientID = iClientID
        ClientName = sClientName
        ' An empty title is replaced later in RunHTMLReport with a default heading.
        ReportTitle = sReportName

        mBudgetCurrent = budgetCurrent
        mBudgetProjection = budgetProjection
        mbIncludeMoneyChange = bIncludeMoney
        mbIncludePercentChange = bIncludePercent
        mbIncludeMonthlyBudget = bIncludeMonthly
        mbIncludeYTDActual = bIncludeYTD

	End Sub

	''' <summary>
	''' Returns False with erMsg set when any data call or the rendering fails. Unexpected
	''' exceptions are logged and rethrown. On success the rendered page comes from RunHTMLReport,
	''' which this method calls last.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Report Execution", True)

		Dim sw = Stopwatch.StartNew()
		Try

			' A fresh DataSet on every run keeps tables from an earlier run from being filled a
			' second time or mixed with new data.
			mDSBalances = New DataSet

			If Not mURD Is Nothing Then
				Dim bSplitRE As Boolean = mURD.SplitOutREAccount
			End If

			Dim sSQL As String = ""

			' The projection budget's detail is loaded as CurrBudget. Its amounts therefore become
			' CurrBudgetAmount, the second amount column in the output.
			sSQL = "EXEC [RPT_LoadBudgetDetail] " & iNull(mBudgetProjection.BudgetID, 1, True)
			If Not DT.SelectFill(sSQL, "CurrBudget", mDSBalances, erMsg) Then Return False
			' The current budget's detail is loaded as PriorBudget. Its amounts become
			' PriorBudgetAmount, the first amount column, which is labelled with this budget's
			' name.
			sSQL = "EXEC [RPT_LoadBudgetDetail] " & iNull(mBudgetCurrent.BudgetID, 1, True)
			If Not DT.SelectFill(sSQL, "PriorBudget", mDSBalances, erMsg) Then Return False

			' These columns are added without a type, so under DataColumn defaults they hold
			' strings. Every later read therefore goes back through decNull. Both tables get the
			' two columns in the same order, which the row copy below relies on.
			mDSBalances.Tables("CurrBudget").Columns.Add("CurrBudgetAmount")
			mDSBalances.Tables("CurrBudget").Columns.Add("PriorBudgetAmount")
			mDSBalances.Tables("PriorBudget").Columns.Add("CurrBudgetAmount")
			mDSBalances.Tables("PriorBudget").Columns.Add("PriorBudgetAmount")

			' Gives each CurrBudget row the sum of all PriorBudget rows for its account. For
			' example, with a CurrBudget row for account 7 at 500 and PriorBudget rows for account
			' 7 at 200 and 100, PriorBudgetAmount ends at 300 and CurrBudgetAmount at 500. An
			' account that is missing from PriorBudget keeps an empty PriorBudgetAmount.
			For Each dr As DataRow In mDSBalances.Tables("CurrBudget").Rows

				For Each drPrior As DataRow In mDSBalances.Tables("PriorBudget").Select("AccountID = " & iNull(dr!AccountID, 0, True))

					dr!PriorBudgetAmount = decNull(dr!PriorBudgetAmount, 0, True) + decNull(drPrior!BudgetedAmount, 0, True)

				Next
				dr!CurrBudgetAmount = dr!BudgetedAmount
			Next

			' Carries accounts that exist only in PriorBudget into CurrBudget, with a current
			' amount of zero, so they still show on the report.
			For Each drPrior As DataRow In mDSBalances.Tables("PriorBudget").Rows
				' bFirst is declared inside the loop, so it is False on every pass and never
				' limits the copy by itself.
				Dim bFirst As Boolean = False
				' Each copy lands in CurrBudget, so a later PriorBudget row for the same account
				' finds that copy and is skipped. As a result only the first such row per account
				' is carried over, holding its own BudgetedAmount only.
				If mDSBalances.Tables("CurrBudget").Select("AccountID = " & iNull(drPrior!AccountID, 0, True)).Length = 0 Then
					drPrior!PriorBudgetAmount = decNull(drPrior!PriorBudgetAmount, 0, True) + decNull(drPrior!BudgetedAmount, 0, True)
					drPrior!CurrBudgetAmount = 0.0

					If bFirst = False Then
						' ItemArray copies values by position. This works only because both tables
						' come from the same procedure and got the same two added columns in the
						' same order.
						mDSBalances.Tables("CurrBudget").Rows.Add(drPrior.ItemArray())
						bFirst = True
					End If

				End If
			Next

			' Year-to-date balances run from the fiscal-year start of the current budget up to
			' now. When this option is off, YTDBalances is never created, and the balance helpers
			' then return zero or N/A.
			If mbIncludeYTDActual Then
				Dim dtStart As New Date(2000, 1, 1)
				Dim alParams As New ArrayList
				alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mBudgetCurrent.BudgetID, "@BudgetID", ParameterDirection.Input, 0))
				' After this call, the value in dtStart becomes the posting start date of the
				' range. A failed call stops the run with erMsg set.
				If Not DT.ExecuteSPScalarObject("[GetFYStartDateFromBudgetID]", CType(alParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), dtStart, erMsg) Then Return False

				alParams = New ArrayList()
				alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0))
				alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, dtStart, "@PostingStartDate", ParameterDirection.Input, 0))
				' The end of the range is the moment the report runs, so two runs on the same data
				' can show different year-to-date figures.
				alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, Date.Now(), "@PostingEndDate", ParameterDirection.Input, 0))
				' Balances are loaded for the whole client, not just the budget's accounts. The
				' helpers below pick rows by AccountID.
				If Not DT.ExecuteSPFill("[LoadReportingAccountBalancesByRange]", CType(alParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "YTDBalances",
											mDSBalances, erMsg) Then
					Return False
				End If


			End If


			' The result of rendering becomes the result of the run. On failure, erMsg carries the
			' message set by RunHTMLReport.
			If RunHTMLReport(erMsg) Then
				Return True
			Else
				Return False
			End If

		Catch ex As Exception
			' Logs the fault and rethrows, so the caller sees the original exception and not a
			' False result.
			MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			' Runs on success, failure and exception alike, so every run logs its elapsed time.
			sw.Stop()
			MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function
	''' <summary>
	''' Renders the merged CurrBudget table into one HTML string. The inner Catch turns any
	''' rendering error into False with erMsg set, and the outer block only logs and rethrows what
	''' escapes the inner one.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Shared.Report Execution", True)

		Dim sw = Stopwatch.StartNew()
		Try
			Try
				' Only an empty or Nothing title is replaced. A title made only of spaces is kept
				' as it is.
				If String.IsNullOrEmpty(ReportTitle) Then ReportTitle = "Budget Evaluation Report"
				Dim sbHTML As New StringBuilder
                sbHTML.Append("<!DOCTYPE html PUBLIC " & Chr(34) & "-//W3C//DTD XHTML 1.0 Transitional//EN" & Chr(34) & " " & Chr(34) & "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd" & Chr(34) & ">")
                ' The base of 5 counts the indent, number, name and two amount cells of a detail
                ' row, and the monthly option adds two cells. With every option on, the count is 5
                ' + 1 + 1 + 2 + 1 = 10. This matches the number of cells the helpers write per
                ' row.
                Dim iColspan As Integer = 5
                If mbIncludePercentChange Then iColspan += 1
                If mbIncludeMoneyChange Then iColspan += 1
                If mbIncludeMonthlyBudget Then iColspan += 2
                If mbIncludeYTDActual Then iColspan += 1

                sbHTML.Append("<html xmlns=" & Chr(34) & "http://www.w3.org/1999/xhtml" & Chr(34) & ">")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("<head><title>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("Balance Sheet")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("</title>")
                sbHTML.Append(vbCrLf)
                ' fPrint hides the elements lPrint and lClose while the browser prints, then shows
                ' them again.
                sbHTML.Append("<script language=" & Chr(34) & "javascript" & Chr(34) & " type=" & Chr(34) & "text/javascript" & Chr(34) & ">" & " ")

                sbHTML.Append(vbCrLf)
                sbHTML.Append("function fPrint()")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("{")
                sbHTML.Append(vbCrLf)
                sbHTML.Append(" document.all.lPrint.style.visibility = " & Chr(34) & "hidden" & Chr(34) & ";")
                sbHTML.Append(vbCrLf)
                sbHTML.Append(" document.all.lClose.style.visibility = " & Chr(34) & "hidden" & Chr(34) & ";")
                sbHTML.Append(vbCrLf)
                sbHTML.Append(" window.print();")
                sbHTML.Append(vbCrLf)
                sbHTML.Append(" document.all.lPrint.style.visibility = " & Chr(34) & "visible" & Chr(34) & ";")
                sbHTML.Append(vbCrLf)
                sbHTML.Append(" document.all.lClose.style.visibility = " & Chr(34) & "visible" & Chr(34) & ";")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("</script> </head><body>")
                sbHTML.Append(vbCrLf)

                ' The classes defined here are used by the body rows: accounttype for type
                ' headings, catheader for category header rows, total for subtotal and total rows,
                ' and header for the title rows.
                sbHTML.Append("<style type=" & Chr(34) & "text/css" & Chr(34) & ">")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.headerStyle {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("background-color: white;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.headerStyle th {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.headerStyle td {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.bodyStyle {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("background-color: white;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("cellpadding:0;cellspacing:0;border-collapse:collapse;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.bodyStyle th {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.bodyStyle td {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family: Arial;font-size:8pt;")
                sbHTML.Append(vbCrLf)
                ' mso-number-format:\@ asks spreadsheet programs that read this HTML to treat the
                ' cell as text, so the formatted amounts are kept as written.
                sbHTML.Append("mso-number-format:\@;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)

                sbHTML.Append("table.bodyStyle td.accounttype {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family: Arial;font-size:9pt;font-weight:bold;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("mso-number-format:\@;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.bodyStyle td.total {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family: Arial;font-size:8pt;font-weight:bold;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("mso-number-format:\@;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-style:groove;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-bottom-width:0px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-top-width:2px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-right-width:0px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-left-width:0px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("text-decoration: none;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)

                sbHTML.Append("table.bodyStyle td.catheader {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family: Arial;font-size:8pt; font-weight:bold;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("mso-number-format:\@;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-style:groove;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-bottom-width:2px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-top-width:0px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-right-width:0px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("border-left-width:0px;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("text-decoration: none;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)

                sbHTML.Append("table.bodyStyle td.header {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)


                sbHTML.Append(vbCrLf)
                sbHTML.Append("table.bodyStyle tf {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("font-family: Arial;font-size:8pt; font-color:red;")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)
                ' Printing repeats the thead block, with the client name and title, at the top of
                ' every printed page.
                sbHTML.Append("@media print {")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("thead {display: table-header-group;}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("}")
                sbHTML.Append(vbCrLf)


                sbHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("</style>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("<table width = " & Chr(34) & "100%" & Chr(34) & " border = " & Chr(34) & "0" & Chr(34) & ">")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("<tr><td><table width=" & Chr(34) & "100%" & Chr(34) & " class=" & Chr(34) & "bodyStyle" & Chr(34) & " border=" & Chr(34) & "0" & Chr(34) & ">")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("<thead>")
                sbHTML.Append(vbCrLf)
                ' The two title rows span iColspan cells and are HTML-encoded, because the client
                ' name and title come from the caller.
                sbHTML.Append("<tr><td colspan=" & Chr(34))
                sbHTML.Append(iColspan.ToString())
                sbHTML.Append(Chr(34) & " class=" & Chr(34) & "header" & Chr(34) & ">")
                sbHTML.Append(HttpUtility.HtmlEncode(ClientName))
                sbHTML.Append("</td></tr>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("<tr><td colspan=" & Chr(34))
                sbHTML.Append(iColspan.ToString())
                sbHTML.Append(Chr(34) & " class=" & Chr(34) & "header" & Chr(34) & ">")
                sbHTML.Append(HttpUtility.HtmlEncode(ReportTitle))
                sbHTML.Append("</td></tr>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("<tr><td>&nbsp;</td></tr>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("</thead>")
                sbHTML.Append(vbCrLf)

                ' Sums are kept at three levels. Category sums are reset at each category header.
                ' Type sums are reset after each type total. Grand totals are never reset within a
                ' run.
                Dim CurrSubtotal As Decimal = 0
                Dim PriorSubtotal As Decimal = 0
                Dim YTDSubtotal As Decimal = 0
                Dim TypeCurrSubtotal As Decimal = 0
                Dim TypePriorSubtotal As Decimal = 0
                Dim TypeYTDSubtotal As Decimal = 0
                Dim TotalCurrent As Decimal = 0
                Dim TotalPrior As Decimal = 0
                Dim TotalYTD As Decimal = 0

                Dim bCheckSubtotals As Boolean = True
                Dim Category As String = ""
                ' Types are written in this fixed order, and rows whose AccountType matches none
                ' of these four never appear on the report.
                Dim ordAccountTypeList As ArrayList = New ArrayList
                ordAccountTypeList.Add("Income")
                ordAccountTypeList.Add("Reserve Income")
                ordAccountTypeList.Add("Expense")
                ordAccountTypeList.Add("Reserve Expense")


                Dim CurrSubtotalList As New ArrayList
                Dim PriorSubtotalList As New ArrayList
                ' The sort expression below names SortOrder, and Select fails on an unknown
                ' column. When the column is added here, every value is empty, so the order falls
                ' through to CategoryName and then AccountNumber.
                If Not mDSBalances.Tables("CurrBudget").Columns.Contains("SortOrder") Then
                    mDSBalances.Tables("CurrBudget").Columns.Add("SortOrder", GetType(Integer))
                End If
                Dim LastAcntType As String = String.Empty

				''''Loop through the report with the built filters.
				For Each sAccountType As String In ordAccountTypeList

					' The type heading and its total row are written even when no rows match the
					' type, in which case the total shows zero.
					sbHTML.Append("<tr>")
					sbHTML.Append(vbCrLf)
					sbHTML.Append("<td class=" & Chr(34) & "accounttype" & Chr(34) & " colspan=" & Chr(34))
					sbHTML.Append(iColspan.ToString())
					sbHTML.Append(Chr(34) & ">")
					sbHTML.Append(sAccountType)
					sbHTML.Append("</td>")
					sbHTML.Append(vbCrLf)
					sbHTML.Append("</tr>")
					sbHTML.Append(vbCrLf)
					sbHTML.Append("<tr><td>&nbsp;</td></tr>")
					sbHTML.Append(vbCrLf)

					' Sorting by CategoryName groups each category's rows together. The
					' change-detection test below depends on that grouping.
					For Each dr As DataRow In mDSBalances.Tables("CurrBudget").Select("AccountType = " & sNull(sAccountType, 1, True), _
																					  "AccountType DESC, SortOrder ASC, CategoryName ASC, AccountNumber ASC")

						' Rows with an empty category always enter this block. They get no
						' subtotal of their own, because the subtotal test needs a non-empty
						' Category.
						If sNull(dr!CategoryName, 0, True) <> Category Or sNull(dr!CategoryName, 0, True) = "" Then
							' A category subtotal is written only when the previous category had a
							' name and at least one counted row.
							' bCheckSubtotals is set to True afterwards so the new category's
							' header follows.
							If Category <> "" And bCheckSubtotals = False Then
								sbHTML.Append("<tr>")
								sbHTML.Append(vbCrLf)
								sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " colspan=" & Chr(34) & "3" & Chr(34) & ">Total ")
								sbHTML.Append(HttpUtility.HtmlEncode(Category))
								sbHTML.Append("</td>")
								sbHTML.Append(vbCrLf)
								sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
								sbHTML.Append(FormatCurrency(PriorSubtotal))
								sbHTML.Append("</td>")
								sbHTML.Append(vbCrLf)
								sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
								sbHTML.Append(FormatCurrency(CurrSubtotal))
								sbHTML.Append("</td>")
								sbHTML.Append(vbCrLf)
								If mbIncludeMoneyChange Then
									sbHTML.Append(MoneyDifference(CurrSubtotal, PriorSubtotal, True))
								End If
								If mbIncludePercentChange Then
									sbHTML.Append(PercentDifference(CurrSubtotal, PriorSubtotal, True))
								End If
								If mbIncludeMonthlyBudget Then
									sbHTML.Append(MonthlyBudget(CurrSubtotal, PriorSubtotal, True))
								End If
								If mbIncludeYTDActual Then
									sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
									sbHTML.Append(FormatCurrency(Abs(YTDSubtotal)))
									sbHTML.Append("</td>")
									sbHTML.Append(vbCrLf)
								End If
								sbHTML.Append("</tr>")
								sbHTML.Append(vbCrLf)
								sbHTML.Append("<tr><td>&nbsp;</td></tr>")
								sbHTML.Append(vbCrLf)
								bCheckSubtotals = True

							End If

							' When uncategorised rows are followed by a named category, this
							' forces a header. The reset there also drops the uncategorised
							' amounts from the category sum, so those amounts appear only in the
							' type total. For example, an uncategorised row of 100 followed by the
							' first Dues row starts the Dues subtotal at 0.
							If Category = "" And sNull(dr!CategoryName, 0, True) <> "" Then bCheckSubtotals = True
							Category = sNull(dr!CategoryName, 0, True)

							' By this point bCheckSubtotals is True after a subtotal, at the start
							' of an account type, after the reset at the end of the previous type,
							' or when uncategorised rows give way to a named category. The header
							' row and label columns are therefore repeated for every category, and
							' the category sums start again from zero.
							If bCheckSubtotals Then
								CurrSubtotal = 0
								PriorSubtotal = 0
								YTDSubtotal = 0

								sbHTML.Append("<tr>")
								sbHTML.Append(vbCrLf)
								sbHTML.Append("<td class=" & Chr(34) & "catheader" & Chr(34) & " colspan = " & Chr(34) & "3" & Chr(34) & ">")
								' An empty category name gives a blank header cell, so the column
								' labels still line up.
								sbHTML.Append(IIf(sNull(dr!CategoryName, 0, True) = "", "&nbsp;", HttpUtility.HtmlEncode(sNull(dr!CategoryName, 0, True))))
								sbHTML.Append("</td>")
								sbHTML.Append(vbCrLf)
								' A budget with a blank or space-only name is labelled by its Year
								' followed by " Budget". Both labels are HTML-encoded before use.
								Dim sLblCurr As String = mBudgetCurrent.Name
								Dim sLblPrior As String = mBudgetProjection.Name
								If sLblCurr.Trim = "" Then
									sLblCurr = mBudgetCurrent.Year.ToString & " Budget"
								End If
								If sLblPrior.Trim = "" Then
									sLblPrior = mBudgetProjection.Year.ToString & " Budget"
								End If
								sLblCurr = HttpUtility.HtmlEncode(sLblCurr)
								sLblPrior = HttpUtility.HtmlEncode(sLblPrior)
								' The current budget's label goes first, which matches the data
								' rows, where PriorBudgetAmount (loaded from the current budget)
								' is written first.
								sbHTML.Append("<td class=" & Chr(34) & "catheader" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
								sbHTML.Append(sLblCurr)
								sbHTML.Append("</td>")
								sbHTML.Append(vbCrLf)
								sbHTML.Append("<td class=" & Chr(34) & "catheader" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
								sbHTML.Append(sLblPrior)
								sbHTML.Append("</td>")
								sbHTML.Append(vbCrLf)
								If mbIncludeMoneyChange Then
									sbHTML.Append("<td class=" & Chr(34) & "catheader" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">$ Change Current Vs Projection</td>")
									sbHTML.Append(vbCrLf)
								End If
								If mbIncludePercentChange Then
									sbHTML.Append("<td class=" & Chr(34) & "catheader" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">% Change Current Vs Projection</td>")
									sbHTML.Append(vbCrLf)
								End If
								' The two per-month headings follow the same order as
								' MonthlyBudget's cells: the current budget first, then the
								' projection.
								If mbIncludeMonthlyBudget Then
									sbHTML.Append("<td class=" & Chr(34) & "catheader" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">Per Month: ")
									sbHTML.Append(sLblCurr)
									sbHTML.Append("</td>")
									sbHTML.Append(vbCrLf)
									sbHTML.Append("<td class=" & Chr(34) & "catheader" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">Per Month: ")
									sbHTML.Append(sLblPrior)
									sbHTML.Append("</td>")
									sbHTML.Append(vbCrLf)
								End If
								If mbIncludeYTDActual Then
									sbHTML.Append("<td class=" & Chr(34) & "catheader" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">YTD Actual</td>")
									sbHTML.Append(vbCrLf)
								End If
								sbHTML.Append("</tr>")
								sbHTML.Append(vbCrLf)
								Category = sNull(dr!CategoryName, 0, True)
							End If

						End If


						' All rows in this loop share one AccountType because of the Select
						' filter, so this branch runs only on the first row of each type.
						If LastAcntType <> sNull(dr!AccountType, 0, True) Then
							CurrSubtotal = 0
							PriorSubtotal = 0
							YTDSubtotal = 0
							LastAcntType = sNull(dr!AccountType, 0, True)
						End If
						' Setting bCheckSubtotals to False on every row, the first of a type too,
						' lets the next category change write the subtotal of the category this
						' row is counted in.
						bCheckSubtotals = False
						' Each detail row has an empty indent cell, then the number, name and both
						' amounts, then the optional cells in the same order as the headings.
						sbHTML.Append("<tr>")
						sbHTML.Append(vbCrLf)
						sbHTML.Append("<td>&nbsp;</td>")
						sbHTML.Append(vbCrLf)
						sbHTML.Append("<td>")
						sbHTML.Append(HttpUtility.HtmlEncode(sNull(dr!AccountNumber, 0, True)))
						sbHTML.Append("</td>")
						sbHTML.Append(vbCrLf)
						sbHTML.Append("<td>")
						sbHTML.Append(HttpUtility.HtmlEncode(sNull(dr!AccountName, 0, True)))
						sbHTML.Append("</td>")
						sbHTML.Append(vbCrLf)
						sbHTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")
                        sbHTML.Append(FormatCurrency(decNull(dr!PriorBudgetAmount, 0, True)))
                        sbHTML.Append("</td>")

						sbHTML.Append(vbCrLf)

						sbHTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")
                        sbHTML.Append(FormatCurrency(decNull(dr!CurrBudgetAmount, 0, True)))
                        sbHTML.Append("</td>")
						sbHTML.Append(vbCrLf)

                        ' The change is CurrBudgetAmount minus PriorBudgetAmount, so it is the
                        ' projection minus the current budget.
                        If mbIncludeMoneyChange Then
                            sbHTML.Append(MoneyDifference(decNull(dr!CurrBudgetAmount, 0, True), decNull(dr!PriorBudgetAmount, 0, True), False))
                        End If
                        If mbIncludePercentChange Then
                            sbHTML.Append(PercentDifference(decNull(dr!CurrBudgetAmount, 0, True), decNull(dr!PriorBudgetAmount, 0, True), False))
                        End If
                        If mbIncludeMonthlyBudget Then
                            sbHTML.Append(MonthlyBudget(decNull(dr!CurrBudgetAmount, 0, True), decNull(dr!PriorBudgetAmount, 0, True), False))
                        End If

						' Each row always gets exactly one cell here, either a balance or N/A,
						' which keeps the columns aligned.
						If mbIncludeYTDActual Then
							sbHTML.Append(YTDActualHTML(iNull(dr!AccountID, 0, True), False))

						End If
						sbHTML.Append("</tr>")
						sbHTML.Append(vbCrLf)

                        ' Category and type sums add amounts with their stored signs for every
                        ' type.
                        CurrSubtotal += decNull(dr!CurrBudgetAmount, 0, True)
                        PriorSubtotal += decNull(dr!PriorBudgetAmount, 0, True)
                        TypeCurrSubtotal += decNull(dr!CurrBudgetAmount, 0, True)
                        TypePriorSubtotal += decNull(dr!PriorBudgetAmount, 0, True)
                        ' Types whose name contains "Income", including Reserve Income, add to the
                        ' grand total, and the rest subtract. For example, Income 1000, Reserve
                        ' Income 200, Expense 700 and Reserve Expense 100 give 1000 + 200 - 700 -
                        ' 100 = 400.
                        TotalCurrent += decNull(dr!CurrBudgetAmount, 0, True) * IIf(sAccountType.Contains("Income"), 1, -1)
                        TotalPrior += decNull(dr!PriorBudgetAmount, 0, True) * IIf(sAccountType.Contains("Income"), 1, -1)
                        ' Each of these three calls scans YTDBalances from the top. With the
                        ' year-to-date option off they add zero. The grand total negates every
                        ' balance whatever the type, so balances of -1000 on an income account and
                        ' 700 on an expense account give 1000 - 700 = 300.
                        YTDSubtotal += decNull(YTDActualBalance(dr!AccountID), 0, True)
                        TypeYTDSubtotal += decNull(YTDActualBalance(dr!AccountID), 0, True)
                        TotalYTD += decNull(YTDActualBalance(dr!AccountID), 0, True) * -1

                    Next

					' Closes the last named category of the type, because no later category change
					' will trigger its subtotal.
					If Category <> "" And bCheckSubtotals = False Then
						sbHTML.Append("<tr>")
						sbHTML.Append(vbCrLf)
						sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " colspan=" & Chr(34) & "3" & Chr(34) & ">Total ")
						sbHTML.Append(HttpUtility.HtmlEncode(Category))
						sbHTML.Append("</td>")
						sbHTML.Append(vbCrLf)
						sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
						sbHTML.Append(FormatCurrency(PriorSubtotal))
						sbHTML.Append("</td>")
						sbHTML.Append(vbCrLf)
						sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
						sbHTML.Append(FormatCurrency(CurrSubtotal))
						sbHTML.Append("</td>")
						sbHTML.Append(vbCrLf)
						If mbIncludeMoneyChange Then
							sbHTML.Append(MoneyDifference(CurrSubtotal, PriorSubtotal, True))
						End If
						If mbIncludePercentChange Then
							sbHTML.Append(PercentDifference(CurrSubtotal, PriorSubtotal, True))
						End If
						If mbIncludeMonthlyBudget Then
							sbHTML.Append(MonthlyBudget(CurrSubtotal, PriorSubtotal, True))
						End If
						If mbIncludeYTDActual Then
							sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
							sbHTML.Append(FormatCurrency(Abs(YTDSubtotal)))
							sbHTML.Append("</td>")
							sbHTML.Append(vbCrLf)

						End If
						sbHTML.Append("</tr>")
						sbHTML.Append(vbCrLf)
						sbHTML.Append("<tr><td>&nbsp;</td></tr>")
						sbHTML.Append(vbCrLf)
						CurrSubtotal = 0
						PriorSubtotal = 0
						YTDSubtotal = 0
						' Clearing Category and setting bCheckSubtotals makes the first row of the
						' next type write a fresh category header.
						Category = ""
						bCheckSubtotals = True

					End If

                    ' The type total uses the type sums, which include uncategorised rows and
                    ' every category of the type. Year-to-date is shown as an absolute value.
                    sbHTML.Append("<tr>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " colspan=" & Chr(34) & "3" & Chr(34) & ">Total ")
                    sbHTML.Append(sAccountType)
                    sbHTML.Append("</td>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                    sbHTML.Append(FormatCurrency(TypePriorSubtotal))
                    sbHTML.Append("</td>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                    sbHTML.Append(FormatCurrency(TypeCurrSubtotal))
                    sbHTML.Append("</td>")
                    sbHTML.Append(vbCrLf)
                    If mbIncludeMoneyChange Then
                        sbHTML.Append(MoneyDifference(TypeCurrSubtotal, TypePriorSubtotal, True))
                    End If
                    If mbIncludePercentChange Then
                        sbHTML.Append(PercentDifference(TypeCurrSubtotal, TypePriorSubtotal, True))
                    End If
                    If mbIncludeMonthlyBudget Then
                        sbHTML.Append(MonthlyBudget(TypeCurrSubtotal, TypePriorSubtotal, True))
                    End If
                    If mbIncludeYTDActual Then
                        sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                        sbHTML.Append(FormatCurrency(Abs(TypeYTDSubtotal)))
                        sbHTML.Append("</td>")
                        sbHTML.Append(vbCrLf)

                    End If
                    sbHTML.Append("</tr>")
                    sbHTML.Append(vbCrLf)
                    sbHTML.Append("<tr><td>&nbsp;</td></tr>")
                    sbHTML.Append(vbCrLf)
                    PriorSubtotalList.Add(TypePriorSubtotal)
                    CurrSubtotalList.Add(TypeCurrSubtotal)
                    ' Clearing the type sums here lets the next type start from zero.
                    TypeCurrSubtotal = 0
                    TypePriorSubtotal = 0
                    TypeYTDSubtotal = 0

                Next
				' The final row shows the signed grand totals. The change, percent and monthly
				' cells are worked out from those signed values.
				sbHTML.Append("<tr>")
				sbHTML.Append(vbCrLf)
				sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " colspan=" & Chr(34) & "3" & Chr(34) & ">Total</td>")
				sbHTML.Append(vbCrLf)
                sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                sbHTML.Append(FormatCurrency(TotalPrior))
                sbHTML.Append("</td>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                sbHTML.Append(FormatCurrency(TotalCurrent))
                sbHTML.Append("</td>")
                sbHTML.Append(vbCrLf)
                If mbIncludeMoneyChange Then
                    sbHTML.Append(MoneyDifference(TotalCurrent, TotalPrior, True))
                End If
                If mbIncludePercentChange Then
                    sbHTML.Append(PercentDifference(TotalCurrent, TotalPrior, True))
                End If
                If mbIncludeMonthlyBudget Then
                    sbHTML.Append(MonthlyBudget(TotalCurrent, TotalPrior, True))
                End If
                If mbIncludeYTDActual Then
                    sbHTML.Append("<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">")
                    ' Unlike the category and type totals, the grand year-to-date total is shown
                    ' with its sign, because it is a net figure.
                    sbHTML.Append(FormatCurrency(TotalYTD))
                    sbHTML.Append("</td>")
                    sbHTML.Append(vbCrLf)

                End If
                sbHTML.Append("</tr>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("<tr><td>&nbsp;</td></tr>")
                sbHTML.Append(vbCrLf)


                ' On success, the complete page is left in mHTML for the caller to read.
                mHTML = sbHTML.ToString()

                Return True

			Catch ex As Exception
				' A rendering error is returned as False with its message, and not rethrown.
				erMsg = ex.Message
				Return False
			End Try
		Catch ex As Exception
			MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

    ''' <summary>
    ''' Returns one right-aligned cell holding decCurrent minus decPrior as currency. For example,
    ''' 500 and 300 give 200. bTotal adds the total class so the cell picks up the subtotal border.
    ''' </summary>
    Private Function MoneyDifference(ByVal decCurrent As Decimal, ByVal decPrior As Decimal, ByVal bTotal As Boolean) As String

        Dim sTotal As String = ""
        If bTotal Then
            sTotal = "class=" & Chr(34) & "total" & Chr(34) & " "
        End If
        Try
            Dim decdif As Decimal = 0
            decdif = Decimal.Subtract(decCurrent, decPrior)
            Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">" & FormatCurrency(decdif) & "</td>" & vbCrLf

        Catch ex As Exception
            ' Reached if the subtraction overflows Decimal. The N/A cell keeps the row's cell
            ' count unchanged.
            Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">N/A</td>"
        End Try
    End Function
    ''' <summary>
    ''' Returns one cell with the change as a percentage of decPrior, to one decimal place.
    ''' </summary>
    Private Function PercentDifference(ByVal decCurrent As Decimal, ByVal decPrior As Decimal, ByVal bTotal As Boolean) As String
        Dim sTotal As String = ""
        If bTotal Then
            sTotal = "class=" & Chr(34) & "total" & Chr(34) & " "
        End If
        Try
            ' A zero base would divide by zero, so that case prints 0% whatever decCurrent is.
            If Not decPrior = 0 Then
                Dim MoneyDif As Decimal = Decimal.Subtract(decCurrent, decPrior)
                Dim sFormat As String = "0.0"
                ' For example, current 550 and prior 500 give 50 / 500 × 100 = 10, shown as 10.0%.
                ' A negative base flips the sign: current -100 and prior -200 give -50.0%.
                Dim percentDif As Decimal = Decimal.Multiply(Decimal.Divide(MoneyDif, decPrior), 100)
                Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">" & Format(percentDif, sFormat) & "%</td>" & vbCrLf
            Else
                Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">0%</td>" & vbCrLf
            End If


        Catch ex As Exception
            Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">N/A</td>"
        End Try
    End Function
    ''' <summary>
    ''' Returns two cells, decPrior divided by 12 followed by decCurrent divided by 12, which
    ''' matches the order of the per-month headings. For example, 1200 gives 100 per month.
    ''' </summary>
    Private Function MonthlyBudget(ByVal decCurrent As Decimal, ByVal decPrior As Decimal, ByVal bTotal As Boolean) As String

        Dim sTotal As String = ""
        If bTotal Then
            sTotal = "class=" & Chr(34) & "total" & Chr(34) & " "
        End If
        Try
            Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">" & FormatCurrency(Decimal.Divide(decPrior, 12)) & "</td>" & vbCrLf & _
            "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">" & FormatCurrency(Decimal.Divide(decCurrent, 12)) & "</td>" & vbCrLf

        Catch ex As Exception
            ' The fallback still writes two cells, but only the first carries the alignment and
            ' total class.
            Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">N/A</td><td>N/A</td>"
        End Try
    End Function
    ''' <summary>
    ''' Returns one cell with the absolute balance of the first YTDBalances row whose AccountID
    ''' matches. For example, a balance of -250 shows as 250. In the shown calls bTotal is always
    ''' False.
    ''' </summary>
    Private Function YTDActualHTML(ByVal iAccountID As Integer, ByVal bTotal As Boolean) As String
		Dim sTotal As String = ""
		If bTotal Then
			sTotal = "class=" & Chr(34) & "total" & Chr(34) & " "
		End If
		Try
			' An account ID of zero or less, a missing or empty table, or no matching row each
			' give N/A. Only the no-match case ends the cell with a line break.
			If iAccountID > 0 Then
				If Not mDSBalances Is Nothing Then
					If Not mDSBalances.Tables("YTDBalances") Is Nothing Then
						If mDSBalances.Tables("YTDBalances").Rows.Count > 0 Then
							For Each dr As DataRow In mDSBalances.Tables("YTDBalances").Rows
								If iNull(dr!AccountID, 0, True) = iAccountID Then

									Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">" & FormatCurrency(Math.Abs(decNull(dr!Balance, 0, True))) _
									& "</td>" & vbCrLf

								End If
							Next
							Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">N/A</td>" & vbCrLf
						Else
							Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">N/A</td>"
						End If

					Else
						Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">N/A</td>"
					End If

				Else
					Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">N/A</td>"
				End If

			Else
				Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">N/A</td>"
			End If
		Catch ex As Exception
			Return "<td " & sTotal & "align=" & Chr(34) & "right" & Chr(34) & ">N/A</td>"
		End Try
	End Function
	''' <summary>
	''' Returns the signed balance of the first matching YTDBalances row, or 0 when no row matches.
	''' This lets the callers add it into sums without further checks.
	''' </summary>
	Private Function YTDActualBalance(ByVal iAccountID As Integer) As Decimal

		If iAccountID > 0 Then
			If Not mDSBalances Is Nothing Then
				' Looking up a table name that does not exist returns Nothing, so a run without
				' the year-to-date option falls through to 0 here.
				If Not mDSBalances.Tables("YTDBalances") Is Nothing Then
					If mDSBalances.Tables("YTDBalances").Rows.Count > 0 Then
						For Each dr As DataRow In mDSBalances.Tables("YTDBalances").Rows
							If iNull(dr!AccountID, 0, True) = iAccountID Then
								Return decNull(dr!Balance, 0, True)
							End If
						Next
					End If
				End If
			End If
		End If

		' Zero is also the result for an account ID of zero or less and for an empty table.
		Return 0
	End Function
End Class
