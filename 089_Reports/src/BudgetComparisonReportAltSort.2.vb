' Turns the balance and budget tables in mDSBalances into a tree: each income, expense, reserve
' income and reserve expense account is filed under its category and one of four primary-type
' containers. The work runs in three passes. The first pass covers top-level accounts in the
' Balances table. The second covers ytdBalances rows that no earlier step consumed, and the third
' covers AnnualBudget rows that still carry no mark. An added "Used" column on the budget and YTD
' tables is the state the passes share: each row is summed once, and later passes pick up only
' what earlier ones left.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System
Imports System.Data
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Data
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Data
Imports System.Drawing
Imports DevExpress.XtraTreeList.Utils
Imports DevExpress.XtraGrid.Localization

Partial Public Class BudgetComparisonReportAltSort
	Inherits CommonClasses.ReportBase

#Region "Parse Out Data"

	''' <summary>
	''' Returns True on success; on any exception it puts the message in erMsg and returns False.
	''' The "Used" columns are added unconditionally, so each call needs a fresh mDSBalances: a
	''' second call on the same dataset throws on the duplicate column name and ends in the Catch.
	''' </summary>
	Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
		Try

			' Collects each distinct top-level category name, in the sort order of the first pass.
			mARAllCategories = New System.Collections.ArrayList

			' Zero rows are hidden by default; mURD, when set, overrides this.
			Dim bHideZeroBalances As Boolean = True
			If mURD IsNot Nothing Then
				bHideZeroBalances = mURD.HideZeroBalances
			End If

			' These four containers receive every account this method keeps; balance-sheet types
			' and any other type are dropped.
			mIncome = New Common_Objects.PrimaryType("Income")
			mExpense = New Common_Objects.PrimaryType("Expense")
			mReserveIncome = New Common_Objects.PrimaryType("Reserve Income")
			mReserveExpense = New Common_Objects.PrimaryType("Reserve Expense")

			' A null "Used" marks a row as still unconsumed. AnnualBudget is marked with "X"
			' rather than 1, but every filter here only tests IS NULL.
			mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))
			mDSBalances.Tables("Budgeted").Columns.Add("Used", GetType(Integer))
			mDSBalances.Tables("ytdBudgeted").Columns.Add("Used", GetType(Integer))
			mDSBalances.Tables("AnnualBudget").Columns.Add("Used", GetType(String))

			If Not mDSBalances.Tables("Balances").Columns.Contains("SortOrder") Then
				mDSBalances.Tables("Balances").Columns.Add("SortOrder", GetType(Integer))
			End If

			' Top level means ParentID 0 or null. Child accounts are folded into their parent's
			' totals below rather than listed on their own.
			For Each drData As DataRow In mDSBalances.Tables("Balances").Select("ParentID = 0  OR ParentID IS NULL", "SortOrder, CategoryName, AccountNumber")

				If Not mARAllCategories.Contains(sNull(drData("CategoryName"))) Then mARAllCategories.Add(sNull(drData("CategoryName")))

				Dim nBalance As Decimal = decNull(drData("Balance"))
				Dim ytdBalance As Decimal = 0

				Dim nTransactionCount As Integer = iNull(drData("TransactionCount"))
				Dim nBudget As Decimal = 0
				Dim ytdBudget As Decimal = 0

				If Not bHideZeroBalances And nTransactionCount = 0 Then nTransactionCount = 1

				' Child balances and counts go into the parent's totals. Each child's unused
				' period budget rows are consumed here too.
				For Each drChildAcct As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & iNull(drData("AccountID")))
					nBalance += decNull(drChildAcct("Balance"))
					nTransactionCount += iNull(drChildAcct("TransactionCount"))
					For Each drBudgeted As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & iNull(drChildAcct("AccountID")))
						nBudget += decNull(drBudgeted("BudgetedAmount"))
						drBudgeted("Used") = 1
					Next drBudgeted
				Next drChildAcct

				' Children's YTD rows are consumed only inside this loop, so they count only when
				' the parent itself has an unused ytdBalances row. Marking rows Used means later
				' iterations of this loop find nothing left to add.
				For Each drYTDAllMonths As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & iNull(drData("AccountID")))
					ytdBalance += decNull(drYTDAllMonths("Balance"))
					nTransactionCount += iNull(drYTDAllMonths("TransactionCount"))
					drYTDAllMonths("Used") = 1

					For Each drChildAcct As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & iNull(drData("AccountID")))
						ytdBalance += decNull(drChildAcct("Balance"))
						nTransactionCount += iNull(drChildAcct("TransactionCount"))
						drChildAcct("Used") = 1

						For Each drYTDBudgeted As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & iNull(drChildAcct("AccountID")))
							ytdBudget += decNull(drYTDBudgeted("BudgetedAmount"))
							drYTDBudgeted("Used") = 1
						Next drYTDBudgeted

					Next drChildAcct

				Next drYTDAllMonths

				' This picks up the parent's own period budget rows.
				For Each drBudgeted As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & iNull(drData("AccountID")))
					nBudget += decNull(drBudgeted("BudgetedAmount"))
					drBudgeted("Used") = 1
					' This tests the running total, not the row. For example, rows of 0 then 40
					' add 1 only for the second row; rows of 40 then -40 also add 1 only for the
					' first.
					If nBudget <> 0 Then nTransactionCount += 1
				Next drBudgeted

				For Each drYTDBudgeted As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & iNull(drData("AccountID")))
					ytdBudget += decNull(drYTDBudgeted("BudgetedAmount"))
					drYTDBudgeted("Used") = 1
					If ytdBudget <> 0 Then nTransactionCount += 1
				Next drYTDBudgeted

				For Each drBalances As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & iNull(drData("AccountID")))
					For Each drBudgeted As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & iNull(drBalances("AccountID")))
						nBudget += decNull(drBudgeted("BudgetedAmount"))
						drBudgeted("Used") = 1
						nTransactionCount += 1
					Next drBudgeted

					For Each drYTDBudgeted As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & iNull(drBalances("AccountID")))
						ytdBudget += decNull(drYTDBudgeted("BudgetedAmount"))
						drYTDBudgeted("Used") = 1
						nTransactionCount += 1
					Next drYTDBudgeted
				Next drBalances

				Dim annualBudget As Decimal = 0
				' This query does not filter on Used, so annual rows are summed even if already
				' marked.
				For Each drAnnualBudget As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & iNull(drData("AccountID")))
					If decNull(drAnnualBudget("BudgetedAmount")) <> 0 Then nTransactionCount += 1
					annualBudget += decNull(drAnnualBudget("BudgetedAmount"))
					drAnnualBudget("Used") = "X"
				Next drAnnualBudget

				' With hiding on, an account whose six figures are all zero is dropped however
				' many transactions it had. Example: nBalance 50 from a child with count 2 keeps
				' it; all zeros with count 3 sets the count to 0.
				If nBalance = 0 And ytdBalance = 0 And nBudget = 0 And ytdBudget = 0 And nTransactionCount <> 0 And annualBudget = 0 And bHideZeroBalances Then nTransactionCount = 0

				If nTransactionCount > 0 Then
					' The checks run in order: Income, then Expense, then Reserve Income, then
					' Reserve Expense. The first match wins, and a type matching none leaves
					' primTypeIncomeExpense Nothing, so the account is skipped.
					If Not IsBalanceSheetItem(sNull(drData("AccountType"))) Then
						Dim primTypeIncomeExpense As Common_Objects.PrimaryType = Nothing

						If IsIncome(sNull(drData("AccountType"))) Then
							primTypeIncomeExpense = mIncome
						ElseIf IsExpense(sNull(drData("AccountType"))) Then
							primTypeIncomeExpense = mExpense
						ElseIf IsReserveIncome(sNull(drData("AccountType"))) Then
							primTypeIncomeExpense = mReserveIncome
						ElseIf IsReserveExpense(sNull(drData("AccountType"))) Then
							primTypeIncomeExpense = mReserveExpense
						End If

						If primTypeIncomeExpense IsNot Nothing Then
							' GetCategory decides the category from the row; a Nothing result
							' drops the account silently.
							Dim category As Common_Objects.Category = primTypeIncomeExpense.GetCategory(drData)

							If category IsNot Nothing Then
								category.ChildAccounts.Add(CreateChildAccount(drData, nBalance, ytdBalance, nBudget, ytdBudget, bShowAccountNumber))
							End If
						End If
					End If
				End If
			Next drData

			' The second pass handles accounts with YTD activity whose rows the first pass never
			' consumed. It runs in category and account-number order, with no SortOrder.
			For Each drYTDAccts As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")
				' Select returns a fixed array, so rows marked Used as children in earlier
				' iterations of this loop still appear. This check skips them.
				If Not IsDBNull(drYTDAccts("Used")) Then Continue For
				drYTDAccts("Used") = 1

				Dim ytdBalance As Decimal = decNull(drYTDAccts("Balance"))
				Dim nTransactionCount As Integer = iNull(drYTDAccts("TransactionCount"))
				Dim ytdBudget As Decimal = 0
				Dim ytdBudgetCostCenter As Decimal = 0

				' Children here are matched by ParentID. Their budgets are also restricted to the
				' child's cost center.
				For Each drYTDAllMonths As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & iNull(drYTDAccts("AccountID")))
					ytdBalance += decNull(drYTDAllMonths("Balance"))
					drYTDAllMonths("Used") = 1
					nTransactionCount += iNull(drYTDAllMonths("TransactionCount"))

					For Each drBudgeted2 As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & iNull(drYTDAllMonths("AccountID")) & " AND CostCenterID = " & iNull(drYTDAllMonths("CostCenterID"), 1))
						' This is added, so every matching row's amount counts. Here
						' ytdBudget holds the period Budgeted amount and
						' ytdBudgetCostCenter holds the YTDBudgeted amount.
						ytdBudget += decNull(drBudgeted2("BudgetedAmount"))
						drBudgeted2("Used") = 1
					Next drBudgeted2

					For Each drYTDBudgeted As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & iNull(drYTDAllMonths("AccountID")) & " AND CostCenterID = " & iNull(drYTDAllMonths("CostCenterID"), 1))
						ytdBudgetCostCenter += decNull(drYTDBudgeted("BudgetedAmount"))
						drYTDBudgeted("Used") = 1
					Next drYTDBudgeted
				Next drYTDAllMonths

				Dim annualBudget As Decimal = 0
				' Any remaining unused rows for the account itself are added without a cost-center
				' filter.
				For Each drBudgeted As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & iNull(drYTDAccts("AccountID")))
					ytdBudget += decNull(drBudgeted("BudgetedAmount"))
					drBudgeted("Used") = 1
				Next drBudgeted

				For Each drYTDBudgeted As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & iNull(drYTDAccts("AccountID")))
					ytdBudgetCostCenter += decNull(drYTDBudgeted("BudgetedAmount"))
					drYTDBudgeted("Used") = 1
				Next drYTDBudgeted

				' As in the first pass, annual rows are matched regardless of Used; each nonzero
				' amount adds 1 to the count.
				For Each drAnnualBudget As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & iNull(drYTDAccts("AccountID")))
					If decNull(drAnnualBudget("BudgetedAmount")) <> 0 Then nTransactionCount += 1
					annualBudget += decNull(drAnnualBudget("BudgetedAmount"))
					drAnnualBudget("Used") = "X"
				Next drAnnualBudget

				' Unlike the first pass, nothing raises a zero count to 1. A row whose counts sum
				' to zero is therefore left out even when zero balances are shown.
				If ytdBalance = 0 And ytdBudget = 0 And ytdBudgetCostCenter = 0 And annualBudget = 0 And nTransactionCount <> 0 And bHideZeroBalances Then nTransactionCount = 0

				If nTransactionCount > 0 Then
					If Not IsBalanceSheetItem(sNull(drYTDAccts("AccountType"))) Then
						Dim primTypeIncomeExpense As PrimaryType = Nothing

						If IsIncome(sNull(drYTDAccts("AccountType"))) Then
							primTypeIncomeExpense = mIncome
						ElseIf IsExpense(sNull(drYTDAccts("AccountType"))) Then
							primTypeIncomeExpense = mExpense
						ElseIf IsReserveIncome(sNull(drYTDAccts("AccountType"))) Then
							primTypeIncomeExpense = mReserveIncome
						ElseIf IsReserveExpense(sNull(drYTDAccts("AccountType"))) Then
							primTypeIncomeExpense = mReserveExpense
						End If

						If primTypeIncomeExpense IsNot Nothing Then
							Dim category As Common_Objects.Category = primTypeIncomeExpense.GetCategory(drYTDAccts)

							If category IsNot Nothing Then
								' The YTD variant takes no period balance, only YTD balance,
								' period budget and YTD budget.
								category.ChildAccounts.Add(CreateYTDChildAccount(drYTDAccts, ytdBalance, ytdBudget, ytdBudgetCostCenter, bShowAccountNumber))
							End If
						End If
					End If
				End If

			Next drYTDAccts

			' The third pass covers accounts that have an annual budget but were never reached
			' through the first two passes, since those mark matching annual rows "X". Rows with a
			' zero amount are skipped by the test below.
			For Each drAnnualAccount As DataRow In mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND BudgetedAmount IS NOT NULL", "CategoryName, AccountNumber")
				If decNull(drAnnualAccount("BudgetedAmount")) <> 0 Then

					Dim nBalance As Decimal = 0
					Dim nTransactionCount As Integer = 1
					Dim nBudget As Decimal = 0
					Dim ytdBudgetCC As Decimal = 0

					' Children's unused YTD balances are summed but not marked Used. Their budgets
					' are consumed per cost center, as in the second pass.
					For Each drBalances As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & iNull(drAnnualAccount("AccountID")))
						nBalance += decNull(drBalances("Balance"))
						nTransactionCount += iNull(drBalances("TransactionCount"))

						For Each drBudget As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & iNull(drBalances("AccountID")) & " AND CostCenterID = " & iNull(drBalances("CostCenterID"), 1))
							nBudget += decNull(drBudget("BudgetedAmount"))
							drBudget("Used") = 1
						Next drBudget

						For Each drYTDBudget As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & iNull(drBalances("AccountID")) & " AND CostCenterID = " & iNull(drBalances("CostCenterID"), 1))
							ytdBudgetCC += decNull(drYTDBudget("BudgetedAmount"))
							drYTDBudget("Used") = 1
						Next drYTDBudget
					Next drBalances

					' The account's own remaining budget rows are added without a cost-center
					' filter.
					For Each drBudget As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & iNull(drAnnualAccount("AccountID")))
						nBudget += decNull(drBudget("BudgetedAmount"))
						drBudget("Used") = 1
					Next drBudget

					For Each drYTDBudget As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & iNull(drAnnualAccount("AccountID")))
						ytdBudgetCC += decNull(drYTDBudget("BudgetedAmount"))
						drYTDBudget("Used") = 1
					Next drYTDBudget

					' Every account of this pass has a nonzero annual budget, so hiding zero
					' balances keeps it.

					If nTransactionCount > 0 Then

						If Not IsBalanceSheetItem(sNull(drAnnualAccount("AccountType"))) Then
							Dim primTypeIncomeExpense As Common_Objects.PrimaryType = Nothing

							If IsIncome(sNull(drAnnualAccount("AccountType"))) Then
								primTypeIncomeExpense = mIncome
							ElseIf IsExpense(sNull(drAnnualAccount("AccountType"))) Then
								primTypeIncomeExpense = mExpense
							ElseIf IsReserveIncome(sNull(drAnnualAccount("AccountType"))) Then
								primTypeIncomeExpense = mReserveIncome
							ElseIf IsReserveExpense(sNull(drAnnualAccount("AccountType"))) Then
								primTypeIncomeExpense = mReserveExpense
							End If

							If primTypeIncomeExpense IsNot Nothing Then
								Dim category As Common_Objects.Category = primTypeIncomeExpense.GetCategory(drAnnualAccount)

								If category IsNot Nothing Then
									' The children's YTD balances go in the YTD-balance
									' argument, and the period balance is passed as 0.
									category.ChildAccounts.Add(CreateChildAccount(drAnnualAccount, 0, nBalance, nBudget, ytdBudgetCC, bShowAccountNumber))
								End If
							End If
						End If
					End If
				End If
			Next drAnnualAccount

		Catch ex As Exception
			' Anything already added to the category list or the primary types before the failure
			' stays in place.
			erMsg = ex.Message
			Return False
		End Try

		Return True
	End Function
#End Region

End Class
