' Builds one statement record for a single unit account, ledger account and contact from the
' preloaded "TransactionData" table of a DataSet. Matching rows are summed to decide whether to
' skip the account. When more than 24 rows would be listed, the oldest charges are folded into the
' previous balance. The remaining rows become TransactionItems with running balances, which are
' written as fixed-width lines after a fixed sequence of header fields. Results come back through
' ByRef parameters: arFileItems, bAddStatement, eMsg and iCount.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Common_Objects
Imports Newtonsoft.Json
Imports DevExpress.XtraRichEdit.Model.History
Imports AlmeVo
Imports SharedObjects

Partial Public Class Statements

	''' <summary>
	''' Returns True when the account was handled, including when it is skipped, so callers must
	''' also check bAddStatement. Returns False, with the exception message in eMsg, when building
	''' the record fails.
	''' </summary>
	Function PrintStatementByPeriodForAlternateSouthDataOutputQrCode(ByVal bDoubleNames As Boolean,
																ByVal CurBank As Bank,
																ByVal SDINumber As String,
																ByVal MailCode As String,
																ByVal iClientID As Integer,
																ByVal RemitAddress1 As String,
																ByVal RemitAddress2 As String,
																ByVal RemitCity As String,
																ByVal RemitState As String,
																ByVal RemitZip As String,
																ByVal UnitAccountID As Integer,
																ByVal prevDate As Date,
																ByVal curDate As Date,
																ByVal dueDate As Date,
																ByVal DaysLateForFeeCharge As Integer,
																ByVal LateAmountFixed As Decimal,
																ByVal LateAmountPercentage As Decimal,
																ByVal ZeroBalanceStatements As Boolean,
																ByRef iCount As Integer,
																ByVal sClientNoteString As String,
																ByVal sMgmtCoNote As String,
																ByVal TAcctID As Integer,
																ByVal ds As DataSet,
																ByRef arFileItems As ArrayList,
																ByRef bAddStatement As Boolean,
																ByVal ContactID As Integer,
																ByVal dMin As Decimal,
																ByVal dMax As Decimal,
																ByVal bLimit As Boolean,
																ByVal bIsACHAccount As Boolean,
																ByVal pPrintAsInvoice As Boolean,
																ByRef eMsg As String,
																ByRef pQrRequest As List(Of QRRequest)) As Boolean
		Dim timedMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
		' Entry, fault and elapsed time are logged under the same category, with every argument
		' passed on entry.
		LoggingService.MethodTimeLogger.Enter(timedMethod, "AR.Statements.Generation", New Object() {bDoubleNames, CurBank, SDINumber, MailCode, iClientID, RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip, UnitAccountID, prevDate, curDate, dueDate, DaysLateForFeeCharge, LateAmountFixed, LateAmountPercentage, ZeroBalanceStatements, iCount, sClientNoteString, sMgmtCoNote, TAcctID, ds, arFileItems, bAddStatement, ContactID, dMin, dMax, bLimit, bIsACHAccount, pPrintAsInvoice, eMsg, pQrRequest}, False)
		Dim timer As Stopwatch = Stopwatch.StartNew()
		Try

			Try
				eMsg = ""

				Dim drv As DataRow = Nothing
				' Starts as True; later checks can only clear it.
				bAddStatement = True


				If ds.Tables("TransactionData") IsNot Nothing Then
					' Only the first matching row is kept, because it supplies the name and
					' address fields. If nothing matches, drv stays Nothing.
					Dim drvs() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & "AND ContactID = " & iNull(ContactID, 1, True))
					For Each d In drvs
						drv = d
						Exit For
					Next
				End If

				Dim decBalance As Decimal = 0


				' The balance sums Amount over every matching row whatever its SortOrder,
				' including SortOrder 3 rows that are never listed later.
				Dim drvsBal() As DataRow = ds.Tables("TransactionData").Select("UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & "AND ContactID = " & iNull(ContactID, 1, True))
				For Each dv In drvsBal
					decBalance += decNull(dv("Amount"))
				Next

				' This early exit returns True without incrementing iCount and leaves arFileItems
				' as the caller passed it.
				If decBalance = 0 And ZeroBalanceStatements = False Then
					bAddStatement = False
					Return True
				End If

				' A due date on or before this cutoff is replaced by today's date.
				If dueDate <= #1/1/2001# Then
					dueDate = Date.Today
				End If
				Dim dDueLate As Date = GetLateDate(dueDate, DaysLateForFeeCharge)
				' When no row matched, the whole record is skipped, yet the method still returns
				' True and increments iCount.
				If Not IsNothing(drv) Then
					Dim accountNumber As String
					Dim name1 As String = ""
					Dim name2 As String = ""
					' An entity name always wins for name1. In double-name mode name2 is the
					' second person's name. Otherwise a display name overrides first plus last
					' name, and name2 holds the in-care-of line.
					If bDoubleNames = True Then
						'DOUBLE UP NAMES WITHIN ONE ACCOUNT AND SEND ONE STATEMENT TO TWO PEOPLE EVEN THOUGH THERE ARE TWO SEPARATE ACCOUNT NUMBERS
						If sNull(drv("r_Entity")) <> "" Then
							name1 = sNull(drv("r_entity"))
						Else
							name1 = sNull(drv("r_FirstName")) & " " & sNull(drv("r_LastName"))
						End If
						name2 = sNull(drv("r_FirstName2")) & " " & sNull(drv("r_LastName2"))
					Else

						If sNull(drv("r_Entity")) <> "" Then
							name1 = sNull(drv("r_entity"))
						Else
							name1 = sNull(drv("r_FirstName")) & " " & sNull(drv("r_LastName"))
							If sNull(drv("r_DisplayName")) <> "" Then
								name1 = sNull(drv("r_DisplayName"))
							End If
						End If
						name2 = sNull(drv("r_InCareOf"))
					End If
					accountNumber = GetAccountNumber(iClientID, CurBank, sNull(drv("AccountNumber")), TAcctID, False)

					' dRunningTotal ends up as the statement date at the end of the header.
					' dToDate becomes the date of the previous-balance line: it starts at prevDate
					' and moves forward to the latest folded charge.
					Dim dRunningTotal As Date = curDate
					Dim dBalance As Decimal = 0
					Dim accountItems As New ArrayList
					Dim dToDate As Date = prevDate
					Dim recCount As Integer = 0

					' The Combined column marks rows folded into the previous balance, and the
					' later "Combined IS NULL" filter excludes them. The column and its marks stay
					' on the shared table after this call.
					If Not ds.Tables("TransactionData").Columns.Contains("Combined") Then
						ds.Tables("TransactionData").Columns.Add("Combined", GetType(System.String))
					End If

					recCount = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND SortOrder <> 3", "SortOrder").Length

					' Example: one SortOrder 1 row and 29 SortOrder 2 rows give a count of 30. The
					' SortOrder 1 loop lowers it to 29, and the oldest charges are then folded
					' until it reaches 24, so five are folded. That leaves a previous-balance line
					' plus 24 charges.
					If recCount > 24 Then
						'Combine the old line items
						Dim CBalance As Decimal = 0

						Dim dvs() As DataRow = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND SortOrder = 1", "SortOrder")
						For Each dv In dvs
							CBalance = decNull(dv("Amount"))
							recCount -= 1
						Next

						Dim dvsFO() As DataRow = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND SortOrder = 2", "Date")
						For Each dv In dvsFO
							CBalance += decNull(dv("Amount"))
							' Folded charges go into dBalance, using OpenAmount in invoice mode,
							' so the previous-balance line includes them.
							dBalance += IIf(pPrintAsInvoice, decNull(dv("OpenAmount")), decNull(dv("Amount")))
							recCount -= 1
							dv("Combined") = "X"
							If dNull(dv("Date")) > dToDate Then
								dToDate = dNull(dv("Date"))
							End If
							If recCount <= 24 Then
								Exit For
							End If
						Next
					End If

					Dim dAddItem As TransactionItem

					Dim totalImportedCharges As Decimal = 0
					Dim totalImportedPayments As Decimal = 0
					Dim totalCharges As Decimal = 0

					' Sorting by SortOrder first puts the SortOrder 1 row ahead of the charges,
					' which then accumulate by date. SortOrder 3 rows match no Case and are
					' ignored.
					Dim drFOs() As DataRow = ds.Tables("TransactionData").Select("ContactID = " & iNull(ContactID, 1, True) & " AND TAcctID = " & iNull(TAcctID, 1, True) & " AND UnitAccountID = " & iNull(UnitAccountID, 1, True) & " AND Combined IS NULL", "SortOrder, Date")

					For Each ldrFO As DataRow In drFOs
						dAddItem = Nothing
						Dim addThisRow As Boolean = False
						Select Case iNull(ldrFO("SortOrder"))
							Case 1
								addThisRow = True
								' In invoice mode no previous-balance line is listed, so the
								' balance is only the sum of open amounts.
								If Not pPrintAsInvoice Then
									dBalance += decNull(ldrFO("Amount"))
									dAddItem = New TransactionItem
									dAddItem.TransactionDate = dToDate
									dAddItem.Amount = dBalance
									dAddItem.Description = "Previous Balance"
									dAddItem.LineType = ""
									dAddItem.RunningBalance = dBalance
									' The previous balance includes folded charges. Example: an
									' opening Amount of 100 plus 50 of folded charges gives a line
									' amount of 150.
									totalImportedCharges = dBalance
									accountItems.Add(dAddItem)
								End If
							Case 2

								' In invoice mode only the unpaid OpenAmount counts toward the
								' balance.
								Dim chargeAmount As Decimal = IIf(pPrintAsInvoice, decNull(ldrFO("OpenAmount")), decNull(ldrFO("Amount")))
								dBalance += chargeAmount
								dAddItem = New TransactionItem
								dAddItem.TransactionDate = dNull(ldrFO("Date"))
								dAddItem.Amount = chargeAmount
								dAddItem.Description = ClearStringOfSpecialChars(sNull(ldrFO("Description")))
								dAddItem.RunningBalance = dBalance
								' A zero amount changes nothing and gets no line. A payment still
								' lowers the balance and adds to totalImportedPayments, but it is
								' hidden in invoice mode.
								If chargeAmount > 0 Then
									dAddItem.LineType = "CHARGE"
									addThisRow = True
									totalCharges += chargeAmount
								ElseIf chargeAmount < 0 Then
									dAddItem.LineType = "PAYMENT"
									addThisRow = Not pPrintAsInvoice
									totalImportedPayments += chargeAmount
								End If

								If addThisRow And Not dAddItem Is Nothing Then
									accountItems.Add(dAddItem)
								End If
						End Select


					Next

					' Each field's position is set by the order of the Add calls, so inserting or
					' removing one shifts every later field.
					arFileItems = New ArrayList
					arFileItems.Add(SDINumber)
					arFileItems.Add(accountNumber)
					arFileItems.Add(name1)
					arFileItems.Add(name2)
					arFileItems.Add(sNull(drv("r_Address1")) & IIf(sNull(drv("r_UnitNumber")) = "", "", " " & sNull(drv("r_UnitNumber"))))
					arFileItems.Add(sNull(drv("r_Address2")))
					arFileItems.Add(sNull(drv("r_City")) & ", " & sNull(drv("r_State")) & "  " & sNull(drv("r_ZipCode")))
					arFileItems.Add("M")
					arFileItems.Add("1")
					arFileItems.Add(1)
					arFileItems.Add(dBalance) 'total balance
					arFileItems.Add(dueDate)
					arFileItems.Add(MailCode)
					arFileItems.Add("C")
					arFileItems.Add(Math.Round(totalImportedPayments, 2)) 'total payments
					arFileItems.Add(Math.Round(totalCharges, 2)) 'total current charges
					' In invoice mode the outstanding amount is blank, because no previous-balance
					' line exists there.
					arFileItems.Add(IIf(Not pPrintAsInvoice, Math.Round(totalImportedCharges, 2).ToString, ""))   'total outstanding amount
					arFileItems.Add("")  'current payment plan
					arFileItems.Add(IIf(bIsACHAccount, "ACH", String.Empty)) 'Messages
					' The QR flag is read from the table's first row, not from drv.
					If ds.Tables("TransactionData").Rows(0)("IncludeQRCodeStatements").ToString.ToLower = "true" Then
						If bIsACHAccount = False Then
							' The URL comes from the "Normal" request entry for this TAcctID. The
							' null-conditional chain adds Nothing if the list, the entry or the
							' account is missing.
							arFileItems.Add(pQrRequest?.FirstOrDefault(Function(qrr) qrr.AccountType = "Normal")?.Accounts?.FirstOrDefault(Function(acc) acc.TacctID = TAcctID)?.QrUrl)
						Else
							arFileItems.Add(String.Empty)
						End If
					Else
						arFileItems.Add(String.Empty)
					End If
					arFileItems.Add(String.Empty)

					arFileItems.Add(String.Empty)
					arFileItems.Add("RE: " & sNull(drv("u_Address1")) & IIf(sNull(drv("u_UnitNumber")) = "", "", " # " & sNull(drv("u_UnitNumber"))))
					arFileItems.Add(Math.Round(totalImportedCharges, 2).ToString)
					arFileItems.Add("")
					arFileItems.Add(dRunningTotal.ToShortDateString)

					' The column widths 13, 55, 11 and 11 total 90 characters, the same width used
					' to pad the management note below.
					Dim acctStatement As String = ""
					acctStatement &= PadValueRightSpace("Date", 13)
					acctStatement &= PadValueRightSpace("Description", 55)
					acctStatement &= PadValueLeftSpace("Amount", 11)
					acctStatement &= PadValueLeftSpace("Balance", 11)
					arFileItems.Add(acctStatement)
					Dim lenStatement As Integer = acctStatement.Trim.Length

					For Each item As TransactionItem In accountItems
						acctStatement = ""
						acctStatement &= PadValueRightSpace(item.TransactionDate.ToShortDateString, 13)
						acctStatement &= PadValueRightSpace(item.Description, 55)
						' Each amount and running balance is formatted as currency and
						' right-aligned in 11 columns.
						Dim amount As String = FormatCurrency(item.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
						Dim aLen As Integer = Len(FormatCurrency(item.RunningBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$").ToString)
						acctStatement &= PadValueLeftSpace(amount, 11)
						acctStatement &= PadValueLeftSpace(FormatCurrency(item.RunningBalance, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), 11)
						arFileItems.Add(acctStatement)
						lenStatement = acctStatement.Trim.Length
					Next

					' The management company note is appended only for ACH accounts.
					If bIsACHAccount And sMgmtCoNote <> "" Then
						arFileItems.Add("")
						arFileItems.Add(PadValueRightSpace(sMgmtCoNote, 90))
					End If
					' This second check uses the balance built from the listed rows. It can differ
					' from decBalance, for example through OpenAmount in invoice mode or the
					' excluded SortOrder 3 rows.
					If dBalance = 0 And ZeroBalanceStatements = False Then
						bAddStatement = False
					End If
					If bLimit = True Then
						' The limit range is inclusive: a balance equal to dMin or dMax is kept.
						If dBalance < dMin Or dBalance > dMax Then
							bAddStatement = False
						End If
					End If
				End If
			Catch ex As Exception
				' On failure iCount is not incremented, and arFileItems may hold a partly built
				' record.
				eMsg = ex.Message
				Return False
			End Try
			' Accounts flagged to skip by the later zero-balance or limit checks are still counted
			' here.
			iCount += 1
			Return True

		Catch timedEx As Exception
			LoggingService.MethodTimeLogger.Fault(timedMethod, timedEx)
			Throw
		Finally
			timer.Stop()
			' Elapsed time is logged on every path, whether the method returns normally, returns
			' False or rethrows.
			LoggingService.MethodTimeLogger.Log(timedMethod, timer.ElapsedMilliseconds, "AR.Statements.Generation")
		End Try
	End Function
End Class
