' Lets the user edit which employee fills each of seven roles for one client or group, then save
' those assignments and optionally copy them to other clients and groups. On load, LoadCombos
' fills seven combo boxes from the employee list and LoadValues selects the entries that match the
' assignment object passed to the constructor. Save writes the combo selections back into that
' shared object, mEmpAssign, saves the current client's assignments and may push them down to that
' client's groups. The propagate button and SaveEmployeeAssignment reuse mEmpAssign as a template,
' so Save must run first to fill it from the combos. Field-code buttons show read-only employee
' details built into a message box.
Imports AlmeVo

Partial Public Class frmEmployeeAssignments

    ''' <summary>
    ''' Decides which buttons the constructor shows, and is the type that Save passes when it has to
    ''' create a new assignment object.
    ''' </summary>
    Private mRefType As AlmeVo.Enums.ObjectTypes
    ''' <summary>
    ''' Holds the assignments being edited. It may be Nothing until Save creates one, and callers
    ''' read it back through the EmployeeAssignments property.
    ''' </summary>
    Private mEmpAssign As Common_Objects.EmployeeAssignmentsToObject

    ''' <summary>
    ''' The propagate button needs both a loaded current client and a client reference type. The
    ''' "use client settings" button appears only when a group is being edited.
    ''' </summary>
    Public Sub New(ByVal rt As AlmeVo.Enums.ObjectTypes, ByVal empAssignment As Common_Objects.EmployeeAssignmentsToObject)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        mRefType = rt
        mEmpAssign = empAssignment

        ' Propagation copies mEmpAssign onto other clients, so it is offered only when a current
        ' client exists.
        If Not Globals.gCore.CurrentClient Is Nothing Then
            Me.btnPropagateTo.Visible = (mRefType = AlmeVo.Enums.ObjectTypes.vClient)
        Else
            Me.btnPropagateTo.Visible = False
        End If

        Me.btnUseClientSettings.Visible = (mRefType = AlmeVo.Enums.ObjectTypes.vGroup)

    End Sub

    ''' <summary>
    ''' Combos must be filled before LoadValues runs, because LoadValues selects existing items and
    ''' adds none.
    ''' </summary>
    Private Sub frmEmployeeAssignments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadCombos()
        LoadValues()

    End Sub
    ''' <summary>
    ''' Builds the choice lists for all seven roles from the LoadEmployees procedure. The manager
    ''' list gets only employees flagged IsManager, and inactive employees are left out of every
    ''' list.
    ''' </summary>
    Private Sub LoadCombos()

        Dim sErr As String = ""
        Dim ds As New DataSet
        Dim li As Common_Objects.ListItem
        Dim sSQL As String = ""

        cboManager.Items.Clear()
        sSQL = "EXEC LoadEmployees"

        If Not Globals.DT.SelectFill(sSQL, "Employees", ds, sErr) Then
            li = New Common_Objects.ListItem
            li.Text = "<none>"
            li.Value = 0
            cboManager.Items.Add(li)
            cboManagerAssistant.Items.Add(li)
            cboARContact.Items.Add(li)
            cboAPContact.Items.Add(li)
            cboDelinquencyContact.Items.Add(li)
            cboArchitecturalContact.Items.Add(li)
            cboInspector.Items.Add(li)
            Exit Sub
        End If

        li = New Common_Objects.ListItem
        li.Text = "<none>"
        li.Value = 0
        cboManager.Items.Add(li)
        cboManagerAssistant.Items.Add(li)
        cboARContact.Items.Add(li)
        cboAPContact.Items.Add(li)
        cboDelinquencyContact.Items.Add(li)
        cboArchitecturalContact.Items.Add(li)
        cboInspector.Items.Add(li)

        ' For example, an active employee with IsManager False is added to six combos but not to
        ' cboManager. An inactive one is added to none.
        For Each r As DataRow In ds.Tables("Employees").Rows
            ' A null Active or IsManager value goes through bNull with the default arguments
            ' shown, before the flag is tested.
            If xNullFunctions.bNull(r.Item("Active"), 0, True) Then
                li = New Common_Objects.ListItem
                li.Text = xNullFunctions.sNull(r.Item("FirstName"), 0, True) & " " & xNullFunctions.sNull(r.Item("LastName"), 0, True)
                li.Value = xNullFunctions.iNull(r.Item("EmployeeID"), 0, True)
                If xNullFunctions.bNull(r.Item("IsManager"), 0, True) Then
                    cboManager.Items.Add(li)
                End If
                cboManagerAssistant.Items.Add(li)
                cboARContact.Items.Add(li)
                cboAPContact.Items.Add(li)
                cboDelinquencyContact.Items.Add(li)
                cboArchitecturalContact.Items.Add(li)
                cboInspector.Items.Add(li)
            End If

        Next

    End Sub
    Private Sub LoadValues()

        Dim iMgr As Integer
        Dim iMgrAsst As Integer
        Dim iARC As Integer
        Dim iAPC As Integer
        Dim iDelin As Integer
        Dim iArch As Integer
        Dim iInsp As Integer

        ' If an assigned employee is inactive or missing from the list, no item matches. That
        ' combo is left with no selection, and Save then keeps the stored ID for it unchanged.
        If Not mEmpAssign Is Nothing Then
            With mEmpAssign
                iMgr = .Manager.EmployeeID
                iMgrAsst = .ManagerAssistant.EmployeeID
                iARC = .ARContact.EmployeeID
                iAPC = .APContact.EmployeeID
                iDelin = .DelinquencyContact.EmployeeID
                iArch = .ArchitecturalContact.EmployeeID
                iInsp = .Inspector.EmployeeID
            End With
        End If

        ' Each loop stops at the first match. Duplicate values can only come from duplicate
        ' EmployeeID rows.
        For Each li As Common_Objects.ListItem In cboManager.Items
            If li.Value = iMgr Then
                cboManager.SelectedItem = li
                Exit For
            End If
        Next

        For Each li As Common_Objects.ListItem In cboManagerAssistant.Items
            If li.Value = iMgrAsst Then
                cboManagerAssistant.SelectedItem = li
                Exit For
            End If
        Next

        For Each li As Common_Objects.ListItem In cboARContact.Items
            If li.Value = iARC Then
                cboARContact.SelectedItem = li
                Exit For
            End If
        Next

        For Each li As Common_Objects.ListItem In cboAPContact.Items
            If li.Value = iAPC Then
                cboAPContact.SelectedItem = li
                Exit For
            End If
        Next

        For Each li As Common_Objects.ListItem In cboDelinquencyContact.Items
            If li.Value = iDelin Then
                cboDelinquencyContact.SelectedItem = li
                Exit For
            End If
        Next

        For Each li As Common_Objects.ListItem In cboArchitecturalContact.Items
            If li.Value = iArch Then
                cboArchitecturalContact.SelectedItem = li
                Exit For
            End If
        Next

        For Each li As Common_Objects.ListItem In cboInspector.Items
            If li.Value = iInsp Then
                cboInspector.SelectedItem = li
                Exit For
            End If
        Next

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Save(True)

    End Sub
    ''' <summary>
    ''' bClose is False when the propagate button calls this. In that case the combo values are
    ''' stored without closing the dialog, so the propagation that follows copies the current
    ''' selections.
    ''' </summary>
    Private Sub Save(ByVal bClose As Boolean)

        ' Creates an empty assignment object with reference ID 0 when none was supplied, so the
        ' assignments below always have a target.
        If mEmpAssign Is Nothing Then mEmpAssign = New Common_Objects.EmployeeAssignmentsToObject(mRefType, 0)

        Dim sErr As String = ""
        With mEmpAssign

            ' A combo with no selection leaves that role's stored ID as it was, rather than
            ' clearing it to 0.
            If Not cboManager.SelectedItem Is Nothing Then
                .Manager.EmployeeID = CType(CType(cboManager.SelectedItem, Common_Objects.ListItem).Value, Integer)
            End If
            If Not cboManagerAssistant.SelectedItem Is Nothing Then
                .ManagerAssistant.EmployeeID = CType(CType(cboManagerAssistant.SelectedItem, Common_Objects.ListItem).Value, Integer)
            End If
            If Not cboARContact.SelectedItem Is Nothing Then
                .ARContact.EmployeeID = CType(CType(cboARContact.SelectedItem, Common_Objects.ListItem).Value, Integer)
            End If
            If Not cboAPContact.SelectedItem Is Nothing Then
                .APContact.EmployeeID = CType(CType(cboAPContact.SelectedItem, Common_Objects.ListItem).Value, Integer)
            End If
            If Not cboDelinquencyContact.SelectedItem Is Nothing Then
                .DelinquencyContact.EmployeeID = CType(CType(cboDelinquencyContact.SelectedItem, Common_Objects.ListItem).Value, Integer)
            End If
            If Not cboArchitecturalContact.SelectedItem Is Nothing Then
                .ArchitecturalContact.EmployeeID = CType(CType(cboArchitecturalContact.SelectedItem, Common_Objects.ListItem).Value, Integer)
            End If
            If Not cboInspector.SelectedItem Is Nothing Then
                .Inspector.EmployeeID = CType(CType(cboInspector.SelectedItem, Common_Objects.ListItem).Value, Integer)
            End If

        End With

        ' This block saves the current client's own assignment object under the client's ID. It
        ' also refreshes the cached manager ID and name, so views reading them match what was
        ' saved.
        If Not Globals.gCore.CurrentClient.EmployeeAssignments Is Nothing Then

            Globals.gCore.CurrentClient.EmployeeAssignments.Save(Globals.gCore.CurrentClient.ClientID, sErr)

            Globals.gCore.CurrentClient.ManagerID = Globals.gCore.CurrentClient.EmployeeAssignments.Manager.EmployeeID
            Globals.gCore.CurrentClient.ManagerName = Globals.gCore.CurrentClient.EmployeeAssignments.Manager.EmployeeName

            ' Set when at least one group has its own non-zero assignment that differs from the
            ' client's for some role. Groups whose roles are all 0 or all equal never trigger the
            ' prompt.
            Dim bChangeGroups As Boolean = False
            For Each gr As Common_Objects.Group In Globals.gCore.CurrentClient.Groups
                ' LoadFull runs before the comparison so that each group's EmployeeAssignments
                ' holds its stored values.
                gr.LoadFull(sErr)
                Dim clientAssign As Common_Objects.EmployeeAssignmentsToObject = Globals.gCore.CurrentClient.EmployeeAssignments
                Dim groupAssign As Common_Objects.EmployeeAssignmentsToObject = gr.EmployeeAssignments
                ' And binds tighter than Or in VB, so each line is one "differs and group value
                ' non-zero" test. For example, client Manager 12 against group Manager 0 does not
                ' count, but against group Manager 7 it does.
                If clientAssign.APContact.EmployeeID <> groupAssign.APContact.EmployeeID And groupAssign.APContact.EmployeeID <> 0 Or
                    clientAssign.ArchitecturalContact.EmployeeID <> groupAssign.ArchitecturalContact.EmployeeID And groupAssign.ArchitecturalContact.EmployeeID <> 0 Or
                    clientAssign.ARContact.EmployeeID <> groupAssign.ARContact.EmployeeID And groupAssign.ARContact.EmployeeID <> 0 Or
                    clientAssign.DelinquencyContact.EmployeeID <> groupAssign.DelinquencyContact.EmployeeID And groupAssign.DelinquencyContact.EmployeeID <> 0 Or
                    clientAssign.Inspector.EmployeeID <> groupAssign.Inspector.EmployeeID And groupAssign.Inspector.EmployeeID <> 0 Or
                    clientAssign.Manager.EmployeeID <> groupAssign.Manager.EmployeeID And groupAssign.Manager.EmployeeID <> 0 Or
                    clientAssign.ManagerAssistant.EmployeeID <> groupAssign.ManagerAssistant.EmployeeID And groupAssign.ManagerAssistant.EmployeeID <> 0 Then

                    bChangeGroups = True

                End If
            Next
            ' Answering Yes replaces the assignments of every group of the client, not only the
            ' groups that differed. Answering No leaves all groups as they are.
            If bChangeGroups Then
                If MsgBox("Would you like to propagate the assignment changes to all child groups?  Choosing YES will change all child Group assignments to match those of the Client, choosing NO will leave the child Group assignments as they currently are.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                    For Each gr As Common_Objects.Group In Globals.gCore.CurrentClient.Groups
                        ' Copy produces a new object tagged as a group with the group's ID. It is
                        ' then saved under that ID, and the group's cached manager fields are
                        ' refreshed from it.
                        gr.EmployeeAssignments = Globals.gCore.CurrentClient.EmployeeAssignments.Copy(AlmeVo.Enums.ObjectTypes.vGroup, gr.ID)
                        gr.EmployeeAssignments.Save(gr.ID, sErr)
                        gr.ManagerID = gr.EmployeeAssignments.Manager.EmployeeID
                        gr.ManagerName = gr.EmployeeAssignments.Manager.EmployeeName
                    Next
                End If
            End If

        End If

        ' Setting DialogResult on a form shown with ShowDialog closes it and reports OK to the
        ' caller, who can then read EmployeeAssignments.
        If bClose Then Me.DialogResult = DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel returns without touching the caller's view of the data. Any earlier Save(False)
        ' from propagation has already been persisted.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Copies the edited assignments to clients and/or groups picked in a second dialog. Clients
    ''' and groups are handled independently, each either all listed items or only the checked ones.
    ''' </summary>
    Private Sub btnPropagateTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPropagateTo.Click
        Dim dlg As New frmPropagateEmployeeAssignments

        ' Runs before the dialog opens. This fills mEmpAssign from the combos and creates it if
        ' needed, because SaveEmployeeAssignment copies from it and expects it to exist.
        Save(False)

        ' If the second dialog is not confirmed with OK, nothing is propagated. The Save above has
        ' still happened.
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If dlg.chkPropClients.Checked Then
                ' With the "all" option chosen, every list item is saved whether or not it is
                ' checked. The alternative branch uses only the checked ones.
                If dlg.rAllClients.Checked Then
                    For i As Integer = 0 To dlg.clstClients.Items.Count - 1
                        Me.SaveEmployeeAssignment(AlmeVo.Enums.ObjectTypes.vClient, dlg.clstClients.Items(i))
                    Next
                Else
                    For i As Integer = 0 To dlg.clstClients.Items.Count - 1
                        If dlg.clstClients.GetItemChecked(i) Then
                            Me.SaveEmployeeAssignment(AlmeVo.Enums.ObjectTypes.vClient, dlg.clstClients.Items(i))
                        End If
                    Next
                End If
            End If
            If dlg.chkPropGroups.Checked Then
                If dlg.rAllGroups.Checked Then
                    For i As Integer = 0 To dlg.clstGroups.Items.Count - 1
                        Me.SaveEmployeeAssignment(AlmeVo.Enums.ObjectTypes.vGroup, dlg.clstGroups.Items(i))
                    Next
                Else
                    For i As Integer = 0 To dlg.clstGroups.Items.Count - 1
                        If dlg.clstGroups.GetItemChecked(i) Then
                            Me.SaveEmployeeAssignment(AlmeVo.Enums.ObjectTypes.vGroup, dlg.clstGroups.Items(i))
                        End If
                    Next
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Saves a copy of mEmpAssign against one client or group. It then attaches the copy to that
    ''' object, so in-memory objects match what was stored.
    ''' </summary>
    Private Sub SaveEmployeeAssignment(ByVal RefType As AlmeVo.Enums.ObjectTypes, ByVal obj As Object)

        Dim iRefId As Integer = 0
        Dim sErr As String = ""

        ' The reference ID comes from the object's own type. An object that is neither Client nor
        ' Group leaves iRefId at 0, and its copy is saved under 0 and attached to nothing.
        If TypeOf obj Is Common_Objects.Client Then
            iRefId = CType(obj, Common_Objects.Client).ClientID
        ElseIf TypeOf obj Is Common_Objects.Group Then
            iRefId = CType(obj, Common_Objects.Group).ID
        End If

        ' A copy is used so each target gets its own object with its own type and ID, while
        ' mEmpAssign stays tied to this form.
        Dim empAssign As Common_Objects.EmployeeAssignmentsToObject = mEmpAssign.Copy(RefType, iRefId)
        empAssign.Save(iRefId, sErr)

        If TypeOf obj Is Common_Objects.Client Then
            CType(obj, Common_Objects.Client).EmployeeAssignments = empAssign
        ElseIf TypeOf obj Is Common_Objects.Group Then
            CType(obj, Common_Objects.Group).EmployeeAssignments = empAssign
        End If
    End Sub
    ''' <summary>
    ''' One handler serves all seven field-code buttons and picks the role from the clicked button's
    ''' Name. Renaming any of these buttons would make its click silently do nothing.
    ''' </summary>
    Private Sub btnFCManager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFCManager.Click, btnFCManagerAssistant.Click, btnFCARContact.Click, btnFCAPContact.Click, btnFCDelinquencyContact.Click, btnFCArchitecturalContact.Click, btnFCInspector.Click

        Select Case CType(sender, ControlsLib.DJButton).Name
            Case "btnFCManager"
                If Not cboManager.SelectedItem Is Nothing Then ShowFieldCodes(Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.Manager, CType(CType(cboManager.SelectedItem, Common_Objects.ListItem).Value, Integer))
            Case "btnFCManagerAssistant"
                If Not cboManagerAssistant.SelectedItem Is Nothing Then ShowFieldCodes(Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.ManagerAssistant, CType(CType(cboManagerAssistant.SelectedItem, Common_Objects.ListItem).Value, Integer))
            Case "btnFCARContact"
                If Not cboARContact.SelectedItem Is Nothing Then ShowFieldCodes(Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.ARContact, CType(CType(cboARContact.SelectedItem, Common_Objects.ListItem).Value, Integer))
            Case "btnFCAPContact"
                If Not cboAPContact.SelectedItem Is Nothing Then ShowFieldCodes(Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.APContact, CType(CType(cboAPContact.SelectedItem, Common_Objects.ListItem).Value, Integer))
            Case "btnFCDelinquencyContact"
                If Not cboDelinquencyContact.SelectedItem Is Nothing Then ShowFieldCodes(Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.DelinquencyContact, CType(CType(cboDelinquencyContact.SelectedItem, Common_Objects.ListItem).Value, Integer))
            Case "btnFCArchitecturalContact"
                If Not cboArchitecturalContact.SelectedItem Is Nothing Then ShowFieldCodes(Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.ArchitecturalContact, CType(CType(cboArchitecturalContact.SelectedItem, Common_Objects.ListItem).Value, Integer))
            Case "btnFCInspector"
                If Not cboInspector.SelectedItem Is Nothing Then ShowFieldCodes(Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.Inspector, CType(CType(cboInspector.SelectedItem, Common_Objects.ListItem).Value, Integer))
        End Select

    End Sub
    ''' <summary>
    ''' Builds the merge-field codes for one role, such as "[ManagerCity]". Each code is followed by
    ''' " = value" when the employee has a non-empty value for that field, and it is shown alone
    ''' otherwise.
    ''' </summary>
    Private Sub ShowFieldCodes(ByVal assType As Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes, ByVal EmployeeID As Integer)

        Dim sAll As String = ""
        Dim sPfx As String = ""
        Dim sTitle As String = ""
        Dim ds As New DataSet
        Dim sErr As String = ""
        Dim sEmployee As String = ""
        Dim sAddress1 As String = ""
        Dim sAddress2 As String = ""
        Dim sCity As String = ""
        Dim sState As String = ""
        Dim sZip As String = ""
        Dim sCountry As String = ""
        Dim sPhone As String = ""
        Dim sFax As String = ""
        Dim sEmail As String = ""
        Dim sTitleJob As String = ""

        ' Only positive IDs are looked up. For ID 0 all detail strings stay empty, so the box
        ' lists bare codes for reference.
        If EmployeeID > 0 Then
            Dim sSql As String = "SELECT * FROM Employees WHERE EmployeeID = " & xNullFunctions.iNull(EmployeeID, 1, True)

            ' If the query fails, the details also stay empty, and the message box still shows the
            ' codes without values.
            If Globals.DT.SelectFill(sSql, "E", ds, sErr) Then
                For Each r As DataRow In ds.Tables("E").Rows
                    ' these fields are not Client specific - they belong to the Employee Table so cannot be modified at the Client level.  Returning the information for reference purposes only.
                    sEmployee = xNullFunctions.sNull(r.Item("FirstName"), 0, True) & " " & xNullFunctions.sNull(r.Item("LastName"), 0, True)
                    sAddress1 = xNullFunctions.sNull(r.Item("Address1"), 0, True)
                    sAddress2 = xNullFunctions.sNull(r.Item("Address2"), 0, True)
                    sCity = xNullFunctions.sNull(r.Item("City"), 0, True)
                    sState = xNullFunctions.sNull(r.Item("State"), 0, True)
                    sZip = xNullFunctions.sNull(r.Item("Zip"), 0, True)
                    sCountry = xNullFunctions.sNull(r.Item("Country"), 0, True)
                    sPhone = xNullFunctions.sNull(r.Item("Phone"), 0, True)
                    sFax = xNullFunctions.sNull(r.Item("Fax"), 0, True)
                    sEmail = xNullFunctions.sNull(r.Item("Email"), 0, True)
                    sTitleJob = xNullFunctions.sNull(r.Item("Title"), 0, True)
                    ' Only the first matching row is used. If no row matches, the codes are listed
                    ' without values.
                    Exit For
                Next
            End If
        End If

        ' sPfx is the prefix used inside the field codes and sTitle is the readable name for the
        ' caption. For example, DelinquencyContact gives codes like "[DelContactEmail]" under
        ' "Field Codes for Delinquency Contact".
        Select Case assType
            Case Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.Manager
                sPfx = "Manager"
                sTitle = "Manager"
            Case Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.ManagerAssistant
                sPfx = "MgrAsst"
                sTitle = "Manager Assistant"
            Case Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.ARContact
                sPfx = "ARContact"
                sTitle = "AR Contact"
            Case Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.APContact
                sPfx = "APContact"
                sTitle = "AP Contact"
            Case Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.DelinquencyContact
                sPfx = "DelContact"
                sTitle = "Delinquency Contact"
            Case Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.ArchitecturalContact
                sPfx = "ArchContact"
                sTitle = "Architectural Contact"
            Case Common_Objects.EmployeeAssignmentsToObject.AssignmentTypes.Inspector
                sPfx = "Inspector"
                sTitle = "Inspector"
        End Select

        ' IIf evaluates both branches, which is harmless here because both are plain string
        ' expressions.
        sAll &= "[" & sPfx & "Name]" & IIf(sEmployee <> "", " = " & sEmployee, "") & vbCrLf
        sAll &= "[" & sPfx & "Address1]" & IIf(sAddress1 <> "", " = " & sAddress1, "") & vbCrLf
        sAll &= "[" & sPfx & "Address2]" & IIf(sAddress2 <> "", " = " & sAddress2, "") & vbCrLf
        sAll &= "[" & sPfx & "City]" & IIf(sCity <> "", " = " & sCity, "") & vbCrLf
        sAll &= "[" & sPfx & "State]" & IIf(sState <> "", " = " & sState, "") & vbCrLf
        sAll &= "[" & sPfx & "Zip]" & IIf(sZip <> "", " = " & sZip, "") & vbCrLf
        sAll &= "[" & sPfx & "Country]" & IIf(sCountry <> "", " = " & sCountry, "") & vbCrLf
        sAll &= "[" & sPfx & "Phone]" & IIf(sPhone <> "", " = " & sPhone, "") & vbCrLf
        sAll &= "[" & sPfx & "Fax]" & IIf(sFax <> "", " = " & sFax, "") & vbCrLf
        sAll &= "[" & sPfx & "Email]" & IIf(sEmail <> "", " = " & sEmail, "") & vbCrLf
        sAll &= "[" & sPfx & "Title]" & IIf(sTitleJob <> "", " = " & sTitleJob, "") & vbCrLf

        MsgBox(sAll, MsgBoxStyle.Information, "Field Codes for " & sTitle)

    End Sub

    ''' <summary>
    ''' Only changes the combo selections to the client's values. Nothing is stored until Save runs.
    ''' </summary>
    Private Sub btnUseClientSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUseClientSettings.Click

        ' When the client has no assignment object, the button does nothing.
        If Not Globals.gCore.CurrentClient.EmployeeAssignments Is Nothing Then
            Dim iMgr As Integer
            Dim iMgrAsst As Integer
            Dim iARC As Integer
            Dim iAPC As Integer
            Dim iDelin As Integer
            Dim iArch As Integer
            Dim iInsp As Integer

            With Globals.gCore.CurrentClient.EmployeeAssignments
                iMgr = .Manager.EmployeeID
                iMgrAsst = .ManagerAssistant.EmployeeID
                iARC = .ARContact.EmployeeID
                iAPC = .APContact.EmployeeID
                iDelin = .DelinquencyContact.EmployeeID
                iArch = .ArchitecturalContact.EmployeeID
                iInsp = .Inspector.EmployeeID
            End With

            ' If a client's employee is not in a list (for example, inactive), no item matches.
            ' That combo keeps whatever it showed before, instead of being cleared.
            For Each li As Common_Objects.ListItem In cboManager.Items
                If li.Value = iMgr Then
                    cboManager.SelectedItem = li
                    Exit For
                End If
            Next

            For Each li As Common_Objects.ListItem In cboManagerAssistant.Items
                If li.Value = iMgrAsst Then
                    cboManagerAssistant.SelectedItem = li
                    Exit For
                End If
            Next

            For Each li As Common_Objects.ListItem In cboARContact.Items
                If li.Value = iARC Then
                    cboARContact.SelectedItem = li
                    Exit For
                End If
            Next

            For Each li As Common_Objects.ListItem In cboAPContact.Items
                If li.Value = iAPC Then
                    cboAPContact.SelectedItem = li
                    Exit For
                End If
            Next

            For Each li As Common_Objects.ListItem In cboDelinquencyContact.Items
                If li.Value = iDelin Then
                    cboDelinquencyContact.SelectedItem = li
                    Exit For
                End If
            Next

            For Each li As Common_Objects.ListItem In cboArchitecturalContact.Items
                If li.Value = iArch Then
                    cboArchitecturalContact.SelectedItem = li
                    Exit For
                End If
            Next

            For Each li As Common_Objects.ListItem In cboInspector.Items
                If li.Value = iInsp Then
                    cboInspector.SelectedItem = li
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' After Save, this may return a new object created inside Save when the constructor was given
    ''' Nothing.
    ''' </summary>
    Public Property EmployeeAssignments() As Common_Objects.EmployeeAssignmentsToObject
        Get
            Return mEmpAssign
        End Get
        Set(ByVal Value As Common_Objects.EmployeeAssignmentsToObject)
            mEmpAssign = Value
        End Set
    End Property

    ''' <summary>
    ''' Redraws the gradient background over the client area on every paint, so it covers the form
    ''' after resizing or being uncovered.
    ''' </summary>
    Private Sub frmEmployeeAssignments_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

    End Sub
End Class
