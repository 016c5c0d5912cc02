' Shows ACH client batches in a dialog grid, one row per batch, with an include checkbox, the
' client name and the formatted total. Each row keeps its batch object in its Tag. When the user
' confirms, the form collects the client IDs of the unchecked rows into RemovedIDS and closes with
' OK. When the tasked-job flag is set, the grid is read-only, the header toggle is ignored and the
' confirm button reads "Post". Each handler logs entry, timing and faults under "ACH.Pending
' Batches" and rethrows any error.
Imports AlmeVo

Public Class frmACHBatchDetails
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Every row starts checked, because GetParams puts True first. Each element of arACHObj is
    ''' converted to ACHClientBatch by the loop, so an element of another type throws here.
    ''' </summary>
    Public Sub New(arACHObj As ArrayList, bUseTaskedJob As Boolean)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mBUseTaskedJob = bUseTaskedJob

        Dim nAcho As Common_Objects.ACHClientBatch
        For Each nAcho In arACHObj
            Dim dgvNextRow As New DataGridViewRow
            ' CreateCells fills the cells in column order from the array, so the grid's columns
            ' must run include, name, amount.
            dgvNextRow.CreateCells(dgACH, GetParams(nAcho))
            ' The Tag holds the batch so btnSelect_Click can read its ClientID later.
            dgvNextRow.Tag = nAcho
            dgACH.Rows.Add(dgvNextRow)
        Next
        ' In tasked mode the checkboxes cannot be changed, so every row stays included and
        ' RemovedIDS comes back empty.
        dgACH.ReadOnly = mBUseTaskedJob
        If mBUseTaskedJob Then
            btnSelect.Text = "Post"
        End If
    End Sub
    ''' <summary>
    ''' Builds the three cell values for one batch, in the order the grid columns expect.
    ''' </summary>
    Public Function GetParams(acho As Common_Objects.ACHClientBatch) As Object()
        LoggingService.MethodTimeLogger.Enter(GetType(frmACHBatchDetails).GetMethod("GetParams", New Type() {GetType(Common_Objects.ACHClientBatch)}), "ACH.Pending Batches", New Object() {acho}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The total goes to Functions.FormatCurrency with -1 digits and a "$" symbol. The
            ' ArrayList is then turned into the Object array that CreateCells takes.
            Return (New ArrayList(New Object() {True, acho.ClientName, Functions.FormatCurrency(acho.TotalAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")})).ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmACHBatchDetails).GetMethod("GetParams", New Type() {GetType(Common_Objects.ACHClientBatch)}), ex)
            ' The fault is logged first, then the original exception goes back to the caller.
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmACHBatchDetails).GetMethod("GetParams", New Type() {GetType(Common_Objects.ACHClientBatch)}), swTimer.ElapsedMilliseconds, "ACH.Pending Batches")
        End Try
    End Function
    ''' <summary>
    ''' Stays Nothing until the select button is clicked, so a caller that reads it after Cancel
    ''' gets Nothing.
    ''' </summary>
    Private mARRemovedIDS As ArrayList
    Public ReadOnly Property RemovedIDS() As ArrayList
        Get
            Return mARRemovedIDS
        End Get
    End Property
    Private mBUseTaskedJob As Boolean
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmACHBatchDetails).GetMethod("btnSelect_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "ACH.Pending Batches", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' A fresh list on each click, so a second click does not add duplicates.
            mARRemovedIDS = New ArrayList
            For Each nDatagridRow As DataGridViewRow In dgACH.Rows
                ' The checkbox value passes through bNull with default 0. Rows where the result is
                ' False have their ClientID recorded, so the list holds excluded batches, not
                ' selected ones.
                If Not xNullFunctions.bNull(nDatagridRow.Cells(colInclude.Index).Value, 0, True) Then
                    mARRemovedIDS.Add(CType(nDatagridRow.Tag, Common_Objects.ACHClientBatch).ClientID)
                End If
            Next
            ' Setting DialogResult closes a form that was shown modally.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmACHBatchDetails).GetMethod("btnSelect_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmACHBatchDetails).GetMethod("btnSelect_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "ACH.Pending Batches")
        End Try
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmACHBatchDetails).GetMethod("btnCancel_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "ACH.Pending Batches", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmACHBatchDetails).GetMethod("btnCancel_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmACHBatchDetails).GetMethod("btnCancel_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "ACH.Pending Batches")
        End Try
    End Sub
    ''' <summary>
    ''' Tracks only the header toggle, not the single checkboxes. If the user unchecks every row by
    ''' hand, the next header click still sets bSelected to False, so all rows stay unchecked.
    ''' </summary>
    Private bSelected As Boolean = True
    Private Sub dgACH_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgACH.CellClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmACHBatchDetails).GetMethod("dgACH_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), "ACH.Pending Batches", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' RowIndex -1 means the click landed on the column header, so this only runs for the
            ' include column's header.
            If e.RowIndex = -1 AndAlso e.ColumnIndex = colInclude.Index AndAlso Not mBUseTaskedJob Then
                bSelected = Not bSelected
                For Each nRow As DataGridViewRow In dgACH.Rows
                    nRow.Cells(colInclude.Index).Value = bSelected
                Next
                ' Commits any checkbox edit still pending, so the newly set values are not
                ' overwritten by it.
                dgACH.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
                dgACH.ClearSelection()
                ' Moves the current cell to the client-name column, away from the checkboxes. A
                ' count of zero converts to False and skips this on an empty grid.
                If dgACH.Rows.Count Then dgACH.CurrentCell = dgACH.Rows(0).Cells(1)
                dgACH.ClearSelection()
                dgACH.Refresh()
                dgACH.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmACHBatchDetails).GetMethod("dgACH_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), ex)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmACHBatchDetails).GetMethod("dgACH_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellEventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "ACH.Pending Batches")
        End Try
    End Sub
    ''' <summary>
    ''' Repaints the themed gradient over the whole client area on every paint.
    ''' </summary>
    Private Sub frmACHBatchDetails_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
End Class
