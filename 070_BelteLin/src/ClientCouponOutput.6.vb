' Writes one comma-separated coupon line to the caller's writer for each eligible account row of
' each client billing record. Account rows come from indexedBillingRecords, keyed by billing
' record ID. They are visited in account-number order while their Used column is still DBNull, and
' each row that is written, or folded into another row's amount, is stamped "X" so later passes
' skip it. CalcType picks how the amount is worked out, with couponTotals giving the divisor for
' split totals and GeneratePerSFAmount giving the square-foot rate. In partial mode the shared
' mPartialStartDate is moved forward for each record and drives the start date and pay count
' columns.
Imports SharedObjects
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Data.SqlClient
Imports CommonClasses.Business_Event.Business_Event
Imports Common_Objects.Globals

Partial Public Class ClientCouponOutput


    ''' <summary>
    ''' Returns True once every record has been processed and the writer flushed. Any exception
    ''' inside the loop stops output at that point, leaves the lines already written in the writer,
    ''' puts the exception message in erMsg and returns False. Every record with CalcType -1 needs a
    ''' couponTotals entry, and every record needs an indexedBillingRecords entry for its ID (1 when
    ''' the ID is null), or the lookup throws and the method returns False.
    ''' </summary>
    Private Function BuildFileLetterStreamStyle( _
         ByVal arCBR As System.Collections.ArrayList, _
         ByVal bdoubleNames As Boolean, _
         ByVal sw As StreamWriter, _
         ByRef erMsg As String, _
         ByVal couponTotals As Dictionary(Of Integer, Integer), _
         ByVal indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean
        ' Entry logging and the stopwatch bracket the whole call, and the Finally block logs the
        ' elapsed milliseconds under the same label even when the method fails.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Create Coupons", New Object() {arCBR, bdoubleNames, sw, erMsg, couponTotals, indexedBillingRecords}, False)
        Dim benchmark As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                '==========================================
                Dim sLockboxCode As String
                Dim rVPC() As DataRow
                Dim iACHCount As Integer
                Dim sAccountNumber As String
                Dim sName1 As String
                Dim sName2 As String
                Dim sAddress1 As String
                Dim sAddress2 As String
                Dim sCity As String
                Dim sState As String
                Dim sZipCode As String
                Dim sCountry As String
                Dim iStatementLateDays As Int32
                Dim dblStatementFixedLateFee As Decimal
                Dim dblStatementPercentageLateFee As Decimal
                Dim sEntity, strLockboxCode As String
                Dim iPays As Int32
                Dim sRemittanceInfo1 As String
                '==========================================
                Dim dblPerSQFTValue As Decimal = New Decimal()
                Dim iTotalCouponValue As Integer = 0
                ' nCount follows the current record's position in arCBR, so the linked-record scan
                ' below starts at this record and never looks at earlier ones.
                Dim nCount As Integer = 0
                Dim iWordPos As Integer

                For Each cbrClientBilling As ClientBillingRecord In arCBR

                    ''Commericial Partials
                    'Return to first full month
                    If mPartial Then
                        ' Moves the partial start to the first date on or after it that falls on
                        ' this record's billing day of month. Example: with the partial start on
                        ' the 20th and a billing start day of 5, the 5th of the same month is
                        ' earlier, so the date advances to the 5th of the next month. A day past
                        ' the month's end, such as 31 in a 30-day month, makes the constructor
                        ' throw, and the day is capped to the last of the month.
                        Dim mpStartDate As DateTime = DateTime.MinValue
                        Try
                            mpStartDate = New DateTime(mPartialStartDate.Year, mPartialStartDate.Month, cbrClientBilling.StartDate.Day)
                        Catch ex As Exception
                            'febuary
                            mpStartDate = New DateTime(mPartialStartDate.Year, mPartialStartDate.Month, DateTime.DaysInMonth(mPartialStartDate.Year, mPartialStartDate.Month))
                        End Try
                        If mpStartDate < mPartialStartDate Then
                            Dim monthStartCheck As Boolean = False
                            'Its only because the date was capped in when setting mpStartDate
                            If mpStartDate.Day = DateTime.DaysInMonth(mpStartDate.Year, mpStartDate.Month) Then
                                monthStartCheck = True
                            End If
                            mpStartDate = mpStartDate.AddMonths(1)
                            If monthStartCheck Then
                                mpStartDate = New DateTime(mpStartDate.Year, mpStartDate.Month, DateTime.DaysInMonth(mpStartDate.Year, mpStartDate.Month))
                            End If
                        End If
                        ' The result is written back to the shared field, so each later record
                        ' starts from this record's adjusted date rather than the original partial
                        ' start.
                        mPartialStartDate = mpStartDate
                    End If

                    ' The per-square-foot rate is computed once per record and multiplied by each
                    ' account row's BillableSQFT in the amount step.
                    If (cbrClientBilling.CalcType = -2) Then
                        'if total amount is based on SF find a better way to spread out the coupon values
                        dblPerSQFTValue = GeneratePerSFAmount(cbrClientBilling, indexedBillingRecords)
                    End If

                    If cbrClientBilling.CalcType = -1 Then
                        ' This is the divisor for splitting Amount across coupons. A missing key
                        ' throws, and the inner handler turns that into a False return.
                        iTotalCouponValue = couponTotals(iNull(cbrClientBilling.BillingRecordID))
                    End If

                    Dim billingRecords = indexedBillingRecords(iNull(cbrClientBilling.BillingRecordID, 1))
                    ' Order By buffers the filtered rows when enumeration begins, so rows marked
                    ' Used during this loop stay in it. The Used filter only takes effect on
                    ' enumerations that start later.
                    For Each drVPC As DataRow In (From row In billingRecords Where row("Used") Is DBNull.Value Order By row("AccountNumber"))
                        sLockboxCode = sNull(drVPC("LockboxCode"))
                        rVPC = mDS.Tables("VPC").Select("GroupID = " & iNull(drVPC("GroupID"), 1) & " AND TAcctID = " & iNull(cbrClientBilling.TAcctID, 1))

                        ' Each matching VPC row overwrites the code, so the last match wins; the
                        ' account row's own LockboxCode is kept only when nothing matches.
                        For iVPC As Integer = 0 To rVPC.Length - 1
                            sLockboxCode = sNull(rVPC(iVPC)("LockboxCode"))
                        Next

                        ' The count is reset for each row so that, when ACH is included, an
                        ' earlier account's count cannot suppress this one.
                        iACHCount = 0
                        ' With ACH excluded, an account that has an ACH row for its unit account,
                        ' or that matches a scheduled CynoVia payment, gets no coupon, and its row
                        ' is left unused.
                        If mIncludeACH = False Then
                            iACHCount = mDS.Tables("ACH").Select("UnitAccountID = " & iNull(drVPC("UnitAccountID"))).Length
                            If iACHCount = 0 Then iACHCount = IIf(MatchWithCynoViaAccountNumbers(sNull(drVPC("AccountNumber")), cbrClientBilling.TAcctID, cbrClientBilling.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
                        End If
                        If iACHCount = 0 Then
                            Dim arWords As New ArrayList
                            sAccountNumber = GetAccountNumber(cbrClientBilling.ClientID, bNull(drVPC("RemoveTAcctExtension")), sNull(drVPC("AccountNumber")), cbrClientBilling.TAcctID)
                            'Mark this account # as "Filled" so we don't attempt to double process it.
                            drVPC("Used") = "X"

                            '=========================================================================
                            'Name
                            sName1 = ""
                            sName2 = ""

                            ' With two names, both owners fill the two name lines. Otherwise the
                            ' display name, or first plus last name, is used, and the second line
                            ' carries "C/O:" only when an in-care-of value exists.
                            If bdoubleNames Then
                                sName1 = sNull(drVPC("FirstName1")) & " " & sNull(drVPC("LastName1"))
                                sName2 = sNull(drVPC("FirstName2")) & " " & sNull(drVPC("LastName2"))
                            Else
                                If sNull(drVPC("DisplayName")) <> "" Then
                                    sName1 = sNull(drVPC("DisplayName"))
                                Else
                                    sName1 = sNull(drVPC("FirstName1")) & " " & sNull(drVPC("LastName1"))
                                End If
                                If sNull(drVPC("InCareOf")) <> "" Then
                                    sName2 = "C/O: " & sNull(drVPC("InCareOf"))
                                End If
                            End If

                            '=========================================================================
                            'Address 
                            'Do not offer a "secondLine," what if we want to "knock off" first part of address
                            'instead of blocklock?
                            sAddress1 = sNull(drVPC("Address1"))
                            sAddress2 = sNull(drVPC("Address2"))
                            sCity = sNull(drVPC("City"))
                            sState = sNull(drVPC("State"))
                            sZipCode = sNull(drVPC("ZipCode"))
                            sCountry = sNull(drVPC("Country"))

                            ' Only when both mailing lines are blank does the unit's own address
                            ' replace all six fields; the unit number is appended with " # " from
                            ' whichever set is used.
                            If sAddress1 = "" AndAlso sAddress2 = "" Then
                                sAddress1 = sNull(drVPC("UnitAddress1"))
                                sAddress2 = sNull(drVPC("UnitAddress2"))
                                sCity = sNull(drVPC("UnitCity"))
                                sState = sNull(drVPC("UnitState"))
                                sZipCode = sNull(drVPC("UnitZipCode"))
                                sCountry = sNull(drVPC("UnitCountry"))
                                If sNull(drVPC("UnitUnitNumber")) <> "" Then
                                    sAddress1 &= " # " & sNull(drVPC("UnitUnitNumber"))
                                End If
                            Else
                                If sNull(drVPC("UnitNumber")) <> "" Then
                                    sAddress1 &= " # " & sNull(drVPC("UnitNumber"))
                                End If
                            End If

                            '*****************************************************************
                            'Amount
                            If (True) Then
                                Dim dblAmount As Decimal = 0
                                ' Example amounts, before RoundCurrency: CalcType -1 with Amount
                                ' 1200 and a coupon total of 12 gives 100, and a zero total is
                                ' treated as 1. A positive type with Amount 500 and PercentValue
                                ' 10 gives 50.00. CalcType -3 multiplies Amount by the row's
                                ' BillingValue. Negative types other than -1, -2 and -3 leave 0.
                                If cbrClientBilling.CalcType = 0 Then
                                    'Full Amount
                                    dblAmount = RoundCurrency(cbrClientBilling.Rounding, Math.Round(cbrClientBilling.Amount, 2))
                                ElseIf cbrClientBilling.CalcType = -1 Then
                                    dblAmount = RoundCurrency(cbrClientBilling.Rounding, CDec(cbrClientBilling.Amount / IIf(iTotalCouponValue = 0, 1, iTotalCouponValue)))
                                ElseIf (cbrClientBilling.CalcType = -2) Then  'Per sqaure foot method...
                                    dblAmount = RoundCurrency(cbrClientBilling.Rounding, CDec(dblPerSQFTValue * iNull(drVPC("BillableSQFT"))))
                                ElseIf cbrClientBilling.CalcType = -3 Then 'BillingValue flag...
                                    dblAmount = RoundCurrency(cbrClientBilling.Rounding, (decNull(drVPC("BillingValue")) * cbrClientBilling.Amount))
                                ElseIf cbrClientBilling.CalcType > 0 Then 'Percentage of a line item value flag...
                                    dblAmount = RoundCurrency(cbrClientBilling.Rounding, Math.Round(cbrClientBilling.Amount * (decNull(drVPC("PercentValue")) / 100), 2))
                                End If
                                Dim rClientBillingRecord As DataRow
                                ' Records from this position onward whose ID is listed in this
                                ' record's BillingRecordIDs are folded into the same coupon
                                ' amount.
                                For iWordPos = nCount To arCBR.Count - 1
                                    Dim tBillingRecord = CType(arCBR(iWordPos), ClientBillingRecord)

                                    If cbrClientBilling.BillingRecordIDs.Contains(tBillingRecord.BillingRecordID) Then
                                        Dim amnt As Decimal = 0
                                        Dim dblTrackPerSQFTValue As Decimal = 0
                                        Dim iTotalLineItemValue As Integer = 0
                                        If tBillingRecord.CalcType = -2 Then
                                            dblTrackPerSQFTValue = GeneratePerSFAmount(tBillingRecord, indexedBillingRecords)
                                        End If

                                        If tBillingRecord.CalcType = -1 Then
                                            ' The divisor is read from couponTotals under the
                                            ' outer record's ID, not under the linked record's ID.
                                            iTotalLineItemValue = couponTotals(iNull(cbrClientBilling.BillingRecordID))
                                        End If

                                        billingRecords = indexedBillingRecords(iNull(tBillingRecord.BillingRecordID, 1))
                                        ' Every still-unused row of the linked record is added and
                                        ' then marked Used. Square-foot and billing-value types
                                        ' take their multiplier from the outer account row drVPC,
                                        ' while percentage types read the linked row's
                                        ' PercentValue.
                                        For Each rClientBillingRecord In (From row In billingRecords Where row("Used") Is DBNull.Value Order By row("AccountNumber"))
                                            If tBillingRecord.CalcType = 0 Then
                                                ' CalcType 0 here adds Amount as it stands, without
                                                ' the RoundCurrency and two-decimal rounding applied
                                                ' to the outer record's full amount.
                                                amnt = tBillingRecord.Amount
                                            ElseIf tBillingRecord.CalcType = -1 Then
                                                amnt = RoundCurrency(tBillingRecord.Rounding, CDec(tBillingRecord.Amount / IIf(iTotalLineItemValue = 0, 1, iTotalLineItemValue)))
                                            ElseIf (tBillingRecord.CalcType = -2) Then  'Per sqaure foot method...
                                                amnt = RoundCurrency(tBillingRecord.Rounding, CDec(dblTrackPerSQFTValue * iNull(drVPC("BillableSQFT"))))
                                            ElseIf tBillingRecord.CalcType = -3 Then 'BillingValue flag...
                                                amnt = RoundCurrency(tBillingRecord.Rounding, tBillingRecord.Amount * decNull(drVPC("BillingValue")))
                                            ElseIf tBillingRecord.CalcType > 0 Then 'Percentage of a line item value flag...
                                                amnt = RoundCurrency(tBillingRecord.Rounding, Math.Round(tBillingRecord.Amount * (decNull(rClientBillingRecord("PercentValue")) / 100), 2))
                                            End If
                                            rClientBillingRecord("Used") = "X"
                                            dblAmount += amnt
                                        Next rClientBillingRecord
                                    End If
                                Next

                                '=========================================================================
                                'Late days, fee
                                iStatementLateDays = iNull(drVPC("StatementLateDays"))
                                dblStatementFixedLateFee = decNull(drVPC("StatementLateFee"))
                                dblStatementPercentageLateFee = decNull(drVPC("LateFeePercentage"))
                                If iStatementLateDays = 0 Then
                                    iStatementLateDays = gMgmtCo.DefaultStatementLateDay
                                    dblStatementFixedLateFee = gMgmtCo.DefaultStatementFixedLateFee
                                    dblStatementPercentageLateFee = gMgmtCo.DefaultStatementPercentageLateFee
                                End If
                                ' A percentage overrides the fixed fee and is taken on the final
                                ' amount, including linked records. For example, 250.00 at 5
                                ' percent gives 12.50.
                                If dblStatementPercentageLateFee > 0 Then dblStatementFixedLateFee = Math.Round(dblAmount * (dblStatementPercentageLateFee / 100), 2)
                                'Entity
                                sEntity = ""
                                ' A failure while reading these columns is ignored and leaves
                                ' sEntity empty; otherwise the entity falls back to r_DisplayName
                                ' when it is blank.
                                Try
                                    sEntity = sNull(drVPC("r_Entity"))
                                    If sEntity = "" Then sEntity = sNull(drVPC("r_DisplayName"))
                                Catch ex As Exception

                                End Try
                                'BBOC
                                strLockboxCode = ""
                                ' The scan line is built after the linked amounts are added, so it
                                ' carries the same amount and late fee written in the columns
                                ' below. Today is passed for both date arguments.
                                strLockboxCode = SharedObjects.Functions.BuildOCRLine(sNull(drVPC("MgmtCoID")), sNull(drVPC("ClientCode")), sLockboxCode, sAccountNumber, sNull(drVPC("LastName1")), sNull(drVPC("FirstName1")), sEntity, dblAmount, dblStatementFixedLateFee, Today, Today, iNull(drVPC("ScanLineType")))
                                '=========================================================================
                                'Add each value to the array to be written...
                                arWords.Add(sNull(drVPC("MgmtCoID")))
                                arWords.Add(sNull(drVPC("LegalName")))
                                arWords.Add(sName1)
                                arWords.Add(sName2)
                                arWords.Add(sAddress1)
                                arWords.Add(sAddress2)
                                arWords.Add(sCity)
                                arWords.Add(sState)
                                arWords.Add(sNull(sZipCode))
                                arWords.Add(sNull(drVPC("ClientLegalName")))
                                arWords.Add("")
                                arWords.Add(sNull(drVPC("RemitAddress1")))
                                arWords.Add(sNull(drVPC("RemitAddress2")))
                                arWords.Add(sNull(drVPC("RemitCity")))
                                arWords.Add(sNull(drVPC("RemitState")))
                                arWords.Add(sNull(drVPC("RemitZip")))
                                arWords.Add(sAccountNumber)
                                ' In partial mode the adjusted partial start replaces the record's
                                ' own start date.
                                If mPartial Then
                                    arWords.Add(mPartialStartDate)
                                Else
                                    arWords.Add(cbrClientBilling.StartDate)
                                End If
                                arWords.Add(dblAmount)
                                arWords.Add("")
                                arWords.Add("")
                                arWords.Add("")
                                arWords.Add(strLockboxCode)
                                arWords.Add(sNull(drVPC("OfficialPhone")))
                                arWords.Add("")
                                arWords.Add(drVPC("UnitAddress1"))

                                '=========================================================================
                                'Number of pays - only on defined hard start ex: 2 month AR - 2 pays
                                If mPartial = False Then
                                    arWords.Add(cbrClientBilling.NumberOfPays)
                                ElseIf mPartialEndDate > cbrClientBilling.EndDate Then
                                    'use the billing end date as end of partial period
                                    arWords.Add(DateDiff(DateInterval.Month, mPartialStartDate, cbrClientBilling.EndDate.AddDays(1), FirstDayOfWeek.Sunday))
                                Else
                                    'use PartialEndDate as end of partial period
                                    arWords.Add(DateDiff(DateInterval.Month, mPartialStartDate, mPartialEndDate.AddDays(1), FirstDayOfWeek.Sunday))
                                End If

                                '=========================================================================
                                'Final set
                                arWords.Add(iStatementLateDays)
                                arWords.Add(dblStatementFixedLateFee)
                                arWords.Add(sCountry)

                                ' Each element becomes a String through the String loop variable
                                ' before appendItem. iPays counts positions so that a comma
                                ' follows every value except the last.
                                Dim sOutput As String = ""
                                iPays = 0
                                For Each sRemittanceInfo1 In arWords
                                    sOutput &= appendItem(sRemittanceInfo1) & IIf(iPays < arWords.Count - 1, ",", "")
                                    iPays += 1
                                Next

                                '=========================================================================
                                'Write out the record from arWords...
                                sw.WriteLine(sOutput)
                            End If
                        End If
                    Next
                    nCount += 1
                Next

                ' The writer is flushed but not closed, so the caller keeps ownership of the
                ' stream.
                sw.Flush()
            Catch ex As Exception
                ' Errors inside the loop are returned to the caller through erMsg and False
                ' instead of being thrown.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            ' Only exceptions that escape the inner handler reach this point; they are logged as
            ' faults and rethrown unchanged.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            benchmark.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, benchmark.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function
End Class
