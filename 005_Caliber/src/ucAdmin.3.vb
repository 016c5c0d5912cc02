' Builds the administration dashboard and keeps it in step with the main window's menus.
' LoadControl restores the saved docking layout (falling back to an embedded default), then calls
' each window loader to create its tool form and dock it. Afterwards it matches every dock panel
' to a loaded form by title and copies the panel's visibility into the matching main-menu check
' mark. The forms held in fields such as fTV, fDP and fAV are shared: later properties and menu
' logic read them and null-check the ones a loader may skip. The event handlers re-raise events
' from the child dashboards as this control's own events.
Imports Common_Functions
Imports Common_Objects
Imports Caliber.Base
Imports CaliberData
Imports CaliberPrinting
Imports BelteLin
Imports APApplicationLayer
Imports CommonClasses
Imports ArcClasses
Imports CommonObjects
Imports CommonObjects.Objects.Bills
Imports CommonObjects.Objects.Customers
Imports CommonObjects.Objects.Keys
Imports CommonObjects.Objects.Vendors
Imports DevExpress.XtraEditors
Imports Caliber.TaskAgent
Imports System.IO
Imports System.Reflection
Imports AlmeVo
Imports Microsoft.Web.WebView2.Core
Imports Notes
Imports SharedObjects
Imports SharedObjects.Dashboard

