''' <summary>
''' Maintains the master list of architectural processes and their stages. A tree shows one root
''' heading with a child node per process, and focusing a process node makes it mCurProcess and
''' fills the stage grid, the applies-to checked list and the transaction-account combo from it.
''' Adding or editing a stage opens a stage dialog and reloads the stages from the database, and
''' deleting a stage removes it at once. Moving rows up or down changes only the grid, and
''' btnSave_Click writes each row's stage with its new display order, then the applied types, the
''' account and the process, before reloading the stages. CheckUserRoles runs first on load and
''' clears bCanEdit when the user lacks the role; the menu-opening handlers and the row-move buttons
''' also check bCanEdit.
''' </summary>
Public Class fMasterArcProcess
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Starts True. ChangeState and clbAppliesTo_ItemCheck do nothing while it is set, and the
    ''' ItemCheck handler sets it itself during its rebuild.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' The process behind the focused tree node, set in tvMain_AfterFocusNode. It is Nothing when
    ''' the root heading or no node has focus, and every stage and save action works on it.
    ''' </summary>
    Private mCurProcess As ArcClasses.ArchitecturalProcess = Nothing
    Private curStage As ArcClasses.ArchitecturalStage
    ''' <summary>
    ''' Only Retrieved or Modified are used here. ChangeState and DeleteMainStage set Modified, and
    ''' btnSave_Click sets it back to Retrieved.
    ''' </summary>
    Private State As AlmeVo.Enums.ObjectStates = AlmeVo.Enums.ObjectStates.Retrieved
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Cleared only by CheckUserRoles and never set again, so a user without the role stays
    ''' read-only for the life of the form.
    ''' </summary>
    Private bCanEdit As Boolean = True
    ''' <summary>
    ''' Column that AppendNode writes the node caption into; EditProcess writes column 0 directly,
    ''' which matches while this stays 0.
    ''' </summary>
    Private mColTextIndex As Integer = 0

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        ' Column changes and sorting are turned off so the grid's row order stays as shown.
        ' btnSave_Click uses that order as the stage display order.
        dgMain.DisableColumnChanging = True
        dgMain.DisableSorting()

    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch: one root heading, then one child per process returned by the
    ''' procedure, ordered by ProcessOrder. Each process has its stages loaded before its node is
    ''' added. A failure shows the message and stops, which leaves any processes already added in
    ''' the tree.
    ''' </summary>
    Private Sub LoadInitialHeadings()
        Dim erMsg As String = ""
        tvMain.ClearNodes()
        ' The root is tagged with the process-type enum value, not with a process. NewProcess and
        ' EditProcess cast it back to get the type of a new or edited process, and parent ID -1
        ' makes it a top-level node.
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = AppendNode("ARCHITECTURAL PROCESSES", -1, Common_Objects.NotificationProcess.NotificationProcessTypes.Architectural)
        Dim ds As New DataSet
        Dim curSQL As String = ""
        curSQL = "EXEC LoadNotificationProcesses 2"

        If Not DT.SelectFill(curSQL, "NP", ds, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        Dim npRow As DataRow
        Dim eaAP As ArcClasses.ArchitecturalProcess

        ' An empty filter returns every row, and the sort string orders them by ProcessOrder.
        For Each npRow In ds.Tables("NP").Select("", "ProcessOrder ASC")
            eaAP = New ArcClasses.ArchitecturalProcess(npRow, 0, 0)
            If Not eaAP.LoadStages(0, 0, erMsg) Then
                MsgBox(erMsg)
                Exit Sub
            End If
            AppendNode(eaAP.ProcessName, tn.Id, eaAP)

        Next
        tn.Expanded = True

    End Sub

    ''' <summary>
    ''' Disables every editing control when the user lacks the role. Nothing re-enables them, and
    ''' bCanEdit carries the same decision to handlers that check it when they run.
    ''' </summary>
    Private Sub CheckUserRoles()

        If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Master Architectural Process", False) = False Then
            bCanEdit = False
            popFileNewProcess.Enabled = False
            fsMainEdit.Enabled = False
            bbiAddStage.Enabled = False
            bbiEdit.Enabled = False
            bbiDelete.Enabled = False
            bbiAddAppr.Enabled = False
            bbiEditAppr.Enabled = False
            bbiDeleteAppr.Enabled = False
            bbiAddRej.Enabled = False
            bbiEditRej.Enabled = False
            bbiDeleteRej.Enabled = False
            btnUp.Enabled = False
            btnDown.Enabled = False
            btnManageTypes.Enabled = False
            btnSave.Enabled = False
            cmbTransactionAccount.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from mCurProcess.Stages, tagging each row with its stage object so edit,
    ''' delete and save can read the object back from the row. When mCurProcess is Nothing, the grid
    ''' is only cleared and the checked list and combo keep their previous state.
    ''' </summary>
    Private Sub LoadStages()
        Dim cprofit As ArcClasses.ArchitecturalStage
        dgMain.ClearDG()
        dgMain.CustomDraw = True
        dgMain.DisableSorting()
        Dim dgr As ControlsLib.DJDataGridViewRow
        If Not mCurProcess Is Nothing Then

            For Each cprofit In mCurProcess.Stages
                dgr = New ControlsLib.DJDataGridViewRow
                dgr.Tag = cprofit
                ' Approval is tested before rejection, so a stage flagged as both is drawn green
                ' with the short three-cell layout.
                If cprofit.ApprovalStage Then
                    dgr.CreateCells(dgMain, CreateDGRArray(cprofit, True))
                    dgMain.SetCustomColor(dgr, Drawing.Color.DarkGreen)
                ElseIf cprofit.RejectionStage Then
                    dgr.CreateCells(dgMain, CreateDGRArray(cprofit, True))
                    dgMain.SetCustomColor(dgr, Color.Firebrick)
                Else
                    dgr.CreateCells(dgMain, CreateDGRArray(cprofit, False))
                End If
            Next

            ' Sets every item's check state to match the process, so no checks are left over from
            ' the previously focused process.
            For x As Integer = 0 To clbAppliesTo.ItemCount - 1
                If mCurProcess.AppliesToTypes.Contains(CType(clbAppliesTo.Items(x), SharedObjects.ComboObj).ID) Then
                    clbAppliesTo.SetItemChecked(x, True)
                Else
                    clbAppliesTo.SetItemChecked(x, False)
                End If

            Next

            ' If no account matches TAcctID, the loop finds nothing and the combo keeps whatever
            ' it showed before.
            For Each [cobj] As SharedObjects.ComboObj In cmbTransactionAccount.Items
                If [cobj].ID = mCurProcess.TAcctID Then
                    cmbTransactionAccount.SelectedItem = [cobj]
                    Exit For
                End If
            Next
        End If
        dgMain.DisableColumnChanging = True
        dgMain.DisableSorting()
        dgMain.ClearSelection()
        dgMain.SetProperties()
    End Sub

    ''' <summary>
    ''' Returns the cell values in column order: name, code and days, plus the three auto flags when
    ''' bShort is False. For example, an approval stage gives 3 values and a normal stage gives 6.
    ''' </summary>
    Private Function CreateDGRArray(ByVal ds As ArcClasses.ArchitecturalStage, ByVal bShort As Boolean) As Object()
        Dim al As New ArrayList
        al.Add(ds.StageName)
        al.Add(ds.StageCode)
        al.Add(ds.NumberOfDays)
        If bShort = False Then
            al.Add(ds.AutoAdvance)
            al.Add(ds.AutoApprove)
            al.Add(ds.AutoReject)

        End If
        ' ToArray with a type returns a plain Array, so it is converted to Object() for
        ' CreateCells.
        Return CType(al.ToArray(GetType(Object)), Object())
    End Function

    Private Sub AdjustOrder(ByVal dg As DataGridView)

    End Sub

    ''' <summary>
    ''' Clears and refills the applies-to list with one item per type, holding its ID and name, with
    ''' null columns mapped through iNull/sNull. It sets no check states; LoadStages and
    ''' LoadArcTypesForProcess do that. On failure the list is left empty or partly filled.
    ''' </summary>
    Private Sub LoadArcTypes()
        Try
            clbAppliesTo.Items.Clear()
            Dim ds As New DataSet
            Dim erMsg As String = ""
            Dim curSQL As String = ""
            curSQL = "EXEC [LoadArchitecturalTypes]"
            If Not DT.SelectFill(curSQL, "AT", ds, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            Dim dr As DataRow
            Dim cboObj As SharedObjects.ComboObj
            For Each dr In ds.Tables("AT").Rows
                cboObj = New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(dr.Item("ID"), 0, True), AlmeVo.xNullFunctions.sNull(dr.Item("ArchitecturalType"), 0, True))
                clbAppliesTo.Items.Add(cboObj)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Appends accounts to the combo without clearing it first. The form's Load handler is its only
    ''' caller.
    ''' </summary>
    Private Sub LoadTAccts()
        Try
            Dim ds As New DataSet
            Dim erMsg As String = ""
            Dim curSQL As String = "exec LoadTransactionAccounts"
            If Not DT.SelectFill(curSQL, "TAccts", ds, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            Dim dr As DataRow

            For Each dr In ds.Tables("TAccts").Rows
                cmbTransactionAccount.Items.Add(New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(dr.Item("TAcctID"), 0, True), AlmeVo.xNullFunctions.sNull(dr.Item("TAcctName"), 0, True)))

            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Sets each applies-to item's check state from mCurProcess.AppliesToTypes. It first collects
    ''' the indexes to check and to uncheck, then applies them. With no current process every item
    ''' is unchecked.
    ''' </summary>
    Private Sub LoadArcTypesForProcess()
        Try
            Dim aIndex As New ArrayList
            Dim aNoShow As New ArrayList

            If Not mCurProcess Is Nothing Then
                Dim eaT As SharedObjects.ComboObj

                For Each eaT In clbAppliesTo.Items
                    If mCurProcess.AppliesToTypes.Contains(eaT.ID) Then
                        ' IndexOf finds the position of this ComboObj in the list, which
                        ' SetItemChecked needs.
                        aIndex.Add(clbAppliesTo.Items.IndexOf(eaT))
                    Else
                        aNoShow.Add(clbAppliesTo.Items.IndexOf(eaT))
                    End If
                Next
            Else
                Dim eaT As SharedObjects.ComboObj

                For Each eaT In clbAppliesTo.Items
                    aNoShow.Add(clbAppliesTo.Items.IndexOf(eaT))
                Next
            End If

            Dim nIndex As Integer

            For Each nIndex In aIndex
                clbAppliesTo.SetItemChecked(nIndex, True)
            Next
            For Each nIndex In aNoShow
                clbAppliesTo.SetItemChecked(nIndex, False)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Joins the type IDs into a pipe-terminated string and sends it with the process ID to the
    ''' stored procedure. For example, types 3 and 7 give "3|7|". It returns False with erMsg filled
    ''' on any failure.
    ''' </summary>
    Private Function SaveAppliesToTypes(ByRef erMsg As String) As Boolean
        Try
            Dim t As Integer
            Dim sStr As String = ""
            For Each t In mCurProcess.AppliesToTypes
                sStr &= t & "|"
            Next
            ' The parameters are collected in an ArrayList and converted to a typed parameter
            ' array for ExecuteSP.
            Dim eParams() As OleDb.OleDbParameter = New ArrayList From {
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCurProcess.ProcessID, "@ProcessID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, sStr, "@AppliedTypes", ParameterDirection.Input, 0)
                }.ToArray(GetType(OleDb.OleDbParameter))
            If Not DT.ExecuteSP("[SaveArchitecturalAppliedTypesLinks]", eParams, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Moves only from Retrieved to Modified, and only when not loading and the user can edit. When
    ''' it does, it enables Save.
    ''' </summary>
    Private Sub ChangeState()
        If bIsLoading = False And State = AlmeVo.Enums.ObjectStates.Retrieved And bCanEdit Then
            State = AlmeVo.Enums.ObjectStates.Modified
            btnSave.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Scans the stages so the dialog knows whether an approval or rejection stage already exists,
    ''' and passes the grid's current row count. On OK it reloads the stages from the database and
    ''' rebuilds the grid, which discards any row moves not yet saved.
    ''' </summary>
    Private Sub NewMainStage()
        Try
            If mCurProcess Is Nothing Then Exit Sub
            Dim bAppr As Boolean = False
            Dim bReject As Boolean = False

            Dim eaA As ArcClasses.ArchitecturalStage

            ' ElseIf means a stage flagged as both counts only as approval.
            For Each eaA In mCurProcess.Stages
                If eaA.ApprovalStage Then
                    bAppr = True
                ElseIf eaA.RejectionStage Then
                    bReject = True
                End If
            Next

            Dim eaAS As New Architectural.frmArcStage(0, mCurProcess.ProcessID, dgMain.RowCount, False, bAppr, bReject)
            If eaAS.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim erMsg As String = ""
                If Not mCurProcess.LoadStages(0, 0, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                LoadStages()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Edits the stage held in the selected row's Tag, with the same approval and rejection flags
    ''' as NewMainStage. On OK it reloads from the database, so unsaved row moves are lost here too.
    ''' </summary>
    Private Sub EditMainStage()
        Try
            If mCurProcess Is Nothing Then Exit Sub
            If dgMain.SelectedRows.Count = 0 Then Exit Sub

            Dim bAppr As Boolean = False
            Dim bReject As Boolean = False

            Dim eaA As ArcClasses.ArchitecturalStage

            For Each eaA In mCurProcess.Stages
                If eaA.ApprovalStage Then
                    bAppr = True
                ElseIf eaA.RejectionStage Then
                    bReject = True
                End If
            Next

            Dim eaAS As ArcClasses.ArchitecturalStage
            eaAS = dgMain.SelectedRows(0).Tag
            Dim ceAs As New Architectural.frmArcStage(eaAS, bAppr, bReject, 0)
            If ceAs.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim erMsg As String = ""
                If Not mCurProcess.LoadStages(0, 0, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                LoadStages()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, deletes the stage in the database first; if that fails, nothing else
    ''' changes. Then it drops the stage from the process, calls ReorderStages and removes the row.
    ''' Save is enabled because the display orders of the remaining rows are written only by
    ''' btnSave_Click.
    ''' </summary>
    Private Sub DeleteMainStage()
        If Not mCurProcess Is Nothing AndAlso dgMain.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to delete this stage?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim dg As DataGridViewRow = dgMain.SelectedRows(0)
                Dim cSS As ArcClasses.ArchitecturalStage = dg.Tag
                Dim erMsg As String = ""
                If Not cSS.Delete(erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                mCurProcess.Stages.Remove(cSS)
                mCurProcess.ReorderStages()
                dgMain.RemoveRow(dg)
                btnSave.Enabled = True
                State = AlmeVo.Enums.ObjectStates.Modified
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs a focused node. Canceling the name dialog exits before anything is created or saved.
    ''' The new process is saved first, then added under the root and focused, which runs
    ''' tvMain_AfterFocusNode and makes it mCurProcess.
    ''' </summary>
    Private Sub NewProcess()
        Try
            If Not tvMain.FocusedNode Is Nothing Then
                Dim onp As ArcClasses.ArchitecturalProcess = New ArcClasses.ArchitecturalProcess(0, 0)
                Dim nName As String = ""
                Dim frmEdit As New frmArcProcess(nName)
                If frmEdit.ShowDialog = DialogResult.OK Then
                    nName = frmEdit.ProcessName
                Else
                    Exit Sub
                End If

                Dim sID As String = ""
                Dim tnPar As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
                Dim tnSel As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
                onp.ProcessName = nName
                If TypeOf (tvMain.FocusedNode.Tag) Is ArcClasses.ArchitecturalProcess Then
                    ' The tree has two levels, so a process's parent is always the root, whose tag
                    ' is the type enum.
                    onp.ProcessType = CType(tvMain.FocusedNode.ParentNode.Tag, Common_Objects.NotificationProcess.NotificationProcessTypes)
                    tnPar = tvMain.FocusedNode.ParentNode
                Else
                    onp.ProcessType = CType(tvMain.FocusedNode.Tag, Common_Objects.NotificationProcess.NotificationProcessTypes)
                    tnPar = tvMain.FocusedNode
                End If
                ' Save's string argument comes back holding the error text, which is shown when
                ' Save fails.
                If Not onp.Save(sID) Then
                    MsgBox(sID, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                tnSel = AppendNode(onp.ProcessName, tnPar.Id, onp)
                tvMain.FocusedNode = tnSel

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Works on the selected node. The node caption and the object's name are changed before Save
    ''' runs. The Edit menus are enabled only for nodes that have a parent, so a node reaching here
    ''' normally holds a process.
    ''' </summary>
    Private Sub EditProcess()
        Try
            If Not tvMain.SelectedNode Is Nothing Then
                Dim onp As ArcClasses.ArchitecturalProcess = tvMain.SelectedNode.Tag

                Dim nName As String = onp.ProcessName
                Dim frmEdit As New frmArcProcess(nName)
                If frmEdit.ShowDialog = DialogResult.OK Then
                    nName = frmEdit.ProcessName
                Else
                    Exit Sub
                End If
                Dim sID As String = ""
                Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.SelectedNode
                onp.ProcessName = nName
                tn.SetValue(0, nName)
                If TypeOf (tvMain.SelectedNode.Tag) Is ArcClasses.ArchitecturalProcess Then
                    onp.ProcessType = CType(tvMain.SelectedNode.ParentNode.Tag, Common_Objects.NotificationProcess.NotificationProcessTypes)
                Else
                    onp.ProcessType = CType(tvMain.SelectedNode.Tag, Common_Objects.NotificationProcess.NotificationProcessTypes)
                End If


                If Not onp.Save(sID) Then
                    MsgBox(sID, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when the selected node holds a process. It deletes through mCurProcess, the
    ''' process set by tree focus, and removes the node only if that delete succeeds.
    ''' </summary>
    Private Sub DeleteProcess()
        Try
            If Not tvMain.SelectedNode Is Nothing AndAlso TypeOf (tvMain.SelectedNode.Tag) Is ArcClasses.ArchitecturalProcess Then
                If MsgBox("Are you sure you want to delete this Architectural Process?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                    Dim msg As String = ""
                    If Not mCurProcess.Delete(msg) Then
                        MsgBox(msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    tvMain.DeleteNode(tvMain.SelectedNode)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Adds a node through the tree, writes the caption into column mColTextIndex and returns the
    ''' node. It has no declared return type, so it returns Object.
    ''' </summary>
    Private Function AppendNode(ByVal sNodeText As String, ByVal parID As Integer, ByVal otag As Object)
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.AppendNode(sNodeText, parID, otag)
        tn.SetValue(mColTextIndex, sNodeText)
        Return tn
    End Function

    ''' <summary>
    ''' CheckUserRoles runs first so the controls and bCanEdit are set before the data loads.
    ''' </summary>
    Private Sub frmArchitecturalProcesses_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        CheckUserRoles()
        LoadInitialHeadings()
        LoadArcTypes()
        LoadTAccts()
    End Sub

    Private Sub RenameToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Moves the selected row up one place unless it is already first, then selects it again. Only
    ''' the grid changes; the new order is saved by btnSave_Click.
    ''' </summary>
    Private Sub btnUpNormal_Click(sender As System.Object, e As System.EventArgs) Handles btnUp.Click
        If dgMain.SelectedRows.Count > 0 Then
            If dgMain.AllRows.IndexOf(dgMain.SelectedRows(0)) > 0 Then
                Dim dg As DataGridViewRow = dgMain.SelectedRows(0)
                dgMain.MoveRow(dg, -1)
                dgMain.SelectRow(dg)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected row down one place unless it is already last (index RowCount - 1), then
    ''' selects it again.
    ''' </summary>
    Private Sub btnDownNormal_Click(sender As System.Object, e As System.EventArgs) Handles btnDown.Click
        If dgMain.SelectedRows.Count > 0 Then
            If dgMain.AllRows.IndexOf(dgMain.SelectedRows(0)) < (dgMain.RowCount - 1) Then
                Dim dg As DataGridViewRow = dgMain.SelectedRows(0)

                dgMain.MoveRow(dg, 1)
                dgMain.SelectRow(dg)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Without edit rights the menu does not open at all. Otherwise Edit and Delete are enabled
    ''' only for nodes with a parent, which means processes rather than the root heading.
    ''' </summary>
    Private Sub cmnuProcess_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuProcess.Opening
        If bCanEdit = False Then
            e.Cancel = True
            Exit Sub
        End If
        cmnuDelete.Enabled = False
        mniEditProcess.Enabled = False
        If Not tvMain.FocusedNode Is Nothing Then
            If Not tvMain.FocusedNode.ParentNode Is Nothing Then
                mniEditProcess.Enabled = True
                cmnuDelete.Enabled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule to the bar Edit menu, but based on the selected node.
    ''' </summary>
    Private Sub EditToolStripMenuItem_DropDownOpening(sender As System.Object, e As System.EventArgs)
        popEditEdit.Enabled = False
        popEditDelete.Enabled = False
        If Not tvMain.SelectedNode Is Nothing Then
            If Not tvMain.SelectedNode.ParentNode Is Nothing Then
                popEditEdit.Enabled = True
                popEditDelete.Enabled = True

            End If


        End If
    End Sub


    Private Sub NewStageToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NewStageToolStripMenuItem.Click
        NewMainStage()
    End Sub

    Private Sub mniEditDS_Click(sender As System.Object, e As System.EventArgs) Handles mniEditDS.Click
        EditMainStage()
    End Sub


    Private Sub DeleteStageToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteStageToolStripMenuItem.Click
        DeleteMainStage()
    End Sub

    ''' <summary>
    ''' Saves in this order: stages, applied types, account, process, and then a reload. Any failure
    ''' exits early, which keeps the steps already written and leaves State as it was. When no
    ''' process is focused, only State is reset.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        If mCurProcess Is Nothing = False Then

            ' The list stays empty until the final LoadStages refills it from the database; the
            ' grid rows still hold the stage objects.
            mCurProcess.Stages.Clear()
            Dim iOrder As Integer = 0
            Dim erMsg As String = ""
            ' Display order follows the grid rows. For example, three rows where the last was
            ' moved to the top are saved with orders 0, 1 and 2 in that new order.
            For Each dg As DataGridViewRow In dgMain.AllRows
                Dim cSS As ArcClasses.ArchitecturalStage = dg.Tag
                cSS.ProcessID = mCurProcess.ProcessID
                cSS.DisplayOrder = iOrder
                iOrder += 1
                If Not cSS.Save(erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            Next
            ' The applied types are rebuilt from the current check states, regardless of what
            ' ItemCheck did.
            mCurProcess.AppliesToTypes.Clear()
            Dim eaCBO As SharedObjects.ComboObj
            For Each eaCBO In clbAppliesTo.Items
                If clbAppliesTo.GetItemChecked(clbAppliesTo.Items.IndexOf(eaCBO)) Then
                    mCurProcess.AppliesToTypes.Add(eaCBO.ID)
                End If
            Next
            If Not SaveAppliesToTypes(erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ' With nothing selected in the combo, the process keeps its existing TAcctID.
            If Not cmbTransactionAccount.SelectedItem Is Nothing Then
                mCurProcess.TAcctID = CType(cmbTransactionAccount.SelectedItem, SharedObjects.ComboObj).ID
            End If

            If Not mCurProcess.Save(erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            If Not mCurProcess.LoadStages(0, 0, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Else
                MsgBox("This process has been saved.", MsgBoxStyle.Information, "Process Saved")
            End If

        End If
        State = AlmeVo.Enums.ObjectStates.Retrieved
    End Sub

    ''' <summary>
    ''' Passes the double-click to the Edit bar button.
    ''' </summary>
    Private Sub dgMain_DoubleClick(sender As Object, e As System.EventArgs) Handles dgMain.DoubleClick
        bbiEdit.PerformClick()
    End Sub

    ''' <summary>
    ''' Both buttons are disabled first, then enabled by position and rights. For example, with 4
    ''' rows, index 0 enables only Down, index 3 only Up, and a single row enables neither.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        btnUp.Enabled = False
        btnDown.Enabled = False

        If dgMain.SelectedRows.Count = 0 Then Exit Sub
        Dim iIndex As Integer = dgMain.AllRows.IndexOf(dgMain.SelectedRows(0))

        If iIndex = 0 Then btnUp.Enabled = False
        If iIndex < dgMain.RowCount - 1 And bCanEdit Then btnDown.Enabled = True
        If iIndex < dgMain.RowCount And iIndex > 0 And bCanEdit Then btnUp.Enabled = True

    End Sub

    ''' <summary>
    ''' Rebuilds AppliesToTypes from CheckedItems, and sets bIsLoading during the rebuild so it
    ''' cannot run again from inside itself.
    ''' </summary>
    Private Sub clbAppliesTo_ItemCheck(sender As System.Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles clbAppliesTo.ItemCheck
        If bIsLoading Then Exit Sub
        bIsLoading = True
        Dim eaObj As SharedObjects.ComboObj = clbAppliesTo.Items(e.Index)
        If Not mCurProcess Is Nothing Then
            mCurProcess.AppliesToTypes.Clear()
            Dim eaT As SharedObjects.ComboObj
            For Each eaT In clbAppliesTo.CheckedItems
                mCurProcess.AppliesToTypes.Add(eaT.ID)
            Next

        End If
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' After the types are managed, the list is reloaded. LoadArcTypes sets no check states, so the
    ''' current process's checks are then applied again.
    ''' </summary>
    Private Sub btnManageTypes_Click(sender As System.Object, e As System.EventArgs) Handles btnManageTypes.Click
        Dim frmAT As New frmArchitecturalTypes()
        If frmAT.ShowDialog = Windows.Forms.DialogResult.OK Then
            LoadArcTypes()
            LoadArcTypesForProcess()
        End If


    End Sub

    Private Sub NewNotificationProcessToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles cmnuNewArchitecturalProcess.Click
        NewProcess()
    End Sub

    Private Sub mniEditProcess_Click(sender As System.Object, e As System.EventArgs) Handles mniEditProcess.Click
        EditProcess()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles cmnuDelete.Click
        DeleteProcess()
    End Sub

    ''' <summary>
    ''' Paints the gradient background over the whole client area.
    ''' </summary>
    Private Sub fMasterArcProcess_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Gradient)

    End Sub


    ''' <summary>
    ''' The stage menus open only for users with edit rights.
    ''' </summary>
    Private Sub cmnuStage_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuStage.Opening
        If bCanEdit = False Then e.Cancel = True
    End Sub

    Private Sub mnuApprovalStages_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles mnuApprovalStages.Opening
        If bCanEdit = False Then e.Cancel = True

    End Sub

    Private Sub mnuRejectionStages_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles mnuRejectionStages.Opening
        If bCanEdit = False Then e.Cancel = True


    End Sub

    Private Sub popFileNewProcess_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popFileNewProcess.ItemClick
        NewProcess()
    End Sub

    Private Sub popFileClose_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popFileClose.ItemClick

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub popEditEdit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditEdit.ItemClick
        EditProcess()


    End Sub

    Private Sub popEditDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditDelete.ItemClick
        DeleteProcess()
    End Sub

    Private Sub popEditFees_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditFees.ItemClick
        Dim acfeeFrm As New Architectural.frmConfigureArchitecturalFeeTypes
        acfeeFrm.ShowDialog()
    End Sub

    Private Sub bbiAddStage_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAddStage.ItemClick
        NewMainStage()
    End Sub

    Private Sub bbiEdit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEdit.ItemClick
        EditMainStage()
    End Sub

    Private Sub bbiDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDelete.ItemClick
        DeleteMainStage()
    End Sub

    Private Sub tvMain_AfterFocusNode(sender As System.Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles tvMain.AfterFocusNode
        mCurProcess = Nothing
        If tvMain.FocusedNode Is Nothing = False AndAlso tvMain.FocusedNode.Tag Is Nothing = False Then
            If TypeOf (tvMain.FocusedNode.Tag) Is ArcClasses.ArchitecturalProcess Then
                mCurProcess = tvMain.FocusedNode.Tag
                LoadStages()

            End If
        End If
    End Sub

    ''' <summary>
    ''' The root heading cannot collapse, so the process nodes always stay visible.
    ''' </summary>
    Private Sub tvMain_BeforeCollapse(sender As System.Object, e As DevExpress.XtraTreeList.BeforeCollapseEventArgs) Handles tvMain.BeforeCollapse
        If e.Node.ParentNode Is Nothing Then
            e.CanCollapse = False
        End If
    End Sub

    ''' <summary>
    ''' Works as a button: once checked, it unchecks itself and clears every item. The self-reset
    ''' raises this event again, but Checked is then False, so nothing more happens.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUncheckAll.CheckedChanged
        If chkUncheckAll.Checked Then
            chkUncheckAll.Checked = False
            SetAllChecked(False)
        End If
    End Sub

    ''' <summary>
    ''' The reverse of Uncheck All: it stays checked, and unchecking it sets it back to checked and
    ''' checks every item.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkCheckALl.CheckedChanged
        If chkCheckALl.Checked = False Then
            chkCheckALl.Checked = True
            SetAllChecked(True)
        End If
    End Sub

    Private Sub SetAllChecked(ByVal checked As Boolean)
        For x As Integer = 0 To clbAppliesTo.Items.Count - 1
            clbAppliesTo.SetItemChecked(x, checked)
        Next
    End Sub

    ''' <summary>
    ''' The menu item reuses the button's click, including its first-row check.
    ''' </summary>
    Private Sub MoveUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveUpToolStripMenuItem.Click
        btnUp.PerformClick()
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveDownToolStripMenuItem.Click
        btnDown.PerformClick()
    End Sub

    ''' <summary>
    ''' Keeps the menu item enabled only when the button is, so it follows the same selection and
    ''' rights rules.
    ''' </summary>
    Private Sub btnUp_EnabledChanged(sender As Object, e As EventArgs) Handles btnUp.EnabledChanged
        MoveUpToolStripMenuItem.Enabled = btnUp.Enabled
    End Sub

    Private Sub btnDown_EnabledChanged(sender As Object, e As EventArgs) Handles btnDown.EnabledChanged
        MoveDownToolStripMenuItem.Enabled = btnDown.Enabled
    End Sub

    Private Sub dgMain_Click(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMain.Click

    End Sub

    ''' <summary>
    ''' Shows the help tooltip for the clicked picture box.
    ''' </summary>
    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
