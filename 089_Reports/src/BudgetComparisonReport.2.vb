' Builds the report's four account groups (income, expense, reserve income and reserve expense)
' from the balance tables in mDSBalances, in three passes. The first pass walks top-level Balances
' rows and rolls child balances and budgets into each parent. The second picks up ytdBalances rows
' that no earlier step consumed. The third picks up AnnualBudget rows still unmarked. A "Used"
' column added to the working tables marks rows already counted, so the passes must run in this
' order. Any exception is reported through erMsg with a False result.
#Region "Imports"
Imports Common_Objects
Imports System.Linq
Imports AlmeVo
Imports CommonClasses
#End Region

Partial Public Class BudgetComparisonReport
	Inherits CommonClasses.ReportBase

	Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
		Try
			' Zero-balance accounts are hidden by default when no mURD is set.
			Dim bHideZeros As Boolean = True

			If Not mURD Is Nothing Then
				bHideZeros = mURD.HideZeroBalances
			End If

			' The four groups are created fresh on each call, so accounts from an earlier parse
			' are not carried over.
			mIncome = New PrimaryType("Income")
			mExpense = New PrimaryType("Expense")
			mReserveIncome = New PrimaryType("Reserve Income")
			mReserveExpense = New PrimaryType("Reserve Expense")

			' The new Used columns start as DBNull on every row, so "Used IS NULL" means not yet
			' counted. Columns.Add throws if the table already has a Used column; that exception
			' lands in the Catch.
			mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))
			mDSBalances.Tables("Budgeted").Columns.Add("Used", GetType(Integer))
			mDSBalances.Tables("ytdBudgeted").Columns.Add("Used", GetType(Integer))
			' AnnualBudget marks rows with "X" instead of 1, which is why its Used column is a
			' String.
			mDSBalances.Tables("AnnualBudget").Columns.Add("Used", GetType(String))
			' SortOrder is added when missing so the sort expression below does not fail; an added
			' column holds only nulls.
			If Not mDSBalances.Tables("Balances").Columns.Contains("SortOrder") Then mDSBalances.Tables("Balances").Columns.Add("SortOrder", GetType(Integer))

			' Top-level accounts are rows whose ParentID is 0 or null.
			For Each objRow As DataRow In mDSBalances.Tables("Balances").Select("ParentID = 0  OR ParentID IS NULL", "SortOrder,CategoryName, AccountNumber")
				Dim PeriodBalance As Decimal = xNullFunctions.decNull(objRow("Balance"))
				Dim YTDBalance As Decimal = 0
				' accountCount works as a visibility score: transaction counts plus one per
				' non-zero budget hit. The account is reported only if it ends above zero.
				Dim accountCount As Integer = xNullFunctions.iNull(objRow("TransactionCount"))
				Dim PeriodBudget As Decimal = 0
				Dim YTDBudget As Decimal = 0

				' When zeros are shown, every top-level account starts at 1, so it is listed even
				' with no activity.
				If Not bHideZeros And accountCount = 0 Then accountCount = 1
				'first, examine any kids
				For Each objKid As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(objRow("AccountID")))
					If xNullFunctions.iNull(objKid("AccountID")) <> 212 AndAlso xNullFunctions.iNull(objKid("AccountID")) <> 246 Then 'this is for restricted checking hardcode for now
						PeriodBalance += xNullFunctions.decNull(objKid("Balance"))
						accountCount += xNullFunctions.iNull(objKid("TransactionCount"))
						' Marking the budget row keeps the child loop further down and the later
						' passes from adding it a second time.
						For Each objBudget As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objKid("AccountID")))
							PeriodBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
							objBudget("Used") = 1
						Next
					End If
				Next


				' YTD children are nested inside the parent's YTD loop. The first matching parent
				' row marks them, so any further parent rows find no unused children.
				For Each objYTDRow As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objRow("AccountID")))
					YTDBalance += xNullFunctions.decNull(objYTDRow("Balance"))
					accountCount += xNullFunctions.iNull(objYTDRow("TransactionCount"))
					objYTDRow("Used") = 1
					For Each objYTDKidRow As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(objRow("AccountID")))
						YTDBalance += xNullFunctions.decNull(objYTDKidRow("Balance"))
						accountCount += xNullFunctions.iNull(objYTDKidRow("TransactionCount"))
						objYTDKidRow("Used") = 1
						For Each objBudget As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objYTDKidRow("AccountID")))
							YTDBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
							objBudget("Used") = 1
						Next
					Next
				Next
				' The count grows only while the running total is non-zero. For budgets of 100
				' then -100, the first row gives a total of 100 and adds 1; the second gives 0 and
				' adds nothing.
				For Each objBudget As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objRow("AccountID")))
					PeriodBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
					objBudget("Used") = 1
					If PeriodBudget <> 0 Then accountCount += 1
				Next
				For Each objBudget As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objRow("AccountID")))
					YTDBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
					objBudget("Used") = 1
					If YTDBudget <> 0 Then accountCount += 1
				Next
				' This second sweep over children picks up budgets that the first child loop left
				' unmarked. These include the budgets of the excluded child IDs there and the YTD
				' budgets of children with no ytdBalances row.
				For Each objKid As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(objRow("AccountID")))
					For Each objBudget As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objKid("AccountID")))
						PeriodBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
						objBudget("Used") = 1
						accountCount += 1
					Next
					For Each objBudget As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objKid("AccountID")))
						YTDBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
						objBudget("Used") = 1
						accountCount += 1
					Next
				Next


				Dim AnnualBudget As Decimal = 0
				' AnnualBudget is read without a Used filter, so every annual row for the account
				' is summed; the "X" mark keeps the third pass from adding it again.
				For Each objAnnualBudget As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(objRow("AccountID")))
					If xNullFunctions.decNull(objAnnualBudget("BudgetedAmount")) <> 0 Then accountCount += 1
					AnnualBudget += xNullFunctions.decNull(objAnnualBudget("BudgetedAmount"))   'hate this, but the used here is a placeholder cause it's not a value the sproc passes back
					objAnnualBudget("Used") = "X"
				Next


				' With hiding on, an account whose amounts are all zero is suppressed even if it
				' had transactions. For example, three transactions netting to 0 with no budgets
				' give a count of 3, which is reset to 0.
				If PeriodBalance = 0 And YTDBalance = 0 And PeriodBudget = 0 And YTDBudget = 0 And accountCount <> 0 And AnnualBudget = 0 And bHideZeros Then
					accountCount = 0
				End If

				' Balance sheet accounts are never reported. The first matching type test picks
				' the group; a type matching none of the four is dropped.
				If accountCount > 0 AndAlso Not IsBalanceSheetItem(xNullFunctions.sNull(objRow("AccountType"))) Then
					Dim objPrim As PrimaryType = Nothing
					If IsIncome(xNullFunctions.sNull(objRow("AccountType"))) Then
						objPrim = mIncome
					ElseIf IsExpense(xNullFunctions.sNull(objRow("AccountType"))) Then
						objPrim = mExpense
					ElseIf IsReserveIncome(xNullFunctions.sNull(objRow("AccountType"))) Then
						objPrim = mReserveIncome
					ElseIf IsReserveExpense(xNullFunctions.sNull(objRow("AccountType"))) Then
						objPrim = mReserveExpense
					End If

					If Not objPrim Is Nothing Then
						' If GetCategory returns Nothing, the account is silently left out of the
						' report.
						Dim objCat As Category = objPrim.GetCategory(objRow)
						If Not objCat Is Nothing Then
							objCat.ChildAccounts.Add(CreateChildAccount(objRow, PeriodBalance, YTDBalance, PeriodBudget, YTDBudget, bShowAccountNumber))
						End If
					End If
				End If

			Next

			' Second pass: YTD rows that no earlier step consumed, such as accounts with YTD
			' activity but no top-level Balances row.
			For Each objRow As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")
				' Select returns a fixed array, so rows marked as children later in this loop
				' still appear in it; this check skips them.
				If Not IsDBNull(objRow("Used")) Then Continue For
				objRow("Used") = 1
				' The YTD row's own balance is carried as PeriodBalance and handed to
				' CreateYTDChildAccount. YTDBalance stays 0 in this pass.
				Dim PeriodBalance As Decimal = xNullFunctions.decNull(objRow("Balance"))
				Dim accountCount As Integer = xNullFunctions.iNull(objRow("TransactionCount"))

				Dim PeriodBudget As Decimal = 0
				Dim YTDBudget As Decimal = 0

				For Each objKid As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(objRow("AccountID")))
					PeriodBalance += xNullFunctions.decNull(objKid("Balance"))
					accountCount += xNullFunctions.iNull(objKid("TransactionCount"))
					objKid("Used") = 1

					' Child budgets here must also match the child's CostCenterID, read through
					' iNull with 1 as its second argument.
					For Each objBudget As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objKid("AccountID")) & " AND CostCenterID = " & xNullFunctions.iNull(objKid("CostCenterID"), 1))
						PeriodBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
						objBudget("Used") = 1
					Next

					For Each objBudget As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objKid("AccountID")) & " AND CostCenterID = " & xNullFunctions.iNull(objKid("CostCenterID"), 1))
						YTDBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
						objBudget("Used") = 1
					Next
				Next

				' The account's own budgets are matched by AccountID only, with no cost center
				' filter.
				For Each objBudget As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objRow("AccountID")))
					PeriodBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
					objBudget("Used") = 1
				Next

				For Each objBudget As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objRow("AccountID")))
					YTDBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
					objBudget("Used") = 1
				Next

				Dim YTDBalance As Decimal = 0
				Dim AnnualBudget As Decimal = 0

				For Each objAnnualBudget As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(objRow("AccountID")))
					If xNullFunctions.decNull(objAnnualBudget("BudgetedAmount")) <> 0 Then accountCount += 1
					AnnualBudget += xNullFunctions.decNull(objAnnualBudget("BudgetedAmount"))   'hate this, but the used here is a placeholder cause it's not a value the sproc passes back
					objAnnualBudget("Used") = "X"
				Next


				' The zero test mirrors the first pass, but YTDBalance is always 0 here, so only
				' the ytd balance carried in PeriodBalance can keep the account visible.
				If PeriodBalance = 0 And YTDBalance = 0 And PeriodBudget = 0 And YTDBudget = 0 And accountCount <> 0 And AnnualBudget = 0 And bHideZeros Then
					accountCount = 0
				End If

				If accountCount > 0 AndAlso Not IsBalanceSheetItem(xNullFunctions.sNull(objRow("AccountType"))) Then
					Dim objPrim As PrimaryType = Nothing
					If IsIncome(xNullFunctions.sNull(objRow("AccountType"))) Then
						objPrim = mIncome
					ElseIf IsExpense(xNullFunctions.sNull(objRow("AccountType"))) Then
						objPrim = mExpense
					ElseIf IsReserveIncome(xNullFunctions.sNull(objRow("AccountType"))) Then
						objPrim = mReserveIncome
					ElseIf IsReserveExpense(xNullFunctions.sNull(objRow("AccountType"))) Then
						objPrim = mReserveExpense
					End If

					If Not objPrim Is Nothing Then
						Dim objCat As Category = objPrim.GetCategory(objRow)
						If Not objCat Is Nothing Then
							' These accounts go through CreateYTDChildAccount, which takes no
							' separate YTD balance argument.
							objCat.ChildAccounts.Add(CreateYTDChildAccount(objRow, PeriodBalance, PeriodBudget, YTDBudget, bShowAccountNumber))
						End If
					End If
				End If
			Next

			'check for annual budget on accounts with no balance and/or budget
			For Each objRow As DataRow In mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND BudgetedAmount IS NOT NULL", "CategoryName, AccountNumber")
				' Third pass: accounts that have only a non-zero annual budget. They start with a
				' count of 1 and so stay visible unless every amount is zero and hiding is on.
				If xNullFunctions.decNull(objRow("BudgetedAmount")) <> 0 Then
					Dim PeriodBalance As Decimal = 0
					Dim accountCount As Integer = 1

					Dim PeriodBudget As Decimal = 0
					Dim YTDBudget As Decimal = 0

					' Unlike the second pass, the children found here are not marked Used.
					For Each objKid As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(objRow("AccountID")))
						PeriodBalance += xNullFunctions.decNull(objKid("Balance"))
						accountCount += xNullFunctions.iNull(objKid("TransactionCount"))

						' Budget matching for children follows the same cost center rule as the
						' second pass.
						For Each objBudget As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objKid("AccountID")) & " AND CostCenterID = " & xNullFunctions.iNull(objKid("CostCenterID"), 1))
							PeriodBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
							objBudget("Used") = 1
						Next

						For Each objBudget As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objKid("AccountID")) & " AND CostCenterID = " & xNullFunctions.iNull(objKid("CostCenterID"), 1))
							YTDBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
							objBudget("Used") = 1
						Next
					Next

					For Each objBudget As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objRow("AccountID")))
						PeriodBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
						objBudget("Used") = 1
					Next

					For Each objBudget As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(objRow("AccountID")))
						YTDBudget += xNullFunctions.decNull(objBudget("BudgetedAmount"))
						objBudget("Used") = 1
					Next

					Dim AnnualBudget As Decimal = 0
					' This lookup also finds the current row, so a non-zero annual budget adds 1
					' to the count again. It also marks the row "X".
					For Each objAnnualBudget As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(objRow("AccountID")))
						If xNullFunctions.decNull(objAnnualBudget("BudgetedAmount")) <> 0 Then accountCount += 1
						AnnualBudget += xNullFunctions.decNull(objAnnualBudget("BudgetedAmount"))   'hate this, but the used here is a placeholder cause it's not a value the sproc passes back
						objAnnualBudget("Used") = "X"
					Next


					' YTD balance is not part of this test, and 0 is passed as the YTD balance
					' below.
					If PeriodBalance = 0 And YTDBudget = 0 And PeriodBudget = 0 And AnnualBudget = 0 And accountCount <> 0 And bHideZeros Then
						accountCount = 0
					End If

					If accountCount > 0 AndAlso Not IsBalanceSheetItem(xNullFunctions.sNull(objRow("AccountType"))) Then
						Dim objPrim As PrimaryType = Nothing

						If IsIncome(xNullFunctions.sNull(objRow("AccountType"))) Then
							objPrim = mIncome
						ElseIf IsExpense(xNullFunctions.sNull(objRow("AccountType"))) Then
							objPrim = mExpense
						ElseIf IsReserveIncome(xNullFunctions.sNull(objRow("AccountType"))) Then
							objPrim = mReserveIncome
						ElseIf IsReserveExpense(xNullFunctions.sNull(objRow("AccountType"))) Then
							objPrim = mReserveExpense
						End If

						If Not objPrim Is Nothing Then
							Dim objCat As Category = objPrim.GetCategory(objRow)
							If Not objCat Is Nothing Then
								' CreateChildAccount receives a zero YTD balance, since these
								' accounts had no ytdBalances row of their own.
								objCat.ChildAccounts.Add(CreateChildAccount(objRow, PeriodBalance, 0, PeriodBudget, YTDBudget, bShowAccountNumber))
							End If
						End If
					End If
				End If
			Next


		Catch ex As Exception
			' Only the message is returned. Used marks and groups already filled before the
			' failure stay as they were.
			erMsg = ex.Message
			Return False
		End Try

		' True means all three passes finished without an exception.
		Return True
	End Function


End Class
