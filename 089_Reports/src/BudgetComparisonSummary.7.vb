' Builds the HTML row for the net income total in a budget comparison report. Each figure is the
' net of four groups: income minus expense, plus the second income group minus the second expense
' group. When a user report definition (mURD) is set, the cells follow its visible columns in
' order. Otherwise a fixed sequence of cells is written, and the variance cells are shaped by
' mVarianceType. The caller supplies the StringBuilder, and the row is appended to whatever it
' already holds.
Imports CommonClasses.RI
Imports Common_Objects
Imports DataCore
Partial Public Class BudgetComparisonSummary
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Chooses how variance cells appear in the fixed layout. Amount, Percent and Both take the
    ''' implicit values 0, 1 and 2. ActualVsBudget is set to 3 explicitly.
    ''' </summary>
    Public Enum VarianceTypes
        Amount
        Percent
        Both
    ' Names the 005 (Caliber) files use.
    ActualVsBudget = 3
    End Enum

#Region "Totals"
    ''' <summary>
    ''' Appends one complete &lt;tr&gt; to HTML. It reads the grand totals from the four PrimaryType
    ''' objects and does not change them. The dt argument is never read here.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As Text.StringBuilder, _
                                      ByVal PrimObjIncome As PrimaryType, _
                                      ByVal PrimObjExpense As PrimaryType, _
                                      ByVal PrimObjResIncome As PrimaryType, _
                                      ByVal PrimObjResExpense As PrimaryType, _
                                      ByRef dt As DataTable)
        ' With a report definition, the row's columns come from its visible columns. Without one,
        ' the fixed layout in the Else branch is used.
        If mURD IsNot Nothing Then
            Dim pct As Decimal = 0
            Dim percstr As String = ""
            Dim percYTDstr As String = ""
            Dim num1 As Decimal = 0
            Dim num2 As Decimal = 0
            Dim num3 As Decimal = 0
            ' Each net value is Income - Expense + ResIncome - ResExpense. For example, 1000 - 600
            ' + 200 - 100 gives 500. num3 uses the stored variance totals and is not recomputed as
            ' actual minus budget, so the percent depends on those totals agreeing.
            num1 = PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal
            num2 = PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal
            num3 = PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal
            ' The percent rules run in this order. When the actual equals the budget the percent
            ' is 0. A zero actual against a nonzero budget shows -100%. A nonzero actual against a zero budget
            ' shows 100%. Otherwise the percent is variance divided by budget, so the Else branch
            ' never divides by zero.
            If num1 = num2 Then
                pct = 0
            ElseIf num1 = 0 And num2 <> 0 Then
                pct = -1
            ElseIf num2 = 0 Then
                If num1 <> 0 Then
                    pct = 1
                Else
                    pct = 0
                End If
            Else
                ' Multiplying by 100 and then dividing by 100 leaves a plain fraction. For
                ' example, a variance of 20 on a budget of 100 gives 2000 / 100 = 20, and then 20
                ' / 100 = 0.2.
                pct = CDec(num3 * 100 / num2) / 100
            End If
            ' FormatPercent multiplies by 100 and keeps two decimals. It drops the leading zero,
            ' so 0.005 shows as ".50%". It puts negatives in parentheses, so -1 shows as
            ' "(100.00%)" and 0.2 shows as "20.00%".
            percstr = FormatPercent(pct, 2, TriState.False, TriState.True)
            ' The same variables are reused for the year-to-date figures, with the same percent
            ' rules. Both percent strings are ready before any cell is written.
            num1 = PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal
            num2 = PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal
            num3 = PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal
            If num1 = num2 Then
                pct = 0
            ElseIf num1 = 0 And num2 <> 0 Then
                pct = -1
            ElseIf num2 = 0 Then
                If num1 <> 0 Then
                    pct = 1
                Else
                    pct = 0
                End If
            Else
                pct = CDec(num3 * 100 / num2) / 100
            End If
            percYTDstr = FormatPercent(pct, 2, TriState.False, TriState.True)
            HTML.Append("<tr>")
            HTML.Append(vbNewLine)
            ' Tracks the type of the most recent non-blank column so that Blank columns can borrow
            ' its CSS class. It starts as Blank, so a leading blank column gets the class
            ' "amounttotalBlank".
            Dim [ctype] As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
            ' Cells are written in the order of URDVisibleColumns, one per column, so the row
            ' lines up with the definition's other rows.
            For Each cl As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                If cl.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then [ctype] = cl.ColumnType
                Select Case cl.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' CSS classes are built by joining a prefix to the enum name. This column
                        ' gets "total" and the amount columns get "amounttotal", for example
                        ' "totalBudgetComparisonAccounts".
                        HTML.Append("<td class=""total" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & mNetIncomeLabel & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        HTML.Append("<td class=""amounttotal" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting) & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        ' Remaining budget is the net annual budget minus the net YTD actual. For
                        ' example, an annual net of 1200 with a YTD net actual of 700 gives 500.
                        HTML.Append("<td class=""amounttotal" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal - (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal), mUseCondensedCurrencyFormatting) & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        HTML.Append("<td class=""amounttotal" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, mUseCondensedCurrencyFormatting) & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        HTML.Append("<td class=""amounttotal" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting) & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        HTML.Append("<td class=""amounttotal" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting) & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        ' Shows the period percent string prepared above, not a currency value.
                        HTML.Append("<td class=""amounttotal" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & percstr & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        HTML.Append("<td class=""amounttotal" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting) & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        HTML.Append("<td class=""amounttotal" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting) & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        HTML.Append("<td class=""amounttotal" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting) & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        ' Shows the YTD percent string that was built before the loop.
                        HTML.Append("<td class=""amounttotal" & cl.ColumnType.ToString & """ align=""" & cl.TextAlign & """>" & percYTDstr & "</td>")
                        HTML.Append(vbNewLine)
                    Case UserReportDefinition.ColumnTypes.Blank
                        ' Suppose the columns are Accounts, Blank, PeriodActual. The blank cell
                        ' then gets the class "amounttotalBudgetComparisonAccounts", uses the
                        ' standard blank width and holds a non-breaking space.
                        HTML.Append("<td class=""amounttotal" & [ctype].ToString & """ width=""" & standardBlankColWid & """ align=""" & cl.TextAlign & """>&nbsp;</td>")
                        HTML.Append(vbNewLine)
                    ' Any column type not listed still gets an empty cell, so the count of cells
                    ' matches the count of visible columns.
                    Case Else
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append(vbNewLine)
                End Select
            Next
            HTML.Append("</tr>")
            HTML.Append(vbNewLine)
        Else
            ' Fixed order of cells: label, period actual, period budget, period variance cell(s),
            ' spacer, YTD actual, YTD budget, YTD variance cell(s), annual budget.
            HTML.Append("<tr>")
            HTML.Append(vbNewLine)
            HTML.Append("<td>" & mNetIncomeLabel & "</td>")
            HTML.Append(vbNewLine)
            HTML.Append("<td class=""grand"" align=""right"">" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, mUseCondensedCurrencyFormatting) & "</td>")
            HTML.Append(vbNewLine)
            HTML.Append("<td class=""grand"" align=""right"">" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting) & "</td>")
            HTML.Append(vbNewLine)
            ' This branch declares its own working variables. The period percent is computed here
            ' before the variance cells that need it.
            Dim pct As Decimal = 0
            Dim percstr As String = ""
            Dim percYTDstr As String = ""
            Dim num1 As Decimal = 0
            Dim num2 As Decimal = 0
            Dim num3 As Decimal = 0
            num1 = PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal
            num2 = PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal
            num3 = PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal
            If num1 = num2 Then
                pct = 0
            ElseIf num1 = 0 And num2 <> 0 Then
                pct = -1
            ElseIf num2 = 0 Then
                If num1 <> 0 Then
                    pct = 1
                Else
                    pct = 0
                End If
            Else
                pct = CDec(num3 * 100 / num2) / 100
            End If
            percstr = FormatPercent(pct, 2, TriState.False, TriState.True)
            ' Amount writes one currency cell, Percent writes one percent cell, and Both writes
            ' both cells in that order. For ActualVsBudget no case matches, so no period variance
            ' cell is written.
            Select Case mVarianceType
                Case VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting) & "</td>")
                    HTML.Append(vbNewLine)
                Case VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">" & percstr & "</td>")
                    HTML.Append(vbNewLine)
                Case VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting) & "</td>")
                    HTML.Append(vbNewLine)
                    HTML.Append("<td class=""grand"" align=""right"">" & percstr & "</td>")
                    HTML.Append(vbNewLine)
            End Select
            ' An empty spacer cell separates the period figures from the year-to-date figures.
            HTML.Append("<td>&nbsp;</td>")
            HTML.Append(vbNewLine)
            HTML.Append("<td class=""grand"" align=""right"">" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting) & "</td>")
            HTML.Append(vbNewLine)
            HTML.Append("<td class=""grand"" align=""right"">" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting) & "</td>")
            HTML.Append(vbNewLine)
            ' The YTD percent is computed after the YTD actual and budget cells but before the YTD
            ' variance cells, which need it.
            num1 = PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal
            num2 = PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal
            num3 = PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal
            If num1 = num2 Then
                pct = 0
            ElseIf num1 = 0 And num2 <> 0 Then
                pct = -1
            ElseIf num2 = 0 Then
                If num1 <> 0 Then
                    pct = 1
                Else
                    pct = 0
                End If
            Else
                pct = CDec(num3 * 100 / num2) / 100
            End If
            percYTDstr = FormatPercent(pct, 2, TriState.False, TriState.True)
            ' Uses the same rules as the period variance: one cell, two cells, or none when
            ' mVarianceType is ActualVsBudget.
            Select Case mVarianceType
                Case VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting) & "</td>")
                    HTML.Append(vbNewLine)
                Case VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">" & percYTDstr & "</td>")
                    HTML.Append(vbNewLine)
                Case VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting) & "</td>")
                    HTML.Append(vbNewLine)
                    HTML.Append("<td class=""grand"" align=""right"">" & percYTDstr & "</td>")
                    HTML.Append(vbNewLine)
            End Select
            ' The net annual budget is the last cell in the fixed layout. Unlike the
            ' definition-driven branch, this layout has no remaining-budget cell.
            HTML.Append("<td class=""grand"" align=""right"">" & CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting) & "</td>")
            HTML.Append(vbNewLine)
            HTML.Append("</tr>")
            HTML.Append(vbNewLine)
        End If
    End Sub
#End Region

End Class
