' Renders one primary section of a budget-comparison report as HTML table rows appended to a
' shared StringBuilder. The section is a bold heading, one summary row per category, a total row
' and a blank spacer row. For each category it sums the period, year-to-date and annual figures of
' its child accounts, works out amount and percent variances, and writes the cells. With a user
' report definition (mURD) the cells follow its visible columns; without one a fixed column layout
' driven by mVarianceType is used. The section totals are written back onto the primary object for
' the caller.
Imports CommonClasses
Imports System.Collections
Imports Common_Objects
Imports CaliberData
Imports ControlsLib
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo

Partial Public Class BudgetComparisonSummary
    Inherits ReportBase

    ''' <summary>
    ''' Appends this primary section's rows to HTML and returns True, or returns False with erMsg
    ''' set when the fixed-layout branch throws. Only PrimObj, HTML, totColumnCount and erMsg are
    ''' read or written in the body. PrimObj is updated in place: its Grand* totals are set from the
    ''' sums built here, so they hold valid values only after this call. Exceptions in the mURD
    ''' branch are not caught in this method and reach the caller.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As Common_Objects.PrimaryType, ByRef HTML As System.Text.StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean
        ' The two branches build the same sums and percents. With a definition, cells come from
        ' mURD.URDVisibleColumns and all-zero categories can be hidden. Without one, a fixed set
        ' of cells is written for every category.
        If mURD IsNot Nothing Then
            Dim reverseSigns As Boolean = False

            ' The match ignores case and looks for a substring, so names such as "Other Income" or
            ' "INCOME TAXES" also switch the section to income handling. Under that handling
            ' actuals are shown negated, and the variance and percent formulas are mirrored.
            If PrimObj.Name.Trim.ToLower.Contains("income") Then
                reverseSigns = True
            End If

            ' The heading is a single cell spanning totColumnCount columns, so that count must
            ' match the number of cells each data row writes, or the table will be ragged.
            HTML.Append("<tr>")
            HTML.Append("<td align=""left"" colspan=""")
            HTML.Append(totColumnCount.ToString)
            HTML.Append(""">")
            HTML.Append("<b>" & PrimObj.Name & "</b>")
            HTML.Append("</td>")
            HTML.Append("</tr>")
            HTML.Append(ControlChars.NewLine)

            ' Section-level running totals, fed once per written category. The actual totals are
            ' stored already negated for income sections, while the budget and variance totals
            ' keep their raw signs.
            Dim priActAmount As Decimal = 0
            Dim priBudAmount As Decimal = 0
            Dim priVarAmount As Decimal = 0
            Dim priYActAmount As Decimal = 0
            Dim priYBudAmount As Decimal = 0
            Dim priYVarAmount As Decimal = 0
            Dim priAnnBudAmount As Decimal = 0
            Dim priVarPercent As Decimal = 0
            Dim priVarPercentString As String = ""
            Dim priYVarAmount1 As Decimal = 0
            Dim priYVarPercent As Decimal = 0
            Dim priYVarPercentString As String = ""
            ' Holds the type of the most recent non-blank column seen to the left while a row is
            ' written. A Blank spacer column borrows that type for its CSS class.
            Dim blankColClass As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
            ' Categories are visited in collection order, and each one yields at most one summary
            ' row; individual accounts never get their own row.
            For Each cat As Common_Objects.Category In PrimObj.Categories
                Dim catActAmount As Decimal = 0
                Dim catBudAmount As Decimal = 0
                Dim catVarAmount As Decimal = 0
                Dim catYActAmount As Decimal = 0
                Dim catYBudAmount As Decimal = 0
                Dim catYVarAmount As Decimal = 0
                Dim catAnnBudAmount As Decimal = 0

                ' Pre-scan: the category row is written as soon as one child account has any
                ' nonzero figure, or when zero balances are not hidden. A category whose accounts
                ' are all zero is skipped entirely, including from the section totals, which loses
                ' nothing because it would add only zeros.
                Dim writeRow As Boolean = False
                For Each ac As Common_Objects.ReportAccount In cat.ChildAccounts
                    ' The test also looks at CalculatedTotal, PriorPeriodTotal and PriorTotal,
                    ' which are never summed here. An account with only those nonzero still makes
                    ' its category visible, even though every amount shown for it will be zero.
                    If (ac.AnnualBudget <> 0) Or (ac.Budgeted <> 0) Or
                        (ac.CalculatedTotal <> 0) Or (ac.PriorPeriodTotal <> 0) Or
                        (ac.PriorTotal <> 0) Or (ac.Total <> 0) Or
                        (ac.YTDBudgeted <> 0) Or (ac.YTDTotal <> 0) Or
                        (mURD.HideZeroBalances = False) Then
                        writeRow = True
                        Exit For
                    End If
                Next

                If writeRow Then
                    ' Second pass over the same accounts. Each account passing the same nonzero
                    ' test adds to the category sums, so both passes must keep identical
                    ' conditions.
                    For Each ac As Common_Objects.ReportAccount In cat.ChildAccounts
                        Dim catVarAmount1 As Decimal = 0

                        'Do not report zero balances for primary-type children if
                        'mURD.HideZeroBalances is true.
                        If (ac.AnnualBudget <> 0) Or (ac.Budgeted <> 0) Or
                            (ac.CalculatedTotal <> 0) Or (ac.PriorPeriodTotal <> 0) Or
                            (ac.PriorTotal <> 0) Or (ac.Total <> 0) Or
                            (ac.YTDBudgeted <> 0) Or (ac.YTDTotal <> 0) Or
                            (mURD.HideZeroBalances = False) Then

                            ' Income: the stored total is negated before the budget is subtracted.
                            ' Example: Total -150 and Budgeted 100 give a variance of 150 - 100 =
                            ' 50, so actual income above budget gives a positive variance.
                            If reverseSigns Then 'income accounts
                                catVarAmount1 = (ac.Total * -1) - ac.Budgeted
                                ' Because the test uses the absolute value, equal-magnitude actual
                                ' and budget always yield 0%. For example, Total -100 against
                                ' Budgeted 100 gives 0% on either side, whatever the amount
                                ' variance is.
                                If (Math.Abs(ac.Total) = ac.Budgeted) Then
                                    priVarPercent = 0
                                ElseIf ((ac.Total = 0) And (ac.Budgeted <> 0)) Then
                                    priVarPercent = (-1)
                                ElseIf (ac.Budgeted = 0) Then
                                    If (ac.Total <> 0) Then
                                        priVarPercent = 1
                                    Else
                                        priVarPercent = 0
                                    End If
                                Else
                                    ' Multiplying by 100 and dividing by 100 cancels, so this is
                                    ' variance / budget. Example: variance 50, Budgeted 100 gives
                                    ' 0.5, shown as 50.00%.
                                    priVarPercent = (((catVarAmount1 * 100) / ac.Budgeted) / 100)
                                End If
                            Else 'expense accounts
                                ' Expense: plain actual minus budget. Example: Total 120 and
                                ' Budgeted 100 give a variance of 20; the displayed amount flips
                                ' this to -20, so overspending shows as negative.
                                catVarAmount1 = ac.Total - ac.Budgeted
                                If (Math.Abs(ac.Total) = ac.Budgeted) Then
                                    priVarPercent = 0
                                ElseIf ((ac.Total = 0) And (ac.Budgeted <> 0)) Then
                                    priVarPercent = 1
                                ElseIf (ac.Budgeted = 0) Then
                                    If (ac.Total <> 0) Then
                                        priVarPercent = (-1)
                                    Else
                                        priVarPercent = 0
                                    End If
                                Else
                                    ' The final negation makes overspending negative. Example:
                                    ' variance 20, Budgeted 100 gives -(20/100) = -0.2, formatted
                                    ' as (20.00%).
                                    priVarPercent = (((catVarAmount1 * 100) / ac.Budgeted) / 100) * (-1)
                                End If
                            End If

                            ' FormatPercent multiplies by 100, keeps two decimals, forces a
                            ' leading zero and puts negatives in parentheses (the fourth
                            ' argument). Digit grouping follows regional settings.
                            priVarPercentString = FormatPercent(priVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

                            ' Category sums keep the raw stored signs. Negation for income display
                            ' happens only when a cell is written and when the primary totals are
                            ' built.
                            catActAmount += ac.Total
                            catBudAmount += ac.Budgeted
                            catVarAmount += catVarAmount1

                            ' The year-to-date variance follows exactly the same sign and
                            ' zero-case rules as the period variance, using YTDTotal and
                            ' YTDBudgeted.
                            If reverseSigns Then
                                priYVarAmount1 = (ac.YTDTotal * -1) - ac.YTDBudgeted
                                If (Math.Abs(ac.YTDTotal) = ac.YTDBudgeted) Then
                                    priYVarPercent = 0
                                ElseIf ((ac.YTDTotal = 0) And (ac.YTDBudgeted <> 0)) Then
                                    priYVarPercent = (-1)
                                ElseIf (ac.YTDBudgeted = 0) Then
                                    If (ac.YTDTotal <> 0) Then
                                        priYVarPercent = 1
                                    Else
                                        priYVarPercent = 0
                                    End If
                                Else
                                    priYVarPercent = (((priYVarAmount1 * 100) / ac.YTDBudgeted) / 100)
                                End If
                            Else
                                priYVarAmount1 = ac.YTDTotal - ac.YTDBudgeted
                                If (Math.Abs(ac.YTDTotal) = ac.YTDBudgeted) Then
                                    priYVarPercent = 0
                                ElseIf ((ac.YTDTotal = 0) And (ac.YTDBudgeted <> 0)) Then
                                    priYVarPercent = 1
                                ElseIf (ac.YTDBudgeted = 0) Then
                                    If (ac.YTDTotal <> 0) Then
                                        priYVarPercent = (-1)
                                    Else
                                        priYVarPercent = 0
                                    End If
                                Else
                                    priYVarPercent = (((priYVarAmount1 * 100) / ac.YTDBudgeted) / 100) * (-1)
                                End If
                            End If

                            priYVarPercentString = FormatPercent(priYVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

                            ' The year-to-date variance is accumulated per account, so the
                            ' category variance equals the sum of the per-account variances. For
                            ' expense this equals YTD actual minus YTD budget; for income it
                            ' equals minus actual minus budget.
                            catYActAmount += ac.YTDTotal
                            catYBudAmount += ac.YTDBudgeted
                            catYVarAmount += priYVarAmount1
                            ' The annual budget is summed with no sign change in both section
                            ' kinds. It feeds both the Annual Budget column and the Remaining
                            ' Budget column.
                            catAnnBudAmount += ac.AnnualBudget
                        End If
                    Next

                    ' The category percent is recomputed from the category sums rather than
                    ' averaged from per-account percents. Example (expense): accounts of 120/100
                    ' and 50/100 sum to 170/200, with variance 70, so the result is -(70/200) =
                    ' -35.00%.
                    If reverseSigns Then
                        If (Math.Abs(catActAmount) = catBudAmount) Then
                            priVarPercent = 0
                        ElseIf ((catActAmount = 0) And (catBudAmount <> 0)) Then
                            priVarPercent = (-1)
                        ElseIf (catBudAmount = 0) Then
                            If (catActAmount <> 0) Then
                                priVarPercent = 1
                            Else
                                priVarPercent = 0
                            End If
                        Else
                            priVarPercent = (((catVarAmount * 100) / catBudAmount) / 100)
                        End If
                    Else
                        If (Math.Abs(catActAmount) = catBudAmount) Then
                            priVarPercent = 0
                        ElseIf ((catActAmount = 0) And (catBudAmount <> 0)) Then
                            priVarPercent = 1
                        ElseIf (catBudAmount = 0) Then
                            If (catActAmount <> 0) Then
                                priVarPercent = (-1)
                            Else
                                priVarPercent = 0
                            End If
                        Else
                            priVarPercent = (((catVarAmount * 100) / catBudAmount) / 100) * (-1)
                        End If
                    End If

                    ' These two strings are the values written by the percent columns of the
                    ' category row below.
                    priVarPercentString = FormatPercent(priVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

                    If reverseSigns Then
                        If (Math.Abs(catYActAmount) = catYBudAmount) Then
                            priYVarPercent = 0
                        ElseIf ((catYActAmount = 0) And (catYBudAmount <> 0)) Then
                            priYVarPercent = (-1)
                        ElseIf (catYBudAmount = 0) Then
                            If (catYActAmount <> 0) Then
                                priYVarPercent = 1
                            Else
                                priYVarPercent = 0
                            End If
                        Else
                            priYVarPercent = (((catYVarAmount * 100) / catYBudAmount) / 100)
                        End If
                    Else
                        If (Math.Abs(catYActAmount) = catYBudAmount) Then
                            priYVarPercent = 0
                        ElseIf ((catYActAmount = 0) And (catYBudAmount <> 0)) Then
                            priYVarPercent = 1
                        ElseIf (catYBudAmount = 0) Then
                            If (catYActAmount <> 0) Then
                                priYVarPercent = (-1)
                            Else
                                priYVarPercent = 0
                            End If
                        Else
                            priYVarPercent = (((catYVarAmount * 100) / catYBudAmount) / 100) * (-1)
                        End If
                    End If

                    priYVarPercentString = FormatPercent(priYVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

                    '***********************************
                    'Write the category sums.
                    '***********************************
                    HTML.Append("<tr>")
                    'Reset blankColClass here (do not reset in the loop). If a blank column
                    'or a column that naturally writes a space is encountered that is supposed
                    'to be blank, the underline-style would then show (at end of every category)
                    'through the entire column. Therefore reset before the first column of a 
                    'category line is written.
                    blankColClass = UserReportDefinition.ColumnTypes.Blank

                    ' Exactly one cell is written per visible column, in the definition's order.
                    ' This keeps every category row aligned with the heading span and with other
                    ' rows.
                    For Each column As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                        ' Only non-blank columns update the remembered type, so several adjacent
                        ' Blank columns all take the class of the last real column before them.
                        If column.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            blankColClass = column.ColumnType
                        End If

                        Select Case column.ColumnType
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                                ' The first column's class is the bare enum name, with no "amount"
                                ' prefix. Amount cells build their class as "amount" plus the enum
                                ' name, for example "amountBudgetComparisonPeriodActual".
                                HTML.Append("<td class=""" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                HTML.Append(cat.CategoryName)
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                                HTML.Append("<td class=""amount" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                ' The annual budget cell shows the summed AnnualBudget values
                                ' unchanged.
                                HTML.Append(CurrencyHelper.IFormatCurrency(catAnnBudAmount, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                                HTML.Append("<td class=""amount" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                ' Remaining budget is annual budget minus the displayed YTD
                                ' actual. Expense: 1200 - 300 = 900. Income with YTDTotal -400:
                                ' the actual is negated to 400, so 1200 - 400 = 800.
                                HTML.Append(CurrencyHelper.IFormatCurrency(catAnnBudAmount - IIf(reverseSigns, catYActAmount * -1, catYActAmount), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                                HTML.Append("<td class=""amount" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                ' IIf evaluates both of its arguments and returns Object, which is
                                ' then passed to the currency formatter. For income the negated
                                ' sum is shown, so a stored -150 appears as 150.
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, catActAmount * -1, catActAmount), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                                HTML.Append("<td class=""amount" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                HTML.Append(CurrencyHelper.IFormatCurrency(catBudAmount, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                                HTML.Append("<td class=""amount" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                ' Income variance is shown as computed, while expense variance is
                                ' negated. In both cases a positive figure means actual income
                                ' above budget or expense below budget. Example: expense variance
                                ' 20 is shown as -20.
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, catVarAmount, catVarAmount * (-1)), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                                HTML.Append("<td class=""amount" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                ' This is the category-level percent computed above, not a
                                ' leftover per-account value.
                                HTML.Append(priVarPercentString)
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                                HTML.Append("<td class=""amount" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                ' The YTD actual uses the same display negation for income as the
                                ' period actual.
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, catYActAmount * -1, catYActAmount), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                                HTML.Append("<td class=""amount" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                HTML.Append(CurrencyHelper.IFormatCurrency(catYBudAmount, mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                                HTML.Append("<td class=""amount" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                ' The YTD variance uses the same sign rule as the period variance
                                ' cell.
                                HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, catYVarAmount, catYVarAmount * (-1)), mUseCondensedCurrencyFormatting))
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                                HTML.Append("<td class=""amount" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                                HTML.Append(priYVarPercentString)
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            Case UserReportDefinition.ColumnTypes.Blank
                                ' Blank columns get the "amount" prefix plus the borrowed column
                                ' type, together with the fixed standardBlankColWid width. Before
                                ' any real column has been seen, the class is "amountBlank".
                                HTML.Append("<td class=""amount" & blankColClass.ToString & """ width=""" & standardBlankColWid & """ align=""" & column.TextAlign & """>")
                                HTML.Append("&nbsp;")
                                HTML.Append("</td>")
                                HTML.Append(ControlChars.NewLine)
                            ' Any other column type still writes an empty cell, so the row keeps
                            ' one cell per visible column.
                            Case Else
                                HTML.Append("<td>&nbsp;</td>")
                                HTML.Append(ControlChars.NewLine)
                        End Select
                    Next

                    HTML.Append("</tr>")
                    HTML.Append(ControlChars.NewLine)

                    ' Income actuals enter the section totals already negated. The total row can
                    ' therefore print priActAmount and priYActAmount directly without flipping
                    ' them again.
                    priActAmount += (catActAmount * IIf(reverseSigns, -1, 1))
                    priBudAmount += catBudAmount
                    priVarAmount += catVarAmount
                    priYActAmount += (catYActAmount * IIf(reverseSigns, -1, 1))
                    priYBudAmount += catYBudAmount
                    priYVarAmount += catYVarAmount
                    priAnnBudAmount += catAnnBudAmount
                End If
            Next

            ' The stored totals use the same signs as the accumulators: actuals negated for
            ' income, budgets and variances raw. A reader of these properties must apply the
            ' display sign rules itself.
            PrimObj.GrandActualTotal = priActAmount
            PrimObj.GrandBudgetTotal = priBudAmount
            PrimObj.GrandVarianceTotal = priVarAmount
            PrimObj.GrandYTDActualTotal = priYActAmount
            PrimObj.GrandYTDBudgetTotal = priYBudAmount
            PrimObj.GrandYTDVarianceTotal = priYVarAmount
            PrimObj.GrandAnnualBudgetTotal = priAnnBudAmount

            ' The section percent uses the same rules on the section sums. Since priActAmount is
            ' already negated for income, the absolute-value and zero tests give the same outcome
            ' as on raw values.
            If reverseSigns Then
                If (Math.Abs(priActAmount) = priBudAmount) Then
                    priVarPercent = 0
                ElseIf ((priActAmount = 0) And (priBudAmount <> 0)) Then
                    priVarPercent = (-1)
                ElseIf (priBudAmount = 0) Then
                    If (priActAmount <> 0) Then
                        priVarPercent = 1
                    Else
                        priVarPercent = 0
                    End If
                Else
                    priVarPercent = (((priVarAmount * 100) / priBudAmount) / 100)
                End If
            Else
                If (Math.Abs(priActAmount) = priBudAmount) Then
                    priVarPercent = 0
                ElseIf ((priActAmount = 0) And (priBudAmount <> 0)) Then
                    priVarPercent = 1
                ElseIf (priBudAmount = 0) Then
                    If (priActAmount <> 0) Then
                        priVarPercent = (-1)
                    Else
                        priVarPercent = 0
                    End If
                Else
                    priVarPercent = (((priVarAmount * 100) / priBudAmount) / 100) * (-1)
                End If
            End If

            priVarPercentString = FormatPercent(priVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

            If reverseSigns Then
                If (Math.Abs(priYActAmount) = priYBudAmount) Then
                    priYVarPercent = 0
                ElseIf ((priYActAmount = 0) And (priYBudAmount <> 0)) Then
                    priYVarPercent = (-1)
                ElseIf (priYBudAmount = 0) Then
                    If (priYActAmount <> 0) Then
                        priYVarPercent = 1
                    Else
                        priYVarPercent = 0
                    End If
                Else
                    priYVarPercent = (((priYVarAmount * 100) / priYBudAmount) / 100)
                End If
            Else
                If (Math.Abs(priYActAmount) = priYBudAmount) Then
                    priYVarPercent = 0
                ElseIf ((priYActAmount = 0) And (priYBudAmount <> 0)) Then
                    priYVarPercent = 1
                ElseIf (priYBudAmount = 0) Then
                    If (priYActAmount <> 0) Then
                        priYVarPercent = (-1)
                    Else
                        priYVarPercent = 0
                    End If
                Else
                    priYVarPercent = (((priYVarAmount * 100) / priYBudAmount) / 100) * (-1)
                End If
            End If

            priYVarPercentString = FormatPercent(priYVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

            '**********************************************
            'Write the category grand total row.
            '**********************************************
            HTML.Append("<tr>")
            HTML.Append(ControlChars.NewLine)

            'Reset blankColClass.
            blankColClass = UserReportDefinition.ColumnTypes.Blank

            ' The total row walks the same visible columns with its own class prefixes, "total"
            ' and "amounttotal". The blank-column tracking is reset first so it cannot carry over
            ' from the last category row.
            For Each column As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                If column.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                    blankColClass = column.ColumnType
                End If

                Select Case column.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' The label is the section name prefixed with "Total" and shown in bold.
                        HTML.Append("<td class=""total" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        HTML.Append("<b>Total " & PrimObj.Name & "</b>")
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        HTML.Append("<td class=""amounttotal" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(priAnnBudAmount, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        HTML.Append("<td class=""amounttotal" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        ' Both IIf branches give priYActAmount, because that total was negated for
                        ' income when it was accumulated. Remaining budget is therefore annual
                        ' budget minus the displayed YTD actual, as in the category rows.
                        HTML.Append(CurrencyHelper.IFormatCurrency(priAnnBudAmount - IIf(reverseSigns, priYActAmount, priYActAmount), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        HTML.Append("<td class=""amounttotal" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        ' No sign handling here, because the income negation was applied when the
                        ' category sums were added in.
                        HTML.Append(CurrencyHelper.IFormatCurrency(priActAmount, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        HTML.Append("<td class=""amounttotal" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(priBudAmount, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        HTML.Append("<td class=""amounttotal" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        ' The variance totals were accumulated raw, so the display flip for
                        ' expense sections is applied here, matching the category cells.
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, priVarAmount, priVarAmount * (-1)), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        HTML.Append(priVarPercentString)
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        HTML.Append("<td class=""amounttotal" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(priYActAmount, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        HTML.Append("<td class=""amounttotal" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(priYBudAmount, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        HTML.Append("<td class=""amounttotal" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, priYVarAmount, priYVarAmount * (-1)), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & column.ColumnType.ToString & """ align=""" & column.TextAlign & """>")
                        HTML.Append(priYVarPercentString)
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case UserReportDefinition.ColumnTypes.Blank
                        ' Blank total cells use the "amounttotal" prefix with the type of the
                        ' nearest real column to the left.
                        HTML.Append("<td class=""amounttotal" & blankColClass.ToString & """ width=""" & standardBlankColWid & """ align=""" & column.TextAlign & """>")
                        HTML.Append("&nbsp;")
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                    Case Else
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append(ControlChars.NewLine)
                End Select
            Next

            HTML.Append("</tr>")
            HTML.Append(ControlChars.NewLine)

            '******************************************
            'Add one blank row at the end.
            '******************************************
            HTML.Append("<tr>")
            ' The spacer row spans totColumnCount columns to keep the table rectangular before the
            ' next section.
            HTML.Append("<td colspan=""" & totColumnCount.ToString & """>")
            HTML.Append("&nbsp;")
            HTML.Append("</td>")
            HTML.Append("</tr>")
            HTML.Append(ControlChars.NewLine)
        Else
            ' Without a definition, any exception while building this section is caught. The
            ' message goes to erMsg and the method returns False, and rows already appended stay
            ' in HTML.
            Try
                'Reverse signs for income accounts.
                Dim reverseSigns As Boolean = False

                If PrimObj.Name.Trim.ToLower.Contains("income") Then
                    reverseSigns = True
                End If

                HTML.Append("<tr>")
                HTML.Append(ControlChars.NewLine)
                HTML.Append("<td align=""left"" colspan=""")
                HTML.Append(totColumnCount.ToString)
                HTML.Append(""">")
                HTML.Append("<b>" & PrimObj.Name & "</b>")
                HTML.Append("</td>")
                HTML.Append(ControlChars.NewLine)
                HTML.Append("</tr>")
                HTML.Append(ControlChars.NewLine)

                Dim priActAmount As Decimal = 0
                Dim priBudAmount As Decimal = 0
                Dim priVarAmount As Decimal = 0
                Dim priYActAmount As Decimal = 0
                Dim priYBudAmount As Decimal = 0
                Dim priYVarAmount As Decimal = 0
                Dim priAnnBudAmount As Decimal = 0
                Dim priVarPercent As Decimal = 0
                Dim priVarPercentString As String = ""
                Dim priYVarPercent As Decimal = 0
                Dim priYVarPercentString As String = ""
                ' In this layout every category is written, with no zero-balance filtering, so a
                ' category without activity still gets a row of zeros.
                For Each cat As Common_Objects.Category In PrimObj.Categories
                    Dim catActAmount As Decimal = 0
                    Dim catBudAmount As Decimal = 0
                    Dim catVarAmount As Decimal = 0
                    Dim catYActAmount As Decimal = 0
                    Dim catYBudAmount As Decimal = 0
                    Dim catYVarAmount As Decimal = 0
                    Dim catAnnBudAmount As Decimal = 0
                    ' Every child account is summed unconditionally, using the same income and
                    ' expense variance formulas as the definition-driven branch.
                    For Each ac As Common_Objects.ReportAccount In cat.ChildAccounts
                        Dim catVarAmount1 As Decimal = 0

                        If reverseSigns Then
                            catVarAmount1 = (ac.Total * -1) - ac.Budgeted
                            If (Math.Abs(ac.Total) = ac.Budgeted) Then
                                priVarPercent = 0
                            ElseIf ((ac.Total = 0) And (ac.Budgeted <> 0)) Then
                                priVarPercent = (-1)
                            ElseIf (ac.Budgeted = 0) Then
                                If (ac.Total <> 0) Then
                                    priVarPercent = 1
                                Else
                                    priVarPercent = 0
                                End If
                            Else
                                priVarPercent = (((catVarAmount1 * 100) / ac.Budgeted) / 100)
                            End If
                        Else
                            catVarAmount1 = ac.Total - ac.Budgeted
                            If (Math.Abs(ac.Total) = ac.Budgeted) Then
                                priVarPercent = 0
                            ElseIf ((ac.Total = 0) And (ac.Budgeted <> 0)) Then
                                priVarPercent = 1
                            ElseIf (ac.Budgeted = 0) Then
                                If (ac.Total <> 0) Then
                                    priVarPercent = (-1)
                                Else
                                    priVarPercent = 0
                                End If
                            Else
                                priVarPercent = (((catVarAmount1 * 100) / ac.Budgeted) / 100) * (-1)
                            End If
                        End If

                        priVarPercentString = FormatPercent(priVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

                        catActAmount += ac.Total
                        catBudAmount += ac.Budgeted
                        catVarAmount += catVarAmount1

                        If reverseSigns Then
                            ' catVarAmount1 is reused for the YTD variance. This works only
                            ' because the period variance was already added to catVarAmount before
                            ' it is overwritten.
                            catVarAmount1 = (ac.YTDTotal * -1) - ac.YTDBudgeted
                            If (Math.Abs(ac.YTDTotal) = ac.YTDBudgeted) Then
                                priYVarPercent = 0
                            ElseIf ((ac.YTDTotal = 0) And (ac.YTDBudgeted <> 0)) Then
                                priYVarPercent = (-1)
                            ElseIf (ac.YTDBudgeted = 0) Then
                                If (ac.YTDTotal <> 0) Then
                                    priYVarPercent = 1
                                Else
                                    priYVarPercent = 0
                                End If
                            Else
                                priYVarPercent = (((catVarAmount1 * 100) / ac.YTDBudgeted) / 100)
                            End If
                        Else
                            catVarAmount1 = ac.YTDTotal - ac.YTDBudgeted
                            If (Math.Abs(ac.YTDTotal) = ac.YTDBudgeted) Then
                                priYVarPercent = 0
                            ElseIf ((ac.YTDTotal = 0) And (ac.YTDBudgeted <> 0)) Then
                                priYVarPercent = 1
                            ElseIf (ac.YTDBudgeted = 0) Then
                                If (ac.YTDTotal <> 0) Then
                                    priYVarPercent = (-1)
                                Else
                                    priYVarPercent = 0
                                End If
                            Else
                                priYVarPercent = (((catVarAmount1 * 100) / ac.YTDBudgeted) / 100) * (-1)
                            End If
                        End If

                        priYVarPercentString = FormatPercent(priYVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

                        catYActAmount += ac.YTDTotal
                        catYBudAmount += ac.YTDBudgeted
                        catYVarAmount += catVarAmount1
                        catAnnBudAmount += ac.AnnualBudget
                    Next

                    ' Fixed cell order: category name, period actual, period budget, period
                    ' variance cells, a spacer, YTD actual, YTD budget, YTD variance cells, then
                    ' annual budget. totColumnCount has to agree with this count for the chosen
                    ' variance type.
                    HTML.Append("<tr>")
                    HTML.Append("<td>")
                    HTML.Append(cat.CategoryName)
                    HTML.Append("</td>")
                    HTML.Append(ControlChars.NewLine)
                    ' These cells have an empty class and are right-aligned. The total row uses
                    ' the class "grand" instead.
                    HTML.Append("<td class="""" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, catActAmount * -1, catActAmount), mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(ControlChars.NewLine)
                    HTML.Append("<td class="""" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(catBudAmount, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(ControlChars.NewLine)

                    'Calculate variance percent == Variance / Budget
                    If reverseSigns Then
                        If (Math.Abs(catActAmount) = catBudAmount) Then
                            priVarPercent = 0
                        ElseIf ((catActAmount = 0) And (catBudAmount <> 0)) Then
                            priVarPercent = (-1)
                        ElseIf (catBudAmount = 0) Then
                            If (catActAmount <> 0) Then
                                priVarPercent = 1
                            Else
                                priVarPercent = 0
                            End If
                        Else
                            priVarPercent = (((catVarAmount * 100) / catBudAmount) / 100)
                        End If
                    Else
                        If (Math.Abs(catActAmount) = catBudAmount) Then
                            priVarPercent = 0
                        ElseIf ((catActAmount = 0) And (catBudAmount <> 0)) Then
                            priVarPercent = 1
                        ElseIf (catBudAmount = 0) Then
                            If (catActAmount <> 0) Then
                                priVarPercent = (-1)
                            Else
                                priVarPercent = 0
                            End If
                        Else
                            priVarPercent = (((catVarAmount * 100) / catBudAmount) / 100) * (-1)
                        End If
                    End If

                    priVarPercentString = FormatPercent(priVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

                    ' Amount and Percent each add one cell and Both adds two, amount first. Any
                    ' other value of mVarianceType writes no variance cell for this row.
                    Select Case mVarianceType
                        Case VarianceTypes.Amount
                            HTML.Append("<td class="""" align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, catVarAmount, catVarAmount * -1), mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append(ControlChars.NewLine)

                        Case VarianceTypes.Percent
                            HTML.Append("<td class="""" align=""right"">")
                            HTML.Append(priVarPercentString)
                            HTML.Append("</td>")
                            HTML.Append(ControlChars.NewLine)

                        Case VarianceTypes.Both
                            HTML.Append("<td class="""" align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, catVarAmount, catVarAmount * -1), mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append(ControlChars.NewLine)
                            HTML.Append("<td class="""" align=""right"">")
                            HTML.Append(priVarPercentString)
                            HTML.Append("</td>")
                            HTML.Append(ControlChars.NewLine)
                    End Select

                    '**************************************
                    'Add one blank column here
                    '**************************************
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(ControlChars.NewLine)

                    HTML.Append("<td class="""" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, catYActAmount * -1, catYActAmount), mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(ControlChars.NewLine)
                    HTML.Append("<td class="""" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(catYBudAmount, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(ControlChars.NewLine)

                    'Calculate variance percent == Variance / Budget
                    If reverseSigns Then
                        If (Math.Abs(catYActAmount) = catYBudAmount) Then
                            priYVarPercent = 0
                        ElseIf ((catYActAmount = 0) And (catYBudAmount <> 0)) Then
                            priYVarPercent = (-1)
                        ElseIf (catYBudAmount = 0) Then
                            If (catYActAmount <> 0) Then
                                priYVarPercent = 1
                            Else
                                priYVarPercent = 0
                            End If
                        Else
                            priYVarPercent = (((catYVarAmount * 100) / catYBudAmount) / 100)
                        End If
                    Else
                        If (Math.Abs(catYActAmount) = catYBudAmount) Then
                            priYVarPercent = 0
                        ElseIf ((catYActAmount = 0) And (catYBudAmount <> 0)) Then
                            priYVarPercent = 1
                        ElseIf (catYBudAmount = 0) Then
                            If (catYActAmount <> 0) Then
                                priYVarPercent = (-1)
                            Else
                                priYVarPercent = 0
                            End If
                        Else
                            priYVarPercent = (((catYVarAmount * 100) / catYBudAmount) / 100) * (-1)
                        End If
                    End If

                    priYVarPercentString = FormatPercent(priYVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

                    Select Case mVarianceType
                        Case VarianceTypes.Amount
                            HTML.Append("<td class="""" align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, catYVarAmount, catYVarAmount * -1), mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append(ControlChars.NewLine)

                        Case VarianceTypes.Percent
                            HTML.Append("<td class="""" align=""right"">")
                            HTML.Append(priYVarPercentString)
                            HTML.Append("</td>")
                            HTML.Append(ControlChars.NewLine)

                        Case VarianceTypes.Both
                            HTML.Append("<td class="""" align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, catYVarAmount, catYVarAmount * -1), mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append(ControlChars.NewLine)
                            HTML.Append("<td class="""" align=""right"">")
                            HTML.Append(priYVarPercentString)
                            HTML.Append("</td>")
                            HTML.Append(ControlChars.NewLine)
                    End Select

                    'Show the annual budget amount here.
                    HTML.Append("<td class="""" align=""right"">")
                    ' Annual budget is always the last cell of the row in this layout. There is no
                    ' Remaining Budget column here.
                    HTML.Append(CurrencyHelper.IFormatCurrency(catAnnBudAmount, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(ControlChars.NewLine)

                    HTML.Append("</tr>")
                    HTML.Append(ControlChars.NewLine)

                    ' The section totals are built exactly as in the definition-driven branch,
                    ' with income actuals stored negated.
                    priActAmount += (catActAmount * IIf(reverseSigns, -1, 1))
                    priBudAmount += catBudAmount
                    priVarAmount += catVarAmount
                    priYActAmount += (catYActAmount * IIf(reverseSigns, -1, 1))
                    priYBudAmount += catYBudAmount
                    priYVarAmount += catYVarAmount
                    priAnnBudAmount += catAnnBudAmount
                Next

                ' Same write-back as the other branch, so callers see identical Grand* values
                ' whichever layout was used.
                PrimObj.GrandActualTotal = priActAmount
                PrimObj.GrandBudgetTotal = priBudAmount
                PrimObj.GrandVarianceTotal = priVarAmount
                PrimObj.GrandYTDActualTotal = priYActAmount
                PrimObj.GrandYTDBudgetTotal = priYBudAmount
                PrimObj.GrandYTDVarianceTotal = priYVarAmount
                PrimObj.GrandAnnualBudgetTotal = priAnnBudAmount

                If reverseSigns Then
                    If (Math.Abs(priActAmount) = priBudAmount) Then
                        priVarPercent = 0
                    ElseIf ((priActAmount = 0) And (priBudAmount <> 0)) Then
                        priVarPercent = (-1)
                    ElseIf (priBudAmount = 0) Then
                        If (priActAmount <> 0) Then
                            priVarPercent = 1
                        Else
                            priVarPercent = 0
                        End If
                    Else
                        priVarPercent = (((priVarAmount * 100) / priBudAmount) / 100)
                    End If
                Else
                    If (Math.Abs(priActAmount) = priBudAmount) Then
                        priVarPercent = 0
                    ElseIf ((priActAmount = 0) And (priBudAmount <> 0)) Then
                        priVarPercent = 1
                    ElseIf (priBudAmount = 0) Then
                        If (priActAmount <> 0) Then
                            priVarPercent = (-1)
                        Else
                            priVarPercent = 0
                        End If
                    Else
                        priVarPercent = (((priVarAmount * 100) / priBudAmount) / 100) * (-1)
                    End If
                End If

                priVarPercentString = FormatPercent(priVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

                If reverseSigns Then
                    If (Math.Abs(priYActAmount) = priYBudAmount) Then
                        priYVarPercent = 0
                    ElseIf ((priYActAmount = 0) And (priYBudAmount <> 0)) Then
                        priYVarPercent = (-1)
                    ElseIf (priYBudAmount = 0) Then
                        If (priYActAmount <> 0) Then
                            priYVarPercent = 1
                        Else
                            priYVarPercent = 0
                        End If
                    Else
                        priYVarPercent = (((priYVarAmount * 100) / priYBudAmount) / 100)
                    End If
                Else
                    If (Math.Abs(priYActAmount) = priYBudAmount) Then
                        priYVarPercent = 0
                    ElseIf ((priYActAmount = 0) And (priYBudAmount <> 0)) Then
                        priYVarPercent = 1
                    ElseIf (priYBudAmount = 0) Then
                        If (priYActAmount <> 0) Then
                            priYVarPercent = (-1)
                        Else
                            priYVarPercent = 0
                        End If
                    Else
                        priYVarPercent = (((priYVarAmount * 100) / priYBudAmount) / 100) * (-1)
                    End If
                End If

                priYVarPercentString = FormatPercent(priYVarPercent, 2, TriState.True, TriState.True, TriState.UseDefault)

                ' The total row mirrors the category row layout cell for cell, so both rows have
                ' the same cell count.
                HTML.Append("<tr>")
                HTML.Append(ControlChars.NewLine)
                HTML.Append("<td>")
                HTML.Append("<b>Total " & PrimObj.Name & "</b>")
                HTML.Append("</td>")
                HTML.Append(ControlChars.NewLine)

                ' Actual totals are printed as stored, because they were negated for income during
                ' accumulation.
                HTML.Append("<td class=""grand"" align=""right"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(priActAmount, mUseCondensedCurrencyFormatting))
                HTML.Append("</td>")
                HTML.Append(ControlChars.NewLine)

                HTML.Append("<td class=""grand"" align=""right"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(priBudAmount, mUseCondensedCurrencyFormatting))
                HTML.Append("</td>")
                HTML.Append(ControlChars.NewLine)

                ' The variance total cells follow the same mVarianceType choices and sign flip as
                ' the category rows.
                Select Case mVarianceType
                    Case VarianceTypes.Amount
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, priVarAmount, priVarAmount * -1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)

                    Case VarianceTypes.Percent
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(priVarPercentString)
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)

                    Case VarianceTypes.Both
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, priVarAmount, priVarAmount * -1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(priVarPercentString)
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                End Select

                '****************************************************
                'Add one blank column here
                '****************************************************
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(ControlChars.NewLine)

                HTML.Append("<td class=""grand"" align=""right"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(priYActAmount, mUseCondensedCurrencyFormatting))
                HTML.Append("</td>")
                HTML.Append(ControlChars.NewLine)

                HTML.Append("<td class=""grand"" align=""right"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(priYBudAmount, mUseCondensedCurrencyFormatting))
                HTML.Append("</td>")
                HTML.Append(ControlChars.NewLine)

                Select Case mVarianceType
                    Case VarianceTypes.Amount
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, priYVarAmount, priYVarAmount * -1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)

                    Case VarianceTypes.Percent
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(priYVarPercentString)
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)

                    Case VarianceTypes.Both
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(reverseSigns, priYVarAmount, priYVarAmount * -1), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                        HTML.Append("<td class=""grand"" align=""right"">")
                        HTML.Append(priYVarPercentString)
                        HTML.Append("</td>")
                        HTML.Append(ControlChars.NewLine)
                End Select

                'Show annual budget amounts
                HTML.Append("<td class=""grand"" align=""right"">")
                ' The annual budget total closes the row, matching the last cell of each category
                ' row.
                HTML.Append(CurrencyHelper.IFormatCurrency(priAnnBudAmount, mUseCondensedCurrencyFormatting))
                HTML.Append("</td>")
                HTML.Append(ControlChars.NewLine)

                HTML.Append("</tr>")
                HTML.Append(ControlChars.NewLine)

                'Add one blank row at the end
                HTML.Append("<tr>")
                ' The trailing spacer row separates this section from whatever the caller appends
                ' next.
                HTML.Append("<td colspan=""" & totColumnCount.ToString & """>")
                HTML.Append("&nbsp;")
                HTML.Append("</td>")
                HTML.Append("</tr>")
                HTML.Append(ControlChars.NewLine)

            Catch ex As Exception
                ' Only the exception message is kept; the caller must check the return value to
                ' notice the failure.
                erMsg = ex.Message
                Return False
            End Try
        End If

        ' Reached after either branch finishes without an exception. The True result says nothing
        ' about whether any category rows were written.
        Return True
    End Function

End Class
