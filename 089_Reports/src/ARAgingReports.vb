' Builds the accounts-receivable aging report for one client. RunReport either hands the whole job
' to ARAgingReportByCC when cost-center grouping is requested, or runs stored procedures that
' return open balances per unit account and T-account and per posting code, then spreads positive
' late balances into current, 30, 60 and 90+ day columns. Results collect in the shared DataSet
' mDS and the list mPostingCodeObjects, which RunHTMLReport or RunHTMLReportRental then turn into
' HTML. The age windows come from mASOfDate after it is moved to the last second of its day. Each
' query must succeed before the next one runs.
Imports System.Collections.Generic
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports CommonObjects
Imports SharedObjects
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports System.Math
Imports System.Data.SqlClient
Imports Integrations


Partial Public Class ARAgingReport
    Inherits ReportBase

    ''' <summary>
    ''' Returns True once the report HTML is built. A failed query, or an exception caught by one of
    ''' the inner handlers, returns False with erMsg set. Exceptions that escape those handlers are
    ''' logged as faults and rethrown.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        ' The Finally block stops this stopwatch and logs the elapsed time, so early Return
        ' statements are timed too.
        Dim mSW As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim SQL As String = ""
            Dim rows() As DataRow
            Dim row As DataRow
            Dim comboRow As DataRow

            Dim prc As PostingCodeTotals


            ' mTestingStyle = 0 ==> Original, 1 ==> New style
            mTestingStyle = 1


            ' mTestingStyle is assigned 1 just above, so the Else branch is the one taken here.
            ' This branch issues a separate query per age window, where the Else branch uses one
            ' combined query for all windows.
            If mTestingStyle = 0 Then '                    Testing Style 0

                Try
                    Dim bHasUnitLevelRequirements As Boolean = False

                    ' First, process AR Aging Report by Cost Center, if the user requested it.
                    If mByCostCenter Then
                        ' The overload without mURD is used when there is no user report
                        ' definition. Otherwise the definition is passed on so the cost-center
                        ' report can use its columns.
                        If mURD Is Nothing Then
                            mARCC = New ARAgingReportByCC(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), ClientID, ReportTitle, ClientName, mASOfDate, ShowCounts)
                        Else
                            mARCC = New ARAgingReportByCC(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), ClientID, ReportTitle, ClientName, mASOfDate, mURD, ShowCounts)
                        End If
                        ' The cost-center report's result and HTML become this report's output.
                        ' None of the aging queries below run in this case.
                        Dim bResult As Boolean = mARCC.RunReport(erMsg)
                        mHTML = mARCC.ReportHTML
                        Return bResult

                    Else
                        ' Process Regular AR Aging Report
                        If mURD IsNot Nothing Then
                            Dim urdCol As UserReportDefinition.URDCol
                            ' Stops at the first column asking for last payment amount or date.
                            ' Either one sets the unit-level flag, which only the T-account
                            ' procedures receive as their last argument.
                            For Each urdCol In mURD.URDColumns1
                                With urdCol
                                    If .ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount Or _
                                            .ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate Then
                                        bHasUnitLevelRequirements = True
                                        Exit For
                                    End If
                                End With
                            Next
                        End If

                        'Make sure we include up to current time
                        mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59)

                        ' A new DataSet on each run, so table names such as "total" and the
                        ' columns added below never collide with those from an earlier run.
                        mDS = New DataSet

                        'TAcct Totals
                        SQL = "EXEC [GetLateClientOpenBalancesByTAcct] " & iNull(ClientID, 0, True) & "," & bNull(mIncludePrior, 1, True) & "," & bNull(mIncludeCurrent, 1, True) & "," & dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True) & ", " & bNull(bHasUnitLevelRequirements, 1, True)
                        ' The rest of the method reads this result as mDS.Tables("total"), one row
                        ' per unit account and T-account. On failure it returns at once with erMsg
                        ' as left by the call.
                        If (Not DT.SelectFill(SQL, "total", mDS, erMsg)) Then
                            Return False
                        End If

                        'PostingCode Totals
                        SQL = "EXEC [GetLateClientOpenBalancesPCSummary] " & iNull(ClientID, 0, True) & "," & bNull(mIncludePrior, 1, True) & "," & bNull(mIncludeCurrent, 1, True) & "," & dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True)
                        If (Not DT.SelectFill(SQL, "PCtotal", mDS, erMsg)) Then
                            Return False
                        End If

                        '90+ Late
                        Dim d1, d2 As Date
                        ' The 90+ window has no real lower limit. It starts at a fixed early date
                        ' and ends at the as-of day minus 90, at 23:59:59.
                        d1 = New Date(1800, 1, 1)
                        d2 = mASOfDate.AddDays(-90)
                        d2 = New Date(d2.Year, d2.Month, d2.Day, 23, 59, 59)
                        SQL = "EXEC [GetLateClientOpenBalancesByRangeTAcct] " & iNull(ClientID, 0, True) & "," & dNull(d1, 1, True) & "," & dNull(d2, 1, True) & "," & dNull(mASOfDate, 1, True) & "," & bNull(bHasUnitLevelRequirements, 1, True)
                        If (Not DT.SelectFill(SQL, "late90", mDS, erMsg)) Then
                            Return False
                        End If

                        'PostingCodeTotals
                        SQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & iNull(ClientID, 0, True) & "," & dNull(d1, 1, True) & "," & dNull(d2, 1, True) & "," & dNull(mASOfDate, 1, True) & "," & bNull(mIncludePrior, 1, True) & "," & bNull(mIncludeCurrent, 1, True)
                        If (Not DT.SelectFill(SQL, "PClate90", mDS, erMsg)) Then
                            Return False
                        End If


                        '60-90 Late
                        d2 = mASOfDate.AddDays(-89)
                        ' For this window d2 holds the start (as-of day minus 89 at 00:00:00) and
                        ' d1 the end (minus 60 at 23:59:59), which is why the calls pass d2 before
                        ' d1. The start is one second after the 90+ window's end, so the windows
                        ' do not overlap.
                        d2 = New Date(d2.Year, d2.Month, d2.Day, 0, 0, 0)
                        d1 = mASOfDate.AddDays(-60)
                        d1 = New Date(d1.Year, d1.Month, d1.Day, 23, 59, 59)

                        SQL = "EXEC  [GetLateClientOpenBalancesByRangeTAcct] " & iNull(ClientID, 0, True) & "," & dNull(d2, 1, True) & "," & dNull(d1, 1, True) & "," & dNull(mASOfDate, 1, True) & "," & bNull(bHasUnitLevelRequirements, 1, True)
                        ' The 60-90 T-account balances are stored as "late60" and the matching
                        ' posting-code summary below as "PClate60".
                        If (Not DT.SelectFill(SQL, "late60", mDS, erMsg)) Then
                            Return False
                        End If

                        'PostingCodeTotals
                        SQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & iNull(ClientID, 0, True) & "," & dNull(d2, 1, True) & "," & dNull(d1, 1, True) & "," & dNull(mASOfDate, 1, True) & "," & bNull(mIncludePrior, 1, True) & "," & bNull(mIncludeCurrent, 1, True)
                        If (Not DT.SelectFill(SQL, "PClate60", mDS, erMsg)) Then
                            Return False
                        End If

                        '30-60 Late
                        d2 = mASOfDate.AddDays(-59)
                        ' The 30-60 window runs from the as-of day minus 59 at midnight through
                        ' minus 30 at 23:59:59. It follows the 60-90 window's end with no gap.
                        d2 = New Date(d2.Year, d2.Month, d2.Day, 0, 0, 0)
                        d1 = mASOfDate.AddDays(-30)
                        d1 = New Date(d1.Year, d1.Month, d1.Day, 23, 59, 59)

                        SQL = "EXEC  [GetLateClientOpenBalancesByRangeTAcct] " & iNull(ClientID, 0, True) & "," & dNull(d2, 1, True) & "," & dNull(d1, 1, True) & "," & dNull(mASOfDate, 1, True) & "," & bNull(bHasUnitLevelRequirements, 1, True)
                        If (Not DT.SelectFill(SQL, "late30", mDS, erMsg)) Then
                            Return False
                        End If

                        'PostingCodeTotals
                        SQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & iNull(ClientID, 0, True) & "," & dNull(d2, 1, True) & "," & dNull(d1, 1, True) & "," & dNull(mASOfDate, 1, True) & "," & bNull(mIncludePrior, 1, True) & "," & bNull(mIncludeCurrent, 1, True)
                        If (Not DT.SelectFill(SQL, "PClate30", mDS, erMsg)) Then
                            Return False
                        End If

                        'Current
                        '
                        d2 = mASOfDate.AddDays(-29)
                        ' The current window spans the as-of day minus 29 at midnight through the
                        ' as-of day at 23:59:59. With an as-of day D, the four windows cover
                        ' everything up to D-90, then D-89..D-60, D-59..D-30 and D-29..D.
                        d2 = New Date(d2.Year, d2.Month, d2.Day, 0, 0, 0)
                        d1 = mASOfDate
                        d1 = New Date(d1.Year, d1.Month, d1.Day, 23, 59, 59)

                        SQL = "EXEC  [GetLateClientOpenBalancesByRangeTAcct] " & iNull(ClientID, 0, True) & "," & dNull(d2, 1, True) & "," & dNull(d1, 1, True) & "," & dNull(mASOfDate, 1, True) & "," & bNull(bHasUnitLevelRequirements, 1, True)
                        If (Not DT.SelectFill(SQL, "current", mDS, erMsg)) Then
                            Return False
                        End If

                        SQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & iNull(ClientID, 0, True) & "," & dNull(d2, 1, True) & "," & dNull(d1, 1, True) & "," & dNull(mASOfDate, 1, True) & "," & bNull(mIncludePrior, 1, True) & "," & bNull(mIncludeCurrent, 1, True)
                        If (Not DT.SelectFill(SQL, "PCcurrent", mDS, erMsg)) Then
                            Return False
                        End If

                        'PostingCodes 
                        SQL = "EXEC [LoadReportingPostingCodes] " & iNull(ClientID, 1, True)
                        ' Loads the client's posting codes. Each row here becomes one
                        ' PostingCodeTotals entry below, whether or not any balance rows match it.
                        If (Not DT.SelectFill(SQL, "PCS", mDS, erMsg)) Then
                            Return False
                        End If

                        ' summarize them
                        mDS.Tables("total").Columns.Add("current", System.Type.GetType("System.Decimal"))
                        mDS.Tables("total").Columns.Add("late30", System.Type.GetType("System.Decimal"))
                        mDS.Tables("total").Columns.Add("late60", System.Type.GetType("System.Decimal"))
                        mDS.Tables("total").Columns.Add("late90", System.Type.GetType("System.Decimal"))
                        Dim thisIsAPriorOwner As Boolean
                        Dim observer As DataRow
                        For Each observer In mDS.Tables("total").Rows
                            thisIsAPriorOwner = False
                            If observer.Table.Columns.Contains("PriorOwner") Then
                                ' Rows are treated as current-owner rows when the procedure
                                ' returns no PriorOwner column.
                                thisIsAPriorOwner = CBool(bNull(observer("PriorOwner"), 0, True))
                            End If

                            ' Prior-owner rows are filled only when mIncludePrior is set. For
                            ' example, PriorOwner true with mIncludePrior false gives False, and
                            ' the row keeps DBNull aging columns but stays in "total".
                            Dim processThisRecord As Boolean = (thisIsAPriorOwner And mIncludePrior) Or Not thisIsAPriorOwner

                            If processThisRecord Then
                                ' Matches window rows to this total row on both UnitAccountID and
                                ' TAcctID. A unit account with several T-accounts therefore gets
                                ' separate aging values per T-account.
                                rows = mDS.Tables("late90").Select("UnitAccountID = " & iNull(observer("UnitAccountID"), 1, True) & " AND TAcctID = " & iNull(observer("TAcctID"), 0, True))
                                For Each row In rows

                                    ' do not show negative amounts for lates
                                    If decNull(row("Balance"), 0, True) > 0 Then
                                        If observer("late90") Is System.DBNull.Value Then observer("late90") = 0
                                        observer("late90") += row("Balance")
                                    End If

                                Next
                                rows = mDS.Tables("late60").Select("UnitAccountID = " & iNull(observer("UnitAccountID"), 1, True) & " AND TAcctID = " & iNull(observer("TAcctID"), 0, True))

                                For Each row In rows
                                    ' do not show negative amounts for lates
                                    If decNull(row("Balance"), 0, True) > 0 Then
                                        If observer("late60") Is System.DBNull.Value Then observer("late60") = 0
                                        observer("late60") += row("Balance")
                                    End If
                                Next
                                rows = mDS.Tables("late30").Select("UnitAccountID = " & iNull(observer("UnitAccountID"), 1, True) & " AND TAcctID = " & iNull(observer("TAcctID"), 0, True))

                                For Each row In rows
                                    ' do not show negative amounts for lates
                                    If decNull(row("Balance"), 0, True) > 0 Then
                                        If observer("late30") Is System.DBNull.Value Then observer("late30") = 0
                                        observer("late30") += row("Balance")
                                    End If
                                Next
                                rows = mDS.Tables("current").Select("UnitAccountID = " & iNull(observer("UnitAccountID"), 1, True) & " AND TAcctID = " & iNull(observer("TAcctID"), 0, True))

                                For Each row In rows
                                    ' do not show negative for current
                                    If decNull(row("Balance"), 0, True) > 0 Then
                                        If observer("current") Is System.DBNull.Value Then observer("current") = 0
                                        observer("current") += row("Balance")
                                    End If
                                Next
                            End If

                        Next

                        ' The window tables are dropped once their balances are folded into
                        ' "total". Later code needs only "total" and the posting-code tables.
                        mDS.Tables.Remove("current")
                        mDS.Tables.Remove("late30")
                        mDS.Tables.Remove("late60")
                        mDS.Tables.Remove("late90")

                        'c build posting code totals
                        mPostingCodeObjects = New ArrayList

                        ' "Used" is set to "X" on each posting-code row that matches an entry in
                        ' "PCS". Rows left NULL had a PostingCodeID missing from the loaded codes.
                        mDS.Tables("PCtotal").Columns.Add("Used", System.Type.GetType("System.String"))
                        ' Table lookups in the DataSet ignore case when names are unique, so
                        ' "PCLate90" finds the "PClate90" table filled above.
                        mDS.Tables("PCLate90").Columns.Add("Used", System.Type.GetType("System.String"))
                        mDS.Tables("PCLate60").Columns.Add("Used", System.Type.GetType("System.String"))
                        mDS.Tables("PCLate30").Columns.Add("Used", System.Type.GetType("System.String"))
                        mDS.Tables("PCcurrent").Columns.Add("Used", System.Type.GetType("System.String"))

                        ' Each posting code adds every matching balance, negatives included,
                        ' unlike the positive-only T-account columns. It builds up TotalSum,
                        ' Total90, Total60, Total30 and TotalCurrent from the five summary tables.
                        For Each comboRow In mDS.Tables("PCS").Rows
                            prc = New PostingCodeTotals
                            prc.PostingCode = sNull(comboRow("PostingCode"), 0, True)
                            prc.PostingCodeID = iNull(comboRow("PostingCodeID"), 0, True)

                            mPostingCodeObjects.Add(prc)

                            rows = mDS.Tables("PCtotal").Select("PostingCodeID = " & iNull(prc.PostingCodeID, 1, True))

                            For Each row In rows
                                prc.TotalSum += decNull(row("Balance"), 0, True)
                                row("Used") = "X"
                            Next

                            rows = mDS.Tables("PCLate90").Select("PostingCodeID = " & iNull(prc.PostingCodeID, 1, True))

                            For Each row In rows
                                prc.Total90 += decNull(row("Balance"), 0, True)
                                row("Used") = "X"
                            Next

                            rows = mDS.Tables("PCLate60").Select("PostingCodeID = " & iNull(prc.PostingCodeID, 1, True))

                            For Each row In rows
                                prc.Total60 += decNull(row("Balance"), 0, True)
                                row("Used") = "X"
                            Next

                            rows = mDS.Tables("PCLate30").Select("PostingCodeID = " & iNull(prc.PostingCodeID, 1, True))

                            For Each row In rows
                                prc.Total30 += decNull(row("Balance"), 0, True)
                                row("Used") = "X"
                            Next

                            rows = mDS.Tables("PCcurrent").Select("PostingCodeID = " & iNull(prc.PostingCodeID, 1, True))

                            For Each row In rows
                                prc.TotalCurrent += decNull(row("Balance"), 0, True)
                                row("Used") = "X"
                            Next
                        Next

                        ' Counts summary rows that no posting code in "PCS" claimed, one table at
                        ' a time. Each assignment replaces the count from the previous table.
                        Dim nomatch As Integer = mDS.Tables("PCtotal").Select("Used IS NULL").Length

                        nomatch = mDS.Tables("PCLate90").Select("Used IS NULL").Length

                        nomatch = mDS.Tables("PCLate60").Select("Used IS NULL").Length

                        nomatch = mDS.Tables("PCLate30").Select("Used IS NULL").Length

                        nomatch = mDS.Tables("PCcurrent").Select("Used IS NULL").Length

                        'create readable report from statistics
                        If (Not RunHTMLReport(erMsg)) Then Return False

                    End If

                Catch ex As Exception
                    ' Any exception in this branch becomes a False result with its message in
                    ' erMsg instead of being rethrown.
                    erMsg = ex.Message
                    Return False
                End Try

                Return True


            Else


                Try
                    ' Same role as in the branch above: the unit-level flag is set only by
                    ' last-payment columns in the user report definition.
                    Dim bHasUnitLevelRequirements As Boolean = False


                    ' First, process AR Aging Report by Cost Center, if the user requested it.
                    If (mByCostCenter) Then
                        ' Same hand-off as the other branch. With cost-center grouping nothing
                        ' below runs, and the cost-center report's HTML becomes mHTML.
                        If mURD Is Nothing Then
                            mARCC = New ARAgingReportByCC(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), ClientID, ReportTitle, ClientName, mASOfDate, ShowCounts)
                        Else
                            mARCC = New ARAgingReportByCC(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), ClientID, ReportTitle, ClientName, mASOfDate, mURD, ShowCounts)
                        End If
                        Dim bResult As Boolean = mARCC.RunReport(erMsg)
                        mHTML = mARCC.ReportHTML
                        Return bResult
                    End If

                    ' Process Regular AR Aging Report
                    If mURD IsNot Nothing Then
                        Dim urdCol As UserReportDefinition.URDCol
                        For Each urdCol In mURD.URDColumns1
                            With urdCol
                                If .ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount Or _
                                        .ColumnType = UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate Then
                                    bHasUnitLevelRequirements = True
                                    Exit For
                                End If
                            End With
                        Next
                    End If

                    'Make sure we include up to current time
                    mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59)

                    ' A new DataSet per run, so the fixed table names and added columns start
                    ' fresh.
                    mDS = New DataSet

                    'TAcct Totals
                    SQL = "EXEC [GetLateClientOpenBalancesByTAcct] " & iNull(ClientID, 0, True) & "," & bNull(mIncludePrior, 1, True) & "," & bNull(mIncludeCurrent, 1, True) & "," & dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True) & ", " & bNull(bHasUnitLevelRequirements, 1, True)
                    ' Fills "total" with one row per unit account and T-account. The aging columns
                    ' are added to these rows below.
                    If (Not DT.SelectFill(SQL, "total", mDS, erMsg)) Then
                        Return False
                    End If

                    'PostingCode Totals
                    SQL = "EXEC [GetLateClientOpenBalancesPCSummary] " & iNull(ClientID, 0, True) & "," & bNull(mIncludePrior, 1, True) & "," & bNull(mIncludeCurrent, 1, True) & "," & dNull(New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True)

                    If (Not DT.SelectFill(SQL, "PCtotal", mDS, erMsg)) Then
                        Return False
                    End If

                    '
                    'c Lates
                    '
                    Dim d1, d2 As Date
                    ' Holds start (P-prefixed) and end bounds for each of the four windows, so one
                    ' combined procedure call can take them all at once.
                    Dim dP30, d30, dP60, d60, dP90, d90, dP00, d00 As Date

                    '90+ Late
                    d1 = New Date(1800, 1, 1)
                    ' With as-of day D, the 90+ window runs from the fixed early date to D-90 at
                    ' 23:59:59. The next window starts one second later, at D-89 00:00:00.
                    d2 = mASOfDate.AddDays(-90)
                    d2 = New Date(d2.Year, d2.Month, d2.Day, 23, 59, 59)
                    dP90 = d1
                    d90 = d2

                    '60-90 Late
                    d1 = mASOfDate.AddDays(-89)
                    ' The 60-90 window covers D-89 from midnight through D-60 at 23:59:59. Both
                    ' ends belong to the window.
                    d1 = New Date(d1.Year, d1.Month, d1.Day, 0, 0, 0)
                    d2 = mASOfDate.AddDays(-60)
                    d2 = New Date(d2.Year, d2.Month, d2.Day, 23, 59, 59)
                    dP60 = d1
                    d60 = d2

                    '30-60 Late
                    d1 = mASOfDate.AddDays(-59)
                    ' The 30-60 window covers D-59 from midnight through D-30 at 23:59:59.
                    d1 = New Date(d1.Year, d1.Month, d1.Day, 0, 0, 0)
                    d2 = mASOfDate.AddDays(-30)
                    d2 = New Date(d2.Year, d2.Month, d2.Day, 23, 59, 59)
                    dP30 = d1
                    d30 = d2

                    'Current
                    d1 = mASOfDate.AddDays(-29)
                    ' The current window covers D-29 from midnight through the as-of day's end.
                    ' That makes thirty calendar days, counting the as-of day itself.
                    d1 = New Date(d1.Year, d1.Month, d1.Day, 0, 0, 0)
                    d2 = mASOfDate
                    d2 = New Date(d2.Year, d2.Month, d2.Day, 23, 59, 59)
                    dP00 = d1
                    d00 = d2

                    'PostingCodes 
                    SQL = "EXEC [LoadReportingPostingCodes] " & iNull(ClientID, 1, True)

                    ' Posting codes are loaded before the balance queries in this branch. The
                    ' posting-code totals loop below reads them from "PCS".
                    If (Not DT.SelectFill(SQL, "PCS", mDS, erMsg)) Then
                        Return False
                    End If

                    ' A single procedure returns all four windows as columns per unit account and
                    ' T-account. The loop below reads them as Late90, Late60, Late30 and current
                    ' from table "Lates".
                    SQL = "EXEC [GetLateClientOpenBalancesByRangeTAcctCombined] " & iNull(ClientID, 1, True) & "," & dNull(dP90, 1, True) & "," & dNull(d90, 1, True) & "," & dNull(dP60, 1, True) & "," & dNull(d60, 1, True) & "," & dNull(dP30, 1, True) & "," & dNull(d30, 1, True) & "," & dNull(dP00, 1, True) & "," & dNull(d00, 1, True) & "," & dNull(mASOfDate, 1, True) & "," & bNull(bHasUnitLevelRequirements, 1, True)

                    If (Not DT.SelectFill(SQL, "Lates", mDS, erMsg)) Then
                        Return False
                    End If
                    'if priorowner is selected do not combine late lows
                    SQL = "EXEC [GetLateClientOpenBalancesByRangePCSummaryCombined] " & iNull(ClientID, 1, True) & "," & dNull(dP90, 1, True) & "," & dNull(d90, 1, True) & "," & dNull(dP60, 1, True) & "," & dNull(d60, 1, True) & "," & dNull(dP30, 1, True) & "," & dNull(d30, 1, True) & "," & dNull(dP00, 1, True) & "," & dNull(d00, 1, True) & "," & dNull(mASOfDate, 1, True) & "," & bNull(mIncludePrior, 1, True) & "," & bNull(mIncludeCurrent, 1, True)

                    ' The posting-code version gets the prior and current flags instead of the
                    ' unit-level flag. Its rows carry PCLate30, PCLate60, PCLate90, PCCurrent and
                    ' PCTotal per PostingCodeID.
                    If (Not DT.SelectFill(SQL, "PCLates", mDS, erMsg)) Then
                        Return False
                    End If

                    'c summarize them
                    '
                    mDS.Tables("total").Columns.Add("current", System.Type.GetType("System.Decimal"))
                    mDS.Tables("total").Columns.Add("late30", System.Type.GetType("System.Decimal"))
                    mDS.Tables("total").Columns.Add("late60", System.Type.GetType("System.Decimal"))
                    mDS.Tables("total").Columns.Add("late90", System.Type.GetType("System.Decimal"))
                    Dim thisIsAPriorOwner As Boolean
                    Dim observer As DataRow
                    For Each observer In mDS.Tables("total").Rows
                        thisIsAPriorOwner = False
                        If observer.Table.Columns.Contains("PriorOwner") Then
                            thisIsAPriorOwner = CBool(bNull(observer("PriorOwner"), 0, True))
                        End If

                        ' Rows of a prior owner are filled only when mIncludePrior is True. Every
                        ' other row is always filled.
                        Dim processThisRecord As Boolean = (thisIsAPriorOwner And mIncludePrior) Or Not thisIsAPriorOwner

                        If processThisRecord Then
                            ' Several "Lates" rows can match one total row. Each positive value
                            ' adds to the running amount for its window.
                            rows = mDS.Tables("Lates").Select("UnitAccountID = " & iNull(observer("UnitAccountID"), 1, True) & " AND TAcctID = " & iNull(observer("TAcctID"), 0, True))

                            For Each row In rows
                                ' do not show negative amounts for lates
                                If decNull(row("Late90"), 0, True) > 0 Then
                                    If observer("late90") Is System.DBNull.Value Then observer("late90") = 0
                                    observer("late90") += row("Late90")
                                End If

                                ' do not show negative amounts for lates
                                If decNull(row("Late60"), 0, True) > 0 Then
                                    If observer("late60") Is System.DBNull.Value Then observer("late60") = 0
                                    observer("late60") += row("Late60")
                                End If

                                ' do not show negative amounts for lates
                                If decNull(row("Late30"), 0, True) > 0 Then
                                    If observer("late30") Is System.DBNull.Value Then observer("late30") = 0
                                    observer("late30") += row("Late30")
                                End If

                                ' do not show negative amounts for current
                                If decNull(row("current"), 0, True) > 0 Then
                                    If observer("current") Is System.DBNull.Value Then observer("current") = 0
                                    observer("current") += row("current")
                                End If
                            Next
                        End If
                    Next


                    ' "Lates" is dropped after its values are copied into "total". The
                    ' posting-code table stays for the loop below.
                    mDS.Tables.Remove("Lates")

                    'c build posting code totals
                    mPostingCodeObjects = New ArrayList

                    ' Rows that a posting code matches get "X" in this column.
                    mDS.Tables("PCtotal").Columns.Add("Used", System.Type.GetType("System.String"))
                    mDS.Tables("PCLates").Columns.Add("Used", System.Type.GetType("System.String"))

                    ' One PostingCodeTotals per row of "PCS", added to mPostingCodeObjects in load
                    ' order. A code with no matching rows keeps its starting totals.
                    For Each comboRow In mDS.Tables("PCS").Rows
                        prc = New PostingCodeTotals
                        prc.PostingCode = sNull(comboRow("PostingCode"), 0, True)
                        prc.PostingCodeID = iNull(comboRow("PostingCodeID"), 0, True)

                        mPostingCodeObjects.Add(prc)

                        rows = mDS.Tables("PCLates").Select("PostingCodeID = " & iNull(prc.PostingCodeID, 1, True))

                        ' Sums all five amounts from every matching row, negatives included. Two
                        ' rows with PCLate30 100 and -30 give Total30 = 70.
                        For Each row In rows
                            prc.Total30 += decNull(row("PCLate30"), 0, True)
                            prc.Total60 += decNull(row("PCLate60"), 0, True)
                            prc.Total90 += decNull(row("PCLate90"), 0, True)
                            prc.TotalCurrent += decNull(row("PCCurrent"), 0, True)
                            prc.TotalSum += decNull(row("PCTotal"), 0, True)
                            row("Used") = "X"
                        Next
                    Next

                    'create readable report from statistics
                    If mbRentalClient Then

                        ' Rental clients also need their rental groups. They are loaded into a
                        ' separate DataSet first.
                        Dim dsGroup As New DataSet
                        SQL = "EXEC  [LoadAllRentalGroupsFromClientIDForReports] " & iNull(ClientID, 1, True)
                        If (Not DT.SelectFill(SQL, "groups", dsGroup, erMsg)) Then
                            Return False
                        End If
                        ' Copy is needed because a DataTable can belong to only one DataSet. The
                        ' copy is added to mDS for RunHTMLReportRental.
                        mDS.Tables.Add(dsGroup.Tables(0).Copy)

                        ' Rental clients get the rental layout. Other clients use RunHTMLReport.
                        ' Both read the tables and posting-code totals built above.
                        If Not RunHTMLReportRental(erMsg) Then
                            Return False
                        End If
                    Else
                        If Not RunHTMLReport(erMsg) Then
                            Return False
                        End If
                    End If

                Catch ex As Exception
                    ' Exceptions from the queries, aggregation or HTML build become a False result
                    ' with the message in erMsg.
                    erMsg = ex.Message
                    Return False
                End Try


                Return True

            End If


        Catch ex As Exception
            ' Reached only by exceptions outside the inner handlers. They are logged as faults and
            ' rethrown unchanged to the caller.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on every exit, whether a normal return, an early False return or a rethrow, so
            ' each run's duration is logged.
            mSW.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), mSW.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

End Class
