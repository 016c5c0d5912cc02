' Builds the HTML table rows for one top-level group of a budget comparison report: a bold title
' row, then for each category a header, one row per account and a category total row, and finally
' a grand total row for the whole group. AddPrimaryObjSection walks PrimObj.Categories and each
' category's ChildAccounts. It keeps running sums per category, rolls them into group sums, and
' writes those group sums back into PrimObj for the caller. When mURD is set, the cells follow
' mURD.URDVisibleColumns and zero balances can be hidden. Otherwise a fixed cell order is used,
' and mVarianceType decides its variance cells. Both layouts negate actuals for groups whose name
' contains "income" and negate variances for all other groups, and only tr rows are written, so
' the output belongs inside a table the caller opens.
Imports CommonClasses
Imports System.String

Partial Public Class BudgetComparisonReport
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Appends the rows for one group (title, categories with their accounts, category totals,
    ''' grand total) to HTML and writes the grand totals back into PrimObj. It returns True when the
    ''' rows are written. It returns False only when the fixed-layout branch catches an exception,
    ''' and then erMsg holds that exception's message.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As Common_Objects.PrimaryType, _
                                          ByRef HTML As System.Text.StringBuilder, _
                                          ByVal col1Width As String, _
                                          ByVal standardColWid As String, _
                                          ByVal totColumnCount As Integer, _
                                          ByRef dt As DataTable, _
                                          ByRef arColumns As ArrayList, _
                                          ByVal bContainsAccount As Boolean, _
                                          ByVal bContainsPeriod As Boolean, _
                                          ByVal bContainsYTD As Boolean, _
                                           ByRef erMsg As String) As Boolean

        ' mURD picks the layout. When it is set, the columns follow mURD.URDVisibleColumns and
        ' zero balances can be hidden. When it is Nothing, a fixed set of columns is written and
        ' every account is listed. Exceptions in this first branch are not caught here and reach
        ' the caller. In the second branch they become erMsg and a False return.
        If Not (mURD Is Nothing) Then
            'initialize
            Dim bReversal As Boolean = False
            ' Trim and ToLower make the test ignore case and surrounding spaces, so any group name
            ' containing "income", such as "Other Income", reverses the signs of every account and
            ' total in this section.
            If PrimObj.Name.Trim.ToLower.Contains("income") Then
                bReversal = True
            End If

            ' The title row spans totColumnCount columns, so that count has to match the number of
            ' cells each later row writes or the table columns shift.
            HTML.Append("<tr>")
            HTML.Append("<td align=""left"" colspan=""")
            HTML.Append(totColumnCount.ToString)
            HTML.Append(""">")
            HTML.Append("<b>")
            HTML.Append(PrimObj.Name)
            HTML.Append("</b>")
            HTML.Append("</td>")
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)

            ' Group accumulators for this call only. They start at zero here rather than from any
            ' value already held in PrimObj, so calling again for the same group recomputes the
            ' totals instead of adding to them.
            Dim dGrandActualTotal As Decimal = 0
            Dim dGrandBudgetTotal As Decimal = 0
            Dim dGrandVarianceTotal As Decimal = 0
            Dim dGrandYTDActualTotal As Decimal = 0
            Dim dGrandYTDBudgetTotal As Decimal = 0
            Dim dGrandYTDVarianceTotal As Decimal = 0
            Dim dGrandAnnualBudgetTotal As Decimal = 0

            ' Shared scratch values for the period percent cells. Each account row, each category
            ' total and the grand row overwrite them before reading them, so at any point they
            ' hold only the most recent result.
            Dim dVariancePercent As Decimal = 0
            Dim formattedVariancePercent As String = ""
            
            ' The YTD pair is reused the same way through the account and category rows.
            Dim dYTDVariancePercent As Decimal = 0
            Dim formattedYTDVariancePercent As String = ""

            ' Starts as Blank so that blank columns before the first non-blank one get a class
            ' ending in Blank.
            Dim lastColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank

            ' Categories are visited in the order the collection yields them, and their rows
            ' appear in the HTML in that same order, each followed by its own total row.
            For Each cat As Common_Objects.Category In PrimObj.Categories

                'initialize
                Dim dActualTotal As Decimal = 0
                Dim dBudgetTotal As Decimal = 0
                Dim dVarianceTotal As Decimal = 0
                Dim dYTDActualTotal As Decimal = 0
                Dim dYTDBudgetTotal As Decimal = 0
                Dim dYTDVarianceTotal As Decimal = 0
                Dim dAnnualBudgetTotal As Decimal = 0

                ' The header cells are collected first so the whole row can be dropped when no
                ' Accounts column is visible.
                Dim columnHTML As String = ""
                ' allColStarted records whether an Accounts column was met while building the
                ' header. Like dataExists, it is declared inside the loop, so each category starts
                ' with both False.
                Dim allColStarted As Boolean = False
                ' dataExists starts False, so a category with no child accounts is skipped even
                ' when HideZeroBalances is False, because the scan below has no account to test.
                Dim dataExists As Boolean = False

                ' This pre-scan uses the same eight fields as the per-account test below, and it
                ' stops at the first account that would be printed. If one test changes without
                ' the other, a header can appear with no rows under it, or rows can appear with no
                ' header.
                For Each child As Common_Objects.ReportAccount In cat.ChildAccounts

                    'determine if any data exists in the account
                    If child.AnnualBudget <> 0 _
                    Or child.Budgeted <> 0 _
                    Or child.CalculatedTotal <> 0 _
                    Or child.PriorPeriodTotal <> 0 _
                    Or child.PriorTotal <> 0 _
                    Or child.Total <> 0 _
                    Or child.YTDBudgeted <> 0 _
                    Or child.YTDTotal <> 0 _
                    Or mURD.HideZeroBalances = False Then
                        ' When HideZeroBalances is False the very first account already passes
                        ' this test, so the scan costs one step in that mode.
                        dataExists = True
                        Exit For
                    End If

                Next

                ' A category is written only if at least one of its accounts has a nonzero amount,
                ' or zero balances are not being hidden. A category whose accounts are all zero
                ' writes no header, no rows and no total row, and it adds nothing to the grand
                ' totals.
                If dataExists Then

                    ' Reset here so the header row's left-edge blanks get the Blank suffix rather
                    ' than the type carried over from the previous category's grand or total row.
                    lastColumnType = UserReportDefinition.ColumnTypes.Blank
                    ' The header, account, category total and grand rows all iterate this same
                    ' visible column list in the same order, which keeps each row's cells under
                    ' the matching header cells.
                    For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns

                        ' A blank column takes the type of the nearest non-blank column to its
                        ' left for its class name, so a spacer cell gets the styling of the column
                        ' it follows.
                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            ' Example: visible columns Accounts, Blank, PeriodActual, Blank give
                            ' the first blank the suffix BudgetComparisonAccounts and the second
                            ' the suffix BudgetComparisonPeriodActual.
                            lastColumnType = col.ColumnType
                        End If

                        Select Case col.ColumnType
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                                ' The header row is written only when the Accounts column is
                                ' visible. Otherwise the cells collected in columnHTML are dropped
                                ' and the category name does not appear.
                                allColStarted = True
                                ' The underlined category name lands in whatever position the
                                ' Accounts column holds in the visible list, and every other
                                ' column gets a spacer cell in this header.
                                columnHTML &= "<td class=""" & col.ColumnType.ToString & """ align=""" & col.TextAlign & """><u>" & cat.CategoryName & "</u></td>" & vbCrLf
                            Case Else
                                ' Every column other than Accounts gets a non-breaking space, so
                                ' the header row has one cell per visible column.
                                columnHTML &= "<td class=""" & lastColumnType.ToString.ToString & """ align=""" & col.TextAlign & """>&nbsp;</td>" & vbCrLf
                        End Select

                    Next

                    'start display info for the category
                    If allColStarted Then
                        ' The row is appended only now, after the whole column list has been seen,
                        ' because the Accounts column can appear anywhere in the list, including
                        ' last.
                        HTML.Append("<tr>")
                        HTML.Append(columnHTML)
                        HTML.Append("</tr>")
                        HTML.Append(vbCrLf)
                    End If

                    'loop through accounts
                    For Each acct As Common_Objects.ReportAccount In cat.ChildAccounts

                        ' Declared per account and reset to zero. It is summed into dVarianceTotal
                        ' below, so it must hold this account's value on every branch of the
                        ' percent logic.
                        Dim dVariance As Decimal = 0

                        'determine if any data exists in the account
                        If acct.AnnualBudget <> 0 _
                        Or acct.Budgeted <> 0 _
                        Or acct.CalculatedTotal <> 0 _
                        Or acct.PriorPeriodTotal <> 0 _
                        Or acct.PriorTotal <> 0 _
                        Or acct.Total <> 0 _
                        Or acct.YTDBudgeted <> 0 _
                        Or acct.YTDTotal <> 0 _
                        Or mURD.HideZeroBalances = False Then

                            ' For an income group the actual is negated before the budget is
                            ' subtracted, so an actual above budget gives a positive variance that
                            ' is shown unchanged. Example: Total -1200, Budgeted 1000 gives
                            ' variance 1200 - 1000 = 200 and a percent of 200 / 1000 = 0.2, shown
                            ' as 20.00%.
                            If bReversal = True Then
                                dVariance = ((acct.Total * -1) - acct.Budgeted)
                                ' The first test compares the size of the actual with the budget,
                                ' so an actual equal in size to the budget gives 0 percent
                                ' whatever its sign. It runs first, so an account with a zero
                                ' actual and a zero budget stops here and never reaches a
                                ' division.
                                If System.Math.Abs(acct.Total) = acct.Budgeted Then
                                    dVariancePercent = 0
                                ElseIf acct.Total = 0 And acct.Budgeted <> 0 Then
                                    ' A zero actual against a nonzero budget is pinned to -1,
                                    ' which FormatPercent shows as (100.00%).
                                    dVariancePercent = -1
                                ElseIf acct.Budgeted = 0 Then
                                    If acct.Total <> 0 Then
                                        ' With no budget there is nothing to divide by, so a
                                        ' nonzero actual is pinned to 1, shown as 100.00%.
                                        dVariancePercent = 1
                                    Else
                                        dVariancePercent = 0
                                    End If
                                Else
                                    ' Multiplying by 100 and then dividing by 100 cancels out, so
                                    ' the stored value is the plain fraction variance / budget.
                                    ' FormatPercent multiplies by 100 when it builds the string.
                                    dVariancePercent = ((((dVariance * 100) / acct.Budgeted) / 100))
                                End If
                            Else
                                ' For any other group the variance is actual minus budget, and
                                ' both the shown amount and the percent are sign-flipped, so
                                ' spending over budget reads as negative. Example: Total 1200,
                                ' Budgeted 1000 gives variance 200, shown as -200, and a percent
                                ' of -(200 / 1000) = -0.2, shown as (20.00%).
                                dVariance = (acct.Total - acct.Budgeted)
                                If System.Math.Abs(acct.Total) = acct.Budgeted Then
                                    dVariancePercent = 0
                                ElseIf acct.Total = 0 And acct.Budgeted <> 0 Then
                                    ' These guards mirror the income branch with opposite signs. A
                                    ' zero actual on a nonzero budget gives 1, shown as 100.00%,
                                    ' and a nonzero actual with no budget gives -1, shown as
                                    ' (100.00%).
                                    dVariancePercent = 1
                                ElseIf acct.Budgeted = 0 Then
                                    If acct.Total <> 0 Then
                                        dVariancePercent = -1
                                    Else
                                        dVariancePercent = 0
                                    End If
                                Else
                                    dVariancePercent = (((((dVariance * 100) / acct.Budgeted) / 100) * -1))
                                End If
                            End If

                            ' The FormatPercent arguments give two decimals, a leading zero for
                            ' values below one, parentheses around negatives, and the regional
                            ' digit grouping. The string is kept in a variable because the column
                            ' loop below may place it in any position.
                            formattedVariancePercent = FormatPercent(dVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)
                            ' The period sums also take the raw Total, so the negation has to be
                            ' applied again wherever dActualTotal is shown.
                            dActualTotal += acct.Total
                            ' Budgets are summed as given in both kinds of group. Only actuals and
                            ' variances get sign handling, and only at display time or when rolled
                            ' into the grand sums.
                            dBudgetTotal += acct.Budgeted
                            ' dVariance already carries the income negation, so this sum holds the
                            ' internal sign. The display cells then flip it for non-income groups,
                            ' just as they flip each account's variance.
                            dVarianceTotal += dVariance

                            ' The YTD variance follows the same sign and guard rules as the period
                            ' variance, using YTDTotal and YTDBudgeted.
                            Dim dYTDVariance As Decimal = 0
                            If bReversal = True Then
                                dYTDVariance = ((acct.YTDTotal * -1) - acct.YTDBudgeted)
                                If System.Math.Abs(acct.YTDTotal) = acct.YTDBudgeted Then
                                    dYTDVariancePercent = 0
                                ElseIf acct.YTDTotal = 0 And acct.YTDBudgeted <> 0 Then
                                    dYTDVariancePercent = -1
                                ElseIf acct.YTDBudgeted = 0 Then
                                    If acct.YTDTotal <> 0 Then
                                        dYTDVariancePercent = 1
                                    Else
                                        dYTDVariancePercent = 0
                                    End If
                                Else
                                    ' Example for income: YTDTotal -5500 and YTDBudgeted 5000 give
                                    ' 5500 - 5000 = 500 and 500 / 5000 = 0.1, shown as 10.00%.
                                    dYTDVariancePercent = (((dYTDVariance * 100) / acct.YTDBudgeted) / 100)
                                End If
                            Else
                                dYTDVariance = (acct.YTDTotal - acct.YTDBudgeted)
                                If System.Math.Abs(acct.YTDTotal) = acct.YTDBudgeted Then
                                    dYTDVariancePercent = 0
                                ElseIf acct.YTDTotal = 0 And acct.YTDBudgeted <> 0 Then
                                    dYTDVariancePercent = 1
                                ElseIf acct.YTDBudgeted = 0 Then
                                    If acct.YTDTotal <> 0 Then
                                        dYTDVariancePercent = -1
                                    Else
                                        dYTDVariancePercent = 0
                                    End If
                                Else
                                    ' Example for a non-income group: YTDTotal 4000 and
                                    ' YTDBudgeted 5000 give -1000, then -(-1000 / 5000) = 0.2,
                                    ' shown as 20.00%, so spending under budget reads as positive.
                                    dYTDVariancePercent = (((((dYTDVariance * 100) / acct.YTDBudgeted) / 100) * -1))
                                End If
                            End If
                            ' Formatted once per account so that any YTD percent column in the
                            ' row, wherever it sits, shows the same string.
                            formattedYTDVariancePercent = FormatPercent(dYTDVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)

                            ' Category YTD sums take the raw YTDTotal. The income negation is
                            ' applied when the value is shown and when it is added to the grand
                            ' total.
                            dYTDActualTotal += acct.YTDTotal
                            dYTDBudgetTotal += acct.YTDBudgeted
                            dYTDVarianceTotal += dYTDVariance

                            ' The annual budget is summed for every written account and has no
                            ' sign handling in either kind of group.
                            dAnnualBudgetTotal += acct.AnnualBudget

                            ' Each account that passes the data test gets exactly one row, with
                            ' one cell per visible column.
                            HTML.Append("<tr>")

                            ' This is reset for each row so that a blank column at the left edge
                            ' gets the suffix Blank, not the type that ended the previous row.
                            lastColumnType = UserReportDefinition.ColumnTypes.Blank

                            ' The column walk is the same as in the header, so a cell's position
                            ' in this row matches its header position.
                            For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns


                                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                    lastColumnType = col.ColumnType
                                End If

                                Select Case col.ColumnType

                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts

                                        HTML.Append("<td class=""")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' The account's ToString result is the row label in the
                                        ' Accounts column.
                                        HTML.Append(acct.ToString)
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)


                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget

                                        ' Class names are the enum member name with a prefix
                                        ' ("Amount", "total", "amounttotal"), so renaming a
                                        ' ColumnTypes member changes the class names written into
                                        ' the HTML.
                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' The annual budget is shown as stored, with no income
                                        ' negation.
                                        HTML.Append(CurrencyHelper.IFormatCurrency(acct.AnnualBudget, mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)


                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget

                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' The remaining budget is the annual budget less the
                                        ' year-to-date actual with its display sign. Example for
                                        ' income: AnnualBudget 12000 and YTDTotal -4500 give 12000
                                        ' - 4500 = 7500.
                                        HTML.Append(CurrencyHelper.IFormatCurrency(acct.AnnualBudget - IIf(bReversal, acct.YTDTotal * -1, acct.YTDTotal), mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)

                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual

                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' IIf evaluates both of its arguments before it picks one
                                        ' and returns Object. Both branches here are plain
                                        ' arithmetic, so evaluating both does no harm.
                                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, acct.Total * -1, acct.Total), mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)


                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget

                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' Budgets are never negated. Example for income: a Total
                                        ' of -1200 shows as 1200 in the actual column, next to a
                                        ' budget shown as 1000.
                                        HTML.Append(CurrencyHelper.IFormatCurrency(acct.Budgeted, mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)


                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance

                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' The period variance is shown as computed for income and
                                        ' negated for other groups, so it has the same sign as the
                                        ' percent column.
                                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dVariance, dVariance * -1), mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)


                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent

                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' The percent string was built from the same dVariance
                                        ' before the row started, so the amount and percent
                                        ' variance columns describe the same account.
                                        HTML.Append(formattedVariancePercent)
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)


                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual

                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' Uses the same display sign as the period actual column,
                                        ' negated for income and unchanged otherwise.
                                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, acct.YTDTotal * -1, acct.YTDTotal), mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)


                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget

                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' The YTD budget is shown as stored, like the period
                                        ' budget.
                                        HTML.Append(CurrencyHelper.IFormatCurrency(acct.YTDBudgeted, mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)

                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance

                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' Example for a non-income group: a dYTDVariance of -1000
                                        ' shows as 1000, which matches the 20.00% in the YTD
                                        ' percent column.
                                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dYTDVariance, dYTDVariance * -1), mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)


                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent

                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(col.ColumnType.ToString)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">")
                                        ' Built from this account's YTD amounts just before the
                                        ' row started.
                                        HTML.Append(formattedYTDVariancePercent)
                                        HTML.Append("</td>")
                                        HTML.Append(vbCrLf)

                                    ' Only blank cells get an explicit width, taken from
                                    ' standardBlankColWid.
                                    Case UserReportDefinition.ColumnTypes.Blank

                                        ' The class is the Amount prefix plus the type of the
                                        ' nearest non-blank column to the left, or AmountBlank
                                        ' when no non-blank column precedes it in this row.
                                        HTML.Append("<td class=""Amount")
                                        HTML.Append(lastColumnType.ToString)
                                        HTML.Append(""" width=""")
                                        ' The width comes from the class member
                                        ' standardBlankColWid, and the category total and grand
                                        ' rows use the same value for their blank cells.
                                        HTML.Append(standardBlankColWid)
                                        HTML.Append(""" align=""")
                                        HTML.Append(col.TextAlign)
                                        HTML.Append(""">&nbsp;</td>")
                                        HTML.Append(vbCrLf)

                                    ' A column type not handled here gets an empty cell with no
                                    ' class, so the row still has one cell per visible column.
                                    Case Else

                                        HTML.Append("<td>&nbsp;</td>")
                                        HTML.Append(vbCrLf)

                                End Select

                            Next

                            HTML.Append("</tr>")

                        End If
                    Next

                    ' The category percent is worked out again from the summed amounts, not
                    ' averaged from the account percents, and it replaces the last account's
                    ' string. Example for a non-income group: a variance of 100 on a budget of
                    ' 1000 plus a variance of 0 on a budget of 100 gives -(100 / 1100), about
                    ' -0.0909, shown as (9.09%).
                    If bReversal = True Then
                        ' Example for income: a raw actual total of -1200, a budget total of 1000
                        ' and a variance total of 200 fail every guard and give 200 / 1000 = 0.2,
                        ' shown as 20.00%.
                        If System.Math.Abs(dActualTotal) = dBudgetTotal Then
                            dVariancePercent = 0
                        ElseIf dActualTotal = 0 And dBudgetTotal <> 0 Then
                            ' These pinned values match the account rows: -1 for no actual against
                            ' a budget and 1 for an actual with no budget.
                            dVariancePercent = -1
                        ElseIf dBudgetTotal = 0 Then
                            If dActualTotal <> 0 Then
                                dVariancePercent = 1
                            Else
                                dVariancePercent = 0
                            End If
                        Else
                            ' dVarianceTotal is a sum of the per-account variances, so it already
                            ' includes the income negation. dActualTotal and dBudgetTotal enter
                            ' the guard tests with their raw sign.
                            dVariancePercent = ((((dVarianceTotal * 100) / dBudgetTotal) / 100))
                        End If
                    Else
                        If System.Math.Abs(dActualTotal) = dBudgetTotal Then
                            dVariancePercent = 0
                        ElseIf dActualTotal = 0 And dBudgetTotal <> 0 Then
                            ' The non-income pins are the opposite: 1 for no actual against a
                            ' budget and -1 for an actual with no budget.
                            dVariancePercent = 1
                        ElseIf dBudgetTotal = 0 Then
                            If dActualTotal <> 0 Then
                                dVariancePercent = -1
                            Else
                                dVariancePercent = 0
                            End If
                        Else
                            dVariancePercent = (((((dVarianceTotal * 100) / dBudgetTotal) / 100) * -1))
                        End If
                    End If

                    formattedVariancePercent = FormatPercent(dVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)

                    ' The category YTD percent follows the same rules, dividing dYTDVarianceTotal
                    ' by dYTDBudgetTotal after the same guards.
                    If bReversal = True Then
                        If System.Math.Abs(dYTDActualTotal) = dYTDBudgetTotal Then
                            dYTDVariancePercent = 0
                        ElseIf dYTDActualTotal = 0 And dYTDBudgetTotal <> 0 Then
                            dYTDVariancePercent = -1
                        ElseIf dYTDBudgetTotal = 0 Then
                            If dYTDActualTotal <> 0 Then
                                dYTDVariancePercent = 1
                            Else
                                dYTDVariancePercent = 0
                            End If
                        Else
                            ' Example for income: a YTD variance total of 500 on a YTD budget
                            ' total of 5000 gives 0.1, shown as 10.00%.
                            dYTDVariancePercent = (((dYTDVarianceTotal * 100) / dYTDBudgetTotal) / 100)
                        End If
                    Else
                        If System.Math.Abs(dYTDActualTotal) = dYTDBudgetTotal Then
                            dYTDVariancePercent = 0
                        ElseIf dYTDActualTotal = 0 And dYTDBudgetTotal <> 0 Then
                            dYTDVariancePercent = 1
                        ElseIf dYTDBudgetTotal = 0 Then
                            If dYTDActualTotal <> 0 Then
                                dYTDVariancePercent = -1
                            Else
                                dYTDVariancePercent = 0
                            End If
                        Else
                            ' Example for a non-income group: a YTD variance total of -500 on a
                            ' YTD budget total of 5000 gives -(-0.1) = 0.1, shown as 10.00%.
                            dYTDVariancePercent = (((((dYTDVarianceTotal * 100) / dYTDBudgetTotal) / 100) * -1))
                        End If
                    End If
                    formattedYTDVariancePercent = FormatPercent(dYTDVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)

                    ' The category total row reads this category's accumulators, which are set
                    ' back to zero at the top of the category loop.
                    HTML.Append("<tr>")

                    ' Reset again so the total row's left-edge blanks take the Blank suffix and
                    ' not the type that ended the last account row.
                    lastColumnType = UserReportDefinition.ColumnTypes.Blank

                    For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns

                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            lastColumnType = col.ColumnType
                        End If

                        Select Case col.ColumnType

                            Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts

                                ' Total rows use the total prefix for the Accounts cell and
                                ' amounttotal for amount cells, so their styling can differ from
                                ' account rows, which use Amount.
                                HTML.Append("<td class=""total")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                ' The label is Total followed by the category name, underlined
                                ' like the category header.
                                HTML.Append("<u>Total ")
                                HTML.Append(cat.CategoryName)
                                HTML.Append("</u></td>")
                                HTML.Append(vbCrLf)


                            Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget

                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                ' The annual budget total is the plain sum over the accounts that
                                ' passed the data test.
                                HTML.Append(CurrencyHelper.IFormatCurrency(dAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)


                            Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget

                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                ' The remaining budget for the category follows the same rule as
                                ' the account rows: the annual budget total less the
                                ' display-signed YTD actual total.
                                HTML.Append(CurrencyHelper.IFormatCurrency(dAnnualBudgetTotal - IIf(bReversal, dYTDActualTotal * -1, dYTDActualTotal), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)


                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual

                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dActualTotal * -1, dActualTotal), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)


                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                                ' Budget Total '
                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                ' The budget total is shown exactly as summed.
                                HTML.Append(CurrencyHelper.IFormatCurrency(dBudgetTotal, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)


                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                                ' Variance '
                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                ' Example for a non-income group: account variances of 200 and -50
                                ' sum to 150, shown as -150.
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dVarianceTotal, dVarianceTotal * -1), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)


                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                                ' Variance By Percent '
                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                ' Holds the category percent computed just above from the summed
                                ' amounts.
                                HTML.Append(formattedVariancePercent)
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)


                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                                ' YTD Actual '
                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                ' Negated for income because dYTDActualTotal was summed with the
                                ' raw sign.
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dYTDActualTotal * -1, dYTDActualTotal), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)


                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                                ' YTD Budget '
                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                ' The YTD budget total is shown exactly as summed.
                                HTML.Append(CurrencyHelper.IFormatCurrency(dYTDBudgetTotal, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)


                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                                ' YTD Variance '
                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                ' Follows the same flip as the account rows: unchanged for income,
                                ' negated otherwise.
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dYTDVarianceTotal, dYTDVarianceTotal * -1), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)

                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                                ' YTD Variance By Percent '
                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(col.ColumnType.ToString)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">")
                                ' Holds the category YTD percent computed just above.
                                HTML.Append(formattedYTDVariancePercent)
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)


                            Case UserReportDefinition.ColumnTypes.Blank

                                ' Blank cells in total rows take the amounttotal prefix with the
                                ' nearest non-blank column type to the left.
                                HTML.Append("<td class=""amounttotal")
                                HTML.Append(lastColumnType.ToString)
                                HTML.Append(""" width=""")
                                HTML.Append(standardBlankColWid)
                                HTML.Append(""" align=""")
                                HTML.Append(col.TextAlign)
                                HTML.Append(""">&nbsp;</td>")
                                HTML.Append(vbCrLf)

                            Case Else

                                ' An unhandled column type again gets an empty unclassed cell, so
                                ' the total row keeps one cell per visible column.
                                HTML.Append("<td>&nbsp;</td>")
                                HTML.Append(vbCrLf)

                        End Select

                    Next

                    ' Closes the category total row. The category's accumulators are read only up
                    ' to this point and then rolled into the grand sums below.
                    HTML.Append("</tr>")
                    HTML.Append(vbCrLf)

                    ' A single-cell spacer row follows each category total and does not span the
                    ' table.
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    HTML.Append(vbCrLf)

                    ' Category actual totals are summed with the raw sign of acct.Total, but the
                    ' grand actual totals take the display sign here, so an income group's grand
                    ' actuals are already negated. That is why the grand rows print
                    ' dGrandActualTotal and dGrandYTDActualTotal with no further IIf, while budget
                    ' and variance totals keep their internal sign and are flipped only when
                    ' shown.
                    dGrandActualTotal += dActualTotal * IIf(bReversal, -1, 1)
                    dGrandBudgetTotal += dBudgetTotal
                    dGrandVarianceTotal += dVarianceTotal
                    dGrandYTDActualTotal += dYTDActualTotal * IIf(bReversal, -1, 1)
                    dGrandYTDBudgetTotal += dYTDBudgetTotal
                    dGrandYTDVarianceTotal += dYTDVarianceTotal
                    dGrandAnnualBudgetTotal += dAnnualBudgetTotal

                End If

            Next

            ' These writes go back through the ByRef PrimObj, so the caller sees the group totals
            ' after this call returns. Actual totals hold the display sign (negated for income).
            ' Variance totals hold the internal sign, which for a non-income group is the opposite
            ' of what the rows show.
            PrimObj.GrandActualTotal = dGrandActualTotal
            PrimObj.GrandBudgetTotal = dGrandBudgetTotal
            PrimObj.GrandVarianceTotal = dGrandVarianceTotal
            PrimObj.GrandYTDActualTotal = dGrandYTDActualTotal
            PrimObj.GrandYTDBudgetTotal = dGrandYTDBudgetTotal
            PrimObj.GrandYTDVarianceTotal = dGrandYTDVarianceTotal
            PrimObj.GrandAnnualBudgetTotal = dGrandAnnualBudgetTotal

            ' The grand percent guards use dGrandActualTotal, which already carries the display
            ' sign, while the account and category guards use raw actuals. Example for income: a
            ' grand actual of 1200, a budget of 1000 and a variance total of 200 give 0.2, shown
            ' as 20.00%.
            If bReversal = True Then
                ' Abs and the zero tests give the same answer for the display-signed grand actual
                ' as for a raw value, so these guards resolve the same way as in the category
                ' rows.
                If System.Math.Abs(dGrandActualTotal) = dGrandBudgetTotal Then
                    dVariancePercent = 0
                ElseIf dGrandActualTotal = 0 And dGrandBudgetTotal <> 0 Then
                    dVariancePercent = -1
                ElseIf dGrandBudgetTotal = 0 Then
                    If dGrandActualTotal <> 0 Then
                        dVariancePercent = 1
                    Else
                        dVariancePercent = 0
                    End If
                Else
                    dVariancePercent = ((((dGrandVarianceTotal * 100) / dGrandBudgetTotal) / 100))
                End If
            Else
                If System.Math.Abs(dGrandActualTotal) = dGrandBudgetTotal Then
                    dVariancePercent = 0
                ElseIf dGrandActualTotal = 0 And dGrandBudgetTotal <> 0 Then
                    dVariancePercent = 1
                ElseIf dGrandBudgetTotal = 0 Then
                    If dGrandActualTotal <> 0 Then
                        dVariancePercent = -1
                    Else
                        dVariancePercent = 0
                    End If
                Else
                    ' Example for a non-income group: a grand actual of 1200, a budget of 1000 and
                    ' a variance total of 200 give -(200 / 1000) = -0.2, shown as (20.00%).
                    dVariancePercent = (((((dGrandVarianceTotal * 100) / dGrandBudgetTotal) / 100) * -1))
                End If
            End If

            ' formattedVariancePercent now holds the grand period value. The grand row below is
            ' its only reader after this point.
            formattedVariancePercent = FormatPercent(dVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)

            ' The grand YTD percent gets its own string. formattedYTDVariancePercent still holds
            ' the last category's value here, and the grand row must not print that.
            Dim grandFormattedYTDVariancePercent As String = ""


            If bReversal = True Then
                If System.Math.Abs(dGrandYTDActualTotal) = dGrandYTDBudgetTotal Then
                    dYTDVariancePercent = 0
                ElseIf dGrandYTDActualTotal = 0 And dGrandYTDBudgetTotal <> 0 Then
                    dYTDVariancePercent = -1
                ElseIf dGrandYTDBudgetTotal = 0 Then
                    If dGrandYTDActualTotal <> 0 Then
                        dYTDVariancePercent = 1
                    Else
                        dYTDVariancePercent = 0
                    End If
                Else
                    ' Example for income: a grand YTD variance total of 500 on a grand YTD budget
                    ' of 5000 gives 0.1, shown as 10.00%.
                    dYTDVariancePercent = (((dGrandYTDVarianceTotal * 100) / dGrandYTDBudgetTotal) / 100)
                End If
            Else
                If System.Math.Abs(dGrandYTDActualTotal) = dGrandYTDBudgetTotal Then
                    dYTDVariancePercent = 0
                ElseIf dGrandYTDActualTotal = 0 And dGrandYTDBudgetTotal <> 0 Then
                    dYTDVariancePercent = 1
                ElseIf dGrandYTDBudgetTotal = 0 Then
                    If dGrandYTDActualTotal <> 0 Then
                        dYTDVariancePercent = -1
                    Else
                        dYTDVariancePercent = 0
                    End If
                Else
                    ' Example for a non-income group: a grand YTD variance total of 500 on a grand
                    ' YTD budget of 5000 gives -0.1, shown as (10.00%).
                    dYTDVariancePercent = (((((dGrandYTDVarianceTotal * 100) / dGrandYTDBudgetTotal) / 100) * -1))
                End If
            End If
            ' Formatted with the same arguments as every other percent cell: two decimals, a
            ' leading zero and parentheses for negatives.
            grandFormattedYTDVariancePercent = FormatPercent(dYTDVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)

            ' The grand row walks the visible columns once more and fills each cell from the group
            ' sums rather than from the category sums.
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)

            ' Reset so the grand row's left-edge blanks get the Blank suffix.
            lastColumnType = UserReportDefinition.ColumnTypes.Blank

            For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns


                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                    lastColumnType = col.ColumnType
                End If

                Select Case col.ColumnType

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' The Accounts cell shows Total and the group name in bold, instead of the
                        ' underline used for category totals.
                        HTML.Append("<td class=""total")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append("""><b>")
                        HTML.Append("Total ")
                        HTML.Append(PrimObj.Name)
                        HTML.Append("</b></td>")
                        HTML.Append(vbCrLf)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        ' Grand Annual Budget Total'
                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">")
                        ' The grand annual budget is the sum of the annual totals of the written
                        ' categories.
                        HTML.Append(CurrencyHelper.IFormatCurrency(dGrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)


                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        ' Remaining Budget Total'
                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">")
                        ' dGrandYTDActualTotal already has the display sign, so the remaining
                        ' budget is the annual budget minus that amount. Example: an annual total
                        ' of 12000 and a grand YTD actual of 4500 give 7500.
                        HTML.Append(CurrencyHelper.IFormatCurrency(dGrandAnnualBudgetTotal - IIf(bReversal, dGrandYTDActualTotal, dGrandYTDActualTotal), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        ' Grand Actual Total '
                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">")
                        ' Printed as it stands because the sign was applied while summing into the
                        ' grand total.
                        HTML.Append(CurrencyHelper.IFormatCurrency(dGrandActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)


                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        ' Grand Budget Total'
                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">")
                        ' The grand budget is shown as summed, with no sign handling.
                        HTML.Append(CurrencyHelper.IFormatCurrency(dGrandBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)


                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        ' Grand Variance'
                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">")
                        ' Example for a non-income group: a grand variance total of 150 shows as
                        ' -150, the same flip used in the account and category rows.
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dGrandVarianceTotal, dGrandVarianceTotal * -1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)


                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        ' Grand Variance By Percent
                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">")
                        ' This is the grand period percent computed above, not a category value.
                        HTML.Append(formattedVariancePercent)
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)


                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        'Grand YTD Actual Total'
                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">")
                        ' Printed without IIf for the same reason as the grand period actual: the
                        ' sign was applied while summing.
                        HTML.Append(CurrencyHelper.IFormatCurrency(dGrandYTDActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)


                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        'Grand YTD Budget Total'
                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">")

                        ' The grand YTD budget is shown as summed.
                        HTML.Append(CurrencyHelper.IFormatCurrency(dGrandYTDBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance

                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">")
                        ' Unchanged for income and negated otherwise, consistent with the grand
                        ' period variance cell.
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dGrandYTDVarianceTotal, dGrandYTDVarianceTotal * -1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)

                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent

                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(col.ColumnType.ToString)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">")
                        HTML.Append(grandFormattedYTDVariancePercent)
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)


                    Case UserReportDefinition.ColumnTypes.Blank

                        ' Blank cells in the grand row are styled and sized the same way as those
                        ' in the category total rows.
                        HTML.Append("<td class=""amounttotal")
                        HTML.Append(lastColumnType.ToString)
                        HTML.Append(""" width=""")
                        HTML.Append(standardBlankColWid)
                        HTML.Append(""" align=""")
                        HTML.Append(col.TextAlign)
                        HTML.Append(""">&nbsp;</td>")
                        HTML.Append(vbCrLf)

                    Case Else

                        ' An unhandled column type again gets an empty unclassed cell, which keeps
                        ' the grand row's cell count equal to the visible column count.
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append(vbCrLf)

                End Select

            Next

            ' Closes the grand row before the closing spacer.
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)

            ' The closing spacer row spans all totColumnCount columns, unlike the spacer after
            ' each category.
            HTML.Append("<tr><td colspan=""")
            ' Appending the Integer adds its decimal text, the same as the ToString call in the
            ' title row.
            HTML.Append(totColumnCount)
            HTML.Append(""">&nbsp;</td></tr>")
            HTML.Append(vbCrLf)

        Else

            'OLD REPORT

            Try

                ' The same income test as in the configurable layout decides the sign handling
                ' here.
                Dim bReversal As Boolean = False
                If PrimObj.Name.Trim.ToLower.Contains("income") Then
                    bReversal = True
                End If

                ' As in the configurable layout, the title row spans totColumnCount columns, and
                ' the name is in bold.
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""left"" colspan=""")
                HTML.Append(totColumnCount)
                HTML.Append(""">")
                HTML.Append("<b>")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b>")
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)

                ' These accumulators belong to this layout alone, start at zero, and later
                ' overwrite the grand totals in PrimObj.
                Dim dGrandActualTotal As Decimal = 0
                Dim dGrandBudgetTotal As Decimal = 0
                Dim dGrandVarianceTotal As Decimal = 0
                Dim dGrandYTDActualTotal As Decimal = 0
                Dim dGrandYTDBudgetTotal As Decimal = 0
                Dim dGrandYTDVarianceTotal As Decimal = 0
                Dim dGrandAnnualBudgetTotal As Decimal = 0
                ' Scratch percent values, overwritten by each account row, each category total and
                ' the grand row before use.
                Dim dVariancePercent As Decimal = 0
                Dim formattedVariancePercent As String = ""
                Dim dYTDVariancePercent As Decimal = 0
                Dim formattedYTDVariancePercent As String = ""

                ' Categories and accounts are written in collection order. A category with no
                ' accounts still gets a header, a total row of zeros with 0.00% percents, and a
                ' spacer row.
                For Each cat As Common_Objects.Category In PrimObj.Categories

                    ' These category sums are declared inside the loop, so each category starts
                    ' from zero.
                    Dim dActualTotal As Decimal = 0
                    Dim dBudgetTotal As Decimal = 0
                    Dim dVarianceTotal As Decimal = 0
                    Dim dYTDActualTotal As Decimal = 0
                    Dim dYTDBudgetTotal As Decimal = 0
                    Dim dYTDVarianceTotal As Decimal = 0
                    Dim dAnnualBudgetTotal As Decimal = 0

                    ' This layout has no zero-balance filter, so every category and every account
                    ' is written.
                    HTML.Append("<tr><td colspan=""")
                    HTML.Append(totColumnCount)
                    HTML.Append("""><u>")
                    ' The category header is a single cell spanning the table, unlike the
                    ' configurable layout, which writes one cell per visible column.
                    HTML.Append(cat.CategoryName)
                    HTML.Append("</u></td></tr>")
                    HTML.Append(vbCrLf)

                    ' The cell order is fixed: name, period actual, period budget, the period
                    ' variance cells, a spacer, YTD actual, YTD budget, the YTD variance cells,
                    ' and annual budget. Amount or Percent gives one variance cell per block and
                    ' Both gives two, so totColumnCount must reflect mVarianceType for the
                    ' spanning rows to line up.
                    For Each acct As Common_Objects.ReportAccount In cat.ChildAccounts

                        ' Each account row opens with its ToString label in an unclassed cell,
                        ' always first in this layout.
                        HTML.Append("<tr>")
                        HTML.Append(vbCrLf)
                        HTML.Append("<td>")
                        HTML.Append(acct.ToString)
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)

                        Dim dVariance As Decimal = 0

                        ' The variance and percent rules match those of the configurable layout
                        ' exactly, including the pinned values for zero actuals and zero budgets.
                        If bReversal = True Then
                            dVariance = ((acct.Total * -1) - acct.Budgeted)
                            If System.Math.Abs(acct.Total) = acct.Budgeted Then
                                dVariancePercent = 0
                            ElseIf acct.Total = 0 And acct.Budgeted <> 0 Then
                                dVariancePercent = -1
                            ElseIf acct.Budgeted = 0 Then
                                If acct.Total <> 0 Then
                                    dVariancePercent = 1
                                Else
                                    dVariancePercent = 0
                                End If
                            Else
                                dVariancePercent = ((((dVariance * 100) / acct.Budgeted) / 100))
                            End If
                        Else
                            dVariance = (acct.Total - acct.Budgeted)
                            If System.Math.Abs(acct.Total) = acct.Budgeted Then
                                dVariancePercent = 0
                            ElseIf acct.Total = 0 And acct.Budgeted <> 0 Then
                                dVariancePercent = 1
                            ElseIf acct.Budgeted = 0 Then
                                If acct.Total <> 0 Then
                                    dVariancePercent = -1
                                Else
                                    dVariancePercent = 0
                                End If
                            Else
                                ' Example for a non-income group: Total 900 and Budgeted 1000 give
                                ' -100, then -(-100 / 1000) = 0.1, shown as 10.00%.
                                dVariancePercent = ((((dVariance * 100) / acct.Budgeted) / 100) * -1)
                            End If
                        End If
                        ' Formatted before the cells are written, because the Percent and Both
                        ' cases below read it.
                        formattedVariancePercent = FormatPercent(dVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)
                        ' Actuals are summed raw here as well. The negation is applied when the
                        ' total is shown and when it is rolled into the grand sum.
                        dActualTotal += acct.Total
                        dBudgetTotal += acct.Budgeted
                        dVarianceTotal += dVariance

                        ' The period actual is negated for income through an explicit If rather
                        ' than IIf, which gives the same value.
                        HTML.Append("<td align=""right"">")
                        If bReversal = True Then
                            HTML.Append(CurrencyHelper.IFormatCurrency(acct.Total * -1, mUseCondensedCurrencyFormatting))
                        Else
                            HTML.Append(CurrencyHelper.IFormatCurrency(acct.Total, mUseCondensedCurrencyFormatting))
                        End If
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                        HTML.Append("<td align=""right"">")
                        ' The period budget is shown as stored.
                        HTML.Append(CurrencyHelper.IFormatCurrency(acct.Budgeted, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)

                        ' Any other mVarianceType value writes no variance cell, which makes the
                        ' row shorter than the spanning rows.
                        Select Case mVarianceType
                            Case VarianceTypes.Amount
                                HTML.Append("<td align=""right"">")
                                ' Amount shows the variance with the display sign: unchanged for
                                ' income and negated otherwise.
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dVariance, dVariance * -1), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)
                            Case VarianceTypes.Percent
                                HTML.Append("<td align=""right"">")
                                ' Percent shows only the formatted string built above for this
                                ' account.
                                HTML.Append(formattedVariancePercent)
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)
                            ' Both writes the amount cell first and then the percent cell, which
                            ' puts two cells in the period variance block.
                            Case VarianceTypes.Both
                                HTML.Append("<td align=""right"">")
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dVariance, dVariance * -1), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)
                                HTML.Append("<td align=""right"">")
                                HTML.Append(formattedVariancePercent)
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)
                        End Select

                        ' This spacer sits between the period and YTD groups. The total rows put
                        ' one in the same position so the columns stay aligned.
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append(vbCrLf)

                        ' The YTD variance uses the same sign rules as the period variance, with
                        ' YTDTotal and YTDBudgeted.
                        Dim dYTDVariance As Decimal = 0
                        If bReversal = True Then
                            dYTDVariance = ((acct.YTDTotal * -1) - acct.YTDBudgeted)
                            If System.Math.Abs(acct.YTDTotal) = acct.YTDBudgeted Then
                                dYTDVariancePercent = 0
                            ElseIf acct.YTDTotal = 0 And acct.YTDBudgeted <> 0 Then
                                dYTDVariancePercent = -1
                            ElseIf acct.YTDBudgeted = 0 Then
                                If acct.YTDTotal <> 0 Then
                                    dYTDVariancePercent = 1
                                Else
                                    dYTDVariancePercent = 0
                                End If
                            Else
                                ' Example for income: YTDTotal -5500 and YTDBudgeted 5000 give 500
                                ' and 0.1, shown as 10.00%.
                                dYTDVariancePercent = ((((dYTDVariance * 100) / acct.YTDBudgeted) / 100))
                            End If
                        Else
                            dYTDVariance = (acct.YTDTotal - acct.YTDBudgeted)
                            If System.Math.Abs(acct.YTDTotal) = acct.YTDBudgeted Then
                                dYTDVariancePercent = 0
                            ElseIf acct.YTDTotal = 0 And acct.YTDBudgeted <> 0 Then
                                dYTDVariancePercent = 1
                            ElseIf acct.YTDBudgeted = 0 Then
                                If acct.YTDTotal <> 0 Then
                                    dYTDVariancePercent = -1
                                Else
                                    dYTDVariancePercent = 0
                                End If
                            Else
                                ' Example for a non-income group: YTDTotal 5500 and YTDBudgeted
                                ' 5000 give 500 and -0.1, shown as (10.00%).
                                dYTDVariancePercent = ((((dYTDVariance * 100) / acct.YTDBudgeted) / 100) * -1)
                            End If
                        End If
                        formattedYTDVariancePercent = FormatPercent(dYTDVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)

                        ' YTD actuals are summed raw and negated only for display and for the
                        ' grand sum.
                        dYTDActualTotal += acct.YTDTotal
                        dYTDBudgetTotal += acct.YTDBudgeted
                        dYTDVarianceTotal += dYTDVariance

                        ' The YTD actual is negated for income, as in the period block.
                        HTML.Append("<td align=""right"">")
                        If bReversal = True Then
                            HTML.Append(CurrencyHelper.IFormatCurrency(acct.YTDTotal * - _
                                1, mUseCondensedCurrencyFormatting))
                        Else
                            HTML.Append(CurrencyHelper.IFormatCurrency(acct.YTDTotal, _
                                mUseCondensedCurrencyFormatting))
                        End If
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                        HTML.Append("<td align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(acct.YTDBudgeted, _
                            mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)

                        ' The YTD block switches on the same mVarianceType as the period block, so
                        ' both blocks always have the same number of variance cells.
                        Select Case mVarianceType
                            Case VarianceTypes.Amount
                                HTML.Append("<td align=""right"">")
                                HTML.Append(CurrencyHelper.IFormatCurrency( _
                                    IIf(bReversal, dYTDVariance, dYTDVariance * -1), _
                                    mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)
                            Case VarianceTypes.Percent
                                HTML.Append("<td align=""right"">")
                                HTML.Append(formattedYTDVariancePercent)
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)
                            Case VarianceTypes.Both
                                HTML.Append("<td align=""right"">")
                                HTML.Append(CurrencyHelper.IFormatCurrency( _
                                    IIf(bReversal, dYTDVariance, dYTDVariance * -1), _
                                    mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)
                                HTML.Append("<td align=""right"">")
                                HTML.Append(formattedYTDVariancePercent)
                                HTML.Append("</td>")
                                HTML.Append(vbCrLf)
                        End Select

                        ' The annual budget is the last cell of every row in this layout and is
                        ' shown as stored.
                        HTML.Append("<td align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(acct.AnnualBudget, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)

                        ' Summed as given, without sign handling.
                        dAnnualBudgetTotal += acct.AnnualBudget

                        HTML.Append("</tr>")
                        HTML.Append(vbCrLf)
                    Next

                    ' The category total row repeats the cell order of the account rows.
                    HTML.Append("<tr><td class=""total""><u>Total ")
                    HTML.Append(cat.CategoryName)
                    HTML.Append("</u></td>")
                    HTML.Append(vbCrLf)

                    ' The period actual total is negated for income because it was summed raw.
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dActualTotal * - _
                        1, dActualTotal), mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)


                    ' The budget total is shown as summed.
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(dBudgetTotal, _
                        mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)

                    ' The category percent is recomputed from the summed amounts, as in the
                    ' configurable layout, rather than averaged from the account percents.
                    If bReversal = True Then
                        If System.Math.Abs(dActualTotal) = dBudgetTotal Then
                            dVariancePercent = 0
                        ElseIf dActualTotal = 0 And dBudgetTotal <> 0 Then
                            dVariancePercent = -1
                        ElseIf dBudgetTotal = 0 Then
                            If dActualTotal <> 0 Then
                                dVariancePercent = 1
                            Else
                                dVariancePercent = 0
                            End If
                        Else
                            ' Example for income: a variance total of 200 on a budget total of
                            ' 1000 gives 0.2, shown as 20.00%.
                            dVariancePercent = (((dVarianceTotal * 100) / dBudgetTotal) / 100)
                        End If
                    Else
                        If System.Math.Abs(dActualTotal) = dBudgetTotal Then
                            dVariancePercent = 0
                        ElseIf dActualTotal = 0 And dBudgetTotal <> 0 Then
                            dVariancePercent = 1
                        ElseIf dBudgetTotal = 0 Then
                            If dActualTotal <> 0 Then
                                dVariancePercent = -1
                            Else
                                dVariancePercent = 0
                            End If
                        Else
                            ' Example for a non-income group: a variance total of 100 on a budget
                            ' total of 1100 gives about -0.0909, shown as (9.09%).
                            dVariancePercent = ((((dVarianceTotal * 100) / dBudgetTotal) / 100) * -1)
                        End If
                    End If
                    ' This overwrites the last account's string before the total cells read it.
                    formattedVariancePercent = FormatPercent(dVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)

                    ' This switch must stay in step with the one in the account rows, so the total
                    ' cells line up under the account cells.
                    Select Case mVarianceType
                        Case VarianceTypes.Amount
                            ' Variance '
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dVarianceTotal, dVarianceTotal * - _
                                1), mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append(vbCrLf)
                        Case VarianceTypes.Percent
                            ' Variance By Percent '
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(formattedVariancePercent)
                            HTML.Append("</td>")
                            HTML.Append(vbCrLf)
                        Case VarianceTypes.Both
                            ' Variance '
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dVarianceTotal, dVarianceTotal * - _
                                1), mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append(vbCrLf)
                            ' Variance By Percent '
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(formattedVariancePercent)
                            HTML.Append("</td>")
                            HTML.Append(vbCrLf)
                    End Select

                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)

                    'YTD
                    HTML.Append("<td class=""total"" align=""right"">")
                    ' The YTD actual total is negated for income for the same reason as the period
                    ' total.
                    HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dYTDActualTotal * - _
                        1, dYTDActualTotal), mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)


                    ' The YTD budget total is shown as summed.
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(dYTDBudgetTotal, _
                        mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)

                    ' The YTD category percent uses the same guards, with the YTD sums.
                    If bReversal = True Then
                        If System.Math.Abs(dYTDActualTotal) = dYTDBudgetTotal Then
                            dYTDVariancePercent = 0
                        ElseIf dYTDActualTotal = 0 And dYTDBudgetTotal <> 0 Then
                            dYTDVariancePercent = -1
                        ElseIf dYTDBudgetTotal = 0 Then
                            If dYTDActualTotal <> 0 Then
                                dYTDVariancePercent = 1
                            Else
                                dYTDVariancePercent = 0
                            End If
                        Else
                            ' Example for income: a YTD variance total of 500 on a YTD budget
                            ' total of 5000 gives 0.1, shown as 10.00%.
                            dYTDVariancePercent = (((dYTDVarianceTotal * 100) / dYTDBudgetTotal) / 100)
                        End If
                    Else
                        If System.Math.Abs(dYTDActualTotal) = dYTDBudgetTotal Then
                            dYTDVariancePercent = 0
                        ElseIf dYTDActualTotal = 0 And dYTDBudgetTotal <> 0 Then
                            dYTDVariancePercent = 1
                        ElseIf dYTDBudgetTotal = 0 Then
                            If dYTDActualTotal <> 0 Then
                                dYTDVariancePercent = -1
                            Else
                                dYTDVariancePercent = 0
                            End If
                        Else
                            dYTDVariancePercent = ((((dYTDVarianceTotal * 100) / dYTDBudgetTotal) / 100) * -1)
                        End If
                    End If
                    ' Written before the YTD variance cells so the Percent and Both cases below
                    ' show the category value.
                    formattedYTDVariancePercent = FormatPercent(dYTDVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)


                    ' Same mVarianceType switch as in the YTD block of the account rows, which
                    ' keeps the cell count aligned.
                    Select Case mVarianceType
                        Case VarianceTypes.Amount
                            ' YTD Variance '
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dYTDVarianceTotal, dYTDVarianceTotal * - _
                                1), mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append(vbCrLf)
                        Case VarianceTypes.Percent
                            ' YTD Variance By Percent '
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(formattedYTDVariancePercent)
                            HTML.Append("</td>")
                            HTML.Append(vbCrLf)
                        Case VarianceTypes.Both
                            ' YTD Variance '
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dYTDVarianceTotal, dYTDVarianceTotal * - _
                                1), mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append(vbCrLf)
                            ' YTD Variance By Percent '
                            HTML.Append("<td class=""total"" align=""right"">")
                            HTML.Append(formattedYTDVariancePercent)
                            HTML.Append("</td>")
                            HTML.Append(vbCrLf)
                    End Select

                    'Annual Budget Total'
                    HTML.Append("<td class=""total"" align=""right"">")
                    ' The annual budget total closes the category total row, matching the last
                    ' cell of the account rows.
                    HTML.Append(CurrencyHelper.IFormatCurrency(dAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)


                    HTML.Append("</tr>")
                    HTML.Append(vbCrLf)

                    ' A single-cell spacer row separates this category from the next, as in the
                    ' configurable layout.
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    HTML.Append(vbCrLf)

                    ' The same sign rule as in the configurable layout applies: grand actuals hold
                    ' the display sign, and budgets and variances keep the internal sign.
                    dGrandActualTotal += dActualTotal * IIf(bReversal, -1, 1)
                    dGrandBudgetTotal += dBudgetTotal
                    dGrandVarianceTotal += dVarianceTotal
                    dGrandYTDActualTotal += dYTDActualTotal * IIf(bReversal, -1, 1)
                    dGrandYTDBudgetTotal += dYTDBudgetTotal
                    dGrandYTDVarianceTotal += dYTDVarianceTotal
                    dGrandAnnualBudgetTotal += dAnnualBudgetTotal

                Next

                ' These are the same write-backs to the caller's PrimObj as in the configurable
                ' layout.
                PrimObj.GrandActualTotal = dGrandActualTotal
                PrimObj.GrandBudgetTotal = dGrandBudgetTotal
                PrimObj.GrandVarianceTotal = dGrandVarianceTotal
                PrimObj.GrandYTDActualTotal = dGrandYTDActualTotal
                PrimObj.GrandYTDBudgetTotal = dGrandYTDBudgetTotal
                PrimObj.GrandYTDVarianceTotal = dGrandYTDVarianceTotal
                PrimObj.GrandAnnualBudgetTotal = dGrandAnnualBudgetTotal

                ' In the grand row the label cell has no class and the amount cells use class
                ' grand, so the grand row can be styled apart from category totals.
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>")
                HTML.Append("<b>Total ")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b>")
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                ' Printed without negation because the sign was applied while summing.
                HTML.Append("<td class=""grand"" align=""right"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(dGrandActualTotal, mUseCondensedCurrencyFormatting))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                ' The grand budget is shown as summed, with no sign handling.
                HTML.Append("<td class=""grand"" align=""right"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(dGrandBudgetTotal, mUseCondensedCurrencyFormatting))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)


                ' The grand actual carries the display sign, but the guards use only its absolute
                ' value and its zero test, so they resolve as they would for the raw value.
                If bReversal = True Then
                    If System.Math.Abs(dGrandActualTotal) = dGrandBudgetTotal Then
                        dVariancePercent = 0
                    ElseIf dGrandActualTotal = 0 And dGrandBudgetTotal <> 0 Then
                        dVariancePercent = -1
                    ElseIf dGrandBudgetTotal = 0 Then
                        If dGrandActualTotal <> 0 Then
                            dVariancePercent = 1
                        Else
                            dVariancePercent = 0
                        End If
                    Else
                        ' Example for income: a grand variance total of 200 on a grand budget of
                        ' 1000 gives 0.2, shown as 20.00%.
                        dVariancePercent = (((dGrandVarianceTotal * 100) / dGrandBudgetTotal) / 100)
                    End If
                Else
                    If System.Math.Abs(dGrandActualTotal) = dGrandBudgetTotal Then
                        dVariancePercent = 0
                    ElseIf dGrandActualTotal = 0 And dGrandBudgetTotal <> 0 Then
                        dVariancePercent = 1
                    ElseIf dGrandBudgetTotal = 0 Then
                        If dGrandActualTotal <> 0 Then
                            dVariancePercent = -1
                        Else
                            dVariancePercent = 0
                        End If
                    Else
                        ' Example for a non-income group: a grand variance total of 200 on a grand
                        ' budget of 1000 gives -0.2, shown as (20.00%).
                        dVariancePercent = ((((dGrandVarianceTotal * 100) / dGrandBudgetTotal) / 100) * -1)
                    End If
                End If
                formattedVariancePercent = FormatPercent(dVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)

                ' The grand row uses the same variance-type switch as the account and category
                ' rows, so its cells stay aligned with theirs.
                Select Case mVarianceType
                    Case VarianceTypes.Amount
                        ' Grand Variance Total'
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dGrandVarianceTotal, dGrandVarianceTotal * - _
                            1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case VarianceTypes.Percent
                        ' Grand Variance By Percent Total '
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(formattedVariancePercent)
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case VarianceTypes.Both
                        ' Grand Variance Total'
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dGrandVarianceTotal, dGrandVarianceTotal * - _
                            1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                        ' Grand Variance By Percent Total '
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(formattedVariancePercent)
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                End Select
                ' Spacer between the period and YTD blocks, in the same position as in the account
                ' and category rows.
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)

                'YTD
                HTML.Append("<td class=""grand"" align=""right"">")
                ' Printed as summed, because the display sign was applied when each category was
                ' added.
                HTML.Append(CurrencyHelper.IFormatCurrency(dGrandYTDActualTotal, mUseCondensedCurrencyFormatting))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                ' The grand YTD budget is shown as summed.
                HTML.Append("<td class=""grand"" align=""right"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(dGrandYTDBudgetTotal, _
                    mUseCondensedCurrencyFormatting))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)

                ' Same guard rules again, with the grand YTD sums.
                If bReversal = True Then
                    If System.Math.Abs(dGrandYTDActualTotal) = dGrandYTDBudgetTotal Then
                        dYTDVariancePercent = 0
                    ElseIf dGrandYTDActualTotal = 0 And dGrandYTDBudgetTotal <> 0 Then
                        dYTDVariancePercent = -1
                    ElseIf dGrandYTDBudgetTotal = 0 Then
                        If dGrandYTDActualTotal <> 0 Then
                            dYTDVariancePercent = 1
                        Else
                            dYTDVariancePercent = 0
                        End If
                    Else
                        dYTDVariancePercent = (((dGrandYTDVarianceTotal * 100) / dGrandYTDBudgetTotal) / 100)
                    End If
                Else
                    If System.Math.Abs(dGrandYTDActualTotal) = dGrandYTDBudgetTotal Then
                        dYTDVariancePercent = 0
                    ElseIf dGrandYTDActualTotal = 0 And dGrandYTDBudgetTotal <> 0 Then
                        dYTDVariancePercent = 1
                    ElseIf dGrandYTDBudgetTotal = 0 Then
                        If dGrandYTDActualTotal <> 0 Then
                            dYTDVariancePercent = -1
                        Else
                            dYTDVariancePercent = 0
                        End If
                    Else
                        ' Example for a non-income group: a grand YTD variance total of -500 on a
                        ' grand YTD budget of 5000 gives 0.1, shown as 10.00%.
                        dYTDVariancePercent = ((((dGrandYTDVarianceTotal * 100) / dGrandYTDBudgetTotal) / 100) * -1)
                    End If
                End If
                ' This replaces the last category's YTD string, and only the grand row below reads
                ' it.
                formattedYTDVariancePercent = FormatPercent(dYTDVariancePercent, 2, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.True, Microsoft.VisualBasic.TriState.UseDefault)

                Select Case mVarianceType
                    Case VarianceTypes.Amount
                        'Grand YTD Variance'
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dGrandYTDVarianceTotal, dGrandYTDVarianceTotal * - _
                            1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case VarianceTypes.Percent
                        'Grand YTD Variance By Percent'
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(formattedYTDVariancePercent)
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case VarianceTypes.Both
                        'Grand YTD Variance'
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReversal, dGrandYTDVarianceTotal, dGrandYTDVarianceTotal * - _
                            1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                        'Grand YTD Variance By Percent'
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(formattedYTDVariancePercent)
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                End Select

                ' The grand annual budget closes the grand row, as the annual budget closes every
                ' row in this layout.
                HTML.Append("<td class=""grand"" align=""right"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(dGrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)

                ' The closing spacer spans the full table width, unlike the single-cell spacer
                ' after each category.
                HTML.Append("<tr><td colspan=""")
                HTML.Append(totColumnCount.ToString)
                HTML.Append(""">&nbsp;</td></tr>")
                HTML.Append(vbCrLf)
            Catch e As Exception
                ' Rows appended to HTML before the exception stay in the builder, because nothing
                ' here removes them. The caller gets only erMsg and a False result.
                erMsg = e.Message
                Return False
            End Try
        End If
        ' The configurable layout always ends here when no exception escapes it.
        Return True


    End Function



End Class
