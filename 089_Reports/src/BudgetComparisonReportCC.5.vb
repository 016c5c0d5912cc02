' Turns one primary section of account data into HTML table rows and rolls its amounts up into
' section totals. Amounts move from each account into per-category sums, then into section sums.
' Those section sums are printed in the section total row and written to the Grand fields of
' PrimObj, where they can be read after the call. Only row markup is appended to the shared
' builder, so the enclosing table element and any column header row must come from elsewhere. One
' flag taken from the section name sets the sign handling for the whole section. Every variance
' percent goes through the same four tests: exact match, zero actual, zero budget, then plain
' ratio.
Imports System.Text
Imports CommonClasses.CurrencyHelper
Partial Public Class BudgetComparisonReportCC
    Inherits CommonClasses.ReportBase
#Region "Methods"
    ''' <summary>
    ''' Appends the rows for one primary section to HTML. It writes a bold section heading, then for
    ''' each category a heading, one row per account and a total row, and finally a section total
    ''' row and a spacer. The section totals are also stored on PrimObj. The user-defined column
    ''' list is used when mURD is set; otherwise a fixed layout is chosen by mVarianceType. False
    ''' with erMsg set can come only from the fixed-layout branch; in the mURD branch an exception
    ''' leaves this method.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As Common_Objects.PrimaryType, ByRef HTML As StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList,
   ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean

        ' The layout is picked once per call from the mURD field. The two branches keep separate
        ' local totals and repeat the same sign and percent rules. A change to those rules has to
        ' be made in both branches for the two layouts to print the same figures.
        If mURD IsNot Nothing Then
            Dim IsExpense = False
            ' IsExpense is True when the trimmed, lower-cased section name contains "income", e.g.
            ' "Other Income". It decides the sign handling of actuals, variances and percents for
            ' the whole section.
            If (PrimObj.Name.Trim().ToLower().Contains("income")) Then
                IsExpense = True
            Else
                IsExpense = False
            End If
            ' The heading is one cell spanning totColumnCount columns. If that count differs from
            ' the number of cells in the data rows, this heading and the closing spacer will be
            ' wider or narrower than the rows between them.
            HTML.Append("<tr>")
            HTML.Append("<td align=""left"" colspan=""")
            HTML.Append(totColumnCount.ToString)
            HTML.Append(""">")
            HTML.Append("<b>")
            HTML.Append(PrimObj.Name)
            HTML.Append("</b>")
            HTML.Append("</td>")
            HTML.Append("</tr>")

            ' These section sums start at zero and are written to PrimObj after the category loop.
            ' If no category passes the balance check, every Grand field is set to 0 and the
            ' section total row prints zeros.
            Dim PrimActualTotal As Decimal = 0
            Dim PrimBudgetedTotal As Decimal = 0
            Dim PrimVariance As Decimal = 0
            Dim PrimYTDVariance As Decimal = 0
            Dim PrimYTDActualTotal As Decimal = 0
            Dim PrimYTDBudgetTotal As Decimal = 0
            Dim PrimAnnualBudget As Decimal = 0
            ' The percent values and their formatted strings are scratch values. The same
            ' variables serve every account row, then each category row, then the section row.
            ' Each use recomputes them just before its cells are written.
            Dim VariancePrcnt As Decimal = 0
            Dim VariancePrcntStr As String = String.Empty
            Dim YTDVariance As Decimal = 0
            Dim YTDVariancePrcnt As Decimal = 0
            Dim YTDVariancePrcntStr As String = String.Empty

            ' While a row's cells are written, this holds the type of the nearest non-blank column
            ' to the left. Its value between rows is never used, because each row loop sets it
            ' back to Blank first.
            Dim currentColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
            ' Totals restart at zero for each category. Only categories that pass the balance
            ' check add to the section totals.
            For Each cat As Common_Objects.Category In PrimObj.Categories
                ' Per-category sums in raw sign, before any IsExpense flip. They are declared
                ' inside the loop so each category starts from zero. They feed the category total
                ' row and are then folded into the section sums.
                Dim ActualTotal As Decimal = 0
                Dim BudgetTotal As Decimal = 0
                Dim VarianceTotal As Decimal = 0
                Dim YTDActualTotal As Decimal = 0
                Dim YTDBudgetTotal As Decimal = 0
                Dim YTDVarianceTotal As Decimal = 0
                Dim AnnualBudgetTotal As Decimal = 0
                ' The heading cells are built here first, so the row can be dropped if no accounts
                ' column turns out to be visible. A new builder per category keeps one category's
                ' cells out of the next.
                Dim HTMLSB As New StringBuilder
                ' Both flags start False for each category. hasAccounts is set while the heading
                ' cells are built, and hasBal is set by the scan below.
                Dim hasAccounts As Boolean = False
                Dim hasBal As Boolean = False

                ' Stops at the first account with a balance. This loop only decides whether the
                ' category appears at all.
                For Each Act As Common_Objects.ReportAccount In cat.ChildAccounts
                    ' A category is skipped entirely only when HideZeroBalances is on and every
                    ' account has all eight amounts at zero. A skipped category gets no heading,
                    ' no rows, no total and no share in the section totals. With HideZeroBalances
                    ' off the condition is always true. The per-account test below repeats this
                    ' one and must stay identical to it.
                    If Act.AnnualBudget <> 0 Or Act.Budgeted <> 0 Or Act.CalculatedTotal <> 0 Or _
             Act.PriorPeriodTotal <> 0 Or Act.PriorTotal <> 0 Or Act.Total <> 0 Or Act.YTDBudgeted <> 0 Or Act.YTDTotal <> 0 Or _
             Not mURD.HideZeroBalances Then
                        hasBal = True
                        Exit For
                    End If
                Next
                ' When hasBal is False nothing at all is appended for this category, and the loop
                ' moves on to the next one.
                If hasBal Then
                    'put header category line out
                    currentColumnType = UserReportDefinition.ColumnTypes.Blank
                    For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                        ' A Blank column takes the class of the nearest non-blank column to its
                        ' left, so spacer cells are styled like the data they follow.
                        If Not col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                            currentColumnType = col.ColumnType
                        End If
                        ' Only the accounts column carries the underlined category name. Every
                        ' other visible column, blank or not, gets an empty cell, so the heading
                        ' row has one cell per visible column, like the data rows.
                        If col.ColumnType = UserReportDefinition.ColumnTypes.BudgetComparisonAccounts Then
                            hasAccounts = True
                            HTMLSB.Append("<td class=""").Append(col.ColumnType.ToString()).Append(""" align=""")
                            HTMLSB.Append(col.TextAlign).Append(""">")
                            HTMLSB.Append("<u>")
                            HTMLSB.Append(cat.CategoryName)
                            HTMLSB.Append("</u></td>")
                        Else
                            HTMLSB.Append("<td class=""").Append(currentColumnType.ToString().ToString()).Append(""" align=""")
                            HTMLSB.Append(col.TextAlign).Append(""">")
                            HTMLSB.Append("&nbsp;")
                            HTMLSB.Append("</td>")
                        End If
                    Next
                    ' The heading row is written only when an account column is visible. Otherwise
                    ' HTMLSB is dropped and the category starts directly with its account rows.
                    If hasAccounts Then
                        HTML.Append("<tr>")
                        HTML.Append(HTMLSB.ToString)
                        HTML.Append("</tr>")
                        HTML.Append(vbCrLf)
                    End If

                    ' Second pass over the same accounts, this time writing rows. It runs only for
                    ' categories that passed the scan and still tests each account. In a mixed
                    ' category the all-zero accounts are left out while the others print.
                    For Each Act As Common_Objects.ReportAccount In cat.ChildAccounts
                        ' ActVariance starts at zero for each account. Inside the filtered block
                        ' both sign branches set it before it is summed or printed.
                        Dim ActVariance As Decimal = 0
                        ' Same filter as the category check. The sums happen inside this block, so
                        ' a hidden account adds nothing to the category totals.
                        If Act.AnnualBudget <> 0 Or Act.Budgeted <> 0 Or Act.CalculatedTotal <> 0 Or _
                         Act.PriorPeriodTotal <> 0 Or Act.PriorTotal <> 0 Or Act.Total <> 0 Or Act.YTDBudgeted <> 0 Or Act.YTDTotal <> 0 Or _
                         Not mURD.HideZeroBalances Then
                            If IsExpense = True Then
                                ' The actual is negated first so it is in the same sign as the
                                ' budget. Example: Total -1200 and Budgeted 1000 give a variance
                                ' of 200, and the variance column shows it unchanged.
                                ActVariance = ((Act.Total * -1) - Act.Budgeted)
                                ' Matching is on magnitude. An actual of 1000 or of -1000 against
                                ' a budget of 1000 both give 0%, whatever the variance amount is.
                                If System.Math.Abs(Act.Total) = Act.Budgeted Then
                                    VariancePrcnt = 0
                                ElseIf Act.Total = 0 And Act.Budgeted <> 0 Then
                                    ' Reached when the actual is zero and the budget is not.
                                    ' Example: Total 0 and Budgeted 500 give a variance of -500,
                                    ' and the plain ratio would also give -500 / 500 = -1, so the
                                    ' fixed value agrees with the formula and prints (100.00%).
                                    VariancePrcnt = -1
                                ElseIf Act.Budgeted = 0 Then
                                    If Act.Total <> 0 Then
                                        ' A zero budget with a nonzero actual gives a fixed
                                        ' 100.00% where the ratio would divide by zero. Example:
                                        ' Total -300 and Budgeted 0 give a variance of 300 and
                                        ' 100.00%.
                                        VariancePrcnt = 1
                                    Else
                                        VariancePrcnt = 0
                                    End If
                                Else
                                    ' The *100 and /100 cancel. The result is a ratio that
                                    ' FormatPercent scales, so 200 / 1000 = 0.2 prints as 20.00%.
                                    VariancePrcnt = (((ActVariance * 100) / Act.Budgeted) / 100)
                                End If
                            Else
                                ' Here the actual keeps its sign and the variance is negated when
                                ' displayed. Example: Total 800 and Budgeted 1000 give -200, shown
                                ' as 200.
                                ActVariance = (Act.Total - Act.Budgeted)
                                ' Same four tests in the same order as the IsExpense branch. Only
                                ' the two fixed values and the final sign of the ratio differ.
                                If System.Math.Abs(Act.Total) = Act.Budgeted Then
                                    VariancePrcnt = 0
                                ElseIf Act.Total = 0 And Act.Budgeted <> 0 Then
                                    ' The fixed values mirror the IsExpense branch. No actual
                                    ' against a budget gives 100%, and an actual with no budget
                                    ' gives -100%.
                                    VariancePrcnt = 1
                                ElseIf Act.Budgeted = 0 Then
                                    If Act.Total <> 0 Then
                                        ' Example: Total 250 and Budgeted 0 give a variance of
                                        ' 250, displayed negated as -250, with a fixed (100.00%).
                                        VariancePrcnt = -1
                                    Else
                                        VariancePrcnt = 0
                                    End If
                                Else
                                    ' Negated so that, for a positive budget, the percent has the
                                    ' same sign as the displayed variance. Example: -200 / 1000 *
                                    ' -1 = 0.2, shown as 20.00%.
                                    VariancePrcnt = (((ActVariance * 100) / Act.Budgeted) / 100) * -1
                                End If
                            End If
                            ' The fourth argument puts negatives in parentheses, so -0.05 becomes
                            ' (5.00%). The string is built before the column loop, so this row's
                            ' percent cell shows this account's value.
                            VariancePrcntStr = FormatPercent(VariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)

                            ' The raw Total is summed here. The category row applies the IsExpense
                            ' flip once, to the sum.
                            ActualTotal += Act.Total
                            ' Budgets and variances are summed as computed, so VarianceTotal is
                            ' the plain sum of the ActVariance values, each already in its
                            ' branch's sign. Example: IsExpense accounts with variances 200 and
                            ' -50 give a VarianceTotal of 150.
                            BudgetTotal += Act.Budgeted
                            VarianceTotal += ActVariance
                            If IsExpense = True Then
                                ' Same rules as the period variance and percent, applied to
                                ' YTDTotal and YTDBudgeted. YTDVariance is declared for the whole
                                ' method and is overwritten for each account.
                                YTDVariance = ((Act.YTDTotal * -1) - Act.YTDBudgeted)
                                If System.Math.Abs(Act.YTDTotal) = Act.YTDBudgeted Then
                                    YTDVariancePrcnt = 0
                                ElseIf Act.YTDTotal = 0 And Act.YTDBudgeted <> 0 Then
                                    YTDVariancePrcnt = -1
                                ElseIf Act.YTDBudgeted = 0 Then
                                    If Act.YTDTotal <> 0 Then
                                        YTDVariancePrcnt = 1
                                    Else
                                        YTDVariancePrcnt = 0
                                    End If
                                Else
                                    YTDVariancePrcnt = (((YTDVariance * 100) / Act.YTDBudgeted) / 100)
                                End If
                            Else
                                ' Outside IsExpense the YTD actual keeps its sign. Example:
                                ' YTDTotal 4000 and YTDBudgeted 5000 give -1000, shown as 1000.
                                ' The percent is -1000 / 5000 * -1 = 0.2, printed as 20.00%.
                                YTDVariance = (Act.YTDTotal - Act.YTDBudgeted)
                                If System.Math.Abs(Act.YTDTotal) = Act.YTDBudgeted Then
                                    YTDVariancePrcnt = 0
                                ElseIf Act.YTDTotal = 0 And Act.YTDBudgeted <> 0 Then
                                    YTDVariancePrcnt = 1
                                ElseIf Act.YTDBudgeted = 0 Then
                                    If Act.YTDTotal <> 0 Then
                                        YTDVariancePrcnt = -1
                                    Else
                                        YTDVariancePrcnt = 0
                                    End If
                                Else
                                    YTDVariancePrcnt = (((YTDVariance * 100) / Act.YTDBudgeted) / 100) * -1
                                End If
                            End If
                            ' The YTD string is built before the column loop, like the period
                            ' string, so the YTD percent cell shows this account's figure and not
                            ' the previous account's.
                            YTDVariancePrcntStr = FormatPercent(YTDVariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)
                            ' YTD and annual amounts are summed raw, like the period amounts. The
                            ' category total row applies the display flip once to each sum.
                            YTDActualTotal += Act.YTDTotal
                            YTDBudgetTotal += Act.YTDBudgeted
                            YTDVarianceTotal += YTDVariance
                            AnnualBudgetTotal += Act.AnnualBudget
                            ' Each data row writes exactly one cell per visible URD column, in
                            ' list order. Its cells therefore line up with the heading and total
                            ' rows, which walk the same list.
                            HTML.Append("<tr>")
                            ' Reset for each row, so a leading blank column gets the Blank class
                            ' rather than a type left over from an earlier row.
                            currentColumnType = UserReportDefinition.ColumnTypes.Blank
                            For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                                If Not col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                                    currentColumnType = col.ColumnType
                                End If
                                Select Case col.ColumnType
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                                        ' The accounts cell uses the bare column type name as its
                                        ' class. The figure cells below put Amount in front of it,
                                        ' for example AmountBudgetComparisonAnnualBudget.
                                        HTML.Append("<td class=""").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        HTML.Append(Act.ToString)
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                                        HTML.Append("<td class=""Amount").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        ' Annual, period and YTD budgets are printed unchanged.
                                        ' Only actuals, variances and remaining budget depend on
                                        ' IsExpense.
                                        HTML.Append(IFormatCurrency(Act.AnnualBudget, mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                                        HTML.Append("<td class=""Amount").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        ' Remaining budget is the annual budget less the YTD
                                        ' actual in display sign. Example: IsExpense, AnnualBudget
                                        ' 12000 and YTDTotal -5000 give 7000.
                                        HTML.Append(IFormatCurrency(Act.AnnualBudget - IIf(IsExpense, Act.YTDTotal * -1, Act.YTDTotal), mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                                        HTML.Append("<td class=""Amount").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        ' IIf always evaluates both arguments and returns Object,
                                        ' so both the negated and the plain value are computed
                                        ' every time.
                                        HTML.Append(IFormatCurrency(IIf(IsExpense, Act.Total * -1, Act.Total), mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                                        HTML.Append("<td class=""Amount").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        HTML.Append(IFormatCurrency(Act.Budgeted, mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                                        HTML.Append("<td class=""Amount").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        ' The displayed variance is ActVariance when IsExpense and
                                        ' its negation otherwise. This keeps it in step with the
                                        ' sign of the percent computed above.
                                        HTML.Append(IFormatCurrency(IIf(IsExpense, ActVariance, ActVariance * -1), mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                                        HTML.Append("<td class=""Amount").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        ' This string was formatted from the current account
                                        ' before the loop, so the cell shows the same value
                                        ' wherever the column sits in the list.
                                        HTML.Append(VariancePrcntStr)
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                                        HTML.Append("<td class=""Amount").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        ' Same flip as the period actual. Example: IsExpense with
                                        ' YTDTotal -5000 prints 5000; otherwise YTDTotal prints as
                                        ' stored.
                                        HTML.Append(IFormatCurrency(IIf(IsExpense, Act.YTDTotal * -1, Act.YTDTotal), mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                                        HTML.Append("<td class=""Amount").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        HTML.Append(IFormatCurrency(Act.YTDBudgeted, mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                                        HTML.Append("<td class=""Amount").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        ' Same sign rule as the period variance: YTDVariance as is
                                        ' when IsExpense, negated otherwise. Example: outside
                                        ' IsExpense a YTDVariance of -1000 prints as 1000.
                                        HTML.Append(IFormatCurrency(IIf(IsExpense, YTDVariance, YTDVariance * -1), mUseCondensedCurrencyFormatting))
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                                        HTML.Append("<td class=""Amount").Append(col.ColumnType.ToString()).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        HTML.Append(YTDVariancePrcntStr)
                                        HTML.Append("</td>")
                                    Case UserReportDefinition.ColumnTypes.Blank
                                        ' Blank columns get the fixed width standardBlankColWid
                                        ' and the class of the column to their left.
                                        HTML.Append("<td class=""Amount").Append(currentColumnType.ToString).Append(""" width=""")
                                        HTML.Append(standardBlankColWid).Append(""" align=""")
                                        HTML.Append(col.TextAlign).Append(""">")
                                        HTML.Append("&nbsp;</td>")
                                    ' Any other column type gets an empty cell. This keeps one
                                    ' cell per visible column, so the row stays aligned with the
                                    ' heading.
                                    Case Else
                                        HTML.Append("<td>&nbsp;</td>")
                                End Select
                            Next
                            ' A hidden account writes no row at all, not even an empty one, so the
                            ' category keeps only rows with a balance when HideZeroBalances is on.
                            HTML.Append("</tr>")
                        End If
                    Next

                    ' The category percent uses the same rules as the per-account percent, applied
                    ' to the category sums. VarianceTotal is the sum of the raw account variances.
                    If IsExpense = True Then
                        If System.Math.Abs(ActualTotal) = BudgetTotal Then
                            VariancePrcnt = 0
                        ElseIf ActualTotal = 0 And BudgetTotal <> 0 Then
                            VariancePrcnt = -1
                        ElseIf BudgetTotal = 0 Then
                            If ActualTotal <> 0 Then
                                VariancePrcnt = 1
                            Else
                                VariancePrcnt = 0
                            End If
                        Else
                            VariancePrcnt = (((VarianceTotal * 100) / BudgetTotal) / 100)
                        End If
                    Else
                        If System.Math.Abs(ActualTotal) = BudgetTotal Then
                            VariancePrcnt = 0
                        ElseIf ActualTotal = 0 And BudgetTotal <> 0 Then
                            VariancePrcnt = 1
                        ElseIf BudgetTotal = 0 Then
                            If ActualTotal <> 0 Then
                                VariancePrcnt = -1
                            Else
                                VariancePrcnt = 0
                            End If
                        Else
                            VariancePrcnt = (((VarianceTotal * 100) / BudgetTotal) / 100) * -1
                        End If
                    End If
                    ' The category percent overwrites the last account's string. All account rows
                    ' are already written, so nothing reads the old value after this point.
                    VariancePrcntStr = FormatPercent(VariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)
                    ' The YTD category percent follows the same rules on the YTD sums. Example
                    ' outside IsExpense: YTDActualTotal 9000, YTDBudgetTotal 10000 and
                    ' YTDVarianceTotal -1000 give -1000 / 10000 * -1 = 0.1, printed as 10.00%.
                    If IsExpense = True Then
                        If System.Math.Abs(YTDActualTotal) = YTDBudgetTotal Then
                            YTDVariancePrcnt = 0
                        ElseIf YTDActualTotal = 0 And YTDBudgetTotal <> 0 Then
                            YTDVariancePrcnt = -1
                        ElseIf YTDBudgetTotal = 0 Then
                            If YTDActualTotal <> 0 Then
                                YTDVariancePrcnt = 1
                            Else
                                YTDVariancePrcnt = 0
                            End If
                        Else
                            YTDVariancePrcnt = (((YTDVarianceTotal * 100) / YTDBudgetTotal) / 100)
                        End If
                    Else
                        If System.Math.Abs(YTDActualTotal) = YTDBudgetTotal Then
                            YTDVariancePrcnt = 0
                        ElseIf YTDActualTotal = 0 And YTDBudgetTotal <> 0 Then
                            YTDVariancePrcnt = 1
                        ElseIf YTDBudgetTotal = 0 Then
                            If YTDActualTotal <> 0 Then
                                YTDVariancePrcnt = -1
                            Else
                                YTDVariancePrcnt = 0
                            End If
                        Else
                            YTDVariancePrcnt = (((YTDVarianceTotal * 100) / YTDBudgetTotal) / 100) * -1
                        End If
                    End If
                    YTDVariancePrcntStr = FormatPercent(YTDVariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)
                    ' The category total row walks the same visible columns as the heading and
                    ' account rows. Its label cell takes a total class prefix and its figure cells
                    ' an amounttotal prefix.
                    HTML.Append("<tr>")
                    ' Reset so that a leading blank column in the total row gets the Blank class.
                    currentColumnType = UserReportDefinition.ColumnTypes.Blank
                    For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                        If Not col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                            currentColumnType = col.ColumnType
                        End If

                        Select Case col.ColumnType
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                                HTML.Append("<td class=""total").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                HTML.Append("<u>Total ")
                                HTML.Append(cat.CategoryName)
                                HTML.Append("</u></td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                                HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                HTML.Append(IFormatCurrency(AnnualBudgetTotal, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                                HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                ' YTDActualTotal is still in raw sign here, so it is flipped
                                ' before subtracting, unlike in the section row.
                                HTML.Append(IFormatCurrency(AnnualBudgetTotal - IIf(IsExpense, YTDActualTotal * -1, YTDActualTotal), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                                HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                ' ActualTotal is a raw sum, so the flip is applied here once.
                                ' Example: IsExpense accounts with Total -300 and -450 give
                                ' ActualTotal -750, printed as 750.
                                HTML.Append(IFormatCurrency(IIf(IsExpense, ActualTotal * -1, ActualTotal), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                                HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                HTML.Append(IFormatCurrency(BudgetTotal, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                                HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                ' VarianceTotal is flipped the same way as a single account's
                                ' variance. The printed total therefore equals the sum of the
                                ' displayed account variances.
                                HTML.Append(IFormatCurrency(IIf(IsExpense, VarianceTotal, VarianceTotal * -1), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                                HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                ' VariancePrcntStr now holds the category percent just computed
                                ' from the sums, not a per-account value.
                                HTML.Append(VariancePrcntStr)
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                                HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                HTML.Append(IFormatCurrency(IIf(IsExpense, YTDActualTotal * -1, YTDActualTotal), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                                HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                HTML.Append(IFormatCurrency(YTDBudgetTotal, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                                HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                HTML.Append(IFormatCurrency(IIf(IsExpense, YTDVarianceTotal, YTDVarianceTotal * -1), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                                HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                HTML.Append(YTDVariancePrcntStr)
                                HTML.Append("</td>")
                            Case UserReportDefinition.ColumnTypes.Blank
                                ' A blank cell in the total row uses the amounttotal prefix with
                                ' the type of the column to its left, and the same fixed width as
                                ' in the account rows.
                                HTML.Append("<td class=""amounttotal").Append(currentColumnType.ToString).Append(""" width=""")
                                HTML.Append(standardBlankColWid).Append(""" align=""")
                                HTML.Append(col.TextAlign).Append(""">")
                                HTML.Append("&nbsp;</td>")
                            Case Else
                                HTML.Append("<td>&nbsp;</td>")
                        End Select
                    Next
                    ' This row and the spacer after it are written only for categories that passed
                    ' the balance check, so a hidden category leaves no trace in the table.
                    HTML.Append("</tr>")
                    ' Spacer between categories. It has a single cell with no colspan.
                    HTML.Append("<tr><td>&nbsp;</td></tr>")

                    ' Category actuals are summed in raw sign but enter the section sums in
                    ' display sign, negated when IsExpense. That is why the section row prints
                    ' PrimActualTotal and PrimYTDActualTotal with no further flip. Budgets and
                    ' variances stay in raw sign. Example: category actuals of -700 and -500 in an
                    ' IsExpense section give a PrimActualTotal of 1200.
                    PrimActualTotal += ActualTotal * IIf(IsExpense, -1, 1)
                    PrimBudgetedTotal += BudgetTotal
                    PrimVariance += VarianceTotal
                    PrimYTDActualTotal += YTDActualTotal * IIf(IsExpense, -1, 1)
                    PrimYTDBudgetTotal += YTDBudgetTotal
                    PrimYTDVariance += YTDVarianceTotal
                    PrimAnnualBudget += AnnualBudgetTotal
                End If
            Next
            ' The Grand totals on PrimObj have mixed signs. The actual totals are in display sign,
            ' but GrandVarianceTotal and GrandYTDVarianceTotal are unflipped sums. A reader of the
            ' variances has to apply the same IsExpense flip as the section row to get the figure
            ' shown.
            PrimObj.GrandActualTotal = PrimActualTotal
            PrimObj.GrandBudgetTotal = PrimBudgetedTotal
            PrimObj.GrandVarianceTotal = PrimVariance
            PrimObj.GrandYTDActualTotal = PrimYTDActualTotal
            PrimObj.GrandYTDBudgetTotal = PrimYTDBudgetTotal
            PrimObj.GrandYTDVarianceTotal = PrimYTDVariance
            PrimObj.GrandAnnualBudgetTotal = PrimAnnualBudget

            If IsExpense = True Then
                ' PrimActualTotal is already negated for IsExpense. These tests only use its
                ' absolute value and a zero check, so the result is the same as with the raw
                ' totals. The division uses the unflipped PrimVariance.
                If System.Math.Abs(PrimActualTotal) = PrimBudgetedTotal Then
                    VariancePrcnt = 0
                ElseIf PrimActualTotal = 0 And PrimBudgetedTotal <> 0 Then
                    VariancePrcnt = -1
                ElseIf PrimBudgetedTotal = 0 Then
                    If PrimActualTotal <> 0 Then
                        VariancePrcnt = 1
                    Else
                        VariancePrcnt = 0
                    End If
                Else
                    ' Example with IsExpense: PrimVariance 300 and PrimBudgetedTotal 1500 give 300
                    ' / 1500 = 0.2, shown as 20.00%.
                    VariancePrcnt = (((PrimVariance * 100) / PrimBudgetedTotal) / 100)
                End If
            Else
                If System.Math.Abs(PrimActualTotal) = PrimBudgetedTotal Then
                    VariancePrcnt = 0
                ElseIf PrimActualTotal = 0 And PrimBudgetedTotal <> 0 Then
                    VariancePrcnt = 1
                ElseIf PrimBudgetedTotal = 0 Then
                    If PrimActualTotal <> 0 Then
                        VariancePrcnt = -1
                    Else
                        VariancePrcnt = 0
                    End If
                Else
                    ' Example outside IsExpense: PrimVariance -300 and PrimBudgetedTotal 1500 give
                    ' -300 / 1500 * -1 = 0.2, shown as 20.00%. This matches the displayed variance
                    ' of 300.
                    VariancePrcnt = (((PrimVariance * 100) / PrimBudgetedTotal) / 100) * -1
                End If
            End If
            VariancePrcntStr = FormatPercent(VariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)
            ' Cleared here, then rebuilt from the section YTD figures before the section row is
            ' written.
            YTDVariancePrcntStr = String.Empty
            If IsExpense = True Then
                ' The section YTD percent uses the same rules on the section YTD sums.
                ' PrimYTDActualTotal is in display sign, but only its size and a zero test are
                ' used, so the sign makes no difference here.
                If System.Math.Abs(PrimYTDActualTotal) = PrimYTDBudgetTotal Then
                    YTDVariancePrcnt = 0
                ElseIf PrimYTDActualTotal = 0 And PrimYTDBudgetTotal <> 0 Then
                    YTDVariancePrcnt = -1
                ElseIf PrimYTDBudgetTotal = 0 Then
                    If PrimYTDActualTotal <> 0 Then
                        YTDVariancePrcnt = 1
                    Else
                        YTDVariancePrcnt = 0
                    End If
                Else
                    YTDVariancePrcnt = (((PrimYTDVariance * 100) / PrimYTDBudgetTotal) / 100)
                End If
            Else
                If System.Math.Abs(PrimYTDActualTotal) = PrimYTDBudgetTotal Then
                    YTDVariancePrcnt = 0
                ElseIf PrimYTDActualTotal = 0 And PrimYTDBudgetTotal <> 0 Then
                    YTDVariancePrcnt = 1
                ElseIf PrimYTDBudgetTotal = 0 Then
                    If PrimYTDActualTotal <> 0 Then
                        YTDVariancePrcnt = -1
                    Else
                        YTDVariancePrcnt = 0
                    End If
                Else
                    YTDVariancePrcnt = (((PrimYTDVariance * 100) / PrimYTDBudgetTotal) / 100) * -1
                End If
            End If
            YTDVariancePrcntStr = FormatPercent(YTDVariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)
            ' The section total row walks the same visible columns again. It shows a bold label
            ' and the section sums in place of category sums.
            HTML.Append("<tr>")
            currentColumnType = UserReportDefinition.ColumnTypes.Blank
            For Each col As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                If Not col.ColumnType = UserReportDefinition.ColumnTypes.Blank Then
                    currentColumnType = col.ColumnType
                End If

                Select Case col.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        HTML.Append("<td class=""total").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        HTML.Append("<b>Total ").Append(PrimObj.Name).Append("</b>")
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        HTML.Append(IFormatCurrency(PrimAnnualBudget, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        ' PrimYTDActualTotal is already in display sign, so there is no IIf here,
                        ' unlike the account and category rows. Example: an annual budget of 24000
                        ' and a YTD display actual of 9000 give 15000.
                        HTML.Append(IFormatCurrency(PrimAnnualBudget - PrimYTDActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        ' Printed as stored, because the flip was applied as each category was
                        ' added to PrimActualTotal.
                        HTML.Append(IFormatCurrency(PrimActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        HTML.Append(IFormatCurrency(PrimBudgetedTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        ' PrimVariance is an unflipped sum, so unlike the actual it still needs
                        ' the IsExpense flip here to match the category rows.
                        HTML.Append(IFormatCurrency(IIf(IsExpense, PrimVariance, PrimVariance * -1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        HTML.Append(VariancePrcntStr)
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        ' Already in display sign from the category loop, so no IIf is applied.
                        HTML.Append(IFormatCurrency(PrimYTDActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        HTML.Append(IFormatCurrency(PrimYTDBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        ' Same flip as the period variance, applied to the unflipped
                        ' PrimYTDVariance.
                        HTML.Append(IFormatCurrency(IIf(IsExpense, PrimYTDVariance, PrimYTDVariance * -1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        HTML.Append("<td class=""amounttotal").Append(col.ColumnType.ToString()).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        HTML.Append(YTDVariancePrcntStr)
                        HTML.Append("</td>")
                    Case UserReportDefinition.ColumnTypes.Blank
                        HTML.Append("<td class=""amounttotal").Append(currentColumnType.ToString).Append(""" width=""")
                        HTML.Append(standardBlankColWid).Append(""" align=""")
                        HTML.Append(col.TextAlign).Append(""">")
                        HTML.Append("&nbsp;</td>")
                    Case Else
                        HTML.Append("<td>&nbsp;</td>")
                End Select
            Next
            ' The section row is written even when every category was skipped. In that case it
            ' shows zeros in the figure cells and 0.00% in the percent cells, since Abs(0) matches
            ' a zero budget.
            HTML.Append("</tr>")

            ' Spacer spanning all totColumnCount columns, closing the section.
            HTML.Append("<tr><td colspan=""")
            HTML.Append(totColumnCount.ToString)
            HTML.Append(""">&nbsp;</td></tr>")
        Else
            ' Only this branch catches exceptions. On failure erMsg gets the message and False is
            ' returned, and HTML keeps whatever rows were already appended.
            Try

                ' The fixed layout sets its own sign flag with the same name test as the
                ' user-defined layout.
                Dim isExpense = False
                If (PrimObj.Name.Trim().ToLower().Contains("income")) Then
                    isExpense = True
                Else
                    isExpense = False
                End If
                ' The section heading matches the one in the user-defined layout.
                HTML.Append("<tr>")
                HTML.Append("<td align=""left"" colspan=""")
                HTML.Append(totColumnCount.ToString)
                HTML.Append(""">")
                HTML.Append("<b>")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b>")
                HTML.Append("</td>")
                HTML.Append("</tr>")

                ' Same roles as the section sums in the user-defined layout. Here they are set to
                ' PrimObj only if the category loop finishes without an exception.
                Dim PrimActualTotal As Decimal = 0
                Dim PrimBudgetedTotal As Decimal = 0
                Dim PrimVariance As Decimal = 0
                Dim PrimYTDVariance As Decimal = 0
                Dim PrimYTDActualTotal As Decimal = 0
                Dim PrimYTDBudgetTotal As Decimal = 0
                Dim PrimAnnualBudget As Decimal = 0
                Dim VariancePrcnt As Decimal = 0
                Dim VariancePrcntStr As String = String.Empty
                Dim YTDVariancePrcnt As Decimal = 0
                Dim YTDVariancePrcntStr As String = String.Empty

                ' This layout has no zero-balance filter, so every category and every account is
                ' written.
                For Each cat As Common_Objects.Category In PrimObj.Categories
                    ' Raw per-category sums, reset for each category, with no balance filter in
                    ' front of them.
                    Dim ActualTotal As Decimal = 0
                    Dim BudgetTotal As Decimal = 0
                    Dim VarianceTotal As Decimal = 0
                    Dim YTDActualTotal As Decimal = 0
                    Dim YTDBudgetTotal As Decimal = 0
                    Dim YTDVarianceTotal As Decimal = 0
                    Dim AnnualBudgetTotal As Decimal = 0

                    ' The heading spans totColumnCount columns. The fixed rows have 9 cells, or 11
                    ' when mVarianceType is Both, so totColumnCount needs to match for headings
                    ' and spacers to line up.
                    HTML.Append("<tr><td colspan=""")
                    HTML.Append(totColumnCount.ToString)
                    HTML.Append(""">")
                    HTML.Append("<u>")
                    HTML.Append(cat.CategoryName)
                    HTML.Append("</u>")
                    HTML.Append("</td></tr>")

                    ' Every child account gets a row, including accounts whose amounts are all
                    ' zero.
                    For Each Act As Common_Objects.ReportAccount In cat.ChildAccounts
                        HTML.Append("<tr>")
                        ' The label cell has no class or alignment. All figure cells after it are
                        ' right aligned.
                        HTML.Append("<td>").Append(Act.ToString()).Append("</td>")

                        ' tmpVariance first holds the period variance and is reused for the YTD
                        ' variance below. It must be added to VarianceTotal and written to the
                        ' period cells before that reuse.
                        Dim tmpVariance As Decimal = 0
                        ' Same period variance and percent rules as the user-defined layout, with
                        ' the result kept in tmpVariance.
                        If isExpense = True Then
                            tmpVariance = ((Act.Total * -1) - Act.Budgeted)
                            If System.Math.Abs(Act.Total) = Act.Budgeted Then
                                VariancePrcnt = 0
                            ElseIf Act.Total = 0 And Act.Budgeted <> 0 Then
                                VariancePrcnt = -1
                            ElseIf Act.Budgeted = 0 Then
                                If Act.Total <> 0 Then
                                    VariancePrcnt = 1
                                Else
                                    VariancePrcnt = 0
                                End If
                            Else
                                VariancePrcnt = (((tmpVariance * 100) / Act.Budgeted) / 100)
                            End If
                        Else
                            tmpVariance = (Act.Total - Act.Budgeted)
                            If System.Math.Abs(Act.Total) = Act.Budgeted Then
                                VariancePrcnt = 0
                            ElseIf Act.Total = 0 And Act.Budgeted <> 0 Then
                                VariancePrcnt = 1
                            ElseIf Act.Budgeted = 0 Then
                                If Act.Total <> 0 Then
                                    VariancePrcnt = -1
                                Else
                                    VariancePrcnt = 0
                                End If
                            Else
                                VariancePrcnt = (((tmpVariance * 100) / Act.Budgeted) / 100) * -1
                            End If
                        End If

                        ' Formatted before the variance cells are written, so the Percent and Both
                        ' choices print this account's value.
                        VariancePrcntStr = FormatPercent(VariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)

                        ' The period sums are taken here, before tmpVariance is overwritten with
                        ' the YTD variance.
                        ActualTotal += Act.Total
                        BudgetTotal += Act.Budgeted
                        VarianceTotal += tmpVariance

                        ' The actual is flipped for isExpense. The budget cell that follows is
                        ' printed as stored.
                        HTML.Append("<td align=""right"">").Append(IFormatCurrency(IIf(isExpense, Act.Total * -1, Act.Total), mUseCondensedCurrencyFormatting)).Append("</td>")
                        HTML.Append("<td align=""right"">").Append(IFormatCurrency(Act.Budgeted, mUseCondensedCurrencyFormatting)).Append("</td>")
                        ' Amount or Percent writes one variance cell and Both writes two. Any
                        ' other value writes none, which shifts the rest of the row left.
                        Select Case mVarianceType
                            Case BudgetComparisonReport.VarianceTypes.Amount
                                HTML.Append("<td align=""right"">").Append(IFormatCurrency(IIf(isExpense, tmpVariance, tmpVariance * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                            Case BudgetComparisonReport.VarianceTypes.Percent
                                HTML.Append("<td align=""right"">").Append(VariancePrcntStr).Append("</td>")
                            Case BudgetComparisonReport.VarianceTypes.Both
                                HTML.Append("<td align=""right"">").Append(IFormatCurrency(IIf(isExpense, tmpVariance, tmpVariance * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                                HTML.Append("<td align=""right"">").Append(VariancePrcntStr).Append("</td>")
                        End Select
                        ' Spacer cell between the period group and the YTD group.
                        HTML.Append("<td>&nbsp;</td>")

                        If isExpense = True Then
                            ' From here on tmpVariance is the YTD variance; the period value held
                            ' so far is overwritten.
                            tmpVariance = ((Act.YTDTotal * -1) - Act.YTDBudgeted)
                            If System.Math.Abs(Act.YTDTotal) = Act.YTDBudgeted Then
                                YTDVariancePrcnt = 0
                            ElseIf Act.YTDTotal = 0 And Act.YTDBudgeted <> 0 Then
                                YTDVariancePrcnt = -1
                            ElseIf Act.YTDBudgeted = 0 Then
                                If Act.YTDTotal <> 0 Then
                                    YTDVariancePrcnt = 1
                                Else
                                    YTDVariancePrcnt = 0
                                End If
                            Else
                                YTDVariancePrcnt = (((tmpVariance * 100) / Act.YTDBudgeted) / 100)
                            End If
                        Else
                            tmpVariance = (Act.YTDTotal - Act.YTDBudgeted)
                            If System.Math.Abs(Act.YTDTotal) = Act.YTDBudgeted Then
                                YTDVariancePrcnt = 0
                            ElseIf Act.YTDTotal = 0 And Act.YTDBudgeted <> 0 Then
                                YTDVariancePrcnt = 1
                            ElseIf Act.YTDBudgeted = 0 Then
                                If Act.YTDTotal <> 0 Then
                                    YTDVariancePrcnt = -1
                                Else
                                    YTDVariancePrcnt = 0
                                End If
                            Else
                                YTDVariancePrcnt = (((tmpVariance * 100) / Act.YTDBudgeted) / 100) * -1
                            End If
                        End If

                        ' Built from the YTD figures only. tmpVariance at this point already holds
                        ' the YTD variance.
                        YTDVariancePrcntStr = FormatPercent(YTDVariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)
                        YTDActualTotal += Act.YTDTotal
                        YTDBudgetTotal += Act.YTDBudgeted
                        ' Adding tmpVariance after the YTD recompute puts only YTD variances into
                        ' YTDVarianceTotal; the period variance was already added to
                        ' VarianceTotal.
                        YTDVarianceTotal += tmpVariance

                        ' YTD actual, flipped for isExpense like the period actual. Example:
                        ' YTDTotal -5000 in an income-named section prints 5000.
                        HTML.Append("<td align=""right"">").Append(IFormatCurrency(IIf(isExpense, Act.YTDTotal * -1, Act.YTDTotal), mUseCondensedCurrencyFormatting)).Append("</td>")
                        HTML.Append("<td align=""right"">").Append(IFormatCurrency(Act.YTDBudgeted, mUseCondensedCurrencyFormatting)).Append("</td>")
                        ' The YTD group uses the same mVarianceType choice as the period group, so
                        ' both groups have the same number of variance cells.
                        Select Case mVarianceType
                            Case BudgetComparisonReport.VarianceTypes.Amount
                                HTML.Append("<td align=""right"">").Append(IFormatCurrency(IIf(isExpense, tmpVariance, tmpVariance * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                            Case BudgetComparisonReport.VarianceTypes.Percent
                                HTML.Append("<td align=""right"">").Append(YTDVariancePrcntStr).Append("</td>")
                            Case BudgetComparisonReport.VarianceTypes.Both
                                HTML.Append("<td align=""right"">").Append(IFormatCurrency(IIf(isExpense, tmpVariance, tmpVariance * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                                HTML.Append("<td align=""right"">").Append(YTDVariancePrcntStr).Append("</td>")
                        End Select
                        ' The annual budget closes the row unflipped and is summed right after its
                        ' cell is written.
                        HTML.Append("<td align=""right"">").Append(IFormatCurrency(Act.AnnualBudget, mUseCondensedCurrencyFormatting)).Append("</td>")
                        AnnualBudgetTotal += Act.AnnualBudget
                        HTML.Append("</tr>")
                    Next

                    ' The total row uses the same cell order as the account rows.
                    HTML.Append("<tr><td class=""total").Append(""">")
                    HTML.Append("<u>")
                    HTML.Append("Total ")
                    HTML.Append(cat.CategoryName)
                    HTML.Append("</u>")
                    HTML.Append("</td>")

                    ' This line break only affects the HTML source, not the rendered table.
                    HTML.Append(vbCrLf)

                    ' Category total cells follow the account row order: actual, budget, period
                    ' variance cells, spacer, YTD actual, YTD budget, YTD variance cells, then
                    ' annual budget.
                    HTML.Append("<td class=""total"" align=""right"">").Append(IFormatCurrency(IIf(isExpense, ActualTotal * -1, ActualTotal), mUseCondensedCurrencyFormatting)).Append("</td>")
                    HTML.Append("<td class=""total"" align=""right"">").Append(IFormatCurrency(BudgetTotal, mUseCondensedCurrencyFormatting)).Append("</td>")
                    ' Category period percent from the category sums, using the same four tests as
                    ' a single account.
                    If isExpense = True Then
                        If System.Math.Abs(ActualTotal) = BudgetTotal Then
                            VariancePrcnt = 0
                        ElseIf ActualTotal = 0 And BudgetTotal <> 0 Then
                            VariancePrcnt = -1
                        ElseIf BudgetTotal = 0 Then
                            If ActualTotal <> 0 Then
                                VariancePrcnt = 1
                            Else
                                VariancePrcnt = 0
                            End If
                        Else
                            VariancePrcnt = (((VarianceTotal * 100) / BudgetTotal) / 100)
                        End If
                    Else
                        If System.Math.Abs(ActualTotal) = BudgetTotal Then
                            VariancePrcnt = 0
                        ElseIf ActualTotal = 0 And BudgetTotal <> 0 Then
                            VariancePrcnt = 1
                        ElseIf BudgetTotal = 0 Then
                            If ActualTotal <> 0 Then
                                VariancePrcnt = -1
                            Else
                                VariancePrcnt = 0
                            End If
                        Else
                            VariancePrcnt = (((VarianceTotal * 100) / BudgetTotal) / 100) * -1
                        End If
                    End If
                    VariancePrcntStr = FormatPercent(VariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)
                    ' The mVarianceType choice here has to match the account rows, otherwise the
                    ' total row has a different number of cells.
                    Select Case mVarianceType
                        Case BudgetComparisonReport.VarianceTypes.Amount
                            HTML.Append("<td class=""total"" align=""right"">").Append(IFormatCurrency(IIf(isExpense, VarianceTotal, VarianceTotal * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                        Case BudgetComparisonReport.VarianceTypes.Percent
                            HTML.Append("<td class=""total"" align=""right"">").Append(VariancePrcntStr).Append("</td>")
                        Case BudgetComparisonReport.VarianceTypes.Both
                            HTML.Append("<td class=""total"" align=""right"">").Append(IFormatCurrency(IIf(isExpense, VarianceTotal, VarianceTotal * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                            HTML.Append("<td class=""total"" align=""right"">").Append(VariancePrcntStr).Append("</td>")
                    End Select
                    ' Spacer between the period and YTD groups, placed as in the account rows.
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append("<td class=""total"" align=""right"">").Append(IFormatCurrency(IIf(isExpense, YTDActualTotal * -1, YTDActualTotal), mUseCondensedCurrencyFormatting)).Append("</td>")
                    HTML.Append("<td class=""total"" align=""right"">").Append(IFormatCurrency(YTDBudgetTotal, mUseCondensedCurrencyFormatting)).Append("</td>")
                    ' Category YTD percent from the YTD sums, same rules.
                    If isExpense = True Then
                        If System.Math.Abs(YTDActualTotal) = YTDBudgetTotal Then
                            YTDVariancePrcnt = 0
                        ElseIf YTDActualTotal = 0 And YTDBudgetTotal <> 0 Then
                            YTDVariancePrcnt = -1
                        ElseIf YTDBudgetTotal = 0 Then
                            If YTDActualTotal <> 0 Then
                                YTDVariancePrcnt = 1
                            Else
                                YTDVariancePrcnt = 0
                            End If
                        Else
                            YTDVariancePrcnt = (((YTDVarianceTotal * 100) / YTDBudgetTotal) / 100)
                        End If
                    Else
                        If System.Math.Abs(YTDActualTotal) = YTDBudgetTotal Then
                            YTDVariancePrcnt = 0
                        ElseIf YTDActualTotal = 0 And YTDBudgetTotal <> 0 Then
                            YTDVariancePrcnt = 1
                        ElseIf YTDBudgetTotal = 0 Then
                            If YTDActualTotal <> 0 Then
                                YTDVariancePrcnt = -1
                            Else
                                YTDVariancePrcnt = 0
                            End If
                        Else
                            YTDVariancePrcnt = (((YTDVarianceTotal * 100) / YTDBudgetTotal) / 100) * -1
                        End If
                    End If
                    YTDVariancePrcntStr = FormatPercent(YTDVariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)
                    Select Case mVarianceType
                        Case BudgetComparisonReport.VarianceTypes.Amount
                            HTML.Append("<td class=""total"" align=""right"">").Append(IFormatCurrency(IIf(isExpense, YTDVarianceTotal, YTDVarianceTotal * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                        Case BudgetComparisonReport.VarianceTypes.Percent
                            HTML.Append("<td class=""total"" align=""right"">").Append(YTDVariancePrcntStr).Append("</td>")
                        Case BudgetComparisonReport.VarianceTypes.Both
                            HTML.Append("<td class=""total"" align=""right"">").Append(IFormatCurrency(IIf(isExpense, YTDVarianceTotal, YTDVarianceTotal * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                            HTML.Append("<td class=""total"" align=""right"">").Append(YTDVariancePrcntStr).Append("</td>")
                    End Select
                    ' The annual budget total closes the category total row unflipped.
                    HTML.Append("<td class=""total"" align=""right"">").Append(IFormatCurrency(AnnualBudgetTotal, mUseCondensedCurrencyFormatting)).Append("</td>")
                    HTML.Append("</tr>")

                    ' Spacer row after each category, a single cell as in the user-defined layout.
                    HTML.Append("<tr><td>&nbsp;</td></tr>")

                    ' Same sign handling as the user-defined layout. Actual totals enter the
                    ' section sums negated when isExpense, so the section row prints them without
                    ' a flip.
                    PrimActualTotal += ActualTotal * IIf(isExpense, -1, 1)
                    PrimBudgetedTotal += BudgetTotal
                    PrimVariance += VarianceTotal
                    PrimYTDActualTotal += YTDActualTotal * IIf(isExpense, -1, 1)
                    PrimYTDBudgetTotal += YTDBudgetTotal
                    PrimYTDVariance += YTDVarianceTotal
                    PrimAnnualBudget += AnnualBudgetTotal
                Next
                ' The Grand fields get the same sign mix as in the user-defined layout. They are
                ' assigned only after every category has been written without an exception.
                PrimObj.GrandActualTotal = PrimActualTotal
                PrimObj.GrandBudgetTotal = PrimBudgetedTotal
                PrimObj.GrandVarianceTotal = PrimVariance
                PrimObj.GrandYTDActualTotal = PrimYTDActualTotal
                PrimObj.GrandYTDBudgetTotal = PrimYTDBudgetTotal
                PrimObj.GrandYTDVarianceTotal = PrimYTDVariance
                PrimObj.GrandAnnualBudgetTotal = PrimAnnualBudget

                ' Section total row for the fixed layout. Its figure cells use the grandtotal
                ' class and keep the account row order.
                HTML.Append("<tr>")
                HTML.Append("<td>")
                HTML.Append("<b>Total ")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b>")
                HTML.Append("</td>")
                ' This layout has no remaining-budget column; the row ends with the annual budget.
                HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(IFormatCurrency(PrimActualTotal, mUseCondensedCurrencyFormatting)).Append("</td>")
                ' Budget total, printed unflipped.
                HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(IFormatCurrency(PrimBudgetedTotal, mUseCondensedCurrencyFormatting)).Append("</td>")
                ' Same percent rules as above. The flipped PrimActualTotal only feeds the
                ' magnitude and zero tests, which ignore sign.
                If isExpense = True Then
                    If System.Math.Abs(PrimActualTotal) = PrimBudgetedTotal Then
                        VariancePrcnt = 0
                    ElseIf PrimActualTotal = 0 And PrimBudgetedTotal <> 0 Then
                        VariancePrcnt = -1
                    ElseIf PrimBudgetedTotal = 0 Then
                        If PrimActualTotal <> 0 Then
                            VariancePrcnt = 1
                        Else
                            VariancePrcnt = 0
                        End If
                    Else
                        VariancePrcnt = (((PrimVariance * 100) / PrimBudgetedTotal) / 100)
                    End If
                Else
                    If System.Math.Abs(PrimActualTotal) = PrimBudgetedTotal Then
                        VariancePrcnt = 0
                    ElseIf PrimActualTotal = 0 And PrimBudgetedTotal <> 0 Then
                        VariancePrcnt = 1
                    ElseIf PrimBudgetedTotal = 0 Then
                        If PrimActualTotal <> 0 Then
                            VariancePrcnt = -1
                        Else
                            VariancePrcnt = 0
                        End If
                    Else
                        VariancePrcnt = (((PrimVariance * 100) / PrimBudgetedTotal) / 100) * -1
                    End If
                End If
                VariancePrcntStr = FormatPercent(VariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)
                ' Same variance cell choice as the account and category rows, keeping the cell
                ' count in step.
                Select Case mVarianceType
                    Case BudgetComparisonReport.VarianceTypes.Amount
                        HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(IFormatCurrency(IIf(isExpense, PrimVariance, PrimVariance * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                    Case BudgetComparisonReport.VarianceTypes.Percent
                        HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(VariancePrcntStr).Append("</td>")
                    Case BudgetComparisonReport.VarianceTypes.Both
                        HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(IFormatCurrency(IIf(isExpense, PrimVariance, PrimVariance * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                        HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(VariancePrcntStr).Append("</td>")
                End Select
                ' Spacer between the period and YTD groups of the section row.
                HTML.Append("<td>&nbsp;</td>")
                ' PrimYTDActualTotal is already in display sign from the category loop, so it is
                ' printed without a flip.
                HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(IFormatCurrency(PrimYTDActualTotal, mUseCondensedCurrencyFormatting)).Append("</td>")
                HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(IFormatCurrency(PrimYTDBudgetTotal, mUseCondensedCurrencyFormatting)).Append("</td>")
                ' Section YTD percent from the section YTD sums, same rules as above.
                If isExpense = True Then
                    If System.Math.Abs(PrimYTDActualTotal) = PrimYTDBudgetTotal Then
                        YTDVariancePrcnt = 0
                    ElseIf PrimYTDActualTotal = 0 And PrimYTDBudgetTotal <> 0 Then
                        YTDVariancePrcnt = -1
                    ElseIf PrimYTDBudgetTotal = 0 Then
                        If PrimYTDActualTotal <> 0 Then
                            YTDVariancePrcnt = 1
                        Else
                            YTDVariancePrcnt = 0
                        End If
                    Else
                        YTDVariancePrcnt = (((PrimYTDVariance * 100) / PrimYTDBudgetTotal) / 100)
                    End If
                Else
                    If System.Math.Abs(PrimYTDActualTotal) = PrimYTDBudgetTotal Then
                        YTDVariancePrcnt = 0
                    ElseIf PrimYTDActualTotal = 0 And PrimYTDBudgetTotal <> 0 Then
                        YTDVariancePrcnt = 1
                    ElseIf PrimYTDBudgetTotal = 0 Then
                        If PrimYTDActualTotal <> 0 Then
                            YTDVariancePrcnt = -1
                        Else
                            YTDVariancePrcnt = 0
                        End If
                    Else
                        YTDVariancePrcnt = (((PrimYTDVariance * 100) / PrimYTDBudgetTotal) / 100) * -1
                    End If
                End If
                YTDVariancePrcntStr = FormatPercent(YTDVariancePrcnt, 2, TriState.True, TriState.True, TriState.UseDefault)
                Select Case mVarianceType
                    Case BudgetComparisonReport.VarianceTypes.Amount
                        HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(IFormatCurrency(IIf(isExpense, PrimYTDVariance, PrimYTDVariance * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                    Case BudgetComparisonReport.VarianceTypes.Percent
                        HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(YTDVariancePrcntStr).Append("</td>")
                    Case BudgetComparisonReport.VarianceTypes.Both
                        HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(IFormatCurrency(IIf(isExpense, PrimYTDVariance, PrimYTDVariance * -1), mUseCondensedCurrencyFormatting)).Append("</td>")
                        HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(YTDVariancePrcntStr).Append("</td>")
                End Select
                ' Annual budget total for the section, unflipped, as the last cell.
                HTML.Append("<td class=""").Append("grandtotal").Append(""" align=""right"">").Append(IFormatCurrency(PrimAnnualBudget, mUseCondensedCurrencyFormatting)).Append("</td>")
                HTML.Append("</tr>")

                ' Closing spacer spanning totColumnCount columns, the same as in the user-defined
                ' layout.
                HTML.Append("<tr><td colspan=""")
                HTML.Append(totColumnCount.ToString)
                HTML.Append(""">&nbsp;</td></tr>")


            Catch ex As Exception
                ' Only ex.Message is kept. If the exception came during the category loop, the
                ' Grand fields of PrimObj keep whatever values they had before the call.
                erMsg = ex.Message
                ' Returning here skips the final Return True. This catch is the only place that
                ' yields False.
                Return False
            End Try
        End If


        ' Reached on success from both branches.
        Return True
    End Function
#End Region

End Class
