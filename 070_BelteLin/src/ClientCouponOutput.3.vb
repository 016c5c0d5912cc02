' Writes a page-per-page coupon CSV file with one comma-separated line per unused billing row of
' each client billing record. Each line carries the payer's name and addresses, the remittance
' address, the payment schedule, the late fee, the lockbox, the account number, the amounts and an
' optional QR link. The method walks arCBR in order and reads each record's rows from
' indexedBillingRecords. It takes lockbox overrides and ACH exclusions from the mDS tables and
' sums amounts across the grouped billing records listed on the record. Rows counted into an
' amount are marked Used with "X" in the shared DataRow lists, so later queries skip them, and in
' partial mode the class field mPartialStartDate moves forward as lines are written.
Imports System.Collections.Generic
Imports Common_Objects.Globals
Imports AlmeVo
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class ClientCouponOutput

#Region "Private Variables"
#End Region
#Region "Private Functions"

    ''' <summary>
    ''' This creates the file with the additional billing for the options
    ''' </summary>
    Private Function BuildFilePagePerPageStyle(arCBR As ArrayList, spath As String, sFileName As String, ByRef erMsg As String, qrUrls As List(Of Common_Objects.QRRequest), couponTotals As Dictionary(Of Integer, Integer), indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean
        ' Each call is timed and logged under the "AR.Create Coupons" label, and the logger
        ' receives the argument values as they stand on entry, including the incoming erMsg.
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(currentMethod, "AR.Create Coupons", New Object() {arCBR, spath, sFileName, erMsg, qrUrls, couponTotals, indexedBillingRecords}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sw As StreamWriter
            Dim fs As FileStream
            Dim i As Integer

            Try
                ' The existence check uses the bare file name before it is joined to spath;
                ' FileMode.Create below overwrites any file already at the joined path.
                If IO.File.Exists(sFileName) Then IO.File.Delete(sFileName)
                fs = Nothing
                sw = Nothing

                i = 0
                ' fs was cleared just above, so this block runs on every call and builds the full
                ' path as spath plus a backslash plus the file name.
                If fs Is Nothing Then
                    sFileName = spath & "\" & sFileName
                    fs = New FileStream(sFileName, FileMode.Create, FileAccess.Write)
                    ' Passing True to UTF8Encoding makes the writer emit a UTF-8 byte-order mark
                    ' at the start of the file.
                    sw = New StreamWriter(fs, New System.Text.UTF8Encoding(True))
                End If

                ' The header goes out before any data line, so a file with no qualifying rows
                ' still holds the header.
                AddPagePerPageHeaderLine(sw)

                ' The counter i tracks the position of cbr in arCBR, so the amount loop further
                ' down scans only this record and the ones after it.
                For Each cbr As SharedObjects.ClientBillingRecord In arCBR

                    Dim perSqftBillingAmt As Decimal = 0

                    ' CalcType -2 is the per-square-foot type; the rate is worked out once per
                    ' record from its indexed rows.
                    If cbr.CalcType = -2 Then
                        perSqftBillingAmt = GeneratePerSFAmount(cbr, indexedBillingRecords)
                    End If

                    ' The query takes this record's rows that are not yet marked Used, sorted by
                    ' account number; a BillingRecordID missing from the dictionary throws, and
                    ' the catch below turns that into erMsg and a False result.
                    For Each row As DataRow In (From dr In indexedBillingRecords(xNullFunctions.iNull(cbr.BillingRecordID, 1, True)) Where dr("Used") Is DBNull.Value Order By dr("AccountNumber"))

                        'for lockbox sample

                        Dim Lockbox As String = xNullFunctions.sNull(row("LockboxCode"), 0, True)

                        ' A VPC row for the same GroupID and TAcctID overrides the row's own
                        ' lockbox code; with several matches the last one wins, and with none the
                        ' row's code is kept.
                        Dim drLbx As DataRow() = mDS.Tables("VPC"). _
                                                 Select("GroupID = " & xNullFunctions.iNull(row("GroupID"), 1, True) & _
                                                        " AND TAcctID = " & xNullFunctions.iNull(cbr.TAcctID, 1, True))
                        For Each r As DataRow In drLbx
                            Lockbox = xNullFunctions.sNull(r("LockboxCode"), 0, True)
                        Next

                        '/for lockbox sample

                        'when filling in non-accrual data only create for page per page, I have added a check here so that aren't ach records
                        ' in this case for this cbr.
                        Dim AchChk As Integer = 0
                        ' When ACH is excluded, a unit is skipped if it has any ACH row or if its
                        ' account number matches one of the CynoVia scheduled payments. Any nonzero
                        ' AchChk means no coupon line.
                        If Not mIncludeACH Then
                            ' Any count above zero means the unit has at least one ACH row, and
                            ' the line is then skipped.
                            AchChk = mDS.Tables("ACH").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 0, True)).Length
                            If AchChk = 0 Then
                                ' The Boolean result of the scheduled-payment match becomes 1 or
                                ' 0, so a match also suppresses the coupon line.
                                AchChk = IIf(MatchWithCynoViaAccountNumbers(xNullFunctions.sNull(row("AccountNumber"), 0, True), cbr.TAcctID, cbr.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
                            End If
                        End If
                        If AchChk = 0 Then
                            Dim csvline As New ArrayList

                            ' The account number also feeds the QR lookup near the end of the
                            ' line.
                            Dim accountnumber As String = GetAccountNumber(cbr.ClientID, xNullFunctions.bNull(row("RemoveTAcctExtension"), 0, True), xNullFunctions.sNull(row("AccountNumber"), 0, True), cbr.TAcctID)

                            Dim Country As String = xNullFunctions.sNull(row("Country"), 0, True)
                            Dim Address1 As String = xNullFunctions.sNull(row("Address1"), 0, True)
                            Dim Address2 As String = xNullFunctions.sNull(row("Address2"), 0, True)
                            Dim City As String = xNullFunctions.sNull(row("City"), 0, True)
                            Dim State As String = xNullFunctions.sNull(row("State"), 0, True)
                            Dim ZipCode As String = xNullFunctions.sNull(row("ZipCode"), 0, True)
                            Dim UserCountry As String = xNullFunctions.sNull(row("Country"), 0, True)
                            ' changes to ensure no situation where address-line-1 is blank, but the subsequent lines have values
                            If (Address1 = "" AndAlso Address2 = "") Then             ' if address fields are blank ...
                                Address1 = xNullFunctions.sNull(row("UnitAddress1"), 0, True)     ' ... and get from unit table
                                Address2 = xNullFunctions.sNull(row("UnitAddress2"), 0, True)
                                City = xNullFunctions.sNull(row("UnitCity"), 0, True)
                                State = xNullFunctions.sNull(row("UnitState"), 0, True)
                                ZipCode = xNullFunctions.sNull(row("UnitZipCode"), 0, True)
                                UserCountry = xNullFunctions.sNull(row("UnitCountry"), 0, True)
                                ' if we are using the suite number, this is messing the zip code up
                                If (xNullFunctions.sNull(row("UnitUnitNumber"), 0, True) <> "") Then
                                    Address1 = Address1 & " # " & xNullFunctions.sNull(row("UnitUnitNumber"), 0, True)
                                End If
                            Else
                                If (xNullFunctions.sNull(row("UnitNumber"), 0, True) <> "") Then
                                    Address1 = Address1 & " # " & xNullFunctions.sNull(row("UnitNumber"), 0, True)
                                End If
                            End If

                            ' The legal name is cut to 50 characters first and filtered after, so
                            ' the written value can be shorter than 50.
                            Dim AcctName As String = TruncateString(xNullFunctions.sNull(row("ClientLegalName"), 0, True), 50)
                            ' The pattern keeps letters, digits, spaces, forward and back slashes
                            ' and hyphens and strips everything else. For example, "123 Main # 4"
                            ' is written as "123 Main  4", because the "#" added above is removed.
                            Dim ACRemoveChRegEx As New Regex("[^a-zA-Z0-9 /\\-]")
                            AcctName = ACRemoveChRegEx.Replace(AcctName, "")
                            csvline.Add(AcctName)

                            Dim FirstName As String = ""
                            Dim SecondName As String = ""
                            ' For an entity, the first-name column stays blank, the last-name
                            ' column holds the entity name, and both second-name columns later
                            ' stay blank.
                            If xNullFunctions.sNull(row("Entity"), 0, True) <> "" Then
                                csvline.Add(FirstName)
                            Else
                                csvline.Add(TruncateString(xNullFunctions.sNull(row("FirstName1"), 0, True), 50))
                                SecondName = TruncateString(xNullFunctions.sNull(row("FirstName2"), 0, True), 50)
                            End If
                            Dim SecondSecondName As String = ""
                            If xNullFunctions.sNull(row("Entity"), 0, True) <> "" Then
                                csvline.Add(xNullFunctions.sNull(row("Entity"), 0, True))
                            Else
                                csvline.Add(TruncateString(xNullFunctions.sNull(row("LastName1"), 0, True), 50))
                                SecondSecondName = TruncateString(xNullFunctions.sNull(row("LastName2"), 0, True), 50)
                            End If

                            Dim strUnitNumber As String = ""

                            strUnitNumber = xNullFunctions.sNull(row("UnitUnitNumber"), 0, True)

                            ' The property column is always the unit's own address plus its unit
                            ' number, whichever mailing address was chosen above.
                            Dim prop As String = TruncateString(xNullFunctions.sNull(row("UnitAddress1"), 0, True) & _
                                                                IIf(strUnitNumber = "", "", " " & strUnitNumber), 100)
                            csvline.Add(ACRemoveChRegEx.Replace(prop, ""))

                            csvline.Add(ACRemoveChRegEx.Replace(TruncateString(Address1, 100), ""))

                            csvline.Add(ACRemoveChRegEx.Replace(TruncateString(Address2, 100), ""))

                            csvline.Add(ACRemoveChRegEx.Replace(TruncateString(City, 100), ""))

                            csvline.Add(ACRemoveChRegEx.Replace(TruncateString(State, 100), ""))

                            ' Unlike the other address columns, the zip code is filtered but not
                            ' truncated, and RemitAddress1 on the next line is truncated but not
                            ' filtered.
                            csvline.Add(ACRemoveChRegEx.Replace(ZipCode, ""))

                            csvline.Add(TruncateString(xNullFunctions.sNull(row("RemitAddress1"), 0, True), 100))

                            csvline.Add(ACRemoveChRegEx.Replace(TruncateString(xNullFunctions.sNull(row("RemitAddress2"), 0, True), 100), ""))

                            ' This builds "City, State  Zip" with two spaces before the zip, or an
                            ' empty string when RemitCity is blank. The filter then drops the
                            ' comma, so "Springfield, IL  62701" becomes "Springfield IL  62701".
                            Dim BankCityStateZip As String = CType(IIf(xNullFunctions.sNull(row("RemitCity"), 0, True) <> "", xNullFunctions.sNull(row("RemitCity"), 0, True) & _
                                                                                        ", " & xNullFunctions.sNull(row("RemitState"), 0, True) & _
                                                                                       "  " & xNullFunctions.sNull(row("RemitZip"), 0, True), ""), String)
                            csvline.Add(ACRemoveChRegEx.Replace(TruncateString(BankCityStateZip, 100), ""))

                            Dim billingAmount As Decimal = 0

                            ' The amount is summed over every record from the current position on
                            ' whose BillingRecordID is listed in cbr.BillingRecordIDs.
                            For j As Integer = i To arCBR.Count - 1
                                Dim cbrTmp As SharedObjects.ClientBillingRecord = CType(arCBR.Item(j), SharedObjects.ClientBillingRecord)
                                If cbr.BillingRecordIDs.Contains(cbrTmp.BillingRecordID) Then
                                    Dim billingAmt As Decimal = 0
                                    Dim perSqftBilling As Decimal = 0
                                    Dim totalUnits As Integer = 0
                                    If cbrTmp.CalcType = -2 Then
                                        perSqftBilling = GeneratePerSFAmount(cbrTmp, indexedBillingRecords)
                                    End If
                                    If cbrTmp.CalcType = -1 Then
                                        ' The unit count for scheduled fixed fees comes from
                                        ' couponTotals, and a missing key throws into the catch
                                        ' below.
                                        totalUnits = couponTotals(xNullFunctions.iNull(cbrTmp.BillingRecordID, 0, True))
                                    End If
                                    ' The Where clause tests the outer row's Used value, not
                                    ' drr's. Because Order By buffers the filtered rows before
                                    ' returning any, each pass takes either all of this record's
                                    ' rows or none of them.
                                    For Each drrTmp As DataRow In (From drr In indexedBillingRecords(xNullFunctions.iNull(cbrTmp.BillingRecordID, 1, True)) Where row("Used") Is DBNull.Value Order By drr("AccountNumber"))
                                        ' billingAmt is worked out per row and added once per row
                                        ' taken. For example, a flat fee of 100 over 3 rows adds
                                        ' 300. A scheduled fixed fee of 1200 over 4 units gives
                                        ' 300 per row. A per-square-foot rate of 0.25 on 2000
                                        ' BillableSQFT gives 500, and an Amount of 50 with a
                                        ' PercentValue of 40 gives 20. A CalcType below -3 leaves
                                        ' billingAmt at 0.
                                        If cbrTmp.CalcType = 0 Then
                                            'Flat Fee
                                            billingAmt = cbrTmp.Amount
                                        ElseIf cbrTmp.CalcType = -1 Then
                                            'Scheduled Fixed Fee
                                            billingAmt = RoundCurrency(cbrTmp.Rounding, cbrTmp.Amount / IIf(totalUnits = 0, 1, totalUnits))
                                        ElseIf cbrTmp.CalcType = -2 Then
                                            'Per Sqft Billing
                                            billingAmt = RoundCurrency(cbrTmp.Rounding, (perSqftBilling * xNullFunctions.iNull(row("BillableSQFT"), 0, True)))
                                        ElseIf cbrTmp.CalcType = -3 Then
                                            'PercentOfScheduledBilling
                                            'Here the billingAmount is the % of the scheduled billing amount for that unit
                                            billingAmt = RoundCurrency(cbrTmp.Rounding, (cbrTmp.Amount * xNullFunctions.decNull(row("BillingValue"), 0, True, Nothing)))
                                        ElseIf cbrTmp.CalcType > 0 Then
                                            '% or $ billing
                                            billingAmt = RoundCurrency(cbrTmp.Rounding, Math.Round(cbrTmp.Amount * (xNullFunctions.decNull(drrTmp("PercentValue"), 0, True, Nothing) / 100), 2))
                                        End If
                                        ' Marking the row "X" removes it from later queries that
                                        ' require Used to be DBNull.
                                        drrTmp("Used") = "X"
                                        billingAmount += billingAmt
                                        drrTmp("Used") = "X"
                                    Next
                                End If

                            Next

                            'if none set, use from management company table
                            Dim lateDay As Integer = xNullFunctions.iNull(row("StatementLateDays"), 0, True)
                            Dim lateFee As Decimal = xNullFunctions.decNull(row("StatementLateFee"), 0, True, Nothing)
                            Dim latePercent As Decimal = xNullFunctions.decNull(row("LateFeePercentage"), 0, True, Nothing)

                            ' A zero late-day value on the row replaces the day, the fixed fee and
                            ' the percentage with the management company defaults, even if the row
                            ' set a fee or percentage.
                            If lateDay = 0 Then
                                lateDay = Globals.gMgmtCo.DefaultStatementLateDay
                                lateFee = Globals.gMgmtCo.DefaultStatementFixedLateFee
                                latePercent = Globals.gMgmtCo.DefaultStatementPercentageLateFee
                            End If

                            ' A positive percentage overrides the fixed fee. For example, a
                            ' billingAmount of 300 at 5 percent gives a late fee of 15.00.
                            If latePercent > 0 Then
                                lateFee = Math.Round(billingAmount * (latePercent / 100), 2)
                            End If
                            csvline.Add(cbr.FrequencyDigit())

                            ' The period date takes the year and month from mPartialStartDate and
                            ' the day from the record's start date.
                            If mPartial Then
                                Dim per As Date = Date.MinValue
                                Try
                                    ' A start day that the month lacks, such as 31 in a 30-day
                                    ' month, throws here, and the catch falls back to the month's
                                    ' last day.
                                    per = New Date(mPartialStartDate.Year, mPartialStartDate.Month, cbr.StartDate.Day)
                                Catch ex As Exception
                                    per = New Date(mPartialStartDate.Year, mPartialStartDate.Month, Date.DaysInMonth(mPartialStartDate.Year, mPartialStartDate.Month))
                                End Try
                                ' A date earlier than the partial start moves one month ahead. If
                                ' it was on the last day of its month, it moves to the last day of
                                ' the next month rather than keeping the old day number.
                                If per < mPartialStartDate Then 'partial dates could be proactive
                                    Dim isEndOfMonth As Boolean = False
                                    If per.Day = Date.DaysInMonth(per.Year, per.Month) Then
                                        isEndOfMonth = True
                                    End If
                                    per = per.AddMonths(1)
                                    If isEndOfMonth Then per = New Date(per.Year, per.Month, Date.DaysInMonth(per.Year, per.Month))
                                End If
                                ' The class field is overwritten, so each later line in this call
                                ' starts from the date set here.
                                mPartialStartDate = per
                            End If

                            If Not mPartial Then
                                csvline.Add(cbr.StartDate.Month)
                            Else
                                csvline.Add(mPartialStartDate.Month)
                            End If
                            If Not mPartial Then
                                csvline.Add(cbr.StartDate.Year)
                            Else
                                csvline.Add(mPartialStartDate.Year)
                            End If
                            If Not mPartial Then
                                csvline.Add(cbr.NumberOfPays())
                            Else
                                ' In partial mode, the payment count is the calendar-month
                                ' difference from the partial start to the day after the earlier
                                ' of the record's end and the partial end. For example, a start on
                                ' the 15th with an end on the last day of the fifth month after
                                ' gives 6.
                                If mPartialEndDate > cbr.EndDate Then
                                    csvline.Add(DateDiff(DateInterval.Month, mPartialStartDate, cbr.EndDate.AddDays(1)))
                                Else
                                    csvline.Add(DateDiff(DateInterval.Month, mPartialStartDate, mPartialEndDate.AddDays(1)))
                                End If
                            End If
                            ' The due-day column always uses the record's own start day, even in
                            ' partial mode.
                            csvline.Add(cbr.StartDate.Day)

                            'Late Day
                            csvline.Add(lateDay)

                            'Late Fee Amount
                            csvline.Add(lateFee)

                            ' The lockbox code fills two consecutive columns.
                            csvline.Add(Lockbox)
                            csvline.Add(Lockbox)

                            'Account Number
                            csvline.Add(accountnumber)

                            'Base Payment Amount
                            csvline.Add(billingAmount)

                            'Total Amount
                            csvline.Add(billingAmount + lateFee)

                            'Management Agent ID
                            csvline.Add(xNullFunctions.sNull(row("MgmtCoID"), 0, True))

                            csvline.Add(SecondName)
                            csvline.Add(SecondSecondName)

                            Dim stubAddress1 As String = ""
                            Dim stubAddress2 As String = ""

                            ' Both stub address values are empty here, so the A1 and A2 columns
                            ' are always written blank.
                            stubAddress1 = TruncateString(stubAddress1, 40)
                            csvline.Add(stubAddress1) '<A1>
                            stubAddress2 = TruncateString(stubAddress2, 40)
                            csvline.Add(stubAddress2) '<A2>

                            '<A3>
                            csvline.Add(TruncateString(Country, 100))

                            Dim includeQRCodeStatements As String = xNullFunctions.sNull(row("IncludeQRCodeStatements"), 0, True)

                            ' The flag is compared case-insensitively with "true", and any other
                            ' value, including blank, writes an empty QR column.
                            If includeQRCodeStatements.ToLower = "true" Then
                                csvline.Add(GetAccountQrUrl(accountnumber, cbr.ClientID, qrUrls))
                            Else
                                ' Adding an empty string to do not affect the remaining columns. No code changes
                                ' will be introduced if the buildings do not require QR code processing
                                csvline.Add(String.Empty)
                            End If

                            Dim strTextLine As String = ""
                            Dim strName As String

                            Dim i2 As Integer = 0
                            ' Every branch above adds one item per column, so each line has 31
                            ' columns. Integer and Decimal items are converted to String through
                            ' the loop variable, and a comma follows every item except the last.
                            For Each strName In csvline
                                strTextLine = strTextLine & appendItem(strName, True) & IIf(i2 < (csvline.Count - 1), ",", "")
                                i2 = i2 + 1
                            Next

                            sw.WriteLine(strTextLine)

                        End If
                    Next
                    ' This advance keeps i equal to the index of the next record, which is the
                    ' lower bound of the amount scan.
                    i = i + 1
                Next
                ' The writer is flushed before the stream is closed; an IOException during the
                ' close is ignored and the call still returns True.
                sw.Flush()
                Try
                    If Not fs Is Nothing Then
                        fs.Flush()
                        fs.Close()
                        sw = Nothing
                        fs = Nothing
                    End If
                Catch ex As IOException
                End Try
            Catch ex As Exception
                ' Any exception raised while building the file is reported through erMsg with a
                ' False result instead of being thrown, so the file can be left partly written.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch faultEx As Exception
            ' Only failures outside the inner Try reach this logger, and they are rethrown to the
            ' caller.
            LoggingService.MethodTimeLogger.Fault(currentMethod, faultEx)
            Throw
        Finally
            ' The elapsed time is logged on every exit, whether the call returned True or False or
            ' threw.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(currentMethod, methodTimer.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function
#End Region

End Class
