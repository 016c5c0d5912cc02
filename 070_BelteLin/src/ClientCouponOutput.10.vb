' Writes a comma-separated coupon file, one line per unit account, from the billing records in
' arCBR and the account rows grouped under each billing record ID in indexedBillingRecords. Each
' row's "Used" column is set to "X" once the row is written or folded into another coupon. The
' outer loop skips used rows, so later records that list an earlier record's ID contribute only
' their unclaimed rows. The partial-billing fields mPartial, mPartialStartDate and mPartialEndDate
' set the pay count and due date, and mPartialStartDate is overwritten while the rows are
' processed. Errors inside the write come back through erMsg with a False result, and timing is
' logged on every exit.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports Common_Objects
Imports Common_Objects.Globals
Imports BelteLin.Common
Imports System.Collections
Imports AlmeVo
Imports SharedObjects
Imports System.Diagnostics
Imports LoggingService

Partial Public Class ClientCouponOutput

#Region " Constructors"

#End Region

#Region " Methods"
    ''' <summary>
    ''' Returns True once the file is written, and False with erMsg set if anything in the write
    ''' fails, including a billing record ID missing from couponTotals or indexedBillingRecords.
    ''' </summary>
    Private Function BuildFileBankACountBAM080081(arCBR As ArrayList, bdoubleNames As Boolean, sFileName As String, ByRef erMsg As String, qrUrls As List(Of QRRequest), couponTotals As Dictionary(Of Integer, Integer), indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean

        ' Looks up this method by its exact parameter list (erMsg is matched as a ByRef String) so
        ' the timing log can name it, and records the incoming argument values.
        MethodTimeLogger.Enter(GetType(ClientCouponOutput).GetMethod("BuildFileBankACountBAM080081", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(ArrayList), GetType(Boolean), GetType(String), GetType(String).MakeByRefType(), GetType(List(Of QRRequest)), GetType(Dictionary(Of Integer, Integer)), GetType(Dictionary(Of Integer, List(Of DataRow)))}, Nothing), "AR.Create Coupons", New Object() {arCBR, bdoubleNames, sFileName, erMsg, qrUrls, couponTotals, indexedBillingRecords}, False)
        Dim swStep = Stopwatch.StartNew()
        Try
            Try
                If File.Exists(sFileName) Then File.Delete(sFileName)

                Dim fs As New FileStream(sFileName, FileMode.Create, FileAccess.Write)
                Dim sw As New StreamWriter(fs)
                Dim PerSFAmount As Decimal = 0
                Dim CouponTotal As Integer = 0
                ' Tracks the position of cbRec in arCBR, so the amendment scan below starts at the
                ' current record and only looks at it and later ones.
                Dim ClientBillingRecordIndex As Integer = 0

                For Each cbRec As ClientBillingRecord In arCBR

                    ' PerSFAmount and CouponTotal are only reassigned for records of the matching
                    ' CalcType; they feed the -2 and -1 amount branches further down.
                    If cbRec.CalcType = -2 Then
                        PerSFAmount = GeneratePerSFAmount(cbRec, indexedBillingRecords)
                    End If

                    If cbRec.CalcType = -1 Then
                        ' The per-record coupon count divides the amount for CalcType -1; a null
                        ' record ID looks up key 0.
                        CouponTotal = couponTotals(iNull(cbRec.BillingRecordID, 0))
                    End If

                    ' A null record ID falls back to key 1. Only rows not yet marked Used are
                    ' taken, in AccountNumber order, so the file is sorted by account within each
                    ' record.
                    Dim sortedCouponRecords = indexedBillingRecords(iNull(cbRec.BillingRecordID, 1))
                    For Each cbr As DataRow In sortedCouponRecords.Where(Function(row) row("Used") Is DBNull.Value).OrderBy(Function(row) row("AccountNumber"))

                        Dim availabledraftcount As Integer = 0
                        'if a selected account type is ACH, do not produce a coupon for this account
                        If (Not mIncludeACH) Then
                            ' Counts ACH drafts for this unit. Any match, or a scheduled-payment
                            ' match on the account number when there is none, suppresses the
                            ' coupon.
                            availabledraftcount = mDS.Tables("ACH").Select("UnitAccountID = " & iNull(cbr("UnitAccountID"))).Length
                            If availabledraftcount = 0 Then
                                availabledraftcount = IIf(Common_Objects.Globals.MatchWithCynoViaAccountNumbers(sNull(cbr("AccountNumber")), cbRec.TAcctID, cbRec.IsDefaultTAcctID, mCynoViaScheduledPayments) = True, 1, 0)
                            End If


                        End If

                        If availabledraftcount = 0 Then
                            Dim s As New ArrayList
                            ' Claims the row now, so the amendment pass below and any later record
                            ' sharing this row skip it.
                            cbr("Used") = "X"
                            Dim accnt As String = sNull(cbr("AccountNumber"))
                            Dim accntnumm As String = GetAccountNumber(cbRec.ClientID, CBool(bNull(cbr("RemoveTAcctExtension"))), accnt, cbRec.TAcctID)
                            Dim tAccountNumber As String = ""
                            ' Lockbox type 4 builds the account field from the 4-digit padded
                            ' suffix, the raw account number and the T-account number; other types
                            ' use GetAccountNumber's result.
                            If CInt(iNull(cbr("LockboxType"))) = 4 Then
                                tAccountNumber = SharedObjects.Functions.PadValueLeft(cbRec.BACSuffixNumber, 4) & accnt & GetTAcctNumber(cbRec.TAcctID, True)
                            Else
                                tAccountNumber = accntnumm
                            End If
                            ' The first column is the 4-digit padded client number followed by the
                            ' 4-digit padded suffix.
                            s.Add(SharedObjects.Functions.PadValueLeft(cbRec.BACClientNumber, 4) & SharedObjects.Functions.PadValueLeft(cbRec.BACSuffixNumber, 4))
                            s.Add(tAccountNumber)

                            Dim UnitName As String = ""
                            Dim InCareOf As String = ""
                            ' With double names, the second owner goes into the in-care-of column.
                            ' Otherwise an entity, then a display name, then the first owner's
                            ' name is used, with the stored InCareOf.
                            If bdoubleNames Then
                                If sNull(cbr("Entity")) <> "" Then
                                    UnitName = sNull(cbr("Entity"))
                                Else
                                    UnitName = sNull(cbr("FirstName1")) & " " & sNull(cbr("LastName1"))
                                End If
                                InCareOf = sNull(cbr("FirstName2")) & " " & sNull(cbr("LastName2"))
                            Else
                                If sNull(cbr("Entity")) <> "" Then
                                    UnitName = sNull(cbr("Entity"))
                                ElseIf sNull(cbr("DisplayName")) <> "" Then
                                    UnitName = sNull(cbr("DisplayName"))
                                Else
                                    UnitName = sNull(cbr("FirstName1")) & " " & sNull(cbr("LastName1"))
                                End If
                                InCareOf = sNull(cbr("InCareOf"))
                            End If


                            s.Add(UnitName)
                            s.Add(InCareOf)

                            s.Add(sNull(cbr("Address1")) & IIf(sNull(cbr("UnitNumber")) = "", "", " " & sNull(cbr("UnitNumber"))))
                            s.Add(sNull(cbr("Address2")))
                            s.Add(sNull(cbr("City")) & ", " & sNull(cbr("State")) & "  " & sNull(cbr("ZipCode")))
                            s.Add(cbRec.FrequencyDigit)
                            s.Add(1)

                            If mPartial = False Then
                                s.Add(cbRec.NumberOfPays)
                            Else
                                '5 Number of Pays
                                Dim tmpStartDate As DateTime = DateTime.MinValue
                                Try
                                    ' Keeps the record's day of month in the partial start month.
                                    ' A day the month lacks (31 in a 30-day month) throws, so the
                                    ' month's last day is used instead.
                                    tmpStartDate = New DateTime(mPartialStartDate.Year, mPartialStartDate.Month, cbRec.StartDate.Day)
                                Catch ex As Exception
                                    tmpStartDate = New DateTime(mPartialStartDate.Year, mPartialStartDate.Month, Date.DaysInMonth(mPartialStartDate.Year, mPartialStartDate.Month))
                                End Try

                                '--WE ARE NOT EXPECTING AT ALL TO CHANGE THE PERIOD/QUARTER/ANNUAL BILLS TO SUB MONTHLY PERIODS

                                If tmpStartDate < mPartialStartDate Then
                                    Dim AddMonth As Boolean = False
                                    If tmpStartDate.Day = Date.DaysInMonth(tmpStartDate.Year, tmpStartDate.Month) Then
                                        AddMonth = True
                                    End If
                                    tmpStartDate = tmpStartDate.AddMonths(1)
                                    If AddMonth Then
                                        tmpStartDate = New DateTime(tmpStartDate.Year, tmpStartDate.Month, Date.DaysInMonth(tmpStartDate.Year, tmpStartDate.Month))
                                    End If
                                End If
                                ' Overwrites the shared partial start, so later rows and the
                                ' due-date column below use the shifted date.
                                mPartialStartDate = tmpStartDate
                                If mPartialEndDate > cbRec.EndDate Then
                                    ' Counts month boundaries up to the day after the earlier of
                                    ' the record end and the partial end. A start on day 10 and an
                                    ' end on the last day two months later gives 3.
                                    s.Add(DateDiff(DateInterval.Month, mPartialStartDate, cbRec.EndDate.AddDays(1)))
                                Else
                                    s.Add(DateDiff(DateInterval.Month, mPartialStartDate, mPartialEndDate.AddDays(1)))
                                End If
                            End If

                            Dim tmpAmount As Decimal = 0

                            ' Each branch rounds to cents before applying the record's rounding
                            ' rule. For CalcType -1, an amount of 1200 over 8 coupons gives
                            ' 150.00, and a zero coupon count divides by 1.
                            If cbRec.CalcType = 0 Then
                                tmpAmount = RoundCurrency(cbRec.Rounding, Math.Round(cbRec.Amount, 2))
                            ElseIf cbRec.CalcType = -1 Then
                                tmpAmount = RoundCurrency(cbRec.Rounding, Math.Round(cbRec.Amount / IIf(CouponTotal = 0, 1, CouponTotal), 2))
                            ElseIf cbRec.CalcType = -2 Then
                                tmpAmount = RoundCurrency(cbRec.Rounding, Math.Round(PerSFAmount * iNull(cbr("BillableSQFT")), 2))
                            ElseIf cbRec.CalcType = -3 Then
                                tmpAmount = RoundCurrency(cbRec.Rounding, Math.Round(cbRec.Amount * decNull(cbr("BillingValue")), 2))
                            ElseIf cbRec.CalcType > 0 Then
                                tmpAmount = RoundCurrency(cbRec.Rounding, Math.Round(cbRec.Amount * (decNull(cbr("PercentValue")) / 100), 2))
                            End If
                            ' Adds amounts from records whose ID is in cbRec.BillingRecordIDs, for
                            ' the same account number. Their rows are marked Used so the outer
                            ' loop never writes separate coupons for them. The current row is
                            ' already marked, so it is not counted twice.
                            For i As Integer = ClientBillingRecordIndex To arCBR.Count - 1
                                Dim amendmentCbRec As ClientBillingRecord = arCBR(i)
                                If Not cbRec.BillingRecordIDs.Contains(amendmentCbRec.BillingRecordID) Then
                                    Continue For
                                End If

                                Dim amendmentCalAccountTypeAmount As Decimal = 0
                                Dim amendmentPerSFAmount As Decimal = 0
                                Dim amendmentCouponTotal As Integer = 0
                                If amendmentCbRec.CalcType = -2 Then
                                    amendmentPerSFAmount = GeneratePerSFAmount(amendmentCbRec, indexedBillingRecords)
                                End If
                                If amendmentCbRec.CalcType = -1 Then
                                    amendmentCouponTotal = couponTotals(iNull(cbRec.BillingRecordID))
                                End If
                                ' Only unclaimed rows of the amendment record with the same
                                ' account number as the current row are added. More than one such
                                ' row adds the amount once per row.
                                For Each amendmentRow In indexedBillingRecords(iNull(amendmentCbRec.BillingRecordID, 1)).Where(Function(row) row("Used") Is DBNull.Value AndAlso row("AccountNumber") = cbr("AccountNumber")).OrderBy(Function(row) row("AccountNumber"))
                                    If amendmentCbRec.CalcType = 0 Then
                                        amendmentCalAccountTypeAmount = amendmentCbRec.Amount
                                    ElseIf amendmentCbRec.CalcType = -1 Then
                                        amendmentCalAccountTypeAmount = RoundCurrency(amendmentCbRec.Rounding, amendmentCbRec.Amount / IIf(amendmentCouponTotal = 0, 1, amendmentCouponTotal))
                                    ElseIf amendmentCbRec.CalcType = -2 Then
                                        amendmentCalAccountTypeAmount = RoundCurrency(amendmentCbRec.Rounding, amendmentPerSFAmount * iNull(cbr("BillableSQFT")))
                                    ElseIf amendmentCbRec.CalcType = -3 Then
                                        amendmentCalAccountTypeAmount = RoundCurrency(amendmentCbRec.Rounding, amendmentCbRec.Amount * decNull(cbr("BillingValue")))
                                    ElseIf amendmentCbRec.CalcType > 0 Then
                                        amendmentCalAccountTypeAmount = RoundCurrency(amendmentCbRec.Rounding, Math.Round(amendmentCbRec.Amount * (decNull(amendmentRow("PercentValue")) / 100), 2))
                                    End If
                                    ' Claiming the row here removes it from the outer loop's
                                    ' filter when that amendment record's turn comes.
                                    amendmentRow("Used") = "X"

                                    tmpAmount += amendmentCalAccountTypeAmount
                                Next
                            Next

                            '7 
                            s.Add(tmpAmount)

                            '8 
                            If Not mPartial Then
                                ' Full runs use the record's first due date. Partial runs use the
                                ' shifted partial start, formatted as month/day/two-digit year.
                                s.Add(cbRec.FirstDueDate)
                            Else
                                s.Add(mPartialStartDate.ToString("MM/dd/yy"))
                            End If

                            '9 
                            s.Add("")
                            '10 
                            s.Add("D")

                            '11 
                            s.Add(cbRec.StatementLateDay())
                            '12 
                            s.Add(cbRec.GetStatementLateFee(tmpAmount))

                            '13 
                            s.Add("")

                            '14 
                            s.Add(sNull(cbr("UnitAddress1")) & IIf(sNull(cbr("UnitUnitNumber")) = "", "", " " & sNull(cbr("UnitUnitNumber"))))

                            '15
                            s.Add(sNull(cbr("UnitCity")) & ", " & sNull(cbr("UnitState")) & "  " & sNull(cbr("UnitZipCode")))

                            ' The QR URL column is appended only for flagged rows, so those lines
                            ' carry one more field than the rest.
                            If sNull(cbr("IncludeQRCodeStatements")).ToLower = "true" Then
                                s.Add(GetAccountQrUrl(accntnumm, cbRec.ClientID, qrUrls))
                            End If

                            Dim sItem As String = ""

                            Dim index As Integer = 0
                            For Each sString As String In s
                                ' Each value is formatted by appendItem and joined with commas,
                                ' with no trailing comma after the last field.
                                sItem &= appendItem(sString, False) & IIf(index < s.Count - 1, ",", "")
                                index += 1
                            Next

                            sw.WriteLine(sItem)
                        End If
                    Next
                    ' Advances in step with the For Each, keeping the amendment scan aligned with
                    ' cbRec's position.
                    ClientBillingRecordIndex += 1
                Next

                ' Pushes buffered text into the file stream before the stream is closed.
                sw.Flush()

                Try
                    If Not fs Is Nothing Then
                        fs.Flush()
                        fs.Close()
                        sw = Nothing
                        fs = Nothing
                    End If
                Catch ex As IOException
                    'file stream was probably closed already
                End Try

            Catch ex As Exception
                ' Any failure while building the file is reported through erMsg rather than
                ' rethrown.
                erMsg = ex.Message
                Return False

            End Try

            Return True
        Catch ex As Exception
            ' Logs the fault against this method before rethrowing to the caller.
            MethodTimeLogger.Fault(GetType(ClientCouponOutput).GetMethod("BuildFileBankACountBAM080081", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(ArrayList), GetType(Boolean), GetType(String), GetType(String).MakeByRefType(), GetType(List(Of QRRequest)), GetType(Dictionary(Of Integer, Integer)), GetType(Dictionary(Of Integer, List(Of DataRow)))}, Nothing), ex)
            Throw
        Finally
            swStep.Stop()
            ' Runs on every exit path and logs the elapsed milliseconds under the same category as
            ' the entry call.
            LoggingService.MethodTimeLogger.Log(GetType(ClientCouponOutput).GetMethod("BuildFileBankACountBAM080081", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(ArrayList), GetType(Boolean), GetType(String), GetType(String).MakeByRefType(), GetType(List(Of QRRequest)), GetType(Dictionary(Of Integer, Integer)), GetType(Dictionary(Of Integer, List(Of DataRow)))}, Nothing), swStep.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function
#End Region

End Class
