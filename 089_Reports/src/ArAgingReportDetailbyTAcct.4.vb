' Gathers one client's open receivable balances into the shared mDS data set, one table per aging
' bucket, then hands the set to an HTML renderer. The buckets are: all open balances, 90 or more
' days, 60 to 89 days, 30 to 59 days, and under 30 days. When mbShowPostingCodeSummary is set,
' each bucket gets a matching posting-code table, and those tables are rolled up into
' mPostingCodeObjects, one running total per posting code. Every stored-procedure result lands in
' a scratch DataSet and is copied into mDS under a fixed name, which later steps and the renderers
' look up. Any failed fill or exception ends the run with False and erMsg.
Imports System.Math
Imports CommonClasses
Imports CommonObjects
Imports CaliberData
Imports Caliber.Base
Imports AlmeVo

Partial Public Class ArAgingReportDetailbyTAcct
    Inherits ReportBase


    ''' <summary>
    ''' Returns True only when every fill and the chosen renderer succeed. mDS is replaced at the
    ''' start, so tables left from an earlier run never mix with this one.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        'Pick the tables and add to the report dataset

        Dim estr As String = ""
        ' Scratch set for one query at a time; it is replaced after each copy so the next result
        ' is again Tables(0).
        Dim ds As DataSet

        Try
            mDS = New DataSet
            ds = New DataSet

            ' The cutoff is the as-of day at 23:59:59, so activity posted at any time on that day
            ' is included in the "total" snapshot.
            estr = "EXEC  [GetLateClientOpenBalancesByTAcct] " & _
    xNullFunctions.iNull(Me.ClientID, 0, True) & "," & _
    xNullFunctions.bNull(Me.mIncludePrior, 1, True) & ", 1," & _
    xNullFunctions.dNull(New DateTime(Me.mAsOfDate.Year, Me.mAsOfDate.Month, Me.mAsOfDate.Day, 23, 59, 59), 1, True) & ",0"

            If Not DT.SelectFill(estr, "total", ds, erMsg) Then
                Return False
            Else
                ' The table is copied rather than moved because a DataTable can belong to only one
                ' DataSet, and adding it to mDS while it still sits in ds would throw.
                mDS.Tables.Add(ds.Tables(0).Copy)
                ds = New DataSet
            End If

            ' Every posting-code table is created only under this flag, and the roll-up loop below
            ' reads them only under the same flag, so the two checks must stay in step.
            If Me.mbShowPostingCodeSummary Then
                estr = "EXEC [GetLateClientOpenBalancesPCSummaryByTacct] " & _
               xNullFunctions.iNull(Me.ClientID, 0, True) & "," & _
               xNullFunctions.bNull(Me.mIncludePrior, 1, True) & "," & _
               xNullFunctions.bNull(True, 1, True) & "," & _
               xNullFunctions.dNull(New DateTime(Me.mAsOfDate.Year, Me.mAsOfDate.Month, Me.mAsOfDate.Day, 23, 59, 59), 1, True)

                If Not DT.SelectFill(estr, "PCtotal", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy)
                    ds = New DataSet
                End If
            End If

            ' The 1800 start date leaves the oldest bucket open-ended, so anything at or before
            ' its end date is counted however old it is.
            Dim clsdt As Date = New Date(1800, 1, 1)
            ' The end is 90 days before the as-of day, at 23:59:59. For an as-of day D, "late90"
            ' covers everything up to D-90 inclusive.
            Dim statmensdt As Date = mAsOfDate.AddDays(-90)
            statmensdt = New DateTime(statmensdt.Year, statmensdt.Month, statmensdt.Day, 23, 59, 59)

            ' Unlike the bucket bounds, the fourth argument is the raw mAsOfDate, with its own
            ' time of day kept.
            estr = "EXEC  [GetLateClientAccountBalancesByRangeDetailTAcct] " & _
                xNullFunctions.iNull(Me.ClientID, 0, True) & "," & _
                    xNullFunctions.dNull(clsdt, 1, True) & "," & _
                    xNullFunctions.dNull(statmensdt, 1, True) & "," & _
                    xNullFunctions.dNull(Me.mAsOfDate, 1, True)

            If Not DT.SelectFill(estr, "late90", ds, erMsg) Then
                Return False
            Else
                mDS.Tables.Add(ds.Tables(0).Copy)
                ds = New DataSet
            End If

            If Me.mbShowPostingCodeSummary Then
                ' The posting-code range query takes the same three dates as the detail query,
                ' plus mIncludePrior and a fixed True that the detail query does not get.
                estr = "EXEC [GetLateClientOpenBalancesByRangePCSummaryTAcctID] " & _
                   xNullFunctions.iNull(Me.ClientID, 0, True) & "," & _
                    xNullFunctions.dNull(clsdt, 1, True) & "," & _
                    xNullFunctions.dNull(statmensdt, 1, True) & "," & _
                    xNullFunctions.dNull(Me.mAsOfDate, 1, True) & "," & _
                        xNullFunctions.bNull(Me.mIncludePrior, 1, True) & "," & _
                    xNullFunctions.bNull(True, 1, True)

                If Not DT.SelectFill(estr, "PClate90", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy)
                    ds = New DataSet
                End If
            End If

            ' Each bucket starts at midnight on the day after the previous bucket's last day, so
            ' the ranges neither overlap nor leave a gap. Here "late60" runs from D-89 00:00:00 to
            ' D-60 23:59:59.
            clsdt = Me.mAsOfDate.AddDays(-89)
            clsdt = New Date(clsdt.Year, clsdt.Month, clsdt.Day, 0, 0, 0)
            statmensdt = Me.mAsOfDate.AddDays(-60)
            statmensdt = New DateTime(statmensdt.Year, statmensdt.Month, statmensdt.Day, 23, 59, 59)
            estr = "EXEC [GetLateClientAccountBalancesByRangeDetailTAcct] " & _
                  xNullFunctions.iNull(Me.ClientID, 0, True) & "," & _
                   xNullFunctions.dNull(clsdt, 1, True) & "," & _
                   xNullFunctions.dNull(statmensdt, 1, True) & "," & _
                   xNullFunctions.dNull(Me.mAsOfDate, 1, True)

            If Not DT.SelectFill(estr, "late60", ds, erMsg) Then
                Return False
            Else
                mDS.Tables.Add(ds.Tables(0).Copy)
                ds = New DataSet
            End If


            If Me.mbShowPostingCodeSummary Then
                estr = "EXEC [GetLateClientOpenBalancesByRangePCSummaryTAcctID] " & _
                   xNullFunctions.iNull(Me.ClientID, 0, True) & "," & _
                    xNullFunctions.dNull(clsdt, 1, True) & "," & _
                    xNullFunctions.dNull(statmensdt, 1, True) & "," & _
                    xNullFunctions.dNull(Me.mAsOfDate, 1, True) & "," & _
                        xNullFunctions.bNull(Me.mIncludePrior, 1, True) & "," & _
                    xNullFunctions.bNull(True, 1, True)

                If Not DT.SelectFill(estr, "PClate60", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy)
                    ds = New DataSet
                End If
            End If

            ' "late30" runs from D-59 00:00:00 to D-30 23:59:59, right after "late60" ends.
            clsdt = Me.mAsOfDate.AddDays(-59)
            clsdt = New Date(clsdt.Year, clsdt.Month, clsdt.Day, 0, 0, 0)
            statmensdt = Me.mAsOfDate.AddDays(-30)
            statmensdt = New DateTime(statmensdt.Year, statmensdt.Month, statmensdt.Day, 23, 59, 59)
            estr = "EXEC [GetLateClientAccountBalancesByRangeDetailTAcct] " & _
                  xNullFunctions.iNull(Me.ClientID, 0, True) & "," & _
                   xNullFunctions.dNull(clsdt, 1, True) & "," & _
                   xNullFunctions.dNull(statmensdt, 1, True) & "," & _
                   xNullFunctions.dNull(Me.mAsOfDate, 1, True)

            If Not DT.SelectFill(estr, "late30", ds, erMsg) Then
                Return False
            Else
                mDS.Tables.Add(ds.Tables(0).Copy)
                ds = New DataSet
            End If


            If Me.mbShowPostingCodeSummary Then
                estr = "EXEC [GetLateClientOpenBalancesByRangePCSummaryTAcctID] " & _
                   xNullFunctions.iNull(Me.ClientID, 0, True) & "," & _
                    xNullFunctions.dNull(clsdt, 1, True) & "," & _
                    xNullFunctions.dNull(statmensdt, 1, True) & "," & _
                    xNullFunctions.dNull(Me.mAsOfDate, 1, True) & "," & _
                      xNullFunctions.bNull(Me.mIncludePrior, 1, True) & "," & _
                    xNullFunctions.bNull(True, 1, True)

                If Not DT.SelectFill(estr, "PClate30", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy)
                    ds = New DataSet
                End If
            End If

            ' "current" runs from D-29 00:00:00 to the end of the as-of day, closing the chain of
            ' buckets at the same cutoff used by "total".
            clsdt = Me.mAsOfDate.AddDays(-29)
            clsdt = New Date(clsdt.Year, clsdt.Month, clsdt.Day, 0, 0, 0)
            statmensdt = Me.mAsOfDate
            statmensdt = New DateTime(statmensdt.Year, statmensdt.Month, statmensdt.Day, 23, 59, 59)

            ds = New DataSet
            estr = "EXEC [GetLateClientAccountBalancesByRangeDetailTAcct] " & _
                  xNullFunctions.iNull(Me.ClientID, 0, True) & "," & _
                   xNullFunctions.dNull(clsdt, 1, True) & "," & _
                   xNullFunctions.dNull(statmensdt, 1, True) & "," & _
                   xNullFunctions.dNull(Me.mAsOfDate, 1, True)
            If Not DT.SelectFill(estr, "current", ds, erMsg) Then
                Return False
            Else
                mDS.Tables.Add(ds.Tables(0).Copy)
                ds = New DataSet
            End If


            If Me.mbShowPostingCodeSummary Then
                estr = "EXEC [GetLateClientOpenBalancesByRangePCSummaryTAcctID] " & _
                   xNullFunctions.iNull(Me.ClientID, 0, True) & "," & _
                    xNullFunctions.dNull(clsdt, 1, True) & "," & _
                    xNullFunctions.dNull(statmensdt, 1, True) & "," & _
                    xNullFunctions.dNull(Me.mAsOfDate, 1, True) & "," & _
                      xNullFunctions.bNull(Me.mIncludePrior, 1, True) & "," & _
                    xNullFunctions.bNull(True, 1, True)

                If Not DT.SelectFill(estr, "PCcurrent", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy)
                    ds = New DataSet
                End If
            End If
            'put in a column to track whether that cash was valid money 

            clsdt = Me.mAsOfDate.AddYears(-100)
            ' The start point a hundred years before the as-of day acts as an open start, so
            ' "totalBalances" spans the same end-of-day cutoff as the bucket chain with no lower
            ' bound in practice.
            clsdt = New Date(clsdt.Year, clsdt.Month, clsdt.Day, 0, 0, 0)
            statmensdt = Me.mAsOfDate
            statmensdt = New DateTime(statmensdt.Year, statmensdt.Month, statmensdt.Day, 23, 59, 59)

            ds = New DataSet
            estr = "EXEC [GetLateClientAccountBalancesByRangeDetailTAcct] " & xNullFunctions.iNull(Me.ClientID, 0, True) & _
           "," & xNullFunctions.dNull(clsdt, 1, True) & _
           "," & xNullFunctions.dNull(statmensdt, 1, True) & _
            "," & xNullFunctions.dNull(Me.mAsOfDate, 1, True)

            If Not DT.SelectFill(estr, "totalBalances", ds, erMsg) Then
                Return False
            Else
                mDS.Tables.Add(ds.Tables(0).Copy)
                ds = New DataSet
            End If

            ' "Valid" is added only to the four dated detail buckets, not to "total", and it
            ' starts empty on every row because it is added after the fill.
            mDS.Tables("late90").Columns.Add("Valid", GetType(System.String))

            mDS.Tables("late60").Columns.Add("Valid", GetType(System.String))
            mDS.Tables("late30").Columns.Add("Valid", GetType(System.String))

            mDS.Tables("current").Columns.Add("Valid", GetType(System.String))
            If Me.mbShowPostingCodeSummary Then

                estr = "EXEC [LoadReportingPostingCodes] " & xNullFunctions.iNull(ClientID, 1, True)
                ' This table is filled directly into mDS as "PCS" rather than through the scratch
                ' set, and it supplies one row per posting code for the loop below.
                If Not DT.SelectFill(estr, "PCS", mDS, erMsg) Then
                    Return False
                End If

                ' The list is rebuilt on every run, so totals from an earlier run are never added
                ' to.
                mPostingCodeObjects = New ArrayList

                ' "Used" is set to "X" on each summary row the loop counts. Rows for accounts
                ' outside mAcctIDs, or for posting codes not listed in PCS, stay blank.
                ' DataTableCollection falls back to a case-insensitive name match when only one
                ' table fits, so "PCLate90" finds "PClate90".
                mDS.Tables("PCtotal").Columns.Add("Used", GetType(System.String))
                mDS.Tables("PCLate90").Columns.Add("Used", GetType(System.String))

                mDS.Tables("PCLate60").Columns.Add("Used", GetType(System.String))
                mDS.Tables("PCLate30").Columns.Add("Used", GetType(System.String))

                mDS.Tables("PCcurrent").Columns.Add("Used", GetType(System.String))

                ' Each posting code gets one PostingCodeTotals object whose bucket sums span every
                ' account in mAcctIDs. For example, with code P and accounts A and B, Total90 is
                ' the sum of all PClate90 balances where TAcctID is A or B and PostingCodeID is P.
                For Each row As DataRow In mDS.Tables("PCS").Rows

                    Dim newPastDueObj As New PostingCodeTotals
                    newPastDueObj.PostingCode = xNullFunctions.sNull(row("PostingCode"), 0, True)
                    newPastDueObj.PostingCodeID = CType(xNullFunctions.iNull(row("PostingCodeID"), 0, True), Integer)
                    mPostingCodeObjects.Add(newPastDueObj)

                    ' Each ID is expected once. A repeated ID selects the same rows again and adds
                    ' their balances a second time.
                    For Each itemID As Integer In mAcctIDs

                        'calculate 
                        Dim totalrows() As DataRow = mDS.Tables("PCtotal").Select("TAcctID = " & xNullFunctions.iNull(itemID, 1, True) & " AND PostingCodeID = " & _
                                    xNullFunctions.iNull(newPastDueObj.PostingCodeID, 1, True))

                        For Each drow As DataRow In totalrows
                            ' TotalSum draws on the as-of snapshot in PCtotal. The other sums draw
                            ' on the dated buckets, so TotalSum can be compared with Total90 +
                            ' Total60 + Total30 + TotalCurrent.
                            newPastDueObj.TotalSum += xNullFunctions.decNull(drow("Balance"), 0, True)
                            drow("Used") = "X"
                        Next

                        Dim late90ows() As DataRow = mDS.Tables("PCLate90").Select("TAcctID = " & xNullFunctions.iNull(itemID, 1, True) & " AND PostingCodeID = " & _
                                    xNullFunctions.iNull(newPastDueObj.PostingCodeID, 1, True))

                        For Each drow As DataRow In late90ows
                            newPastDueObj.Total90 += xNullFunctions.decNull(drow("Balance"), 0, True)
                            drow("Used") = "X"
                        Next

                        Dim l60rows() As DataRow = mDS.Tables("PCLate60").Select("TAcctID = " & xNullFunctions.iNull(itemID, 1, True) & " AND PostingCodeID = " & _
                                    xNullFunctions.iNull(newPastDueObj.PostingCodeID, 1, True))

                        For Each drow As DataRow In l60rows
                            newPastDueObj.Total60 += xNullFunctions.decNull(drow("Balance"), 0, True)
                            drow("Used") = "X"
                        Next

                        Dim l30rows() As DataRow = mDS.Tables("PCLate30").Select("TAcctID = " & xNullFunctions.iNull(itemID, 1, True) & " AND PostingCodeID = " & _
                                   xNullFunctions.iNull(newPastDueObj.PostingCodeID, 1, True))

                        For Each drow As DataRow In l30rows

                            newPastDueObj.Total30 += xNullFunctions.decNull(drow("Balance"), 0, True)
                            drow("Used") = "X"
                        Next
                        Dim currentrows() As DataRow = mDS.Tables("PCcurrent").Select("TAcctID = " & xNullFunctions.iNull(itemID, 1, True) & " AND PostingCodeID = " & _
                                    xNullFunctions.iNull(newPastDueObj.PostingCodeID, 1, True))

                        For Each drow As DataRow In currentrows
                            newPastDueObj.TotalCurrent += xNullFunctions.decNull(drow("Balance"), 0, True)
                            drow("Used") = "X"
                        Next
                    Next

                Next

            End If

            ' The table is removed before rendering, so the renderers receive mDS without
            ' "totalBalances".
            mDS.Tables.Remove("totalBalances")

            ' Rental clients also get a "groups" table, which rows may not belong to, and use the
            ' rental renderer. All other clients go to RunHTMLReport with the bucket tables only.
            If mbRentalClient Then
                'add groups--some can be blank
                ds = New DataSet
                estr = "EXEC  [LoadAllRentalGroupsFromClientIDForReports] " & xNullFunctions.iNull(ClientID, 1, True)

                If Not DT.SelectFill(estr, "groups", ds, erMsg) Then
                    Return False
                Else
                    mDS.Tables.Add(ds.Tables(0).Copy)
                    ds = New DataSet
                End If

                If Not RunHTMLReportRental(erMsg) Then
                    Return False
                End If

            Else
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If
            End If

        Catch ex As Exception
            ' Any exception from a fill, a missing table name or the renderer ends up here. Tables
            ' already added to mDS are left in place, and False is returned.
            erMsg = ex.Message
            Return False
        End Try

        ' Reached only when every enabled fill succeeded and the chosen renderer returned True.
        Return True

    End Function
End Class
