' Builds and refreshes the navigation tree for this control and keeps the dashboard in step with
' the node the user picks. LoadControl is the entry point: it applies saved view settings,
' rebuilds the tree, fills the shared user list and decides whether the add-corporate-client menu
' item is shown. LoadTreeView recreates the shared core, adds a home node, then adds divisions,
' clients and groups by recursion, restores focus and refreshes any existing home and division
' charts. Mouse handling and ReFocusNode call the focus handler directly, because clicking the
' node that already has focus raises no focus change.
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports EmailFormsLibrary
Imports EmailFormsLibrary.Forms
Imports System.Data.SqlClient
Imports System.Data

Partial Public Class frmDXMainTreeView
    Inherits XtraUserControl

#Region "Class Variables"
    ''' <summary>
    ''' Holds the saved settings that LoadFormSettings reads into the hierarchy toggle and the
    ''' inactive-client flags.
    ''' </summary>
    Private fSettings As Settings = New Settings
    ''' <summary>
    ''' Set to True while LoadControl runs and back to False when it finishes.
    ''' </summary>
    Private mbIsLoading As Boolean = False
    ''' <summary>
    ''' Read by LoadClientNode to decide whether inactive clients are added; set only from the saved
    ''' settings.
    ''' </summary>
    Private mShowInactiveNodes As Boolean = False
    Private colHiddenVal As Integer = 1
    Private colTextIndex As Integer = 0
    Private bSelectSilent As Boolean = False
    Private bDontCheck As Boolean = False
    Private bEnableDragDrop As Boolean = False

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Both constructors set up the tree as read-only, with no active filter and no row indicator
    ''' used for selection; this one also keeps the invoice entry it is given.
    ''' </summary>
    Public Sub New(ByVal oInvoiceEntry As APApplicationLayer.APInvoiceEntry)
        InitializeComponent()
        Me.tvMain.ActiveFilterEnabled = False
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsSelection.UseIndicatorForSelection = False
        _invoiceEntry = oInvoiceEntry
    End Sub
    Public Sub New()
        InitializeComponent()
        Me.tvMain.ActiveFilterEnabled = False
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsSelection.UseIndicatorForSelection = False
    End Sub

#End Region

#Region "Public Functions and Subs"
    ''' <summary>
    ''' Order matters: settings first, because the hierarchy toggle they set picks the kind of tree
    ''' LoadTreeView builds.
    ''' </summary>
    Public Sub LoadControl()
        mbIsLoading = True
        LoadFormSettings()

        LoadTreeView(Me.tsbShowHideHierarchicalView.Checked)
        LoadAllDataUsers()

        Dim corpClient = gCore.GetCorporateAccountingClient()
        ' Or evaluates both sides, so the item is hidden when the user lacks the role or a
        ' corporate accounting client already exists; it stays visible only for an administrator
        ' when none exists.
        If Not gUsr.AllowedRoleProperties.Contains("Corporate Accounting Administrator") Or corpClient IsNot Nothing Then cmuAddNewCorporateClient.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

        mbIsLoading = False
    End Sub

    Private Sub LoadFormSettings()
        ' The settings object fills itself, and the values are then copied to the toolbar and to
        ' the shared flag.
        fSettings.LoadFormSettings(fSettings)
        With fSettings
            Me.tsbShowHideHierarchicalView.Checked = .ShowHierarchyView

            gShowInactiveClients = .ShowHideInactiveClients
            ' The caption offers the opposite action: when inactive clients are shown, the button
            ' reads "Hide".
            If .ShowHideInactiveClients Then
                Me.tsbShowHideInactiveClients.Caption = "Hide Inactive Clients"
                Me.tsbShowHideInactiveClients.ImageUri = New DxImageUri("Show")
            Else
                Me.tsbShowHideInactiveClients.Caption = "Show Inactive Clients"
                Me.tsbShowHideInactiveClients.ImageUri = New DxImageUri("Hide")
            End If
            mShowInactiveNodes = .ShowHideInactiveClients
        End With
    End Sub


    Public Sub LoadTreeView(ByVal bHierarchicalView As Boolean, Optional ByVal SelNode As TreeListNode = Nothing)

        Dim ehNode As TreeListNode = Nothing

        Dim cohHome As New Common_Objects.CompanyHomeObject

        ' A new core is built and its stubs loaded before the nodes are cleared, so the tree is
        ' always filled from freshly loaded objects.
        gCore = New DataCore.Core(DT)
        gCore.LoadStubs()
        Me.tvMain.ClearNodes()

        cohHome.CompanyName = gMgmtCO.Name
        ' Caption is "Home" alone when the home object's text is empty, otherwise "Home - "
        ' followed by that text; the home node is given ID 0.
        mHomeNode = AppendNode("Home" & IIf(cohHome.ToString <> "", " - " + cohHome.ToString, ""), Nothing, cohHome, IconIndex.Home, 0)

        If bHierarchicalView Then
            For Each aDiv As Division In gCore.Divisions
                ' always show first level divisions
                '7/24/2013 - client request to show divisions without clients or divisions (so we can add information to them)
                If aDiv.ParentID = 0 And (aDiv.Clients.Count > 0 Or aDiv.Divisions.Count > 0 Or gUsr.CheckRoleProperty("Add/Delete Clients")) Then
                    '7/24/2013 - client request to show divisions without clients or divisions (so we can add information to them)
                    '7/24/2013 - client request to show divisions without clients or divisions (so we can add information to them)
                    LoadDivisionNode(mHomeNode, aDiv)

                End If
            Next

            ' Clients that belong to no division (division parent type with ParentID 0) hang
            ' directly under the home node.
            For Each c As Client In gCore.Clients
                If c.ParentType = ObjectTypes.iDivision And c.ParentID = 0 Then
                    LoadClientNode(mHomeNode, c)

                End If
            Next

        Else
            ' Flat view puts every division-owned client straight under home, whatever its
            ' division; child clients still appear under their parent client through recursion.
            For Each c As Client In gCore.Clients
                If c.ParentType = ObjectTypes.iDivision Then
                    LoadClientNode(mHomeNode, c)

                End If
            Next
        End If

        tvMain.ClearFocusedColumn()

        If Me.tvMain.Nodes.Count > 0 Then
            Me.tvMain.Nodes(0).Expanded = True
        End If

        If ehNode IsNot Nothing Then
            Me.tvMain.FocusedNode = ehNode
        Else
            If SelNode IsNot Nothing Then
                Dim strKey As String = ""
                ' SelNode belongs to the tree that was just cleared, so its node is found again by
                ' a key of type prefix and ID, e.g. a client with ClientID 12 gives "C:12". Home
                ' maps to the first node; any other tag type leaves the key empty and focus is not
                ' set here.
                If TypeOf SelNode.Tag Is Common_Objects.CompanyHomeObject Then
                    Me.tvMain.FocusedNode = Me.tvMain.Nodes(0)
                ElseIf TypeOf SelNode.Tag Is Common_Objects.Division Then
                    strKey = "D:" & CType(SelNode.Tag, Common_Objects.Division).DivisionID
                ElseIf TypeOf SelNode.Tag Is Common_Objects.Client Then
                    strKey = "C:" & CType(SelNode.Tag, Common_Objects.Client).ClientID
                ElseIf TypeOf SelNode.Tag Is Common_Objects.Group Then
                    strKey = "G:" & CType(SelNode.Tag, Common_Objects.Group).ID
                End If

                If strKey <> "" Then
                    Me.tvMain.FocusedNode = GetNodeFromKey(strKey)
                End If
            Else
                ' With nothing to restore, focus goes to the home node, or to nothing when the
                ' tree is empty.
                If Me.tvMain.Nodes.Count > 0 Then
                    Me.tvMain.FocusedNode = Me.tvMain.Nodes(0)
                Else
                    Me.tvMain.FocusedNode = Nothing
                End If
            End If
        End If


        EnableViewers(True)

        GetDisplayedClientCount()

        ' Charts are reloaded only on dashboards that already exist.
        If uAdmin.uHome IsNot Nothing Then
            uAdmin.uHome.Charts.LoadCharts()
        End If

        If uAdmin.uDiv IsNot Nothing Then uAdmin.uDiv.Charts.LoadCharts()

    End Sub
    ''' <summary>
    ''' Subdivisions are added before clients, so they are listed first under a division; nested
    ''' divisions skip the count and role test applied at the top level.
    ''' </summary>
    Private Sub LoadDivisionNode(ByRef pn As TreeListNode, ByRef d As Division)

        Dim n As TreeListNode

        n = AppendNode(d.Name, pn, d, IconIndex.Division, d.DivisionID)

        For Each dd As Division In d.Divisions
            LoadDivisionNode(n, dd)
        Next


        For Each c As Client In d.Clients
            LoadClientNode(n, c)
        Next

    End Sub
    ''' <summary>
    ''' Training clients are always shown. Active Architect, Rentals and management-company clients
    ''' get their own icons, the last shown only when company management is allowed. Every other
    ''' client, inactive or active in another module, is shown only when inactive nodes are shown.
    ''' </summary>
    Private Sub LoadClientNode(ByRef pn As TreeListNode,
                               ByRef c As Client)
        Dim n As TreeListNode
        Dim bShowNode As Boolean = False
        Dim eIconIndex As IconIndex


        If c.IsTrainingClient Then
            eIconIndex = IconIndex.TestClient
            bShowNode = True
        ElseIf c.IsActive And c.MainModule = CaliberMainModules.iArchitect Then
            bShowNode = True
            eIconIndex = IconIndex.Client

        ElseIf c.IsActive And c.MainModule = CaliberMainModules.iRentals Then
            bShowNode = True
            eIconIndex = IconIndex.RentalClient
        ElseIf c.IsActive And c.MainModule = CaliberMainModules.iManagementCo Then
            bShowNode = False
            If gMgmtCO.AllowCompanyMgmt Then
                bShowNode = True
                eIconIndex = IconIndex.CompanyMgmt
            End If

        Else

            If mShowInactiveNodes Then
                bShowNode = True
            End If

            If c.MainModule = CaliberMainModules.iManagementCo Then
                eIconIndex = IconIndex.CompanyMgmt
            Else
                eIconIndex = IconIndex.InactiveClient
            End If

        End If


        ' A hidden client hides its whole subtree: its child clients and its groups are not added
        ' either.
        If bShowNode Then
            n = AppendNode(c.Name, pn, c, eIconIndex, c.ClientID)

            For Each cc As Client In c.Clients
                LoadClientNode(n, cc)

            Next

            ' The module flag is written onto each direct group object before it is loaded; the
            ' mouse handler later uses MgmtCoGroup to choose the dashboard. Nested groups are not
            ' flagged here.
            For Each g As Common_Objects.Group In c.Groups
                If c.MainModule = CaliberMainModules.iRentals Then
                    g.RentalGroup = True
                ElseIf c.MainModule = CaliberMainModules.iManagementCo Then
                    g.MgmtCoGroup = True
                End If
                LoadGroupNode(n, g)
            Next
        End If

    End Sub
    ''' <summary>
    ''' Appends the group and then its subgroups, depth first, under it.
    ''' </summary>
    Private Sub LoadGroupNode(ByRef pn As TreeListNode, ByRef g As Common_Objects.Group)

        Dim n As TreeListNode

        n = AppendNode(g.Name, pn, g, IconIndex.Group, g.ID)

        For Each gg As Common_Objects.Group In g.Groups
            LoadGroupNode(n, gg)

        Next
    End Sub
    ''' <summary>
    ''' Replaces the shared user list with one item per row from the stored procedure, with the full
    ''' name as text and the employee ID as value.
    ''' </summary>
    Private Sub LoadAllDataUsers()
        Dim error_message As String = ""

        Dim ds As System.Data.DataSet = New System.Data.DataSet
        Dim sql As String = ""
        Dim li As Common_Objects.ListItem

        gAllDataUsers.Clear()

        sql = "EXEC LoadAllDataUsers"
        DT.SelectFill(sql, "US", ds, error_message)
        ' An error message is shown only when no table came back; if the table exists, any message
        ' is ignored.
        If ds.Tables("US") IsNot Nothing Then
            For Each r As System.Data.DataRow In ds.Tables("US").Rows
                li = New Common_Objects.ListItem
                li.Text = xNullFunctions.sNull(r("FullUserName"))
                li.Value = xNullFunctions.iNull(r("EmployeeID"))
                gAllDataUsers.Add(li)
            Next
        ElseIf error_message <> "" Then
            MsgBox(error_message, MsgBoxStyle.Exclamation, "Loading Error")
        End If

    End Sub
    ''' <summary>
    ''' Passing the focused node lets LoadTreeView focus the same object again after the rebuild.
    ''' </summary>
    Public Sub ReloadHierarchy()
        gCore.LoadStubs()
        LoadTreeView(Me.tsbShowHideHierarchicalView.Checked, Me.tvMain.FocusedNode)
    End Sub

    Private Sub tvMain_Click(sender As Object, e As EventArgs) Handles tvMain.Click

    End Sub

    Private Sub tvMain_MouseDown(sender As Object, e As MouseEventArgs) Handles tvMain.MouseDown
        ' The hit test uses the cursor's current position converted to tree coordinates.
        Dim cursorLoc As Point = tvMain.PointToClient(Control.MousePosition)
        Dim info As DevExpress.XtraTreeList.TreeListHitInfo = Me.tvMain.CalcHitInfo(cursorLoc)

        Dim isCompanyMgmtClient As Boolean = False

        ' Any exception while reading the tag is ignored and leaves the flag False.
        Try
            If info.Node IsNot Nothing Then
                If TypeOf info.Node.Tag Is Client Then
                    isCompanyMgmtClient = (
                        (CType(info.Node.Tag, Client).MainModule = CaliberMainModules.iManagementCo)
                    )
                End If
            End If
        Catch ex As Exception

        End Try


        ' Clicking the node that already has focus does not change focus, so the focus handler is
        ' called here when the dashboard shown does not match the clicked object. Management-company
        ' groups go to the last branch and all other groups to the first.
        If info.HitInfoType = HitInfoType.Cell Then

            '2/5/2013 this prevents the focused object grid from loading if the user clicks on the field with the already selected Client/Group/Project selected


            If info.Node Is tvMain.FocusedNode And TypeOf info.Node.Tag Is Common_Objects.Group And Not gCore.CurrentDashboard Is uAdmin.uGroup AndAlso Not CType(info.Node.Tag, Common_Objects.Group).MgmtCoGroup Then     ''a way to catch if selected object is also the user clicked object is a group''
                ' The clicked node is also the focused one, so the handler is called directly with
                ' it as both old and new node, and keyboard focus goes back to the tree.
                Dim args As New FocusedNodeChangedEventArgs(tvMain.FocusedNode, info.Node)
                Me.tvMain_FocusedNodeChanged(sender, args)
                Me.tvMain.Focus()
                Exit Sub
            ElseIf info.Node Is tvMain.FocusedNode And TypeOf info.Node.Tag Is Common_Objects.Client And isCompanyMgmtClient And Not gCore.CurrentDashboard Is uAdmin.uCompany Then     ''a way to catch if selected object is also the user clicked object is a Client ''
                Dim args As New FocusedNodeChangedEventArgs(tvMain.FocusedNode, info.Node)
                Me.tvMain_FocusedNodeChanged(sender, args)

                Me.tvMain.Focus()

                Exit Sub
            ElseIf info.Node Is tvMain.FocusedNode And TypeOf info.Node.Tag Is Common_Objects.Group And Not gCore.CurrentDashboard Is uAdmin.uCompanyGroup AndAlso CType(info.Node.Tag, Common_Objects.Group).MgmtCoGroup Then     ''a way to catch if selected object is also the user clicked object is a Company''

                Dim args As New FocusedNodeChangedEventArgs(tvMain.FocusedNode, info.Node)
                Me.tvMain_FocusedNodeChanged(sender, args)

                Me.tvMain.Focus()


            End If
        End If


    End Sub

    ''' <summary>
    ''' Runs the focus handler again for the current node, as both old and new, to refresh its
    ''' dashboard; any exception is ignored.
    ''' </summary>
    Public Sub ReFocusNode()
        Try
            Me.tvMain_FocusedNodeChanged(Me, New FocusedNodeChangedEventArgs(tvMain.FocusedNode, tvMain.FocusedNode))
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

#End Region


End Class
