' Maintains architectural processes, the stages of each process and the submission types a process
' accepts. On load the form fills a tree with submission types under one root node, and fills a
' list box with processes; each list item carries its ARCProcessX in Tag. Selecting a process
' makes it curProcess, reloads its submission-type IDs and stages from the database, and ticks the
' matching tree nodes. Stage edits and tick changes stay in memory on curProcess and enable
' btnSave, which persists them through curProcess.Save. Creating, renaming or deleting a process
' or a submission type writes to the database at once. bIsLoading and bBadNodeCheck keep the check
' handler from acting while the code itself changes checkboxes.
Imports ControlsLib
Imports CommonObjects
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList

Public Class frmProcesses

    ''' <summary>
    ''' The process whose stages and submission types are shown, taken from the selected list item's
    ''' Tag, or Nothing when nothing is selected. Stage and tick changes go to this object until
    ''' btnSave saves it.
    ''' </summary>
    Private curProcess As ARCProcessX = Nothing
    ''' <summary>
    ''' Starts True so that ticks set while the form fills its controls are not recorded as user
    ''' edits. It is cleared at the end of frmProcesses_Load and of LoadProcess.
    ''' </summary>
    Private bIsLoading As Boolean = True

    ''' <summary>
    ''' Set only around the tick reversal in tvMain_AfterCheckNode, so that the event raised again
    ''' by that reversal does nothing.
    ''' </summary>
    Private bBadNodeCheck As Boolean = False
    Private ClientID As Integer = 0
    ''' <summary>
    ''' Tree column that AppendNode writes node text into. Node lookups use GetDisplayText(0), which
    ''' matches this column while the value is 0.
    ''' </summary>
    Private mColTextIndex As Integer = 0

    ''' <summary>
    ''' Root "Submission Types" node; every submission type node is its child. Each
    ''' LoadSubmissionTypes call replaces it with a new node.
    ''' </summary>
    Private mHomeNode As BMTreeViewNode = Nothing

#Region "Init"
    ''' <summary>
    ''' Keeps the client ID so it can be passed on to every frmStage dialog.
    ''' </summary>
    Public Sub New(ByVal clntID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        Me.ClientID = clntID

    End Sub
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Runs ARC_LoadProcesses and wraps each row's ARCProcessX in a ComboObj of ID and name,
    ''' keeping the object in Tag for the other methods. Items appear in the order the rows arrive.
    ''' NewProcess and EditProcess rely on that order when they insert by name.
    ''' </summary>
    Private Sub LoadProcesses()

        Dim ds As New DataSet
        Dim sError As String = ""
        Dim q As String = ""

        'clean old
        lstProcesses.Items.Clear()

        'load new
        q = "EXEC ARC_LoadProcesses"

        ' If the fill fails, sError is not shown and the list stays empty.
        If Globals.DT.SelectFill(q, "Processes", ds, sError) = True Then
            For Each r As DataRow In ds.Tables("Processes").Rows
                Dim ACP As New ARCProcessX(r)
                Dim co As New SharedObjects.ComboObj(ACP.ProcessID, ACP.Name)
                co.Tag = ACP
                lstProcesses.Items.Add(co)
            Next
        End If


    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree: one root, then one child per row of ARC_LoadSubmissionTypes. A
    ''' child's Value holds the row ID and its tooltip holds the description.
    ''' </summary>
    Private Sub LoadSubmissionTypes()

        Dim ds As New DataSet
        Dim sError As String = ""
        Dim q As String = ""

        Me.tvMain.ClearNodes()
        Me.mHomeNode = Me.AppendNode("Submission Types", Nothing, 0, True)
        Me.tvMain.Nodes.Add(Me.mHomeNode)

        'load new
        q = "EXEC ARC_LoadSubmissionTypes"

        If Globals.DT.SelectFill(q, "ST", ds, sError) = True Then
            For Each r As DataRow In ds.Tables("ST").Rows
                Dim SUBTYPE As String = sNull(r("SubmissionType"), 0, True)
                Dim DESC As String = sNull(r("Description"), 0, True)
                Dim stID As Integer = CInt(iNull(r("ID"), 0, True))

                ' The ID in Value lets SetSubmissionTypes and the check handler match the node
                ' against curProcess.SubmissionTypes. EditSubmissionType reads the tooltip back as
                ' the current description.
                Dim n As BMTreeViewNode = Me.AppendNode(SUBTYPE, Me.mHomeNode, Nothing)
                n.Value = stID
                n.ToolTipText = DESC

            Next

        End If

    End Sub

    ''' <summary>
    ''' Sets bIsLoading first, so the ticks placed by SetSubmissionTypes are not treated as user
    ''' edits. It then reloads the process's submission types and stages from the database. With no
    ''' process, the grid is cleared and every node is unticked.
    ''' </summary>
    Private Sub LoadProcess()

        bIsLoading = True

        If curProcess IsNot Nothing Then

            curProcess.LoadSubmissionTypes(0)

        End If

        LoadStages(True)
        SetSubmissionTypes()

        bIsLoading = False

    End Sub

    ''' <summary>
    ''' With bDBLoad True, the stages are fetched again through curProcess.LoadStages. With False,
    ''' the grid is only redrawn from the in-memory Stages, so dialog edits that are not yet saved
    ''' still show. Stages marked Deleted are hidden but stay in the collection until Save.
    ''' </summary>
    Private Sub LoadStages(ByVal bDBLoad As Boolean)

        dgStagesDX.ClearDG()

        If Me.curProcess IsNot Nothing Then

            If bDBLoad Then

                curProcess.LoadStages()

            End If

            For Each s As Stage In Me.curProcess.Stages
                If s.State <> Enums.ObjectStates.Deleted Then

                    ' The row's Tag holds its Stage, which SelectThisStage, EditStage and
                    ' DeleteStage read back.
                    Dim dgvRow As New ControlsLib.DJDataGridViewRow With {.Tag = s}

                    ' Enum columns show the member name. Enum.GetName returns Nothing for an
                    ' undefined value, which leaves the cell blank.
                    dgvRow.CreateCells(dgStagesDX, {s.StageID, s.Name, s.Code, [Enum].GetName(GetType(AlmeVo.Enums.ARC_StageTypes), s.StageType), s.Duration, [Enum].GetName(GetType(AlmeVo.Enums.ARC_ExpiryActions), s.ExpiryAction)})

                End If
            Next

        End If

        dgStagesDX.SetProperties()

    End Sub

    ''' <summary>
    ''' Unticks each node from tvMain.Nodes, then ticks those whose Value is in
    ''' curProcess.SubmissionTypes. With no process, every node ends up unticked.
    ''' </summary>
    Private Sub SetSubmissionTypes()

        For Each T As BMTreeViewNode In Me.tvMain.Nodes
            T.Checked = False
            If Me.curProcess IsNot Nothing Then
                If Me.curProcess.SubmissionTypes.Contains(CInt(T.Value)) Then
                    T.Checked = True
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Matches rows by StageID and stops at the first hit, so only the first of several rows with
    ''' the same ID gets selected.
    ''' </summary>
    Private Sub SelectThisStage(ByVal s As Stage)

        For Each dgrw As DataGridViewRow In dgStagesDX.AllRows
            If CType(dgrw.Tag, Stage).StageID = s.StageID Then
                dgrw.Selected = True
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Wraps tvMain.AppendNode: it gives the parent's Id (or 0 with no parent), casts the result,
    ''' sets HasChildren and writes the text into column mColTextIndex.
    ''' </summary>
    Private Function AppendNode(ByVal sNodeText As String, ByVal nParNode As BMTreeViewNode, ByVal oTag As Object, Optional ByVal bHasChildren As Boolean = False) As BMTreeViewNode

        Dim TV As BMTreeViewNode
        Dim idx As Integer = 0

        If nParNode IsNot Nothing Then
            idx = nParNode.Id
        End If

        TV = CType(Me.tvMain.AppendNode(sNodeText, idx, oTag), BMTreeViewNode)
        TV.HasChildren = bHasChildren
        TV.SetValue(Me.mColTextIndex, sNodeText)

        Return TV

    End Function

    Private Sub NewProcess()

        ' InputBox returns an empty string on Cancel, so Cancel and a blank name both do nothing.
        Dim sName As String = InputBox("Please enter the name of the new process.", "New Architectural Process")

        If sName.Trim <> "" Then

            Dim ACP As New ARCProcessX(sName)
            Dim bInserted As Boolean = False
            Dim sError As String = ""

            'save
            If Not ACP.Save(sError) Then Exit Sub

            Dim co As New SharedObjects.ComboObj(ACP.ProcessID, ACP.Name)
            co.Tag = ACP

            'add process to list
            'insert item alphabetically by process name
            For i As Integer = 0 To Me.lstProcesses.Items.Count - 1
                ' The item goes in before the first item whose name is greater. For example, with
                ' "Alpha" and "Gamma" listed, "Beta" is placed at i = 1. The > comparison follows
                ' the project's Option Compare setting, which defaults to Binary, so uppercase
                ' sorts before lowercase.
                If CType(Me.lstProcesses.Items.Item(i).Tag, ARCProcessX).Name > ACP.Name Then
                    'insert at i
                    Me.lstProcesses.Items.Insert(i, co)

                    bInserted = True
                    Exit For
                End If
            Next

            'still not found - add to the end of the list
            If Not bInserted Then
                Me.lstProcesses.Items.Add(co)
            End If

            ' Setting SelectedItem raises SelectedIndexChanged, which makes the new process
            ' current and loads it.
            Me.lstProcesses.SelectedItem = co
            Me.lstProcesses.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Renames the selected process and moves its item to its new alphabetical place. A blank name
    ''' or an unchanged name does nothing.
    ''' </summary>
    Private Sub EditProcess()

        If Me.lstProcesses.SelectedItem IsNot Nothing Then
            Dim ACP As ARCProcessX = Me.lstProcesses.SelectedItem.Tag

            Dim sNewName As String = InputBox("Please enter the new name for this process.", "New Process Name", ACP.Name)
            Dim bInserted As Boolean = False
            Dim sError As String = ""

            If sNewName.Trim <> "" And sNewName.Trim <> ACP.Name Then

                'remove from list
                Me.lstProcesses.Items.Remove(Me.lstProcesses.SelectedItem)

                'save name
                ACP.Name = sNewName
                ACP.Save(sError)

                'add process to list
                Dim co As New SharedObjects.ComboObj(ACP.ProcessID, ACP.Name)
                co.Tag = ACP
                'insert item alphabetically by process name
                For i As Integer = 0 To Me.lstProcesses.Items.Count - 1
                    ' Same insertion rule as in NewProcess, using the new name.
                    If CType(Me.lstProcesses.Items.Item(i).Tag, ARCProcessX).Name > ACP.Name Then
                        'insert at i
                        Me.lstProcesses.Items.Insert(i, co)

                        bInserted = True
                        Exit For
                    End If
                Next

                'still not found - add to the end of the list
                If Not bInserted Then
                    Me.lstProcesses.Items.Add(co)
                End If

                Me.lstProcesses.SelectedItem = co
                Me.lstProcesses.Refresh()

            End If

        End If

    End Sub

    ''' <summary>
    ''' After the delete, the previous item is selected. For example, deleting index 2 selects index
    ''' 1. Deleting index 0 keeps index 0, which is now the next item. Deleting the only item leaves
    ''' nothing selected. Each selection change reloads through SelectedIndexChanged.
    ''' </summary>
    Private Sub DeleteProcess()

        If Me.lstProcesses.SelectedItem IsNot Nothing Then
            If MsgBox("Are you sure you want to delete this Architectural Process?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim ACP As ARCProcessX = Me.lstProcesses.SelectedItem.Tag
                Dim idx As Integer = Me.lstProcesses.SelectedIndex

                ACP.Delete()

                Me.lstProcesses.Items.RemoveAt(idx)

                If idx > 0 Then
                    Me.lstProcesses.SelectedIndex = idx - 1
                Else
                    If idx < Me.lstProcesses.Items.Count Then
                        'stay on this index
                        Me.lstProcesses.SelectedIndex = idx
                    Else
                        Me.lstProcesses.SelectedItem = Nothing
                    End If
                End If

                Me.lstProcesses.Refresh()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Asks for a new type, warns if a live type with the same text exists, inserts the row with
    ''' the current user as creator, then rebuilds the tree and restores the ticks.
    ''' </summary>
    Private Sub NewSubmissionType()


        Dim frmST As New frmSubmissionType
        If frmST.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Dim bDuplicate As Boolean = False
            Dim sError As String = ""
            Dim q As String = ""

            'check for duplicate entry
            q = "SELECT CASE WHEN COUNT(*) > 0 THEN 1 ELSE 0 END AS IsDuplicate FROM ARC_SubmissionTypes WHERE IsDeleted = 0 AND SubmissionType = " & sNull(frmST.TypeText, 1, True)
            ' The "b" argument makes the scalar be read into the Boolean bDuplicate.
            Globals.DT.SelectScalarObject(q, bDuplicate, "b", sError)

            If bDuplicate Then

                If MsgBox("The architectural submission type '" & frmST.TypeText & "' already exists. Do you want to save this duplicate anyway?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Duplicate Entry") = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            q = "INSERT INTO ARC_SubmissionTypes (SubmissionType, Description, CreatedBy) VALUES (" & sNull(frmST.TypeText, 1, True) & ", " & sNull(frmST.DescriptionText, 1, True) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ")"
            Globals.DT.Insert(q, sError)

            LoadSubmissionTypes()
            SetSubmissionTypes()

            'select last added type
            For Each n As BMTreeViewNode In Me.mHomeNode.Nodes
                If n.GetDisplayText(0).ToLower = frmST.TypeText.ToLower Then
                    n.Selected = True
                    Exit For
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' The root node cannot be edited. The dialog opens with the node's text and its tooltip
    ''' description.
    ''' </summary>
    Private Sub EditSubmissionType()

        Dim q As String = ""
        If Me.tvMain.SelectedNode IsNot Nothing Then
            If Me.tvMain.SelectedNode IsNot Me.mHomeNode Then
                Dim n As BMTreeViewNode = Me.tvMain.SelectedNode
                Dim frmST As New frmSubmissionType(n.GetDisplayText(0), n.ToolTipText)
                If frmST.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Dim bDuplicate As Boolean = False
                    Dim sError As String = ""

                    'check for duplicate entry
                    q = "SELECT CASE WHEN COUNT(*) > 0 THEN 1 ELSE 0 END AS IsDuplicate FROM ARC_SubmissionTypes WHERE IsDeleted = 0 AND SubmissionType = " & sNull(frmST.TypeText, 1, True) & " AND ID <> " & iNull(n.Value, 1, True)
                    Globals.DT.SelectScalarObject(q, bDuplicate, "b", sError)

                    If bDuplicate Then

                        If MsgBox("The architectural submission type '" & frmST.TypeText & "' already exists. Do you want to save this duplicate anyway?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Duplicate Entry") = MsgBoxResult.No Then
                            Exit Sub
                        End If

                    End If

                    q = "UPDATE ARC_SubmissionTypes SET SubmissionType = " & sNull(frmST.TypeText, 1, True) & ", " & _
                        "Description = " & sNull(frmST.DescriptionText, 1, True) & ", " & _
                        "LastModified = GETDATE(), " & _
                        "ModifiedBy = " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & _
                        " WHERE ID = " & iNull(n.Value, 1, True)
                    ' DT.Insert is used here to run the UPDATE statement.
                    Globals.DT.Insert(q, sError)

                    LoadSubmissionTypes()
                    SetSubmissionTypes()

                    'select the edited type
                    For Each nn As BMTreeViewNode In Me.mHomeNode.Nodes
                        If nn.GetDisplayText(0).ToLower = frmST.TypeText.ToLower Then
                            nn.Selected = True
                            Exit For
                        End If
                    Next

                End If


            End If

        End If


    End Sub

    ''' <summary>
    ''' Marks the type deleted rather than removing its row, then removes the node from the tree
    ''' without a full reload.
    ''' </summary>
    Private Sub DeleteSubmissionType()

        If Me.tvMain.SelectedNode IsNot Nothing Then
            If MsgBox("Are you sure you want to delete this architectural submission type?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim n As BMTreeViewNode = Me.tvMain.SelectedNode
                Dim sError As String = ""
                Dim q As String = "UPDATE ARC_SubmissionTypes SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE ID = " & iNull(n.Value, 1, True)

                Globals.DT.Update(q, sError)

                'we also have to delete this from linktable
                q = "DELETE FROM ARC_LinkProcessToSubmissionType WHERE SubmissionTypeID = " & iNull(n.Value, 1, True)
                Globals.DT.Delete(q, sError, 0)

                Me.tvMain.Nodes.Remove(n)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes every submission type node to frmStage together with the current process and client.
    ''' A stage accepted in the dialog is only added to memory; nothing is written until btnSave.
    ''' </summary>
    Private Sub NewStage()

        If Me.curProcess IsNot Nothing Then

            Dim nList As New List(Of BMTreeViewNode)

            For Each n As BMTreeViewNode In Me.mHomeNode.Nodes
                nList.Add(n)
            Next

            Dim frmStg As New frmStage(Nothing, Me.curProcess, Me.ClientID, nList)

            If frmStg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The stage is added before LoadStages(False) redraws the grid from memory, so the
                ' new row appears and SelectThisStage can find it.
                Me.curProcess.Stages.Add(frmStg.Stage)
                LoadStages(False)

                SelectThisStage(frmStg.Stage)

                Me.btnSave.Enabled = True

            End If

        End If

    End Sub

    ''' <summary>
    ''' The dialog receives the selected Stage object itself. The grid is then redrawn from memory,
    ''' so whatever the dialog changed on that object shows up.
    ''' </summary>
    Private Sub EditStage()

        If Me.curProcess IsNot Nothing Then

            Dim nList As New List(Of BMTreeViewNode)

            For Each n As BMTreeViewNode In Me.mHomeNode.Nodes
                nList.Add(n)
            Next

            If Me.dgStagesDX.SelectedRows.Count > 0 Then

                Dim s As Stage = Me.dgStagesDX.SelectedRows(0).Tag
                Dim frmStg As New frmStage(s, Me.curProcess, Me.ClientID, nList)

                If frmStg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    LoadStages(False)

                    SelectThisStage(s)

                    Me.btnSave.Enabled = True

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Marks the stage Deleted rather than removing it from curProcess.Stages. LoadStages then
    ''' hides the row.
    ''' </summary>
    Private Sub DeleteStage()

        If Me.curProcess IsNot Nothing AndAlso Me.dgStagesDX.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to delete this stage?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim s As Stage = Me.dgStagesDX.SelectedRows(0).Tag

                s.State = Enums.ObjectStates.Deleted

                LoadStages(False)

            End If
        End If

    End Sub

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' If btnSave is enabled, there are unsaved changes, so the user is offered a save. The close
    ''' goes ahead whatever the answer.
    ''' </summary>
    Private Sub frmProcesses_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Me.btnSave.Enabled Then
            If MsgBox("Do you want to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save Changes") = MsgBoxResult.Yes Then
                Me.btnSave.PerformClick()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Builds the tree before the process list. bIsLoading is cleared only after both, so ticks set
    ''' during setup are not recorded.
    ''' </summary>
    Private Sub frmProcesses_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        LoadSubmissionTypes()
        LoadProcesses()

        bIsLoading = False

    End Sub

    ''' <summary>
    ''' Saves curProcess along with its in-memory stages and submission types. On failure the button
    ''' stays enabled and sError is not shown.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click

        Dim sError As String = ""

        If Me.curProcess.Save(sError) = True Then
            Me.btnSave.Enabled = False
            MsgBox("This architectural process (" & Me.curProcess.Name & ") has been saved.", MsgBoxStyle.Information, "Process Saved")
        End If

    End Sub

    Private Sub btnClose_Click(sender As Object, e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The save prompt must come before curProcess is replaced, because PerformClick saves
    ''' curProcess. Answering No disables btnSave, so the same changes are not offered again.
    ''' </summary>
    Private Sub lstProcesses_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstProcesses.SelectedIndexChanged

        If Me.btnSave.Enabled Then
            If MsgBox("Do you want to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save Changes") = MsgBoxResult.Yes Then
                Me.btnSave.PerformClick()
            Else
                Me.btnSave.Enabled = False
            End If

        End If

        If Me.lstProcesses.SelectedItem IsNot Nothing Then
            curProcess = Me.lstProcesses.SelectedItem.Tag
        Else
            curProcess = Nothing
        End If

        ' Reloads stages and ticks for the new process, or clears them when nothing is selected.
        LoadProcess()

        tsbEditProcessDX.Enabled = curProcess IsNot Nothing
        tsbDeleteProcessDX.Enabled = curProcess IsNot Nothing

        Me.tsbNewStageDX.Enabled = Me.curProcess IsNot Nothing

    End Sub

    ''' <summary>
    ''' With no process selected, the user's tick is reversed. While loading, ticks are ignored.
    ''' Otherwise the node's ID is added to or removed from curProcess.SubmissionTypes, and save is
    ''' enabled.
    ''' </summary>
    Private Sub tvMain_AfterCheckNode(sender As Object, e As NodeEventArgs) Handles tvMain.AfterCheckNode

        If Not bBadNodeCheck Then
            If curProcess Is Nothing Then

                ' Changing Checked raises this event again; the flag makes that second call do
                ' nothing.
                bBadNodeCheck = True
                e.Node.Checked = Not e.Node.Checked
                bBadNodeCheck = False

            Else

                If Not bIsLoading Then

                    Dim iSubID As Integer = CType(e.Node, BMTreeViewNode).Value

                    ' The Contains checks keep the list free of duplicates and avoid removing an
                    ' ID that is not there.
                    If e.Node.Checked And Not curProcess.SubmissionTypes.Contains(iSubID) Then
                        'we need to add it
                        curProcess.SubmissionTypes.Add(iSubID)
                    ElseIf Not e.Node.Checked And curProcess.SubmissionTypes.Contains(iSubID) Then
                        'we need to remove it
                        curProcess.SubmissionTypes.Remove(iSubID)
                    End If

                    Me.btnSave.Enabled = True

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' The root node counts as a selection; EditSubmissionType then does nothing for it.
    ''' </summary>
    Private Sub tvMain_FocusedNodeChanged(sender As Object, e As FocusedNodeChangedEventArgs) Handles tvMain.FocusedNodeChanged

        Me.tsbEditSubmissionTypeDX.Enabled = Me.tvMain.SelectedNode IsNot Nothing
        Me.tsbDeleteSubmissionTypeDX.Enabled = Me.tvMain.SelectedNode IsNot Nothing

    End Sub

    ''' <summary>
    ''' Stage edit and delete are available only while a grid row is selected.
    ''' </summary>
    Private Sub dgStagesDX_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgStagesDX.SelectionChanged

        Me.tsbEditStageDX.Enabled = Me.dgStagesDX.SelectedRows.Count > 0
        Me.tsbDeleteStageDX.Enabled = Me.dgStagesDX.SelectedRows.Count > 0

    End Sub

    Private Sub frmProcesses_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.diagonal_br)
    End Sub

#Region "Context Menu"

    ''' <summary>
    ''' Each toolbar item and context-menu item below only forwards to the matching private method,
    ''' so both ways of doing an action behave the same.
    ''' </summary>
    Private Sub tsbNewProcessDX_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNewProcessDX.ItemClick
        Me.NewProcess()
    End Sub

    Private Sub tsbEditProcessDX_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditProcessDX.ItemClick
        Me.EditProcess()
    End Sub
    Private Sub tsbDeleteProcessDX_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteProcessDX.ItemClick
        Me.DeleteProcess()
    End Sub

    Private Sub cmProcessNew_Click(sender As System.Object, e As System.EventArgs) Handles cmProcessNew.Click
        Me.NewProcess()
    End Sub

    Private Sub cmProcessEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmProcessEdit.Click
        Me.EditProcess()
    End Sub

    Private Sub cmProcessDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmProcessDelete.Click
        Me.DeleteProcess()
    End Sub

    Private Sub tsbNewSubmissionTypeDX_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNewSubmissionTypeDX.ItemClick
        Me.NewSubmissionType()
    End Sub

    Private Sub tsbEditSubmissionTypeDX_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditSubmissionTypeDX.ItemClick
        Me.EditSubmissionType()
    End Sub

    Private Sub tsbDeleteSubmissionTypeDX_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteSubmissionTypeDX.ItemClick
        Me.DeleteSubmissionType()
    End Sub

    ''' <summary>
    ''' Enables the items from the grid selection each time the menu opens. New is not gated here,
    ''' but NewStage does nothing without a process.
    ''' </summary>
    Private Sub cmStage_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cmStage.Opening

        Me.cmStageEdit.Enabled = Me.dgStagesDX.SelectedRows.Count > 0
        Me.cmStageDelete.Enabled = Me.dgStagesDX.SelectedRows.Count > 0

    End Sub

    Private Sub cmProcess_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cmProcess.Opening
        Me.cmProcessEdit.Enabled = Me.lstProcesses.SelectedItem IsNot Nothing
        Me.cmProcessDelete.Enabled = Me.lstProcesses.SelectedItem IsNot Nothing
    End Sub

    ''' <summary>
    ''' The root node counts as a selection here, as it does in tvMain_FocusedNodeChanged.
    ''' </summary>
    Private Sub cmTypes_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cmTypes.Opening
        Me.cmTypesEdit.Enabled = Me.tvMain.SelectedNode IsNot Nothing
        Me.cmTypesDelete.Enabled = Me.tvMain.SelectedNode IsNot Nothing
    End Sub

    Private Sub cmStageNew_Click(sender As System.Object, e As System.EventArgs) Handles cmStageNew.Click
        Me.NewStage()
    End Sub

    Private Sub cmStageEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmStageEdit.Click
        Me.EditStage()
    End Sub

    Private Sub cmStageDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmStageDelete.Click
        Me.DeleteStage()
    End Sub

    Private Sub cmTypesNew_Click(sender As System.Object, e As System.EventArgs) Handles cmTypesNew.Click
        Me.NewSubmissionType()
    End Sub

    Private Sub cmTypesEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmTypesEdit.Click
        Me.EditSubmissionType()
    End Sub

    Private Sub cmTypesDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmTypesDelete.Click
        Me.DeleteSubmissionType()
    End Sub
    ''' <summary>
    ''' This button is enabled only while a process is selected (see
    ''' lstProcesses_SelectedIndexChanged), and NewStage checks for a process as well.
    ''' </summary>
    Private Sub tsbNewStageDX_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNewStageDX.ItemClick
        Me.NewStage()
    End Sub

    Private Sub tsbEditStageDX_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditStageDX.ItemClick
        Me.EditStage()
    End Sub

    Private Sub tsbDeleteStageDX_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteStageDX.ItemClick
        Me.DeleteStage()
    End Sub
#End Region

#End Region

End Class
