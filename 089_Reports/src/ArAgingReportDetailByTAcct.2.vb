' Renders an accounts-receivable aging detail as one HTML page. It lists each TAcct account whose
' balance is positive, with its positive detail lines grouped under current, 30, 60 and 90-day
' buckets. The input comes from class members: the DataSet mDS with its tables "total", "current",
' "late30", "late60" and "late90", the account filter mAcctIDs, the optional layout object mURD,
' and the per-code sums in mPostingCodeObjects. With mURD set, every heading, account, detail,
' totals and summary row is built by a fresh walk over the same column list, so all rows share one
' cell layout. Without mURD, a fixed eight-column table is written instead. The bucket counts are
' class fields that are zeroed first, raised while rows are written, and read back by the closing
' script, and the build is timed and fault-logged around both layouts.
Imports System.Net
Imports System.Reflection
Imports System.Text

Partial Public Class ArAgingReportDetailbyTAcct
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Builds the whole report as one HTML string and stores it in AddHTML. Each account appears as
    ''' a row with its balance, followed by its current, 30, 60 and 90-day detail lines, then come a
    ''' totals row and the optional posting-code summary. Returns True on success, or False with the
    ''' exception message in erMsg when building fails.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Enter opens a timing scope that the Fault call in the outer Catch and the Log call in
        ' the Finally close. All three are keyed by the same MethodBase, and Enter and Log use the
        ' same category string, so a run's start, fault and elapsed time can be matched in the
        ' log.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        ' The stopwatch starts before the outer Try so the Finally block can always stop it and
        ' read ElapsedMilliseconds. This holds whether building succeeds, returns False or throws.
        Dim timer As Stopwatch = Stopwatch.StartNew()
        ' The outer Try only sees exceptions that escape the inner one. The inner Catch traps
        ' every Exception raised while building, so what reaches the outer Catch can come only
        ' from CloseStream or from inside the inner Catch itself.
        Try
            ' The whole page is assembled in this StringBuilder and turned into a string only at
            ' the very end. A failure part way through therefore never publishes a half-built
            ' page.
            Dim HtmlStr As New StringBuilder
            ' These four counts are class fields, not locals. They count accounts, not detail
            ' lines, per bucket, and the script added when ShowCounts is set reads them. They must
            ' be zeroed here before either layout starts adding to them, or a second run would
            ' show the sum of both runs.
            countCurrent = 0
            count30 = 0
            count60 = 0
            count90 = 0

            ' This inner Try turns any exception raised while building either layout into a False
            ' return, with the message in erMsg, instead of letting it propagate to the caller.
            Try
                ' There are two layouts. With a user report definition, the columns, their order
                ' and the sort come from mURD. Without one, a fixed eight-column layout is written
                ' with no sorting and no prior or current owner filter.
                If Not mURD Is Nothing Then
                    ' One loop variable serves every For Each over URDColumns1 in this branch.
                    ' Each loop reassigns it from the start, so no loop depends on the value an
                    ' earlier loop left behind.
                    Dim columntype As UserReportDefinition.URDCol
                    ' SortColumns is called before the first pass over URDColumns1. The header,
                    ' detail, totals and summary rows line up only because each pass visits the
                    ' included columns of that same list in the same order.
                    mURD.SortColumns()
                    ' Both layouts open with the same XHTML 1.0 Transitional doctype and html
                    ' element. Only the page title and the source of the CSS differ between them.
                    HtmlStr.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    HtmlStr.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    HtmlStr.Append("<head><title>")
                    ' In this layout ReportTitle gives both the browser title here and the second
                    ' heading row of the table. The fallback layout puts a fixed string in the
                    ' title instead.
                    HtmlStr.Append(ReportTitle)
                    HtmlStr.Append("</title>")
                    ' fPrint hides the elements with ids lPrint and lClose so they do not appear
                    ' on paper, then shows them again after window.print returns.
                    HtmlStr.Append("<script language=""javascript"" type=""text/javascript""> ")
                    HtmlStr.Append("function fPrint()")
                    HtmlStr.Append("{")
                    ' fPrint is only defined here. The lPrint and lClose elements it looks up
                    ' through document.all are not written by this method, so the function can run
                    ' only where the hosting page supplies elements with those ids.
                    HtmlStr.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    HtmlStr.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    HtmlStr.Append(" window.print();")
                    HtmlStr.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    HtmlStr.Append(" document.all.lClose.style.visibility = ""visible"";")
                    HtmlStr.Append("}")
                    HtmlStr.Append("</script>")
                    HtmlStr.Append("</head><body>")
                    ' BuildStyleSection supplies the CSS in this layout. The fallback layout
                    ' writes its own style block because it has no mURD.
                    HtmlStr.Append(Functions.BuildStyleSection(mURD, True, 0))
                    ' The report sits in a one-cell outer table of full width. The inner bodyStyle
                    ' table inside that cell holds the title rows, the headings and all data rows.
                    HtmlStr.Append("<table width = ""100%"" border = ""0"">")
                    HtmlStr.Append(vbCrLf)
                    ' The bodyStyle class ties this inner table to the rules from
                    ' BuildStyleSection, just as the fallback layout ties its table to its own
                    ' inline style block.
                    HtmlStr.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4""  border=""0"">")
                    ' Everything up to the closing thead belongs to the table head: the three
                    ' title rows, a spacer row and the column headings.
                    HtmlStr.Append("<thead>")
                    HtmlStr.Append("<tr><td class=""header"" colspan=""")
                    ' The title rows span VisibleColumnCount columns so they stretch across the
                    ' whole report table.
                    HtmlStr.Append((mURD.VisibleColumnCount * 1).ToString)
                    HtmlStr.Append(""">")
                    ' ClientName fills the first title row, ReportTitle the second and the as-of
                    ' date the third. All three span the full width.
                    HtmlStr.Append(ClientName)
                    HtmlStr.Append("</td></tr>")
                    HtmlStr.Append("<tr><td class=""header"" colspan=""")
                    HtmlStr.Append((mURD.VisibleColumnCount * 1).ToString)
                    HtmlStr.Append(""">")
                    HtmlStr.Append(ReportTitle)
                    HtmlStr.Append("</td></tr>")
                    HtmlStr.Append("<tr><td class=""header"" colspan=""")
                    HtmlStr.Append((mURD.VisibleColumnCount * 1).ToString)
                    HtmlStr.Append(""">Period Through: ")
                    ' ToShortDateString uses the current thread culture's short date pattern, so
                    ' the printed date format follows the culture the report runs under.
                    HtmlStr.Append(mAsOfDate.ToShortDateString)
                    HtmlStr.Append("</td></tr>")
                    ' This spacer row has a single cell and no colspan, so it adds vertical space
                    ' without stretching across the report's columns.
                    HtmlStr.Append("<tr><td>&nbsp;</td></tr>")
                    ' The heading row gets one th cell per included column, visited in the order
                    ' that SortColumns left in URDColumns1.
                    HtmlStr.Append("<tr>")

                    ' headerType carries the type of the last non-Blank included column, so a
                    ' Blank spacer column takes the CSS class of the column to its left. A Blank
                    ' column at the start gets class Blank.
                    Dim headerType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    'print header columns
                    For Each columntype In mURD.URDColumns1
                        ' Columns with Include off are skipped here and in every later pass. This
                        ' keeps the heading, account, detail and totals rows at the same number of
                        ' cells.
                        If columntype.Include Then
                            If columntype.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                headerType = columntype.ColumnType
                            Else
                                ' This writes markup into the column object itself, so the &nbsp;
                                ' name stays on the column after the report is built. It is
                                ' written without encoding so it renders as a space.
                                columntype.DisplayName = "&nbsp;"
                            End If
                            ' The four bucket columns get an empty span after their name to hold
                            ' the count text. Every other column, Blank ones included, gets a
                            ' plain heading cell.
                            Select Case columntype.ColumnType
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                    ' The class attribute is the text of a ColumnTypes enum value,
                                    ' such as ARAgingDetail30day, so any CSS rule for a heading
                                    ' cell is keyed by that enum name.
                                    HtmlStr.Append("<th class=""")
                                    HtmlStr.Append(headerType.ToString)
                                    HtmlStr.Append(""" align=""")
                                    ' HeaderAlign goes straight into the align attribute. The same
                                    ' property later aligns the figures in the totals row, so
                                    ' headings and totals line up.
                                    HtmlStr.Append(columntype.HeaderAlign)
                                    HtmlStr.Append(""">")
                                    HtmlStr.Append(columntype.DisplayName)
                                    ' The span ids sCur, s30, s60 and s90 are where the closing
                                    ' script writes the counts when ShowCounts is set. The same
                                    ' ids appear in the fallback header.
                                    HtmlStr.Append("<span id=""sCur""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                    HtmlStr.Append("<th class=""")
                                    HtmlStr.Append(headerType.ToString)
                                    HtmlStr.Append(""" align=""")
                                    HtmlStr.Append(columntype.HeaderAlign)
                                    HtmlStr.Append(""">")
                                    HtmlStr.Append(columntype.DisplayName)
                                    HtmlStr.Append("<span id=""s30""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                    HtmlStr.Append("<th class=""")
                                    HtmlStr.Append(headerType.ToString)
                                    HtmlStr.Append(""" align=""")
                                    HtmlStr.Append(columntype.HeaderAlign)
                                    HtmlStr.Append(""">")
                                    HtmlStr.Append(columntype.DisplayName)
                                    HtmlStr.Append("<span id=""s60""></span></th>")
                                Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                    HtmlStr.Append("<th class=""")
                                    HtmlStr.Append(headerType.ToString)
                                    HtmlStr.Append(""" align=""")
                                    HtmlStr.Append(columntype.HeaderAlign)
                                    HtmlStr.Append(""">")
                                    HtmlStr.Append(columntype.DisplayName)
                                    HtmlStr.Append("<span id=""s90""></span></th>")
                                ' Blank columns land here too. They show the &nbsp; name set
                                ' above, inside a th whose class comes from the nearest non-Blank
                                ' column to their left.
                                Case Else
                                    HtmlStr.Append("<th class=""")
                                    HtmlStr.Append(headerType.ToString)
                                    HtmlStr.Append(""" align=""")
                                    HtmlStr.Append(columntype.HeaderAlign)
                                    HtmlStr.Append(""">")
                                    HtmlStr.Append(columntype.DisplayName)
                                    HtmlStr.Append("</th>")
                            End Select
                        End If
                    Next
                    ' The heading row closes after one cell per included column, which fixes the
                    ' cell count every later row must match.
                    HtmlStr.Append("</tr>")
                    HtmlStr.Append("</thead>")

                    ' The bucket totals and grandTotal start at 0 on every call, as countCurrent,
                    ' count30, count60 and count90 do above.
                    Dim grandTotal As Decimal = 0
                    Dim grandTotal30 As Decimal = 0
                    Dim grandTotal60 As Decimal = 0
                    Dim grandTotal90 As Decimal = 0
                    Dim grandTotalCurrent As Decimal = 0
                    ' accountTotal is reused for every detail line of every bucket and every
                    ' account. Each bucket loop overwrites it before reading it, so no value leaks
                    ' from one line to the next.
                    Dim accountTotal As Decimal = 0
                    ' ColumnNames becomes the sort expression for DataTable.Select, for example
                    ' "late30 DESC" when sorting by the 30-day column in descending order, or
                    ' "balance ASC" for the total due column.
                    Dim ColumnNames As String = ""
                    ' These two flags mark sorts that DataTable.Select cannot do by column name.
                    ' They are applied to the row array afterwards with a comparer.
                    Dim bSortByUnitLot As Boolean = False
                    Dim bSortByAddress As Boolean = False
                    'Set sort columns
                    Select Case mURD.SortColumn
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                            ColumnNames = "late30"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                            ColumnNames = "late60"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                            ColumnNames = "late90"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailAccountNumber
                            ColumnNames = "AccountNumber"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                            ColumnNames = "current"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailDisplayName
                            ColumnNames = "displayname"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailLastName1
                            ColumnNames = "lastname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailFirstName1
                            ColumnNames = "firstname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                            ColumnNames = "balance"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailUnitNumber
                            ' The unit and street-name-first sorts set no column name here. They
                            ' are handled only by the comparers applied after Select, and
                            ' ColumnNames is cleared again further down for both.
                            bSortByUnitLot = True
                            ColumnNames = ""
                        Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
                            bSortByAddress = True
                            ColumnNames = ""
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailUnitAddress
                            ColumnNames = "address1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                            ColumnNames = "postingcode"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailDelinquencyStatus
                            ColumnNames = "status"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailAlternateStatus
                            ColumnNames = "alt status"
                        Case UserReportDefinition.ColumnTypes.GroupCode
                            ColumnNames = "GroupCode"
                        Case UserReportDefinition.ColumnTypes.GroupName
                            ColumnNames = "GroupName"
                    End Select
                    ' A direction is appended only when a name was mapped. A SortORder other than
                    ' ASC or DESC adds nothing, and DataTable.Select then sorts that column
                    ' ascending.
                    If ColumnNames <> "" Then
                        If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                            ColumnNames &= " ASC"
                        ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                            ColumnNames &= " DESC"
                        End If
                    End If
                    If bSortByUnitLot Or bSortByAddress Then ColumnNames = ""  'if sorting by unit number we need to do some custom string parsing as the numbers can contain text.  This will be done after the table has been retrieved

                    ' An empty filter returns every row of "total". The second argument is the
                    ' sort expression built above, or empty for table order.
                    Dim drs As DataRow() = mDS.Tables("total").Select("", ColumnNames)
                    ' Array.Sort reorders drs in place after Select has returned it. It is not a
                    ' stable sort, so rows the comparer treats as equal may come out in any order.
                    If bSortByUnitLot Then
                        ' The comparer gets True only for ASC, so any other SortORder sorts the
                        ' rows as False.
                        Array.Sort(drs, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                    ElseIf bSortByAddress Then
                        ' The street-name-first type sorts with AddressSorter, while the plain
                        ' unit-address type sorts by the address1 column through Select.
                        Array.Sort(drs, New Sorters.AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                    End If
                    ' headerType is not reassigned inside the row loop, so the filler cells of
                    ' every detail row get class Blank whatever their column.
                    headerType = UserReportDefinition.ColumnTypes.Blank
                    ' longestCol is assigned only while a row is written. When no row passes the
                    ' filters it stays Nothing, and the totals row then has no "Totals:" cell.
                    Dim longestCol As UserReportDefinition.URDCol = Nothing
                    ' iColSpan and bSpanning are shared by all four bucket passes of every
                    ' account. Each pass resets them before computing its own span and before
                    ' writing each line.
                    Dim iColSpan As Integer = 0
                    Dim bSpanning As Boolean = False
                    ' columnType2 keeps the first included TAcct account-number or TAcct
                    ' display-name column type and is passed to GetColumnValue for ordinary
                    ' columns. Once set it does not change for later rows.
                    Dim columnType2 As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    ' The rows are written in the order of drs, which is either the Select order,
                    ' the comparer order, or the table order when no sort applies.
                    For Each row As DataRow In drs
                        'Process the table
                        If mAcctIDs.Contains(AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True)) Then
                            Dim priorOwner As Boolean = False
                            Dim bTotal As Boolean = False
                            Dim b30 As Boolean = False
                            Dim b60 As Boolean = False
                            Dim b90 As Boolean = False
                            ' Without a PriorOwner column every row counts as a current owner, so
                            ' it is shown only when IncludeCurrentOwners is set.
                            If row.Table.Columns.Contains("PriorOwner") Then priorOwner = AlmeVo.xNullFunctions.bNull(row.Item("PriorOwner"), 0, True)
                            If row.Table.Columns.Contains("PriorOwner") Then priorOwner = AlmeVo.xNullFunctions.bNull(row.Item("PriorOwner"), 0, True)
                            ' A row is shown only when its owner kind is selected: prior owners
                            ' need IncludePriorOwners and current owners need
                            ' IncludeCurrentOwners. With both off, nothing prints and every total
                            ' stays 0.
                            If (priorOwner And mURD.IncludePriorOwners) Or (Not priorOwner And mURD.IncludeCurrentOwners) Then
                                ' Only accounts with a positive total balance are printed. Zero
                                ' and credit balances are skipped along with all their detail
                                ' lines and add nothing to grandTotal, the bucket totals or the
                                ' counts.
                                If AlmeVo.xNullFunctions.decNull(row.Item("balance"), 0, True, Nothing) > 0 Then
                                    ' grandTotal grows by the same balance value that just passed
                                    ' the positive test, read again from the row.
                                    grandTotal += AlmeVo.xNullFunctions.decNull(row.Item("balance"), 0, True, Nothing)
                                    Dim unitnumber As String = ""
                                    If AlmeVo.xNullFunctions.sNull(row.Item("UnitNumber"), 0, True) = "" Then
                                        unitnumber = AlmeVo.xNullFunctions.sNull(row.Item("LotNumber"), 0, True)
                                    Else
                                        unitnumber = AlmeVo.xNullFunctions.sNull(row.Item("UnitNumber"), 0, True)
                                    End If
                                    ' The account row gets one cell per included column. TotalDue,
                                    ' Blank and the four TAcct types are handled apart, and every
                                    ' other type takes its value from GetColumnValue.
                                    HtmlStr.Append("<tr>")

                                    'print data columns
                                    For Each columntype In mURD.URDColumns1
                                        If columntype.Include Then
                                            ' Only the first matching column counts, because the
                                            ' test requires columnType2 to still be Blank, even
                                            ' when both types are included.
                                            If columnType2 = UserReportDefinition.ColumnTypes.Blank AndAlso (columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctAccountNumber Or columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctDisplayName) Then
                                                columnType2 = columntype.ColumnType
                                            End If
                                            Select Case columntype.ColumnType
                                                ' TotalDue passes Blank as the last argument where
                                                ' other columns pass columnType2.
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                                    ' The class is "Amount" joined to the enum name, for
                                                    ' example AmountARAgingDetailTotalDue, so amount
                                                    ' cells can be styled apart from text cells of the
                                                    ' same type.
                                                    HtmlStr.Append("<td class=""Amount")
                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                    HtmlStr.Append(""" align=""")
                                                    HtmlStr.Append(columntype.TextAlign)
                                                    HtmlStr.Append(""">")
                                                    HtmlStr.Append(columntype.GetColumnValue(row, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                                    HtmlStr.Append("</td>")
                                                Case UserReportDefinition.ColumnTypes.Blank
                                                    ' Blank spacer columns get a non-breaking space cell
                                                    ' with no class and no alignment on account rows.
                                                    HtmlStr.Append("<td>&nbsp;</td>")
                                                ' These TAcct columns get an empty cell on the
                                                ' account row so the cell count still matches the
                                                ' header.
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailTAcctUnitNumber, UserReportDefinition.ColumnTypes.ARAgingDetailTAcctAccountNumber, UserReportDefinition.ColumnTypes.ARAgingDetailTAcctDisplayName, UserReportDefinition.ColumnTypes.ARAgingDetailTAcctUnitAddress
                                                    HtmlStr.Append("<td class=""")
                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                    HtmlStr.Append(""" align=""")
                                                    HtmlStr.Append(columntype.TextAlign)
                                                    HtmlStr.Append("""></td>")
                                                Case Else
                                                    ' Other columns get the bare enum name as class and
                                                    ' their TextAlign as alignment.
                                                    HtmlStr.Append("<td class=""")
                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                    HtmlStr.Append(""" align=""")
                                                    HtmlStr.Append(columntype.TextAlign)
                                                    HtmlStr.Append(""">")
                                                    ' columnType2 is set while the columns of the first
                                                    ' printed row are visited. In that row, any column
                                                    ' to the left of the first TAcct account-number or
                                                    ' display-name column is therefore still passed
                                                    ' Blank. From the second printed row on, every
                                                    ' column receives the found type.
                                                    HtmlStr.Append(columntype.GetColumnValue(row, mURD.PriorOwnerField, columnType2))
                                                    HtmlStr.Append("</td>")
                                            End Select

                                            ' longestCol is fixed at the first matching included
                                            ' column met while writing the first printed row, and
                                            ' it is never reset. Every later row, the totals row
                                            ' and the posting-code summary put their labels in
                                            ' that column. Which type wins depends on column
                                            ' order, not on the order of the types in this test.
                                            If longestCol Is Nothing AndAlso (columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctAccountNumber Or columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailTAcctDisplayName Or columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailFirstName1 Or columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailLastName1 Or columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailUnitAddress Or columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailDelinquencyStatus Or columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailAlternateStatus Or columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode) Then
                                                longestCol = columntype
                                            End If
                                        End If
                                    Next
                                    ' The account row ends here, and its bucket lines are written
                                    ' as separate rows beneath it.
                                    HtmlStr.Append("</tr>")

                                    ' When none of the types above is included, the first included
                                    ' column carries the descriptions. This runs after the first
                                    ' row's cells are written, so the choice is made once and
                                    ' kept.
                                    If longestCol Is Nothing Then
                                        For Each columntype In mURD.URDColumns1
                                            If columntype.Include Then
                                                ' The first included column becomes longestCol, and
                                                ' Exit For stops the search so later columns cannot
                                                ' replace it.
                                                longestCol = columntype
                                                Exit For
                                            End If
                                        Next
                                    End If

                                    ' Computes the colspan of the description cell on each
                                    ' current-bucket line. Starting at 1, every included column
                                    ' from longestCol up to the CurrentDue column adds one, and
                                    ' the CurrentDue column itself does not. The later subtraction
                                    ' then removes the starting 1. Example: longestCol is the
                                    ' third of seven included columns and CurrentDue the sixth, so
                                    ' the count is 1 + 3 (columns 3, 4, 5) = 4, minus 1 = 3. The
                                    ' cell covers columns 3 to 5 and the amount lands under the
                                    ' CurrentDue heading. If CurrentDue comes before longestCol or
                                    ' is not included, the span runs to the last included column.
                                    iColSpan = 1
                                    ' During this count, bSpanning means that the walk has reached
                                    ' longestCol. It does not yet mean that any cell is being
                                    ' covered.
                                    bSpanning = False
                                    For Each columntype In mURD.URDColumns1
                                        If columntype.Include Then
                                            ' Is compares object references. longestCol always
                                            ' matches one entry here, because it was taken from
                                            ' this same URDColumns1 list and never copied.
                                            If columntype Is longestCol Then
                                                bSpanning = True
                                            End If
                                            If bSpanning Then
                                                Select Case columntype.ColumnType
                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                        Exit For
                                                    Case Else
                                                        iColSpan += 1
                                                End Select
                                            End If
                                        End If
                                    Next
                                    ' Math.Max keeps the colspan at least 1 when longestCol is the
                                    ' CurrentDue column itself. The loop then exits at once, and 1
                                    ' - 1 would give 0.
                                    iColSpan = Math.Max(1, iColSpan - 1)

                                    ' The filter string holds two integers, so DataTable.Select
                                    ' parses a numeric comparison. Each bucket table is matched on
                                    ' the same UnitAccountID and TAcctID pair as the account row.
                                    For Each curRow As DataRow In mDS.Tables("current").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(row.Item("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True))
                                        ' bSpanning is cleared for each detail line so one line's
                                        ' span state does not carry into the next line's row.
                                        bSpanning = False
                                        ' accountTotal here holds the Balance of one detail line,
                                        ' not of the whole account.
                                        accountTotal = AlmeVo.xNullFunctions.decNull(curRow.Item("Balance"), 0, True, Nothing)
                                        ' Only positive lines get a row of their own and can raise
                                        ' countCurrent. Zero or credit lines produce no output
                                        ' here.
                                        If accountTotal > 0 Then
                                            ' bTotal makes the count per account rather than per
                                            ' line: an account with three positive current lines
                                            ' adds 1 to countCurrent. The flags are declared
                                            ' inside the row loop, so each account row starts with
                                            ' them cleared.
                                            If Not bTotal Then countCurrent += 1 : bTotal = True
                                            ' Each printed detail line is its own table row,
                                            ' walked over the same included columns as the
                                            ' headings.
                                            HtmlStr.Append("<tr>")
                                            For Each columntype In mURD.URDColumns1
                                                If columntype.Include Then
                                                    ' A detail row must hold as many cells as the header
                                                    ' row. The description cell takes iColSpan columns
                                                    ' and sets bSpanning, which suppresses the cells it
                                                    ' covers. Reaching the bucket's own column clears
                                                    ' bSpanning, so the amount gets its own cell, and
                                                    ' columns after it are written one by one.
                                                    If columntype Is longestCol Then
                                                        ' The spanning cell takes longestCol's enum name as
                                                        ' class and its TextAlign, so descriptions line up
                                                        ' with the text shown in that column on account
                                                        ' rows.
                                                        HtmlStr.Append("<td colspan=""")
                                                        HtmlStr.Append(iColSpan.ToString)
                                                        HtmlStr.Append(""" class=""")
                                                        HtmlStr.Append(columntype.ColumnType.ToString)
                                                        HtmlStr.Append(""" align=""")
                                                        HtmlStr.Append(columntype.TextAlign)
                                                        HtmlStr.Append(""">")
                                                        ' The posting date and the HTML-encoded description
                                                        ' share the spanning cell, joined by " - ". CDate
                                                        ' converts the value returned by dNull before the
                                                        ' culture's short date pattern is applied.
                                                        HtmlStr.Append(CDate(AlmeVo.xNullFunctions.dNull(curRow.Item("PostingDate"), 0, True)).ToShortDateString)
                                                        HtmlStr.Append(" - ")
                                                        HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("Description"), 0, True)))
                                                        HtmlStr.Append("</td>")
                                                        ' bSpanning is set only after the spanning cell is
                                                        ' written, so the columns it covers are skipped
                                                        ' until the bucket's own column clears the flag.
                                                        bSpanning = True
                                                    Else
                                                        ' Reaching the bucket's own column ends the span
                                                        ' even when longestCol lies further left. Columns to
                                                        ' its right, such as a PostingCode column, are
                                                        ' written again.
                                                        If columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue Then bSpanning = False
                                                        ' Columns before longestCol are reached while
                                                        ' bSpanning is still False, so each gets its own
                                                        ' cell. Example: with longestCol third and
                                                        ' CurrentDue sixth, columns one and two write filler
                                                        ' cells, column three writes the spanning cell, four
                                                        ' and five are skipped, and six writes the amount.
                                                        If Not bSpanning Then
                                                            Select Case columntype.ColumnType
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                                    ' The amount cell uses the same Amount class prefix
                                                                    ' as the TotalDue cell on the account row, so
                                                                    ' amounts share one style per column.
                                                                    HtmlStr.Append("<td class=""Amount")
                                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">")
                                                                    ' The line's balance is written with two decimals in
                                                                    ' the current culture's currency format.
                                                                    HtmlStr.Append(FormatCurrency(accountTotal, 2))
                                                                    HtmlStr.Append("</td>")
                                                                ' The PostingCode column shows each detail line's
                                                                ' posting code wherever it is not covered by the
                                                                ' span. It uses the Amount class prefix like the
                                                                ' amount cell.
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                    HtmlStr.Append("<td class=""Amount")
                                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">")
                                                                    ' The posting code is HTML-encoded like the
                                                                    ' description, so any markup in the data is shown as
                                                                    ' text rather than rendered.
                                                                    HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("PostingCode"), 0, True)))
                                                                    HtmlStr.Append("</td>")
                                                                Case Else
                                                                    HtmlStr.Append("<td class=""")
                                                                    HtmlStr.Append(headerType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">&nbsp;</td>")
                                                            End Select

                                                        End If
                                                    End If
                                                End If
                                            Next
                                            ' Each printed line ends here. An account with no
                                            ' positive current lines gets no current rows at all.
                                            HtmlStr.Append("</tr>")

                                        End If
                                        ' This is added outside the "> 0" test, so zero and
                                        ' negative lines that are not printed still change the
                                        ' bucket total. Example: current lines of 100.00 and
                                        ' -30.00 print only 100.00 but add 70.00 to
                                        ' grandTotalCurrent.
                                        grandTotalCurrent += accountTotal
                                    Next

                                    ' The span is recomputed for each bucket because each bucket's
                                    ' amount column can sit at a different position, and the span
                                    ' must stop just before it.
                                    iColSpan = 1
                                    bSpanning = False
                                    For Each columntype In mURD.URDColumns1
                                        If columntype.Include Then
                                            If columntype Is longestCol Then
                                                bSpanning = True
                                            End If
                                            If bSpanning Then
                                                Select Case columntype.ColumnType
                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                        Exit For
                                                    Case Else
                                                        iColSpan += 1
                                                End Select
                                            End If
                                        End If
                                    Next
                                    ' Math.Max keeps the 30-day span at least 1, for the same
                                    ' reason as with the current span.
                                    iColSpan = Math.Max(1, iColSpan - 1)


                                    ' The 30-day lines use the same layout as the current lines,
                                    ' with the span ending at the 30-day column and the line
                                    ' counted once per account in count30.
                                    For Each curRow As DataRow In mDS.Tables("late30").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(row.Item("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True))
                                        bSpanning = False
                                        accountTotal = AlmeVo.xNullFunctions.decNull(curRow.Item("Balance"), 0, True, Nothing)
                                        If accountTotal > 0 Then
                                            ' b30 makes count30 rise once per account, however
                                            ' many positive 30-day lines the account has. Example:
                                            ' three positive 30-day lines add 1.
                                            If Not b30 Then count30 += 1 : b30 = True
                                            HtmlStr.Append("<tr>")
                                            For Each columntype In mURD.URDColumns1
                                                If columntype.Include Then
                                                    ' The 30-day line writer matches the current one
                                                    ' cell for cell. Only the column that ends the span
                                                    ' and the amount shown differ.
                                                    If columntype Is longestCol Then
                                                        HtmlStr.Append("<td colspan=""")
                                                        HtmlStr.Append(iColSpan.ToString)
                                                        HtmlStr.Append(""" class=""")
                                                        HtmlStr.Append(columntype.ColumnType.ToString)
                                                        HtmlStr.Append(""" align=""")
                                                        HtmlStr.Append(columntype.TextAlign)
                                                        HtmlStr.Append(""">")
                                                        HtmlStr.Append(CDate(AlmeVo.xNullFunctions.dNull(curRow.Item("PostingDate"), 0, True)).ToShortDateString)
                                                        HtmlStr.Append(" - ")
                                                        HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("Description"), 0, True)))
                                                        HtmlStr.Append("</td>")
                                                        bSpanning = True
                                                    Else
                                                        ' Here the span ends at the 30-day column. A
                                                        ' PostingCode column lying between longestCol and
                                                        ' the 30-day column is covered by the span and shows
                                                        ' nothing on these lines, while one after it shows
                                                        ' the line's code.
                                                        If columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail30day Then bSpanning = False
                                                        If Not bSpanning Then
                                                            Select Case columntype.ColumnType
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                                    HtmlStr.Append("<td class=""Amount")
                                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">")
                                                                    HtmlStr.Append(FormatCurrency(accountTotal, 2))
                                                                    HtmlStr.Append("</td>")
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                    HtmlStr.Append("<td class=""Amount")
                                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">")
                                                                    HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("PostingCode"), 0, True)))
                                                                    HtmlStr.Append("</td>")
                                                                Case Else
                                                                    HtmlStr.Append("<td class=""")
                                                                    HtmlStr.Append(headerType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">&nbsp;</td>")
                                                            End Select
                                                        End If

                                                    End If
                                                End If
                                            Next
                                            HtmlStr.Append("</tr>")

                                        End If
                                        ' As with the current total, grandTotal30 also takes in
                                        ' the zero and credit lines that were not printed.
                                        grandTotal30 += accountTotal
                                    Next

                                    ' This computes the same span as for the other buckets, but
                                    ' bSpanning is set after the test. longestCol is therefore not
                                    ' counted, and no subtraction of 1 follows. Example:
                                    ' longestCol third and the 60-day column sixth gives 1 + 2
                                    ' (columns 4, 5) = 3, the same value the other loops reach.
                                    iColSpan = 1
                                    bSpanning = False
                                    For Each columntype In mURD.URDColumns1
                                        If columntype.Include Then
                                            If bSpanning Then
                                                Select Case columntype.ColumnType
                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                        Exit For
                                                    Case Else
                                                        iColSpan += 1
                                                End Select
                                            End If
                                        End If
                                        If columntype Is longestCol Then
                                            bSpanning = True
                                        End If
                                    Next

                                    ' 60-day lines are matched in the late60 table on the same
                                    ' UnitAccountID and TAcctID pair as the account row.
                                    For Each curRow As DataRow In mDS.Tables("late60").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(row.Item("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True))
                                        bSpanning = False
                                        accountTotal = AlmeVo.xNullFunctions.decNull(curRow.Item("Balance"), 0, True, Nothing)
                                        If accountTotal > 0 Then
                                            ' count60 counts accounts that have at least one
                                            ' positive 60-day line, once each.
                                            If Not b60 Then count60 += 1 : b60 = True
                                            HtmlStr.Append("<tr>")
                                            For Each columntype In mURD.URDColumns1
                                                If columntype.Include Then
                                                    If columntype Is longestCol Then
                                                        HtmlStr.Append("<td colspan=""")
                                                        HtmlStr.Append(iColSpan.ToString)
                                                        HtmlStr.Append(""" class=""")
                                                        HtmlStr.Append(columntype.ColumnType.ToString)
                                                        HtmlStr.Append(""" align=""")
                                                        HtmlStr.Append(columntype.TextAlign)
                                                        HtmlStr.Append(""">")
                                                        HtmlStr.Append(CDate(AlmeVo.xNullFunctions.dNull(curRow.Item("PostingDate"), 0, True)).ToShortDateString)
                                                        HtmlStr.Append(" - ")
                                                        HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("Description"), 0, True)))
                                                        HtmlStr.Append("</td>")
                                                        bSpanning = True
                                                    Else
                                                        ' Reaching the 60-day column ends the span, so its
                                                        ' amount cell and any later columns are written one
                                                        ' by one.
                                                        If columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail60day Then bSpanning = False
                                                        If Not bSpanning Then
                                                            Select Case columntype.ColumnType
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                                    HtmlStr.Append("<td class=""Amount")
                                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">")
                                                                    HtmlStr.Append(FormatCurrency(accountTotal, 2))
                                                                    HtmlStr.Append("</td>")
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                    HtmlStr.Append("<td class=""Amount")
                                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">")
                                                                    HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("PostingCode"), 0, True)))
                                                                    HtmlStr.Append("</td>")
                                                                Case Else
                                                                    HtmlStr.Append("<td class=""")
                                                                    HtmlStr.Append(headerType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">&nbsp;</td>")
                                                            End Select
                                                        End If

                                                    End If
                                                End If
                                            Next
                                            HtmlStr.Append("</tr>")

                                        End If
                                        ' grandTotal60 receives every matched 60-day line, whether
                                        ' or not it was printed.
                                        grandTotal60 += accountTotal
                                    Next

                                    ' The span for 90-day lines is computed the same way as for
                                    ' current lines, ending just before the 90-day column.
                                    iColSpan = 1
                                    bSpanning = False
                                    For Each columntype In mURD.URDColumns1
                                        If columntype.Include Then
                                            If columntype Is longestCol Then
                                                bSpanning = True
                                            End If
                                            If bSpanning Then
                                                Select Case columntype.ColumnType
                                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                        Exit For
                                                    Case Else
                                                        iColSpan += 1
                                                End Select
                                            End If
                                        End If
                                    Next
                                    iColSpan = Math.Max(1, iColSpan - 1)

                                    ' 90-day lines come from late90 and use the same layout as the
                                    ' other buckets, with the span ending just before the 90-day
                                    ' column.
                                    For Each curRow As DataRow In mDS.Tables("late90").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(row.Item("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True))
                                        bSpanning = False
                                        accountTotal = AlmeVo.xNullFunctions.decNull(curRow.Item("Balance"), 0, True, Nothing)
                                        If accountTotal > 0 Then
                                            If Not b90 Then count90 += 1 : b90 = True
                                            HtmlStr.Append("<tr>")
                                            For Each columntype In mURD.URDColumns1
                                                If columntype.Include Then
                                                    If columntype Is longestCol Then
                                                        HtmlStr.Append("<td colspan=""")
                                                        HtmlStr.Append(iColSpan.ToString)
                                                        HtmlStr.Append(""" class=""")
                                                        HtmlStr.Append(columntype.ColumnType.ToString)
                                                        HtmlStr.Append(""" align=""")
                                                        HtmlStr.Append(columntype.TextAlign)
                                                        HtmlStr.Append(""">")
                                                        HtmlStr.Append(CDate(AlmeVo.xNullFunctions.dNull(curRow.Item("PostingDate"), 0, True)).ToShortDateString)
                                                        HtmlStr.Append(" - ")
                                                        HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("Description"), 0, True)))
                                                        HtmlStr.Append("</td>")
                                                        bSpanning = True
                                                    Else
                                                        If columntype.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail90day Then bSpanning = False
                                                        If Not bSpanning Then
                                                            Select Case columntype.ColumnType
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                                    HtmlStr.Append("<td class=""Amount")
                                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">")
                                                                    HtmlStr.Append(FormatCurrency(accountTotal, 2))
                                                                    HtmlStr.Append("</td>")
                                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                                                                    HtmlStr.Append("<td class=""Amount")
                                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">")
                                                                    HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("PostingCode"), 0, True)))
                                                                    HtmlStr.Append("</td>")
                                                                Case Else
                                                                    HtmlStr.Append("<td class=""")
                                                                    ' In this bucket the filler cells take the column's
                                                                    ' own enum name as class. In the other three buckets
                                                                    ' they take headerType, which is Blank throughout
                                                                    ' the row loop.
                                                                    HtmlStr.Append(columntype.ColumnType.ToString.ToString)
                                                                    HtmlStr.Append(""" align=""")
                                                                    HtmlStr.Append(columntype.TextAlign)
                                                                    HtmlStr.Append(""">&nbsp;</td>")
                                                            End Select
                                                        End If

                                                    End If
                                                End If
                                            Next
                                            HtmlStr.Append("</tr>")

                                        End If
                                        ' grandTotal90 receives every matched 90-day line, printed
                                        ' or not, as the other bucket totals do.
                                        grandTotal90 += accountTotal
                                    Next
                                    ' A spacer row follows each printed account and its detail
                                    ' lines.
                                    HtmlStr.Append("<tr><td>&nbsp;</td></tr>")
                                End If
                            End If
                        End If
                    Next
                    'end total (bottom) row
                    HtmlStr.Append("<tr>")
                    bSpanning = False

                    'print data columns
                    For Each columntype In mURD.URDColumns1
                        If columntype.Include Then
                            ' When no account was printed, longestCol is Nothing and this test
                            ' never matches. Every column then falls through to the Select below,
                            ' and the row has no label.
                            If columntype Is longestCol Then
                                ' longestCol holds the "Totals:" label with colspan 1, so every
                                ' other column keeps its own cell in this row.
                                HtmlStr.Append("<td colspan=""1"" class=""total")
                                HtmlStr.Append(columntype.ColumnType.ToString)
                                HtmlStr.Append(""" align=""")
                                HtmlStr.Append(columntype.TextAlign)
                                HtmlStr.Append(""">Totals: </td>")
                                bSpanning = True
                            Else
                                Select Case columntype.ColumnType
                                    ' The totals use HeaderAlign rather than TextAlign so they
                                    ' line up with the column headings.
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                        ' Total cells use the class prefix "amounttotal" joined to
                                        ' the enum name, for example
                                        ' amounttotalARAgingDetail30day. This is different from
                                        ' the "Amount" prefix of the detail amount cells.
                                        HtmlStr.Append("<td class=""amounttotal")
                                        HtmlStr.Append(columntype.ColumnType.ToString)
                                        HtmlStr.Append(""" align=""")
                                        HtmlStr.Append(columntype.HeaderAlign)
                                        HtmlStr.Append(""">")
                                        HtmlStr.Append(FormatCurrency(grandTotal30, 2))
                                        HtmlStr.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                        HtmlStr.Append("<td class=""amounttotal")
                                        HtmlStr.Append(columntype.ColumnType.ToString)
                                        HtmlStr.Append(""" align=""")
                                        HtmlStr.Append(columntype.HeaderAlign)
                                        HtmlStr.Append(""">")
                                        HtmlStr.Append(FormatCurrency(grandTotal60, 2))
                                        HtmlStr.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                        HtmlStr.Append("<td class=""amounttotal")
                                        HtmlStr.Append(columntype.ColumnType.ToString)
                                        HtmlStr.Append(""" align=""")
                                        HtmlStr.Append(columntype.HeaderAlign)
                                        HtmlStr.Append(""">")
                                        HtmlStr.Append(FormatCurrency(grandTotal90, 2))
                                        HtmlStr.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                        HtmlStr.Append("<td class=""amounttotal")
                                        HtmlStr.Append(columntype.ColumnType.ToString)
                                        HtmlStr.Append(""" align=""")
                                        HtmlStr.Append(columntype.HeaderAlign)
                                        HtmlStr.Append(""">")
                                        HtmlStr.Append(FormatCurrency(grandTotalCurrent, 2))
                                        HtmlStr.Append("</td>")
                                    ' grandTotal sums only the balances of printed accounts, while
                                    ' the bucket totals also take in non-positive lines.
                                    ' grandTotal therefore need not equal the sum of the four
                                    ' bucket totals.
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                        HtmlStr.Append("<td class=""amounttotal")
                                        HtmlStr.Append(columntype.ColumnType.ToString)
                                        HtmlStr.Append(""" align=""")
                                        HtmlStr.Append(columntype.HeaderAlign)
                                        HtmlStr.Append(""">")
                                        HtmlStr.Append(FormatCurrency(grandTotal, 2))
                                        HtmlStr.Append("</td>")
                                    Case Else
                                        ' Columns without a total, Blank ones included, get an
                                        ' empty cell with no class.
                                        HtmlStr.Append("<td>&nbsp;</td>")
                                End Select
                            End If
                        End If
                    Next
                    HtmlStr.Append("</tr>")

                    'show the Posting Code Summary Totals
                    HtmlStr.Append("<tr><td>&nbsp;</td></tr>")
                    ' mbShowPostingCodeSummary turns on one row per posting code with a positive
                    ' sum, plus a final row of summary totals.
                    If mbShowPostingCodeSummary Then
                        ' If no column is included at all, longestCol stays Nothing. The Select
                        ' that reads longestCol.ColumnType is still never reached, because the
                        ' loops below skip every column.
                        If longestCol Is Nothing Then
                            For Each columntype In mURD.URDColumns1
                                If columntype.Include Then
                                    longestCol = columntype
                                    Exit For
                                End If
                            Next
                        End If
                        ' There are five slots: 0 is 30 days, 1 is 60 days, 2 is 90 days, 3 is
                        ' current and 4 is total. The summary totals row reads them by the same
                        ' indexes. Each slot is seeded with Decimal.Zero so the first += adds to a
                        ' number and not to Nothing.
                        Dim postingCodeTotals As Collections.ArrayList = New Collections.ArrayList
                        ' Exactly five slots are added, indexes 0 to 4, matching the indexes read
                        ' by the summary totals row.
                        For iCntr As Integer = 0 To 4
                            postingCodeTotals.Add(Decimal.Zero)
                        Next
                        ' Codes are listed in the order mPostingCodeObjects yields them. No
                        ' sorting is applied here.
                        For Each pct As PostingCodeTotals In mPostingCodeObjects
                            ' Codes with a zero or negative TotalSum are neither listed nor added
                            ' to the summary totals.
                            If pct.TotalSum > 0 Then
                                HtmlStr.Append("<tr>")
                                ' This repeats the enclosing test and is always True at this
                                ' point.
                                If mbShowPostingCodeSummary Then
                                    headerType = UserReportDefinition.ColumnTypes.Blank
                                    'print blank cells in columns until the 30 Day Posting Codes column.
                                    For Each columntype In mURD.URDColumns1
                                        If columntype.Include Then
                                            If columntype.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                headerType = columntype.ColumnType
                                            End If
                                            ' A code's amounts are added to postingCodeTotals only
                                            ' when the matching bucket column is included, and
                                            ' once for each included copy of that column. An
                                            ' amount whose column is not included is neither shown
                                            ' nor summed.
                                            Select Case columntype.ColumnType
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                                    HtmlStr.Append("<td class=""")
                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                    HtmlStr.Append("""align=""")
                                                    HtmlStr.Append(columntype.TextAlign)
                                                    HtmlStr.Append(""">")
                                                    HtmlStr.Append(FormatCurrency(pct.Total30, 2))
                                                    HtmlStr.Append("</td>")
                                                    ' ArrayList items are typed Object, so this += is
                                                    ' resolved at run time, and the sum is stored back
                                                    ' into the slot as an Object.
                                                    postingCodeTotals(0) += pct.Total30
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                                    HtmlStr.Append("<td class=""")
                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                    HtmlStr.Append("""align=""")
                                                    HtmlStr.Append(columntype.TextAlign)
                                                    HtmlStr.Append(""">")
                                                    HtmlStr.Append(FormatCurrency(pct.Total60, 2))
                                                    HtmlStr.Append("</td>")
                                                    postingCodeTotals(1) += pct.Total60
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                                    HtmlStr.Append("<td class=""")
                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                    HtmlStr.Append("""align=""")
                                                    HtmlStr.Append(columntype.TextAlign)
                                                    HtmlStr.Append(""">")
                                                    HtmlStr.Append(FormatCurrency(pct.Total90, 2))
                                                    HtmlStr.Append("</td>")
                                                    postingCodeTotals(2) += pct.Total90
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                                    HtmlStr.Append("<td class=""")
                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                    HtmlStr.Append("""align=""")
                                                    HtmlStr.Append(columntype.TextAlign)
                                                    HtmlStr.Append(""">")
                                                    HtmlStr.Append(FormatCurrency(pct.TotalCurrent, 2))
                                                    HtmlStr.Append("</td>")
                                                    postingCodeTotals(3) += pct.TotalCurrent
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                                    HtmlStr.Append("<td class=""")
                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                    HtmlStr.Append(""" align=""")
                                                    HtmlStr.Append(columntype.TextAlign)
                                                    HtmlStr.Append(""">")
                                                    HtmlStr.Append(FormatCurrency(pct.TotalSum, 2))
                                                    HtmlStr.Append("</td>")
                                                    ' Slot 4 sums the TotalSum of every listed code.
                                                    ' Only codes that passed the positive test reach
                                                    ' this line.
                                                    postingCodeTotals(4) += pct.TotalSum
                                                ' Select Case tests its cases in order. The posting
                                                ' code name goes into longestCol's column only when
                                                ' that type is not one of the amount types above,
                                                ' and any other included column sharing longestCol's
                                                ' type also gets the name.
                                                Case longestCol.ColumnType
                                                    HtmlStr.Append("<td class=""")
                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                    HtmlStr.Append(""" align=""")
                                                    HtmlStr.Append(columntype.TextAlign)
                                                    HtmlStr.Append(""">")
                                                    ' The posting code name is HTML-encoded before it is
                                                    ' written into longestCol's column.
                                                    HtmlStr.Append(WebUtility.HtmlEncode(pct.PostingCode))
                                                    HtmlStr.Append("</td>")
                                                ' Any remaining column gets an empty cell carrying
                                                ' its enum name as class and no alignment.
                                                Case Else
                                                    HtmlStr.Append("<td class=""")
                                                    HtmlStr.Append(columntype.ColumnType.ToString)
                                                    HtmlStr.Append("""></td>")
                                            End Select
                                        End If
                                    Next
                                End If
                                ' Each listed code ends its row here. Codes skipped by the
                                ' positive test produce no row at all.
                                HtmlStr.Append("</tr>")
                            End If
                        Next
                        If mbShowPostingCodeSummary Then
                            HtmlStr.Append("<tr>")
                            headerType = UserReportDefinition.ColumnTypes.Blank
                            For Each columntype In mURD.URDColumns1
                                If columntype.Include Then
                                    If columntype.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                        headerType = columntype.ColumnType
                                    End If
                                    ' The summary totals row follows the same column walk as the
                                    ' code rows, so each sum sits under the amounts it adds up.
                                    Select Case columntype.ColumnType
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                            HtmlStr.Append("<td class=""total")
                                            HtmlStr.Append(columntype.ColumnType.ToString)
                                            HtmlStr.Append("""align=""")
                                            HtmlStr.Append(columntype.TextAlign)
                                            HtmlStr.Append(""">")
                                            ' Slot 0 holds the 30-day sum gathered above. It stays
                                            ' 0 when no 30-day column is included, but this case
                                            ' is then not reached either.
                                            HtmlStr.Append(FormatCurrency(postingCodeTotals(0), 2))
                                            HtmlStr.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                            HtmlStr.Append("<td class=""total")
                                            HtmlStr.Append(columntype.ColumnType.ToString)
                                            HtmlStr.Append("""align=""")
                                            HtmlStr.Append(columntype.TextAlign)
                                            HtmlStr.Append(""">")
                                            HtmlStr.Append(FormatCurrency(postingCodeTotals(1), 2))
                                            HtmlStr.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                            HtmlStr.Append("<td class=""total")
                                            HtmlStr.Append(columntype.ColumnType.ToString)
                                            HtmlStr.Append("""align=""")
                                            HtmlStr.Append(columntype.TextAlign)
                                            HtmlStr.Append(""">")
                                            HtmlStr.Append(FormatCurrency(postingCodeTotals(2), 2))
                                            HtmlStr.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                            HtmlStr.Append("<td class=""total")
                                            HtmlStr.Append(columntype.ColumnType.ToString)
                                            HtmlStr.Append("""align=""")
                                            HtmlStr.Append(columntype.TextAlign)
                                            HtmlStr.Append(""">")
                                            HtmlStr.Append(FormatCurrency(postingCodeTotals(3), 2))
                                            HtmlStr.Append("</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                                            HtmlStr.Append("<td class=""total")
                                            HtmlStr.Append(columntype.ColumnType.ToString)
                                            HtmlStr.Append(""" align=""")
                                            HtmlStr.Append(columntype.TextAlign)
                                            HtmlStr.Append(""">")
                                            HtmlStr.Append(FormatCurrency(postingCodeTotals(4), 2))
                                            HtmlStr.Append("</td>")
                                        ' A Blank column in the summary totals row takes the class
                                        ' of the nearest non-Blank column to its left.
                                        Case UserReportDefinition.ColumnTypes.Blank
                                            HtmlStr.Append("<td class=""")
                                            HtmlStr.Append(headerType.ToString)
                                            HtmlStr.Append(""" align=""")
                                            HtmlStr.Append(columntype.TextAlign)
                                            HtmlStr.Append(""">&nbsp;</td>")
                                        ' Unlike the code rows, no cell in this row carries a
                                        ' label. The column that holds code names stays empty
                                        ' here.
                                        Case Else
                                            HtmlStr.Append("<td class=""")
                                            HtmlStr.Append(columntype.ColumnType.ToString)
                                            HtmlStr.Append("""></td>")
                                    End Select
                                End If
                            Next
                            HtmlStr.Append("</tr>")
                        End If
                    End If

                    ' This closes the inner bodyStyle table with its cell and row, then the outer
                    ' layout table.
                    HtmlStr.Append("</td></tr></table>")
                    HtmlStr.Append("</table>")
                    ' The line break after the tables only separates the markup and does not
                    ' change the rendered page.
                    HtmlStr.Append(vbCrLf)

                    ' The script is written after the tables so sCur, s30, s60 and s90 already
                    ' exist when it runs. It looks each one up by id, skipping any that was not
                    ' written, and appends " (n)" after each bucket heading, where n is the
                    ' number of accounts with a positive line in that bucket.
                    If ShowCounts Then
                        ' With ShowCounts set, the body is closed before the script, so the script
                        ' sits between </body> and </html>.
                        HtmlStr.Append("</body>")
                        HtmlStr.Append("<script type=""text/javascript"" language=""javascript"">")
                        ' innerText replaces the span's content. Example: with twelve accounts
                        ' holding a positive current line, the heading reads "Current (12)" for a
                        ' column named Current.
                        HtmlStr.Append("   if (document.getElementById('sCur')) document.getElementById('sCur').innerText = ' (")
                        ' The count is appended as plain digits inside the quoted JavaScript
                        ' string.
                        HtmlStr.Append(countCurrent)
                        HtmlStr.Append(")';")
                        HtmlStr.Append("   if (document.getElementById('s30')) document.getElementById('s30').innerText = ' (")
                        HtmlStr.Append(count30)
                        HtmlStr.Append(")';")
                        HtmlStr.Append("   if (document.getElementById('s60')) document.getElementById('s60').innerText = ' (")
                        HtmlStr.Append(count60)
                        HtmlStr.Append(")';")
                        HtmlStr.Append("   if (document.getElementById('s90')) document.getElementById('s90').innerText = ' (")
                        HtmlStr.Append(count90)
                        HtmlStr.Append(")';")

                        HtmlStr.Append("</script>")
                        HtmlStr.Append("</html>")
                    Else
                        ' Without ShowCounts no script is written, and the four spans stay empty
                        ' after their headings.
                        HtmlStr.Append("</body></html>")
                    End If
                Else
                    ' This fallback layout runs when mURD is Nothing. It writes a fixed page with
                    ' its own style block and eight columns.
                    HtmlStr.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    HtmlStr.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    HtmlStr.Append("<head><title>")
                    ' The browser title is a fixed string here, while the second title row below
                    ' still uses ReportTitle.
                    HtmlStr.Append("AR Aging Detail Report")
                    HtmlStr.Append("</title>")
                    HtmlStr.Append("<script language=""javascript"" type=""text/javascript""> ")
                    HtmlStr.Append("function fPrint()")
                    HtmlStr.Append("{")
                    HtmlStr.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    HtmlStr.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    HtmlStr.Append(" window.print();")
                    HtmlStr.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    HtmlStr.Append(" document.all.lClose.style.visibility = ""visible"";")
                    HtmlStr.Append("}")
                    ' The style block is written after the opening body tag, so the rules appear
                    ' in the body instead of the head.
                    HtmlStr.Append("</script></head><body>")
                    HtmlStr.Append("<style type=""text/css"">")
                    HtmlStr.Append("table.bodyStyle {")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("background-color: white;")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("cellpadding:0;cellspacing:0;")
                    HtmlStr.Append("}")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("table.bodyStyle th {")
                    HtmlStr.Append(vbCrLf)
                    ' Heading cells are bold 8pt Arial with only a bottom groove border, since the
                    ' top, left and right widths are zero.
                    HtmlStr.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    HtmlStr.Append("cellpadding:0;cellspacing:0;")
                    HtmlStr.Append("border-style:groove;")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("border-bottom-width:2px;")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("border-top-width:0px;")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("border-right-width:0px;")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("border-left-width:0px;}")
                    HtmlStr.Append(vbCrLf)
                    ' td.header styles the three title rows: centered, bold, 10pt.
                    HtmlStr.Append("table.bodyStyle td.header {")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    HtmlStr.Append("}")
                    HtmlStr.Append(vbCrLf)
                    ' td.desc italicises the description cells of the detail lines written further
                    ' down.
                    HtmlStr.Append("table.bodyStyle td.desc {")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("font-family:Arial;font-size:8pt;font-style:italic;")
                    HtmlStr.Append("}")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("table.bodyStyle td {")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("font-family:Arial;font-size:8pt;")
                    ' mso-number-format:\@ makes Excel read each cell as text when the HTML is
                    ' opened there, so unit and account numbers are not turned into numbers.
                    HtmlStr.Append("mso-number-format:\@;")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("}")
                    ' td.total is bold and right-aligned, with only a top border, which sets the
                    ' totals rows off from the lines above.
                    HtmlStr.Append("table.bodyStyle td.total {")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("font-family:Arial;font-size:8pt;font-weight:bold;text-align:right;")
                    HtmlStr.Append("cellpadding:0;")
                    HtmlStr.Append("border-style:groove;")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("border-bottom-width:0px;")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("border-top-width:1px;")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("border-right-width:0px;")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("border-left-width:0px;}")
                    ' This repeats the thead rows at the top of every printed page.
                    HtmlStr.Append("@media print {")
                    HtmlStr.Append("thead {display: table-header-group;}")
                    HtmlStr.Append("}")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    HtmlStr.Append("</style>")
                    HtmlStr.Append(vbCrLf)
                    HtmlStr.Append("<table width = ""100%"" border = ""0"">")
                    HtmlStr.Append(vbCrLf)
                    ' This inner table uses cellpadding 0, unlike the table tag in the other
                    ' layout.
                    HtmlStr.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    HtmlStr.Append("<thead>")
                    ' The fallback has eight columns: Unit, Account Number (two columns), Total
                    ' Due, Current, and 30, 60 and 90 Days. The title rows, account rows, detail
                    ' rows and totals rows each add up to eight.
                    HtmlStr.Append("<tr><td class=""header"" colspan=""8"">")
                    HtmlStr.Append(ClientName)
                    HtmlStr.Append("</td></tr>")
                    HtmlStr.Append("<tr><td class=""header"" colspan=""8"">")
                    HtmlStr.Append(ReportTitle)
                    HtmlStr.Append("</td></tr>")
                    HtmlStr.Append("<tr><td class=""header"" colspan=""8"">Period Through: ")
                    HtmlStr.Append(mAsOfDate.ToShortDateString)
                    HtmlStr.Append("</td></tr>")
                    HtmlStr.Append("<tr><td>&nbsp;</td></tr>")
                    HtmlStr.Append("<tr>")
                    ' These heading cells carry no class. Their look comes from the
                    ' table.bodyStyle th rule in the style block.
                    HtmlStr.Append("<th align=""left"">Unit</th>")
                    ' Account Number spans two columns, which is why seven headings fill eight
                    ' columns.
                    HtmlStr.Append("<th align=""left"" colspan=""2"">Account Number</th>")
                    HtmlStr.Append("<th align=""right"">Total Due</th>")
                    ' These span ids match the ones in the other layout and receive the counts
                    ' from the closing script.
                    HtmlStr.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                    HtmlStr.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                    HtmlStr.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                    HtmlStr.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
                    HtmlStr.Append("</tr>")
                    HtmlStr.Append("</thead>")

                    ' These totals are separate variables from the ones of the same name in the
                    ' other branch. Each If or Else block has its own scope.
                    Dim grandTotal As Decimal = 0
                    Dim grandTotal30 As Decimal = 0
                    Dim grandTotal60 As Decimal = 0
                    Dim grandTotal90 As Decimal = 0
                    Dim grandTotalCurrent As Decimal = 0
                    Dim accountTotal As Decimal = 0
                    ' Rows go in the order of the "total" table, since this layout applies no sort
                    ' expression.
                    For Each row As DataRow In mDS.Tables("total").Rows
                        'Process the table
                        If mAcctIDs.Contains(AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True)) Then
                            ' This layout has no prior or current owner test. Only a positive
                            ' balance decides whether an account is printed.
                            If AlmeVo.xNullFunctions.decNull(row.Item("balance"), 0, True, Nothing) > 0 Then
                                grandTotal += AlmeVo.xNullFunctions.decNull(row.Item("balance"), 0, True, Nothing)

                                Dim bTotal As Boolean = False
                                Dim b30 As Boolean = False
                                Dim b60 As Boolean = False
                                Dim b90 As Boolean = False

                                ' The account row holds the unit, the account text spanning two
                                ' cells, the balance, and four empty bucket cells.
                                HtmlStr.Append("<tr>")
                                ' The lot number is shown when the unit number is empty.
                                Dim unitnumber As String = ""
                                If AlmeVo.xNullFunctions.sNull(row.Item("UnitNumber"), 0, True) = "" Then
                                    unitnumber = AlmeVo.xNullFunctions.sNull(row.Item("LotNumber"), 0, True)
                                Else
                                    unitnumber = AlmeVo.xNullFunctions.sNull(row.Item("UnitNumber"), 0, True)
                                End If
                                ' The unit or lot number is HTML-encoded before output.
                                HtmlStr.Append("<td>")
                                HtmlStr.Append(WebUtility.HtmlEncode(unitnumber))
                                HtmlStr.Append("</td>")
                                ' The account cell shows AccountNumber, then in parentheses the
                                ' TAcctID passed through Ensure2Digits, a hyphen, and the encoded
                                ' TAcctName.
                                HtmlStr.Append("<td colspan=""2"">")
                                HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(row.Item("AccountNumber"), 0, True)))
                                HtmlStr.Append(" (")
                                HtmlStr.Append(AlmeVo.xNullFunctions.Ensure2Digits(CInt(AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True))))
                                HtmlStr.Append("-")
                                HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(row.Item("TAcctName"), 0, True)))
                                HtmlStr.Append(")</td>")
                                HtmlStr.Append("<td align=""right"">")
                                ' The account balance uses two decimals in the current culture's
                                ' currency format.
                                HtmlStr.Append(FormatCurrency(AlmeVo.xNullFunctions.decNull(row.Item("balance"), 0, True, Nothing), 2))
                                HtmlStr.Append("</td>")
                                ' Four empty cells pad the account row to eight columns. Detail
                                ' rows put their amount in one of these positions by bucket: fifth
                                ' for current, sixth for 30 days, seventh for 60 days and eighth
                                ' for 90 days.
                                HtmlStr.Append("<td></td>")
                                HtmlStr.Append("<td></td>")
                                HtmlStr.Append("<td></td>")
                                HtmlStr.Append("<td></td>")
                                HtmlStr.Append("</tr>")
                                ' Current lines put the amount fifth: an empty Unit cell, a
                                ' two-column description, an empty Total Due cell, the amount,
                                ' then three empty cells. That makes eight columns in all.
                                For Each curRow As DataRow In mDS.Tables("current").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(row.Item("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True))
                                    accountTotal = AlmeVo.xNullFunctions.decNull(curRow.Item("Balance"), 0, True, Nothing)
                                    If accountTotal > 0 Then
                                        ' As in the other layout, countCurrent rises once per
                                        ' account, not once per line.
                                        If Not bTotal Then countCurrent += 1 : bTotal = True
                                        HtmlStr.Append("<tr>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td colspan=""2"" class=""desc"">")
                                        ' Here the date and description are separated by a single
                                        ' space, and the cell uses the italic desc class.
                                        HtmlStr.Append(CDate(AlmeVo.xNullFunctions.dNull(curRow.Item("PostingDate"), 0, True)).ToShortDateString)
                                        HtmlStr.Append(" ")
                                        HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("Description"), 0, True)))
                                        HtmlStr.Append("</td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td align=""right"">")
                                        HtmlStr.Append(FormatCurrency(accountTotal, 2))
                                        HtmlStr.Append("</td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("</tr>")
                                    End If
                                    ' As in the other layout, every matched line reaches the
                                    ' total, including lines that were not printed.
                                    grandTotalCurrent += accountTotal
                                Next
                                ' 30-day lines put the amount sixth: an empty cell, the two-column
                                ' description and two empty cells before it, then two empty cells
                                ' after.
                                For Each curRow As DataRow In mDS.Tables("late30").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(row.Item("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True))
                                    accountTotal = AlmeVo.xNullFunctions.decNull(curRow.Item("Balance"), 0, True, Nothing)
                                    If accountTotal > 0 Then
                                        If Not b30 Then count30 += 1 : b30 = True
                                        HtmlStr.Append("<tr>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td colspan=""2"" class=""desc"">")
                                        HtmlStr.Append(CDate(AlmeVo.xNullFunctions.dNull(curRow.Item("PostingDate"), 0, True)).ToShortDateString)
                                        HtmlStr.Append(" ")
                                        HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("Description"), 0, True)))
                                        HtmlStr.Append("</td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td align=""right"">")
                                        ' FormatCurrency with -1 digits uses the regional default
                                        ' number of decimal places, while the current lines here
                                        ' use 2.
                                        HtmlStr.Append(FormatCurrency(accountTotal, -1))
                                        HtmlStr.Append("</td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("</tr>")
                                    End If
                                    grandTotal30 += accountTotal
                                Next

                                ' 60-day lines put the amount seventh, with one empty cell after
                                ' it to reach eight columns.
                                For Each curRow As DataRow In mDS.Tables("late60").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(row.Item("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True))
                                    accountTotal = AlmeVo.xNullFunctions.decNull(curRow.Item("Balance"), 0, True, Nothing)
                                    If accountTotal > 0 Then
                                        If Not b60 Then count60 += 1 : b60 = True
                                        HtmlStr.Append("<tr>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td colspan=""2"" class=""desc"">")
                                        HtmlStr.Append(CDate(AlmeVo.xNullFunctions.dNull(curRow.Item("PostingDate"), 0, True)).ToShortDateString)
                                        HtmlStr.Append(" ")
                                        HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("Description"), 0, True)))
                                        HtmlStr.Append("</td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td align=""right"">")
                                        HtmlStr.Append(FormatCurrency(accountTotal, -1))
                                        HtmlStr.Append("</td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("</tr>")
                                    End If
                                    grandTotal60 += accountTotal
                                Next

                                ' 90-day lines put the amount in the eighth and last column, with
                                ' no cell after it.
                                For Each curRow As DataRow In mDS.Tables("late90").Select("UnitAccountID = " & AlmeVo.xNullFunctions.iNull(row.Item("UnitAccountID"), 1, True) & " AND TAcctID = " & AlmeVo.xNullFunctions.iNull(row.Item("TAcctID"), 0, True))
                                    accountTotal = AlmeVo.xNullFunctions.decNull(curRow.Item("Balance"), 0, True, Nothing)
                                    If accountTotal > 0 Then
                                        If Not b90 Then count90 += 1 : b90 = True
                                        HtmlStr.Append("<tr>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td colspan=""2"" class=""desc"">")
                                        HtmlStr.Append(CDate(AlmeVo.xNullFunctions.dNull(curRow.Item("PostingDate"), 0, True)).ToShortDateString)
                                        HtmlStr.Append(" ")
                                        HtmlStr.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(curRow.Item("Description"), 0, True)))
                                        HtmlStr.Append("</td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td></td>")
                                        HtmlStr.Append("<td align=""right"">")
                                        HtmlStr.Append(FormatCurrency(accountTotal, -1))
                                        HtmlStr.Append("</td>")
                                        HtmlStr.Append("</tr>")
                                    End If
                                    grandTotal90 += accountTotal
                                Next
                            End If
                            ' This spacer is written for every row in mAcctIDs, including rows
                            ' skipped for a non-positive balance.
                            HtmlStr.Append("<tr><td>&nbsp;</td></tr>")
                        End If
                    Next

                    'end total (bottom) row
                    HtmlStr.Append("<tr><td>&nbsp;</td></tr>")
                    HtmlStr.Append("<tr>")
                    ' The 30, 60 and 90 total cells carry no align attribute. The text-align:right
                    ' of td.total in the style block right-aligns them.
                    HtmlStr.Append("<td class=""total""></td>")
                    HtmlStr.Append("<td class=""total"" colspan=""2"" align=""right"">Totals:</td>")
                    HtmlStr.Append("<td class=""total"" align=""right"">")
                    HtmlStr.Append(FormatCurrency(grandTotal, 2))
                    HtmlStr.Append("</td>")
                    HtmlStr.Append("<td class=""total"" align=""right"">")
                    HtmlStr.Append(FormatCurrency(grandTotalCurrent, 2))
                    HtmlStr.Append("</td>")
                    HtmlStr.Append("<td class=""total"">")
                    HtmlStr.Append(FormatCurrency(grandTotal30, 2))
                    HtmlStr.Append("</td>")
                    HtmlStr.Append("<td class=""total"">")
                    HtmlStr.Append(FormatCurrency(grandTotal60, 2))
                    HtmlStr.Append("</td>")
                    HtmlStr.Append("<td class=""total"">")
                    HtmlStr.Append(FormatCurrency(grandTotal90, 2))
                    HtmlStr.Append("</td>")
                    HtmlStr.Append("</tr>")
                    HtmlStr.Append("<tr><td>&nbsp;</td></tr>")
                    If mbShowPostingCodeSummary Then
                        ' The five slots use the same indexes as in the other layout: 0 is 30
                        ' days, 1 is 60, 2 is 90, 3 is current and 4 is total.
                        Dim postingCodeTotals As Collections.ArrayList = New Collections.ArrayList
                        For iCntr As Integer = 0 To 4
                            postingCodeTotals.Add(Decimal.Zero)
                        Next
                        For Each pct As PostingCodeTotals In mPostingCodeObjects
                            ' TotalSum is converted to Boolean here, so any nonzero sum lists the
                            ' code, negative ones included, while a zero sum skips it.
                            If pct.TotalSum Then
                                HtmlStr.Append("<tr>")
                                ' In this layout all five amounts are summed for every listed
                                ' code, because every bucket has a fixed column.
                                postingCodeTotals(0) += pct.Total30
                                postingCodeTotals(1) += pct.Total60
                                postingCodeTotals(2) += pct.Total90
                                postingCodeTotals(3) += pct.TotalCurrent
                                postingCodeTotals(4) += pct.TotalSum
                                ' The posting code label spans the three Unit and Account Number
                                ' columns so the amounts fall under their headings.
                                HtmlStr.Append("<td colspan=""3"" align=""right""><b>")
                                HtmlStr.Append(WebUtility.HtmlEncode(pct.PostingCode))
                                HtmlStr.Append(":</b></td>")
                                HtmlStr.Append("<td align=""right"">")
                                ' Each code row shows its total, current, 30, 60 and 90 amounts in
                                ' the order of the headings.
                                HtmlStr.Append(FormatCurrency(pct.TotalSum, 2))
                                HtmlStr.Append("</td>")
                                HtmlStr.Append("<td align=""right"">")
                                HtmlStr.Append(FormatCurrency(pct.TotalCurrent, 2))
                                HtmlStr.Append("</td>")

                                HtmlStr.Append("<td align=""right"">")
                                HtmlStr.Append(FormatCurrency(pct.Total30, 2))
                                HtmlStr.Append("</td>")
                                HtmlStr.Append("<td align=""right"">")
                                HtmlStr.Append(FormatCurrency(pct.Total60, 2))
                                HtmlStr.Append("</td>")
                                HtmlStr.Append("<td align=""right"">")
                                HtmlStr.Append(FormatCurrency(pct.Total90, 2))
                                HtmlStr.Append("</td>")
                                HtmlStr.Append("</tr>")
                            End If
                        Next
                        HtmlStr.Append("<tr>")
                        ' The empty three-column cell sits under Unit and Account Number, so the
                        ' five totals fall under Total Due, Current, 30, 60 and 90 Days. They read
                        ' postingCodeTotals indexes 4, 3, 0, 1 and 2 in that order.
                        HtmlStr.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
                        ' The summary totals use class total, so the td.total rule makes them bold
                        ' with a top border.
                        HtmlStr.Append("<td align=""right"" class=""total"">")
                        HtmlStr.Append(FormatCurrency(postingCodeTotals(4), 2))
                        HtmlStr.Append("</td>")
                        HtmlStr.Append("<td align=""right"" class=""total"">")
                        HtmlStr.Append(FormatCurrency(postingCodeTotals(3), 2))
                        HtmlStr.Append("</td>")
                        HtmlStr.Append("<td align=""right"" class=""total"">")
                        HtmlStr.Append(FormatCurrency(postingCodeTotals(0), 2))
                        HtmlStr.Append("</td>")
                        HtmlStr.Append("<td align=""right"" class=""total"">")
                        HtmlStr.Append(FormatCurrency(postingCodeTotals(1), 2))
                        HtmlStr.Append("</td>")
                        HtmlStr.Append("<td align=""right"" class=""total"">")
                        HtmlStr.Append(FormatCurrency(postingCodeTotals(2), 2))
                        HtmlStr.Append("</td>")
                        HtmlStr.Append("</tr>")
                    End If

                    ' The closing tags match those of the other layout: the inner table's cell,
                    ' row and table, then the outer table.
                    HtmlStr.Append("</td></tr></table>")
                    HtmlStr.Append("</table>")
                    HtmlStr.Append(vbCrLf)

                    If ShowCounts Then
                        HtmlStr.Append("</body>")
                        HtmlStr.Append("<script type=""text/javascript"" language=""javascript"">")
                        ' The spans are reached as global names by their id, which browsers expose
                        ' on the window object. No existence check is needed, because this layout
                        ' always writes all four spans in its heading row.
                        HtmlStr.Append("   sCur.innerText = ' (")
                        HtmlStr.Append(countCurrent)
                        HtmlStr.Append(")';")
                        HtmlStr.Append("   s30.innerText = ' (")
                        HtmlStr.Append(count30)
                        HtmlStr.Append(")';")
                        HtmlStr.Append("   s60.innerText = ' (")
                        HtmlStr.Append(count60)
                        HtmlStr.Append(")';")
                        HtmlStr.Append("   s90.innerText = ' (")
                        HtmlStr.Append(count90)
                        HtmlStr.Append(")';")

                        HtmlStr.Append("</script>")
                        HtmlStr.Append("</html>")
                    Else
                        HtmlStr.Append("</body></html>")
                    End If

                End If
                ' AddHTML is set only after the whole document is built. On an exception it keeps
                ' what it held before, and the method returns False with the message in erMsg.
                AddHTML = HtmlStr.ToString
            Catch ex As Exception
                ' erMsg is ByRef, so the caller receives the exception message through it.
                erMsg = ex.Message
                ' CloseStream runs on both the failure path and the success path.
                CloseStream()
                ' Returning False here skips the success path below, so CloseStream runs only once
                ' on this path.
                Return False
            End Try

            ' On success the stream is closed before True is returned.
            CloseStream()
            Return True
        Catch fault As Exception
            ' The fault is logged against this method, and then Throw rethrows the same exception
            ' with its stack trace kept.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), fault)
            Throw
        Finally
            ' This runs on every exit, including the rethrow, so the elapsed time is always logged
            ' against the Enter call above.
            timer.Stop()
            ' The elapsed milliseconds are logged under the same category string that was given to
            ' Enter.
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
