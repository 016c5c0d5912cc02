' Writes a comma-separated coupon export file, one line per billable unit, with an optional QR
' payment link per line. The routine walks the client billing records in order and, for each,
' takes that record's indexed unit rows that are still unused. It computes each unit's coupon
' amount and folds in amounts from related billing records for the same account. A shared "Used"
' marker on the rows lets a row folded into an earlier record's line be skipped when its own
' record is reached. In partial mode the shared mPartialStartDate field is rewritten per unit, so
' later records start from the adjusted value.
Imports SharedObjects

Imports System.IO
Imports System.Reflection
Imports System.Text
Imports EO.Pdf
Imports AlmeVo
Imports LoggingService

Partial Public Class ClientCouponOutput
	Inherits ARoutput

#Region " File South Data Style Generation "
	''' <summary>
	''' Returns True once the file is written; any exception inside the work block instead puts its
	''' message in erMsg and returns False. The open file name is built from spath and the sFileName
	''' parameter.
	''' </summary>
	Private Function BuildFileSouthDataStyleQrCode(ByVal arCBR As ArrayList, ByVal bdoubleNames As Boolean, ByVal spath As String, ByVal sFileName As String, ByRef erMsg As String, ByVal couponTotals As Dictionary(Of Integer, Integer), ByVal indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow)), ByVal qrUrls As List(Of Common_Objects.QRRequest)) As Boolean
		MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "AR.Create Coupons", New Object() {arCBR, bdoubleNames, spath, sFileName, erMsg, couponTotals, indexedBillingRecords, qrUrls}, False)
		' Paired with the Finally block, so elapsed time is logged on success, failure and rethrow
		' alike.
		Dim sw = Stopwatch.StartNew()
		Try
			Try
				If File.Exists(sFileName) = True Then File.Delete(sFileName)
				' The stream is opened only when the first billing record is reached, and the path
				' is joined to sFileName only then, because fsOut is set right after.
				Dim fsOut As FileStream = Nothing ' empty out file so another process can't pick it up
				Dim writer As StreamWriter = Nothing
				Dim sFileRecord As String

				Dim totalUnitBillableSqft As Decimal = 0.0
				Dim totalNumOfCoupons As Integer = 0

				' Position of the current outer record in arCBR; the combine loop below scans only
				' from this index onward, and it is advanced after each outer record.
				Dim employee As Integer = 0

				For Each acctBillingRecord As ClientBillingRecord In arCBR
					If fsOut Is Nothing Then
						sFileName = spath & "\" & sFileName
						fsOut = New FileStream(sFileName, FileMode.Create, FileAccess.Write)
						writer = New StreamWriter(fsOut, New UTF8Encoding(True))
					End If

					' These values are set only for their own calculation type and keep their last
					' value across later records of other types.
					If acctBillingRecord.CalcType = -2 Then totalUnitBillableSqft = GeneratePerSFAmount(acctBillingRecord, indexedBillingRecords)
					If acctBillingRecord.CalcType = -1 Then totalNumOfCoupons = couponTotals(CType(xNullFunctions.iNull(acctBillingRecord.BillingRecordID, 0, True), Integer))

					' Rows already marked "Used" by an earlier combine pass are excluded here, so
					' no unit gets two lines. Ordering by AccountNumber fixes the output order
					' within a record.
					For Each thisUnit As DataRow In indexedBillingRecords(CType(xNullFunctions.iNull(acctBillingRecord.BillingRecordID, 1, True), Integer)).Where(Function(row) row("Used") Is DBNull.Value).OrderBy(Function(row) row("AccountNumber"))
						Dim nUniqueUnits As Integer = 0
						nUniqueUnits = mDS.Tables("ACH").Select("UnitAccountID = " & xNullFunctions.iNull(thisUnit("UnitAccountID"))).Length
						' A unit counts as ACH when it has ACH rows or, failing that, matches a
						' scheduled payment by account number; the fallback yields only 1 or 0.
						If nUniqueUnits = 0 Then nUniqueUnits = IIf(Common_Objects.Globals.MatchWithCynoViaAccountNumbers(xNullFunctions.sNull(thisUnit("AccountNumber")), acctBillingRecord.TAcctID, acctBillingRecord.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)

						' ACH units get a coupon line only when mIncludeACH is set; the column
						' near the end still flags them with "ACH".
						If mIncludeACH = True OrElse nUniqueUnits = 0 Then

							Dim FSRecords As New ArrayList()
							thisUnit("Used") = "X" ' flag row as being used
							FSRecords.Add(acctBillingRecord.SDINumber)
							Dim sTenantAcct As String = GetAccountNumber(acctBillingRecord.ClientID, xNullFunctions.bNull(thisUnit("RemoveTAcctExtension"), 0, True), xNullFunctions.sNull(thisUnit("AccountNumber")), acctBillingRecord.TAcctID)
							Dim sUnitNumber As String = ""
							sUnitNumber = xNullFunctions.sNull(thisUnit("UnitUnitNumber"))
							FSRecords.Add(sTenantAcct)
							' Both branches add exactly two name fields, so the column positions
							' that follow stay fixed.
							If bdoubleNames = False Then
								Dim sDispName As String = ""
								If xNullFunctions.sNull(thisUnit("DisplayName")) <> "" Then
									sDispName = xNullFunctions.sNull(thisUnit("DisplayName"))
								Else
									sDispName = xNullFunctions.sNull(thisUnit("FirstName1")) & " " & xNullFunctions.sNull(thisUnit("LastName1"))
								End If
								FSRecords.Add(sDispName.Trim)
								FSRecords.Add(xNullFunctions.sNull(thisUnit("InCareOf")))
							Else
								Dim sFullName1 As String = ""
								sFullName1 = xNullFunctions.sNull(thisUnit("FirstName1")) & " " & xNullFunctions.sNull(thisUnit("LastName1"))
								FSRecords.Add(sFullName1.Trim)
								FSRecords.Add(xNullFunctions.sNull(thisUnit("FirstName2")) & " " & xNullFunctions.sNull(thisUnit("LastName2")))
							End If
							FSRecords.Add(xNullFunctions.sNull(thisUnit("Address1")) & IIf(xNullFunctions.sNull(thisUnit("UnitNumber")) = "", "", " " & xNullFunctions.sNull(thisUnit("UnitNumber"))))
							FSRecords.Add(xNullFunctions.sNull(thisUnit("Address2")))
							FSRecords.Add(xNullFunctions.sNull(thisUnit("City")) & ", " & xNullFunctions.sNull(thisUnit("State")) & "  " & xNullFunctions.sNull(thisUnit("ZipCode")))
							FSRecords.Add(acctBillingRecord.FrequencyDigit)
							' Frequency digit, a constant 1, then the coupon count fill the next
							' three columns.
							FSRecords.Add(1)

							If mPartial = False Then
								FSRecords.Add(acctBillingRecord.NumberOfPays)
							Else
								Dim partialStartDate As Date = Date.MinValue
								Try
									' Uses the record's start day in the partial start month; a
									' day the month lacks (such as 31 in a 30-day month) throws
									' and falls back to the month's last day.
									partialStartDate = New DateTime(mPartialStartDate.Year, mPartialStartDate.Month, acctBillingRecord.StartDate.Day)
								Catch ex As Exception
									partialStartDate = New DateTime(mPartialStartDate.Year, mPartialStartDate.Month, Date.DaysInMonth(mPartialStartDate.Year, mPartialStartDate.Month))
								End Try
								' A day earlier than the partial start moves one month on, for
								' example day 5 against a partial start of day 10. A start on the
								' month's last day stays on the last day of the next month, such
								' as 30 becoming 31.
								If partialStartDate < mPartialStartDate Then
									Dim isEndOfMonth As Boolean = False
									If partialStartDate.Day = Date.DaysInMonth(partialStartDate.Year, partialStartDate.Month) Then isEndOfMonth = True
									partialStartDate = partialStartDate.AddMonths(1)
									If isEndOfMonth = True Then partialStartDate = New DateTime(partialStartDate.Year, partialStartDate.Month, Date.DaysInMonth(partialStartDate.Year, partialStartDate.Month))
								End If
								mPartialStartDate = partialStartDate
								' Counts months up to the earlier end date plus one day. A start
								' on day 1 and an end on the last day eleven months later becomes
								' the next day 1, giving 12.
								If mPartialEndDate > acctBillingRecord.EndDate Then
									FSRecords.Add(DateDiff(DateInterval.Month, mPartialStartDate, acctBillingRecord.EndDate.AddDays(1)))
								Else
									FSRecords.Add(DateDiff(DateInterval.Month, mPartialStartDate, mPartialEndDate.AddDays(1)))
								End If
							End If

							Dim amount As Decimal = 0.0
							' CalcType 0 is a flat amount; -1 splits the amount over the coupon
							' count, treating 0 as 1; -2 multiplies the per-square-foot rate by
							' the unit's BillableSQFT. -3 multiplies by the unit's BillingValue; a
							' positive type takes PercentValue percent of the amount.
							If acctBillingRecord.CalcType = 0 Then
								amount = Common_Objects.Globals.RoundCurrency(acctBillingRecord.Rounding, Math.Round(acctBillingRecord.Amount, 2))
							ElseIf acctBillingRecord.CalcType = -1 Then
								amount = Common_Objects.Globals.RoundCurrency(acctBillingRecord.Rounding, CType(acctBillingRecord.Amount / IIf(totalNumOfCoupons = 0, 1, totalNumOfCoupons), Decimal))
							ElseIf acctBillingRecord.CalcType = -2 Then
								amount = Common_Objects.Globals.RoundCurrency(acctBillingRecord.Rounding, CType(totalUnitBillableSqft * xNullFunctions.iNull(thisUnit("BillableSQFT")), Decimal))
							ElseIf acctBillingRecord.CalcType = -3 Then
								amount = Common_Objects.Globals.RoundCurrency(acctBillingRecord.Rounding, CType(acctBillingRecord.Amount * xNullFunctions.decNull(thisUnit("BillingValue")), Decimal))
							ElseIf acctBillingRecord.CalcType > 0 Then
								amount = Common_Objects.Globals.RoundCurrency(acctBillingRecord.Rounding, CType(Math.Round(acctBillingRecord.Amount * (xNullFunctions.decNull(thisUnit("PercentValue")) / 100), 2), Decimal))
							End If

							' Adds the amounts of any later record listed in this record's
							' BillingRecordIDs onto this unit's single line.
							For i = employee To arCBR.Count - 1
								Dim ar_CBR As ClientBillingRecord = arCBR.Item(i) ' get the acct billing record
								If acctBillingRecord.BillingRecordIDs.Contains(ar_CBR.BillingRecordID) Then
									'loop thru the billing records in the AcctCBR object and include the ones selected
									Dim tmpAmount As Decimal = 0.0
									Dim tmpTotalUnitBillableSqft As Decimal = 0.0
									Dim nTmpUniqueUnits As Integer = 0

									If ar_CBR.CalcType = -2 Then tmpTotalUnitBillableSqft = GeneratePerSFAmount(ar_CBR, indexedBillingRecords)
									If ar_CBR.CalcType = -1 Then nTmpUniqueUnits = couponTotals(CType(xNullFunctions.iNull(acctBillingRecord.BillingRecordID, 0, True), Integer))

									' Only rows for the same account, TAcctID and TACode as the
									' current unit are combined.
									For Each arow As DataRow In indexedBillingRecords(CType(xNullFunctions.iNull(ar_CBR.BillingRecordID, 1, True), Integer)).Where(Function(row) row("AccountNumber") = thisUnit.Item("AccountNumber") AndAlso row("TAcctID") = thisUnit.Item("TAcctID") AndAlso row("TACode") = thisUnit.Item("TACode")).OrderBy(Function(row) row("AccountNumber"))

										If ar_CBR.CalcType = 0 Then
											tmpAmount = ar_CBR.Amount
										ElseIf ar_CBR.CalcType = -1 Then
											tmpAmount = Common_Objects.Globals.RoundCurrency(ar_CBR.Rounding, CType(ar_CBR.Amount / IIf(nTmpUniqueUnits = 0, 1, nTmpUniqueUnits), Decimal))
										ElseIf ar_CBR.CalcType = -2 Then
											tmpAmount = Common_Objects.Globals.RoundCurrency(ar_CBR.Rounding, CType(tmpTotalUnitBillableSqft * xNullFunctions.iNull(thisUnit("BillableSQFT")), Decimal))
										ElseIf ar_CBR.CalcType = -3 Then
											tmpAmount = Common_Objects.Globals.RoundCurrency(ar_CBR.Rounding, CType(ar_CBR.Amount * xNullFunctions.decNull(thisUnit("BillingValue")), Decimal))
										ElseIf ar_CBR.CalcType > 0 Then
											tmpAmount = Common_Objects.Globals.RoundCurrency(ar_CBR.Rounding, CType(Math.Round(ar_CBR.Amount * (xNullFunctions.decNull(arow("PercentValue")) / 100), 2), Decimal))
										End If
										' Marking the row here stops the outer loop from emitting
										' it again when its own billing record comes up.
										arow("Used") = "X" ' this row will be combined with the 1st account billing record above.
										amount = amount + tmpAmount
									Next
								End If
							Next
							FSRecords.Add(amount)

							If mPartial = False Then
								FSRecords.Add(acctBillingRecord.FirstDueDate)
							Else
								FSRecords.Add(mPartialStartDate.ToShortDateString)
							End If


							' The remaining columns are fixed positions: mail code, "C", four
							' blanks, the ACH flag, the QR link, two blanks, the unit reference
							' and three blanks, giving 26 fields per line.
							FSRecords.Add(acctBillingRecord.MailCode)
							FSRecords.Add("C")
							FSRecords.Add("")
							FSRecords.Add("")
							FSRecords.Add("")
							FSRecords.Add("")

							FSRecords.Add(IIf(nUniqueUnits > 0, "ACH", ""))
							' The link is added only when the column's text is "true" in any
							' letter case; otherwise the column stays empty so positions do not
							' shift.
							If xNullFunctions.sNull(thisUnit("IncludeQRCodeStatements")).ToLower = "true" Then
								FSRecords.Add(GetAccountQrUrl(sTenantAcct, acctBillingRecord.ClientID, qrUrls))
							Else
								FSRecords.Add(String.Empty)
							End If
							FSRecords.Add("")
							FSRecords.Add("")

							FSRecords.Add("RE: " & xNullFunctions.sNull(thisUnit("UnitAddress1")) & IIf(sUnitNumber = "", "", "  " & sUnitNumber))
							FSRecords.Add("")
							FSRecords.Add("")
							FSRecords.Add("")

							sFileRecord = ""
							Dim nRecPtr As Integer = 0
							' Numbers and dates in the list are turned into strings by the loop
							' variable's implicit conversion before appendItem formats them;
							' commas go between fields only, not after the last.
							For Each sItem As String In FSRecords
								sFileRecord &= appendItem(sItem) & IIf(nRecPtr < FSRecords.Count - 1, ",", "")
								nRecPtr += 1
							Next
							writer.WriteLine(sFileRecord)
						End If
					Next
					employee = employee + 1
				Next
				writer.Flush()
				' An IOException while closing is swallowed, so the method still returns True.
				Try
					If fsOut Is Nothing = False Then
						fsOut.Flush()
						fsOut.Close()

						writer = Nothing
						fsOut = Nothing
					End If
				Catch ex As IOException
				End Try
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch faultEx As Exception
			MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), faultEx)
			' Logs the fault and rethrows the same exception to the caller.
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")
		End Try
	End Function
#End Region
End Class
