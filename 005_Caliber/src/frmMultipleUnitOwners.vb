''' <summary>
''' Lists the current client's multi-unit owners in dgMain and lets the user add, edit or delete an
''' owner, or update a primary contact. LoadMultiUnitOwners runs from bwLoad's DoWork or directly
''' from button handlers on the UI thread. It runs a stored procedure through DT.SelectFill and
''' feeds each result row into the grid through the _THREADSAFE helpers, which marshal to the UI
''' thread with Me.Invoke when called from a worker. Each grid row's Tag holds its MultiUnitOwner,
''' which the edit, delete and contact handlers read back from the first selected row.
''' </summary>
Public Class frmMultipleUnitOwners

    ''' <summary>
    ''' Each delegate matches the signature of one _THREADSAFE helper, so that helper can call
    ''' itself again on the UI thread.
    ''' </summary>
    Private Delegate Sub DEL_ClearDGRows(ByVal dg As DataGridView)

    Private Delegate Sub DEL_CreateDGRow(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow, ByVal obj() As Object)

    Private Delegate Sub DEL_AddDGRow(ByVal dg As DataGridView, ByVal dgvr As DataGridViewRow)

    Public Sub LoadForm()
    End Sub

    ''' <summary>
    ''' This runs on a worker thread, so the load can touch dgMain only through the _THREADSAFE
    ''' helpers.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        LoadMultiUnitOwners()
    End Sub

    ''' <summary>
    ''' This runs after the load ends, including an early return on cancellation, so the progress
    ''' label is hidden either way.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        dgMain.ClearSelection()
        dgMain.AutoResizeColumns()

        lblProgress.Visible = False
    End Sub

    Private Sub LoadMultiUnitOwners()
        If gCore.CurrentClient IsNot Nothing Then
            Dim ds As New DataSet
            Dim ConnStr As String = ""
            Dim SQL As String = ""

            ' Clearing first makes every reload replace the grid contents rather than append to
            ' them.
            ClearDGRows_THREADSAFE(dgMain)

            SQL = "EXEC LoadMultiUnitOwners " & AlmeVo.xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1, True)

            ' If SelectFill returns False, nothing is added and the grid stays cleared.
            If DT.SelectFill(SQL, "MUO", ds, ConnStr) = True Then
                For Each row As DataRow In ds.Tables("MUO").Rows
                    ' Cancellation is checked before each row, so a cancelled load leaves only the
                    ' rows added so far.
                    If bwLoad IsNot Nothing AndAlso bwLoad.CancellationPending = True Then Return

                    Dim muo As New Common_Objects.MultiUnitOwner(row)
                    Dim dgvr As New DataGridViewRow()

                    ' The edit, delete and contact handlers read this Tag back to get the owner
                    ' behind a row.
                    dgvr.Tag = muo

                    ' CreateCells takes dgMain's columns as the template, so the values fill the
                    ' name column and then the unit-count column.
                    CreateDGRow_THREADSAFE(dgMain, dgvr, {muo.Name, muo.UnitAccounts.Count})
                    AddDGRow_THREADSAFE(dgMain, dgvr)
                Next
            End If
        End If
    End Sub

    Private Sub ClearDGRows_THREADSAFE(ByVal dg As DataGridView)
        ' Off the UI thread, the method calls itself through Invoke, where InvokeRequired is
        ' False. Invoke waits until it finishes, so the worker's clear, create and add steps keep
        ' their order.
        If dg.InvokeRequired Then
            Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)

            Me.Invoke(d, New Object() {dg})
        Else
            dg.Rows.Clear()
        End If
    End Sub

    Private Sub CreateDGRow_THREADSAFE(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow, ByVal obj() As Object)
        If dg.InvokeRequired Then
            Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
            Me.Invoke(d, New Object() {dg, dgvr, obj})
        Else
            ' The row is a reference type, so CreateCells fills the same row object that the
            ' caller later adds.
            dgvr.CreateCells(dg, obj)
        End If
    End Sub

    Private Sub AddDGRow_THREADSAFE(ByVal dg As DataGridView, ByVal dgvr As DataGridViewRow)
        If dg.InvokeRequired Then
            Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
            Me.Invoke(d, New Object() {dg, dgvr})
        Else
            dg.Rows.Add(dgvr)
        End If
    End Sub

    Private Sub tsbNew_Click(sender As Object, e As System.EventArgs) Handles tsbNew.Click, NewMultiUnitOwnerToolStripMenuItem.Click
        ' Passing Nothing opens frmMUO for a new owner. The list reloads only when the dialog
        ' returns OK.
        Dim frm As New frmMUO(Nothing)
        Dim dr As DialogResult = frm.ShowDialog
        If dr = Windows.Forms.DialogResult.OK Then
            LoadMultiUnitOwners()
        End If
    End Sub

    ''' <summary>
    ''' A double-click on the grid also starts an edit. Only the first selected row is used.
    ''' </summary>
    Private Sub tsbEdit_Click(sender As Object, e As System.EventArgs) Handles tsbEdit.Click, EditMultiUnitOwnerToolStripMenuItem.Click, dgMain.DoubleClick
        If dgMain.SelectedRows.Count > 0 Then
            Dim muo As Common_Objects.MultiUnitOwner = dgMain.SelectedRows(0).Tag
            Dim frm As New frmMUO(muo)
            Dim dr As DialogResult = frm.ShowDialog
            If dr = Windows.Forms.DialogResult.OK Then
                LoadMultiUnitOwners()
            End If
        End If
    End Sub

    Private Sub tsbDelete_Click(sender As Object, e As System.EventArgs) Handles tsbDelete.Click, DeleteMultiUnitOwnerToolStripMenuItem.Click
        If dgMain.SelectedRows.Count > 0 Then
            Dim result As DialogResult = MsgBox("This action will cause each unit for this multi-unit owner to revert back to a single-unit owner.  It will not delete any homeowner or unit data." & vbNewLine & vbNewLine & "Are you sure you want to delete this multi-unit owner?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete")
            Dim err As String = ""

            If result = Windows.Forms.DialogResult.Yes Then
                Dim muo As Common_Objects.MultiUnitOwner = dgMain.SelectedRows(0).Tag

                ' When Delete returns False, it fills err with the message shown to the user, and
                ' the list is not reloaded.
                If muo.Delete(err) = False Then
                    MsgBox(err, MsgBoxStyle.Exclamation, "Delete Error")
                Else
                    LoadMultiUnitOwners()
                End If
            End If
        End If
    End Sub

    Private Sub tsbUpdateContact_Click(sender As Object, e As System.EventArgs) Handles tsbUpdateContact.Click
        If dgMain.SelectedRows.Count > 0 Then
            Dim frm As New frmContact(gCore.CurrentClient.ClientID)
            Dim muo As Common_Objects.MultiUnitOwner = dgMain.SelectedRows(0).Tag

            Dim UnitAccountID As Integer = 0

            Dim ds As New DataSet
            Dim ConnStr As String = ""
            Dim dc As CommonClasses.Contact = Nothing
            Dim uac As Common_Objects.UnitAccount = Nothing

            Dim SQL As String = ""

            ' Only the owner's first unit account is used. An owner with no units does nothing
            ' here.
            If muo.UnitAccounts.Count > 0 Then
                UnitAccountID = muo.UnitAccounts(0)

                SQL = "EXEC LoadUnitAccount " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True)
                If DT.SelectFill(SQL, "UA", ds, ConnStr) = True Then
                    ' Only the first returned row is used, both here and for the contact below.
                    For Each row As DataRow In ds.Tables("UA").Rows
                        uac = New Common_Objects.UnitAccount(row, False)
                        Exit For
                    Next

                    SQL = "EXEC LoadPrimaryContact " & AlmeVo.xNullFunctions.iNull(UnitAccountID, 1, True)
                    If DT.SelectFill(SQL, "C", ds, ConnStr) = True Then
                        For Each row As DataRow In ds.Tables("C").Rows
                            dc = New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), row, False)
                            Exit For
                        Next

                        ' The contact form opens only when both the unit account and its primary
                        ' contact were found.
                        If uac IsNot Nothing And dc IsNot Nothing Then
                            frm.LoadForm(dc, uac, True)
                            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                ' After a save, the main admin tree is refreshed along with this
                                ' list.
                                fMain.uAdmin.fTV.tsbRefresh.PerformClick()
                                LoadMultiUnitOwners()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgMain.SelectionChanged
        ' Every action that needs a row is enabled only while a row is selected.
        tsbEdit.Enabled = dgMain.SelectedRows.Count > 0
        tsbDelete.Enabled = dgMain.SelectedRows.Count > 0
        tsbUpdateContact.Enabled = dgMain.SelectedRows.Count > 0
        EditMultiUnitOwnerToolStripMenuItem.Enabled = dgMain.SelectedRows.Count > 0
        DeleteMultiUnitOwnerToolStripMenuItem.Enabled = dgMain.SelectedRows.Count > 0
        UpdateContactRecordToolStripMenuItem.Enabled = dgMain.SelectedRows.Count > 0
    End Sub

    Private Sub tsbRefresh_Click(sender As Object, e As System.EventArgs) Handles tsbRefresh.Click
        LoadMultiUnitOwners()
    End Sub

    Private Sub frmMultipleUnitOwners_ResizeEnd(sender As Object, e As System.EventArgs) Handles MyBase.ResizeEnd
        ' While the progress label is showing, it is resized to cover the grid.
        If lblProgress.Visible Then
            lblProgress.Size = dgMain.Size
        End If
    End Sub
End Class
