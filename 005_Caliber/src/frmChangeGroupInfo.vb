' Dialog for editing a group's name, code, type, cost center and ACH bank account override. Its
' results are exposed through read-only properties that read the controls directly, and the Save
' and Cancel buttons set DialogResult. LoadForm must run before the user interacts: it fills the
' type and cost center lists from stored procedures, selects the passed values, and only then
' clears bIsLoading so the type combo's change handler starts reacting. The group type list can be
' edited in place: the trailing <Add New> item inserts a new type, and Ctrl with the drop-down or
' the delete link removes one, optionally reassigning groups that use it. When a cost center is
' forced, Save keeps the dialog open until a cost center is chosen that no other non-deleted group
' uses.
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Public Class frmChangeGroupInfo

#Region "Variables"
    Private mGroupName As String
    ''' <summary>
    ''' Default label only; LoadForm overwrites it with the caller's type text, which is then
    ''' matched against the combo items.
    ''' </summary>
    Private mGroupTypeText As String = "Group"
    Private mGroupCode As String

    ''' <summary>
    ''' True only while a key held on the type combo had Ctrl down; KeyDown sets it, KeyUp clears
    ''' it, and DropDownClosed reads it to decide whether to delete the selected type.
    ''' </summary>
    Private bCTRLPressed As Boolean = False
    ''' <summary>
    ''' Stays True until the end of LoadForm so that filling and selecting the type combo in code
    ''' does not trigger the &lt;Add New&gt; prompt.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private mClientID As Integer = 0
    Private mEmployeeAssignments As Common_Objects.EmployeeAssignmentsToObject
    Private mForceCC As Boolean = False
    ''' <summary>
    ''' The group being edited; the cost center uniqueness count in btnSave_Click leaves this group
    ''' out.
    ''' </summary>
    Private mGroupID As Integer = 0

    Private mGroup As Common_Objects.Group
#End Region


    Public ReadOnly Property EmployeeAssignments As Common_Objects.EmployeeAssignmentsToObject
        Get
            Return mEmployeeAssignments
        End Get
    End Property

#Region "Constructors"
    ''' <summary>
    ''' Leaves mClientID at 0 and mForceCC False, so Save skips cost center validation and llAddCC
    ''' is not made visible here.
    ''' </summary>
    Public Sub New(ByVal gGroup As Common_Objects.Group)
        InitializeComponent()
        mGroup = gGroup
    End Sub


    ''' <summary>
    ''' Assigns mGroupID before InitializeComponent and sets mClientID before LoadForm runs, because
    ''' LoadCostCenters uses that client ID in both of its queries.
    ''' </summary>
    Public Sub New(iClientID As Integer, bForceCCSelection As Boolean, iGroupID As Integer)
        'forces user to select a cost center from the client selected on load of form 
        mGroupID = iGroupID
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        chkUseBankingOverrides.BackColor = System.Drawing.Color.Transparent
        'set variables from passed parameters
        mClientID = iClientID
        mForceCC = bForceCCSelection
        'show add link label if cost center selection is forced
        If mForceCC Then llAddCC.Visible = True

    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property GroupName As String
        Get
            ' Reads the text box at call time, so it returns the user's edit rather than the value
            ' passed to LoadForm.
            GroupName = txtGroupName.Text
        End Get
    End Property

    Public ReadOnly Property GroupType As Common_Objects.ListItem
        Get
            GroupType = cboGroupTypes.SelectedItem
        End Get
    End Property

    Public ReadOnly Property GroupCode As String
        Get
            GroupCode = txtGroupCode.Text
        End Get
    End Property

    Public ReadOnly Property CostCenterID As Integer
        Get
            ' With no item selected, CType gives Nothing and reading .ID throws, which the Catch
            ' turns into 0, the same ID as the NONE entry.
            Try
                CostCenterID = CType(cmbCostCenters.SelectedItem, SharedObjects.ComboObj).ID
            Catch ex As Exception
                CostCenterID = 0
            End Try
        End Get
    End Property

    Public ReadOnly Property ACHBankAccountID As Integer
        Get
            Try
                ' Same fallback as CostCenterID: no selection or a failed cast yields 0.
                ACHBankAccountID = CType(cmbGroupACHAccount.SelectedItem, SharedObjects.ComboObj).ID
            Catch ex As Exception
                ACHBankAccountID = 0
            End Try
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Chooses employee assignments from the current group, otherwise from a copy of the current
    ''' client's assignments, otherwise leaves them Nothing. It then fills both lists before trying
    ''' to select values, because the selection loops search the freshly loaded items.
    ''' </summary>
    Public Sub LoadForm(ByVal grpName As String, ByVal grpTypeText As String, ByVal grpCode As String, ByVal mgrName As String, ByVal ccID As Integer, ByVal ACHAccountID As Integer)
        If Not Globals.gCore.CurrentGroup Is Nothing Then
            mEmployeeAssignments = Globals.gCore.CurrentGroup.EmployeeAssignments
        ElseIf Not Globals.gCore.CurrentClient Is Nothing Then
            mEmployeeAssignments = Globals.gCore.CurrentClient.EmployeeAssignments.Copy(ObjectTypes.Groups, 0)
        End If
        LoadGroupTypes()
        LoadCostCenters()
        mGroupName = grpName
        mGroupTypeText = grpTypeText
        mGroupCode = grpCode
        ' Clears any selection so that when no item's text equals grpTypeText exactly (the
        ' comparison is case-sensitive), the combo is left empty.
        cboGroupTypes.SelectedIndex = -1
        txtGroupName.Text = mGroupName
        txtGroupCode.Text = mGroupCode
        For Each li As Common_Objects.ListItem In cboGroupTypes.Items
            If li.Text = mGroupTypeText Then
                cboGroupTypes.SelectedItem = li
                Exit For
            End If
        Next

        LoadPermissions()

        ' Matches by ID, so ccID 0 selects the NONE entry; an ID not in the list leaves the
        ' selection as it was after the list was cleared.
        For Each cc As SharedObjects.ComboObj In cmbCostCenters.Items
            If cc.ID = ccID Then
                cmbCostCenters.SelectedItem = cc
                Exit For
            End If
        Next

        For Each ac As SharedObjects.ComboObj In cmbGroupACHAccount.Items
            If ac.ID = ACHAccountID Then
                cmbGroupACHAccount.SelectedItem = ac
                Exit For
            End If
        Next

        ' Checking the box runs chkUseBankingOverrides_CheckedChanged, which enables the override
        ' panel.
        If ACHAccountID > 0 Then chkUseBankingOverrides.Checked = True


        ' From here on, type combo selections are treated as user actions.
        bIsLoading = False
    End Sub
    ''' <summary>
    ''' The user is restricted only when lacking both "Add/Delete Groups" and "Manage Group Info".
    ''' With "Edit Groups" they go on the edit-only path, otherwise on the read-only path; each path
    ''' passes a different control as the second argument to RecurseReadonlyControls.
    ''' </summary>
    Private Sub LoadPermissions()
        Dim bIsReadOnly As Boolean
        Dim bIsEditOnly As Boolean
        bIsReadOnly = False
        bIsEditOnly = False
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Add/Delete Groups") _
        And Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Group Info") Then
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Edit Groups") Then
                bIsEditOnly = True
            Else
                bIsReadOnly = True
            End If
        End If
        ' Read-only users get a Close button and no Save, so the dialog can only end with
        ' DialogResult.Cancel.
        If bIsReadOnly Then
            SharedObjects.Functions.RecurseReadonlyControls(Me, btnCancel)
            btnCancel.Text = "Close"
            btnSave.Visible = False
        End If
        If bIsEditOnly Then
            SharedObjects.Functions.RecurseReadonlyControls(Me, txtGroupName)
            btnSave.Enabled = True
            btnCancel.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' If the query fails, the combo stays empty, without even the &lt;Add New&gt; item, after the
    ''' error is shown.
    ''' </summary>
    Private Sub LoadGroupTypes()
        'loads possible group types
        'query database for group types
        Dim ds As DataSet = New DataSet
        Dim sError As String = ""
        Dim li As Common_Objects.ListItem
        Dim thisDataRow As DataRow
        Dim strSQL As String = ""

        cboGroupTypes.Items.Clear()

        strSQL = "EXEC LoadGroupTypes"
        If Not Globals.DT.SelectFill(strSQL, "GroupTypes", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If

        For Each thisDataRow In ds.Tables("GroupTypes").Rows
            li = New Common_Objects.ListItem
            li.Text = sNull(thisDataRow("GroupType"))
            li.Value = iNull(thisDataRow("GroupTypeID"))
            cboGroupTypes.Items.Add(li)
        Next

        ' <Add New> is always appended last; the add, insert and reassign loops run to Count - 2
        ' to skip it.
        li = New Common_Objects.ListItem
        li.Text = "<Add New>"
        li.Value = 0
        cboGroupTypes.Items.Add(li)

    End Sub

    Private Sub LoadCostCenters()

        Dim sError As String = ""
        Dim ds As DataSet = New DataSet
        Dim strSQL As String = ""
        Dim ci As SharedObjects.ComboObj
        Dim thisDataRow As DataRow
        cmbCostCenters.Items.Clear()
        ' The same client ID filters both the cost center query and the ACH account query below.
        strSQL = "EXEC LoadCostCenters " & iNull(mClientID, 1)
        If Not Globals.DT.SelectFill(strSQL, "CC", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If

        ' The NONE entry with ID 0 sits at index 0 and is what btnSave_Click treats as no cost
        ' center.
        ci = New SharedObjects.ComboObj(0, "NONE")
        cmbCostCenters.Items.Add(ci)
        For Each thisDataRow In ds.Tables("CC").Rows
            ci = New SharedObjects.ComboObj(iNull(thisDataRow("CostCenterID")), sNull(thisDataRow("CostCenterNumber")) & " - " & sNull(thisDataRow("CostCenterName")))
            cmbCostCenters.Items.Add(ci)
        Next

        'Load group primary bank accounts
        strSQL = "EXEC [LoadGroupACHBankAccounts] " & iNull(mClientID, 1)
        ' If this second query fails, the method returns before the ACH combo is cleared, so its
        ' earlier items stay in place. The same DataSet is reused, with each result in its own
        ' named table.
        If Not Globals.DT.SelectFill(strSQL, "ACH", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End If

        cmbGroupACHAccount.Items.Clear()
        ci = New SharedObjects.ComboObj(0, "NONE")
        cmbGroupACHAccount.Items.Add(ci)
        For Each thisDataRow In ds.Tables("ACH").Rows
            ' For example, AccountNumber 100, AccountName Ops and BankAccountNumber 555 give
            ' "100-Ops (555)"; an empty bank number gives just "100-Ops".
            ci = New SharedObjects.ComboObj(iNull(thisDataRow("AccountID")), sNull(thisDataRow("AccountNumber")) & "-" & sNull(thisDataRow("AccountName")) & IIf(sNull(thisDataRow("BankAccountNumber")) = "", String.Empty, " (" & sNull(thisDataRow("BankAccountNumber")) & ")"))
            cmbGroupACHAccount.Items.Add(ci)
        Next
    End Sub

    ''' <summary>
    ''' Only choosing &lt;Add New&gt; does anything here. Blank input, cancelling the InputBox
    ''' (which returns ""), or typing "&lt;add new&gt;" clears the selection. A name that matches an
    ''' existing type, ignoring case and surrounding spaces, just selects that type instead of
    ''' inserting a duplicate.
    ''' </summary>
    Private Sub cboGroupTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroupTypes.SelectedIndexChanged

        If cboGroupTypes.SelectedItem Is Nothing Or bIsLoading Then Exit Sub
        If CType(cboGroupTypes.SelectedItem, Common_Objects.ListItem).Text = "<Add New>" Then
            Dim newType As String = InputBox("Please enter a new type:")
            Dim exists As Boolean = False
            If newType.Trim <> "" And newType.ToLower.Trim <> "<add new>" Then
                'Validation; look for existing type in list
                Dim newTypeInserted As Boolean = False
                For i As Integer = 0 To cboGroupTypes.Items.Count - 2
                    If newType.ToLower.Trim = CType(cboGroupTypes.Items(i), Common_Objects.ListItem).Text.ToLower.Trim Then
                        exists = True
                        cboGroupTypes.SelectedIndex = i
                        Exit For
                    End If
                Next
                If Not exists Then
                    'Must be a new type; add it to the database and to the list
                    Dim li As New Common_Objects.ListItem
                    Dim results As String = ""
                    ' VB declares upper bounds, so param(2) gives three parameters: user ID, type
                    ' name and the output @NewID.
                    Dim param(2) As OleDb.OleDbParameter
                    li.Text = newType
                    param(0) = New OleDb.OleDbParameter
                    param(0).OleDbType = OleDb.OleDbType.Integer
                    param(0).ParameterName = "@UserID"
                    param(0).Value = iNull(SharedObjects.Globals.gUsr.RefID)
                    param(1) = New OleDb.OleDbParameter
                    param(1).OleDbType = OleDb.OleDbType.VarChar
                    param(1).Size = 100
                    param(1).ParameterName = "@GroupType"
                    param(1).Value = sNull(newType)
                    param(2) = New OleDb.OleDbParameter
                    param(2).OleDbType = OleDb.OleDbType.Integer
                    param(2).Direction = ParameterDirection.Output
                    param(2).ParameterName = "@NewID"
                    ' On failure the error is shown and the selection is cleared so <Add New> does
                    ' not stay selected.
                    If Not Globals.DT.ExecuteSP("InsertGroupType", param, results) Then
                        MsgBox(results, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        cboGroupTypes.SelectedIndex = -1
                        Exit Sub
                    End If
                    ' The new item's Value comes from the @NewID output parameter filled in by
                    ' InsertGroupType.
                    li.Value = iNull(param(2).Value)
                    For i As Integer = 0 To cboGroupTypes.Items.Count - 2
                        ' Keeps the list sorted by inserting before the first item whose text
                        ' sorts after the new one. For example, with "Alpha", "Gamma", <Add New>
                        ' and new type "Beta", "Beta" goes in at index 1.
                        If CType(cboGroupTypes.Items(i), Common_Objects.ListItem).Text > newType Then

                            cboGroupTypes.Items.Insert(i, li)
                            newTypeInserted = True
                            Exit For
                        End If
                    Next
                    ' If no existing type sorts after it, the new item goes just before <Add New>
                    ' so that item stays last.
                    If Not newTypeInserted Then
                        cboGroupTypes.Items.Insert(cboGroupTypes.Items.Count - 1, li)
                    End If

                    cboGroupTypes.SelectedItem = li
                End If
            Else
                cboGroupTypes.SelectedIndex = -1
            End If

        End If

    End Sub


    Private Sub cboGroupTypes_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroupTypes.DropDownClosed
        ' Closing the drop-down while Ctrl is held treats the selected type as a delete request.
        If bCTRLPressed And Not cboGroupTypes.SelectedItem Is Nothing Then DeleteGroupTypeListItem()
    End Sub

    Private Sub cboGroupTypes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboGroupTypes.KeyDown
        bCTRLPressed = e.Control
    End Sub

    Private Sub cboGroupTypes_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboGroupTypes.KeyUp
        bCTRLPressed = False
    End Sub

    ''' <summary>
    ''' After the user confirms, counts the groups that use the type. A Yes reply to the reassign
    ''' prompt lets the user pick a replacement type and moves those groups to it; Cancel stops
    ''' before anything is deleted. Any other reply goes straight to deletion, and every path resets
    ''' the Ctrl flag at the end.
    ''' </summary>
    Private Sub DeleteGroupTypeListItem()
        Dim li As Common_Objects.ListItem = CType(cboGroupTypes.SelectedItem, Common_Objects.ListItem)
        Dim retStr As String = ""
        Dim i As Integer = 0
        Dim sSQL As String = ""
        If li.Text <> "<Add New>" Then
            If MsgBox("Are you sure you want to delete '" & CType(cboGroupTypes.SelectedItem, Common_Objects.ListItem).Text & "' from this list?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                sSQL = "EXEC CountGroupsWithGroupType " & iNull(li.Value, 1)
                ' If the count cannot be read, the error is shown and nothing is removed.
                If Not Globals.DT.SelectScalarInteger(sSQL, i, retStr) Then
                    MsgBox(retStr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                If i > 0 Then
                    Dim msgdlg As MsgBoxResult
                    msgdlg = MsgBox("There are 1 or more groups in the system with this group type. If you continue, you can reassign these groups to a different group type or reassign them later." & vbCrLf & vbCrLf & "Do you want to reassign existing groups with the '" & li.Text & "' group type?",
                    MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "Reassign Existing Groups")
                    If msgdlg = MsgBoxResult.Yes Then
                        Dim aList As New List(Of Object)
                        ' Builds the replacement choices from every type except the one being
                        ' deleted and the trailing <Add New> item.
                        For h As Integer = 0 To cboGroupTypes.Items.Count - 2

                            If Not cboGroupTypes.Items(h) Is li Then

                                aList.Add(cboGroupTypes.Items(h))
                            End If
                        Next
                        Dim sel As New frmSelectFromList(aList, "Select From List", "Please make a selection from the following list:")
                        If sel.ShowDialog() = DialogResult.OK Then
                            sSQL = "EXEC UpdateGroupsWithGroupType " & iNull(CType(sel.SelectedItem, Common_Objects.ListItem).Value, 1) & ", " & iNull(li.Value, 1) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1)

                            ' The result of the reassignment update is not checked before the type
                            ' is removed and deleted.
                            Globals.DT.Update(sSQL, retStr)

                            ' Selects the replacement type in the combo so the group being edited
                            ' also moves off the deleted type.
                            For j As Integer = 0 To cboGroupTypes.Items.Count - 1
                                If CType(sel.SelectedItem, Common_Objects.ListItem).Value = CType(cboGroupTypes.Items(j), Common_Objects.ListItem).Value Then
                                    cboGroupTypes.SelectedIndex = j
                                    Exit For
                                End If
                            Next
                            'Finally, delete old group type

                        End If
                    ElseIf msgdlg = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If

                End If
                ' The item is removed from the combo before the DeleteObject call, and that call's
                ' result is not checked either.
                cboGroupTypes.Items.Remove(li)
                sSQL = "EXEC DeleteObject " & CInt(ObjectTypes.GroupTypes) & ", " & iNull(li.Value, 1) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1)

                Globals.DT.ExecuteSQL(sSQL, retStr)

            End If
        End If
        bCTRLPressed = False
    End Sub

    ''' <summary>
    ''' Validation applies only when a cost center is forced. A missing or NONE selection, a failed
    ''' count query, or a cost center already used by another group each leave the dialog open.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'cost center validation
        Dim sSQL As String = ""
        If mForceCC Then
            Dim costCenterID As Integer = 0
            If Not cmbCostCenters.SelectedItem Is Nothing Then
                costCenterID = iNull(CType(cmbCostCenters.SelectedItem, SharedObjects.ComboObj).ID)
            End If
            If costCenterID = 0 Then
                'NO cost center selected
                MsgBox("Rental groups require a cost center to be selected.  Please make a cost center selection before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                ' For example, when editing group 7 with cost center 12, group 7's own row is left
                ' out, so keeping its current cost center passes as long as no other non-deleted
                ' group uses 12.
                sSQL = "SELECT COUNT(*) FROM Groups WHERE CostCenterID = " & iNull(costCenterID) & " AND Isdeleted = 0 AND GroupID <> " & iNull(mGroupID)
                Dim iCount As Integer = 0
                Dim sError As String = ""
                ' If the count query fails, the error is shown and the dialog stays open.
                If Not Globals.DT.SelectScalarInteger(sSQL, iCount, sError) Then
                    MsgBox(sError)
                    Exit Sub

                ElseIf iCount > 0 Then
                    MsgBox("Rental groups require a unique cost center to be selected, the currently selected cost center is in use elsewhere in the system.  Please make a different cost center selection before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If
        End If
        ' Setting DialogResult closes a dialog shown with ShowDialog and reports OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub llDelType_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelType.LinkClicked
        If Not cboGroupTypes.SelectedItem Is Nothing Then DeleteGroupTypeListItem()
    End Sub

    Private Sub frmChangeGroupInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Focus()
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Starts from the current group's assignments or from a new empty set, not from
    ''' mEmployeeAssignments, so the client copy made in LoadForm is not what this dialog edits.
    ''' </summary>
    Private Sub btnAssignments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssignments.Click

        'New code to call form for employee assignments
        Dim ea As Common_Objects.EmployeeAssignmentsToObject
        If Globals.gCore.CurrentGroup Is Nothing Then
            ea = New Common_Objects.EmployeeAssignmentsToObject(ObjectTypes.Groups, 0)
        Else
            ea = Globals.gCore.CurrentGroup.EmployeeAssignments
        End If
        Dim bEAF As New frmEmployeeAssignments(ObjectTypes.Groups, ea)
        If bEAF.ShowDialog() = DialogResult.OK Then
            ' The edited assignments replace the stored ones only on OK; cancelling keeps whatever
            ' LoadForm set.
            mEmployeeAssignments = bEAF.EmployeeAssignments
        End If
    End Sub

    Private Sub frmChangeGroupInfo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub llAddCC_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAddCC.LinkClicked

        'build cost center form to allow adding a cost center
        Dim ccf As New frmCostCenter(True)
        If ccf.ShowDialog = DialogResult.OK Then
            'save this cost center
            Dim sError As String = "", sName As String = "", iNumber As Integer = 0, sDescription As String = ""
            sName = ccf.CostCenterName
            iNumber = ccf.CostCenterNumber
            sDescription = ccf.Description
            ' The cost center is saved under gCore.CurrentClient.ClientID rather than mClientID,
            ' with 0 passed as @CostCenterID.
            Dim costCenterParams() As OleDb.OleDbParameter = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@CostCenterID"),
                                             AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Globals.gCore.CurrentClient.ClientID, "@ClientID"),
                                             AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, sName, "@CostCenterName", ParameterDirection.Input, 200),
                                             AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iNumber, "@CostCenterNumber"),
                                             AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, sDescription, "@Description"),
                                             AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID")}

            If Not Globals.DT.ExecuteSP("SaveCostCenter", costCenterParams, sError) Then
                MsgBox(sError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Else
                ' The list is reloaded so the new cost center appears with the database ID needed
                ' by CostCenterID.
                LoadCostCenters()

                For Each cc As SharedObjects.ComboObj In cmbCostCenters.Items
                    ' Finds the new entry by rebuilding the "number - name" label that
                    ' LoadCostCenters produces. For example, number 40 and name Rental match "40 -
                    ' Rental"; the loop does not stop early, so the last match wins.
                    If cc.Text = iNumber & " - " & sName Then
                        cmbCostCenters.SelectedItem = cc
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub cmbCostCenters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCostCenters.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Turning the override off also selects index 0, the NONE entry, so ACHBankAccountID returns
    ''' 0.
    ''' </summary>
    Private Sub chkUseBankingOverrides_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseBankingOverrides.CheckedChanged
        If chkUseBankingOverrides.Checked = True Then
            pnlOverrides.Enabled = True
        Else
            pnlOverrides.Enabled = False
            cmbGroupACHAccount.SelectedIndex = 0
        End If
    End Sub
End Class
