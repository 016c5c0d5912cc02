' Edits delinquency processes and their ordered stages. The tree tvMain has one root heading whose
' process nodes are loaded on first expansion and sorted by a hidden order column. Focusing a
' process node loads its stages into dgMain, and each grid row carries its DelinquencyStage in
' Tag. Process actions (new, edit, delete, copy, reorder) write to storage at once. Stage add,
' edit and reorder only set State to Changed and enable btnSave, and btnSave_Click then writes
' every row with its position as DisplayOrder. btnSave.Enabled doubles as the unsaved-changes flag
' that the focus-change and closing prompts check.
Imports System.Reflection
Imports Common_Objects
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports ControlsLib
Imports AlmeVo
Imports ThemeTools
Imports ToolTips
Imports AlmeVo.Enums

Public Class frmDelinquencyProcess
    ''' <summary>
    ''' Starts True and becomes False once the first focus change or branch expansion finishes.
    ''' While it is True, ChangeState and Form_CheckedChanged ignore edits, so building the tree or
    ''' grid in code does not mark the form as changed.
    ''' </summary>
    Dim bIsLoading As Boolean = True
    ''' <summary>
    ''' The process whose stages are in dgMain. FocusedNodeChanged sets it from the focused node's
    ''' Tag, or sets it to Nothing when that node is not a process. Rename, DeleteProcess, the copy
    ''' handlers and the stage handlers all act on it.
    ''' </summary>
    Private curProcess As DelinquencyProcess
    Private curStage As DelinquencyStage

    ''' <summary>
    ''' Loaded means the grid matches storage and Changed means there are unsaved stage edits. Every
    ''' place that sets it also sets btnSave.Enabled to match, and FormClosing reads only the
    ''' button.
    ''' </summary>
    Private State As ObjectStates = ObjectStates.Loaded
    Private mClientID As Integer = 0

    ''' <summary>
    ''' Passed unchanged into every frmDelinquencyStage dialog this form opens.
    ''' </summary>
    Private mUseiColligo As Boolean = False

    ''' <summary>
    ''' InitializeComponent has to run first because it creates the controls. The two arguments are
    ''' only stored here.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer, ByVal bUseiColligo As Boolean)
        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID
        mUseiColligo = bUseiColligo
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from nothing: it binds a fresh two-column table, clears all nodes,
    ''' adds the single root heading and, if processes exist, a placeholder child. Both form load
    ''' and the process copy handler use it.
    ''' </summary>
    Private Sub LoadInitialHeadings()
        ' Every method in this form has the same wrapper: Enter, a Stopwatch, Fault plus rethrow
        ' in Catch, and a Finally that logs the elapsed milliseconds under one category text.
        ' Timing is therefore logged even when the body throws.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Dim xSQL As String = ""
            Dim xErr As String = ""
            Dim iTotalProcesses As Integer = 0
            tvMain.OptionsBehavior.Editable = False

            ' Column 0 ("Data") holds the caption and column 1 ("Index") holds the sort key.
            ' SetValue(0, …) and SetValue(1, …) on nodes throughout this form depend on this
            ' order.
            Dim tblProcesses As New DataTable("Source")
            tblProcesses.Columns.Add("Data", GetType(String))
            tblProcesses.Columns.Add("Index", GetType(Integer))
            tvMain.DataSource = tblProcesses

            ' Hides the Index column and sorts ascending on its value, so sibling process nodes
            ' appear in ProcessOrder order. The move up/down handlers reorder nodes only by
            ' changing column 1.
            For Each ti As TreeListColumn In tvMain.Columns
                If ti.FieldName = "Index" Then
                    ti.Visible = False
                    ti.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
                    ti.SortOrder = SortOrder.Ascending
                End If
            Next
            tvMain.Nodes.Clear()
            Dim parNode As TreeListNode

            ' The root's Tag of 1 is the process type. BeforeExpand passes it to
            ' LoadNotificationProcesses, and NewNotificationProcess copies it into the ProcessType
            ' of new processes created under the root.
            parNode = tvMain.AppendNode("DELINQUENCY PROCESSES", -1)
            parNode.SetValue(0, "DELINQUENCY PROCESSES")
            parNode.SetValue(1, -1)
            parNode.Tag = 1
            iTotalProcesses = 0
            ' The second argument, 1, matches the root's Tag, so the count refers to the same
            ' process type that BeforeExpand later loads.
            xSQL = "EXEC GetCountNotificationProcesses '', 1"

            Globals.DT.SelectScalarInteger(xSQL, iTotalProcesses, xErr)
            ' The placeholder is added only when the count is above zero. With zero processes the
            ' root shows no expander and BeforeExpand finds nothing to replace.
            If iTotalProcesses > 0 Then
                CreateDummyNode(parNode.Id)
            End If
            ' Expanding here raises BeforeExpand, which replaces the placeholder with the real
            ' process nodes. Processes are therefore loaded during form load rather than on the
            ' user's first click.
            parNode.Expanded = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Adds one grid row per stage in curProcess.Stages, in list order. Callers clear the grid and
    ''' call curProcess.LoadStages first, as FocusedNodeChanged and btnSave_Click do.
    ''' </summary>
    Private Sub LoadStages()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If curProcess IsNot Nothing Then
                ' Stage list order and grid row order are kept equal. The up/down, delete, add and
                ' save handlers all depend on row index matching list index.
                For Each oDS As DelinquencyStage In curProcess.Stages
                    Dim dgr As New DJDataGridViewRow()
                    ' The stage object rides in the row's Tag. Save, edit, copy, delete and move
                    ' all read the stage back from here rather than from the cells.
                    dgr.Tag = oDS
                    dgr.CreateCells(dgMain, CreateDGRArray(oDS))
                Next
            End If
            ' Clearing the selection raises SelectionChanged with nothing selected, which leaves
            ' both move buttons disabled until the user picks a row.
            dgMain.ClearSelection()
            dgMain.SetProperties()
            dgMain.DisableSorting()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the 11 cell values for one row: name, code, template, follow-up days, then seven
    ''' flags. They map by position to the grid columns in the same order mniEditDS_Click writes
    ''' them by column index, so adding a column means changing both places.
    ''' </summary>
    Private Function CreateDGRArray(ByVal ds As Common_Objects.DelinquencyStage) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {ds}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Dim alData As New ArrayList()

            alData.Add(ds.StageName)
            alData.Add(ds.StageCode)
            alData.Add(ds.TemplateName)
            alData.Add(ds.FollowUpDays)
            ' Each flag passes through IIf so the cell receives a boxed True or False for its
            ' check-box column.
            alData.Add(IIf(ds.AssessFine = True, True, False))
            alData.Add(IIf(ds.SendLetter = True, True, False))
            alData.Add(IIf(ds.SendStatement = True, True, False))
            alData.Add(IIf(ds.IncludeCoupon = True, True, False))
            alData.Add(IIf(ds.ShowOnReports = True, True, False))
            alData.Add(IIf(ds.DoNotAcceptPayment = True, True, False))
            alData.Add(IIf(ds.DoNotAllowWebLogin = True, True, False))

            ' ToArray(GetType(Object)) produces the Object() that CreateCells takes.
            Return alData.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>
    ''' Creates and stores a new process from the settings dialog. Nothing happens when no node is
    ''' selected or the dialog is cancelled.
    ''' </summary>
    Private Sub NewNotificationProcess()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If tvMain.SelectedNode IsNot Nothing Then
                Dim np As New DelinquencyProcess()

                Dim xName As String = ""
                ' Defaults for a new process: blank name, 10 days, zero minimum and maximum
                ' balance, not grouped, not single-step, fees combined.
                Dim xDays As Integer = 10
                Dim xMin As Decimal = 0
                Dim xMax As Decimal = 0
                Dim bGroup As Boolean = False
                Dim bSingle As Boolean = False
                Dim bCombineFees As Boolean = True

                Dim frm As New frmDelProcess(xName, xDays, bGroup, xMin, xMax, False, bCombineFees)

                If frm.ShowDialog = DialogResult.OK Then
                    xName = frm.ProcessName
                    xDays = frm.NumberOfDays
                    bGroup = frm.GroupTransactions
                    xMin = frm.MinimumBalance
                    xMax = frm.MaximumBalance
                    bSingle = frm.SingleStepProcess
                    bCombineFees = frm.CombineFees

                    Dim xErr As String = ""
                    Dim parNode As TreeListNode
                    ' If a process is selected, the new one becomes its sibling under the same
                    ' parent. If the root is selected, the new one becomes the root's child. In
                    ' both cases ProcessType comes from the parent node's Tag, which is 1 under
                    ' the root.
                    If TypeOf (tvMain.SelectedNode.Tag) Is DelinquencyProcess Then
                        np.ProcessType = tvMain.SelectedNode.ParentNode.Tag
                        parNode = tvMain.SelectedNode.ParentNode
                    Else
                        np.ProcessType = tvMain.SelectedNode.Tag
                        parNode = tvMain.SelectedNode
                    End If

                    ' The node is appended first. Its visible caption is then set from xName by
                    ' SetValue(0, xName) further down.
                    Dim addNode As TreeListNode = tvMain.AppendNode(np.ProcessName, parNode.Id)
                    np.ProcessName = xName
                    np.DaysToStartProcess = xDays
                    np.MinimumBalance = xMin
                    np.MaximumBalance = xMax
                    np.GroupTransactions = bGroup
                    np.SingleStepProcess = bSingle
                    np.CombineFees = bCombineFees
                    addNode.SetValue(0, xName)
                    addNode.Tag = np

                    ' The process is written to storage at once. State and btnSave are not
                    ' involved, because only stage edits wait for Save.
                    np.Save(xErr)
                    parNode.Expanded = True

                    ' Selecting the new node raises FocusedNodeChanged, which loads its stages
                    ' into the grid. BeginSort/EndSort then reapply the Index-column order.
                    tvMain.SelectedNode = addNode
                    tvMain.BeginSort()
                    tvMain.EndSort()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Edits all settings of the selected process, not only its name. It acts only on process nodes
    ''' and relies on curProcess being that node's process, which FocusedNodeChanged sets.
    ''' </summary>
    Private Sub Rename()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If tvMain.SelectedNode IsNot Nothing Then
                If TypeOf (tvMain.SelectedNode.Tag) Is DelinquencyProcess Then
                    ' The dialog opens with the process's current values, so pressing OK without
                    ' changes writes the same values back.
                    Dim frm As New frmDelProcess(curProcess.ProcessName, curProcess.DaysToStartProcess, curProcess.GroupTransactions, _
                                                 curProcess.MinimumBalance, curProcess.MaximumBalance, CBool(curProcess.SingleStepProcess), _
                                                 curProcess.CombineFees)
                    Dim xName As String = ""
                    Dim xDays As Integer = 0
                    Dim xMin As Decimal = 0
                    Dim xMax As Decimal = 0
                    Dim bGroup As Boolean = False
                    Dim bSingle As Boolean = False
                    Dim bCombineFees As Boolean = True

                    If frm.ShowDialog = DialogResult.OK Then
                        xName = frm.ProcessName
                        xDays = frm.NumberOfDays
                        xMin = frm.MinimumBalance
                        xMax = frm.MaximumBalance
                        bGroup = frm.GroupTransactions
                        bSingle = frm.SingleStepProcess
                        bCombineFees = frm.CombineFees

                        Dim xErr As String = ""
                        ' The node is captured before saving so its caption can be refreshed to
                        ' the new name afterwards.
                        Dim t As TreeListNode = tvMain.SelectedNode
                        curProcess.ProcessName = xName
                        curProcess.DaysToStartProcess = xDays
                        curProcess.MinimumBalance = xMin
                        curProcess.MaximumBalance = xMax
                        curProcess.GroupTransactions = bGroup
                        curProcess.SingleStepProcess = bSingle
                        curProcess.CombineFees = bCombineFees
                        ' The process is saved straight away. The tree caption is then updated and
                        ' the node reselected.
                        curProcess.Save(xErr)
                        t.SetValue(0, xName)
                        tvMain.SelectedNode = t
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected process only after three checks pass: the node is a process, the user
    ''' answers Yes, and no delinquency items are still attached. The inner Try turns any failure
    ''' into a message box, so the handler does not throw and the node stays in the tree.
    ''' </summary>
    Private Sub DeleteProcess()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Try
                If tvMain.SelectedNode IsNot Nothing Then
                    If TypeOf (tvMain.SelectedNode.Tag) Is DelinquencyProcess Then
                        Dim xDel As String = "Are you sure you want to delete this Delinquency Process?"
                        If MsgBox(xDel, MsgBoxStyle.Question + vbYesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                            Dim xErr As String = ""
                            ' Stops before deleting when DoIStillHaveAnyDelinquencyItems returns
                            ' True.
                            If curProcess.DoIStillHaveAnyDelinquencyItems(xErr) Then
                                MsgBox("This Process cannot be deleted because there are Delinquency items still attached to it.", vbExclamation, AlmeVo.Globals.gBrandName)
                                Return
                            End If

                            curProcess.Delete(xErr)
                            ' A non-empty xErr means the delete failed. The tree is left untouched
                            ' and only the message is shown.
                            If xErr <> "" Then
                                MsgBox(xErr, vbExclamation, AlmeVo.Globals.gBrandName)
                                Return
                            End If

                            ' The unsaved flag is cleared and Save disabled because any pending
                            ' stage edits belonged to the removed process. The node is removed
                            ' only after the storage delete has reported no error.
                            State = ObjectStates.Loaded
                            btnSave.Enabled = False
                            tvMain.SelectedNode.ParentNode.Nodes.Remove(tvMain.SelectedNode)
                        End If
                    End If
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                MsgBox(ex.Message, vbExclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first selected stage from storage and from the grid. The form is also marked
    ''' Changed, because the remaining stages' DisplayOrder values are rewritten only when
    ''' btnSave_Click runs.
    ''' </summary>
    Private Sub DeleteStage()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Try
                If dgMain.SelectedRows.Count > 0 Then
                    Dim xDel As String = "Are you sure you want to delete this stage?"
                    If MsgBox(xDel, MsgBoxStyle.Question + vbYesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                        Dim dgr As DJDataGridViewRow = dgMain.SelectedRows(0)
                        Dim d As DelinquencyStage = dgr.Tag

                        Dim xErr As String = ""
                        ' Stops before deleting when IsAnythingStillAttachedToMe returns True.
                        If d.IsAnythingStillAttachedToMe(xErr) Then
                            MsgBox("This Process cannot be deleted because there are Delinquency Stages still attached to it.", vbExclamation, AlmeVo.Globals.gBrandName)
                            Return
                        End If

                        ' The stage is taken out of Stages before ReorderStages so renumbering
                        ' covers only the stages that remain. The grid row is then removed so the
                        ' list and the grid stay aligned.
                        curProcess.Stages.Remove(d)
                        curProcess.ReorderStages()
                        d.Delete(xErr)
                        dgMain.RemoveRow(dgr)
                        btnSave.Enabled = True
                        State = ObjectStates.Changed
                    End If
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                MsgBox(ex.Message, vbExclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a form shown with ShowDialog, which raises FormClosing and its
    ''' unsaved-changes prompt. Both close buttons route through here.
    ''' </summary>
    Private Sub CloseUp()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    Private Sub AdjustOrder(ByVal dg As DataGridView)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {dg}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' The first edit after a load switches State from Loaded to Changed and enables Save. Later
    ''' calls do nothing, and calls made while bIsLoading is True are ignored.
    ''' </summary>
    Private Sub ChangeState()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If bIsLoading = False And State = ObjectStates.Loaded Then
                State = ObjectStates.Changed
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Appends a child captioned DUMMYNODE under parID so the parent shows an expander before its
    ''' real children exist. BeforeExpand recognises it by that caption when it is a root's only
    ''' child.
    ''' </summary>
    Public Function CreateDummyNode(ByVal parID As Integer) As TreeListNode
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {parID}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Dim parNode As TreeListNode
            parNode = tvMain.AppendNode("DUMMYNODE", parID)
            parNode.SetValue(0, "DUMMYNODE")
            Return parNode

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Function

    ''' <summary>
    ''' Treats btnSave.Enabled as the unsaved-changes flag. Yes runs the save through PerformClick
    ''' and cancels closing if the button is still enabled afterwards, which happens when validation
    ''' or a stage save fails. No closes without saving, and Cancel keeps the form open.
    ''' </summary>
    Private Sub frmDelinquencyProcess_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If btnSave.Enabled = True Then
                Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Save Changes")
                    Case MsgBoxResult.Yes
                        btnSave.PerformClick()
                        If btnSave.Enabled = True Then e.Cancel = True
                    Case MsgBoxResult.No
                        Exit Sub
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                        Exit Sub
                End Select
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub


    ''' <summary>
    ''' Builds the tree here, after the controls exist. DisableSorting keeps grid rows in stage
    ''' order, since row position becomes DisplayOrder on save.
    ''' </summary>
    Private Sub frmDelinquencyProcesses_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            LoadInitialHeadings()
            dgMain.DisableSorting()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Fires before focus moves. On Yes, the save therefore runs while SelectedNode is still the
    ''' node being left, and btnSave_Click reads that node to reload curProcess. On No, the flag is
    ''' cleared and FocusedNodeChanged rebuilds the grid for the new node.
    ''' </summary>
    Private Sub tvMain_BeforeFocusNode(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.BeforeFocusNodeEventArgs) Handles tvMain.BeforeFocusNode
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If State <> ObjectStates.Loaded Then
                If MsgBox("Do you wish to save your changes?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Save") = MsgBoxResult.Yes Then
                    btnSave.PerformClick()
                Else
                    State = ObjectStates.Loaded
                    btnSave.Enabled = False
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    Private Sub tvMain_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvMain.TextChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Loads a root's processes on expansion, but only while the placeholder is its single child.
    ''' Each tree build therefore loads each root once. bIsLoading is held True while the nodes are
    ''' built.
    ''' </summary>
    Private Sub tvMain_NodeExpandedChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.BeforeExpandEventArgs) Handles tvMain.BeforeExpand
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Dim dst As New DataSet
            Dim xSQL As String = ""
            Dim xErr As String = ""
            bIsLoading = True
            If e.Node IsNot Nothing Then
                ' Three conditions must hold: the node is a root, it has exactly one child, and
                ' that child's caption is DUMMYNODE. Later expansions fail this test and only show
                ' the nodes already loaded.
                If e.Node.ParentNode Is Nothing AndAlso e.Node.Nodes.Count = 1 AndAlso e.Node.Nodes(0).GetValue(0) = "DUMMYNODE" Then
                    e.Node.Nodes.Clear()
                    ' The root's Tag is converted to the procedure argument through iNull. Under
                    ' the DELINQUENCY PROCESSES root that Tag is 1.
                    xSQL = "EXEC LoadNotificationProcesses " & xNullFunctions.iNull(e.Node.Tag, 1, True)
                    Globals.DT.SelectFill(xSQL, "NP", dst, xErr)
                    Dim iCounter As Integer = 0
                    ' Rows are taken in ascending ProcessOrder, so iCounter is each row's position
                    ' in that order.
                    For Each dr As DataRow In dst.Tables("NP").Select("", "ProcessOrder ASC")
                        Dim oStage As New DelinquencyProcess(dr)
                        Dim np As TreeListNode = tvMain.AppendNode(oStage.ProcessName, e.Node.Id)
                        np.SetValue(0, oStage.ProcessName)
                        ' A zero order is replaced by the row's position. Sorted orders 0,0,5
                        ' become 0,1,5, and three zeros become 0,1,2. The change lives only in the
                        ' node and the object and is not saved here.
                        If oStage.ProcessOrder = 0 Then
                            oStage.ProcessOrder = iCounter
                        End If
                        ' Column 1 is the hidden sort key, so this value decides where the node
                        ' sits among its siblings.
                        np.SetValue(1, oStage.ProcessOrder)
                        np.Tag = oStage
                        iCounter += 1
                    Next
                End If
            End If
            bIsLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar entry point. It shares NewNotificationProcess with the context-menu item below.
    ''' </summary>
    Private Sub bbiNewNotificationProcess_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiNewNotificationProcess.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            NewNotificationProcess()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Context-menu entry point for the same new-process routine as the toolbar button.
    ''' </summary>
    Private Sub NewNotificationProcessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuNewDelinquencyProcess.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            NewNotificationProcess()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar entry point for Rename. The context-menu item below calls the same method.
    ''' </summary>
    Private Sub bbiRename_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiRename.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Rename()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Context-menu entry point for Rename.
    ''' </summary>
    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuRename.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Rename()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Context-menu entry point for DeleteProcess. The toolbar button below calls the same method.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuDelete.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            DeleteProcess()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar entry point for DeleteProcess.
    ''' </summary>
    Private Sub bbiDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            DeleteProcess()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Close button. CloseUp sets DialogResult, which triggers FormClosing and its save prompt.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            CloseUp()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar close, routed through the same CloseUp path as the button.
    ''' </summary>
    Private Sub bbiClose_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiClose.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            CloseUp()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected stage up one place in both the grid and curProcess.Stages. For rows A,B,C
    ''' with C selected (index 2), iNewPos is 1 and both become A,C,B before ReorderStages runs.
    ''' Only ChangeState records the move, so the new order reaches storage when Save runs.
    ''' </summary>
    Private Sub btnUpNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpNormal.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If dgMain.SelectedRows.Count > 0 Then
                ' The first row (index 0) cannot move up.
                If dgMain.AllRows.IndexOf(dgMain.SelectedRows(0)) > 0 Then
                    Dim dgr As DJDataGridViewRow = dgMain.SelectedRows(0)
                    Dim iNewPos As Integer = dgMain.AllRows.IndexOf(dgMain.SelectedRows(0)) - 1
                    dgMain.MoveRow(dgr, -1)
                    ChangeState()
                    ' Remove followed by Insert at the grid index relies on Stages being in the
                    ' same order as the grid rows.
                    curProcess.Stages.Remove(dgr.Tag)
                    curProcess.Stages.Insert(iNewPos, dgr.Tag)
                    curProcess.ReorderStages()
                    ' Reselecting the moved row raises SelectionChanged, which recomputes which
                    ' move buttons apply at its new position.
                    dgMain.ClearSelection()
                    dgMain.SelectRow(dgr)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnUpNormal_Click. For rows A,B,C with A selected (index 0), iNewPos is 1 and both
    ''' the grid and Stages become B,A,C.
    ''' </summary>
    Private Sub btnDownNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownNormal.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If dgMain.SelectedRows.Count > 0 Then
                If dgMain.AllRows.IndexOf(dgMain.SelectedRows(0)) < dgMain.AllRows.Count Then
                    Dim dgr As DJDataGridViewRow = dgMain.SelectedRows(0)
                    Dim iNewPos As Integer = dgMain.AllRows.IndexOf(dgMain.SelectedRows(0)) + 1
                    dgMain.MoveRow(dgr, 1)
                    ChangeState()
                    curProcess.Stages.Remove(dgr.Tag)
                    curProcess.Stages.Insert(iNewPos, dgr.Tag)
                    curProcess.ReorderStages()
                    dgMain.ClearSelection()
                    dgMain.SelectRow(dgr)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Turns all process items off, then enables rename, delete and copy only for nodes that have a
    ''' parent, so the root cannot be edited. The move items show by position: with three siblings,
    ''' index 0 shows only Down, index 1 shows both, and index 2 shows only Up. A lone process shows
    ''' neither.
    ''' </summary>
    Private Sub cmnuProcess_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuProcess.Opening
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            cmnuRename.Enabled = False
            cmnuDelete.Enabled = False
            mniCopyProcess.Enabled = False
            MoveProcessUpRaisePriorityToolStripMenuItem.Visible = False
            MoveProcessDownLowerPriorityToolStripMenuItem.Visible = False

            If tvMain.SelectedNode IsNot Nothing Then
                If tvMain.SelectedNode.ParentNode IsNot Nothing Then
                    cmnuRename.Enabled = True
                    cmnuDelete.Enabled = True
                    mniCopyProcess.Enabled = True

                    If tvMain.SelectedNode.ParentNode.Nodes.IndexOf(tvMain.SelectedNode) <> 0 Then MoveProcessUpRaisePriorityToolStripMenuItem.Visible = True
                    If tvMain.SelectedNode.ParentNode.Nodes.IndexOf(tvMain.SelectedNode) <> tvMain.SelectedNode.ParentNode.Nodes.Count - 1 Then MoveProcessDownLowerPriorityToolStripMenuItem.Visible = True
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same enable rule to the toolbar items: on only when a non-root node is selected.
    ''' It does not touch the move items.
    ''' </summary>
    Private Sub EditToolStripMenuItem_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            bbiRename.Enabled = False
            bbiDelete.Enabled = False
            mniCopyProcess.Enabled = False

            If tvMain.SelectedNode IsNot Nothing Then
                If tvMain.SelectedNode.ParentNode IsNot Nothing Then
                    bbiRename.Enabled = True
                    bbiDelete.Enabled = True
                    mniCopyProcess.Enabled = True
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a stage only when a process is focused. The new stage is not written to storage here.
    ''' It stays in memory until btnSave_Click saves every row, which is why Save is enabled and
    ''' State set to Changed.
    ''' </summary>
    Private Sub NewStageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewStageToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If curProcess IsNot Nothing Then
                Dim ds As New DelinquencyStage
                ds.ProcessID = curProcess.ProcessID

                Dim frm As New frmDelinquencyStage(ds, DelinquencyEditModes.Add, curProcess.ProcessName, mUseiColligo)
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The stage comes back from the dialog before the row is built. The row is
                    ' appended at the end and Stages.Add also appends, which keeps the grid and
                    ' the list aligned.
                    ds = frm.DelStage
                    Dim dgr As New DJDataGridViewRow
                    dgr.Tag = ds
                    dgr.CreateCells(dgMain, CreateDGRArray(ds))

                    curProcess.Stages.Add(ds)
                    curProcess.ReorderStages()
                    btnSave.Enabled = True
                    State = ObjectStates.Changed
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the first selected stage. It also runs on a grid double-click. On OK each visible cell
    ''' is rewritten by column index from the returned stage, in the same order CreateDGRArray uses.
    ''' Nothing is saved until btnSave_Click.
    ''' </summary>
    Private Sub mniEditDS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniEditDS.Click, dgMain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim dgr As DJDataGridViewRow = dgMain.SelectedRows(0)
                Dim idx As Integer = dgMain.AllRows.IndexOf(dgr)
                Dim d As DelinquencyStage = dgr.Tag
                Dim frm As New frmDelinquencyStage(d, DelinquencyEditModes.Add, curProcess.ProcessName, mUseiColligo)
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    d = frm.DelStage
                    dgMain.SetCellValue(dgr, colStageName.Index, d.StageName)
                    dgMain.SetCellValue(dgr, colStageCode.Index, d.StageCode)
                    dgMain.SetCellValue(dgr, colTemplate.Index, d.TemplateName)
                    dgMain.SetCellValue(dgr, colNextActionDays.Index, d.FollowUpDays)
                    dgMain.SetCellValue(dgr, colAssessFine.Index, d.AssessFine)
                    dgMain.SetCellValue(dgr, colSendLetter.Index, d.SendLetter)
                    dgMain.SetCellValue(dgr, colSendStatement.Index, d.SendStatement)
                    dgMain.SetCellValue(dgr, colIncludeCoupon.Index, d.IncludeCoupon)
                    dgMain.SetCellValue(dgr, colINcludeReports.Index, d.ShowOnReports)
                    dgMain.SetCellValue(dgr, colDoNotAcceptPayment.Index, d.DoNotAcceptPayment)
                    dgMain.SetCellValue(dgr, colNoWeb.Index, d.DoNotAllowWebLogin)
                    btnSave.Enabled = True
                    State = ObjectStates.Changed
                    dgMain.SelectRow(dgr)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same gate as ChangeState: it marks the form changed only once, and not while
    ''' bIsLoading is True.
    ''' </summary>
    Private Sub Form_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If bIsLoading = False And State = ObjectStates.Loaded Then
                btnSave.Enabled = True
                State = ObjectStates.Changed
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the stage count, then saves every grid row's stage in row order. On success it
    ''' reloads the process's stages from storage so the grid shows what was saved.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()

            ' A single-step process is rejected with two or more rows before anything is saved.
            ' State stays Changed, so the closing prompt still cancels the close.
            If curProcess.SingleStepProcess AndAlso dgMain.AllRows.Count > 1 Then
                MsgBox("This process cannot be saved with more than one stage, it is designated as a single step process." & vbNewLine & vbNewLine & "Please make appropriate adjustments before saving process.", vbInformation, "Validation Error")
                Me.Cursor = Cursors.Default
                Cursor.Show()
                Exit Sub
            End If
            ' Stages is emptied and then rebuilt only on failure. On success it is refilled by
            ' curProcess.LoadStages. DisplayOrder equals row position, so three rows are saved as
            ' 0, 1, 2, each with curProcess's ProcessID.
            curProcess.Stages.Clear()
            Dim i As Integer = 0

            Dim xErr As String = ""
            For Each dgr As DJDataGridViewRow In dgMain.AllRows
                Dim d As DelinquencyStage = dgr.Tag
                d.ProcessID = curProcess.ProcessID
                d.DisplayOrder = i
                i += 1
                ' The first failed save stops the loop. Stages is refilled from all rows so the
                ' in-memory list matches the grid again, while rows saved earlier stay saved. Save
                ' stays enabled, which FormClosing reads to cancel closing.
                If d.Save(xErr) = False Then
                    For Each r As DJDataGridViewRow In dgMain.AllRows
                        curProcess.Stages.Add(r.Tag)
                    Next
                    Me.Cursor = Cursors.Default
                    Cursor.Show()
                    MsgBox(xErr, vbExclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            Next
            ' curProcess is reread from the selected node. The grid is cleared and refilled from
            ' freshly loaded stages, and then the unsaved flag is reset.
            curProcess = tvMain.SelectedNode.Tag
            dgMain.ClearDG()
            curProcess.LoadStages()
            LoadStages()
            State = ObjectStates.Loaded
            btnSave.Enabled = False
            Me.Cursor = Cursors.Default
            Cursor.Show()
            MsgBox("This notification process has been saved.", vbInformation, "Process Saved")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Menu entry point for DeleteStage. The delete link below reaches it through PerformClick.
    ''' </summary>
    Private Sub DeleteStageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteStageToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            DeleteStage()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' The add link clicks the New Stage menu item, so both go through one handler.
    ''' </summary>
    Private Sub llAdd_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAdd.LinkClicked
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            NewStageToolStripMenuItem.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' The edit link clicks mniEditDS, which shares its handler with a grid double-click.
    ''' </summary>
    Private Sub llEdit_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEdit.LinkClicked
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            mniEditDS.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' The delete link clicks the Delete Stage menu item, which calls DeleteStage.
    ''' </summary>
    Private Sub llDelete_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelete.LinkClicked
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            DeleteStageToolStripMenuItem.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Disables both move buttons, then enables Up when the selected row is not first and Down when
    ''' it is not last. With three rows, index 0 enables only Down, index 1 enables both, and index
    ''' 2 enables only Up. A single row enables neither. No selection leaves both off.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            btnUpNormal.Enabled = False
            btnDownNormal.Enabled = False

            If dgMain.SelectedRows.Count = 0 Then Exit Sub
            Dim i As Integer = dgMain.AllRows.IndexOf(dgMain.SelectedRows(0))

            If i = 0 Then btnUpNormal.Enabled = False
            If i = 0 And dgMain.AllRows.Count > 1 Then
                btnDownNormal.Enabled = True
            ElseIf i < dgMain.AllRows.Count - 1 And dgMain.AllRows.Count > 0 Then
                btnDownNormal.Enabled = True
            End If
            If i < dgMain.AllRows.Count And i > 0 Then btnUpNormal.Enabled = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the sort values of the selected node and its previous sibling inside
    ''' BeginSort/EndSort. It then renumbers every sibling from 0 upward and saves each
    ''' ProcessOrder, stopping with a message at the first failure. With values 0,1,2 and the node
    ''' at index 2, idx is 1: the sibling goes 1→2 and the node 2→1.
    ''' </summary>
    Private Sub MoveProcessUpRaisePriorityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveProcessUpRaisePriorityToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Dim t As TreeListNode = tvMain.SelectedNode
            ' The menu shows this item only for process nodes that are not first among their
            ' siblings (see cmnuProcess_Opening), which keeps idx at zero or above.
            If t Is Nothing Then Exit Sub

            tvMain.BeginSort()
            Dim idx As Integer = t.ParentNode.Nodes.IndexOf(t) - 1
            t.ParentNode.Nodes(idx).SetValue(1, xNullFunctions.iNull(t.ParentNode.Nodes(idx).GetValue(1), 0, True) + 1)
            t.ParentNode.Nodes(idx + 1).SetValue(1, xNullFunctions.iNull(t.ParentNode.Nodes(idx + 1).GetValue(1), 0, True) - 1)
            tvMain.EndSort()

            ' Renumbering keeps the values consecutive, so the next ±1 swap exchanges positions
            ' exactly.
            Dim iCounter As Integer = 0
            tvMain.SelectedNode = t

            For Each child As TreeListNode In t.ParentNode.Nodes
                Dim proc As DelinquencyProcess = child.Tag
                proc.ProcessOrder = iCounter
                Dim xErr As String = ""
                If proc.SaveDelinquencyProcessOrder(xErr) = False Then
                    MsgBox(xErr, vbExclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                iCounter += 1
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the move-up handler. With values 0,1,2 and the node at index 0, idx is 1: the next
    ''' sibling goes 1→0 and the node 0→1. Every sibling is then renumbered from 0 and saved.
    ''' </summary>
    Private Sub MoveProcessDownLowerPriorityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveProcessDownLowerPriorityToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            Dim t As TreeListNode = tvMain.SelectedNode
            If t Is Nothing Then Exit Sub

            Dim idx As Integer = t.ParentNode.Nodes.IndexOf(t) + 1
            tvMain.BeginSort()
            t.ParentNode.Nodes(idx).SetValue(1, xNullFunctions.iNull(t.ParentNode.Nodes(idx).GetValue(1), 0, True) - 1)
            t.ParentNode.Nodes(idx - 1).SetValue(1, xNullFunctions.iNull(t.ParentNode.Nodes(idx - 1).GetValue(1), 0, True) + 1)
            tvMain.EndSort()

            Dim iCounter As Integer = 0
            tvMain.SelectedNode = t

            For Each child As TreeListNode In t.ParentNode.Nodes
                Dim proc As DelinquencyProcess = child.Tag
                proc.ProcessOrder = iCounter
                Dim xErr As String = ""
                If proc.SaveDelinquencyProcessOrder(xErr) = False Then
                    MsgBox(xErr, vbExclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                iCounter += 1
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    Private Sub tvMain_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvMain.Validated
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Repaints the blue gradient over the whole client area on every Paint.
    ''' </summary>
    Private Sub frmDelinquencyProcess_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Blue)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected process, then rebuilds the tree so the copy is loaded. The form is
    ''' disabled and DoEvents is pumped so the wait cursor shows and clicks are blocked during the
    ''' copy. The Catch restores the cursor and Enabled before rethrowing, so a failure does not
    ''' leave the form locked.
    ''' </summary>
    Private Sub mniCopyProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniCopyProcess.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If tvMain.SelectedNode Is Nothing Then Exit Sub
            If Not TypeOf tvMain.SelectedNode.Tag Is DelinquencyProcess Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            Enabled = False
            Application.DoEvents()

            ' k is the number of processes currently under the first root, and it is passed to
            ' Copy.
            Dim k As Integer = tvMain.Nodes(0).Nodes.Count
            curProcess.Copy(k)

            ' The rebuild reloads the processes, because LoadInitialHeadings expands the root and
            ' that raises BeforeExpand.
            LoadInitialHeadings()

            Me.Cursor = Cursors.Default
            Enabled = True
            Application.DoEvents()

            tvMain.ExpandAll()

            ' Selects the last child under the root and raises FocusedNodeChanged for it.
            tvMain.SelectedNode = tvMain.Nodes(0).Nodes(tvMain.Nodes(0).Nodes.Count - 1)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Enabled = True
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected stage and saves it at once, unlike a new stage, which waits for Save.
    ''' The copy's name gets a "Copy of " prefix. DisplayOrder is set to the current row count, so
    ''' with three rows the copy gets 3 and sits last.
    ''' </summary>
    Private Sub mniCopyStage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniCopyStage.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim dgr As DJDataGridViewRow = dgMain.SelectedRows(0)
                Dim idx As Integer = dgMain.AllRows.IndexOf(dgr)
                Dim d As DelinquencyStage = dgr.Tag
                Dim copyDS As DelinquencyStage = d.Copy
                copyDS.StageName = "Copy of " & copyDS.StageName
                copyDS.ProcessID = d.ProcessID
                copyDS.DisplayOrder = dgMain.AllRows.Count
                Dim dgrNew As New DJDataGridViewRow
                If curProcess IsNot Nothing Then
                    curProcess.Stages.Add(copyDS)
                End If
                Dim xErr As String = ""
                ' A failed save shows the message and stops before any fees are copied or any row
                ' is added.
                If copyDS.Save(xErr) = False Then
                    MsgBox(xErr, vbInformation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                ' Fees are saved after the stage so each one receives the StageID the copy holds
                ' after its own Save.
                For Each df As DelinquencyFee In copyDS.DelinquencyFees
                    df.ProcessID = copyDS.ProcessID
                    df.StageID = copyDS.StageID
                    df.Save(xErr)
                Next
                ' The row is appended last, which matches Stages.Add appending the copy at the
                ' end.
                dgrNew.Tag = copyDS
                dgrNew.CreateCells(dgMain, CreateDGRArray(copyDS))
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    Private Sub tvMain_StartSorting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvMain.StartSorting
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    Private Sub tvMain_CompareNodeValues(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.CompareNodeValuesEventArgs) Handles tvMain.CompareNodeValues
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Clears curProcess and the grid first, so focusing the root leaves an empty grid and no
    ''' process for the stage handlers. A process node is reloaded from storage on every focus and
    ''' its stages refill the grid. bIsLoading becomes False here, after which edits count.
    ''' </summary>
    Private Sub tvMain_FocusedNodeChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvMain.FocusedNodeChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            curProcess = Nothing
            dgMain.ClearDG()
            If tvMain.SelectedNode IsNot Nothing Then
                If TypeOf (tvMain.SelectedNode.Tag) Is DelinquencyProcess Then
                    curProcess = tvMain.SelectedNode.Tag
                    curProcess.LoadStages()
                    LoadStages()
                End If
            End If
            bIsLoading = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Passes the clicked picture box to GetNaviToolTip.
    ''' </summary>
    Private Sub pbDelProcMain_Click(sender As Object, e As EventArgs) Handles pbDelProcMain.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Delinquency.Master Delinquency Processes", {sender, e}, False)
        Dim t1 As New Stopwatch()
        t1.Start()
        Try
            ToolTipFunctions.GetNaviToolTip(sender)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            t1.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), t1.ElapsedMilliseconds, "Delinquency.Master Delinquency Processes")
        End Try
    End Sub

End Class
