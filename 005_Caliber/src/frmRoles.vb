' Maintains user roles and the role properties each role grants. Roles come from the LoadRoles
' procedure into lstRoles, and the selectable properties come from LoadRoleProperties into two
' parallel views: a flat checked list (clstRoleProperties) and a categorized tree (tvProps), which
' ViewAsList and ViewAsTree swap between. Selecting a role clears both views and checks the
' properties returned by LoadRoleToRolePropertiesLookup. A check change in the active view is
' validated by SettingOK and mirrored into the other view. bIsLoading is raised around
' programmatic check and text changes so handlers skip prompts and the switch into edit state.
' Saving writes the role through SaveRole, then one SetRoleToRolePropertiesLookup call per list
' item, then reloads the role list with the saved role reselected.
Imports ControlsLib
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class frmRoles
    ''' <summary>
    ''' True while the form itself changes checks or text; handlers read it to skip SettingOK
    ''' prompts, the edit-state switch and the ItemChecking/BeforeCheckNode cancellation. It starts
    ''' True so events raised during LoadForm are treated as loading.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Raised only while btnCancel_Click reassigns lstRoles.SelectedItem, so
    ''' lstRoles_SelectedIndexChanged returns at once instead of reloading during that assignment.
    ''' </summary>
    Private bCancel As Boolean = False
    ''' <summary>
    ''' nulState while browsing, addState after NewRole starts a blank role, editState after the
    ''' first user change; Save uses it to choose between inserting (RoleID 0) and updating
    ''' prevRole.
    ''' </summary>
    Private State As AlmeVo.Enums.FormStates = AlmeVo.Enums.FormStates.nulState
    ''' <summary>
    ''' Last role whose properties were loaded into the views; Save takes the ID to update from it
    ''' and btnCancel_Click reselects it.
    ''' </summary>
    Private prevRole As Common_Objects.ListItem
    ''' <summary>
    ''' True when the tree is the active view. The check handlers use it to decide which view they
    ''' must push a change into.
    ''' </summary>
    Dim bTVView As Boolean = True
    ''' <summary>
    ''' Property names excluded from both views, matched exactly against RolePropertyName.
    ''' </summary>
    Private mHiddenRoles As ArrayList = Nothing
    ''' <summary>
    ''' Root node of tvProps; BeforeCollapse keeps it expanded and CustomDrawNodeCheckBox hides the
    ''' checkboxes of its children.
    ''' </summary>
    Dim mHomeNode As TreeListNode = Nothing
    ''' <summary>
    ''' Column index into which AppendNode writes each node's text, read back through
    ''' GetDisplayText(0) when drawing checkboxes.
    ''' </summary>
    Dim mColTextIndex As Integer = 0

    ''' <summary>
    ''' True between EnableEdit(True) and EnableEdit(False); while False, user check attempts in
    ''' either view are cancelled unless bIsLoading is set.
    ''' </summary>
    Private bEditing As Boolean = False

    ''' <summary>
    ''' Perform all actions necessary to set properties for form before it is shown.
    ''' </summary>
    Public Sub LoadForm()
        ' Properties must be loaded before roles, because LoadRoles selects a role and the
        ' selection handler checks tree nodes and list items that must already exist.
        bIsLoading = True
        mHiddenRoles = BuildHiddenList()
        LoadProperties()
        LoadRoles()
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' ArrayList.Contains compares strings by value and case, so a database name differing only in
    ''' case is not hidden. Save iterates list items only, so hidden properties are never passed to
    ''' SetRoleToRolePropertiesLookup by this form.
    ''' </summary>
    Private Function BuildHiddenList() As ArrayList
        Dim hl As ArrayList = New ArrayList
        hl.Add("Add/Delete Customers")
        hl.Add("Edit Customers")
        hl.Add("Edit Customer Notes")
        hl.Add("Manage Late Fee Processes")
        hl.Add("View Late Fee Processes")
        hl.Add("Manage Client Multi-Unit Owners")
        hl.Add("View Client Multi-Unit Owners")
        Return hl
    End Function

    ''' <summary>
    ''' Load all potential role properties into control.
    ''' </summary>
    Private Sub LoadProperties()

        Dim err As String = ""
        Dim ds As New DataSet
        Dim sql As String = ""

        ' Both views are emptied first so that a repeated load does not duplicate items or nodes.
        tvProps.ClearNodes : clstRoleProperties.Items.Clear()
        ' The root gets the Integer -1 as its tag, so RecurseTreeView's TypeOf test skips it;
        ' category nodes use the same tag.
        mHomeNode = AppendNode("Role Properties", Nothing, -1, True)
        tvProps.Nodes.Add(mHomeNode)
        mHomeNode.Expanded = True

        ' The gCaliberExpress setting, converted by bNull, is the procedure's only argument.
        sql = "EXEC LoadRoleProperties " & AlmeVo.xNullFunctions.bNull(Globals.gCaliberExpress, 1)
        Globals.DT.SelectFill(sql, "RoleProperties", ds, err)
        If Not ds Is Nothing Then
            For Each dr As DataRow In ds.Tables("RoleProperties").Rows
                'Check for hidden role in hidden list
                If mHiddenRoles.Contains(AlmeVo.xNullFunctions.sNull(dr("RolePropertyName"))) = False Then
                    ' The flat list receives one RoleProperty per non-hidden row, in the order the
                    ' procedure returns them.
                    Dim rp As RoleProperty = New RoleProperty(dr)
                    clstRoleProperties.Items.Add(rp)
                End If
            Next
        End If

        Dim NodeToolCat As TreeListNode = Nothing
        Dim ParentNode As TreeListNode = Nothing
        ' Iterates every RolePropCategories value from Administration (0) to CAAdministrator (13);
        ' rows whose CategoryID lies outside this range appear in the flat list but get no tree
        ' node.
        For RPCat As RolePropCategories = 0 To 13
            ' The Toolboxes group is created once, when the loop reaches 1, before categories 1 to
            ' 5 need it as a parent. It is created even if none of those categories has rows.
            If RPCat = 1 Then
                NodeToolCat = AppendNode("Toolboxes", mHomeNode, -1, True)
            End If
            ParentNode = Nothing
            ' Categories 1 to 5 (the Toolbox values) nest under Toolboxes and all others under the
            ' root; for example RPCat 3 gives Role Properties > Toolboxes > Client Dashboard.
            If RPCat > 0 And RPCat < 6 Then
                ParentNode = NodeToolCat
            Else
                ParentNode = mHomeNode
            End If
            ' DataTable.Select filters the loaded rows by category; a category with no rows gets
            ' no node at all.
            Dim drs() As DataRow = ds.Tables("RoleProperties").Select("CategoryID = " & AlmeVo.xNullFunctions.iNull(RPCat, 1))
            If drs.Length > 0 Then
                Dim tn As TreeListNode = AppendNode(GetCategoryName(RPCat), ParentNode, -1, True)
                drs = ds.Tables("RoleProperties").Select("CategoryID = " & AlmeVo.xNullFunctions.iNull(RPCat, 1))
                For Each dr As DataRow In drs
                    'Check for hidden role in hidden list
                    If mHiddenRoles.Contains(AlmeVo.xNullFunctions.sNull(dr("RolePropertyName"))) = False Then
                        Dim rp As RoleProperty = New RoleProperty(dr)
                        ' Leaf nodes carry their RoleProperty as the Tag, which RecurseTreeView,
                        ' the check handlers and the tooltip handler all rely on.
                        Dim tni As TreeListNode = AppendNode(rp.Text, tn, rp)
                        tni.Checked = False
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps a category to its tree caption. Delinquency has no case of its own, so category 10 is
    ''' labelled "Other".
    ''' </summary>
    Private Function GetCategoryName(rpc As RolePropCategories) As String
        Select Case rpc
            Case RolePropCategories.Administration
                Return "Administration"
            Case RolePropCategories.AccountsPayable
                Return "Accounts Payable Functions"
            Case RolePropCategories.AccountsReceivable
                Return "Accounts Receivable Functions"
            Case RolePropCategories.ComplianceMaintenance
                Return "Compliance & Maintenance Functions"
            Case RolePropCategories.General
                Return "General"
            Case RolePropCategories.ToolboxAccount
                Return "Unit Account Dashboard"
            Case RolePropCategories.ToolboxClient
                Return "Client Dashboard"
            Case RolePropCategories.ToolboxDivision
                Return "Division Dashboard"
            Case RolePropCategories.ToolboxGroup
                Return "Group Dashboard"
            Case RolePropCategories.ToolboxHome
                Return "Home Dashboard"
            Case RolePropCategories.Architectural
                Return "Architectural"
            Case RolePropCategories.EscrowDocuments
                Return "Escrow Documents"
            Case RolePropCategories.CAAdministrator
                Return "Corporate Accounting"
            Case Else
                Return "Other"
        End Select
    End Function

    ''' <summary>
    ''' Load role data into listbox.
    ''' </summary>
    ''' <param name="ID">Set if you want a specific role ID to be viewed when the load is complete, otherwise load first role in list.</param>
    Private Sub LoadRoles(Optional ID As Integer = 0)

        Dim err As String = ""
        Dim ds As New DataSet
        Dim sql As String = ""

        ' Roles are fetched and the list rebuilt on every call, so renames and deletions made by
        ' Save and DeleteRole show up.
        sql = "EXEC LoadRoles"
        Globals.DT.SelectFill(sql, "Roles", ds, err)
        lstRoles.Items.Clear()

        If Not ds Is Nothing Then
            For Each dr As DataRow In ds.Tables("Roles").Rows
                Dim li As New Common_Objects.ListItem
                li.Text = AlmeVo.xNullFunctions.sNull(dr("RoleName"))
                li.Value = AlmeVo.xNullFunctions.iNull(dr("RoleID"))
                lstRoles.Items.Add(li)
            Next
            If lstRoles.Items.Count > 0 Then
                ' With an ID, only a role with that Value is selected; if no role matches, nothing
                ' is selected and the views keep their current checks.
                If ID > 0 Then 'Set to the incoming ID
                    For i As Integer = 0 To lstRoles.Items.Count - 1
                        If CType(lstRoles.Items(i), Common_Objects.ListItem).Value = ID Then
                            ' The caller's loading flag is saved and restored around the selection
                            ' so the surrounding code sees its own state again afterwards.
                            Dim iLoad As Boolean = bIsLoading
                            bIsLoading = True
                            ' Assigning the index that is already selected raises no
                            ' SelectedIndexChanged, so the handler is called directly to reload
                            ' that role's properties after a save.
                            If lstRoles.SelectedIndex = i Then
                                lstRoles_SelectedIndexChanged(New Object, New System.EventArgs)
                            Else
                                lstRoles.SelectedIndex = i
                            End If
                            bIsLoading = iLoad
                            Exit For
                        End If
                    Next
                Else 'Set to 0, load first record
                    ' Selecting index 0 lets the SelectedIndexChanged handler load the first
                    ' role's properties.
                    lstRoles.SelectedIndex = 0
                End If
            Else
                ' With no roles at all, the definition group stays disabled.
                grpDef.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recurses treeview nodes to find role property passed and set control.
    ''' </summary>
    ''' <param name="RolePropID">ID of RoleProperty to check</param>
    ''' <param name="tn">treenode to recurse children</param>
    ''' <param name="Checked">New value for 'Checked'</param>
    ''' <param name="bFound">Set to true if property found</param>
    Private Sub RecurseTreeView(ByVal RolePropID As Integer, ByRef tn As TreeListNode, ByVal Checked As Boolean, ByRef bFound As Boolean)
        ' Depth-first search that stops at the first node whose RoleProperty has the given ID.
        ' bFound is passed ByRef so the stop propagates up through every level, and callers
        ' looping over top-level nodes also stop on it. Only that one node's Checked is set.
        Dim childNode As TreeListNode

        If Not tn Is Nothing Then
            If Not tn.Tag Is Nothing Then
                If TypeOf tn.Tag Is RoleProperty Then
                    If CType(tn.Tag, RoleProperty).ID = RolePropID Then
                        tn.Checked = Checked
                        bFound = True
                        Exit Sub
                    End If
                End If
            End If

            If tn.Nodes.Count > 0 Then
                For Each childNode In tn.Nodes
                    RecurseTreeView(RolePropID, childNode, Checked, bFound)
                    If bFound Then
                        Exit Sub
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unchecks every RoleProperty node in the subtree and leaves root and category nodes as they
    ''' are; unlike RecurseTreeView it never stops early.
    ''' </summary>
    Private Sub RecurseTreeViewClear(ByRef tn As TreeListNode)
        Dim childNode As TreeListNode

        If Not tn Is Nothing Then
            If Not tn.Tag Is Nothing Then
                If TypeOf tn.Tag Is RoleProperty Then
                    tn.Checked = False
                End If
            End If

            If tn.Nodes.Count > 0 Then
                For Each childNode In tn.Nodes
                    RecurseTreeViewClear(childNode)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empties the name and unchecks every property in both views. bIsLoading is raised so the
    ''' check events raised here neither run SettingOK prompts nor enter edit state; the caller's
    ''' value is restored at the end.
    ''' </summary>
    Private Sub ClearForm()

        Dim iLoad As Boolean = bIsLoading
        bIsLoading = True
        txtRoleName.Text = ""

        For Each tn As TreeListNode In tvProps.Nodes
            RecurseTreeViewClear(tn)
        Next

        clstRoleProperties.ClearSelected()
        For i As Integer = 0 To clstRoleProperties.Items.Count - 1
            clstRoleProperties.SetItemChecked(i, False)
        Next
        bIsLoading = iLoad
    End Sub

    ''' <summary>
    ''' Decides whether a check change may stand; a False result makes the caller revert the check.
    ''' Unchecking is always accepted. When the user checks Administrator, every other list item is
    ''' unchecked. While Administrator is checked, the user cannot check anything else. Accounting
    ''' Administrator follows the same pattern, but only for items whose AccountingFunction is True.
    ''' </summary>
    Private Function SettingOK(rp As RoleProperty, newValue As Boolean) As Boolean
        'Verify that the role data a user wants to save 
        'is acceptable.

        If newValue = False Then Return True
        ' Holds the caller's loading flag so it can be restored after each forced uncheck.
        Dim bIL As Boolean = bIsLoading
        ' The Administrator branch runs only for user actions; during loading, Administrator falls
        ' through to the checks below.
        If rp.Text = "Administrator" And newValue = True And Not bIsLoading Then
            'Uncheck all other properties, if necessary.

            'Set all others to be unchecked
            For i As Integer = 0 To clstRoleProperties.Items.Count - 1
                If CType(clstRoleProperties.Items(i), Caliber.RoleProperty).Text <> "Administrator" Then
                    ' Raised so the ItemCheck and AfterCheckNode events raised by these forced
                    ' unchecks skip prompts and the edit-state switch.
                    bIsLoading = True
                    clstRoleProperties.SetItemChecked(i, False)
                    ' The tree is updated here only when it is the active view; when the list is
                    ' active, the ItemCheck handler raised by SetItemChecked mirrors the uncheck
                    ' into the tree itself.
                    If bTVView Then
                        Dim bFound As Boolean = False
                        For Each tn As TreeListNode In tvProps.Nodes
                            RecurseTreeView(CType(clstRoleProperties.Items(i), Caliber.RoleProperty).ID, tn, False, bFound)
                            If bFound Then
                                Exit For
                            End If
                        Next
                    End If
                    bIsLoading = bIL
                End If
            Next
            Return True
        Else
            ' Reads the check state of the first item named Administrator; if no such item exists,
            ' bIsAdmin stays False.
            Dim bIsAdmin As Boolean = False
            For i As Integer = 0 To clstRoleProperties.Items.Count - 1
                If CType(clstRoleProperties.Items(i), Caliber.RoleProperty).Text = "Administrator" Then
                    If clstRoleProperties.GetItemChecked(i) = True Then
                        bIsAdmin = True
                    End If
                    Exit For
                End If
            Next
            ' For example, with Administrator checked, a user checking any other property sees
            ' this message and the check is reverted by the caller.
            If bIsAdmin = True And rp.Text <> "Administrator" And Not bIsLoading Then
                'Admin is checked and another role is being checked.
                MsgBox("It is unnecessary to select any other role properties when 'Administrator' is checked.", vbInformation, "Role Property Selection Error")
                Return False
            Else
                ' This branch does not test bIsLoading, so it also runs while a role is being
                ' loaded. Accounting properties checked before Accounting Administrator in the
                ' lookup rows are then unchecked.
                If rp.Text = "Accounting Administrator" And newValue = True Then
                    'Uncheck all other accounting properties, if necessary.
                    'Set all others to be unchecked
                    For i As Integer = 0 To clstRoleProperties.Items.Count - 1
                        If CType(clstRoleProperties.Items(i), Caliber.RoleProperty).Text <> "Accounting Administrator" Then
                            bIsLoading = True
                            Dim o As Object = clstRoleProperties.Items(i)
                            Dim roly As RoleProperty = CType(o, RoleProperty)
                            ' Only properties flagged as accounting functions are cleared; other
                            ' properties keep their checks.
                            If roly.AccountingFunction = True Then
                                clstRoleProperties.SetItemChecked(i, False)
                                If bTVView Then
                                    Dim bFound As Boolean = False
                                    For Each tn As TreeListNode In tvProps.Nodes
                                        RecurseTreeView(roly.ID, tn, False, bFound)
                                        If bFound Then
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                            bIsLoading = bIL
                        End If
                    Next
                    Return True
                Else
                    Dim bIsAcctAdmin As Boolean = False
                    For i As Integer = 0 To clstRoleProperties.Items.Count - 1
                        If CType(clstRoleProperties.Items(i), Caliber.RoleProperty).Text = "Accounting Administrator" Then
                            If clstRoleProperties.GetItemChecked(i) = True Then
                                bIsAcctAdmin = True
                            End If
                            Exit For
                        End If
                    Next
                    ' The message appears only for a user action that checks an accounting
                    ' property while Accounting Administrator is already checked.
                    If bIsAcctAdmin = True And rp.Text <> "Accounting Administrator" And rp.AccountingFunction = True And Not bIsLoading Then
                        'Acct Admin is checked and another accounting role is being checked.
                        MsgBox("It is unnecessary to select any other accounting role properties when 'Accounting Administrator' is checked.", vbInformation, "Role Property Selection Error")
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Save new or existing role properties
    ''' </summary>
    Private Function Save() As Boolean
        ' Nothing is written unless the property combination passes IsValidated.
        If Not IsValidated() Then Return False
        Dim sql As String = ""
        Globals.fMain.StatusText = "Saving Role..."
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()
        ' Lets the status text and wait cursor repaint before the blocking database calls.
        System.Windows.Forms.Application.DoEvents()

        Dim err As String = ""
        Dim iReturn As Integer
        ' Params(3) declares four elements, indices 0 to 3, one per SaveRole parameter.
        Dim Params(3) As System.Data.OleDb.OleDbParameter
        ' A RoleID of 0 makes SaveRole insert a new role and report its ID through @NewRoleID;
        ' otherwise the role loaded as prevRole is updated.
        If State = AlmeVo.Enums.FormStates.addState Then
            iReturn = 0
        Else : iReturn = CInt(prevRole.Value)
        End If
        For i As Integer = 0 To Params.Length - 1
            Params(i) = New System.Data.OleDb.OleDbParameter
        Next
        Params(0).OleDbType = OleDb.OleDbType.Integer
        Params(0).ParameterName = "@RoleID"
        Params(0).Value = iReturn
        Params(1).OleDbType = OleDb.OleDbType.VarChar
        Params(1).Size = 200
        Params(1).ParameterName = "@RoleName"
        Params(1).Value = AlmeVo.xNullFunctions.sNull(txtRoleName.Text)
        Params(2).OleDbType = OleDb.OleDbType.Integer
        Params(2).ParameterName = "@UserID"
        Params(2).Value = AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
        Params(3).OleDbType = OleDb.OleDbType.Integer
        Params(3).Direction = ParameterDirection.Output
        Params(3).ParameterName = "@NewRoleID"
        Params(3).Value = 0

        Dim success As Boolean = Globals.DT.ExecuteSP("SaveRole", Params, err)
        If Not success Then
            Globals.fMain.StatusText = ""
            Cursor.Current = Cursors.Default
            Cursor.Show()
            MsgBox(err, vbInformation, AlmeVo.Globals.gBrandName)
            Return False
        Else
            ' Only an insert takes its ID from the output parameter; an update keeps prevRole's ID
            ' for the property rows and the reselection.
            If iReturn = 0 Then
                iReturn = AlmeVo.xNullFunctions.iNull(Params(3).Value)
            End If
            'Now set new role properties for this role
            Dim bPropsOK As Boolean = True
            Dim sPropErr As String = ""
            ' Every list item is written with its current check state as the third argument, so
            ' unchecked properties are written as well. A failing call does not stop the remaining
            ' ones; only the last error text is kept.
            For i As Integer = 0 To clstRoleProperties.Items.Count - 1
                sql = "EXEC SetRoleToRolePropertiesLookup " & AlmeVo.xNullFunctions.iNull(iReturn, 1) & ", " & AlmeVo.xNullFunctions.iNull(CType(clstRoleProperties.Items(i), Caliber.RoleProperty).ID, 1) & ", " & AlmeVo.xNullFunctions.bNull(clstRoleProperties.GetItemChecked(i), 1)
                If Not Globals.DT.ExecuteSQL(sql, err) Then
                    bPropsOK = False
                    sPropErr = err
                End If
            Next

            ' The form returns to browse mode, and LoadRoles(iReturn) reselects the saved role,
            ' reloading its checks from the database.
            EnableEdit(False)
            btnSave.Enabled = False
            btnCancel.Enabled = False
            tsRolesAdd.Enabled = True
            tsRolesDelete.Enabled = True
            State = AlmeVo.Enums.FormStates.nulState
            LoadRoles(iReturn)
            Globals.fMain.StatusText = ""
            Cursor.Current = Cursors.Default
            Cursor.Show()
            ' Property errors are reported only after the role list has been reloaded.
            If Not bPropsOK Then
                MsgBox(sPropErr, vbInformation, AlmeVo.Globals.gBrandName)
                Return False
            End If

        End If

    End Function

    ''' <summary>
    ''' A checked Administrator or Accounting Administrator passes at once, skipping the remaining
    ''' rule. Otherwise "Manage Unit Owner Accounts (limited)" needs "Manage Unit Contacts" or
    ''' "Manage Unit Contacts (limited)"; for example the owner-accounts item plus the limited
    ''' contacts item passes, while the owner-accounts item alone shows the message and fails.
    ''' </summary>
    Private Function IsValidated() As Boolean
        Dim bAcctMgr As Boolean = False
        Dim bContactMgr As Boolean = False
        Dim bNoContactMgr As Boolean = False
        For i As Integer = 0 To Me.clstRoleProperties.Items.Count - 1
            If clstRoleProperties.GetItemChecked(i) = True Then
                Select Case CType(clstRoleProperties.Items(i), RoleProperty).Text
                    Case "Administrator", "Accounting Administrator"
                        Return True
                    Case "Manage Unit Owner Accounts (limited)"
                        bAcctMgr = True
                    Case "Manage Unit Contacts"
                        bContactMgr = True
                    Case "Manage Unit Contacts (limited)"
                        bNoContactMgr = True
                End Select
            End If
        Next
        If bAcctMgr = True And (bContactMgr = False And bNoContactMgr = False) Then
            MsgBox("If you select 'Unit Account Info (limited)' as a role property, you must also select 'Manage Contacts' or 'Manage Contacts (limited)'. Please try again.", MsgBoxStyle.Exclamation, "Role Property Validation")
            Return False
        End If
        Return True
    End Function

    Public Sub CloseForm()
        Hide()
        Dispose()
    End Sub

    ''' <summary>
    ''' Guarded by bTVView so repeated clicks do nothing. The check handlers keep both views in
    ''' sync, so switching needs no reload; only visibility, z-order and the toolbar state change.
    ''' </summary>
    Private Sub ViewAsList()
        If bTVView Then
            clstRoleProperties.Visible = True
            tvProps.Visible = False
            tvProps.SendToBack()
            clstRoleProperties.BringToFront()
            tsbViewAsList.Down = True
            bTVView = False
        End If
    End Sub

    Private Sub ViewAsTree()
        If bTVView = False Then
            clstRoleProperties.Visible = False
            tvProps.Visible = True
            tvProps.BringToFront()
            clstRoleProperties.SendToBack()
            tsbViewAsTree.Down = True
            bTVView = True
        End If
    End Sub

    ''' <summary>
    ''' Appends a tree node under nParNode, or with parent ID 0 when there is no parent. oTag
    ''' becomes the node's Tag, and the text is also stored in column mColTextIndex so
    ''' GetDisplayText(0) can read it later.
    ''' </summary>
    Private Function AppendNode(ByVal sNodeText As String, ByVal nParNode As TreeListNode, ByVal oTag As Object, Optional ByVal bHasChildren As Boolean = False) As TreeListNode
        Dim iNodeId As Integer = 0
        Dim nNode As TreeListNode

        If nParNode IsNot Nothing Then
            iNodeId = nParNode.Id
        End If
        nNode = tvProps.AppendNode(sNodeText, iNodeId, oTag)
        nNode.HasChildren = bHasChildren
        nNode.SetValue(mColTextIndex, sNodeText)
        Return nNode
    End Function

    ''' <summary>
    ''' Switches between browse and edit mode. While editing, the role list, Add, Delete and Close
    ''' are disabled so the user cannot leave the role with unsaved changes; bEditing also unlocks
    ''' user checks in both views.
    ''' </summary>
    Private Sub EnableEdit(ByVal bAllowEdit As Boolean)

        bEditing = bAllowEdit
        lstRoles.Enabled = Not bAllowEdit
        tsRolesAdd.Enabled = Not bAllowEdit
        tsRolesDelete.Enabled = Not bAllowEdit
        btnClose.Enabled = Not bAllowEdit
        tvProps.OptionsBehavior.ReadOnly = Not bAllowEdit
        txtRoleName.ReadOnly = Not bAllowEdit
        btnSave.Enabled = bAllowEdit
        btnCancel.Enabled = bAllowEdit

    End Sub

    ''' <summary>
    ''' Two paths. Copying inserts a new role through SaveRole with RoleID 0, copies every lookup
    ''' row of the chosen role to it as granted, and reloads with the new role selected, without
    ''' entering edit mode. The blank path only prepares the form in addState; nothing is written
    ''' until Save.
    ''' </summary>
    Private Sub NewRole()
        Dim sql As String = ""
        If MsgBox("Would you like to copy an existing user role to use for this new role?", vbQuestion + vbYesNo, "Copy") = vbYes Then
            Dim roleIDColl As ArrayList = New ArrayList
            For Each li As Common_Objects.ListItem In lstRoles.Items
                roleIDColl.Add(New SharedObjects.ComboObj(li.Value, li.Text))
            Next
            Dim fsfdd As SharedObjects.FrmSelectFromDropDown1 = New SharedObjects.FrmSelectFromDropDown1(roleIDColl, "Existing Roles", "Select existing role to copy:")
            If fsfdd.ShowDialog() = DialogResult.OK Then
                Dim sRoleName As String = InputBox("Please enter a name for the new role.", "Role Name", "NEW ROLE")
                ' Holds the ID of the role chosen as the source to copy from, not the ID of the
                ' new role.
                Dim iNewRoleID As Integer = fsfdd.SelectedID
                Dim err As String = ""
                Dim ds As New DataSet
                txtRoleName.Text = sRoleName
                Dim iReturn As Integer = 0
                Dim Params(3) As System.Data.OleDb.OleDbParameter
                For i As Integer = 0 To Params.Length - 1
                    Params(i) = New System.Data.OleDb.OleDbParameter
                Next
                Params(0).OleDbType = OleDb.OleDbType.Integer
                Params(0).ParameterName = "@RoleID"
                Params(0).Value = 0
                Params(1).OleDbType = OleDb.OleDbType.VarChar
                Params(1).Size = 200
                Params(1).ParameterName = "@RoleName"
                Params(1).Value = AlmeVo.xNullFunctions.sNull(txtRoleName.Text)
                Params(2).OleDbType = OleDb.OleDbType.Integer
                Params(2).ParameterName = "@UserID"
                Params(2).Value = AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
                Params(3).OleDbType = OleDb.OleDbType.Integer
                Params(3).Direction = ParameterDirection.Output
                Params(3).ParameterName = "@NewRoleID"
                Params(3).Value = 0

                Dim success As Boolean = Globals.DT.ExecuteSP("SaveRole", Params, err)
                If Not success Then
                    MsgBox(err, vbInformation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    ' The new role's ID comes back through the @NewRoleID output parameter.
                    iReturn = AlmeVo.xNullFunctions.iNull(Params(3).Value)
                    sql = "EXEC LoadRoleToRolePropertiesLookup " & AlmeVo.xNullFunctions.iNull(iNewRoleID, 1)
                    Globals.DT.SelectFill(sql, "RTRP", ds, err)
                    Dim SQLs As ArrayList = New ArrayList
                    If Not ds Is Nothing Then
                        For Each dr As DataRow In ds.Tables("RTRP").Rows
                            ' Each property the source role has is written as granted for the new
                            ' role; all statements run together through ExecuteMultiple.
                            SQLs.Add("EXEC SetRoleToRolePropertiesLookup " & AlmeVo.xNullFunctions.iNull(iReturn, 1) & ", " & AlmeVo.xNullFunctions.iNull(dr("RolePropertyID"), 1) & ", " & AlmeVo.xNullFunctions.bNull(True, 1))
                        Next
                    End If
                    If SQLs.Count > 0 Then
                        If Not Globals.DT.ExecuteMultiple(SQLs, err) Then
                            MsgBox(err, vbInformation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                    End If
                    btnSave.Enabled = False
                    btnCancel.Enabled = False
                    tsRolesAdd.Enabled = True
                    tsRolesDelete.Enabled = True
                    State = AlmeVo.Enums.FormStates.nulState
                    LoadRoles(iReturn)
                End If
            End If
        Else
            ' Raised so the clearing and the deselection below do not mark the form as edited.
            bIsLoading = True
            ClearForm()
            tsRolesAdd.Enabled = False
            tsRolesDelete.Enabled = False
            btnSave.Enabled = True
            btnCancel.Enabled = True
            ' Deselecting raises the selection handler, which clears the views and disables
            ' grpDef, so grpDef is re-enabled only after this line.
            lstRoles.SelectedIndex = -1
            State = AlmeVo.Enums.FormStates.addState
            grpDef.Enabled = True
            EnableEdit(True)
            txtRoleName.Focus()
            bIsLoading = False
        End If
    End Sub

    ''' <summary>
    ''' Only unlocks the controls; State becomes editState on the first actual change.
    ''' </summary>
    Private Sub EditRole()
        EnableEdit(True)
    End Sub

    Private Sub DeleteRole()
        ' Only a selected role can be deleted.
        If lstRoles.SelectedItem Is Nothing Then Exit Sub
        Dim sql As String = ""
        If MsgBox("Deleting this role could cause users associated with this role to no longer have access to the system." & vbNewLine & vbNewLine & _
                  "Are you sure you want to delete this role?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = vbYes Then
            Globals.fMain.StatusText = "Deleting Role..."
            Cursor.Current = Cursors.WaitCursor
            Cursor.Show()
            System.Windows.Forms.Application.DoEvents()
            Dim id As Integer = CInt(CType(lstRoles.SelectedItem, Common_Objects.ListItem).Value)
            Dim err As String = ""
            ' DeleteObject receives the Role object type, the role's ID and the current user's ID.
            sql = "EXEC DeleteObject " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.Role, 1) & ", " & AlmeVo.xNullFunctions.iNull(id, 1) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
            If Not Globals.DT.ExecuteSQL(sql, err) Then
                ' A failure with an empty error text shows no message.
                If Not err = "" Then
                    MsgBox(err)
                End If
            End If
            ' The form is reset and reloaded whether or not the delete succeeded; LoadRoles
            ' without an ID selects the first remaining role.
            State = AlmeVo.Enums.FormStates.nulState
            btnSave.Enabled = False
            btnCancel.Enabled = False
            tsRolesAdd.Enabled = True
            ClearForm()
            LoadRoles()
            Globals.fMain.StatusText = ""
            Cursor.Current = Cursors.Default
            Cursor.Show()
        End If
    End Sub

#Region "Form Control Events..."

    Private Sub frmRoles_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Icon = SharedObjects.Globals.Favicon
        clstRoleProperties.Visible = True
        ' The list starts behind the tree, so the tree is the view shown first, matching bTVView's
        ' initial True.
        clstRoleProperties.SendToBack()

    End Sub

    ''' <summary>
    ''' Loads the selected role into both views. The list is disabled during the load to block
    ''' another selection, and bIsLoading keeps the check events from prompting or entering edit
    ''' state. On exit bIsLoading is always False, whatever it was before.
    ''' </summary>
    Private Sub lstRoles_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lstRoles.SelectedIndexChanged
        If bCancel Then Exit Sub
        lstRoles.Enabled = False
        bIsLoading = True
        ClearForm()
        ' With no selection, the definition group is disabled and prevRole keeps its old value.
        grpDef.Enabled = Not lstRoles.SelectedItem Is Nothing
        If Not lstRoles.SelectedItem Is Nothing Then
            Dim err As String = ""
            Dim ds As New DataSet
            Dim sql As String = ""

            txtRoleName.Text = lstRoles.SelectedItem.ToString
            ' The role's Value is appended directly to the statement text.
            sql = "EXEC LoadRoleToRolePropertiesLookup " & CType(lstRoles.SelectedItem, Common_Objects.ListItem).Value
            Globals.DT.SelectFill(sql, "RTRP", ds, err)
            If Not ds Is Nothing Then
                For Each dr As DataRow In ds.Tables("RTRP").Rows
                    Dim bFound As Boolean = False
                    For Each tn As TreeListNode In tvProps.Nodes
                        ' In the tree only the first node with the property's ID is checked; in
                        ' the flat list every item with that ID is checked.
                        RecurseTreeView(AlmeVo.xNullFunctions.iNull(dr("RolePropertyID")), tn, True, bFound)
                        If bFound Then
                            Exit For
                        End If
                    Next
                    For i As Integer = 0 To clstRoleProperties.Items.Count - 1
                        If CType(clstRoleProperties.Items(i), RoleProperty).ID = AlmeVo.xNullFunctions.iNull(dr("RolePropertyID")) Then
                            clstRoleProperties.SetItemChecked(i, True)
                        End If
                    Next
                Next
            End If

            prevRole = CType(lstRoles.SelectedItem, Common_Objects.ListItem)
        End If
        bIsLoading = False
        lstRoles.Enabled = True

    End Sub

    ''' <summary>
    ''' Runs for every list check change. SettingOK rejects some changes, and a rejection forces the
    ''' new value back to Unchecked. The first accepted user change while browsing enters editState
    ''' and enables Save and Cancel. When the list is the active view, the final value is pushed
    ''' into the tree. Any exception is swallowed.
    ''' </summary>
    Private Sub clstRoleProperties_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles clstRoleProperties.ItemCheck
        Try
            If Not clstRoleProperties.Items(e.Index) Is Nothing Then
                ' CheckState converts to Boolean as Unchecked to False and any other state to
                ' True.
                If SettingOK(clstRoleProperties.Items(e.Index), CType(e.NewValue, Boolean)) Then
                    If Not bIsLoading And State = AlmeVo.Enums.FormStates.nulState Then
                        State = AlmeVo.Enums.FormStates.editState
                        btnSave.Enabled = True : btnCancel.Enabled = True
                        tsRolesAdd.Enabled = False
                    End If
                Else
                    e.NewValue = CheckState.Unchecked
                End If
            End If
            ' Only when the list is active; when the tree is active, the tree handler has already
            ' made the matching change.
            If bTVView = False Then
                Try
                    Dim bFound As Boolean = False
                    Dim rp As RoleProperty = CType(clstRoleProperties.Items(e.Index), RoleProperty)
                    For Each tn As TreeListNode In tvProps.Nodes
                        RecurseTreeView(rp.ID, tn, CType(e.NewValue, Boolean), bFound)
                        If bFound Then
                            Exit For
                        End If
                    Next
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The first user edit of the name while browsing enters editState, the same way a first
    ''' property change does.
    ''' </summary>
    Private Sub txtRoleName_TextChanged(sender As Object, e As System.EventArgs) Handles txtRoleName.TextChanged
        If Not bIsLoading And State = AlmeVo.Enums.FormStates.nulState Then
            State = AlmeVo.Enums.FormStates.editState
            btnSave.Enabled = True : btnCancel.Enabled = True
            tsRolesAdd.Enabled = False
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Hide()
        Dispose()
    End Sub

    ''' <summary>
    ''' Discards unsaved changes by reloading from the database. bCancel keeps the reselection of
    ''' prevRole from triggering a load, and the handler is then run exactly once. It is called
    ''' directly when the wanted item is already selected, because reassigning it raises no event;
    ''' otherwise it runs through the selection change. Without a previous role, the first role is
    ''' shown.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        EnableEdit(False)
        State = AlmeVo.Enums.FormStates.nulState
        bCancel = True
        lstRoles.SelectedItem = prevRole
        bCancel = False
        bIsLoading = True
        ClearForm()
        'Set values here
        If lstRoles.Items.Count > 0 Then
            If prevRole Is Nothing Or lstRoles.SelectedIndex = -1 Then
                If lstRoles.SelectedIndex = 0 Then
                    lstRoles_SelectedIndexChanged(sender, e)
                Else
                    lstRoles.SelectedIndex = 0
                End If
            Else
                If CType(lstRoles.SelectedItem, Common_Objects.ListItem).Equals(prevRole) Then
                    lstRoles_SelectedIndexChanged(sender, e)
                Else
                    lstRoles.SelectedItem = prevRole
                End If
            End If
        End If
        bIsLoading = False
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Save()
    End Sub

    ''' <summary>
    ''' Cancels user-initiated list checks outside edit mode; checks made while loading pass because
    ''' bIsLoading is set.
    ''' </summary>
    Private Sub clstRoleProperties_ItemChecking(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckingEventArgs) Handles clstRoleProperties.ItemChecking
        If Not bEditing And Not bIsLoading Then e.Cancel = True
    End Sub

    Private Sub clstRoleProperties_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles clstRoleProperties.MouseMove

    End Sub

    Private Sub clstRoleProperties_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles clstRoleProperties.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Runs after a tree node's check changes. A change rejected by SettingOK is undone by
    ''' unchecking the node, and an accepted one is copied into the flat list when the tree is the
    ''' active view. Root and category nodes carry the Integer -1 as Tag, so the cast to
    ''' RoleProperty throws and the outer Catch ends the handler.
    ''' </summary>
    Private Sub tvProps_NodeCheckedChanged(sender As Object, e As NodeEventArgs) Handles tvProps.AfterCheckNode
        Try
            If SettingOK(CType(e.Node.Tag, RoleProperty), e.Node.Checked) Then
            Else
                e.Node.Checked = False
                Exit Sub
            End If
            ' When the list is the active view, the list's own handler has already made the
            ' matching change.
            If bTVView = False Then Exit Sub

            Try
                Dim rpli As RoleProperty = CType(e.Node.Tag, RoleProperty)
                For i As Integer = 0 To clstRoleProperties.Items.Count - 1
                    If CType(clstRoleProperties.Items(i), RoleProperty).ID = rpli.ID Then
                        clstRoleProperties.SetItemChecked(i, e.Node.Checked)
                        System.Windows.Forms.Application.DoEvents()
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try

    End Sub

    Private Sub frmRoles_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As System.EventArgs) Handles btnHelp.Click
    End Sub

    Private Sub pbRoleHelp_Click(sender As Object, e As System.EventArgs) Handles pbRoleHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)

    End Sub

    ''' <summary>
    ''' Makes the two view buttons act as a pair: clicking List while Tree is down switches views,
    ''' and clicking List when it is already active just keeps it checked.
    ''' </summary>
    Private Sub tsbViewAsList_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbViewAsList.ItemClick

        If tsbViewAsTree.Checked Then
            tsbViewAsTree.Checked = False
            tsbViewAsList.Checked = True
            ViewAsList()
        Else
            tsbViewAsList.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the list button: switches to the tree only when the list was active.
    ''' </summary>
    Private Sub tsbViewAsTree_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbViewAsTree.ItemClick
        If tsbViewAsList.Checked Then
            tsbViewAsList.Checked = False
            tsbViewAsTree.Checked = True
            ViewAsTree()
        Else
            tsbViewAsTree.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as ItemChecking: user checks are refused unless editing or loading.
    ''' </summary>
    Private Sub tvProps_BeforeCheckNode(sender As Object, e As CheckNodeEventArgs) Handles tvProps.BeforeCheckNode
        If Not bEditing And Not bIsLoading Then e.CanCheck = False
    End Sub

    ''' <summary>
    ''' The root cannot collapse, so the property tree always stays visible.
    ''' </summary>
    Private Sub tvProps_BeforeCollapse(sender As Object, e As DevExpress.XtraTreeList.BeforeCollapseEventArgs) Handles tvProps.BeforeCollapse
        If e.Node Is mHomeNode Then
            e.CanCollapse = False
        End If
    End Sub

    ''' <summary>
    ''' Replaces the checkbox with a one-pixel horizontal line for top-level nodes, children of the
    ''' root and children of the node whose text is "toolboxes" (case-insensitive), so only property
    ''' leaves show checkboxes. The line sits at mid-height: Top 20 and Height 17 give CInt(28.5),
    ''' which rounds to even, so 28. It uses the tree-line brush, or a transparent brush if there is
    ''' none.
    ''' </summary>
    Private Sub tvProps_CustomDrawNodeCheckBox(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCheckBoxEventArgs) Handles tvProps.CustomDrawNodeCheckBox
        Dim Shift As Boolean = False
        If e.Node.ParentNode Is Nothing Then
            Shift = True
        Else
            If e.Node.ParentNode Is mHomeNode Then
                Shift = True
            Else
                If e.Node.ParentNode.GetDisplayText(0).ToLower = "toolboxes" Then
                    Shift = True
                End If
            End If
        End If
        If Shift Then
            Dim rc As Rectangle = Nothing
            Dim c As Integer = CInt(e.Bounds.Top + e.Bounds.Height / 2)
            Dim h As Integer = CInt(e.Bounds.Height / 2 + 1)
            rc = New Rectangle(e.Bounds.Left, c, e.Bounds.Width, 1)
            Dim br As Brush = Brushes.Transparent
            If Not (tvProps.ViewInfo.RC.TreeLineBrush Is Nothing) Then
                br = tvProps.ViewInfo.RC.TreeLineBrush
            End If
            e.Graphics.FillRectangle(br, rc)
            e.Handled = True
        End If
    End Sub

    Private Sub tsRolesAdd_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsRolesAdd.ItemClick
        NewRole()
    End Sub

    Private Sub tsRolesEdit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsRolesEdit.ItemClick
        EditRole()
    End Sub

    Private Sub tsRolesDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsRolesDelete.ItemClick
        DeleteRole()
    End Sub

