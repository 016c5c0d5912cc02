' Handles the hierarchy tree's right-click menu. Most handlers first close any open menu, then
' read the focused node's Tag (the root home object, a division, a client or a group) to decide
' their scope, open a dialog and act on the choice. Adding a group saves it, adds it to
' gCore.Groups and appends a node under the focused node. Deleting first checks a group for
' accounting data, then removes the node and reloads the hierarchy if it was told the hierarchy
' changed. Label printing and email alerts collect group and client IDs from the focused node and
' show progress through fMain's status text and a wait cursor, which the early exits reset; the
' report items hand off to ReportGroupMgmt, the main form's menu item, an external viewer or a
' reusable email-reports form.
#Region " Imports "

Imports SharedObjects.frmSelectFromArrayList
Imports CommonClasses
Imports ControlsLib.ucUserControlDXDivisionAndAddressInfo_New
Imports Caliber.AddressFunctions
Imports Caliber.Accounting
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports CaliberData
Imports DevExpress.XtraBars
Imports Caliber.ClientFunctions
Imports Caliber.BelteLin
Imports Common_Objects
Imports CommonObjects
Imports ControlsLib
Imports CaliberData.Stores
Imports Reports
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars.Alerter
Imports AlmeVo
Imports CommonObjects.EmailFunctions

#End Region

Partial Public Class frmDXMainTreeView
    Inherits DevExpress.XtraEditors.XtraUserControl