Partial Public Class ucAdmin
    Inherits ucBaseDashboard

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Layout is suspended and the control disabled and hidden while panels are built; a loader
    ''' that throws escapes before Enabled, CausesValidation and ResumeLayout are restored.
    ''' </summary>
    Public Sub LoadControl()
        Me.SuspendLayout()
        Me.Enabled = False
        Me.Visible = False
        Me.CausesValidation = False
        Me.pnlMain2.SuspendLayout()

        mbLoading = True

        ' Tracks whether the user's saved layout restored, so the embedded default is only tried
        ' when the file is missing or unreadable.
        Dim bLayoutLoaded As Boolean = False
        If IO.File.Exists(Globals.gUserSettingsPath & "\DEadmin.xml") Then
            Try
                dockman.RestoreLayoutFromXml(Globals.gUserSettingsPath & "\DEadmin.xml")
                bLayoutLoaded = True
            Catch ex As Exception
            End Try
        End If
        If Not bLayoutLoaded Then
            Try
                ' The resource name is the application name plus ".DEadmin.xml"; a Nothing stream
                ' skips the fallback and keeps the default docking.
                Dim strm As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Globals.gAppName & ".DEadmin.xml")
                If Not strm Is Nothing Then
                    Dim fStream As New System.IO.FileStream(Globals.gUserSettingsPath & "DEadmin.xml", IO.FileMode.Create)
                    Dim i As Int32
                    ' Copies one byte per pass for Length bytes; a 2,000-byte resource means 2,000
                    ' ReadByte/WriteByte calls.
                    For i = 0 To strm.Length - 1
                        fStream.WriteByte(CType(strm.ReadByte(), Byte))
                    Next
                    fStream.Flush()
                    fStream.Close()
                    fStream.Dispose()
                    fStream = Nothing

                    strm.Flush()
                    strm.Close()
                    strm.Dispose()
                    strm = Nothing

                    ' The fallback restore is guarded on its own, so a bad default file still
                    ' leaves the loaders below to dock their windows.
                    Try
                        dockman.RestoreLayoutFromXml(Globals.gUserSettingsPath & "\DEadmin.xml")
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception
            End Try
        End If

        ' Each loader creates one tool form and docks it; fSearch, fAdvSearch, fV, fMV, fAlerts
        ' and fTV are always created here, which lets the title matching below read their Text
        ' without null checks.
        LoadSearchWindow()
        LoadAdvSearchWindow()
        LoadViolationsWindows()
        LoadMaintenanceWindows()

        LoadDelinquencyWindows()
        LoadArchitecturalWindows()
        LoadAlertsWindow()
        LoadInvoiceViewerWindow()
        LoadTreeViewWindow()
        LoadDepositsViewerWindow()
        LoadTaskWindow()

        ' fTasks stays Nothing when tasks are not activated, so its title is read once here
        ' instead of inside the matching loop.
        Dim _taskwindowname As String = ""
        If fTasks IsNot Nothing Then _taskwindowname = fTasks.Text

        ' Panels are gathered first and removed in a second loop so dockman.Panels is not changed
        ' while it is being enumerated.
        Dim colDockPanels As New ArrayList
        For Each dpl As DevExpress.XtraBars.Docking.DockPanel In dockman.Panels
            If dpl.Text = "Deposit Viewer" Or dpl.Text = "Deposits" Then
                colDockPanels.Add(dpl)
            End If
        Next

        For Each _dpl As DevExpress.XtraBars.Docking.DockPanel In colDockPanels
            dockman.RemovePanel(_dpl)
        Next

        ' Matches panels to forms by title and sets each menu check from visibility: anything but
        ' Hidden counts as shown, so an AutoHide Alerts panel leaves mniAlerts checked.
        For Each dpl As DevExpress.XtraBars.Docking.DockPanel In dockman.Panels
            If dpl.Text = fTV.Text Then
                Globals.fMain.DataHierarchyToolStripMenuItem.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
            ElseIf dpl.Text = fSearch.Text Then
                Globals.fMain.SearchToolStripMenuItem.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
            ElseIf dpl.Text = fAdvSearch.Text Then
                Globals.fMain.AdvancedSearchToolStripMenuItem.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
            ElseIf dpl.Text = fAlerts.Text Then
                Globals.fMain.mniAlerts.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
            ElseIf dpl.Text = fV.Text Then
                Globals.fMain.ViolationsToolStripMenuItem.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
            ElseIf dpl.Text = fMV.Text Then
                Globals.fMain.MaintenanceIssuesToolStripMenuItem.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
            ElseIf dpl.Text = _taskwindowname Then
                Globals.fMain.mniTasks.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
            Else
                ' fIV and fDV exist only outside the Express edition, so their titles are compared
                ' only then.
                If Not gCaliberExpress Then
                    If dpl.Text = fIV.Text Then
                        Globals.fMain.InvoicesToolStripMenuItem.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    ElseIf dpl.Text = fDV.Text Then
                        Globals.fMain.mniDelinquencyToolbox.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    End If
                End If
                ' fDP and fAV are created only when settings and roles allow, so each is
                ' null-checked before its title is read.
                If fDP IsNot Nothing Then
                    If dpl.Text = fDP.Text Then
                        Globals.fMain.DepositsViewerToolStripMenuItem.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    End If
                End If
                If fAV IsNot Nothing Then
                    If dpl.Text = fAV.Text Then
                        Globals.fMain.mniArchitecturalViewer.Checked = dpl.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    End If
                End If
            End If
        Next

        Me.CausesValidation = True
        Me.Enabled = True
        Me.ResumeLayout()

        ' The deposit menu items are shown only when the deposits viewer was created.
        If fDP Is Nothing Then
            Globals.fMain.DepositsViewerToolStripMenuItem.Visible = False
            Globals.fMain.DepositSlipsToolStripMenuItem.Visible = False
        Else
            Globals.fMain.DepositsViewerToolStripMenuItem.Visible = True
            Globals.fMain.DepositSlipsToolStripMenuItem.Visible = True
        End If

        If gCore.CurrentDashboard Is Nothing = False AndAlso Not gCore.CurrentDashboard.visible Then
            gCore.CurrentDashboard.visible = True
        End If
        ' Loading flags are cleared last, after menus and layout are settled.
        mbLoading = False
        Me.pnlMain2.ResumeLayout()
        Me.pnlMain2.Focus()

        bIsLoading = False

    End Sub
#End Region