#End Region

    ''' <summary>
    ''' Shows a property's Description as the tooltip when the pointer is over a tree cell of a
    ''' property leaf; root and category nodes leave e.Info unset and get no tooltip.
    ''' </summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(sender As Object, e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        If TypeOf e.SelectedControl Is TreeList Then
            Dim tl As TreeList = CType(e.SelectedControl, TreeList)

            ' Get a view information object that stores information on tree node cells.
            Dim hi As DevExpress.XtraTreeList.TreeListHitInfo = tl.CalcHitInfo(e.ControlMousePosition)

            ' Check whether the pointer is over the cell of the node's value.
            If hi.HitInfoType = HitInfoType.Cell And Not hi.Node Is Nothing Then
                Dim tlcti As Object = New DevExpress.XtraTreeList.ViewInfo.TreeListCellToolTipInfo(hi.Node, hi.Column, Nothing)
                If TypeOf hi.Node.Tag Is RoleProperty Then
                    Dim rp As RoleProperty = CType(hi.Node.Tag, RoleProperty)
                    ' Return tooltip information.
                    e.Info = New DevExpress.Utils.ToolTipControlInfo(tlcti, rp.Description)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The integer values must match CategoryID in the RoleProperties rows, because LoadProperties
    ''' filters on them. Values 1 to 5 nest under Toolboxes. LoadProperties loops from 0 to 13, so a
    ''' value above 13 would get no tree node.
    ''' </summary>
    Public Enum RolePropCategories As Integer
        Administration = 0
        ToolboxHome = 1
        ToolboxDivision = 2
        ToolboxClient = 3
        ToolboxGroup = 4
        ToolboxAccount = 5
        AccountsPayable = 6
        AccountsReceivable = 7
        ComplianceMaintenance = 8
        General = 9
        Delinquency = 10
        Architectural = 11
        EscrowDocuments = 12
        CAAdministrator = 13
    End Enum

End Class
