' Event handlers for the budgeting form: context-menu edits to the focused grid row (zeroing it,
' or scaling it by a percentage), the close, print and import menu items, a background worker that
' shows a progress form until it is cancelled, creating a new budget from actuals, moving the
' total column, and the cost-center filter. The row edits and the budget load share mState, which
' moves from Loaded to Modified and enables both save buttons. Every handler follows the same
' pattern: it logs entry, times its body with a Stopwatch, logs any exception and rethrows it, and
' logs the elapsed time in Finally.
Imports SharedObjects
Imports System.Windows.Forms
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraExport
Imports ControlsLib
Imports DevExpress.XtraExport.Helpers
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports AlmeVo
Imports Common_Objects
Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Sets the twelve month cells and the "Budget Total" cell of the focused data row to zero. A
    ''' negative FocusedRowHandle skips the clearing, but the totals are still recomputed and a
    ''' Loaded budget is still flagged Modified.
    ''' </summary>
    Private Sub ClearRowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearRowToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim iCounter As Integer

        ' The Finally block logs the elapsed time whether the body completes or throws.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim dr As DataRow

            If gvBudget.FocusedRowHandle >= 0 Then
                dr = gvBudget.GetDataRow(gvBudget.FocusedRowHandle)
                ' The month columns are named "Month0" through "Month11", so the range 0 To 11
                ' covers all twelve. The value 0.0! is a Single literal.
                For iCounter = 0 To 11
                    dr("Month" & iCounter.ToString) = 0.0!

                Next
                dr("Budget Total") = 0.0!

            End If

            ' This passes the same argument, 13, that the cost-center filter handler passes after
            ' filtering.
            Call ComputeIncomeExpenseTotals(13)

            ' Only a Loaded budget changes to Modified. A budget already in another state keeps
            ' that state, and the save buttons are left as they are.
            If mState = Enums.ObjectStates.Loaded Then
                mState = Enums.ObjectStates.Modified
                bbiSave.Enabled = True
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' Scales every nonzero month in the focused row by a percentage the user enters in a modal
    ''' dialog, then recomputes that row's total.
    ''' </summary>
    Private Sub IncreaseDecreaseEntireRowByPercentageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreaseDecreaseEntireRowByPercentageToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            ' The handler needs both a data row handle of zero or more and a focused column;
            ' otherwise it does nothing.
            If gvBudget.FocusedRowHandle >= 0 And gvBudget.FocusedColumn IsNot Nothing Then
                Dim dr As DataRow = gvBudget.GetDataRow(gvBudget.FocusedRowHandle)
                Dim f As New frmBudgetIncreaseDecrease
                Dim decFactor As Decimal = 0

                With f
                    .Label1.Text = "If you wish to apply an increase or decrease to the entire budget line, enter it here and click 'Next'.  Otherwise, enter 0.00 and click 'Next'."
                    .ShowDialog()
                    ' The percentage is read after ShowDialog returns, however the dialog was
                    ' closed. The dialog is disposed only after nudChange has been read.
                    decFactor = .nudChange.Value
                    .Dispose()
                End With

                ' A factor of zero leaves the row, the totals and mState untouched.
                If decFactor <> 0 Then
                    For iCounter As Integer = 0 To 11
                        ' Each cell is read through decNull with 0 as the default. Cells that come
                        ' out as zero are skipped, so they stay exactly as they were.
                        Dim dAmt As Decimal = xNullFunctions.decNull(dr("Month" & iCounter.ToString), 0, True, Nothing)
                        If dAmt <> 0 Then
                            ' The multiplier is 1 + factor/100. For example, a factor of 10 turns
                            ' 500 into 1.10 × 500 = 550, and a factor of -25 turns 400 into 0.75 ×
                            ' 400 = 300.
                            dr("Month" & iCounter.ToString) = (1 + (decFactor / 100)) * dAmt
                        End If
                    Next

                    ' Only the focused row's total is recomputed, after all twelve months have
                    ' been updated.
                    Call ComputeTotal(gvBudget.FocusedRowHandle, True)

                    If mState = Enums.ObjectStates.Loaded Then
                        mState = Enums.ObjectStates.Modified
                        bbiSave.Enabled = True
                        btnSave.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' When the form was opened with ShowDialog, setting DialogResult closes it and returns OK to
    ''' the caller.
    ''' </summary>
    Private Sub bmiCloseToolStripMenuItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bmiCloseToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' Prints through PrintClick, the same path the bbiPrint bar button uses.
    ''' </summary>
    Private Sub bmiPrintToolStripMenuItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bmiPrintToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            PrintClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the data-mapping import dialog modally, passing mcore and the Budget import type.
    ''' </summary>
    Private Sub bmiImportBudgetToolStripMenuItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bmiImportBudgetToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim f As New DataImport.frmDataMapperStandard(mcore, DataImport.Globals.ImportTypes.Budget)

            f.ShowDialog()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' Shares PrintClick with the print menu item, so both entry points produce the same output.
    ''' </summary>
    Private Sub bbiPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            PrintClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' Shows frmGeneratingOutput and keeps pumping messages until cancellation is requested on bw1.
    ''' The progress form's Cancelled event reaches fGO_Cancelled, which calls CancelAsync and so
    ''' ends the loop.
    ''' </summary>
    Private Sub bw1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw1.DoWork
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            fGO = New frmGeneratingOutput
            fGO.Show()
            ' This loop has no other exit: it ends only once CancellationPending becomes True.
            Do
                Application.DoEvents()
            Loop While Not bw1.CancellationPending
            fGO.Close()
            fGO.Dispose()
            ' Setting the WithEvents field fGO to Nothing also detaches the fGO_Cancelled handler
            ' from the disposed form.
            fGO = Nothing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' Records the user's cancellation in bCancelled for other code to check, and signals bw1 so
    ''' the DoWork loop closes the progress form. CancelAsync throws InvalidOperationException if
    ''' the worker does not support cancellation.
    ''' </summary>
    Private Sub fGO_Cancelled() Handles fGO.Cancelled
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            bCancelled = True
            bw1.CancelAsync()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the open budget with a new one built from actuals. The flow is: offer to save
    ''' pending changes, let frmBudgetFromActuals create the budget, load it and its lines from the
    ''' database, then rebuild the form around it in the Loaded state.
    ''' </summary>
    Private Sub bmiCreateNewBudgetFromAct_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bmiCreateNewBudgetFromAct.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            ' Any state other than Loaded prompts the user. Yes saves and stops if Save returns
            ' False, No discards the changes and continues, and Cancel stops.
            If mState <> Enums.ObjectStates.Loaded Then
                Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "Save Changes")
                    Case MsgBoxResult.Yes
                        If Save(False) = False Then Exit Sub
                    Case MsgBoxResult.No
                    Case MsgBoxResult.Cancel
                        Exit Sub
                End Select
            End If

            ' When no client is selected, client 0 is passed to the dialog.
            Dim iClient As Integer = 0
            If cboClients.SelectedItem IsNot Nothing Then
                iClient = CType(cboClients.SelectedItem, Common_Objects.Client).ClientID
            End If
            Dim fBA As New frmBudgetFromActuals(arClients, iClient)
            Dim strSQL As String = ""

            ' Only an OK result goes on to load the budget whose ID the dialog reports in
            ' NewBudgetID.
            If fBA.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim iBudgetID As Integer = fBA.NewBudgetID

                strSQL = "EXEC LoadBudget " & xNullFunctions.iNull(iBudgetID, 1, True)
                Dim ds As New DataSet
                Dim strErr As String = ""
                ' SelectFill returns False and fills strErr on failure; the message is shown and
                ' nothing on the form changes.
                If Not DT.SelectFill(strSQL, "Budgets", ds, strErr) Then
                    MsgBox(strErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                Dim aBudget As Common_Objects.Budget = Nothing
                ' If the query returns several rows, the last one becomes the budget. With no rows
                ' aBudget stays Nothing and the handler quietly does nothing.
                For Each dr As DataRow In ds.Tables("Budgets").Rows
                    aBudget = New Common_Objects.Budget(dr)
                Next

                If aBudget IsNot Nothing Then
                    ' The wait cursor covers loading the lines and repopulating the grid, and is
                    ' reset on the success path and when the lines fail to load.
                    Me.Cursor = Cursors.WaitCursor
                    System.Windows.Forms.Cursor.Show()
                    aBudget.LoadBudgetLines(strErr)
                    ' A non-empty strErr after LoadBudgetLines means the lines failed to load. The
                    ' cursor is reset and curBudget is not replaced.
                    If strErr <> "" Then
                        Me.Cursor = Cursors.Default
                        MsgBox(strErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' curBudget is assigned before ClearForm and LoadCurrentBudget run.
                    curBudget = aBudget

                    'Clear form

                    Call ClearForm()

                    'Populate the data

                    pnlClientArea.Enabled = True
                    dgBudget.Enabled = True
                    dgTotals.Enabled = True
                    ' btnSave is enabled here but disabled again once the budget has loaded, so
                    ' the final state is: save off, delete on, state Loaded.
                    btnSave.Enabled = True

                    ' Selects the client that owns the new budget, if it is in the list, then
                    ' locks the combo so the client cannot change while this budget is open.
                    For Each aClient As Common_Objects.Client In cboClients.Items
                        If aClient.ClientID = curBudget.ClientID Then
                            cboClients.SelectedItem = aClient
                            Exit For
                        End If
                    Next
                    cboClients.Enabled = False

                    LoadCurrentBudget(False)

                    bbiSave.Enabled = False
                    btnSave.Enabled = False
                    bbiDelete.Enabled = True
                    mState = Enums.ObjectStates.Loaded

                    Me.Cursor = Cursors.Default
                    System.Windows.Forms.Cursor.Show()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid's data source when the total-column toggle changes, keeping the "Cost
    ''' Center" column's visibility across the rebuild. It then updates the caption and hint and
    ''' saves the settings.
    ''' </summary>
    Private Sub bbiSwitchTotalColumn_DownChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSwitchTotalColumn.DownChanged
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try


            ' With no data source bound, only the logging runs.
            If Not dgBudget.DataSource Is Nothing Then
                Try
                    ' This inner Try shows errors in a message box instead of rethrowing them, and
                    ' it always restores the default cursor.
                    Me.Cursor = Cursors.WaitCursor
                    Application.DoEvents()

                    Dim bHide As Boolean = False

                    ' bHide takes the Cost Center column's visibility before the rebuild and
                    ' passes it on, so the column keeps its hidden or shown state.
                    If gvBudget.Columns("Cost Center").Visible Then
                        bHide = True
                    End If

                    ' Both branches make the same SetMasterDGDatasource call; they differ only in
                    ' the caption they set.
                    If bbiSwitchTotalColumn.Down Then
                        Call SetMasterDGDatasource(bHide)
                        bbiSwitchTotalColumn.Caption = "Move Total Column to Right"
                    Else

                        Call SetMasterDGDatasource(bHide)
                        bbiSwitchTotalColumn.Caption = "Move Total Column to Left"
                    End If
                    bbiSwitchTotalColumn.Hint = bbiSwitchTotalColumn.Caption

                    Call SaveSettings()

                Catch ex As Exception
                    LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Finally
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                End Try
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the cost-center filter to the rows, then recomputes the income and expense totals.
    ''' </summary>
    Private Sub cmbCostCenters_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCostCenters.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Call FilterRows()
            Call ComputeIncomeExpenseTotals(13)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the cost-center label shown or hidden together with its combo box.
    ''' </summary>
    Private Sub cmbCostCenters_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCostCenters.VisibleChanged
        LoggingService.MethodTimeLogger.Enter(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), "GL.Budgeting", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            lblCC.Visible = cmbCostCenters.Visible

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(System.Reflection.MethodBase.GetCurrentMethod(), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try

    End Sub

End Class
