' Saves and restores the admin screen's layout, shows and hides its docked tool windows, and
' switches between its child dashboards. SaveLayout writes the dock layout, asks the current
' dashboard to save its own layout, then writes the main form's size and position to an XML file.
' ToggleToolbox1 shows or hides a dock panel by its caption and creates the matching tool window
' the first time it is shown. The Open...FromAdmin methods call SwitchCurrentDashBoard first and
' set gCore.CurrentDashboard only after it returns, because the switch compares against the
' dashboard that was current before. Disposing the control disposes the cached dashboards and
' several tool windows.
Imports System.IO
Imports System.Xml
Imports DevExpress.XtraBars
Imports AlmeVo

Partial Public Class ucAdmin
    Inherits ucBaseDashboard
#Region " Private Variables "

    'Flag to prevent multiple clicks from opening multiple loading screens

#End Region

#Region "Public Variables"

#End Region

    ''' <summary>
    ''' Saves three things in order: the dock layout, the current dashboard's layout, then the main
    ''' form bounds. Any exception ends the whole sequence without a message, so a failure in an
    ''' early step also skips the steps after it.
    ''' </summary>
    Public Sub SaveLayout()
        Try

            ' The file name is fixed, so each save overwrites the last dock arrangement for this
            ' user.
            dockman.SaveLayoutToXml(gUserSettingsPath & "\DEadmin.xml")

            'Save Dashboard layout
            SaveDashboardLayout()

            ' These names build a FormLayout root element with one Height, Width, Left and Top
            ' child each.
            Const szHeight As String = "Height"
            Const szWidth As String = "Width"
            Const szLeft As String = "Left"
            Const szTop As String = "Top"
            Const szConfig As String = "FormLayout"

            Dim xo As Xml.XmlDocument = New XmlDocument()
            Dim xr As XmlElement = xo.CreateElement(szConfig)
            xo.AppendChild(xr)

            Dim xc As XmlDocument = xo
            ' xc and xo are the same document, so the XML declaration goes into the same tree,
            ' ahead of the FormLayout root.
            xc.InsertBefore(xc.CreateXmlDeclaration("1.0", "utf-8", String.Empty), xc.DocumentElement)

            Dim xe1 As XmlNode = xo.CreateNode(XmlNodeType.Element, szHeight, "")
            ' The Integer is converted to text implicitly. Using it as InnerXml works because a
            ' number holds no markup: a Left of -8 becomes the text -8 inside Left.
            xe1.InnerXml = fMain.Height
            xr.AppendChild(xe1)

            Dim xe2 As XmlNode = xo.CreateNode(XmlNodeType.Element, szWidth, "")
            xe2.InnerXml = fMain.Width
            xr.AppendChild(xe2)

            Dim xe3 As XmlNode = xo.CreateNode(XmlNodeType.Element, szLeft, "")
            xe3.InnerXml = fMain.Left
            xr.AppendChild(xe3)

            Dim xe4 As XmlNode = xo.CreateNode(XmlNodeType.Element, szTop, "")
            xe4.InnerXml = fMain.Top
            xr.AppendChild(xe4)


            ' FileMode.Create truncates an existing file or makes a new one, so the file only ever
            ' holds the most recent bounds.
            Dim fs As New FileStream(gUserSettingsPath & "MainScrConfig.xml", FileMode.Create, FileAccess.ReadWrite)

            ' Save writes the declaration and element tree to the stream. Closing and disposing
            ' afterwards releases the file so the next save can create it again.
            xo.Save(fs)
            fs.Flush()
            fs.Close()
            fs.Dispose()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Finds the current dashboard by reference identity (Is) against the nine cached instances. If
    ''' the current dashboard is Nothing or none of them, nothing is saved.
    ''' </summary>
    Private Sub SaveDashboardLayout()
        If (gCore.CurrentDashboard Is mHome) Then
            mHome.SaveLayout()
        ElseIf (gCore.CurrentDashboard Is mDiv) Then
            mDiv.SaveLayout()
        ElseIf (gCore.CurrentDashboard Is mClient) Then
            mClient.SaveLayout()
        ElseIf (gCore.CurrentDashboard Is mGroup) Then
            mGroup.SaveLayout()
        ElseIf (gCore.CurrentDashboard Is mRentalGroup) Then
            mRentalGroup.SaveLayout()
        ElseIf (gCore.CurrentDashboard Is mAcct) Then
            mAcct.SaveLayout()
        ElseIf (gCore.CurrentDashboard Is mCompany) Then
            mCompany.SaveLayout()
        ElseIf (gCore.CurrentDashboard Is mCompanyGroup1) Then
            mCompanyGroup1.SaveLayout()
        ElseIf (gCore.CurrentDashboard Is mCompanyClient) Then
            mCompanyClient.SaveLayout()
        End If
    End Sub
    ''' <summary>
    ''' Matches a dock panel by caption and changes only that panel. When a panel is hidden, its Tag
    ''' records the state it had just before, so a panel that was auto-hidden comes back auto-hidden
    ''' and not fully visible.
    ''' </summary>
    Public Sub ToggleToolbox1(tbox As String, bVisible As Boolean)
        Dim dock As Docking.DockPanel

        ' Exit For at the end of the match means only the first panel whose Text equals tbox is
        ' changed.
        For Each dock In dockman.Panels
            If dock.Text = tbox Then
                If bVisible Then
                    ' Only a Hidden panel is changed on show. A panel that is already Visible or
                    ' AutoHide keeps its state.
                    If dock.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        Dim Res As Boolean = False
                        ' Tag stays Nothing until the panel has been hidden once through this
                        ' method, so the first show is always Visible.
                        If dock.Tag IsNot Nothing Then
                            If dock.Tag = Docking.DockVisibility.AutoHide Then
                                Res = True
                            End If
                        End If

                        If Res Then
                            dock.Visibility = Docking.DockVisibility.AutoHide
                        Else
                            dock.Visibility = Docking.DockVisibility.Visible
                        End If

                    End If
                Else
                    ' The state is stored even when the panel is already Hidden. Hiding twice
                    ' therefore records Hidden, and the next show falls back to Visible because
                    ' Hidden is not AutoHide.
                    dock.Tag = dock.Visibility

                    If dock.Visibility = Docking.DockVisibility.Visible Or
                            dock.Visibility = Docking.DockVisibility.AutoHide Then
                        dock.Visibility = Docking.DockVisibility.Hidden
                    End If
                End If
                Exit For
            End If
        Next
        ' Each tool window is created lazily: only when it is being shown and its field is still
        ' Nothing. The strings here are the same captions the loop above compares with dock.Text.
        Select Case tbox
            Case "Data Hierarchy"
                If fTV Is Nothing And bVisible Then
                    LoadTreeViewWindow()
                End If
            Case "Search"
                If fSearch Is Nothing And bVisible Then
                    LoadSearchWindow()
                End If
            Case "Advanced Search"
                If fAdvSearch Is Nothing And bVisible Then
                    LoadAdvSearchWindow()
                End If
            Case "Invoice Viewer"
                If fIV Is Nothing And bVisible Then
                    LoadInvoiceViewerWindow()
                End If
            Case "Deposits Viewer"
                If fDP Is Nothing And bVisible Then
                    LoadDepositsViewerWindow()
                    ' The window made now was not there for the loop above to show: show it as the loop does.
                    If fDP IsNot Nothing Then ToggleToolbox1(tbox, bVisible)
                End If
            Case "Delinquency Viewer"
                ' Once the delinquency windows are created, the viewer is loaded right away with
                ' fixed arguments.
                If bVisible AndAlso fDV Is Nothing And bVisible Then
                    LoadDelinquencyWindows()
                    fDV.LoadViewer(False, False, "")
                End If
            Case "Architectural Viewer"
                If fAV Is Nothing And bVisible Then
                    LoadArchitecturalWindows()
                    ' The Nothing check stops LoadViewer from running if LoadArchitecturalWindows
                    ' did not set fAV.
                    If (fAV IsNot Nothing) Then
                        fAV.LoadViewer(False, Nothing)
                    End If
                End If
            Case "Alerts"
                If fAlerts Is Nothing And bVisible Then
                    LoadAlertsWindow()
                End If
            ' Two different captions lead to the same violations window.
            Case "Violation Viewer", "Violations"
                If fV Is Nothing And bVisible Then
                    LoadViolationsWindows()
                End If
            Case "Maintenance Viewer"
                If fMV Is Nothing And bVisible Then
                    LoadMaintenanceWindows()
                End If
            Case "Daily Tasks"
                If fTasks Is Nothing And bVisible Then
                    LoadTaskWindow()
                End If

        End Select

        ' This runs on every call, whatever the caption. It keeps the alerts window's enabled flag
        ' matching the check mark on the main form's Alerts menu item.
        If Not fAlerts Is Nothing Then
            If fMain.mniAlerts.Checked Then
                fAlerts.EnableAlerts = True
            Else
                fAlerts.EnableAlerts = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the account dashboard: creates it once, switches to it, makes it current, docks it to
    ''' fill, updates the main menus, then loads its data. Any error is shown in a message box after
    ''' DontSelectUnit is cleared.
    ''' </summary>
    Public Sub OpenAccountDashboardFromAdmin()
        Try
            If mAcct Is Nothing Then
                mAcct = New ucAcct
                ' A new dashboard takes MainPanel's size before it is docked to fill the admin
                ' control.
                mAcct.Size = MainPanel.Size
                mAcct.Refresh()
            End If
            ' DontSelectUnit stays True across the switch and LoadForm. It is cleared on success
            ' here and on failure in the Catch.
            mAcct.DontSelectUnit = True
            Dim bShowArchitectural As Boolean = False
            Dim bShowRentals As Boolean = False
            ' Rental visibility is copied from the rental group dashboard only when that dashboard
            ' exists. Otherwise both flags stay False and LoadForm gets False, False.
            If Not mRentalGroup Is Nothing Then
                bShowArchitectural = False
                bShowRentals = mRentalGroup.Visible
            End If
            ' SwitchCurrentDashBoard compares against the old gCore.CurrentDashboard, so it must
            ' run before the assignment on the next line.
            SwitchCurrentDashBoard(Enums.Dashboards.Accounts)
            gCore.CurrentDashboard = mAcct
            Me.SuspendLayout()
            mAcct.SuspendLayout()
            mAcct.Dock = DockStyle.Fill
            mAcct.Show()
            mAcct.BringToFront()
            mAcct.ResumeLayout()
            Me.ResumeLayout()
            ' DoEvents lets the newly shown dashboard process pending messages before the menus
            ' change and before LoadForm runs.
            Application.DoEvents()
            fMain.SetMenusForCurrentDashboard(Enums.Dashboards.Accounts)
            Application.DoEvents()
            mAcct.LoadForm(bShowArchitectural, bShowRentals)
            mAcct.DontSelectUnit = False
            mAcct.ResumeLayout()
            Me.ResumeLayout()
        Catch ex As Exception
            If mAcct IsNot Nothing Then
                mAcct.DontSelectUnit = False
            End If
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same sequence as the account version, for the management client dashboard, and
    ''' passes iclientid to LoadForm. Errors are caught with no message, and DontSelectClient is
    ''' cleared only on the success path.
    ''' </summary>
    Public Sub OpenMgmtClientDashboardFromAdmin(ByVal iclientid As Integer)

        Try
            If mCompanyClient Is Nothing Then
                mCompanyClient = New ucMgmtClient
                mCompanyClient.Size = MainPanel.Size
                mCompanyClient.Refresh()
            End If
            mCompanyClient.DontSelectClient = True
            ' The switch must happen before gCore.CurrentDashboard is reassigned, for the same
            ' reason as in the account version.
            SwitchCurrentDashBoard(Enums.Dashboards.MGMTCompanyClient)
            gCore.CurrentDashboard = mCompanyClient
            Me.SuspendLayout()
            mCompanyClient.SuspendLayout()
            mCompanyClient.Dock = DockStyle.Fill
            mCompanyClient.Show()
            mCompanyClient.BringToFront()
            mCompanyClient.ResumeLayout()
            Me.ResumeLayout()
            Application.DoEvents()
            fMain.SetMenusForCurrentDashboard(Enums.Dashboards.MGMTCompanyClient)
            Application.DoEvents()

            mCompanyClient.LoadForm(iclientid)
            mCompanyClient.DontSelectClient = False
            mCompanyClient.ResumeLayout()
            Me.ResumeLayout()
        Catch ex As Exception
            'Do Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the shown dashboard with the one for db. It remembers the current dashboard if it
    ''' has a parent, hides that dashboard's floating forms when leaving its kind, adds the target,
    ''' hides the old one, restores the target's floating forms, then removes the old one from
    ''' Controls. It never sets gCore.CurrentDashboard itself.
    ''' </summary>
    Public Sub SwitchCurrentDashBoard(db As Enums.Dashboards)
        Me.SuspendLayout()
        Try
            ' Typed as Object so parent and visible can be reached late-bound on whatever
            ' dashboard type is current.
            Dim dashBoard As Object = Nothing
            Try
                ' A dashboard with no parent is not left in dashBoard, so the removal step at the
                ' end does nothing for it.
                If Not (gCore.CurrentDashboard Is Nothing) Then
                    If gCore.CurrentDashboard.parent IsNot Nothing Then
                        dashBoard = gCore.CurrentDashboard
                    End If
                End If
            Catch ex As Exception
                'Not on the dashboard, don't worry!
            End Try

            Application.DoEvents()
            Try
                ' Floating forms are hidden only when leaving a dashboard for a different kind.
                ' Switching to the same kind leaves them as they are.
                If TypeOf (gCore.CurrentDashboard) Is ucAcct And db <> Enums.Dashboards.Accounts Then
                    mAcct.HideRestoreFloatingForms(False)
                ElseIf TypeOf (gCore.CurrentDashboard) Is ucClient And db <> Enums.Dashboards.Clients Then
                    mClient.HideRestoreFloatingForms(False)
                ElseIf TypeOf (gCore.CurrentDashboard) Is ucDivision And db <> Enums.Dashboards.Divisions Then
                    mDiv.HideRestoreFloatingForms(False)
                ElseIf TypeOf (gCore.CurrentDashboard) Is ucGroup And db <> Enums.Dashboards.Groups Then
                    mGroup.HideRestoreFloatingForms(False)
                ElseIf TypeOf (gCore.CurrentDashboard) Is ucRentalGrp And db <> Enums.Dashboards.RentalGroups Then
                    mRentalGroup.HideRestoreFloatingForms(False)
                ElseIf TypeOf (gCore.CurrentDashboard) Is ucHome And db <> Enums.Dashboards.Home Then
                    mHome.HideRestoreFloatingForms(False)
                ElseIf TypeOf (gCore.CurrentDashboard) Is ucCompany And db <> Enums.Dashboards.Company Then
                    mCompany.HideRestoreFloatingForms(False)
                ElseIf TypeOf (gCore.CurrentDashboard) Is ucMGMTGroup And db <> Enums.Dashboards.MGMTCompanyGroup Then
                    mCompanyGroup1.HideRestoreFloatingForms(False)
                ElseIf TypeOf (gCore.CurrentDashboard) Is ucMgmtClient And db <> Enums.Dashboards.MGMTCompanyClient Then
                    mCompanyClient.HideRestoreFloatingForms(False)
                End If
            Catch ex As Exception
            End Try
            Application.DoEvents()
            Dim DashboardSwitch As Enums.Dashboards = db
            Select Case DashboardSwitch
                Case Enums.Dashboards.Accounts
                    ' When the target kind is already current, dashBoard is cleared so the control
                    ' that stays is not removed at the end. Otherwise the cached instance is
                    ' reused, or created with layout suspended, then added, and the old dashboard
                    ' is hidden.
                    If Not TypeOf (gCore.CurrentDashboard) Is ucAcct Then
                        If mAcct Is Nothing Then
                            mAcct = New ucAcct
                            mAcct.SuspendLayout()
                        End If
                        Me.Controls.Add(mAcct)
                        Application.DoEvents()
                        If Not gCore.CurrentDashboard Is Nothing Then
                            gCore.CurrentDashboard.visible = False
                        End If
                    Else
                        dashBoard = Nothing
                    End If
                Case Enums.Dashboards.Clients
                    If Not TypeOf (gCore.CurrentDashboard) Is ucClient Then
                        If mClient Is Nothing Then
                            mClient = New ucClient
                            mClient.SuspendLayout()
                        End If
                        Me.Controls.Add(mClient)
                        Application.DoEvents()
                        If Not gCore.CurrentDashboard Is Nothing Then
                            gCore.CurrentDashboard.visible = False
                        End If
                    Else
                        dashBoard = Nothing
                    End If
                Case Enums.Dashboards.Company
                    If Not TypeOf (gCore.CurrentDashboard) Is ucCompany Then
                        If mCompany Is Nothing Then
                            mCompany = New ucCompany
                            mCompany.SuspendLayout()
                        End If
                        Me.Controls.Add(mCompany)
                        Application.DoEvents()
                        If Not gCore.CurrentDashboard Is Nothing Then
                            gCore.CurrentDashboard.visible = False
                        End If
                    Else
                        dashBoard = Nothing
                    End If
                Case Enums.Dashboards.Divisions
                    If Not TypeOf (gCore.CurrentDashboard) Is ucDivision Then
                        If mDiv Is Nothing Then
                            mDiv = New ucDivision
                            mDiv.SuspendLayout()
                        End If
                        Me.Controls.Add(mDiv)
                        Application.DoEvents()
                        If Not gCore.CurrentDashboard Is Nothing Then
                            gCore.CurrentDashboard.visible = False
                        End If
                    Else
                        dashBoard = Nothing
                    End If
                Case Enums.Dashboards.Groups
                    If Not TypeOf (gCore.CurrentDashboard) Is ucGroup Then
                        If mGroup Is Nothing Then
                            mGroup = New ucGroup
                            mGroup.SuspendLayout()
                        End If
                        Me.Controls.Add(mGroup)
                        Application.DoEvents()
                        If Not gCore.CurrentDashboard Is Nothing Then
                            gCore.CurrentDashboard.visible = False
                        End If
                    Else
                        dashBoard = Nothing
                    End If

                ' mCompanyGroup1 is the ucMGMTGroup instance used for this dashboard kind.
                Case Enums.Dashboards.MGMTCompanyGroup
                    If Not TypeOf (gCore.CurrentDashboard) Is ucMGMTGroup Then
                        If mCompanyGroup1 Is Nothing Then
                            mCompanyGroup1 = New ucMGMTGroup
                            mCompanyGroup1.SuspendLayout()
                        End If
                        Me.Controls.Add(mCompanyGroup1)
                        Application.DoEvents()
                        If Not gCore.CurrentDashboard Is Nothing Then
                            gCore.CurrentDashboard.visible = False
                        End If
                    Else
                        dashBoard = Nothing
                    End If
                Case Enums.Dashboards.MGMTCompanyClient
                    If Not TypeOf (gCore.CurrentDashboard) Is ucMgmtClient Then
                        If mCompanyClient Is Nothing Then
                            mCompanyClient = New ucMgmtClient
                            mCompanyClient.SuspendLayout()
                        End If
                        Me.Controls.Add(mCompanyClient)
                        Application.DoEvents()
                        If Not gCore.CurrentDashboard Is Nothing Then
                            gCore.CurrentDashboard.visible = False
                        End If
                    Else
                        dashBoard = Nothing
                    End If

                ' Follows the same create-or-reuse, add and hide steps as the other cases, for the
                ' rental group dashboard.
                Case Enums.Dashboards.RentalGroups
                    If Not TypeOf (gCore.CurrentDashboard) Is ucRentalGrp Then
                        If mRentalGroup Is Nothing Then
                            mRentalGroup = New ucRentalGrp
                            mRentalGroup.SuspendLayout()
                        End If
                        Me.Controls.Add(mRentalGroup)
                        Application.DoEvents()
                        If Not gCore.CurrentDashboard Is Nothing Then
                            gCore.CurrentDashboard.visible = False
                        End If
                    Else
                        dashBoard = Nothing
                    End If

                ' Follows the same steps for the home dashboard. Its floating forms are restored
                ' below, and it is also brought to the front.
                Case Enums.Dashboards.Home
                    If Not TypeOf (gCore.CurrentDashboard) Is ucHome Then
                        If mHome Is Nothing Then
                            mHome = New ucHome
                            mHome.SuspendLayout()
                        End If
                        Me.Controls.Add(mHome)
                        Application.DoEvents()
                        If Not gCore.CurrentDashboard Is Nothing Then
                            gCore.CurrentDashboard.visible = False
                        End If
                    Else
                        dashBoard = Nothing
                    End If
            End Select
            ' The target's floating forms are restored even when the switch was to the kind
            ' already shown. Each branch expects the field for db to be set by the Select above.
            Try
                If db = Enums.Dashboards.Accounts Then
                    mAcct.HideRestoreFloatingForms(True)
                ElseIf db = Enums.Dashboards.Clients Then
                    mClient.HideRestoreFloatingForms(True)
                ElseIf db = Enums.Dashboards.Divisions Then
                    mDiv.HideRestoreFloatingForms(True)
                ElseIf db = Enums.Dashboards.Groups Then
                    mGroup.HideRestoreFloatingForms(True)
                ElseIf db = Enums.Dashboards.RentalGroups Then
                    mRentalGroup.HideRestoreFloatingForms(True)
                ElseIf db = Enums.Dashboards.Company Then
                    mCompany.HideRestoreFloatingForms(True)
                ElseIf db = Enums.Dashboards.MGMTCompanyGroup Then
                    mCompanyGroup1.HideRestoreFloatingForms(True)
                ElseIf db = Enums.Dashboards.MGMTCompanyClient Then
                    mCompanyClient.HideRestoreFloatingForms(True)
                ElseIf db = Enums.Dashboards.Home Then
                    mHome.HideRestoreFloatingForms(True)
                    mHome.BringToFront()
                End If
            Catch ex As Exception
            End Try
            Application.DoEvents()
            Try
                Application.DoEvents()
                ' dashBoard is Nothing when the target was already current or the old dashboard
                ' had no parent, and then nothing is removed. Otherwise the old control leaves
                ' Controls, but its field keeps the instance for reuse on a later switch.
                If Me.Controls.Contains(dashBoard) Then
                    Me.Controls.Remove(dashBoard)
                End If
                Application.DoEvents()
            Catch ex As Exception
            End Try
        Catch ex As Exception
            'Do Nothing...
        Finally
            ' Runs even if an earlier step threw, so the admin control is left visible after any
            ' switch.
            Me.Visible = True
        End Try


        Try
            ' In the callers shown, gCore.CurrentDashboard still refers to the dashboard from
            ' before the switch, because they assign it only after this method returns.
            Dim obj As Object = gCore.CurrentDashboard
            If obj Is Nothing Then
                Exit Try
            End If
            obj.resumelayout()
        Catch ex As Exception
        End Try
        ' Balances the SuspendLayout at the start of the method.
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' When the invoice toolbox closes, both menu items tied to it are unchecked so the menus match
    ''' the panel.
    ''' </summary>
    Private Sub fIV_ToolboxClosed() Handles fIV.ToolboxClosed
        fMain.InvoicesToolStripMenuItem.Checked = False
        fMain.InvoiceViewerToolStripMenuItem.Checked = False
    End Sub
    ''' <summary>
    ''' Does the same for the deposits toolbox and its two menu items.
    ''' </summary>
    Private Sub fDP_ToolboxClosed() Handles fDP.ToolboxClosed
        fMain.DepositSlipsToolStripMenuItem.Checked = False
        fMain.DepositsViewerToolStripMenuItem.Checked = False
    End Sub
    ''' <summary>
    ''' A click on the admin surface raises the shared event that hides the advanced search results.
    ''' </summary>
    Private Sub ucAdmin_Click(sender As Object, e As System.EventArgs) Handles Me.Click
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
    End Sub

    ''' <summary>
    ''' Disposes the cached dashboards and the alerts, search, tree view, invoice, delinquency and
    ''' task windows. The tool window fields are set to Nothing afterwards; the dashboard fields are
    ''' not.
    ''' </summary>
    Private Sub ucAdmin_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        If Not mHome Is Nothing Then
            mHome.Dispose()
        End If
        If Not mDiv Is Nothing Then
            mDiv.Dispose()
        End If
        If Not mClient Is Nothing Then
            mClient.Dispose()
        End If
        If Not mGroup Is Nothing Then
            mGroup.Dispose()
        End If
        If Not mAcct Is Nothing Then
            mAcct.Dispose()
        End If
        If Not mRentalGroup Is Nothing Then
            mRentalGroup.Dispose()
        End If

        If Not mCompanyGroup1 Is Nothing Then
            mCompanyGroup1.Dispose()
        End If
        If Not mCompany Is Nothing Then
            mCompany.Dispose()
        End If
        If Not mCompanyClient Is Nothing Then
            mCompanyClient.Dispose()
        End If

        If Not fAlerts Is Nothing Then
            fAlerts.Dispose()
            fAlerts = Nothing
        End If

        If Not fSearch Is Nothing Then
            fSearch.Dispose()
            fSearch = Nothing
        End If

        If Not fTV Is Nothing Then
            fTV.Dispose()
            fTV = Nothing
        End If

        If Not fIV Is Nothing Then
            fIV.Dispose()
            fIV = Nothing
        End If

        If Not fDV Is Nothing Then
            fDV.Dispose()
            fDV = Nothing
        End If

        If Not fTasks Is Nothing Then
            fTasks.Dispose()
            fTasks = Nothing
        End If

        ' The loading flag is reset last, after the child controls have been disposed.
        bIsLoading = False
    End Sub

    Private Sub fAlerts_AutoLockboxFailed(LockboxRecordID As Integer) Handles fAlerts.AutoLockboxFailed

    End Sub
End Class
