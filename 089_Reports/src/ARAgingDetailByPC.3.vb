' Builds the HTML text of an aging report that lists, group by group, each unit account's balance
' over the selected posting codes, with a line under it per posting code split into current, 30,
' 60 and 90 day amounts. When mURD is set, the columns, their order, the sort and the owner
' filters come from that definition; otherwise a fixed eight-column layout is written with inline
' styles. Both layouts read the same mDS tables ("groups", "total", "totalByPC", "current",
' "late30", "late60", "late90") and walk mARPostingCodes in the same order, so detail lines follow
' that list. The method resets and fills the countCurrent/count30/count60/count90 fields,
' overwrites each visited row's "balance" column, and leaves the finished page in mHTML rather
' than returning it. An optional posting-code summary from mPostingCodeObjects and an optional
' count script close the page.
#Region " Imports "

Option Explicit On

Imports System.Collections
Imports System.Text

Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.ConversionFunctions
Imports AlmeVo.SortFunctions
Imports AlmeVo.SortFunctions.SortDataTables
Imports AlmeVo.xNullFunctions
Imports SharedObjects
#End Region


Partial Public Class ARAgingDetailByPC
    Inherits ReportBase


    ''' <summary>
    ''' Returns True once mHTML holds the finished page, or False with erMsg set to the exception
    ''' message if any step throws; in that case mHTML keeps whatever it held before the call. The
    ''' erMsg argument is only written on failure.
    ''' </summary>
    Public Function RunHTMLReportRental(ByRef erMsg As String) As Boolean

        ' The four count fields are shared with the rest of the class and only ever incremented
        ' below, so they must be zeroed here or a second run would add to the first run's numbers.
        ' Each one ends as the number of unit rows that showed at least one positive amount in
        ' that aging bucket.
        countCurrent = 0
        count30 = 0
        count60 = 0
        count90 = 0
        Try
            ' Without a report definition the Else branch writes a fixed layout; with one, every
            ' header, data and total row is driven by the included columns of mURD.URDColumns1, so
            ' all of those loops must skip the same columns to keep cells lined up.
            If mURD IsNot Nothing Then
#Region "      strings for header creation "
                'get the string of column needed
                mURD.SortColumns()

                'html string
                'create header string
                Dim cHTML As New StringBuilder
                'the doctype helps format stuff...dont remove
                cHTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf)
                ' The head and print script are written one statement per line; the script must
                ' stay inside the head so fPrint exists before any page control calls it.
                cHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)

                cHTML.Append("<head><title>" & vbCrLf)
                cHTML.Append(ReportTitle & vbCrLf)
                cHTML.Append("</title>" & vbCrLf)

                ' fPrint hides the elements with ids lPrint and lClose, prints the window, then
                ' makes them visible again, so those two controls never appear on paper.
                cHTML.Append("<script language=""javascript"" type=""text/javascript""> " & vbCrLf)

                cHTML.Append("function fPrint()" & vbCrLf)
                cHTML.Append("{" & vbCrLf)
                cHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";" & vbCrLf)
                cHTML.Append(" document.all.lClose.style.visibility = ""hidden"";" & vbCrLf)

                cHTML.Append(" window.print();" & vbCrLf)

                cHTML.Append(" document.all.lPrint.style.visibility = ""visible"";" & vbCrLf)
                cHTML.Append(" document.all.lClose.style.visibility = ""visible"";" & vbCrLf)
                cHTML.Append("}" & vbCrLf)
                cHTML.Append("</script>" & vbCrLf)

                cHTML.Append("</head><body>" & vbCrLf)


                'create the STYLE section
                cHTML.Append(Functions.BuildStyleSection(mURD, True, 0))

                'start the table for the report
                cHTML.Append("<table width = ""100%"" border = ""0"">" & vbCrLf)

                ' The report lives in a nested table: the outer full-width table has one cell, and
                ' the inner "bodyStyle" table is the one the style section targets and the one
                ' whose thead repeats on printed pages.
                cHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">" & vbCrLf)

                cHTML.Append("<thead>") 'this puts each header on every page
                ' Each title row spans every visible column, so with five visible columns the cell
                ' gets colspan="5"; if VisibleColumnCount disagrees with the number of included
                ' columns the titles will not line up with the grid.
                cHTML.Append("<tr><td class=""header"" colspan=""" & mURD.VisibleColumnCount * 1 & """>" & ClientName & "</td></tr>" & vbCrLf)
                cHTML.Append("<tr><td class=""header"" colspan=""" & mURD.VisibleColumnCount * 1 & """>" & ReportTitle & "</td></tr>" & vbCrLf)
                cHTML.Append("<tr><td class=""header"" colspan=""" & mURD.VisibleColumnCount * 1 & """>Period Through: " & mAsOfDate.ToShortDateString & "</td></tr>" & vbCrLf)
                cHTML.Append("<tr><td>&nbsp;</td></tr>" & vbCrLf)

                'Column Names
                cHTML.Append("<tr>" & vbCrLf)
                ' lastColumnType keeps the type of the last non-Blank included column, so a Blank column takes
                ' the class of the column before it. It starts as Blank for the case of a leading
                ' Blank column.
                Dim lastColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                ' Header cells are written only for included columns, and this same include test
                ' is repeated in every later row loop so the cell count per row matches the
                ' header.
                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                    If col.Include Then
                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = col.ColumnType
                        ' This writes into the shared column definition, so the Blank column keeps
                        ' "&nbsp;" as its name after the report runs.
                        If col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then col.DisplayName = "&nbsp;"

                        ' The four aging headers get an empty span with a fixed id (sCur, s30,
                        ' s60, s90); the closing script fills it with " (n)" from the count
                        ' fields, so these ids must stay in step with that script.
                        Select Case col.ColumnType
                            Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue
                                cHTML.Append("<th class=""" & lastColumnType.ToString & """ align=""" & col.HeaderAlign & """>" & col.DisplayName & "<span id=""sCur""></span></th>" & vbCrLf)
                            Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day
                                cHTML.Append("<th class=""" & lastColumnType.ToString & """ align=""" & col.HeaderAlign & """>" & col.DisplayName & "<span id=""s30""></span></th>" & vbCrLf)
                            Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day
                                cHTML.Append("<th class=""" & lastColumnType.ToString & """ align=""" & col.HeaderAlign & """>" & col.DisplayName & "<span id=""s60""></span></th>" & vbCrLf)
                            Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day
                                cHTML.Append("<th class=""" & lastColumnType.ToString & """ align=""" & col.HeaderAlign & """>" & col.DisplayName & "<span id=""s90""></span></th>" & vbCrLf)
                            Case Else
                                cHTML.Append("<th class=""" & lastColumnType.ToString & """ align=""" & col.HeaderAlign & """>" & col.DisplayName & "</th>" & vbCrLf)
                        End Select
                    End If
                Next
                cHTML.Append("</tr>" & vbCrLf)
                'end the header
                cHTML.Append("</thead>" & vbCrLf)

                'end of creating header with column names
#End Region

#Region "      print info to html file  "

                'current 0 to 30 totals
                Dim total As Decimal = 0
                ' Running sums for the grand-totals row. total adds only the balances of printed
                ' units, while the bucket totals add every matching amount, negative ones
                ' included, but only while the matching column is being rendered, so a bucket
                ' whose column is not included stays at zero.
                Dim totalCurrent As Decimal = 0
                Dim total30 As Decimal = 0
                Dim total60 As Decimal = 0
                Dim total90 As Decimal = 0


                ' Holds the IDs of the posting codes chosen for this run; a unit's balance below
                ' only counts "totalByPC" rows whose PostingCodeID is in this list. An empty list
                ' gives every unit a zero balance, so no unit is printed.
                Dim collectPostingCodeIDs As New ArrayList
                For Each cbo As SharedObjects.ComboObj In mARPostingCodes
                    collectPostingCodeIDs.Add(cbo.ID)
                Next


                ' Names the included column that carries the posting code label on detail lines,
                ' the "Totals:" label, and the posting code name in the summary; it is chosen per
                ' printed unit below.
                Dim sSortColumn As UserReportDefinition.URDCol = Nothing

                'assign the column to sort on
                Dim sSortName As String = ""
                Dim sortByAddress As Boolean = False
                Dim sortByUnitLotNumber As Boolean = False
                ' Maps the chosen sort column to a column name in the "total" table for use as a
                ' DataTable sort expression. Street-name-first address and unit number sorts leave
                ' the name empty and set a flag, because they are done afterwards with a comparer;
                ' a sort column matching no case also leaves the name empty, so rows keep their
                ' table order.
                Select Case mURD.SortColumn
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day
                        sSortName = "late30"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day
                        sSortName = "late60"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day
                        sSortName = "late90"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCAccountNumber
                        sSortName = "AccountNumber"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue
                        sSortName = "current"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCDelinquencyStatus
                        sSortName = "processname"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCAlternateStatus
                        sSortName = "altstatus"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCDisplayName
                        sSortName = "displayname"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCFirstName1
                        sSortName = "firstname1"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCLastName1
                        sSortName = "lastname1"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCTotalDue
                        sSortName = "balance"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCUnitAddress
                        sSortName = "address1"
                    Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
                        sortByAddress = True
                        sSortName = ""
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCUnitNumber
                        sortByUnitLotNumber = True
                        sSortName = ""
                    Case UserReportDefinition.ColumnTypes.GroupCode
                        sSortName = "GroupCode"
                    Case UserReportDefinition.ColumnTypes.GroupName
                        sSortName = "GroupName"
                End Select

                ' Appends the direction to form an expression such as "late30 ASC"; if the sort
                ' order is neither ASC nor DESC the bare column name is used, which the DataTable
                ' sorts ascending.
                If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                    If sSortName <> "" Then sSortName &= " ASC"
                ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                    If sSortName <> "" Then sSortName &= " DESC"
                End If
                ' The address sort must reach Select with an empty sort string so it is not mixed
                ' with a DataTable sort before the comparer runs.
                If sortByAddress = True Then sSortName = ""

                ' Select with an empty filter returns every row of "total", ordered by sSortName
                ' when that is not empty. This sort happens before the loop below rewrites each
                ' row's "balance", so sorting on Total Due uses the value the table held
                ' beforehand.
                Dim total1() As DataRow = mDS.Tables("total").Select("", sSortName)

                ' The comparers get True for ascending and False otherwise, so any order other
                ' than ASC sorts these two cases descending.
                If sortByUnitLotNumber Then
                    Array.Sort(total1, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                ElseIf sortByAddress Then
                    Array.Sort(total1, New Sorters.AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                End If

                Dim bFirstGroupPrinted As Boolean = True
                For Each dr As DataRow In mDS.Tables("groups").Rows
                    bFirstGroupPrinted = True
                    ' Every group scans the whole sorted array, so units appear under their group
                    ' in sorted order and the cost is groups times rows.
                    For Each row As DataRow In total1
                        ' A row prints only under the group whose nonzero GroupID equals its own;
                        ' rows whose GroupID converts to 0, and a group with ID 0, never match and
                        ' are never printed.
                        If xNullFunctions.iNull(dr("GroupID"), 0, True) <> 0 And xNullFunctions.iNull(dr("GroupID"), 0, True) = xNullFunctions.iNull(row("GroupID"), 0, True) Then
                            ' The group heading is written before the owner and balance checks, so
                            ' a group can show its heading even when none of its units pass those
                            ' checks.
                            If bFirstGroupPrinted Then
                                cHTML.Append("<tr><th colspan=""" & mURD.VisibleColumnCount * 1 & """ align=""left"">" & xNullFunctions.sNull(dr("GroupName"), 0, True) & " </th></tr>" & vbCrLf)
                                bFirstGroupPrinted = False
                            End If
                            'check what we are printing friendo
                            Dim bDoWeprint As Boolean = False
                            ' These flags are declared inside the row loop, so they reset for
                            ' every unit and make each count field rise at most once per unit
                            ' however many posting code lines it has.
                            Dim bPrint30 As Boolean = False
                            Dim bPrint60 As Boolean = False
                            Dim bPrint90 As Boolean = False
                            Dim bHasCurrentAmount As Boolean = False

                            ' A unit that is not a prior owner prints only when current owners are
                            ' included; a prior owner prints only when prior owners are included.
                            ' With both options off nothing is printed.
                            If mURD.IncludeCurrentOwners AndAlso Not xNullFunctions.bNull(row("PriorOwner"), 0, True) Then bDoWeprint = True
                            If mURD.IncludePriorOwners And Not bDoWeprint AndAlso xNullFunctions.bNull(row("PriorOwner"), 0, True) Then bDoWeprint = True
                            If bDoWeprint Then
                                ' The unit balance is rebuilt from "totalByPC" rather than taken
                                ' from "total": rows for this unit and TAcctID are summed only for
                                ' posting codes in the chosen list. With rows of 100 (code 5), -30
                                ' (code 7) and 50 (code 9) and only 5 and 7 chosen, unitTotal is
                                ' 70.
                                Dim unitTotal As Decimal = 0
                                sSortColumn = Nothing
                                Dim drsTotals() As DataRow = mDS.Tables("totalByPC").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                       " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                For Each row2 As DataRow In drsTotals
                                    If collectPostingCodeIDs.Contains(xNullFunctions.iNull(row2("PostingCodeID"), 0, True)) Then
                                        unitTotal += xNullFunctions.decNull(row2("Balance"), 0, True)
                                    End If
                                Next
                                ' The rebuilt total is written back into the shared "total" row,
                                ' so later column values for this row and any later reader of mDS
                                ' see the filtered balance.
                                row("balance") = unitTotal

                                'net balance over zero
                                If xNullFunctions.decNull(row("balance"), 0, True) > 0 Then
                                    ' Only a net balance above zero prints the unit; a unit that
                                    ' nets to 0 or less is skipped together with all its posting
                                    ' code lines and adds nothing to any total or count.
                                    total += xNullFunctions.decNull(row("balance"), 0, True)
                                    cHTML.Append("<tr>" & vbCrLf)

                                    'print out the columns they want
                                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1

                                        ' lastColumnType is not reset between rows, so a Blank
                                        ' column at the start of this row takes the class of the
                                        ' last non-Blank column seen in the header or the previous
                                        ' row.
                                        If col.Include Then
                                            If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = col.ColumnType
                                            If col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then col.DisplayName = "&nbsp;"

                                            ' The account number column always wins as the label
                                            ' column; the display name is taken only if nothing
                                            ' was chosen yet, so the result does not depend on
                                            ' which of the two comes first.
                                            If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPCAccountNumber Then
                                                sSortColumn = col
                                            End If
                                            If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPCDisplayName And sSortColumn Is Nothing Then
                                                sSortColumn = col
                                            End If

                                            ' The unit's summary row shows every non-aging column
                                            ' from the row itself and leaves the four aging cells
                                            ' blank, because those amounts are shown on the
                                            ' posting code lines beneath it.
                                            If Not col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day And _
                                               Not col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day And _
                                               Not col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day And _
                                               Not col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue Then

                                                cHTML.Append("<td class=""" & lastColumnType.ToString & """ align=""" & col.TextAlign & """>" & col.GetColumnValue(row, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank) & "</td>" & vbCrLf)
                                            Else
                                                cHTML.Append("<td class=""" & lastColumnType.ToString & """ align=""" & col.TextAlign & """>&nbsp;</td>" & vbCrLf)
                                            End If
                                        End If
                                    Next
                                    cHTML.Append("</tr>" & vbCrLf)

                                    ' If neither account number nor display name is included, the
                                    ' first included column carries the label instead; with no
                                    ' included column at all sSortColumn stays Nothing.
                                    If sSortColumn Is Nothing Then
                                        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If col.Include Then
                                                sSortColumn = col
                                                Exit For
                                            End If
                                        Next
                                    End If


                                    ' Detail lines follow the order of mARPostingCodes; each code
                                    ' gets a line only if it has a row for this unit and TAcctID
                                    ' in at least one of the four aging tables.
                                    For Each cbo As SharedObjects.ComboObj In mARPostingCodes
                                        Dim printLine As Boolean = False

                                        Dim drs As DataRow() = mDS.Tables("current").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                            " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                            " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                        ' The four lookups only decide whether the line is
                                        ' printed; the amounts are fetched again per column below,
                                        ' so a code whose only rows are zero or negative still
                                        ' gets a line with empty amount cells.
                                        If drs.Length > 0 Then
                                            printLine = True
                                        End If
                                        Dim drs2 As DataRow() = mDS.Tables("late30").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                            " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                            " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                        If drs2.Length > 0 Then
                                            printLine = True
                                        End If
                                        Dim drs3 As DataRow() = mDS.Tables("late60").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                            " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                            " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                        If drs3.Length > 0 Then
                                            printLine = True
                                        End If
                                        Dim drs4 As DataRow() = mDS.Tables("late90").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                            " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                            " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                        If drs4.Length > 0 Then
                                            printLine = True
                                        End If

                                        ' The detail line repeats the unit loop's include test so
                                        ' its cells line up under the same headers.
                                        If printLine Then
                                            cHTML.Append("<tr>" & vbCrLf)

                                            For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                                If col.Include Then
                                                    ' The label column shows the posting code through
                                                    ' cbo.ToString; other non-aging columns are blank so
                                                    ' the unit's data is not repeated on every line.
                                                    If col Is sSortColumn Then
                                                        cHTML.Append("<td class=""" & lastColumnType.ToString & """ align=""" & col.TextAlign & """>" & cbo.ToString & "</td>" & vbCrLf)
                                                    ElseIf Not col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day And _
                                                           Not col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day And _
                                                           Not col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day And _
                                                           Not col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue Then
                                                        cHTML.Append("<td class=""" & lastColumnType.ToString & """ align=""" & col.TextAlign & """>&nbsp;</td>" & vbCrLf)
                                                    Else
                                                        'do the amount stuff

                                                        Dim strOut As String = ""
                                                        ' Each aging column repeats the lookup for this
                                                        ' unit, code and TAcctID in its own table. A
                                                        ' positive amount is formatted as currency with two
                                                        ' decimals, while zero or negative amounts leave the
                                                        ' cell empty but are still added to the bucket
                                                        ' total.
                                                        If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day Then
                                                            'look up the accounts total
                                                            Dim drsBalances() As DataRow = mDS.Tables("late30").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                                                " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                                                " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                                            For Each row2 As DataRow In drsBalances
                                                                Dim i As Decimal = xNullFunctions.decNull(row2("Balance"), 0, True)
                                                                ' For example, a late30 row with Balance 25 gives
                                                                ' "$25.00" under the usual currency settings, sets
                                                                ' bPrint30 and raises count30 once for this unit; a
                                                                ' row with Balance -10 prints nothing and lowers
                                                                ' total30 by 10.
                                                                If i > 0 Then

                                                                    strOut = FormatCurrency(i, 2)

                                                                    ' The per-unit flag makes count30 count units, not
                                                                    ' lines: a unit with positive 30-day amounts on
                                                                    ' three posting codes adds 1.
                                                                    If bPrint30 = False Then
                                                                        count30 += 1
                                                                        bPrint30 = True
                                                                    End If

                                                                Else
                                                                    strOut = ""
                                                                End If
                                                                ' The sum includes every matching row, so a line's
                                                                ' cell and the grand total can differ when a code
                                                                ' has negative amounts.
                                                                total30 += i
                                                            Next
                                                        ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day Then
                                                            'look up the accounts total
                                                            Dim drsBalances() As DataRow = mDS.Tables("late60").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                        " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                        " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                                            For Each row2 As DataRow In drsBalances
                                                                Dim i As Decimal = xNullFunctions.decNull(row2("Balance"), 0, True)
                                                                If i > 0 Then

                                                                    strOut = FormatCurrency(i, 2)

                                                                    If bPrint60 = False Then
                                                                        count60 += 1
                                                                        bPrint60 = True
                                                                    End If

                                                                Else
                                                                    strOut = ""
                                                                End If
                                                                total60 += i
                                                            Next
                                                        ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day Then
                                                            'look up the accounts total
                                                            Dim drsBalances() As DataRow = mDS.Tables("late90").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                        " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                        " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                                            For Each row2 As DataRow In drsBalances
                                                                Dim i As Decimal = xNullFunctions.decNull(row2("Balance"), 0, True)
                                                                If i > 0 Then

                                                                    strOut = FormatCurrency(i, 2)

                                                                    If bPrint90 = False Then
                                                                        count90 += 1
                                                                        bPrint90 = True
                                                                    End If

                                                                Else
                                                                    strOut = ""
                                                                End If
                                                                total90 += i
                                                            Next
                                                        ElseIf col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue Then
                                                            'look up the accounts total
                                                            Dim drsBalances() As DataRow = mDS.Tables("current").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                        " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                        " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                                            For Each row2 As DataRow In drsBalances
                                                                Dim i As Decimal = xNullFunctions.decNull(row2("Balance"), 0, True)
                                                                If i > 0 Then

                                                                    strOut = FormatCurrency(i, 2)

                                                                    If bHasCurrentAmount = False Then
                                                                        countCurrent += 1
                                                                        bHasCurrentAmount = True
                                                                    End If

                                                                Else
                                                                    strOut = ""
                                                                End If
                                                                totalCurrent += i
                                                            Next
                                                        Else
                                                            strOut = col.GetColumnValue(row, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank)
                                                        End If

                                                        ' A prior owner is marked only in the aging column
                                                        ' whose type equals mURD.PriorOwnerField, and only
                                                        ' when the row has a "PriorOwner" column; for a
                                                        ' prior owner with PriorOwnerField set to the 30-day
                                                        ' type, "$25.00" becomes " * $25.00".
                                                        If col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day Or _
                                                            col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day Or _
                                                            col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day Or _
                                                            col.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue Then
                                                            If col.ColumnType = mURD.PriorOwnerField Then
                                                                If row.Table.Columns.Contains("PriorOwner") Then
                                                                    If xNullFunctions.bNull(row("PriorOwner"), 0, True) = True Then
                                                                        strOut = " * " & strOut
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                        ' Amount cells take the column's own type as class,
                                                        ' not lastColumnType.
                                                        cHTML.Append("<td class=""" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & strOut & "</td>" & vbCrLf)
                                                    End If
                                                End If
                                            Next
                                            ' Both appends follow every printed detail line, so
                                            ' each line is followed by a second closing row tag.
                                            cHTML.Append("</tr>" & vbCrLf)

                                            cHTML.Append("</tr>" & vbCrLf)
                                        End If
                                    Next
                                    ' An empty spacer row follows each printed unit and its
                                    ' posting code lines.
                                    cHTML.Append("<tr><td>&nbsp;</td></tr>" & vbCrLf)

                                End If
                            End If
                        End If
                    Next
                Next

                cHTML.Append("<tr><td>&nbsp;</td></tr>" & vbCrLf)

                ' When no unit was printed, sSortColumn is still Nothing here, so the first
                ' included column is chosen to hold the "Totals:" label.
                If sSortColumn Is Nothing Then
                    For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                        If col.Include Then
                            sSortColumn = col
                            Exit For
                        End If
                    Next
                End If


                'get the labels of the sort columns
                cHTML.Append("<tr>" & vbCrLf)
                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                    If col.Include Then
                        ' Totals are placed by column type, so they line up with whatever order
                        ' the definition gives the columns; the label column gets "Totals:" even
                        ' if it is itself an aging column.
                        If col Is sSortColumn Then
                            cHTML.Append("<td class=""total"" align=""right"">Totals:</td>" & vbCrLf)
                        Else
                            Select Case col.ColumnType
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day
                                    cHTML.Append("<td class=""total"">" & FormatCurrency(total30, 2) & "</td>" & vbCrLf)
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day
                                    cHTML.Append("<td class=""total"">" & FormatCurrency(total60, 2) & "</td>" & vbCrLf)
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day
                                    cHTML.Append("<td class=""total"">" & FormatCurrency(total90, 2) & "</td>" & vbCrLf)
                                ' Total Due shows the sum of the rebuilt balances of printed units
                                ' only.
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCTotalDue
                                    cHTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(total, 2) & "</td>" & vbCrLf)
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue
                                    cHTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(totalCurrent, 2) & "</td>" & vbCrLf)
                                Case Else
                                    cHTML.Append("<td class=""total""></td>" & vbCrLf)
                            End Select
                        End If
                    End If
                Next
                cHTML.Append("</tr>" & vbCrLf)
                cHTML.Append("<tr><td>&nbsp;</td></tr>" & vbCrLf)


                ' The summary lists the figures held in mPostingCodeObjects and does not use the
                ' totals gathered above, so it can differ from the grand-totals row.
                If mBShowPostingCodeSummary Then
                    Dim totals As New ArrayList
                    ' Five slots hold the running summary totals: 0 is 30 days, 1 is 60 days, 2 is
                    ' 90 days, 3 is current and 4 is the sum; the final summary row reads them by
                    ' these indexes.
                    For x As Integer = 0 To 4
                        totals.Add(0D)
                    Next
                    For Each pct As PostingCodeTotals In mPostingCodeObjects

                        ' Only codes whose TotalSum is above zero get a summary row or add to the
                        ' summary totals.
                        If pct.TotalSum > 0 Then
                            'print out the posting code totals
                            cHTML.Append("<tr>" & vbCrLf)
                            If mBShowPostingCodeSummary Then
                                ' lastColumnType restarts at Blank so classes from the unit rows do not carry
                                ' into the summary.
                                lastColumnType = UserReportDefinition.ColumnTypes.Blank
                                ' lastColumnType is tracked here but the cells use each column's
                                ' own type as class; it only matters for the Blank case in the
                                ' totals row further down.
                                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If col.Include Then
                                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = col.ColumnType
                                        Select Case col.ColumnType
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day
                                                cHTML.Append("<td class=""" & col.ColumnType.ToString & """align=""" & col.TextAlign & """>" & FormatCurrency(pct.Total30, 2) & "</td>" & vbCrLf)
                                                totals(0) += pct.Total30
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day
                                                cHTML.Append("<td class=""" & col.ColumnType.ToString & """align=""" & col.TextAlign & """>" & FormatCurrency(pct.Total60, 2) & "</td>" & vbCrLf)
                                                totals(1) += pct.Total60
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day
                                                cHTML.Append("<td class=""" & col.ColumnType.ToString & """align=""" & col.TextAlign & """>" & FormatCurrency(pct.Total90, 2) & "</td>" & vbCrLf)
                                                totals(2) += pct.Total90
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue
                                                cHTML.Append("<td class=""" & col.ColumnType.ToString & """align=""" & col.TextAlign & """>" & FormatCurrency(pct.TotalCurrent, 2) & "</td>" & vbCrLf)
                                                totals(3) += pct.TotalCurrent
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCTotalDue
                                                cHTML.Append("<td class=""" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & FormatCurrency(pct.TotalSum, 2) & "</td>" & vbCrLf)
                                                totals(4) += pct.TotalSum
                                            ' This case compares against the label column's type
                                            ' at run time; because cases are tried in order, an
                                            ' amount column that is also the label column shows
                                            ' its amount, not the posting code name.
                                            Case sSortColumn.ColumnType
                                                cHTML.Append("<td class=""" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & pct.PostingCode & "</td>" & vbCrLf)
                                            Case Else
                                                cHTML.Append("<td class=""" & col.ColumnType.ToString & """></td>" & vbCrLf)
                                        End Select
                                    End If
                                Next
                            End If


                            cHTML.Append("</tr>")

                        End If
                    Next


                    ' The closing summary row shows the five running totals under the same column
                    ' types as the code rows.
                    If mBShowPostingCodeSummary Then
                        cHTML.Append("<tr>")
                        'get the labels of the sort columns
                        lastColumnType = UserReportDefinition.ColumnTypes.Blank
                        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                            If col.Include Then
                                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = col.ColumnType
                                Select Case col.ColumnType
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day
                                        ' The class is "total" joined directly to the type name,
                                        ' giving a class such as "totalARAgingDetailbyPC30day"
                                        ' rather than the plain "total" class.
                                        cHTML.Append("<td class=""total" & col.ColumnType.ToString & """align=""" & col.TextAlign & """>" & FormatCurrency(totals(0), 2) & "</td>" & vbCrLf)
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day
                                        cHTML.Append("<td class=""total" & col.ColumnType.ToString & """align=""" & col.TextAlign & """>" & FormatCurrency(totals(1), 2) & "</td>" & vbCrLf)
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day
                                        cHTML.Append("<td class=""total" & col.ColumnType.ToString & """align=""" & col.TextAlign & """>" & FormatCurrency(totals(2), 2) & "</td>" & vbCrLf)
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue
                                        cHTML.Append("<td class=""total" & col.ColumnType.ToString & """align=""" & col.TextAlign & """>" & FormatCurrency(totals(3), 2) & "</td>" & vbCrLf)
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCTotalDue
                                        cHTML.Append("<td class=""total" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>" & FormatCurrency(totals(4), 2) & "</td>" & vbCrLf)
                                    ' Blank columns take the class of the last non-Blank column
                                    ' before them, which is why lastColumnType was reset at the
                                    ' start of this row.
                                    Case UserReportDefinition.ColumnTypes.Blank
                                        cHTML.Append("<td class=""" & lastColumnType.ToString & """ align=""" & col.TextAlign & """>&nbsp;</td>" & vbCrLf)
                                    Case Else
                                        cHTML.Append("<td class=""" & col.ColumnType.ToString & """></td>" & vbCrLf)
                                End Select

                            End If
                        Next
                        cHTML.Append("</tr>" & vbCrLf)
                    End If

                End If


                'end the html
                cHTML.Append("</td></tr></table>" & vbCrLf)
                ' Both table levels are closed before the optional script, so the header spans
                ' already exist when that script runs.
                cHTML.Append("</table>" & vbCrLf)

                ' The script is written after the tables so the sCur, s30, s60 and s90 spans
                ' already exist when it runs. It looks each one up by id, skipping any that was
                ' not written.
                If ShowCounts Then
                    ' With counts shown, the script is written after the body closes; without
                    ' counts the page just closes, and the header spans stay empty.
                    cHTML.Append("</body>" & vbCrLf)

                    cHTML.Append("<script type=""text/javascript"" language=""javascript"">" & vbCrLf)
                    cHTML.Append("   if (document.getElementById('sCur')) document.getElementById('sCur').innerText = ' (" & countCurrent & ")';" & vbCrLf)
                    cHTML.Append("   if (document.getElementById('s30')) document.getElementById('s30').innerText = ' (" & count30 & ")';" & vbCrLf)
                    cHTML.Append("   if (document.getElementById('s60')) document.getElementById('s60').innerText = ' (" & count60 & ")';" & vbCrLf)
                    cHTML.Append("   if (document.getElementById('s90')) document.getElementById('s90').innerText = ' (" & count90 & ")';" & vbCrLf)
                    cHTML.Append("</script>" & vbCrLf)

                    cHTML.Append("</html>" & vbCrLf)
                Else
                    cHTML.Append("</body></html>" & vbCrLf)
                End If

#End Region

                ' The page is kept in the mHTML field; callers read it from there after a True
                ' result.
                mHTML = cHTML.ToString
            Else
#Region "      strings for header creation "
                ' Fixed layout used when no report definition is set: a hard-coded title, inline
                ' styles and eight grid columns, with no sort, column choice or owner filter.
                Dim cHTML As New StringBuilder
                'the doctype helps format stuff...dont remove
                cHTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                cHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")

                cHTML.Append("<head><title>")
                cHTML.Append("Balance Sheet")
                cHTML.Append("</title>")

                cHTML.Append("<script language=""javascript"" type=""text/javascript""> ")

                cHTML.Append("function fPrint()")
                cHTML.Append("{")
                cHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                cHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")

                cHTML.Append(" window.print();")

                cHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                cHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                cHTML.Append("}")
                cHTML.Append("</script>")

                cHTML.Append("</head><body>")

                ' The style block is inlined here because the definition-based style builder needs
                ' mURD; it gives the bodyStyle table, its headers, header cells, description cells
                ' and total cells their fonts and borders.
                cHTML.Append("<style type=""text/css"">")

                cHTML.Append("table.bodyStyle {")
                cHTML.Append(vbCrLf)
                cHTML.Append("background-color: white;")
                cHTML.Append(vbCrLf)
                cHTML.Append("cellpadding:0;cellspacing:0;")
                cHTML.Append("}")
                cHTML.Append(vbCrLf)

                cHTML.Append("table.bodyStyle th {")
                cHTML.Append(vbCrLf)
                cHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                cHTML.Append("cellpadding:0;cellspacing:0;")
                cHTML.Append("border-style:groove;")
                cHTML.Append(vbCrLf)
                cHTML.Append("border-bottom-width:2px;")
                cHTML.Append(vbCrLf)
                cHTML.Append("border-top-width:0px;")
                cHTML.Append(vbCrLf)
                cHTML.Append("border-right-width:0px;")
                cHTML.Append(vbCrLf)
                cHTML.Append("border-left-width:0px;}")
                cHTML.Append(vbCrLf)

                cHTML.Append("table.bodyStyle td.header {")
                cHTML.Append(vbCrLf)
                cHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                cHTML.Append("}")
                cHTML.Append(vbCrLf)

                cHTML.Append("table.bodyStyle td.desc {")
                cHTML.Append(vbCrLf)
                cHTML.Append("font-family:Arial;font-size:8pt;font-style:italic;")
                cHTML.Append("}")
                cHTML.Append(vbCrLf)

                cHTML.Append("table.bodyStyle td {")
                cHTML.Append(vbCrLf)
                cHTML.Append("font-family:Arial;font-size:8pt;")
                cHTML.Append("mso-number-format:\@;")
                cHTML.Append(vbCrLf)
                cHTML.Append("}")

                cHTML.Append("table.bodyStyle td.total {")
                cHTML.Append(vbCrLf)
                cHTML.Append("font-family:Arial;font-size:8pt;font-weight:bold;text-align:right;")
                cHTML.Append("cellpadding:0;")
                cHTML.Append("border-style:groove;")
                cHTML.Append(vbCrLf)
                cHTML.Append("border-bottom-width:0px;")
                cHTML.Append(vbCrLf)
                cHTML.Append("border-top-width:1px;")
                cHTML.Append(vbCrLf)
                cHTML.Append("border-right-width:0px;")
                cHTML.Append(vbCrLf)
                cHTML.Append("border-left-width:0px;}")
                ' In print, a thead shown as a table-header-group repeats on every printed page,
                ' which keeps the title rows and column names at the top of each page.
                cHTML.Append("@media print {")
                cHTML.Append("thead {display: table-header-group;}")
                cHTML.Append("}")
                cHTML.Append(vbCrLf)
                cHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                cHTML.Append(vbCrLf)
                cHTML.Append("</style>")
                cHTML.Append(vbCrLf)

                'start the table for the report
                cHTML.Append("<table width = ""100%"" border = ""0"">")
                cHTML.Append(vbCrLf)

                cHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                cHTML.Append(vbCrLf)

                cHTML.Append("<thead>")
                cHTML.Append(vbCrLf) 'this puts each header on every page
                ' The title rows span eight columns: Unit (1), Account Number (2), Total Due (1)
                ' and the four aging columns (4).
                cHTML.Append("<tr><td class=""header"" colspan=""8"">" & ClientName & "</td></tr>")
                cHTML.Append(vbCrLf)
                cHTML.Append("<tr><td class=""header"" colspan=""8"">" & ReportTitle & "</td></tr>")
                cHTML.Append(vbCrLf)
                cHTML.Append("<tr><td class=""header"" colspan=""8"">Period Through: " & mAsOfDate.ToShortDateString & "</td></tr>")
                cHTML.Append(vbCrLf)
                cHTML.Append("<tr><td>&nbsp;</td></tr>")
                cHTML.Append(vbCrLf)

                'Column Names
                cHTML.Append("<tr>")
                ' This header row fixes the cell order every later row follows: unit, account
                ' spanning two cells, total, current, 30, 60, 90. The spans carry the same ids as
                ' in the other layout.
                cHTML.Append("<th align=""left"">Unit</th>")
                cHTML.Append(vbCrLf)
                cHTML.Append("<th align=""left"" colspan=""2"">Account Number</th>")
                cHTML.Append(vbCrLf)
                cHTML.Append("<th align=""right"">Total Due</th>")
                cHTML.Append(vbCrLf)
                cHTML.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                cHTML.Append(vbCrLf)
                cHTML.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                cHTML.Append(vbCrLf)
                cHTML.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                cHTML.Append(vbCrLf)
                cHTML.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
                cHTML.Append(vbCrLf)
                cHTML.Append("</tr>")
                cHTML.Append(vbCrLf)

                'end the header
                cHTML.Append("</thead>")
                cHTML.Append(vbCrLf)

                'end of creating header with column names
#End Region

#Region "      print info to html file  "

                'current 0 to 30 totals
                Dim total As Decimal = 0
                ' Same roles as the totals in the definition-based layout, but here every bucket
                ' is always rendered, so every bucket total is always gathered.
                Dim totalCurrent As Decimal = 0
                Dim total30 As Decimal = 0
                Dim total60 As Decimal = 0
                Dim total90 As Decimal = 0

                ' The same posting code filter decides which "totalByPC" rows make up each unit's
                ' balance.
                Dim collectPostingCodeIDs As New ArrayList
                For Each cbo As SharedObjects.ComboObj In mARPostingCodes
                    collectPostingCodeIDs.Add(cbo.ID)
                Next
                ' Groups are matched the same way as above, but rows are read in the table's own
                ' order and every row is a candidate regardless of owner status.
                Dim bFirstGroupPrinted As Boolean = True
                For Each dr As DataRow In mDS.Tables("groups").Rows
                    bFirstGroupPrinted = True
                    For Each row As DataRow In mDS.Tables("total").Rows
                        If xNullFunctions.iNull(dr("GroupID"), 0, True) <> 0 And xNullFunctions.iNull(dr("GroupID"), 0, True) = xNullFunctions.iNull(row("GroupID"), 0, True) Then
                            If bFirstGroupPrinted Then
                                cHTML.Append("<tr><th colspan=""8"" align=""left"">" & xNullFunctions.sNull(dr("GroupName"), 0, True) & " </th></tr>" & vbCrLf)
                                bFirstGroupPrinted = False
                            End If

                            ' The flags are declared per unit, so each count field rises at most
                            ' once per unit.
                            Dim unitTotal As Decimal = 0
                            Dim bHasCurrentAmount As Boolean = False
                            Dim bHasPostingCodesPrinted30 As Boolean = False
                            Dim bHasPostingCodesPrinted60 As Boolean = False
                            Dim bHasPostingCodesPrinted90 As Boolean = False
                            ' The balance is rebuilt from "totalByPC" for the chosen codes and
                            ' written back into the "total" row, as in the other layout.
                            Dim drsTotals() As DataRow = mDS.Tables("totalByPC").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                   " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                            For Each row2 As DataRow In drsTotals
                                If collectPostingCodeIDs.Contains(xNullFunctions.iNull(row2("PostingCodeID"), 0, True)) Then
                                    unitTotal += xNullFunctions.decNull(row2("Balance"), 0, True)
                                End If
                            Next
                            row("balance") = unitTotal


                            'net balance over zero
                            If xNullFunctions.decNull(row("balance"), 0, True) > 0 Then


                                ' Only a net balance above zero prints the unit; its balance adds
                                ' to the grand total.
                                total += xNullFunctions.decNull(row("balance"), 0, True)
                                cHTML.Append("<tr>")
                                Dim unit As String = ""
                                ' The unit cell shows UnitNumber, falling back to LotNumber when
                                ' UnitNumber is empty.
                                If xNullFunctions.sNull(row("UnitNumber"), 0, True) = "" Then
                                    unit = xNullFunctions.sNull(row("LotNumber"), 0, True)
                                Else
                                    unit = xNullFunctions.sNull(row("UnitNumber"), 0, True)
                                End If
                                cHTML.Append("<td>" & unit & "</td>")

                                Dim strAccount As String = ""
                                ' The account cell joins the account number, a hyphen and TAcctID
                                ' passed through Ensure2Digits; prior owners get a leading "*".
                                If xNullFunctions.bNull(row("PriorOwner"), 0, True) = True Then
                                    strAccount = "*" & xNullFunctions.sNull(row("AccountNumber"), 0, True) & "-" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(row("TAcctID"), 0, True))
                                Else
                                    strAccount = xNullFunctions.sNull(row("AccountNumber"), 0, True) & "-" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(row("TAcctID"), 0, True))
                                End If

                                cHTML.Append("<td colspan=""2"">" & strAccount & "</td>")
                                cHTML.Append("<td align=""right"">" & FormatCurrency(xNullFunctions.decNull(row("balance"), 0, True), 2) & "</td>")
                                ' Four empty cells fill the aging columns of the unit row so it
                                ' spans all eight columns.
                                cHTML.Append("<td></td>")
                                cHTML.Append("<td></td>")
                                cHTML.Append("<td></td>")
                                cHTML.Append("<td></td>")

                                cHTML.Append("</tr>")

                                ' One detail line per posting code that has a row for this unit
                                ' and TAcctID in any aging table, in the order of mARPostingCodes.
                                For Each cbo As SharedObjects.ComboObj In mARPostingCodes


                                    Dim printLine As Boolean = False

                                    Dim drs As DataRow() = mDS.Tables("current").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                        " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                        " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                    If drs.Length > 0 Then
                                        printLine = True
                                    End If
                                    Dim drs2 As DataRow() = mDS.Tables("late30").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                        " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                        " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                    If drs2.Length > 0 Then
                                        printLine = True
                                    End If
                                    Dim drs3 As DataRow() = mDS.Tables("late60").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                        " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                        " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                    If drs3.Length > 0 Then
                                        printLine = True
                                    End If
                                    Dim drs4 As DataRow() = mDS.Tables("late90").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                        " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                        " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                    If drs4.Length > 0 Then
                                        printLine = True
                                    End If

                                    If printLine Then
                                        cHTML.Append("<tr>")
                                        cHTML.Append("<td></td>")

                                        'the account name
                                        cHTML.Append("<td colspan=""2"" class=""desc"">" & cbo.Text & "</td>")
                                        ' The Total Due cell stays empty on detail lines; the
                                        ' amounts start in the current column.
                                        cHTML.Append("<td></td>")
                                        'start a current
                                        Dim bHasCurrentPrinted As Boolean = False
                                        ' Each positive amount writes its own cell; a zero or
                                        ' negative amount writes nothing but still adds to
                                        ' totalCurrent.
                                        For Each row2 As DataRow In mDS.Tables("current").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                                 " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                                 " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))
                                            Dim i As Decimal = xNullFunctions.decNull(row2("Balance"), 0, True)
                                            If i > 0 Then
                                                cHTML.Append("<td align=""right"">" & FormatCurrency(i, 2) & "</td>")
                                                bHasCurrentPrinted = True
                                                If bHasCurrentAmount = False Then
                                                    countCurrent += 1
                                                    bHasCurrentAmount = True
                                                End If

                                            End If
                                            totalCurrent += i
                                        Next

                                        ' If no positive amount was written, one empty cell keeps
                                        ' the next bucket in its column.
                                        If bHasCurrentPrinted = False Then
                                            cHTML.Append("<td></td>")
                                        End If
                                        ' The same flag is reused for each bucket, so it must be
                                        ' cleared before the next bucket's loop.
                                        bHasCurrentPrinted = False

                                        ' The 30, 60 and 90 day buckets repeat the current
                                        ' bucket's steps: write positive amounts, add every amount
                                        ' to the total, count the unit once, and pad with an empty
                                        ' cell when nothing was written.
                                        For Each row2 As DataRow In mDS.Tables("late30").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                                " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                                    " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))

                                            Dim i As Decimal = xNullFunctions.decNull(row2("Balance"), 0, True)
                                            If i > 0 Then
                                                cHTML.Append("<td align=""right"">" & FormatCurrency(i, 2) & "</td>")
                                                bHasCurrentPrinted = True

                                                If bHasPostingCodesPrinted30 = False Then
                                                    count30 += 1
                                                    bHasPostingCodesPrinted30 = True
                                                End If

                                            End If
                                            total30 += i
                                        Next

                                        If bHasCurrentPrinted = False Then
                                            cHTML.Append("<td></td>")
                                        End If
                                        bHasCurrentPrinted = False

                                        For Each row2 As DataRow In mDS.Tables("late60").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                                " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                                    " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))

                                            Dim i As Decimal = xNullFunctions.decNull(row2("Balance"), 0, True)
                                            If i > 0 Then
                                                cHTML.Append("<td align=""right"">" & FormatCurrency(i, 2) & "</td>")
                                                bHasCurrentPrinted = True

                                                If bHasPostingCodesPrinted60 = False Then
                                                    count60 += 1
                                                    bHasPostingCodesPrinted60 = True
                                                End If

                                            End If
                                            total60 += i
                                        Next

                                        If bHasCurrentPrinted = False Then
                                            cHTML.Append("<td></td>")
                                        End If
                                        bHasCurrentPrinted = False

                                        For Each row2 As DataRow In mDS.Tables("late90").Select("UnitAccountID = " & xNullFunctions.iNull(row("UnitAccountID"), 1, True) &
                                                                                                " AND PostingCodeID = " & xNullFunctions.iNull(cbo.ID, 1, True) &
                                                                                                    " AND TAcctID = " & xNullFunctions.iNull(row("TAcctID"), 0, True))

                                            Dim i As Decimal = xNullFunctions.decNull(row2("Balance"), 0, True)
                                            If i > 0 Then
                                                cHTML.Append("<td align=""right"">" & FormatCurrency(i, 2) & "</td>")
                                                bHasCurrentPrinted = True

                                                If bHasPostingCodesPrinted90 = False Then
                                                    count90 += 1
                                                    bHasPostingCodesPrinted90 = True
                                                End If

                                            End If
                                            total90 += i
                                        Next

                                        If bHasCurrentPrinted = False Then
                                            cHTML.Append("<td></td>")
                                        End If

                                        cHTML.Append("</tr>")
                                    End If

                                Next
                                cHTML.Append("<tr><td>&nbsp;</td></tr>")

                            End If

                        End If


                    Next

                Next

                ' The totals row follows the same eight-cell order as the header: an empty unit
                ' cell, "Totals:" across the two account cells, then total due, current, 30, 60
                ' and 90.
                cHTML.Append("<tr><td>&nbsp;</td></tr>")

                'get the labels of the sort columns
                cHTML.Append("<tr>")
                cHTML.Append("<td class=""total""></td>")
                cHTML.Append("<td class=""total"" colspan=""2"" align=""right"">Totals:</td>")
                cHTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(total, 2) & "</td>")
                cHTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(totalCurrent, 2) & "</td>")
                cHTML.Append("<td class=""total"">" & FormatCurrency(total30, 2) & "</td>")
                cHTML.Append("<td class=""total"">" & FormatCurrency(total60, 2) & "</td>")
                cHTML.Append("<td class=""total"">" & FormatCurrency(total90, 2) & "</td>")
                cHTML.Append("</tr>")
                cHTML.Append("<tr><td>&nbsp;</td></tr>")

                'loop through the posting code section
                'used to store the posting code totals
                If mBShowPostingCodeSummary Then
                    ' Slot indexes match the other layout: 0 is 30 days, 1 is 60, 2 is 90, 3 is
                    ' current and 4 is the sum.
                    Dim totals As New ArrayList
                    For x As Integer = 0 To 4
                        totals.Add(0D)
                    Next
                    For Each pct As PostingCodeTotals In mPostingCodeObjects

                        ' Here TotalSum is converted to Boolean, so any nonzero value passes,
                        ' negative sums included, unlike the above-zero test in the other layout.
                        If pct.TotalSum Then
                            'print out the posting code totals
                            cHTML.Append("<tr>")

                            totals(0) += pct.Total30
                            totals(1) += pct.Total60
                            totals(2) += pct.Total90
                            totals(3) += pct.TotalCurrent
                            totals(4) += pct.TotalSum

                            cHTML.Append("<td colspan=""3"" align=""right""><b>" & pct.PostingCode & ":</b></td>")
                            cHTML.Append("<td align=""right"">" & FormatCurrency(pct.TotalSum, 2) & "</td>")
                            cHTML.Append("<td align=""right"">" & FormatCurrency(pct.TotalCurrent, 2) & "</td>")
                            cHTML.Append("<td align=""right"">" & FormatCurrency(pct.Total30, 2) & "</td>")
                            cHTML.Append("<td align=""right"">" & FormatCurrency(pct.Total60, 2) & "</td>")
                            cHTML.Append("<td align=""right"">" & FormatCurrency(pct.Total90, 2) & "</td>")

                            cHTML.Append("</tr>")
                        End If
                    Next
                    ' The summary totals row writes its cells in header order, sum first and then
                    ' current, 30, 60, 90, which is not the order of the slots.
                    cHTML.Append("<tr>")
                    cHTML.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
                    cHTML.Append("<td align=""right"" class=""total"">" & FormatCurrency(totals(4), 2) & "</td>")
                    cHTML.Append("<td align=""right"" class=""total"">" & FormatCurrency(totals(3), 2) & "</td>")
                    cHTML.Append("<td align=""right"" class=""total"">" & FormatCurrency(totals(0), 2) & "</td>")
                    cHTML.Append("<td align=""right"" class=""total"">" & FormatCurrency(totals(1), 2) & "</td>")
                    cHTML.Append("<td align=""right"" class=""total"">" & FormatCurrency(totals(2), 2) & "</td>")

                    cHTML.Append("</tr>")

                End If


                'end the html
                cHTML.Append("</td></tr></table>")
                ' The tables are closed before the optional script so the spans exist when it
                ' runs.
                cHTML.Append("</table>" & vbCrLf)

                If ShowCounts Then
                    cHTML.Append("</body>")
                    cHTML.Append("<script type=""text/javascript"" language=""javascript"">")
                    ' The spans are reached through their ids as global names, without an
                    ' existence check; in this layout the header always writes all four.
                    cHTML.Append("   sCur.innerText = ' (" & countCurrent & ")';")
                    cHTML.Append("   s30.innerText = ' (" & count30 & ")';")
                    cHTML.Append("   s60.innerText = ' (" & count60 & ")';")
                    cHTML.Append("   s90.innerText = ' (" & count90 & ")';")
                    cHTML.Append("</script>")

                    cHTML.Append("</html>")
                Else
                    cHTML.Append("</body></html>")
                End If

#End Region

                mHTML = cHTML.ToString

            End If
        Catch ex As Exception
            ' Any failure in either layout ends here; the count fields keep whatever values they
            ' reached before the exception.
            erMsg = ex.Message
            Return False
        End Try

        ' Reached only when the page was built without an exception, in which case mHTML has been
        ' replaced.
        Return True
    End Function


End Class
