' Hosts the home dashboard, a docking surface that holds a vendors form, a reports form and a
' charts control as dock panels. It restores their layout from a per-user XML file and writes it
' back in SaveLayout. LoadForm first hides the panels the user's roles may not see. It then starts
' a background worker that loads vendors, reports and charts in that order, while a modal status
' dialog blocks input. Each loader re-invokes itself on its child's thread before touching the
' child. Right clicks on the main panel ask the host to open a toolbox panel, and other clicks
' close it.
Imports System.ComponentModel
Imports DevExpress
Imports DevExpress.Skins
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports AlmeVo
Imports SharedObjects
Imports SharedObjects.SharedFunctions

Public Class ucHome
    Inherits Caliber.ucBaseDashboard
#Region "Member Variables"
    ''' <summary>
    ''' Raised on a right click with the dashboard kind and the click point converted into the main
    ''' form's client coordinates, so the listener can place its toolbox panel there.
    ''' </summary>
    Public Event RaiseToolboxPanel(ByVal dbType As Enums.Dashboards, ByVal Location As Point)
    Public Event CloseMasterToolboxPanel()
    ''' <summary>
    ''' LoadDockManager builds new vendors and reports forms before docking them, so the instances
    ''' created here are replaced when the control loads.
    ''' </summary>
    Public WithEvents fV As New frmVendors
    Public WithEvents fR As New frmReports(-1, Enums.ReportsToolboxTypes._ChartsHome)
    Public WithEvents ucCharts As ucCharts
    Private allowContextMenu As Boolean = True
    Private customContextMenu As Boolean = False
    Private ignoreClose As Integer
    Private bToolboxPanelLoaded As Boolean = False
    Private bIsToolboxLoading As Boolean = False
    Private tbMouseDown As Boolean = False
    Private dLoc As Point
    Private pLoc As Point
    ''' <summary>
    ''' Rectangle returned by the toolbox help-text helper on the last paint.
    ''' </summary>
    Private rectTools As Rectangle
    Private WithEvents fStatus As Common_Objects.frmStatus
    Private mBLoading As Boolean = False
#End Region

    Public Overrides ReadOnly Property DEDockManager As DockManager
        Get
            Return dockman
        End Get
    End Property

    ''' <summary>
    ''' ucCharts is assigned only in LoadDockManager, so this returns Nothing until the control has
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property Charts As ucCharts
        Get
            Return Me.ucCharts
        End Get
    End Property


    ''' <summary>
    ''' Subscribes to the shared vendor-saved event so that saved vendor edits reload the vendors
    ''' panel. The matching RemoveHandler in the Disposed handler stops the shared factory from
    ''' keeping a reference to this control.
    ''' </summary>
    Sub New()
        InitializeComponent()
        mBLoading = True
        Me.pnlMain.Appearance.Options.UseImage = False

        Me.pnlMain.LookAndFeel.UseDefaultLookAndFeel = True
        Me.pnlMain.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
        ' Hook up the VendorChangesSaved event handler
        AddHandler EventFactory.Factory.VendorChangesSaved, AddressOf VendorChangesSaved

        Me.pnlMain.ResumeLayout()
    End Sub

    ' Method to handle the VendorChangesSaved event
    Private Sub VendorChangesSaved()
        ' Goes through the thread-safe wrapper, so the reload runs on the vendors form's thread
        ' whichever thread raises the event.
        LoadVendors_THREADSAFE(Nothing)
    End Sub

    Private Sub ucHome_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Any failure while unsubscribing is swallowed so that disposal still completes.
        Try
            RemoveHandler EventFactory.Factory.VendorChangesSaved, AddressOf VendorChangesSaved
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Restores the layout first, then matches each restored panel by caption to one of the three
    ''' children. The matching main-menu item is checked unless the panel is hidden, so an
    ''' auto-hidden panel counts as shown.
    ''' </summary>
    Private Sub ucHome_Load(sender As Object, e As EventArgs) Handles Me.Load
        mBLoading = True
        Me.pnlMain.SuspendLayout()
        LoadDockManager()
        For Each dpanel As DockPanel In Me.dockman.Panels
            If dpanel.Text = Me.fV.Text Then
                Globals.fMain.VendorsToolStripMenuItem1.Checked = dpanel.Visibility <> DockVisibility.Hidden
            ElseIf dpanel.Text = Me.fR.Text Then
                Globals.fMain.HomeReportsToolStripMenuItem.Checked = dpanel.Visibility <> DockVisibility.Hidden
            ElseIf dpanel.Text = Me.ucCharts.Name Then
                Globals.fMain.ChartsHomeToolStripMenuItem.Checked = dpanel.Visibility <> DockVisibility.Hidden
            End If
        Next
        mBLoading = False
        Me.pnlMain.ResumeLayout()
        Globals.fMain.Focus()
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Runs in three steps: hide role-restricted panels, start the background load, then block on a
    ''' modal status dialog. ShowDialog returns when RunWorkerCompleted closes the dialog, so
    ''' callers resume after all three loaders have run.
    ''' </summary>
    Public Sub LoadForm()
        'below code prevents vendors from loading for some roles who need 'create vendor requests'
        ' but do not have 'view vendors'
        If Not gUsr.CheckRoleProperty("View Vendors") And Not gUsr.CheckRoleProperty("Manage Vendors") Then
            ' A panel is hidden only when its menu item is checked, and the check is then cleared
            ' to match. DoEvents lets the hide be processed before the load starts.
            If Globals.fMain.VendorsToolStripMenuItem1.Checked = True Then
                ToggleToolbox1("Vendors", False)
                Globals.fMain.VendorsToolStripMenuItem1.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Home Level Reports") Then
            If Globals.fMain.HomeReportsToolStripMenuItem.Checked = True Then
                ToggleToolbox1("Reporting", False)
                Globals.fMain.HomeReportsToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        ' A new worker is created on each call. Because the field is used in Handles clauses,
        ' assigning it attaches the DoWork and RunWorkerCompleted handlers to the new instance.
        bwLoadDashboard = New BackgroundWorker()
        bwLoadDashboard.RunWorkerAsync()
        fStatus = New Common_Objects.frmStatus("Loading Dashboard.", True, False, False)
        fStatus.ShowDialog()

    End Sub

    ''' <summary>
    ''' Restores the dock layout from the user's saved XML when that file exists and restores
    ''' without error. Otherwise it copies the layout embedded in the assembly under the application
    ''' name into the settings folder and restores from that copy. Restore failures are swallowed.
    ''' The three children are then docked under the captions Vendors, Reporting and Charts, which
    ''' ToggleToolbox1 and the menu sync match against.
    ''' </summary>
    Private Sub LoadDockManager()
        Dim bSuccess As Boolean = False
        If System.IO.File.Exists(gUserSettingsPath & "\DEhome.xml") Then
            Try
                dockman.RestoreLayoutFromXml(gUserSettingsPath & "\DEhome.xml")
                bSuccess = True
            Catch ex As Exception
            End Try
        End If

        If Not bSuccess Then
            Try
                Dim inFile As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(gAppName & ".DEhome.xml")
                If Not inFile Is Nothing Then
                    Dim outFile As System.IO.FileStream = New System.IO.FileStream(gUserSettingsPath & "DEhome.xml", System.IO.FileMode.Create)
                    Dim i As Integer
                    ' Copies one byte per iteration for inFile.Length bytes. The bound keeps
                    ' ReadByte from reading past the end of the stream.
                    For i = 0 To inFile.Length - 1
                        outFile.WriteByte(inFile.ReadByte())
                    Next
                    outFile.Flush()
                    outFile.Close()
                    outFile.Dispose()
                    outFile = Nothing
                    inFile.Flush()
                    inFile.Close()
                    inFile.Dispose()
                    inFile = Nothing
                    dockman.RestoreLayoutFromXml(gUserSettingsPath & "DEhome.xml")
                End If
            Catch ex As Exception
            End Try
        End If
        fV = New frmVendors()
        DockWindow(fV, DockingStyle.Left, "Vendors", True)
        fR = New frmReports(-1, Enums.ReportsToolboxTypes._ChartsHome)
        DockWindow(fR, DockingStyle.Right, "Reporting", True)
        ucCharts = New ucCharts()
        Dim dpanel As DockPanel = DockWindow(ucCharts, DockingStyle.Right, "Charts", True)
        If dpanel.Tag = Double.MinValue Then
            dpanel.Size = New Size(450, 450)
        End If

    End Sub

    ''' <summary>
    ''' Finds the first dock panel whose caption begins the charts control's name, ignoring case and
    ''' surrounding spaces. It loads the charts only when that panel is not hidden, and the loop
    ''' stops at that match either way. When called off the control's thread, it re-invokes itself
    ''' so that the search and the load run on that thread.
    ''' </summary>
    Private Sub LoadToolbox_ChartsTHREADSAFE()
        ' The logger receives this method's MethodInfo, found by name as a parameterless
        ' non-public instance method. GetMethod returns Nothing if the name string no longer
        ' matches the method.
        LoggingService.MethodTimeLogger.Enter(GetType(ucHome).GetMethod("LoadToolbox_ChartsTHREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), "Home Dashboard.Charts", True)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        ' A fault is logged and rethrown. An exception from the marshalled call comes back through
        ' Invoke to the outer call, which logs it again before it reaches the worker.
        Try
            If Me.ucCharts.InvokeRequired Then
                Dim d As New LoadCharts(AddressOf LoadToolbox_ChartsTHREADSAFE)
                Me.ucCharts.Invoke(d)
            Else
                For Each dpanel As DockPanel In Me.dockman.Panels
                    If Me.ucCharts.Name.Trim.ToLower.StartsWith(dpanel.Text.Trim.ToLower) Then
                        If dpanel.Visibility <> DockVisibility.Hidden Then
                            Me.ucCharts.LoadCharts()
                        Else
                            Exit For
                        End If
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucHome).GetMethod("LoadToolbox_ChartsTHREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ucHome).GetMethod("LoadToolbox_ChartsTHREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), sw.ElapsedMilliseconds, "Home Dashboard.Charts")
        End Try
    End Sub

    ' THREADSAFE: Checks if the If invokes are required First
    Public Sub LoadVendors_THREADSAFE(obj As Object)
        ' Because this method is public, the reflection lookup uses the overload that takes a
        ' single Object. obj is passed unchanged to the vendors form's LoadForm and is also given
        ' to Enter for logging.
        LoggingService.MethodTimeLogger.Enter(GetType(ucHome).GetMethod("LoadVendors_THREADSAFE", New Type() {GetType(Object)}), "Home Dashboard.Vendors", {obj}, True)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Try
            If Me.fV.InvokeRequired Then
                Dim d As New LoadVendors(AddressOf LoadVendors_THREADSAFE)
                ' Invoke blocks the calling worker thread until the form has loaded on its own
                ' thread, which keeps the three loads in sequence.
                Me.fV.Invoke(d, {obj})
            Else
                Me.fV.LoadForm((obj))
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucHome).GetMethod("LoadVendors_THREADSAFE", New Type() {GetType(Object)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ucHome).GetMethod("LoadVendors_THREADSAFE", New Type() {GetType(Object)}), sw.ElapsedMilliseconds, "Home Dashboard.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the other loaders, calling the reports form's LoadInitial on the form's
    ''' thread.
    ''' </summary>
    Private Sub LoadReports_THREADSAFE()
        LoggingService.MethodTimeLogger.Enter(GetType(ucHome).GetMethod("LoadReports_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), "Home Dashboard.Reporting", True)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Try
            If Me.fR.InvokeRequired Then
                Dim d As New LoadReports(AddressOf LoadReports_THREADSAFE)
                Me.fR.Invoke(d)
            Else
                Me.fR.LoadInitial()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucHome).GetMethod("LoadReports_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(ucHome).GetMethod("LoadReports_THREADSAFE", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), sw.ElapsedMilliseconds, "Home Dashboard.Reporting")
        End Try
    End Sub

#Region "DEFINED EVENT HANDLERS AND DELEGATES"
    ''' <summary>
    ''' Runs on a thread-pool thread. Because each loader hands its work to the UI thread, the
    ''' worker mainly sets the order (vendors, reports, charts) while the status dialog stays up. A
    ''' child that is Nothing is skipped.
    ''' </summary>
    Private Sub bwLoadDashboard_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadDashboard.DoWork
        If Not Me.fV Is Nothing Then LoadVendors_THREADSAFE(Nothing)
        If Not Me.fR Is Nothing Then LoadReports_THREADSAFE()
        If Not Me.ucCharts Is Nothing Then LoadToolbox_ChartsTHREADSAFE()

    End Sub
    ''' <summary>
    ''' Raised through the context captured by RunWorkerAsync, so it runs on the thread that started
    ''' the load. Closing the dialog ends the ShowDialog call in LoadForm. e.Error is not read here,
    ''' so a failed load still closes the dialog.
    ''' </summary>
    Private Sub bwLoadDashboard_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadDashboard.RunWorkerCompleted
        If Not Me.fStatus Is Nothing Then Me.fStatus.Close()
        Me.pnlMain.Refresh()
    End Sub
    ''' <summary>
    ''' These signatures match the three loaders so that each loader can pass itself to Invoke.
    ''' </summary>
    Private Delegate Sub LoadReports()
    Private Delegate Sub LoadVendors(obj As Object)
    Private Delegate Sub LoadCharts()

