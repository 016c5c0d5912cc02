' Writes a fixed-width coupon file for a batch of client billing records, one header line followed
' by one 590-character line per eligible unit row. For each record in arCBR, it walks that
' record's not-yet-used rows in account-number order and works out the amount due. Rows of linked
' records listed in BillingRecordIDs, found from the current position onward, are folded into that
' amount. Written and folded rows are stamped Used = "X", so later records' queries no longer pick
' them up. In partial mode, mPartialStartDate is moved forward per record and drives the due date
' and payment count. Failures return False with erMsg set.
Imports System.Data
Imports System.IO
Imports Common_Objects.Globals
Imports LoggingService
Imports SharedObjects
Imports SharedObjects.Functions

Partial Public Class ClientCouponOutput

    Private Function BuildFileCentennialBankStyle(ByVal arCBR As ArrayList, ByVal bdoubleNames As Boolean, ByVal sFileName As String, ByRef erMsg As String, ByVal couponTotals As Dictionary(Of Integer, Integer), ByVal indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean
        Try
            Dim sSql As String = ""
            ' Any earlier output at this path is removed, so the file holds only this run's lines.
            If File.Exists(sFileName) Then
                File.Delete(sFileName)
            End If
            Dim fsS As FileStream = New FileStream(sFileName, FileMode.Create, FileAccess.Write)
            Dim sWS As StreamWriter = New StreamWriter(fsS)
            Dim dPerSFTotalOwed As Decimal = 0.0
            Dim totalCosmeton As Integer = 0
            Dim tenantIdx As Integer = 0
            Dim totalBillableUnits As Integer = 0
            Dim sDefaultTAcct As String = ""

            Dim sLine As String = ""

            ' The header is written once, before any record lines.
            sWS.WriteLine("FSB PREFERRED")
            For Each cbr As ClientBillingRecord In arCBR
                ' mPartialStartDate is overwritten at the end of this block, so each record's
                ' adjustment starts from the previous record's result, not from the original
                ' value.
                If mPartial Then
                    Dim adjustedPartialStartDate As Date = Nothing
                    Try
                        ' This keeps the partial start's month and year but takes the record's
                        ' start day; a day the month lacks (31 in a 30-day month) throws and falls
                        ' back to the month's last day.
                        adjustedPartialStartDate = New Date(mPartialStartDate.Year, mPartialStartDate.Month, cbr.StartDate.Day)
                    Catch ex As Exception
                        adjustedPartialStartDate = New Date(mPartialStartDate.Year, mPartialStartDate.Month, DateTime.DaysInMonth(mPartialStartDate.Year, mPartialStartDate.Month))
                    End Try

                    ' A day earlier than the partial start rolls into the next month, e.g. partial
                    ' start on the 15th and record day 10 gives the 10th of the following month.
                    If adjustedPartialStartDate < mPartialStartDate Then
                        Dim wasLastDayOfMonth As Boolean = False
                        If adjustedPartialStartDate.Day = DateTime.DaysInMonth(adjustedPartialStartDate.Year, adjustedPartialStartDate.Month) Then
                            wasLastDayOfMonth = True
                        End If

                        adjustedPartialStartDate = adjustedPartialStartDate.AddMonths(1)

                        ' AddMonths keeps the day number, so a last day of 30 would stay the 30th
                        ' in a 31-day month; this pins the date to the new month's last day
                        ' instead.
                        If wasLastDayOfMonth Then
                            adjustedPartialStartDate = New Date(adjustedPartialStartDate.Year, adjustedPartialStartDate.Month, Date.DaysInMonth(adjustedPartialStartDate.Year, adjustedPartialStartDate.Month))
                        End If
                    End If

                    mPartialStartDate = adjustedPartialStartDate
                End If

                ' Reset per record so that the default account lookup below runs again on the
                ' record's first row.
                totalBillableUnits = 0

                If cbr.CalcType = -2 Then
                    dPerSFTotalOwed = GeneratePerSFAmount(cbr, indexedBillingRecords)
                End If

                If cbr.CalcType = -1 Then
                    ' A billing record ID missing from couponTotals or indexedBillingRecords
                    ' throws, which the outer Catch turns into a False result.
                    totalCosmeton = couponTotals(CInt(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID)))
                End If

                ' Only rows not yet stamped Used are taken, sorted by AccountNumber so lines come
                ' out in account order.
                For Each dr As DataRow In (From row As DataRow In indexedBillingRecords(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID, 1)) Where row("Used") Is DBNull.Value Order By row("AccountNumber"))
                    sLine = ""
                    If totalBillableUnits = 0 Then
                        ' The ClientID of the record's first row is used to fetch the default
                        ' account. If that value is 0, the fetch repeats on the next row.
                        totalBillableUnits = AlmeVo.xNullFunctions.iNull(dr("ClientID"))
                        sSql = "dbo.[GetDefaultBankAccountNumber]" & AlmeVo.xNullFunctions.iNull(totalBillableUnits, 1)
                        ' If the scalar call returns False, the method stops at once and erMsg is
                        ' left as that call set it.
                        If Not DT.SelectScalarString(sSql, sDefaultTAcct, erMsg) Then
                            Return False
                        End If
                    End If

                    Dim achCount As Integer = 0
                    ' Without ACH, a unit is skipped if it is in the ACH table or matches a
                    ' scheduled CynoVia payment.
                    If Not mIncludeACH Then
                        achCount = mDS.Tables("ACH").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(dr("UnitAccountID"))).Length
                        If achCount = 0 Then
                            achCount = IIf(MatchWithCynoViaAccountNumbers(AlmeVo.xNullFunctions.sNull(dr("AccountNumber")), cbr.TAcctID, cbr.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
                        End If
                    End If

                    ' Only rows with no ACH or scheduled-payment match are written and stamped.
                    ' Excluded rows stay unstamped.
                    If achCount = 0 Then
                        dr("Used") = "X"


                        Dim sAccount As String = GetAccountNumber(cbr.ClientID, CType(AlmeVo.xNullFunctions.bNull(dr("RemoveTAcctExtension")), Boolean), AlmeVo.xNullFunctions.sNull(dr("AccountNumber")), cbr.TAcctID)

                        ' The line starts with the default account (17), legal name (40) and
                        ' client number (5).
                        sLine &= PadValueLeft(sDefaultTAcct, 17)
                        sLine &= PadValue(TruncateString(AlmeVo.xNullFunctions.sNull(dr("ClientLegalName")), 40), 40)
                        sLine &= PadValueLeft(cbr.BACClientNumber, 5)

                        Dim sFName As String = ""
                        If AlmeVo.xNullFunctions.sNull(dr("DisplayName")) <> "" Then
                            sFName = AlmeVo.xNullFunctions.sNull(dr("DisplayName"))
                        Else
                            sFName = AlmeVo.xNullFunctions.sNull(dr("FirstName1")) & " " & AlmeVo.xNullFunctions.sNull(dr("LastName1"))
                        End If

                        Dim AmountDue As Decimal = 0
                        ' The branches are tested in order and the first match wins. Rounding to
                        ' cents happens before RoundCurrency applies the record's own rounding.
                        If cbr.CalcType = ClientBillingRecord.CalculationTypes.FlatAmount Then
                            AmountDue = RoundCurrency(cbr.Rounding, Math.Round(cbr.Amount, 2))
                        ElseIf cbr.CalcType = ClientBillingRecord.CalculationTypes.FlatPerUnit Then
                            ' A zero count divides by 1 instead, e.g. Amount 1000 over 8 units
                            ' gives 125.00, and over 0 units gives 1000.00.
                            AmountDue = RoundCurrency(cbr.Rounding, Math.Round(CDec(cbr.Amount / IIf(totalCosmeton = 0, 1, totalCosmeton)), 2))
                        ElseIf cbr.CalcType = ClientBillingRecord.CalculationTypes.PerSF Then
                            AmountDue = RoundCurrency(cbr.Rounding, Math.Round(CDec(dPerSFTotalOwed * AlmeVo.xNullFunctions.iNull(dr("BillableSQFT"))), 2))
                        ElseIf cbr.CalcType = ClientBillingRecord.CalculationTypes.PerUnit Then
                            AmountDue = RoundCurrency(cbr.Rounding, Math.Round(CDec(cbr.Amount * AlmeVo.xNullFunctions.decNull(dr("BillingValue"))), 2))
                        ElseIf cbr.CalcType > ClientBillingRecord.CalculationTypes.FlatAmount Then
                            ' PercentValue is a percentage, e.g. Amount 2000 at 12.5 gives 250.00.
                            AmountDue = RoundCurrency(cbr.Rounding, Math.Round(cbr.Amount * (AlmeVo.xNullFunctions.decNull(dr("PercentValue")) / 100), 2))
                        End If

                        ' tenantIdx rises by one per outer record, so this scan begins at the
                        ' current record's own position and never looks back at earlier records.
                        For bri As Integer = tenantIdx To arCBR.Count - 1
                            Dim cbrInner As ClientBillingRecord = CType(arCBR(bri), ClientBillingRecord)
                            If cbr.BillingRecordIDs.Contains(cbrInner.BillingRecordID) Then
                                Dim CouponAmount As Decimal = 0
                                Dim dPerSFTotalOwedInner As Decimal = 0.0
                                Dim totalCosmetonInner As Integer = 0
                                If cbrInner.CalcType = -2 Then
                                    dPerSFTotalOwedInner = GeneratePerSFAmount(cbrInner, indexedBillingRecords)
                                End If

                                If cbrInner.CalcType = -1 Then
                                    totalCosmetonInner = couponTotals(CInt(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID)))
                                End If

                                ' Every unused row of a linked record adds its amount into this
                                ' line's AmountDue and is stamped Used, so later outer records
                                ' skip it.
                                For Each drInner As DataRow In (From row As DataRow In indexedBillingRecords(AlmeVo.xNullFunctions.iNull(cbrInner.BillingRecordID, 1)) Where row("Used") Is DBNull.Value Order By row("AccountNumber"))
                                    If cbrInner.CalcType = ClientBillingRecord.CalculationTypes.FlatAmount Then
                                        CouponAmount = cbrInner.Amount
                                    ElseIf cbrInner.CalcType = ClientBillingRecord.CalculationTypes.FlatPerUnit Then
                                        CouponAmount = RoundCurrency(cbrInner.Rounding, cbrInner.Amount / IIf(totalCosmetonInner = 0, 1, totalCosmetonInner))
                                    ElseIf cbrInner.CalcType = ClientBillingRecord.CalculationTypes.PerSF Then
                                        CouponAmount = RoundCurrency(cbrInner.Rounding, CDec(dPerSFTotalOwedInner * AlmeVo.xNullFunctions.iNull(dr("BillableSQFT"))))
                                    ElseIf cbr.CalcType = ClientBillingRecord.CalculationTypes.PerUnit Then
                                        CouponAmount = RoundCurrency(cbrInner.Rounding, CDec(cbrInner.Amount * AlmeVo.xNullFunctions.decNull(dr("BillingValue"))))
                                    ElseIf cbrInner.CalcType > ClientBillingRecord.CalculationTypes.FlatAmount Then
                                        CouponAmount = RoundCurrency(cbrInner.Rounding, Math.Round(cbrInner.Amount * (AlmeVo.xNullFunctions.decNull(drInner("PercentValue")) / 100), 2))
                                    End If
                                    drInner("Used") = "X"
                                    AmountDue += CouponAmount
                                Next
                            End If
                        Next

                        ' Next come the frequency digit and a six-character MMDDYY due date, taken
                        ' from the record or from the adjusted partial start.
                        sLine &= cbr.FrequencyDigit

                        If Not mPartial Then
                            sLine &= cbr.FirstDueDateEvteBex
                        Else
                            Dim formattedStartDate As String = ""
                            formattedStartDate = AlmeVo.xNullFunctions.Ensure2Digits(mPartialStartDate.Month) &
                            AlmeVo.xNullFunctions.Ensure2Digits(mPartialStartDate.Day) &
                            AlmeVo.xNullFunctions.Ensure2DigitYear(mPartialStartDate.Year)
                            sLine += formattedStartDate
                        End If

                        ' The amount due, including any linked amounts, is written as eight digits
                        ' by ConverAmountTo8Digits.
                        sLine &= ConverAmountTo8Digits(AmountDue)

                        ' In partial mode the payment count runs to whichever comes first, the
                        ' record's end or the partial end. Adding a day makes a month-end end date
                        ' count its whole month, e.g. a start on the 1st and an end on the last
                        ' day of the third month gives 3.
                        If Not mPartial Then
                            sLine &= AlmeVo.xNullFunctions.Ensure2Digits(cbr.NumberOfPays)
                        ElseIf mPartialEndDate > cbr.EndDate Then
                            sLine &= AlmeVo.xNullFunctions.Ensure2Digits(DateDiff(DateInterval.Month, mPartialStartDate, cbr.EndDate.AddDays(1)))
                        Else
                            sLine &= AlmeVo.xNullFunctions.Ensure2Digits(DateDiff(DateInterval.Month, mPartialStartDate, mPartialEndDate.AddDays(1)))
                        End If

                        sLine &= TruncateStringFill(cbr.Message1, 40)
                        sLine &= TruncateStringFill(cbr.Message2, 40)

                        ' The account goes in twice: once through PadValueLeftSpace and once
                        ' through PadValueLeft, each 14 wide.
                        sLine &= PadValueLeftSpace(sAccount, 14)
                        sLine &= PadValueLeft(sAccount, 14)
                        sLine &= TruncateStringFill(sFName, 40)

                        ' Two 40-character blank fields come before the address. The unit number,
                        ' when present, is added to the first address line.
                        sLine &= TruncateStringFill("", 40)
                        sLine &= TruncateStringFill("", 40)
                        sLine &= TruncateStringFill(AlmeVo.xNullFunctions.sNull(dr("Address1")) & IIf(AlmeVo.xNullFunctions.sNull(dr("UnitNumber")) = "", "", " " & AlmeVo.xNullFunctions.sNull(dr("UnitNumber"))), 40)
                        sLine &= TruncateStringFill(AlmeVo.xNullFunctions.sNull(dr("Address2")), 40)

                        sLine &= TruncateStringFill(AlmeVo.xNullFunctions.sNull(dr("City")) & ", " & AlmeVo.xNullFunctions.sNull(dr("State")) & "  " & AlmeVo.xNullFunctions.sNull(dr("ZipCode")), 40)

                        ' Unused trailing positions are filled with zeros, so every record line is
                        ' exactly 590 characters unless the fields above already ran longer.
                        While sLine.Length < 590
                            sLine &= "0"
                        End While

                        sWS.WriteLine(sLine)
                    End If
                Next

                tenantIdx = tenantIdx + 1
            Next
            ' The writer is flushed first so its buffered text reaches the stream before the
            ' stream is closed. An IOException during close is ignored.
            sWS.Flush()

            Try
                If Not fsS Is Nothing Then
                    fsS.Flush()
                    fsS.Close()
                    sWS = Nothing
                    fsS = Nothing
                End If
            Catch ioe As IOException
            End Try
        Catch ex As Exception
            ' Any other exception, including a missing dictionary key, is reported through erMsg
            ' with a False result.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
End Class
