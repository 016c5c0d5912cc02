' Presents deposit registers in a grid, filtered by a combo box and by the division or client last
' passed to LoadViewerx, and lets the user open, create and close registers. LoadViewerx is the
' single reload path: it runs the LoadDeposits query on a background task, turns each row into a
' Deposit plus display cells, then fills dgMain on the UI thread. The filter change, the refresh
' button, the item dialog and both close paths all funnel back into it with the remembered
' mDivisionID and mClientID. The bIsLoading flag is shared by Load, the filter handler and
' LoadViewerx to suppress reloads during startup and while a load is running.
Imports System.ComponentModel
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects
Imports DevExpress.XtraBars.Docking

Public Class frmDepositsViewer
    ''' <summary>
    ''' Cleared on the first focus so the grid's one-time selection clearing and column sizing run
    ''' only once.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Division and client from the last LoadViewerx call, reused by every refresh so reloads keep
    ''' the same scope.
    ''' </summary>
    Private mDivisionID As Integer = 0
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Starts True so the EditValueChanged raised while Load selects the first filter does not
    ''' trigger a load.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private Const TITLE_BASE As String = "Deposits Viewer"

    Public Event ToolboxClosed()

    ''' <summary>
    ''' Walks up the parent chain and returns the nearest DockPanel ancestor, or Nothing when the
    ''' form is not hosted in one.
    ''' </summary>
    Private Function GetHostDockPanel() As DockPanel
        Dim ctrl As Control = Me.Parent
        While ctrl IsNot Nothing
            If TypeOf ctrl Is DockPanel Then
                Return CType(ctrl, DockPanel)
            End If
            ctrl = ctrl.Parent
        End While
        Return Nothing
    End Function



    ''' <summary>
    ''' Although named for activation, this handles GotFocus, and the bIsFirst guard limits the work
    ''' to the first focus.
    ''' </summary>
    Private Sub frmDepositsViewer_Activated(sender As Object, e As EventArgs) Handles Me.GotFocus
        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If
    End Sub

    Private Sub frmDepositsViewer_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' bIsLoading is still True here, so this selection does not load data; the first load
        ' comes from an outside call to LoadViewerx.
        Me.SetComboBoxSelectedIndex(0)
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Finds the position of the item whose text equals the current edit value, or -1 when nothing
    ''' matches, for example when the value is empty; LoadViewerx treats -1 as 0.
    ''' </summary>
    Private Function GetComboBoxSelectedIndex() As Integer
        Dim cbo As DevExpress.XtraEditors.Repository.RepositoryItemComboBox = CType(bbcboFilters.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox)
        For i As Integer = 0 To cbo.Items.Count - 1
            If cbo.Items(i).ToString = bbcboFilters.EditValue Then
                Return i
            End If
        Next

        Return -1
    End Function


    Private Sub SetComboBoxSelectedIndex(newindex As Integer)
        Dim cbo As DevExpress.XtraEditors.Repository.RepositoryItemComboBox = CType(bbcboFilters.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox)
        ' Throws if newindex is outside the combo box's item list.
        bbcboFilters.EditValue = cbo.Items(newindex)
    End Sub

    ''' <summary>
    ''' A filter change and a refresh click share this handler and both reload with the remembered
    ''' scope; it does nothing during startup or while a load is running.
    ''' </summary>
    Private Sub cboFilters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles bbcboFilters.EditValueChanged, bbRefresh.ItemClick
        If Not bIsLoading Then
            Me.LoadViewerx(mDivisionID, mClientID)
        End If
    End Sub

    ''' <summary>
    ''' Checks every row and sets the Check column's header tag to match, mirroring
    ''' bbUnCheckAll_Click.
    ''' </summary>
    Private Sub bbCheckAll_Click(sender As Object, e As EventArgs) Handles bbCheckAll.ItemClick
        For Each row As DataGridViewRow In dgMain.AllRows
            dgMain.SetCellValue(row, FieldsLoad.Check, True)
        Next
        dgMain.SetColHeaderTag(FieldsLoad.Check, True)
    End Sub

    Private Sub bbUnCheckAll_Click(sender As Object, e As EventArgs) Handles bbUncheckALl.ItemClick
        For Each row As DataGridViewRow In dgMain.AllRows
            dgMain.SetCellValue(row, FieldsLoad.Check, False)
        Next

        dgMain.SetColHeaderTag(FieldsLoad.Check, False)
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        bbView.Enabled = dgMain.SelectedRows.Count > 0
    End Sub

    ''' <summary>
    ''' Also wired to CellDoubleClick; only the first selected row is opened, and the grid reloads
    ''' only when the modal dialog reports that something changed.
    ''' </summary>
    Private Sub bbView_Click(sender As Object, e As EventArgs) Handles bbView.ItemClick, dgMain.CellDoubleClick
        If dgMain.SelectedRows.Count > 0 Then
            Dim frmItems As New frmDepositItems(CType(dgMain.SelectedRows(0).Tag, Deposit))
            frmItems.ShowDialog()

            If frmItems.NeedToReload Then
                Me.LoadViewerx(mDivisionID, mClientID)
            End If
        End If
    End Sub

    Private Sub bbNew_Click(sender As Object, e As EventArgs) Handles bbNew.ItemClick
        Dim frmDepReg As New frmCreateNewDepositRegister
        Dim strSQL As String = ""

        If frmDepReg.ShowDialog() = DialogResult.OK Then
            Dim ErrMsg As String = ""
            Dim CurrentDeposit As Integer = 0
            Dim ClientID As Integer = CInt(CType(frmDepReg.cboClients.SelectedItem, Common_Objects.ListItem).Value)
            Dim BankAccountID As Integer = CInt(CType(frmDepReg.cboBanks.SelectedItem, Common_Objects.ListItem).Value)

            ' With multiple open registers disallowed, an existing open register for the same
            ' client and bank account must be closed first; answering No or cancelling the date
            ' dialog abandons creation entirely.
            If gDepositSettings.AllowMultiple = False Then
                strSQL = "SELECT TOP 1 DepositID " &
                         "FROM Deposits " &
                         "WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1) & " AND " &
                         "BankAccountID = " & xNullFunctions.iNull(BankAccountID, 1) & " AND " &
                         "IsDeleted = 0 AND " &
                         "IsOpen = 1"
                DT.SelectScalarInteger(strSQL, CurrentDeposit, ErrMsg)

                If CurrentDeposit > 0 Then
                    If MsgBox("There is already an open deposit register for this Client and Bank Account, and you can only have one open at a time." & vbCrLf & vbCrLf & _
                           "Do you want to close the existing register and open a new one?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Deposit Register Already Open") = MsgBoxResult.No Then
                        Return
                    Else
                        ' need a date picker
                        Dim frmDate As New SharedObjects.frmSelectDate("Select the Deposit Date for the previous register")
                        If frmDate.ShowDialog() = DialogResult.OK Then
                            strSQL = "UPDATE Deposits SET " &
                                     "IsOpen = 0, " &
                                     "DepositDate = " & xNullFunctions.dNull(frmDate.SelectedDate.ToShortDateString, 1) & ", " &
                                     "LastModified = GETDATE(), " &
                                     "ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1) & " " &
                                     "WHERE DepositID = " & xNullFunctions.iNull(CurrentDeposit, 1)
                            If Not DT.Update(strSQL, ErrMsg) Then
                                MsgBox("An error occurred while closing the previous deposit register. The error was:  " & ErrMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Close Deposit Error")
                                Return
                            End If
                        Else
                            Return
                        End If
                    End If
                End If
            End If

            ' The stored procedure receives AllowMultiple as well and returns the new DepositID
            ' through the output parameter.
            Dim CurrentDepositID As Integer = 0
            Dim params As OleDb.OleDbParameter() = New ArrayList() From _
            { _
                BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID"), _
                BuildParam.BuildParam(OleDb.OleDbType.Integer, BankAccountID, "@BankAccountID"), _
                BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"), _
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, gDepositSettings.AllowMultiple, "@AllowMultiple"), _
                BuildParam.BuildParam(OleDb.OleDbType.Integer, CurrentDepositID, "@DepositID", ParameterDirection.Output) _
            }.ToArray(GetType(OleDb.OleDbParameter))

            If DT.ExecuteSP("CreateNewDepositRegister", params, ErrMsg) Then
                ' Clicking refresh routes through cboFilters_SelectedIndexChanged, so the new
                ' register appears under the current filter.
                bbRefresh.PerformClick()
                MsgBox("A new deposit register was opened.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "New Deposit Register")
            Else
                MsgBox("An error occurred while creating the new deposit register. The error was:  " & ErrMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "New Deposit Register Error")
            End If
        End If
    End Sub

    Private Sub CloseAllCheckedDepositRegistersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseAllCheckedDepositRegistersToolStripMenuItem.Click
        Dim ErrMsg As String = ""
        Dim sSQL As String = ""

        ' Index 1 is the closed filter, the same test ContextMenuStrip1_Opening uses to disable
        ' this menu item.
        If GetComboBoxSelectedIndex() = 1 Then
            ' the Closed is already selected, so we should bail
            Return
        End If

        ' need a date picker
        Dim frmDate As New SharedObjects.frmSelectDate("Select the Deposit Date for these registers")
        If frmDate.ShowDialog() = DialogResult.OK Then
            ' Only rows that are both checked and still open are closed; each failure is reported
            ' and skipped, so the remaining rows are still processed before the single refresh at
            ' the end.
            For Each row As DataGridViewRow In dgMain.AllRows
                Dim obj As Deposit = CType(row.Tag, Deposit)
                Dim error_string As String = ""
                If xNullFunctions.bNull(dgMain.GetCellValue(row, FieldsLoad.Check), 0) And obj.IsOpen Then
                    If DateIsGood(obj, frmDate.SelectedDate) Then
                        sSQL = "UPDATE Deposits SET " &
                               "IsOpen = 0, " &
                               "DepositDate = " & xNullFunctions.dNull(frmDate.SelectedDate.ToShortDateString, 1) & ", " &
                               "LastModified = GETDATE(), " &
                               "ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1) & " " &
                               "WHERE DepositID = " & xNullFunctions.iNull(obj.DepositID, 1)
                        If Not DT.Update(sSQL, error_string) Then
                            MsgBox("An error occurred while closing the deposit register (" & obj.ClientName & " - " & obj.AccountName & " - " & obj.OpenDate.ToShortDateString & "). The error was:  " & error_string, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Close Deposit Error")
                        End If

                    Else
                        MsgBox("The selected closing date for this deposit slip (" & obj.ClientName & " - " & obj.AccountName & " - " & obj.OpenDate.ToShortDateString & ") must be equal to or after the latest posting date of its deposit items. The closing of this deposit slip will be skipped.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Closing Date Error")
                    End If
                End If
            Next

            bbRefresh.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Returns False when any item's GL posting date is later than closeDate. Example: items posted
    ''' on the 5th and the 9th with a close date of the 8th fail on the second item; a deposit with
    ''' no items always passes.
    ''' </summary>
    Private Function DateIsGood(d As Deposit, closeDate As Date) As Boolean
        For Each item As DepositItem In d.DepositItems
            If GetPostingDateFromGLTransactionID(item.GLTransactionID) > closeDate Then
                Return False
            End If
        Next

        Return True
    End Function

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Mirrors the early return in the close handler so the menu item cannot be used under the
        ' closed filter.
        CloseAllCheckedDepositRegistersToolStripMenuItem.Enabled = Not (GetComboBoxSelectedIndex() = 1)
    End Sub

    ''' <summary>
    ''' Carries one Deposit with its precomputed cell values from the background task to the UI
    ''' thread.
    ''' </summary>
    Private Class DepositLoadItem
        Public DepositObj As Deposit
        Public Cells As Object()
    End Class

    Public Async Sub LoadViewerx(DivisionID As Integer, ClientID As Integer)
        ' Guards against re-entry: a refresh arriving while a previous load is awaiting is
        ' ignored, and the Finally below always clears the flag.
        If Me.bIsLoading Then Return

        Me.bIsLoading = True
        Dim numItems As Integer = 0
        Try
            Dim k As Integer = Me.GetComboBoxSelectedIndex
            Me.mDivisionID = DivisionID
            Me.mClientID = ClientID
            ' A client scope overrides the division, so LoadViewerx(3, 7) runs the query with
            ' division 0 and client 7.
            If Me.mClientID > 0 Then
                Me.mDivisionID = 0
            End If
            If k = -1 Then
                k = 0
            End If

            Dim spParam As String = "EXEC LoadDeposits " & AlmeVo.xNullFunctions.iNull(Me.mDivisionID, 1) & ", " & AlmeVo.xNullFunctions.iNull(Me.mClientID, 1) & ", " & AlmeVo.xNullFunctions.iNull(k, 1) & ", " & AlmeVo.xNullFunctions.iNull(gUsr.RefID, 1)
            ' The grid is cleared before the background work starts, so it stays empty until the
            ' results arrive.
            dgMain.ClearDG()
            Dim progress = New Progress(Of Integer)

            ' Only the query and object construction run off the UI thread; no grid control is
            ' touched inside this lambda.
            Dim loadTask As Task(Of List(Of DepositLoadItem)) = Task.Run(
                Function()
                    Dim smallerSetResulting = New List(Of DepositLoadItem)
                    Dim dDSet As New DataSet
                    Dim ErrMsg As String = ""

                    If DT.SelectFill(spParam, "D", dDSet, ErrMsg) Then
                        If dDSet.Tables("D") IsNot Nothing Then
                            numItems = dDSet.Tables("D").Rows.Count
                            Dim lastPercent As Integer = -1
                            Dim itemsProcessed As Integer = 0

                            For Each row As DataRow In dDSet.Tables("D").Rows
                                Dim dep As New Deposit(row)
                                Dim dgRow As New DepositLoadItem()
                                dgRow.DepositObj = dep
                                ' The leading True starts every row checked, matching the header
                                ' tag set after loading; a DepositDate earlier than the cutoff
                                ' literal is shown as an empty cell.
                                dgRow.Cells = New Object() {True,
                                                            dep.ClientName,
                                                            dep.AccountName,
                                                           IIf(dep.IsOpen, "Open", "Closed"),
                                                          dep.OpenDate.ToShortDateString,
                                                          IIf(dep.DepositDate < #2/2/2000#, "", dep.DepositDate),
                                                          AlmeVo.xNullFunctions.iNull(row("ItemCount"), 0),
                                                          AlmeVo.xNullFunctions.decNull(row("Amount"))}
                                smallerSetResulting.Add(dgRow)

                                itemsProcessed += 1
                                If numItems > 0 Then
                                    ' Percent is floored and reported only when it changes.
                                    ' Example: with 8 rows, the third row gives 300 / 8 = 37.5,
                                    ' reported as 37.
                                    Dim newPercent As Integer = Math.Floor((itemsProcessed * 100) / numItems)

                                    If newPercent <> lastPercent Then
                                        lastPercent = newPercent
                                        CType(progress, IProgress(Of Integer)).Report(newPercent)
                                    End If
                                End If
                            Next
                        End If
                    End If

                    Return smallerSetResulting
                End Function)

            ' Execution resumes here on the UI thread, so the rows below are built on the thread
            ' that owns the grid.
            Dim deposits As List(Of DepositLoadItem) = Await loadTask
            ' EndBulkLoad sits in a Finally so the grid leaves bulk mode even if building a row
            ' throws.
            dgMain.BeginBulkLoad()
            Try
                For Each itm As DepositLoadItem In deposits
                    Dim dgr As New ControlsLib.DJDataGridViewRow()

                    dgr.Tag = itm.DepositObj
                    dgr.CreateCells(dgMain, itm.Cells)
                Next
            Finally
                dgMain.EndBulkLoad()
            End Try

            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
            ' Resets the Check header tag to checked, consistent with the True written into every
            ' row's first cell.
            dgMain.SetColHeaderTag(FieldsLoad.Check, True)
            dgMain.SetProperties()
        Finally
            bIsLoading = False
        End Try

    End Sub

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because dgMain does not exist before that call.
        Me.dgMain.DisableCustomRowFilter()
    End Sub
End Class