#End Region


    ''' <summary>
    ''' Shows or hides the first panel whose caption equals tbox exactly, and stores any non-hidden
    ''' visibility in Tag before changing it. Showing a panel restores AutoHide if that was stored,
    ''' and makes the panel fully visible otherwise. Showing also reloads the content, chosen by
    ''' name case-insensitively. For example, hiding an auto-hidden Vendors panel stores AutoHide,
    ''' so ToggleToolbox1("Vendors", True) brings it back auto-hidden and reloads vendors.
    ''' </summary>
    Public Sub ToggleToolbox1(tbox As String, bVisible As Boolean)
        Dim dpanel As DockPanel
        For Each pnl As Global.DevExpress.XtraBars.Docking.DockPanel In Me.dockman.Panels
            If pnl.Text = tbox Then
                dpanel = pnl
                If pnl.Visibility <> DockVisibility.Hidden Then pnl.Tag = pnl.Visibility
                If bVisible Then
                    If xNullFunctions.iNull(pnl.Tag, 0, True) = DockVisibility.AutoHide Then
                        pnl.Visibility = DockVisibility.AutoHide
                    Else
                        pnl.Visibility = DockVisibility.Visible
                    End If
                Else
                    pnl.Visibility = DockVisibility.Hidden
                End If
                Exit For
            End If
        Next

        If bVisible Then
            Select Case tbox.Trim.ToLower

                Case "reporting"
                    LoadReports_THREADSAFE()

                Case "vendors"
                    LoadVendors_THREADSAFE(Nothing)

                Case "charts"
                    ' dpanel stays Nothing when no caption matched, which skips the size check.
                    If Not dpanel Is Nothing Then
                        If dpanel.Tag = Double.MinValue Then
                            dpanel.Size = New Size(450, 450)
                        End If
                    End If
                    LoadToolbox_ChartsTHREADSAFE()

            End Select
        End If
    End Sub

#Region "CALIBER MAIN EVENT HANDLERS"
    ''' <summary>
    ''' A click on the empty dashboard area collapses auto-hidden panels, returns focus to the main
    ''' form and raises the shared events that hide advanced search results and auto-hide panels.
    ''' </summary>
    Private Sub pnlMain_Click(sender As Object, e As EventArgs) Handles pnlMain.Click
        HideAutoPanels()
        Globals.fMain.Focus()
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
        EventFactory.Factory.RaiseHideAutoHidePanels()
    End Sub

    ''' <summary>
    ''' Focus moves to the main form before saving. This writes the file that LoadDockManager tries
    ''' first.
    ''' </summary>
    Public Sub SaveLayout()
        Globals.fMain.Focus()
        Me.dockman.SaveLayoutToXml(gUserSettingsPath & "\DEhome.xml")
    End Sub

    ''' <summary>
    ''' A right click asks the host to open the toolbox panel at the click point, and any other
    ''' button closes it.
    ''' </summary>
    Private Sub pnlMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMain.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            PopUpToolboxPanel(e.Location)
        Else
            CloseToolboxPanel()
        End If
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
    End Sub

    Private Sub PopUpToolboxPanel(loc As Point)
        ' The point is converted from pnlMain client coordinates to screen coordinates, then into
        ' the main form's client coordinates. For example, a click at (10, 20) on a panel whose
        ' screen origin is (300, 200), with the main form's client origin at (100, 50), gives
        ' (210, 170).
        RaiseEvent RaiseToolboxPanel(Enums.Dashboards._Home, Globals.fMain.PointToClient(Me.pnlMain.PointToScreen(loc)))
    End Sub

    Private Sub CloseToolboxPanel()
        RaiseEvent CloseMasterToolboxPanel()
    End Sub

    Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        CloseToolboxPanel()
    End Sub


    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Saving goes through the main form's Save Layout menu item rather than calling SaveLayout
        ' directly.
        Globals.fMain.SaveLayoutToolStripMenuItem.PerformClick()
    End Sub

    Private Sub pnlMain_Resize(sender As Object, e As EventArgs) Handles pnlMain.Resize
        ' Repainting on resize makes the Paint handler redraw the title and help text for the new
        ' size.
        Me.pnlMain.Refresh()
    End Sub

    Private Sub ToolStrip1_Paint(sender As Object, e As Windows.Forms.PaintEventArgs)
        ' The text is drawn twice, one pixel apart, with a light copy under a dark one to form a
        ' shadow.
        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75, FontStyle.Underline), Brushes.WhiteSmoke, 64, 6)
        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75, FontStyle.Underline), Brushes.DarkBlue, 63, 5)
    End Sub

    Private Sub RadSplitPanel1_MouseClick(sender As Object, e As Windows.Forms.MouseEventArgs) Handles pnlMain.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            PopUpToolboxPanel(e.Location)
        Else
            CloseToolboxPanel()
        End If
    End Sub

    Private Sub RadSplitPanel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint
        ' Each paint marks this dashboard type as the active one in ChartsSettings, draws the
        ' title and the toolbox help text, and keeps the rectangle the helper returns.
        ChartsSettings.ActiveDashboard = Me.GetType.Name
        Dim fntMainTitle As New Font("Arial", 14, FontStyle.Underline)
        Dim brushShadow As SolidBrush
        Dim brushFore As SolidBrush
        Dim brushBack As SolidBrush
        Dim curSkin As Skins.SkinElement
        brushShadow = New SolidBrush(gDashboardShadowColor)
        brushFore = New SolidBrush(gDashboardForeColor)
        curSkin = CommonSkins.GetSkin(Me.pnlMain.LookAndFeel)(CommonSkins.SkinForm)
        brushBack = New SolidBrush(curSkin.Color.GetForeColor())

        With e.Graphics
            DashboardHelpers.DrawTitle(e.Graphics, "Home Dashboard", Nothing)

            Me.rectTools = DashboardHelpers.DrawToolboxHelpText(e.Graphics, Me.pnlMain, brushBack)
        End With
    End Sub
    
    Private Sub ucHome_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
    End Sub

    Private Sub ucHome_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' The main panel's visibility follows the control's, and hiding the dashboard also closes
        ' the host's toolbox panel.
        Me.pnlMain.Visible = Me.Visible
        If Not Me.Visible Then
            CloseToolboxPanel()
        End If
        If Me.pnlMain.Visible Then

        End If
    End Sub

    Private Sub dockman_ClosedPanel(sender As Object, e As DockPanelEventArgs) Handles dockman.ClosedPanel
        ' Reports the closed panel to the main form by its caption, the same key the menu sync in
        ' Load uses.
        Globals.fMain.SetToolboxItem(Enums.Dashboards._Home, e.Panel.Text)

    End Sub


#End Region
End Class
