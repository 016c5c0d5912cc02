' Lists the posting codes for one client, or a master list when no client name is given, and lets
' permitted users add, edit, delete, reorder and set payment application precedence. LoadForm
' stores the client context and starts a BackgroundWorker. The worker's DoWork reads rows from a
' stored procedure and pushes them into dgMain through Invoke-based helpers. RunWorkerCompleted
' then applies grid properties and permissions and hides the progress label. Grid row order is the
' posting code precedence: every move, add or delete rewrites it from grid positions. An import
' event re-runs LoadForm with the stored context.
Imports ControlsLib
Imports AlmeVo
Imports SharedObjects

Public Class frmPostingCodes
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Client context stored by LoadForm and reused by the reload, permission, new, edit and import
    ''' paths, including the reload triggered by an import event.
    ''' </summary>
    Dim mClientID As Integer = 0
    Dim mClientName As String = ""
    Dim mClientMainModule As AlmeVo.Enums.CaliberMainModules = 0
    ''' <summary>
    ''' Starts True so editing stays locked until LoadForm sets it from bEditable. LoadPermissions
    ''' can force it back to True.
    ''' </summary>
    Dim bIsReadOnly As Boolean = True

    ''' <summary>
    ''' Entry point after construction, and called again by the import handler to refresh. It sets
    ''' import visibility, stores the client context, then replaces any running load with a new
    ''' background load.
    ''' </summary>
    Public Sub LoadForm(ByVal clntID As Integer, ByVal clntName As String, ByVal bEditable As Boolean, ByVal clientMainModule As AlmeVo.Enums.CaliberMainModules)
        ' The import button is shown only when the current Windows user name, trimmed and
        ' lower-cased, is in Globals.authUsers or equals one of two fixed account names.
        If Common_Objects.Globals.authUsers.Contains(My.User.Name.Trim.ToLower) Or My.User.Name.Trim.ToLower = "caliber\jordan.miles" Or My.User.Name.Trim.ToLower = "caliber\casey.ward" Then
            tsbImport.Visible = True
        Else
            tsbImport.Visible = False
        End If

        mClientID = clntID
        mClientName = clntName
        mClientMainModule = clientMainModule
        bIsReadOnly = Not bEditable

        ' An empty client name only picks the master title; mClientID is still what drives the
        ' load.
        If clntName = "" Then
            Me.Text = "Master Posting Codes"
        Else
            Me.Text = "Posting Codes"
        End If

        'If we have the worker already instantiated, wait for it then to finish
        If bwLoad IsNot Nothing AndAlso bwLoad.IsBusy = True Then
            ' A running worker marshals each grid change through Me.Invoke, which waits on the UI
            ' thread. So instead of blocking, the loop pumps messages with DoEvents until the
            ' cancelled worker finishes. Otherwise the old load could keep adding rows alongside
            ' the new one.
            If bwLoad.CancellationPending = False Then bwLoad.CancelAsync()
            Do While bwLoad.IsBusy
                Application.DoEvents()
            Loop
        End If

        ' The label is laid exactly over the grid to hide it while loading; the SizeChanged
        ' handler keeps its size matched while it is visible.
        With Me.lblProgress
            .Location = Me.dgMain.Location
            .Size = Me.dgMain.Size
            .Visible = True
            .BringToFront()
        End With
        ' Paints the label at once, before control returns to the message loop.
        Me.lblProgress.Refresh()
        ' A new worker is made on each call. Because bwLoad is WithEvents, assigning it moves the
        ' DoWork and RunWorkerCompleted handlers to the new instance.
        bwLoad = New System.ComponentModel.BackgroundWorker
        bwLoad.WorkerSupportsCancellation = True
        bwLoad.RunWorkerAsync()
    End Sub

    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Runs off the UI thread, which is why LoadPostingCodes touches dgMain only through the
    ''' THREADSAFE helpers.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoadPostingCodes()
    End Sub

    ''' <summary>
    ''' Raised on the UI thread after the load ends, whether it finished, was cancelled or failed.
    ''' Toolbar permissions are applied here, after the rows exist.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        dgMain.SetProperties()
        LoadPermissions()
        Me.lblProgress.Visible = False
    End Sub

    ''' <summary>
    ''' Clears dgMain and rebuilds it from LoadPostingCodes results. Each row's Tag holds the
    ''' PostingCode that edit, delete and precedence code read back. It runs both in the worker and
    ''' directly from UI handlers; the helpers marshal only when needed. An error or cancel exits
    ''' early, leaving the grid empty or partly filled and skipping DisableSorting.
    ''' </summary>
    Private Sub LoadPostingCodes()
        Dim ds As New DataSet
        Dim errMsg As String = ""
        Dim sql As String = ""

        ClearDGRows_THREADSAFE(Me.dgMain)

        sql = "EXEC LoadPostingCodes " & xNullFunctions.iNull(mClientID, 1, True)
        If Globals.DT.SelectFill(sql, "PC", ds, errMsg) = False Then
            MsgBox(errMsg, vbExclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        With ds.Tables("PC")
            For Each dr As DataRow In .Rows
                ' Checked per row so a CancelAsync from a newer LoadForm stops this load between
                ' rows.
                If bwLoad.CancellationPending Then
                    Exit Sub
                Else
                    Dim dgvr As New DJDataGridViewRow
                    Dim pc As New CaliberData.PostingCode(dr)
                    dgvr.Tag = pc
                    ' Cell values follow column order: code, type, cost center, ACH flag, debit GL
                    ' name, credit GL name.
                    CreateDGRow_THREADSAFE(Me.dgMain, dgvr, {pc.PostingCode, pc.Type, pc.CostCenterName, IIf(pc.IsACH, True, False), pc.DebitGLAcctName, pc.CreditGLAcctName})
                    AddDGRow_THREADSAFE(Me.dgMain, dgvr)
                End If
            Next
        End With

        ' Grid position is saved as precedence by SetPostingCodePrecedence, so the order must not
        ' change through sorting.
        DisableSorting_THREADSAFE(Me.dgMain)
    End Sub

    ''' <summary>
    ''' Each THREADSAFE helper works the same way: off the UI thread it calls itself again through
    ''' Me.Invoke, which blocks until the UI thread has run it; on the UI thread it acts on the grid
    ''' directly.
    ''' </summary>
    Private Delegate Sub DEL_DisableSorting(ByVal dg As DJDataGridView)
    Private Sub DisableSorting_THREADSAFE(ByVal dg As DJDataGridView)
        If dg.InvokeRequired Then
            Dim d As New DEL_DisableSorting(AddressOf DisableSorting_THREADSAFE)
            Me.Invoke(d, New Object() {dg})
        Else
            dg.DisableSorting()
        End If
    End Sub

    Private Delegate Sub DEL_ClearDGRows(ByVal dg As DJDataGridView)
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As DJDataGridView)
        If dg.InvokeRequired Then
            Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
            Me.Invoke(d, New Object() {dg})
        Else
            dg.ClearDG()
        End If
    End Sub

    ''' <summary>
    ''' Through Invoke the row travels in an object array, but it is a reference type, so
    ''' CreateCells fills the same row object the caller then adds.
    ''' </summary>
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal obj As Object())
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal obj As Object())
        If dg.InvokeRequired Then
            Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
            Me.Invoke(d, New Object() {dg, dgvr, obj})
        Else
            dgvr.CreateCells(dg, obj)
        End If
    End Sub

    Private Delegate Sub DEL_AddDGRow(ByVal dg As DJDataGridView, ByVal dgvr As DJDataGridViewRow)
    Private Sub AddDGRow_THREADSAFE(ByVal dg As DJDataGridView, ByVal dgvr As DJDataGridViewRow)
        If dg.InvokeRequired Then
            Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
            Me.Invoke(d, New Object() {dg, dgvr})
        Else
            dg.Rows.Add(dgvr)
        End If
    End Sub

    ''' <summary>
    ''' Client-level codes (ID above zero) need the role property, and without it the form is forced
    ''' read-only. The master list skips the check. This only disables buttons and never re-enables
    ''' them.
    ''' </summary>
    Private Sub LoadPermissions()
        If mClientID > 0 Then
            If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client Posting Codes", True) Then bIsReadOnly = True
        End If

        If bIsReadOnly = True Then
            tsbNew1.Enabled = False
            tsbEdit.Enabled = False
            tsbDelete.Enabled = False
            tsbSetApplicationPrecedence.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' After a successful save the grid is reloaded so the new code has a row. The whole order is
    ''' then written back as precedence, and the grid is loaded again to show it.
    ''' </summary>
    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew1.Click
        Dim fNew As New frmPostingCode

        Dim pc As CaliberData.PostingCode
        pc = Nothing
        fNew.LoadForm(pc, mClientID, mClientName, mClientMainModule)
        If fNew.ShowDialog() = Windows.Forms.DialogResult.OK Then
            dgMain.SetProperties()

            ' Called on the UI thread, so the load runs synchronously and the helpers act without
            ' marshalling.
            LoadPostingCodes()

            'Save the new Posting Code Precedence
            SetPostingCodePrecedence()

            'Reload the posting codes.
            LoadPostingCodes()
        End If
    End Sub

    ''' <summary>
    ''' Passes the first selected row's PostingCode from its Tag to the editor; the grid reloads
    ''' only when the dialog returns OK.
    ''' </summary>
    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        If dgMain.SelectedRows.Count > 0 Then
            Dim fEdit As New frmPostingCode

            Dim dr As DataGridViewRow = dgMain.SelectedRows(0)
            fEdit.LoadForm(dr.Tag, mClientID, mClientName, mClientMainModule)

            If fEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadPostingCodes()
                dgMain.SetProperties()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Routes through the edit button so double-click uses the same selection and dialog logic.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(sender As Object, e As Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        tsbEdit.PerformClick()
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        ' Edit and delete need both a selection and an editable form. Move buttons disable at the
        ' ends: with 5 rows and index 4 selected, 4 < 4 is false, so Down turns off.
        tsbEdit.Enabled = dgMain.SelectedRows.Count > 0 And Not bIsReadOnly
        tsbDelete.Enabled = dgMain.SelectedRows.Count > 0 And Not bIsReadOnly

        If bIsReadOnly = False Then
            If dgMain.SelectedRows.Count > 0 Then
                tsbUp.Enabled = dgMain.GetRowIndex(dgMain.SelectedRows(0)) > 0
                tsbDown.Enabled = dgMain.GetRowIndex(dgMain.SelectedRows(0)) < dgMain.AllRows.Count - 1
            Else
                tsbUp.Enabled = False
                tsbDown.Enabled = False
            End If
        Else
            tsbUp.Enabled = False
            tsbDown.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Moves the row one place up and keeps it selected. The full order is saved at once, so each
    ''' click is its own database write.
    ''' </summary>
    Private Sub tsbUp_Click(sender As Object, e As EventArgs) Handles tsbUp.Click
        If dgMain.SelectedRows.Count > 0 Then
            Dim r As DJDataGridViewRow = dgMain.SelectedRows(0)
            If dgMain.GetRowIndex(r) > 0 Then
                dgMain.MoveRow(r, -1)
                dgMain.ClearSelection()
                dgMain.SelectRow(r)

                'Save the new Posting Code Precedence
                SetPostingCodePrecedence()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps each posting code ID to its zero-based position across AllRows. For example, IDs 12, 7
    ''' and 30 in that order send 12→0, 7→1, 30→2. The map goes as a table parameter to
    ''' ChangePostingCodePrecedence_v2. Dictionary.Add throws on a repeated ID. A failure only shows
    ''' a message, and the grid keeps its new order.
    ''' </summary>
    Private Sub SetPostingCodePrecedence()
        Dim errMsg As String = ""

        Dim d As New Dictionary(Of Integer, Integer)
        For i = 0 To dgMain.AllRows.Count - 1
            Dim pc As CaliberData.PostingCode = dgMain.AllRows(i).Tag
            d.Add(xNullFunctions.iNull(pc.ID, 1, True), i)
        Next

        Dim tableInputs As Dictionary(Of String, DataTable) = New Dictionary(Of String, DataTable) From {{"@IDValues", SharedObjects.Functions.BuildIdValueListDatatable(d)}}
        ' The procedure takes no plain parameters, so an empty OleDbParameter array is passed.
        Dim dbparm() As OleDb.OleDbParameter = New ArrayList().ToArray(GetType(OleDb.OleDbParameter))

        If Globals.DT.ExecuteSPWithTableInputs(tableInputs, dbparm, "ChangePostingCodePrecedence_v2", errMsg) = False Then
            MsgBox(errMsg, vbExclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as tsbUp_Click, moving the row one place down.
    ''' </summary>
    Private Sub tsbDown_Click(sender As Object, e As EventArgs) Handles tsbDown.Click
        If dgMain.SelectedRows.Count > 0 Then
            Dim r As DJDataGridViewRow = dgMain.SelectedRows(0)
            If dgMain.GetRowIndex(r) < dgMain.AllRows.Count Then
                dgMain.MoveRow(r, 1)
                dgMain.ClearSelection()
                dgMain.SelectRow(r)

                'Save the new Posting Code Precedence
                SetPostingCodePrecedence()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the selection raises SelectionChanged, which disables edit, delete and the move
    ''' buttons until a row is chosen again.
    ''' </summary>
    Private Sub frmPostingCodes_Activated(sender As Object, e As EventArgs) Handles Me.GotFocus
        dgMain.ClearSelection()
    End Sub

    ''' <summary>
    ''' Two counts are checked first. Any non-deleted billing record blocks the delete. Other usage
    ''' from GetPostingCodeUsageCount only adds a GL warning to the confirmation. After a delete,
    ''' the row is removed and the remaining order is saved, closing the gap: deleting the second of
    ''' three moves the third to position 1. The grid is then reloaded.
    ''' </summary>
    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        Dim sql As String = ""
        Dim errMsg As String = ""

        If dgMain.SelectedRows.Count > 0 Then
            Dim dgvr As DJDataGridViewRow = dgMain.SelectedRows(0)
            Dim pc As CaliberData.PostingCode = dgvr.Tag

            Dim usageCount As Integer = 0

            Dim dbparmA(0) As OleDb.OleDbParameter
            dbparmA(0) = BuildParam.BuildParam(OleDb.OleDbType.Integer, pc.ID,
                                                 "@PostingCodeID",
                                                 ParameterDirection.Input, 0)

            If Globals.DT.ExecuteSPScalarInteger("[GetPostingCodeUsageCount]", dbparmA, usageCount, errMsg) = False Then
                MsgBox(errMsg, vbExclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            Dim transactionCount As Integer = 0
            sql = "SELECT COUNT(*) FROM BillingRecords WHERE PostingCodeID = " & xNullFunctions.iNull(pc.ID, 1, True) & " AND IsDeleted = 0"
            If Globals.DT.SelectScalarInteger(sql, transactionCount, errMsg) = False Then
                MsgBox(errMsg, vbExclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            If transactionCount > 0 Then
                MsgBox("Existing billing records use the selected posting code, this posting code cannot be deleted at this time.", vbInformation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            If usageCount > 0 Then
                If MsgBox("Entries have been made using this posting code. Deleting this posting code may require you to make changes in your GL as compensation." & Chr(13) & Chr(10) & "Do you wish to continue with the delete of this posting code?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, AlmeVo.Globals.gBrandName) = MsgBoxResult.Yes Then
                    If Globals.DT.ExecuteSQL("EXEC DeletePostingCode " & xNullFunctions.iNull(pc.ID, 1, True) & ", " & xNullFunctions.sNull(SharedObjects.Globals.gUsr.RefID, 0, True), errMsg, Nothing) = False Then
                        MsgBox(errMsg, vbExclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    Else
                        dgMain.RemoveRow(dgvr)

                        'Save the new Posting Code Precedence
                        SetPostingCodePrecedence()

                        'Reload the posting codes.
                        LoadPostingCodes()
                    End If
                End If

            Else
                If MsgBox("Are you sure you wish to delete this posting code?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
                    If Globals.DT.ExecuteSQL("EXEC DeletePostingCode " & xNullFunctions.iNull(pc.ID, 1, True) & ", " & xNullFunctions.sNull(SharedObjects.Globals.gUsr.RefID, 0, True), errMsg, Nothing) = False Then
                        MsgBox(errMsg, vbExclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    Else
                        dgMain.RemoveRow(dgvr)

                        SetPostingCodePrecedence()

                        'Reload the posting codes.
                        LoadPostingCodes()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Subscribes to a shared factory event, which makes the matching RemoveHandler in the Disposed
    ''' handler necessary.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Set Column Properties
        For Each dgc As DataGridViewColumn In Me.dgMain.Columns
            ' Sorting is disabled per column from the start, because row order is meaningful.
            dgc.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        'Setup Event Listeners
        AddHandler EventFactory.Factory.PostingCodeImportHappened, AddressOf PostingCodeImportHappened
    End Sub

    ''' <summary>
    ''' Without this, the shared event would keep the disposed form referenced and still call its
    ''' LoadForm on every import.
    ''' </summary>
    Private Sub frmPostingCodes_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler EventFactory.Factory.PostingCodeImportHappened, AddressOf PostingCodeImportHappened
    End Sub

    Private Sub PostingCodeImportHappened()
        ' Passing Not bIsReadOnly keeps the current edit state, including any read-only state
        ' forced by LoadPermissions.
        LoadForm(mClientID, mClientName, Not bIsReadOnly, mClientMainModule)
    End Sub

    Private Sub tsbSetApplicationPrecedence_Click(sender As Object, e As EventArgs) Handles tsbSetApplicationPrecedence.Click
        ' Only auto-apply-payment codes that are not Debit type are offered. Each ComboObj carries
        ' the ID, the code and the current ApplicationPrecedence, which returns in Tag.
        Dim pcList As New List(Of ComboObj)
        For Each dgvr As DJDataGridViewRow In dgMain.AllRows
            Dim pc As CaliberData.PostingCode = CType(dgvr.Tag, CaliberData.PostingCode)
            Dim pcObj As New ComboObj(pc.ID, pc.PostingCode, pc.ApplicationPrecedence)

            If pc.AutoApplyPayment = True And pc.Type <> AlmeVo.Enums.PostingCodeTypes.Debit Then pcList.Add(pcObj)
        Next

        Try
            Dim frmPrecedence As New frmPostingCodePrecedence(pcList)
            If frmPrecedence.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Each grid code whose ID matches a returned item gets that item's precedence and
                ' is saved on its own; codes not returned are untouched.
                pcList = frmPrecedence.PostingCodeReturn

                'Setup the Client Default Precedence
                For Each dgvr As DJDataGridViewRow In dgMain.AllRows
                    Dim pc As CaliberData.PostingCode = CType(dgvr.Tag, CaliberData.PostingCode)
                    For Each c As ComboObj In pcList
                        If c.ID = pc.ID Then
                            pc.ApplicationPrecedence = c.Tag
                            pc.Save(Globals.DT, "")
                            Exit For
                        End If
                    Next
                Next
            End If

            ' Reloads whether or not the dialog returned OK.
            LoadPostingCodes()
            dgMain.SetProperties()

        Catch ex As Exception
            ' An exception from any save ends the loop there, so earlier codes keep their new
            ' precedence and later ones do not.
            MsgBox(ex.Message, vbExclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub frmPostingCodes_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Keeps the progress cover matched to the grid during a load.
        If Me.lblProgress.Visible Then Me.lblProgress.Size = Me.dgMain.Size
    End Sub

    Private Sub tsbImport_Click(sender As Object, e As EventArgs) Handles tsbImport.Click
        ' No reload here: the grid refreshes through the PostingCodeImportHappened handler when
        ' that event is raised.
        Dim f As New DataImport.frmDataMapperStandard(Globals.gCore, DataImport.Globals.ImportTypes.PostingCodes, mClientID, True, 1)
        f.ShowDialog()
    End Sub
End Class
