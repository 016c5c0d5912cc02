' Renders one account group of a budget-versus-actual report as HTML table rows and records the
' group's totals on the group object. The single method walks the group's categories and each
' category's accounts. For every account it computes a period and a year-to-date variance and a
' variance percent, sums them into category totals and then into group totals, and writes a detail
' row per account, a total row per category and a total row for the group. When the report
' definition mURD is present, its visible columns decide which cells each row gets and in what
' order, and all-zero rows can be hidden. Otherwise a fixed column sequence is written, and
' mVarianceType decides how many variance cells appear. HTML is only ever appended to, so content
' already in it is kept, and the caller reads the Grand totals from PrimObj after the call.
Imports Common_Objects

Partial Public Class BudgetComparisonReportAltSort
    Inherits CommonClasses.ReportBase

#Region "Private Methods"

    ''' <summary>
    ''' Appends one account group to HTML as table rows: a bold group heading, then for each
    ''' category a heading, one row per account and a total row, then a group total row. The
    ''' group's grand totals are written back onto PrimObj. totColumnCount sets the colspan of
    ''' full-width rows. Returns True on success. It returns False, with erMsg set, only when
    ''' the fixed-layout path throws.
    ''' </summary>
    Private Function AddPrimaryObjSection(
        ByRef PrimObj As Common_Objects.PrimaryType,
        ByRef HTML As System.Text.StringBuilder,
        ByVal col1Width As String,
        ByVal standardColWid As String,
        ByVal totColumnCount As Integer,
        ByRef dt As DataTable,
        ByRef arColumns As ArrayList,
        ByVal bContainsAccount As Boolean,
        ByVal bContainsPeriod As Boolean,
        ByVal bContainsYTD As Boolean,
        ByRef erMsg As String) As Boolean
        ' With a report definition, mURD supplies the visible columns, their order and the
        ' zero-hiding setting. Without one, a fixed column layout is written and every
        ' category and account is shown. Exceptions on this path are not caught here; they
        ' reach the caller and erMsg is left unchanged.
        If mURD IsNot Nothing Then
            ' Sign switch for every amount below. When True, actuals are negated before
            ' display and the variance is the negated actual minus the budget. When False,
            ' actuals show as stored and the variance starts as actual minus budget.
            Dim blnLiabilitiesToCreditSide As Boolean = False
            ' The group heading is a single bold cell spanning totColumnCount columns, so its
            ' width follows the count the caller passes, not the length of mURD's column list.
            HTML.Append("<tr>")
            HTML.Append("<td align=""left"" colspan=""")
            HTML.Append(totColumnCount)
            HTML.Append(""">")
            HTML.Append("<b>")
            HTML.Append(PrimObj.Name)
            HTML.Append("</b>")
            HTML.Append("</td>")
            HTML.Append("</tr>")
            ' Group-level accumulators. They are filled only from categories that are shown, at
            ' the end of each category block, and are copied onto PrimObj after the category loop.
            Dim decPrimGrandActualTotal As Decimal = 0
            Dim decPrimGrandBudgetTotal As Decimal = 0
            Dim decPrimGrandVarianceTotal As Decimal = 0
            Dim decPrimGrandYTDActualTotal As Decimal = 0
            Dim decPrimGrandYTDBudgetTotal As Decimal = 0
            Dim decPrimGrandYTDVarianceTotal As Decimal = 0
            ' The annual budget total has no variance or percent of its own. It feeds the
            ' AnnualBudget and RemainingBudget cells of the group row.
            Dim decPrimGrandAnnualBudgetTotal As Decimal = 0
            ' These are reused across account rows, category totals and the group total. Every
            ' use recomputes the value before formatting it, so nothing carries over from one
            ' row to the next.
            Dim decVariancePercent As Decimal = 0
            Dim strVariancePercent As String = ""
            ' decYTDVariance is the YTD counterpart of the per-row decVar. Unlike decVar it is
            ' declared outside the account loop, so each row must overwrite it before it is added
            ' to a total or printed.
            Dim decYTDVariance As Decimal = 0
            Dim decYTDVariancePercent As Decimal = 0
            ' The YTD percent text is kept apart from the period text because both can appear in
            ' the same row, in either order, and each must still hold its own value when its cell
            ' is written.
            Dim strYTDVariancePercent As String = ""
            ' Holds the most recent non-blank column type. Blank spacer cells borrow it for
            ' their CSS class so they match the column to their left.
            Dim varColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
            ' Categories are handled in the order PrimObj.Categories yields them. Each category's
            ' accumulators start at zero just below, so no sums leak from one category into the
            ' next.
            For Each Cat As Category In PrimObj.Categories
                Dim decCatActualTotal As Decimal = 0
                Dim decCatBudgetTotal As Decimal = 0
                Dim decCatVarianceTotal As Decimal = 0
                Dim decCatYTDActualTotal As Decimal = 0
                Dim decCatYTDBudgetTotal As Decimal = 0
                Dim decCatYTDVarianceTotal As Decimal = 0
                ' Category accumulators hold stored-sign sums. They feed the category total row
                ' and are then folded into the group accumulators.
                Dim decCatAnnualBudgetTotal As Decimal = 0

                ' strHeader collects the heading cells before anything is appended, because
                ' whether the heading row is written at all depends on finding an Accounts column
                ' during the same pass.
                Dim strHeader As String = ""
                ' Set only when the column walk meets an Accounts column, which is the one place
                ' the category name can go.
                Dim blnAddHeader As Boolean = False
                ' Decides whether anything at all is written for this category: heading, rows,
                ' total row, spacer and group contribution.
                Dim blnAddCategory As Boolean = False
                ' Pre-scan: a category is printed only if at least one of its accounts would
                ' be printed. This field list must stay identical to the filter on the account
                ' loop below. Otherwise a heading could appear with no rows under it, or rows
                ' could be dropped from a shown category. A category with no child accounts is
                ' never printed on this path, even with HideZeroBalances off, because this
                ' loop body never runs.
                For Each acct As ReportAccount In Cat.ChildAccounts
                    ' VB's Or does not short-circuit, so every field is read even after a
                    ' nonzero one is found.
                    If acct.AnnualBudget <> 0 Or
                       acct.Budgeted <> 0 Or
                       acct.CalculatedTotal <> 0 Or
                       acct.PriorPeriodTotal <> 0 Or
                       acct.PriorTotal <> 0 Or
                       acct.Total <> 0 Or
                       acct.YTDBudgeted <> 0 Or
                       acct.YTDTotal <> 0 Or
                       mURD.HideZeroBalances = False Then
                        ' One qualifying account is enough, so the scan stops here. The per-row
                        ' filtering is done again in the second loop below.
                        blnAddCategory = True
                        Exit For
                    End If
                Next
                ' When no account qualifies, the whole category is skipped. It gets no heading, no
                ' rows, no total row, no spacer row and adds nothing to the group totals.
                If blnAddCategory = True Then
                    ' The heading row has one cell per visible column so it lines up with the
                    ' account rows. Only the Accounts column gets the category name; the
                    ' others get a nonbreaking space.
                    varColumnType = UserReportDefinition.ColumnTypes.Blank
                    ' URDVisibleColumns is walked here and again for every detail row and total
                    ' row. It must yield the same columns in the same order each time, or the
                    ' cells of different rows will not line up.
                    For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            varColumnType = col.ColumnType
                        End If
                        If col.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonAccounts Then
                            blnAddHeader = True
                            ' The category name is underlined. The cell's class is the bare column
                            ' type name, without the Amount prefix that the detail cells get.
                            strHeader &= "<td class=""" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """><u>" & Cat.CategoryName & "</u></td>"
                        Else
                            ' Non-Accounts heading cells use the carried-over type name as their
                            ' class, with no Amount prefix, so the stylesheet rule for the bare
                            ' type name styles them.
                            strHeader &= "<td class=""" & varColumnType.ToString.ToString & """ align=""" & col.TextAlign & """>&nbsp;</td>"
                        End If
                    Next
                    ' If no Accounts column is visible there is nowhere to put the category
                    ' name, so the heading row is left out.
                    If blnAddHeader = True Then
                        HTML.Append("<tr>")
                        HTML.Append(strHeader)
                        HTML.Append("</tr>")
                        ' CR LF only breaks lines in the generated source; browsers ignore it.
                        HTML.Append(Chr(13) & Chr(10))
                    End If
                    ' Second pass over the same accounts. This pass writes the rows and builds the
                    ' category sums.
                    For Each acct As ReportAccount In Cat.ChildAccounts
                        ' decVar is this row's period variance. It is added to the category sum
                        ' and also printed in the PeriodVariance cell, so both must see the same
                        ' value.
                        Dim decVar As Decimal = 0
                        ' Same test as the pre-scan. Inside a shown category, accounts whose
                        ' eight values are all zero are skipped when HideZeroBalances is on,
                        ' and they add nothing to any total.
                        If acct.AnnualBudget <> 0 Or
                           acct.Budgeted <> 0 Or
                           acct.CalculatedTotal <> 0 Or
                           acct.PriorPeriodTotal <> 0 Or
                           acct.PriorTotal <> 0 Or
                           acct.Total <> 0 Or
                           acct.YTDBudgeted <> 0 Or
                           acct.YTDTotal <> 0 Or
                           mURD.HideZeroBalances = False Then
                            ' In the switched branch the variance uses the negated actual and the
                            ' final percent is not negated, so the zero-actual and zero-budget
                            ' cases carry the opposite signs to the other branch. Example: Total
                            ' -80 and Budgeted 100 give decVar -20 and a percent of -0.2.
                            If blnLiabilitiesToCreditSide = True Then
                                decVar = (acct.Total * -1) - acct.Budgeted
                                ' The absolute actual is compared, so Total -100 and Budgeted 100
                                ' count as a match here and give 0%, the same as Total 100 would.
                                If Math.Abs(acct.Total) = acct.Budgeted Then
                                    decVariancePercent = 0
                                ElseIf acct.Total = 0 And acct.Budgeted <> 0 Then
                                    decVariancePercent = -1
                                ElseIf acct.Budgeted = 0 Then
                                    If acct.Total <> 0 Then
                                        decVariancePercent = 1
                                    Else
                                        decVariancePercent = 0
                                    End If
                                Else
                                    ' Example: Total -120 and Budgeted 100 give decVar 20 and ((20
                                    ' × 100) / 100) / 100 = 0.2, shown as 20.00%.
                                    decVariancePercent = ((decVar * 100) / acct.Budgeted) / 100
                                End If
                            Else
                                ' The raw variance is actual minus budget, and the cells show
                                ' it negated, so being under budget is positive. Example:
                                ' Total 80 and Budgeted 100 give decVar -20, and the variance
                                ' cell shows 20.00.
                                decVar = acct.Total - acct.Budgeted
                                ' The special cases are tested first so the division below
                                ' never sees a zero budget, because Decimal division by zero
                                ' throws DivideByZeroException. An actual matching the budget
                                ' gives 0%, a zero actual against a budget gives 100%, and an
                                ' actual with no budget gives -100%.
                                If Math.Abs(acct.Total) = acct.Budgeted Then
                                    decVariancePercent = 0
                                ElseIf acct.Total = 0 And acct.Budgeted <> 0 Then
                                    decVariancePercent = 1
                                ElseIf acct.Budgeted = 0 Then
                                    If acct.Total <> 0 Then
                                        decVariancePercent = -1
                                    Else
                                        decVariancePercent = 0
                                    End If
                                Else
                                    ' Yields the share of the budget left, (Budgeted - Total)
                                    ' / Budgeted, as a fraction for FormatPercent. Example:
                                    ' Total 80 and Budgeted 100 give ((-20 × 100) / 100) / 100
                                    ' × -1 = 0.2, shown "20.00%". Total 120 gives -0.2, shown
                                    ' "(20.00%)".
                                    decVariancePercent = (((decVar * 100) / acct.Budgeted) / 100) * -1
                                End If
                            End If
                            ' Two decimals, a leading zero for values under one, and
                            ' parentheses instead of a minus sign for negatives.
                            strVariancePercent = FormatPercent(decVariancePercent, 2, TriState.True, TriState.True)

                            ' Category totals add the stored, unnegated values. The sign
                            ' switch is applied only when these totals are displayed and when
                            ' they roll into the group totals.
                            decCatActualTotal += acct.Total
                            ' Budgets are never sign-switched in either mode, so the category
                            ' budget total is a plain sum of the shown rows.
                            decCatBudgetTotal += acct.Budgeted
                            ' In both modes this sum equals the category's display-sign actual
                            ' minus its budget. Example: two rows with decVar -20 each give a
                            ' category variance of -40.
                            decCatVarianceTotal += decVar

                            ' The YTD block shares no variables with the period block, so the
                            ' order of the two blocks does not change any result.
                            If blnLiabilitiesToCreditSide = True Then
                                decYTDVariance = (acct.YTDTotal * -1) - acct.YTDBudgeted
                                If Math.Abs(acct.YTDTotal) = acct.YTDBudgeted Then
                                    decYTDVariancePercent = 0
                                ElseIf acct.YTDTotal = 0 And acct.YTDBudgeted <> 0 Then
                                    decYTDVariancePercent = -1
                                ElseIf acct.YTDBudgeted = 0 Then
                                    If acct.YTDTotal <> 0 Then
                                        decYTDVariancePercent = 1
                                    Else
                                        decYTDVariancePercent = 0
                                    End If
                                Else
                                    ' Example: YTDTotal -550 and YTDBudgeted 500 give
                                    ' decYTDVariance 50 and ((50 × 100) / 500) / 100 = 0.1, shown
                                    ' as 10.00%.
                                    decYTDVariancePercent = ((decYTDVariance * 100) / acct.YTDBudgeted) / 100
                                End If
                            Else
                                ' YTD figures follow the same rules as the period figures,
                                ' using YTDTotal and YTDBudgeted.
                                decYTDVariance = acct.YTDTotal - acct.YTDBudgeted
                                If Math.Abs(acct.YTDTotal) = acct.YTDBudgeted Then
                                    decYTDVariancePercent = 0
                                ElseIf acct.YTDTotal = 0 And acct.YTDBudgeted <> 0 Then
                                    decYTDVariancePercent = 1
                                ElseIf acct.YTDBudgeted = 0 Then
                                    If acct.YTDTotal <> 0 Then
                                        decYTDVariancePercent = -1
                                    Else
                                        decYTDVariancePercent = 0
                                    End If
                                Else
                                    ' Example: YTDTotal 450 and YTDBudgeted 500 give
                                    ' decYTDVariance -50, a percent of 0.1 shown as "10.00%",
                                    ' and a YTD variance cell of 50.00.
                                    decYTDVariancePercent = (((decYTDVariance * 100) / acct.YTDBudgeted) / 100) * -1
                                End If
                            End If
                            ' Both percent strings are ready before any cell is written
                            ' because the user may place the columns in any order.
                            strYTDVariancePercent = FormatPercent(decYTDVariancePercent, 2, TriState.True, TriState.True)

                            ' A row is hidden only when all eight of its values are zero, so
                            ' skipping it never changes any category sum. Hiding affects only
                            ' which rows are printed.
                            decCatYTDActualTotal += acct.YTDTotal
                            decCatYTDBudgetTotal += acct.YTDBudgeted
                            decCatYTDVarianceTotal += decYTDVariance
                            ' The annual budget is summed for shown rows only. It has no variance
                            ' and no percent.
                            decCatAnnualBudgetTotal += acct.AnnualBudget

                            ' Detail row: one cell per visible column, chosen by column type, in
                            ' the order mURD lists the columns.
                            HTML.Append("<tr>")
                            ' Reset at the start of each row, so a blank first column gets the
                            ' Blank class rather than the last type from the previous row.
                            varColumnType = UserReportDefinition.ColumnTypes.Blank
                            For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                    varColumnType = col.ColumnType
                                End If
                                Select Case col.ColumnType
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                                        ' The Accounts cell uses the bare type name as its class.
                                        ' The amount cells below add the Amount prefix.
                                        HTML.Append("<td class=""" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        ' The account's own ToString supplies the row label.
                                        HTML.Append(acct.ToString)
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                                        ' Detail amount cells use the class "Amount" plus the
                                        ' column type name, so the stylesheet needs one rule
                                        ' per type.
                                        HTML.Append("<td class=""Amount" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        ' FormatCurrency with two digits uses the current
                                        ' culture's currency symbol, digit grouping and
                                        ' negative-number style.
                                        HTML.Append(FormatCurrency(acct.AnnualBudget, 2))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                                        ' When the YTD actual exceeds the annual budget, the
                                        ' remaining amount goes negative. Example: AnnualBudget
                                        ' 1200 and YTDTotal 1500 give -300, shown in the culture's
                                        ' negative currency format.
                                        HTML.Append("<td class=""Amount" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        ' Remaining budget is the annual budget minus the YTD
                                        ' actual in display sign. Example: AnnualBudget 1200
                                        ' and YTDTotal 450 give 750.00.
                                        HTML.Append(FormatCurrency(acct.AnnualBudget - IIf(blnLiabilitiesToCreditSide = True, acct.YTDTotal * -1, acct.YTDTotal), 2))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                                        HTML.Append("<td class=""Amount" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        ' With the switch off, the cells on a row agree: the shown
                                        ' variance equals the budget minus the shown actual.
                                        ' Example: actual 80.00 and budget 100.00 show a variance
                                        ' of 20.00.
                                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, acct.Total * -1, acct.Total), 2))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                                        HTML.Append("<td class=""Amount" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        ' The period budget is printed as stored in both sign
                                        ' modes.
                                        HTML.Append(FormatCurrency(acct.Budgeted, 2))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                                        HTML.Append("<td class=""Amount" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        ' The displayed variance is budget minus actual, so
                                        ' positive means under budget. Example: Total 120 and
                                        ' Budgeted 100 give decVar 20, which is shown as a
                                        ' negative 20.00.
                                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decVar, decVar * -1), 2))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                                        HTML.Append("<td class=""Amount" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        ' The percent text was formatted earlier in this
                                        ' iteration. With the switch off, its sign follows the
                                        ' same under-budget-is-positive rule as the amount cell.
                                        HTML.Append(strVariancePercent)
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                                        HTML.Append("<td class=""Amount" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, acct.YTDTotal * -1, acct.YTDTotal), 2))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                                        HTML.Append("<td class=""Amount" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        HTML.Append(FormatCurrency(acct.YTDBudgeted, 2))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                                        HTML.Append("<td class=""Amount" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decYTDVariance, decYTDVariance * -1), 2))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                                        HTML.Append("<td class=""Amount" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                        HTML.Append(strYTDVariancePercent)
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.Blank
                                        ' Blank columns get the fixed width
                                        ' standardBlankColWid and the class of the last
                                        ' non-blank column before them.
                                        HTML.Append("<td class=""Amount" & varColumnType.ToString & """ width=""" & Me.standardBlankColWid & """ align=""" & col.TextAlign & """>&nbsp;</td>")
                                    Case Else
                                        ' Column types not handled here still get an empty
                                        ' cell, so the row keeps one cell per visible column.
                                        HTML.Append("<td>&nbsp;</td>")
                                End Select
                            Next
                            ' The row is closed no matter how many cells were written, so an empty
                            ' URDVisibleColumns produces an empty row.
                            HTML.Append("</tr>")
                        End If
                    Next
                    ' The same guards as on the account rows, applied to the category sums,
                    ' keep the division from throwing when the summed budget is zero.
                    If blnLiabilitiesToCreditSide = True Then
                        ' These tests run on the category sums after the account loop, so accounts
                        ' that are shown but offset each other can land in a special case that no
                        ' single account would hit.
                        If Math.Abs(decCatActualTotal) = decCatBudgetTotal Then
                            decVariancePercent = 0
                        ElseIf decCatActualTotal = 0 And decCatBudgetTotal <> 0 Then
                            decVariancePercent = -1
                        ElseIf decCatBudgetTotal = 0 Then
                            If decCatActualTotal <> 0 Then
                                decVariancePercent = 1
                            Else
                                decVariancePercent = 0
                            End If
                        Else
                            ' Example: a category actual of -180, a budget of 150 and a variance
                            ' of 30 give ((30 × 100) / 150) / 100 = 0.2.
                            decVariancePercent = ((decCatVarianceTotal * 100) / decCatBudgetTotal) / 100
                        End If
                    Else
                        ' The category percent comes from the summed variance and the summed
                        ' budget, not from an average of account percents. Example: accounts
                        ' at 80/100 and 30/50 give variance -40 and budget 150, so ((-40 ×
                        ' 100) / 150) / 100 × -1 ≈ 0.2667, shown "26.67%".
                        If Math.Abs(decCatActualTotal) = decCatBudgetTotal Then
                            decVariancePercent = 0
                        ElseIf decCatActualTotal = 0 And decCatBudgetTotal <> 0 Then
                            ' A category whose actuals sum to zero against a nonzero budget shows
                            ' 100.00%, even when individual accounts had offsetting actuals such
                            ' as +50 and -50.
                            decVariancePercent = 1
                        ElseIf decCatBudgetTotal = 0 Then
                            If decCatActualTotal <> 0 Then
                                ' When the budgets cancel to zero but the actuals do not, the
                                ' category shows -100.00% instead of dividing. Example: budgets of
                                ' 100 and -100 with actuals of 30 and 0 give -1.
                                decVariancePercent = -1
                            Else
                                decVariancePercent = 0
                            End If
                        Else
                            decVariancePercent = (((decCatVarianceTotal * 100) / decCatBudgetTotal) / 100) * -1
                        End If
                    End If
                    ' This overwrites the last account's percent text, which is no longer needed
                    ' once the detail rows are written.
                    strVariancePercent = FormatPercent(decVariancePercent, 2, TriState.True, TriState.True)

                    If blnLiabilitiesToCreditSide = True Then
                        If Math.Abs(decCatYTDActualTotal) = decCatYTDBudgetTotal Then
                            decYTDVariancePercent = 0
                        ElseIf decCatYTDActualTotal = 0 And decCatYTDBudgetTotal <> 0 Then
                            decYTDVariancePercent = -1
                        ElseIf decCatYTDBudgetTotal = 0 Then
                            If decCatYTDActualTotal <> 0 Then
                                decYTDVariancePercent = 1
                            Else
                                decYTDVariancePercent = 0
                            End If
                        Else
                            decYTDVariancePercent = ((decCatYTDVarianceTotal * 100) / decCatYTDBudgetTotal) / 100
                        End If
                    Else
                        If Math.Abs(decCatYTDActualTotal) = decCatYTDBudgetTotal Then
                            decYTDVariancePercent = 0
                        ElseIf decCatYTDActualTotal = 0 And decCatYTDBudgetTotal <> 0 Then
                            decYTDVariancePercent = 1
                        ElseIf decCatYTDBudgetTotal = 0 Then
                            If decCatYTDActualTotal <> 0 Then
                                decYTDVariancePercent = -1
                            Else
                                decYTDVariancePercent = 0
                            End If
                        Else
                            ' Example: YTD sums of actual 900, budget 1000 and variance -100 give
                            ' ((-100 × 100) / 1000) / 100 × -1 = 0.1, shown as 10.00%.
                            decYTDVariancePercent = (((decCatYTDVarianceTotal * 100) / decCatYTDBudgetTotal) / 100) * -1
                        End If
                    End If
                    strYTDVariancePercent = FormatPercent(decYTDVariancePercent, 2, TriState.True, TriState.True)

                    ' Category total row: one cell per visible column, mirroring the detail rows
                    ' so the total cells fall under their columns.
                    HTML.Append("<tr>")
                    ' Reset so that a leading blank column gets the Blank class on this row too.
                    varColumnType = UserReportDefinition.ColumnTypes.Blank
                    For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            varColumnType = col.ColumnType
                        End If
                        Select Case col.ColumnType
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                                ' In total rows the Accounts cell uses the class "total" plus
                                ' the type, and the amount cells use "amounttotal" plus the
                                ' type.
                                HTML.Append("<td class=""total" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """><u>Total " & Cat.CategoryName & "</u></td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                                HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                HTML.Append(FormatCurrency(decCatAnnualBudgetTotal, 2))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                                HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                ' Computed the same way as the detail cell, from the stored-sign
                                ' YTD actual sum, negated only under the switch. Example: an
                                ' annual total of 3000 and a YTD actual of 2100 give 900.00.
                                HTML.Append(FormatCurrency(decCatAnnualBudgetTotal - IIf(blnLiabilitiesToCreditSide = True, decCatYTDActualTotal * -1, decCatYTDActualTotal), 2))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                                HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                ' Category sums are in stored sign, so the switch is applied here
                                ' at display time. The group row differs, because its actual sums
                                ' are already switched.
                                HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decCatActualTotal * -1, decCatActualTotal), 2))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                                HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                HTML.Append(FormatCurrency(decCatBudgetTotal, 2))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                                HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                ' Example: with the switch off, a category variance total of -40
                                ' is shown as 40.00.
                                HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decCatVarianceTotal, decCatVarianceTotal * -1), 2))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                                HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                HTML.Append(strVariancePercent)
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                                HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decCatYTDActualTotal * -1, decCatYTDActualTotal), 2))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                                HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                HTML.Append(FormatCurrency(decCatYTDBudgetTotal, 2))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                                HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decCatYTDVarianceTotal, decCatYTDVarianceTotal * -1), 2))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                                HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                                HTML.Append(strYTDVariancePercent)
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.Blank
                                ' Blank cells in total rows use amounttotal plus the last
                                ' non-blank type, in the same pattern as the Amount-plus-type
                                ' classes on detail rows.
                                HTML.Append("<td class=""amounttotal" & varColumnType.ToString & """ width=""" & Me.standardBlankColWid & """ align=""" & col.TextAlign & """>&nbsp;</td>")
                            Case Else
                                HTML.Append("<td>&nbsp;</td>")
                        End Select
                    Next
                    HTML.Append("</tr>")
                    ' Spacer row between categories.
                    HTML.Append("<tr><td>&nbsp;</td></tr>")

                    ' Group actual totals are accumulated already in display sign, so the
                    ' group row prints them without negating again. Budget and variance totals
                    ' stay in stored sign. Multiplying a Decimal by IIf, which returns Object,
                    ' compiles only with Option Strict Off.
                    decPrimGrandActualTotal += (decCatActualTotal * IIf(blnLiabilitiesToCreditSide = True, -1, 1))
                    decPrimGrandBudgetTotal += decCatBudgetTotal
                    decPrimGrandVarianceTotal += decCatVarianceTotal
                    decPrimGrandYTDActualTotal += (decCatYTDActualTotal * IIf(blnLiabilitiesToCreditSide = True, -1, 1))
                    decPrimGrandYTDBudgetTotal += decCatYTDBudgetTotal
                    decPrimGrandYTDVarianceTotal += decCatYTDVarianceTotal
                    decPrimGrandAnnualBudgetTotal += decCatAnnualBudgetTotal
                End If
            Next
            ' The totals are stored on PrimObj so the caller can read them after the call.
            ' Categories hidden as all zero contribute nothing to them.
            PrimObj.GrandActualTotal = decPrimGrandActualTotal
            PrimObj.GrandBudgetTotal = decPrimGrandBudgetTotal
            PrimObj.GrandVarianceTotal = decPrimGrandVarianceTotal
            PrimObj.GrandYTDActualTotal = decPrimGrandYTDActualTotal
            PrimObj.GrandYTDBudgetTotal = decPrimGrandYTDBudgetTotal
            PrimObj.GrandYTDVarianceTotal = decPrimGrandYTDVarianceTotal
            PrimObj.GrandAnnualBudgetTotal = decPrimGrandAnnualBudgetTotal

            ' The tests use the group actual sum, which is already in display sign. They look only
            ' at its absolute value or whether it is zero, so the sign mode does not change which
            ' case is picked.
            If blnLiabilitiesToCreditSide = True Then
                If Math.Abs(decPrimGrandActualTotal) = decPrimGrandBudgetTotal Then
                    decVariancePercent = 0
                ElseIf decPrimGrandActualTotal = 0 And decPrimGrandBudgetTotal <> 0 Then
                    decVariancePercent = -1
                ElseIf decPrimGrandBudgetTotal = 0 Then
                    If decPrimGrandActualTotal <> 0 Then
                        decVariancePercent = 1
                    Else
                        decVariancePercent = 0
                    End If
                Else
                    ' Example: a group variance of 30 on a budget of 300 gives ((30 × 100) / 300)
                    ' / 100 = 0.1.
                    decVariancePercent = ((decPrimGrandVarianceTotal * 100) / decPrimGrandBudgetTotal) / 100
                End If
            Else
                If Math.Abs(decPrimGrandActualTotal) = decPrimGrandBudgetTotal Then
                    decVariancePercent = 0
                ElseIf decPrimGrandActualTotal = 0 And decPrimGrandBudgetTotal <> 0 Then
                    decVariancePercent = 1
                ElseIf decPrimGrandBudgetTotal = 0 Then
                    If decPrimGrandActualTotal <> 0 Then
                        decVariancePercent = -1
                    Else
                        decVariancePercent = 0
                    End If
                Else
                    ' Example: a group variance of -60 on a budget of 400 gives ((-60 × 100) /
                    ' 400) / 100 × -1 = 0.15, shown as 15.00%.
                    decVariancePercent = (((decPrimGrandVarianceTotal * 100) / decPrimGrandBudgetTotal) / 100) * -1
                End If
            End If
            ' The period string must be formatted here, before decVariancePercent is reused
            ' for the YTD figure below.
            strVariancePercent = FormatPercent(decVariancePercent, 2, TriState.True, TriState.True)

            ' The YTD group percent reuses decVariancePercent, and its formatted result goes
            ' to strYTDVariancePercent.
            If blnLiabilitiesToCreditSide = True Then
                If Math.Abs(decPrimGrandYTDActualTotal) = decPrimGrandYTDBudgetTotal Then
                    decVariancePercent = 0
                ElseIf decPrimGrandYTDActualTotal = 0 And decPrimGrandYTDBudgetTotal <> 0 Then
                    decVariancePercent = -1
                ElseIf decPrimGrandYTDBudgetTotal = 0 Then
                    If decPrimGrandYTDActualTotal <> 0 Then
                        decVariancePercent = 1
                    Else
                        decVariancePercent = 0
                    End If
                Else
                    decVariancePercent = ((decPrimGrandYTDVarianceTotal * 100) / decPrimGrandYTDBudgetTotal) / 100
                End If
            Else
                If Math.Abs(decPrimGrandYTDActualTotal) = decPrimGrandYTDBudgetTotal Then
                    decVariancePercent = 0
                ElseIf decPrimGrandYTDActualTotal = 0 And decPrimGrandYTDBudgetTotal <> 0 Then
                    decVariancePercent = 1
                ElseIf decPrimGrandYTDBudgetTotal = 0 Then
                    If decPrimGrandYTDActualTotal <> 0 Then
                        decVariancePercent = -1
                    Else
                        decVariancePercent = 0
                    End If
                Else
                    ' Example: a YTD group variance of 200 on a budget of 1000 gives -0.2, shown
                    ' as (20.00%) because negatives get parentheses.
                    decVariancePercent = (((decPrimGrandYTDVarianceTotal * 100) / decPrimGrandYTDBudgetTotal) / 100) * -1
                End If
            End If
            strYTDVariancePercent = FormatPercent(decVariancePercent, 2, TriState.True, TriState.True)

            ' Group total row, built with the same column walk and reset as the category total
            ' row.
            HTML.Append("<tr>")
            varColumnType = UserReportDefinition.ColumnTypes.Blank
            For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                    varColumnType = col.ColumnType
                End If
                Select Case col.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' The group label is bold and uses the same total class prefix as the
                        ' category total label.
                        HTML.Append("<td class=""total" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """><b>Total " & PrimObj.Name & "</b></td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency(decPrimGrandAnnualBudgetTotal, 2))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        ' Example: an annual total of 12,000 and a YTD actual total of 4,500
                        ' leave 7,500.00.
                        HTML.Append(FormatCurrency(decPrimGrandAnnualBudgetTotal - IIf(blnLiabilitiesToCreditSide = True, decPrimGrandYTDActualTotal, decPrimGrandYTDActualTotal), 2))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        ' Printed without applying the switch, because the group actual sum was
                        ' accumulated in display sign.
                        HTML.Append(FormatCurrency(decPrimGrandActualTotal, 2))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency(decPrimGrandBudgetTotal, 2))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        ' The group variance sum stays in stored sign, so the switch is applied
                        ' here. With the switch off, a group variance of -60 shows as 60.00.
                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decPrimGrandVarianceTotal, decPrimGrandVarianceTotal * -1), 2))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(strVariancePercent)
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        ' The YTD actual group sum is also already in display sign and is printed
                        ' as it stands.
                        HTML.Append(FormatCurrency(decPrimGrandYTDActualTotal, 2))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency(decPrimGrandYTDBudgetTotal, 2))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decPrimGrandYTDVarianceTotal, decPrimGrandYTDVarianceTotal * -1), 2))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """>")
                        HTML.Append(strYTDVariancePercent)
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.Blank
                        HTML.Append("<td class=""amounttotal" & varColumnType.ToString & """ width=""" & Me.standardBlankColWid & """ align=""" & col.TextAlign & """>&nbsp;</td>")
                    Case Else
                        HTML.Append("<td>&nbsp;</td>")
                End Select
            Next
            HTML.Append("</tr>")
            ' The closing spacer spans all columns so the next group starts on a full-width
            ' blank row.
            HTML.Append("<tr><td colspan=""" & totColumnCount & """>&nbsp;</td></tr>")
        Else
            ' Fixed layout: name, period actual, period budget, variance cells per
            ' mVarianceType, a spacer, YTD actual, YTD budget, variance cells, and annual
            ' budget. Any exception is caught, its message goes to erMsg and the method
            ' returns False. Rows already appended stay in HTML.
            Try
                ' A separate sign flag for the fixed layout, driving the same sign rules as in the
                ' definition-driven branch.
                Dim blnLiabilitiesToCreditSide As Boolean = False
                ' The group heading is built as in the other path: one bold cell spanning
                ' totColumnCount columns.
                HTML.Append("<tr>")
                HTML.Append("<td align=""left"" colspan=""" & totColumnCount & """>")
                HTML.Append("<b>")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b>")
                HTML.Append("</td>")
                HTML.Append("</tr>")
                ' Unlike the other path, this one has no separate YTD percent variables, so
                ' decVariancePercent and strVariancePercent serve the period and the YTD figures
                ' in turn.
                Dim decPrimGrandActualTotal As Decimal = 0
                Dim decPrimGrandBudgetTotal As Decimal = 0
                Dim decPrimGrandVarianceTotal As Decimal = 0
                Dim decPrimGrandYTDActualTotal As Decimal = 0
                Dim decPrimGrandYTDBudgetTotal As Decimal = 0
                Dim decPrimGrandYTDVarianceTotal As Decimal = 0
                Dim decPrimGrandAnnualBudgetTotal As Decimal = 0
                Dim decVariancePercent As Decimal = 0
                Dim strVariancePercent As String = ""
                ' Every category produces a heading, its account rows, a total row and a spacer,
                ' even when it has no accounts. An empty category gets a total row of 0.00 amounts
                ' and 0.00% percents, because a zero actual against a zero budget matches the
                ' first test.
                For Each Cat As Category In PrimObj.Categories
                    Dim decCatActualTotal As Decimal = 0
                    Dim decCatBudgetTotal As Decimal = 0
                    Dim decCatVarianceTotal As Decimal = 0
                    Dim decCatYTDActualTotal As Decimal = 0
                    Dim decCatYTDBudgetTotal As Decimal = 0
                    Dim decCatYTDVarianceTotal As Decimal = 0
                    Dim decCatAnnualBudgetTotal As Decimal = 0
                    ' Every category and account is written on this path, because
                    ' HideZeroBalances is not consulted. The category heading spans all
                    ' columns.
                    HTML.Append("<tr><td colspan=""" & totColumnCount & """><u>")
                    HTML.Append(Cat.CategoryName)
                    HTML.Append("</u></td></tr>")
                    ' Each account row is a name cell, the period cells, a spacer, the YTD cells
                    ' and the annual budget. The amount cells are right-aligned and carry no
                    ' class.
                    For Each acct As ReportAccount In Cat.ChildAccounts
                        HTML.Append("<tr>")
                        ' The account name cell has neither a class nor an alignment, unlike the
                        ' amount cells.
                        HTML.Append("<td>")
                        HTML.Append(acct.ToString)
                        HTML.Append("</td>")

                        Dim decVar As Decimal = 0
                        ' Period variance and percent follow the same rules as in the
                        ' definition-driven path.
                        If blnLiabilitiesToCreditSide = True Then
                            decVar = (acct.Total * -1) - acct.Budgeted
                            If Math.Abs(acct.Total) = acct.Budgeted Then
                                decVariancePercent = 0
                            ElseIf acct.Total = 0 And acct.Budgeted <> 0 Then
                                decVariancePercent = -1
                            ElseIf acct.Budgeted = 0 Then
                                If acct.Total <> 0 Then
                                    decVariancePercent = 1
                                Else
                                    decVariancePercent = 0
                                End If
                            Else
                                decVariancePercent = ((decVar * 100) / acct.Budgeted) / 100
                            End If
                        Else
                            decVar = acct.Total - acct.Budgeted
                            If Math.Abs(acct.Total) = acct.Budgeted Then
                                decVariancePercent = 0
                            ElseIf acct.Total = 0 And acct.Budgeted <> 0 Then
                                decVariancePercent = 1
                            ElseIf acct.Budgeted = 0 Then
                                If acct.Total <> 0 Then
                                    decVariancePercent = -1
                                Else
                                    decVariancePercent = 0
                                End If
                            Else
                                ' Example: Total 130 and Budgeted 100 give decVar 30, a percent of
                                ' -0.3 shown as (30.00%), and a variance cell of -30.00 in the
                                ' culture's negative format.
                                decVariancePercent = (((decVar * 100) / acct.Budgeted) / 100) * -1
                            End If
                        End If
                        ' Formatted now because decVariancePercent is overwritten by the YTD
                        ' calculation later in the same row.
                        strVariancePercent = FormatPercent(decVariancePercent, 2, TriState.True, TriState.True)

                        decCatActualTotal += acct.Total
                        decCatBudgetTotal += acct.Budgeted
                        ' This must run before decVar is overwritten with the YTD variance
                        ' further down, or the period variance would be lost from the category
                        ' total.
                        decCatVarianceTotal += decVar
                        HTML.Append("<td align=""right"">")
                        ' Actual and budget are written before the variance cells, so the period
                        ' block reads actual, budget, variance.
                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, acct.Total * -1, acct.Total), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(acct.Budgeted, 2))
                        HTML.Append("</td>")
                        ' Amount writes one variance cell, Percent writes one, and Both writes
                        ' two, amount then percent. The row's cell count therefore depends on
                        ' this setting.
                        Select Case mVarianceType
                            Case VarianceTypes.Amount
                                HTML.Append("<td align=""right"">")
                                ' Example: with the switch off, decVar -20 prints as 20.00.
                                HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decVar, decVar * -1), 2))
                                HTML.Append("</td>")
                            Case VarianceTypes.Percent
                                HTML.Append("<td align=""right"">")
                                HTML.Append(strVariancePercent)
                                HTML.Append("</td>")
                            Case VarianceTypes.Both
                                ' Both writes the amount first and the percent second.
                                HTML.Append("<td align=""right"">")
                                HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decVar, decVar * -1), 2))
                                HTML.Append("</td>")
                                HTML.Append("<td align=""right"">")
                                HTML.Append(strVariancePercent)
                                HTML.Append("</td>")
                        End Select

                        ' Spacer between the period block and the YTD block.
                        HTML.Append("<td>&nbsp;</td>")

                        If blnLiabilitiesToCreditSide = True Then
                            ' decVar and decVariancePercent now take the YTD figures. The
                            ' period cells were already appended, so nothing written earlier
                            ' changes.
                            decVar = (acct.YTDTotal * -1) - acct.YTDBudgeted
                            If Math.Abs(acct.YTDTotal) = acct.YTDBudgeted Then
                                decVariancePercent = 0
                            ElseIf acct.YTDTotal = 0 And acct.YTDBudgeted <> 0 Then
                                decVariancePercent = -1
                            ElseIf acct.YTDBudgeted = 0 Then
                                If acct.YTDTotal <> 0 Then
                                    decVariancePercent = 1
                                Else
                                    decVariancePercent = 0
                                End If
                            Else
                                ' Example: YTDTotal -600 and YTDBudgeted 500 give decVar 100 and
                                ' ((100 × 100) / 500) / 100 = 0.2.
                                decVariancePercent = ((decVar * 100) / acct.YTDBudgeted) / 100
                            End If
                        Else
                            decVar = acct.YTDTotal - acct.YTDBudgeted
                            If Math.Abs(acct.YTDTotal) = acct.YTDBudgeted Then
                                decVariancePercent = 0
                            ElseIf acct.YTDTotal = 0 And acct.YTDBudgeted <> 0 Then
                                decVariancePercent = 1
                            ElseIf acct.YTDBudgeted = 0 Then
                                ' Example: YTDTotal 300 and YTDBudgeted 0 reach this test and give
                                ' -1, shown as (100.00%), with no division.
                                If acct.YTDTotal <> 0 Then
                                    decVariancePercent = -1
                                Else
                                    decVariancePercent = 0
                                End If
                            Else
                                decVariancePercent = (((decVar * 100) / acct.YTDBudgeted) / 100) * -1
                            End If
                        End If
                        ' Formatted after the YTD percent is computed, replacing the period text
                        ' that the period cells have already used.
                        strVariancePercent = FormatPercent(decVariancePercent, 2, TriState.True, TriState.True)


                        ' The YTD sums are updated before the YTD cells are written. The order
                        ' does not matter for the output, because the cells use the account's own
                        ' values.
                        decCatYTDActualTotal += acct.YTDTotal
                        decCatYTDBudgetTotal += acct.YTDBudgeted
                        ' At this point decVar holds the YTD variance, so the YTD category sum
                        ' receives the YTD figure.
                        decCatYTDVarianceTotal += decVar
                        HTML.Append("<td align=""right"">")
                        ' The YTD actual uses the same display sign as the period actual.
                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, acct.YTDTotal * -1, acct.YTDTotal), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(acct.YTDBudgeted, 2))
                        HTML.Append("</td>")
                        ' A second variance block with the same mVarianceType choice, so the YTD
                        ' block has as many cells as the period block.
                        Select Case mVarianceType
                            Case VarianceTypes.Amount
                                HTML.Append("<td align=""right"">")
                                HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decVar, decVar * -1), 2))
                                HTML.Append("</td>")
                            Case VarianceTypes.Percent
                                HTML.Append("<td align=""right"">")
                                HTML.Append(strVariancePercent)
                                HTML.Append("</td>")
                            Case VarianceTypes.Both
                                HTML.Append("<td align=""right"">")
                                HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decVar, decVar * -1), 2))
                                HTML.Append("</td>")
                                HTML.Append("<td align=""right"">")
                                HTML.Append(strVariancePercent)
                                HTML.Append("</td>")
                        End Select
                        HTML.Append("<td align=""right"">")
                        ' The annual budget is the last cell of the row and has no variance
                        ' companion.
                        HTML.Append(FormatCurrency(acct.AnnualBudget, 2))
                        HTML.Append("</td>")
                        ' Summed after its cell is written. The order does not matter, since the
                        ' cell uses the account's own value.
                        decCatAnnualBudgetTotal += acct.AnnualBudget
                        HTML.Append("</tr>")
                    Next
                    ' The category total row repeats the account row layout, with the class
                    ' "total".
                    HTML.Append("<tr><td class=""total""><u>Total ")
                    HTML.Append(Cat.CategoryName)
                    HTML.Append("</u></td>")
                    HTML.Append(Chr(13) & Chr(10))
                    ' Category total cells carry the class total and right alignment. The actual
                    ' is switched at display time, as in the other path's category row.
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decCatActualTotal * -1, decCatActualTotal), 2))
                    HTML.Append("</td>")
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(decCatBudgetTotal, 2))
                    HTML.Append("</td>")
                    ' The percent is computed between the budget cell and the variance cells, from
                    ' the sums finished in the account loop.
                    If blnLiabilitiesToCreditSide = True Then
                        If Math.Abs(decCatActualTotal) = decCatBudgetTotal Then
                            decVariancePercent = 0
                        ElseIf decCatActualTotal = 0 And decCatBudgetTotal <> 0 Then
                            decVariancePercent = -1
                        ElseIf decCatBudgetTotal = 0 Then
                            If decCatActualTotal <> 0 Then
                                decVariancePercent = 1
                            Else
                                decVariancePercent = 0
                            End If
                        Else
                            ' Example: sums of actual -90, budget 100 and variance -10 give ((-10
                            ' × 100) / 100) / 100 = -0.1, shown as (10.00%).
                            decVariancePercent = ((decCatVarianceTotal * 100) / decCatBudgetTotal) / 100
                        End If
                    Else
                        If Math.Abs(decCatActualTotal) = decCatBudgetTotal Then
                            decVariancePercent = 0
                        ElseIf decCatActualTotal = 0 And decCatBudgetTotal <> 0 Then
                            decVariancePercent = 1
                        ElseIf decCatBudgetTotal = 0 Then
                            If decCatActualTotal <> 0 Then
                                decVariancePercent = -1
                            Else
                                decVariancePercent = 0
                            End If
                        Else
                            ' Example: an actual of 450 against a budget of 500 with a variance of
                            ' -50 reaches this line and gives 0.1, shown as 10.00%.
                            decVariancePercent = (((decCatVarianceTotal * 100) / decCatBudgetTotal) / 100) * -1
                        End If
                    End If
                    strVariancePercent = FormatPercent(decVariancePercent, 2, TriState.True, TriState.True)
                    ' The same mVarianceType choice as on the account rows, so the total cells
                    ' stay under the account columns.
                    Select Case mVarianceType
                        Case VarianceTypes.Amount
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decCatVarianceTotal, decCatVarianceTotal * -1), 2))
                            HTML.Append("</td>")
                        Case VarianceTypes.Percent
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(strVariancePercent)
                            HTML.Append("</td>")
                        Case VarianceTypes.Both
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decCatVarianceTotal, decCatVarianceTotal * -1), 2))
                            HTML.Append("</td>")
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(strVariancePercent)
                            HTML.Append("</td>")
                    End Select

                    ' A spacer cell matching the one in each account row.
                    HTML.Append("<td>&nbsp;</td>")

                    ' The YTD sums are displayed with the same sign rules as the period sums.
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decCatYTDActualTotal * -1, decCatYTDActualTotal), 2))
                    HTML.Append("</td>")
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(decCatYTDBudgetTotal, 2))
                    HTML.Append("</td>")
                    ' decVariancePercent and strVariancePercent are reused for the YTD total.
                    ' The period cells for this row have already been appended.
                    If blnLiabilitiesToCreditSide = True Then
                        If Math.Abs(decCatYTDActualTotal) = decCatYTDBudgetTotal Then
                            decVariancePercent = 0
                        ElseIf decCatYTDActualTotal = 0 And decCatYTDBudgetTotal <> 0 Then
                            decVariancePercent = -1
                        ElseIf decCatYTDBudgetTotal = 0 Then
                            If decCatYTDActualTotal <> 0 Then
                                decVariancePercent = 1
                            Else
                                decVariancePercent = 0
                            End If
                        Else
                            decVariancePercent = ((decCatYTDVarianceTotal * 100) / decCatYTDBudgetTotal) / 100
                        End If
                    Else
                        If Math.Abs(decCatYTDActualTotal) = decCatYTDBudgetTotal Then
                            decVariancePercent = 0
                        ElseIf decCatYTDActualTotal = 0 And decCatYTDBudgetTotal <> 0 Then
                            decVariancePercent = 1
                        ElseIf decCatYTDBudgetTotal = 0 Then
                            If decCatYTDActualTotal <> 0 Then
                                decVariancePercent = -1
                            Else
                                decVariancePercent = 0
                            End If
                        Else
                            ' Example: YTD sums of actual 1100, budget 1000 and variance 100 give
                            ' -0.1, shown as (10.00%).
                            decVariancePercent = (((decCatYTDVarianceTotal * 100) / decCatYTDBudgetTotal) / 100) * -1
                        End If
                    End If
                    strVariancePercent = FormatPercent(decVariancePercent, 2, TriState.True, TriState.True)
                    Select Case mVarianceType
                        Case VarianceTypes.Amount
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decCatYTDVarianceTotal, decCatYTDVarianceTotal * -1), 2))
                            HTML.Append("</td>")
                        Case VarianceTypes.Percent
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(strVariancePercent)
                            HTML.Append("</td>")
                        Case VarianceTypes.Both
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decCatYTDVarianceTotal, decCatYTDVarianceTotal * -1), 2))
                            HTML.Append("</td>")
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(strVariancePercent)
                            HTML.Append("</td>")
                    End Select

                    ' The annual budget total closes the category row.
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(decCatAnnualBudgetTotal, 2))
                    HTML.Append("</td>")

                    HTML.Append("</tr>")
                    ' The spacer row after each category has a single cell and does not span the
                    ' table.
                    HTML.Append("<tr><td>&nbsp;</td></tr>")

                    ' Same accumulation as the definition-driven path: actual totals enter in
                    ' display sign, and budget and variance totals stay in stored sign.
                    decPrimGrandActualTotal += (decCatActualTotal * IIf(blnLiabilitiesToCreditSide = True, -1, 1))
                    decPrimGrandBudgetTotal += decCatBudgetTotal
                    decPrimGrandVarianceTotal += decCatVarianceTotal
                    decPrimGrandYTDActualTotal += (decCatYTDActualTotal * IIf(blnLiabilitiesToCreditSide = True, -1, 1))
                    decPrimGrandYTDBudgetTotal += decCatYTDBudgetTotal
                    decPrimGrandYTDVarianceTotal += decCatYTDVarianceTotal
                    decPrimGrandAnnualBudgetTotal += decCatAnnualBudgetTotal
                Next
                ' The totals are written to PrimObj before the group row is built. If a later step
                ' throws, these values are already set while erMsg reports the failure.
                PrimObj.GrandActualTotal = decPrimGrandActualTotal
                PrimObj.GrandBudgetTotal = decPrimGrandBudgetTotal
                PrimObj.GrandVarianceTotal = decPrimGrandVarianceTotal
                PrimObj.GrandYTDActualTotal = decPrimGrandYTDActualTotal
                PrimObj.GrandYTDBudgetTotal = decPrimGrandYTDBudgetTotal
                PrimObj.GrandYTDVarianceTotal = decPrimGrandYTDVarianceTotal
                PrimObj.GrandAnnualBudgetTotal = decPrimGrandAnnualBudgetTotal
                ' Group total row: the label cell has no class, and the amount cells use
                ' grandtotal.
                HTML.Append("<tr>")
                HTML.Append("<td><b>Total ")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b></td>")
                ' The group row uses the class "grandtotal". Actual totals are printed as
                ' accumulated, without a second sign flip.
                HTML.Append("<td class=""grandtotal"" align=""right"">")
                HTML.Append(FormatCurrency(decPrimGrandActualTotal, 2))
                HTML.Append("</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">")
                HTML.Append(FormatCurrency(decPrimGrandBudgetTotal, 2))
                HTML.Append("</td>")
                ' As in the other path, the group actual sum is already in display sign, and the
                ' Abs and zero tests ignore that sign.
                If blnLiabilitiesToCreditSide = True Then
                    If Math.Abs(decPrimGrandActualTotal) = decPrimGrandBudgetTotal Then
                        decVariancePercent = 0
                    ElseIf decPrimGrandActualTotal = 0 And decPrimGrandBudgetTotal <> 0 Then
                        decVariancePercent = -1
                    ElseIf decPrimGrandBudgetTotal = 0 Then
                        If decPrimGrandActualTotal <> 0 Then
                            decVariancePercent = 1
                        Else
                            decVariancePercent = 0
                        End If
                    Else
                        ' Example: a group variance of 50 on a budget of 250 gives ((50 × 100) /
                        ' 250) / 100 = 0.2.
                        decVariancePercent = ((decPrimGrandVarianceTotal * 100) / decPrimGrandBudgetTotal) / 100
                    End If
                Else
                    If Math.Abs(decPrimGrandActualTotal) = decPrimGrandBudgetTotal Then
                        decVariancePercent = 0
                    ElseIf decPrimGrandActualTotal = 0 And decPrimGrandBudgetTotal <> 0 Then
                        decVariancePercent = 1
                    ElseIf decPrimGrandBudgetTotal = 0 Then
                        If decPrimGrandActualTotal <> 0 Then
                            decVariancePercent = -1
                        Else
                            decVariancePercent = 0
                        End If
                    Else
                        ' Example: a group variance of -25 on a budget of 500 gives ((-25 × 100) /
                        ' 500) / 100 × -1 = 0.05, shown as 5.00%.
                        decVariancePercent = (((decPrimGrandVarianceTotal * 100) / decPrimGrandBudgetTotal) / 100) * -1
                    End If
                End If
                strVariancePercent = FormatPercent(decVariancePercent, 2, TriState.True, TriState.True)
                ' The group variance sum is in stored sign, so the switch is applied here when the
                ' amount is displayed.
                Select Case mVarianceType
                    Case VarianceTypes.Amount
                        HTML.Append("<td class=""grandtotal"" align=""right"">")
                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decPrimGrandVarianceTotal, decPrimGrandVarianceTotal * -1), 2))
                        HTML.Append("</td>")
                    Case VarianceTypes.Percent
                        HTML.Append("<td class=""grandtotal"" align=""right"">")
                        HTML.Append(strVariancePercent)
                        HTML.Append("</td>")
                    Case VarianceTypes.Both
                        HTML.Append("<td class=""grandtotal"" align=""right"">")
                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decPrimGrandVarianceTotal, decPrimGrandVarianceTotal * -1), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""grandtotal"" align=""right"">")
                        HTML.Append(strVariancePercent)
                        HTML.Append("</td>")
                End Select
                ' The spacer cell keeps the YTD block under the YTD columns of the account rows.
                HTML.Append("<td>&nbsp;</td>")

                HTML.Append("<td class=""grandtotal"" align=""right"">")
                ' The YTD actual group sum is already in display sign and is printed as it stands.
                HTML.Append(FormatCurrency(decPrimGrandYTDActualTotal, 2))
                HTML.Append("</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">")
                HTML.Append(FormatCurrency(decPrimGrandYTDBudgetTotal, 2))
                HTML.Append("</td>")
                If blnLiabilitiesToCreditSide = True Then
                    If Math.Abs(decPrimGrandYTDActualTotal) = decPrimGrandYTDBudgetTotal Then
                        decVariancePercent = 0
                    ElseIf decPrimGrandYTDActualTotal = 0 And decPrimGrandYTDBudgetTotal <> 0 Then
                        decVariancePercent = -1
                    ElseIf decPrimGrandYTDBudgetTotal = 0 Then
                        If decPrimGrandYTDActualTotal <> 0 Then
                            decVariancePercent = 1
                        Else
                            decVariancePercent = 0
                        End If
                    Else
                        decVariancePercent = ((decPrimGrandYTDVarianceTotal * 100) / decPrimGrandYTDBudgetTotal) / 100
                    End If
                Else
                    If Math.Abs(decPrimGrandYTDActualTotal) = decPrimGrandYTDBudgetTotal Then
                        decVariancePercent = 0
                    ElseIf decPrimGrandYTDActualTotal = 0 And decPrimGrandYTDBudgetTotal <> 0 Then
                        decVariancePercent = 1
                    ElseIf decPrimGrandYTDBudgetTotal = 0 Then
                        If decPrimGrandYTDActualTotal <> 0 Then
                            decVariancePercent = -1
                        Else
                            decVariancePercent = 0
                        End If
                    Else
                        ' Example: a YTD group variance of -300 on a budget of 1200 gives ((-300 ×
                        ' 100) / 1200) / 100 × -1 = 0.25, shown as 25.00%.
                        decVariancePercent = (((decPrimGrandYTDVarianceTotal * 100) / decPrimGrandYTDBudgetTotal) / 100) * -1
                    End If
                End If
                strVariancePercent = FormatPercent(decVariancePercent, 2, TriState.True, TriState.True)
                ' The same variance cell choice as in the earlier blocks, so the group row has the
                ' same shape as the account rows.
                Select Case mVarianceType
                    Case VarianceTypes.Amount
                        HTML.Append("<td class=""grandtotal"" align=""right"">")
                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decPrimGrandYTDVarianceTotal, decPrimGrandYTDVarianceTotal * -1), 2))
                        HTML.Append("</td>")
                    Case VarianceTypes.Percent
                        HTML.Append("<td class=""grandtotal"" align=""right"">")
                        HTML.Append(strVariancePercent)
                        HTML.Append("</td>")
                    Case VarianceTypes.Both
                        HTML.Append("<td class=""grandtotal"" align=""right"">")
                        HTML.Append(FormatCurrency(IIf(blnLiabilitiesToCreditSide = True, decPrimGrandYTDVarianceTotal, decPrimGrandYTDVarianceTotal * -1), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""grandtotal"" align=""right"">")
                        HTML.Append(strVariancePercent)
                        HTML.Append("</td>")
                End Select

                HTML.Append("<td class=""grandtotal"" align=""right"">")
                ' The annual budget group total is the plain sum of the category annual totals.
                HTML.Append(FormatCurrency(decPrimGrandAnnualBudgetTotal, 2))
                HTML.Append("</td>")
                HTML.Append("</tr>")
                ' A closing full-width spacer, the same one the definition-driven path writes.
                HTML.Append("<tr><td colspan=""" & totColumnCount & """>&nbsp;</td></tr>")

            Catch ex As Exception
                ' Only the exception message is passed back to the caller.
                erMsg = ex.Message
                ' Returning False leaves any partial HTML in place. The totals on PrimObj are
                ' updated only if the failure came after they were assigned.
                Return False
            End Try

        End If
        ' Always reached on the definition-driven path, and on the fixed path when nothing
        ' threw.
        Return True
    End Function

#End Region

End Class
