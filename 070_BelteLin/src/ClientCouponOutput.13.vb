' Produces a coupon spreadsheet in Excel's 97-2003 format, with one row for each unused billing
' data row whose account is not already paid by ACH or scheduled payments. BuildFileBBTStyle walks
' the client billing records in order and prices each row by its calc type. It adds in the amounts
' of linked records named in BillingRecordIDs, marks every consumed row "Used", and writes the
' fields cell by cell through Excel interop. ConverAmountTo8Digits turns each total into the
' implied-decimal amount text. In partial mode the shared mPartialStartDate field moves with every
' record, so record order changes due dates and payment counts.
Imports System.Text.RegularExpressions
Imports SharedObjects
Imports SharedObjects.Functions
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports LoggingService


Partial Public Class ClientCouponOutput


#Region "Private Methods"

''' <summary>
''' Returns False with erMsg set when the default bank account lookup fails or the build throws;
''' otherwise returns True once the rows are written and saved.
''' </summary>
Private Function BuildFileBBTStyle(ByVal arCBR As ArrayList, ByVal bdoubleNames As Boolean, ByVal sFileName As String, ByRef erMsg As String, couponTotals As Dictionary(Of Integer, Integer), indexedBillingRecords As Dictionary(Of Int32, List(Of DataRow))) As Boolean

    MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {arCBR, bdoubleNames, sFileName, erMsg, couponTotals, indexedBillingRecords}, False)
    Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
    Try
        Try
            Dim sSQL$ = ""
            ' Removes earlier output so the new workbook takes its place.
            If IO.File.Exists(sFileName) Then IO.File.Delete(sFileName)

            Dim xlApp As New Microsoft.Office.Interop.Excel.Application
            Dim xlBook As Microsoft.Office.Interop.Excel.Workbook = xlApp.Workbooks.Add()

            Dim xlSheet1 As Microsoft.Office.Interop.Excel.Worksheet = CType(xlBook.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)
            ' Keeps only the first sheet; deleting sheet 3 before sheet 2 keeps the second index
            ' pointing at the intended sheet.
            If xlBook.Worksheets.Count > 1 Then
                If Not xlBook.Worksheets(3) Is Nothing Then xlBook.Worksheets(3).delete()
                If Not xlBook.Worksheets(2) Is Nothing Then xlBook.Worksheets(2).delete()
            End If
            '---------------------------------------------------------
            '---------------------------------------------------------
            Dim iRow As Integer = 1
            ' dAmt is the per-square-foot rate and iCalc the coupon count divisor of the current
            ' record; iCalc_2 is the current record's index in arCBR, where the linked-record scan
            ' starts.
            Dim dAmt As Decimal = Nothing, iCalc As Integer = 0, iCalc_2 As Integer = 0
            ' tcId and sResult are filled once, from the first data row processed, so every row
            ' carries the same default bank account.
            Dim tcId As Integer = 0
            Dim bbtLockbox$ = ""
            Dim sResult$ = ""


            For Each cbrX As ClientBillingRecord In arCBR
                ' Moves the partial start to this record's billing day in the partial month,
                ' rolling one month forward if that day is already past; the result is stored back
                ' into mPartialStartDate, so later records start from it.
                If mPartial Then
                    Dim newPsd As Date = Nothing
                    Try
                        ' A day that the month lacks, such as 31 in a 30-day month, throws here,
                        ' and the catch clamps it to the month's last day.
                        newPsd = New Date(mPartialStartDate.Year, mPartialStartDate.Month, cbrX.StartDate.Day)
                    Catch ex As Exception
                        newPsd = New Date(mPartialStartDate.Year, mPartialStartDate.Month, Date.DaysInMonth(mPartialStartDate.Year, mPartialStartDate.Month))
                    End Try
                    If newPsd < mPartialStartDate Then
                        Dim monthFeb As Boolean = False
                        ' A date on a month's last day stays on the last day after the roll: Feb
                        ' 28 becomes Mar 28 through AddMonths and is then set to Mar 31.
                        If newPsd.Day = Date.DaysInMonth(newPsd.Year, newPsd.Month) Then monthFeb = True
                        newPsd = newPsd.AddMonths(1)
                        If monthFeb Then
                            newPsd = New Date(newPsd.Year, newPsd.Month, Date.DaysInMonth(newPsd.Year, newPsd.Month))
                        End If
                    End If
                    mPartialStartDate = newPsd
                End If

                If cbrX.CalcType = -2 Then dAmt = GeneratePerSFAmount(cbrX, indexedBillingRecords)

                ' Dictionary lookup by record ID; a missing key throws and is reported through
                ' erMsg.
                If cbrX.CalcType = -1 Then iCalc = couponTotals.Item(iNull(cbrX.BillingRecordID, 0, True))
                Dim i As Integer = 0
                ' Only rows not yet marked Used are taken, so rows already folded into an earlier
                ' coupon get no coupon of their own; ToList takes a snapshot before rows are
                ' marked inside the loop.
                For Each drX As DataRow In (From row In indexedBillingRecords.Item(iNull(cbrX.BillingRecordID, 1, True)) Where row.Item("Used") Is DBNull.Value Order By row.Item("AccountNumber")).ToList()

                    'Scheduled Payments Account Number Match
                    bbtLockbox = sNull(drX("LockboxCode"), 0, True)
                    ' A matching VPC row overrides the data row's lockbox code, and when several
                    ' match, the last one wins.
                    Dim fordRows() As DataRow = mDS.Tables("VPC").Select("GroupID = " & iNull(drX("GroupID"), 1, True) & " AND TAcctID = " & iNull(cbrX.TAcctID, 1, True))
                    For i = 0 To fordRows.Length - 1
                        bbtLockbox = sNull(fordRows(i)("LockboxCode"), 0, True)
                    Next
                    '------------------------------------------------------------------------------------------------------

                    If tcId = 0 Then
                        tcId = iNull(drX("ClientID"), 0, True)
                        sSQL = "dbo.[GetDefaultBankAccountNumber]" & iNull(tcId, 1, True)
                        ' The client ID is appended to the procedure name to form the command
                        ' text.
                        If Not DT.SelectScalarString(sSQL, sResult, erMsg) Then Return False
                    End If
                    Dim fRows As Integer = 0
                    ' With ACH excluded, a row is skipped when its unit account has an ACH row or
                    ' its account number matches a scheduled payment.
                    If Not mIncludeACH Then
                        fRows = mDS.Tables("ACH").Select("UnitAccountID = " & iNull(drX("UnitAccountID"), 0, True)).Length
                        If fRows = 0 Then fRows = IIf(MatchWithCynoViaAccountNumbers(sNull(drX("AccountNumber"), 0, True), cbrX.TAcctID, cbrX.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
                    End If
                    If fRows = 0 Then
                        Dim arRow = New ArrayList
                        ' Keeps the last 8 characters of the account number ("123456789" gives
                        ' "23456789") or pads shorter ones; the leading apostrophe makes Excel
                        ' store the value as text.
                        Dim sLastname$ = sNull(drX("AccountNumber"), 0, True)
                        If sLastname.Length > 8 Then
                            sLastname = "'" & sLastname.Substring(sLastname.Length - 8, 8)
                        Else
                            sLastname = "'" & PadValueLeft(sLastname, 8)
                        End If
                        drX("Used") = "X"

                        arRow.Add(sResult)
                        arRow.Add(sLastname)
                        arRow.Add(PadValueLeft(bbtLockbox, 5))
                        If Not mPartial Then
                            arRow.Add(cbrX.FirstDueDateEvteBex)
                        Else
                            Dim pDueDate$ = ""
                            ' Partial due date is the adjusted start as two-digit month, day and
                            ' year.
                            pDueDate = Ensure2Digits(mPartialStartDate.Month) & Ensure2Digits(mPartialStartDate.Day) & Ensure2DigitYear(mPartialStartDate.Year)
                            arRow.Add(pDueDate)
                        End If
                        Dim totAmt As Decimal = Nothing

                        ' CalcType 0 is a fixed amount, -1 splits the amount over the coupon count
                        ' (a count of 0 acts as 1, so 1200 over 12 gives 100), -2 is rate times
                        ' billable square feet, -3 is amount times BillingValue, and a positive
                        ' type takes PercentValue percent (1000 at 25 gives 250).
                        If cbrX.CalcType = 0 Then
                            totAmt = RoundCurrency(cbrX.Rounding, Math.Round(cbrX.Amount, 2))
                        ElseIf cbrX.CalcType = -1 Then
                            totAmt = RoundCurrency(cbrX.Rounding, cbrX.Amount / IIf(iCalc = 0, 1, iCalc))
                        ElseIf cbrX.CalcType = -2 Then
                            totAmt = RoundCurrency(cbrX.Rounding, dAmt * iNull(drX("BillableSQFT"), 0, True))
                        ElseIf cbrX.CalcType = -3 Then
                            totAmt = RoundCurrency(cbrX.Rounding, cbrX.Amount * decNull(drX("BillingValue"), 0, True))
                        ElseIf cbrX.CalcType > 0 Then
                            totAmt = RoundCurrency(cbrX.Rounding, Math.Round(cbrX.Amount * (decNull(drX("PercentValue"), 0, True) / 100), 2))
                        End If
                        ' Scans from the current record onward; each record listed in
                        ' cbrX.BillingRecordIDs adds its amount for rows with the same account
                        ' number to this coupon, and those rows are marked Used.
                        For z As Int32 = iCalc_2 To arCBR.Count - 1
                            Dim cbrSusp As ClientBillingRecord = arCBR(z)
                            If cbrX.BillingRecordIDs.Contains(cbrSusp.BillingRecordID) Then
                                Dim sAmt As Decimal = Nothing
                                Dim dAmt_2 As Decimal = Nothing
                                Dim iCalc_3 As Integer = 0
                                If cbrSusp.CalcType = -2 Then dAmt_2 = GeneratePerSFAmount(cbrSusp, indexedBillingRecords)

                                If cbrSusp.CalcType = -1 Then iCalc_3 = couponTotals.Item(iNull(cbrX.BillingRecordID, 0, True))
                                For Each drX_2 As DataRow In (From row In indexedBillingRecords.Item(iNull(cbrSusp.BillingRecordID, 1, True)) Where row.Item("AccountNumber") = drX.Item("AccountNumber") Order By row.Item("AccountNumber")).ToList()
                                    If cbrSusp.CalcType = 0 Then
                                        sAmt = cbrSusp.Amount
                                    ElseIf cbrSusp.CalcType = -1 Then
                                        sAmt = RoundCurrency(cbrSusp.Rounding, cbrSusp.Amount / IIf(iCalc_3 = 0, 1, iCalc_3))
                                    ElseIf cbrSusp.CalcType = -2 Then
                                        sAmt = RoundCurrency(cbrSusp.Rounding, dAmt_2 * iNull(drX("BillableSQFT"), 0, True))
                                    ElseIf cbrSusp.CalcType = -3 Then
                                        sAmt = RoundCurrency(cbrSusp.Rounding, cbrSusp.Amount * decNull(drX("BillingValue"), 0, True))
                                    ElseIf cbrSusp.CalcType > 0 Then
                                        sAmt = RoundCurrency(cbrSusp.Rounding, Math.Round(cbrSusp.Amount * (decNull(drX_2("PercentValue"), 0, True) / 100), 2))
                                    End If
                                    drX_2("Used") = "X"

                                    totAmt += sAmt
                                Next

                            End If
                        Next

                        ' The column holds the combined total of the main record and all linked
                        ' records.
                        arRow.Add(ConverAmountTo8Digits(totAmt))
                        If Not mPartial Then
                            arRow.Add(cbrX.NumberOfPays())
                        Else
                            ' Payment count runs from the adjusted start to the day after the
                            ' earlier of the record end and the partial end: a start on Mar 1 and
                            ' an end on Jun 30 give DateDiff to Jul 1, which is 4, written as
                            ' "04".
                            If mPartialEndDate > cbrX.EndDate Then
                                arRow.Add(Ensure2Digits(DateDiff(DateInterval.Month, mPartialStartDate, cbrX.EndDate.AddDays(1))))
                            Else
                                arRow.Add(Ensure2Digits(DateDiff(DateInterval.Month, mPartialStartDate, mPartialEndDate.AddDays(1))))
                            End If
                        End If
                        arRow.Add(TruncateString(drX("ClientLegalName"), 35))
                        Dim pAL = ""
                        ' Payer line prefers DisplayName and falls back to first and last name.
                        If sNull(drX("DisplayName"), 0, True) <> "" Then
                            pAL = sNull(drX("DisplayName"), 0, True)
                        Else
                            pAL = sNull(drX("FirstName1"), 0, True) & " " & sNull(drX("LastName1"), 0, True)
                        End If
                        arRow.Add(TruncateString(pAL, 30))
                        ' The two empty cells hold the column positions of the fields that follow.
                        arRow.Add("")
                        arRow.Add("")
                        arRow.Add(TruncateString("RE: " & sNull(drX("UnitAddress1"), 0, True), 30))
                        arRow.Add(cbrX.FrequencyDigit)
                        ' The same account text also fills this later column.
                        arRow.Add(sLastname)
                        arRow.Add(TruncateString((sNull(drX("Address1"), 0, True) & IIf(sNull(drX("UnitNumber"), 0, True) = "", "", " " & sNull(drX("UnitNumber"), 0, True))), 30))
                        arRow.Add(TruncateString(sNull(drX("Address2"), 0, True), 30))
                        arRow.Add(TruncateString((sNull(drX("City"), 0, True) & ", " & sNull(drX("State"), 0, True) & "  " & sNull(drX("ZipCode"), 0, True)), 30))

                        ' Fields go to columns A onward in the order they were added to arRow, so
                        ' adding or removing a field shifts every later column.
                        Dim tCol As Integer = 1
                        For Each rr As String In arRow
                            CType(xlSheet1.Cells(iRow, tCol), Microsoft.Office.Interop.Excel.Range).Value = rr
                            tCol += 1
                        Next
                        ' The row advances only when a coupon was written.
                        iRow += 1
                    End If
                Next
                ' Keeps iCalc_2 equal to the index of the next cbrX for the linked-record scan.
                iCalc_2 += 1
            Next
            Try
                ' An IOException during save or close is caught and ignored, so the method still
                ' returns True.
                xlSheet1.SaveAs(sFileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel8)
                xlBook.Close()
                xlApp.Quit()
            Catch plerr As System.IO.IOException

            End Try

        Catch ex As Exception
            ' Any other failure inside the build becomes the caller's message and a False result.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    Catch ex As Exception
        ' The fault is logged and rethrown; the Finally still records the elapsed time.
        MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)

        Throw

    Finally
        sw.Stop()
        MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")

    End Try
End Function

''' <summary>
''' Rounds to cents, forces exactly two decimal digits, drops the point and brings the text to 8
''' characters, so 123.5 becomes "123.50", then "12350", and is then padded.
''' </summary>
Private Function ConverAmountTo8Digits(input As Decimal) As String

    MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {input}, False)
    Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
    Try
        ' Invariant culture guarantees "." as the decimal separator that the split and replace
        ' below rely on.
        Dim total As String = Math.Round(input, 2).ToString(Globalization.CultureInfo.InvariantCulture)
        If total.Contains(".") Then
            Dim totals() As String = total.Split(".")
            If totals.Length = 2 Then
                If totals(1).Length = 0 Then
                    total = total & "00"
                ElseIf totals(1).Length = 1 Then
                    total = total & "0"
                End If
            End If
            If total.EndsWith(".") Then total = total & "00"
        Else
            ' A whole amount with no decimal part gets two zero cents, so 100 becomes "10000".
            total = total & "00"
        End If
        total = total.Replace(".", "")
        ' PadValueLeft brings the digits to the fixed 8-character width.
        total = PadValueLeft(total, 8)
        Return total

    Catch ex As Exception
        MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)

        Throw

    Finally
        sw.Stop()
        MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Create Coupons")

    End Try
End Function

#End Region

End Class
