' Renders an aging report of account balances, split by posting code into current, 30, 60 and 90
' day buckets, as one HTML page that RunHTMLReport stores in mHTML. For each row of the "total"
' table it rebuilds the balance from "totalByPC", using only the codes selected in
' mARPostingCodes. If that balance is positive it prints the account, then one sub-row per code
' that has rows in the bucket tables, adding to running sums and to the countCurrent, count30,
' count60 and count90 members. A grand total row follows, then an optional summary taken from
' mPostingCodeObjects and an optional script that writes the counts into the bucket headers. With
' a definition in mURD the columns, sort, owner filter and prior-owner marker come from it;
' without one a fixed eight-column layout is written. A run also writes the new balance back into
' each processed "total" row and replaces the display name of blank columns on the definition.
Imports CommonClasses
Imports System.Text
Imports Caliber.Base
Imports Caliber.Base.Constants
Imports Caliber.BankingIntegration.JsonModels
Imports Reports.Functions
Imports AlmeVo.xNullFunctions

Partial Public Class ARAgingDetailByPC
    Inherits ReportBase

#Region "Public Functions and Subroutines"
    ''' <summary>
    ''' Builds the whole report page into mHTML and returns True. If building fails, erMsg receives
    ''' the exception message and the result is False. Which layout is written depends only on
    ''' whether mURD is set. Both layouts read the same mDS tables, the same posting code selection
    ''' and the same count members, so a change to one layout's rules usually needs the same change
    ''' in the other.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' MakeByRefType is required because erMsg is ByRef. A plain String parameter type would
        ' not match and GetMethod would return Nothing.
        Dim method As System.Reflection.MethodBase = GetType(ARAgingDetailByPC).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()})
        ' Enter is called before the stopwatch starts, so the elapsed time logged in Finally
        ' covers the report body but not this call.
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        ' The stopwatch is stopped and read only in the outer Finally, so the logged time includes
        ' a failed build as well as a successful one.
        Dim timer As Stopwatch = Stopwatch.StartNew()
        ' The inner Try turns any exception raised while the page is built into a False result.
        ' The outer Catch therefore sees only what escapes that handler, and it logs and rethrows
        ' instead of returning.
        Try
            Try
                ' A report definition selects the configurable layout: included columns, column
                ' order, sort column, sort direction, owner filter and prior-owner marker all come
                ' from mURD. When it is Nothing, the Else branch writes the fixed layout, which
                ' has no sort and no owner filter.
                If mURD IsNot Nothing Then


                    ' SortColumns runs once, before the header, body, totals and summary loops
                    ' read URDColumns1, so all of those loops see the same column order and their
                    ' cells line up.
                    mURD.SortColumns()

                    ' The page is built entirely in this StringBuilder and assigned to mHTML only
                    ' at the end. An exception part way through therefore leaves mHTML as it was
                    ' before the call.
                    Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append(vbNewLine)
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append(vbNewLine)
                    sb.Append("<head><title>")
                    sb.Append(vbNewLine)
                    ' ReportTitle is written twice: here as the browser title, and again below as
                    ' the second heading row.
                    sb.Append(Me.ReportTitle)
                    sb.Append(vbNewLine)
                    sb.Append("</title>")
                    sb.Append(vbNewLine)
                    ' fPrint hides the lPrint and lClose elements while window.print runs, then
                    ' shows them again. document.all looks them up by id.
                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sb.Append(vbNewLine)
                    sb.Append("function fPrint()")
                    sb.Append(vbNewLine)
                    sb.Append("{")
                    sb.Append(vbNewLine)
                    sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    sb.Append(vbNewLine)
                    sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    sb.Append(vbNewLine)
                    sb.Append(" window.print();")
                    sb.Append(vbNewLine)
                    sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    sb.Append(vbNewLine)
                    sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                    sb.Append(vbNewLine)
                    sb.Append("}")
                    sb.Append(vbNewLine)
                    sb.Append("</script>")
                    sb.Append(vbNewLine)
                    ' The head closes right after the script, so the style block from
                    ' BuildStyleSection is written as the first thing inside the body.
                    sb.Append("</head><body>")
                    sb.Append(vbNewLine)
                    sb.Append(BuildStyleSection(mURD, True, 0))
                    ' An outer full-width table holds a single cell with the bodyStyle table
                    ' inside it. Both are closed together after the totals and the optional
                    ' summary.
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbNewLine)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append(vbNewLine)
                    ' The client name, title, period date, a spacer row and the column header row
                    ' all sit inside this one thead.
                    sb.Append("<thead>")
                    ' The title rows span all visible columns so they stay centred over the whole
                    ' table.
                    sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                    sb.Append(Me.ClientName)
                    sb.Append("</td></tr>")
                    sb.Append(vbNewLine)
                    sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                    sb.Append(Me.ReportTitle)
                    sb.Append("</td></tr>")
                    sb.Append(vbNewLine)
                    sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>Period Through: ")
                    ' ToShortDateString uses the short date pattern of the current culture, so the
                    ' printed date format follows the server's culture settings.
                    sb.Append(mAsOfDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append(vbNewLine)
                    ' The spacer row has only one cell, so it does not span the columns. It only
                    ' adds vertical space before the header row.
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append(vbNewLine)
                    sb.Append("<tr>")
                    sb.Append(vbNewLine)

                    ' lastColumnType carries the type of the last non-blank included column. A Blank column
                    ' takes the CSS class of the nearest non-blank column to its left. For
                    ' example, included columns AccountNumber, Blank, TotalDue get the classes
                    ' AccountNumber, AccountNumber, TotalDue. Leading blank columns keep the class
                    ' "Blank".
                    Dim lastColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                    ' The header gets one th per included column, in URDColumns1 order; excluded
                    ' columns produce nothing. Body rows, the totals row and the summary rows walk
                    ' the same list with the same Include test, so their cells line up under these
                    ' headers.
                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                        If urdc.Include Then
                            If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                lastColumnType = urdc.ColumnType
                            Else
                                ' This overwrites DisplayName on the shared definition object, not
                                ' on a copy. Every later pass over URDColumns1 sees "&nbsp;" for
                                ' blank columns.
                                urdc.DisplayName = "&nbsp;"
                            End If


                            ' Only the four bucket types get an empty span after their display
                            ' name. Every other type, Blank included, gets a plain header cell.
                            Select Case urdc.ColumnType
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue
                                    ' The ids sCur, s30, s60 and s90 are the targets of the count
                                    ' script appended when ShowCounts is set. They must stay
                                    ' identical to the names used in that script.
                                    sb.Append("<th class=""" & lastColumnType.ToString & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""sCur""></span></th>")
                                    sb.Append(vbNewLine)
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day
                                    sb.Append("<th class=""" & lastColumnType.ToString & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""s30""></span></th>")
                                    sb.Append(vbNewLine)
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day
                                    sb.Append("<th class=""" & lastColumnType.ToString & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""s60""></span></th>")
                                    sb.Append(vbNewLine)
                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day
                                    sb.Append("<th class=""" & lastColumnType.ToString & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "<span id=""s90""></span></th>")
                                    sb.Append(vbNewLine)
                                Case Else
                                    sb.Append("<th class=""" & lastColumnType.ToString & """ align=""" & urdc.HeaderAlign & """>" & urdc.DisplayName & "</th>")
                                    sb.Append(vbNewLine)
                            End Select
                        End If
                    Next
                    sb.Append("</tr>")
                    sb.Append(vbNewLine)
                    sb.Append("</thead>")
                    sb.Append(vbNewLine)

                    ' These are the grand totals. totalAmount sums the recomputed balances of
                    ' printed accounts. Each bucket sum adds every matching bucket row, whatever
                    ' its sign.
                    Dim totalAmount As Decimal = 0
                    Dim currentSum As Decimal = 0
                    Dim thirtySum As Decimal = 0
                    Dim sixtySum As Decimal = 0
                    Dim ninetySum As Decimal = 0


                    ' IDs of the chosen posting codes. Only these codes add to an account's
                    ' balance. ArrayList.Contains compares boxed values with Equals, so cbo.ID and
                    ' the value returned by iNull must box to the same numeric type. Otherwise no
                    ' code ever matches and every balance stays zero, which hides every account.
                    Dim PostingCodes As New ArrayList
                    ' The ID list is built once from mARPostingCodes and reused for every
                    ' account's balance. Sub-rows later walk mARPostingCodes itself, so the same
                    ' selection governs both the balance and which codes are listed.
                    For Each cbo As SharedObjects.ComboObj In mARPostingCodes

                        PostingCodes.Add(cbo.ID)

                    Next


                    ' AddrColumn is the label column. Sub-rows print the posting code name in it
                    ' and the totals row prints "Totals:" in it. It is cleared for each account
                    ' that passes the owner filter and chosen again while that account's row is
                    ' written.
                    Dim AddrColumn As UserReportDefinition.URDCol = Nothing
                    ' sorterCol becomes a DataTable sort expression such as "balance DESC".
                    ' sortByAddr and sortByUnit mark the two sorts that need a custom comparer
                    ' instead.
                    Dim sorterCol As String = ""
                    Dim sortByAddr As Boolean = False
                    Dim sortByUnit As Boolean = False


                    ' Maps the chosen sort column to a column name in the "total" table. Column
                    ' types not listed leave sorterCol empty.
                    Select Case mURD.SortColumn
                        ' For example, sorting on the 30-day column with SortORder DESC gives
                        ' sorterCol "late30 DESC", so Select orders the accounts by the late30
                        ' column of the total table.
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day
                            sorterCol = "late30"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day
                            sorterCol = "late60"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day
                            sorterCol = "late90"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCAccountNumber
                            sorterCol = "AccountNumber"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue
                            sorterCol = "current"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCDelinquencyStatus
                            sorterCol = "processname"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCAlternateStatus
                            sorterCol = "altstatus"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCDisplayName
                            sorterCol = "displayname"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCFirstName1
                            sorterCol = "firstname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCLastName1
                            sorterCol = "lastname1"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCTotalDue
                            sorterCol = "balance"
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCUnitAddress
                            sorterCol = "address1"
                        ' Street-first address order and unit order cannot be written as a sort
                        ' expression. These cases set a flag and leave sorterCol empty so that
                        ' Array.Sort can order the rows below.
                        Case UserReportDefinition.ColumnTypes.ARAgingUnitAddressStreetNameFirst
                            sortByAddr = True
                            sorterCol = ""
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCUnitNumber
                            sortByUnit = True
                            sorterCol = ""
                        Case UserReportDefinition.ColumnTypes.GroupCode
                            sorterCol = "GroupCode"
                        Case UserReportDefinition.ColumnTypes.GroupName
                            sorterCol = "GroupName"
                    End Select


                    ' The direction suffix is added only when there is a column name. A bare "
                    ' ASC" or " DESC" is not a valid DataTable sort expression. Unit and
                    ' street-first address sorts leave sorterCol empty and are ordered by their
                    ' comparers below.
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        ' If SortORder is neither ASC nor DESC, sorterCol keeps the bare column
                        ' name, and Select then sorts ascending.
                        If Not sorterCol = "" Then
                            sorterCol &= " ASC"
                        End If
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        If Not sorterCol = "" Then
                            sorterCol &= " DESC"
                        End If
                    End If

                    ' Clearing sorterCol again keeps the Select from ordering rows for this case,
                    ' leaving the whole order to AddressSorter.
                    If sortByAddr Then
                        sorterCol = ""
                    End If

                    ' An empty filter returns every row. An empty sort string leaves the rows in
                    ' the order Select gives them.
                    Dim dRows() As DataRow = mDS.Tables("total").Select("", sorterCol)

                    If sortByUnit Then
                        ' Any SortORder other than ASC passes False to the comparer. Array.Sort
                        ' reorders the array in place after the Select.
                        Array.Sort(dRows, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                    ElseIf sortByAddr Then
                        'sort by street name then suffix then house number
                        Array.Sort(dRows, New Sorters.AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
                    End If

                    ' Each pass handles one account line of the total table, in the order fixed
                    ' above. The four bHas flags are declared inside the loop, so they start False
                    ' for every account; that is what limits each count to one per account and
                    ' bucket.
                    For Each dr As DataRow In dRows

                        Dim bHasOwner As Boolean = False
                        Dim bHas30 As Boolean = False
                        Dim bHas60 As Boolean = False
                        Dim bHas90 As Boolean = False
                        Dim bHasCurrent As Boolean = False


                        ' PriorOwner False means a current owner and True a prior one. Each flag
                        ' admits its own group. With neither flag set the row is skipped entirely
                        ' and adds nothing to any total or count.
                        If mURD.IncludeCurrentOwners Then
                            ' With both include flags set, every row passes: a current owner is
                            ' admitted here, and any other row is then tested by the prior-owner
                            ' check that follows.
                            If Not bNull(dr("PriorOwner"), 0, True) Then
                                bHasOwner = True
                            End If
                        End If
                        ' The Not bHasOwner term skips rows already admitted as current owners.
                        ' Example: with IncludeCurrentOwners False, IncludePriorOwners True and
                        ' PriorOwner True, the row is admitted here. A current-owner row is
                        ' skipped, and its balance in the total table keeps the value it had
                        ' before the run.
                        If mURD.IncludePriorOwners And Not bHasOwner Then
                            If bNull(dr("PriorOwner"), 0, True) Then
                                bHasOwner = True
                            End If
                        End If

                        If bHasOwner Then
                            ' The label column is chosen again for each account. The chosen column
                            ' later carries the posting code names and the "Totals:" caption.
                            AddrColumn = Nothing


                            ' The balance restarts at zero for each admitted account and is built
                            ' only from totalByPC, so the balance the total table held before the
                            ' run does not add to it.
                            Dim balance As Decimal = 0


                            ' Sums the per-code balances of this account and TAcctID, limited to
                            ' the selected posting codes.
                            For Each pcRow As DataRow In mDS.Tables("totalByPC").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True))

                                ' Worked example: an account has totalByPC rows for codes 5 (100),
                                ' 7 (40) and 9 (-20), and the selected codes are 5 and 9. Code 7
                                ' is left out, so balance = 100 + (-20) = 80. If no code matches,
                                ' balance stays 0 and the account is not printed.
                                If PostingCodes.Contains(iNull(pcRow("PostingCodeID"), 0, True)) Then

                                    balance += decNull(pcRow("Balance"), 0, True)

                                End If

                            Next

                            ' Writes the recomputed balance back into the "total" row, so TotalDue
                            ' cells and later reads of dr("balance") show only the selected
                            ' posting codes. The rows were already ordered at the Select above, so
                            ' sorting by TotalDue uses the value the table held before this
                            ' overwrite.
                            dr("balance") = balance


                            ' Only accounts with a positive balance are printed. Zero or credit
                            ' balances add nothing to totalAmount, the bucket sums or the bucket
                            ' counts.
                            If decNull(dr("balance"), 0, True) > 0 Then

                                ' totalAmount adds the recomputed balance of each printed account.
                                ' It fills the TotalDue cell of the totals row.
                                totalAmount += decNull(dr("balance"), 0, True)

                                ' The account row has one cell per included column. Bucket columns
                                ' are left empty here and filled only in the per-code sub-rows.
                                sb.Append("<tr>")
                                ' This loop also updates lastColumnType and picks AddrColumn.
                                ' lastColumnType is not reset before the loop, so a leading Blank
                                ' column takes the class left over from the end of the header or
                                ' the previous account's row.
                                For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                    If urdc.Include Then
                                        If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                            lastColumnType = urdc.ColumnType
                                        Else
                                            urdc.DisplayName = "&nbsp;"
                                        End If

                                        ' AccountNumber is assigned without checking AddrColumn,
                                        ' so it wins over DisplayName whatever their column order.
                                        ' DisplayName is used only if AccountNumber is not
                                        ' included.
                                        If urdc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPCAccountNumber Then
                                            AddrColumn = urdc
                                        End If

                                        If urdc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPCDisplayName And AddrColumn Is Nothing Then
                                            AddrColumn = urdc
                                        End If


                                        ' The account's own row leaves the four bucket columns
                                        ' empty. Bucket amounts appear only in the
                                        ' per-posting-code rows that follow.
                                        If urdc.ColumnType <> UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day And _
                                            urdc.ColumnType <> UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day And _
                                            urdc.ColumnType <> UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day And _
                                            urdc.ColumnType <> UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue Then
                                            sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & urdc.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank) & "</td>")
                                            sb.Append(vbNewLine)
                                        Else
                                            sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & urdc.TextAlign & """>&nbsp;</td>")
                                            sb.Append(vbNewLine)
                                        End If


                                    End If
                                Next
                                sb.Append("</tr>")
                                sb.Append(vbNewLine)

                                ' The fallback is the first included column, so the code name
                                ' always has a cell to go in.
                                If AddrColumn Is Nothing Then
                                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1

                                        If urdc.Include Then
                                            AddrColumn = urdc
                                            Exit For
                                        End If
                                    Next
                                End If

                                ' Sub-rows follow the order of mARPostingCodes, not the order of
                                ' the bucket tables.
                                For Each ComboObj As SharedObjects.ComboObj In mARPostingCodes

                                    ' bHasDelq decides whether this code gets a sub-row under the
                                    ' account. The codes come from mARPostingCodes, the same
                                    ' selection that filtered the balance above.
                                    Dim bHasDelq As Boolean = False

                                    ' These four Selects only test whether any bucket row exists
                                    ' for this account and code. A code gets a sub-row even when
                                    ' all of its bucket amounts are zero.
                                    If mDS.Tables("current").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True)).Length > 0 Then : bHasDelq = True : End If
                                    If mDS.Tables("late30").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True)).Length > 0 Then : bHasDelq = True : End If
                                    If mDS.Tables("late60").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True)).Length > 0 Then : bHasDelq = True : End If
                                    If mDS.Tables("late90").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True)).Length > 0 Then : bHasDelq = True : End If


                                    ' Sub-row cells are the posting code label in AddrColumn, an
                                    ' empty cell in every other non-bucket column, and the
                                    ' matching amount in each bucket column when that amount is
                                    ' positive.
                                    If bHasDelq Then

                                        sb.Append("<tr>")
                                        sb.Append(vbNewLine)
                                        ' lastColumnType is not updated in this loop. Every
                                        ' non-bucket cell of the sub-row, the label cell included,
                                        ' takes the class left from the end of the account row
                                        ' above.
                                        For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                            If urdc.Include Then
                                                ' In this layout the code label comes from
                                                ' ComboObj.ToString. The fixed layout below uses
                                                ' ComboObj.Text.
                                                If urdc Is AddrColumn Then
                                                    sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & ComboObj.ToString & "</td>")
                                                ElseIf urdc.ColumnType <> UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day And _
                                                    urdc.ColumnType <> UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day And _
                                                    urdc.ColumnType <> UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day And _
                                                    urdc.ColumnType <> UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue Then
                                                    sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & urdc.TextAlign & """>&nbsp;</td>")
                                                Else
                                                    Dim s As String = ""
                                                    If urdc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day Then

                                                        ' This filter is the one used for the late30 test
                                                        ' that set bHasDelq. A bucket that passed that test
                                                        ' yields at least one row here when its column is
                                                        ' included.
                                                        For Each r As DataRow In mDS.Tables("late30").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True))


                                                            Dim x As Decimal = decNull(r("Balance"), 0, True)


                                                            ' count30 counts accounts, not rows. bHas30 is reset
                                                            ' per account, so an account with positive 30-day
                                                            ' amounts on three codes adds 1. Rows with zero or
                                                            ' negative amounts never count.
                                                            If x > 0 Then
                                                                ' FormatCurrency uses the current culture's currency
                                                                ' format with two decimals. For example, 1234.5
                                                                ' prints as $1,234.50 under a US English culture.
                                                                s = FormatCurrency(x, 2)
                                                                If Not bHas30 Then
                                                                    count30 += 1
                                                                    bHas30 = True
                                                                End If
                                                            Else
                                                                s = ""
                                                            End If

                                                            ' Every matching row adds to thirtySum, including
                                                            ' zero or negative amounts that print as an empty
                                                            ' cell. The column total can therefore differ from
                                                            ' the sum of the visible cells.
                                                            thirtySum += x

                                                        Next

                                                    ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day Then

                                                        ' The 60-day, 90-day and current branches follow the
                                                        ' 30-day rules: a positive amount is printed and
                                                        ' counted once per account, and every matching row
                                                        ' adds to that bucket's sum.
                                                        For Each r As DataRow In mDS.Tables("late60").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True))


                                                            Dim x As Decimal = decNull(r("Balance"), 0, True)


                                                            If x > 0 Then
                                                                s = FormatCurrency(x, 2)
                                                                If Not bHas60 Then
                                                                    count60 += 1
                                                                    bHas60 = True
                                                                End If
                                                            Else
                                                                s = ""
                                                            End If

                                                            sixtySum += x
                                                        Next

                                                    ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day Then

                                                        ' The 90-day bucket reads the late90 table and feeds
                                                        ' count90 and ninetySum.
                                                        For Each r As DataRow In mDS.Tables("late90").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True))


                                                            Dim x As Decimal = decNull(r("Balance"), 0, True)


                                                            If x > 0 Then
                                                                s = FormatCurrency(x, 2)
                                                                If Not bHas90 Then
                                                                    count90 += 1
                                                                    bHas90 = True
                                                                End If
                                                            Else
                                                                s = ""
                                                            End If

                                                            ninetySum += x
                                                        Next

                                                    ElseIf urdc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue Then

                                                        ' The current bucket reads the table named "current"
                                                        ' and feeds countCurrent and currentSum.
                                                        For Each r As DataRow In mDS.Tables("current").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True))

                                                            Dim x As Decimal = decNull(r("Balance"), 0, True)

                                                            If x > 0 Then
                                                                s = FormatCurrency(x, 2)
                                                                If Not bHasCurrent Then
                                                                    countCurrent += 1
                                                                    bHasCurrent = True
                                                                End If
                                                            Else
                                                                s = ""
                                                            End If

                                                            currentSum += x
                                                        Next

                                                    Else
                                                        s = urdc.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank)
                                                    End If

                                                    If urdc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day Or _
                                                        urdc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day Or _
                                                        urdc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue Or _
                                                        urdc.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day Then
                                                        ' An asterisk marks the amount as belonging to a
                                                        ' prior owner. This happens only in the bucket
                                                        ' column that PriorOwnerField names, and only when
                                                        ' the table has a PriorOwner column.
                                                        If urdc.ColumnType = mURD.PriorOwnerField Then
                                                            If dr.Table.Columns.Contains("PriorOwner") Then
                                                                If bNull(dr("PriorOwner"), 0, True) = True Then
                                                                    ' Example: with PriorOwnerField set to the 30-day
                                                                    ' type, a prior owner's 30-day cell of 75 reads " *
                                                                    ' $75.00". When there is no positive amount, the
                                                                    ' cell reads " * " with nothing after it.
                                                                    s = " * " & s
                                                                End If
                                                            End If
                                                        End If
                                                    End If

                                                    ' Bucket cells use their own column type as the
                                                    ' class, not lastColumnType.
                                                    sb.Append("<td class=""" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & s & "</td>")
                                                    sb.Append(vbNewLine)
                                                End If


                                            End If
                                        Next
                                        sb.Append("</tr>")
                                        sb.Append(vbNewLine)
                                    End If
                                Next
                                ' A spacer row closes each printed account's block, after its
                                ' account row and its code sub-rows.
                                sb.Append("<tr><td>&nbsp;</td></tr>")
                                sb.Append(vbNewLine)



                            End If
                        End If
                    Next

                    ' One more spacer row separates the last account block from the totals row.
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append(vbNewLine)

                    ' If no account was printed, AddrColumn is still Nothing, so the first
                    ' included column takes the "Totals:" caption. Otherwise it keeps the label
                    ' column chosen for the last printed account.
                    If AddrColumn Is Nothing Then
                        For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                            If urdc.Include Then : AddrColumn = urdc : Exit For : End If
                        Next


                    End If
                    ' The totals row walks the included columns again. It writes "Totals:" in
                    ' AddrColumn, the running sums under the four buckets and TotalDue, and an
                    ' empty total-class cell everywhere else.
                    sb.Append("<tr>")
                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                        If urdc.Include Then
                            If urdc Is AddrColumn Then
                                ' AddrColumn is tested first. If the label column is itself a
                                ' bucket or TotalDue column, the caption takes that cell and the
                                ' sum for that column is not printed.
                                sb.Append("<td class=""total"" align=""right"">Totals:</td>")
                            Else
                                Select Case urdc.ColumnType
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day
                                        sb.Append("<td class=""total"">" & FormatCurrency(thirtySum, 2) & "</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day
                                        sb.Append("<td class=""total"">" & FormatCurrency(sixtySum, 2) & "</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day
                                        sb.Append("<td class=""total"">" & FormatCurrency(ninetySum, 2) & "</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCTotalDue
                                        sb.Append("<td class=""total"" align=""right"">" & FormatCurrency(totalAmount, 2) & "</td>")
                                    Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue
                                        sb.Append("<td class=""total"" align=""right"">" & FormatCurrency(currentSum, 2) & "</td>")
                                    Case Else
                                        sb.Append("<td class=""total""></td>")
                                End Select
                            End If
                        End If
                    Next

                    sb.Append("</tr>")


                    sb.Append("<tr><td>&nbsp;</td></tr>")

                    ' The summary adds one row per posting code from mPostingCodeObjects, then a
                    ' summary total row. Its figures come from PostingCodeTotals, not from the
                    ' sums built in the account loop above.
                    If mBShowPostingCodeSummary Then


                        ' The slots are 0 = 30 days, 1 = 60 days, 2 = 90 days, 3 = current and 4 =
                        ' total. A slot grows only while its column is included. An excluded
                        ' bucket column leaves its slot at zero in the summary total row.
                        Dim alPostingCodeTotals As New ArrayList
                        For i As Integer = 0 To 4
                            ' Each slot starts as a boxed Decimal zero. The additions below go
                            ' through Object, so the type of each slot's result follows the
                            ' operands.
                            alPostingCodeTotals.Add(0D)
                        Next

                        ' Summary rows follow the order of mPostingCodeObjects, not the order of
                        ' mARPostingCodes.
                        For Each pctot As PostingCodeTotals In mPostingCodeObjects

                            ' Only posting codes with a positive TotalSum get a summary row. Zero
                            ' and negative totals are left out of both the row and the summary
                            ' total.
                            If pctot.TotalSum > 0 Then
                                sb.Append("<tr>")


                                If mBShowPostingCodeSummary Then

                                    lastColumnType = UserReportDefinition.ColumnTypes.Blank
                                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                        If urdc.Include Then
                                            If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                                lastColumnType = urdc.ColumnType

                                            End If


                                            ' Each included column gets one cell: the code's own
                                            ' bucket or total amount, the code name in the label
                                            ' column, or an empty cell.
                                            Select Case urdc.ColumnType
                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day
                                                    sb.Append("<td class=""" & urdc.ColumnType.ToString & """align=""" & urdc.TextAlign & """>" & FormatCurrency(pctot.Total30, 2) & "</td>")
                                                    ' Example: two listed codes with Total30 of 120 and
                                                    ' 80 leave slot 0 at 200 for the summary total row.
                                                    ' A code that is not listed adds nothing to any
                                                    ' slot.
                                                    alPostingCodeTotals.Item(0) = alPostingCodeTotals.Item(0) + pctot.Total30

                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day
                                                    sb.Append("<td class=""" & urdc.ColumnType.ToString & """align=""" & urdc.TextAlign & """>" & FormatCurrency(pctot.Total60, 2) & "</td>")
                                                    alPostingCodeTotals.Item(1) = alPostingCodeTotals.Item(1) + pctot.Total60

                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day
                                                    sb.Append("<td class=""" & urdc.ColumnType.ToString & """align=""" & urdc.TextAlign & """>" & FormatCurrency(pctot.Total90, 2) & "</td>")
                                                    alPostingCodeTotals.Item(2) = alPostingCodeTotals.Item(2) + pctot.Total90

                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue
                                                    sb.Append("<td class=""" & urdc.ColumnType.ToString & """align=""" & urdc.TextAlign & """>" & FormatCurrency(pctot.TotalCurrent, 2) & "</td>")
                                                    alPostingCodeTotals.Item(3) = alPostingCodeTotals.Item(3) + pctot.TotalCurrent

                                                Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCTotalDue
                                                    sb.Append("<td class=""" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & FormatCurrency(pctot.TotalSum, 2) & "</td>")
                                                    alPostingCodeTotals.Item(4) = alPostingCodeTotals.Item(4) + pctot.TotalSum

                                                ' By this point AddrColumn is set whenever any
                                                ' column is included, and this Case is reached only
                                                ' for included columns. Bucket and TotalDue types
                                                ' are matched first, so they never show the code
                                                ' name.
                                                Case AddrColumn.ColumnType
                                                    sb.Append("<td class=""" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & pctot.PostingCode & "</td>")
                                                Case Else
                                                    ' Blank columns and any other column type not
                                                    ' matched above get an empty cell classed by their
                                                    ' own type.
                                                    sb.Append("<td class=""" & urdc.ColumnType.ToString & """></td>")
                                            End Select
                                        End If
                                    Next
                                End If

                                sb.Append("</tr>")

                            End If

                        Next

                        ' The summary total row prints the five slots under their columns, using
                        ' the same column walk as the rows above.
                        If mBShowPostingCodeSummary Then


                            sb.Append("<tr>")
                            ' lastColumnType is reset here, so a leading Blank column in this row
                            ' gets the class "Blank", as it does in the header.
                            lastColumnType = UserReportDefinition.ColumnTypes.Blank
                            For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                                If urdc.Include Then
                                    If urdc.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                        lastColumnType = urdc.ColumnType

                                    End If
                                    Select Case urdc.ColumnType
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC30day
                                            sb.Append("<td class=""total" & urdc.ColumnType.ToString & """align=""" & urdc.TextAlign & """>" & FormatCurrency(alPostingCodeTotals.Item(0), 2) & "</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC60day
                                            sb.Append("<td class=""total" & urdc.ColumnType.ToString & """align=""" & urdc.TextAlign & """>" & FormatCurrency(alPostingCodeTotals.Item(1), 2) & "</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPC90day
                                            sb.Append("<td class=""total" & urdc.ColumnType.ToString & """align=""" & urdc.TextAlign & """>" & FormatCurrency(alPostingCodeTotals.Item(2), 2) & "</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCCurrentDue
                                            sb.Append("<td class=""total" & urdc.ColumnType.ToString & """align=""" & urdc.TextAlign & """>" & FormatCurrency(alPostingCodeTotals.Item(3), 2) & "</td>")
                                        Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCTotalDue
                                            sb.Append("<td class=""total" & urdc.ColumnType.ToString & """ align=""" & urdc.TextAlign & """>" & FormatCurrency(alPostingCodeTotals.Item(4), 2) & "</td>")
                                        ' Blank columns borrow the class of the nearest non-blank
                                        ' column on their left, as in the header.
                                        Case UserReportDefinition.ColumnTypes.Blank
                                            sb.Append("<td class=""" & lastColumnType.ToString & """ align=""" & urdc.TextAlign & """>&nbsp;</td>")
                                        Case Else
                                            sb.Append("<td class=""" & urdc.ColumnType.ToString & """></td>")
                                    End Select
                                End If

                            Next

                            sb.Append("</tr>")

                        End If

                    End If

                    ' These close the inner table, its cell and its row, and then the outer table
                    ' opened before the title rows.
                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                    sb.Append(vbNewLine)

                    ' The script runs after the table exists and sets each header span by its id
                    ' to a count in brackets. For example, count30 = 3 makes the 30-day header
                    ' read "30 Days (3)" if that is its display name.
                    If ShowCounts Then


                        ' With counts on, the script is written after </body> and before </html>.
                        ' It therefore runs only once the header spans it targets have been
                        ' parsed.
                        sb.Append("</body>")
                        sb.Append("<script type=""text/javascript"" language=""javascript"">")
                        ' Each line checks window for the id first, because browsers expose
                        ' elements with an id as window properties. An excluded bucket column has
                        ' no span, and the check skips it without a script error.
                        sb.Append("   if (window.sCur) sCur.innerText = ' (")
                        ' The count is appended as its number, giving text such as " (12)" after
                        ' the header's display name.
                        sb.Append(countCurrent)
                        sb.Append(")';")

                        sb.Append("   if (window.s30) s30.innerText = ' (")
                        sb.Append(count30)
                        sb.Append(")';")

                        sb.Append("   if (window.s60) s60.innerText = ' (")
                        sb.Append(count60)
                        sb.Append(")';")

                        sb.Append("   if (window.s90) s90.innerText = ' (")
                        sb.Append(count90)
                        sb.Append(")';")
                        sb.Append("</script>")

                        sb.Append("</html>")

                    Else
                        sb.Append("</body></html>")
                    End If
                    ' mHTML is the only output of the configurable layout. It is replaced as a
                    ' whole here, after every part of the page is built.
                    mHTML = sb.ToString()


                Else

                    ' Without a report definition the layout is fixed at 8 columns: Unit 1 +
                    ' Account Number 2 + Total Due 1 + four buckets = 8. This matches colspan 8 on
                    ' the title rows. Every row below must add up to 8 cells.
                    Dim sb As New StringBuilder

                    ' The fixed layout writes its own head, styles, headers and totals. It uses
                    ' the same tables, posting code selection and count members as the
                    ' configurable layout.
                    sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append(vbNewLine)
                    sb.Append("<head><title>")
                    sb.Append(vbNewLine)
                    ' The page title here is the literal text "Balance Sheet", while the heading
                    ' row still shows ReportTitle.
                    sb.Append("Balance Sheet")
                    sb.Append(vbNewLine)
                    sb.Append("</title>")
                    sb.Append(vbNewLine)
                    ' This is the same fPrint script as the configurable layout, and it also needs
                    ' elements with the ids lPrint and lClose.
                    sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sb.Append(vbNewLine)
                    sb.Append("function fPrint()")
                    sb.Append(vbNewLine)
                    sb.Append("{")
                    sb.Append(vbNewLine)
                    sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    sb.Append(vbNewLine)
                    sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    sb.Append(vbNewLine)
                    sb.Append(" window.print();")
                    sb.Append(vbNewLine)
                    sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    sb.Append(vbNewLine)
                    sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                    sb.Append(vbNewLine)
                    sb.Append("}")
                    sb.Append(vbNewLine)
                    sb.Append("</script></head><body>")
                    sb.Append(vbNewLine)
                    ' The styles are written inline because BuildStyleSection needs the definition
                    ' this branch lacks.
                    sb.Append("<style type=""text/css"">")
                    ' The rules cover the classes used below: header for the title rows, desc for
                    ' the posting code labels in sub-rows, and total for the bold right-aligned
                    ' totals with a rule above them.
                    sb.Append("table.bodyStyle {")
                    sb.Append(vbNewLine)
                    sb.Append("background-color: white;")
                    sb.Append(vbNewLine)
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append(vbNewLine)
                    sb.Append("}")
                    sb.Append(vbNewLine)
                    sb.Append("table.bodyStyle th {")
                    sb.Append(vbNewLine)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sb.Append(vbNewLine)
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append(vbNewLine)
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
                    sb.Append(vbNewLine)
                    sb.Append("}")
                    sb.Append(vbNewLine)
                    sb.Append("table.bodyStyle td.desc {")
                    sb.Append(vbNewLine)
                    sb.Append("font-family:Arial;font-size:8pt;font-style:italic;")
                    sb.Append(vbNewLine)
                    sb.Append("}")
                    sb.Append(vbNewLine)
                    ' The base td rule applies to every cell, so the text format set below also
                    ' covers account numbers and amounts.
                    sb.Append("table.bodyStyle td {")
                    sb.Append(vbNewLine)
                    sb.Append("font-family:Arial;font-size:8pt;")
                    sb.Append(vbNewLine)


                    'When the html is opened as a spreadsheet, cells that only
                    'contained a string of number digits were treated as numeric unless the cell contained
                    'other text as well. Only in those cells with all digits it would strip the
                    'leading 0 digits. ie. 005-0136 would become 5-0136. This is solved by
                    'adding the line below to the table style td tag.

                    sb.Append("mso-number-format:\@;")      'this line sets the data type of the cell to prevent the leading zero issue above.
                    'this format change applies to the excel spreadsheets.

                    sb.Append(vbNewLine)
                    sb.Append("}")
                    ' total cells are bold and right aligned with a thin top border, which sets
                    ' the totals row apart from the account blocks above.
                    sb.Append("table.bodyStyle td.total {")
                    sb.Append(vbNewLine)
                    sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;text-align:right;")
                    sb.Append(vbNewLine)
                    sb.Append("cellpadding:0;")
                    sb.Append(vbNewLine)
                    sb.Append("border-style:groove;")
                    sb.Append(vbNewLine)
                    sb.Append("border-bottom-width:0px;")
                    sb.Append(vbNewLine)
                    sb.Append("border-top-width:1px;")
                    sb.Append(vbNewLine)
                    sb.Append("border-right-width:0px;")
                    sb.Append(vbNewLine)
                    sb.Append("border-left-width:0px;}")
                    sb.Append(vbNewLine)
                    sb.Append("@media print {")
                    sb.Append(vbNewLine)
                    ' Repeats the column header row at the top of every printed page.
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append(vbNewLine)
                    sb.Append("}")
                    sb.Append(vbNewLine)
                    sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sb.Append(vbNewLine)
                    sb.Append("</style>")
                    sb.Append(vbNewLine)


                    ' This is the same nesting as the configurable layout: an outer table holding
                    ' one cell with the bodyStyle table, closed together at the end.
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbNewLine)
                    sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                    sb.Append(vbNewLine)
                    sb.Append("<thead>")
                    sb.Append(vbNewLine)
                    sb.Append("<tr><td class=""header"" colspan=""8"">")
                    sb.Append(Me.ClientName)
                    sb.Append("</td></tr>")
                    sb.Append(vbNewLine)
                    sb.Append("<tr><td class=""header"" colspan=""8"">")
                    sb.Append(Me.ReportTitle)
                    sb.Append("</td></tr>")
                    sb.Append(vbNewLine)
                    sb.Append("<tr><td class=""header"" colspan=""8"">Period Through: ")
                    sb.Append(mAsOfDate.ToShortDateString)
                    sb.Append("</td></tr>")
                    sb.Append(vbNewLine)
                    sb.Append("<tr><td>&nbsp;</td></tr>")
                    sb.Append(vbNewLine)
                    sb.Append("<tr>")
                    sb.Append(vbNewLine)
                    ' Header cells are Unit, Account Number over two columns, Total Due, then
                    ' Current, 30, 60 and 90 Days. The last four carry the span ids that the count
                    ' script fills.
                    sb.Append("<th align=""left"">Unit</th>")
                    sb.Append(vbNewLine)
                    sb.Append("<th align=""left"" colspan=""2"">Account Number</th>")
                    sb.Append(vbNewLine)
                    sb.Append("<th align=""right"">Total Due</th>")
                    sb.Append(vbNewLine)
                    sb.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
                    sb.Append(vbNewLine)
                    sb.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
                    sb.Append(vbNewLine)
                    sb.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
                    sb.Append(vbNewLine)
                    sb.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
                    sb.Append(vbNewLine)
                    sb.Append("</tr>")
                    sb.Append(vbNewLine)
                    sb.Append("</thead>")
                    sb.Append(vbNewLine)

                    ' These are the same grand totals as the configurable layout: totalAmount sums
                    ' printed balances, and each bucket sum adds every matching bucket row.
                    Dim totalAmount As Decimal = 0
                    Dim currentSum As Decimal = 0
                    Dim thirtySum As Decimal = 0
                    Dim sixtySum As Decimal = 0
                    Dim ninetySum As Decimal = 0

                    Dim PostingCodes As New ArrayList
                    For Each cbo As SharedObjects.ComboObj In mARPostingCodes

                        PostingCodes.Add(cbo.ID)

                    Next

                    ' This branch reads the rows in table order. It applies no sort and no
                    ' current/prior owner filter.
                    For Each dr As DataRow In mDS.Tables("total").Rows
                        ' balance is rebuilt for each row from totalByPC, using the selected codes
                        ' only, in the same way as the configurable layout.
                        Dim balance As Decimal = 0


                        ' The flags are declared inside the loop, so each count grows by at most
                        ' one per account and bucket.
                        Dim bHas30 As Boolean = False
                        Dim bHas60 As Boolean = False
                        Dim bHas90 As Boolean = False
                        Dim bHasCurrent As Boolean = False

                        For Each pcRow As DataRow In mDS.Tables("totalByPC").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True))

                            If PostingCodes.Contains(iNull(pcRow("PostingCodeID"), 0, True)) Then

                                balance += decNull(pcRow("Balance"), 0, True)

                            End If

                        Next

                        ' With no owner filter, every row of the total table is rewritten here,
                        ' printed or not.
                        dr("balance") = balance


                        ' Only positive balances print. Zero and credit balances add nothing to
                        ' totalAmount, the bucket sums or the counts.
                        If decNull(dr("balance"), 0, True) > 0 Then

                            totalAmount += decNull(dr("balance"), 0, True)

                            sb.Append("<tr>")

                            Dim sLotUnit As String = ""
                            ' Uses LotNumber when UnitNumber is empty, so a lot-only property
                            ' still shows an identifier.
                            If sNull(dr("UnitNumber"), 0, True) = "" Then
                                sLotUnit = sNull(dr("LotNumber"), 0, True)
                            Else
                                sLotUnit = sNull(dr("UnitNumber"), 0, True)
                            End If
                            sb.Append("<td>")
                            sb.Append(sLotUnit)
                            sb.Append("</td>")


                            Dim sAcctNum As String = ""
                            ' A leading asterisk marks a prior owner, matching the asterisk used
                            ' in the configured layout.
                            If (bNull(dr("PriorOwner"), 0, True) = True) Then
                                ' The printed account number is AccountNumber, a hyphen and
                                ' TAcctID passed through Ensure2Digits. The asterisk is added in
                                ' front of the whole text, not after it.
                                sAcctNum = "*" & sNull(dr("AccountNumber"), 0, True) & "-" & Ensure2Digits(iNull(dr("TAcctID"), 0, True))
                            Else
                                sAcctNum = sNull(dr("AccountNumber"), 0, True) & "-" & Ensure2Digits(iNull(dr("TAcctID"), 0, True))
                            End If
                            sb.Append("<td colspan=""2"">")
                            sb.Append(sAcctNum)
                            sb.Append("</td>")

                            sb.Append("<td align=""right"">")
                            ' Total Due shows the recomputed balance from the selected codes only,
                            ' formatted with two decimals.
                            sb.Append(FormatCurrency(decNull(dr("balance"), 0, True), 2))
                            sb.Append("</td>")


                            ' Four empty cells keep the account row at 8 columns.
                            sb.Append("<td></td>")
                            sb.Append("<td></td>")
                            sb.Append("<td></td>")
                            sb.Append("<td></td>")
                            sb.Append("</tr>")


                            ' Sub-rows follow mARPostingCodes order, and a code gets one when any
                            ' bucket table has a row for this account, code and TAcctID.
                            For Each ComboObj As SharedObjects.ComboObj In mARPostingCodes

                                Dim bHasDelq As Boolean = False

                                If mDS.Tables("current").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True)).Length > 0 Then : bHasDelq = True : End If
                                If mDS.Tables("late30").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True)).Length > 0 Then : bHasDelq = True : End If
                                If mDS.Tables("late60").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True)).Length > 0 Then : bHasDelq = True : End If
                                If mDS.Tables("late90").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True)).Length > 0 Then : bHasDelq = True : End If

                                If bHasDelq Then

                                    sb.Append("<tr>")
                                    ' Sub-row layout: empty Unit cell, code name across the two
                                    ' Account Number columns, empty Total Due cell, then one cell
                                    ' per bucket.
                                    sb.Append("<td></td>")
                                    sb.Append("<td colspan=""2"" class=""desc"">")
                                    ' Here the label comes from ComboObj.Text, in the desc class,
                                    ' and spans the two Account Number columns.
                                    sb.Append(ComboObj.Text)
                                    sb.Append("</td>")
                                    sb.Append("<td></td>")

                                    'current
                                    Dim bHasThisBucket As Boolean = False
                                    ' bHasThisBucket records whether a positive amount was printed
                                    ' for this bucket. It is reset before each of the other
                                    ' buckets below.
                                    For Each r As DataRow In mDS.Tables("current").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True))
                                        Dim x As Decimal = decNull(r("Balance"), 0, True)

                                        If x > 0 Then
                                            sb.Append("<td align=""right"">")
                                            sb.Append(FormatCurrency(x, 2))
                                            sb.Append("</td>")
                                            bHasThisBucket = True
                                            If Not bHasCurrent Then
                                                countCurrent += 1
                                                bHasCurrent = True
                                            End If
                                        End If
                                        ' Every matching row adds to currentSum, including amounts
                                        ' of zero or less that print no value.
                                        currentSum += x
                                    Next
                                    ' An empty cell is written when no positive amount was
                                    ' printed, so the next bucket stays under its own header.
                                    If Not bHasThisBucket Then
                                        sb.Append("<td></td>")
                                    End If

                                    'thirty
                                    bHasThisBucket = False
                                    ' The 30-day, 60-day and 90-day blocks repeat the current
                                    ' block with their own table, count member and sum.
                                    For Each r As DataRow In mDS.Tables("late30").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True))
                                        Dim x As Decimal = decNull(r("Balance"), 0, True)

                                        If x > 0 Then
                                            sb.Append("<td align=""right"">")
                                            sb.Append(FormatCurrency(x, 2))
                                            sb.Append("</td>")
                                            bHasThisBucket = True
                                            If Not bHas30 Then
                                                count30 += 1
                                                bHas30 = True
                                            End If
                                        End If
                                        thirtySum += x
                                    Next
                                    If Not bHasThisBucket Then
                                        sb.Append("<td></td>")
                                    End If

                                    'sixty
                                    bHasThisBucket = False
                                    For Each r As DataRow In mDS.Tables("late60").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True))
                                        Dim x As Decimal = decNull(r("Balance"), 0, True)

                                        If x > 0 Then
                                            sb.Append("<td align=""right"">")
                                            sb.Append(FormatCurrency(x, 2))
                                            sb.Append("</td>")
                                            bHasThisBucket = True
                                            If Not bHas60 Then
                                                count60 += 1
                                                bHas60 = True
                                            End If
                                        End If
                                        sixtySum += x
                                    Next
                                    If Not bHasThisBucket Then
                                        sb.Append("<td></td>")
                                    End If

                                    'ninety
                                    bHasThisBucket = False
                                    For Each r As DataRow In mDS.Tables("late90").Select("UnitAccountID = " & iNull(dr("UnitAccountID"), 1, True) & " AND PostingCodeID = " & iNull(ComboObj.ID, 1, True) & " AND TAcctID = " & iNull(dr("TAcctID"), 0, True))
                                        Dim x As Decimal = decNull(r("Balance"), 0, True)

                                        If x > 0 Then
                                            sb.Append("<td align=""right"">")
                                            sb.Append(FormatCurrency(x, 2))
                                            sb.Append("</td>")
                                            bHasThisBucket = True
                                            If Not bHas90 Then
                                                count90 += 1
                                                bHas90 = True
                                            End If
                                        End If
                                        ninetySum += x
                                    Next
                                    If Not bHasThisBucket Then
                                        sb.Append("<td></td>")
                                    End If

                                    sb.Append("</tr>")
                                End If

                            Next

                            ' A spacer row closes each printed account's block.
                            sb.Append("<tr><td>&nbsp;</td></tr>")
                        End If
                    Next

                    sb.Append("<tr><td>&nbsp;</td></tr>")

                    ' The totals row has 1 empty cell + 2 for "Totals:" + 1 for the total + 4
                    ' buckets = 8 cells, in the header's order.
                    sb.Append("<tr>")

                    sb.Append("<td class=""total""></td>")
                    sb.Append("<td class=""total"" colspan=""2"" align=""right"">Totals:</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(totalAmount, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"" align=""right"">")
                    sb.Append(FormatCurrency(currentSum, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"">")
                    sb.Append(FormatCurrency(thirtySum, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"">")
                    sb.Append(FormatCurrency(sixtySum, 2))
                    sb.Append("</td>")
                    sb.Append("<td class=""total"">")
                    sb.Append(FormatCurrency(ninetySum, 2))
                    sb.Append("</td>")
                    sb.Append("</tr>")

                    'Posting Code Summary Total begin
                    sb.Append("<tr><td>&nbsp;</td></tr>")

                    ' The summary here lists codes from mPostingCodeObjects under the same eight
                    ' columns, followed by a total row for them.
                    If mBShowPostingCodeSummary Then

                        Dim alPostingCodeTotals As New ArrayList
                        ' The slots follow the same plan as the configurable summary: 0 = 30 days,
                        ' 1 = 60 days, 2 = 90 days, 3 = current and 4 = total.
                        For i As Integer = 0 To 4
                            alPostingCodeTotals.Add(0D)
                        Next

                        ' Rows follow the order of mPostingCodeObjects.
                        For Each pctot As PostingCodeTotals In mPostingCodeObjects

                            ' Convert.ToBoolean on a number is True for any non-zero value, so
                            ' negative totals are listed here. The configured layout lists only
                            ' positive ones.
                            If Convert.ToBoolean(pctot.TotalSum) Then

                                sb.Append("<tr>")

                                ' Every listed code adds all five figures, because every column
                                ' exists in this layout.
                                alPostingCodeTotals.Item(0) = alPostingCodeTotals.Item(0) + pctot.Total30
                                alPostingCodeTotals.Item(1) = alPostingCodeTotals.Item(1) + pctot.Total60
                                alPostingCodeTotals.Item(2) = alPostingCodeTotals.Item(2) + pctot.Total90
                                alPostingCodeTotals.Item(3) = alPostingCodeTotals.Item(3) + pctot.TotalCurrent
                                alPostingCodeTotals.Item(4) = alPostingCodeTotals.Item(4) + pctot.TotalSum

                                ' colspan 3 spans the Unit and Account Number columns, so the
                                ' amounts line up under Total Due and the bucket headers.
                                sb.Append("<td colspan=""3"" align=""right""><b>" & pctot.PostingCode & ":</b></td>")
                                ' Amounts follow the header order: total, current, 30, 60 and 90
                                ' days.
                                sb.Append("<td align=""right"">" & FormatCurrency(pctot.TotalSum, 2) & "</td>")
                                sb.Append("<td align=""right"">" & FormatCurrency(pctot.TotalCurrent, 2) & "</td>")
                                sb.Append("<td align=""right"">" & FormatCurrency(pctot.Total30, 2) & "</td>")
                                sb.Append("<td align=""right"">" & FormatCurrency(pctot.Total60, 2) & "</td>")
                                sb.Append("<td align=""right"">" & FormatCurrency(pctot.Total90, 2) & "</td>")

                                sb.Append("</tr>")
                            End If

                        Next

                        ' Cell order is total, current, 30, 60, 90, matching the header. That is
                        ' why the slot indexes run 4, 3, 0, 1, 2.
                        sb.Append("<tr>")
                        ' The summary total row has no label. Its empty bold cell spans the first
                        ' three columns so that the sums sit under their headers.
                        sb.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
                        sb.Append("<td align=""right"" class=""total"">" & FormatCurrency(alPostingCodeTotals.Item(4), 2) & "</td>")
                        sb.Append("<td align=""right"" class=""total"">" & FormatCurrency(alPostingCodeTotals.Item(3), 2) & "</td>")
                        sb.Append("<td align=""right"" class=""total"">" & FormatCurrency(alPostingCodeTotals.Item(0), 2) & "</td>")
                        sb.Append("<td align=""right"" class=""total"">" & FormatCurrency(alPostingCodeTotals.Item(1), 2) & "</td>")
                        sb.Append("<td align=""right"" class=""total"">" & FormatCurrency(alPostingCodeTotals.Item(2), 2) & "</td>")

                        sb.Append("</tr>")

                    End If

                    'Posting Code Summary Total end

                    sb.Append("</td></tr></table>")
                    sb.Append("</table>")
                    sb.Append(vbNewLine)

                    ' The fixed header always contains sCur, s30, s60 and s90, so this script sets
                    ' them without the window checks used in the configurable layout.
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
                    ' As in the configurable layout, mHTML is assigned only once the whole page is
                    ' built.
                    mHTML = sb.ToString()

                End If
            Catch ex As Exception
                ' The error is reported through erMsg and False instead of propagating. The
                ' Finally block still logs the elapsed time.
                erMsg = ex.Message
                Return False
            End Try
            ' Reached only when the page was built without an exception, so mHTML holds the new
            ' page.
            Return True
        Catch fault As Exception
            ' Fault records the exception against the same method object before it is rethrown.
            LoggingService.MethodTimeLogger.Fault(method, fault)
            ' Throw without an argument rethrows the same exception with its original stack trace
            ' after the fault is logged.
            Throw
        Finally
            ' Runs on success, on Return False and on rethrow, so every run is timed.
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
#End Region

End Class
