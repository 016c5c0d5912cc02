#Region "Imports"
Imports Caliber.Global
Imports AlmeVo
Imports Caliber.Shared.SharedQueries
Imports Common_Objects
Imports Caliber.Shared
Imports SharedObjects

#End Region

Partial Public Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub tvMain_BeforeCollapse(sender As Object, e As DevExpress.XtraTreeList.BeforeCollapseEventArgs) Handles tvMain.BeforeCollapse
        ' Keeping the home node expanded keeps the usage groups visible, since the home node is
        ' the only way to reach them.
        If e.Node Is mHomeNodeMain Then e.CanCollapse = False
    End Sub

    ''' <summary>
    ''' This handler is re-entered while a template loads, so the bImSelecting flag set below turns
    ''' the nested calls into no-ops.
    ''' </summary>
    Private Sub tvMain_SelectedNodeChanged(sender As System.Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvMain.FocusedNodeChanged
        Dim bGetIt As Boolean = True
        Dim sSql As String = ""

        ' When grouping by usage, the home node is not a usage group, so a new template cannot be
        ' created under it.
        If tsbGroupByUsageNew.Checked Then
            If e.Node IsNot mHomeNodeMain Then
                tsbNewTemplate.Enabled = (Not e.Node Is Nothing) And bCanEdit
                popFileNew.Enabled = (Not e.Node Is Nothing) And bCanEdit
            Else
                tsbNewTemplate.Enabled = False
                popFileNew.Enabled = False
            End If
        Else
            tsbNewTemplate.Enabled = (Not e.Node Is Nothing) And bCanEdit
            popFileNew.Enabled = (Not e.Node Is Nothing) And bCanEdit
        End If

        ' If we are in the process of making changes or deciding about changes, then get out of here.
        If bCancel Or bImSelecting Or e.Node Is Nothing Then Exit Sub
        bImSelecting = True

        ' This flag stops the check marks set while the template loads from being treated as user
        ' edits in tvAssign_NodeCheckedChanged.
        bIsLoading = True

        ' Is it the Home node, which doesn't have a parent?
        If e.Node.ParentNode Is Nothing Then
            DisableControls()
        Else
            ' In usage grouping, the children of home are usage categories, not templates, so
            ' there is nothing to load.
            If tsbGroupByUsageNew.Checked And e.Node.ParentNode Is mHomeNodeMain Then
                curTemplate = Nothing
                ClearForm()
                pnlMain.Enabled = False
                tsbEditTemplate.Enabled = False
                tsbLoadTemplate.Enabled = False
            Else
                ' User clicked on a template node.
                Dim tempDS As New DataSet
                Dim errString As String = ""

                If Not e.Node Is Nothing Then
                    Dim pTemplate As Template = Nothing

                    ' Make sure it's really a node
                    If TypeOf (e.Node.Tag) Is Template Then
                        ' If just a banal node came back then get the full object,
                        pTemplate = CType(e.Node.Tag, Template)
                    Else
                        ' Until a template node is first selected, its Tag holds only the
                        ' TemplateID given to AppendNode when the usage group was expanded.
                        sSql = "EXEC LoadTemplate " & iNull(e.Node.Tag, 1, True)
                        Call DT.SelectFill(sSql, "Template", tempDS, errString)

                        ' minimally and superficially test for no records
                        For Each aRow As DataRow In tempDS.Tables("Template").Rows
                            ' Only the first row is used; an empty result leaves pTemplate as
                            ' Nothing and clears the form below.
                            pTemplate = New Template(aRow, gUsr)
                            Exit For
                        Next
                    End If ' did a template come back?
                    If pTemplate IsNot Nothing Then
                        ' Statistics are loaded before LoadThisTemplate so the form shows them on
                        ' the first fill.
                        pTemplate.LoadStats()
                        ' The mailing matrix check only applies to standard email recipients;
                        ' every other type shows it unchecked.
                        If pTemplate.RecipientType = Enums.TemplateRecipientTypes.Standard_Email Then
                            chkMailingMatrix.Checked = pTemplate.InMailingMatrix
                        Else
                            chkMailingMatrix.Checked = False
                        End If

                        Call LoadThisTemplate(pTemplate)

                        ' The full Template object replaces the ID in the Tag, so reselecting this
                        ' node skips the database call until the group is expanded again.
                        e.Node.Tag = pTemplate
                        curTemplate = pTemplate
                        pnlMain.Enabled = True

                        tsbEditTemplate.Enabled = bCanEdit
                        tsbLoadTemplate.Enabled = bCanEdit
                        tsbDeleteTemplate.Enabled = bGetIt And bCanEdit
                        tsbTemplateDemoData.Enabled = bGetIt
                        tsbTemplateDemoDataHighlightColor.Enabled = bGetIt
                        popEditDeleteTemplate.Enabled = bGetIt And bCanEdit
                    Else
                        ' no template means that there are no templates.
                        curTemplate = Nothing
                        ClearForm()
                        pnlMain.Enabled = False
                        tsbEditTemplate.Enabled = False
                        tsbLoadTemplate.Enabled = False
                    End If
                End If
            End If
        End If

        ' We're done lollygagging with this node
        curNode = e.Node

        bIsLoading = False
        bImSelecting = False

        ' Note the following refreshes make things better, but are not vital.
        tvAssign.Refresh()
        tvMain.Refresh()

    End Sub

    ''' <summary>
    ''' This runs before focus moves, so returning CanFocus = False keeps the user on the current
    ''' template.
    ''' </summary>
    Private Sub tvMain_SelectedNodeChanging(sender As Object, e As DevExpress.XtraTreeList.BeforeFocusNodeEventArgs) Handles tvMain.BeforeFocusNode

        If bCancel Or e.Node Is Nothing Then Exit Sub
        If fDS IsNot Nothing Then
            fDS.Close()
            fDS = Nothing
        End If

        Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode = e.Node
        Dim bThrowAway As Boolean = False

        ' If switching templates, put up the changes(if any) dialog
        If UnsavedChanges(newNode, bThrowAway) Then e.CanFocus = False

    End Sub

    Private Sub tvMain_NodeExpandedChanging(sender As System.Object, e As DevExpress.XtraTreeList.BeforeExpandEventArgs) Handles tvMain.BeforeExpand
        Dim pnode As DevExpress.XtraTreeList.Nodes.TreeListNode = e.Node
        Dim sSql As String = ""

        If pnode Is Nothing Then Exit Sub

        Dim tempDS As New DataSet
        Dim errString As String = ""
        ' We're expanding a node that had children so we can get other types, or sub-orgs
        If pnode IsNot mHomeNodeMain AndAlso pnode.HasChildren Then

            ' are we expanding a top level node.
            Dim tu As Enums.TemplateUsageTypes

            ' A usage group's Tag holds its TemplateUsageTypes value, which is passed to
            ' LoadTemplates.
            tu = CInt(pnode.Tag)
            ' Children are rebuilt on every expand, which discards any Template objects cached in
            ' their Tags.
            pnode.Nodes.Clear()
            ' need to get the next level down of subordinates for the primary nodes.
            sSql = "EXEC LoadTemplates " & iNull(tu, 1, True)
            If Not DT.SelectFill(sSql, "Temp", tempDS, errString) Then
                MsgBox(errString, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            For Each cRow As DataRow In tempDS.Tables("Temp").Rows
                Dim tempText = sNull(cRow.Item("Name"), 0, True)
                ' Find out if this is the default template
                If tu = Enums.TemplateUsageTypes.Email Then
                    Dim bIsDefault As Boolean = False

                    If Not IsThisADefault(CInt(iNull(cRow.Item("TemplateID"), 0, True)), bIsDefault, errString) Then
                        MsgBox(errString, MsgBoxStyle.Exclamation, gBrandName)
                        ' Stopping here leaves the group holding only the templates appended
                        ' before the failing row.
                        Exit Sub
                    End If
                    ' The asterisk marks the default email template in the displayed text only.
                    If bIsDefault Then tempText = "*" & tempText
                End If

                ' This is checked for each row so nodes are not appended once the form has been
                ' disposed.
                If Me.IsDisposed Then Exit Sub

                Call AppendNode(tvMain, tempText, pnode, iNull(cRow.Item("TemplateID"), 0, True), False)
            Next
        End If
    End Sub

    ' ===============================
    '
    '      ASSIGNMENT TREE STUFF
    '     
    ' ===============================
    Public Sub LoadAssignmentTreeView()
        Dim tempDS As New DataSet
        Dim errString As String = ""

        'Build the home node, make it a global
        Dim cHome = New Common_Objects.CompanyHomeObject
        tvAssign.ClearNodes()
        tvAssign.BeginUnboundLoad()
        cHome.CompanyName = gMgmtCO.Name
        ' The home node is not checkable (see tvAssign_BeforeCheckNode), so checking it cannot
        ' cascade to the whole organisation.
        mHomeNodeAssign = AppendNode(tvAssign, "Home - " & cHome.ToString(), Nothing, cHome, False)
        tvAssign.Nodes.Add(mHomeNodeAssign)
        Dim reEnable As Boolean = False


        ' it is possible that the tv is disabled at this point.  If this is so, set enabled true for the load and then disable after the load.
        If Not tvAssign.Enabled Then reEnable = True
        ' The tree is enabled only for the load, then set back to disabled before EndUnboundLoad.
        If reEnable Then tvAssign.Enabled = True

        Dim sSql As String = "EXEC LoadClients " & iNull(gUsr.RefID, 1, True) & ", 0"
        Call DT.SelectFill(sSql, "Clients", tempDS, errString)

        ' only send the divisionName if there are sub orgs that we can see
        ' and we're not seeing a division only.
        Dim dSql = "EXEC LoadDivisions " & iNull(gUsr.RefID, 1, True) & ", 0"
        If Not DT.SelectFill(dSql, "Divisions", tempDS, errString) Then
            MsgBox(errString, MsgBoxStyle.Exclamation, "Load Error")
            If reEnable Then tvAssign.Enabled = False
            tvAssign.EndUnboundLoad()
            Exit Sub
        End If

        ' Only top-level divisions go under home; sub-divisions load lazily when their parent is
        ' expanded.
        For Each aRow As DataRow In tempDS.Tables("Divisions").Select("ParentID = 0 OR ParentID IS NULL")
            Dim divhasChildren As Boolean = False
            ' Either count above zero gives the node an expander, which is what triggers the lazy
            ' load in BeforeExpand.
            If iNull(aRow.Item("ChildCount"), 0, True) > 0 Or iNull(aRow.Item("DivChildCount"), 0, True) > 0 Then divhasChildren = True
            AppendNode(tvAssign, sNull(aRow.Item("Name"), 0, True), mHomeNodeAssign, New DataItemObject(aRow, DataItemObject.DataItemTypes.Division), divhasChildren)
        Next

        ' Users limited to a division do not see clients that belong to no division.
        If gUsr.DivisionID <= 0 Then
            For Each aRow As DataRow In tempDS.Tables("Clients").Select("DivisionID <= 0", "ClientName")
                If Not bNull(aRow.Item("Inactive"), 0, True) Then
                    Dim tempText = sNull(aRow.Item("ClientName"), 0, True)
                    Dim cliHasChildren As Boolean = False
                    If bShowGroups Or iNull(aRow.Item("Children"), 0, True) > iNull(aRow.Item("GroupChildren"), 0, True) Then cliHasChildren = True
                    AppendNode(tvAssign, tempText, mHomeNodeAssign, New DataItemObject(aRow, DataItemObject.DataItemTypes.Customer), cliHasChildren)
                End If ' client not inactive
            Next
        End If

        mHomeNodeAssign.Expanded = True

        If tvAssign.Nodes.Count > 0 Then
            tvAssign.SelectedNode = tvAssign.Nodes(0)
        Else
            tvAssign.SelectedNode = Nothing
        End If

        ' return to keep all the users from going shazam.
        If reEnable Then tvAssign.Enabled = False
        tvAssign.EndUnboundLoad()
    End Sub

    Private Sub tvAssign_BeforeCheckNode(sender As Object, e As DevExpress.XtraTreeList.CheckNodeEventArgs) Handles tvAssign.BeforeCheckNode
        ' This is here to prevent checking of the root node or the original home node
        ' so the kids can't be auto-checked.
        If e.Node.ParentNode Is Nothing Then e.CanCheck = False
    End Sub

    Private Sub tvAssign_NodeExpandedChanging(sender As System.Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles tvAssign.BeforeExpand

        Dim theID As Integer
        Dim theType As Enums.ObjectTypes
        Dim ds As New DataSet
        Dim errString As String = ""
        Dim tSql As String = ""

        ' The home node's children are built in LoadAssignmentTreeView, so expanding it loads
        ' nothing here.
        If e.Node Is Nothing OrElse e.Node.ParentNode Is Nothing Then Exit Sub

        Cursor = Cursors.WaitCursor
        Cursor.Show()
        ' DoEvents lets the wait cursor paint before the database calls block the UI thread.
        Application.DoEvents()

        ' Only nodes that have children get loaded
        If e.Node.HasChildren Then

            ' Well then, if it's bad enough to have children then we should make sure we DO have
            ' children! Besides that, we get to add them all to the tree ...so there.

            e.Node.Nodes.Clear()

            ' Check to see if we already know what sort of node this guy is
            Dim hasDetails As Boolean = False

            Dim nodeObject As DataItemObject = Nothing
            ' On first expand the Tag holds a lightweight DataItemObject; it is swapped for the
            ' full object, so later expands skip this step.
            If TypeOf (e.Node.Tag) Is DataItemObject Then
                hasDetails = True
                nodeObject = CType(e.Node.Tag, DataItemObject)
            End If
            If nodeObject IsNot Nothing Then
                If nodeObject.DataItemType = DataItemObject.DataItemTypes.Customer Then
                    If hasDetails Then
                        e.Node.Tag = New Common_Objects.Client(nodeObject.MyDataRow, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, False)
                    End If
                ElseIf nodeObject.DataItemType = DataItemObject.DataItemTypes.Division Then
                    If hasDetails Then
                        e.Node.Tag = New Common_Objects.Division(nodeObject.MyDataRow)
                    End If
                ElseIf nodeObject.DataItemType = DataItemObject.DataItemTypes.Group Then
                    If hasDetails Then
                        e.Node.Tag = New Common_Objects.Group(nodeObject.MyDataRow, False)
                    End If

                End If

            End If


            ' Get the branch from whence we came. should be either a division or client.
            ' Is the one we need.
            If TypeOf (e.Node.Tag) Is Common_Objects.Client Then
                theType = Enums.ObjectTypes.Client
                theID = CType(e.Node.Tag, Client).ClientID
            ElseIf TypeOf (e.Node.Tag) Is Common_Objects.Division Then
                theType = Enums.ObjectTypes.Division
                theID = CType(e.Node.Tag, Division).DivisionID
            ElseIf TypeOf (e.Node.Tag) Is Common_Objects.Group Then
                theType = Enums.ObjectTypes.Group
                theID = CType(e.Node.Tag, Group).ID
            End If

            Dim pGroupCount As Integer = 0

            If theType = Enums.ObjectTypes.Division Then
                Dim tempDS As New DataSet
                'load the sub-divisions and then load the clients under any selected division if they are not inactive

                tSql = "EXEC LoadClients " & iNull(gUsr.RefID, 1, True) & ", " & iNull(theID, 1, True)
                Call DT.SelectFill(tSql, "Clients", tempDS, errString)

                tSql = "EXEC LoadDivisions " & iNull(gUsr.RefID, 1, True) & ", " & iNull(theID, 1, True)
                If Not DT.SelectFill(tSql, "Divisions", tempDS, errString) Then
                    MsgBox(errString, MsgBoxStyle.Exclamation, "Load Error")
                    Cursor = Cursors.Default
                    Cursor.Show()
                    Exit Sub
                End If
                ' Get the divisions underneath:
                If tempDS.Tables("Divisions") IsNot Nothing Then  ' Divisions
                    For Each aRow As DataRow In tempDS.Tables("Divisions").Rows
                        Dim tempText = sNull(aRow.Item("Name"), 0, True)
                        Dim divHasChildren As Boolean = False
                        If iNull(aRow.Item("ChildCount"), 0, True) > 0 Or iNull(aRow.Item("DivChildCount"), 0, True) > 0 Then divHasChildren = True
                        AppendNode(tvAssign, tempText, e.Node, New DataItemObject(aRow, DataItemObject.DataItemTypes.Division), divHasChildren)
                    Next
                End If     ' Divisions not nothing

                Dim showCustomers As Boolean = True
                If gUsr.DivisionID > 0 Then showCustomers = False

                ' either need to be able to see the whole org or the customer must be in the selected division.
                If gUsr.DivisionID = theID Then
                    showCustomers = True
                Else
                    Dim tNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

                    ' A division right under the home node has no parent divisions to check.
                    If e.Node.ParentNode IsNot mHomeNodeAssign Then tNode = e.Node.ParentNode
                    While tNode IsNot Nothing
                        If TypeOf (tNode.Tag) Is Common_Objects.Division Then
                            ' this is the one we're looking for
                            If CType(tNode.Tag, Common_Objects.Division).DivisionID = gUsr.DivisionID Then
                                showCustomers = True
                                tNode = Nothing
                            Else
                                ' This was somewhere else keep checking. because we could not yet be at the end of the line.
                                tNode = tNode.ParentNode
                            End If
                        ElseIf TypeOf (tNode.Tag) Is Common_Objects.CompanyHomeObject Then
                            ' This is the end of the line, don't show the companyHome object.  That is, however,
                            ' the last time through. But we need to let it show customers later on.
                            tNode = Nothing
                            showCustomers = (gUsr.DivisionID <= 0) ' allow the WHOLE home company to be shown to those whose priviledges allow it.
                        End If
                    End While

                End If     ' clients to be loaded. end of building sub-orgs

                ' showCustomer means that we are filling the 
                ' current branch with stuff.  Otherwise, it means
                ' that we saw something that said we can't see you here.
                If showCustomers AndAlso tempDS.Tables("Clients") IsNot Nothing Then ' Customers
                    For Each aRow As DataRow In tempDS.Tables("Clients").Rows
                        If Not bNull(aRow.Item("Inactive"), 0, True) Then
                            Dim tempText = sNull(aRow.Item("ClientName"), 0, True)
                            Dim hasChildren As Boolean = False
                            ' With groups hidden, a client is expandable only when Children
                            ' exceeds GroupChildren; for example, 3 children of which 3 are groups
                            ' gives no expander.
                            If bShowGroups Or iNull(aRow.Item("Children"), 0, True) > iNull(aRow.Item("GroupChildren"), 0, True) Then hasChildren = True
                            AppendNode(tvAssign, tempText, e.Node, New DataItemObject(aRow, DataItemObject.DataItemTypes.Customer), hasChildren)
                        End If ' client not inactive
                    Next
                End If     ' Customers nothing

            Else
                ' Clients and groups only

                ' Load up the Customers
                ds = New DataSet
                tSql = "EXEC LoadChildClients " & iNull(theType, 1, True) & ", " & iNull(theID, 1, True)
                ' A failure is only reported, and loading goes on with whatever tables were
                ' filled, hence the Nothing check below.
                If Not DT.SelectFill(tSql, "Clients", ds, errString) Then MsgBox(errString, MsgBoxStyle.Exclamation, gBrandName)
                If ds.Tables("Clients") IsNot Nothing Then
                    For Each aRow As DataRow In ds.Tables("Clients").Rows
                        If Not bNull(aRow.Item("Inactive"), 0, True) Then
                            Dim tempText = sNull(aRow.Item("ClientName"), 0, True)

                            Dim hasChildren As Boolean = False
                            If bShowGroups Or iNull(aRow.Item("Children"), 0, True) > iNull(aRow.Item("GroupChildren"), 0, True) Then hasChildren = True
                            AppendNode(tvAssign, tempText, e.Node, New DataItemObject(aRow, DataItemObject.DataItemTypes.Customer), hasChildren)
                        End If ' client not Inactive
                    Next
                End If
                'Load up the Groups
                If bShowGroups Then
                    tSql = "EXEC LoadGroups " & iNull(theType, 1, True) & ", " & iNull(theID, 1, True)
                    If Not DT.SelectFill(tSql, "Groups", ds, errString) Then MsgBox(errString, MsgBoxStyle.Exclamation, gBrandName)
                    If ds.Tables("Groups") IsNot Nothing Then
                        For Each aRow As DataRow In ds.Tables("Groups").Rows
                            pGroupCount += 1
                            Dim tempText = sNull(aRow.Item("GroupName"), 0, True)
                            Dim hasChildren As Boolean = False
                            If iNull(aRow.Item("Children"), 0, True) > 0 Then hasChildren = True
                            AppendNode(tvAssign, tempText, e.Node, New DataItemObject(aRow, DataItemObject.DataItemTypes.Group), hasChildren)
                            ' DoEvents on every group keeps the UI responsive during large group
                            ' lists.
                            Application.DoEvents()
                        Next
                    End If
                End If
            End If ' Load more objects.
        End If

        Cursor = Cursors.Default
        Cursor.Show()
        Application.DoEvents()


    End Sub

    Private Sub tvAssign_NodeCheckedChanged(sender As System.Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles tvAssign.AfterCheckNode
        Dim bSaveIt As Boolean = True
        ' Check changes made while bIsPainting is set are not recorded as assignments.
        If e.Node IsNot Nothing And Not bIsPainting Then
            ' The node's own assignment is recorded before its children's check states are
            ' changed.
            MakeAssignmentChange(e.Node, e.Node.CheckState)
            ChangeChildCheckStates(e.Node)

            ' Only the first change moves the state from Clean to Changed and enables Save;
            ' changes made during a template load do not.
            If Not bIsLoading And State = Enums.ObjectStates.Clean Then
                State = Enums.ObjectStates.Changed
                btnSave.Enabled = bSaveIt And bCanEdit
            End If
        End If
    End Sub

    Private Sub MakeAssignmentChange(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode, chk As CheckState)

        ' Update the current(in-memory) template with changes ...
        ' Get Type and ID of the current node - we call it current because this is the 
        ' one we are working with or just worked with.
        Dim tType As Enums.ObjectTypes
        Dim tID As Integer
        Dim ta As Common_Objects.TemplateAssignment

        ' With no template selected, check changes are not recorded anywhere.
        If curTemplate Is Nothing Then Exit Sub

        ' pull out Type and ID for major info
        GetNodeTypeInfo(n, tType, tID)

        ' Create the assignment and set it into the template.  This information
        ' is used later to set the information up in the DB by calling
        ' the CE server object and asking nicely.
        If Not AlreadyAssigned(tType, tID, chk) Then
            ta = New Common_Objects.TemplateAssignment(curTemplate.TemplateID, tType, tID, chk)
            curTemplate.Assignments.Add(ta)
            ' This flag tells the save path that the assignment list must be written.
            curTemplate.AssignmentsChanged = True
        End If ' already assigned
    End Sub

    ''' <summary>
    ''' Tags are either a lightweight DataItemObject (before expand) or a full Division, Client or
    ''' Group (after expand), so both forms map to the same type and ID.
    ''' </summary>
    Private Sub GetNodeTypeAndID(n As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef nt As Common_Objects.DataItemObject.DataItemTypes, ByRef id As Integer)
        If TypeOf (n.Tag) Is Common_Objects.DataItemObject Then
            nt = CType(n.Tag, Common_Objects.DataItemObject).DataItemType
            Select Case nt
                Case Common_Objects.DataItemObject.DataItemTypes.Division
                    id = iNull(CType(n.Tag, DataItemObject).MyDataRow.Item("DivisionID"), 0, True)
                Case Common_Objects.DataItemObject.DataItemTypes.Customer
                    ' Customer rows carry their ID in the CustomerID column, while full Client
                    ' objects expose it as ClientID.
                    id = iNull(CType(n.Tag, DataItemObject).MyDataRow.Item("CustomerID"), 0, True)
                Case Common_Objects.DataItemObject.DataItemTypes.Group
                    id = iNull(CType(n.Tag, DataItemObject).MyDataRow.Item("GroupID"), 0, True)
            End Select


            Exit Sub
        End If

        If TypeOf (n.Tag) Is Common_Objects.Division Then
            nt = Common_Objects.DataItemObject.DataItemTypes.Division
            id = CType(n.Tag, Common_Objects.Division).DivisionID
            Exit Sub
        End If
        If TypeOf (n.Tag) Is Common_Objects.Client Then
            nt = Common_Objects.DataItemObject.DataItemTypes.Customer
            id = CType(n.Tag, Common_Objects.Client).ClientID
            Exit Sub
        End If
        If TypeOf (n.Tag) Is Common_Objects.Group Then
            nt = Common_Objects.DataItemObject.DataItemTypes.Group
            id = CType(n.Tag, Common_Objects.Group).ID
            Exit Sub
        End If

        ' An unrecognised Tag comes back as Group with ID 0, so callers must treat an ID of 0 as
        ' no object.
        nt = Common_Objects.DataItemObject.DataItemTypes.Group
        id = 0

        ' We shouldn't get here ever
        Exit Sub
    End Sub


End Class
