' Computes proposed interest charges on overdue receivables for a batch of interest settings and
' returns them as rows of an "Interest" table in the caller's DataSet. It does not post anything
' itself. For each setting, the single method loads that client's open charges, the payments
' applied to them and its late-fee exceptions through stored procedures. It then filters each
' charge by ledger account, unit, exception, ownership, posting code, balance and age. Each
' surviving charge accrues simple interest at a daily rate taken from the setting's interval,
' split at each applied payment, and gets one row when the result is positive.
Imports Caliber.Data
Imports Caliber.Classes
Imports QUAVENOClasses
Imports Caliber.Services
Imports System.ComponentModel
Imports Caliber.BusinessObjects.Accounting
Imports Caliber.Common
Imports Caliber.DelinquencyProcessingService
Imports Caliber.BusinessObjects
Imports AlmeVo

Partial Public Class DelinquencyProcessing

#Region "Interest"

    ''' <summary>
    ''' Returns True with DS filled, or False with erMsg set when a query fails or an exception is
    ''' caught. Every element of ar must be a Delinquency.InterestProcess, because For Each casts
    ''' each one. arTAccts is used without a null check, while a null arUnitAccounts is replaced
    ''' below.
    ''' </summary>
    Public Function RunInterestProcess(ar As ArrayList, ByRef DS As DataSet, InterestProcessingDate As Date, CalculateInterestDate As Boolean, InterestStartDate As Date, bIncludePriorOwners As Boolean, RunLimited As Boolean, arUnitAccounts As ArrayList, arTAccts As List(Of Integer), ByRef erMsg As String) As Boolean
        Dim method As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "Accounting.Interest", New Object() {ar, DS, InterestProcessingDate, CalculateInterestDate, InterestStartDate, bIncludePriorOwners, RunLimited, arUnitAccounts, arTAccts, erMsg}, True)
        ' The timer is stopped and logged in Finally, so elapsed time is recorded on every exit,
        ' including the early Return False paths.
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' With an empty list, RunLimited matches no units rather than failing on Contains.
                If arUnitAccounts Is Nothing Then arUnitAccounts = New ArrayList

                Dim Qs As DataSet = Nothing

                ' InterestDate becomes each row's PostingDate, while ToDate below bounds the
                ' accrual.
                Dim InterestDate As Date = InterestProcessingDate
                Dim s As String = ""

                ' The caller's tables are cleared. After a False return, DS holds the Interest
                ' table with the rows already added for earlier settings.
                DS.Tables.Clear()

                ' Pending window messages are processed here and inside the loops, so UI events
                ' can run while the run is in progress.
                Application.DoEvents()

                ' ChargeDate, ChargeAmount and OpenBalance hold preformatted text for display, not
                ' numbers. Amount is the numeric interest value.
                Dim InterestTable As New DataTable("Interest")
                InterestTable.Columns.Add("AccountingBasis", GetType(Integer))
                InterestTable.Columns.Add("PostingCodeID", GetType(Integer))
                InterestTable.Columns.Add("Amount", GetType(Decimal))
                InterestTable.Columns.Add("AccountNumber", GetType(String))
                InterestTable.Columns.Add("ClientID", GetType(Integer))
                InterestTable.Columns.Add("Client", GetType(String))
                InterestTable.Columns.Add("PostingDate", GetType(Date))
                InterestTable.Columns.Add("TAcctID", GetType(Integer))
                InterestTable.Columns.Add("UnitAccountID", GetType(Integer))
                InterestTable.Columns.Add("Unit", GetType(String))
                InterestTable.Columns.Add("Group", GetType(String))
                InterestTable.Columns.Add("SourceARTransactionID", GetType(String))
                InterestTable.Columns.Add("ChargeDescription", GetType(String))
                InterestTable.Columns.Add("ChargeAmount", GetType(String))
                InterestTable.Columns.Add("ChargeDate", GetType(String))
                InterestTable.Columns.Add("LastInterestPostDate", GetType(String))
                InterestTable.Columns.Add("OpenBalance", GetType(String))
                InterestTable.Columns.Add("TAcctName", GetType(String))
                InterestTable.Columns.Add("CostCenterID", GetType(Integer))
                InterestTable.Columns.Add("IsCurrent", GetType(Boolean))
                InterestTable.Columns.Add("LastName1", GetType(String))
                InterestTable.Columns.Add("FirstName1", GetType(String))
                InterestTable.Columns.Add("DisplayName", GetType(String))
                InterestTable.Columns.Add("Address1", GetType(String))
                InterestTable.Columns.Add("LotNumber", GetType(String))
                InterestTable.Columns.Add("DelinquencyStatus", GetType(String))

                DS.Tables.Add(InterestTable)

                For Each interestItem As Delinquency.InterestProcess In ar
                    Application.DoEvents()

                    Dim cados As New ArrayList

                    ' ToDate is the last second of the processing day, so activity dated that day
                    ' falls before it.
                    Dim ToDate As Date = New Date(InterestProcessingDate.Year, InterestProcessingDate.Month, InterestProcessingDate.Day, 23, 59, 59)

                    ' A fresh DataSet per setting keeps one client's charges, payments and
                    ' exceptions from mixing with the previous client's.
                    Qs = New DataSet

                    ' Loads charges posted from 2000-01-01 through ToDate for the setting's
                    ' client. The values are formatted into the statement text by the
                    ' xNullFunctions helpers.
                    s = "EXEC [LoadOpenChargesByClientWithAppliedInterestToDate] " & xNullFunctions.iNull(interestItem.ClientID, 1) & "," & xNullFunctions.dNull(New Date(2000, 1, 1), 1) & "," & xNullFunctions.dNull(ToDate, 1)

                    ' Any failed query aborts the whole run, with erMsg filled by SelectFill.
                    If Not Globals.DT.SelectFill(s, "OpenCharges", Qs, erMsg) Then Return False
                    s = " EXEC [LoadAppliedPaymentsForOpenCharges] " & xNullFunctions.iNull(interestItem.ClientID, 1)
                    If Not Globals.DT.SelectFill(s, "AppliedPayments", Qs, erMsg) Then Return False

                    s = "EXEC GetLateFeeExceptionsByClient " & xNullFunctions.iNull(interestItem.ClientID, 1)
                    If Not Globals.DT.SelectFill(s, "LateFeeExceptions", Qs, erMsg) Then Return False

                    For Each r As DataRow In Qs.Tables("OpenCharges").Rows
                        ' VB evaluates And before Or. A charge therefore passes when its TAcctID
                        ' is listed and either RunLimited is False or its unit is listed.
                        If arTAccts.Contains(CInt(xNullFunctions.iNull(r.Item("TAcctID")))) AndAlso (RunLimited And arUnitAccounts.Contains(xNullFunctions.iNull(r.Item("UnitAccountID"))) Or (Not RunLimited)) Then
                            Dim accept As Boolean = True

                            ' Exceptions are matched to the charge by UnitAccountID.
                            Dim rows As DataRow() = Qs.Tables("LateFeeExceptions").Select("UnitAccountID = " & xNullFunctions.iNull(r.Item("UnitAccountID"), 1))
                            For Each row As DataRow In rows
                                ' One exception row flagged for Interest whose EndDate is after
                                ' the processing date is enough to reject the charge.
                                If xNullFunctions.dNull(row.Item("EndDate")) > InterestProcessingDate And xNullFunctions.bNull(row.Item("Interest")) Then
                                    accept = False
                                End If
                            Next

                            ' Unless prior owners are included, charges on accounts not marked
                            ' IsCurrent are dropped.
                            If bIncludePriorOwners = False And accept Then
                                If Not xNullFunctions.bNull(r.Item("IsCurrent")) Then
                                    accept = False
                                End If
                            End If

                            ' Only charges whose posting code is among the setting's applied codes
                            ' accrue interest.
                            If accept AndAlso interestItem.AppliedPostingCodes.Contains(xNullFunctions.iNull(r.Item("PostingCodeID"))) Then
                                Application.DoEvents()
                                Dim appsum As Decimal = 0
                                ' Fully paid charges (TotalAP >= Amount) are skipped. appsum
                                ' starts at the full Amount, not the open balance, because the
                                ' payment walk below subtracts the payments itself.
                                If xNullFunctions.decNull(r.Item("Amount")) > xNullFunctions.decNull(r.Item("TotalAP")) Then
                                    appsum = xNullFunctions.decNull(r.Item("Amount"))
                                    ' The open balance must reach MinimumBalance. For example,
                                    ' Amount 100 with TotalAP 80 leaves 20, which fails a minimum
                                    ' of 25.
                                    If xNullFunctions.decNull(r.Item("Amount")) - xNullFunctions.decNull(r.Item("TotalAP")) >= interestItem.MinimumBalance Then
                                        If xNullFunctions.dNull(r.Item("PostingDate")) < InterestProcessingDate Then
                                            Dim ld As Date
                                            ' With CalculateInterestDate, accrual resumes from the
                                            ' charge's last interest post date. Otherwise it
                                            ' starts at the later of the posting date and
                                            ' InterestStartDate.
                                            If CalculateInterestDate Then
                                                ld = CDate(xNullFunctions.dNull(r.Item("LastInterestPostDate")))

                                                ' A last-post date before 2001 is treated as never
                                                ' posted, so accrual starts at the charge's posting
                                                ' date.
                                                If ld < New Date(2001, 1, 1) Then
                                                    ld = CDate(xNullFunctions.dNull(r.Item("PostingDate")))
                                                End If
                                            ElseIf xNullFunctions.dNull(r.Item("PostingDate")) > InterestStartDate Then
                                                ld = CDate(xNullFunctions.dNull(r.Item("PostingDate")))
                                            Else
                                                ld = InterestStartDate
                                            End If

                                            ' Days is the charge's age since posting, and calcDays
                                            ' is the accrual length from ld. The lateness gate
                                            ' uses the age, so a charge that resumes from a recent
                                            ' post still qualifies by its original date.
                                            Dim Days As Integer = CInt(DateDiff(DateInterval.Day, CDate(xNullFunctions.dNull(r.Item("PostingDate"))), ToDate))

                                            Dim calcDays As Integer = CInt(DateDiff(DateInterval.Day, ld, ToDate))

                                            If calcDays > 0 AndAlso Days >= interestItem.DaysLate Then
                                                Dim inter As Decimal = 0

                                                Dim Divisor As Decimal = 0

                                                ' Divisor is a daily rate. For example, 18% Annually
                                                ' gives 0.18 / 365 ≈ 0.000493 per day. An interval
                                                ' outside these three cases leaves Divisor at 0, so
                                                ' no interest and no row result.
                                                Select Case interestItem.Interval
                                                    Case AlmeVo.Enums.InterestIntervals.Daily
                                                        Divisor = interestItem.Percentage / 100
                                                    Case AlmeVo.Enums.InterestIntervals.Monthly
                                                        ' 30.416666... is 365 / 12, the average month length
                                                        ' in days.
                                                        Divisor = (interestItem.Percentage / 100) / 30.416666666666668
                                                    Case AlmeVo.Enums.InterestIntervals.Annually
                                                        Divisor = (interestItem.Percentage / 100) / 365
                                                End Select

                                                ' Charges with applied payments accrue in segments
                                                ' between payment dates. Charges without payments
                                                ' accrue on the whole amount for calcDays.
                                                If xNullFunctions.decNull(r.Item("TotalAP")) > 0 Then

                                                    Dim ed As Date = ld

                                                    Dim aDays As Integer = 0
                                                    ' Payments are sorted by date so the segments run
                                                    ' consecutively from ld.
                                                    For Each ap1 As DataRow In Qs.Tables("AppliedPayments").Select("ARTransactionID = " & xNullFunctions.iNull(r.Item("ARTransactionID"), 1), "PaymentDate ASC")

                                                        ' Payments on or after ToDate are ignored entirely,
                                                        ' so they affect neither the accrual nor the balance
                                                        ' shown.
                                                        If CDate(xNullFunctions.dNull(ap1.Item("PaymentDate"))) < ToDate Then
                                                            ' Payments made before ld reduce the balance without
                                                            ' opening a segment, since accrual only starts at
                                                            ' ld.
                                                            If CDate(xNullFunctions.dNull(ap1.Item("PaymentDate"))) < ld Then

                                                                appsum = appsum - xNullFunctions.decNull(ap1.Item("Amount"))
                                                            Else
                                                                ' The segment from ed to this payment accrues on the
                                                                ' balance owed before this payment is subtracted. For
                                                                ' example, with 1000 charged and 400 paid on day 10,
                                                                ' days 0–10 accrue on 1000.
                                                                aDays = CInt(DateDiff(DateInterval.Day, ed, CDate(xNullFunctions.dNull(ap1.Item("PaymentDate")))))
                                                                inter = inter + ((appsum * Divisor) * aDays)
                                                                appsum = appsum - xNullFunctions.decNull(ap1.Item("Amount"))
                                                                ed = CDate(xNullFunctions.dNull(ap1.Item("PaymentDate")))
                                                            End If
                                                        End If
                                                    Next

                                                    ' The final segment runs from the last payment to
                                                    ' ToDate on the remaining balance. In the 1000 / 400
                                                    ' example at 18% annually over 30 days: 1000 ×
                                                    ' 0.000493 × 10 ≈ 4.93, plus 600 × 0.000493 × 20 ≈
                                                    ' 5.92, totals about 10.849.
                                                    If ed < ToDate Then
                                                        aDays = CInt(DateDiff(DateInterval.Day, ed, ToDate))
                                                        inter = inter + ((appsum * Divisor) * aDays)
                                                    End If
                                                Else
                                                    ' For example, 1000 at 18% annually for 30 days
                                                    ' gives 1000 × 0.000493151 × 30 ≈ 14.7945.
                                                    inter = ((appsum * Divisor) * calcDays)
                                                End If

                                                ' A row is added only when the interest rounded to
                                                ' cents is positive.
                                                If Math.Round(inter, 2) > 0 Then
                                                    Dim [oR] As DataRow = DS.Tables("Interest").NewRow

                                                    ' The accounting basis comes from the client, not
                                                    ' from the setting.
                                                    [oR].Item("AccountingBasis") = SharedObjects.Globals.GetClientARBasis(CInt(xNullFunctions.iNull(r.Item("ClientID"))))

                                                    [oR].Item("PostingCodeID") = interestItem.InterestPostingCodeID1
                                                    ' AllocatedCharge copies the charge's cost center,
                                                    ' and SpecificCode uses the setting's own. Any other
                                                    ' option leaves CostCenterID empty.
                                                    If interestItem.CostCenterOption = Delinquency.InterestProcess.CostCenterOptions.AllocatedCharge Then
                                                        If xNullFunctions.iNull([oR].Item("CostCenterID")) = 0 Then [oR].Item("CostCenterID") = xNullFunctions.iNull(r.Item("CostCenterID"))
                                                    ElseIf interestItem.CostCenterOption = Delinquency.InterestProcess.CostCenterOptions.SpecificCode Then
                                                        [oR].Item("CostCenterID") = interestItem.CostCenterID
                                                    End If
                                                    [oR].Item("ChargeDescription") = xNullFunctions.sNull(r.Item("Description"))
                                                    [oR].Item("ChargeDate") = CDate(xNullFunctions.dNull(r.Item("PostingDate"))).ToShortDateString
                                                    [oR].Item("ChargeAmount") = Functions.FormatCurrency(xNullFunctions.decNull(r.Item("Amount")), 2, , , , "$")
                                                    [oR].Item("Amount") = inter
                                                    ' The stored Amount is truncated toward zero at
                                                    ' cents, replacing the unrounded value just set. For
                                                    ' example, 14.7945 becomes 14.79 and 10.849 becomes
                                                    ' 10.84.
                                                    [oR].Item("Amount") = Math.Truncate(inter * 100) / 100

                                                    ' An asterisk before the account number marks a
                                                    ' charge on a prior owner's account.
                                                    [oR].Item("AccountNumber") = IIf(xNullFunctions.bNull(r.Item("IsCurrent")), "", "*") & xNullFunctions.sNull(r.Item("AccountNumber"))
                                                    [oR].Item("LastName1") = xNullFunctions.sNull(r.Item("LastName1"))
                                                    [oR].Item("FirstName1") = xNullFunctions.sNull(r.Item("FirstName1"))
                                                    [oR].Item("DisplayName") = xNullFunctions.sNull(r.Item("DisplayName"))
                                                    [oR].Item("Address1") = xNullFunctions.sNull(r.Item("Address1"))
                                                    [oR].Item("LotNumber") = xNullFunctions.sNull(r.Item("LotNumber"))
                                                    ' SourceARTransactionID ties each interest row back
                                                    ' to the charge it was computed from.
                                                    [oR].Item("SourceARTransactionID") = xNullFunctions.iNull(r.Item("ARTransactionID"))
                                                    [oR].Item("ClientID") = xNullFunctions.iNull(r.Item("ClientID"))
                                                    [oR].Item("Client") = xNullFunctions.sNull(r.Item("ClientName"))
                                                    [oR].Item("PostingDate") = InterestDate
                                                    [oR].Item("TAcctID") = xNullFunctions.iNull(r.Item("TAcctID"))
                                                    [oR].Item("UnitAccountID") = xNullFunctions.iNull(r.Item("UnitAccountID"))
                                                    [oR].Item("Unit") = xNullFunctions.sNull(r.Item("UnitNumber"))
                                                    [oR].Item("Group") = xNullFunctions.sNull(r.Item("GroupName"))
                                                    ' The end of the accrual window is recorded in the
                                                    ' same field that the CalculateInterestDate branch
                                                    ' reads from each charge.
                                                    [oR].Item("LastInterestPostDate") = ToDate
                                                    ' In the payment branch, OpenBalance is Amount minus
                                                    ' the payments dated before ToDate. Without payments
                                                    ' it equals Amount.
                                                    [oR].Item("OpenBalance") = Functions.FormatCurrency(appsum, 2, , , , "$")
                                                    [oR].Item("TAcctName") = xNullFunctions.Ensure2Digits(CInt(xNullFunctions.iNull(r.Item("TAcctID")))).ToString & "-" & xNullFunctions.sNull(r.Item("TAcctName"))
                                                    [oR].Item("IsCurrent") = xNullFunctions.bNull(r.Item("IsCurrent"))
                                                    [oR].Item("DelinquencyStatus") = xNullFunctions.sNull(r.Item("DelinquencyStatus"))
                                                    DS.Tables("Interest").Rows.Add([oR])
                                                End If
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next

                Next

                ' True is returned even when no charge produced interest, leaving an empty
                ' Interest table.
                Return True
            Catch ex As Exception
                ' Exceptions from the run are turned into a False result with their message, not
                ' propagated to the caller.
                erMsg = ex.Message
                Return False
            End Try
        Catch faultEx As Exception
            ' Anything reaching this outer handler is logged as a fault and rethrown unchanged.
            LoggingService.MethodTimeLogger.Fault(method, faultEx)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "Accounting.Interest")
        End Try
    End Function

#End Region

End Class
