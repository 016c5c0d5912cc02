' Writes statement-style coupons as comma-separated lines to a writer that the caller supplies.
' For each client billing record, it walks that record's unused indexed data rows and writes one
' line per billing period. Each row it bills is stamped "Used", so linked records already folded
' into an earlier coupon are skipped later. The amount comes from the record's calc type, plus the
' amounts of linked records, with a late fee alongside. Partial-period fields narrow the date
' range. On failure the method returns False and puts the message in erMsg, and the Finally block
' logs the elapsed time.
Imports AlmeVo
Imports CommonObjects
Imports SharedObjects
Imports Common_Objects.Globals
Imports LoggingService

Partial Public Class ClientCouponOutput
	''' <summary>
	''' Returns True once every eligible row is written and the writer is flushed. The rows' "Used"
	''' column is changed in place, so the caller's indexedBillingRecords reflects what was billed.
	''' </summary>
	Private Function BuildFileLetterStreamStatementStyle(ByVal arCBR As ArrayList, ByVal bdoubleNames As Boolean, ByVal sw As System.IO.StreamWriter, ByRef erMsg As String, ByVal couponTotals As Dictionary(Of Integer, Integer), ByVal indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean
		Dim timedMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(timedMethod, "AR.Create Coupons", New Object() {arCBR, bdoubleNames, sw, erMsg, couponTotals, indexedBillingRecords}, False)
		Dim timer As Stopwatch = Stopwatch.StartNew()
		Try
			Try
				Dim totalPerSQFT As Decimal = Decimal.Zero
				Dim uCount As Integer = 0
				' Tracks the index of cbr within arCBR, so the linked-record scan below starts at
				' the current record and never looks back.
				Dim start As Integer = 0

				For Each cbr As SharedObjects.ClientBillingRecord In arCBR
					' Aligns the partial start to this record's billing day within the partial
					' start month.
					If mPartial Then
						Dim effStartDate As Date = Date.MinValue
						Try
							effStartDate = New Date(mPartialStartDate.Year, mPartialStartDate.Month, cbr.StartDate.Day)
						Catch ex As Exception
							' Reached when the billing day does not exist in that month, for
							' example day 31 in April, which becomes April 30.
							effStartDate = New Date(mPartialStartDate.Year, mPartialStartDate.Month, Date.DaysInMonth(mPartialStartDate.Year, mPartialStartDate.Month))
						End Try
						' A billing day that falls before the partial start moves to the next
						' month. For example, a partial start of Mar 20 with day 15 gives Mar 15,
						' which becomes Apr 15.
						If (effStartDate < mPartialStartDate) Then
							Dim isEndOfMonth As Boolean = False
							If (effStartDate.Day = Date.DaysInMonth(effStartDate.Year, effStartDate.Month)) Then
								isEndOfMonth = True
							End If
							effStartDate = effStartDate.AddMonths(1)
							' A last-of-month date stays last-of-month, so Apr 30 advances to May
							' 31, not May 30.
							If isEndOfMonth Then
								effStartDate = New Date(effStartDate.Year, effStartDate.Month, Date.DaysInMonth(effStartDate.Year, effStartDate.Month))
							End If
						End If
						' Overwrites the shared field, so later records and the period window
						' below both start from this adjusted date.
						mPartialStartDate = effStartDate
					End If
					If cbr.CalcType = -2 Then
						totalPerSQFT = GeneratePerSFAmount(cbr, indexedBillingRecords)
					End If
					If cbr.CalcType = -1 Then
						' Number of coupons for this record, used below to split its amount
						' evenly.
						uCount = couponTotals.Item(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID))
					End If
					' Only rows not yet stamped "Used" are billed, in account-number order. A
					' record ID missing from either dictionary throws and ends the run with False.
					For Each currentBillingRecordRow As DataRow In indexedBillingRecords.Item(xNullFunctions.iNull(cbr.BillingRecordID, 1)).Where(Function(row) row("Used") Is DBNull.Value).OrderBy(Function(row) row("AccountNumber"))
						Dim lbCode As String = sNull(currentBillingRecordRow("LockboxCode"))
						' When several VPC rows match, the last one's lockbox code wins.
						Dim vpcrows() As DataRow = mDS.Tables("VPC").Select("GroupID = " & iNull(currentBillingRecordRow("GroupID"), 1) & " AND TAcctID = " & iNull(cbr.TAcctID, 1))
						For Each vpcRow As DataRow In vpcrows
							lbCode = sNull(vpcRow("LockboxCode"))
						Next
						Dim ACHIsTrue As Integer = 0
						' Unless ACH payers are included, rows with an ACH entry or a matching
						' scheduled payment are skipped entirely and stay unused.
						If Not mIncludeACH Then
							ACHIsTrue = mDS.Tables("ACH").Select("UnitAccountID = " & iNull(currentBillingRecordRow("UnitAccountID"))).Length
							If ACHIsTrue = 0 Then
								ACHIsTrue = IIf(MatchWithCynoViaAccountNumbers(sNull(currentBillingRecordRow("AccountNumber")), cbr.TAcctID, cbr.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
							End If
						End If
						If ACHIsTrue = 0 Then
							Dim logmsg As ArrayList = New ArrayList()
							Dim cnt As Integer = 0
							Dim accountnumber As String = GetAccountNumber(cbr.ClientID, bNull(currentBillingRecordRow("RemoveTAcctExtension"), 0, True), sNull(currentBillingRecordRow("AccountNumber")), cbr.TAcctID)

							' Stamped before the linked-record scan, so this row cannot be picked
							' up again as a linked row.
							currentBillingRecordRow("Used") = "X"
							logmsg.Add(accountnumber)
							logmsg.Add(accountnumber)

							logmsg.Add(iNull(currentBillingRecordRow("ClientID")))
							Dim recipientName As String = ""
							Dim inCareOfLine As String = sNull(currentBillingRecordRow("InCareOf"))
							' In double-name mode, the second owner's name replaces the in-care-of
							' line.
							If bdoubleNames Then
								If sNull(currentBillingRecordRow("Entity")) <> "" Then
									recipientName = sNull(currentBillingRecordRow("Entity"))
								Else
									recipientName = sNull(currentBillingRecordRow("FirstName1")) & " " & sNull(currentBillingRecordRow("LastName1"))
								End If
								inCareOfLine = sNull(currentBillingRecordRow("FirstName2")) & " " & sNull(currentBillingRecordRow("LastName2"))
							Else
								If sNull(currentBillingRecordRow("DisplayName")) <> "" Then
									recipientName = sNull(currentBillingRecordRow("DisplayName"))
								Else
									recipientName = sNull(currentBillingRecordRow("FirstName1")) & " " & sNull(currentBillingRecordRow("LastName1"))
								End If
								inCareOfLine = sNull(currentBillingRecordRow("InCareOf"))
							End If
							logmsg.Add(recipientName)

							Dim unitNumber As String = ""
							unitNumber = sNull(currentBillingRecordRow("UnitUnitNumber"))
							logmsg.Add("RE: " & sNull(currentBillingRecordRow("UnitAddress1")) & IIf(unitNumber = "", "", " " & unitNumber))
							logmsg.Add(recipientName)

							Dim addr1 As String = sNull(currentBillingRecordRow("Address1"))
							Dim addr2 As String = sNull(currentBillingRecordRow("Address2"))
							Dim city As String = sNull(currentBillingRecordRow("City"))
							Dim state As String = sNull(currentBillingRecordRow("State"))
							Dim zip As String = sNull(currentBillingRecordRow("ZipCode"))
							Dim country As String = sNull(currentBillingRecordRow("Country"))

							' With no mailing address lines, the whole unit address is used
							' instead, with its unit number appended after " # ".
							If addr1 = "" AndAlso addr2 = "" Then
								addr1 = sNull(currentBillingRecordRow("UnitAddress1"))
								addr2 = sNull(currentBillingRecordRow("UnitAddress2"))
								city = sNull(currentBillingRecordRow("UnitCity"))
								state = sNull(currentBillingRecordRow("UnitState"))
								zip = sNull(currentBillingRecordRow("UnitZipCode"))
								country = sNull(currentBillingRecordRow("UnitCountry"))
								If sNull(currentBillingRecordRow("UnitUnitNumber")) <> "" Then
									addr1 = addr1 & " # " & sNull(currentBillingRecordRow("UnitUnitNumber"))
								End If
							ElseIf sNull(currentBillingRecordRow("UnitNumber")) <> "" Then
								addr1 = addr1 & " # " & sNull(currentBillingRecordRow("UnitNumber"))
							End If
							logmsg.Add(inCareOfLine)
							logmsg.Add(addr1)
							logmsg.Add(addr2)
							logmsg.Add(city & ", " & state & "  " & zip)
							logmsg.Add(sNull(currentBillingRecordRow("Email1")))
							logmsg.Add("") ' placeholder for ImageFilepath
							logmsg.Add(sNull(currentBillingRecordRow("MgmtCoID")))
							logmsg.Add(lbCode)
							Dim amt As Decimal = 0.0
							' Worked example for calc type greater than zero: an Amount of 1200
							' with a PercentValue of 12.5 gives 150.00 before currency rounding.
							' Calc type -1 divides by the coupon count, treating 0 as 1.
							If cbr.CalcType = 0 Then
								amt = RoundCurrency(cbr.Rounding, System.Math.Round(cbr.Amount, 2))
							ElseIf cbr.CalcType = -1 Then
								amt = RoundCurrency(cbr.Rounding, cbr.Amount / IIf(uCount = 0, 1, uCount))
							ElseIf cbr.CalcType = -2 Then
								amt = RoundCurrency(cbr.Rounding, (totalPerSQFT * iNull(currentBillingRecordRow("BillableSQFT"))))
							ElseIf cbr.CalcType = -3 Then
								amt = RoundCurrency(cbr.Rounding, cbr.Amount * decNull(currentBillingRecordRow("BillingValue")))
							ElseIf cbr.CalcType > 0 Then
								amt = RoundCurrency(cbr.Rounding, Math.Round(cbr.Amount * (decNull(currentBillingRecordRow("PercentValue")) / 100), 2))
							End If
							' Every record in cbr.BillingRecordIDs, at this position or later,
							' adds its per-row amounts to this coupon.
							For i As Integer = start To arCBR.Count - 1
								Dim ocbr As SharedObjects.ClientBillingRecord = CType(arCBR(i), SharedObjects.ClientBillingRecord)
								If cbr.BillingRecordIDs.Contains(ocbr.BillingRecordID) Then
									Dim nextamt As Decimal = 0.0
									Dim totalNextPerSQFT As Decimal = Decimal.Zero
									Dim nextuCount As Integer = 0
									If ocbr.CalcType = -2 Then
										totalNextPerSQFT = GeneratePerSFAmount(ocbr, indexedBillingRecords)
									End If
									If ocbr.CalcType = -1 Then
										nextuCount = couponTotals.Item(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID))
									End If
									' Each unused row of the linked record adds one amount, then
									' is stamped "Used". When the outer loop reaches that record,
									' it therefore writes no coupons for those rows.
									For Each rowB As DataRow In indexedBillingRecords.Item(xNullFunctions.iNull(ocbr.BillingRecordID, 1)).Where(Function(row) row("Used") Is DBNull.Value).OrderBy(Function(row) row("AccountNumber"))
										If ocbr.CalcType = 0 Then
											nextamt = ocbr.Amount
										ElseIf ocbr.CalcType = -1 Then
											nextamt = RoundCurrency(ocbr.Rounding, ocbr.Amount / IIf(nextuCount = 0, 1, nextuCount))
										ElseIf ocbr.CalcType = -2 Then
											nextamt = RoundCurrency(ocbr.Rounding, (totalNextPerSQFT * iNull(currentBillingRecordRow("BillableSQFT"))))
										ElseIf ocbr.CalcType = -3 Then
											nextamt = RoundCurrency(ocbr.Rounding, ocbr.Amount * decNull(currentBillingRecordRow("BillingValue")))
										ElseIf ocbr.CalcType > 0 Then
											nextamt = RoundCurrency(ocbr.Rounding, Math.Round(ocbr.Amount * (decNull(rowB("PercentValue")) / 100), 2))
										End If
										rowB("Used") = "X"
										amt += nextamt
									Next
								End If
							Next

							Dim feeTemp As Integer = iNull(currentBillingRecordRow("StatementLateDays"))
							Dim feeAmt As Decimal = decNull(currentBillingRecordRow("StatementLateFee"))
							Dim feePercentage As Decimal = decNull(currentBillingRecordRow("LateFeePercentage"))
							' A zero late-day setting on the row means all three fee settings fall
							' back to the management company defaults.
							If feeTemp = 0 Then
								feeTemp = Globals.gMgmtCo.DefaultStatementLateDay
								feeAmt = Globals.gMgmtCo.DefaultStatementFixedLateFee
								feePercentage = Globals.gMgmtCo.DefaultStatementPercentageLateFee
							End If
							' A percentage replaces the fixed fee. For example, 5 percent of
							' 250.00 gives 12.50.
							If feePercentage > 0 Then
								feeAmt = Math.Round(amt * (feePercentage / 100), 2)
							End If
							logmsg.Add(amt)
							logmsg.Add(feeAmt)
							' Remembers the index of the due-date slot; the thru-date slot is the
							' next one. Both are rewritten for each period below.
							cnt = logmsg.Count
							logmsg.Add("") ' placeholder for DueDate
							logmsg.Add("") ' PLACEHOLDER FOR THRUDATE
							Dim rEntity As String = ""
							' Any exception while reading the r_ columns is ignored, leaving
							' rEntity as far as it was read.
							Try
								rEntity = sNull(currentBillingRecordRow("r_Entity"))
								If rEntity = "" Then rEntity = sNull(currentBillingRecordRow("r_DisplayName"))
							Catch ex As Exception
							End Try
							' OCR line
							Dim ocrline As String = ""
							' Built once per row using today's dates, so every period line for
							' this row carries the same OCR line.
							ocrline = BuildOCRLine(sNull(currentBillingRecordRow("MgmtCoID")), sNull(currentBillingRecordRow("ClientCode")), lbCode, accountnumber, sNull(currentBillingRecordRow("LastName1")), sNull(currentBillingRecordRow("FirstName1")), rEntity, amt, feeAmt, Date.Today, Date.Today, iNull(currentBillingRecordRow("ScanLineType")))
							logmsg.Add(ocrline)
							logmsg.Add(sNull(currentBillingRecordRow("LegalName")))
							logmsg.Add(sNull(currentBillingRecordRow("OfficialAddress1")))
							logmsg.Add(sNull(currentBillingRecordRow("OfficialAddress2")))
							logmsg.Add(sNull(currentBillingRecordRow("OfficialAddress3")))
							logmsg.Add("")
							logmsg.Add((IIf(sNull(currentBillingRecordRow("OfficialCity")) <> "", sNull(currentBillingRecordRow("OfficialCity")) & ", " & sNull(currentBillingRecordRow("OfficialState")) & "  " & sNull(currentBillingRecordRow("OfficialZip")), "")))
							logmsg.Add(sNull(currentBillingRecordRow("OfficialPhone")))
							logmsg.Add(sNull(currentBillingRecordRow("OfficialFax")))
							logmsg.Add(sNull(currentBillingRecordRow("RemitAddress1")))
							logmsg.Add(sNull(currentBillingRecordRow("RemitAddress2")))
							logmsg.Add("")
							logmsg.Add("")

							logmsg.Add((IIf(sNull(currentBillingRecordRow("RemitCity")) <> "", sNull(currentBillingRecordRow("RemitCity")) & ", " & sNull(currentBillingRecordRow("RemitState")) & "  " & sNull(currentBillingRecordRow("RemitZip")), "")))
							logmsg.Add(sNull(currentBillingRecordRow("OfficialAddress1")))
							logmsg.Add(sNull(currentBillingRecordRow("OfficialAddress2")))
							logmsg.Add(sNull(currentBillingRecordRow("OfficialAddress3")))
							logmsg.Add("")
							logmsg.Add((IIf(sNull(currentBillingRecordRow("OfficialCity")) <> "", sNull(currentBillingRecordRow("OfficialCity")) & ", " & sNull(currentBillingRecordRow("OfficialState")) & "  " & sNull(currentBillingRecordRow("OfficialZip")), "")))
							Dim thisDate As Date = cbr.StartDate
							' One day past EndDate, so the loop below includes EndDate itself.
							Dim newEndDate As Date = cbr.EndDate.AddDays(1)

							' In partial mode, the window is clipped to the partial start and
							' partial end dates, with the end kept inclusive.
							If mPartial Then
								If (mPartialStartDate > thisDate) Then
									thisDate = mPartialStartDate
								End If
								If (mPartialEndDate < newEndDate) Then
									newEndDate = mPartialEndDate.AddDays(1)
								End If
							End If
							' Writes one line per period. For example, a start of Jan 15, an end
							' of Dec 31 and a quarterly frequency give Jan 15, Apr 15, Jul 15 and
							' Oct 15.
							While (thisDate < newEndDate)
								logmsg(cnt) = FormatPaddedDate(thisDate)
								' The thru date is the period date plus the row's own
								' StatementLateDays value.
								logmsg(cnt + 1) = FormatPaddedDate(thisDate.AddDays(iNull(currentBillingRecordRow("StatementLateDays"))))
								Dim s As String = ""
								Dim counter As Integer = 0
								For Each fld As String In logmsg
									' Each field goes through appendItem and is joined with
									' commas, with no comma after the last field.
									s &= appendItem(fld) & IIf(counter < (logmsg.Count - 1), ",", "")
									counter += 1
								Next
								sw.WriteLine(s)
								' Only these four frequencies move thisDate forward.
								Select Case cbr.Frequency
									Case Enums.Frequencies.Annually
										thisDate = thisDate.AddMonths(12)
									Case Enums.Frequencies.Monthly
										thisDate = thisDate.AddMonths(1)
									Case Enums.Frequencies.Quarterly
										thisDate = thisDate.AddMonths(3)
									Case Enums.Frequencies.SemiAnnually
										thisDate = thisDate.AddMonths(6)
								End Select
							End While
						End If
					Next
					start += 1
				Next
				' Only flushed here; the writer stays open for the caller.
				sw.Flush()
			Catch ex As Exception
				' Any failure stops processing. Rows already stamped "Used" and lines already
				' written remain.
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch logEx As Exception
			MethodTimeLogger.Fault(timedMethod, logEx)
			Throw
		Finally
			timer.Stop()
			MethodTimeLogger.Log(timedMethod, timer.ElapsedMilliseconds, "AR.Create Coupons")
		End Try
	End Function
End Class
