' Writes a comma-separated coupon file for a list of client billing records, with one line for
' each unit account row that still needs a coupon. For each billing record, the rows in
' indexedBillingRecords that have not been used yet are walked in account-number order. Each row
' is marked Used as it is written, and the unused rows of any linked records named in
' BillingRecordIDs are folded into the current line's amount. Partial-coupon mode reads and
' rewrites the shared mPartialStartDate field, and ACH filtering reads mDS and
' mCynoViaScheduledPayments. The method returns False with the message in erMsg when writing
' fails, and True otherwise.
Imports System.Text
Imports System.Data.SqlClient
Imports Common_Objects
Imports Common_Objects.Globals.ProcessQFundCoupons
Imports System.Web
Imports AlmeVo
Imports LoggingService
Imports SharedObjects

Partial Public Class ClientCouponOutput

    ''' <summary>
    ''' Returns True once every record in arCBR has been written to sFileName. couponTotals supplies
    ''' the divisors for CalcType -1, and qrUrls is only consulted for rows that request QR codes.
    ''' </summary>
    Private Function BuildFileBankACountBAM080051(arCBR As ArrayList,
                                                  bdoubleNames As Boolean,
                                                  sFileName As String,
                                                  ByRef erMsg As String,
                                                  qrUrls As List(Of Common_Objects.QRRequest),
                                                  couponTotals As Dictionary(Of Integer, Integer),
                                                  indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean
        Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(currentMethod, "AR.Create Coupons", New Object() {arCBR, bdoubleNames, sFileName, erMsg, qrUrls, couponTotals, indexedBillingRecords}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Dim rawAccountNumber, sLine As String
        Dim skipRow As Boolean
        Dim fileStream As IO.FileStream
        Dim bFile As IO.StreamWriter
        Dim bROI As ClientBillingRecord
        Dim arLine As ArrayList

        Try
            Try


                ' Any existing file is deleted and recreated, so the output never contains lines
                ' from an earlier run; UTF8Encoding(True) writes a byte-order mark.
                If IO.File.Exists(sFileName.ToString) = True Then IO.File.Delete(sFileName.ToString)
                fileStream = New IO.FileStream(sFileName.ToString, IO.FileMode.Create, IO.FileAccess.Write)
                bFile = New IO.StreamWriter(fileStream, New UTF8Encoding(True))
                Dim perSfCalcAmt As Decimal = 0, couponTotal As Integer = 0
                ' Holds the index in arCBR of the outer record being processed, so the
                ' linked-record scan below starts at that record and never revisits earlier ones.
                Dim firstQfclBillingRecord = 0
                For Each bROI In arCBR
                    ' The per-square-foot rate is computed once per billing record and reused for
                    ' every row of that record.
                    If bROI.CalcType = -2 Then
                        perSfCalcAmt = GeneratePerSFAmount(bROI, indexedBillingRecords)
                    End If
                    If bROI.CalcType = -1 Then couponTotal = couponTotals(xNullFunctions.iNull(bROI.BillingRecordID))

                    ' Rows already marked Used, whether by an earlier line or by the linked-record
                    ' scan, are filtered out here.
                    For Each row In indexedBillingRecords(xNullFunctions.iNull(bROI.BillingRecordID, 1, True)).Where(Function(r) r("Used") Is DBNull.Value).OrderBy(Function(r) r("AccountNumber"))

                        ' When ACH accounts are included, skipRow keeps its default of False and
                        ' every unused row is written.
                        If Not mIncludeACH Then
                            skipRow = False
                            ' A unit with an ACH entry, or an account matching CynoVia scheduled
                            ' payments, gets no coupon. This check only runs when ACH accounts are
                            ' excluded.
                            If mDS.Tables("ACH").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"))).Length > 0 Then skipRow = True
                            ' IIf yields 1 or 0, which converts to True or False for skipRow.
                            If Not skipRow Then skipRow = IIf(Common_Objects.Globals.MatchWithCynoViaAccountNumbers(xNullFunctions.sNull(row("AccountNumber")), bROI.TAcctID, bROI.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
                        End If

                        If Not skipRow Then
                            arLine = New ArrayList

                            ' Marking the row before the linked scan keeps it out of that scan if
                            ' the scan reaches this record's own rows.
                            row("Used") = "X"

                            rawAccountNumber = xNullFunctions.sNull(row("AccountNumber"))

                            Dim accountNumber = GetAccountNumber(bROI.ClientID, xNullFunctions.bNull(row("RemoveTAcctExtension")), rawAccountNumber, bROI.TAcctID)
                            Dim companyID = ""
                            ' For LockboxType 4 the company ID is the BAC suffix padded to width
                            ' 4, then the raw account number, then the TAcct number; otherwise it
                            ' is the formatted account number.
                            If xNullFunctions.iNull(row("LockboxType")) = 4 Then
                                companyID = SharedObjects.Functions.PadValueLeft(bROI.BACSuffixNumber, 4) & rawAccountNumber & GetTAcctNumber(bROI.TAcctID, True)
                            Else
                                companyID = accountNumber
                            End If

                            arLine.Add(SharedObjects.Functions.PadValueLeft(bROI.BACClientNumber, 4) & SharedObjects.Functions.PadValueLeft(bROI.BACSuffixNumber, 4)) '' '1-2'
                            arLine.Add(companyID)
                            Dim name As String = ""
                            ' With bdoubleNames set, DisplayName is skipped, so the name is the
                            ' Entity or, when Entity is empty, "FirstName1 LastName1".
                            If bdoubleNames Then
                                If xNullFunctions.sNull(row("Entity")) <> "" Then
                                    name = xNullFunctions.sNull(row("Entity"))
                                Else
                                    name = xNullFunctions.sNull(row("FirstName1")) & " " & xNullFunctions.sNull(row("LastName1"))
                                End If
                            Else
                                If xNullFunctions.sNull(row("Entity")) <> "" Then
                                    name = xNullFunctions.sNull(row("Entity"))
                                Else
                                    If xNullFunctions.sNull(row("DisplayName")) <> "" Then
                                        name = xNullFunctions.sNull(row("DisplayName"))
                                    Else
                                        name = xNullFunctions.sNull(row("FirstName1")) & " " & xNullFunctions.sNull(row("LastName1"))
                                    End If
                                End If
                            End If
                            arLine.Add(name)
                            ' The unit number is appended with a space only when present, so "12
                            ' Oak St" with unit "B" gives "RE: 12 Oak St B".
                            arLine.Add("RE: " & xNullFunctions.sNull(row("UnitAddress1")) & IIf(xNullFunctions.sNull(row("UnitUnitNumber")) = "", "", " " & xNullFunctions.sNull(row("UnitUnitNumber"))))  ''"2-3'
                            arLine.Add(xNullFunctions.sNull(row("Address1")) & IIf(xNullFunctions.sNull(row("UnitNumber")) = "", "", " " & xNullFunctions.sNull(row("UnitNumber"))))
                            arLine.Add(xNullFunctions.sNull(row("Address2")))
                            ' Example: City "Austin", State "TX", Zip "78701" gives "Austin, TX
                            ' 78701", with two spaces before the zip.
                            arLine.Add(xNullFunctions.sNull(row("City")) & ", " & xNullFunctions.sNull(row("State")) & "  " & xNullFunctions.sNull(row("ZipCode")))
                            arLine.Add(bROI.FrequencyDigit)
                            arLine.Add(1)

                            ''Partial Coupon''
                            If mPartial = False Then
                                arLine.Add(bROI.NumberOfPays)
                            Else
                                Dim TempStartDate As Date = Nothing
                                Try
                                    ' The record's start day is placed in the partial month. If
                                    ' that day does not exist, the Date constructor throws and the
                                    ' catch uses the month's last day instead, so day 31 in
                                    ' February 2023 becomes 2/28/2023.
                                    TempStartDate = New Date(mPartialStartDate.Year, mPartialStartDate.Month, bROI.StartDate.Day)
                                Catch ex As Exception
                                    TempStartDate = New Date(mPartialStartDate.Year, mPartialStartDate.Month, Date.DaysInMonth(mPartialStartDate.Year, mPartialStartDate.Month))
                                End Try

                                ' A date earlier than the partial start moves one month ahead. A
                                ' date that sat on a month's last day is snapped to the next
                                ' month's last day, so 4/30 becomes 5/31 rather than 5/30.
                                If TempStartDate < mPartialStartDate Then
                                    Dim bSetToLastDayOfMonth As Boolean = False
                                    If TempStartDate.Day = Date.DaysInMonth(TempStartDate.Year, TempStartDate.Month) Then bSetToLastDayOfMonth = True

                                    TempStartDate = TempStartDate.AddMonths(1)
                                    If bSetToLastDayOfMonth = True Then
                                        TempStartDate = New Date(TempStartDate.Year, TempStartDate.Month, System.DateTime.DaysInMonth(TempStartDate.Year, TempStartDate.Month))
                                    End If
                                End If
                                ' This assigns the shared field, so later rows and records build
                                ' their start dates from the adjusted value.
                                mPartialStartDate = TempStartDate
                                ' The pay count is the number of calendar-month boundaries up to
                                ' the day after the earlier of the two end dates; start 4/10/2024
                                ' and end 12/31/2024 give 4/10 to 1/1, which is 9.
                                If mPartialEndDate > bROI.EndDate Then
                                    arLine.Add(DateDiff(DateInterval.Month, mPartialStartDate, bROI.EndDate.AddDays(1)))
                                Else
                                    arLine.Add(DateDiff(DateInterval.Month, mPartialStartDate, mPartialEndDate.AddDays(1)))
                                End If
                            End If
                            ''End Partial Coupon''


                            Dim dAmount As Decimal = 0
                            ''Basic, Custom, Percent, PerSF
                            If bROI.CalcType = 0 Then
                                ' Each calculation type rounds to two places before RoundCurrency.
                                ' For example, CalcType -1 with Amount 1200 and a coupon total of
                                ' 12 gives 100, and a positive CalcType with Amount 5000 and
                                ' PercentValue 2.5 gives 125. A coupon total of 0 is treated as 1.
                                dAmount = Common_Objects.Globals.RoundCurrency(bROI.Rounding, Math.Round(bROI.Amount, 2))
                            ElseIf bROI.CalcType = -1 Then
                                dAmount = Common_Objects.Globals.RoundCurrency(bROI.Rounding, Math.Round(CDec(bROI.Amount / IIf(couponTotal = 0, 1, couponTotal)), 2))
                            ElseIf bROI.CalcType = -2 Then
                                dAmount = Common_Objects.Globals.RoundCurrency(bROI.Rounding, Math.Round(CDec(perSfCalcAmt * xNullFunctions.iNull(row("BillableSQFT"))), 2))
                            ElseIf bROI.CalcType = -3 Then
                                dAmount = Common_Objects.Globals.RoundCurrency(bROI.Rounding, Math.Round(CDec(bROI.Amount * xNullFunctions.decNull(row("BillingValue"))), 2))
                            ElseIf bROI.CalcType > 0 Then
                                dAmount = Common_Objects.Globals.RoundCurrency(bROI.Rounding, Math.Round(CDec(bROI.Amount * (xNullFunctions.decNull(row("PercentValue")) / 100)), 2))
                            End If

                            ' Starting from the current record, each later record whose ID appears
                            ' in bROI.BillingRecordIDs has all of its still-unused rows added into
                            ' this line's amount. Those rows are marked Used, so they produce no
                            ' coupon lines of their own.
                            For n = firstQfclBillingRecord To arCBR.Count - 1
                                Dim bROI2 As ClientBillingRecord = arCBR(n)
                                If bROI.BillingRecordIDs.Contains(bROI2.BillingRecordID) Then
                                    Dim qfundCouponAmount As Decimal = 0, qfclPerSfCalcAmount As Decimal = 0, qfclCouponTotal As Integer = 0
                                    If bROI2.CalcType = -2 Then
                                        qfclPerSfCalcAmount = GeneratePerSFAmount(bROI2, indexedBillingRecords)
                                    End If
                                    If bROI2.CalcType = -1 Then qfclCouponTotal = couponTotals(xNullFunctions.iNull(bROI.BillingRecordID))
                                    For Each QFClRow In indexedBillingRecords(xNullFunctions.iNull(bROI2.BillingRecordID, 1, True)).Where(Function(r) r("Used") Is DBNull.Value).OrderBy(Function(r) r("AccountNumber"))
                                        If bROI2.CalcType = 0 Then
                                            qfundCouponAmount = bROI2.Amount
                                        ElseIf bROI2.CalcType = -1 Then
                                            qfundCouponAmount = Common_Objects.Globals.RoundCurrency(bROI2.Rounding, bROI2.Amount / IIf(qfclCouponTotal = 0, 1, qfclCouponTotal))
                                        ElseIf bROI2.CalcType = -2 Then
                                            qfundCouponAmount = Common_Objects.Globals.RoundCurrency(bROI2.Rounding, qfclPerSfCalcAmount * xNullFunctions.iNull(row("BillableSQFT")))
                                        ElseIf bROI2.CalcType = -3 Then
                                            qfundCouponAmount = Common_Objects.Globals.RoundCurrency(bROI2.Rounding, CDec(bROI2.Amount * xNullFunctions.decNull(row("BillingValue"))))
                                        ElseIf bROI2.CalcType > 0 Then
                                            qfundCouponAmount = Common_Objects.Globals.RoundCurrency(bROI2.Rounding, Math.Round(CDec(bROI2.Amount * (xNullFunctions.decNull(QFClRow("PercentValue")) / 100)), 2))
                                        End If

                                        QFClRow("Used") = "X"
                                        dAmount += qfundCouponAmount
                                    Next
                                End If
                            Next
                            ' dAmount now includes any linked amounts, and the late fee below is
                            ' computed from this combined figure.
                            arLine.Add(dAmount)

                            If mPartial = False Then
                                ' Full coupons use the record's first due date, while partial
                                ' coupons use the adjusted partial start date formatted as
                                ' MM/dd/yy.
                                arLine.Add(bROI.FirstDueDate)
                            Else
                                arLine.Add(mPartialStartDate.ToString("MM/dd/yy"))
                            End If

                            arLine.Add("") '8-9
                            arLine.Add("D") '9

                            arLine.Add(bROI.StatementLateDay())
                            arLine.Add((bROI.GetStatementLateFee(dAmount)))
                            arLine.Add("") '10
                            arLine.Add("") '11
                            arLine.Add("") '12

                            ' The QR URL column is added only for rows that request it, so these
                            ' lines carry one more field than the others.
                            If xNullFunctions.sNull(row("IncludeQRCodeStatements")).ToLower = "true" Then
                                arLine.Add(GetAccountQrUrl(accountNumber, bROI.ClientID, qrUrls))
                            End If


                            ' Each field is passed through appendItem and joined with commas, with
                            ' no comma after the last field.
                            sLine = ""
                            Dim iCount As Integer = 0
                            For Each sField As String In arLine
                                sLine &= appendItem(sField, False) & IIf(iCount < arLine.Count - 1, ",", "")
                                iCount += 1
                            Next

                            bFile.WriteLine(sLine)
                        End If
                    Next
                    ' The index advances after the outer record's rows are done, keeping it
                    ' aligned with bROI's position in arCBR.
                    firstQfclBillingRecord += 1
                Next

                bFile.Flush()

                ' An IOException while closing the stream is swallowed, so the method still
                ' returns True once all lines have been written.
                Try
                    If Not fileStream Is Nothing Then
                        fileStream.Flush()
                        fileStream.Close()
                        bFile = Nothing
                        fileStream = Nothing
                    End If
                Catch ioEx As IO.IOException
                End Try
            Catch ex As Exception
                ' Any failure while building or writing the file is reported through erMsg with a
                ' False result instead of propagating.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch faultEx As Exception
            ' The fault is logged and then rethrown unchanged to the caller.
            MethodTimeLogger.Fault(currentMethod, faultEx)
            Throw
        Finally
            ' Elapsed time is logged on every exit path, whether the method returned True,
            ' returned False or rethrew.
            methodTimer.Stop()
            MethodTimeLogger.Log(currentMethod, methodTimer.ElapsedMilliseconds, "AR.Create Coupons")
        End Try

    End Function


End Class