#Region "Member Declares"
#End Region

    ''' <summary>
    ''' Hands the base dashboard this control's dock manager.
    ''' </summary>
    Public Overrides ReadOnly Property DEDockManager() As DevExpress.XtraBars.Docking.DockManager
        Get
            Return Me.dockman
        End Get
    End Property

#Region "mHome Functions"
    ''' <summary>
    ''' Delegates to the tree view form; before it loads this returns an empty string.
    ''' </summary>
    Public ReadOnly Property GetSelectedNodeText() As String
        Get
            If Not fTV Is Nothing Then
                Return fTV.GetSelectedNodeText
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing until the tree view form exists.
    ''' </summary>
    Public ReadOnly Property GetSelectedNodeTag() As Object
        Get
            If Not fTV Is Nothing Then
                Return fTV.GetSelectedNodeTag
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Ignored when the tree view form has not been created.
    ''' </summary>
    Public WriteOnly Property SetSelectedNodeTag() As Object
        Set(ByVal Value As Object)
            If Not fTV Is Nothing Then
                fTV.SetSelectedNodeTag = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter returns Nothing without a tree view; the setter passes straight to fTV.
    ''' </summary>
    Public Property SelectedNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Get
            If Not fTV Is Nothing Then
                Return fTV.SelectedNode
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As DevExpress.XtraTreeList.Nodes.TreeListNode)
            fTV.SelectedNode = Value
        End Set
    End Property

    ''' <summary>
    ''' With no tree view the getter falls through and yields Nothing by the language default.
    ''' </summary>
    Public ReadOnly Property RootNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Get
            If Not fTV Is Nothing Then
                Return fTV.RootNode
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Slides away this control's auto-hide panels, then asks each child dashboard that exists to
    ''' do the same for its own.
    ''' </summary>
    Public Sub HideAutoHidePanels()
        Try
            ' Only panels in AutoHide are touched; docked, floating and hidden panels keep their
            ' state.
            For Each pnl As DevExpress.XtraBars.Docking.DockPanel In Me.dockman.Panels
                If pnl.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    pnl.HideSliding()
                End If
            Next

            'mHome
            If Not mHome Is Nothing Then
                mHome.HideAutoPanels()
            End If
            'mClient
            If Not mClient Is Nothing Then
                mClient.HideAutoPanels()
            End If
            'mDiv
            If Not mDiv Is Nothing Then
                mDiv.HideAutoPanels()
            End If
            'mGroup
            If Not mGroup Is Nothing Then
                mGroup.HideAutoPanels()
            End If
            'mRentalGroup
            If Not mRentalGroup Is Nothing Then
                mRentalGroup.HideAutoPanels()
            End If
            'mAcct
            If Not mAcct Is Nothing Then
                mAcct.HideAutoPanels()
            End If
            'mCompanyGroup1
            If Not mCompanyGroup1 Is Nothing Then
                mCompanyGroup1.HideAutoPanels()
            End If
            'mCompany
            If Not mCompany Is Nothing Then
                mCompany.HideAutoPanels()
            End If
            'mCompanyClient
            If Not mCompanyClient Is Nothing Then
                mCompanyClient.HideAutoPanels()
            End If
        Catch ex As Exception
        End Try
    End Sub

