' Builds an HTML aging page for receivable balances. For each group in the groups table it lists
' the unit T-account rows from the total table that belong to that group, have a T-account id in
' mAcctIDs and have a positive balance, and under each one its charges from the current, late30,
' late60 and late90 tables. With a report definition in mURD, the columns, their order, the sort
' and the owner filters come from it; without one, a fixed layout reads the total table in its
' stored order. Both layouts end with a Totals row, an optional posting-code summary built from
' mPostingCodeObjects, and, when ShowCounts is set, a script that prints the per-bucket account
' counts held in the countCurrent, count30, count60 and count90 fields. The finished markup goes
' to AddHTML, and CloseStream is called whether the build succeeds or fails.
Imports System.Net
Imports System.Text
Imports Reports.Sorters
Imports AlmeVo
Partial Public Class ArAgingReportDetailbyTAcct
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Writes the whole report as one HTML page into AddHTML and returns True. With a report
    ''' definition in mURD, the columns follow that definition; without one, a fixed eight-column
    ''' layout is used. Any exception stops the build, puts its message in erMsg and returns False.
    ''' </summary>
    Public Function RunHTMLReportRental(ByRef erMsg As String) As Boolean
        ' Both layouts append to this one builder, so the order of markup in the finished page is
        ' exactly the order of the Append calls below. Nothing reaches the page in pieces.
        Dim sb As StringBuilder = New StringBuilder
        ' The four bucket counters are reset before either layout runs, so a second call on the
        ' same object counts from zero. They are bumped only while detail lines are written and
        ' are read back only by the ShowCounts script at the end.
        countCurrent = 0
        count30 = 0
        count60 = 0
        count90 = 0

        Try

            '-----------------------------------------
            'Start of Report HTML Stuff
            '-----------------------------------------

            If Not mURD Is Nothing Then
                ' Called before any loop over URDColumns1, so the header, rows, totals and summary
                ' all walk the columns in the same order.
                mURD.SortColumns()
                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                ' fPrint hides lPrint and lClose while the print dialog is open and shows them
                ' again afterwards. It relies on document.all.
                sb.Append("function fPrint()")
                sb.Append("{")
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script>")

                sb.Append("</head><body>")

                ' Cells below get class names made from ColumnType names, some with the prefixes
                ' Amount, amounttotal or total, for example "AmountARAgingDetailTotalDue". Any
                ' style rule meant for them has to match those exact forms.
                sb.Append(Functions.BuildStyleSection(mURD, True, 0))
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4""  border=""0"">")
                sb.Append("<thead>")
                ' Title rows span every visible column so they sit over the whole table.
                sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                sb.Append(ClientName)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                ' mAsOfDate is formatted with ToShortDateString, so the date follows the short
                ' date pattern of the current culture on the machine that builds the page.
                sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>Period Through: ")
                sb.Append(mAsOfDate.ToShortDateString)
                sb.Append("</td></tr>")
                ' A single-cell spacer row between the title block and the column headings. It has
                ' no colspan, so it fills only the first column.
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")
                ' lastColumnType starts as Blank, so a blank column placed first in the order is
                ' written with the class name "Blank". After that, each non-blank column updates
                ' it before its own heading is written.
                Dim lastColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                ' Only included columns produce a heading cell, so the header row has one th per
                ' included column. Every later row in this layout walks the same list with the
                ' same Include test to stay aligned with it.
                For Each u As UserReportDefinition.URDCol In mURD.URDColumns1
                    If u.Include Then
                        ' A blank column takes the class of the last non-blank column before it.
                        ' Its DisplayName is overwritten with "&nbsp;" on the column object
                        ' itself, so the change stays on mURD after this report.
                        If u.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = u.ColumnType Else u.DisplayName = "&nbsp;"
                        Select Case u.ColumnType
                            Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                ' The empty sCur, s30, s60 and s90 spans are filled with account
                                ' counts by the script written at the end when ShowCounts is set.
                                ' Their ids must match that script.
                                sb.Append("<th class=""" & lastColumnType.ToString & """ align=""" & u.HeaderAlign & """>" & u.DisplayName & "<span id=""sCur""></span></th>")
                            Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                sb.Append("<th class=""" & lastColumnType.ToString & """ align=""" & u.HeaderAlign & """>" & u.DisplayName & "<span id=""s30""></span></th>")
                            Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                sb.Append("<th class=""" & lastColumnType.ToString & """ align=""" & u.HeaderAlign & """>" & u.DisplayName & "<span id=""s60""></span></th>")
                            Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                sb.Append("<th class=""" & lastColumnType.ToString & """ align=""" & u.HeaderAlign & """>" & u.DisplayName & "<span id=""s90""></span></th>")
                            Case Else
                                ' DisplayName is appended without HTML encoding. That lets the
                                ' "&nbsp;" placed on blank columns above render as a space, and it
                                ' means any markup in a display name reaches the page as markup.
                                sb.Append("<th class=""" & lastColumnType.ToString & """ align=""" & u.HeaderAlign & """>" & u.DisplayName & "</th>")
                        End Select
                    End If
                Next
                sb.Append("</tr>")
                sb.Append("</thead>")
                ' These five sums live only in this branch. total feeds the Total Due cell of the
                ' Totals row, and the other four feed the bucket cells of that row.
                Dim total As Decimal = 0
                Dim totalCurrent As Decimal = 0
                Dim total30 As Decimal = 0
                Dim total60 As Decimal = 0
                Dim total90 As Decimal = 0
                ' iSortCol ends up as a DataTable sort expression such as "late30 DESC", or stays
                ' empty when a comparer or the table's own order decides the row order.
                Dim iSortCol As String = ""
                ' isNull is set only for the street-first address sort. It means "sort with
                ' AddressSorter after Select", not anything to do with null values.
                Dim isNull As Boolean = False
                ' Set only for the unit number sort. It routes the rows to UnitLotNumberSorter
                ' after Select instead of giving Select a sort expression.
                Dim blnOrderByAccountBeforeGroups As Boolean = False
                ' Maps the chosen sort column to a DataTable sort expression over the total table.
                ' A column type not listed here leaves the sort empty, so rows keep the table's
                ' stored order.
                Select Case mURD.SortColumn
                    Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                        iSortCol = "late30"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                        iSortCol = "late60"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                        iSortCol = "late90"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailAccountNumber
                        iSortCol = "AccountNumber"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                        iSortCol = "current"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailDisplayName
                        iSortCol = "displayname"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailLastName1
                        iSortCol = "lastname1"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailFirstName1
                        iSortCol = "firstname1"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                        iSortCol = "balance"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailUnitNumber
                        blnOrderByAccountBeforeGroups = True
                        iSortCol = ""
                    Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
                        isNull = True
                        iSortCol = ""
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailUnitAddress
                        iSortCol = "address1"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                        iSortCol = "postingcode"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailDelinquencyStatus
                        iSortCol = "status"
                    Case UserReportDefinition.ColumnTypes.ARAgingDetailAlternateStatus
                        iSortCol = "alt status"
                    Case UserReportDefinition.ColumnTypes.GroupCode
                        iSortCol = "GroupCode"
                    Case UserReportDefinition.ColumnTypes.GroupName
                        iSortCol = "GroupName"
                End Select
                ' When SortORder is neither ASC nor DESC, the bare column name is used, which
                ' Select sorts ascending.
                If iSortCol <> "" Then
                    ' Example: SortColumn ARAgingDetail30day with SortORder DESC builds "late30
                    ' DESC", and SortColumn TotalDue with ASC builds "balance ASC".
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        iSortCol += " ASC"
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        iSortCol += " DESC"
                    End If
                End If
                ' Unit number and street-first address are sorted by the comparers below, so
                ' Select must get no sort expression for them.
                If blnOrderByAccountBeforeGroups = True Or isNull = True Then iSortCol = ""
                ' An empty filter returns every row. A sort name that is not a column of the total
                ' table makes Select throw, which ends in the Catch and a False return.
                Dim rarUnits() As DataRow = mDS.Tables("total").Select("", iSortCol)
                ' Select was given an empty sort here, so the comparer alone sets the order.
                ' Array.Sort is not a stable sort, so rows the comparer treats as equal can come
                ' out in any order relative to each other.
                If blnOrderByAccountBeforeGroups Then
                    ' The comparer is given True only for ascending order; DESC and any other
                    ' value pass False.
                    Array.Sort(rarUnits, New UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                ElseIf isNull Then
                    Array.Sort(rarUnits, New AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                End If
                ' lastColumnType is reset here and not changed again until the posting code summary,
                ' so filler cells on detail lines get the class name Blank.
                lastColumnType = UserReportDefinition.ColumnTypes.Blank
                ' BlankColumn stays Nothing until the first account row is printed. Every later
                ' use checks it by reference with Is, so it must be the same URDCol object that
                ' sits in URDColumns1.
                Dim BlankColumn As UserReportDefinition.URDCol = Nothing
                ' colSpan is recomputed before each of the four bucket blocks of every account.
                ' The value depends only on the column layout and BlankColumn, so it comes out the
                ' same for every account once BlankColumn is fixed.
                Dim colSpan = 0
                ' bBalance has two roles. In the span loops it means "BlankColumn has been
                ' reached". While a detail row is written it means "still inside the spanning
                ' description cell". It is cleared before each such use.
                Dim bBalance As Boolean = False
                ' curGroupBy is passed to GetColumnValue for ordinary columns. It changes once,
                ' from Blank to the first included T-account number or name column type, and keeps
                ' that value for the rest of the report.
                Dim curGroupBy = UserReportDefinition.ColumnTypes.Blank
                ' bPrintedHeading is set back to True for each group, so a group heading is
                ' written before that group's first matching unit and never more than once per
                ' group.
                Dim bPrintedHeading As Boolean = True
                ' Groups are the outer loop, so the order of groups on the page follows the row
                ' order of the groups table. The sort chosen in mURD only orders units within each
                ' group.
                For Each drg As DataRow In mDS.Tables("groups").Rows
                    bPrintedHeading = True
                    For Each totrow As DataRow In rarUnits
                        ' Units with a GroupID of 0 or null, or whose group is not in the groups
                        ' table, never reach the report. Every unit is scanned once per group, so
                        ' the work grows with groups times units.
                        If AlmeVo.xNullFunctions.iNull(drg("GroupID"), 0) <> 0 And _
                        AlmeVo.xNullFunctions.iNull(drg("GroupID"), 0) = AlmeVo.xNullFunctions.iNull(totrow("GroupID"), 0) Then
                            ' The heading is written on the first unit of the group, before the
                            ' account, owner and balance checks. A group can therefore show a
                            ' heading with nothing under it.
                            If bPrintedHeading Then
                                ' The group name is HTML encoded and spans every visible column,
                                ' the same width as the title rows. The trailing space inside the
                                ' th is part of the output.
                                sb.Append("<tr><th colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """ align=""left"">" & WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drg("GroupName"))) & " </th></tr>")
                                sb.Append(vbNewLine)
                                bPrintedHeading = False
                            End If
                            ' Only T-accounts listed in mAcctIDs are reported.
                            If mAcctIDs.Contains(AlmeVo.xNullFunctions.iNull(totrow("TAcctID"))) Then


                                ' These flags are per account row, so each bucket count rises at
                                ' most once per account.
                                Dim bPriorOwner As Boolean = False
                                Dim bHasCurrent As Boolean = False
                                Dim bHas30 As Boolean = False
                                Dim bHas60 As Boolean = False
                                Dim bHas90 As Boolean = False

                                ' Without a PriorOwner column every row counts as a current owner.
                                If (totrow.Table.Columns.Contains("PriorOwner")) Then
                                    bPriorOwner = AlmeVo.xNullFunctions.bNull(totrow("PriorOwner"))
                                End If
                                If (totrow.Table.Columns.Contains("PriorOwner")) Then
                                    bPriorOwner = AlmeVo.xNullFunctions.bNull(totrow("PriorOwner"))
                                End If

                                ' Prior owners show only with IncludePriorOwners and all other
                                ' rows only with IncludeCurrentOwners. With both off no accounts
                                ' print and every total stays 0.
                                If (bPriorOwner And mURD.IncludePriorOwners) Or ((Not bPriorOwner) And mURD.IncludeCurrentOwners) Then

                                    ' Accounts with a zero or credit balance are skipped whole: no
                                    ' account row, no detail lines, and nothing added to the Total
                                    ' column.
                                    If xNullFunctions.decNull(totrow("balance")) > 0 Then
                                        ' The Total column adds the account's own balance, not the
                                        ' sum of its detail lines.
                                        total += xNullFunctions.decNull(totrow("balance"))
                                        Dim iUnitNumber As String = ""
                                        If AlmeVo.xNullFunctions.sNull(totrow("UnitNumber")) = "" Then
                                            iUnitNumber = AlmeVo.xNullFunctions.sNull(totrow("LotNumber"))
                                        Else
                                            iUnitNumber = AlmeVo.xNullFunctions.sNull(totrow("UnitNumber"))
                                        End If
                                        ' The account row holds one cell per included column. The
                                        ' bucket cells are left empty here because the amounts go
                                        ' on the detail lines written after this row.
                                        sb.Append("<tr>")
                                        For Each u As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If u.Include Then
                                                ' curGroupBy is taken from the first included
                                                ' T-account number or name column and is never
                                                ' reset. On the very first account row, columns
                                                ' placed before that column are still passed Blank;
                                                ' later rows pass it to every Case Else column.
                                                If curGroupBy = UserReportDefinition.ColumnTypes.Blank AndAlso (u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctAccountNumber Or u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctDisplayName) Then curGroupBy = u.ColumnType
                                                Select Case u.ColumnType
                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                                        ' TotalDue is always read with Blank as the last
                                                        ' argument, whatever curGroupBy holds, and gets the
                                                        ' "Amount" class prefix used for money cells.
                                                        sb.Append("<td class=""Amount" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & u.GetColumnValue(totrow, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank) & "</td>")
                                                    Case UserReportDefinition.ColumnTypes.Blank
                                                        ' A blank column gets a bare non-breaking space with
                                                        ' no class on account rows. This differs from the
                                                        ' header and the filler cells, which carry a class
                                                        ' name.
                                                        sb.Append("<td>&nbsp;</td>")
                                                    ' Bucket amounts appear on the detail lines below,
                                                    ' one per charge, so the account row leaves these
                                                    ' cells empty.
                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail60day, UserReportDefinition.ColumnTypes.ARAgingDetail90day,
                                                        UserReportDefinition.ColumnTypes.ARAgingDetail30day, UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                        'don't show the true columns for now
                                                        sb.Append("<td class=""" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """></td>")
                                                    Case Else
                                                        ' Ordinary columns take their text from
                                                        ' GetColumnValue, given the row, the prior-owner
                                                        ' field name from mURD and curGroupBy. The text is
                                                        ' appended exactly as returned.
                                                        sb.Append("<td class=""" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & u.GetColumnValue(totrow, mURD.PriorOwnerField, curGroupBy) & "</td>")
                                                End Select
                                                ' BlankColumn is chosen once, on the first account
                                                ' row that prints, as the first included column of
                                                ' these types. It holds the date and description on
                                                ' detail lines, the Totals label and the posting
                                                ' code label, and it stays the same for all later
                                                ' accounts.
                                                If BlankColumn Is Nothing AndAlso (u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctAccountNumber _
                                                Or u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctDisplayName _
                                                Or u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailFirstName1 _
                                                Or u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailLastName1 _
                                                Or u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailUnitAddress _
                                                Or u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailDelinquencyStatus _
                                                Or u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailAlternateStatus _
                                                Or u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode) Then BlankColumn = u
                                            End If
                                        Next


                                        ' The account row is closed before BlankColumn's fallback
                                        ' search and the span loops. Those steps only read the
                                        ' column list and write no markup.
                                        sb.Append("</tr>")

                                        ' When none of those column types is included, the first
                                        ' included column of any type takes the role.
                                        If BlankColumn Is Nothing Then
                                            For Each u As UserReportDefinition.URDCol In mURD.URDColumns1
                                                If u.Include Then
                                                    BlankColumn = u
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        ' The description cell of each Current line spans from
                                        ' BlankColumn up to, but not including, the Current
                                        ' column. colSpan starts at 1 and gains one for
                                        ' BlankColumn and each included column after it until
                                        ' Current is reached. Example: Name (BlankColumn),
                                        ' Address, TotalDue, Current gives 1 + 3 = 4, minus 1 is
                                        ' 3, covering Name, Address and TotalDue.
                                        colSpan = 1
                                        ' bBalance is cleared before counting because the previous
                                        ' account's last detail row can leave it True. A stale
                                        ' True would start the count at the first included column
                                        ' instead of at BlankColumn.
                                        bBalance = False
                                        ' Columns before BlankColumn are not counted, because
                                        ' bBalance is still False while they are passed. They are
                                        ' written as filler cells on the detail lines instead.
                                        For Each cu As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If cu.Include = True Then
                                                If cu Is BlankColumn Then bBalance = True
                                                If bBalance Then
                                                    Select Case cu.ColumnType
                                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                            Exit For
                                                        Case Else
                                                            colSpan += 1
                                                    End Select
                                                End If
                                            End If
                                        Next
                                        ' Math.Max keeps the span at 1 when BlankColumn is itself
                                        ' the Current column, where the count would drop to 0. If
                                        ' Current is not included or comes before BlankColumn, the
                                        ' loop runs to the last column and the span reaches the
                                        ' end of the row.
                                        colSpan = Math.Max(1, colSpan - 1) 'Remove 1 for the blank column and Remove 1 for the one actually spanned
                                        ' Charges are matched on both unit account and T-account,
                                        ' so an account with several T-accounts lists each one's
                                        ' charges under its own row.
                                        Dim rarCurrent() As DataRow = mDS.Tables("current").Select("UnitAccountID = " & xNullFunctions.iNull(totrow("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(totrow("TAcctID"), 0))
                                        ' Loop through Current
                                        For cr As Integer = 0 To rarCurrent.Length - 1
                                            Dim r As DataRow = rarCurrent(cr)
                                            bBalance = False
                                            ' A null Balance goes through decNull before the sign
                                            ' test. The same value is used for the row, the count
                                            ' and the running total, so all three see the same
                                            ' amount.
                                            Dim curAmount As Decimal = xNullFunctions.decNull(r("Balance"))
                                            ' Only positive amounts get a printed line and bump
                                            ' the count. Zero and credit lines are still added to
                                            ' totalCurrent after this block.
                                            If curAmount > 0 Then
                                                ' In a single-line If every statement after Then
                                                ' belongs to it, so an account is counted once per
                                                ' bucket however many charges it has. countCurrent
                                                ' and the other counters are not declared here, and
                                                ' this method only ever adds to them.
                                                If Not bHasCurrent Then countCurrent += 1 : bHasCurrent = True
                                                ' Each detail line walks the same column list as the
                                                ' header, so it has the same number of visible slots
                                                ' once the spanning cell is counted as colSpan
                                                ' columns.
                                                sb.Append("<tr>")
                                                For Each u As UserReportDefinition.URDCol In mURD.URDColumns1
                                                    If u.Include Then
                                                        ' After the spanning description cell, bBalance
                                                        ' suppresses the cells that span already covers. The
                                                        ' bucket column turns it off again, so the amount
                                                        ' and any later columns are written and each detail
                                                        ' line stays as wide as the header row. Columns
                                                        ' before BlankColumn are written as filler.
                                                        If u Is BlankColumn Then
                                                            ' The description cell takes BlankColumn's class and
                                                            ' alignment and the colSpan worked out for this
                                                            ' bucket. Example: a span of 3 makes the date and
                                                            ' description stretch over three heading columns.
                                                            sb.Append("<td colspan=""" & colSpan.ToString & """ class=""" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>")
                                                            ' The posting date goes through dNull and
                                                            ' ToShortDateString, so it uses the current
                                                            ' culture's short date pattern, like the Period
                                                            ' Through line.
                                                            sb.Append(xNullFunctions.dNull(r("PostingDate")).ToShortDateString)
                                                            sb.Append(" - ")
                                                            sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Description"))))
                                                            sb.Append("</td>")
                                                            bBalance = True
                                                        Else
                                                            ' Reaching the Current column ends the span, so this
                                                            ' column and every included column after it are
                                                            ' written as normal cells again.
                                                            If u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue Then bBalance = False
                                                            If Not bBalance Then
                                                                Select Case u.ColumnType
                                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                                        ' FormatCurrency with 2 digits applies the current
                                                                        ' culture's currency symbol and grouping. Example:
                                                                        ' 1234.5 shows as $1,234.50 under an English (United
                                                                        ' States) culture.
                                                                        sb.Append("<td class=""Amount" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & FormatCurrency(curAmount, 2) & "</td>")
                                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                        ' The charge's posting code is written only when the
                                                                        ' posting code column is outside the span. If that
                                                                        ' column lies between BlankColumn and Current, the
                                                                        ' span covers it and no code shows on the line.
                                                                        sb.Append("<td class=""Amount" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & WebUtility.HtmlEncode(xNullFunctions.sNull(r("PostingCode"))) & "</td>")
                                                                    Case Else
                                                                        sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & u.TextAlign & """>&nbsp;</td>")
                                                                End Select
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                                sb.Append("</tr>")
                                            End If
                                            ' This runs for every detail line, including those
                                            ' with zero or negative amounts that get no row. So
                                            ' each bucket total can differ from the sum of the
                                            ' printed lines in that column; the 30, 60 and 90
                                            ' loops work the same way.
                                            totalCurrent += curAmount
                                        Next
                                        bBalance = False
                                        colSpan = 1
                                        ' Same span rule as the Current block, ending at the
                                        ' 30-day column instead.
                                        For Each cu As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If cu.Include = True Then
                                                If cu Is BlankColumn Then bBalance = True
                                                If bBalance Then
                                                    Select Case cu.ColumnType
                                                        Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                            Exit For
                                                        Case Else
                                                            colSpan += 1
                                                    End Select
                                                End If
                                            End If
                                        Next
                                        colSpan = Math.Max(1, colSpan - 1) 'Remove 1 for the blank column and Remove 1 for the one actually spanned
                                        ' Same filter and defaults as the Current block, run
                                        ' against the late30 table. A unit can therefore have
                                        ' lines in several buckets under one account row.
                                        Dim rar30() As DataRow = mDS.Tables("late30").Select("UnitAccountID = " & xNullFunctions.iNull(totrow("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(totrow("TAcctID"), 0))
                                        ' Loop through 30 Day
                                        For cr As Integer = 0 To rar30.Length - 1
                                            Dim r As DataRow = rar30(cr)
                                            bBalance = False
                                            Dim cur30Amount As Decimal = xNullFunctions.decNull(r("Balance"))
                                            ' As with Current, only a positive 30-day amount makes
                                            ' a line and raises count30, and every amount is still
                                            ' added to total30.
                                            If cur30Amount > 0 Then
                                                ' bHas30 was cleared when this account row started,
                                                ' so count30 rises at most once per account row,
                                                ' however many 30-day charges it has.
                                                If Not bHas30 Then count30 += 1 : bHas30 = True
                                                sb.Append("<tr>")
                                                For Each u As UserReportDefinition.URDCol In mURD.URDColumns1
                                                    If u.Include Then
                                                        If u Is BlankColumn Then
                                                            sb.Append("<td colspan=""" & colSpan.ToString & """ class=""" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>")
                                                            sb.Append(xNullFunctions.dNull(r("PostingDate")).ToShortDateString)
                                                            sb.Append(" - ")
                                                            sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Description"))))
                                                            sb.Append("</td>")
                                                            bBalance = True
                                                        Else
                                                            ' Reaching the 30-day column ends the span. A
                                                            ' Current column placed after BlankColumn sits
                                                            ' inside this wider span and is not written on
                                                            ' 30-day lines.
                                                            If u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail30day Then bBalance = False
                                                            If Not bBalance Then
                                                                Select Case u.ColumnType
                                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                                        ' The 30-day amount uses the same two-digit currency
                                                                        ' format and Amount class prefix as the Current
                                                                        ' lines of this layout.
                                                                        sb.Append("<td class=""Amount" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & FormatCurrency(cur30Amount, 2) & "</td>")
                                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                        sb.Append("<td class=""Amount" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & WebUtility.HtmlEncode(xNullFunctions.sNull(r("PostingCode"))) & "</td>")
                                                                    Case Else
                                                                        sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & u.TextAlign & """>&nbsp;</td>")
                                                                End Select
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                                sb.Append("</tr>")
                                            End If
                                            total30 += cur30Amount
                                        Next
                                        bBalance = False
                                        colSpan = 1
                                        ' Unlike the other three span loops, this one sets
                                        ' bBalance only after the check, so BlankColumn itself is
                                        ' not counted and the starting 1 stands for it. That is
                                        ' why no subtraction follows. Example: Name (BlankColumn),
                                        ' Address, TotalDue, Current, 30, 60 gives 1 + 4 = 5, the
                                        ' same span the other form gives.
                                        For Each cu As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If cu.Include = True Then
                                                If bBalance Then
                                                    Select Case cu.ColumnType
                                                        Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                            Exit For
                                                        Case Else
                                                            colSpan += 1
                                                    End Select
                                                End If
                                            End If
                                            ' Because BlankColumn is marked only after the check,
                                            ' the result differs from the other three loops in one
                                            ' case. When BlankColumn is itself the 60-day column,
                                            ' this loop counts every included column after it,
                                            ' while the other form would give 1.
                                            If cu Is BlankColumn Then bBalance = True
                                        Next
                                        ' Same filter and null defaults as the other buckets, run
                                        ' against the late60 table.
                                        Dim rar60() As DataRow = mDS.Tables("late60").Select("UnitAccountID = " & xNullFunctions.iNull(totrow("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(totrow("TAcctID"), 0))
                                        ' Loop through 60 Day
                                        For cr As Integer = 0 To rar60.Length - 1
                                            Dim r As DataRow = rar60(cr)
                                            bBalance = False
                                            Dim cur60Amount As Decimal = xNullFunctions.decNull(r("Balance"))
                                            If cur60Amount > 0 Then
                                                ' count60 rises once per account row that has at
                                                ' least one positive 60-day charge.
                                                If Not bHas60 Then count60 += 1 : bHas60 = True

                                                sb.Append("<tr>")
                                                For Each u As UserReportDefinition.URDCol In mURD.URDColumns1
                                                    If u.Include Then
                                                        If u Is BlankColumn Then
                                                            sb.Append("<td colspan=""" & colSpan.ToString & """ class=""" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>")
                                                            sb.Append(xNullFunctions.dNull(r("PostingDate")).ToShortDateString)
                                                            sb.Append(" - ")
                                                            sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Description"))))
                                                            sb.Append("</td>")
                                                            bBalance = True
                                                        Else
                                                            ' Reaching the 60-day column ends the span, so
                                                            ' Current and 30-day columns lying between
                                                            ' BlankColumn and it are covered on 60-day lines.
                                                            If u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail60day Then bBalance = False
                                                            If Not bBalance Then
                                                                Select Case u.ColumnType
                                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                                        sb.Append("<td class=""Amount" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & FormatCurrency(cur60Amount, 2) & "</td>")
                                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                        sb.Append("<td class=""Amount" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & WebUtility.HtmlEncode(xNullFunctions.sNull(r("PostingCode"))) & "</td>")
                                                                    Case Else
                                                                        sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & u.TextAlign & """>&nbsp;</td>")
                                                                End Select
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                                sb.Append("</tr>")
                                            End If
                                            total60 += cur60Amount
                                        Next
                                        ' Same span rule as the Current block, ending at the
                                        ' 90-day column instead.
                                        bBalance = False
                                        colSpan = 1
                                        For Each cu As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If cu.Include = True Then
                                                If cu Is BlankColumn Then bBalance = True
                                                If bBalance Then
                                                    Select Case cu.ColumnType
                                                        Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                            Exit For
                                                        Case Else
                                                            colSpan += 1
                                                    End Select
                                                End If
                                            End If
                                        Next
                                        colSpan = Math.Max(1, colSpan - 1) 'Remove 1 for the blank column and Remove 1 for the one actually spanned
                                        ' Same filter and null defaults as the other buckets, run
                                        ' against the late90 table.
                                        Dim rar90() As DataRow = mDS.Tables("late90").Select("UnitAccountID = " & xNullFunctions.iNull(totrow("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(totrow("TAcctID"), 0))
                                        ' Loop through 90 Day
                                        For cr As Integer = 0 To rar90.Length - 1
                                            Dim r As DataRow = rar90(cr)
                                            bBalance = False
                                            Dim cur90Amount As Decimal = xNullFunctions.decNull(r("Balance"))
                                            If cur90Amount > 0 Then
                                                ' count90 rises once per account row that has at
                                                ' least one positive 90-day charge.
                                                If Not bHas90 Then count90 += 1 : bHas90 = True

                                                sb.Append("<tr>")
                                                For Each u As UserReportDefinition.URDCol In mURD.URDColumns1
                                                    If u.Include Then
                                                        If u Is BlankColumn Then
                                                            sb.Append("<td colspan=""" & colSpan.ToString & """ class=""" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>")
                                                            sb.Append(xNullFunctions.dNull(r("PostingDate")).ToShortDateString)
                                                            sb.Append(" - ")
                                                            sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Description"))))
                                                            sb.Append("</td>")
                                                            bBalance = True
                                                        Else
                                                            ' Reaching the 90-day column ends the span, so every
                                                            ' bucket column before it that lies after
                                                            ' BlankColumn is covered by the description on
                                                            ' 90-day lines.
                                                            If u.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail90day Then bBalance = False
                                                            If Not bBalance Then
                                                                Select Case u.ColumnType
                                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                                        sb.Append("<td class=""Amount" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & FormatCurrency(cur90Amount, 2) & "</td>")
                                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                        sb.Append("<td class=""Amount" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & WebUtility.HtmlEncode(xNullFunctions.sNull(r("PostingCode"))) & "</td>")
                                                                    Case Else
                                                                        ' On 90-day lines the filler cells carry the
                                                                        ' column's own type name as their class. The
                                                                        ' Current, 30 and 60 lines use lastColumnType, which
                                                                        ' is Blank here.
                                                                        sb.Append("<td class=""" & u.ColumnType.ToString.ToString & """ align=""" & u.TextAlign & """>&nbsp;</td>")
                                                                End Select
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                                sb.Append("</tr>")
                                            End If
                                            total90 += cur90Amount
                                        Next
                                        ' Empty row that separates one printed account from the
                                        ' next.
                                        sb.Append("<tr><td>&nbsp;</td></tr>")
                                    End If
                                End If

                            End If
                        End If

                    Next

                Next
                ' If no account row was printed, BlankColumn is still Nothing and this row has no
                ' Totals label. Amount cells use HeaderAlign so they line up with the headings.
                sb.Append("<tr>")
                Dim bReportedLabel As Boolean = False
                For Each u As UserReportDefinition.URDCol In mURD.URDColumns1
                    If u.Include Then
                        If u Is BlankColumn Then
                            ' The Totals label takes only BlankColumn's own cell, with colspan 1.
                            ' Every other included column gets its own cell, so the row lines up
                            ' with the headings without any span.
                            sb.Append("<td colspan=""1"" class=""total" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>Totals: </td>")
                            bReportedLabel = True
                        Else
                            Select Case u.ColumnType
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                    ' The bucket totals come from the running sums kept while
                                    ' detail lines were written, not from the posting-code
                                    ' objects. The two sets of figures are computed apart.
                                    sb.Append("<td class=""amounttotal" & u.ColumnType.ToString & """ align=""" & u.HeaderAlign & """>" & FormatCurrency(total30, 2) & "</td>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                    sb.Append("<td class=""amounttotal" & u.ColumnType.ToString & """ align=""" & u.HeaderAlign & """>" & FormatCurrency(total60, 2) & "</td>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                    sb.Append("<td class=""amounttotal" & u.ColumnType.ToString & """ align=""" & u.HeaderAlign & """>" & FormatCurrency(total90, 2) & "</td>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                    sb.Append("<td class=""amounttotal" & u.ColumnType.ToString & """ align=""" & u.HeaderAlign & """>" & FormatCurrency(totalCurrent, 2) & "</td>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                    ' total is the sum of the balances of the printed account rows
                                    ' only. Accounts filtered out by owner type, T-account or a
                                    ' non-positive balance add nothing.
                                    sb.Append("<td class=""amounttotal" & u.ColumnType.ToString & """ align=""" & u.HeaderAlign & """>" & FormatCurrency(total, 2) & "</td>")
                                Case Else
                                    ' Every other included column, including a second posting code
                                    ' or name column, gets an empty cell in the Totals row.
                                    sb.Append("<td>&nbsp;</td>")
                            End Select
                        End If
                    End If
                Next
                sb.Append("</tr>")
                ' A spacer row between the Totals row and the posting-code summary. It is written
                ' even when the summary is off.
                sb.Append("<tr><td>&nbsp;</td></tr>")
                If mbShowPostingCodeSummary Then
                    ' Slots 0 to 4 hold the 30, 60, 90, Current and Total sums. ArrayList items
                    ' are Object, so the += below relies on late binding and only compiles with
                    ' Option Strict Off.
                    Dim aSummaryTotals As New ArrayList
                    For i As Integer = 0 To 4
                        ' The slots start as Decimal zero, so the late-bound additions below add
                        ' Decimal to Decimal and the sums keep Decimal precision.
                        aSummaryTotals.Add(0D)
                    Next
                    ' The posting-code rows are built from mPostingCodeObjects, not from the
                    ' detail lines above. They can differ from the Totals row when the two sources
                    ' disagree.
                    For Each PCT As PostingCodeTotals In mPostingCodeObjects
                        ' Only posting codes with a positive TotalSum are listed or added to the
                        ' summary totals.
                        If PCT.TotalSum > 0 Then
                            sb.Append("<tr>")
                            If mbShowPostingCodeSummary Then
                                lastColumnType = UserReportDefinition.ColumnTypes.Blank
                                For Each u As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If u.Include Then
                                        If u.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = u.ColumnType
                                        Select Case u.ColumnType
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                sb.Append("<td class=""" & u.ColumnType.ToString & """align=""" & u.TextAlign & """>" & FormatCurrency(PCT.Total30, 2) & "</td>")
                                                ' aSummaryTotals(0) is read as Object, added to the
                                                ' Decimal Total30 and stored back. The same pattern
                                                ' fills slots 1 to 4 in the next cases.
                                                aSummaryTotals(0) += PCT.Total30
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                sb.Append("<td class=""" & u.ColumnType.ToString & """align=""" & u.TextAlign & """>" & FormatCurrency(PCT.Total60, 2) & "</td>")
                                                aSummaryTotals(1) += PCT.Total60
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                sb.Append("<td class=""" & u.ColumnType.ToString & """align=""" & u.TextAlign & """>" & FormatCurrency(PCT.Total90, 2) & "</td>")
                                                aSummaryTotals(2) += PCT.Total90
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                sb.Append("<td class=""" & u.ColumnType.ToString & """align=""" & u.TextAlign & """>" & FormatCurrency(PCT.TotalCurrent, 2) & "</td>")
                                                aSummaryTotals(3) += PCT.TotalCurrent
                                            Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                                ' Only the TotalDue case writes a space before
                                                ' align. Its cell carries the posting code's
                                                ' TotalSum, the same value used for the > 0 test
                                                ' above.
                                                sb.Append("<td class=""" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & FormatCurrency(PCT.TotalSum, 2) & "</td>")
                                                aSummaryTotals(4) += PCT.TotalSum
                                            Case Else
                                                ' The posting code goes in any column of the same
                                                ' type as BlankColumn. When BlankColumn is Nothing,
                                                ' the lifted comparison yields Nothing, which If
                                                ' treats as False, so no label is written.
                                                If u.ColumnType = BlankColumn?.ColumnType Then
                                                    sb.Append("<td class=""" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & WebUtility.HtmlEncode(PCT.PostingCode) & "</td>")
                                                Else
                                                    ' Columns that are not amounts and not of
                                                    ' BlankColumn's type get an empty cell with only a
                                                    ' class, so each posting-code row keeps the header's
                                                    ' column count.
                                                    sb.Append("<td class=""" & u.ColumnType.ToString & """></td>")
                                                End If
                                        End Select

                                    End If
                                Next
                            End If
                            sb.Append("</tr>")
                        End If
                    Next
                    ' This row adds up only the posting codes listed above, because the sums were
                    ' filled inside the same TotalSum > 0 test.
                    If mbShowPostingCodeSummary Then
                        sb.Append("<tr>")
                        lastColumnType = UserReportDefinition.ColumnTypes.Blank
                        For Each u As UserReportDefinition.URDCol In mURD.URDColumns1

                            If u.Include Then
                                If u.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColumnType = u.ColumnType
                                Select Case u.ColumnType
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                        ' FormatCurrency takes the Object from the ArrayList and
                                        ' converts it for formatting. Example: a slot holding
                                        ' 250.5 shows as $250.50 under an English (United States)
                                        ' culture.
                                        sb.Append("<td class=""total" & u.ColumnType.ToString & """align=""" & u.TextAlign & """>" & FormatCurrency(aSummaryTotals(0), 2) & "</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                        sb.Append("<td class=""total" & u.ColumnType.ToString & """align=""" & u.TextAlign & """>" & FormatCurrency(aSummaryTotals(1), 2) & "</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                        sb.Append("<td class=""total" & u.ColumnType.ToString & """align=""" & u.TextAlign & """>" & FormatCurrency(aSummaryTotals(2), 2) & "</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                        sb.Append("<td class=""total" & u.ColumnType.ToString & """align=""" & u.TextAlign & """>" & FormatCurrency(aSummaryTotals(3), 2) & "</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                        sb.Append("<td class=""total" & u.ColumnType.ToString & """ align=""" & u.TextAlign & """>" & FormatCurrency(aSummaryTotals(4), 2) & "</td>")
                                    Case UserReportDefinition.ColumnTypes.Blank
                                        ' In this row a blank column takes the class of the last
                                        ' non-blank column before it. In the posting-code rows
                                        ' above a blank column falls to Case Else instead.
                                        sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & u.TextAlign & """>&nbsp;</td>")
                                    Case Else
                                        sb.Append("<td class=""" & u.ColumnType.ToString & """></td>")
                                End Select
                            End If

                        Next
                        sb.Append("</tr>")
                    End If
                End If
                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbNewLine)
                If ShowCounts Then
                    sb.Append("</body>")
                    sb.Append("<script type=""text/javascript"" language=""javascript"">")
                    ' The script is written after the table, so the spans already exist when it
                    ' runs; it looks each one up by id, skipping any that was not written.
                    ' The numbers shown are accounts per bucket, not charges.
                    sb.Append("   if (document.getElementById('sCur')) document.getElementById('sCur').innerText = ' (")
                    ' StringBuilder.Append writes the integer as digits. Example: countCurrent 12
                    ' makes the script set the span to " (12)", so the heading reads "Current
                    ' (12)".
                    sb.Append(countCurrent)
                    sb.Append(")';")
                    sb.Append("   if (document.getElementById('s30')) document.getElementById('s30').innerText = ' (")
                    sb.Append(count30)
                    sb.Append(")';")
                    sb.Append("   if (document.getElementById('s60')) document.getElementById('s60').innerText = ' (")
                    sb.Append(count60)
                    sb.Append(")';")
                    sb.Append("   if (document.getElementById('s90')) document.getElementById('s90').innerText = ' (")
                    sb.Append(count90)
                    sb.Append(")';")
                    sb.Append("</script>")
                    sb.Append("</html>")
                Else
                    ' Without ShowCounts the sCur, s30, s60 and s90 spans stay empty, and the
                    ' headings show only their display names.
                    sb.Append("</body></html>")
                End If
            Else
                ' The fixed layout sets the page title to a literal "AR Aging Detail Report",
                ' while the heading rows below use ReportTitle, so the two can differ.
                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append("AR Aging Detail Report")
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
                sb.Append("</script></head><body>")
                ' This layout writes its own style block instead of using BuildStyleSection. It
                ' defines the header, desc and total classes that the cells below use.
                sb.Append("<style type=""text/css"">")
                sb.Append("table.bodyStyle {")
                sb.Append(vbNewLine)
                sb.Append("background-color: white;")
                sb.Append(vbNewLine)
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle th {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sb.Append("cellpadding:0;cellspacing:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbNewLine)
                sb.Append("border-bottom-width:2px;")
                sb.Append(vbNewLine)
                sb.Append("border-top-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-left-width:0px;}")
                sb.Append(vbNewLine)

                sb.Append("table.bodyStyle td.header {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td.desc {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;font-style:italic;")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("table.bodyStyle td {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' Makes Excel keep the cell content as text when the page is opened there.
                sb.Append("mso-number-format:\@;")
                sb.Append(vbNewLine)
                sb.Append("}")

                sb.Append("table.bodyStyle td.total {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;text-align:right;")
                sb.Append("cellpadding:0;")
                sb.Append("border-style:groove;")
                sb.Append(vbNewLine)
                sb.Append("border-bottom-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-top-width:1px;")
                sb.Append(vbNewLine)
                sb.Append("border-right-width:0px;")
                sb.Append(vbNewLine)
                sb.Append("border-left-width:0px;}")

                sb.Append("@media print {")
                ' Repeats the column headings at the top of each printed page.
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")

                sb.Append(vbNewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbNewLine)

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)
                ' The inner table holds the whole report, with the title rows in the same thead as
                ' the column headings.
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                sb.Append("<thead>")
                ' Eight matches the fixed columns: Unit, Account Number spanning two, Total Due
                ' and the four buckets.
                sb.Append("<tr><td class=""header"" colspan=""8"">")
                sb.Append(ClientName)
                sb.Append("</td></tr>")

                sb.Append("<tr><td class=""header"" colspan=""8"">")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")

                sb.Append("<tr><td class=""header"" colspan=""8"">Period Through: ")
                sb.Append(mAsOfDate.ToShortDateString)
                sb.Append("</td></tr>")


                sb.Append("<tr><td>&nbsp;</td></tr>")

                sb.Append("<tr>")
                ' The eight heading cells fix the slot order used by every row below: Unit, two
                ' Account Number slots, Total Due, Current, 30, 60 and 90.
                sb.Append("<th align=""left"">Unit</th>")
                sb.Append("<th align=""left"" colspan=""2"">Account Number</th>")
                sb.Append("<th align=""right"">Total Due</th>")
                sb.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                sb.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                sb.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                sb.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
                sb.Append("</tr>")
                sb.Append("</thead>")
                Dim total As Decimal = 0
                Dim totalCurrent As Decimal = 0
                Dim total30 As Decimal = 0
                Dim total60 As Decimal = 0
                Dim total90 As Decimal = 0
                ' bPrintedHeading is set back to True for each group, as in the column-based
                ' layout, so each group heading is written once, before its first matching unit.
                Dim bPrintedHeading As Boolean = True
                For Each drg As DataRow In mDS.Tables("groups").Rows
                    bPrintedHeading = True
                    ' This layout reads the total table in its stored order; no sort option
                    ' applies here.
                    For Each t As DataRow In mDS.Tables("total").Rows

                        ' The same group test as the column-based layout: a zero or null GroupID
                        ' on either side never matches, so such units do not appear.
                        If AlmeVo.xNullFunctions.iNull(drg("GroupID"), 0) <> 0 And _
                        AlmeVo.xNullFunctions.iNull(drg("GroupID"), 0) = AlmeVo.xNullFunctions.iNull(t("GroupID"), 0) Then

                            If bPrintedHeading Then
                                sb.Append("<tr><th colspan=""8"" align=""left"">" & WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(drg("GroupName"))) & " </th></tr>")
                                sb.Append(vbNewLine)
                                bPrintedHeading = False
                            End If


                            ' Unlike the column-based layout, there is no owner filter here. Prior
                            ' and current owners are both listed when their T-account is in
                            ' mAcctIDs.
                            If mAcctIDs.Contains(AlmeVo.xNullFunctions.iNull(t("TAcctID"))) Then
                                If xNullFunctions.decNull(t("balance")) > 0 Then
                                    total += xNullFunctions.decNull(t("balance"))
                                    Dim bHasCurrent As Boolean = False
                                    Dim bHas30 As Boolean = False
                                    Dim bHas60 As Boolean = False
                                    Dim bHas90 As Boolean = False

                                    sb.Append("<tr>")
                                    ' The Unit cell falls back to LotNumber when UnitNumber is
                                    ' empty. Example: UnitNumber "" and LotNumber "12" shows "12".
                                    Dim iUnitNumber As String = ""
                                    If AlmeVo.xNullFunctions.sNull(t("UnitNumber")) = "" Then
                                        iUnitNumber = AlmeVo.xNullFunctions.sNull(t("LotNumber"))
                                    Else
                                        iUnitNumber = AlmeVo.xNullFunctions.sNull(t("UnitNumber"))
                                    End If
                                    sb.Append("<td>")
                                    sb.Append(WebUtility.HtmlEncode(iUnitNumber))
                                    sb.Append("</td>")
                                    sb.Append("<td colspan=""2"">")
                                    ' The account cell reads "AccountNumber (id-TAcctName)". The
                                    ' account number and T-account name are HTML encoded, and the
                                    ' id passes through Ensure2Digits.
                                    sb.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(t("AccountNumber"))))
                                    sb.Append(" (")
                                    sb.Append(AlmeVo.xNullFunctions.Ensure2Digits(AlmeVo.xNullFunctions.iNull(t("TAcctID"))))
                                    sb.Append("-")
                                    sb.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(t("TAcctName"))))
                                    sb.Append(")</td>")
                                    sb.Append("<td align=""right"">")
                                    ' The Total Due cell shows this account's own balance, the
                                    ' same value just added to total.
                                    sb.Append(FormatCurrency(xNullFunctions.decNull(t("balance")), 2))
                                    sb.Append("</td>")
                                    ' Four empty cells keep the account row at eight columns; the
                                    ' amounts go on the detail lines under their own bucket
                                    ' column.
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("<td></td>")
                                    sb.Append("</tr>")


                                    ' Same filter text and null defaults as the column-based
                                    ' layout, against the current table.
                                    Dim rarCurrent() As DataRow = mDS.Tables("current").Select("UnitAccountID = " & xNullFunctions.iNull(t("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(t("TAcctID"), 0))
                                    ' Loop through Current
                                    For cr As Integer = 0 To rarCurrent.Length - 1
                                        Dim r As DataRow = rarCurrent(cr)
                                        Dim Amount As Decimal = xNullFunctions.decNull(r("Balance"))
                                        If Decimal.Compare(Amount, 0) > 0 Then
                                            If Not bHasCurrent Then countCurrent += 1 : bHasCurrent = True
                                            ' Cell order on a Current line: an empty Unit cell,
                                            ' the date and description over both Account Number
                                            ' slots, an empty Total Due cell, the amount under
                                            ' Current, then three empty cells.
                                            sb.Append("<tr>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td colspan=""2"" class=""desc"">")
                                            sb.Append(xNullFunctions.dNull(r("PostingDate")).ToShortDateString)
                                            sb.Append(" ")
                                            sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Description"))))
                                            sb.Append("</td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td align=""right"">")
                                            sb.Append(FormatCurrency(Amount, 2))
                                            sb.Append("</td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td></td>")
                                            sb.Append("</tr>")
                                        End If
                                        totalCurrent += Amount
                                    Next
                                    Dim rar30() As DataRow = mDS.Tables("late30").Select("UnitAccountID = " & xNullFunctions.iNull(t("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(t("TAcctID"), 0))
                                    ' Loop through 30 Day
                                    For cr As Integer = 0 To rar30.Length - 1
                                        Dim r As DataRow = rar30(cr)
                                        Dim Amount As Decimal = xNullFunctions.decNull(r("Balance"))
                                        If Decimal.Compare(Amount, 0) > 0 Then
                                            If Not bHas30 Then count30 += 1 : bHas30 = True
                                            ' On 30-day lines the amount sits in the sixth of
                                            ' eight slots, under the 30 Days heading. The 60 and
                                            ' 90 blocks move it one slot right each time.
                                            sb.Append("<tr>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td colspan=""2"" class=""desc"">")
                                            sb.Append(xNullFunctions.dNull(r("PostingDate")).ToShortDateString)
                                            sb.Append(" ")
                                            sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Description"))))
                                            sb.Append("</td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td align=""right"">")
                                            ' FormatCurrency with -1 digits takes the number of
                                            ' decimals from the regional settings, while the
                                            ' Current lines and all totals force 2.
                                            sb.Append(FormatCurrency(Amount, -1))
                                            sb.Append("</td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td></td>")
                                            sb.Append("</tr>")
                                        End If
                                        ' Every 30-day amount is added here, including zero and
                                        ' credit lines that got no row, matching the Current
                                        ' block.
                                        total30 += Amount
                                    Next
                                    Dim rar60() As DataRow = mDS.Tables("late60").Select("UnitAccountID = " & xNullFunctions.iNull(t("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(t("TAcctID"), 0))
                                    ' Loop through 60 Day
                                    For cr As Integer = 0 To rar60.Length - 1
                                        Dim r As DataRow = rar60(cr)
                                        Dim Amount As Decimal = xNullFunctions.decNull(r("Balance"))
                                        If Decimal.Compare(Amount, 0) > 0 Then
                                            If Not bHas60 Then count60 += 1 : bHas60 = True
                                            ' On 60-day lines the amount is in the seventh slot,
                                            ' with one empty cell after it to reach eight.
                                            sb.Append("<tr>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td colspan=""2"" class=""desc"">")
                                            sb.Append(xNullFunctions.dNull(r("PostingDate")).ToShortDateString)
                                            sb.Append(" ")
                                            sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Description"))))
                                            sb.Append("</td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td align=""right"">")
                                            sb.Append(FormatCurrency(Amount, -1))
                                            sb.Append("</td>")
                                            sb.Append("<td></td>")
                                            sb.Append("</tr>")
                                        End If
                                        total60 += Amount
                                    Next
                                    Dim rar90() As DataRow = mDS.Tables("late90").Select("UnitAccountID = " & xNullFunctions.iNull(t("UnitAccountID"), 1) & " AND TAcctID = " & xNullFunctions.iNull(t("TAcctID"), 0))
                                    ' Loop through 90 Day
                                    For cr As Integer = 0 To rar90.Length - 1
                                        Dim r As DataRow = rar90(cr)
                                        Dim Amount As Decimal = xNullFunctions.decNull(r("Balance"))
                                        If Decimal.Compare(Amount, 0) > 0 Then
                                            If Not bHas90 Then count90 += 1 : bHas90 = True
                                            ' On 90-day lines the amount is in the last of the
                                            ' eight slots, after four empty cells.
                                            sb.Append("<tr>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td colspan=""2"" class=""desc"">")
                                            sb.Append(xNullFunctions.dNull(r("PostingDate")).ToShortDateString)
                                            sb.Append(" ")
                                            sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r("Description"))))
                                            sb.Append("</td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td></td>")
                                            sb.Append("<td align=""right"">")
                                            sb.Append(FormatCurrency(Amount, -1))
                                            sb.Append("</td>")
                                            sb.Append("</tr>")
                                        End If
                                        total90 += Amount
                                    Next
                                End If
                                ' This spacer sits outside the balance test, so accounts skipped
                                ' for a zero or credit balance still add an empty row.
                                sb.Append("<tr><td>&nbsp;</td></tr>")
                            End If
                        End If
                    Next
                Next

                ' An extra spacer row before the Totals row, on top of the one left after the last
                ' account.
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")
                ' The Totals row fills eight slots: an empty Unit cell, the label over both
                ' Account Number slots, then Total, Current, 30, 60 and 90, all with two decimals.
                sb.Append("<td class=""total""></td>")
                sb.Append("<td class=""total"" colspan=""2"" align=""right"">Totals:</td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(total, 2))
                sb.Append("</td>")
                sb.Append("<td class=""total"" align=""right"">")
                sb.Append(FormatCurrency(totalCurrent, 2))
                sb.Append("</td>")
                sb.Append("<td class=""total"">")
                sb.Append(FormatCurrency(total30, 2))
                sb.Append("</td>")
                sb.Append("<td class=""total"">")
                sb.Append(FormatCurrency(total60, 2))
                sb.Append("</td>")
                sb.Append("<td class=""total"">")
                sb.Append(FormatCurrency(total90, 2))
                sb.Append("</td>")
                sb.Append("</tr>")

                sb.Append("<tr><td>&nbsp;</td></tr>")
                ' The summary here writes fixed cells and does not depend on any column choice, so
                ' every listed posting code gets all five amounts.
                If mbShowPostingCodeSummary Then
                    Dim aSummaryTotals As New ArrayList
                    For i As Integer = 0 To 4
                        aSummaryTotals.Add(0D)
                    Next
                    For Each PCT As PostingCodeTotals In mPostingCodeObjects
                        ' A Decimal used as an If condition converts to True whenever it is
                        ' nonzero. Posting codes with a negative total are listed here too, unlike
                        ' the > 0 test in the column-based layout.
                        If PCT.TotalSum Then
                            sb.Append("<tr>")
                            ' The sums are added before the row is written, and only for codes
                            ' that pass the nonzero test, so the summary total row matches the
                            ' listed codes.
                            aSummaryTotals(0) += PCT.Total30
                            aSummaryTotals(1) += PCT.Total60
                            aSummaryTotals(2) += PCT.Total90
                            aSummaryTotals(3) += PCT.TotalCurrent
                            aSummaryTotals(4) += PCT.TotalSum
                            ' The label spans the Unit and both Account Number columns, so the
                            ' amounts line up under Total Due, Current, 30, 60 and 90.
                            sb.Append("<td colspan=""3"" align=""right""><b>")
                            sb.Append(WebUtility.HtmlEncode(PCT.PostingCode))
                            sb.Append(":</b></td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(FormatCurrency(PCT.TotalSum, 2))
                            sb.Append("</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(FormatCurrency(PCT.TotalCurrent, 2))
                            sb.Append("</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(FormatCurrency(PCT.Total30, 2))
                            sb.Append("</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(FormatCurrency(PCT.Total60, 2))
                            sb.Append("</td>")
                            sb.Append("<td align=""right"">")
                            sb.Append(FormatCurrency(PCT.Total90, 2))
                            sb.Append("</td>")
                            sb.Append("</tr>")
                        End If
                    Next
                    ' Slots are written in header order: Total, Current, 30, 60, 90. This is not
                    ' slot order.
                    sb.Append("<tr>")
                    ' The label cell of the summary total row is empty but keeps the three-slot
                    ' span, so the sums fall under the same headings as the rows above.
                    sb.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
                    sb.Append("<td align=""right"" class=""total"">")
                    sb.Append(FormatCurrency(aSummaryTotals(4), 2))
                    sb.Append("</td>")
                    sb.Append("<td align=""right"" class=""total"">")
                    sb.Append(FormatCurrency(aSummaryTotals(3), 2))
                    sb.Append("</td>")
                    sb.Append("<td align=""right"" class=""total"">")
                    sb.Append(FormatCurrency(aSummaryTotals(0), 2))
                    sb.Append("</td>")
                    sb.Append("<td align=""right"" class=""total"">")
                    sb.Append(FormatCurrency(aSummaryTotals(1), 2))
                    sb.Append("</td>")
                    sb.Append("<td align=""right"" class=""total"">")
                    sb.Append(FormatCurrency(aSummaryTotals(2), 2))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                End If

                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbNewLine)
                ' This script names the spans directly as sCur, s30, s60 and s90. That works where
                ' the browser exposes elements with an id as global names. The spans are always
                ' written in this layout, so no existence check is made.
                If ShowCounts Then
                    sb.Append("</body>")
                    sb.Append("<script type=""text/javascript"" language=""javascript"">")
                    sb.Append("   sCur.innerText = ' (")
                    sb.Append(countCurrent)
                    sb.Append(")';")
                    sb.Append("   s30.innerText = ' (")
                    sb.Append(count30)
                    sb.Append(")';")
                    sb.Append("   s60.innerText = ' (")
                    sb.Append(count60)
                    sb.Append(")';")
                    sb.Append("   s90.innerText = ' (")
                    sb.Append(count90)
                    sb.Append(")';")
                    sb.Append("</script>")
                    sb.Append("</html>")
                Else
                    sb.Append("</body></html>")
                End If
            End If
            ' AddHTML receives the whole page only after every part of the chosen layout has been
            ' appended.
            AddHTML = sb.ToString
        Catch ex As Exception
            ' On failure AddHTML is not set by this call, because assigning it is the last step of
            ' the Try.
            erMsg = ex.Message
            ' CloseStream runs before returning False, so it is reached on the failure path as
            ' well as after a successful build.
            CloseStream()
            Return False
        End Try
        ' On success CloseStream is called after the Try block, and the method returns True with
        ' AddHTML set.
        CloseStream()
        Return True
    End Function
End Class
