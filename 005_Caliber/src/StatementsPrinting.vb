' Builds one printable statement record for a single unit account, tenant account and contact,
' from a DataSet the caller has already filled with "TransactionData" and "ACHDat" tables. It
' totals the matching amounts to decide whether a statement is needed at all. It then resolves the
' names and addresses and replays the transactions into a running balance. Next it works out the
' late fee and the OCR scan line, and flattens everything into the positional list arFileItems,
' followed by eight columns per transaction. Results go back through ByRef arguments:
' bAddStatement, arFileItems, arTransactions, iCount, eMsg and the lockbox-code DataSet, which the
' caller can pass back in on later calls.
Imports AR
Imports Caliber.Classes
Imports Common_Objects
Imports CommonClasses_VB_
Imports Delinquency
Imports EO.Pdf
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.pdf.parser
Imports AlmeVo
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Serilog
Imports Shared_Objects
Imports SharedObjects

Partial Public Class Statements

#Region " Statement Generation "

	''' <summary>
	''' Returns False with eMsg set when loading or building fails. Returns True otherwise, even
	''' when the statement is suppressed, so callers must check bAddStatement as well as the return
	''' value. When no unit row matches, arFileItems and arTransactions are left as passed in.
	''' </summary>
	Public Function PrintStatementByPeriodForLetterStream(
 ByVal bDoubleNames As Boolean,
 ByVal CurBank As Common_Objects.Bank,
 ByVal ClientCode As String,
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
 ByRef arTransactions As ArrayList,
 ByRef arMessages As ArrayList,
 ByRef bAddStatement As Boolean,
 ByVal dMin As Decimal,
 ByVal dMax As Decimal,
 ByVal bLimit As Boolean,
 ByVal ContactID As Integer,
 ByRef dsTacctLockboxCode As DataSet,
 ByVal pPrintAsInvoice As Boolean,
	  ByRef eMsg As String
 ) As Boolean

		' Entry, any fault and the elapsed time are all logged under the same
		' "AR.Statements.Generation" category, with every argument recorded at entry.
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Statements.Generation", New Object() {bDoubleNames, CurBank, ClientCode, iClientID, RemitAddress1, RemitAddress2, RemitCity, RemitState, RemitZip, UnitAccountID, prevDate, curDate, dueDate, DaysLateForFeeCharge, LateAmountFixed, LateAmountPercentage, ZeroBalanceStatements, iCount, sClientNoteString, sMgmtCoNote, TAcctID, ds, arFileItems, arTransactions, arMessages, bAddStatement, dMin, dMax, bLimit, ContactID, dsTacctLockboxCode, pPrintAsInvoice, eMsg}, False)
		' The stopwatch is stopped in Finally, so a timing line is written on success, on a False
		' return and on an exception.
		Dim sp As Stopwatch = Stopwatch.StartNew()
		Try
			Dim sSQL = ""

			' Turns any exception raised while building the record into a False return carrying
			' the exception message.
			Try

				Dim drUnitData As DataRow = Nothing
				' Starts as True; only the zero-balance checks and the min/max limit below switch
				' it off.
				bAddStatement = True

				' The lockbox lookup is loaded only when the caller passes Nothing and is handed
				' back ByRef, so a batch can load it once and reuse it for every unit.
				If dsTacctLockboxCode Is Nothing Then
					sSQL = "EXEC [GetValidationPostingCodesWithGroupAndTAcct]"
					dsTacctLockboxCode = New DataSet
					' A failed load stops the method before any transaction data is read.
					If Not DT.SelectFill(sSQL, "TAPC", dsTacctLockboxCode, eMsg) Then
						Return False
					End If
				End If

				' The loop exits on the first match, so drUnitData ends up holding the first
				' matching row or Nothing. All unit-level fields below (names, addresses, GroupID,
				' emails, official info) come from that one row.
				If Not (ds.Tables("TransactionData") Is Nothing) Then
					For Each drUnitData In ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & "AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True))
						Exit For
					Next
				End If

				Dim decUnitTotal As Decimal = 0
				' Sums the raw Amount of every matching row, balance rows included, before any
				' ordering or invoice handling. If the TransactionData table is absent, this
				' Select throws and the inner Catch returns False.
				For Each drNewData As DataRow In ds.Tables("TransactionData").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & "AND ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True))
					decUnitTotal += AlmeVo.xNullFunctions.decNull(drNewData("Amount"), 0, True)
				Next

				' This early exit returns True without incrementing iCount. It tests the raw sum,
				' while the later check tests the replayed running total, and the two can differ
				' in invoice mode.
				If decUnitTotal = 0 And ZeroBalanceStatements = False Then  'if there's no total on their account, but we're not suppoed to add zero value statements-- don't add them
					bAddStatement = False
					Return True
				End If

				Dim dtLateDate As Date = Statements.GetLateDate(dueDate, DaysLateForFeeCharge)

				If Not (drUnitData Is Nothing) Then

					Dim sLockboxCode As String = ""
					'Grab lockbox code
					For Each drTapcData In dsTacctLockboxCode.Tables("TAPC").Select("TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & " AND GroupID = " & AlmeVo.xNullFunctions.iNull(drUnitData("GroupID"), 0, True))
						sLockboxCode = AlmeVo.xNullFunctions.sNull(drTapcData("LockboxCode"), 0, True)
					Next

					Dim sUnitNumber As String = ""
					sUnitNumber = AlmeVo.xNullFunctions.sNull(drUnitData("u_UnitNumber"), 0, True)

					'r_ = remittance items
					Dim sAddress1 As String = AlmeVo.xNullFunctions.sNull(drUnitData("r_Address1"), 0, True)
					Dim sAddress2 As String = AlmeVo.xNullFunctions.sNull(drUnitData("r_Address2"), 0, True)
					Dim sCity As String = AlmeVo.xNullFunctions.sNull(drUnitData("r_City"), 0, True)
					Dim sState As String = AlmeVo.xNullFunctions.sNull(drUnitData("r_State"), 0, True)
					Dim sZip As String = AlmeVo.xNullFunctions.sNull(drUnitData("r_ZipCode"), 0, True)
					Dim sCountry As String = AlmeVo.xNullFunctions.sNull(drUnitData("r_Country"), 0, True)

					Dim sCorresAddress1 As String = AlmeVo.xNullFunctions.sNull(drUnitData("u_Address1"), 0, True)
					Dim sCorresAddress2 As String = ""
					Dim sCorresCity As String = AlmeVo.xNullFunctions.sNull(drUnitData("u_City"), 0, True)
					Dim sCorresState As String = AlmeVo.xNullFunctions.sNull(drUnitData("u_State"), 0, True)
					Dim sCorresZip As String = AlmeVo.xNullFunctions.sNull(drUnitData("u_ZipCode"), 0, True)

					' Falls back to the unit's own address when both remittance lines are blank. A
					' unit number is appended in the form "100 Main St # 12"; the remittance
					' branch does the same with r_UnitNumber.
					If sAddress1 = "" And sAddress2 = "" Then   'no remittance address?
						sAddress1 = AlmeVo.xNullFunctions.sNull(drUnitData("u_Address1"), 0, True)
						sAddress2 = ""
						sCity = AlmeVo.xNullFunctions.sNull(drUnitData("u_City"), 0, True)
						sState = AlmeVo.xNullFunctions.sNull(drUnitData("u_State"), 0, True)
						sZip = AlmeVo.xNullFunctions.sNull(drUnitData("U_ZipCode"), 0, True)

						If AlmeVo.xNullFunctions.sNull(drUnitData("u_UnitNumber"), 0, True) <> "" Then
							sAddress1 = sAddress1 & " # " & AlmeVo.xNullFunctions.sNull(drUnitData("u_UnitNumber"), 0, True)
						End If
					Else
						If AlmeVo.xNullFunctions.sNull(drUnitData("r_UnitNumber"), 0, True) <> "" Then
							sAddress1 = sAddress1 & " # " & AlmeVo.xNullFunctions.sNull(drUnitData("r_UnitNumber"), 0, True)
						End If
					End If

					Dim sNameOne As String = ""
					'first
					Dim sNameTwo As String = ""
					'Second (only for renters)
					If bDoubleNames Then  'landlord
						If xNullFunctions.sNull(drUnitData("r_Entity"), 0, True) <> "" Then
							sNameOne = AlmeVo.xNullFunctions.sNull(drUnitData("r_entity"), 0, True)
						Else
							sNameOne = xNullFunctions.sNull(drUnitData("r_FirstName"), 0, True) & " " & xNullFunctions.sNull(drUnitData("r_LastName"), 0, True)
						End If
						sNameTwo = xNullFunctions.sNull(drUnitData("r_FirstName2"), 0, True) & " " & xNullFunctions.sNull(drUnitData("r_LastName2"), 0, True)
					Else
						If xNullFunctions.sNull(drUnitData("r_Entity"), 0, True) <> "" Then
							sNameOne = AlmeVo.xNullFunctions.sNull(drUnitData("r_entity"), 0, True)
						Else
							sNameOne = xNullFunctions.sNull(drUnitData("r_FirstName"), 0, True) & " " & xNullFunctions.sNull(drUnitData("r_LastName"), 0, True)
							If xNullFunctions.sNull(drUnitData("r_DisplayName"), 0, True) <> "" Then
								sNameOne = xNullFunctions.sNull(drUnitData("r_DisplayName"), 0, True)
							End If
						End If

						sNameTwo = AlmeVo.xNullFunctions.sNull(drUnitData("r_InCareOf"), 0, True)
					End If

					Dim sTenantAccountNumber As String = GetAccountNumber(iClientID, CurBank, AlmeVo.xNullFunctions.sNull(drUnitData("AccountNumber"), 0, True), TAcctID, False)

					'Only end this unit if the end date is after the statement print date or blank/na
					'and don't end if the data hasn't been before.
					Dim bEnded As Boolean = False
					' The flag is set when any ACH row for the unit meets either date test; with
					' no ACH rows it stays False and is written as 0 in the IsEnded column.
					For Each drACHData As DataRow In ds.Tables("ACHDat").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True))
						If AlmeVo.xNullFunctions.dNull(drACHData("EndDate"), 0, True) >= curDate Or
				 AlmeVo.xNullFunctions.dNull(drACHData("EndDate"), 0, True) <= #1/1/2001# Then
							bEnded = True
						End If
					Next

					'***Info in table
					Dim decTransRunningTotal As Decimal = 0
					' Replaced on every call, so the caller receives only this statement's
					' transaction lines.
					arTransactions = New ArrayList
					Dim dtRunningDate As DateTime = prevDate

					' Ordering by SortOrder then Date puts the balance row (1) ahead of the detail
					' rows (2), so the running total starts from the opening balance before
					' charges and payments are applied.
					For Each drNewData As DataRow In ds.Tables("TransactionData").Select("ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(TAcctID, 1, True) & " AND UnitAccountID = " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True), "SortOrder, Date")

						Dim curTransaction As TransactionItem = Nothing
						Dim bInclude As Boolean = False

						Select Case AlmeVo.xNullFunctions.iNull(drNewData("SortOrder"), 0, True)
							Case 1 'balance info
								bInclude = True
								' In statement mode the balance row resets the running total to
								' its Amount. The "Previous Balance" item built here is not added
								' to arTransactions, because only Case 2 adds items. In invoice
								' mode the balance row is skipped and the total starts at 0.
								If pPrintAsInvoice = False Then
									decTransRunningTotal = AlmeVo.xNullFunctions.decNull(drNewData("Amount"), 0, True)
									'we don't want the opening balance as a current transaction, we only want the new running date
									'It'll be culled from our later grouping.
									're-implemting this, for no reason, because product opted not to actually implement the change
									'Opted to not create ARABs that aligned with what we were showing, so everything needs to continue
									'to operate as it currently does (v5.4 beta 5 at last article onsave)
									curTransaction = New TransactionItem
									curTransaction.TransactionDate = dtRunningDate
									curTransaction.Amount = AlmeVo.xNullFunctions.decNull(drNewData("Amount"), 0, True)
									curTransaction.Description = "Previous Balance"
									curTransaction.IsDebit = False
									curTransaction.RunningBalance = decTransRunningTotal
									Dim decTransTotalAmount As Decimal = AlmeVo.xNullFunctions.decNull(drNewData("Amount"), 0, True)
								End If

							Case 2
								' Invoice mode uses OpenAmount and statement mode uses Amount.
								' Example: running total 100, a charge of 50 gives a listed debit
								' with balance 150; a payment of -30 then gives 120. That credit
								' is listed in statement mode, but in invoice mode it is hidden
								' while still lowering the total. A zero amount is never listed.
								Dim decPrintingAmount As Decimal = IIf(pPrintAsInvoice, AlmeVo.xNullFunctions.decNull(drNewData("OpenAmount"), 0, True), AlmeVo.xNullFunctions.decNull(drNewData("Amount"), 0, True))
								'for invoicing, if we don't have an open amount to reference-- don't print!
								decTransRunningTotal += decPrintingAmount

								curTransaction = New TransactionItem
								curTransaction.TransactionDate = AlmeVo.xNullFunctions.dNull(drNewData("Date"), 0, True)
								curTransaction.Amount = decPrintingAmount
								curTransaction.Description = ClearStringOfSpecialChars(AlmeVo.xNullFunctions.sNull(drNewData("Description"), 0, True))
								curTransaction.RunningBalance = decTransRunningTotal
								If decPrintingAmount > 0 Then
									curTransaction.IsDebit = True
									bInclude = True
								ElseIf decPrintingAmount < 0 Then
									curTransaction.IsDebit = False
									bInclude = Not pPrintAsInvoice
								End If
								If bInclude And Not curTransaction Is Nothing Then
									arTransactions.Add(curTransaction)
								End If
						End Select
					Next

					' A percentage fee is used only when no fixed fee is set and the balance is
					' positive. Example: 1234.50 at 5 gives 61.725, which Math.Round's default
					' to-even rounding makes 61.72. The computed fee is reused in the scan line
					' and in the file columns.
					If LateAmountFixed = 0 And LateAmountPercentage > 0 And decTransRunningTotal > 0 Then
						LateAmountFixed = Math.Round(decTransRunningTotal * (LateAmountPercentage / 100), 2)
					End If

					'Generate Scan-line
					Dim sScanLine = ""
					' The scan line takes the raw remittance first and last names even when the
					' address fell back to the unit's, and it uses the bank's management company
					' ID.
					sScanLine = SharedObjects.Functions.BuildOCRLine(CurBank.MgmtCoID, ClientCode, sLockboxCode, sTenantAccountNumber, AlmeVo.xNullFunctions.sNull(drUnitData("r_LastName"), 0, True), AlmeVo.xNullFunctions.sNull(drUnitData("r_FirstName"), 0, True), sNameOne, decTransRunningTotal, LateAmountFixed, dueDate, dtLateDate, CurBank.ScanLineType)

					' Columns are positional, so every blank string keeps later columns aligned;
					' adding or removing an entry shifts everything after it, including the
					' transaction block.
					arFileItems = New ArrayList
					arFileItems.Add(curDate.ToShortDateString) 'Statement Statement Print Date
					arFileItems.Add(Date.Today.ToShortDateString) 'todays date
					arFileItems.Add(dueDate.ToShortDateString)  'DueDate
					arFileItems.Add(dtLateDate.ToShortDateString)          'Late Date
					arFileItems.Add(DaysLateForFeeCharge & " days")        'Days until late fee
					arFileItems.Add(decTransRunningTotal)                   'Total Amount Due
					arFileItems.Add(LateAmountFixed)                      'Late Fee Amount
					' With the example above, 1234.50 + 61.72 gives 1296.22 due if paid late.
					arFileItems.Add(decTransRunningTotal + LateAmountFixed) 'Total Amount Due If Late
					arFileItems.Add("")                                        'Client note 
					arFileItems.Add(sTenantAccountNumber)                                        'Property Account Number
					arFileItems.Add("")  'Tenant Account Number
					arFileItems.Add("")                                         'CompanyID?
					arFileItems.Add("")
					arFileItems.Add(sUnitNumber) 'Unitnumber
					arFileItems.Add("")
					' Each text column is cut to a fixed width: 60 for address lines and names, 20
					' for state, 10 for zip.
					arFileItems.Add(SharedObjects.Functions.Trunc(sCorresAddress1, 60))
					arFileItems.Add(SharedObjects.Functions.Trunc(sCorresAddress2, 60))
					arFileItems.Add(SharedObjects.Functions.Trunc(sCorresCity, 60)) 'city
					arFileItems.Add(SharedObjects.Functions.Trunc(sCorresState, 20)) 'state
					arFileItems.Add(SharedObjects.Functions.Trunc(sCorresZip, 10)) 'zipcode
					arFileItems.Add("") 'country
					arFileItems.Add("")                                         'cb_Route and acct
					arFileItems.Add(SharedObjects.Functions.Trunc(sNameOne, 60)) 'entity
					arFileItems.Add(SharedObjects.Functions.Trunc(sNameTwo, 60))
					arFileItems.Add(SharedObjects.Functions.Trunc(sAddress1, 60))                  'TmntAddress1
					arFileItems.Add(SharedObjects.Functions.Trunc(sAddress2, 60))                 'TmntAddress2
					arFileItems.Add("")
					arFileItems.Add(SharedObjects.Functions.Trunc(sCity, 60)) 'TmntCity
					arFileItems.Add(SharedObjects.Functions.Trunc(sState, 20)) 'TmntState
					arFileItems.Add(SharedObjects.Functions.Trunc(sZip, 10)) 'TmntZip
					arFileItems.Add("")
					arFileItems.Add(SharedObjects.Functions.Trunc(sCountry, 60)) 'TmntCountry
					arFileItems.Add("0") 'FmtPhone
					arFileItems.Add("0") 'FmtFax
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add(AlmeVo.xNullFunctions.sNull(drUnitData("Email1"), 0, True))
					arFileItems.Add("0") 'MailerID
					' Email1 is written into two separate columns.
					arFileItems.Add(AlmeVo.xNullFunctions.sNull(drUnitData("Email1"), 0, True))
					arFileItems.Add(IIf(bEnded, 1, 0)) 'IsEnded
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					' The client's legal name is preferred, falling back to the plain client name
					' when the legal name is blank, cut to 50 characters.
					arFileItems.Add(SharedObjects.Functions.Trunc(IIf(AlmeVo.xNullFunctions.sNull(drUnitData("ClientLegalName"), 0, True) = "", AlmeVo.xNullFunctions.sNull(drUnitData("ClientName"), 0, True), AlmeVo.xNullFunctions.sNull(drUnitData("ClientLegalName"), 0, True)).ToString, 50))
					'Management CO Info
					arFileItems.Add(SharedObjects.Functions.Trunc(AlmeVo.xNullFunctions.sNull(drUnitData("OfficialAddress1"), 0, True), 50))
					arFileItems.Add(SharedObjects.Functions.Trunc(AlmeVo.xNullFunctions.sNull(drUnitData("OfficialAddress2"), 0, True), 50))
					arFileItems.Add(SharedObjects.Functions.Trunc(AlmeVo.xNullFunctions.sNull(drUnitData("OfficialAddress3"), 0, True), 50))
					' City, state and zip are combined only when the city is non-blank, e.g.
					' "Springfield, IL  62701" with two spaces before the zip; otherwise the
					' column is empty.
					arFileItems.Add(SharedObjects.Functions.Trunc(IIf(AlmeVo.xNullFunctions.sNull(drUnitData("OfficialCity"), 0, True) <> "", AlmeVo.xNullFunctions.sNull(drUnitData("OfficialCity"), 0, True) & ", " & AlmeVo.xNullFunctions.sNull(drUnitData("OfficialState"), 0, True) & "  " & AlmeVo.xNullFunctions.sNull(drUnitData("OfficialZip"), 0, True), ""), 50)) ' City State Zip
					arFileItems.Add("") 'OfficialCountry
					arFileItems.Add(SharedObjects.Functions.Trunc(AlmeVo.xNullFunctions.sNull(drUnitData("OfficialPhone"), 0, True), 20)) 'OfficialPhone
					arFileItems.Add("") 'OfficialPhoneExtension
					arFileItems.Add(SharedObjects.Functions.Trunc(AlmeVo.xNullFunctions.sNull(drUnitData("OfficialFax"), 0, True), 20)) 'OfficialFax
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add(SharedObjects.Functions.Trunc(RemitAddress1, 50))
					arFileItems.Add(SharedObjects.Functions.Trunc(RemitAddress2, 50))
					' The remittance city line follows the same rule, built from the passed-in
					' remittance arguments rather than the unit row.
					arFileItems.Add(SharedObjects.Functions.Trunc(IIf(RemitCity <> "", RemitCity & ", " & RemitState & "  " & RemitZip, ""), 50))
					arFileItems.Add("") 'remit country
					arFileItems.Add("") 'client note string
					arFileItems.Add("") 'management company note
					arFileItems.Add("") 'AcctBal
					arFileItems.Add(sLockboxCode)
					arFileItems.Add(sLockboxCode)
					' This column uses the global management company ID, not the bank's ID used
					' for the scan line.
					arFileItems.Add(Globals.gMgmtCO.MgmtCoID)
					arFileItems.Add(SharedObjects.Functions.Trunc(sScanLine, 60))
					arFileItems.Add("") 'Message 1 message string
					arFileItems.Add("") 'Message 2 message string
					arFileItems.Add(1) 'Message Line 3
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					arFileItems.Add("")
					'Statement Transaction Data
					For iTrans As Integer = 0 To arTransactions.Count - 1
						Dim cTransaction As TransactionItem = DirectCast(arTransactions(iTrans), TransactionItem)
						arFileItems.Add(cTransaction.TransactionDate.Year.ToString & "-" & AlmeVo.xNullFunctions.Ensure2Digits(cTransaction.TransactionDate.Month) & "-" & AlmeVo.xNullFunctions.Ensure2Digits(cTransaction.TransactionDate.Day))
						arFileItems.Add(SharedObjects.Functions.Trunc(cTransaction.Description, 60))
						arFileItems.Add("") 'column does NOT exist, except on one section : )
						' A debit amount fills the first amount column and a credit fills the
						' second; the other one is left blank.
						arFileItems.Add(IIf(cTransaction.IsDebit, cTransaction.Amount, ""))
						arFileItems.Add(IIf(cTransaction.IsDebit, "", cTransaction.Amount))
						arFileItems.Add(cTransaction.RunningBalance)
						arFileItems.Add("") ' 'RentCode 
						arFileItems.Add("") ' 'Late Rent Code

					Next

					' This second zero check uses the replayed running total. That total can reach
					' zero even when the raw sum above did not, e.g. in invoice mode with no open
					' amounts.
					If decTransRunningTotal = 0 And ZeroBalanceStatements = False Then 'if they've already paid up with a busy program (can happen even if the core logic is correct) -- dont print : )
						bAddStatement = False
					End If

					' The range is inclusive: with dMin 10 and dMax 500, a total of 500 is kept
					' and a total of 5 is suppressed.
					If bLimit = True Then
						If decTransRunningTotal < dMin Or decTransRunningTotal > dMax Then
							bAddStatement = False
						End If
					End If
				End If

			Catch e As Exception
				' Failures here skip the iCount increment.
				eMsg = e.Message
				Return False
			End Try

			' Counts every call that reaches this point, including statements suppressed by the
			' zero or limit checks and calls where no unit row matched.
			iCount = iCount + 1

			Return True

		Catch ex As Exception
			' Logged as a fault and rethrown to the caller rather than turned into a False return.
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			Throw
		Finally
			sp.Stop()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sp.ElapsedMilliseconds, "AR.Statements.Generation")
		End Try
	End Function

#End Region



End Class
