''' <summary>
''' Hosts the rental group dashboard: a painted header panel with the current group's type, name,
''' code and manager, surrounded by DevExpress dock panels that each wrap one tool form (unit list,
''' owner accounts, accounting summary, ACH definitions, contacts, notes, documents, reports). The
''' constructor restores a saved dock layout from XML, or seeds it from an embedded resource, and
''' then docks the forms. LoadForm applies role rules and then starts a BackgroundWorker. The worker
''' calls one loader per toolbox while a modal status dialog blocks the caller; each loader marshals
''' itself back onto its form's UI thread and loads only if that form's panel is not hidden. Panels
''' are found everywhere by their caption text, so the captions, the role-check names and the
''' ToggleToolbox1 cases must stay in step.
''' </summary>
Public Class ucRentalGrp
    Inherits ucBaseDashboard

    ''' <summary>
    ''' Raised from a right click on the header panel, with the click point already converted into
    ''' the main form's client coordinates.
    ''' </summary>
    Public Event RaiseToolboxPanel(ByVal dbType As AlmeVo.Enums.Dashboards, ByVal Location As Point)
    Public Event NewGroupSaved(ByVal grp As Common_Objects.Group)
    ''' <summary>
    ''' Raised by btnChange_Click after a successful save, when either the group name or the group
    ''' code was edited.
    ''' </summary>
    Public Event SavedGroupNameChange(ByVal grp As Common_Objects.Group)
    Public Event UnitDoubleClicked()
    ''' <summary>
    ''' Raised on any non-right click on the header panel, and when this control becomes invisible.
    ''' </summary>
    Public Event CloseMasterToolboxPanel()
    Public ParentNode As Object

    ''' <summary>
    ''' The unit list's UnitDoubleClicked event opens the account dashboard; the owner accounts
    ''' form's double-click does the same.
    ''' </summary>
    Private WithEvents fUL As frmUnitList
    Public WithEvents fOA As frmRentalOwnerAccounts
    Public WithEvents fUATA As frmUnitAccountTransactionAccounts
    Public WithEvents fC As frmContacts
    Public WithEvents fACH As frmACHDefinitions
    Public WithEvents fN As frmAccountNotes
    Public WithEvents fD As frmAccountDocuments
    Private WithEvents frpt As frmReports

    Private bCanEditUnitInfo As Boolean = True
    Private bToolboxPanelLoaded As Boolean = False
    Private bIsToolboxLoading As Boolean = False

    Private tbMouseDown As Boolean = False
    Private dLoc As Point
    Private pLoc As Point
    Private rectTools As Rectangle

    ''' <summary>
    ''' Re-entry guard for fOA_SelectedUnitAccountChanged: a reload starts only when no source has
    ''' claimed the selection, and the value returns to None once that reload has finished.
    ''' </summary>
    Private mSelectEventSource As SelectEventSources = SelectEventSources.None
    Public Enum SelectEventSources
        None = 0
        UnitList
        PlatImage
        ContactList
        OwnerAccount
    End Enum

    ''' <summary>
    ''' Set only while ucAccount_Load syncs the main form's menu checks with the panel states.
    ''' </summary>
    Private mbLoading As Boolean = False

    ''' <summary>
    ''' Read once, when the instance is created: True only when the HideHomeownerACH setting equals
    ''' "true" in any letter case, so any other text leaves the ACH toolbox enabled. Later changes
    ''' to the setting have no effect until a new dashboard is created.
    ''' </summary>
    Private mHideHomeOwnerACH As Boolean = (String.Compare(xNullFunctions.sNull(Common_Objects.CommonFunctions.GetSetting("HideHomeownerACH"), 0, True), "true", True) = 0)

    ''' <summary>
    ''' Each delegate matches the signature of one loader below, so a loader can pass AddressOf
    ''' itself to Control.Invoke and run again on the UI thread.
    ''' </summary>
    Private Delegate Sub DELLoadToolbox_ACH()
    Private Delegate Sub DELLoadToolbox_ContactList()
    Private Delegate Sub DELLoadToolbox_Contacts()
    Private Delegate Sub DELLoadToolbox_Documents()
    Private Delegate Sub DELLoadToolbox_Notes()
    Private Delegate Sub DELLoadToolbox_OwnerAccount()
    Private Delegate Sub DELLoadToolbox_Reports()
    Private Delegate Sub DELLoadToolbox_TransactionAccounts()
    Private Delegate Sub DELLoadToolbox_UnitList(ByVal bLoadForm As Boolean)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SuspendLayout()

        ' Layout stays suspended until every tool form is docked, so the panel is not relaid out
        ' once per DockWindow call.
        pnlMain.SuspendLayout()
        Dim bRestored As Boolean = False
        ' The user's own layout file wins. If it is missing, or if restoring it throws, bRestored
        ' stays False and the embedded default is used.
        If System.IO.File.Exists(gUserSettingsPath + "\DErntgroup.xml") Then
            Try
                dockman.RestoreLayoutFromXml(gUserSettingsPath + "\DErntgroup.xml")
                bRestored = True
            Catch ex As Exception

            End Try
        End If
        If Not bRestored Then
            Try
                ' The default layout ships as a manifest resource named after gAppName. It is
                ' first written out to the user settings path, so the next instance finds a file,
                ' and it is then restored from that copy. If the resource is absent, no layout is
                ' restored and the panels keep the positions DockWindow gives them.
                Dim sr As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName + ".DErntgroup.xml")
                If Not sr Is Nothing Then
                    Dim fs As New System.IO.FileStream(gUserSettingsPath + "\DErntgroup.xml", IO.FileMode.Create)
                    ' Copies exactly sr.Length bytes, one ReadByte/WriteByte pair per byte; a
                    ' 4,000-byte resource takes 4,000 iterations.
                    For i As Integer = 0 To sr.Length - 1
                        fs.WriteByte(sr.ReadByte)
                    Next
                    fs.Flush()
                    fs.Close()
                    fs.Dispose()
                    fs = Nothing

                    sr.Flush()
                    sr.Close()
                    sr.Dispose()
                    sr = Nothing

                    ' Any failure during the copy or the restore is swallowed, so a bad resource
                    ' only costs the saved arrangement.
                    dockman.RestoreLayoutFromXml(gUserSettingsPath + "\DErntgroup.xml")
                End If
            Catch ex As Exception

            End Try

        End If

        ' The captions passed to DockWindow are the texts that Renew, ucAccount_Load,
        ' CheckToolboxVisible and ToggleToolbox1 later compare dock panel text against; renaming
        ' one here breaks those lookups.
        frpt = New frmReports(0, Enums.ReportsToolboxTypes.RentalOps)
        DockWindow(frpt, DevExpress.XtraBars.Docking.DockingStyle.Right, "Reporting", True)

        fUL = New frmUnitList(True, False, Enums.Dashboards.RentalAccounts)
        DockWindow(fUL, DevExpress.XtraBars.Docking.DockingStyle.Right, "Unit List", True)

        fOA = New frmRentalOwnerAccounts
        DockWindow(fOA, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Owner Accounts", True)

        'Only load accounting and ACH defs if not in CaliberExpress
        If gCaliberExpress = False Then

            fUATA = New frmUnitAccountTransactionAccounts
            DockWindow(fUATA, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Accounting Summary", True)

            If Not mHideHomeOwnerACH Then
                fACH = New frmACHDefinitions
                DockWindow(fACH, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "ACH Definitions", True)
            Else
                ' A restored layout can still contain an ACH panel from an earlier session. The
                ' first panel whose caption contains "ACH" in any case is hidden so it does not
                ' appear empty.
                Dim dp As DevExpress.XtraBars.Docking.DockPanel
                dp = (From x As DevExpress.XtraBars.Docking.DockPanel In dockman.Panels.Cast(Of DevExpress.XtraBars.Docking.DockPanel)() Where Not String.IsNullOrEmpty(x.Text) AndAlso x.Text.IndexOf("ACH", StringComparison.OrdinalIgnoreCase) >= 0).FirstOrDefault
                If dp IsNot Nothing Then
                    dp.Visible = False
                End If
            End If
        End If

        fC = New frmContacts
        DockWindow(fC, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Contacts", True)

        fN = New frmAccountNotes
        DockWindow(fN, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Notes", True)

        fD = New frmAccountDocuments
        DockWindow(fD, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Documents", True)

        pnlMain.ResumeLayout()
        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Gives the base dashboard class access to this control's dock manager.
    ''' </summary>
    Public Overrides ReadOnly Property DEDockManager As DevExpress.XtraBars.Docking.DockManager
        Get
            Return dockman
        End Get
    End Property

    ''' <summary>
    ''' Forwards the toggle state only when a panel whose trimmed lowercase caption starts with
    ''' "unit list" is not Hidden; an AutoHide panel counts as shown. If several panels match, any
    ''' one of them being shown is enough.
    ''' </summary>
    Public Sub Renew(ByVal ts As AlmeVo.Enums.ToggleStates)
        Dim bMasterVisible As Boolean
        If Not fUL Is Nothing Then
            bMasterVisible = False
            For Each dp As DevExpress.XtraBars.Docking.DockPanel In dockman.Panels
                If dp.Text.Trim.ToLower.StartsWith("unit list") AndAlso dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                    bMasterVisible = True
                End If
            Next
            If bMasterVisible Then
                fUL.ChangeToggleState(ts)
            End If
        End If

    End Sub

    Private Sub ucAccount_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub

    ''' <summary>
    ''' Mirrors each panel's visibility onto the matching main form menu item. Only Hidden unchecks
    ''' an item; Visible and AutoHide both check it.
    ''' </summary>
    Private Sub ucAccount_Load(sender As Object, e As EventArgs) Handles Me.Load

        mbLoading = True

        pnlMain.SuspendLayout()
        Try
            For Each dp As DevExpress.XtraBars.Docking.DockPanel In dockman.Panels

                If Not gCaliberExpress Then
                    ' fUATA.Text and fACH.Text are read only under the same flags that created
                    ' those forms, because otherwise the fields are Nothing.
                    If dp.Text = fUATA.Text Then
                        Globals.fMain.RentalGroupAccountingSummary.Checked = (dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden)

                    ElseIf Not mHideHomeOwnerACH AndAlso dp.Text = fACH.Text Then
                        Globals.fMain.RentalGroupACHDefinitions.Checked = (dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden)
                    End If
                End If

                ' The unit list is matched by caption prefix, Notes by its literal caption, and
                ' the others by equality with their form's Text.
                If dp.Text.Trim.ToLower.StartsWith("unit list") Then
                    Globals.fMain.RentalGroupUnitList.Checked = (dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden)
                ElseIf dp.Text = frpt.Text Then
                    Globals.fMain.RentalGroupReporting.Checked = (dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden)
                ElseIf dp.Text = fOA.Text Then
                    Globals.fMain.RentalGroupOwnerAccounts.Checked = (dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden)

                ElseIf dp.Text = fC.Text Then
                    Globals.fMain.RentalGroupContacts.Checked = (dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden)
                ElseIf dp.Text = "Notes" Then
                    Globals.fMain.RentalGroupNotes.Checked = (dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden)
                ElseIf dp.Text = fD.Text Then
                    Globals.fMain.RentalGroupDocuments.Checked = (dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden)
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
        End Try


        mbLoading = False

        pnlMain.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Role rules run first so that toolboxes the user may not see are hidden before anything
    ''' loads. Units are fetched only when the current group has none cached.
    ''' </summary>
    Public Sub LoadForm()
        Try
            pnlMain.Refresh()
            CheckRolePropertiesForToolboxes()

            If Globals.gCore.CurrentGroup.AllUnits.Count = 0 Then
                Call Globals.gCore.Units.GetUnitsForGroup(Globals.gCore.CurrentGroup)
            End If
            ' The arguments are LoadUnitList=True, LoadPlatMap=False, LoadOthers=False,
            ' SuppressEvents=True and bLoadOwnerAccounts=True. SuppressEvents reaches
            ' LoadToolbox_UnitListTHREADSAFE as its bLoadForm argument, so fUL.LoadForm runs, and
            ' all eight loaders are called.
            Call LoadToolboxesTHREADSAFE(True, False, False, True, True)

        Catch ex As Exception
            MsgBox("An error occurred while loading the Account Dashboard.  The error was:  " + ex.Message, MsgBoxStyle.Exclamation, "Dashboard Loading Error")
        End Try
    End Sub

    Private Sub pnlMain_BackgroundImageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMain.BackgroundImageChanged
    End Sub

    ''' <summary>
    ''' A click on the header panel takes focus back to the main form and dismisses search results
    ''' and auto-hidden panels.
    ''' </summary>
    Private Sub pnlMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMain.Click


        Globals.fMain.Focus()
        Call EventFactory.Factory.RaiseHideAdvancedSearchResults()
        Call EventFactory.Factory.RaiseHideAutoHidePanels()
    End Sub

    ''' <summary>
    ''' Redraws the header on every paint. Fonts and brushes are created for each call and disposed
    ''' at the end.
    ''' </summary>
    Private Sub pnlMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint
        Dim fontTitle As New Font("Arial", 14, FontStyle.Underline)
        Dim shadowBrush As New SolidBrush(gDashboardShadowColor)
        Dim foreBrush As New SolidBrush(gDashboardForeColor)

        Dim p10 As New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Dim p10b As New Font(p10, FontStyle.Bold)

        Dim sk As DevExpress.Skins.SkinElement = DevExpress.Skins.CommonSkins.GetSkin(pnlMain.LookAndFeel)(DevExpress.Skins.CommonSkins.SkinForm)

        Dim foreBrushTouchscreen As New SolidBrush(sk.Color.GetForeColor)


        ' These texts are drawn when there is no current group or its type text is empty.
        Dim sGroupName As String = "[group name missing]"
        Dim sGroupType As String = "Rental Group"
        Dim sAdjustX As Integer = 0
        If Globals.gCore.CurrentGroup IsNot Nothing Then
            sGroupName = Globals.gCore.CurrentGroup.Name
            If Globals.gCore.CurrentGroup.GroupTypeText <> "" Then
                sGroupType = Globals.gCore.CurrentGroup.GroupTypeText
            End If
        End If
        With e.Graphics
            Call DashboardHelpers.DrawTitle(e.Graphics, "Rental Group Dashboard", Nothing)

            rectTools = DashboardHelpers.DrawToolboxHelpText(e.Graphics, Me.pnlMain, foreBrushTouchscreen)
            ' The group name starts 14 px to the right of the measured width of its label. If
            ' "Rental Group:" measures 90 px, the name is drawn at x=104 on the same y=35 line.
            sAdjustX = CInt(.MeasureString(sGroupType + ":", p10, Me.Width).Width + 14)
            .DrawString(sGroupType + ":", p10, foreBrushTouchscreen, 10, 35)
            .DrawString(sGroupName, p10b, foreBrushTouchscreen, sAdjustX, 35)

            ' Code and Manager values share one offset measured from "Manager:", the wider label,
            ' so the two values line up in a column at y=58 and y=81.
            sAdjustX = CInt(.MeasureString("Manager:", p10, Me.Width).Width + 14)
            .DrawString("Code:", p10, foreBrushTouchscreen, 10, 58)
            If Not Globals.gCore.CurrentGroup Is Nothing Then
                .DrawString(Globals.gCore.CurrentGroup.Code, p10b, foreBrushTouchscreen, sAdjustX, 58)
            End If
            .DrawString("Manager:", p10, foreBrushTouchscreen, 10, 81)
            If Not Globals.gCore.CurrentGroup Is Nothing Then
                .DrawString(Globals.gCore.CurrentGroup.ManagerName, p10b, foreBrushTouchscreen, sAdjustX, 81)
            End If
        End With
        fontTitle.Dispose()
        shadowBrush.Dispose()
        foreBrush.Dispose()
        p10b.Dispose()
        p10.Dispose()
        foreBrushTouchscreen.Dispose()


    End Sub
    ''' <summary>
    ''' Opens the group editor with the current values and copies the results back only when it
    ''' returns OK. The in-memory group is updated before anything is saved, so a failed save leaves
    ''' the edited values in memory.
    ''' </summary>
    Private Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnChange.Click
        Dim f As New frmChangeGroupInfo(Globals.gCore.CurrentClient.ClientID, True, Globals.gCore.CurrentGroup.ID)
        Dim sError As String = ""

        f.LoadForm(Globals.gCore.CurrentGroup.Name, Globals.gCore.CurrentGroup.GroupTypeText, Globals.gCore.CurrentGroup.Code, Globals.gCore.CurrentGroup.ManagerName, Globals.gCore.CurrentGroup.CostCenterID, Globals.gCore.CurrentGroup.ACHAccountID)
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Computed before the fields are overwritten. A change to the code alone also counts,
            ' so SavedGroupNameChange is raised for code edits too.
            Dim bNameChanged As Boolean = Globals.gCore.CurrentGroup.Name <> f.GroupName Or _
                Globals.gCore.CurrentGroup.Code <> f.GroupCode
            Globals.gCore.CurrentGroup.Name = f.GroupName
            Globals.gCore.CurrentGroup.Code = f.GroupCode
            Globals.gCore.CurrentGroup.CostCenterID = f.CostCenterID
            Globals.gCore.CurrentGroup.ACHAccountID = f.ACHBankAccountID
            ' If the dialog returns no group type, the existing Type and GroupTypeText are kept.
            If f.GroupType IsNot Nothing Then
                Globals.gCore.CurrentGroup.Type = CType(f.GroupType.Value, Integer)
                Globals.gCore.CurrentGroup.GroupTypeText = f.GroupType.Text
            End If
            Globals.gCore.CurrentGroup.EmployeeAssignments = f.EmployeeAssignments
            If Globals.gCore.CurrentGroup.EmployeeAssignments IsNot Nothing Then
                ' Employee assignments are saved before the group. If that save fails, the group
                ' itself is not saved and the header is not refreshed.
                If Not Globals.gCore.CurrentGroup.EmployeeAssignments.Save(Globals.gCore.CurrentGroup.ID, sError) Then
                    MsgBox("An error occurred while saving the group.  The error was:  " + sError, MsgBoxStyle.Exclamation, "Save Error")
                    Exit Sub
                End If
                ' The manager shown in the header comes from the saved assignments, so it is
                ' refreshed only when assignments were returned.
                Globals.gCore.CurrentGroup.ManagerID = Globals.gCore.CurrentGroup.EmployeeAssignments.Manager.EmployeeID
                Globals.gCore.CurrentGroup.ManagerName = Globals.gCore.CurrentGroup.EmployeeAssignments.Manager.EmployeeName
            End If
            ' If the group save fails, the method leaves silently: no event is raised and no
            ' repaint happens.
            If Not Globals.gCore.CurrentGroup.Save(sError) Then Exit Sub
            If bNameChanged Then
                RaiseEvent SavedGroupNameChange(Globals.gCore.CurrentGroup)
            End If
            pnlMain.Refresh()
        End If
    End Sub

    Private Sub fUL_UnitDoubleClicked() Handles fUL.UnitDoubleClicked
        Call OpenAccountDashboard()
    End Sub
    ''' <summary>
    ''' Before switching dashboards, a unit list in Normal mode is toggled to its other mode by
    ''' clicking its mode button, unless the client tracks unit maintenance. Any error is shown to
    ''' the user and the switch does not happen.
    ''' </summary>
    Public Sub OpenAccountDashboard()
        Try
            If fUL IsNot Nothing AndAlso (fUL.Mode = Enums.PlatMapModes.Normal And Not gCore.CurrentClient.TrackUnitMaintenance) Then
                fUL.bbiMode.PerformClick()
            End If
            Dim x = fUL.ToggleState
            Globals.fMain.uAdmin.OpenAccountDashboardFromAdmin()
        Catch ex As Exception
            MsgBox("An error occurred while opening the Account Dashboard.  The error was:  " + ex.Message, MsgBoxStyle.Exclamation, "Dashboard Loading Error")
        End Try
    End Sub
    Private Sub fUL_UnitSelected() Handles fUL.UnitSelected
    End Sub

    ''' <summary>
    ''' Claims the selection source only if it is free, reloads every toolbox except the unit list
    ''' and owner accounts, and then releases the claim. A change raised while another source holds
    ''' the claim does not trigger a reload.
    ''' </summary>
    Private Sub fOA_SelectedUnitAccountChanged() Handles fOA.SelectedUnitAccountChanged
        If mSelectEventSource = SelectEventSources.None Then
            mSelectEventSource = SelectEventSources.OwnerAccount
        End If

        If mSelectEventSource = SelectEventSources.OwnerAccount Then
            ' With these arguments LoadThreadedToolboxes skips the unit list and owner accounts,
            ' and the six remaining loaders run.
            LoadToolboxesTHREADSAFE(False, False, True, False, False)
        End If

        If mSelectEventSource = SelectEventSources.OwnerAccount Then
            mSelectEventSource = SelectEventSources.None
        End If
    End Sub

    ''' <summary>
    ''' Any contact edit reloads the whole dashboard through LoadForm, including the role checks.
    ''' </summary>
    Private Sub fC_RecordChanged(ByRef c As CommonClasses.Contact) Handles fC.RecordChanged
        LoadForm()
    End Sub
    ''' <summary>
    ''' Starts a load only when no worker exists or the last one has finished; a call made while a
    ''' load is running is dropped. The arguments travel to DoWork in parameter order inside an
    ''' object array. Of the five, only LoadUnitList, SuppressEvents and bLoadOwnerAccounts change
    ''' which loaders run.
    ''' </summary>
    Private Sub LoadToolboxesTHREADSAFE(ByVal LoadUnitList As Boolean, ByVal LoadPlatMap As Boolean, ByVal LoadOthers As Boolean, ByVal SuppressEvents As Boolean, ByVal bLoadOwnerAccounts As Boolean)

        If bwLoadToolboxes Is Nothing OrElse Not bwLoadToolboxes.IsBusy Then
            ' Assigning the WithEvents field attaches this class's DoWork and RunWorkerCompleted
            ' handlers to the new worker.
            bwLoadToolboxes = New System.ComponentModel.BackgroundWorker
            bwLoadToolboxes.RunWorkerAsync(New Object() {LoadUnitList, LoadPlatMap, LoadOthers, SuppressEvents, bLoadOwnerAccounts})
            ' ShowDialog blocks this method until the completion handler closes the status form.
            ' RunWorkerCompleted is delivered through the UI message loop that the dialog is
            ' running, so fStatus is always assigned before it is closed. LoadViewersForUnit
            ' therefore runs only after the load has finished.
            fStatus = New Common_Objects.frmStatus("Loading Account Dashboard.", True, False, False)
            fStatus.ShowDialog()
            Globals.fMain.LoadViewersForUnit()
        End If
    End Sub

    Private fStatus As Common_Objects.frmStatus
    ''' <summary>
    ''' Runs on the worker thread and unpacks the arguments by index, in the order they were packed.
    ''' </summary>
    Private Sub bwLoadToolboxes_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadToolboxes.DoWork
        Call LoadThreadedToolboxes(e.Argument(0), e.Argument(1), e.Argument(2), e.Argument(3), e.Argument(4))
    End Sub

    ''' <summary>
    ''' Any exception rethrown by a loader arrives here in e.Error, after the status dialog is
    ''' closed, and is shown to the user.
    ''' </summary>
    Private Sub bwLoadToolboxes_WorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadToolboxes.RunWorkerCompleted
        If fStatus IsNot Nothing Then
            fStatus.Close()
        End If
        If e.Error IsNot Nothing Then
            MsgBox("An error occurred while loading the Account Dashboard.  The error was:  " + e.Error.Message, MsgBoxStyle.Exclamation, "Dashboard Loading Error")
        End If
    End Sub
    ''' <summary>
    ''' A panel matches when the given title starts with the panel's trimmed caption, ignoring case;
    ''' "Owner Accounts" also matches a panel captioned "Tenant Accounts". The first match decides:
    ''' Visible and AutoHide return True, Hidden returns False. A title that matches no panel
    ''' returns False, so the loader skips its form.
    ''' </summary>
    Private Function CheckToolboxVisible(ByVal title As String) As Boolean
        For Each dp As DevExpress.XtraBars.Docking.DockPanel In dockman.Panels
            If title.Trim.ToLower.StartsWith(dp.Text.Trim.ToLower) Or (title.Trim = "Owner Accounts" And dp.Text.Trim = "Tenant Accounts") Then
                Return (dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden)
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Runs on the worker thread. The unit list loads first, then owner accounts, and reports last;
    ''' each loader marshals itself onto its form's thread, so they run one after another.
    ''' </summary>
    Private Sub LoadThreadedToolboxes(ByVal LoadUnitList As Boolean, ByVal LoadPlatMap As Boolean, ByVal LoadOthers As Boolean, ByVal SupressEvents As Boolean, ByVal bLoadOwnerAccounts As Boolean)
        If LoadUnitList Then
            Call LoadToolbox_UnitListTHREADSAFE(SupressEvents)
        End If

        If bLoadOwnerAccounts Then
            Call LoadToolbox_OwnerAccountTHREADSAFE()
        End If

        Call LoadToolbox_TransactionAccountsTHREADSAFE()
        Call LoadToolbox_ContactsTHREADSAFE()
        Call LoadToolbox_ACHTHREADSAFE()
        Call LoadToolbox_NotesTHREADSAFE()
        Call LoadToolbox_DocumentsTHREADSAFE()

        Call LoadToolbox_ReportsTHREADSAFE()

    End Sub
    ''' <summary>
    ''' Every loader follows this pattern. Off the UI thread it calls Invoke with a delegate to
    ''' itself, which blocks until the second, on-thread call returns; that call does the work only
    ''' if the panel is visible. An exception is logged as a fault and rethrown, and through Invoke
    ''' it reaches the worker and then e.Error. A marshalled call logs an enter and a timing for
    ''' both the outer and the inner pass.
    ''' </summary>
    Private Sub LoadToolbox_UnitListTHREADSAFE(ByVal bLoadForm As Boolean)
        Dim f As DELLoadToolbox_UnitList
        ' The Boolean parameter type is given so reflection finds this overload for the timing
        ' logger.
        Dim method As System.Reflection.MethodBase = GetType(ucRentalGrp).GetMethod("LoadToolbox_UnitListTHREADSAFE", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, {GetType(Boolean)}, Nothing)
        Dim s As Stopwatch = Stopwatch.StartNew


        LoggingService.MethodTimeLogger.Enter(method, "Rental Group Dashboard.Unit List", New Object() {bLoadForm}, True)
        Try
            If fUL.InvokeRequired Then
                f = New DELLoadToolbox_UnitList(AddressOf LoadToolbox_UnitListTHREADSAFE)
                fUL.Invoke(f, New Object() {bLoadForm})
            Else
                If CheckToolboxVisible(fUL.Text) Then
                    ' The data management mode button is hidden on every load of this dashboard,
                    ' whether or not the form itself is reloaded.
                    fUL.bbiDataManagementMode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    If bLoadForm Then
                        fUL.LoadForm()
                    End If
                    ' The unit is selected even when bLoadForm is False, as in the
                    ' owner-account-triggered reloads.
                    fUL.SelectUnit(False)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(method, s.ElapsedMilliseconds, "Rental Group Dashboard.Unit List")
        End Try
    End Sub
    Private Sub LoadToolbox_ReportsTHREADSAFE()
        Dim f As DELLoadToolbox_Reports
        Dim method As System.Reflection.MethodBase = GetType(ucRentalGrp).GetMethod("LoadToolbox_ReportsTHREADSAFE", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, {}, Nothing)
        Dim s As Stopwatch = Stopwatch.StartNew


        LoggingService.MethodTimeLogger.Enter(method, "Rental Group Dashboard.Reporting", True)
        Try
            If frpt.InvokeRequired Then
                f = New DELLoadToolbox_Reports(AddressOf LoadToolbox_ReportsTHREADSAFE)
                frpt.Invoke(f)
            Else
                ' Client detail is loaded only while the Reporting panel is shown.
                If CheckToolboxVisible(frpt.Text) Then
                    frpt.LoadClientDetail()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(method, s.ElapsedMilliseconds, "Rental Group Dashboard.Reporting")
        End Try
    End Sub
    Private Sub LoadToolbox_OwnerAccountTHREADSAFE()
        Dim f As DELLoadToolbox_OwnerAccount
        Dim method As System.Reflection.MethodBase = GetType(ucRentalGrp).GetMethod("LoadToolbox_OwnerAccountTHREADSAFE", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, {}, Nothing)
        Dim s As Stopwatch = Stopwatch.StartNew

        LoggingService.MethodTimeLogger.Enter(method, "Rental Group Dashboard.Owner Accounts", True)
        Try
            If fOA.InvokeRequired Then
                f = New DELLoadToolbox_OwnerAccount(AddressOf LoadToolbox_OwnerAccountTHREADSAFE)
                fOA.Invoke(f)
            Else
                ' The owner accounts lookup also accepts a panel captioned "Tenant Accounts".
                If CheckToolboxVisible(fOA.Text) Then
                    fOA.SelectUnit()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(method, s.ElapsedMilliseconds, "Rental Group Dashboard.Owner Accounts")
        End Try
    End Sub

    Private Sub LoadToolbox_TransactionAccountsTHREADSAFE()
        Dim method As System.Reflection.MethodBase = GetType(ucRentalGrp).GetMethod("LoadToolbox_TransactionAccountsTHREADSAFE", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, {}, Nothing)
        Dim s As Stopwatch = Stopwatch.StartNew


        LoggingService.MethodTimeLogger.Enter(method, "Rental Group Dashboard.Accounting Summary", True)

        Try
            ' When gCaliberExpress is True, fUATA is Nothing and the loader does nothing apart
            ' from its timing log.
            If Not gCaliberExpress Then
                Dim f As DELLoadToolbox_TransactionAccounts
                If fUATA.InvokeRequired Then
                    f = New DELLoadToolbox_TransactionAccounts(AddressOf LoadToolbox_TransactionAccountsTHREADSAFE)
                    fUATA.Invoke(f)
                Else
                    If CheckToolboxVisible(fUATA.Text) Then
                        fUATA.SelectUnitAccount()
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(method, s.ElapsedMilliseconds, "Rental Group Dashboard.Accounting Summary")
        End Try
    End Sub
    Private Sub LoadToolbox_ContactsTHREADSAFE()
        Dim method As System.Reflection.MethodBase = GetType(ucRentalGrp).GetMethod("LoadToolbox_ContactsTHREADSAFE", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, {}, Nothing)
        Dim s As Stopwatch = Stopwatch.StartNew


        LoggingService.MethodTimeLogger.Enter(method, "Rental Group Dashboard.Contacts", True)
        Dim f As DELLoadToolbox_Contacts
        Try
            If fC.InvokeRequired Then
                f = New DELLoadToolbox_Contacts(AddressOf LoadToolbox_ContactsTHREADSAFE)
                fC.Invoke(f)
            Else
                ' Contacts follow the selected unit account rather than reloading the whole list.
                If CheckToolboxVisible(fC.Text) Then
                    fC.SelectUnitAccount()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(method, s.ElapsedMilliseconds, "Rental Group Dashboard.Contacts")
        End Try
    End Sub
    Private Sub LoadToolbox_ACHTHREADSAFE()
        Dim method As System.Reflection.MethodBase = GetType(ucRentalGrp).GetMethod("LoadToolbox_ACHTHREADSAFE", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, {}, Nothing)
        Dim s As Stopwatch = Stopwatch.StartNew


        LoggingService.MethodTimeLogger.Enter(method, "Rental Group Dashboard.ACH Definitions", True)
        Dim f As DELLoadToolbox_ACH
        Try
            ' Both flags are checked because fACH exists only when neither is set.
            If Not mHideHomeOwnerACH AndAlso Not gCaliberExpress Then
                If fACH.InvokeRequired Then
                    f = New DELLoadToolbox_ACH(AddressOf LoadToolbox_ACHTHREADSAFE)
                    fACH.Invoke(f)
                Else
                    If CheckToolboxVisible(fACH.Text) Then
                        fACH.SelectUnitAccount(True)
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(method, s.ElapsedMilliseconds, "Rental Group Dashboard.ACH Definitions")
        End Try
    End Sub
    Private Sub LoadToolbox_NotesTHREADSAFE()
        Dim f As DELLoadToolbox_Notes
        Dim method As System.Reflection.MethodBase = GetType(ucRentalGrp).GetMethod("LoadToolbox_NotesTHREADSAFE", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, {}, Nothing)
        Dim s As Stopwatch = Stopwatch.StartNew


        LoggingService.MethodTimeLogger.Enter(method, "Rental Group Dashboard.Notes", True)
        Try
            If fN.InvokeRequired Then
                f = New DELLoadToolbox_Notes(AddressOf LoadToolbox_NotesTHREADSAFE)
                fN.Invoke(f)
            Else
                ' The Notes panel is found by fN.Text, while ucAccount_Load finds it by the
                ' literal caption "Notes"; both must stay the same.
                If CheckToolboxVisible(fN.Text) Then
                    fN.LoadForm(True, True)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(method, s.ElapsedMilliseconds, "Rental Group Dashboard.Notes")
        End Try
    End Sub
    ''' <summary>
    ''' Filter changes in the notes form are saved as soon as they happen.
    ''' </summary>
    Private Sub fN_FiltersChanged() Handles fN.FiltersChanged
        fN.SaveFilterSettings()
    End Sub
    Private Sub LoadToolbox_DocumentsTHREADSAFE()
        Dim f As DELLoadToolbox_Documents
        Dim method As System.Reflection.MethodBase = GetType(ucRentalGrp).GetMethod("LoadToolbox_DocumentsTHREADSAFE", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, {}, Nothing)
        Dim s As Stopwatch = Stopwatch.StartNew


        LoggingService.MethodTimeLogger.Enter(method, "Rental Group Dashboard.Documents", True)
        Try
            If fD.InvokeRequired Then
                f = New DELLoadToolbox_Documents(AddressOf LoadToolbox_DocumentsTHREADSAFE)
                fD.Invoke(f)
            Else
                If CheckToolboxVisible(fD.Text) Then
                    fD.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(method, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(method, s.ElapsedMilliseconds, "Rental Group Dashboard.Documents")
        End Try
    End Sub

    ''' <summary>
    ''' Converts the click point from header panel coordinates to screen coordinates, and then into
    ''' the main form's client coordinates, which is what the event handler receives.
    ''' </summary>
    Private Sub PopUpToolboxPanel(ByVal loc As System.Drawing.Point)
        RaiseEvent RaiseToolboxPanel(Enums.Dashboards.RentalAccounts, Globals.fMain.PointToClient(pnlMain.PointToScreen(loc)))
    End Sub

    ''' <summary>
    ''' A right click opens the toolbox panel, and any other button closes it; advanced search
    ''' results are hidden either way.
    ''' </summary>
    Private Sub pnlMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMain.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            PopUpToolboxPanel(e.Location)
        Else
            Call CloseToolboxPanel()
        End If
        Call EventFactory.Factory.RaiseHideAdvancedSearchResults()
    End Sub

    Private Sub CloseToolboxPanel()
        RaiseEvent CloseMasterToolboxPanel()
    End Sub

    ''' <summary>
    ''' Saving goes through the main form's save-layout menu item.
    ''' </summary>
    Private Sub tsbSave_Click(sender As Object, e As EventArgs)
        Globals.fMain.SaveLayoutToolStripMenuItem.PerformClick()
    End Sub

    Private Sub pnlMain_Resize(sender As Object, e As EventArgs) Handles pnlMain.Resize
        pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' Draws the caption twice, first in light color 1 px down and to the right, then in dark color
    ''' on top, to give it a drop shadow.
    ''' </summary>
    Private Sub ToolStrip1_Paint(sender As Object, e As PaintEventArgs)
        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75!, FontStyle.Underline), Brushes.WhiteSmoke, 64.0!, 6.0!)
        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75!, FontStyle.Underline), Brushes.DarkBlue, 63.0!, 5.0!)
    End Sub

    ''' <summary>
    ''' For each toolbox whose role property the user lacks and whose menu item is checked, the
    ''' panel is hidden and the menu item unchecked. Toolboxes that are already unchecked are left
    ''' alone.
    ''' </summary>
    Private Sub CheckRolePropertiesForToolboxes()

        If Not Globals.fMain.CheckRolePropertyForForm("Plat Map", False) AndAlso Globals.fMain.AccountPlatMapToolStripMenuItem.Checked Then
            ToggleToolbox1("Plat Map", False)
            Globals.fMain.AccountPlatMapToolStripMenuItem.Checked = False
        End If

        If Not Globals.fMain.CheckRolePropertyForForm("Unit List", False) AndAlso Globals.fMain.AccountUnitListToolStripMenuItem.Checked Then
            ToggleToolbox1("Unit List", False)
            Globals.fMain.AccountUnitListToolStripMenuItem.Checked = False
        End If

        If Not Globals.fMain.CheckRolePropertyForForm("Unit Owner Accounts", True) AndAlso Globals.fMain.OwnerAccountsToolStripMenuItem.Checked Then
            ToggleToolbox1("Owner Accounts", False)
            Globals.fMain.OwnerAccountsToolStripMenuItem.Checked = False
        End If

        If Not Globals.fMain.CheckRolePropertyForForm("Unit Accounting Summary", True) AndAlso Globals.fMain.UnitTransactionAccountsToolStripMenuItem.Checked Then
            ToggleToolbox1("Accounting Summary", False)
            Globals.fMain.UnitTransactionAccountsToolStripMenuItem.Checked = False
        End If


        If Not Globals.fMain.CheckRolePropertyForForm("Unit Contacts", False) AndAlso Globals.fMain.ContactsToolStripMenuItem1.Checked Then
            ToggleToolbox1("Contacts", False)
            Globals.fMain.ContactsToolStripMenuItem1.Checked = False
        End If

        If Not mHideHomeOwnerACH AndAlso Not Globals.fMain.CheckRolePropertyForForm("Unit ACH Definitions", True) AndAlso Globals.fMain.ACHDefinitionsToolStripMenuItem.Checked Then
            ToggleToolbox1("ACH Definitions", False)
            Globals.fMain.ACHDefinitionsToolStripMenuItem.Checked = False
        End If

        If Not Globals.fMain.CheckRolePropertyForForm("Unit Details", False) AndAlso Globals.fMain.UnitDetailsToolStripMenuItem.Checked Then
            ToggleToolbox1("Unit Details", False)
            Globals.fMain.UnitDetailsToolStripMenuItem.Checked = False
        End If

        ' The change button appears only with the Unit Info role; the Manage Unit Info role
        ' decides whether it reads CHANGE or VIEW.
        If gUsr.CheckRoleProperty("Unit Info") Then

            btnChange.Visible = True
            If gUsr.CheckRoleProperty("Manage Unit Info") Then
                btnChange.Text = "CHANGE"
            Else
                btnChange.Text = "VIEW"
            End If
        Else

            btnChange.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the first panel whose caption equals tbox exactly, or "Tenant Accounts" when
    ''' tbox is "Owner Accounts". It then calls the loader for that name, and the loader does
    ''' nothing if the panel is now hidden. Errors while changing visibility are swallowed, so the
    ''' loader still runs.
    ''' </summary>
    Public Sub ToggleToolbox1(ByVal tbox As String, ByVal bVisible As Boolean)
        Try
            Dim bFound As Boolean = False
            pnlMain.SuspendLayout()
            For Each dp As DevExpress.XtraBars.Docking.DockPanel In dockman.Panels

                If dp.Text = tbox Or (tbox = "Owner Accounts" And dp.Text = "Tenant Accounts") Then
                    If bVisible Then   'when you select the toolbox - pop up the layout
                        ' Showing a panel that is already shown leaves it as it is. A hidden panel
                        ' goes back to AutoHide if that was recorded in Tag when it was hidden,
                        ' and otherwise to Visible.
                        If dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                            Dim b As Boolean = False
                            If dp.Tag IsNot Nothing AndAlso dp.Tag = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                                b = True
                            End If
                            If b Then
                                dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
                            Else
                                dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                            End If
                        End If
                    Else
                        ' Records the current visibility before hiding. For example, hiding an
                        ' AutoHide panel stores AutoHide, so showing it later returns it to
                        ' AutoHide instead of docking it open.
                        dp.Tag = dp.Visibility
                        If dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Or
                            dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                            dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                        End If
                    End If
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        ' The match ignores case and surrounding spaces. Names without a case, such as "Plat Map"
        ' and "Unit Details", change visibility only and load nothing.
        Select Case tbox.Trim.ToLower
            Case "reporting"
                Call LoadToolbox_ReportsTHREADSAFE()
            Case "unit list"
                Call LoadToolbox_UnitListTHREADSAFE(True)
            Case "accounting summary"
                Call LoadToolbox_TransactionAccountsTHREADSAFE()
            Case "ach definitions"
                Call LoadToolbox_ACHTHREADSAFE()
            Case "contacts"
                Call LoadToolbox_ContactsTHREADSAFE()
            Case "documents"
                Call LoadToolbox_DocumentsTHREADSAFE()
            Case "notes"
                Call LoadToolbox_NotesTHREADSAFE()
            Case "owner accounts"
                Call LoadToolbox_OwnerAccountTHREADSAFE()
        End Select
        pnlMain.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Closes the floating toolbox panel whenever the dashboard is hidden, so it does not stay open
    ''' over another dashboard.
    ''' </summary>
    Private Sub ucAccount_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then
            Call CloseToolboxPanel()
        End If
        Dim b As Boolean = pnlMain.Visible
    End Sub

    ''' <summary>
    ''' Writes to the same path the constructor restores from, so the next instance opens with this
    ''' arrangement.
    ''' </summary>
    Public Sub SaveLayout()
        dockman.SaveLayoutToXml(gUserSettingsPath + "\DErntgroup.xml")
    End Sub

    Private Sub fOA_UnitDoubleClicked() Handles fOA.UnitDoubleClicked
        Call OpenAccountDashboard()
    End Sub

    ''' <summary>
    ''' Tells the main form which toolbox was closed, by its caption, so it can update its toolbox
    ''' item for this dashboard.
    ''' </summary>
    Private Sub dockman_ClosedPanel(sender As Object, e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles dockman.ClosedPanel
        Globals.fMain.SetToolboxItem(Enums.Dashboards.RentalAccounts, e.Panel.Text)
    End Sub
End Class
