' Exports the loaded budget grid to a new Excel workbook, keeps the totals grid's column widths
' matched to the budget grid, and handles form load, starting a new budget, changing client and
' saving. Every method follows one pattern: it logs entry through MethodTimeLogger, times its body
' with a Stopwatch, logs and rethrows any fault, and logs the elapsed time in Finally. Printing
' reads mDT and gvBudget, publishes progress in gOutPutValue while bw1 runs, and stops early when
' bCancelled becomes true. The same bCancelled flag also guards the client combo against re-entry,
' while mState and bValueChanged decide when unsaved changes must be confirmed.
Imports System.ComponentModel
Imports Budgeting.frmBudgeting
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports LoggingService

Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Variables "

#End Region

#Region " Controls "

#End Region

#Region " Methods "

    ''' <summary>
    ''' Builds the sheet top-down: title rows 1-3, notes in rows 5-6, column captions in row 8,
    ''' visible data rows from row 9, then a blank row and three total rows.
    ''' </summary>
    Private Overloads Sub PrintClick()
        ' Entry, fault and timing logging here follows the same pattern as every other method in
        ' this class.
        MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "GL.Budgeting",
            False
        )

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Declared outside the inner Try so that the inner Catch can still quit and release
            ' Excel after a failure part way through.
            Dim xlAppNew As Microsoft.Office.Interop.Excel.Application = Nothing

            Try
                '* Check for active budget
                Dim bNoActiveCase As Boolean = False

                ' Printing needs a loaded budget; without one the user is told, and no Excel
                ' instance is started.
                If curBudget Is Nothing Then bNoActiveCase = True

                If bNoActiveCase Then
                    MsgBox("There is no budget loaded to print.",
                           MsgBoxStyle.Information,
                           gBrandName)
                    Exit Sub
                End If

                xlAppNew = New Microsoft.Office.Interop.Excel.Application()

                '* Get a new workbook
                Dim wbs As Microsoft.Office.Interop.Excel.Workbooks = xlAppNew.Workbooks
                Dim wbNew As Microsoft.Office.Interop.Excel.Workbook = wbs.Add()
                Dim wsNew As Microsoft.Office.Interop.Excel.Worksheet = CType(wbNew.Worksheets(1), Microsoft.Office.Interop.Excel.Worksheet)

                ' The data starts at row 9, so the caption row is rowCounter - 1 = 8, which
                ' matches the PrintTitleRows range set below.
                Dim rowCounter As Integer = 9
                Dim colCounter As Integer = 1

                ' Both values are reset before the worker starts, so a cancel flag or progress
                ' value left over from an earlier run cannot stop or skew this export.
                bCancelled = False
                gOutPutValue = 0

                bw1.RunWorkerAsync()

                With wsNew
                    ' With an empty name the title becomes the year text followed by " - Budget".
                    .Cells(1, 1).FormulaR1C1 = IIf(txtName.Text = "", txtYear.Text & " - Budget", txtName.Text)
                    .Cells(1, 1).Font.Color = RGB(0, 0, 255)
                    .Cells(1, 1).Font.Size = 18
                    .Cells(2, 1).FormulaR1C1 = cboClients.Text
                    .Cells(2, 1).Font.Size = 14
                    .Cells(3, 1).FormulaR1C1 = "Year:  " & txtYear.Text
                    .Cells(3, 1).Font.Size = 14

                    '* Create headers
                    For i As Integer = 0 To gvBudget.Columns.Count - 1
                        ' For each position i the inner loop scans every column for the one at
                        ' that VisibleIndex, so captions come out in on-screen order rather than
                        ' collection order, and only visible columns are written.
                        For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvBudget.Columns
                            If gc.VisibleIndex = i AndAlso gc.Visible Then
                                If gc.FieldName.StartsWith("Month") Then
                                    ' Month columns get centered captions; all other captions keep
                                    ' Excel's default alignment.
                                    wsNew.Cells(rowCounter - 1, colCounter).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignCenter
                                End If

                                .Cells(rowCounter - 1, colCounter).FormulaR1C1 = gc.Caption
                                colCounter += 1
                            End If
                        Next
                    Next

                    '* Create and set color for merged header range
                    Dim iTotColumns As Integer = colCounter - 1
                    ' iTotColumns is the number of captions written, so every later row-wide range
                    ' spans exactly the exported columns.
                    Dim rng As Microsoft.Office.Interop.Excel.Range = .Range(.Cells(rowCounter - 1, 1), .Cells(rowCounter - 1, iTotColumns))
                    rng.Interior.Color = RGB(28, 73, 133)

                    rng.Font.Color = RGB(255, 255, 255)
                    rng.Borders.LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous

                    '* Set header row to repeat on next page
                    .PageSetup.PrintTitleRows = "$8:$8"

                    '* Make page landscape
                    .PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape

                    .Cells(5, 1).FormulaR1C1 = "Notes:"
                    .Cells(5, 1).Font.Underline = True

                    ' The note is merged across the full table width so that long text is not cut
                    ' off at column A.
                    rng = .Range(.Cells(6, 1), .Cells(6, iTotColumns))
                    rng.Merge()
                    .Cells(6, 1).FormulaR1C1 = txtNote.Text

                    '* Add to the sheet line by line.
                    Dim iTotalRows As Integer = 0

                    For Each dr As DataRow In mDT.Rows
                        ' Only rows whose Visible value evaluates true through
                        ' xNullFunctions.bNull are exported; filtered-out rows are skipped.
                        If xNullFunctions.bNull(dr.Item("Visible"), 0, True) Then
                            ' Checked once per exported row, so a cancel takes effect before the
                            ' next row is written.
                            If bCancelled Then
                                ' When cancelled, the workbook is closed without a save prompt and
                                ' every COM reference is released, from the range up to the
                                ' application, before the GC calls, so that the Excel process can
                                ' exit.
                                xlAppNew.DisplayAlerts = False

                                releaseObject(rng)
                                rng = Nothing
                                releaseObject(wsNew)
                                wsNew = Nothing

                                wbNew.Close()
                                releaseObject(wbNew)
                                wbNew = Nothing

                                wbs.Close()
                                releaseObject(wbs)
                                wbs = Nothing

                                xlAppNew.Quit()
                                releaseObject(xlAppNew)
                                xlAppNew = Nothing

                                GCwrap.Collect()
                                GCwrap.WaitForPendingFinalizers()

                                Exit Sub
                            End If

                            iTotalRows += 1
                            ' Progress is exported rows out of all rows in mDT, plus 0.5: the 10th
                            ' of 40 rows gives 25.5. Hidden rows are not counted, so progress
                            ' stays lower when some rows are filtered out.
                            gOutPutValue = ((100 * iTotalRows) / (mDT.Rows.Count) + 0.5)

                            colCounter = 1

                            '* Now add the details for that particular Row.
                            For i As Integer = 0 To gvBudget.Columns.Count - 1
                                ' Uses the same visible-order lookup as the headers, so each value
                                ' lands under its caption; Exit For stops the scan once the column
                                ' for position i is found.
                                For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvBudget.Columns
                                    If gc.VisibleIndex = i Then
                                        If gc.Visible Then
                                            ' The leading apostrophe makes Excel keep each value
                                            ' as text. Numeric values are first formatted to two
                                            ' decimals with grouping and right-aligned so that
                                            ' they still line up like numbers.
                                            If IsNumeric(dr(gc.AbsoluteIndex)) Then
                                                .Cells(rowCounter, colCounter).FormulaR1C1 = "'" & FormatNumber(CDec(dr(gc.AbsoluteIndex)), 2)
                                                .Cells(rowCounter, colCounter).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
                                            Else
                                                .Cells(rowCounter, colCounter).FormulaR1C1 = "'" & dr(gc.AbsoluteIndex)
                                            End If

                                            colCounter += 1
                                        End If

                                        Exit For
                                    End If
                                Next
                            Next

                            '* Color every other row.
                            rng = .Range(.Cells(rowCounter, 1), .Cells(rowCounter, iTotColumns))
                            ' Rows are shaded by sheet row number, not by data index: the first
                            ' data row (9) stays plain, row 10 is shaded, and so on.
                            If rowCounter Mod 2 = 0 Then rng.Interior.Color = RGB(System.Drawing.Color.AliceBlue.R, System.Drawing.Color.AliceBlue.G, System.Drawing.Color.AliceBlue.B)

                            rowCounter += 1
                        End If
                    Next

                    ' Leaves one empty row between the data and the totals block.
                    rowCounter += 1

                    '* Add totals to the bottom of the columns
                    rng = .Cells(rowCounter, 1)
                    rng.Merge()
                    ' The totals are copied as text from the on-screen labels, not recalculated
                    ' from the exported rows.
                    rng.Value = "Income Accounts Total:"
                    rng = .Cells(rowCounter, 2)
                    rng.Value = lblIncome.Text

                    rowCounter += 1

                    rng = .Cells(rowCounter, 1)
                    rng.Merge()
                    rng.Value = "Expense Accounts Total:"
                    rng = .Cells(rowCounter, 2)
                    rng.Value = lblExpense.Text

                    rowCounter += 1

                    rng = .Cells(rowCounter, 1)
                    rng.Merge()
                    rng.Value = "Difference:"
                    rng = .Cells(rowCounter, 2)
                    rng.Value = lblDiff.Text
                End With

                ' Stops the progress worker once the sheet is complete.
                bw1.CancelAsync()

                ' Excel is shown and only the reference is released, without Quit, so the user is
                ' left with an open workbook to print or save.
                xlAppNew.Visible = True
                xlAppNew.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal

                releaseObject(xlAppNew)
                xlAppNew = Nothing

                GCwrap.Collect()
                GCwrap.WaitForPendingFinalizers()
            Catch ex As Exception
                ' Export errors are shown to the user and not rethrown, so the outer handler logs
                ' only failures raised inside this Catch itself.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)

                ' Stop the progress worker and close the hidden Excel instance so nothing is left
                ' running after a failed export.
                bw1.CancelAsync()

                ' xlAppNew is still Nothing if the failure happened before Excel started, and then
                ' there is nothing to close.
                If xlAppNew IsNot Nothing Then
                    xlAppNew.DisplayAlerts = False
                    xlAppNew.Quit()
                    releaseObject(xlAppNew)
                    xlAppNew = Nothing

                    GCwrap.Collect()
                    GCwrap.WaitForPendingFinalizers()
                End If

            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Budgeting"
            )
        End Try
    End Sub

    ''' <summary>
    ''' Wraps ApplyFilters in the class's timing and fault logging.
    ''' </summary>
    Private Overloads Sub FilterRows()
        MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "GL.Budgeting",
            False
        )

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ApplyFilters()
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Budgeting"
            )
        End Try
    End Sub

    ''' <summary>
    ''' Copies each budget column's width onto the totals column at the same index, so that totals
    ''' line up under their columns.
    ''' </summary>
    Private Sub SizeColumnsForTotals()
        MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "GL.Budgeting",
            False
        )

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            '* Resize columns in totals grid.
            Try
                For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvBudget.Columns
                    ' This assumes gvTotals has its columns in the same order as gvBudget; any
                    ' error, such as the totals grid having fewer columns, is discarded by the
                    ' empty Catch, and the remaining widths are left as they are.
                    gvTotals.Columns(gvBudget.Columns.IndexOf(gc)).Width = gc.Width
                Next
            Catch
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Budgeting"
            )
        End Try
    End Sub

#End Region

#Region " Form Events "

    Private Sub frmBudgets_Load(
        sender As Object,
        e As EventArgs
        ) _
        Handles MyBase.Load
        MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "GL.Budgeting",
            New Object() {sender, e},
            False
        )

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Clients are loaded first so the combo is filled, then the month captions are set,
            ' then saved settings are applied.
            LoadClients()
            ReloadMonthHeaders()
            LoadSettings()
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Budgeting"
            )
        End Try
    End Sub

    Private Sub bbiNew_ItemClick(
        sender As Object,
        e As DevExpress.XtraBars.ItemClickEventArgs
        ) _
        Handles bbiNew.ItemClick

        MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "GL.Budgeting",
            New Object() {sender, e},
            False
        )
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Unsaved work is confirmed first. Yes runs the save and then continues with the new
            ' budget whatever the save's outcome. Cancel leaves the form as it was. No drops the
            ' changes by disabling saving and resetting the state.
            If mState <> ObjectStates.None Then
                Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Save Changes")
                    Case MsgBoxResult.Yes
                        bbiSave.PerformClick()

                    Case MsgBoxResult.Cancel
                        Exit Sub

                    Case MsgBoxResult.No
                        bbiSave.Enabled = False
                        btnSave.Enabled = False
                        mState = ObjectStates.None
                End Select
            End If

            ' After clearing, every input is unlocked and the state is set to NewState so that
            ' later edits are treated as a new budget.
            ClearForm()

            pnlClientArea.Enabled = True
            gvBudget.OptionsBehavior.ReadOnly = False
            gvBudget.OptionsBehavior.Editable = True
            dgBudget.Enabled = True
            dgTotals.Enabled = True
            btnSave.Enabled = True
            bbiSave.Enabled = True
            bbiDelete.Enabled = True
            cboClients.Enabled = True
            txtYear.ReadOnly = False
            txtName.ReadOnly = False

            mState = ObjectStates.NewState

            ' Create class
            curBudget = New Budget

            cboClients.Focus()
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Budgeting"
            )
        End Try
    End Sub

    Private Sub cboClients_SelectedIndexChanged(
        sender As Object,
        e As EventArgs
        ) _
        Handles cboClients.SelectedIndexChanged
        MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "GL.Budgeting",
            New Object() {sender, e},
            False
        )

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Setting SelectedIndex in the Cancel branch below raises this event again; bCancelled
            ' makes that nested call return at once, before it can prompt a second time.
            If bCancelled Then Exit Sub

            ' A budget being edited always prompts; a new budget prompts only if something was
            ' changed.
            If mState = ObjectStates.Editing _
                    Or (mState = ObjectStates.NewState And bValueChanged) Then
                Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Save Changes")
                    Case MsgBoxResult.Yes
                        btnSave.PerformClick()

                    Case MsgBoxResult.No
                        mState = ObjectStates.None

                    Case MsgBoxResult.Cancel
                        ' Cancel puts the combo back on the previous client by matching ClientID
                        ' against curClient.
                        For i As Integer = 0 To cboClients.Items.Count - 1
                            If CType(cboClients.Items(i), Client).ClientID = curClient.ClientID Then
                                bCancelled = True
                                cboClients.SelectedIndex = i
                                bCancelled = False
                                Exit Sub
                            End If
                        Next
                End Select
            End If

            ' The change flag is cleared once the prompt is handled, so the next client switch
            ' prompts only after new edits.
            bValueChanged = False

            ' While the form is loading, selection changes are ignored so that data is not loaded
            ' before setup finishes.
            If Not bIsLoading Then
                If Not cboClients.SelectedItem Is Nothing Then
                    curClient = cboClients.SelectedItem
                    ' The client ID is copied into curBudget before the data loads, and the chart
                    ' of accounts and cost centers load before LoadDataTable runs.
                    curBudget.ClientID = curClient.ClientID

                    LoadChartOfAccounts()
                    LoadCostCenters()
                    LoadDataTable()
                Else
                    ' With no client selected, the source rows are cleared so that the grid does
                    ' not keep the previous client's data.
                    If Not mDTSource Is Nothing Then mDTSource.Rows.Clear()
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Budgeting"
            )
        End Try
    End Sub

    Private Sub bbiSave_ItemClick(
        sender As Object,
        e As DevExpress.XtraBars.ItemClickEventArgs
        ) _
        Handles bbiSave.ItemClick
        MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "GL.Budgeting",
            New Object() {sender, e},
            False
        )

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' The ribbon Save button passes the work to SaveClick, which is also reached through
            ' bbiSave.PerformClick from the new-budget prompt.
            SaveClick()
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Budgeting"
            )
        End Try
    End Sub

#End Region

End Class
