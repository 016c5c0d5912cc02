' Writes one comma-separated mailer record per unused billing row to the given StreamWriter, for
' each client billing record in arCBR. For each row it chooses a lockbox code and auto-pay status,
' then builds the owner and mailing address. It computes the statement total, adding any linked
' billing records found later in arCBR, and a late fee. It ends with an OCR scan line, remit and
' official addresses, frequency and a coupon count. Rows in indexedBillingRecords are marked
' "Used" as they are consumed, and that shared state decides which rows later billing records
' still see.
Imports System.IO
Imports Common_Objects
Imports Common_Objects.Globals
Imports SharedObjects
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions

Partial Public Class ClientCouponOutput
    Private Function BuildFileHoaMailersStyle(
            ByVal arCBR As ArrayList,
            ByVal bdoubleNames As Boolean,
            ByVal sw As StreamWriter,
            ByRef erMsg As String,
            qrUrls As List(Of QRRequest),
            couponTotals As Dictionary(Of Integer, Integer),
            indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean

        Try
            'get the total number of coupons being generated in this run (used if billing an even dollar value per coupon)
            Dim dPerSFAmount As Decimal = 0.0
            ' Index of the current outer billing record, so the linked-record search below starts
            ' at this record and never looks at earlier entries of arCBR.
            Dim sfIndx As Integer = 0
            Dim cpTotal As Integer = 0
            Dim c As ClientBillingRecord
            Dim cIndx As Integer = 0

            For Each c In arCBR
                ' The per-square-foot rate is computed once per billing record and reused for each
                ' of its rows.
                If c.CalcType = -2 Then
                    dPerSFAmount = GeneratePerSFAmount(c, indexedBillingRecords)
                End If
                If c.CalcType = -1 Then
                    ' Dictionary.Item throws if the record ID has no coupon total; the outer Catch
                    ' then turns that into a False result with erMsg set.
                    cpTotal = couponTotals.Item(iNull(c.BillingRecordID))
                End If

                ' The Where filter runs when this query is first enumerated, so rows already
                ' marked "Used" by an earlier statement's linked pass are skipped here. Output
                ' order follows AccountNumber.
                For Each r In indexedBillingRecords.Item(iNull(c.BillingRecordID, 1)) _
                        .Where(Function(row) row("Used") Is DBNull.Value) _
                        .OrderBy(Function(row) row("AccountNumber"))

                    Dim vStr As String = sNull(r("LockboxCode"), 0)
                    Dim aVPCs() As DataRow = mDS.Tables("VPC").Select("GroupID = " & iNull(r("GroupID"), 1) &
                                                            " AND TAcctID = " & iNull(c.TAcctID, 1))
                    ' When several VPC rows match the group and account type, the last one's
                    ' lockbox code wins. With none, the row's own LockboxCode is kept.
                    For iy As Integer = 0 To aVPCs.Length - 1
                        vStr = sNull(aVPCs(iy)("LockboxCode"), 0)
                    Next

                    Dim achCount As Integer = 0
                    ' Only the number of ACH rows for the unit account matters. Any count above
                    ' zero marks the account as auto-pay.
                    achCount = mDS.Tables("ACH").Select("UnitAccountID = " & iNull(r("UnitAccountID"), 0)).Length
                    ' With no ACH rows, an account matching a scheduled CynoVia payment still counts
                    ' as auto-pay (1).
                    If achCount = 0 Then achCount = IIf(
                        Common_Objects.Globals.MatchWithCynoViaAccountNumbers(sNull(r("AccountNumber"), 0), c.TAcctID, c.IsDefaultTAcctID,
                                                             mCynoViaScheduledPayments), 1, 0)
                    ' With mIncludeACH off, accounts on auto-pay (ACH or a matching scheduled
                    ' payment) get no mailer record at all.
                    If mIncludeACH OrElse achCount = 0 Then

                        'Include this statement in the file...
                        Dim OCRLine As String
                        Dim CoAcct As String
                        Dim sl As ArrayList = New ArrayList

                        CoAcct = GetAccountNumber(c.ClientID, bNull(r("RemoveTAcctExtension"), 0), sNull(r("AccountNumber"), 0), c.TAcctID)

                        ' Marked before the linked-record pass so this row cannot be consumed
                        ' again by the same or a later billing record.
                        r("Used") = "X"

                        sl.Add(CoAcct) 'HOA ID

                        sl.Add(CoAcct) 'first line of address file
                        sl.Add(iNull(r("ClientID"))) '2nd line of address file
                        Dim tName As String = ""
                        ' With bdoubleNames the first owner's name is always used, and the second
                        ' owner goes into the in-care-of slot below.
                        If bdoubleNames Then
                            tName = sNull(r("FirstName1"), 0) & " " & sNull(r("LastName1"), 0)
                        ElseIf sNull(r("DisplayName"), 0) <> "" Then
                            tName = sNull(r("DisplayName"), 0)
                        Else
                            tName = sNull(r("FirstName1"), 0) & " " & sNull(r("LastName1"), 0)
                        End If

                        sl.Add(tName) '3rd line of address file
                        Dim uNumber As String = ""
                        Dim address1 As String
                        Dim address2 As String
                        Dim city As String
                        Dim state As String
                        Dim zipCode As String
                        Dim country As String
                        Dim inCareOf As String

                        uNumber = sNull(r("UnitUnitNumber"), 0)
                        ' Property reference line, e.g. UnitAddress1 "12 Oak St" with unit "4"
                        ' gives "RE: 12 Oak St 4".
                        sl.Add("RE: " & sNull(r("UnitAddress1"), 0) & IIf(uNumber = "", "", " " & uNumber))
                        sl.Add(tName)
                        address1 = sNull(r("Address1"), 0)
                        address2 = sNull(r("Address2"), 0)
                        city = sNull(r("City"), 0)
                        state = sNull(r("State"), 0)
                        zipCode = sNull(r("ZipCode"), 0)
                        country = sNull(r("Country"), 0)
                        inCareOf = sNull(r("InCareOf"), 0)
                        '4th-7th lines of address file (depends on FD's ability to handle mailing addresses with less than 4 lines)
                        If address1 = "" AndAlso address2 = "" Then
                            address1 = sNull(r("UnitAddress1"), 0)
                            address2 = sNull(r("UnitAddress2"), 0)
                            city = sNull(r("UnitCity"), 0)
                            state = sNull(r("UnitState"), 0)
                            zipCode = sNull(r("UnitZipCode"), 0)
                            country = sNull(r("UnitCountry"), 0)
                            If sNull(r("UnitUnitNumber"), 0) <> "" Then
                                address1 &= " # " & sNull(r("UnitUnitNumber"), 0)
                            End If
                        ElseIf sNull(r("UnitNumber"), 0) <> "" Then
                            address1 &= " # " & sNull(r("UnitNumber"), 0)
                        End If
                        If bdoubleNames Then
                            sl.Add(sNull(r("FirstName2"), 0) & " " & sNull(r("LastName2"), 0))
                        Else
                            sl.Add(inCareOf)
                        End If
                        sl.Add(address1) '5th line of address file (neighbor name below)
                        sl.Add(address2) '6th line of address file
                        sl.Add(city & ", " & state & "  " & zipCode) '7th line of address file
                        '8th-10th lines of file
                        sl.Add(sNull(r("Email1"), 0)) '8th
                        sl.Add("") '9th
                        ' Auto-pay flag column: "YES" when an ACH row or scheduled-payment match
                        ' was found, otherwise empty.
                        sl.Add(IIf(achCount > 0, "YES", "")) '10th
                        sl.Add(sNull(r("MgmtCoID"), 0)) 'so you can use different profile by management companies for same client

                        'this does HOA form OCR line
                        sl.Add(vStr) '11th  Use VPC record to add the check digit on to account number unless v-plus is not present to calculate it.

                        Dim totalOnStatement As Decimal = 0
                        ' Picks the amount by calculation type. -1 splits the amount over the
                        ' run's coupons (1200 over 48 coupons gives 25, with a zero total treated
                        ' as 1). -2 uses rate times BillableSQFT, and -3 uses BillingValue times
                        ' amount. A positive type takes PercentValue percent of the amount (500 at
                        ' 20 gives 100).
                        If c.CalcType = 0 Then
                            totalOnStatement = RoundCurrency(c.Rounding, Math.Round(c.Amount, 2))
                        ElseIf c.CalcType = -1 Then
                            totalOnStatement = RoundCurrency(c.Rounding, c.Amount / IIf(cpTotal = 0, 1, cpTotal))
                        ElseIf c.CalcType = -2 Then
                            totalOnStatement = RoundCurrency(c.Rounding, dPerSFAmount * iNull(r("BillableSQFT"), 0))
                        ElseIf c.CalcType = -3 Then
                            totalOnStatement = RoundCurrency(c.Rounding, decNull(r("BillingValue")) * c.Amount)
                        ElseIf c.CalcType > 0 Then
                            totalOnStatement = RoundCurrency(c.Rounding, Math.Round(c.Amount * (decNull(r("PercentValue")) / 100), 2))
                        End If

                        ' Adds linked billing records (those whose IDs are in c.BillingRecordIDs)
                        ' into this statement's total. The search starts at the current position
                        ' of arCBR.
                        For x As Integer = sfIndx To arCBR.Count - 1
                            Dim c1 As ClientBillingRecord = arCBR.Item(x)
                            If c.BillingRecordIDs.Contains(c1.BillingRecordID) Then
                                Dim dCoupon As Decimal = 0.0
                                Dim dPerSFAmount1 As Decimal = 0.0
                                Dim cpTotal1 As Integer = 0
                                If c1.CalcType = -2 Then
                                    dPerSFAmount1 = GeneratePerSFAmount(c1, indexedBillingRecords)
                                End If
                                If c1.CalcType = -1 Then
                                    cpTotal1 = couponTotals.Item(iNull(c1.BillingRecordID, 0))
                                End If

                                ' Every still-unused row of the linked record is added and marked
                                ' used. For example, type 0 with amount 25 and two unused rows
                                ' adds 50, and those rows are then absent when that record's own
                                ' outer pass runs.
                                For Each r1 In indexedBillingRecords.Item(iNull(c1.BillingRecordID, 1)) _
                                        .Where(Function(row) row("Used") Is DBNull.Value) _
                                        .OrderBy(Function(row) row("AccountNumber"))

                                    If c1.CalcType = 0 Then
                                        dCoupon = c1.Amount
                                    ElseIf c1.CalcType = -1 Then
                                        dCoupon = RoundCurrency(c1.Rounding, c1.Amount / IIf(cpTotal1 = 0, 1, cpTotal1))
                                    ElseIf c1.CalcType = -2 Then
                                        dCoupon = RoundCurrency(c1.Rounding, dPerSFAmount1 * iNull(r("BillableSQFT"), 0))
                                    ElseIf c1.CalcType = -3 Then
                                        dCoupon = RoundCurrency(c1.Rounding, c1.Amount * decNull(r("BillingValue")))
                                    ElseIf c1.CalcType > 0 Then
                                        dCoupon = RoundCurrency(c1.Rounding, Math.Round(c1.Amount * (decNull(r1("PercentValue")) / 100), 2))
                                    End If

                                    r1("Used") = "X"
                                    totalOnStatement += dCoupon
                                Next

                            End If
                        Next

                        Dim lateDays As Integer = iNull(r("StatementLateDays"), 0)
                        Dim fixedLateFee As Decimal = decNull(r("StatementLateFee"))
                        Dim percentLateFee As Decimal = decNull(r("LateFeePercentage"))

                        ' A zero late-day setting replaces all three late-fee values with the
                        ' management company defaults, even if a fixed or percent fee was set on
                        ' the row.
                        If lateDays = 0 Then
                            lateDays = Globals.gMgmtCo.DefaultStatementLateDay
                            fixedLateFee = Globals.gMgmtCo.DefaultStatementFixedLateFee
                            percentLateFee = Globals.gMgmtCo.DefaultStatementPercentageLateFee
                        End If

                        ' A percentage fee overrides the fixed fee and is taken from the full
                        ' total including linked records, e.g. 250 at 1.5 percent gives 3.75.
                        If percentLateFee > 0 Then
                            fixedLateFee = Math.Round(totalOnStatement *
                                                      (percentLateFee / 100), 2)
                        End If

                        sl.Add(totalOnStatement) '12th

                        sl.Add(fixedLateFee) '13th

                        Dim iHolder As Integer = sl.Count
                        sl.Add("") '14th
                        sl.Add("") '15th
                        sl.Add("") '16th
                        sl.Add("") '17th
                        Dim r_Entity As String = ""
                        ' Falls back to r_DisplayName when r_Entity is empty. If either lookup
                        ' throws, the exception is ignored and whatever value was already set is
                        ' kept.
                        Try
                            r_Entity = sNull(r("r_Entity"), 0)
                            If r_Entity = "" Then r_Entity = sNull(r("r_DisplayName"), 0)
                        Catch ex As Exception
                        End Try

                        Dim cOCRLine As String = ""    '18th
                        ' The scan line is built from the same total and late fee written above,
                        ' with today's date passed for both date arguments.
                        cOCRLine = Functions.BuildOCRLine(sNull(r("MgmtCoID"), 0), sNull(r("ClientCode"), 0),
                                                        vStr, CoAcct,
                                                        sNull(r("LastName1"), 0), sNull(r("FirstName1"), 0),
                                                        r_Entity, totalOnStatement, fixedLateFee,
                                                        Today, Today, iNull(r("ScanLineType"), 0))
                        sl.Add(cOCRLine)
                        ' The flag is compared as text, so only a value reading "true" (any case)
                        ' adds the QR URL. Otherwise an empty column keeps the later columns
                        ' aligned.
                        If sNull(r("IncludeQRCodeStatements"), 0).ToLower() = "true" Then
                            sl.Add(GetAccountQrUrl(CoAcct, c.ClientID, qrUrls))
                        Else
                            sl.Add(String.Empty)
                        End If

                        sl.Add(sNull(r("LegalName"), 0))  '19th
                        sl.Add(sNull(r("OfficialAddress1"), 0))  '20th
                        sl.Add(sNull(r("OfficialAddress2"), 0))  '21th
                        sl.Add(sNull(r("OfficialAddress3"), 0))  '22th

                        sl.Add("")  '23th
                        sl.Add(IIf(sNull(r("OfficialCity"), 0) <> "",
                                   sNull(r("OfficialCity"), 0) & ", " &
                                   sNull(r("OfficialState"), 0) & "  " & sNull(r("OfficialZip"), 0),
                                   ""))  '24th
                        sl.Add(sNull(r("OfficialPhone"), 0))  '25th
                        sl.Add(sNull(r("OfficialFax"), 0))  '26th
                        sl.Add(sNull(r("LegalName"), 0))  '27th
                        sl.Add(sNull(r("RemitAddress1"), 0))  '28th
                        sl.Add(sNull(r("RemitAddress2"), 0))  '29th
                        sl.Add("")  '30th
                        sl.Add(IIf(sNull(r("RemitCity"), 0) <> "",
                                   sNull(r("RemitCity"), 0) & ", " &
                                   sNull(r("RemitState"), 0) & "  " & sNull(r("RemitZip"), 0),
                                   ""))  '31st
                        sl.Add(sNull(r("LegalName"), 0))  '32nd
                        sl.Add(sNull(r("OfficialAddress1"), 0))  '33rd
                        sl.Add(sNull(r("OfficialAddress2"), 0))  '34th
                        sl.Add(sNull(r("OfficialAddress3"), 0))  '34th
                        sl.Add(IIf(sNull(r("OfficialCity"), 0) <> "",
                                   sNull(r("OfficialCity"), 0) & ", " &
                                   sNull(r("OfficialState"), 0) & "  " & sNull(r("OfficialZip"), 0),
                                   ""))    '35th
                        'save the defaultlateday from the client billing record for generating the group's PDF statement later
                        Dim lateDay As Integer = 0  '36th
                        sl.Add(c.DefaultStatementLateDay)
                        Dim freq As String = ""
                        Dim sMos As Integer
                        ' Maps the billing frequency to its file code and months per coupon. A
                        ' frequency outside these four leaves freq empty and sMos at zero.
                        Select Case c.Frequency
                            Case Frequencies.Annually
                                freq = "A"
                                sMos = 12
                            Case Frequencies.Monthly
                                freq = "M"
                                sMos = 1
                            Case Frequencies.Quarterly
                                freq = "Q"
                                sMos = 3
                            Case Frequencies.SemiAnnually
                                freq = "SA"
                                sMos = 6
                        End Select
                        sl.Add(freq)
                        'If a Partial Start and End Dates are specified, then the StartDate and EndDate for the client billing record that 
                        'is generated for coupons has to be adjusted so that the count of coupons printed is correct
                        'In FD, the PartialStartDate and PartialEndDate are on dates with the Statement Run information once it is generated
                        sl.Add(If(mPartial, mPartialStartDate, c.StartDate).ToString("MM/dd/yyyy"))
                        ' Months are counted inclusively, e.g. January to December gives 11 + 1 =
                        ' 12.
                        Dim months As Integer = DateDiff(DateInterval.Month, c.StartDate, c.EndDate) + 1
                        If mPartial Then months = DateDiff(DateInterval.Month, mPartialStartDate, mPartialEndDate) + 1

                        ' The / operator gives a Double that is rounded into the Integer, e.g. 12
                        ' months quarterly gives 4. Math.Max keeps at least one coupon, so 2
                        ' months billed annually (about 0.17) gives 1.
                        Dim numCoupons As Integer = Math.Max(1, months / sMos)
                        sl.Add(numCoupons)

                        Dim recStr As String = ""
                        Dim sfactor As Integer = 0
                        ' Joins all collected values in the order added, with a comma after each
                        ' one except the last.
                        For Each s As String In sl
                            recStr &= appendItem(s) & IIf(sfactor < sl.Count - 1, ",", "")
                            sfactor += 1
                        Next
                        sw.WriteLine(recStr)
                    End If

                Next

                sfIndx += 1
            Next
            ' Flushed once after all billing records have been written.
            sw.Flush()
        Catch ex As Exception
            ' Any failure stops the whole run. Lines already written stay in the writer, and the
            ' caller gets the message and False.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function
End Class
