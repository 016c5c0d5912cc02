' Responds to events from the main tree list (tvMain). When the focused node changes, it looks at
' the type of the node's Tag and shows the matching dashboard control inside uAdmin. Each control
' is created the first time it is needed and then reused. The code records it in
' gCore.CurrentDashboard, updates the menus through fMain, loads the form and raises NodeChanged.
' A right-click focuses the node under the cursor and opens popMenuAll. Inactive clients are drawn
' with a strikeout, and a custom comparer sorts nodes by kind and then by their text.
Imports Common_Objects
Imports APApplicationLayer
Imports DevExpress.XtraTreeList
Imports AlmeVo
Imports AlmeVo.Enums
Imports DevExpress.XtraBars

Partial Public Class frmDXMainTreeView
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Handles every focus change. The flags mbIsLoading and bSelectSilent stop all work.
    ''' bDontCheck stops work only after the tree has been repainted. For the whole switch the tree
    ''' is disabled, so the user cannot change focus again until the final line enables it.
    ''' </summary>
    Private Sub tvMain_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvMain.FocusedNodeChanged
        Try
            If mbIsLoading = True Then Exit Sub
            If bSelectSilent = True Then Exit Sub
            tvMain.Refresh()
            If bDontCheck = True Then Exit Sub
            tvMain.Enabled = False
            Dim oTreeObj As Object = Nothing
            If Not tvMain.FocusedNode Is Nothing Then oTreeObj = tvMain.FocusedNode.Tag
            ' Hierarchy objects are pushed to gCore before the null check, so clearing the focus
            ' hands Nothing to gCore.
            gCore.SetCurrentDataHierarchyObjects(oTreeObj)
            ' This early exit skips the final enable line, so the tree has to be enabled again
            ' here before NodeChanged(Nothing) is raised.
            If tvMain.FocusedNode Is Nothing Then
                tvMain.Enabled = True
                RaiseEvent NodeChanged(Nothing)
                Exit Sub
            End If
            ' Home node: uHome is built once, sized to MainPanel and kept on uAdmin. Later visits
            ' reuse the same instance.
            If TypeOf tvMain.FocusedNode.Tag Is CompanyHomeObject Then
                If uAdmin.uHome Is Nothing Then
                    uAdmin.uHome = New ucHome
                    uAdmin.uHome.Size = uAdmin.MainPanel.Size
                    uAdmin.uHome.ResumeLayout()
                    uAdmin.uHome.Refresh()
                End If
                ' The dashboard is switched only when the current one is a different control type.
                ' Reselecting a node of the same kind keeps the visible control and skips the menu
                ' update.
                If Not TypeOf gCore.CurrentDashboard Is ucHome Then
                    SuspendLayout()
                    uAdmin.SuspendLayout()
                    uAdmin.uHome.Dock = DockStyle.Fill
                    uAdmin.uHome.Show()
                    uAdmin.uHome.BringToFront()
                    uAdmin.SwitchCurrentDashBoard(Dashboards.Home)
                    gCore.CurrentDashboard = uAdmin.uHome
                    fMain.SetMenusForCurrentDashboard(Enums.Dashboards.Home)
                End If
                ' The home form loads its data only when a user is logged in. When nobody is
                ' logged in, the dashboard is shown without loading.
                If gUserLoggedIn = True Then
                    uAdmin.uHome.LoadForm()
                End If
                EnableViewers(True)
                uAdmin.ResumeLayout()
                Me.ResumeLayout()
                uAdmin.uHome.BringToFront()
            ElseIf TypeOf tvMain.FocusedNode.Tag Is Division Then
                ' Division node: the same create-once pattern applies. ClearForm runs before
                ' LoadForm so the reused control does not keep values from the division shown
                ' before.
                If uAdmin.uDiv Is Nothing Then
                    uAdmin.uDiv = New ucDivision
                    uAdmin.uDiv.Size = uAdmin.MainPanel.Size
                    uAdmin.uDiv.ResumeLayout()
                    uAdmin.uDiv.Refresh()
                End If
                If Not TypeOf gCore.CurrentDashboard Is ucDivision Then
                    uAdmin.SwitchCurrentDashBoard(Dashboards.Division)
                    gCore.CurrentDashboard = uAdmin.uDiv
                    SuspendLayout()
                    uAdmin.SuspendLayout()
                    uAdmin.uDiv.Dock = DockStyle.Fill
                    uAdmin.uDiv.Show()
                    uAdmin.uDiv.BringToFront()
                    fMain.SetMenusForCurrentDashboard(Enums.Dashboards.Division)
                End If
                uAdmin.uDiv.ClearForm()
                uAdmin.uDiv.LoadForm()
                EnableViewers(True)
                uAdmin.ResumeLayout()
                Me.ResumeLayout()
            ElseIf TypeOf tvMain.FocusedNode.Tag Is Client Then
                ' The client's MainModule picks the dashboard. None or Funds leads to ucClient and
                ' CalPM leads to ucCompany. Any other value changes no dashboard, but NodeChanged
                ' is still raised below.
                If CType(tvMain.FocusedNode.Tag, Client).MainModule = CaliberMainModules.None Or CType(tvMain.FocusedNode.Tag, Client).MainModule = CaliberMainModules.Funds Then
                    If uAdmin.uClient Is Nothing Then
                        ' _invoiceEntry is passed to the constructor only when ucClient is first
                        ' created. After that, setting _invoiceEntry has no effect on the existing
                        ' control.
                        If _invoiceEntry IsNot Nothing Then
                            uAdmin.uClient = New ucClient(_invoiceEntry)
                        Else
                            uAdmin.uClient = New ucClient()
                        End If
                        uAdmin.uClient.Size = uAdmin.MainPanel.Size
                        uAdmin.uClient.ResumeLayout()
                        uAdmin.uClient.Refresh()
                    End If
                    If Not TypeOf gCore.CurrentDashboard Is ucClient Then
                        uAdmin.SwitchCurrentDashBoard(Dashboards.Client)
                        gCore.CurrentDashboard = uAdmin.uClient
                        SuspendLayout()
                        uAdmin.uClient.SuspendLayout()
                        uAdmin.uClient.Dock = DockStyle.Fill
                        uAdmin.uClient.Show()
                        uAdmin.uClient.BringToFront()
                    End If
                    ' Unlike the home and division branches, the client menus are reapplied on
                    ' every client selection, even when ucClient is already showing.
                    fMain.SetMenusForCurrentDashboard(Enums.Dashboards.Client)
                    uAdmin.uClient.ClearForm()
                    uAdmin.uClient.LoadForm()
                    EnableViewers(True)
                    uAdmin.uClient.ResumeLayout()
                    Me.ResumeLayout()
                ElseIf CType(tvMain.FocusedNode.Tag, Client).MainModule = CaliberMainModules.CalPM Then ' Property Management
                    ' A property management client shares the single uCompany instance with the
                    ' management company branch below, so both reload the same control.
                    If uAdmin.uCompany Is Nothing Then
                        uAdmin.uCompany = New ucCompany
                        uAdmin.uCompany.Size = uAdmin.MainPanel.Size
                        uAdmin.uCompany.ResumeLayout()
                        uAdmin.uCompany.Refresh()
                    End If
                    If Not TypeOf gCore.CurrentDashboard Is ucCompany Then
                        uAdmin.SwitchCurrentDashBoard(Dashboards.Company)
                        gCore.CurrentDashboard = uAdmin.uCompany
                        SuspendLayout()
                        uAdmin.uCompany.SuspendLayout()
                        uAdmin.uCompany.Dock = DockStyle.Fill
                        uAdmin.uCompany.Show()
                        uAdmin.uCompany.BringToFront()
                    End If
                    fMain.SetMenusForCurrentDashboard(Enums.Dashboards.Company)
                    uAdmin.uCompany.ClearForm()
                    uAdmin.uCompany.LoadForm()
                    EnableViewers(True)
                    uAdmin.uCompany.ResumeLayout()
                    Me.ResumeLayout()
                End If
            ElseIf TypeOf tvMain.FocusedNode.Tag Is CompanyManagement Then  ' Select management company
                ' Management company node: the steps are the same as for a CalPM client. ClearForm
                ' then LoadForm refreshes the shared ucCompany.
                If uAdmin.uCompany Is Nothing Then
                    uAdmin.uCompany = New ucCompany
                    uAdmin.uCompany.Size = uAdmin.MainPanel.Size
                    uAdmin.uCompany.ResumeLayout()
                    uAdmin.uCompany.Refresh()
                End If
                If Not TypeOf gCore.CurrentDashboard Is ucCompany Then
                    uAdmin.SwitchCurrentDashBoard(Dashboards.Company)
                    gCore.CurrentDashboard = uAdmin.uCompany
                    SuspendLayout()
                    uAdmin.uCompany.SuspendLayout()
                    uAdmin.uCompany.Dock = DockStyle.Fill
                    uAdmin.uCompany.Show()
                    uAdmin.uCompany.BringToFront()
                End If
                fMain.SetMenusForCurrentDashboard(Enums.Dashboards.Company)
                uAdmin.uCompany.ClearForm()
                uAdmin.uCompany.LoadForm()
                EnableViewers(True)
                uAdmin.uCompany.ResumeLayout()
                Me.ResumeLayout()
            ElseIf TypeOf tvMain.FocusedNode.Tag Is Group Then
                ' RentalGroup is tested before MgmtCoGroup, so a group with both flags set opens
                ' the rental dashboard. All three group branches call EnableViewers(False), while
                ' the other node kinds enable them.
                If CType(tvMain.FocusedNode.Tag, Group).RentalGroup = True Then
                    If uAdmin.uRentalGroup Is Nothing Then
                        uAdmin.uRentalGroup = New ucRentalGrp
                        uAdmin.uRentalGroup.Size = uAdmin.MainPanel.Size
                        uAdmin.uRentalGroup.ResumeLayout()
                        uAdmin.uRentalGroup.Refresh()
                    End If
                    If Not TypeOf gCore.CurrentDashboard Is ucRentalGrp Then
                        uAdmin.SwitchCurrentDashBoard(Dashboards.RentalGroup)
                        ' ParentNode is set only when coming from a different dashboard type.
                        ' Moving between two rental groups keeps the ParentNode set on the first
                        ' switch.
                        uAdmin.uRentalGroup.ParentNode = tvMain.FocusedNode
                        gCore.CurrentDashboard = uAdmin.uRentalGroup
                        SuspendLayout()
                        uAdmin.uRentalGroup.SuspendLayout()
                        uAdmin.uRentalGroup.Dock = DockStyle.Fill
                        uAdmin.uRentalGroup.Show()
                        uAdmin.uRentalGroup.BringToFront()
                        fMain.SetMenusForCurrentDashboard(Enums.Dashboards.RentalGroup)

                    End If
                    ' Group dashboards get no ClearForm before LoadForm, unlike the division,
                    ' client and company branches.
                    uAdmin.uRentalGroup.LoadForm()
                    EnableViewers(False)
                    uAdmin.uRentalGroup.ResumeLayout()
                    Me.ResumeLayout()
                ElseIf CType(tvMain.FocusedNode.Tag, Group).MgmtCoGroup = True Then
                    If uAdmin.uCompanyGroup Is Nothing Then
                        uAdmin.uCompanyGroup = New ucMGMTGroup
                        uAdmin.uCompanyGroup.Size = uAdmin.MainPanel.Size
                        uAdmin.uCompanyGroup.ResumeLayout()
                        uAdmin.uCompanyGroup.Refresh()
                    End If
                    If Not TypeOf gCore.CurrentDashboard Is ucMGMTGroup Then
                        uAdmin.SwitchCurrentDashBoard(Dashboards.MGMTGroup)
                        uAdmin.uCompanyGroup.ParentNode = tvMain.FocusedNode
                        gCore.CurrentDashboard = uAdmin.uCompanyGroup
                        SuspendLayout()
                        uAdmin.uCompanyGroup.SuspendLayout()
                        uAdmin.uCompanyGroup.Dock = DockStyle.Fill
                        uAdmin.uCompanyGroup.Show()
                        uAdmin.uCompanyGroup.BringToFront()
                        fMain.SetMenusForCurrentDashboard(Enums.Dashboards.MGMTGroup)
                    End If
                    uAdmin.uCompanyGroup.LoadForm()
                    EnableViewers(False)
                    uAdmin.uCompanyGroup.ResumeLayout()
                    Me.ResumeLayout()
                Else
                    If uAdmin.uGroup Is Nothing Then
                        uAdmin.uGroup = New ucGroup
                        uAdmin.uGroup.Size = uAdmin.MainPanel.Size
                        uAdmin.uGroup.ResumeLayout()
                        uAdmin.uGroup.Refresh()
                    End If
                    If Not TypeOf gCore.CurrentDashboard Is ucGroup Then
                        uAdmin.SwitchCurrentDashBoard(Dashboards.Group)
                        uAdmin.uGroup.ParentNode = tvMain.FocusedNode
                        gCore.CurrentDashboard = uAdmin.uGroup
                        SuspendLayout()
                        uAdmin.uGroup.SuspendLayout()
                        uAdmin.uGroup.Dock = DockStyle.Fill
                        uAdmin.uGroup.Show()
                        uAdmin.uGroup.BringToFront()
                        fMain.SetMenusForCurrentDashboard(Enums.Dashboards.Group)
                    End If
                    uAdmin.uGroup.LoadForm()
                    EnableViewers(False)
                    uAdmin.uGroup.ResumeLayout()
                    Me.ResumeLayout()
                End If
            End If

            ' Raised for every non-null focused node, including Tag types that matched none of the
            ' branches above.
            RaiseEvent NodeChanged(tvMain.FocusedNode)
            uAdmin.BringToFront()
        Catch ex As Exception
            ' The message box is the only handling. Control then falls through to enable the tree.
            MsgBox(ex.Message)
        End Try
        ' Reached after normal completion and after a caught exception, but not after the early
        ' exits above.
        tvMain.Enabled = True
    End Sub
    ''' <summary>
    ''' Right-click selection: it acts only with no modifier keys held and the tree in its Regular
    ''' state.
    ''' </summary>
    Private Sub tvMain_MouseUp(sender As Object, e As MouseEventArgs) Handles tvMain.MouseUp
        Dim tl As TreeList = TryCast(sender, TreeList)

        'select the right-clicked node
        If e.Button = MouseButtons.Right AndAlso Control.ModifierKeys = Keys.None AndAlso tl.State = TreeListState.Regular Then
            ' Control.MousePosition is in screen coordinates. It is converted to tree client
            ' coordinates because CalcHitInfo expects those.
            Dim p As Point = tl.PointToClient(Control.MousePosition)
            Dim info As TreeListHitInfo = tl.CalcHitInfo(p)
            ' Only clicks on a cell open the menu. Clicks on empty space or on expand buttons do
            ' nothing.
            If info.HitInfoType = HitInfoType.Cell Then
                Dim topNodeIndex As Integer = tl.TopVisibleNodeIndex
                ' Setting FocusedNode raises FocusedNodeChanged, which switches the dashboard
                ' before the menu is built.
                tl.FocusedNode = info.Node
                ' The menu options are configured after the focus change so they reflect the node
                ' just clicked.
                Me.ConfigureMenuOptions()
                'bring popup menu at right-clicked point  
                popMenuAll.ShowPopup(MousePosition)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only Client tags are restyled. For example, a client with IsActive False is drawn in
    ''' Firebrick with a strikeout, and all other node kinds keep their default appearance.
    ''' </summary>
    Private Sub tvMain_NodeCellStyle(sender As Object, e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles tvMain.NodeCellStyle
        ' Enable strikeout for inactive clients
        If TypeOf e.Node.Tag Is Client Then
            If Not CType(e.Node.Tag, Client).IsActive Then
                e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Strikeout)
                e.Appearance.ForeColor = Color.Firebrick
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tree sort comparer. A missing Tag on either node counts as equal. The type order is Division
    ''' before Client before Group. Any other pairing of different types, such as a home node and a
    ''' division, returns 0.
    ''' </summary>
    Private Sub tvMain_CompareNodeValues(sender As Object, e As CompareNodeValuesEventArgs) Handles tvMain.CompareNodeValues
        ' Or evaluates both sides without short-circuiting. That is harmless here because both
        ' sides are only null tests.
        If e.Node1.Tag Is Nothing Or e.Node2.Tag Is Nothing Then
            e.Result = 0
            Exit Sub
        End If
        'Allow sorting if both are same type
        If e.Node1.Tag.GetType().Name = e.Node2.Tag.GetType().Name Then
            ' Same-type nodes sort by their ToString text, using Visual Basic string comparison
            ' under the project's Option Compare setting. For example, "Alpha" against "Beta"
            ' gives -1.
            If e.Node1.Tag.ToString() > e.Node2.Tag.ToString() Then
                e.Result = 1
            ElseIf e.Node1.Tag.ToString() < e.Node2.Tag.ToString() Then
                e.Result = -1
            Else
                e.Result = 0
            End If
        ElseIf TypeOf e.Node1.Tag Is Division And TypeOf e.Node2.Tag Is Client Or
                TypeOf e.Node1.Tag Is Client And TypeOf e.Node2.Tag Is Group Or
                TypeOf e.Node1.Tag Is Division And TypeOf e.Node2.Tag Is Group Then
            e.Result = -1
        ElseIf TypeOf e.Node1.Tag Is Client And TypeOf e.Node2.Tag Is Division Or
            TypeOf e.Node1.Tag Is Group And TypeOf e.Node2.Tag Is Client Or
            TypeOf e.Node1.Tag Is Group And TypeOf e.Node2.Tag Is Division Then
            e.Result = 1
        Else
            ' Type pairs outside Division, Client and Group keep their relative order as equal.
            e.Result = 0
        End If
    End Sub

End Class
