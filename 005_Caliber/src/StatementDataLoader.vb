' Loads one client's statement transaction data for a date range by cutting the range into
' consecutive month-based periods, fetching each period separately and joining the rows into a
' single table. BuildPeriods makes the slices. Each slice then goes through a ChunkFetcher, which
' by default runs the command from BuildCommand, and AppendChunk copies its rows through the
' KeepRow filter. The joined table ends up in the caller's DataSet under TransactionDataTableName.
' The shared Logger is created on first use, and each function of StatementDataLoader records
' entry, faults and elapsed time through MethodTimeLogger.
Imports System.Reflection
Imports AlmeVo
Imports Serilog

Public Class StatementDataLoader
    ''' <summary>
    ''' Used both as the table name requested from the database and as the name of the joined table
    ''' placed in the caller's DataSet.
    ''' </summary>
    Public Const TransactionDataTableName = "TransactionData"
    Public Const DefaultChunkMonths As Integer = 12
    ''' <summary>
    ''' Setting read by ResolveChunkMonths; values that are not whole numbers of at least 1 fall
    ''' back to DefaultChunkMonths.
    ''' </summary>
    Public Const ChunkMonthsSettingName As String = "Statements_FetchChunkMonths"

    ' SortOrder values used by GetPeriodStatementDataByClient for its opening- and closing-balance rows.
    Private Const OpeningBalanceSortOrder As Integer = 1
    Private Const ClosingBalanceSortOrder As Integer = 3
    Private Const SortOrderColumnName = "SortOrder"

    ''' <summary>
    ''' A fetcher returns True with a non-Nothing table on success; returning False, or True with
    ''' table left Nothing, makes LoadTransactionData stop, and eMsg may be left empty for a default
    ''' message.
    ''' </summary>
    Public Delegate Function ChunkFetcher(ByVal clientId As Integer, ByVal period As StatementPeriod, ByRef table As DataTable, ByRef eMsg As String) As Boolean

    Private Const LogContextName As String = "StatementDataFetch" ' Serilog MethodName context so statement fetch entries can be filtered.
    ''' <summary>
    ''' Cached after the first read of Logger, so CreateLogger runs once while a value is held.
    ''' </summary>
    Private Shared _logger As ILogger

    Private Shared ReadOnly Property Logger As ILogger
        Get
            If _logger Is Nothing Then
                ' Tags every entry with a MethodName property of "StatementDataFetch"; the False
                ' argument stops Serilog from destructuring the value.
                _logger = CreateLogger().ForContext("MethodName", LogContextName, False)
            End If

            Return _logger
        End Get
    End Property

    Private Shared Function CreateLogger() As ILogger
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", False)
        Dim timing As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Try

            Dim logger As ILogger

            ' Prefers the application's logging service, and otherwise uses Serilog's static
            ' logger with this class as the source context.
            If LoggingService.LogService.IsInitialized Then
                logger = LoggingService.LogService.GetLogger(GetType(StatementDataLoader), Nothing)
            Else
                logger = Serilog.Log.Logger.ForContext(GetType(StatementDataLoader))
            End If

            Return logger

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timing.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timing.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try

    End Function

    Public Shared Function LoadTransactionData(ByVal clientId As Integer, ByVal startDate As DateTime, ByVal endDate As DateTime, ByRef ds As DataSet, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {clientId, startDate, endDate, ds, eMsg}, True)
        Dim timing As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Try
            ' Reads the chunk size from settings and fetches from the database, then hands off to
            ' the overload that does the work.
            Return LoadTransactionData(clientId, startDate, endDate, ResolveChunkMonths(), AddressOf FetchChunkFromDatabase, ds, eMsg)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timing.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timing.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

    Public Shared Function ResolveChunkMonths() As Integer
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", False)
        Dim timing As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Try
            Dim settingValue = ""
            Dim eMsg = ""
            ' The result and message of the settings lookup are ignored; an unset or unreadable
            ' value leaves settingValue empty, which fails the parse below.
            Globals.DT.GetSettingValue(ChunkMonthsSettingName, settingValue, eMsg)

            Dim configuredMonths As Integer
            ' For example "6" gives 6, while "0", "-3" or "abc" all give 12.
            If Integer.TryParse(settingValue, configuredMonths) AndAlso configuredMonths >= 1 Then
                Return configuredMonths
            End If

            Return DefaultChunkMonths
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timing.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timing.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

    ''' <summary>
    ''' Returns contiguous, non-overlapping inclusive periods covering startDate through endDate,
    ''' with time parts dropped; the list is empty only when the end date is before the start date.
    ''' </summary>
    Public Shared Function BuildPeriods(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal chunkMonths As Integer) As List(Of StatementPeriod)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {startDate, endDate, chunkMonths}, False)
        Dim timing As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Try
            Dim periods As New List(Of StatementPeriod)()
            Dim rangeStart = startDate.Date
            Dim rangeEnd = endDate.Date

            If rangeEnd < rangeStart Then
                Return periods
            End If

            Dim months As Integer
            ' Guards callers that pass zero or a negative size, so the loop always advances.
            If chunkMonths < 1 Then
                months = DefaultChunkMonths
            Else
                months = chunkMonths
            End If

            Dim periodStart = rangeStart
            Do
                ' Each period runs up to the day before the same day-of-month "months" later, and
                ' the next period starts on that day, so there are no gaps. With 12 months, a
                ' start on the 15th and an end 2½ years later give three periods. The first two
                ' each end on the 14th, twelve and twenty-four months after the start, and the
                ' last period is cut short at the end date.
                Dim nominalEnd = periodStart.AddMonths(months)
                Dim nextStart = nominalEnd.AddDays(-1)

                ' A range shorter than one chunk, including a single day, yields one period from
                ' start to end.
                If nextStart >= rangeEnd Then
                    periods.Add(New StatementPeriod(periodStart, rangeEnd))
                    Exit Do
                End If

                periods.Add(New StatementPeriod(periodStart, nextStart))
                periodStart = nominalEnd
            Loop

            Return periods
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timing.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timing.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

    ''' <summary>
    ''' Opening-balance rows survive only from the first chunk and closing-balance rows only from
    ''' the last. This way the joined data has one of each, as a single fetch over the whole range
    ''' would. With one chunk both flags are True and both rows are kept; all other SortOrder values
    ''' are always kept.
    ''' </summary>
    Public Shared Function KeepRow(ByVal sortOrder As Integer, ByVal isFirstChunk As Boolean, ByVal isLastChunk As Boolean) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {sortOrder, isFirstChunk, isLastChunk}, False)
        Dim timing As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Try

            Select Case sortOrder
                Case OpeningBalanceSortOrder
                    Return isFirstChunk
                Case ClosingBalanceSortOrder
                    Return isLastChunk
                Case Else
                    Return True
            End Select

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timing.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timing.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

    Public Shared Function BuildCommand(ByVal clientId As Integer, ByVal period As StatementPeriod) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {clientId, period}, False)
        Dim timing As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Try
            ' Argument order is client, period start, period end, and it has to match the stored
            ' procedure's parameter order; each value is rendered into the SQL text by the
            ' xNullFunctions helpers.
            Return "EXEC GetPeriodStatementDataByClient " & xNullFunctions.iNull(clientId, 1, True) & "," & xNullFunctions.dNull(period.StartDate, 1, True) & "," & xNullFunctions.dNull(period.EndDate, 1, True)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timing.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timing.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

    Private Shared Function FetchChunkFromDatabase(ByVal clientId As Integer, ByVal period As StatementPeriod, ByRef table As DataTable, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {clientId, period, table, eMsg}, False)
        Dim timing As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Try
            Dim ds As New DataSet()
            ' A fresh DataSet per chunk keeps each chunk's table separate from the caller's data.
            If Not Globals.DT.SelectFill(BuildCommand(clientId, period), TransactionDataTableName, ds, eMsg) Then
                Return False
            End If

            ' Falls back to the first table when the result is not named TransactionData; if there
            ' are no tables, table keeps the value passed in, which is Nothing from
            ' LoadTransactionData.
            If ds.Tables.Contains(TransactionDataTableName) Then
                table = ds.Tables(TransactionDataTableName)
            ElseIf ds.Tables.Count > 0 Then
                table = ds.Tables(0)
            End If

            Return Not table Is Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timing.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timing.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

    Private Shared Function AppendChunk(ByVal target As DataTable, ByVal chunk As DataTable, ByVal isFirstChunk As Boolean, ByVal isLastChunk As Boolean) As Integer
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {target, chunk, isFirstChunk, isLastChunk}, False)
        Dim timing As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Try
            Dim keptRows = 0
            For Each row As DataRow In chunk.Rows
                ' SortOrder is read by column name, so every chunk table must have a SortOrder
                ' column; the value passes through xNullFunctions.iNull with 0 as its second
                ' argument before KeepRow tests it.
                If KeepRow(CInt(xNullFunctions.iNull(row(SortOrderColumnName), 0, True)), isFirstChunk, isLastChunk) Then
                    ' ImportRow matches columns by name and copies the row into target's schema.
                    target.ImportRow(row)
                    keptRows += 1
                End If
            Next

            ' Counts only imported rows, so the caller's total reflects rows after filtering.
            Return keptRows
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timing.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timing.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

    ''' <summary>
    ''' Lets any ChunkFetcher supply the data; ds is created when Nothing, and it is left untouched
    ''' when the method returns False.
    ''' </summary>
    Public Shared Function LoadTransactionData(ByVal clientId As Integer, ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal chunkMonths As Integer, ByVal fetch As ChunkFetcher, ByRef ds As DataSet, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Statements.Generation", New Object() {clientId, startDate, endDate, chunkMonths, fetch, ds, eMsg}, True)
        Dim timing As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Try
            Dim periods As List(Of StatementPeriod) = BuildPeriods(startDate, endDate, chunkMonths)

            ' BuildPeriods returns an empty list only for an end date before the start date, so
            ' that is the only case reported here.
            If periods.Count = 0 Then
                eMsg = "The statement end date is earlier than the start date."
                Return False
            End If

            Dim loadTiming = Diagnostics.Stopwatch.StartNew()
            Logger.Information("Statement data fetch started | ClientID={ClientID} | Period={StatementStartDate} to {StatementEndDate} | Chunks={ChunkCount} | ChunkMonths={ChunkMonths}", clientId, startDate, endDate, periods.Count, chunkMonths)

            Dim mergedTable As DataTable = Nothing
            Dim totalRows As Integer = 0
            For index = 0 To periods.Count - 1
                Dim period = periods(index)
                Dim chunkTiming = Diagnostics.Stopwatch.StartNew()
                Dim chunkTable As DataTable = Nothing

                ' Stops at the first failed chunk, so earlier chunks' rows are discarded and
                ' nothing reaches ds.
                If Not fetch(clientId, period, chunkTable, eMsg) OrElse chunkTable Is Nothing Then
                    If String.IsNullOrEmpty(eMsg) Then
                        ' Uses StatementPeriod.ToString, so the message names the failing period's
                        ' start and end dates.
                        eMsg = "The statement data query returned no data for " & period.ToString() & "."
                    End If
                    Logger.Error("Statement data fetch failed after {ElapsedMs} ms | ClientID={ClientID} | Chunk={Chunk} | Error={ErrorMessage}", loadTiming.ElapsedMilliseconds, clientId, period, eMsg)
                    Return False
                End If

                If mergedTable Is Nothing Then
                    ' The schema comes from the first chunk's table, and later chunks are imported
                    ' into it by column name.
                    mergedTable = chunkTable.Clone()
                    mergedTable.TableName = TransactionDataTableName
                End If

                ' The first and last flags come from the loop position, so with three periods only
                ' period 0 keeps its opening balance and only period 2 keeps its closing balance.
                Dim keptRows = AppendChunk(mergedTable, chunkTable, index = 0, index = periods.Count - 1)
                totalRows += keptRows
                Logger.Information("Statement data chunk loaded | ClientID={ClientID} | Chunk={Chunk} | RowsReturned={RowsReturned} | RowsKept={RowsKept} | ElapsedMs={ElapsedMs}", clientId, period, chunkTable.Rows.Count, keptRows, chunkTiming.ElapsedMilliseconds)
            Next

            If ds Is Nothing Then
                ds = New DataSet()
            End If

            ' An existing TransactionData table in the caller's DataSet receives the new rows
            ' through DataTable.Merge instead of being replaced.
            If ds.Tables.Contains(TransactionDataTableName) Then
                ds.Tables(TransactionDataTableName).Merge(mergedTable)
            Else
                ' mergedTable is a fresh clone that belongs to no DataSet yet, so it can be added
                ' directly.
                ds.Tables.Add(mergedTable)
            End If

            Logger.Information("Statement data fetch completed in {ElapsedMs} ms | ClientID={ClientID} | Chunks={ChunkCount} | Rows={RowCount}", loadTiming.ElapsedMilliseconds, clientId, periods.Count, totalRows)
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timing.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, timing.ElapsedMilliseconds, "AR.Statements.Generation")
        End Try
    End Function

End Class

''' <summary>
''' Carries the inclusive start and end dates for one slice of statement data.
'''</summary>
Public Class StatementPeriod
    Public ReadOnly Property StartDate As DateTime
    Public ReadOnly Property EndDate As DateTime

    Sub New(ByVal startDate As DateTime, ByVal endDate As DateTime)
        ' Keeping only the date part makes both ends whole days, matching the inclusive day-based
        ' slices from BuildPeriods.
        Me.StartDate = startDate.Date
        Me.EndDate = endDate.Date
    End Sub

    Public Overrides Function ToString() As String
        Return Me.StartDate.ToString("yyyy-MM-dd") & " to " & Me.EndDate.ToString("yyyy-MM-dd")
    End Function
End Class
