' Renders the aged-receivables report as a single XHTML page string, using a cost-center delegate,
' a column layout driven by mURD, or a hard-coded layout. Both built-in layouts loop over the
' "groups" table of mDS on the outside and the "total" table on the inside. They write a heading
' for each matching group and a row for each account with a positive balance. While rows are
' written, class members holding sums and bucket counts are increased. The totals row, the counts
' row or heading script, and the posting-code rows from mPostingCodeObjects are then built from
' those members. Output order is fixed: head and script, style, headings, group rows, totals,
' counts, posting codes, grand totals, closing tags.
Imports System
Imports System.Text
Imports System.Net
Imports AlmeVo
Imports CaliberData.CommonObjects.ExtensionMethods
Imports CommonClasses

#Region "Overdue"
Partial Public Class ARAgingReport
    Inherits ReportBase

    ''' <summary>
    ''' Builds the aged-receivables HTML into mHTML. It uses the user-defined layout when mURD is
    ''' set and a fixed eight-column layout otherwise. It returns True on success; on any exception
    ''' it puts the message in erMsg, returns False and leaves mHTML as it was.
    ''' </summary>
    Public Overloads Function RunHTMLReportRental(ByRef erMsg As String) As Boolean
        ' Cost-center reports are delegated whole. The HTML is copied from mARCC only after its
        ' run, and its result is returned unchanged.
        If mByCostCenter Then
            RunHTMLReportRental = mARCC.RunHTMLReport(erMsg)
            ' Runs after RunHTMLReport returns, whether that run succeeded or failed, so mHTML
            ' takes whatever ReportHTML holds at that point. Neither of the two layouts below is
            ' built in this case.
            mHTML = mARCC.ReportHTML
            Return RunHTMLReportRental
        End If
        ' A non-null mURD selects the user-defined layout. When it is Nothing, the Else branch is
        ' used, and no sort order, column choice or summary flag from a definition applies.
        If mURD IsNot Nothing Then
            Try
                '****   Rental version ****
                mURD.SortColumns()
                ' The page is declared XHTML 1.0 Transitional and assembled entirely in sbc.
                ' Callers only see it once it is copied into mHTML.
                Dim sbc As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sbc.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sbc.Append("<head><title>")
                sbc.Append(ReportTitle)
                sbc.Append("</title>")
                sbc.Append("<script language=""javascript"" type=""text/javascript""> ")
                ' fPrint hides the lPrint and lClose elements, opens the print dialog through
                ' window.print(), and then shows them again, so those controls stay off the
                ' printed copy.
                sbc.Append("function fPrint()")
                sbc.Append("{")
                sbc.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sbc.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sbc.Append(" window.print();")
                sbc.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sbc.Append(" document.all.lClose.style.visibility = ""visible"";")
                sbc.Append("}")
                sbc.Append("</script>")
                sbc.Append("</head><body>")

                ' Cell classes written below are column type names, "Amount" plus a type name, or
                ' "total" plus a type name. Those cells are only styled if this generated style
                ' block defines rules with matching names.
                sbc.Append(Functions.BuildStyleSection(mURD, True, 0))

                ' Two tables are nested: an outer full-width table with one row and one cell, and
                ' inside it the bodyStyle table that holds every heading, account and total row.
                ' Both are closed together near the end of the branch.
                sbc.Append("<table width = ""100%"" border = ""0"">")
                sbc.Append(vbNewLine)
                sbc.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sbc.Append("<thead>")
                ' Each of the three title rows is one cell with class header spanning
                ' VisibleColumnCount columns. For example, a count of 5 is written as colspan="5".
                sbc.Append("<tr><td class=""header"" colspan=""")
                ' Header cells span every visible column so the title rows stretch across the
                ' table.
                sbc.Append((mURD.VisibleColumnCount * 1).ToString)
                ' ClientName fills the first title row and ReportTitle the second, the same title
                ' used in the page's title element.
                sbc.Append(""">" & ClientName)
                sbc.Append("</td></tr>")
                sbc.Append("<tr><td class=""header"" colspan=""")
                sbc.Append((mURD.VisibleColumnCount * 1).ToString)
                sbc.Append(""">")
                sbc.Append(ReportTitle)
                sbc.Append("</td></tr>")
                sbc.Append("<tr><td class=""header"" colspan=""")
                sbc.Append((mURD.VisibleColumnCount * 1).ToString)
                sbc.Append(""">Period Through: ")
                ' ToShortDateString uses the current culture's short date pattern, so the same
                ' as-of date can read differently on servers with different culture settings.
                sbc.Append(mASOfDate.ToShortDateString)
                sbc.Append("</td></tr>")

                ' A one-cell spacer row separates the title rows from the column headings inside
                ' thead.
                sbc.Append("<tr><td>&nbsp;</td></tr>")
                sbc.Append("<tr>")

                ' Blank columns take the CSS class of the nearest preceding included non-blank
                ' column. This keeps spacer cells styled like the column they follow.
                Dim lastGroupType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                ' Only included columns produce a heading. Each account row below also writes one
                ' td per included column, so headings and cells stay in step.
                For Each c As UserReportDefinition.URDCol In mURD.URDColumns1   '  select the columns from the user definition
                    If c.Include = True Then    '  if included then
                        If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            lastGroupType = c.ColumnType
                        Else
                            ' This writes "&nbsp;" into the DisplayName of the column object held
                            ' by mURD. The change stays on the definition after this method
                            ' returns.
                            c.DisplayName = "&nbsp;"
                        End If
                        ' Every branch writes the class from lastGroupType and the alignment from
                        ' HeaderAlign. The four bucket branches differ only by the empty span they
                        ' add. Example: columns Unit, Blank, TotalDue get the classes
                        ' ARAgingUnitNumber, ARAgingUnitNumber and ARAgingTotalDue.
                        Select Case c.ColumnType    ' Builds columns heading
                            Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                sbc.Append("<th class=""")
                                sbc.Append(lastGroupType.ToString)
                                sbc.Append(""" align=""")
                                sbc.Append(c.HeaderAlign)
                                sbc.Append(""">" & c.DisplayName)
                                ' The span ids sCur, s30, s60 and s90 are filled by the script
                                ' written at the end when ShowCounts is set. The ids must match
                                ' that script.
                                sbc.Append("<span id=""sCur""></span>")
                                sbc.Append("</th>")
                            Case UserReportDefinition.ColumnTypes.ARAging30day
                                sbc.Append("<th class=""")
                                sbc.Append(lastGroupType.ToString)
                                sbc.Append(""" align=""")
                                sbc.Append(c.HeaderAlign)
                                sbc.Append(""">" & c.DisplayName)
                                sbc.Append("<span id=""s30""></span>")
                                sbc.Append("</th>")
                            Case UserReportDefinition.ColumnTypes.ARAging60day
                                sbc.Append("<th class=""")
                                sbc.Append(lastGroupType.ToString)
                                sbc.Append(""" align=""")
                                sbc.Append(c.HeaderAlign)
                                sbc.Append(""">" & c.DisplayName)
                                sbc.Append("<span id=""s60""></span>")
                                sbc.Append("</th>")
                            Case UserReportDefinition.ColumnTypes.ARAging90day
                                sbc.Append("<th class=""")
                                sbc.Append(lastGroupType.ToString)
                                sbc.Append(""" align=""")
                                sbc.Append(c.HeaderAlign)
                                sbc.Append(""">" & c.DisplayName)
                                sbc.Append("<span id=""s90""></span>")
                                sbc.Append("</th>")
                            ' Any column type without its own case, Blank included, gets a plain
                            ' heading with no count span. Blank headings show the non-breaking
                            ' space set above.
                            Case Else
                                sbc.Append("<th class=""")
                                sbc.Append(lastGroupType.ToString)
                                sbc.Append(""" align=""")
                                sbc.Append(c.HeaderAlign)
                                sbc.Append(""">" & c.DisplayName)
                                sbc.Append("</th>")
                        End Select
                    End If
                Next

                sbc.Append("</tr>")
                sbc.Append("</thead>")

                ' Maps the chosen sort column to a DataTable column name for Select. The name must
                ' exist in the "total" table or Select throws, and that exception is reported
                ' through erMsg. Any column type not listed leaves sort empty and keeps the
                ' table's own row order.
                Dim sort As String = ""
                ' unitsort and addresssort record that the order has to be applied by a comparer
                ' after Select, instead of through the sort string.
                Dim unitsort As Boolean = False
                Dim addresssort As Boolean = False
                ' Example: SortColumn ARAgingTotalDue maps to the "balance" column, so accounts
                ' are ordered by their total due.
                Select Case mURD.SortColumn
                    Case UserReportDefinition.ColumnTypes.ARAging30day
                        sort = "late30"
                    Case UserReportDefinition.ColumnTypes.ARAging60day
                        sort = "late60"
                    Case UserReportDefinition.ColumnTypes.ARAging90day
                        sort = "late90"
                    Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentDate
                        sort = "LastPaymentDate"
                    Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount
                        sort = "LastPaymentAmount"
                    Case UserReportDefinition.ColumnTypes.ARAgingAccountNumber
                        sort = "AccountNumber"
                    Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                        sort = "current"
                    Case UserReportDefinition.ColumnTypes.ARAgingDisplayName
                        sort = "displayname"
                    Case UserReportDefinition.ColumnTypes.ARAgingLastName1
                        sort = "lastname1"
                    Case UserReportDefinition.ColumnTypes.ARAgingFirstName1
                        sort = "firstname1"
                    Case UserReportDefinition.ColumnTypes.ARAgingStatus1
                        sort = "processname"
                    Case UserReportDefinition.ColumnTypes.ARAgingAlternateStatus
                        sort = "alternatestatus"
                    Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                        sort = "balance"
                    Case UserReportDefinition.ColumnTypes.ARAgingUnitNumber
                        ' Unit and street-first address orders cannot be written as a DataView
                        ' sort string. Rows are selected unsorted here and ordered by a comparer
                        ' after Select.
                        unitsort = True
                        sort = ""
                    Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressOriginal
                        ' Original address order sorts on the stored address1 text, unlike the
                        ' street-name-first order that needs AddressSorter.
                        sort = "address1"
                    Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
                        sort = ""
                        addresssort = True
                    Case UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                        sort = "tacctname"
                    ' Sorting by GroupCode or GroupName only orders accounts within each group,
                    ' because the outer group loop below already fixes the order of groups.
                    Case UserReportDefinition.ColumnTypes.GroupCode
                        sort = "GroupCode"
                    Case UserReportDefinition.ColumnTypes.GroupName
                        sort = "GroupName"
                End Select
                ' The direction is appended only for ASC or DESC. Any other order leaves the bare
                ' column name, which DataTable sorting treats as ascending.
                If sort <> "" Then
                    ' Example: SortColumn ARAging60day with SortORder DESC gives the sort string
                    ' "late60 DESC". With ASC it gives "late60 ASC".
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        sort &= " ASC"
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        sort &= " DESC"
                    End If
                End If


                ' lastCType ends up naming the column just before the first aging or total column.
                ' The posting code summary writes its label in that column.
                Dim lastCType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.ARAgingTransactionAccount
                Dim lastType As Boolean = False
                ' All rows are selected once, with no filter, and reused for every group below.
                Dim rows() As DataRow = mDS.Tables("total").Select("", sort)

                ' Array.Sort reorders only the rows array and leaves the DataTable's own row order
                ' untouched. The sorted array is what every group pass below walks.
                If unitsort Then
                    ' IIf returns Object, hence the CType. The comparer receives True only for
                    ' ASC, and every other order is passed as False.
                    System.Array.Sort(rows, New Sorters.UnitLotNumberSorter(CType(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False), Boolean)))
                ElseIf addresssort Then
                    System.Array.Sort(rows, New Sorters.AddressSorter(CType(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False), Boolean)))
                End If

                ' lastGType is shared by the account rows, totals row, counts row and both
                ' posting-code loops. Each of them resets it to Blank before walking the columns.
                Dim lastGType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                ' thisDRWrote is True while the current group has not yet had its heading written.
                ' It is set back to True at the top of each group.
                Dim thisDRWrote As Boolean = True

                ' Accounts come out in the row order of the "groups" table first and the sorted
                ' rows array second, so a user sort orders accounts only within each group. With 3
                ' groups and 200 selected rows, the match test below runs 600 times.
                For Each dr As DataRow In mDS.Tables("groups").Rows
                    thisDRWrote = True
                    For Each r As DataRow In rows
                        ' A group with GroupID 0 or null never matches. Accounts whose GroupID is
                        ' 0 or null are therefore neither written nor totalled. Every group is
                        ' compared against every selected row.
                        If xNullFunctions.iNull(dr.Item("GroupID"), 0, True) <> 0 And xNullFunctions.iNull(dr.Item("GroupID"), 0, True) = xNullFunctions.iNull(r.Item("GroupID"), 0, True) Then
                            ' The group heading is written on the first matching row, before the
                            ' balance test. A group whose accounts all have zero or credit
                            ' balances still gets a heading with no lines under it.
                            If thisDRWrote Then
                                sbc.Append("<tr><th colspan=""")
                                sbc.Append((mURD.VisibleColumnCount * 1).ToString)
                                sbc.Append(""" align=""left"">")
                                ' The group heading spans all visible columns, and the group name
                                ' is HTML-encoded before it is written.
                                sbc.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("GroupName"), 0, True)))
                                sbc.Append(" </th></tr>")
                                sbc.Append(vbNewLine)
                                thisDRWrote = False
                            End If
                            ' Only accounts with a positive balance are written and added to
                            ' totals and counts. An account adds to a bucket count only when that
                            ' bucket is above zero, so one account can count in several buckets.
                            If xNullFunctions.decNull(r.Item("balance"), 0, True) > 0 Then
                                If r.Item("LastPaymentDate") IsNot System.DBNull.Value Then
                                    Dim sdate As Date = xNullFunctions.dNull(r.Item("LastPaymentDate"), 0, True)
                                    sdate.ToShortDateString()
                                End If

                                ' This method only adds to these members and never resets them.
                                ' The totals begin from whatever they hold on entry.
                                mTotalCount += 1
                                ' Each bucket value is added whether it is positive, zero or
                                ' negative. Only the count increments below test for values above
                                ' zero. Example: a late30 of -10 lowers m30Sum1 by 10 but leaves
                                ' m30count unchanged.
                                mTotalSum += xNullFunctions.decNull(r.Item("balance"), 0, True)
                                mCurrSum += xNullFunctions.decNull(r.Item("current"), 0, True)
                                m30Sum1 += xNullFunctions.decNull(r.Item("late30"), 0, True)
                                m60Sum += xNullFunctions.decNull(r.Item("late60"), 0, True)
                                m90Sum += xNullFunctions.decNull(r.Item("late90"), 0, True)

                                If xNullFunctions.decNull(r.Item("late30"), 0, True) > 0 Then
                                    m30count += 1
                                End If
                                If xNullFunctions.decNull(r.Item("late60"), 0, True) > 0 Then
                                    m60count += 1
                                End If
                                If xNullFunctions.decNull(r.Item("late90"), 0, True) > 0 Then
                                    m90count += 1
                                End If
                                If xNullFunctions.decNull(r.Item("current"), 0, True) > 0 Then
                                    mCurrcount += 1
                                End If

                                ' Each written account becomes one tr with one td per included
                                ' column, in the same order as the headings.
                                sbc.Append("<tr>")

                                ' Reset for each account row so blank cells inherit only from
                                ' columns earlier in the same row.
                                lastGType = UserReportDefinition.ColumnTypes.Blank
                                For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If c.Include = True Then
                                        If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                            lastGType = c.ColumnType
                                        End If
                                        ' lastType is set once for the whole report, so lastCType
                                        ' comes from the first amount column reached in the first
                                        ' written account row. If that amount column is at index
                                        ' 0, lastType stays False and the next amount column is
                                        ' tried. If no account row is written, lastCType keeps its
                                        ' initial ARAgingTransactionAccount.
                                        If lastType = False AndAlso (c.ColumnType = UserReportDefinition.ColumnTypes.ARAging30day Or _
                                                    c.ColumnType = UserReportDefinition.ColumnTypes.ARAging60day Or _
                                                    c.ColumnType = UserReportDefinition.ColumnTypes.ARAging90day Or _
                                                    c.ColumnType = UserReportDefinition.ColumnTypes.ARAgingCurrentDue Or _
                                                    c.ColumnType = UserReportDefinition.ColumnTypes.ARAgingTotalDue) Then
                                            ' IndexOf is a position in the full URDColumns1 list,
                                            ' excluded columns included, so the backward walk skips
                                            ' excluded and Blank entries. Example: columns Unit,
                                            ' Blank, Blank, TotalDue give index 3; indexes 2 and 1
                                            ' are Blank, so lastCType becomes Unit. If only Blank or
                                            ' excluded columns precede the amount column, lastCType
                                            ' is ARAgingTransactionAccount, and lastType is still set
                                            ' to True below.
                                            If mURD.URDColumns1.IndexOf(c) > 0 Then
                                                lastCType = mURD.IncludedTypeBefore(c)
                                                lastType = True
                                            End If

                                        End If

                                        ' Amount cells get the class "Amount" followed by the
                                        ' column type name. Other cells use the inherited group
                                        ' class, so blank cells match their neighbours.
                                        Select Case c.ColumnType    ' Builds columns
                                            Case UserReportDefinition.ColumnTypes.ARAging30day,
                                                 UserReportDefinition.ColumnTypes.ARAging60day,
                                                 UserReportDefinition.ColumnTypes.ARAging90day,
                                                 UserReportDefinition.ColumnTypes.ARAgingCurrentDue,
                                                 UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                                ' Example: a 30-day column gets the class
                                                ' "AmountARAging30day" and the column's TextAlign as
                                                ' its alignment.
                                                sbc.Append("<td class=""Amount")
                                                sbc.Append(c.ColumnType.ToString)
                                                sbc.Append(""" align=""")
                                                sbc.Append(c.TextAlign)
                                                sbc.Append(""">")
                                                ' GetColumnValue supplies the cell text from row r.
                                                ' The same arguments are passed in every branch, so
                                                ' the branches differ only in the class and
                                                ' alignment written around it.
                                                sbc.Append(c.GetColumnValue(r, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                                sbc.Append("</td>")
                                            ' LastPaymentAmount is never summed or counted in this
                                            ' method, yet its cells also take the Amount-prefixed
                                            ' class, for example "AmountARAgingLastPaymentAmount".
                                            Case UserReportDefinition.ColumnTypes.ARAgingLastPaymentAmount,
                                                 UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                                sbc.Append("<td class=""Amount")
                                                sbc.Append(c.ColumnType.ToString)
                                                sbc.Append(""" align=""")
                                                sbc.Append(c.TextAlign)
                                                sbc.Append(""">")
                                                sbc.Append(c.GetColumnValue(r, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                                sbc.Append("</td>")
                                            Case Else
                                                ' Text columns and Blank columns use the class of
                                                ' the nearest earlier included non-blank column in
                                                ' the same row.
                                                sbc.Append("<td class=""")
                                                sbc.Append(lastGType.ToString)
                                                sbc.Append(""" align=""")
                                                sbc.Append(c.TextAlign)
                                                sbc.Append(""">")
                                                sbc.Append(c.GetColumnValue(r, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                                sbc.Append("</td>")
                                        End Select
                                    End If
                                Next
                                sbc.Append("</tr>")
                            End If
                        End If
                    Next
                Next

                ' Totals row for the user-defined layout. Each bucket column shows its accumulated
                ' sum, and every other included column gets an empty total cell.
                sbc.Append("<tr><td>&nbsp;</td></tr>")
                ' Total cells are written in column order, and bucket sums come from the members
                ' accumulated while rows were written. Example: if the members started at zero and
                ' two written accounts had current amounts of 40 and 60, the Current cell shows
                ' 100 as currency.
                sbc.Append("<tr>")
                lastGType = UserReportDefinition.ColumnTypes.Blank
                For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                    If c.Include = True Then
                        If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            lastGType = c.ColumnType
                        End If
                        Select Case c.ColumnType
                            Case UserReportDefinition.ColumnTypes.ARAging30day
                                sbc.Append("<td class=""total")
                                sbc.Append(c.ColumnType.ToString)
                                sbc.Append("""")
                                sbc.Append("align=""")
                                sbc.Append(c.TextAlign)
                                sbc.Append(""">")
                                ' FormatCurrency with 2 gives two decimal places in the current
                                ' culture's currency format, so the symbol and separators depend
                                ' on the server culture.
                                sbc.Append(FormatCurrency(m30Sum1, 2))
                                sbc.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAging60day
                                sbc.Append("<td class=""total")
                                sbc.Append(c.ColumnType.ToString)
                                sbc.Append("""")
                                sbc.Append("align=""")
                                sbc.Append(c.TextAlign)
                                sbc.Append(""">")
                                sbc.Append(FormatCurrency(m60Sum, 2))
                                sbc.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAging90day
                                sbc.Append("<td class=""total")
                                sbc.Append(c.ColumnType.ToString)
                                sbc.Append("""")
                                sbc.Append("align=""")
                                sbc.Append(c.TextAlign)
                                sbc.Append(""">")
                                sbc.Append(FormatCurrency(m90Sum, 2))
                                sbc.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                sbc.Append("<td class=""total")
                                sbc.Append(c.ColumnType.ToString)
                                sbc.Append("""")
                                sbc.Append("align=""")
                                sbc.Append(c.TextAlign)
                                sbc.Append(""">")
                                sbc.Append(FormatCurrency(mCurrSum, 2))
                                sbc.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                sbc.Append("<td class=""total")
                                sbc.Append(c.ColumnType.ToString)
                                sbc.Append(""" align=""")
                                sbc.Append(c.TextAlign)
                                sbc.Append(""">")
                                sbc.Append(FormatCurrency(mTotalSum, 2))
                                sbc.Append("</td>")
                            Case Else
                                ' Non-amount columns get an empty cell so the row keeps one td per
                                ' included column. The class becomes "total" plus the type name,
                                ' for example "totalBlank".
                                sbc.Append("<td class=""total")
                                sbc.Append(c.ColumnType.ToString)
                                sbc.Append(""">")
                                sbc.Append("</td>")
                        End Select
                    End If
                Next
                sbc.Append("</tr>")

                ' Counts appear either as this extra row or inside the headings through the
                ' closing script, never both. This row leaves the TotalDue column empty.
                If Not ShowCounts Then
                    ' The counts row walks the columns the same way as the totals row, but prints
                    ' integer counts instead of currency.
                    sbc.Append("<tr>")
                    lastGType = UserReportDefinition.ColumnTypes.Blank
                    For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                        If c.Include = True Then
                            If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                lastGType = c.ColumnType
                            End If
                            Select Case c.ColumnType
                                Case UserReportDefinition.ColumnTypes.ARAging30day
                                    sbc.Append("<td class=""total")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append("""")
                                    sbc.Append("align=""")
                                    sbc.Append(c.TextAlign)
                                    sbc.Append(""">")
                                    ' Appending an Integer writes its plain digits, for example
                                    ' 12, with no currency or grouping format.
                                    sbc.Append(m30count)
                                    sbc.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAging60day
                                    sbc.Append("<td class=""total")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append("""")
                                    sbc.Append("align=""")
                                    sbc.Append(c.TextAlign)
                                    sbc.Append(""">")
                                    sbc.Append(m60count)
                                    sbc.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAging90day
                                    sbc.Append("<td class=""total")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append("""")
                                    sbc.Append("align=""")
                                    sbc.Append(c.TextAlign)
                                    sbc.Append(""">")
                                    sbc.Append(m90count)
                                    sbc.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                    sbc.Append("<td class=""total")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append("""")
                                    sbc.Append("align=""")
                                    sbc.Append(c.TextAlign)
                                    sbc.Append(""">")
                                    sbc.Append(mCurrcount)
                                    sbc.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                    sbc.Append("<td class=""total")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append(""" align=""")
                                    sbc.Append(c.TextAlign)
                                    sbc.Append(""">&nbsp;</td>")
                                Case Else
                                    sbc.Append("<td class=""total")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append(""">")
                                    sbc.Append("</td>")
                            End Select
                        End If
                    Next
                    sbc.Append("</tr>")
                End If

                ' A spacer row separates the totals and counts from the posting-code section that
                ' follows.
                sbc.Append("<tr><td>&nbsp;</td></tr>")
                ' The slots are 0 = 30 days, 1 = 60 days, 2 = 90 days, 3 = current, 4 = total. The
                ' values are boxed Decimals, so the additions below are late-bound Object
                ' arithmetic.
                Dim sum As New ArrayList
                ' The loop runs for 0 through 4, giving five Decimal zero slots.
                For i As Integer = 0 To 5 - 1
                    sum.Add(CDec(0))
                Next
                ' Posting codes are listed in the collection's own order; nothing in this method
                ' sorts them.
                For Each r As PostingCodeTotals In mPostingCodeObjects
                    ' Posting codes whose TotalSum is zero or negative get no row. A listed code
                    ' still gets an empty row when ShowPostingCodeSummary is off.
                    If r.TotalSum > 0 Then

                        sbc.Append("<tr>")
                        If mURD.ShowPostingCodeSummary Then
                            lastGType = UserReportDefinition.ColumnTypes.Blank
                            For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                                If c.Include = True Then
                                    If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                        lastGType = c.ColumnType
                                    End If
                                    Select Case c.ColumnType
                                        Case UserReportDefinition.ColumnTypes.ARAging30day
                                            sbc.Append("<td class=""")
                                            sbc.Append(c.ColumnType.ToString)
                                            sbc.Append("""")
                                            sbc.Append("align=""")
                                            sbc.Append(c.TextAlign)
                                            sbc.Append(""">")
                                            sbc.Append(FormatCurrency(r.Total30, 2))
                                            sbc.Append("</td>")
                                            ' sum only grows for bucket columns that are included,
                                            ' and only when ShowPostingCodeSummary is on. The
                                            ' grand total row below therefore covers just the
                                            ' visible buckets.
                                            sum(0) = sum(0) + r.Total30
                                        Case UserReportDefinition.ColumnTypes.ARAging60day
                                            sbc.Append("<td class=""")
                                            sbc.Append(c.ColumnType.ToString)
                                            sbc.Append("""")
                                            sbc.Append("align=""")
                                            sbc.Append(c.TextAlign)
                                            sbc.Append(""">")
                                            sbc.Append(FormatCurrency(r.Total60, 2))
                                            sbc.Append("</td>")
                                            ' Each listed code adds its own bucket total into the
                                            ' matching slot. Example: two listed codes with
                                            ' Total60 values of 30 and 45 leave sum(1) at 75,
                                            ' which the summary row prints.
                                            sum(1) = sum(1) + r.Total60
                                        Case UserReportDefinition.ColumnTypes.ARAging90day
                                            sbc.Append("<td class=""")
                                            sbc.Append(c.ColumnType.ToString)
                                            sbc.Append("""")
                                            sbc.Append("align=""")
                                            sbc.Append(c.TextAlign)
                                            sbc.Append(""">")
                                            sbc.Append(FormatCurrency(r.Total90, 2))
                                            sbc.Append("</td>")
                                            sum(2) = sum(2) + r.Total90
                                        Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                            sbc.Append("<td class=""")
                                            sbc.Append(c.ColumnType.ToString)
                                            sbc.Append("""")
                                            sbc.Append("align=""")
                                            sbc.Append(c.TextAlign)
                                            sbc.Append(""">")
                                            sbc.Append(FormatCurrency(r.TotalCurrent, 2))
                                            sbc.Append("</td>")
                                            sum(3) = sum(3) + r.TotalCurrent
                                        Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                            sbc.Append("<td class=""")
                                            sbc.Append(c.ColumnType.ToString)
                                            sbc.Append(""" align=""")
                                            sbc.Append(c.TextAlign)
                                            sbc.Append(""">")
                                            sbc.Append(FormatCurrency(r.TotalSum, 2))
                                            sbc.Append("</td>")
                                            sum(4) = sum(4) + r.TotalSum
                                        ' A Case on a variable is tested after the fixed amount
                                        ' cases above it. If lastCType is itself an amount type,
                                        ' the amount cell wins and no posting code label is
                                        ' written.
                                        Case lastCType
                                            sbc.Append("<td class=""")
                                            sbc.Append(c.ColumnType.ToString)
                                            sbc.Append(""" align=""")
                                            sbc.Append(c.TextAlign)
                                            sbc.Append(""">")
                                            ' The posting code is HTML-encoded and placed under
                                            ' the column found as lastCType, which acts as the row
                                            ' label.
                                            sbc.Append(WebUtility.HtmlEncode(r.PostingCode))
                                            sbc.Append("</td>")
                                        Case Else
                                            ' Columns that are neither amounts nor lastCType get
                                            ' an empty cell with the column type as class, keeping
                                            ' one cell per included column.
                                            sbc.Append("<td class=""")
                                            sbc.Append(c.ColumnType.ToString)
                                            sbc.Append(""">")
                                            sbc.Append("</td>")
                                    End Select
                                End If
                            Next
                        End If
                        sbc.Append("</tr>")
                    End If
                Next

                ' The summary total row is written under the same flag that let the posting-code
                ' loop fill the sum slots. Without that flag, every slot would still be zero.
                If mURD.ShowPostingCodeSummary Then
                    sbc.Append("<tr>")
                    lastGType = UserReportDefinition.ColumnTypes.Blank
                    For Each c As UserReportDefinition.URDCol In mURD.URDColumns1
                        If c.Include = True Then
                            If c.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                lastGType = c.ColumnType
                            End If
                            Select Case c.ColumnType
                                Case UserReportDefinition.ColumnTypes.ARAging30day
                                    sbc.Append("<td class=""total")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append("""")
                                    sbc.Append("align=""")
                                    sbc.Append(c.TextAlign)
                                    sbc.Append(""">")
                                    sbc.Append(FormatCurrency(sum(0), 2))
                                    sbc.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAging60day
                                    sbc.Append("<td class=""total")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append("""")
                                    sbc.Append("align=""")
                                    sbc.Append(c.TextAlign)
                                    sbc.Append(""">")
                                    sbc.Append(FormatCurrency(sum(1), 2))
                                    sbc.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAging90day
                                    sbc.Append("<td class=""total")
                                    ' Built with concatenation instead of separate Append calls,
                                    ' but it produces the same text as the neighbouring bucket
                                    ' cases.
                                    sbc.Append(c.ColumnType.ToString & """align=""")
                                    sbc.Append(c.TextAlign & """>")
                                    sbc.Append(FormatCurrency(sum(2), 2))
                                    sbc.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAgingCurrentDue
                                    sbc.Append("<td class=""total")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append("""")
                                    sbc.Append("align=""")
                                    sbc.Append(c.TextAlign)
                                    sbc.Append(""">")
                                    sbc.Append(FormatCurrency(sum(3), 2))
                                    sbc.Append("</td>")
                                Case UserReportDefinition.ColumnTypes.ARAgingTotalDue
                                    sbc.Append("<td class=""total")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append(""" align=""")
                                    sbc.Append(c.TextAlign)
                                    sbc.Append(""">")
                                    sbc.Append(FormatCurrency(sum(4), 2))
                                    sbc.Append("</td>")
                                ' A Blank column in the summary total row gets a non-breaking
                                ' space and the class of the preceding non-blank column.
                                Case UserReportDefinition.ColumnTypes.Blank
                                    sbc.Append("<td class=""")
                                    sbc.Append(lastGType.ToString)
                                    sbc.Append(""" align=""")
                                    sbc.Append(c.TextAlign)
                                    sbc.Append(""">&nbsp;</td>")
                                Case Else
                                    ' Other columns get an empty cell classed by column type, so
                                    ' the row keeps one cell per included column.
                                    sbc.Append("<td class=""")
                                    sbc.Append(c.ColumnType.ToString)
                                    sbc.Append(""">")
                                    sbc.Append("</td>")
                            End Select
                        End If
                    Next
                    sbc.Append("</tr>")
                End If
                ' These closing tags end the outer table's cell and row and then both tables. They
                ' follow the last row written by any branch above.
                sbc.Append("</td></tr></table>")
                sbc.Append("</table>")
                sbc.Append(vbNewLine)

                ' The script sets innerText on the four span ids directly and runs after the table
                ' is written, so the spans exist by then. It puts each bucket count in parentheses
                ' beside its heading, for example " (12)".
                If ShowCounts Then
                    ' When counts go in the headings, body is closed first, and the script is
                    ' written after it but before html is closed.
                    sbc.Append("</body>")
                    sbc.Append("<script type=""text/javascript"" language=""javascript"">")
                    ' The window.sCur test checks whether the element is exposed under its id
                    ' before setting it. In this layout a span exists only when its bucket column
                    ' is included, so the guard keeps a missing span from stopping the rest of the
                    ' script.
                    sbc.Append("   if (window.sCur) sCur.innerText = ' (")
                    sbc.Append(mCurrcount)
                    sbc.Append(")';")
                    sbc.Append("   if (window.s30) s30.innerText = ' (")
                    sbc.Append(m30count)
                    sbc.Append(")';")
                    sbc.Append("   if (window.s60) s60.innerText = ' (")
                    sbc.Append(m60count)
                    sbc.Append(")';")
                    sbc.Append("   if (window.s90) s90.innerText = ' (")
                    sbc.Append(m90count)
                    sbc.Append(")';")
                    sbc.Append("</script>")
                    sbc.Append("</html>")
                Else
                    sbc.Append("</body></html>")
                End If
                ' mHTML is assigned only after the whole page is built. A failure part way through
                ' never leaves a partial page in mHTML.
                mHTML = sbc.ToString
            Catch ex As Exception
                ' Only the exception message is passed back to the caller; the exception object
                ' itself is not kept.
                erMsg = ex.Message
                Return False
            End Try
        Else
            ' In this layout the columns, headings, spans and order are fixed in code and take no
            ' input from a report definition.
            Try
                Dim sb As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> </head><body>")

                '  style section
                sb.Append("<style type=""text/css"">")
                sb.Append("table.bodyStyle {")
                ' Chr(13) & Chr(10) is a carriage return and line feed. Browsers ignore it inside
                ' CSS, so it only breaks the page source into lines.
                sb.Append(Chr(13) & Chr(10))
                sb.Append("background-color: white;")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("}")
                sb.Append(Chr(13) & Chr(10))
                ' Heading cells get a groove border on the bottom only, 2px wide, which draws a
                ' rule under the column headings.
                sb.Append("table.bodyStyle th {")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("border-bottom-width:2px;")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("border-top-width:0px;")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("border-right-width:0px;")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("border-left-width:0px;")
                sb.Append("}")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("table.bodyStyle td.header {")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("table.bodyStyle td {")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format:\@ is the Office HTML hint to treat cell contents as text when
                ' the page is opened in Excel.
                sb.Append("mso-number-format:\@;")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("}")
                ' Cells with class total get a 1px top border only, which draws a line above the
                ' totals and grand totals.
                sb.Append("table.bodyStyle td.total {")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("font-family:Arial;font-size:8pt;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("border-bottom-width:0px;")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("border-top-width:1px;")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("border-right-width:0px;")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("border-left-width:0px;")
                sb.Append("}")
                ' table-header-group repeats the thead rows at the top of each printed page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(Chr(13) & Chr(10))
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(Chr(13) & Chr(10))

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                sb.Append("<thead>")
                ' The title rows use a fixed colspan instead of a count from a definition, because
                ' this layout's column set does not change.
                sb.Append("<tr><td class=""header"" colspan=""9"">")
                sb.Append(ClientName)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""9"">")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
                sb.Append(mASOfDate.ToShortDateString)
                sb.Append("</td></tr>")

                sb.Append("<tr><td>&nbsp;</td></tr>")
                ' The headings run Unit, Account Number, Account, Total Due, Current, 30, 60, 90.
                ' The data cells below follow that order, and so do the totals, counts and
                ' posting-code rows.
                sb.Append("<tr>")
                sb.Append("<th align=""left"">Unit</th>")
                sb.Append("<th align=""left"">Account Number</th>")
                sb.Append("<th align=""left"">Account</th>")
                sb.Append("<th align=""right"">Total Due</th>")
                ' All four count spans are always written in this layout, which the closing script
                ' relies on.
                sb.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                sb.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                sb.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                sb.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
                sb.Append("</tr>")
                sb.Append("</thead>")

                ' rowCount is local, so unlike the member counters it starts at zero on every
                ' call.
                Dim rowCount As Integer = 0
                ' Plays the same role as in the user layout: True until the current group's
                ' heading has been written.
                Dim thisDRWrote As Boolean = True

                For Each dr As DataRow In mDS.Tables("groups").Rows
                    thisDRWrote = True
                    ' The fixed layout ignores any user sort and always lists accounts by balance,
                    ' highest first, within each group.
                    Dim rows() As DataRow = mDS.Tables("total").Select("", "Balance DESC")
                    For Each r As DataRow In rows
                        ' This is the same group test as in the user layout: the group's id must
                        ' be nonzero and equal to the row's GroupID.
                        If xNullFunctions.iNull(dr.Item("GroupID"), 0, True) <> 0 And xNullFunctions.iNull(dr.Item("GroupID"), 0, True) = xNullFunctions.iNull(r.Item("GroupID"), 0, True) Then
                            If thisDRWrote Then
                                ' Group headings span 8 columns, one for each heading cell written
                                ' above.
                                sb.Append("<tr><th colspan=""8"" align=""left"">")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("GroupName"), 0, True)))
                                sb.Append(" </th></tr>")
                                sb.Append(Chr(13) & Chr(10))
                                thisDRWrote = False


                            End If
                            ' Only positive balances are written, summed and counted, the same
                            ' rule the user layout applies.
                            If xNullFunctions.decNull(r.Item("balance"), 0, True) > 0 Then
                                mTotalCount += 1
                                rowCount += 1
                                mTotalSum += xNullFunctions.decNull(r.Item("balance"), 0, True)
                                mCurrSum += xNullFunctions.decNull(r.Item("current"), 0, True)
                                m30Sum1 += xNullFunctions.decNull(r.Item("late30"), 0, True)
                                m60Sum += xNullFunctions.decNull(r.Item("late60"), 0, True)
                                m90Sum += xNullFunctions.decNull(r.Item("late90"), 0, True)
                                If xNullFunctions.decNull(r.Item("late30"), 0, True) > 0 Then
                                    m30count += 1
                                End If
                                If xNullFunctions.decNull(r.Item("late60"), 0, True) > 0 Then
                                    m60count += 1
                                End If
                                If xNullFunctions.decNull(r.Item("late90"), 0, True) > 0 Then
                                    m90count += 1
                                End If
                                If xNullFunctions.decNull(r.Item("current"), 0, True) > 0 Then
                                    mCurrcount += 1
                                End If

                                sb.Append("<tr>")

                                ' The unit cell falls back to LotNumber when UnitNumber is empty,
                                ' and "0" is shown as blank. Example: UnitNumber "" with LotNumber
                                ' "0" gives an empty cell.
                                Dim sUnit As String = ""
                                If xNullFunctions.sNull(r.Item("UnitNumber"), 0, True) = "" Then
                                    sUnit = xNullFunctions.sNull(r.Item("LotNumber"), 0, True)
                                Else
                                    sUnit = xNullFunctions.sNull(r.Item("UnitNumber"), 0, True)
                                End If
                                If sUnit = "0" Then
                                    sUnit = ""
                                End If
                                sb.Append("<td>")
                                sb.Append(WebUtility.HtmlEncode(sUnit))
                                sb.Append("</td>")

                                Dim sAcctNum As String = ""

                                ' Example: AccountNumber "A100" with PriorOwner True becomes " *
                                ' A100". When the table has no PriorOwner column, the number is
                                ' shown as stored.
                                sAcctNum = xNullFunctions.sNull(r.Item("AccountNumber"), 0, True)
                                ' PriorOwner is read only when the table has that column.
                                ' Prior-owner accounts get a " * " prefix on the account number.
                                If (r.Table.Columns.Contains("PriorOwner") AndAlso
                                    xNullFunctions.bNull(r.Item("PriorOwner"), 0, True) = True) Then
                                    sAcctNum = " * " & xNullFunctions.sNull(r.Item("AccountNumber"), 0, True)
                                End If


                                sb.Append("<td>")
                                sb.Append(WebUtility.HtmlEncode(sAcctNum))
                                sb.Append("</td>")
                                ' The Account cell shows TAcctName, HTML-encoded.
                                sb.Append("<td align=""left"">")
                                sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r.Item("TAcctName"), 0, True)))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                ' Cells are left empty for zero or negative amounts, but the same
                                ' values are still added to the totals above. Example: a balance
                                ' of 100 with current of -25 shows an empty Current cell, yet
                                ' mCurrSum drops by 25.
                                sb.Append(IIf(xNullFunctions.decNull(r.Item("balance"), 0, True) > 0, FormatCurrency(xNullFunctions.decNull(r.Item("balance"), 0, True), 2), ""))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                ' IIf evaluates both branches, so FormatCurrency is computed even
                                ' when its result is discarded. The Object that IIf returns is
                                ' appended as its text form.
                                sb.Append(IIf(xNullFunctions.decNull(r.Item("current"), 0, True) > 0, FormatCurrency(xNullFunctions.decNull(r.Item("current"), 0, True), 2), ""))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(xNullFunctions.decNull(r.Item("late30"), 0, True) > 0, FormatCurrency(xNullFunctions.decNull(r.Item("late30"), 0, True), 2), ""))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(xNullFunctions.decNull(r.Item("late60"), 0, True) > 0, FormatCurrency(xNullFunctions.decNull(r.Item("late60"), 0, True), 2), ""))
                                sb.Append("</td>")
                                sb.Append("<td align=""right"">")
                                sb.Append(IIf(xNullFunctions.decNull(r.Item("late90"), 0, True) > 0, FormatCurrency(xNullFunctions.decNull(r.Item("late90"), 0, True), 2), ""))
                                sb.Append("</td>")
                                sb.Append("</tr>")
                            End If
                        End If
                    Next
                Next

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")
                ' The Totals label spans the first three columns, so the five amounts fall under
                ' Total Due, Current, 30, 60 and 90.
                sb.Append("<td colspan=""3"" align=""right""><b>Totals:</b></td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(mTotalSum, 2))
                sb.Append("</td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(mCurrSum, 2))
                sb.Append("</td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(m30Sum1, 2))
                sb.Append("</td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(m60Sum, 2))
                sb.Append("</td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(m90Sum, 2))
                sb.Append("</td>")
                sb.Append("</tr>")

                If Not ShowCounts Then
                    sb.Append("<tr>")
                    ' The Counts row places rowCount under Total Due and each bucket count under
                    ' its own heading.
                    sb.Append("<td colspan=""3"" align=""right""><b>Counts:</b></td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    ' rowCount counts only rows written in this call, unlike the mTotalCount
                    ' member, which accumulates.
                    sb.Append(rowCount)
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    ' mCurrcount and the bucket counts are members that this method only adds to,
                    ' so they include whatever they held on entry, unlike rowCount beside them.
                    sb.Append(mCurrcount)
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(m30count)
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(m60count)
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(m90count)
                    sb.Append("</td>")
                    sb.Append("</tr>")
                End If

                sb.Append("<tr><td>&nbsp;</td></tr>")
                ' Five Decimal slots in the order 30, 60, 90, current, total. The grand total row
                ' reads them back in heading order.
                Dim sum As New ArrayList
                For i As Integer = 0 To 5 - 1
                    sum.Add(CDec(0))
                Next
                For Each r As PostingCodeTotals In mPostingCodeObjects
                    ' CBool of a decimal is True for any nonzero value. Posting codes with a
                    ' negative TotalSum are listed here, and only zero is skipped. The
                    ' user-defined layout skips anything not above zero.
                    If CBool(r.TotalSum) Then
                        sb.Append("<tr>")
                        ' In the fixed layout all five buckets are always summed for every listed
                        ' posting code.
                        sum(0) = sum(0) + r.Total30
                        sum(1) = sum(1) + r.Total60
                        sum(2) = sum(2) + r.Total90
                        sum(3) = sum(3) + r.TotalCurrent
                        ' Example: codes with a TotalSum of 100 and -40 are both listed here, and
                        ' sum(4) ends at 60.
                        sum(4) = sum(4) + r.TotalSum

                        ' Each listed code gets its HTML-encoded name and a colon as a bold label
                        ' across the first three columns, followed by its five amounts in heading
                        ' order.
                        sb.Append("<td colspan=""3"" align=""right""><b>")
                        sb.Append(WebUtility.HtmlEncode(r.PostingCode) & ":</b></td>")

                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(r.TotalSum, 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(r.TotalCurrent, 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(r.Total30, 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(r.Total60, 2))
                        sb.Append("</td>")
                        sb.Append("<td align=""right"">")
                        sb.Append(FormatCurrency(r.Total90, 2))
                        sb.Append("</td>")
                        sb.Append("</tr>")
                    End If
                Next

                ' The grand total cells follow the heading order Total, Current, 30, 60, 90. That
                ' is why the sum slots are read as 4, 3, 0, 1, 2.
                sb.Append("<tr>")
                ' The grand total row has an empty bold label, and its total class gives it the
                ' top border.
                sb.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(sum(4), 2))
                sb.Append("</td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(sum(3), 2))
                sb.Append("</td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(sum(0), 2))
                sb.Append("</td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(sum(1), 2))
                sb.Append("</td>")
                sb.Append("<td align=""right"" class=""total"">")
                sb.Append(FormatCurrency(sum(2), 2))
                sb.Append("</td>")
                sb.Append("</tr>")

                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbNewLine)

                ' Unlike the user layout, this script sets the spans without a guard. It relies on
                ' all four spans being written in the fixed headings.
                If ShowCounts Then
                    sb.Append("</body>")
                    sb.Append("<script type=""text/javascript"" language=""javascript"">")
                    sb.Append("   sCur.innerText = ' (")
                    sb.Append(mCurrcount)
                    sb.Append(")';")
                    sb.Append("   s30.innerText = ' (")
                    sb.Append(m30count)
                    sb.Append(")';")
                    sb.Append("   s60.innerText = ' (")
                    sb.Append(m60count)
                    sb.Append(")';")
                    sb.Append("   s90.innerText = ' (")
                    sb.Append(m90count)
                    sb.Append(")';")
                    sb.Append("</script>")
                    sb.Append("</html>")
                Else
                    sb.Append("</body></html>")
                End If
                ' Assigned only after the whole page is built, so a failure before this point
                ' leaves mHTML holding its earlier value.
                mHTML = sb.ToString
            Catch ex As Exception
                ' As in the user layout, only the message text is handed back, and False is
                ' returned from inside the Catch.
                erMsg = ex.Message
                Return False
            End Try
        End If
        ' Reached only when neither branch threw.
        Return True
    End Function

End Class
#End Region

#Region "Constructors"

#End Region
