Imports System.IO
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports SharedObjects
Imports Common_Objects

Partial Public Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Ends every process named "winword" that the current user is allowed to end, once the user
    ''' confirms. Unsaved work in those Word instances is lost, which is why the prompt asks the
    ''' user to close Word first.
    ''' </summary>
    Private Sub CleanupOrphanedTasks()

        If MsgBox("Please make sure you've closed all instances of Microsoft Word (save changes as needed).  Then click 'OK' to proceed.", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Clean-up Tasks") = MsgBoxResult.Ok Then
            Dim tasks As Process() = Process.GetProcessesByName("winword")
            Dim bErrorOccured As Boolean = False
            Dim sErrorMessage As String = ""
            ' A failed Kill does not stop the loop, so the remaining processes are still ended.
            ' Only the last error message is kept for the warning.
            For c As Integer = 0 To tasks.Length - 1
                Try
                    tasks(c).Kill()
                Catch ex As Exception
                    bErrorOccured = True
                    sErrorMessage = ex.Message
                End Try
            Next
            If bErrorOccured Then
                MsgBox("One or more WINWORD.EXE processes could not be ended." & IIf(sErrorMessage <> "", "  The specific reason for this is:  " & sErrorMessage, "") & vbNewLine & vbNewLine &
                        "If this continues, you may need to manually end WINWORD.EXE tasks via " &
                        "Task Manager or reboot your computer.", MsgBoxStyle.Exclamation, "Clean Up Error")
            End If
        End If

    End Sub

    Private Sub miCleanupOrphanedTasks_Click(sender As Object, e As EventArgs)
        CleanupOrphanedTasks()
    End Sub

    Private Sub DXCleanupOrphanedTasks_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) _
                                             Handles popToolsCleanupTasks.ItemClick
        CleanupOrphanedTasks()
    End Sub

    ''' <summary>
    ''' Writes the name, usage flags, mailing-matrix flag, assignment type and default status of
    ''' curTemplate, then updates the tree captions. A new default status is applied only after the
    ''' main save succeeds. A revoked default status is removed before it.
    ''' </summary>
    Private Sub SaveTemplate()
        Dim usageNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim sError As String = ""
        Dim isDefault As Boolean = False

        ' Make sure the checked list usage selection has at least one item checked.
        If clstUsage.CheckedItemsCount <= 0 Then
            MsgBox("At least one usage category must be selected. Please select usage categories before saving.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        ' If the current default status cannot be read, the save stops before anything has been
        ' changed.
        If Not IsThisADefault(curTemplate.TemplateID, isDefault, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        ' The template is a default but we don't want it to be
        If isDefault = True And chkDefaultWorkOrderTemplate.Checked = False Then
            ' True here means "revoke". Revoking comes before the save, so the template is not
            ' left marked as a default once the box is cleared.
            If Not SaveDefaultStatus(curTemplate.TemplateID, True, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                isDefault = False
            End If
        ElseIf isDefault = False And chkDefaultWorkOrderTemplate.Checked = True Then    ' the template is not a default but we want it to be
            ' Only the local flag is set here. The database is updated at the end, after the
            ' template has been written.
            isDefault = True
        End If

        ' Save the template to the DB -- name, and all parameter/usage changes if applicable.
        Dim sDispText As String = ""
        With curTemplate

            bCancel = True

            ' Must be read before .Name is overwritten from txtName further down. Otherwise the
            ' name would never look changed.
            Dim bNameChanged As Boolean = Not (.Name = txtName.Text)

            If State = ObjectStates.New Then
                ' If adding a new template:
                ' *) Append the node to the list.
                sDispText = txtName.Text
                ' A leading "*" in the caption marks a default template. SelectThisNode later
                ' searches by this caption, star included.
                If isDefault Then
                    sDispText = "*" & txtName.Text
                End If
                If tsbGroupByUsageNew.Checked Then
                    ' This will find the first selected usage parent node so we can add the template to that parent.
                    If tvMain.SelectedNode.ParentNode Is mHomeNodeMain Then
                        Dim ltu As New List(Of TemplateUsageTypes)
                        ' Enum values come back ordered by their numeric value. The template goes
                        ' under the first category in that order that it uses and that has a
                        ' matching top-level node.
                        ltu = [Enum].GetValues(GetType(TemplateUsageTypes)).Cast(Of TemplateUsageTypes)().ToList
                        Dim bNodeFound As Boolean = False
                        For Each tut As TemplateUsageTypes In ltu
                            If bNodeFound Then Exit For
                            If curTemplate.GetUsage(tut) Then
                                For Each pnode As DevExpress.XtraTreeList.Nodes.TreeListNode In mHomeNodeMain.Nodes
                                    ' Top-level category nodes carry their TemplateUsageTypes
                                    ' value in Tag.
                                    If tut = pnode.Tag Then
                                        bNodeFound = True
                                        usageNode = pnode
                                        usageNode.Expand(False)
                                        Exit For
                                    End If
                                Next
                            End If
                        Next
                    Else            ' They selected a node -- which may be a child node of a usage type
                        If TypeOf tvMain.SelectedNode.Tag Is Template Then
                            usageNode = tvMain.SelectedNode.ParentNode
                        End If
                    End If
                    node = AppendNode(tvMain, sDispText, usageNode, curTemplate, False)
                    ' This removes the node just added and adds one copy under every category the
                    ' template uses. The first copy is returned and becomes the node that is
                    ' tagged with curTemplate after a successful save.
                    node = AdjustTemplatesBasedOnAssignmentTypes(Nothing, node, curTemplate)
                Else
                    node = AppendNode(tvMain, sDispText, Nothing, curTemplate, False)
                End If

            Else
                ' If editing an existing template:
                ' *) Add/remove template from usage categories as appropriate.
                node = tvMain.SelectedNode
                If tvMain.SelectedNode.ParentNode IsNot mHomeNodeMain Then
                    usageNode = tvMain.SelectedNode.ParentNode
                End If
                sDispText = txtName.Text
                If isDefault Then       ' If we are going to have this template be a "default" we need to add working space on the user screen where we will display the "*" before the template name
                    sDispText = "*" & sDispText
                End If

                If tsbGroupByUsageNew.Checked Then
                    ' Working on a node that has a parent meaning the user is attempting setup a template with a usage 
                    If usageNode IsNot Nothing Or State = ObjectStates.New Then

                        If bNameChanged Or State = ObjectStates.New Then
                            ' 1 - First check to see if its a *New Template* if so... we add it to this usage parent node
                            ' *) Add "node" under any checked usage category node.
                            ' *) Remove "node" from any unchecked usage category.
                            If State <> ObjectStates.New Then usageNode.Nodes.Remove(node)        ' Remove regardless of usage checked or not.
                            ' The index of a checked-list item is assumed to equal the usage value
                            ' stored in the category node's Tag. The same holds for the lsti/Tag
                            ' comparisons below.
                            If clstUsage.GetItemChecked(usageNode.Tag) Then AppendNode(tvMain, sDispText, usageNode, Nothing, False)  ' Add back if usage category checked    
                        End If
                        ' 2 - Second check to see if the template is assigned now to a usage category that it wasn't prior.meaning its a brand new usage
                        For lsti As Integer = 0 To clstUsage.Items.Count - 1        ' Any usage categories that we didn't have before will need a node added under them.
                            Dim bWasChecked As Boolean = clstUsage.GetItemChecked(lsti)
                            If lsti <> usageNode.Tag Then
                                ' For each child node under our catagory
                                For Each childNode As DevExpress.XtraTreeList.Nodes.TreeListNode In mHomeNodeMain.Nodes
                                    ' Existing child usage
                                    If lsti = childNode.Tag AndAlso childNode.Nodes.Count <> 0 Then
                                        ' Briefly expanding and then restoring the node keeps its
                                        ' expansion state as the user left it.
                                        Dim bWasExpanded As Boolean = childNode.Expanded
                                        childNode.Expanded = True       ' Expand nodes with children.
                                        If Not bWasExpanded Then
                                            childNode.Expanded = False
                                        End If
                                        ' Before... Adding the new checklist item we must insure that this template doesn't belong already in this list
                                        If State = ObjectStates.New Then
                                            If bWasChecked Then
                                                AppendNode(tvMain, node.GetDisplayText(0), usageNode, Nothing, False)
                                            End If
                                        Else
                                            If bWasChecked Then     ' The usage category is checked but does the template exist there name has changed.
                                                Dim bTemplateExists = False
                                                For Each templateNode As DevExpress.XtraTreeList.Nodes.TreeListNode In childNode.Nodes
                                                    If TypeOf templateNode.Tag Is Template Then
                                                        ' Copies are matched by TemplateID, not by caption,
                                                        ' so a renamed template is not added twice.
                                                        If CType(templateNode.Tag, Template).TemplateID = CType(node.Tag, Template).TemplateID Then
                                                            bTemplateExists = True
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
                                                If bTemplateExists = False Then
                                                    AppendNode(tvMain, sDispText, childNode, Nothing, False)
                                                End If
                                            Else
                                                ' The usage category is unchecked, so we can remove this node.
                                                For Each templateNode As DevExpress.XtraTreeList.Nodes.TreeListNode In childNode.Nodes
                                                    If TypeOf templateNode.Tag Is Template Then
                                                        If CType(templateNode.Tag, Template).TemplateID = CType(node.Tag, Template).TemplateID Then
                                                            childNode.Nodes.Remove(templateNode)
                                                            Exit For
                                                        End If
                                                    Else
                                                        ' Some template nodes carry a plain ID in Tag
                                                        ' instead of a Template, so they are compared
                                                        ' through CInt.
                                                        If CInt(templateNode.Tag) = CType(node.Tag, Template).TemplateID Then
                                                            childNode.Nodes.Remove(templateNode)
                                                            Exit For
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                Else
                    ' The user is assigning templates to free floating parent (bucket node)
                    If .Name <> txtName.Text Or State = ObjectStates.New Or node.GetDisplayText(0) <> sDispText Then node.SetValue(0, sDispText)    ' Used as a bucket for template setup
                End If
            End If

            .Name = txtName.Text
            ' Each checked item adds 2^Value. For example, items with Values 0 and 2 checked give
            ' 1 + 4 = 5.
            .Usage = 0          ' Bit flags (2^n).
            Dim bInMailingMatrix As Boolean = False
            For lsti As Integer = 0 To clstUsage.Items.Count - 1
                If clstUsage.GetItemChecked(lsti) Then
                    .Usage += 2 ^ CType(clstUsage.Items.Item(lsti), Common_Objects.ListItem).Value
                    ' The mailing-matrix flag is kept only when Standard Letters is checked.
                    ' Otherwise it is saved as False.
                    If lsti = TemplateUsageTypes.StandardLetters Then   ' This if for the Standard Leters only usage radio option
                        bInMailingMatrix = chkMailingMatrix.Checked
                    End If
                End If
            Next
            .InMailingMatrix = bInMailingMatrix

            If rAssignAll.Checked Then
                .AssignType = Template.AssignmentTypes.All
            Else
                .AssignType = Template.AssignmentTypes.Selection
            End If

            Dim sMsg As String = ""
            Dim bSuccess As Boolean = SaveActiveDocument(sMsg, False)
            If bSuccess Then
                ' On success, the temporary copy overwrites the template file in the user's
                ' Templates folder. Clearing TempDocPath stops the next save from copying it
                ' again.
                If curTemplate.TempDocPath <> "" Then
                    File.Copy(curTemplate.TempDocPath, gUserSettingsPath & "Templates\" & curTemplate.FileName, True)
                    curTemplate.TempDocPath = ""
                End If
            End If

            ' The worker starts before the modal status form is shown. ShowDialog blocks until the
            ' worker finishes and the status form closes, so mSaveSucceeded and mSaveErrorMessage
            ' are read only after that.
            bwSavingTemplate = New System.ComponentModel.BackgroundWorker
            bwSavingTemplate.RunWorkerAsync(bSuccess)
            fStatus = New Common_Objects.frmStatus("Saving the template.", True, False, False)
            fStatus.ShowDialog()

        End With

        ' Worker thread concluded (so status form auto-closed).

        If Not mSaveSucceeded Then  ' Save did not occur.
            Dim sbSaveError As String = "There was an error saving the new parameters, please re-save."
            If mSaveErrorMessage <> "" Then
                sbSaveError &= Environment.NewLine & Environment.NewLine & "Details: " & mSaveErrorMessage
            End If
            MsgBox(sbSaveError, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, gBrandName)
            ' The state stays Changed and the save controls are re-enabled (if the user can edit),
            ' so the user can save again.
            State = ObjectStates.Changed
            If curTemplate IsNot Nothing Then
                curTemplate.ObjectState = ObjectStates.Changed
            End If
            btnSave.Enabled = bCanEdit
            tsbSaveTemplate.Enabled = bCanEdit
            Me.Enabled = True
            bCancel = False
            Exit Sub
        End If

        If isDefault Then       ' The template was written, so now mark it as the default.
            ' False here means "assign". This runs only after the template itself was saved.
            If Not SaveDefaultStatus(curTemplate.TemplateID, False, sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        End If

        If State = ObjectStates.New Then
            ' A template of a usage that no template had yet found no category node (the tree lists the usages that
            ' have templates): now that it is saved, the tree is listed again with its category, and its node found there
            ' (under a category: a category's own Tag is its usage number, which a template's ID can equal).
            If node Is Nothing Then
                LoadTemplateTypes()
                tvMain.ExpandAll()
                node = tvMain.GetNodeList().Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) n.ParentNode IsNot mHomeNodeMain AndAlso Equals(n.Tag, curTemplate.TemplateID))
            End If
            ' A new node gets its Template tag only after a successful save.
            node.Tag = curTemplate
            curNode = node
        End If

        ' Update tree node.
        If tsbGroupByUsageNew.Checked Then

            ' Every other template in an expanded category is reset to its plain name. That drops
            ' any "*" shown before this save, so only the template just saved keeps its star.
            For Each pnode As DevExpress.XtraTreeList.Nodes.TreeListNode In mHomeNodeMain.Nodes
                If pnode.Nodes.Count > 0 Then
                    If pnode.Expanded Then
                        For Each tnode As DevExpress.XtraTreeList.Nodes.TreeListNode In pnode.Nodes
                            If TypeOf tnode.Tag Is Template Then
                                Dim t As Template = CType(tnode.Tag, Template)
                                If t.TemplateID <> curTemplate.TemplateID Then
                                    tnode.SetValue(0, t.Name)
                                End If
                            ElseIf tnode.Tag <> curTemplate.TemplateID Then
                                tnode.SetValue(0, tnode.GetDisplayText(0).Replace("*", ""))
                            End If
                        Next
                    End If
                End If
            Next

        Else

            For Each tnode As DevExpress.XtraTreeList.Nodes.TreeListNode In mHomeNodeMain.Nodes
                If TypeOf tnode.Tag Is Template Then
                    Dim t As Template
                    t = tnode.Tag
                    If t.TemplateID <> curTemplate.TemplateID Then
                        tnode.SetValue(0, t.Name)
                    End If
                ElseIf tnode.Tag <> curTemplate.TemplateID Then
                    tnode.SetValue(0, tnode.GetDisplayText(0).Replace("*", ""))
                End If
            Next

        End If

        If tabMain.SelectedTabPage Is tpStatsNew Then
            UpdateStats()
        End If
        If tabMain.SelectedTabPage Is tpParametersNew Then
            LoadFieldCodeParameters()
        End If

        State = ObjectStates.Normal
        curTemplate.ObjectState = ObjectStates.Normal
        ' Pending window messages are processed before the node is looked up by its caption.
        Application.DoEvents()
        SelectThisNode(curNode.GetDisplayText(0))
        tsbSaveTemplate.Enabled = False
        btnSave.Enabled = False
        btnClose.Text = "Close"
        Me.Enabled = True
        bCancel = False

    End Sub

    ''' <summary>
    ''' It is possible that there is a mix of usages for a template so we should assign the template to nodes depending on the categories selected
    ''' </summary>
    ''' <param name="pnode">Parent node of the template being processed</param>
    ''' <param name="node">Template node to be processed</param>
    ''' <param name="tmp">Template to be worked with.</param>
    ''' <returns>Last node worked with or nothing.</returns>
    ''' <remarks></remarks>
    Private Function AdjustTemplatesBasedOnAssignmentTypes(ByVal pnode As DevExpress.XtraTreeList.Nodes.TreeListNode, _
        ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode, _
        ByVal tmp As Template) As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Any exception is shown to the user and the function then returns Nothing.
        Try
            ' Default to not found.
            Dim bFoundArch As Boolean = False
            Dim tnodeReturns As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            Dim tnodeTempalte As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim bHasUsage As Boolean

            ' Each Uses* value is converted with CBool, so any non-zero value counts as using that
            ' category.
            Dim bHasArchitectural = CBool(tmp.UsesArchitectural)
            Dim bHasDelinquency = CBool(tmp.UsesDelinquency)
            Dim bHasEscrowDocs = CBool(tmp.UsesEscrowDocuments)
            Dim bHasMaintenance = CBool(tmp.UsesMaintenance)
            Dim bHasMiscellaneous = CBool(tmp.UsesMiscellaneous)
            Dim bHasViolation = CBool(tmp.UsesViolation)
            Dim bHasCompanyInvoices = CBool(tmp.UsesMaintenanceCompany)

            Dim stmp As String = node.GetDisplayText(0)
            ' The node must have a parent node. It is removed first and then re-added as fresh
            ' copies, and its caption is kept in stmp for those copies.
            node.ParentNode.Nodes.Remove(node)

            For Each tln As DevExpress.XtraTreeList.Nodes.TreeListNode In mHomeNodeMain.Nodes
                bHasUsage = False

                ' Categories are matched by their trimmed, lower-case captions. Renaming a
                ' category node's caption stops templates being placed under it.
                If CStr(tln.GetDisplayText(0)).Trim.ToLower = "violation letters" And bHasViolation Then
                    bHasUsage = True
                End If
                If CStr(tln.GetDisplayText(0)).Trim.ToLower = "architectural letters" And bHasArchitectural Then
                    bHasUsage = True
                End If
                If CStr(tln.GetDisplayText(0)).Trim.ToLower = "delinquency letters" And bHasDelinquency Then
                    bHasUsage = True
                End If
                If CStr(tln.GetDisplayText(0)).Trim.ToLower = "work orders" And bHasMaintenance Then
                    bHasUsage = True
                End If
                If CStr(tln.GetDisplayText(0)).Trim.ToLower = "miscellaneous letters" And bHasMiscellaneous Then
                    bHasUsage = True
                End If
                If CStr(tln.GetDisplayText(0)).Trim.ToLower = "maintenance company invoices" And bHasCompanyInvoices Then
                    bHasUsage = True
                End If
                If CStr(tln.GetDisplayText(0)).Trim.ToLower = "escrow documents" And bHasEscrowDocs Then
                    bHasUsage = True
                End If
                ' Report cover sheet is the one category checked through GetUsage instead of a
                ' Uses* property.
                If CStr(tln.GetDisplayText(0)).Trim.ToLower = "report cover sheet" And tmp.GetUsage(TemplateUsageTypes.ReportCoverSheet) Then
                    bHasUsage = True
                End If

                Dim bWasExpanded As Boolean = tln.Expanded
                tln.Expanded = True       ' 12-17-09 We need to "expand" all the nodes in case there are children in this part of the world
                If Not bWasExpanded Then
                    tln.Expanded = False
                End If

                ' For a new template, a copy is added under each used category. Only the first
                ' copy added is returned.
                If State = ObjectStates.New Then
                    ' Adding the new checklist item we must insure that this template doesn't belong already in this list
                    If bHasUsage Then
                        tnodeTempalte = AppendNode(tvMain, stmp, tln, Nothing, False)
                        If Not bFoundArch Then
                            tnodeReturns = tnodeTempalte
                            bFoundArch = True
                        End If
                    End If
                Else
                    ' When editing, the removed node's Tag must still be a Template, because its
                    ' TemplateID is read here. In this path the function returns Nothing.
                    If bHasUsage = True Then
                        Dim bTemplateExists = False
                        For Each templateNode As DevExpress.XtraTreeList.Nodes.TreeListNode In tln.Nodes
                            If TypeOf templateNode.Tag Is Template Then
                                If CType(templateNode.Tag, Template).TemplateID = CType(node.Tag, Template).TemplateID Then
                                    bTemplateExists = True
                                    Exit For
                                End If
                            End If
                        Next
                        If bTemplateExists = False Then
                            AppendNode(tvMain, stmp, tln, Nothing, False)
                        End If
                    Else
                        ' The usage category is unchecked, so we can remove this node.
                        For Each templateNode As DevExpress.XtraTreeList.Nodes.TreeListNode In tln.Nodes
                            If TypeOf templateNode.Tag Is Template Then
                                If CType(templateNode.Tag, Template).TemplateID = CType(node.Tag, Template).TemplateID Then
                                    tln.Nodes.Remove(templateNode)
                                    Exit For
                                End If
                            Else
                                If CInt(templateNode.Tag) = CType(node.Tag, Template).TemplateID Then
                                    tln.Nodes.Remove(templateNode)
                                    Exit For
                                End If

                            End If
                        Next
                    End If
                End If
            Next

            Return (tnodeReturns)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
        End Try

        Return (Nothing)
    End Function

    ''' <summary>
    ''' Updates the template table with a value that represents this template is a standard of templates
    ''' A template that is a standard will "fill in" the UI and save time for the user.  We defined it
    ''' as a "default".  We chose to "fill in" the usage types then the user will have to modify the
    ''' UI to suit his need.  Yes, this is different than what a template is.
    ''' </summary>
    ''' <param name="iTemplateID">Template in question. (0 means to purge all, we never use this)</param>
    ''' <param name="bIsDeleted">Set to yes wethere we are assigning it or revoking it.</param>
    ''' <returns>True is definitely saved to database.</returns>
    ''' <remarks>If this operation does not saved user has not sufficient permissions and MUST do this deed by hand.</remarks>
    Public Function SaveDefaultStatus(ByVal iTemplateID As Integer, ByVal bIsDeleted As Boolean, ByRef erMsg As String) As Boolean
        Try
            Dim paramsRT(3) As OleDb.OleDbParameter
            ' The four parameters are sent in this order. ClientID is always 0.
            paramsRT = New ArrayList() From {
                            BuildParam(OleDb.OleDbType.Integer, 0, "@ClientID", ParameterDirection.Input),
                            BuildParam(OleDb.OleDbType.Integer, iTemplateID, "@TemplateID", ParameterDirection.Input),
                            BuildParam(OleDb.OleDbType.Boolean, bIsDeleted, "@IsDeleted", ParameterDirection.Input),
                            BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input)
                    }.ToArray(GetType(OleDb.OleDbParameter))

            If Not DT.ExecuteSP("[SaveDefaultTemplate]", paramsRT, erMsg) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only acts when the tree is grouped by usage. It selects the first child of the matching
    ''' category whose Template ID, or ListItem Value, equals templateID.
    ''' </summary>
    Private Sub SelectCurrentNode(ByVal templateID As Integer, ByVal usage As TemplateUsageTypes)
        If tsbGroupByUsageNew.Checked Then
            For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In mHomeNodeMain.Nodes
                If n.Tag = usage Then
                    n.Expanded = True
                    For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                        If TypeOf node.Tag Is Template Then
                            If CType(node.Tag, Template).TemplateID = templateID Then
                                tvMain.SelectedNode = node
                                Exit Sub
                            End If
                        ElseIf TypeOf node.Tag Is ListItem Then
                            If CType(node.Tag, ListItem).Value = templateID Then
                                tvMain.SelectedNode = node
                                Exit Sub
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' With nodeText, the first node whose column 0 equals that text is selected. If none matches,
    ''' the search falls back to the path of curNode. With no text, it uses the selected node's path
    ''' and caption.
    ''' </summary>
    Private Sub SelectThisNode(Optional ByVal nodeText As String = "")
        Dim fnode As DevExpress.XtraTreeList.Nodes.TreeListNode
        If nodeText <> "" Then
            Dim hint As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.FindNodeByFieldValue(0, nodeText)
            If hint Is Nothing Then
                fnode = curNode
            Else
                tvMain.SelectedNode = hint
                Exit Sub
            End If
        Else
            fnode = tvMain.SelectedNode
            nodeText = fnode.GetDisplayText(0)
        End If

        If fnode Is Nothing Then Exit Sub

        Dim al As New List(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
        al.Add(fnode)

        ' Builds the ancestor chain ordered from the root down to fnode.
        While Not fnode.ParentNode Is Nothing
            fnode = fnode.ParentNode
            al.Insert(0, fnode)
        End While
        fnode = Nothing

        Dim nodes As DevExpress.XtraTreeList.Nodes.TreeListNodes = mHomeNodeMain.Nodes
        For Each item In al
            Dim tmp As String = ""
            ' A node with no caption gets one from its Data. If that fails, an empty string is
            ' used for matching.
            If item.GetDisplayText(0) Is Nothing Then
                Try
                    tmp = item.Data.ToString
                    item.SetValue(0, tmp)
                Catch
                    tmp = ""
                End Try
            Else
                tmp = item.GetDisplayText(0)
            End If
            ' At each level, the search selects the first caption equal to nodeText. Otherwise it
            ' descends into the first node whose caption matches the ancestor at that level.
            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In nodes
                If node.GetDisplayText(0) = nodeText Then
                    tvMain.SelectedNode = node
                    Exit Sub
                ElseIf node.GetDisplayText(0) = tmp Then
                    node.Expanded = True
                    nodes = node.Nodes
                    Exit For
                End If
            Next
        Next
        ' Nothing along the path matched, so the selection is cleared.
        tvMain.SelectedNode = Nothing
    End Sub

End Class
