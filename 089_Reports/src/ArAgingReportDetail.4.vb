' Builds the data for a detailed accounts-receivable aging report and then hands it to an HTML
' renderer. RunReport calls a series of stored procedures, and each result becomes a named table
' in the shared mDS dataset: an open-balance total, one detail table per age bucket (90+, 60–89,
' 30–59 and 0–29 days before the as-of date), and optional posting-code summaries for the same
' ranges. The bucket tables are then filtered so each transaction with a nonzero overall balance
' keeps rows in only its oldest bucket. Posting-code totals are gathered into mPostingCodeObjects,
' and mbRentalClient decides which renderer reads the finished mDS. A failed query or a caught
' exception ends the run with False and a message in erMsg.
Imports System.Collections.Generic
Imports CommonObjects.ThemesAndLanguages.CultureService
Imports AlmeVo
Imports Newtonsoft.Json.Linq
Imports Reports.SharedReportObjects

Partial Public Class ArAgingReportDetail
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Returns True only after the data is loaded and the chosen renderer succeeds; otherwise it
    ''' returns False and erMsg holds the reason.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' Finds this overload by name and by its ByRef String signature, so the timing and fault
        ' log entries point to this method.
        Dim method As System.Reflection.MethodBase = GetType(ArAgingReportDetail).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        ' The stopwatch covers the whole body and is stopped in Finally, so elapsed time is logged
        ' on every exit, including early Return False.
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            'Gets the data Section
            Try
                ' Passed as the last argument to every range posting-code summary call below; it
                ' is never changed in this method.
                Dim bValidOnly As Boolean = True
                Dim sSQL As String = ""
                ' mDS is rebuilt on each run, so tables from an earlier run cannot clash with the
                ' names added here; ds is a scratch dataset that each query fills first.
                mDS = New DataSet
                Dim ds As New DataSet


                ' Uses the end of the as-of day (23:59:59) so activity posted at any time on that
                ' day is included.
                sSQL = "EXEC  [GetLateClientOpenBalances] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.dNull(New DateTime(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 23, 59, 59), 1, True)
                If Not Globals.DT.SelectFill(sSQL, "total", ds, erMsg) Then
                    Return False
                Else
                    ' A DataTable can belong to only one DataSet, so the result is copied into
                    ' mDS. ds is then replaced so the next SelectFill starts empty and its result
                    ' is again Tables(0).
                    mDS.Tables.Add(ds.Tables(0).Copy())
                    ds = New DataSet
                End If


                ' The 90+ bucket runs from a fixed early floor to the end of day D-90, where D is
                ' the as-of date. Any older transaction falls in it.
                Dim dtDateFrom As Date = New Date(1800, 1, 1)
                Dim dtDateTo As Date = mAsOfDate.AddDays(-90)
                dtDateTo = New Date(dtDateTo.Year, dtDateTo.Month, dtDateTo.Day, 23, 59, 59)
                sSQL = "EXEC  [GetLateClientAccountBalancesByRangeDetail] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(dtDateFrom, 1, True) & "," & xNullFunctions.dNull(dtDateTo, 1, True) & "," & xNullFunctions.dNull(mAsOfDate, 1, True)
                If Not Globals.DT.SelectFill(sSQL, "late90", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy())
                    ds = New DataSet
                End If

                ' Summary queries fill mDS directly under their table names, so no copy step is
                ' needed.
                If mBShowPostingCodeSummary = True Then
                    sSQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(dtDateFrom, 1, True) & "," & xNullFunctions.dNull(dtDateTo, 1, True) & "," & xNullFunctions.dNull(mAsOfDate, 1, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.bNull(bValidOnly, 1, True)
                    If Not Globals.DT.SelectFill(sSQL, "PClate90", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' The 60–89 bucket starts at midnight of D-89 and ends at 23:59:59 of D-60. It
                ' touches the 90+ bucket with no gap or overlap at day level.
                dtDateFrom = mAsOfDate.AddDays(-89)
                dtDateFrom = New Date(dtDateFrom.Year, dtDateFrom.Month, dtDateFrom.Day, 0, 0, 0)
                dtDateTo = mAsOfDate.AddDays(-60)
                dtDateTo = New Date(dtDateTo.Year, dtDateTo.Month, dtDateTo.Day, 23, 59, 59)

                sSQL = "EXEC  [GetLateClientAccountBalancesByRangeDetail] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(dtDateFrom, 1, True) & "," & xNullFunctions.dNull(dtDateTo, 1, True) & "," & xNullFunctions.dNull(mAsOfDate, 1, True)
                If Not Globals.DT.SelectFill(sSQL, "late60", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy())
                    ds = New DataSet
                End If

                If mBShowPostingCodeSummary = True Then
                    sSQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(dtDateFrom, 1, True) & "," & xNullFunctions.dNull(dtDateTo, 1, True) & "," & xNullFunctions.dNull(mAsOfDate, 1, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.bNull(bValidOnly, 1, True)
                    If Not Globals.DT.SelectFill(sSQL, "PClate60", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' The 30–59 bucket runs from the start of D-59 to the end of D-30.
                dtDateFrom = mAsOfDate.AddDays(-59)
                dtDateFrom = New Date(dtDateFrom.Year, dtDateFrom.Month, dtDateFrom.Day, 0, 0, 0)
                dtDateTo = mAsOfDate.AddDays(-30)
                dtDateTo = New Date(dtDateTo.Year, dtDateTo.Month, dtDateTo.Day, 23, 59, 59)

                sSQL = "EXEC  [GetLateClientAccountBalancesByRangeDetail] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(dtDateFrom, 1, True) & "," & xNullFunctions.dNull(dtDateTo, 1, True) & "," & xNullFunctions.dNull(mAsOfDate, 1, True)
                If Not Globals.DT.SelectFill(sSQL, "late30", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy())
                    ds = New DataSet
                End If

                If mBShowPostingCodeSummary = True Then
                    sSQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(dtDateFrom, 1, True) & "," & xNullFunctions.dNull(dtDateTo, 1, True) & "," & xNullFunctions.dNull(mAsOfDate, 1, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.bNull(bValidOnly, 1, True)
                    If Not Globals.DT.SelectFill(sSQL, "PClate30", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' The current bucket runs from the start of D-29 to the end of the as-of day
                ' itself.
                dtDateFrom = mAsOfDate.AddDays(-29)
                dtDateFrom = New Date(dtDateFrom.Year, dtDateFrom.Month, dtDateFrom.Day, 0, 0, 0)
                dtDateTo = mAsOfDate
                dtDateTo = New Date(dtDateTo.Year, dtDateTo.Month, dtDateTo.Day, 23, 59, 59)

                ds = New DataSet
                sSQL = "EXEC  [GetLateClientAccountBalancesByRangeDetail] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(dtDateFrom, 1, True) & "," & xNullFunctions.dNull(dtDateTo, 1, True) & "," & xNullFunctions.dNull(mAsOfDate, 1, True)
                If Not Globals.DT.SelectFill(sSQL, "current", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy())
                    ds = New DataSet
                End If

                If mBShowPostingCodeSummary = True Then
                    sSQL = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(dtDateFrom, 1, True) & "," & xNullFunctions.dNull(dtDateTo, 1, True) & "," & xNullFunctions.dNull(mAsOfDate, 1, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.bNull(bValidOnly, 1, True)
                    If Not Globals.DT.SelectFill(sSQL, "PCcurrent", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' A 100-year window ending on the as-of day gives each transaction's full balance.
                ' totalBalances is only used to decide which bucket rows survive, and is removed
                ' afterwards.
                dtDateFrom = mAsOfDate.AddYears(-100)
                dtDateFrom = New Date(dtDateFrom.Year, dtDateFrom.Month, dtDateFrom.Day, 0, 0, 0)
                dtDateTo = mAsOfDate
                dtDateTo = New Date(dtDateTo.Year, dtDateTo.Month, dtDateTo.Day, 23, 59, 59)

                ds = New DataSet
                sSQL = "EXEC  [GetLateClientAccountBalancesByRangeDetail] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.dNull(dtDateFrom, 1, True) & "," & xNullFunctions.dNull(dtDateTo, 1, True) & "," & xNullFunctions.dNull(mAsOfDate, 1, True)
                If Not Globals.DT.SelectFill(sSQL, "totalBalances", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy())
                    ds = New DataSet
                End If

                If mBShowPostingCodeSummary = True Then
                    ' The overall posting-code summary uses its own procedure, with no date range,
                    ' only the end of the as-of day.
                    sSQL = "EXEC [GetLateClientOpenBalancesPCSummary] " & xNullFunctions.iNull(ClientID, 0, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.bNull(bValidOnly, 1, True) & "," & xNullFunctions.dNull(New Date(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 23, 59, 59), 1, True)
                    If Not Globals.DT.SelectFill(sSQL, "PCtotal", mDS, erMsg) Then
                        Return False
                    End If
                End If

                ' The posting-code list loads whether or not the summary is shown. When it is
                ' shown, this list drives the totals loop.
                sSQL = "EXEC [LoadReportingPostingCodes] " & xNullFunctions.iNull(ClientID, 1, True)
                If Not Globals.DT.SelectFill(sSQL, "PCS", mDS, erMsg) Then
                    Return False
                End If

                ' The new Valid column is DBNull in every row. Rows marked "X" below are kept and
                ' all others are deleted.
                mDS.Tables("late90").Columns.Add("Valid", GetType(String))
                mDS.Tables("late60").Columns.Add("Valid", GetType(String))
                mDS.Tables("late30").Columns.Add("Valid", GetType(String))
                mDS.Tables("current").Columns.Add("Valid", GetType(String))

                ' Each transaction with a nonzero overall balance is claimed by the oldest bucket
                ' where it appears. In late90 every matching row is marked. In later buckets only
                ' the first matching row is marked, and only if no older bucket matched. Example:
                ' a transaction in late60 and current keeps only its late60 row. Transactions with
                ' a zero balance get no marks, so all their bucket rows are removed.
                For Each dr As DataRow In mDS.Tables("totalBalances").Select("Balance <> 0")
                    Dim bFound As Boolean = False
                    For Each mydr As DataRow In mDS.Tables("late90").Select("ARTransactionID = " & xNullFunctions.iNull(dr("ARTransactionID"), 1, True))
                        mydr("Valid") = "X"
                        bFound = True
                    Next

                    For Each mydr As DataRow In mDS.Tables("late60").Select("ARTransactionID = " & xNullFunctions.iNull(dr("ARTransactionID"), 1, True))
                        If Not bFound Then
                            mydr("Valid") = "X"
                        End If
                        bFound = True
                    Next

                    For Each mydr As DataRow In mDS.Tables("late30").Select("ARTransactionID = " & xNullFunctions.iNull(dr("ARTransactionID"), 1, True))
                        If Not bFound Then
                            mydr("Valid") = "X"
                        End If
                        bFound = True
                    Next

                    For Each mydr As DataRow In mDS.Tables("current").Select("ARTransactionID = " & xNullFunctions.iNull(dr("ARTransactionID"), 1, True))
                        If Not bFound Then
                            mydr("Valid") = "X"
                        End If
                        bFound = True
                    Next

                Next

                ' Select returns an array snapshot, so rows can be removed from the table during
                ' the loop.
                For Each dr As DataRow In mDS.Tables("late90").Select("Valid IS NULL")
                    dr.Table.Rows.Remove(dr)
                Next

                ' Commits the removals so later consumers of the table see only the rows that
                ' remain, all unchanged.
                mDS.Tables("late90").AcceptChanges()

                For Each dr As DataRow In mDS.Tables("late60").Select("Valid IS NULL")

                    dr.Table.Rows.Remove(dr)
                Next

                mDS.Tables("late60").AcceptChanges()

                For Each dr As DataRow In mDS.Tables("late30").Select("Valid IS NULL")
                    dr.Table.Rows.Remove(dr)
                Next

                mDS.Tables("late30").AcceptChanges()

                For Each dr As DataRow In mDS.Tables("current").Select("Valid IS NULL")
                    dr.Table.Rows.Remove(dr)
                Next

                mDS.Tables("current").AcceptChanges()

                ' Dropped after filtering, so the renderers never see the helper table.
                mDS.Tables.Remove("totalBalances")

                ' Reset on every run; it stays empty when the posting-code summary is off.
                mPostingCodeObjects = New ArrayList()

                If mBShowPostingCodeSummary = True Then
                    ' Used marks summary rows that matched a code from PCS. The PCLate names
                    ' resolve to the PClate tables because DataSet table lookup falls back to a
                    ' case-insensitive match.
                    mDS.Tables("PCtotal").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate90").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate60").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCLate30").Columns.Add("Used", GetType(String))
                    mDS.Tables("PCcurrent").Columns.Add("Used", GetType(String))

                    ' One PostingCodeTotals is built per reporting posting code. Its five sums add
                    ' the Balance of every summary row with the same PostingCodeID in the matching
                    ' range table. Example: two PClate30 rows of 40 and -10 give Total30 = 30.
                    For Each dr As DataRow In mDS.Tables("PCS").Rows
                        Dim pcts As New PostingCodeTotals
                        pcts.PostingCode = xNullFunctions.sNull(dr("PostingCode"), 0, True)
                        pcts.PostingCodeID = CInt(xNullFunctions.iNull(dr("PostingCodeID"), 0, True))
                        mPostingCodeObjects.Add(pcts)


                        For Each drPC As DataRow In mDS.Tables("PCtotal").Select("PostingCodeID = " & xNullFunctions.iNull(pcts.PostingCodeID, 1, True))
                            pcts.TotalSum += xNullFunctions.decNull(drPC("Balance"), 0, True)
                            drPC("Used") = "X"
                        Next

                        For Each drPC As DataRow In mDS.Tables("PCLate90").Select("PostingCodeID = " & xNullFunctions.iNull(pcts.PostingCodeID, 1, True))
                            pcts.Total90 += xNullFunctions.decNull(drPC("Balance"), 0, True)
                            drPC("Used") = "X"
                        Next

                        For Each drPC As DataRow In mDS.Tables("PCLate60").Select("PostingCodeID = " & xNullFunctions.iNull(pcts.PostingCodeID, 1, True))
                            pcts.Total60 += xNullFunctions.decNull(drPC("Balance"), 0, True)
                            drPC("Used") = "X"
                        Next

                        For Each drPC As DataRow In mDS.Tables("PCLate30").Select("PostingCodeID = " & xNullFunctions.iNull(pcts.PostingCodeID, 1, True))
                            pcts.Total30 += xNullFunctions.decNull(drPC("Balance"), 0, True)
                            drPC("Used") = "X"
                        Next

                        For Each drPC As DataRow In mDS.Tables("PCcurrent").Select("PostingCodeID = " & xNullFunctions.iNull(pcts.PostingCodeID, 1, True))
                            pcts.TotalCurrent += xNullFunctions.decNull(drPC("Balance"), 0, True)
                            drPC("Used") = "X"
                        Next

                    Next

                    Dim rowCount As Integer = mDS.Tables("PCtotal").Select("Used IS NULL").Length
                    rowCount = mDS.Tables("PCLate90").Select("Used IS NULL").Length
                    rowCount = mDS.Tables("PCLate60").Select("Used IS NULL").Length
                    rowCount = mDS.Tables("PCLate30").Select("Used IS NULL").Length
                    rowCount = mDS.Tables("PCcurrent").Select("Used IS NULL").Length

                End If

                ' Rental clients also get their rental groups as a "groups" table in mDS and use
                ' the rental renderer. All other clients use the standard renderer. A renderer
                ' failure returns False with erMsg unchanged from that call.
                If mbRentalClient Then
                    Dim dsGrp As New DataSet
                    'Get all the rental groups for the client
                    Dim sSQLgrp As String = "EXEC  [LoadAllRentalGroupsFromClientIDForReports] " & xNullFunctions.iNull(ClientID, 1, True)
                    If Not Globals.DT.SelectFill(sSQLgrp, "groups", dsGrp, erMsg) Then
                        Return False
                    End If
                    ' Copied for the same reason as the query results above: the table still
                    ' belongs to dsGrp.
                    mDS.Tables.Add(dsGrp.Tables(0).Copy())
                    dsGrp = New DataSet


                    If Not RunHTMLReportRental(erMsg) Then
                        Return False
                    End If
                Else
                    If Not RunHTMLReport(erMsg) Then
                        Return False
                    End If
                End If


            Catch ex As Exception
                ' Any exception in the data section becomes a False result with its message, so it
                ' does not reach the outer handler.
                erMsg = ex.Message
                Return False
            End Try
            ' Reached only when every query and the renderer have succeeded.
            Return True
        Catch faultEx As Exception
            ' Logs the fault against this method and rethrows it unchanged to the caller.
            LoggingService.MethodTimeLogger.Fault(method, faultEx)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
