' Loads the transaction items for a list of billing records in one batch and attaches them to each
' record. LoadTransactions packs the chosen records' keys into single-column DataTables and runs
' six bulk stored-procedure loads in parallel into one shared DataSet. Only if every load reports
' success does it match the returned rows back to each record in memory. Each private loader moves
' its single result table into that shared DataSet, and the matching pass later finds it there by
' name. Each item's amount is then derived from the record's CalcType, and exception rows can
' suppress an item entirely.
Imports System.Threading.Tasks
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports System.Threading
Imports Caliber.StaticObjects

''' <summary>
''' Holds no state between calls; every working table and DataSet lives inside a single
''' LoadTransactions call.
''' </summary>
Public Class BillingRecordTransactionLoader
    ''' <summary>
    ''' Appends one row whose first column holds value; the column type of dt decides what value
    ''' must convert to, so an Integer table given a non-numeric value throws, which is logged as a
    ''' fault and rethrown.
    ''' </summary>
    Private Sub AddRowFromValueToDataTable(ByRef dt As DataTable, value As Object)
        ' Each method here follows the same timing pattern: Enter is logged with the arguments, a
        ' stopwatch runs, any escaping exception is logged as a fault and rethrown, and the
        ' elapsed milliseconds are logged in Finally whether or not the call succeeded.
        Dim method = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Preview", New Object() {dt, value}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim dr = dt.NewRow()
            dr(0) = value
            dt.Rows.Add(dr)
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(method, methodTimer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub
    ''' <summary>
    ''' Runs the bulk transaction-item procedure and, on success, adds its result to ds, where the
    ''' matching pass reads it as "BRI". On any failure it shows a message box and returns False, so
    ''' the caller can tell a failed load from an empty one.
    ''' </summary>
    Private Function LoadBrTransactionItems(ByRef ds As DataSet, ByRef dicParams As Dictionary(Of String, DataTable), ByRef emptyParams() As Data.OleDb.OleDbParameter) As Boolean
        Dim method = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Preview", New Object() {ds, dicParams, emptyParams}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            ' The inner handler turns any exception raised by the load or the table move into a
            ' message box and False, so the task running this method completes with a False result
            ' instead of faulting.
            Try
                Dim emptyString = String.Empty
                Dim tempDs As New DataSet()
                ' On a False return, the text left in emptyString is what the user sees. The
                ' temporary DataSet keeps this procedure's output apart from the DataSet that the
                ' other loaders fill at the same time.
                If Not DT.ExecuteSPFillWithTableInputs(dicParams, emptyParams, "[LoadBillingRecordTransactionItemsBulk]", "BRI", tempDs, emptyString) Then
                    MsgBox(emptyString, MsgBoxStyle.Information, gBrandName)
                    Return False
                End If
                Dim resultTable = tempDs.Tables(0)
                ' A DataTable can belong to only one DataSet, so it must be removed from tempDs
                ' before ds.Tables.Add accepts it; adding it first would throw.
                tempDs.Tables.Remove(resultTable)
                ds.Tables.Add(resultTable)
                Return True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
                Return False
            End Try
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(method, methodTimer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function
    ''' <summary>
    ''' Same steps as LoadBrTransactionItems, for exception rows by client; the matching pass reads
    ''' them as "Exceptions" and drops any item they cover.
    ''' </summary>
    Private Function LoadExceptions(ByRef ds As DataSet, ByRef dicParams As Dictionary(Of String, DataTable), ByRef emptyParams() As Data.OleDb.OleDbParameter) As Boolean
        Dim method = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Preview", New Object() {ds, dicParams, emptyParams}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Try
                Dim emptyString = String.Empty
                Dim tempDs As New DataSet()
                If Not DT.ExecuteSPFillWithTableInputs(dicParams, emptyParams, "[GetBillingExceptionsByClientBulk]", "Exceptions", tempDs, emptyString) Then
                    MsgBox(emptyString, MsgBoxStyle.Information, gBrandName)
                    Return False
                End If
                Dim resultTable = tempDs.Tables(0)
                tempDs.Tables.Remove(resultTable)
                ds.Tables.Add(resultTable)
                Return True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
                Return False
            End Try
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(method, methodTimer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function
    ''' <summary>
    ''' Same steps, loading the rental-group rows that the matching pass reads as "RGBRI". These are
    ''' used only for records whose CalcType is below -99 and are filtered there by the period
    ''' window computed in LoadTransactions.
    ''' </summary>
    Private Function LoadRentalGroups(ByRef ds As DataSet, ByRef dicParams As Dictionary(Of String, DataTable), ByRef emptyParams() As Data.OleDb.OleDbParameter) As Boolean
        Dim method = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Preview", New Object() {ds, dicParams, emptyParams}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Try
                Dim emptyString = String.Empty
                Dim tempDs As New DataSet()
                If Not DT.ExecuteSPFillWithTableInputs(dicParams, emptyParams, "[LoadRentalGroupBillingRecordItemsBulk]", "RGBRI", tempDs, emptyString) Then
                    MsgBox(emptyString, MsgBoxStyle.Information, gBrandName)
                    Return False
                End If
                Dim resultTable = tempDs.Tables(0)
                tempDs.Tables.Remove(resultTable)
                ds.Tables.Add(resultTable)
                Return True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
                Return False
            End Try
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(method, methodTimer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function
    ''' <summary>
    ''' Same steps, loading the fee-type rows read as "RFT"; each row's FeeType, Amount and
    ''' MinimumAmount drive the fee totals for CalcType below -99.
    ''' </summary>
    Private Function LoadRentalMgmt(ByRef ds As DataSet, ByRef dicParams As Dictionary(Of String, DataTable), ByRef emptyParams() As Data.OleDb.OleDbParameter) As Boolean
        Dim method = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Preview", New Object() {ds, dicParams, emptyParams}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Try
                Dim emptyString = String.Empty
                Dim tempDs As New DataSet()
                If Not DT.ExecuteSPFillWithTableInputs(dicParams, emptyParams, "[LoadRentalMgmtFeeTypesForBillingBulk]", "RFT", tempDs, emptyString) Then
                    MsgBox(emptyString, MsgBoxStyle.Information, gBrandName)
                    Return False
                End If
                Dim resultTable = tempDs.Tables(0)
                tempDs.Tables.Remove(resultTable)
                ds.Tables.Add(resultTable)
                Return True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
                Return False
            End Try
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(method, methodTimer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function
    ''' <summary>
    ''' Same steps, loading the per-record billable square footage read as "TotalSQFT", which is the
    ''' denominator for CalcType -2.
    ''' </summary>
    Private Function LoadTotalSQF(ByRef ds As DataSet, ByRef dicParams As Dictionary(Of String, DataTable), ByRef emptyParams() As Data.OleDb.OleDbParameter) As Boolean
        Dim method = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Preview", New Object() {ds, dicParams, emptyParams}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Try
                Dim emptyString = String.Empty
                Dim tempDs As New DataSet()
                If Not DT.ExecuteSPFillWithTableInputs(dicParams, emptyParams, "[GetTotalSQFootageBulk]", "TotalSQFT", tempDs, emptyString) Then
                    MsgBox(emptyString, MsgBoxStyle.Information, gBrandName)
                    Return False
                End If
                Dim resultTable = tempDs.Tables(0)
                tempDs.Tables.Remove(resultTable)
                ds.Tables.Add(resultTable)
                Return True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
                Return False
            End Try
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(method, methodTimer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function
    ''' <summary>
    ''' Same steps, loading the per-unit parameter values read as "BRIF", which are used when
    ''' CalcType is positive.
    ''' </summary>
    Private Function LoadUnitBF(ByRef ds As DataSet, ByRef dicParams As Dictionary(Of String, DataTable), ByRef emptyParams() As Data.OleDb.OleDbParameter) As Boolean
        Dim method = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Preview", New Object() {ds, dicParams, emptyParams}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Try
                Dim emptyString = String.Empty
                Dim tempDs As New DataSet()
                If Not DT.ExecuteSPFillWithTableInputs(dicParams, emptyParams, "[LoadUnitBillingRecordItemFieldsBulk]", "BRIF", tempDs, emptyString) Then
                    MsgBox(emptyString, MsgBoxStyle.Information, gBrandName)
                    Return False
                End If
                Dim resultTable = tempDs.Tables(0)
                tempDs.Tables.Remove(resultTable)
                ds.Tables.Add(resultTable)
                Return True
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
                Return False
            End Try
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(method, methodTimer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Function
    ''' <summary>
    ''' Fills TransactionItems on each record that has none, or on every record when reload is True.
    ''' It returns without changes if nothing needs loading or if any of the six loads returns
    ''' False. If an exception is raised during the load or the matching pass, records handled
    ''' before it keep what they received.
    ''' </summary>
    Public Sub LoadTransactions(lstBillingRecords As List(Of BillingRecord), reload As Boolean)
        Dim method = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(method, "AR.Billing Preview", New Object() {lstBillingRecords, reload}, True)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim lstTempRecordsToLoad As New List(Of BillingRecord)
            For Each br In lstBillingRecords
                ' A record that already has items is skipped unless reload is True, so repeated
                ' previews need no new database work for records already loaded.
                If br.TransactionItems.Count <= 0 OrElse reload = True
                    lstTempRecordsToLoad.Add(br)
                End If
            Next
            ' With nothing to load, no tables are built and no procedure is called.
            If lstTempRecordsToLoad.Count = 0 Then
                Exit Sub
            End If

            ' Every table below has a single column and passes a list of values to a procedure.
            ' The seven main tables get exactly one row per record, added in the same order, so
            ' the same row index in each describes the same record.
            Dim dtClientIDs As New DataTable("ClientIds")
            dtClientIDs.Columns.Add("ID", GetType(Integer))
            Dim dtBillingRecordIDs As New DataTable("BillingRecordIds")
            dtBillingRecordIDs.Columns.Add("ID", GetType(Integer))
            Dim dtBillingItemTypes As New DataTable("BillingItemTypes")
            dtBillingItemTypes.Columns.Add("ID", GetType(Integer))
            Dim dtAccountIDs As New DataTable("AccountIds")
            dtAccountIDs.Columns.Add("ID", GetType(Integer))
            Dim dtPostinCodes As New DataTable("PostinCodes")
            dtPostinCodes.Columns.Add("ID", GetType(Integer))
            Dim dtPostingDates As New DataTable("PostingDates")
            dtPostingDates.Columns.Add("DateTimeValue", GetType(DateTime))
            Dim dtAmounts As New DataTable("Amounts")
            dtAmounts.Columns.Add("MoneyValue", GetType(Decimal))
            Dim dtRoClientIds As New DataTable("RoClientIds")
            dtRoClientIds.Columns.Add("ID", GetType(Integer))
            Dim dtRoStartDates As New DataTable("RoStartDates")
            dtRoStartDates.Columns.Add("DateTimeValue", GetType(DateTime))
            Dim dtRoEndDates As New DataTable("RoEndDates")
            dtRoEndDates.Columns.Add("DateTimeValue", GetType(DateTime))
            Dim dtRoBillingRecords As New DataTable("RoBillingRecords")
            dtRoBillingRecords.Columns.Add("ID", GetType(Integer))
            Dim dtRoCalcClientIds As New DataTable("RoCalcClientIds")
            dtRoCalcClientIds.Columns.Add("ID", GetType(Integer))
            Dim dtRoCalcTypeIds As New DataTable("RoCalcTypeIds")
            dtRoCalcTypeIds.Columns.Add("ID", GetType(Integer))
            Dim dtM2ClientIDs As New DataTable("CalcTypeM2ClientIds")
            dtM2ClientIDs.Columns.Add("ID", GetType(Integer))
            Dim dtM2RecordsIDs As New DataTable("CalcTypeM2RecordIds")
            dtM2RecordsIDs.Columns.Add("ID", GetType(Integer))
            Dim dtGTZeroClientIDs As New DataTable("CalcTypeGTZeroClientIds")
            dtGTZeroClientIDs.Columns.Add("ID", GetType(Integer))
            ' For each record, the main key tables always get a row; rental-owner records also add
            ' a period window, and CalcType decides which optional lookups receive the record.
            For Each br In lstTempRecordsToLoad
                ' Main Transaction
                AddRowFromValueToDataTable(dtBillingRecordIDs, br.BillingRecordID)
                AddRowFromValueToDataTable(dtClientIDs, br.ClientID)
                AddRowFromValueToDataTable(dtBillingItemTypes, Convert.ToInt32(br.BilledItemType))
                AddRowFromValueToDataTable(dtAccountIDs, br.TAcctID)
                AddRowFromValueToDataTable(dtPostinCodes, br.PostingCodeID)
                AddRowFromValueToDataTable(dtPostingDates, br.NextPostingDate)
                AddRowFromValueToDataTable(dtAmounts, br.Amount)
                ' Rental Owner
                If br.BilledItemType = BillingRecord.BilledItemTypes.RentalOwner
                    ' The window ends the day before the next posting and starts one period
                    ' earlier. For example, a monthly record whose next posting falls on the 1st
                    ' of a month gets a window from the 1st of the previous month to its last day.
                    Dim tempEndDate As DateTime = br.NextPostingDate.AddDays(-1)
                    Dim tempStartDate As DateTime
                    ' For a frequency outside these four cases, tempStartDate keeps the DateTime
                    ' default, its minimum value.
                    Select Case br.Frequency
                    Case AlmeVo.Enums.Frequencies.Annually
                        tempStartDate = br.NextPostingDate.AddYears(-1)
                    Case AlmeVo.Enums.Frequencies.Monthly
                        tempStartDate = br.NextPostingDate.AddMonths(-1)
                    Case AlmeVo.Enums.Frequencies.Quarterly
                        tempStartDate = br.NextPostingDate.AddMonths(-3)
                    Case AlmeVo.Enums.Frequencies.SemiAnnually
                        tempStartDate = br.NextPostingDate.AddMonths(-6)
                    End Select
                    ' Truncating the start to 00:00:00 and extending the end to 23:59:59 makes the
                    ' window cover whole days, whatever the time part of NextPostingDate.
                    tempStartDate = New DateTime(tempStartDate.Year, tempStartDate.Month, tempStartDate.Day, 0, 0, 0)
                    tempEndDate = New DateTime(tempEndDate.Year, tempEndDate.Month, tempEndDate.Day, 23, 59, 59)
                    ' These stored values are reused when the matching pass filters "RGBRI" by
                    ' StartDate and EndDate, so they must equal what is sent in dtRoStartDates and
                    ' dtRoEndDates.
                    br.TempStartDate = tempStartDate
                    br.TempEndDate = tempEndDate
                    AddRowFromValueToDataTable(dtRoClientIds, br.ClientID)
                    AddRowFromValueToDataTable(dtRoStartDates, tempStartDate)
                    AddRowFromValueToDataTable(dtRoEndDates, tempEndDate)
                    AddRowFromValueToDataTable(dtRoBillingRecords, br.BillingRecordID)
                    ' A CalcType of -100 or below carries a fee-type id: dividing by 100 and
                    ' negating turns -300 into 3, which is sent alongside the client id.
                    If br.CalcType <= -100
                        AddRowFromValueToDataTable(dtRoCalcClientIds, br.ClientID)
                        AddRowFromValueToDataTable(dtRoCalcTypeIds, br.CalcType / 100 * -1)
                    End If
                End If
                ' Sq.Ft. or between
                If br.CalcType = -2
                    AddRowFromValueToDataTable(dtM2ClientIDs, br.ClientID)
                    AddRowFromValueToDataTable(dtM2RecordsIDs, br.BillingRecordID)
                ElseIf br.CalcType > 0
                    AddRowFromValueToDataTable(dtGTZeroClientIDs, br.ClientID)
                End If
            Next
            Try
                ' An upper bound of 5 gives six slots, one for each loader started below.
                Dim tasks = New Task(Of Boolean)(5) {}
                Dim Dstemp As New DataSet()

                Dim dcg As New CaliberData.Data(DT.ConnectionString, DT.URL, DT.ConnectionType)
                Dim params = New List(Of Data.OleDb.OleDbParameter)
                ' The same empty ordinary-parameter array goes to all six calls; all inputs travel
                ' in the table dictionaries, whose keys name the procedure parameters.
                Dim baseEmptyOleDbParameters As Data.OleDb.OleDbParameter() = params.ToArray()

                ' Billing Record Transaction Items
                Dim brDtParams0 = New Dictionary(Of String, DataTable)
                brDtParams0.Add("@BillingRecordIDs", dtBillingRecordIDs)
                brDtParams0.Add("@BillingItemTypes", dtBillingItemTypes)
                brDtParams0.Add("@TAcctIDs", dtAccountIDs)
                brDtParams0.Add("@PostingDates", dtPostingDates)
                brDtParams0.Add("@PostingCodeIDs", dtPostinCodes)
                brDtParams0.Add("@Amounts", dtAmounts)
                brDtParams0.Add("@ClientIDs", dtClientIDs)
                ' Each task adds its result table to the shared Dstemp, which the matching pass
                ' reads once all six have finished.
                tasks(0) = Task.Run(Function() LoadBrTransactionItems(Dstemp, brDtParams0, baseEmptyOleDbParameters))
                ' Exceptions
                Dim eDtparams0 = New Dictionary(Of String, DataTable)
                eDtparams0.Add("@ClientIDs", dtClientIDs)
                ' The exception load gets every selected client, not only those of one record
                ' type.
                tasks(1) = Task.Run(Function() LoadExceptions(Dstemp, eDtparams0, baseEmptyOleDbParameters))
                ' Rental OwnerID
                Dim rgDtParam0 = New Dictionary(Of String, DataTable)
                rgDtParam0.Add("@ClientIDs", dtRoClientIds)
                rgDtParam0.Add("@StartDates", dtRoStartDates)
                rgDtParam0.Add("@EndDates", dtRoEndDates)
                rgDtParam0.Add("@BillingRecordIDs", dtRoBillingRecords)
                tasks(2) = Task.Run(Function() LoadRentalGroups(Dstemp, rgDtParam0, baseEmptyOleDbParameters))
                ' Calc Type RD (R&D)
                Dim rftDtParam0 = New Dictionary(Of String, DataTable)
                rftDtParam0.Add("@ClientIDs", dtRoCalcClientIds)
                rftDtParam0.Add("@SystemRentalFeeTypeIDs", dtRoCalcTypeIds)
                tasks(3) = Task.Run(Function() LoadRentalMgmt(Dstemp, rftDtParam0, baseEmptyOleDbParameters))
                ' Total Sq Footage
                Dim sqftDtParam0 = New Dictionary(Of String, DataTable)
                sqftDtParam0.Add("@ClientIDs", dtM2ClientIDs)
                sqftDtParam0.Add("@BillingRecordIDs", dtM2RecordsIDs)
                tasks(4) = Task.Run(Function() LoadTotalSQF(Dstemp, sqftDtParam0, baseEmptyOleDbParameters))

                Dim bfDtParam0 = New Dictionary(Of String, DataTable)
                bfDtParam0.Add("@ClientIDs", dtGTZeroClientIDs)
                tasks(5) = Task.Run(Function() LoadUnitBF(Dstemp, bfDtParam0, baseEmptyOleDbParameters))
                ' WaitAll blocks until all six tasks finish; a task that faulted makes WaitAll
                ' throw, which lands in the catch at the end of this block rather than in the
                ' Result check.
                Task.WaitAll(tasks)
                ' Each loader has already shown its own message, so a single False result stops
                ' the whole operation with no record changed.
                If Not tasks.All(Function(t) t.Result) Then
                    Exit Sub 'there was an error executing one of the functions do not complete this operation
                End If

                ' Any work that needs to be joined in memory should be done here
                Dim sqftTotal As Integer = 0
                ' busySQFT and SQFT_frac are declared once, outside the loop, but are set afresh
                ' in each CalcType -2 branch before being read.
                Dim SQFT_frac As Decimal = 0
                Dim busySQFT As Integer = 0
                ' Major work gets done here
                For Each br In lstTempRecordsToLoad
                    If Not Dstemp.Tables("BRI") Is Nothing Then
                        ' A record's BRI rows are found by matching all seven keys sent for it;
                        ' the posting date is wrapped in # so that the DataTable filter reads it
                        ' as a date literal.
                        Dim dr As DataRow() = Dstemp.Tables("BRI").Select("ClientID=" & br.ClientID & " AND BillingRecordID=" & br.BillingRecordID &
                                                            " AND AccountID=" & br.TAcctID & " AND BillingItemTypeID=" & CInt(br.BilledItemType) & " AND PostingDate=#" & br.NextPostingDate &
                                                            "# AND PostingCodeID=" & br.PostingCodeID & " AND Amount=" & br.Amount)
                        For Each row As DataRow In dr
                            Dim add As Boolean = True
                            ' Exception rows are looked up by client and by the UnitAccountID of
                            ' the item row, so an exception applies per unit account.
                            Dim exceptionRows() As DataRow = Dstemp.Tables("Exceptions").Select("ClientID=" & br.ClientID & " AND UnitAccountID = " & iNull(row("UnitAccountID")))
                            For Each ex In exceptionRows
                                ' An exception suppresses the item when it names this billing
                                ' record, or uses -1 to cover all records, and its EndDate is on
                                ' or after the next posting date. For example, an exception with
                                ' BillingRecordID -1 that ends after the posting blocks the item,
                                ' while one that ended earlier does not.
                                If (iNull(ex("BillingRecordID")) = br.BillingRecordID Or iNull(ex("BillingRecordID")) = -1) AndAlso
                                dNull(ex("EndDate")) >= br.NextPostingDate Then
                                    add = False
                                End If
                            Next
                            If add Then
                                ' Handle each transaction item
                                Dim tempBr As New BillingTransactionRecord(row, br.BillingRecordID)
                                Select Case br.CalcType
                                    ' CalcType 0 leaves the amount as built from the row.
                                    Case 0
                                        ' Flat rate
                                    Case -1
                                        ' Split the amount equally among the record's loaded items
                                        tempBr.Amount = RoundCurrency(br.Rounding, Math.Round(br.Amount / dr.Length, 2))
                                    Case -2
                                        ' Calculate fraction based on each unit's billable sq. ft.
                                        Dim total_sq_ft_row As DataRow = Dstemp.Tables("TotalSQFT").Select("ClientID=" & br.ClientID & " AND BillingRecordID=" & br.BillingRecordID).FirstOrDefault
                                        busySQFT = IIf(total_sq_ft_row IsNot Nothing, total_sq_ft_row("BillableSQFT"), 0)
                                        ' Gives the amount per square foot. For example, 1,000.00
                                        ' over 4,000 billable sq. ft. is 0.25, so a 1,200 sq. ft.
                                        ' unit is charged 300.00.
                                        ' With no billable sq. ft. at all, every unit's share is 0.
                                        If busySQFT <> 0 Then SQFT_frac = br.Amount / busySQFT Else SQFT_frac = 0
                                        tempBr.Amount = RoundCurrency(br.Rounding, Math.Round(CDec(SQFT_frac * iNull(row("BillableSQFT"))), 2))
                                        sqftTotal += iNull(row("BillableSQFT"))
                                    Case -3, -5
                                        'Client Parameter value * BR Record's Value
                                        tempBr.Amount = RoundCurrency(br.Rounding, Math.Round(CDec(br.Amount * decNull(row("BillingValue"))), 2))
                                    Case -4
                                        ' Use the unit's rent as the amount
                                        tempBr.Amount = RoundCurrency(br.Rounding, decNull(row("RentalAmount")))
                                    Case Is > 0
                                        ' Use the client parameter's value for each unit as the amount,
                                        ' combining the selected parameter for each unit
                                        Dim itemDr As DataRow() = Dstemp.Tables("BRIF").Select("ClientID=" & br.ClientID & " AND UnitID = " & iNull(row("UnitID")) & " AND ParameterID = " & iNull(br.CalcType, 1))
                                        For Each item In itemDr
                                            tempBr.Amount = RoundCurrency(br.Rounding, Math.Round(br.Amount * Math.Round(decNull(item("ParameterValue")) / 100, 8), 2))
                                            ' Since each unit is guaranteed to only have 1 parameter per parameter type just break the for loop when adding the amount
                                            Exit For
                                        Next
                                    Case Is < -99
                                        '     R&D
                                        Dim rentalGroupRows = Dstemp.Tables("RGBRI").Select("ClientID=" & br.ClientID & " AND BillingRecordID=" & br.BillingRecordID & " AND StartDate=#" & br.TempStartDate & "# AND EndDate=#" & br.TempEndDate & "# AND ParentUnitAccountID = " & iNull(row("UnitAccountID")))
                                        For Each r In rentalGroupRows
                                            Dim totalAmount As Decimal = 0
                                            ' Fee types are looked up by the group row's UnitID
                                            ' only, not by client.
                                            For Each item In Dstemp.Tables("RFT").Select("UnitID = " & iNull(r("UnitID"), 1))
                                                Select Case CType(iNull(item("FeeType")), RentalMgmtFee.MgmtFeeTypes)
                                                    ' Fixed fees add their Amount as it stands.
                                                    Case RentalMgmtFee.MgmtFeeTypes.Fixed
                                                        totalAmount += decNull(item("Amount"))
                                                    ' Percentage fees take Amount as a percent of the
                                                    ' absolute rents billed, raised to MinimumAmount
                                                    ' when lower: 8 percent of 2,000.00 is 160.00, so a
                                                    ' 200.00 minimum makes the fee 200.00.
                                                    Case RentalMgmtFee.MgmtFeeTypes.PercentRentsBilled
                                                        Dim decPerc As Decimal = decNull(item("Amount")) / 100
                                                        Dim tempTotal As Decimal = 0
                                                        tempTotal = Math.Abs(decNull(r("RentsCharged"))) * decPerc
                                                        If tempTotal < decNull(item("MinimumAmount")) Then
                                                            tempTotal = decNull(item("MinimumAmount"))
                                                        End If
                                                        totalAmount += tempTotal
                                                    ' Applies the same rule as the rents-billed case,
                                                    ' but to rents received instead of rents charged.
                                                    Case RentalMgmtFee.MgmtFeeTypes.PercentRentsCollected
                                                        Dim decPerc As Decimal = decNull(item("Amount")) / 100
                                                        Dim tempTotal As Decimal = 0
                                                        tempTotal = Math.Abs(decNull(r("RentsReceived"))) * decPerc
                                                        If tempTotal < decNull(item("MinimumAmount")) Then
                                                            tempTotal = decNull(item("MinimumAmount"))
                                                        End If
                                                        totalAmount += tempTotal
                                                    ' Any other fee type adds nothing.
                                                    Case Else
                                                End Select
                                            Next
                                            tempBr.Amount += totalAmount
                                        Next
                                    ' A CalcType not matched above, such as -6 through -99, leaves
                                    ' the amount as built from the row.
                                    Case Else
                                        'ignore
                                End Select
                                ' ACH and posting code come from the record rather than from the
                                ' row.
                                tempBr.ACH = br.ACH
                                tempBr.PostingCode = br.PostingCode
                                ' With AppendFrequency set, the prefix that GetPrefix returns for
                                ' the item's posting date is placed before the description.
                                If br.AppendFrequency = True Then
                                    tempBr.Description = BillingRecord.GetPrefix(tempBr.PostingDate) & tempBr.Description
                                End If
                                ' When reload is True a record may already hold items, so
                                ' CheckContains keeps this pass from adding one it already reports
                                ' as present.
                                If Not BillingRecord.CheckContains(br.TransactionItems, tempBr) Then
                                    br.TransactionItems.Add(tempBr)
                                End If
                            End If
                        Next
                    End If
                Next


            Catch ex As Exception
                ' Any exception from the loads or the matching pass stops here, with only its
                ' message kept in m; nothing is rethrown, so the outer fault logging does not
                ' record it.
                Dim m = ex.Message
            End Try
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, logEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(method, methodTimer.ElapsedMilliseconds, "AR.Billing Preview")
        End Try
    End Sub

End Class
