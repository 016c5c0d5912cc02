' Writes a comma-separated coupon file with one line for each unused account row of each client
' billing record, skipping accounts that have autopay unless ACH is included. Each line holds the
' client and suffix numbers, a charge code, the name and address, the payment count, the total, a
' due date and five amount slots. Amounts from linked billing records are folded into the same
' line. Rows are marked Used in the shared indexed tables as they are written, so a later record
' that shares those rows writes no lines for them. The method depends on class state (mIncludeACH,
' mDS, mCynoViaScheduledPayments, mPartial and the partial date range), and in partial mode it
' moves mPartialStartDate forward as it runs.
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports System.IO
Imports PayLeaseAPI
Imports ICSharpCode.SharpZipLib.Zip
Imports DataCore
Imports System.Text
Imports Common_Objects

Partial Public Class ClientCouponOutput

    ''' <summary>
    ''' Returns True once every line is written. It returns False with erMsg set when building lines
    ''' fails. Because couponTotals and indexedBillingRecords are read with Dictionary.Item, a
    ''' billing record ID with no entry throws KeyNotFoundException and ends the build with False.
    ''' Exceptions from deleting or opening the file are logged and rethrown instead.
    ''' </summary>
    Private Function BuildFileBankACountBAM080056(arCBR As ArrayList, bdoubleNames As Boolean, sFileName As String, ByRef erMsg As String, qrUrls As System.Collections.Generic.List(Of QRRequest), couponTotals As Dictionary(Of Integer, Integer), indexedBillingRecords As Dictionary(Of Integer, List(Of DataRow))) As Boolean
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Create Coupons", New Object() {arCBR, bdoubleNames, sFileName, erMsg, qrUrls, couponTotals, indexedBillingRecords}, False)
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            ' The output is always rebuilt from an empty file, and the UTF8Encoding(True) writer
            ' puts a byte order mark at its start.
            If File.Exists(sFileName) Then File.Delete(sFileName)
            Dim fStream As FileStream = New FileStream(sFileName, FileMode.Create, FileAccess.Write)
            Dim SWOut As StreamWriter = New StreamWriter(fStream, New System.Text.UTF8Encoding(True))
            Dim dSFAmount As Decimal = 0 'Can be set more than once if there is more than one NLA which requires SFAMount
            Dim iTotalCount As Integer = 0 'Total Coupons 'Can be set more than once if there is more than one NLA which requires TotalCount
            ' Holds the position of the current record in arCBR and is raised after each record,
            ' so the linked-record scan below only looks at records from the current one onward.
            Dim iStartingIndex As Integer = 0
            'Create Output
            Try

                For Each cbr As ClientBillingRecord In arCBR
                    If cbr.CalcType = -2 Then
                        ' A per-square-foot rate stays in effect for later records until another
                        ' record of this type replaces it.
                        dSFAmount = GeneratePerSFAmount(cbr, indexedBillingRecords)
                    End If


                    If cbr.CalcType = -1 Then
                        ' The coupon count for split amounts is read from couponTotals under this
                        ' record's ID and likewise stays in effect until the next record of this
                        ' type.
                        iTotalCount = couponTotals.Item(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID))
                    End If

                    ' Only rows whose Used column is still DBNull are taken, in AccountNumber
                    ' order, from the list indexed by this record's ID (passed through iNull with
                    ' 1 as its second argument).
                    For Each acctRow As DataRow In indexedBillingRecords.Item(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID, 1)).Where(Function(row) row("Used") Is DBNull.Value).OrderBy(Function(row) row("AccountNumber"))

                        Dim iUseCount As Integer = 0
                        ' With ACH excluded, an account is skipped when it has an ACH row or a
                        ' matching scheduled CynoVia payment.
                        If Not mIncludeACH Then
                            'check if autopay is setup
                            iUseCount = mDS.Tables("ACH").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(acctRow.Item("UnitAccountID"))).Length

                            If iUseCount = 0 Then
                                ' The CynoVia match is only checked when the ACH table has no row
                                ' for the unit account; IIf turns its Boolean result into 1 or 0
                                ' so both checks share iUseCount.
                                iUseCount = IIf(Common_Objects.Globals.MatchWithCynoViaAccountNumbers(AlmeVo.xNullFunctions.sNull(acctRow("AccountNumber")), cbr.TAcctID, cbr.IsDefaultTAcctID, mCynoViaScheduledPayments), 1, 0)
                            End If
                        End If


                        If iUseCount = 0 Then
                            Dim arFields As ArrayList = New ArrayList

                            'Mark Row as Used
                            acctRow.Item("Used") = "X"

                            Dim sAcctNum As String = xNullFunctions.sNull(acctRow("AccountNumber"))

                            Dim sFormattedAcctNum As String = GetAccountNumber(cbr.ClientID, xNullFunctions.bNull(acctRow("RemoveTAcctExtension")), sAcctNum, cbr.TAcctID)

                            Dim sChargecode As String = ""

                            ' For lockbox type 4 the charge code is the suffix padded to width 4,
                            ' then the raw account number, then GetTAcctNumber's result; every
                            ' other type uses the formatted account number.
                            If xNullFunctions.iNull(acctRow.Item("LockboxType")) = 4 Then
                                sChargecode = SharedObjects.Functions.PadValueLeft(cbr.BACSuffixNumber, 4) & sAcctNum & GetTAcctNumber(cbr.TAcctID, True)
                            Else
                                sChargecode = sFormattedAcctNum
                            End If

                            ' The first field joins the client number and the suffix number, each
                            ' passed through PadValueLeft with width 4.
                            arFields.Add(SharedObjects.Functions.PadValueLeft(cbr.BACClientNumber, 4) & SharedObjects.Functions.PadValueLeft(cbr.BACSuffixNumber, 4))
                            arFields.Add(sChargecode)
                            Dim sDoubleNames As String = ""

                            ' Both branches prefer Entity. The billing-contact branch then tries
                            ' DisplayName before falling back to first and last name, and that
                            ' fallback always contains the joining space, even when both name
                            ' parts are empty.
                            If bdoubleNames Then
                                If xNullFunctions.sNull(acctRow.Item("Entity")) <> "" Then
                                    sDoubleNames = xNullFunctions.sNull(acctRow.Item("Entity"))
                                Else
                                    sDoubleNames = xNullFunctions.sNull(acctRow.Item("FirstName1")) & " " & xNullFunctions.sNull(acctRow.Item("LastName1"))
                                End If
                                Dim sNames2 As String = xNullFunctions.sNull(acctRow.Item("FirstName2")) & " " & xNullFunctions.sNull(acctRow.Item("LastName2"))
                            Else
                                'billing contact
                                If xNullFunctions.sNull(acctRow.Item("Entity")) <> "" Then
                                    sDoubleNames = xNullFunctions.sNull(acctRow.Item("Entity"))
                                ElseIf xNullFunctions.sNull(acctRow.Item("DisplayName")) <> "" Then
                                    sDoubleNames = xNullFunctions.sNull(acctRow.Item("DisplayName"))
                                Else
                                    sDoubleNames = xNullFunctions.sNull(acctRow.Item("FirstName1")) & " " & xNullFunctions.sNull(acctRow.Item("LastName1"))
                                End If
                                Dim sInCareOf As String = xNullFunctions.sNull(acctRow.Item("InCareOf"))
                            End If
                            arFields.Add(sDoubleNames)
                            ' The unit number is appended after a space only when it is not empty.
                            arFields.Add(xNullFunctions.sNull(acctRow.Item("Address1")) & IIf(xNullFunctions.sNull(acctRow.Item("UnitNumber")) = "", "", " " & xNullFunctions.sNull(acctRow.Item("UnitNumber"))))
                            arFields.Add(xNullFunctions.sNull(acctRow.Item("Address2")))
                            arFields.Add(xNullFunctions.sNull(acctRow.Item("City")) & ", " & xNullFunctions.sNull(acctRow.Item("State")) & "  " & xNullFunctions.sNull(acctRow.Item("ZipCode")))
                            arFields.Add(xNullFunctions.sNull(acctRow.Item("Country")))


                            arFields.Add(cbr.FrequencyDigit)

                            arFields.Add(1)

                            'Add NumberOfPays Here
                            If Not mPartial Then
                                arFields.Add(cbr.NumberOfPays)
                            Else
                                'Check if the Billing Record start date is less than the partial start date.  If so, set the start date equal to the partial start date.
                                'This is resetting the start date of an RRB that had been billed before in a different Partial bill
                                Dim fPartialGenerationStartDate As New DateTime
                                Try
                                    ' A record start day that does not exist in the partial month
                                    ' throws here and is clamped to the month's last day, so a
                                    ' record starting on the 31st becomes the 30th in a 30-day
                                    ' month.
                                    fPartialGenerationStartDate = New DateTime(mPartialStartDate.Year, mPartialStartDate.Month, cbr.StartDate.Day)
                                Catch ex As Exception
                                    '28,29,30,or 31st of month
                                    fPartialGenerationStartDate = New DateTime(mPartialStartDate.Year, mPartialStartDate.Month, DateTime.DaysInMonth(mPartialStartDate.Year, mPartialStartDate.Month))
                                End Try
                                ' Example: the partial run starts on the 15th and the record's day
                                ' is the 10th, so the date moves to the 10th of the following
                                ' month.
                                If fPartialGenerationStartDate < mPartialStartDate Then
                                    'Adjust start date by 1 month as item has been billed before
                                    Dim bAdv As Boolean = False
                                    If fPartialGenerationStartDate.Day = Date.DaysInMonth(fPartialGenerationStartDate.Year, fPartialGenerationStartDate.Month) Then
                                        bAdv = True
                                    End If

                                    fPartialGenerationStartDate = fPartialGenerationStartDate.AddMonths(1)

                                    ' A date that sat on the last day of its month stays on the
                                    ' last day after the shift, so the 30th of a 30-day month
                                    ' becomes the 31st of a 31-day month rather than the 30th.
                                    If bAdv Then
                                        fPartialGenerationStartDate = New DateTime(fPartialGenerationStartDate.Year, fPartialGenerationStartDate.Month, DateTime.DaysInMonth(fPartialGenerationStartDate.Year, fPartialGenerationStartDate.Month))
                                    End If
                                End If
                                ' mPartialStartDate is a class field, so the adjusted date becomes
                                ' the baseline for every later row and record in this run, as well
                                ' as the due date written below.
                                mPartialStartDate = fPartialGenerationStartDate

                                'Change this User Defined Calculation value, so the period between start/end dates 
                                'check to see if billng is between a full month. if not calculate the number of pays b/t dates
                                'Modify End date to be 1 day after the item's EndDate. 
                                'The reason for this is that partial bill only checks into the start/end month
                                'The DateDiff function returns the differnce b/t dates. ie. dateDiff(month, 1/1/2011, 2/...) returns 1.
                                'Since a full month includes the last day of the month, we have to expand the endDate to be valid.
                                'If this is not done, one less coupon would be billed, as DateDiff returns 11, not 12 in a full year. 
                                If mPartialEndDate > cbr.EndDate Then
                                    ' The earlier of the record's EndDate and the partial end date
                                    ' bounds the count. Example: a start on the 1st and an end on
                                    ' the last day of the twelfth month give the 1st of the
                                    ' thirteenth month after the added day, so 12 pays.
                                    arFields.Add(DateDiff(DateInterval.Month, mPartialStartDate, cbr.EndDate.AddDays(1), FirstDayOfWeek.Sunday))
                                Else
                                    arFields.Add(DateDiff(DateInterval.Month, mPartialStartDate, mPartialEndDate.AddDays(1), FirstDayOfWeek.Sunday))
                                End If
                            End If

                            Dim arAmounts As ArrayList = New ArrayList
                            Dim dTotal As Decimal = 0

                            ' Amounts are rounded to cents before RoundCurrency applies the
                            ' record's rounding. Example: type -1 with Amount 1200 and a count of
                            ' 8 gives 150.00, and a positive type with Amount 500 and PercentValue
                            ' 12.5 gives 62.50. Types below -3 leave the total at 0.
                            If cbr.CalcType = 0 Then
                                dTotal = Common_Objects.Globals.RoundCurrency(cbr.Rounding, System.Math.Round(cbr.Amount, 2))
                            ElseIf cbr.CalcType = -1 Then
                                ' A coupon count of zero is treated as 1, so the whole amount
                                ' lands on one coupon instead of dividing by zero.
                                dTotal = Common_Objects.Globals.RoundCurrency(cbr.Rounding, System.Math.Round(cbr.Amount / IIf(iTotalCount = 0, 1, iTotalCount), 2))
                            ElseIf cbr.CalcType = -2 Then
                                dTotal = Common_Objects.Globals.RoundCurrency(cbr.Rounding, System.Math.Round(dSFAmount * xNullFunctions.iNull(acctRow.Item("BillableSQFT")), 2))

                            ElseIf cbr.CalcType = -3 Then
                                dTotal = Common_Objects.Globals.RoundCurrency(cbr.Rounding, System.Math.Round(cbr.Amount * xNullFunctions.decNull(acctRow.Item("BillingValue")), 2))
                            ElseIf cbr.CalcType > 0 Then
                                dTotal = Common_Objects.Globals.RoundCurrency(cbr.Rounding, System.Math.Round(cbr.Amount * (xNullFunctions.decNull(acctRow.Item("PercentValue")) / 100), 2))
                            End If

                            arAmounts.Add(dTotal)

                            'Add any other NLAs to this client.  When they are processed, then it will get skipped.
                            For iCount2 As Integer = iStartingIndex To arCBR.Count - 1
                                ' Each later record whose ID is listed in this record's
                                ' BillingRecordIDs adds its amounts to this line, and its rows are
                                ' marked Used so that record writes nothing when its own turn
                                ' comes.
                                Dim clientBillingRecord2 As ClientBillingRecord = CType(arCBR(iCount2), ClientBillingRecord)

                                If cbr.BillingRecordIDs.Contains(clientBillingRecord2.BillingRecordID) Then
                                    Dim dAmount As Decimal = 0
                                    Dim dSFAmount2 As Decimal = 0
                                    Dim iTotalCount2 As Integer = 0

                                    If clientBillingRecord2.CalcType = -2 Then
                                        dSFAmount2 = GeneratePerSFAmount(clientBillingRecord2, indexedBillingRecords)
                                    End If

                                    If clientBillingRecord2.CalcType = -1 Then
                                        ' For linked split amounts the coupon count is looked up
                                        ' under the outer record's ID, not the linked record's.
                                        iTotalCount2 = couponTotals.Item(AlmeVo.xNullFunctions.iNull(cbr.BillingRecordID))
                                    End If

                                    ' Every unused row of the linked record is consumed for this
                                    ' one account line. Types -2 and -3 take BillableSQFT and
                                    ' BillingValue from the outer account row, while the percent
                                    ' type reads PercentValue from the linked row. Type 0 adds
                                    ' Amount without rounding.
                                    For Each tRow As DataRow In indexedBillingRecords.Item(AlmeVo.xNullFunctions.iNull(clientBillingRecord2.BillingRecordID, 1)).Where(Function(row) row("Used") Is DBNull.Value).OrderBy(Function(row) row("AccountNumber"))

                                        If clientBillingRecord2.CalcType = 0 Then
                                            dAmount = clientBillingRecord2.Amount
                                        ElseIf clientBillingRecord2.CalcType = -1 Then
                                            dAmount = Common_Objects.Globals.RoundCurrency(clientBillingRecord2.Rounding, clientBillingRecord2.Amount / IIf(iTotalCount2 = 0, 1, iTotalCount2))
                                        ElseIf clientBillingRecord2.CalcType = -2 Then
                                            dAmount = Common_Objects.Globals.RoundCurrency(clientBillingRecord2.Rounding, dSFAmount2 * xNullFunctions.iNull(acctRow.Item("BillableSQFT")))
                                        ElseIf clientBillingRecord2.CalcType = -3 Then

                                            dAmount = Common_Objects.Globals.RoundCurrency(clientBillingRecord2.Rounding, clientBillingRecord2.Amount * xNullFunctions.decNull(acctRow.Item("BillingValue")))
                                        ElseIf clientBillingRecord2.CalcType > 0 Then
                                            dAmount = Common_Objects.Globals.RoundCurrency(clientBillingRecord2.Rounding, System.Math.Round(clientBillingRecord2.Amount * (xNullFunctions.decNull(tRow.Item("PercentValue")) / 100), 2))
                                        End If

                                        tRow.Item("Used") = "X"

                                        dTotal += dAmount

                                        arAmounts.Add(dAmount)

                                    Next
                                End If

                            Next

                            ' The total written here already includes every linked amount added
                            ' above.
                            arFields.Add(dTotal)

                            ' In partial mode the due date is the adjusted partial start date in
                            ' MM/dd/yy form.
                            If Not mPartial Then
                                arFields.Add(cbr.FirstDueDate)
                            Else
                                arFields.Add(mPartialStartDate.ToString("MM/dd/yy"))
                            End If

                            arFields.Add("")
                            arFields.Add("B")

                            ' The layout has five amount slots, so everything from the fifth
                            ' amount onward is summed into the fifth. Example: amounts 10, 20, 30,
                            ' 40, 50 and 60 give a fifth slot of 110.
                            If arAmounts.Count > 5 Then
                                'Loop through array, adding values to infinite value which is the fifth element of the array
                                Dim dInfinity As Decimal = CType(arAmounts(4), Decimal)
                                For iCount As Integer = 5 To arAmounts.Count - 1
                                    dInfinity += CType(arAmounts(iCount), Decimal)
                                Next

                                arAmounts(4) = dInfinity
                            End If

                            ' The record's own amount is always added first, so the first slot
                            ' always comes from arAmounts. Slots beyond the amounts present are
                            ' written as 0.
                            If arAmounts.Count > 0 Then
                                arFields.Add(arAmounts(0))
                            Else
                                arFields.Add(dTotal)
                            End If
                            If arAmounts.Count > 1 Then
                                arFields.Add(arAmounts(1))
                            Else
                                arFields.Add(0)
                            End If
                            If arAmounts.Count > 2 Then
                                arFields.Add(arAmounts(2))
                            Else
                                arFields.Add(0)
                            End If
                            If arAmounts.Count > 3 Then
                                arFields.Add(arAmounts(3))
                            Else
                                arFields.Add(0)
                            End If
                            If arAmounts.Count > 4 Then
                                arFields.Add(arAmounts(4))
                            Else
                                arFields.Add(0)
                            End If
                            ' The QR URL column is only added when the flag text equals "true"
                            ' ignoring case, so lines for those accounts carry one more field than
                            ' the others.
                            If AlmeVo.xNullFunctions.sNull(acctRow("IncludeQRCodeStatements")).ToLower = "true" Then
                                arFields.Add(GetAccountQrUrl(sFormattedAcctNum, cbr.ClientID, qrUrls))
                            End If

                            Dim sLine As String = ""

                            Dim i As Integer = 0

                            ' Declaring sField As String converts each numeric or date item to
                            ' text as it is read. A comma goes between fields but not after the
                            ' last one.
                            For Each sField As String In arFields
                                sLine = sLine & appendItem(sField, False) & IIf(i < arFields.Count - 1, ",", "")
                                i = i + 1
                            Next

                            SWOut.WriteLine(sLine)
                        End If


                    Next

                    ' The index advances once per record, whether or not that record produced any
                    ' lines.
                    iStartingIndex += 1
                Next

                SWOut.Flush()

                ' The stream is only closed on the success path, and an IOException raised while
                ' closing is ignored so that the method still returns True.
                Try
                    If Not fStream Is Nothing Then
                        fStream.Flush()
                        fStream.Close()
                        SWOut = Nothing
                        fStream = Nothing
                    End If
                Catch ex As IOException
                End Try

            Catch ex As Exception
                ' Errors while building lines are reported through erMsg and the return value
                ' rather than rethrown.
                erMsg = ex.Message
                Return False
            End Try


            Return True


        Catch ex As Exception
            ' Errors outside the line-building block, such as failing to delete or open the file,
            ' are logged as faults and rethrown; the elapsed time is logged in every case.
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function
End Class
