' Maintains the master list of violation notification processes and their ordered stages. The form
' load builds a tree with one root node and one child per process read through stored procedures.
' Focusing a process loads its stages into the grid and its matching templates into the combo.
' Selecting a grid row copies that stage into the detail controls, and Save writes them back. The
' State field and the bIsLoading flag decide whether control changes turn on Save. The
' default-process fields remember the previous default so that choosing not to save can restore it
' in memory when focus moves.
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports AlmeVo.Enums
Imports DevExpress.XtraEditors
Imports Common_Objects
Imports ControlsLib

Public Class frmMasterNotificationProcesses
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Orders grid rows so that stages without SendOnClose come before those with it, and then by
    ''' ascending DisplayOrder. For example, a SendOnClose stage with DisplayOrder 0 sorts after a
    ''' normal stage with DisplayOrder 5. A row that is Nothing sorts before any real row. Any
    ''' exception, such as a Tag that is not a NotificationStage, makes the pair compare as equal.
    ''' </summary>
    Private Class stageSorter
        Implements System.Collections.IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Try
                Dim dgr1 As DataGridViewRow = CType(x, DataGridViewRow)
                Dim dgr2 As DataGridViewRow = CType(y, DataGridViewRow)

                If dgr1 Is Nothing And dgr2 Is Nothing Then
                    Return 0
                ElseIf dgr1 Is Nothing And Not dgr2 Is Nothing Then
                    Return -1
                ElseIf Not dgr1 Is Nothing And dgr2 Is Nothing Then
                    Return 1
                Else
                    Dim ns1 As NotificationStage = CType(dgr1.Tag, NotificationStage)
                    Dim ns2 As NotificationStage = CType(dgr2.Tag, NotificationStage)

                    If ns1.SendOnClose And Not ns2.SendOnClose Then
                        Return 1
                    ElseIf Not ns1.SendOnClose And ns2.SendOnClose Then
                        Return -1
                    ElseIf ns1.DisplayOrder > ns2.DisplayOrder Then
                        Return 1
                    ElseIf ns1.DisplayOrder < ns2.DisplayOrder Then
                        Return -1
                    Else
                        Return 0
                    End If
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Function
    End Class

    ''' <summary>
    ''' SelectState means nothing is pending, EditState means an existing stage or process was
    ''' changed, and InsertState means Save will append a new stage.
    ''' </summary>
    Private State As ObjectStates = ObjectStates.SelectState
    ''' <summary>
    ''' While True, the change handlers ignore programmatic updates to the controls, so filling the
    ''' form never turns on Save.
    ''' </summary>
    Private bIsLoading As Boolean = True

    Private curProcess As NotificationProcess
    Private curStage As NotificationStage
    Private bCanEdit As Boolean = False

    ''' <summary>
    ''' The single root of the tree, and the parent of every process node that is added later.
    ''' </summary>
    Private mHomeNode As TreeListNode
    Private mColTextIndex As Int32 = 0
    ''' <summary>
    ''' The process name captured when a rename starts, used to put the old name back if the edit
    ''' leaves it blank.
    ''' </summary>
    Private mLastValue As String = ""
    ''' <summary>
    ''' Set while the CellValueChanged handler writes a value back itself, so that the event raised
    ''' by that write is ignored.
    ''' </summary>
    Private bManualChange As Boolean = False
    ''' <summary>
    ''' Together with mOriginalDefaultProcess, records which process was the default before the
    ''' checkbox changed it, so an unsaved change can be rolled back.
    ''' </summary>
    Private mDefaultProcessChanged As Boolean = False
    Private mOriginalDefaultProcess As Int32 = 0

    Private Sub NewLoadInitialHeadings()
        Dim cnt As Int32 = 0
        Dim sSQL As String = ""
        Dim sBody As String = ""
        Dim child As TreeListNode

        tvMain.ClearNodes()

        tvMain.BeginUnboundLoad()

        ' The root gets an integer tag of 0; the new-process handler later reads that tag as the
        ' process type.
        mHomeNode = AppendNode("VIOLATION NOTIFICATION PROCESSES", Nothing, 0)
        tvMain.Nodes.Add(mHomeNode)

        sBody = ""
        sSQL = "EXEC [GetCountNotificationProcesses] '', 0"

        ' On failure the error text only goes to the console, cnt stays 0 and the tree keeps just
        ' the root node.
        If Not Globals.DT.SelectScalarInteger(sSQL, cnt, sBody) Then Console.WriteLine(sBody)

        ' The processes are loaded only when the count is above zero, and the root is expanded
        ' only in that case.
        If cnt > 0 Then
            Dim dsInit As DataSet = New DataSet
            sSQL = "EXEC [LoadNotificationProcesses] 0"
            If Not Globals.DT.SelectFillDataset(sSQL, "np", dsInit, sBody) Then Console.WriteLine(sBody)

            If Not dsInit.Tables("np") Is Nothing AndAlso dsInit.Tables("np").Rows.Count > 0 Then
                For Each dro As DataRow In dsInit.Tables("np").Rows
                    Dim np As NotificationProcess = New NotificationProcess(dro)

                    ' Each child node carries its NotificationProcess as its tag; the other
                    ' handlers test for that tag to tell process nodes from the root.
                    child = AppendNode(np.ProcessName, mHomeNode, np)
                Next
            End If

            tvMain.Nodes(0).Expanded = True
        End If

        tvMain.EndUnboundLoad()
    End Sub

    Private Function AppendNode(ByVal sNodeText As String, ByVal nParNode As TreeListNode, ByVal oTag As Object) As TreeListNode
        Dim iParID As Integer = 0
        ' When no parent node is given, 0 is passed as the parent ID.
        If nParNode IsNot Nothing Then iParID = nParNode.Id

        Dim nReturn As TreeListNode = tvMain.AppendNode(sNodeText, iParID, oTag)
        ' The text is also written into column mColTextIndex so that the visible cell matches the
        ' node data.
        nReturn.SetValue(mColTextIndex, sNodeText)

        Return nReturn
    End Function

    ''' <summary>
    ''' Adds one row per stage of curProcess, in the order of its Stages collection, with each row
    ''' tagged with its stage. This method does not clear the grid; the focus-change handler calls
    ''' ClearDG before it runs.
    ''' </summary>
    Private Sub LoadStages()
        If Not curProcess Is Nothing Then
            For Each stage As NotificationStage In curProcess.Stages
                Dim dgr As DJDataGridViewRow = New DJDataGridViewRow
                ' FineAmount may hold several amounts separated by ";". Each part is formatted on
                ' its own and the parts are joined again, so "25;50" becomes two "$" amounts
                ' separated by ";".
                Dim fineAmounts As String() = stage.FineAmount.Split(";"c)

                Dim formattedFineAmount As String = ""

                If fineAmounts.Length = 1 Then
                    formattedFineAmount = Functions.FormatCurrency(stage.FineAmount, , , , , "$")
                Else
                    For i As Integer = 0 To fineAmounts.Length - 1
                        If formattedFineAmount = "" Then
                            formattedFineAmount = Functions.FormatCurrency(fineAmounts(i), , , , , "$")
                        Else
                            formattedFineAmount += ";" & Functions.FormatCurrency(fineAmounts(i), , , , , "$")
                        End If
                    Next
                End If

                dgr.Tag = stage
                dgr.CreateCells(dgMain, stage.SendLetter, stage.TemplateName, stage.FollowUpDays, formattedFineAmount, stage.AssessFine)
            Next
        End If

        dgMain.SetProperties()
        dgMain.ClearSelection()
    End Sub

    Private Sub LoadTemplates()
        Dim sQRY As String = ""
        Dim ds As DataSet = New DataSet
        Dim sErr As String = ""

        ' The template type follows the process type. Violations_New is used when no process is
        ' current or the type matches neither case.
        Dim ttype As Template.TemplateTypes = Template.TemplateTypes.Violations_New
        If Not curProcess Is Nothing Then
            Select Case curProcess.ProcessType
                Case NotificationProcess.NotificationProcessTypes.Cancellation
                    ttype = Template.TemplateTypes.Cancellation
                Case NotificationProcess.NotificationProcessTypes.Violations
                    ttype = Template.TemplateTypes.Violations_New
            End Select
        End If

        Dim li As ListItem
        cboTemplates.Items.Clear()

        ' "[none]" is always item 0 with value 0. Save treats any value of 0 or less as no
        ' template, and row selection starts its match from index 1 to skip this item.
        li = New Common_Objects.ListItem("[none]", 0)
        cboTemplates.Items.Add(li)
        sQRY = "EXEC LoadTemplates " & iNull(ttype)
        ' On failure the combo keeps only "[none]" selected and the stored-procedure rows are not
        ' read.
        If Not Globals.DT.SelectFill(sQRY, "Tmp", ds, sErr) Then
            MsgBox("Error loading templates." & vbCrLf & sErr, MsgBoxStyle.Exclamation, gBrandName)
            cboTemplates.SelectedIndex = 0
            Exit Sub
        End If

        For Each dro As DataRow In ds.Tables("Tmp").Rows
            li = New Common_Objects.ListItem(sNull(dro("Name")), iNull(dro("TemplateID")))
            cboTemplates.Items.Add(li)
        Next

        cboTemplates.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Moves only from SelectState to EditState, and only when the form is not loading and the user
    ''' may edit. InsertState is left alone, so a pending new stage stays an insert.
    ''' </summary>
    Private Sub ChangeState()
        If Not bIsLoading And State = ObjectStates.SelectState And bCanEdit Then
            State = ObjectStates.EditState
            btnSave.Enabled = True
            btnClose.Text = "Cancel"
        End If
    End Sub

    ''' <summary>
    ''' The resets run with bIsLoading set so that their change events do not mark the form as
    ''' edited. Afterwards the state returns to SelectState.
    ''' </summary>
    Private Sub ClearForm()
        bIsLoading = True

        chkSendLetter.Checked = False
        chkSendOnClose.Checked = False
        cboTemplates.SelectedIndex = -1
        chkAssessFine.Checked = False
        chkAutoAssessFine.Checked = False
        nudAutoAssess.Value = 1
        cboAutoAssess.SelectedIndex = 0
        txtFineAmount.Text = ""
        nudFollowUp.Value = 10

        bIsLoading = False
        State = ObjectStates.SelectState
    End Sub

    ''' <summary>
    ''' Without the role, bCanEdit stays False, and that flag blocks edit state, new stages and the
    ''' default-process checkbox.
    ''' </summary>
    Private Sub CheckRoleProperties()
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Master Notification Process", True) Then
            bCanEdit = True
        Else
            tsFileNewNotificationProcess.Enabled = False
            tsEdit.Enabled = False
        End If
    End Sub

    Public Sub MoveStageUp()
        Dim dgr As DataGridViewRow = Nothing
        ' Make sure a stage is selected in the GRID
        If dgMain.SelectedRows.Count > 0 Then
            ' The first row (index 0) cannot move up, so dgr stays Nothing and only the buttons
            ' and state are refreshed.
            If dgMain.GetRowIndex(dgMain.SelectedRows(0)) > 0 Then dgr = dgMain.SelectedRows(0)

            If Not dgr Is Nothing Then
                AdjustOrder(dgr, dgMain, -1)
            End If
            CheckUpDownButtons()
            ChangeState()
        End If
    End Sub

    Public Sub MoveStageDown()
        Dim dgr As DataGridViewRow = Nothing

        ' Make sure a stage is selected in the GRID
        If dgMain.SelectedRows.Count > 0 Then
            Dim iIndex As Int32 = dgMain.GetRowIndex(dgMain.SelectedRows(0))

            ' The last row cannot move down. An index of -1, a row not found in the grid, is also
            ' excluded.
            If iIndex < dgMain.AllRows.Count - 1 And iIndex > -1 Then dgr = dgMain.SelectedRows(0)

            If Not dgr Is Nothing Then
                AdjustOrder(dgMain.SelectedRows(0), dgMain, 1)
            End If
            CheckUpDownButtons()
            ChangeState()
        End If
    End Sub

    Private Sub frmMasterNotificationProcesses_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub frmMasterNotificationProcesses_Load(sender As Object, e As EventArgs) Handles Me.Load
        bIsLoading = True
        ' The role check runs before the tree is built so that bCanEdit is set before any handler
        ' can depend on it.
        CheckRoleProperties()
        NewLoadInitialHeadings()
        ' The group panel of the grid view is hidden each time the form loads.
        CType(dgMain.MainView, DevExpress.XtraGrid.Views.Grid.GridView).OptionsView.ShowGroupPanel = False
        bIsLoading = False
    End Sub

    Private Sub tvMain_BeforeFocusNode(sender As Object, e As DevExpress.XtraTreeList.BeforeFocusNodeEventArgs) Handles tvMain.BeforeFocusNode
        ' Save being enabled stands for unsaved changes. The user is asked before the focus moves
        ' to another node.
        If btnSave.Enabled Then
            If MsgBox("Do you wish to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save?") = MsgBoxResult.Yes Then
                btnSave.PerformClick()
                ' DoEvents lets the save handler and any UI updates it causes finish before focus
                ' leaves the current process.
                Application.DoEvents()
            Else
                ' When the user declines, the default flags in memory are set back so that only
                ' the process with the remembered ID is default. An exception in the loop, such as
                ' a tag of another type, is caught and ignored.
                If mDefaultProcessChanged Then
                    Try
                        For Each node As TreeListNode In tvMain.Nodes(0).Nodes
                            If DirectCast(node.Tag, NotificationProcess).ProcessID = mOriginalDefaultProcess Then
                                DirectCast(node.Tag, NotificationProcess).IsDefaultProcess = True
                            Else
                                DirectCast(node.Tag, NotificationProcess).IsDefaultProcess = False
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                End If
                mDefaultProcessChanged = False
                mOriginalDefaultProcess = 0
            End If
        End If

        btnSave.Enabled = False

        ' Any rename editor that is still open is closed, so the rename does not carry over to the
        ' node that is gaining focus.
        If tvMain.OptionsBehavior.Editable Then
            tvMain.OptionsBehavior.Editable = False
            tvMain.HideEditor()
        End If
    End Sub

    Private Sub tvMain_CellValueChanged(sender As Object, e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles tvMain.CellValueChanged
        Try
            ' The SetValue call below raises this event again, and this exit keeps that second
            ' pass from saving or clearing anything.
            If bManualChange Then
                Exit Sub
            End If
            ' Only edits made through the rename command count, because that command is the only
            ' place that makes the tree editable.
            If Not e.Node Is Nothing AndAlso tvMain.OptionsBehavior.Editable Then
                Dim np As NotificationProcess = Nothing
                Dim bSave As Boolean = False

                ' A non-empty name is saved straight away through the process's own Save. An empty
                ' name, or one that is a single space, restores the previous name when one was
                ' captured.
                If e.Value <> "" AndAlso e.Value <> " " Then
                    If TypeOf (e.Node.Tag) Is NotificationProcess Then
                        np = CType(e.Node.Tag, NotificationProcess)
                        np.ProcessName = e.Value
                        bSave = True
                    End If
                ElseIf mLastValue <> "" Then
                    bManualChange = True
                    e.Node.SetValue(0, mLastValue)
                End If
                mLastValue = ""
                If bSave Then
                    Dim sErr As String = ""
                    If Not np.Save(sErr) Then
                        MessageBox.Show(sErr, gBrandName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Editing is always switched off after one edit, so each rename must go through the
            ' rename command again.
            tvMain.OptionsBehavior.Editable = False
            bManualChange = False
        End Try
    End Sub

    ''' <summary>
    ''' Each focus change clears the current process, the grid and the detail panel first. Only a
    ''' process node loads data back in.
    ''' </summary>
    Private Sub tvMain_SelectedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvMain.FocusedNodeChanged
        chkDefaultProcess.Enabled = False

        curProcess = Nothing

        gbStageDetails.Enabled = False
        dgMain.ClearDG()

        ' Setting bIsLoading here keeps the assignment to chkDefaultProcess.Checked from running
        ' the default-change logic.
        bIsLoading = True

        If Not tvMain.SelectedNode Is Nothing Then
            If TypeOf tvMain.SelectedNode.Tag Is NotificationProcess Then
                curProcess = CType(tvMain.SelectedNode.Tag, NotificationProcess)
                ' The process loads its own stages before the grid is filled, because LoadStages
                ' in this form reads curProcess.Stages. The templates are loaded first so that a
                ' row selected later can be matched against them.
                curProcess.LoadStages()
                chkDefaultProcess.Checked = curProcess.IsDefaultProcess
                LoadTemplates()
                LoadStages()
            End If

            ' Rename and Delete apply only to process nodes, and the default checkbox also needs
            ' edit rights.
            tsEditRename.Enabled = (TypeOf tvMain.SelectedNode.Tag Is NotificationProcess)
            tsEditDelete.Enabled = (TypeOf tvMain.SelectedNode.Tag Is NotificationProcess)
            chkDefaultProcess.Enabled = (TypeOf tvMain.SelectedNode.Tag Is NotificationProcess) AndAlso bCanEdit
        End If

        bIsLoading = False
    End Sub

    Private Sub NewNotificationProcessToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsFileNewNotificationProcess.ItemClick, cmnuNewNotificationProcess.Click
        If Not tvMain.SelectedNode Is Nothing Then
            Dim np As NotificationProcess = New NotificationProcess
            ' InputBox returns an empty string on Cancel, and the check below then adds nothing.
            Dim sInput As String = InputBox("What is the name of this new Notification Process?", "Notification Process Name")
            Dim sErr As String = ""
            Dim child As TreeListNode

            If sInput <> "" Then
                np.ProcessName = sInput

                ' Both branches read a node tag as the type. The root carries 0, so a process
                ' created from the root or from a process node gets type 0.
                If TypeOf tvMain.SelectedNode.Tag Is NotificationProcess Then
                    np.ProcessType = CInt(mHomeNode.Tag)
                Else
                    np.ProcessType = CInt(tvMain.SelectedNode.Tag)
                End If

                ' A failed save exits without showing the error text and adds no node.
                If Not np.Save(sErr) Then Exit Sub

                ' The new node always goes under the root and is focused, which runs the
                ' focus-change handler to load it.
                child = AppendNode(sInput, mHomeNode, np)
                tvMain.SelectedNode = child
            End If
        End If
    End Sub

    Private Sub RenameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles tsEditRename.ItemClick, cmnuRename.Click
        ' Only direct children of the root can be renamed. The current text is captured as
        ' mLastValue for the blank-name check.
        If Not tvMain.SelectedNode Is Nothing AndAlso Not tvMain.SelectedNode.ParentNode Is Nothing AndAlso tvMain.SelectedNode.ParentNode Is mHomeNode Then
            tvMain.OptionsBehavior.Editable = True
            tvMain.ShowEditor()
            mLastValue = tvMain.SelectedNode.GetDisplayText(0)
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmnuDelete.Click, tsEditDelete.ItemClick
        If Not tvMain.SelectedNode Is Nothing AndAlso TypeOf tvMain.SelectedNode.Tag Is NotificationProcess Then
            If MsgBox("Are you sure you want to delete this Notification Process?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim sErr As String = ""
                ' curProcess was set by the focus-change handler for the same selected node.
                ' Success is judged by the error text, so the node is removed only when sErr stays
                ' empty.
                curProcess.Delete(sErr)
                If sErr <> "" Then
                    MessageBox.Show(sErr, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    mHomeNode.Nodes.Remove(tvMain.SelectedNode)
                End If
            End If
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click, tsFileClose.ItemClick
        ' After the optional save, the form always closes with DialogResult.OK, whatever the user
        ' answered.
        If btnSave.Enabled Then
            If MsgBox("Do you wish to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save?") = MsgBoxResult.Yes Then
                btnSave.PerformClick()
                Application.DoEvents()
            End If
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnUpNormal_Click(sender As Object, e As EventArgs) Handles btnUpNormal.Click
        MoveStageUp()
    End Sub

    Private Sub btnDownNormal_Click(sender As Object, e As EventArgs) Handles btnDownNormal.Click
        MoveStageDown()
    End Sub

    ''' <summary>
    ''' Up is enabled when the selected row is not the first, and Down when it is not the last. Both
    ''' are disabled when no row is selected.
    ''' </summary>
    Private Sub CheckUpDownButtons()
        ' Make Up/Down buttons available depending on whether there's another stage above/below
        If dgMain.SelectedRows.Count > 0 Then
            btnUpNormal.Enabled = (dgMain.GetRowIndex(dgMain.SelectedRows(0)) > 0)
            btnDownNormal.Enabled = (dgMain.GetRowIndex(dgMain.SelectedRows(0)) < dgMain.AllRows.Count - 1)
        Else
            btnUpNormal.Enabled = False
            btnDownNormal.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Moves the row by iStep, selects it again, then rebuilds curProcess.Stages in grid order with
    ''' DisplayOrder set to each row's index. For example, rows A, B, C with C moved up become A, C,
    ''' B with orders 0, 1, 2. ReorderStages runs only after every stage has its new order.
    ''' </summary>
    Private Sub AdjustOrder(ByVal dgr As DJDataGridViewRow, ByVal dg As DJDataGridView, ByVal iStep As Integer)
        ' Move the stage within the GRID      
        dg.MoveRow(dgr, iStep)
        dg.ClearSelection()
        If Not dgr Is Nothing Then dg.SelectRow(dgr)

        curProcess.Stages.Clear()

        For i As Integer = 0 To dg.RowCount - 1
            CType(dg.AllRows(i).Tag, NotificationStage).DisplayOrder = i
            curProcess.Stages.Add(CType(dg.AllRows(i).Tag, NotificationStage))
        Next

        curProcess.ReorderStages()
    End Sub

    Private Sub cmnuProcess_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuProcess.Opening
        ' Rename and Delete are offered only when the right-clicked selection is a process node.
        cmnuRename.Enabled = (TypeOf tvMain.SelectedNode.Tag Is NotificationProcess)
        cmnuDelete.Enabled = (TypeOf tvMain.SelectedNode.Tag Is NotificationProcess)
    End Sub

    Private Sub NewStageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewStageToolStripMenuItem.Click
        ' Needs a current process and edit rights. The detail fields are cleared and a new stage
        ' is tied to the process by its ProcessID.
        If Not curProcess Is Nothing And bCanEdit Then
            ClearForm()
            gbStageDetails.Enabled = True
            curStage = New NotificationStage
            curStage.ProcessID = curProcess.ProcessID
            btnSave.Enabled = True
            ' InsertState tells Save to set the new stage's DisplayOrder and to append it to the
            ' collection and the grid.
            State = ObjectStates.InsertState
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule as ChangeState to the checkboxes, the fine text and the two combos, so
    ''' a change counts only in SelectState, when not loading and with edit rights.
    ''' </summary>
    Private Sub Form_CheckedChanged(sender As Object, e As EventArgs) Handles txtFineAmount.TextChanged, chkSendOnClose.CheckedChanged, chkSendLetter.CheckedChanged, chkAutoAssessFine.CheckedChanged, chkAllowUserOverride.CheckedChanged, chkAssessFine.CheckedChanged, cboTemplates.SelectedIndexChanged, cboAutoAssess.SelectedIndexChanged
        If Not bIsLoading And State = ObjectStates.SelectState And bCanEdit Then
            btnSave.Enabled = True
            btnClose.Text = "Cancel"
            State = ObjectStates.EditState
        End If
    End Sub

    ''' <summary>
    ''' The numeric editors follow the same rule as the other detail controls.
    ''' </summary>
    Private Sub nudFollowUp_EditValueChanged(sender As Object, e As EventArgs) Handles nudFollowUp.EditValueChanged, nudAutoAssess.EditValueChanged
        If Not bIsLoading And State = ObjectStates.SelectState And bCanEdit Then
            btnSave.Enabled = True
            btnClose.Text = "Cancel"
            State = ObjectStates.EditState
        End If
    End Sub

    Private Sub chkSendLetter_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendLetter.CheckedChanged
        ' A template and the send-on-close option apply only when a letter is sent.
        cboTemplates.Enabled = chkSendLetter.Checked
        chkSendOnClose.Enabled = chkSendLetter.Checked
    End Sub

    Private Sub chkAssessFine_CheckedChanged(sender As Object, e As EventArgs) Handles chkAssessFine.CheckedChanged
        chkAutoAssessFine.Enabled = chkAssessFine.Checked
    End Sub

    Private Sub chkAutoAssessFine_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoAssessFine.CheckedChanged
        nudAutoAssess.Enabled = chkAutoAssessFine.Checked
        cboAutoAssess.Enabled = chkAutoAssessFine.Checked
    End Sub

    ''' <summary>
    ''' Keeps the frequency item texts matching the number: a value of 1 drops a trailing "s" from
    ''' each item, and any other value adds one. For example, "Days" becomes "Day" at 1 and goes
    ''' back to "Days" at 2.
    ''' </summary>
    Private Sub nudAutoAssess_ValueChanged(sender As Object, e As EventArgs) Handles nudAutoAssess.ValueChanged
        If nudAutoAssess.Value = 1 Then
            For i As Integer = 0 To cboAutoAssess.Items.Count - 1
                If cboAutoAssess.Items(i).ToString.EndsWith("s") Then
                    cboAutoAssess.Items(i) = cboAutoAssess.Items(i).ToString.Substring(0, cboAutoAssess.Items(i).ToString.Length - 1)
                End If
            Next
        Else
            For i As Integer = 0 To cboAutoAssess.Items.Count - 1
                If Not cboAutoAssess.Items(i).ToString.EndsWith("s") Then
                    cboAutoAssess.Items(i) &= "s"
                End If
            Next
        End If
        cboAutoAssess.Refresh()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim sErr As String = ""
        Try
            ' Save the Notification Process if it has any unsaved changes
            If Not curProcess Is Nothing AndAlso curProcess.HasChanges Then
                curProcess.Save(sErr)
            End If

            ' After a save nothing is left for a later discard to restore as default.
            mDefaultProcessChanged = False
            mOriginalDefaultProcess = 0

            ' Save the Notification Stage
            If Not curStage Is Nothing Then
                With curStage
                    .SendLetter = chkSendLetter.Checked
                    .SendOnClose = chkSendOnClose.Checked
                    If Not cboTemplates.SelectedItem Is Nothing Then
                        ' Only an item value above 0 is stored as a template. The "[none]" item,
                        ' or no selection, stores ID 0 with an empty name.
                        If CType(cboTemplates.SelectedItem, ListItem).Value > 0 Then
                            .TemplateID = CType(cboTemplates.SelectedItem, ListItem).Value
                            .TemplateName = CType(cboTemplates.SelectedItem, ListItem).Text
                        Else
                            .TemplateID = 0
                            .TemplateName = ""
                        End If
                    Else
                        .TemplateID = 0
                        .TemplateName = ""
                    End If
                    .AssessFine = chkAssessFine.Checked
                    .FineAmount = txtFineAmount.Text
                    ' The auto-assess fields keep their values only when both fine options are
                    ' checked. Otherwise they are stored as 0 and -1, and row selection puts the
                    ' controls back to 1 and the first frequency.
                    If .AssessFine Then
                        .AutoAssessFine = chkAutoAssessFine.Checked
                        If .AutoAssessFine Then
                            .AutoAssessNum = CInt(nudAutoAssess.Value)
                            ' The frequency is stored as the combo index, and row selection writes
                            ' it straight back as SelectedIndex.
                            .AutoAssessFreq = cboAutoAssess.SelectedIndex
                        Else
                            .AutoAssessNum = 0
                            .AutoAssessFreq = -1
                        End If
                    Else
                        .AutoAssessFine = False
                        .AutoAssessNum = 0
                        .AutoAssessFreq = -1
                    End If
                    .FollowUpDays = CInt(nudFollowUp.Value)
                    .AllowUserOverride = chkAllowUserOverride.Checked
                    If State = ObjectStates.InsertState Then
                        ' A new stage is ordered after the existing rows. With three rows, for
                        ' example, it gets DisplayOrder 3.
                        .DisplayOrder = dgMain.RowCount
                    End If
                    sErr = ""
                    .Save(sErr)
                End With

                ' On a save error the state and the Save button are left unchanged, so the user
                ' can correct the fields and try again.
                If sErr <> "" Then Exit Sub

                Dim dgr As DJDataGridViewRow = Nothing

                If State = ObjectStates.InsertState Then
                    ' Add the new stage to the DG 
                    curProcess.Stages.Add(curStage)

                    dgr = New DJDataGridViewRow()
                    dgr.Tag = curStage
                    ' The row is built as LoadStages builds it: the two boxes as Booleans, an
                    ' escalating fine list formatted part by part.
                    dgr.CreateCells(dgMain, curStage.SendLetter, curStage.TemplateName, curStage.FollowUpDays, String.Join(";", Array.ConvertAll(Of String, String)(curStage.FineAmount.Split(";"c), Function(s) Functions.FormatCurrency(s, , , , , "$"))), curStage.AssessFine)
                    dgMain.SetProperties()
                End If

                If Not dgr Is Nothing Then dgMain.SelectRow(dgr)

                State = ObjectStates.SelectState
                btnSave.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the detail panel from the selected row's stage and makes it curStage, so that Save
    ''' updates that stage in place.
    ''' </summary>
    Private Sub dgMain_CellClick(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        If Not dgMain Is Nothing AndAlso Not dgMain.SelectedRows Is Nothing AndAlso dgMain.SelectedRows.Count > 0 Then
            Dim dgr As DataGridViewRow = dgMain.SelectedRows(0)
            Dim stage As NotificationStage = Nothing

            tsEditRename.Enabled = (TypeOf tvMain.SelectedNode.Tag Is NotificationProcess)
            tsEditDelete.Enabled = (TypeOf tvMain.SelectedNode.Tag Is NotificationProcess)

            Dim iIndex As Integer = dgMain.GetRowIndex(dgr)

            ' ClearForm leaves the template combo at -1. If the stage's template ID matches no
            ' item, the combo stays with nothing selected.
            ClearForm()
            If Not dgr Is Nothing Then
                stage = CType(dgr.Tag, NotificationStage)
                curStage = stage

                If Not stage Is Nothing Then
                    ' bIsLoading is set again because ClearForm turned it off, and these
                    ' assignments must not count as edits.
                    bIsLoading = True
                    gbStageDetails.Enabled = True
                    chkSendLetter.Checked = stage.SendLetter
                    If stage.TemplateID > 0 Then
                        For i As Int32 = 1 To cboTemplates.Items.Count - 1
                            If CType(cboTemplates.Items(i), ListItem).Value = stage.TemplateID Then
                                cboTemplates.SelectedIndex = i
                                Exit For
                            End If
                        Next
                    Else
                        cboTemplates.SelectedIndex = 0
                    End If
                    chkSendOnClose.Checked = stage.SendOnClose
                    chkAssessFine.Checked = stage.AssessFine
                    If chkAssessFine.Checked Then
                        chkAutoAssessFine.Checked = stage.AutoAssessFine
                        If chkAutoAssessFine.Checked Then
                            ' The saved count and frequency are restored only when both fine
                            ' checkboxes end up checked. Otherwise the controls return to 1 and
                            ' the first frequency.
                            nudAutoAssess.Value = stage.AutoAssessNum
                            cboAutoAssess.SelectedIndex = stage.AutoAssessFreq
                        Else
                            nudAutoAssess.Value = 1
                            cboAutoAssess.SelectedIndex = 0
                        End If
                    Else
                        chkAutoAssessFine.Checked = False
                        nudAutoAssess.Value = 1
                        cboAutoAssess.SelectedIndex = 0
                    End If
                    txtFineAmount.Text = stage.FineAmount
                    nudFollowUp.Value = stage.FollowUpDays
                    chkAllowUserOverride.Checked = stage.AllowUserOverride
                    bIsLoading = False
                End If
            Else
                curStage = Nothing
                gbStageDetails.Enabled = False
            End If

            ' Viewing a row leaves nothing to save. The move buttons follow the row's position, as
            ' in CheckUpDownButtons.
            btnSave.Enabled = False
            btnUpNormal.Enabled = (iIndex > 0)
            btnDownNormal.Enabled = (iIndex < dgMain.AllRows.Count - 1)
        End If
    End Sub

    Private Sub DeleteStageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteStageToolStripMenuItem.Click
        If dgMain.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to delete this stage?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim dgr As DataGridViewRow = dgMain.SelectedRows(0)
                Dim stage As NotificationStage = CType(dgr.Tag, NotificationStage)
                Dim sErr As String = ""

                ' The stage is deleted before it is removed from the collection and its row
                ' removed.
                stage.Delete(sErr)
                ' When the delete reports an error, the stage stays in the collection and its row
                ' stays in the grid.
                If sErr <> "" Then
                    MsgBox(sErr, MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If
                curProcess.Stages.Remove(stage)
                ' The remaining stages are reordered once the deleted stage is no longer in the
                ' collection.
                curProcess.ReorderStages()
                dgMain.RemoveRow(dgr)
            End If
        End If
    End Sub

    Private Sub frmMasterNotificationProcesses_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub MoveUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveUpToolStripMenuItem.Click
        MoveStageUp()
    End Sub

    Private Sub MoveDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveDownToolStripMenuItem.Click
        MoveStageDown()
    End Sub

    Private Sub chkDefaultProcess_CheckedChanged(sender As Object, e As EventArgs) Handles chkDefaultProcess.CheckedChanged
        Try
            If Not bIsLoading Then
                ' Before the current process takes the default, the process that was default is
                ' recorded. If none was, mDefaultProcessChanged stays False and a declined save
                ' has nothing to restore.
                If chkDefaultProcess.Checked Then
                    Try
                        For Each node As TreeListNode In tvMain.Nodes(0).Nodes
                            If DirectCast(node.Tag, NotificationProcess).IsDefaultProcess Then
                                mDefaultProcessChanged = True
                                mOriginalDefaultProcess = DirectCast(node.Tag, NotificationProcess).ProcessID
                                Exit For
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                End If

                If Not curProcess Is Nothing Then
                    curProcess.IsDefaultProcess = chkDefaultProcess.Checked
                    ' Clearing the flag on every sibling keeps at most one process marked default
                    ' in memory. The change is written only when Save runs.
                    If chkDefaultProcess.Checked Then
                        For Each node As TreeListNode In tvMain.SelectedNode.ParentNode.Nodes
                            If node.Tag IsNot curProcess Then
                                DirectCast(node.Tag, NotificationProcess).IsDefaultProcess = False
                            End If
                        Next
                    End If
                End If
                ' Save is enabled directly, without going through State, so declining to save on a
                ' focus change runs the rollback above.
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
        End Try
    End Sub

    Private Sub btnClose_Disposed(sender As Object, e As EventArgs) Handles btnClose.Disposed

    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        ' The help icon passes itself as the sender to the tooltip helper.
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