#Region "Window Loaders"


    ''' <summary>
    ''' Passes _invoiceEntry to the tree view when one is set, and docks it on the left.
    ''' </summary>
    Private Sub LoadTreeViewWindow()
        If _invoiceEntry IsNot Nothing Then
            fTV = New frmDXMainTreeView(_invoiceEntry)
        Else
            fTV = New frmDXMainTreeView
        End If
        DockWindow(fTV, DevExpress.XtraBars.Docking.DockingStyle.Left, "Data Hierarchy", True)
        ' uAdmin is assigned before LoadControl, so the tree view can reach this dashboard during
        ' its own load.
        fTV.uAdmin = Me
        fTV.LoadControl()
    End Sub

    ''' <summary>
    ''' Each loader follows one logging pattern: Enter, a stopwatch, Fault and rethrow on error, and
    ''' elapsed time logged in Finally, so the time is recorded even when loading fails.
    ''' </summary>
    Private Sub LoadSearchWindow()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Search", True)
        Dim sw = Stopwatch.StartNew()

        Try
            fSearch = New frmSearch

            ' The form size is saved before docking and put back afterwards, since docking can
            ' resize the form.
            Dim sz As System.Drawing.Size = fSearch.Size
            DockWindow(fSearch, DevExpress.XtraBars.Docking.DockingStyle.Right, "Search", True)
            fSearch.Size = sz
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub
    Private Sub LoadAdvSearchWindow()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Advanced Search", True)
        Dim sw = Stopwatch.StartNew()

        Try
            fAdvSearch = New frmSearchAdvanced

            Dim sz As System.Drawing.Size = fAdvSearch.Size
            DockWindow(fAdvSearch, DevExpress.XtraBars.Docking.DockingStyle.Right, "Advanced Search", False)
            fAdvSearch.Size = sz
            ' LoadForm runs only after docking and the size restore.
            fAdvSearch.LoadForm()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Advanced Search")
        End Try
    End Sub


    Private Sub LoadAlertsWindow()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Alerts", True)
        Dim sw = Stopwatch.StartNew()

        Try
            'Docking
            LoggingService.ScopeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Alerts.Docking")
            Dim swDocking = Stopwatch.StartNew
            fAlerts = New Alerts.frmAlerts
            DockWindow(fAlerts, DevExpress.XtraBars.Docking.DockingStyle.Top, "Alerts", False)
            swDocking.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), swDocking.ElapsedMilliseconds, "Toolboxes.Alerts.Docking")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Alerts")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the task viewer only when the activation check succeeds; otherwise the Tasks menu item
    ''' is hidden and fTasks is left unset.
    ''' </summary>
    Private Sub LoadTaskWindow()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", True)
        Dim sw = Stopwatch.StartNew()

        Try
            Dim erMsg As String = ""
            Dim tasksactive As Integer = 0

            If CheckTasksActivated(tasksactive, erMsg) Then
                Dim show As Boolean = False
                ' The viewer is told to show itself only when at least one task is active; for
                ' example an active count of 3 gives show = True, 0 gives False.
                If tasksactive > 0 Then show = True

                ' Gives the viewer the current user's RefID, whether they hold the "Task Admin"
                ' role, and the brand name.
                fTasks = New Tasks.frmTaskViewer(gUsr.RefID, gUsr.CheckRoleProperty("Task Admin"), gBrandName, show)
                DockWindow(fTasks, DevExpress.XtraBars.Docking.DockingStyle.Top, "Daily Tasks", False)
            Else
                fMain.mniTasks.Visible = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    ''' <summary>
    ''' Fills active from the CheckTasksActivated procedure and returns True only when the query
    ''' reports success and nothing throws; an exception's message goes into erMsg.
    ''' </summary>
    Function CheckTasksActivated(ByRef active As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim erNo As Boolean = DT.SelectScalarInteger("EXEC [CheckTasksActivated]", active, erMsg)
            ' A False result from SelectScalarInteger makes the whole check fail, so
            ' LoadTaskWindow hides the Tasks menu.
            If erNo = False Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The invoice viewer exists only outside the Express edition; _invoiceEntry is passed whether
    ''' or not it is set.
    ''' </summary>
    Private Sub LoadInvoiceViewerWindow()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", True)
        Dim sw = Stopwatch.StartNew()

        Try
            If Not gCaliberExpress Then
                fIV = New frmInvoiceViewer(_invoiceEntry)

                DockWindow(fIV, DevExpress.XtraBars.Docking.DockingStyle.Top, "Invoice Viewer", False)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' fDP is created only when all three gates pass: not Express, deposit slips enabled in the
    ''' settings, and the user holds the "Deposits Viewer" role; LoadControl reads the result to
    ''' show or hide the deposit menus.
    ''' </summary>
    Private Sub LoadDepositsViewerWindow()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Accounting.Deposits Viewer", True)
        Dim sw = Stopwatch.StartNew()

        Try
            If Not gCaliberExpress Then
                If gDepositSettings.UseDepositSlips Then
                    If gUsr.CheckRoleProperty("Deposits Viewer", True) Then
                        fDP = New frmDepositsViewer
                        DockWindow(fDP, DevExpress.XtraBars.Docking.DockingStyle.Top, "Deposits Viewer", False)
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Deposits Viewer")
        End Try
    End Sub

    Private Sub LoadViolationsWindows()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", True)
        Dim sw = Stopwatch.StartNew()

        Try
            ' The form's Text is set to the dock caption, which LoadControl relies on when it
            ' matches panels to forms by title.
            fV = New frmDXViolationViewer
            fV.Text = "Violation Viewer"

            DockWindow(fV, DevExpress.XtraBars.Docking.DockingStyle.Top, "Violation Viewer", False)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Public, unlike the other loaders, and skipped in the Express edition, which leaves fDV
    ''' unset.
    ''' </summary>
    Public Sub LoadDelinquencyWindows()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Delinquency Viewer", True)
        Dim sw = Stopwatch.StartNew()

        Try
            If Not gCaliberExpress Then
                fDV = New frmDelinquencyViewer
                fDV.Text = "Delinquency Viewer"

                DockWindow(fDV, DevExpress.XtraBars.Docking.DockingStyle.Top, "Delinquency Viewer", False)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

    Private Sub LoadArchitecturalWindows()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer", True)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Only users with the "Manage Architectural Items" role get this viewer.
            If gUsr.CheckRoleProperty("Manage Architectural Items") = True Then
                Try
                    fAV = New frmDXArchitecturalViewer
                    fAV.Text = "Architectural Viewer"

                    ' The inner Try swallows construction or docking failures, so the outer Fault
                    ' log never sees them and fAV may be left set but undocked.
                    DockWindow(fAV, DevExpress.XtraBars.Docking.DockingStyle.Top, "Architectural Viewer", False)
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
        End Try
    End Sub

    Private Sub LoadMaintenanceWindows()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", True)
        Dim sw = Stopwatch.StartNew()

        Try
            fMV = New frmDXMaintenanceViewer
            fMV.Text = "Maintenance Viewer"

            DockWindow(fMV, DevExpress.XtraBars.Docking.DockingStyle.Top, "Maintenance Viewer", False)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' These handlers re-raise child-dashboard events as this control's own events, so listeners
    ''' need only subscribe here.
    ''' </summary>
    Private Sub mDiv_SavedDivisionNameChange(div As Common_Objects.Division) Handles mDiv.SavedDivisionNameChange
        RaiseEvent DivisionNameChanged(div)
    End Sub
    Private Sub mDiv_SavedNewDivision(newDiv As Common_Objects.Division) Handles mDiv.SavedNewDivision
        RaiseEvent DivisionSaved(newDiv)
    End Sub
    ''' <summary>
    ''' One handler serves all nine child dashboards and forwards the dashboard type and screen
    ''' location unchanged.
    ''' </summary>
    Private Sub mClient_RaiseToolboxPanel(ByVal dbType As Enums.Dashboards, ByVal Location As System.Drawing.Point) Handles mHome.RaiseToolboxPanel, mDiv.RaiseToolboxPanel, mClient.RaiseToolboxPanel, mGroup.RaiseToolboxPanel, mAcct.RaiseToolboxPanel, mRentalGroup.RaiseToolboxPanel, mCompany.RaiseToolboxPanel, mCompanyGroup1.RaiseToolboxPanel, mCompanyClient.RaiseToolboxPanel
        RaiseEvent RaiseToolboxPanel(dbType, Location)
    End Sub
    ''' <summary>
    ''' A close request from any child dashboard becomes a single CloseToolboxPanel event.
    ''' </summary>
    Private Sub uc_Client_CloseToolboxPanel() Handles mHome.CloseMasterToolboxPanel, mDiv.CloseMasterToolboxPanel, mClient.CloseMasterToolboxPanel, mGroup.CloseMasterToolboxPanel, mAcct.CloseMasterToolboxPanel, mRentalGroup.CloseMasterToolboxPanel, mCompany.CloseMasterToolboxPanel, mCompanyGroup1.CloseMasterToolboxPanel, mCompanyClient.CloseMasterToolboxPanel
        RaiseEvent CloseToolboxPanel()
    End Sub
    Private Sub mClient_SavedClientNameChange(ByVal clnt As Common_Objects.Client) Handles mClient.SavedClientNameChange
        RaiseEvent ClientNameChanged(clnt)
    End Sub
    Private Sub mClient_SavedClientTypeChange(ByVal clnt As Common_Objects.Client) Handles mClient.SavedClientTypeChange
        RaiseEvent ClientTypeChanged(clnt)
    End Sub
    Private Sub mClient_SavedNewClient(ByVal newClnt As Common_Objects.Client) Handles mClient.SavedNewClient
        RaiseEvent ClientSaved(newClnt)
    End Sub
    ''' <summary>
    ''' Renaming a group and saving a new group both raise GroupSaved, so listeners cannot tell them
    ''' apart.
    ''' </summary>
    Private Sub mGroup_SavedGroupNameChange(ByVal grp As Common_Objects.Group) Handles mGroup.SavedGroupNameChange, mGroup.NewGroupSaved
        RaiseEvent GroupSaved(grp)
    End Sub

#Region "Class Properties"

#Region "Toolboxes"

#End Region

#End Region


End Class
