' Writes the net-result row of the budget comparison report as HTML table markup, subtracting each
' expense grand total from the matching income grand total. When a user report definition is
' loaded, the row follows its visible columns in order. Otherwise it uses a fixed column sequence
' whose variance cells depend on the chosen variance type. Both paths derive period and
' year-to-date percentages with the same zero-guarded rule, and both format money through the
' shared currency helper using the condensed-formatting flag.
#Region "Imports"

Imports CommonClasses
Imports Common_Objects
Imports System.Text

#End Region

Partial Public Class BudgetComparisonSummary
    Inherits ReportBase

#Region "Private Variables"

#End Region

#Region "Private Subs"

    ''' <summary>
    ''' Appends one complete &lt;tr&gt; to HTML for the net line, labelled with NetLabel. Every
    ''' figure is income minus expense, taken from the two PrimaryType grand totals, so both objects
    ''' must already hold their totals when this is called. The dt argument is not read here.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As PrimaryType, ByVal PrimObjExpense As PrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)
        ' With a report definition the cells follow its visible column list; without one the else
        ' branch writes a hard-coded layout.
        If mURD IsNot Nothing Then
            Dim PercChg As Decimal = 0
            Dim PercChgStr As String = ""
            Dim ytdPercchg As Decimal = 0
            Dim ytdPercChgStr As String = ""

            Dim CurrAmount As Decimal = 0
            Dim CurrBudget As Decimal = 0
            Dim CurrVariance As Decimal = 0
            ' Period net figures. The variance is the difference of the two grand variance totals,
            ' not CurrAmount minus CurrBudget, so the percentage below reflects whatever the
            ' variance totals contain.
            CurrAmount = PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal
            CurrBudget = PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal
            CurrVariance = PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal
            ' Tested first, so when the actual equals the budget (including both being zero) the
            ' percentage is 0 and no division happens.
            If CurrAmount = CurrBudget Then
                PercChg = 0
            ElseIf CurrAmount = 0 And CurrBudget <> 0 Then
                ' Nothing earned against a non-zero budget is reported as a full shortfall, which
                ' formats as -100%.
                PercChg = -1
            ElseIf CurrBudget = 0 Then
                If CurrAmount <> 0 Then
                    ' A non-zero actual against a zero budget would otherwise divide by zero, so
                    ' it is capped at +100%.
                    PercChg = 1
                Else
                    PercChg = 0
                End If
            Else
                ' Multiplying and then dividing by 100 cancels, leaving a plain fraction of the
                ' budget. For example, a variance of 250 on a budget of 1000 gives 0.25.
                ' FormatPercent later shows this as 25.00%.
                PercChg = CurrVariance * 100 / CurrBudget / 100
            End If
            ' The arguments give two decimals and no leading zero for values under one. They also
            ' set parentheses for negatives, so -1 shows as (100.00%). Digit grouping follows the
            ' regional default.
            PercChgStr = FormatPercent(PercChg, 2, TriState.False, TriState.True, TriState.UseDefault)


            Dim ytdAmount As Decimal = 0
            Dim ytdBudget As Decimal = 0
            Dim ytdVariance As Decimal = 0
            ' Year-to-date net figures go through the same four-way rule as the period figures.
            ' For example, a YTD actual of 0 against a YTD budget of 5000 gives -1.
            ytdAmount = PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal
            ytdBudget = PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal
            ytdVariance = PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal
            If ytdAmount = ytdBudget Then
                ytdPercchg = 0
            ElseIf ytdAmount = 0 And ytdBudget <> 0 Then
                ytdPercchg = -1
            ElseIf ytdBudget = 0 Then
                If ytdAmount <> 0 Then
                    ytdPercchg = 1
                Else
                    ytdPercchg = 0
                End If
            Else
                ytdPercchg = ytdVariance * 100 / ytdBudget / 100
            End If
            ytdPercChgStr = FormatPercent(ytdPercchg, 2, TriState.False, TriState.True, TriState.UseDefault)

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            ' Blank spacer columns borrow the CSS class of the nearest non-blank column to their
            ' left. A spacer that comes before any real column keeps the Blank class name.
            Dim lastColType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
            For Each tCol As UserReportDefinition.URDCol In mURD.URDVisibleColumns
                ' This is updated before the Select, so a Blank column sees the type of the last
                ' real column, never its own.
                If tCol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then lastColType = tCol.ColumnType
                Select Case tCol.ColumnType
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAccounts
                        ' The enum name is appended to the class prefix, giving classes such as
                        ' totalBudgetComparisonAccounts. Per-column styling therefore depends on
                        ' the enum member names staying unchanged.
                        HTML.Append("<td class=""total" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        HTML.Append(NetLabel)
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonAnnualBudget
                        HTML.Append("<td class=""amounttotal" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        ' This is the net annual budget: the income annual budget minus the
                        ' expense annual budget.
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonRemainingBudget
                        HTML.Append("<td class=""amounttotal" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        ' Remaining budget is the net annual budget minus the net YTD actual. For
                        ' example, an annual net of 12000 with 7000 earned so far leaves 5000.
                        HTML.Append(CurrencyHelper.IFormatCurrency((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) - (PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual
                        HTML.Append("<td class=""amounttotal" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget
                        HTML.Append("<td class=""amounttotal" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVariance
                        HTML.Append("<td class=""amounttotal" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        ' This uses the string computed before the loop, so the percentage is
                        ' worked out once even if the column appears more than once.
                        HTML.Append(PercChgStr)
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDActual
                        HTML.Append("<td class=""amounttotal" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDBudget
                        HTML.Append("<td class=""amounttotal" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVariance
                        HTML.Append("<td class=""amounttotal" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.BudgetComparisonYTDVarianceByPercent
                        HTML.Append("<td class=""amounttotal" & tCol.ColumnType.ToString & """ align=""" & tCol.TextAlign & """>")
                        HTML.Append(ytdPercChgStr)
                        HTML.Append("</td>")
                        HTML.Append(vbCrLf)
                    Case UserReportDefinition.ColumnTypes.Blank
                        ' Spacer cells get the standard blank width and the borrowed class, for
                        ' example amounttotalBudgetComparisonYTDActual after a YTD actual column.
                        HTML.Append("<td class=""amounttotal" & lastColType.ToString & """ width=""" & standardBlankColWid & """ align=""" & tCol.TextAlign & """>&nbsp;</td>")
                        HTML.Append(vbCrLf)
                    Case Else
                        ' Any other column type still gets an empty cell. This keeps the row's
                        ' cell count equal to the number of visible columns.
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append(vbCrLf)
                End Select
            Next

            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
        Else
            ' The fixed layout runs in this order: label, period actual, period budget, period
            ' variance cells, a spacer, YTD actual, YTD budget, YTD variance cells, then annual
            ' budget.
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)

            HTML.Append("<td>")
            HTML.Append(NetLabel)
            HTML.Append("</td>")
            HTML.Append(vbCrLf)

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)

            ' These recompute the same period percentage as the definition-driven branch, using
            ' identical inputs and rules.
            Dim PercChg As Decimal = 0
            Dim PercChgStr As String = ""
            Dim CurrAmount As Decimal = 0
            Dim CurrBudget As Decimal = 0
            Dim CurrVariance As Decimal = 0
            CurrAmount = PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal
            CurrBudget = PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal
            CurrVariance = PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal
            If CurrAmount = CurrBudget Then
                PercChg = 0
            ElseIf CurrAmount = 0 And CurrBudget <> 0 Then
                PercChg = -1
            ElseIf CurrBudget = 0 Then
                If CurrAmount <> 0 Then
                    PercChg = 1
                Else
                    PercChg = 0
                End If
            Else
                PercChg = CurrVariance * 100 / CurrBudget / 100
            End If
            PercChgStr = FormatPercent(PercChg, 2, TriState.False, TriState.True, TriState.UseDefault)

            ' Amount and Percent each add one cell, while Both adds two with the amount first. Any
            ' other value adds no variance cell, so the row gets shorter.
            Select Case mVarianceType
                Case VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)

                Case VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(PercChgStr)
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)

                Case VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)

                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(PercChgStr)
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
            End Select

            ' This empty cell separates the period group from the year-to-date group.
            HTML.Append("<td>&nbsp;</td>")
            HTML.Append(vbCrLf)

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)

            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)


            ' These are the YTD percentage inputs. The rule is the same, so a zero YTD budget with
            ' a non-zero YTD actual gives 100%.
            Dim ytdPercchg As Decimal = 0
            Dim ytdPercChgStr As String = ""
            Dim ytdAmount As Decimal = 0
            Dim ytdBudget As Decimal = 0
            Dim ytdVariance As Decimal = 0
            ytdAmount = PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal
            ytdBudget = PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal
            ytdVariance = PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal
            If ytdAmount = ytdBudget Then
                ytdPercchg = 0
            ElseIf ytdAmount = 0 And ytdBudget <> 0 Then
                ytdPercchg = -1
            ElseIf ytdBudget = 0 Then
                If ytdAmount <> 0 Then
                    ytdPercchg = 1
                Else
                    ytdPercchg = 0
                End If
            Else
                ytdPercchg = ytdVariance * 100 / ytdBudget / 100
            End If
            ytdPercChgStr = FormatPercent(ytdPercchg, 2, TriState.False, TriState.True, TriState.UseDefault)

            ' The YTD variance cells follow the same variance-type choice as the period group, so
            ' both groups always have the same width.
            Select Case mVarianceType
                Case VarianceTypes.Amount
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)

                Case VarianceTypes.Percent
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(ytdPercChgStr)
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)

                Case VarianceTypes.Both
                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal, mUseCondensedCurrencyFormatting))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)

                    HTML.Append("<td class=""grand"" align=""right"">")
                    HTML.Append(ytdPercChgStr)
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
            End Select


            ' The annual budget comes last in the fixed layout. This is unlike the
            ' definition-driven path, where its position follows the column list.
            HTML.Append("<td class=""grand"" align=""right"">")
            HTML.Append(CurrencyHelper.IFormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal, mUseCondensedCurrencyFormatting))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)

            ' This closes the row in the fallback layout. The definition-driven branch closes its
            ' own row separately.
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
        End If
    End Sub

#End Region

End Class
