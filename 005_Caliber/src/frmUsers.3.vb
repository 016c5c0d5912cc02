' Backs the user-maintenance form. It loads cost centers into a tree grouped by active client,
' roles into a combo and employees into a grid, then shows the selected employee's fields,
' assignments, cost centers and notify choice whenever the grid selection changes. bIsLoading is
' raised around programmatic fills so that change handlers do not mark the form as edited. State
' and the save, cancel and new buttons track unsaved edits, and SaveOrCancel prompts before the
' selection moves. bCancel and prevEmployee let a cancelled prompt put the selection back without
' re-entering the selection handler.
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking2010.Customization
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraLayout.Customization

Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Imports AlmeVo
Imports Common_Objects
Imports DataTier
Imports SharedObjects

Partial Public Class frmUsers
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds a two-level tree with one root node per active client and one child node per cost
    ''' center. Clients with no cost center rows get no node, and LoadCostCentersForThisEmployee
    ''' relies on this shape.
    ''' </summary>
    Private Sub LoadCostCenters()

        Dim ds As New DataSet
        Dim error_string As String = ""
        Dim sSQL As String = ""

        tvCostCenters.Nodes.Clear()
        sSQL = "SELECT CostCenterID, ClientID, CostCenterNumber, CostCenterName FROM CostCenters WHERE ClientID > 0 AND IsDeleted = 0"

        ' A failed query or an empty result leaves the tree empty, because it was already cleared
        ' above.
        If DT.SelectFill(sSQL, "CC", ds, error_string) Then
            If ds.Tables("CC").Rows.Count > 0 Then

                For Each client As Common_Objects.Client In gCore.Clients


                    If client.IsActive Then
                        ' Filters the cached table to this client's rows and sorts them by number
                        ' and then name, so the database is not queried once per client.
                        Dim clientCCs As DataRow() = ds.Tables("CC").Select("ClientID = " & xNullFunctions.iNull(client.ClientID, 1, True), "CostCenterNumber, CostCenterName")
                        If clientCCs.Length > 0 Then
                            ' The client node's Tag holds the ClientID and each child's Tag holds
                            ' the CostCenterID; only the child IDs are later compared with the
                            ' employee's assigned cost centers.
                            Dim clientnode As TreeListNode = tvCostCenters.AppendNode(client.Name, -1)

                            clientnode.SetValue(0, client.Name)
                            clientnode.Tag = client.ClientID

                            For Each dr As DataRow In clientCCs
                                ' Node text is "Number - Name" when the number is non-zero (12 and
                                ' "Ops" give "12 - Ops"); a zero or null number gives just "Ops".
                                Dim ccnode = tvCostCenters.AppendNode(IIf(xNullFunctions.iNull(dr("CostCenterNumber"), 0, True) <> 0, xNullFunctions.iNull(dr("CostCenterNumber"), 0, True) & " - ", "") & xNullFunctions.sNull(dr("CostCenterName"), 0, True), clientnode.Id)
                                ccnode.SetValue(0, IIf(xNullFunctions.iNull(dr("CostCenterNumber"), 0, True) <> 0, xNullFunctions.iNull(dr("CostCenterNumber"), 0, True) & " - ", "") & xNullFunctions.sNull(dr("CostCenterName"), 0, True))
                                ccnode.Tag = xNullFunctions.iNull(dr("CostCenterID"), 0, True)
                            Next
                        End If
                    End If
                Next
            End If
        End If
    End Sub


    Private Sub LoadRoles()

        Dim ds As New DataSet
        Dim error_string As String = ""
        Dim sSQL As String = ""

        ' Items are cleared first so repeated loads don't duplicate entries.
        Me.cboRoles.Items.Clear()

        sSQL = "EXEC LoadAllRoles"

        DT.SelectFill(sSQL, "Roles", ds, error_string)

        'create a place holder item
        Dim li As New Common_Objects.ListItem
        ' The placeholder sits at index 0 with Value 0, so an employee whose RoleID is 0 matches
        ' it in the selection loop of dgUsers_SelectionChanged.
        li.Text = "<none>"
        li.Value = 0
        cboRoles.Items.Add(li)

        For Each dr As DataRow In ds.Tables("Roles").Rows
            Dim li2 As New Common_Objects.ListItem
            li2.Text = xNullFunctions.sNull(dr.Item("RoleName"), 0, True)
            li2.Value = xNullFunctions.iNull(dr.Item("RoleID"), 0, True)
            cboRoles.Items.Add(li2)
        Next

    End Sub

    ''' <summary>
    ''' Reloads every employee from the database into UserList and rebuilds the grid; newUser, when
    ''' given, is the row to select afterwards.
    ''' </summary>
    Private Sub LoadUsers(Optional newUser As Employee = Nothing)

        Dim ds As New DataSet
        Dim error_string As String = ""
        Dim sSQL As String = ""

        ' The grid rebuild raises SelectionChanged and edit events; bIsLoading keeps those from
        ' being treated as user edits.
        bIsLoading = True
        dgUsers.Rows.Clear()

        UserList.Clear()

        sSQL = "EXEC LoadAllEmployees"

        DT.SelectFill(sSQL, "Users", ds, error_string)

        ' Both result sets go into the same DataSet, and each Employee is built from its row plus
        ' the whole DataSet, which then also holds the Divs table.
        sSQL = "EXEC LoadAllDivisionEmployeeAssignments"
        DT.SelectFill(sSQL, "Divs", ds, error_string)

        If error_string = "" Then
            For Each dr As DataRow In ds.Tables("Users").Rows
                Dim u As New Common_Objects.Employee(dr, ds)
                'hide admin user
                If u.EmployeeID <> 2 Then UserList.Add(u)
            Next

            LoadUserList(newUser)

        Else
            MsgBox(error_string, MsgBoxStyle.Exclamation, "System Error")
        End If

        dgUsers.SetProperties()
        bIsLoading = False

    End Sub

    ''' <summary>
    ''' Fills the grid from UserList and chooses which row to select. It prefers newUser, then the
    ''' employee already being shown, then the first row, and selects nothing when the grid ends up
    ''' empty.
    ''' </summary>
    Private Sub LoadUserList(newUser As Employee)

        Dim index As Integer = -1
        Dim activeIndex As Integer = -1

        Dim newRow As DataGridViewRow = Nothing
        Dim activeRow As DataGridViewRow = Nothing
        Dim i As Integer = -1

        dgUsers.ClearDG()

        For Each emp In UserList

            ' An inactive employee is listed only when bShowInactiveUsers is on.
            If emp.Active Or bShowInactiveUsers Then ' If the user is inactive AND the option to show inactive users is off then don't add them to the grid

                Dim bAddUser As Boolean = False

                ' A division admin sees only employees who share at least one division with them;
                ' an employee with no divisions is hidden from such a user. Other users see
                ' everyone who passes the active filter.
                If gUsr.CheckIsDivisionAdminProperty Then

                    For Each divID As Integer In emp.DivisionIDs

                        If gUsr.DivisionIDs.Contains(divID) Then
                            bAddUser = True
                        End If
                    Next
                Else
                    bAddUser = True
                End If

                If bAddUser Then

                    Dim dr As New ControlsLib.DJDataGridViewRow

                    ' i counts only rows actually added, so index and activeIndex are grid
                    ' positions and not UserList positions.
                    i = i + 1
                    ' The row's Tag holds the Employee object itself; selection, notify and cancel
                    ' logic all compare these Tags by reference.
                    dr.Tag = emp

                    If Not newUser Is Nothing Then
                        If emp.EmployeeID = newUser.EmployeeID Then
                            index = i
                            newRow = dr
                        End If
                    End If

                    If Not CurrentEmployee Is Nothing Then
                        If emp.EmployeeID = CurrentEmployee.EmployeeID Then
                            activeIndex = i
                            activeRow = dr
                        End If
                    End If

                    dr.CreateCells(Me.dgUsers, emp.ToString)

                    dgUsers.Rows.Add(dr)

                End If
            End If
        Next

        If index >= 0 Then
            dgUsers.SelectRow(newRow)
        ElseIf activeIndex >= 0 Then
            dgUsers.SelectRow(activeRow)
        Else

            If dgUsers.AllRows.Count > 0 Then
                If dgUsers.AllRows.Count > 0 Then
                    dgUsers.SelectRow(dgUsers.AllRows.Item(0))
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists the none entry (an Employee with ID 0) followed by every employee currently in the
    ''' grid except usr. Employees filtered out of the grid therefore cannot be chosen.
    ''' </summary>
    Private Sub LoadNotifyCombo(usr As Employee)

        Dim selectedIndex As Integer = 0 'zero is the none option
        Dim em As New Employee

        cboNotify.Items.Clear()
        em.EmployeeID = 0
        cboNotify.Items.Add(em)

        For Each r As DataGridViewRow In dgUsers.Rows
            Dim EMPL As Employee = r.Tag
            'dont load select person in combo
            If usr IsNot EMPL Then
                cboNotify.Items.Add(r.Tag)
                ' The selectedIndex = 0 test keeps the first match. If NotifyUserID matches no
                ' listed employee, the none entry at index 0 stays selected.
                If usr.NotifyUserID = EMPL.EmployeeID And selectedIndex = 0 Then selectedIndex = cboNotify.Items.Count - 1
            End If
        Next

        cboNotify.SelectedIndex = selectedIndex

    End Sub

    ''' <summary>
    ''' Each item's Value is "type,id", where type 0 is a client (text taken from ClientName) and
    ''' any other type is a group (text taken from GroupName). For example, group 57 becomes "1,57";
    ''' llAdd_LinkClicked compares against this format.
    ''' </summary>
    Private Sub LoadAssignments(uid As Integer)
        Dim error_string As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        lstAssigned.Items.Clear()

        sSQL = "EXEC LoadAssignments " & xNullFunctions.iNull(uid, 1, True)


        If DT.SelectFill(sSQL, "UA", ds, error_string) Then

            For Each dr As DataRow In ds.Tables("UA").Rows
                Dim li As New Common_Objects.ListItem
                li.Text = IIf(xNullFunctions.iNull(dr.Item("AssignType"), 0, True) = 0,
                                    xNullFunctions.sNull(dr.Item("ClientName"), 0, True),
                                    xNullFunctions.sNull(dr.Item("GroupName"), 0, True))
                li.Value = xNullFunctions.iNull(dr.Item("AssignType"), 0, True) & "," & xNullFunctions.iNull(dr.Item("AssignID"), 0, True)

                lstAssigned.Items.Add(li)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the selection change may proceed and False when the user cancelled.
    ''' Nothing is asked when State is Unchanged.
    ''' </summary>
    Private Function SaveOrCancel() As Object

        If Not State = FormStates.Unchanged Then
            Dim answer As MsgBoxResult
            answer = MsgBox("Do you want to save your changes?", MsgBoxStyle.Question + _
                        MsgBoxStyle.YesNoCancel, "Save Changes")

            Select Case answer
                Case MsgBoxResult.Cancel
                    ' bCancel makes the SelectionChanged raised by the SelectRow call below exit
                    ' at once, so the previous employee's edits stay on screen and the user is not
                    ' prompted again.
                    bCancel = True
                    For Each row As DataGridViewRow In dgUsers.AllRows
                        If prevEmployee Is row.Tag Then
                            dgUsers.SelectRow(row)
                            Exit For
                        End If
                    Next

                    bCancel = False
                    Return False

                Case MsgBoxResult.Yes
                    Save()
                    State = FormStates.Unchanged
                    tsbSave.Enabled = False
                    tsbSave.Enabled = False
                    btnCancel.Enabled = False
                    tsbNew.Enabled = True

                    Return True
                Case Else

                    ' A No answer discards the edits only by resetting State; the next employee's
                    ' values then overwrite the fields.
                    State = FormStates.Unchanged
                    tsbSave.Enabled = False
                    btnCancel.Enabled = False
                    tsbNew.Enabled = True

                    Return True
            End Select
        End If

        Return True


    End Function

    Private Sub dgUsers_SelectionChanged(sender As Object, e As EventArgs) Handles dgUsers.SelectionChanged

        If bCancel Then Exit Sub
        ' The grid raises this again for the row whose edits are still on screen (after a
        ' cancelled prompt); that row is neither prompted for nor reloaded.
        If State <> FormStates.Unchanged AndAlso dgUsers.SelectedRows.Count > 0 AndAlso dgUsers.SelectedRows(0).Tag Is CurrentEmployee Then Exit Sub
        ' SaveOrCancel runs before any field is replaced, so pending edits can still be saved from
        ' the controls for the employee that was shown.
        If Not SaveOrCancel() Then Exit Sub
        bIsLoading = True

        ClearForm()

        ' The Integer count converts to Boolean, so any selected row enables the tabs and zero
        ' disables them.
        tabMain.Enabled = dgUsers.SelectedRows.Count

        If dgUsers.SelectedRows.Count > 0 Then

            Dim ds As New DataSet

            btnResetSupportCredentials.Enabled = True

            ' CurrentEmployee is the object held in the grid row, not a copy, so later changes to
            ' it are visible through the row's Tag.
            CurrentEmployee = dgUsers.SelectedRows.Item(0).Tag

            If tabMain.SelectedTabPage Is tpLog Then LoadLog()

            With CurrentEmployee

                txtPrefix.Text = .Prefix
                txtFirstName.Text = .FirstName
                txtLastName.Text = .LastName

                txtSuffix.Text = .Suffix
                txtPhone.Text = .Phone
                txtFax.Text = .Fax
                txtEmail.Text = .Email
                txtMobile.Text = .Mobile
                txtAddress1.Text = .Address.Address1
                txtAddress2.Text = .Address.Address2
                txtCity.Text = .Address.City
                txtState.Text = .Address.State
                txtZip.Text = .Address.Zip
                txtCountry.Text = .Address.Country
                txtUserName.Text = .Username
                txtPassword.Text = .Password
                txtTitle.Text = .Title
                chkAuthCheckSigner.Checked = .AuthCheckSigner
                rAll.Checked = .AllData
                chkIsManager.Checked = .IsManager
                chkActive.Checked = .Active
                ' Setting the opposite value first makes the second assignment a real change, so
                ' CheckedChanged handlers always see the employee's value last, even when the box
                ' already showed it.
                chkAssignedDivisions.Checked = Not .AssignedDivisions
                chkAssignedDivisions.Checked = .AssignedDivisions

                chkUseDefaultEmailClient.Checked = .UseDefaultEmailClient

                chkSupportUser.Checked = .SupportSiteUser
                chkSupportAdmin.Checked = .SupportSiteAdmin

                Dim i As Integer = 0
                ' If no cover item matches CoveringUserID, cboCovers keeps whatever selection it
                ' had after ClearForm.
                For Each li As Common_Objects.ListItem In Me.cboCovers.Items
                    If li.Value = .CoveringUserID Then
                        cboCovers.SelectedItem = li
                        Exit For
                    End If
                Next

                If .AssignByCostCenters Then
                    rSelectedCostCenters.Checked = True
                    LoadCostCentersForThisEmployee()
                Else
                    rAllCostCenters.Checked = True
                End If

                ' Assignments are read from the database only for employees limited to assigned
                ' data; for AllData employees the list is not reloaded here.
                If Not .AllData Then
                    rAssigned.Checked = True
                    LoadAssignments(.EmployeeID)
                End If

                For i = 0 To Me.cboRoles.Items.Count - 1
                    If CType(cboRoles.Items(i), Common_Objects.ListItem).Value = .RoleID Then
                        cboRoles.SelectedIndex = i
                        Exit For
                    End If
                Next

                If CurrentEmployee.HasInvoices Then
                    tsbPrint.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    tsbPrint.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If

            End With

            LoadNotifyCombo(CurrentEmployee)

            ' Runs the tab handler again so the signature box and its buttons reflect the newly
            ' selected employee.
            If tabMain.SelectedTabPage Is tpAdvanced Then
                Me.tabMain_SelectedIndexChanged(sender, e)
            End If

            ' prevEmployee is the row SaveOrCancel returns to when the user cancels the next
            ' selection change.
            prevEmployee = CurrentEmployee
        End If

        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Walks the client and cost center levels of the tree and checks each cost center whose Tag ID
    ''' is in the employee's AssignedCostCenters. A client is expanded when any of its cost centers
    ''' is checked.
    ''' </summary>
    Private Sub LoadCostCentersForThisEmployee()

        Dim node As TreeListNode
        Dim childNode As TreeListNode

        For Each node In tvCostCenters.Nodes

            For Each childNode In node.Nodes
                childNode.Checked = CurrentEmployee.AssignedCostCenters.Contains(xNullFunctions.iNull(childNode.Tag, 0, True))

                If childNode.Checked Then
                    childNode.ParentNode.Expanded = True
                End If
            Next
        Next

    End Sub

    Private Sub ItemsChanged(sender As Object, e As EventArgs) Handles _
         txtFirstName.TextChanged,
         txtLastName.TextChanged,
         txtPrefix.TextChanged,
         txtSuffix.TextChanged,
         txtPhone.TextChanged,
         txtFax.TextChanged,
         txtEmail.TextChanged,
         txtMobile.TextChanged,
         txtAddress1.TextChanged,
         txtAddress2.TextChanged,
         txtCity.TextChanged,
         txtState.TextChanged,
         txtZip.TextChanged,
         txtCountry.TextChanged,
         txtTitle.TextChanged,
         txtUserName.TextChanged,
         txtPassword.TextChanged,
         cboRoles.SelectedIndexChanged,
         rAssigned.CheckedChanged,
         rAll.CheckedChanged,
         chkAuthCheckSigner.CheckedChanged,
         cboCovers.SelectedIndexChanged,
         chkIsManager.CheckedChanged,
         chkActive.CheckedChanged,
         chkAssignedDivisions.CheckedChanged,
         rAllCostCenters.CheckedChanged,
         rSelectedCostCenters.CheckedChanged,
         chkUseDefaultEmailClient.CheckedChanged


        ' Only the first edit after a load switches State to Edit and changes the buttons; later
        ' edits find State already set.
        If Not bIsLoading And State = FormStates.Unchanged Then

            State = FormStates.Edit

            tsbSave.Enabled = True
            btnCancel.Enabled = True
            tsbNew.Enabled = False

        End If

        ' sender is late-bound here; the tooltip shows the password text as it is typed.
        If Not bIsLoading And sender.Name = "txtPassword" Then

            ToolTip1.SetToolTip(sender, txtPassword.Text)

        End If

    End Sub

    ''' <summary>
    ''' The assignment list and its add and remove links are usable only while rAssigned is checked.
    ''' </summary>
    Private Sub rAll_CheckedChanged(sender As Object, e As EventArgs) Handles rAll.CheckedChanged, rAssigned.CheckedChanged
        If rAssigned.Checked Then
            lstAssigned.Enabled = True
            llAdd.Enabled = True
            llRemove.Enabled = True
        Else
            lstAssigned.Enabled = False
            llAdd.Enabled = False
            llRemove.Enabled = False
        End If
    End Sub

    Private Sub tabMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabMain.SelectedPageChanged

        If tabMain.SelectedTabPage Is tpAdvanced Then

            ' The signature is taken from the employee only while the picture box is empty, so an
            ' image already in the box is kept when the tab is revisited.
            If pbSig.Image Is Nothing Then
                If Not CurrentEmployee Is Nothing Then pbSig.Image = CurrentEmployee.Signature
            End If

            ' The same button loads a signature when none is shown and removes it when one is;
            ' resizing is possible only with an image.
            If pbSig.Image Is Nothing Then
                btnLoadSignature.Text = "LOAD"
                btnResizeSignature.Enabled = False
            Else
                btnLoadSignature.Text = "REMOVE"
                btnResizeSignature.Enabled = True
            End If

        ElseIf tabMain.SelectedTabPage Is tpLog Then
            LoadLog()
        End If


    End Sub

    Private Sub llAdd_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAdd.LinkClicked
        ' With no grid row selected, the user must save first because the insert below needs the
        ' employee ID from the selected row.
        If dgUsers.SelectedRows.Count = 0 Then
            If MsgBox("You must first save this new user before making assignments." & vbCrLf & vbCrLf & "Do you want to save this user now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save New User") = MsgBoxResult.Yes Then
                Save()
            Else
                Exit Sub
            End If
        End If
        Dim pSelect As New frmSelectProperties(CurrentEmployee.DivisionIDs, Nothing)

        Dim sSQL As String = ""

        'list of selected properties, value is type,propid where type (0=client,1=group)
        Dim error_string As String = ""

        ' The form is disabled and messages are pumped so the wait cursor shows before the dialog
        ' opens.
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        Me.Enabled = False
        Application.DoEvents()

        If pSelect.ShowDialog = DialogResult.OK Then

            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()
            Me.Enabled = False
            Application.DoEvents()

            Dim assignType As Integer = 0

            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In pSelect.tlMain.GetAllCheckedNodes

                Dim li As Common_Objects.ListItem = Nothing
                Dim bCandidate As Boolean = True

                ' A client node gives assignType 0 and a group node gives assignType 1, which
                ' matches the type codes LoadAssignments reads back.
                If TypeOf node.Tag Is Common_Objects.Client Then
                    Dim clnt As Client = CType(node.Tag, Client)
                    li = New ListItem(clnt.Name, clnt.ClientID)
                    assignType = 0
                ElseIf TypeOf node.Tag Is Common_Objects.Group Then
                    Dim gr As Group = CType(node.Tag, Group)
                    li = New ListItem(gr.Name, gr.ID)
                    assignType = 1
                End If

                ' Items added during this session hold a bare ID, while items from LoadAssignments
                ' hold "type,id". A duplicate is found by equal text plus either form; for
                ' example, client 15 matches an existing Value of "15" or "0,15".
                For i As Integer = 0 To lstAssigned.Items.Count - 1
                    Dim li2 As Common_Objects.ListItem = lstAssigned.Items.Item(i)
                    If li2.Text = li.Text And (CStr(li2.Value) = CStr(li.Value) Or CStr(li2.Value) = assignType & "," & CStr(li.Value)) Then
                        bCandidate = False
                    End If
                Next

                If bCandidate And Not li Is Nothing Then

                    lstAssigned.Items.Add(li)


                    error_string = ""
                    ' Each new assignment is written to the database at once through
                    ' InsertUserAssignment and is not deferred to Save.
                    sSQL = "EXEC InsertUserAssignment " & xNullFunctions.iNull(CType(dgUsers.SelectedRows.Item(0).Tag, Employee).EmployeeID, 1, True) & _
                            ", " & xNullFunctions.iNull(assignType, 1, True) & ", " & xNullFunctions.iNull(li.Value, 1, True)
                    If Not DT.ExecuteSQL(sSQL, error_string, Nothing) Then
                        MsgBox(error_string, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

                    End If
                End If
            Next

            ' The form is still marked as edited, which enables Save and Cancel and disables New
            ' as any other edit does.
            If State = FormStates.Unchanged Then
                State = FormStates.Edit
                tsbSave.Enabled = True
                btnCancel.Enabled = True

                tsbNew.Enabled = False

            End If
        End If

        ' Runs whether or not the dialog was confirmed, restoring the form and releasing the
        ' dialog.
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Cursor.Show()
        pSelect.Dispose()
    End Sub

End Class
