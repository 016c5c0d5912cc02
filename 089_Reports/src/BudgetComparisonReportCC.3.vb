' Builds report account objects for a budget comparison report and starts the report's HTML page.
' The account builders copy a DataRow and the passed balances into a ReportAccount, then total the
' annual budget from the AnnualBudget table of mDSBalances. CreateChildAccount marks each budget
' row it counts in a Used column. That column lives on the shared table, so the order of calls
' decides which account a budget row ends up on. RunHTMLStyleSection overwrites mHTML with the
' document head and styles, either from mURD or from a fixed stylesheet.
Imports System.Text
Imports AlmeVo.xNullFunctions

Partial Public Class BudgetComparisonReportCC
    Inherits CommonClasses.ReportBase

#Region "Private Variables"


#End Region

	''' <summary>
	''' The annual budget is summed in three passes: the account's own budget rows, then unused rows
	''' of its children found by ParentID in ytdBalances, then unused rows of its children in
	''' Balances. For example, if account 10 has its own budget of 100 and child 11 has 50 and
	''' appears in both child tables, the first pass gives 100, the second adds 50 and marks that
	''' row, and the third skips it, giving 150.
	''' </summary>
	Private Function CreateChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal budgetedBal As Decimal, ByVal YTDBudgetedBal As Decimal, ByVal bShowAccountNumber As Boolean) As Common_Objects.ReportAccount

		Try
			Dim ra As New Common_Objects.ReportAccount(bShowAccountNumber)

			ra.AccountID = iNull(dr("AccountID"))
			ra.AccountName = sNull(dr("AccountName"))
			ra.AccountNumber = sNull(dr("AccountNumber"))
			ra.Total = TotBalance
			ra.YTDTotal = YTDTotBalance
			ra.Budgeted = budgetedBal
			ra.YTDBudgeted = YTDBudgetedBal

			' The Used column is created on the first call so the "Used IS NULL" filters below can
			' run. It stays on the shared table, so marks made for one account carry over to every
			' later call.
			If mDSBalances.Tables("AnnualBudget").Columns.Contains("Used") = False Then
				mDSBalances.Tables("AnnualBudget").Columns.Add("Used", GetType(System.String))
			End If

			Dim drow As DataRow

			' This pass does not filter on Used, so the account's own rows are counted even when
			' an earlier call already marked them.
			For Each drow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & iNull(ra.AccountID, 1))
				ra.AnnualBudget += decNull(drow("BudgetedAmount"))
				drow("Used") = "X"
			Next drow

			'Find Parent's Children's Total A2 then mark them used

			Dim drx As DataRow

			For Each drx In mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(ra.AccountID))

				Dim drz As DataRow

				' The Used IS NULL filter stops a child's budget from being counted twice when the
				' child is listed under this parent in both ytdBalances and Balances.
				For Each drz In mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & iNull(drx("AccountID")))
					ra.AnnualBudget += decNull(drz("BudgetedAmount"))
					drz("Used") = "X"
				Next drz

			Next drx

			'FIND PARENTS STANDALONE ANNUAL BUDGET AND MARK AS USED

			Dim dr2 As DataRow

			' This pass picks up children that are listed only in Balances, under the same
			' no-double-count rule.
			For Each dr2 In mDSBalances.Tables("Balances").Select("ParentID = " & iNull(ra.AccountID))

				Dim dr3 As DataRow

				For Each dr3 In mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & iNull(dr2("AccountID")))
					ra.AnnualBudget += decNull(dr3("BudgetedAmount"))
					dr3("Used") = "X"
				Next dr3

			Next dr2

			Return ra

		Catch ex As Exception
			' Throw rethrows the exception with its original stack, so callers see every failure.
			Throw
		End Try

	End Function

	''' <summary>
	''' This differs from CreateChildAccount in three ways: only YTDTotal is set from totBalance,
	''' Total stays unset, and only the account's own budget rows are summed. It neither creates nor
	''' reads the Used column, so it does not depend on call order.
	''' </summary>
	Private Function CreateYTDChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal budgetedBal As Decimal, ByVal YTDBudgetedBal As Decimal, ByVal bShowAccountNumber As Boolean) As Common_Objects.ReportAccount

		Try
			Dim ra As New Common_Objects.ReportAccount(bShowAccountNumber)

			ra.AccountID = iNull(dr("AccountID"))
			ra.AccountName = sNull(dr("AccountName"))
			ra.AccountNumber = sNull(dr("AccountNumber"))
			ra.YTDTotal = totBalance
			ra.Budgeted = budgetedBal
			ra.YTDBudgeted = YTDBudgetedBal

			Dim drow As DataRow

			For Each drow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & iNull(ra.AccountID, 1))
				' This adds every budget row for the account, and no rows are marked Used here.
				ra.AnnualBudget += decNull(drow("BudgetedAmount"))
			Next drow

			Return ra

		Catch ex As Exception
			Throw
		End Try

	End Function

	''' <summary>
	''' This replaces any earlier mHTML rather than appending to it. It returns False with erMsg set
	''' only when the fallback branch throws. An exception in the mURD branch goes straight to the
	''' caller, because that branch has no Try.
	''' </summary>
	Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean

		If mURD IsNot Nothing Then
			' Sorting the columns here means BuildStyleSection sees mURD's columns in their sorted
			' order.
			mURD.SortColumns()
			Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
			sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
			sb.Append("<head><title>")
			sb.Append(Me.ReportTitle)
			sb.Append("</title>")
			sb.Append("<script language=""javascript"" type=""text/javascript""> ")
			sb.Append("function fPrint()")
			sb.Append("{")
			' fPrint expects elements named lPrint and lClose to exist in the page. It hides them
			' for the print and then shows them again.
			sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
			sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
			sb.Append(" window.print();")
			sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
			sb.Append(" document.all.lClose.style.visibility = ""visible"";")
			sb.Append("}")
			sb.Append("</script>")
			sb.Append("</head><body>")

			' Calling BuildStyleSection with mURD, True and 0 supplies the style section in place
			' of the fixed stylesheet in the other branch.
			sb.Append(Functions.BuildStyleSection(mURD, True, 0))

			mHTML = sb.ToString()

		Else
			Try

				' The fallback writes an empty title, an empty script block and no fPrint
				' function. Its stylesheet is placed inside the body.
				Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
				sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
				sb.Append("<head><title></title>")
				sb.Append("<script language=""javascript"" type=""text/javascript""> ")
				sb.Append("</script></head><body>")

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
				sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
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
				sb.Append("cellpadding:0;")
				sb.Append("border-color:black;border-style:solid;")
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
				' mso-number-format:\@ is the Office CSS property that makes Excel keep the cell
				' contents as text when it opens the page.
				sb.Append("mso-number-format:\@;")
				sb.Append(vbCrLf)
				sb.Append("}")
				' This print rule repeats table header rows at the top of each printed page.
				sb.Append("@media print {")
				sb.Append("thead {display: table-header-group;}")
				sb.Append("}")
				sb.Append(vbCrLf)
				sb.Append("table.bodyStyle td.total {")
				sb.Append(vbCrLf)
				sb.Append("font-family:Arial;font-size:8pt;")
				sb.Append("cellpadding:0;")
				sb.Append("border-color:black;border-style:solid;")
				sb.Append(vbCrLf)
				sb.Append("border-bottom-width:0px;")
				sb.Append(vbCrLf)
				sb.Append("border-top-width:1px;")
				sb.Append(vbCrLf)
				sb.Append("border-right-width:0px;")
				sb.Append(vbCrLf)
				sb.Append("border-left-width:0px;}")
				sb.Append("table.bodyStyle td.grand {")
				sb.Append(vbCrLf)
				sb.Append("font-family:Arial;font-size:8pt;")
				sb.Append("cellpadding:0;")
				sb.Append("border-color:black;border-style:solid;")
				sb.Append(vbCrLf)
				sb.Append("border-bottom-width:0px;")
				sb.Append(vbCrLf)
				sb.Append("border-top-width:1px;")
				sb.Append(vbCrLf)
				sb.Append("border-right-width:0px;")
				sb.Append(vbCrLf)
				sb.Append("border-left-width:0px;}")
				sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
				sb.Append("p.BorderAround {")
				sb.Append("font-family:Arial;font-size:8pt;text-align:center;")
				sb.Append("border-color:black;border-style:solid;")
				sb.Append(vbCrLf)
				sb.Append("border-bottom-width:2px;")
				sb.Append(vbCrLf)
				sb.Append("border-top-width:1px;")
				sb.Append(vbCrLf)
				sb.Append("border-right-width:2px;")
				sb.Append(vbCrLf)
				sb.Append("border-left-width:1px;}")
				sb.Append("p.underline {")
				sb.Append("cellpadding:0;")
				sb.Append("border-color:black;border-style:solid;")
				sb.Append(vbCrLf)
				sb.Append("border-bottom-width:2px;")
				sb.Append(vbCrLf)
				sb.Append("border-top-width:0px;")
				sb.Append(vbCrLf)
				sb.Append("border-right-width:0px;")
				sb.Append(vbCrLf)
				sb.Append("border-left-width:0px;}")
				sb.Append(vbCrLf)
				' A paragraph with class break starts a new printed page.
				sb.Append("p.break { page-break-before: always; }")
				sb.Append(vbCrLf)
				sb.Append("</style>")
				sb.Append(vbCrLf)

				mHTML = sb.ToString()

			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
		End If

		' Both branches reach this line after mHTML has been set.
		Return True

	End Function

End Class