#Region " Context Menu Event Handlers "

    ''' <summary>
    ''' Creates a group under the focused node, which should be a group or a client, from the values
    ''' entered in frmChangeGroupInfo. The dialog's second argument is True only when the current
    ''' client's main module is PropertyManagement. Nothing is created if the dialog is cancelled or
    ''' the name is left empty. The dialog is disposed both when the save fails and at the end.
    ''' </summary>
    Private Sub cmuAddNewGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmuAddNewGroup.ItemClick
        BarManager1.CloseMenus()
        Dim new_group_form As New frmChangeGroupInfo(gCore.CurrentClient.ClientID, IIf(gCore.CurrentClient.MainModule = Enums.CaliberMainModules.PropertyManagement, True, False), 0)
        Dim sErrorMsg As String = ""
        ' LoadForm gets empty strings and zero IDs, so no existing group's values are passed to
        ' the dialog.
        new_group_form.LoadForm("", "", "", "", 0, 0)
        new_group_form.Text = "New Group Info"

        Dim sGroupName As String = ""
        Dim sGroupCode As String = ""
        Dim iGroupTypeID As Integer = 0
        Dim sGroupTypeText As String = ""
        Dim iManagerID As Integer = 0
        Dim sManagerName As String = ""
        Dim iCostCenterID As Integer = 0
        Dim iACHBankID As Integer = 0
        ' This default is replaced by the dialog's EmployeeAssignments once OK is pressed. That
        ' value may be Nothing, and then the manager ID stays 0 and the manager name stays empty.
        Dim EA As New EmployeeAssignmentsToObject(AlmeVo.Enums.ObjectTypes.Group, 0)

        If new_group_form.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            sGroupName = new_group_form.GroupName
            sGroupCode = new_group_form.GroupCode
            ' GroupType is Nothing when no type was picked; the group then keeps type 0 and an
            ' empty type text.
            If new_group_form.GroupType IsNot Nothing Then
                iGroupTypeID = new_group_form.GroupType.Value
                sGroupTypeText = new_group_form.GroupType.Text
            End If
            EA = new_group_form.EmployeeAssignments
            If EA IsNot Nothing Then
                iManagerID = EA.Manager.EmployeeID
                sManagerName = EA.Manager.EmployeeName
            End If
            iCostCenterID = new_group_form.CostCenterID
            iACHBankID = new_group_form.ACHBankAccountID
            Dim new_node As TreeListNode

            If sGroupName <> "" Then
                ' The focused node becomes the parent and is expanded first, so the appended child
                ' is visible at once.
                Dim parent_node As TreeListNode = tvMain.FocusedNode
                Dim new_group As New Group
                If parent_node.Expanded = False Then
                    parent_node.Expanded = True
                End If
                new_group.Name = sGroupName
                new_group.Code = sGroupCode
                new_group.GroupTypeText = sGroupTypeText
                new_group.Type = iGroupTypeID
                new_group.EmployeeAssignments = EA
                new_group.ManagerID = iManagerID
                new_group.ManagerName = sManagerName
                new_group.CostCenterID = iCostCenterID
                new_group.ACHAccountID = iACHBankID

                ' The client and parent IDs come from the parent's Tag. Under a group, ParentID is
                ' that group's ID and ClientID is the group's client. Under a client, both IDs are
                ' the client's, so client 12 gives ClientID 12, ParentID 12 and ParentType Client.
                ' Any other Tag leaves these fields unset.
                If TypeOf parent_node.Tag Is Common_Objects.Group Then
                    new_group.ClientID = DirectCast(parent_node.Tag, Common_Objects.Group).ClientID
                    new_group.ParentID = DirectCast(parent_node.Tag, Common_Objects.Group).ID
                    new_group.ParentType = Enums.ObjectTypes.Group

                ElseIf TypeOf parent_node.Tag Is Common_Objects.Client Then
                    new_group.ClientID = DirectCast(parent_node.Tag, Common_Objects.Client).ClientID
                    new_group.ParentID = DirectCast(parent_node.Tag, Common_Objects.Client).ClientID
                    new_group.ParentType = Enums.ObjectTypes.Client

                End If

                ' Only the PropertyManagement module marks the group as a rental group. An
                ' exception while reading the module is swallowed, and the flag is left as it was.
                Try
                    If gCore.CurrentClient.MainModule = Enums.CaliberMainModules.PropertyManagement Then
                        new_group.RentalGroup = True
                    End If
                Catch ex As Exception
                End Try
                ' Save runs first so that the ID passed to the employee assignments, the tree node
                ' and the new node's key is the one read after saving. A failed Save shows its own
                ' message, and nothing is added.
                If Not new_group.Save(sErrorMsg) Then
                    new_group_form.Dispose()
                    Exit Sub
                End If
                ' The assignments are saved against the ID that the group's save just produced.
                If new_group.EmployeeAssignments IsNot Nothing Then
                    new_group.EmployeeAssignments.Save(new_group.ID, sErrorMsg)
                End If


                ' The group reaches gCore.Groups and the tree only after a successful save, so
                ' both hold the saved ID, which is also the new node's key.
                gCore.Groups.Add(new_group)
                new_node = AppendNode(sGroupName, parent_node, new_group, IconIndex.Group, new_group.ID)

                ' For a rental group, the new group is made current before frmDXUnitAccountEntry
                ' opens, so the entry form works on it. Errors in this step are shown, and the new
                ' node is still focused afterwards.
                Try
                    If new_group.RentalGroup Then
                        gCore.SetCurrentGroup(new_group)
                        Dim frm_account_entry As New frmDXUnitAccountEntry(False, True, False)
                        frm_account_entry.ShowDialog()
                        If frm_account_entry IsNot Nothing Then
                            frm_account_entry.Dispose()
                            frm_account_entry = Nothing
                            GCWrap.Collect()
                            GCWrap.WaitForPendingFinalizers()
                        End If
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                End Try
                tvMain.FocusedNode = new_node
            End If
        End If
        new_group_form.Dispose()
    End Sub

    ''' <summary>
    ''' Deletes the object behind the focused node after the user confirms.
    ''' </summary>
    Private Sub cmuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmuDelete.ItemClick
        BarManager1.CloseMenus()
        If tvMain.FocusedNode IsNot Nothing Then
            Dim myObj As Object = tvMain.FocusedNode.Tag
            Dim bHierarchyChanged As Boolean
            If TypeOf myObj Is CompanyHomeObject Then 'Not allowed to delete root node.
                Exit Sub
            End If
            If MsgBox("Are you sure you wish to delete '" & tvMain.FocusedNode.GetDisplayText(colTextIndex) & "' from the system?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                ' For a group, CheckGroupForAccountingData signals blocking data by throwing. Its
                ' message is shown and nothing is deleted.
                If TypeOf myObj Is Group Then
                    Dim iGroupID As Integer = DirectCast(myObj, Group).ID
                    Try
                        CheckGroupForAccountingData(iGroupID)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End Try
                End If
                ' The flag is cleared before DeleteThisNode and read after it. Only a True value
                ' causes the full ReloadHierarchy.
                bHierarchyChanged = False
                DeleteThisNode(tvMain.FocusedNode, bHierarchyChanged)
                If bHierarchyChanged Then
                    ReloadHierarchy()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs report-group management without reading any tree state.
    ''' </summary>
    Private Sub cmuManageReportGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmuManageReportGroups.ItemClick
        BarManager1.CloseMenus()
        Dim group_mgmt As New ReportGroupMgmt

        group_mgmt.ManageReportGroups()
        group_mgmt = Nothing
    End Sub


    ''' <summary>
    ''' Runs an ad hoc report group over a client list chosen from the selected node. A failure
    ''' message from RunAdHocReportGroup is shown to the user.
    ''' </summary>
    Private Sub cmuRunAdHocReportGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmuRunAdHocReportGroup.ItemClick
        BarManager1.CloseMenus()
        Dim group_mgmt As New ReportGroupMgmt
        Dim sErrorMsg As String = ""
        Dim MyClients As ArrayList = New ArrayList

        ' If the node's column-1 value contains "D:", the current division's clients are used. Any
        ' other value is treated as the root and uses every client from gCore.Clients.
        If SelectedNode.GetValue(1).ToString().Contains("D:") Then
            MyClients = gCore.CurrentDivision.Clients
        Else 'root
            MyClients = gCore.Clients.GetAllClients
        End If

        If Not group_mgmt.RunAdHocReportGroup(MyClients, sErrorMsg) Then
            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        group_mgmt = Nothing
    End Sub

    Private Sub cmuRunReportGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmuRunReportGroup.ItemClick
        BarManager1.CloseMenus()
        ' Raises a click on the main form's Run Report Group item, so both entry points run the
        ' same code.
        fMain.RunReportGroupToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Starts PDFReportViewer.exe from the working directory, but only if the file exists there and
    ''' no process of that name is running. An error while listing processes is ignored, and the
    ''' launch goes ahead.
    ''' </summary>
    Private Sub cmuPDFReportViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmuPDFReportViewer.ItemClick
        BarManager1.CloseMenus()
        Dim sReportViewerPath As String
        If IO.File.Exists("PDFReportViewer.exe") Then
            Try
                Dim p() As Process = Process.GetProcessesByName("PDFReportViewer")
                If p.Length > 0 Then
                    'report viewer is already running
                    Exit Sub
                End If
            Catch ex As Exception

            End Try

            sReportViewerPath = ""
            ' A client-specific report path is looked up only when a current client exists.
            ' Otherwise the path stays empty and the /path argument is left out.
            If gCore.CurrentClient IsNot Nothing Then
                sReportViewerPath = Functions.GetPDFReportViewerPath(gCore.CurrentClient.Name)
            End If

            ' The command line passes the current user's name and password after /uid and /pwd,
            ' and adds /path with the path in quotes only when the path is not empty.
            Process.Start("PDFReportViewer.exe", " /uid " & SharedObjects.Globals.gUsr.Username & " /pwd " & SharedObjects.Globals.gUsr.Password & IIf(sReportViewerPath <> "", " /path """ & sReportViewerPath & """", ""))
        End If
    End Sub

    ''' <summary>
    ''' Prints address labels for the groups under the focused node.
    ''' </summary>
    Private Sub mniPrintLabels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmuPrintAddressLabels.ItemClick
        BarManager1.CloseMenus()

        If tvMain.FocusedNode IsNot Nothing Then
            Dim group_list As New ArrayList
            Dim vendor_list As New ArrayList

            ' A division, client or root node collects its groups' IDs through GetChildNodes, and
            ' a group node adds only its own ID. Any other Tag gives an empty list, so after the
            ' options dialog no labels are built and nothing prints.
            If TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Division Then
                GetChildNodes(tvMain.FocusedNode, group_list)
            ElseIf TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Client Then
                GetChildNodes(tvMain.FocusedNode, group_list)
            ElseIf TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Group Then
                group_list.Add(DirectCast(tvMain.FocusedNode.Tag, Common_Objects.Group).ID)
            ElseIf TypeOf tvMain.FocusedNode.Tag Is CompanyHomeObject Then
                GetChildNodes(tvMain.FocusedNode, group_list)
            End If

            Dim labels As New ArrayList
            Dim sErrorMsg As String = ""

            ' The options dialog is built from gCore.CurrentClient's ID, so a current client is
            ' needed here.
            Dim select_option_form As New frmSelectAddressLabelOptions(gCore.CurrentClient.ClientID, True)
            Dim bShowPromptForResidents As Boolean = True

            ' The title depends only on whether the current dashboard is a ucClient, not on the
            ' focused node.
            If TypeOf gCore.CurrentDashboard Is ucClient Then
                select_option_form.Text = "Client Address Label Options"
            Else
                select_option_form.Text = "Group Address Label Options"
            End If

            If select_option_form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Cursor.Show()
                fMain.StatusText = "Building Address Labels..."

                ' Labels from every group build up in one shared list. The status line counts
                ' groups, so the second of three shows "group 2 of 3".
                For Each group_id As Integer In group_list
                    fMain.StatusText = "Building Address Labels (group " & (group_list.IndexOf(group_id) + 1) & " of " & group_list.Count & ")"

                    ' The first group that fails stops the whole run, and nothing is printed, not
                    ' even the labels already built for earlier groups.
                    If Not BuildAddressLabels(gCore.CurrentClient.ClientID, group_id, labels, select_option_form.LabelSet, bShowPromptForResidents, select_option_form.ACHFilterOption, sErrorMsg, select_option_form.ExcludeEmail) Then
                        MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                        fMain.StatusText = ""
                        Me.Cursor = Cursors.Default
                        Cursor.Show()
                        Exit Sub
                    Else
                        'we only want to show the prompt once
                        bShowPromptForResidents = False
                    End If
                Next


                If labels.Count > 0 Then
                    Dim labels_to_print As ArrayList


                    ' With ChooseItems set, the user picks a subset in a grid with the listed
                    ' columns. Cancelling resets the status and cursor and prints nothing.
                    If select_option_form.ChooseItems Then
                        Dim lblSel As New frmSelectFromArrayList("Select Address Labels", labels, {"DisplayName", "Address1", "UnitNumber", "City", "State", "Zip", "AccountNumber", "LotNumber"}, True)
                        If lblSel.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            labels_to_print = lblSel.SelectedItems
                        Else
                            fMain.StatusText = ""
                            Me.Cursor = Cursors.Default
                            Cursor.Show()
                            Exit Sub
                        End If
                    Else
                        labels_to_print = labels
                    End If

                    ' An empty selection skips printing but still falls through to the reset
                    ' below.
                    If labels_to_print.Count <> 0 Then
                        fMain.StatusText = "Printing Address Labels..."
                        If Not Functions.PrintAddressLabels(labels_to_print, select_option_form.LabelSet, sErrorMsg) Then
                            MsgBox(sErrorMsg, MsgBoxStyle.Exclamation, gBrandName)
                            fMain.StatusText = ""
                            Me.Cursor = Cursors.Default
                            Cursor.Show()
                            Exit Sub
                        End If
                    End If
                End If
                fMain.StatusText = ""
                Me.Cursor = Cursors.Default
                Cursor.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gathers email-alert recipients for the focused node's scope and opens an email form. A
    ''' Stopwatch times the whole handler. The Finally block logs the elapsed time under "Data
    ''' Hierarchy.Email Alert", and any exception is logged as a fault and then rethrown.
    ''' </summary>
    Private Sub EmailBlastToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmuEmailAlert.ItemClick
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()
            Dim iClientID As Integer
            If tvMain.FocusedNode Is Nothing Then Exit Sub
            Dim group_list As New ArrayList
            Dim client_list As New ArrayList
            Dim sErrorMsg As String = ""

#Region " Determine CopmanyHomeObject IDs "

            ' The root passes division 0 to load all clients and groups. A division loads only
            ' when its ID is above 0. A client adds its groups and itself, and a group adds itself
            ' and its client. iClientID stays 0 unless a client or group is focused, and it is
            ' handed to the recipient dialog.
            iClientID = 0
            fMain.StatusText = "Loading data.  Please wait..."
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()
            If TypeOf tvMain.FocusedNode.Tag Is CompanyHomeObject Then
                'Add all clients, groups to arraylist
                GetClientIDsAndGroupIDsFromDivisionID(0, client_list, group_list, sErrorMsg)
            ElseIf TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Division Then
                Dim node_division As Division = TryCast(tvMain.FocusedNode.Tag, Common_Objects.Division)
                If node_division IsNot Nothing AndAlso node_division.DivisionID > 0 Then
                    GetClientIDsAndGroupIDsFromDivisionID(node_division.DivisionID, client_list, group_list, sErrorMsg)
                End If
            ElseIf TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Client Then
                If TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Client Then
                    iClientID = DirectCast(tvMain.FocusedNode.Tag, Common_Objects.Client).ClientID
                End If
                If iClientID > 0 Then
                    GetGroupIDsFromClientID(iClientID, group_list, sErrorMsg)
                End If
                ' The Contains check keeps the client ID from being listed twice.
                If Not client_list.Contains(iClientID) Then
                    client_list.Add(iClientID)
                End If

            ElseIf TypeOf tvMain.FocusedNode.Tag Is Common_Objects.Group Then
                group_list.Add(DirectCast(tvMain.FocusedNode.Tag, Common_Objects.Group).ID)
                iClientID = DirectCast(tvMain.FocusedNode.Tag, Common_Objects.Group).ClientID
                client_list.Add(iClientID)
            End If
            Me.Cursor = Cursors.Default
            Cursor.Show()
            fMain.StatusText = ""
#End Region
            ' When no group IDs were found, the handler ends here without showing any dialog.
            If group_list.Count > 0 Then
                Dim select_recipients_form As New frmSelectEmailRecipientType(True)
                select_recipients_form.ClientID = iClientID
                select_recipients_form.Text = "Select Email Recipient Types"
                If select_recipients_form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    fMain.StatusText = "Loading Email Alert Screen.  Please wait..."
                    CType(gCore.CurrentDashboard, UserControl).Cursor = Cursors.WaitCursor
                    Cursor.Show()
                    Dim myRecipients As System.Collections.Generic.List(Of EmailLibrary.Classes.EmailAlertRecipient)
                    Dim iResidentIDs As Integer = 0
                    Dim sResidentName As String = ""
                    Dim sDistrictNumber As String = ""
                    sDistrictNumber = select_recipients_form.DistrictNumber
                    Dim myAdditionalRecipients As System.Collections.Generic.List(Of EmailLibrary.Classes.EmailAlertRecipient) = Nothing
                    ' Extra client-contact recipients load only when both ClientContacts and
                    ' UseSelectedClientContacts are set. Each chosen contact group makes its own
                    ' load, passing the contact group ID and the form's GroupName where the main
                    ' load passes 0 and an empty name.
                    If select_recipients_form.ClientContacts And select_recipients_form.UseSelectedClientContacts Then
                        'Load selected group client contacts
                        myAdditionalRecipients = New System.Collections.Generic.List(Of EmailLibrary.Classes.EmailAlertRecipient)
                        If select_recipients_form.ClientContactGroupIDs.Count > 0 Then
                            For Each CCGroupID In select_recipients_form.ClientContactGroupIDs
                                Dim tempRecipients As System.Collections.Generic.List(Of EmailLibrary.Classes.EmailAlertRecipient)
                                Dim param1 = New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)
                                ' IsEmailBeta chooses between LoadEmailAlertRecipients2 and
                                ' LoadEmailAlertRecipients. Both get the same arguments.
                                If EmailLibrary.Email.IsEmailBeta(param1) Then
                                    tempRecipients = LoadEmailAlertRecipients2(group_list, client_list, select_recipients_form.Owners, select_recipients_form.AllOwners, select_recipients_form.Occupants, select_recipients_form.ClientContacts, select_recipients_form.AllClientContacts, CCGroupID, select_recipients_form.GroupName, select_recipients_form.Vendors, select_recipients_form.VendorExpired, select_recipients_form.VendorExpiring, Convert.ToInt32(select_recipients_form.ExpiringDays), select_recipients_form.ACHFilterOption, sDistrictNumber, select_recipients_form.ThirdParty)
                                Else
                                    tempRecipients = LoadEmailAlertRecipients(group_list, client_list, select_recipients_form.Owners, select_recipients_form.AllOwners, select_recipients_form.Occupants, select_recipients_form.ClientContacts, select_recipients_form.AllClientContacts, CCGroupID, select_recipients_form.GroupName, select_recipients_form.Vendors, select_recipients_form.VendorExpired, select_recipients_form.VendorExpiring, Convert.ToInt32(select_recipients_form.ExpiringDays), select_recipients_form.ACHFilterOption, sDistrictNumber, select_recipients_form.ThirdParty)
                                End If

                                ' Each contact group's recipients are appended as they are;
                                ' duplicates are removed only later, when they are merged into the
                                ' main list.
                                For Each recipient In tempRecipients
                                    myAdditionalRecipients.Add(recipient)
                                Next
                            Next
                        End If
                    End If

                    ' The main load uses resident ID 0 and an empty resident name, with the same
                    ' beta check deciding which loader runs.
                    Dim param = New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)
                    If EmailLibrary.Email.IsEmailBeta(param) Then
                        myRecipients = LoadEmailAlertRecipients2(group_list, client_list, select_recipients_form.Owners, select_recipients_form.AllOwners, select_recipients_form.Occupants, select_recipients_form.ClientContacts, select_recipients_form.AllClientContacts, iResidentIDs, sResidentName, select_recipients_form.Vendors, select_recipients_form.VendorExpired, select_recipients_form.VendorExpiring, Convert.ToInt32(select_recipients_form.ExpiringDays), select_recipients_form.ACHFilterOption, sDistrictNumber, select_recipients_form.ThirdParty)
                    Else
                        myRecipients = LoadEmailAlertRecipients(group_list, client_list, select_recipients_form.Owners, select_recipients_form.AllOwners, select_recipients_form.Occupants, select_recipients_form.ClientContacts, select_recipients_form.AllClientContacts, iResidentIDs, sResidentName, select_recipients_form.Vendors, select_recipients_form.VendorExpired, select_recipients_form.VendorExpiring, Convert.ToInt32(select_recipients_form.ExpiringDays), select_recipients_form.ACHFilterOption, sDistrictNumber, select_recipients_form.ThirdParty)
                    End If
                    ' If the main load returned Nothing, an empty list is created so the extra
                    ' recipients can still be merged in.
                    If myAdditionalRecipients IsNot Nothing Then
                        If myRecipients Is Nothing Then myRecipients = New System.Collections.Generic.List(Of EmailLibrary.Classes.EmailAlertRecipient)

                        ' For example, if the main list already holds a@x shown as "Owner 1", an
                        ' extra a@x "Owner 1" is skipped, while a@x "Owner 2" is added.
                        For Each recipient In myAdditionalRecipients
                            If myRecipients.Find(Function(x) (x.EmailString = recipient.EmailString) And (x.DisplayName = recipient.DisplayName)) Is Nothing Then
                                'only add the recipient if no existing recipient has the same EmailString and DisplayName.
                                myRecipients.Add(recipient)
                            End If
                        Next
                    End If

                    If myRecipients.Count > 0 Then
                        ' The beta path serializes the recipients to JSON with Newtonsoft.Json.
                        ' The target is the current group if there is one, else the current
                        ' client, else type -1 with ID 0. The form opens without blocking, after
                        ' the cursor and status are reset.
                        If EmailLibrary.Email.IsEmailBeta(param) Then

                            dim strJSON = Newtonsoft.Json.JsonConvert.SerializeObject(myRecipients)
                            Dim iTergetType As Integer = -1
                            Dim iTargetID As Integer = 0
                            If Globals.gCore.CurrentGroup IsNot Nothing Then
                                iTergetType = EmailLibrary.Email.CaliberObjectTypes.Group
                                iTargetID = Globals.gCore.CurrentGroup.ID
                            ElseIf Globals.gCore.CurrentClient IsNot Nothing Then
                                iTergetType = EmailLibrary.Email.CaliberObjectTypes.Client
                                iTargetID = Globals.gCore.CurrentClient.ClientID
                            End If

                            Dim EmailForm = New EmailFormsLibrary.Forms.frmMain(strJSON, EmailLibrary.Email.EmailProviders.Mailgun, param, EmailLibrary.Email.EmailSettingTypes.EmailAlert, True, Nothing, "", "", False, iTergetType, iTargetID)
                            CType(gCore.CurrentDashboard, UserControl).Cursor = Cursors.Default
                            Cursor.Show()
                            fMain.StatusText = ""
                            EmailForm.Show()
                        Else
                            ' Without beta email, frmEmailAlert gets the recipient list directly
                            ' and also opens without blocking.
                            Dim EmailAlertForm As New frmEmailAlert(myRecipients)
                            CType(gCore.CurrentDashboard, UserControl).Cursor = Cursors.Default
                            Cursor.Show()
                            fMain.StatusText = ""
                            EmailAlertForm.Show()
                        End If
                    Else
                        ' An empty recipient list resets the cursor and status and tells the user
                        ' that nothing matched.
                        CType(gCore.CurrentDashboard, UserControl).Cursor = Cursors.Default
                        Cursor.Show()
                        fMain.StatusText = ""
                        MsgBox("There are no email recipients for the chosen selections.", MsgBoxStyle.Exclamation, "No Email Recipients")
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    ''' <summary>
    ''' Shows previously emailed reports for a date range taken from frmReportOptions. The scope is
    ''' the current client's name, else the name of each client in the current division, else all
    ''' clients through bAll.
    ''' </summary>
    Private Sub cmnuEmailPreviousReports_ItemClick(sender As Object, e As ItemClickEventArgs) Handles cmnuEmailPreviousReports.ItemClick
        Dim ClientList As List(Of String) = New List(Of String)
        Dim bAll As Boolean = False
        If gCore.CurrentClient IsNot Nothing Then
            ClientList.Add(gCore.CurrentClient.Name)
        ElseIf gCore.CurrentDivision IsNot Nothing Then
            For Each myCClient As Client In gCore.CurrentDivision.Clients
                ClientList.Add(myCClient.Name)
            Next
        Else
            bAll = True
        End If
        Dim myDateSelect As New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
        If myDateSelect.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim MinDate As Date = myDateSelect.FromDate
            Dim MaxDate As Date = myDateSelect.ToDate

            ' An open form that is not disposed is reused and brought to the front. Only a missing
            ' or disposed form is rebuilt with the new scope and dates.
            If frmReports Is Nothing Then
                frmReports = New EmailFormsLibrary.Forms.frmEmailReports(Enums.EmailReportTypes.PreviousEmailReports, bAll, ClientList, MinDate, MaxDate, New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
            ElseIf frmReports.IsDisposed Then
                frmReports = New EmailFormsLibrary.Forms.frmEmailReports(Enums.EmailReportTypes.PreviousEmailReports, bAll, ClientList, MinDate, MaxDate, New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
            End If
            frmReports.Show()
            frmReports.BringToFront()
        End If
    End Sub
#End Region


End Class
