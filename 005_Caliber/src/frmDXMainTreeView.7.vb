' Handles the context-menu and toolbar actions of a tree whose nodes are tagged with a company
' home object, divisions, clients and groups, and supplies helpers that build, search and query
' those nodes. Send Letter collects client and group IDs from under the focused node and asks for
' recipient types. It then loads recipients, merging in extra per-contact-group lists without
' duplicate RefIDs, and opens the letter form. The view toggles for drag/drop, inactive clients
' and hierarchical view store their state in button captions and save settings only while
' mbIsLoading is false. AppendNode tags each new node, writes a type-prefixed key to the hidden
' column and picks its state icon, which the type checks and searches here rely on.
Imports System.ComponentModel
Imports Caliber.Application.ServiceInterfaces
Imports Caliber.Common.Events
Imports Caliber.Container
Imports Common_Objects
Imports DataImport.Globals
Imports AlmeVo
Imports SharedObjects.DataStructures
Imports System.Data.SqlTypes
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class frmDXMainTreeView
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Gathers IDs for the focused node, asks for recipient types, then opens frmSendLetter2. Any
    ''' exception is logged as a fault and rethrown, and the Finally block logs the elapsed time on
    ''' every path, including the early Exit Sub.
    ''' </summary>
    Private Sub SendLetterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmuSendLetter.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Data Hierarchy.Send Letter", New Object() {sender, e}, False)
        Dim stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            BarManager1.CloseMenus()
            ' With no focused node nothing happens, but the timing is still logged.
            If tvMain.FocusedNode IsNot Nothing Then
                Dim UnitIDs As New ArrayList
                Dim ClientIDs As New ArrayList
                Dim sDistrictNumbers As String = ""
                Dim iClientID As Integer = 0

                Globals.fMain.StatusText = "Loading data.  Please wait..."
                Cursor = Cursors.WaitCursor
                Windows.Forms.Cursor.Show()
                ' Each tag type fills the lists differently. The home node passes division ID 0 to
                ' the division lookup, and a division is looked up only when its ID is positive. A
                ' client adds its own ID to ClientIDs even when it is 0. A group puts its own ID
                ' in UnitIDs and its ClientID in ClientIDs. iClientID stays 0 for home and
                ' division nodes.
                If (TypeOf tvMain.FocusedNode.Tag Is CompanyHomeObject) Then
                    GetClientIDsAndGroupIDsFromDivisionID(0, ClientIDs, UnitIDs, sDistrictNumbers)
                ElseIf TypeOf tvMain.FocusedNode.Tag Is Division Then
                    Dim d As Division = TryCast(tvMain.FocusedNode.Tag, Division)
                    If Not d Is Nothing Then
                        If d.DivisionID > 0 Then
                            GetClientIDsAndGroupIDsFromDivisionID(d.DivisionID, ClientIDs, UnitIDs, sDistrictNumbers)
                        End If
                    End If
                ElseIf TypeOf tvMain.FocusedNode.Tag Is Client Then
                    iClientID = DirectCast(tvMain.FocusedNode.Tag, Client).ClientID
                    If iClientID > 0 Then
                        GetGroupIDsFromClientID(iClientID, UnitIDs, sDistrictNumbers)
                    End If
                    ClientIDs.Add(iClientID)
                ElseIf TypeOf tvMain.FocusedNode.Tag Is Group Then
                    UnitIDs.Add(DirectCast(tvMain.FocusedNode.Tag, Group).ID)
                    iClientID = DirectCast(tvMain.FocusedNode.Tag, Group).ClientID
                    ClientIDs.Add(iClientID)
                End If

                ' The wait cursor and status text are cleared before the modal dialog, so they do
                ' not linger while the user chooses.
                Cursor = Cursors.Default
                Windows.Forms.Cursor.Show()
                Globals.fMain.StatusText = ""
                ' An empty UnitIDs list, for example a division with ID 0 or a client that yields
                ' no groups, ends the action without any message.
                If UnitIDs.Count > 0 Then
                    Dim fSel As New frmSelectEmailRecipientType(True)
                    fSel.ClientID = iClientID
                    fSel.Text = "Select Letter Recipient Types"
                    If fSel.ShowDialog() = DialogResult.OK Then
                        Globals.fMain.StatusText = "Loading Send Letter Screen.  Please wait..."
                        Globals.gCore.CurrentDashboard.Cursor = Cursors.WaitCursor
                        Windows.Forms.Cursor.Show()
                        Dim iGroupID As Integer = 0
                        Dim sGroupName As String = ""
                        Dim dsTenants As New DataSet
                        Dim sDistrictNos As String = ""
                        sDistrictNos = fSel.DistrictNumber
                        Dim TenantList As List(Of SendLetterRecipient) = Nothing
                        ' This extra pass runs only when client contacts are chosen and limited to
                        ' selected contact groups. LoadSendLetterRecipients runs once per selected
                        ' contact group ID with fSel.GroupName, and every result is appended to
                        ' TenantList. The same dsTenants is passed to each call.
                        If fSel.ClientContacts = True And
                            fSel.UseSelectedClientContacts = True Then
                            TenantList = New List(Of SendLetterRecipient)

                            If fSel.ClientContactGroupIDs.Count > 0 Then
                                For Each tmpGroupID As Object In fSel.ClientContactGroupIDs
                                    Dim TList As List(Of SendLetterRecipient)
                                    TList = LoadSendLetterRecipients(ClientIDs,
                                                                     UnitIDs,
                                                                     fSel.Owners,
                                                                     fSel.AllOwners,
                                                                     fSel.Occupants,
                                                                     fSel.ClientContacts,
                                                                     fSel.AllClientContacts,
                                                                     CInt(tmpGroupID),
                                                                     fSel.GroupName,
                                                                     fSel.Vendors,
                                                                     fSel.VendorExpired,
                                                                     fSel.VendorExpiring,
                                                                     Convert.ToInt32(fSel.ExpiringDays),
                                                                     fSel.ACHFilterOption,
                                                                     dsTenants,
                                                                     sDistrictNos,
                                                                     fSel.ThirdParty)

                                    For Each tmpRecipient As SendLetterRecipient In TList
                                        TenantList.Add(tmpRecipient)
                                    Next
                                Next
                            End If
                        End If
                        ' The main load always uses group ID 0 and an empty group name, whether or
                        ' not the contact-group pass ran.
                        Dim RecipientList As List(Of SendLetterRecipient)
                        RecipientList = LoadSendLetterRecipients(ClientIDs,
                                                                 UnitIDs,
                                                                 fSel.Owners,
                                                                 fSel.AllOwners,
                                                                 fSel.Occupants,
                                                                 fSel.ClientContacts,
                                                                 fSel.AllClientContacts,
                                                                 iGroupID,
                                                                 sGroupName,
                                                                 fSel.Vendors,
                                                                 fSel.VendorExpired,
                                                                 fSel.VendorExpiring,
                                                                 Convert.ToInt32(fSel.ExpiringDays),
                                                                 fSel.ACHFilterOption,
                                                                 dsTenants,
                                                                 sDistrictNos,
                                                                 fSel.ThirdParty)

                        ' A contact-group recipient is added only when no recipient with the same
                        ' RefID is already in the list. For example, RefIDs 5 and 7 from the main
                        ' load plus 7 and 9 from TenantList give 5, 7, 9. Repeats inside
                        ' TenantList are dropped too, because earlier additions are searched.
                        If Not TenantList Is Nothing Then
                            If RecipientList Is Nothing Then
                                RecipientList = New List(Of SendLetterRecipient)
                            End If

                            For Each tmpRecipient As SendLetterRecipient In TenantList
                                ' A local copy of the loop variable is captured by the Find
                                ' lambda.
                                Dim hv = tmpRecipient
                                Dim f = RecipientList.Find(Function(x) x.RefID = hv.RefID)
                                If f Is Nothing Then
                                    RecipientList.Add(tmpRecipient)
                                End If
                            Next
                        End If

                        If RecipientList.Count > 0 Then
                            ' The form opens modeless with the final recipient list, the client ID
                            ' (0 unless a client or group node was focused) and the dsTenants
                            ' passed to the loads; Exit Sub still runs the Finally block.
                            Dim fSL As New frmSendLetter2(RecipientList, iClientID, dsTenants)
                            Globals.gCore.CurrentDashboard.Cursor = Cursors.Default
                            Windows.Forms.Cursor.Show()
                            Globals.fMain.StatusText = ""
                            fSL.Show()
                            Exit Sub
                        Else
                            Globals.gCore.CurrentDashboard.Cursor = Cursors.Default
                            Windows.Forms.Cursor.Show()
                            Globals.fMain.StatusText = ""
                            MsgBox("There are no recipients for the chosen selections.",
                                    MsgBoxStyle.Exclamation,
                                    "No Letter Recipients")
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Data Hierarchy.Send Letter")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the global current client rather than the focused node; nothing happens when there is
    ''' no current client.
    ''' </summary>
    Private Sub GenerateSignInSheetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmuGenerateSignInSheet.ItemClick
        BarManager1.CloseMenus()
        If Not Globals.gCore.CurrentClient Is Nothing Then
            Dim frm As New frmSignInSheetOptions(Globals.gCore.CurrentClient.ClientID, Globals.gCore.CurrentClient.Name)
            frm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The caption is the toggle state. "Enable Drag/Drop" means drag is off, so a click sets
    ''' single-node dragging and bEnableDragDrop to True, and the next click reverses both. Renaming
    ''' the caption text breaks this test.
    ''' </summary>
    Private Sub cmuEnableDragDrop_Click(sender As Object, e As EventArgs) Handles cmuEnableDragDrop.ItemClick
        BarManager1.CloseMenus()
        If cmuEnableDragDrop.Caption = "Enable Drag/Drop" Then
            tvMain.OptionsDragAndDrop.DragNodesMode = DevExpress.XtraTreeList.DragNodesMode.Single
            cmuEnableDragDrop.Caption = "Disable Drag/Drop"
            Me.bEnableDragDrop = True
        Else
            tvMain.OptionsDragAndDrop.DragNodesMode = DevExpress.XtraTreeList.DragNodesMode.None
            cmuEnableDragDrop.Caption = "Enable Drag/Drop"
            Me.bEnableDragDrop = False
        End If

    End Sub

    ''' <summary>
    ''' Copies the current client under a name typed by the user; an empty entry (including Cancel)
    ''' does nothing. When CopyClient returns False, the text left in sClientID is shown to the
    ''' user.
    ''' </summary>
    Private Sub mniCopyClient_Click(sender As Object, e As EventArgs) Handles cmuCopyClient2.ItemClick
        Dim sNewClientName As String = ""
        Dim sClientID As String = ""
        BarManager1.CloseMenus()
        If Not Globals.gCore.CurrentClient Is Nothing Then
            sNewClientName = InputBox("", "Enter New Client Name")
            If sNewClientName <> "" Then
                Dim clsClientCloner As New ClientCloner(Globals.gCore.CurrentClient.ClientID)
                If Not clsClientCloner.CopyClient(Globals.gCore.CurrentClient.ClientID, sNewClientName, sClientID) Then
                    MsgBox(sClientID, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Two import routes: the rTops option reads a file through ImportTopsAssociations, and the
    ''' spreadsheet option opens the associations data mapper. Mapper errors are shown in a message
    ''' box instead of propagating.
    ''' </summary>
    Private Sub tsbImport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbImport.ItemClick
        Dim frmCIO As New frmClientImportOptions
        If frmCIO.ShowDialog = DialogResult.OK Then
            If frmCIO.rTops.Checked = True Then
                ImportTopsAssociations(frmCIO.chkCreateGroups.Checked)
            ElseIf frmCIO.rSpreadsheet.Checked = True Then
                Try
                    Dim dmMapper As New DataImport.frmDataMapperStandard(Globals.gCore, ImportTypes.Associations)
                    If dmMapper.ShowDialog <> DialogResult.None Then
                        ' The tree is reloaded for any mapper result other than None, keeping the
                        ' current view mode and the focused node.
                        LoadTreeView(Me.tsbShowHideHierarchicalView.Checked, tvMain.FocusedNode)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End Try
            End If
        End If
    End Sub

    Private Sub tsbExpandAll_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbExpandAll.ItemClick
        tvMain.ExpandAll()
    End Sub

    ''' <summary>
    ''' After collapsing, the first root node is re-expanded so its children stay visible; this
    ''' needs at least one root node.
    ''' </summary>
    Private Sub tsbCollapseAll_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbCollapseAll.ItemClick
        tvMain.CollapseAll()
        tvMain.Nodes(0).Expanded = True
    End Sub

    Private Sub tsbRefresh_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbRefresh.ItemClick
        ReloadHierarchy()
    End Sub

    ''' <summary>
    ''' The caption shows the action, so "Show Inactive Clients" means inactive clients are
    ''' currently hidden and this click turns them on. The choice goes to settings only outside
    ''' loading, then to the member and global flags, and the caption and icon flip to the opposite
    ''' action.
    ''' </summary>
    Private Sub tsbShowHideInactiveClients_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbShowHideInactiveClients.ItemClick
        Dim bShowInactives As Boolean = tsbShowHideInactiveClients.Caption = "Show Inactive Clients"
        If Not mbIsLoading Then
            fSettings.ShowHideInactiveClients = bShowInactives
        End If
        mShowInactiveNodes = bShowInactives
        Globals.gShowInactiveClients = bShowInactives
        If bShowInactives = True Then
            tsbShowHideInactiveClients.Caption = "Hide Inactive Clients"
            tsbShowHideInactiveClients.ImageUri = New DevExpress.Utils.DxImageUri("Show")
        Else
            tsbShowHideInactiveClients.Caption = "Show Inactive Clients"
            tsbShowHideInactiveClients.ImageUri = New DevExpress.Utils.DxImageUri("Hide")
        End If
        ' Refresh is triggered through the toolbar button so the tree reloads with the new filter.
        tsbRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' Outside loading, the setting is saved and the tree is rebuilt with no node to restore.
    ''' During loading, only the caption changes. The first root node is selected before the reload.
    ''' </summary>
    Private Sub tsbShowHideHierarchicalView_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles tsbShowHideHierarchicalView.CheckedChanged
        If Not mbIsLoading Then
            fSettings.ShowHierarchyView = tsbShowHideHierarchicalView.Checked
        End If

        If tvMain.Nodes.Count > 0 Then
            tvMain.Nodes(0).Selected = True
        End If

        If tsbShowHideHierarchicalView.Checked = True Then
            tsbShowHideHierarchicalView.Caption = "Show Client List Only"
        Else
            tsbShowHideHierarchicalView.Caption = "Show Hierarchical View"
        End If

        If Not mbIsLoading Then
            LoadTreeView(Me.tsbShowHideHierarchicalView.Checked, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Returns the focused node's text in colTextIndex, or an empty string when no node is focused.
    ''' </summary>
    Public ReadOnly Property GetSelectedNodeText As String
        Get
            Dim sRet As String = ""
            If Not tvMain.FocusedNode Is Nothing Then
                sRet = tvMain.FocusedNode.GetDisplayText(colTextIndex)
            End If
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Returns the focused node's business object, or Nothing when no node is focused.
    ''' </summary>
    Public ReadOnly Property GetSelectedNodeTag As Object
        Get
            Dim oTemp As Object = Nothing
            If Not tvMain.FocusedNode Is Nothing Then
                oTemp = tvMain.FocusedNode.Tag
            End If
            Return oTemp
        End Get
    End Property

    ''' <summary>
    ''' Replaces the focused node's Tag and is ignored when no node is focused. The Tag's type
    ''' decides how handlers such as Send Letter treat the node.
    ''' </summary>
    Public WriteOnly Property SetSelectedNodeTag As Object
        Set(value As Object)
            If Not tvMain.FocusedNode Is Nothing Then
                tvMain.FocusedNode.Tag = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter clears the focused column and marks the node selected but does not assign
    ''' FocusedNode; value must not be Nothing.
    ''' </summary>
    Public Property SelectedNode As TreeListNode
        Get
            Return tvMain.FocusedNode
        End Get
        Set(value As TreeListNode)
            tvMain.ClearFocusedColumn()
            value.Selected = True
        End Set
    End Property

    ''' <summary>
    ''' Returns the first root node, or Nothing for an empty tree.
    ''' </summary>
    Public ReadOnly Property RootNode As TreeListNode
        Get
            If tvMain.Nodes.Count > 0 Then
                Return tvMain.Nodes(0)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Only delegates to ForceSelect.
    ''' </summary>
    Public Sub ForceRefresh()
        ForceSelect()
    End Sub

    ''' <summary>
    ''' Re-runs the focus-changed handler with the current node as both old and new node, so
    ''' dependent views reload without moving focus. Any exception from the handler is swallowed.
    ''' </summary>
    Public Sub ForceSelect()
        Try
            tvMain_FocusedNodeChanged(tvMain, New DevExpress.XtraTreeList.FocusedNodeChangedEventArgs(tvMain.FocusedNode, tvMain.FocusedNode))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Focuses n with bSelectSilent set, so handlers that check the flag can tell this from a user
    ''' selection. The previous selection is cleared first, and the flag is reset after the repaint.
    ''' A Nothing node is ignored.
    ''' </summary>
    Public Sub SelectNodeSilent(n As TreeListNode)
        If Not n Is Nothing Then
            bSelectSilent = True
            If Not tvMain.FocusedNode Is Nothing Then
                tvMain.FocusedNode.Selected = False
            End If
            n.Selected = True
            tvMain.FocusedNode = n
            tvMain.Refresh()
            bSelectSilent = False
        End If
    End Sub

    ''' <summary>
    ''' Guards group deletion by throwing. It throws the database error text when the query fails,
    ''' or a fixed message when any row of ACT has HasRelatedData true. It returns normally when the
    ''' table is missing or no row is flagged, so callers must catch to block the delete.
    ''' </summary>
    Private Sub CheckGroupForAccountingData(ByVal iGroupID As Integer)
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim sSQL As String = "EXEC [CheckForGroupAccountingActivity] " & xNullFunctions.iNull(iGroupID, 1, True)
        If Not Globals.DT.SelectFill(sSQL, "ACT", ds, sError) Then
            Throw New Exception(sError)
        Else
            If Not ds.Tables("ACT") Is Nothing Then
                For Each dr As DataRow In ds.Tables("ACT").Rows
                    If CBool(dr("HasRelatedData")) Then
                        Throw New Exception("The selected group has data associated with it and cannot be deleted.")
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the CommInfo table from a user-chosen Jet database, creates and saves one client per
    ''' row, and optionally one group per saved client. The status, progress bar and cursor reset at
    ''' the end also run when the file dialog is cancelled.
    ''' </summary>
    Private Sub ImportTopsAssociations(ByVal bCreateGroups As Boolean)
        If ofd.ShowDialog = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Windows.Forms.Cursor.Show()
            Dim sConnString As String = _
                        "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ofd.FileName & _
                        ";User Id=admin;Password=;"
            Dim oConn As New OleDb.OleDbConnection(sConnString)
            Dim cmdtest As New OleDb.OleDbCommand("", oConn)

            Dim da As New OleDb.OleDbDataAdapter("", oConn)
            Dim ds As New DataSet
            Dim sError As String = ""
            Dim iRows As Integer = 0

            da.SelectCommand.CommandText = "SELECT * FROM CommInfo"
            ' Fill opens and closes the connection itself, so the connection is never opened
            ' explicitly.
            da.Fill(ds, "Clients")

            For Each dr As DataRow In ds.Tables("Clients").Rows
                Dim c As New Common_Objects.Client(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                iRows += 1
                Globals.fMain.StatusText = "Importing Associations (" & iRows & " of " & ds.Tables("Clients").Rows.Count & ")"
                ' Progress is a percentage of rows processed; row 3 of 12 gives 3 * 100 / 12 = 25.
                Globals.fMain.StatusBarValue = (iRows * 100) / ds.Tables("Clients").Rows.Count
                c.Code = xNullFunctions.sNull(dr("CommID"), 0, True)
                c.Name = xNullFunctions.sNull(dr("Display Name"), 0, True)
                c.LegalName = xNullFunctions.sNull(dr("Report Name"), 0, True)
                c.OfficialAddress1 = xNullFunctions.sNull(dr("Address1"), 0, True)
                c.OfficialAddress2 = xNullFunctions.sNull(dr("Address2"), 0, True)
                c.OfficialCity = xNullFunctions.sNull(dr("City"), 0, True)
                c.OfficialState = xNullFunctions.sNull(dr("State"), 0, True)
                ' The ZIP code joins Zip5 and Zip4 with a dash only when Zip4 is non-empty. For
                ' example, 12345 and 6789 give "12345-6789", while 12345 and an empty Zip4 give
                ' "12345".
                c.OfficialZip = xNullFunctions.sNull(dr("Zip5"), 0, True) & IIf(
                                xNullFunctions.sNull(dr("Zip4"), 0, True) <> "",
                                "-" & xNullFunctions.sNull(dr("Zip4"), 0, True), "")
                c.OfficialCountry = ""
                c.OfficialPhone = xNullFunctions.sNull(dr("Phone1"), 0, True)
                c.OfficialFax = xNullFunctions.sNull(dr("Fax"), 0, True)
                c.Website = xNullFunctions.sNull(dr("Web Site"), 0, True)
                c.EIN = xNullFunctions.sNull(dr("FED TAX ID"), 0, True)
                c.ParentType = Enums.ObjectTypes.Company
                ' Save shows its own message when it fails; that row is skipped.
                If Not c.Save(sError) Then Continue For
                ' Only clients whose Save succeeded reach the global list and get a group.
                Globals.gCore.Clients.Add(c)
                ' The group copies the client's name and code, uses the client as its parent with
                ' ParentType 1, and its Save result is not checked.
                If bCreateGroups = True Then
                    Dim tg As New Group
                    tg.ClientID = c.ClientID
                    tg.Name = c.Name
                    tg.Code = c.Code
                    tg.ParentID = c.ClientID
                    tg.ParentType = 1
                    tg.Save(sError)
                End If
            Next
            ' Refreshing through the toolbar button reloads the tree so the imported clients
            ' appear.
            tsbRefresh.PerformClick()
        End If

        Globals.fMain.StatusText = ""
        Globals.fMain.StatusBarValue = 0
        Me.Cursor = Cursors.Default
        Windows.Forms.Cursor.Show()
    End Sub

    ''' <summary>
    ''' Adds a node under parnode, or passes parent ID 0 when parnode is Nothing. It stores the tag
    ''' and text, writes the hidden key and sets the state icon.
    ''' </summary>
    Private Function AppendNode(ByVal nodetext As String,
                                ByVal parnode As TreeListNode,
                                ByVal tag As Object,
                                ByVal type As IconIndex, ByVal id As Integer) As TreeListNode
        Dim newnode As TreeListNode
        Dim iParentID As Integer = 0

        If Not parnode Is Nothing Then
            iParentID = parnode.Id
        End If
        newnode = tvMain.AppendNode(nodetext, iParentID)

        newnode.Tag = tag 'usually a business object ...
        newnode.SetValue(colTextIndex, nodetext)

        Dim bRental As Boolean = False
        Dim bTest As Boolean = False
        Dim bCompMgmt As Boolean = False

        ' Hidden keys are "C:" plus the ID for every client variant, "D:" and "G:" for divisions
        ' and groups, and "H" alone for home; group 42 gives "G:42". Any other type leaves the
        ' hidden column unset.
        Select Case type
            Case IconIndex.Client
                newnode.SetValue(colHiddenVal, "C:" & id)
            Case IconIndex.Division
                newnode.SetValue(colHiddenVal, "D:" & id)
            Case IconIndex.Group
                newnode.SetValue(colHiddenVal, "G:" & id)
            Case IconIndex.Home
                newnode.SetValue(colHiddenVal, "H")
            Case IconIndex.InactiveClient
                newnode.SetValue(colHiddenVal, "C:" & id)
            Case IconIndex.RentalClient
                newnode.SetValue(colHiddenVal, "C:" & id)
                bRental = True
            Case IconIndex.TestClient
                newnode.SetValue(colHiddenVal, "C:" & id)
                bTest = True
            Case IconIndex.CompanyMgmt
                newnode.SetValue(colHiddenVal, "C:" & id)
                bCompMgmt = True
        End Select

        ' The icon is chosen from the tag's type, not from the type argument; the three client
        ' flags matter only when the tag is a Client.
        Me.SetStateImageIndex(newnode, tag, bRental, bTest, bCompMgmt)
        Return newnode

    End Function

    ''' <summary>
    ''' State image indices are 7 for home, 4 for a division and 3 for a group. A client gets 5 if
    ''' rental, else 6 if test, else 2 if company management, else 1; rental wins when several flags
    ''' are set. Any other tag gets -1.
    ''' </summary>
    Private Function SetStateImageIndex(ByVal tn As TreeListNode, ByVal tag As Object,
                                        ByVal bIsRentalClient As Boolean, ByVal bisTestClient As Boolean, ByVal bIsCompMgmt As Boolean)
        If TypeOf tag Is CompanyHomeObject Then
            tn.StateImageIndex = 7
        ElseIf TypeOf tag Is Division Then
            tn.StateImageIndex = 4
        ElseIf TypeOf tag Is Client Then
            If bIsRentalClient = True Then
                tn.StateImageIndex = 5
            ElseIf bisTestClient = True Then
                tn.StateImageIndex = 6
            ElseIf bIsCompMgmt = True Then
                tn.StateImageIndex = 2
            Else
                tn.StateImageIndex = 1
            End If
        ElseIf TypeOf tag Is Group Then
            tn.StateImageIndex = 3
        Else
            tn.StateImageIndex = -1
        End If
    End Function

    ''' <summary>
    ''' When a node is focused, reloads each admin viewer that exists and whose menu item is
    ''' checked. Only the deposit slip viewer receives the current division and client IDs; the
    ''' others reload with fixed arguments.
    ''' </summary>
    Private Sub EnableViewers(Optional ByVal bEnabled As Boolean = True)
        If Not tvMain.FocusedNode Is Nothing Then
            Dim iDivisionID As Integer = 0
            Dim iClientID As Integer = 0
            Dim iGroupID As Integer = 0
            Dim iUnitID As Integer = 0

            If Not Globals.gCore.CurrentDivision Is Nothing Then
                iDivisionID = Globals.gCore.CurrentDivision.DivisionID
            End If
            If Not Globals.gCore.CurrentClient Is Nothing Then
                iClientID = Globals.gCore.CurrentClient.ClientID
            End If
            If Not Globals.gCore.CurrentGroup Is Nothing Then
                iGroupID = Globals.gCore.CurrentGroup.ID
            End If
            If Not Globals.gCore.CurrentUnit Is Nothing Then
                iUnitID = Globals.gCore.CurrentUnit.UnitID
            End If

            If Not Globals.fMain.uAdmin.fDP Is Nothing Then
                If Globals.fMain.DepositSlipsToolStripMenuItem.Checked = True Then
                    Globals.fMain.uAdmin.fDP.LoadViewerx(iDivisionID, iClientID)
                End If
            End If
            If Not Globals.fMain.uAdmin.fV Is Nothing Then
                If Globals.fMain.ViolationsToolStripMenuItem.Checked = True Then
                    Globals.fMain.uAdmin.fV.LoadViewer(True)
                End If
            End If
            If Not Globals.fMain.uAdmin.fMV Is Nothing Then
                If Globals.fMain.MaintenanceIssuesToolStripMenuItem.Checked = True Then
                    Globals.fMain.uAdmin.fMV.LoadViewer(True)
                End If
            End If
            If Not Globals.fMain.uAdmin.fAV Is Nothing Then
                If Globals.fMain.mniArchitecturalViewer.Checked = True Then
                    Globals.fMain.uAdmin.fAV.LoadViewer(True, Nothing)
                End If
            End If
            If Not Globals.fMain.uAdmin.fDV Is Nothing Then
                If Globals.fMain.mniDelinquencyToolbox.Checked = True Then
                    Globals.fMain.uAdmin.fDV.LoadViewer(True, True, "")
                End If
            End If
            If Not Globals.fMain.uAdmin.fIV Is Nothing Then
                If Globals.fMain.InvoicesToolStripMenuItem.Checked = True Then
                    Globals.fMain.uAdmin.fIV.ReloadInvoices(0, 0, False)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Searches from the first root node's children, so the root itself is never matched; the tree
    ''' must have at least one root node.
    ''' </summary>
    Public Function GetNodeFromKey(ByVal key As String) As TreeListNode
        Return RecurseNodes(key, tvMain.Nodes(0))
    End Function

    ''' <summary>
    ''' Depth-first search that compares each child's display text in column index 1 with key before
    ''' searching that child's subtree, and returns the first match. It returns Nothing when nothing
    ''' matches or parentNode is Nothing.
    ''' </summary>
    Public Function RecurseNodes(ByVal key As String, ByVal parentNode As TreeListNode) As TreeListNode
        Dim ret As TreeListNode = Nothing
        If Not parentNode Is Nothing Then 'this could possibly break it...
            For Each n As TreeListNode In parentNode.Nodes
                If n.GetDisplayText(1) = key Then
                    Return n
                Else
                    Dim nn As TreeListNode = RecurseNodes(key, n)
                    If Not nn Is Nothing Then
                        Return nn
                    End If
                End If
            Next
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Walks up from client and group nodes until a division node is reached and returns that
    ''' division's ID. It returns 0 for the home node, any other tag, and any node without a parent,
    ''' including a division at root level. Errors are shown in a message box and 0 is returned.
    ''' </summary>
    Private Function GetParentDivisionID(ByVal tn As TreeListNode) As Integer

        Try
            If Not tn.ParentNode Is Nothing Then
                If TypeOf tn.Tag Is CompanyHomeObject Then
                    Return 0
                ElseIf TypeOf tn.Tag Is Division Then
                    Return DirectCast(tn.Tag, Division).DivisionID
                ElseIf TypeOf tn.Tag Is Client Then
                    Return GetParentDivisionID(tn.ParentNode)
                ElseIf TypeOf tn.Tag Is Group Then
                    Return GetParentDivisionID(tn.ParentNode)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return 0

    End Function

End Class
