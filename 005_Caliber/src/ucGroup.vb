' Shows a group dashboard: it paints the current group's type, name, code and manager on pnlMain
' and hosts tool windows for units, plat map, contacts, common areas, inspections, settings,
' lockbox settings and charts inside a DevExpress DockManager. The Load handler restores the dock
' layout from a per-user XML file, seeding that file from an embedded resource when needed, then
' creates and docks the windows. LoadForm must run after Load. It makes sure the group's units,
' common areas and plat image are loaded, then starts a background worker that fills each shown
' window on the UI thread while a modal status dialog stays open. Selection and toggle events from
' the windows are passed on to the others, and mSelectEventSource stops a passed-on selection from
' being sent back.
Imports System.IO
Imports DevExpress.XtraBars.Docking
Imports AlmeVo.xNullFunctions
Imports ControlsLib
Imports SharedObjects

Public Class ucGroup


    ''' <summary>
    ''' Holds six editable group values. Load copies them from a Group, and Save writes them back to
    ''' that same Group and saves it. Call Load with a non-null group before Save, because Save
    ''' dereferences mGroup without checking it.
    ''' </summary>
    Public Class GroupSettings
        Private mPlural As String
        Public Property Plural() As String
            Get
                Return mPlural
            End Get
            Set(ByVal Value As String)
                mPlural = Value
            End Set
        End Property
        Private mSingular As String
        Public Property Singular() As String
            Get
                Return mSingular
            End Get
            Set(ByVal Value As String)
                mSingular = Value
            End Set
        End Property
        Private mUseSMTP As Boolean
        Public Property UseSMTP() As Boolean
            Get
                Return mUseSMTP
            End Get
            Set(ByVal Value As Boolean)
                mUseSMTP = Value
            End Set
        End Property
        Private mSMTP As String
        Public Property SMTP() As String
            Get
                Return mSMTP
            End Get
            Set(ByVal Value As String)
                mSMTP = Value
            End Set
        End Property
        Private mUseGPS As String
        Public Property UseGPS() As Boolean
            Get
                Return mUseGPS
            End Get
            Set(ByVal Value As Boolean)
                mUseGPS = Value
            End Set
        End Property
        Private mTrackGPS As Boolean
        Public Property TrackGPS() As Boolean
            Get
                Return mTrackGPS
            End Get
            Set(ByVal Value As Boolean)
                mTrackGPS = Value
            End Set
        End Property
        Private mGroup As Common_Objects.Group
        ''' <summary>
        ''' The reference is kept so Save updates this same object. If grp is Nothing, the fields
        ''' keep their earlier values and mGroup becomes Nothing.
        ''' </summary>
        Public Sub Load(ByRef grp As Common_Objects.Group)
            mGroup = grp
            If mGroup IsNot Nothing Then
                mPlural = mGroup.UnitNamePlural
                mSingular = mGroup.UnitNameSingular

                mUseSMTP = mGroup.EmailCustomSMTP
                mSMTP = mGroup.EmailSMTPHost

                mUseGPS = mGroup.EnableGPS
                mTrackGPS = mGroup.TrackRoutes
            End If
        End Sub
        Public Sub Save()
            With mGroup
                .UnitNamePlural = mPlural
                .UnitNameSingular = mSingular

                .EmailCustomSMTP = mUseSMTP
                .EmailSMTPHost = mSMTP

                .EnableGPS = mUseGPS
                .TrackRoutes = mTrackGPS


                ' Group.Save fills sMsg by reference. Neither that text nor any return value is
                ' passed back to the caller of this Save.
                Dim sMsg As String = ""
                .Save(sMsg)
            End With
        End Sub


    End Class

    ''' <summary>
    ''' Exposes the designer-created dockman through the overridable DEDockManager member.
    ''' </summary>
    Public Overrides ReadOnly Property DEDockManager As DockManager
        Get
            Return dockman
        End Get
    End Property

#Region "Data"
    ''' <summary>
    ''' RaiseToolboxPanel is raised on a right-click in pnlMain, with the click point converted to
    ''' fMain client coordinates. CloseMasterToolboxPanel is raised on any other click and when this
    ''' control becomes hidden.
    ''' </summary>
    Public Event RaiseToolboxPanel(ByVal dbType As AlmeVo.Enums.Dashboards, ByVal Location As Point)
    Public Event CloseMasterToolboxPanel()


    ''' <summary>
    ''' Rebuilt on every paint with the hit rectangles of the copyable values. pnlMain_MouseMove
    ''' tests the cursor against them and stores the matched text in textToCopy for
    ''' btnCopyLabel_Click.
    ''' </summary>
    Private listDashboardLabel As New List(Of DashboardLabel)
    Private textToCopy As String
#Region "Forms"
    ''' <summary>
    ''' The tool windows stay Nothing until LoadDockManager creates them during Load. They are
    ''' declared WithEvents so the handlers below can pass selection, toggle and double-click events
    ''' between them.
    ''' </summary>
    Public WithEvents fGS As frmDXGroupSettings
    Public WithEvents fPM As frmDXPlatMap
    Public WithEvents fUL As frmUnitList
    Public WithEvents fCL As frmContactList
    Public WithEvents fCA As frmCommonAreas
    Public WithEvents fI As frmInspections
    Public WithEvents ucCharts As ucCharts
    Private WithEvents fGLBS As frmGroupLockboxSettings
#End Region

    Public ParentNode
    ''' <summary>
    ''' Units and CommonAreas are filled by AddUnits and AddCommonAreas, which append to them
    ''' without clearing them first.
    ''' </summary>
    Public Units As New ArrayList()
    Public CommonAreas As New ArrayList()
    Private bCanEditGroupInfo As Boolean = True
    Private bToolboxPanelLoaded As Boolean = False
    Private bIsToolboxLoading As Boolean = False

    Private tbMouseDown As Boolean = False
    Private dLoc As Drawing.Point
    Private pLoc As Drawing.Point
    ''' <summary>
    ''' Reassigned on each paint with the rectangle returned by
    ''' DashboardHelpers.DrawToolboxHelpText.
    ''' </summary>
    Private rectTools As Drawing.Rectangle

    ''' <summary>
    ''' Tree node of the sub-group last double-clicked on the plat map. cmnu_Clicked searches this
    ''' node's children and then moves it down to the chosen child, so repeated picks drill deeper.
    ''' </summary>
    Private ParentSubGroupNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Enum SortCol
        AccountNumber
        UnitNumber
        Address
        ParcelNumber
        OwnerLastName
        OwnerFirstName
        OccupantLastName
        OccupantFirstName
    End Enum
    ''' <summary>
    ''' True only while fUL_UnitsImported's call to LoadForm is running.
    ''' </summary>
    Private bReloadUnits As Boolean = False

    Private fStatus As Common_Objects.frmStatus

#End Region

#Region "Constructors"
    ''' <summary>
    ''' mConstructor is True only while InitializeComponent runs, so code run by the designer setup
    ''' can tell it is part of construction.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        mConstructor = True
        InitializeComponent()
        mConstructor = False
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub ucGroup_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

    End Sub

    Private mConstructor As Boolean = False

#End Region

#Region "Form Events"

    Private mBLoading As Boolean = False
    ''' <summary>
    ''' Runs once when the control loads. LoadDockManager must come first because it creates the
    ''' windows whose Text values the loop compares. Layout stays suspended and mBLoading stays True
    ''' while the main form's menu check marks are synced to the panels.
    ''' </summary>
    Private Sub ucGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        mBLoading = True
        pnlMain.SuspendLayout()


#Region "Docking Manager"
        LoadDockManager()
        ' Each restored panel is matched to its window by title. A panel counts as shown when it
        ' is not Hidden, so an AutoHide panel leaves its menu item checked. The unit list is
        ' matched by prefix because its panel title is rewritten to fUL.Text after loading. Charts
        ' is matched against ucCharts.Name.
        For Each dp As DockPanel In dockman.Panels
            If dp.Text = fGS.Text Then
                fMain.GroupInfoToolStripMenuItem.Checked = IIf(dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf dp.Text.Trim.ToLower().StartsWith("unit list") Then
                fMain.GroupUnitListToolStripMenuItem.Checked = IIf(dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf dp.Text = fPM.Text Then
                fMain.GroupPlatMapToolStripMenuItem.Checked = IIf(dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf dp.Text = fCL.Text Then
                fMain.ContactListToolStripMenuItem.Checked = IIf(dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf dp.Text = fCA.Text Then
                fMain.CommonAreasToolStripMenuItem.Checked = IIf(dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf dp.Text = fI.Text Then
                fMain.InspectionsToolStripMenuItem.Checked = IIf(dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf dp.Text = fGLBS.Text Then
                fMain.GroupLockboxSettingsToolStripMenuItem.Checked = IIf(dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf dp.Text = ucCharts.Name Then
                fMain.ChartsGroupToolStripMenuItem.Checked = IIf(dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            End If
        Next
#End Region
        mBLoading = False


        pnlMain.ResumeLayout()

        ' Gives keyboard focus back to the main form after the dashboard is built.
        fMain.Focus()
    End Sub

    ''' <summary>
    ''' Hides each role-restricted tool window whose menu item is checked when the current role
    ''' lacks the matching form property, and unchecks that item. The titles passed to
    ''' ToggleToolbox1 must match its rules: "Unit List" and "Common Area List" match by prefix, and
    ''' the others must equal the panel's text exactly.
    ''' </summary>
    Private Sub CheckRolePropertiesForToolboxes()

        If fMain.CheckRolePropertyForForm("Plat Map", True) = False Then
            If fMain.GroupPlatMapToolStripMenuItem.Checked = True Then
                ToggleToolbox1("Plat Map", False)
                fMain.GroupPlatMapToolStripMenuItem.Checked = False
            End If
        End If

        If fMain.CheckRolePropertyForForm("Unit List", True) = False Then
            If fMain.GroupUnitListToolStripMenuItem.Checked = True Then
                ToggleToolbox1("Unit List", False)
                fMain.GroupUnitListToolStripMenuItem.Checked = False
            End If
        End If

        If fMain.CheckRolePropertyForForm("Common Area List", True) = False Then
            If fMain.CommonAreasToolStripMenuItem.Checked = True Then
                ToggleToolbox1("Common Area List", False)
                fMain.CommonAreasToolStripMenuItem.Checked = False
            End If
        End If

        If fMain.CheckRolePropertyForForm("Group Contacts", True) = False Then
            If fMain.ContactListToolStripMenuItem.Checked = True Then
                ToggleToolbox1("Contact List", False)
                fMain.ContactListToolStripMenuItem.Checked = False

            End If
        End If

        If fMain.CheckRolePropertyForForm("Group Info", False) = False Then
            If fMain.GroupInfoToolStripMenuItem.Checked = True Then
                ToggleToolbox1("Group Settings", False)
                fMain.GroupInfoToolStripMenuItem.Checked = False
            End If
        End If

        If fMain.CheckRolePropertyForForm("Manage Client Posting Codes", False) = False Then
            If fMain.GroupLockboxSettingsToolStripMenuItem.Checked = True Then
                ToggleToolbox1("Group Lockbox Settings", False)
                fMain.GroupLockboxSettingsToolStripMenuItem.Checked = False
            End If
        End If

        ' The change button shows if any of the three view-level properties is granted. Its
        ' caption is CHANGE when an edit-level property is also granted and VIEW otherwise. Or,
        ' not OrElse, is used, so all three checks are evaluated.
        If gUsr.CheckRoleProperty("Group Info") Or _
            gUsr.CheckRoleProperty("Edit Groups") Or _
            gUsr.CheckRoleProperty("Add/Delete Groups") Then
            btnChange.Visible = True
            If gUsr.CheckRoleProperty("Manage Group Info") Or _
                gUsr.CheckRoleProperty("Edit Groups") Or _
                gUsr.CheckRoleProperty("Add/Delete Groups") Then
                btnChange.Text = "CHANGE"
            Else
                btnChange.Text = "VIEW"
            End If
        Else
            btnChange.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Restores the dock layout from the user's DEgroup.xml. If the file is missing or fails to
    ''' restore, it copies the embedded default layout to that path and restores from the copy. Any
    ''' failure is swallowed, leaving the designer layout in place. Afterwards it always creates the
    ''' eight windows and docks each under its title.
    ''' </summary>
    Private Sub LoadDockManager()
        Dim bLoadedFromSettings As Boolean = False

        If System.IO.File.Exists(gUserSettingsPath + "\DEgroup.xml") Then
            Try
                dockman.RestoreLayoutFromXml(gUserSettingsPath + "\DEgroup.xml")
                bLoadedFromSettings = True

            Catch ex As Exception
            End Try

        End If
        If bLoadedFromSettings = False Then
            Try
                Dim dllStream As Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName + ".DEgroup.xml")
                If dllStream IsNot Nothing Then
                    ' FileMode.Create replaces the file, so a user file that existed but failed to
                    ' restore is overwritten by the default.
                    Dim fsDest As New System.IO.FileStream(gUserSettingsPath + "\DEgroup.xml", FileMode.Create)
                    Dim i As Integer
                    ' Copies one byte per ReadByte call, Length times. This relies on the resource
                    ' stream reporting its Length.
                    For i = 0 To dllStream.Length - 1
                        fsDest.WriteByte(CType(dllStream.ReadByte(), Byte))
                    Next i
                    ' Make sure all data is written to the file and close it.
                    fsDest.Flush()
                    fsDest.Close()
                    fsDest.Dispose() : fsDest = Nothing

                    dllStream.Flush()
                    dllStream.Close()
                    dllStream.Dispose() : dllStream = Nothing

                    Try
                        dockman.RestoreLayoutFromXml(gUserSettingsPath + "\DEgroup.xml")

                    Catch ex As Exception
                    End Try
                End If

            Catch ex As Exception
            End Try

        End If
        fGLBS = New frmGroupLockboxSettings
        fGS = New frmDXGroupSettings()
        fUL = New frmUnitList(False, False, AlmeVo.Enums.Dashboards.ucGroup)
        fCA = New frmCommonAreas()
        fPM = New frmDXPlatMap()
        fCL = New frmContactList()
        fI = New frmInspections()
        ucCharts = New ucCharts()

        ' These titles are the panel texts that CheckToolboxVisible, ToggleToolbox1 and the relay
        ' handlers later match against.
        DockWindow(fGLBS, DockingStyle.Bottom, "Group Lockbox Settings", True)
        DockWindow(fGS, DockingStyle.Left, "Group Settings", True)
        DockWindow(fUL, DockingStyle.Right, "Unit List", True)
        DockWindow(fCA, DockingStyle.Right, "Common Areas", True)
        DockWindow(fPM, DockingStyle.Right, "Plat Map", True)
        DockWindow(fCL, DockingStyle.Left, "Contact List", True)
        DockWindow(fI, DockingStyle.Left, "Inspections", True)
        Dim pnl As DockPanel = DockWindow(ucCharts, DockingStyle.Right, "Charts", False)
        ' When DockWindow leaves Double.MinValue in the charts panel's Tag, the panel gets a fixed
        ' 450 by 450 size. ToggleToolbox1 repeats this check when charts is shown.
        If pnl.Tag = Double.MinValue Then
            pnl.Size = New Size(450, 450)
        End If
    End Sub

#End Region

#Region "Override Functions"
    ''' <summary>
    ''' Entry point each time the dashboard is shown for a group. It repaints the header, applies
    ''' role limits, and lazily fetches data: units and common areas only when their collections are
    ''' empty, and the plat image only when it is missing. Then it fills the tool windows in the
    ''' background.
    ''' </summary>
    Public Sub LoadForm()

        pnlMain.Refresh()
        CheckRolePropertiesForToolboxes()

        If gCore.CurrentGroup.AllUnits.Count = 0 Then
            gCore.Units.GetUnitsForGroup(gCore.CurrentGroup, "")
        End If

        If gCore.CurrentGroup.CommonAreas.Count = 0 Then
            gCore.CommonAreas.GetCommonAreasForGroup(gCore.CurrentGroup, "")
        End If

        If gCore.CurrentGroup.PlatImage Is Nothing Then
            gCore.CurrentGroup.LoadPlatImage(False)
        End If

        ' A new worker is created on each call. Because bwLoadToolboxes is a WithEvents field,
        ' assigning it moves the Handles bindings onto the new instance.
        bwLoadToolboxes = New System.ComponentModel.BackgroundWorker
        bwLoadToolboxes.RunWorkerAsync()
        fStatus = New Common_Objects.frmStatus("Loading Group Dashboard.", True, False, False)
        ' ShowDialog blocks here but keeps pumping messages. That lets the worker's Invoke calls
        ' run their loads on this UI thread. bwLoadToolboxes_WorkerCompleted closes the dialog.
        fStatus.ShowDialog()

    End Sub
#End Region

#Region "Main Load"

    ''' <summary>
    ''' Builds Unit objects from the "Units" table, taking only rows whose MLOID is 0, and reports
    ''' progress through fMain. For example, row 3 of 12 shows "(3 of 12)" and sets the bar to 3 *
    ''' 100 / 12 = 25. With no matching rows the loop never runs, so no division happens. On an
    ''' exception the status text and bar are reset and the remaining rows are skipped.
    ''' </summary>
    Private Sub AddUnits(ByRef ds As DataSet)

        Dim _unit As Common_Objects.Unit

        Try

            Dim iCount As Integer = 0
            Dim iMax As Integer = ds.Tables("Units").Select("MLOID = 0").Length
            For Each r As DataRow In ds.Tables("Units").Select("MLOID = 0")

                iCount = iCount + 1
                fMain.StatusText = "Loading " & gCore.CurrentGroup.UnitNamePlural & " (" & iCount & " of " & iMax & ")  "
                fMain.StatusBarValue = (iCount * 100) / iMax
                _unit = New Common_Objects.Unit(r, False)
                Units.Add(_unit)

            Next

        Catch ex As Exception
            fMain.StatusText = ""
            fMain.StatusBarValue = 0
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as AddUnits for every row of the "CA" table. DoEvents after each progress
    ''' update lets the status bar repaint during the loop.
    ''' </summary>
    Private Sub AddCommonAreas(ByRef ds As DataSet)

        Dim _ca As Common_Objects.CommonArea

        Try

            Dim iCount As Integer = 0
            Dim iMax As Integer = ds.Tables("CA").Rows.Count

            For Each r As DataRow In ds.Tables("CA").Rows

                iCount = iCount + 1

                fMain.StatusText = "Loading Common Areas (" & iCount & " of " & iMax & ")  "
                fMain.StatusBarValue = (iCount * 100) / iMax

                Application.DoEvents()

                _ca = New Common_Objects.CommonArea(r, False)
                CommonAreas.Add(_ca)
            Next

        Catch ex As Exception
            fMain.StatusText = ""
            fMain.StatusBarValue = 0
            Application.DoEvents()
        End Try

    End Sub


    ''' <summary>
    ''' Runs on a thread-pool thread. Each loader it calls checks InvokeRequired and re-runs itself
    ''' on the UI thread, so no control is touched from this thread.
    ''' </summary>
    Private Sub bwLoadToolboxes_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadToolboxes.DoWork

        LoadToolboxesTHREADSAFE()

    End Sub

    ''' <summary>
    ''' Closes the status dialog opened by LoadForm. Exceptions rethrown by the loaders reach this
    ''' handler in e.Error and are shown as a message box.
    ''' </summary>
    Private Sub bwLoadToolboxes_WorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadToolboxes.RunWorkerCompleted
        If fStatus IsNot Nothing Then
            fStatus.Close()
        End If
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message)
        End If
    End Sub

    ''' <summary>
    ''' Runs the same loaders as LoadToolboxesTHREADSAFE, in the same order, except for charts.
    ''' </summary>
    Private Sub LoadToolboxes()

        LoadToolbox_UnitListTHREADSAFE()
        LoadToolbox_PlatMapTHREADSAFE()
        LoadToolbox_ContactListTHREADSAFE()
        LoadToolbox_GroupSettingsTHREADSAFE()
        LoadToolbox_CommonAreasTHREADSAFE()
        LoadToolbox_InspectionsTHREADSAFE()
        LoadToolbox_GroupLockboxSettingsTHREADSAFE()
    End Sub


    ''' <summary>
    ''' Returns True if the first panel matching the title is in any state other than Hidden, and
    ''' False if it is Hidden or no panel matches. A title that starts with "unit list" (any case,
    ''' after trimming) matches any panel whose text starts that way, which covers unit list titles
    ''' that change after loading.
    ''' </summary>
    Private Function CheckToolboxVisible(ByVal title As String) As Boolean

        Dim bUseUnitList As Boolean = False
        If title.Trim.ToLower.StartsWith("unit list") Then bUseUnitList = True

        For Each dp As DevExpress.XtraBars.Docking.DockPanel In dockman.Panels
            If dp.Text = title Or (dp.Text.Trim.ToLower.StartsWith("unit list") And bUseUnitList) Then
                If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                    Return True
                Else
                    Return False
                End If
            End If
        Next

        Return False

    End Function


    ''' <summary>
    ''' Background entry for filling the windows. Each step loads its window only if that window's
    ''' panel is shown, and charts is loaded last.
    ''' </summary>
    Private Sub LoadToolboxesTHREADSAFE()
        LoadToolbox_UnitListTHREADSAFE()
        LoadToolbox_PlatMapTHREADSAFE()
        LoadToolbox_ContactListTHREADSAFE()
        LoadToolbox_GroupSettingsTHREADSAFE()
        LoadToolbox_CommonAreasTHREADSAFE()
        LoadToolbox_InspectionsTHREADSAFE()
        LoadToolbox_GroupLockboxSettingsTHREADSAFE()
        LoadToolbox_ChartsTHREADSAFE()

    End Sub

    ''' <summary>
    ''' Pattern shared by every loader: log entry, time the call, and re-invoke itself on ucCharts'
    ''' UI thread when called from another thread. On the UI thread it loads only when the panel is
    ''' shown. When a call is marshalled, the outer and inner runs both log, and the outer time
    ''' includes the wait for the UI thread.
    ''' </summary>
    Private Sub LoadToolbox_ChartsTHREADSAFE()

        ' The method is found by its name string with no parameters. If the method is renamed and
        ' this string is not updated, GetMethod returns Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(ucGroup).GetMethod("LoadToolbox_ChartsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Group Dashboard.Charts", True)

        Dim sw = Stopwatch.StartNew()

        Try
            If ucCharts.InvokeRequired Then
                Dim d As New DELLoadToolbox_Charts(AddressOf LoadToolbox_ChartsTHREADSAFE)
                ucCharts.Invoke(d)
            Else
                If CheckToolboxVisible(ucCharts.Text) = True Then
                    ucCharts.LoadCharts()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucGroup).GetMethod("LoadToolbox_ChartsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            ' The fault is logged, then rethrown so the worker reports it through
            ' RunWorkerCompleted's e.Error.
            Throw
        Finally

            sw.Stop()

            LoggingService.MethodTimeLogger.Log(GetType(ucGroup).GetMethod("LoadToolbox_ChartsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "Group Dashboard.Charts")

        End Try

    End Sub

    ''' <summary>
    ''' Shows the unit list's import and data-management buttons and sets IsLoading before loading.
    ''' It then calls SelectUnit(False) and copies fUL.Text into the unit list panel's title. Later
    ''' lookups find this panel by its "unit list" prefix, so the window's text must keep that
    ''' prefix.
    ''' </summary>
    Private Sub LoadToolbox_UnitListTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter(GetType(ucGroup).GetMethod("LoadToolbox_UnitListTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Group Dashboard.Unit List", True)

        Dim sw = Stopwatch.StartNew()

        Try

            If fUL.InvokeRequired Then
                Dim d As New DELLoadToolbox_UnitList(AddressOf LoadToolbox_UnitListTHREADSAFE)
                fUL.Invoke(d)
            Else

                If CheckToolboxVisible(fUL.Text) = True Then
                    fUL.bbiImport.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    fUL.bbiDataManagementMode.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    fUL.IsLoading = True
                    fUL.LoadForm()
                    fUL.SelectUnit(False)
                    For Each dp As DockPanel In dockman.Panels
                        If dp.Text.Trim.ToLower.StartsWith("unit list") Then
                            dp.Text = fUL.Text
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucGroup).GetMethod("LoadToolbox_UnitListTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally

            sw.Stop()

            LoggingService.MethodTimeLogger.Log(GetType(ucGroup).GetMethod("LoadToolbox_UnitListTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "Group Dashboard.Unit List")

        End Try

    End Sub

    ''' <summary>
    ''' When the plat map panel is shown, this makes the mapper button visible, loads the map and
    ''' selects the current unit on it.
    ''' </summary>
    Private Sub LoadToolbox_PlatMapTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter(GetType(ucGroup).GetMethod("LoadToolbox_PlatMapTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Group Dashboard.Plat Map", True)

        Dim sw = Stopwatch.StartNew()

        Try

            If fPM.InvokeRequired Then
                Dim d As New DELLoadToolbox_PlatMap(AddressOf LoadToolbox_PlatMapTHREADSAFE)
                fPM.Invoke(d)
            Else

                If CheckToolboxVisible(fPM.Text) = True Then
                    fPM.tsbPlatMapper.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    fPM.LoadForm()
                    fPM.SelectUnit()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucGroup).GetMethod("LoadToolbox_PlatMapTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally

            sw.Stop()

            LoggingService.MethodTimeLogger.Log(GetType(ucGroup).GetMethod("LoadToolbox_PlatMapTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "Group Dashboard.Plat Map")

        End Try

    End Sub

    ''' <summary>
    ''' When the contact list panel is shown, this sets IsLoading and then loads the form.
    ''' </summary>
    Private Sub LoadToolbox_ContactListTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter(GetType(ucGroup).GetMethod("LoadToolbox_ContactListTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Group Dashboard.Contact List", True)

        Dim sw = Stopwatch.StartNew()

        Try
            If fCL.InvokeRequired Then
                Dim d As New DELLoadToolbox_ContactList(AddressOf LoadToolbox_ContactListTHREADSAFE)
                fCL.Invoke(d)
            Else

                If CheckToolboxVisible(fCL.Text) = True Then
                    fCL.IsLoading = True
                    fCL.LoadForm()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucGroup).GetMethod("LoadToolbox_ContactListTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally

            sw.Stop()

            LoggingService.MethodTimeLogger.Log(GetType(ucGroup).GetMethod("LoadToolbox_ContactListTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "Group Dashboard.Contact List")

        End Try

    End Sub

    ''' <summary>
    ''' Loads the group settings window when its panel is shown.
    ''' </summary>
    Private Sub LoadToolbox_GroupSettingsTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter(GetType(ucGroup).GetMethod("LoadToolbox_GroupSettingsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Group Dashboard.Group Settings", True)

        Dim sw = Stopwatch.StartNew()

        Try
            If fGS.InvokeRequired Then
                Dim d As New DELLoadToolbox_GroupSettings(AddressOf LoadToolbox_GroupSettingsTHREADSAFE)
                fGS.Invoke(d)
            Else

                If CheckToolboxVisible(fGS.Text) = True Then
                    fGS.LoadForm()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucGroup).GetMethod("LoadToolbox_GroupSettingsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally

            sw.Stop()

            LoggingService.MethodTimeLogger.Log(GetType(ucGroup).GetMethod("LoadToolbox_GroupSettingsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "Group Dashboard.Group Settings")

        End Try

    End Sub

    ''' <summary>
    ''' Loads the common areas window when its panel is shown.
    ''' </summary>
    Private Sub LoadToolbox_CommonAreasTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter(GetType(ucGroup).GetMethod("LoadToolbox_CommonAreasTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Group Dashboard.Common Areas", True)

        Dim sw = Stopwatch.StartNew()

        Try
            If fCA.InvokeRequired Then
                Dim d As New DELLoadToolbox_CommonAreas(AddressOf LoadToolbox_CommonAreasTHREADSAFE)
                fCA.Invoke(d)
            Else

                If CheckToolboxVisible(fCA.Text) = True Then
                    fCA.LoadForm()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucGroup).GetMethod("LoadToolbox_CommonAreasTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally

            sw.Stop()

            LoggingService.MethodTimeLogger.Log(GetType(ucGroup).GetMethod("LoadToolbox_CommonAreasTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")

        End Try

    End Sub


    ''' <summary>
    ''' Loads the inspections window when its panel is shown.
    ''' </summary>
    Private Sub LoadToolbox_InspectionsTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter(GetType(ucGroup).GetMethod("LoadToolbox_InspectionsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Group Dashboard.Inspections", True)

        Dim sw = Stopwatch.StartNew()

        Try
            If fI.InvokeRequired Then
                Dim d As New DELLoadToolbox_Inspections(AddressOf LoadToolbox_InspectionsTHREADSAFE)
                fI.Invoke(d)
            Else

                If CheckToolboxVisible(fI.Text) = True Then
                    fI.LoadForm()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucGroup).GetMethod("LoadToolbox_InspectionsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally

            sw.Stop()

            LoggingService.MethodTimeLogger.Log(GetType(ucGroup).GetMethod("LoadToolbox_InspectionsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "Group Dashboard.Inspections")

        End Try
    End Sub

    ''' <summary>
    ''' Loads the group lockbox settings window when its panel is shown.
    ''' </summary>
    Private Sub LoadToolbox_GroupLockboxSettingsTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter(GetType(ucGroup).GetMethod("LoadToolbox_GroupLockboxSettingsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Group Dashboard.Group Lockbox Settings", True)

        Dim sw = Stopwatch.StartNew()

        Try
            If fGLBS.InvokeRequired Then
                Dim d As New DELLoadToolbox_GroupLockboxSettings(AddressOf LoadToolbox_GroupLockboxSettingsTHREADSAFE)
                fGLBS.Invoke(d)
            Else

                If CheckToolboxVisible(fGLBS.Text) = True Then
                    fGLBS.LoadForm()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(ucGroup).GetMethod("LoadToolbox_GroupLockboxSettingsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
            Throw
        Finally

            sw.Stop()

            LoggingService.MethodTimeLogger.Log(GetType(ucGroup).GetMethod("LoadToolbox_GroupLockboxSettingsTHREADSAFE", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "Group Dashboard.Group Lockbox Settings")

        End Try

    End Sub


#End Region

#Region "Context Menu"

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        ' Paste is enabled only when the clipboard holds data in the custom templates format.
        If Clipboard.GetDataObject().GetDataPresent("TelleVanCMDesktop.Templates") = True Then
            PasteToolStripMenuItem.Enabled = True
        Else
            PasteToolStripMenuItem.Enabled = False
        End If

    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click

    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click

    End Sub

#End Region

#Region "Enable/Disable/Read-Only"
    Private Sub SetFormEnable()

    End Sub

    ''' <summary>
    ''' Recursively locks the listed input control types under tp. Text boxes become read-only but
    ''' stay enabled, so their text can still be selected. Recursion only descends into Panel and
    ''' its subclasses, so children of other containers are left as they are.
    ''' </summary>
    Private Sub SetReadOnly(ByVal tp As Control)

        For Each ctl As Control In tp.Controls

            If TypeOf ctl Is TextBox Then
                DirectCast(ctl, TextBox).ReadOnly = True
            ElseIf TypeOf ctl Is Button Then
                DirectCast(ctl, Button).Enabled = False
            ElseIf TypeOf ctl Is LinkLabel Then
                DirectCast(ctl, LinkLabel).Enabled = False
            ElseIf TypeOf ctl Is CheckBox Then
                DirectCast(ctl, CheckBox).Enabled = False
            ElseIf TypeOf ctl Is RadioButton Then
                DirectCast(ctl, RadioButton).Enabled = False
            ElseIf TypeOf ctl Is NumericUpDown Then
                DirectCast(ctl, NumericUpDown).Enabled = False
            ElseIf TypeOf ctl Is ComboBox Then
                DirectCast(ctl, ComboBox).Enabled = False
            ElseIf TypeOf ctl Is Panel Then
                SetReadOnly(ctl)
            End If

        Next

    End Sub

#End Region

#Region "Button Clicks"
    ''' <summary>
    ''' Walks up the tree to build a "Client - Group - " style prefix. For a node under group G
    ''' under client C: the parent is a Group, so it recurses on G with "G - ". G's parent tag is a
    ''' Client, so the result is "C - G - ". A root node returns "" and drops str. Any parent tag
    ''' whose type name is not "Group" is cast to Client, and other types throw.
    ''' </summary>
    Private Function GetHierarchyString(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal str As String) As String

        If node.ParentNode Is Nothing Then
            Return ""

        Else


            If node.ParentNode.Tag.GetType.Name = "Group" Then
                str = GetHierarchyString(node.ParentNode, DirectCast(node.ParentNode.Tag, Common_Objects.Group).Name + " - " + str)
            Else
                str = DirectCast(node.ParentNode.Tag, Common_Objects.Client).Name + " - " + str
            End If

            Return str

        End If

    End Function
    ''' <summary>
    ''' Opens the change dialog pre-filled from the current group and applies the edits on OK.
    ''' Employee assignments are saved before the group. If they fail to save, a message is shown
    ''' and the method returns with the other edits already applied in memory but not saved. A
    ''' failed group save returns silently.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click

        Dim frmNew As New frmChangeGroupInfo(gCore.CurrentClient.ClientID, False, 0)
        Dim sMsg As String = ""

        frmNew.LoadForm( _
            gCore.CurrentGroup.Name, _
            gCore.CurrentGroup.GroupTypeText, _
            gCore.CurrentGroup.Code, _
            gCore.CurrentGroup.ManagerName, _
            gCore.CurrentGroup.CostCenterID,
            gCore.CurrentGroup.ACHAccountID)

        If frmNew.ShowDialog() = DialogResult.OK Then

            ' Computed before the group's fields are overwritten, since it compares the old name
            ' and code with the dialog's values.
            Dim bNameChanged As Boolean = gCore.CurrentGroup.Name <> frmNew.GroupName Or gCore.CurrentGroup.Code <> frmNew.GroupCode

            gCore.CurrentGroup.Name = frmNew.GroupName
            gCore.CurrentGroup.Code = frmNew.GroupCode
            gCore.CurrentGroup.CostCenterID = frmNew.CostCenterID
            gCore.CurrentGroup.ACHAccountID = frmNew.ACHBankAccountID
            If frmNew.GroupType IsNot Nothing Then
                gCore.CurrentGroup.Type = frmNew.GroupType.Value
                gCore.CurrentGroup.GroupTypeText = frmNew.GroupType.Text
            End If

            gCore.CurrentGroup.EmployeeAssignments = frmNew.EmployeeAssignments
            If gCore.CurrentGroup.EmployeeAssignments IsNot Nothing Then
                If Not gCore.CurrentGroup.EmployeeAssignments.Save(gCore.CurrentGroup.ID, sMsg) Then
                    MsgBox(sMsg, MsgBoxStyle.Exclamation, "Save Error")
                    Exit Sub
                End If
                ' When assignments are present, their Manager must be non-null. The manager shown
                ' in the header comes from it.
                gCore.CurrentGroup.ManagerID = gCore.CurrentGroup.EmployeeAssignments.Manager.EmployeeID
                gCore.CurrentGroup.ManagerName = gCore.CurrentGroup.EmployeeAssignments.Manager.EmployeeName
            End If

            If Not gCore.CurrentGroup.Save(sMsg) Then Exit Sub

            If bNameChanged Then
                ' Only name or code changes raise this event, so listeners can refresh displays of
                ' the group's name.
                RaiseEvent SavedGroupNameChange(gCore.CurrentGroup)
            End If

            pnlMain.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' The hand cursor marks the button as clickable, and leaving the button restores the default
    ''' cursor.
    ''' </summary>
    Private Sub btnChange_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.MouseEnter
        Me.Cursor = Cursors.Hand
        Cursor.Show()
    End Sub

    Private Sub btnChange_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.MouseLeave
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

#End Region

    ''' <summary>
    ''' A plain click on the dashboard background returns focus to the main form and asks for the
    ''' advanced search results and auto-hide panels to be hidden.
    ''' </summary>
    Private Sub pnlMain_Click(sender As Object, e As EventArgs) Handles pnlMain.Click
        fMain.Focus()
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
        EventFactory.Factory.RaiseHideAutoHidePanels()
    End Sub

    ''' <summary>
    ''' Draws the header on each paint and rebuilds the copyable-label list. Fonts and brush are
    ''' created per paint and disposed at the end. Rows sit at y = 45, 68 and 91. The first row's
    ''' value column is the width of the type label plus 14. For example, a 46-pixel "Group:" puts
    ''' the name at x = 60. Code and Manager share a column measured from "Manager:", so those two
    ''' values line up.
    ''' </summary>
    Private Sub pnlMain_Paint(sender As Object, e As PaintEventArgs) Handles pnlMain.Paint

        ChartsSettings.ActiveDashboard = Me.GetType().Name
        Dim font As Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Dim fontBold As Font = New Font(font, FontStyle.Bold)

        Dim skinElement As DevExpress.Skins.SkinElement = DevExpress.Skins.CommonSkins.GetSkin(pnlMain.LookAndFeel)(DevExpress.Skins.CommonSkins.SkinForm)
        Dim sb As SolidBrush = New SolidBrush(skinElement.Color.GetForeColor())

        ' Fallback text for when there is no current group, or when the group type text is empty.
        Dim sGroupTypeLabel As String = "Group"
        Dim sGroupNameLabel As String = "[group name missing]"

        listDashboardLabel.Clear()
        If gCore.CurrentGroup IsNot Nothing Then
            sGroupNameLabel = gCore.CurrentGroup.Name

            If gCore.CurrentGroup.GroupTypeText <> "" Then
                sGroupTypeLabel = gCore.CurrentGroup.GroupTypeText
            End If
        End If
        Dim iFirstColumn As Integer

        With e.Graphics
            Call DashboardHelpers.DrawTitle(e.Graphics, "Group Dashboard", Nothing)
            rectTools = DashboardHelpers.DrawToolboxHelpText(e.Graphics, pnlMain, sb)

            iFirstColumn = e.Graphics.MeasureString(sGroupTypeLabel & ":", font, Me.Width).Width + 14

            e.Graphics.DrawString(sGroupTypeLabel & ":", font, sb, 10, 45)
            e.Graphics.DrawString(sGroupNameLabel, fontBold, sb, iFirstColumn, 45)
            Dim lbl As DashboardLabel = New DashboardLabel()
            lbl.Name = sGroupNameLabel
            ' Each hit rectangle is 10 pixels wider than the text so the cursor can reach the copy
            ' button drawn at its right edge.
            lbl.Rect = New Rectangle(iFirstColumn, 45, CInt(e.Graphics.MeasureString(sGroupNameLabel, fontBold).Width + 10), CInt(e.Graphics.MeasureString(sGroupNameLabel, fontBold).Height))
            listDashboardLabel.Add(lbl)

            iFirstColumn = e.Graphics.MeasureString("Manager:", font, Me.Width).Width + 14
            e.Graphics.DrawString("Code:", font, sb, 10, 68)
            If gCore.CurrentGroup IsNot Nothing Then
                e.Graphics.DrawString(gCore.CurrentGroup.Code, fontBold, sb, iFirstColumn, 68)
                ' Empty code or manager values are drawn but get no hit rectangle, so the copy
                ' button never appears for them.
                If gCore.CurrentGroup.Code <> String.Empty Then
                    lbl = New DashboardLabel()
                    lbl.Name = gCore.CurrentGroup.Code
                    lbl.Rect = New Rectangle(iFirstColumn, 68, CInt(e.Graphics.MeasureString(gCore.CurrentGroup.Code, fontBold).Width + 10), CInt(e.Graphics.MeasureString(gCore.CurrentGroup.Code, fontBold).Height))
                    listDashboardLabel.Add(lbl)
                End If
            End If

            e.Graphics.DrawString("Manager:", font, sb, 10, 91)
            If gCore.CurrentGroup IsNot Nothing Then
                e.Graphics.DrawString(gCore.CurrentGroup.ManagerName, fontBold, sb, iFirstColumn, 91)
                If gCore.CurrentGroup.ManagerName <> String.Empty Then
                    lbl = New DashboardLabel()
                    lbl.Name = gCore.CurrentGroup.ManagerName
                    lbl.Rect = New Rectangle(iFirstColumn, 91, CInt(e.Graphics.MeasureString(gCore.CurrentGroup.ManagerName, fontBold).Width + 10), CInt(e.Graphics.MeasureString(gCore.CurrentGroup.ManagerName, fontBold).Height))
                    listDashboardLabel.Add(lbl)
                End If
            End If

        End With

        sb.Dispose()
        fontBold.Dispose()
        font.Dispose()
    End Sub

    ''' <summary>
    ''' Shows or hides the first panel matching tbox, then calls the matching loader. That loader
    ''' fills the window only if its panel is now shown. Unit List and Common Area titles match by
    ''' prefix, and all others must equal the panel text. Hiding stores the current visibility in
    ''' Tag, so a later show restores AutoHide rather than docking the panel open. Errors are shown
    ''' in a message box.
    ''' </summary>
    Public Sub ToggleToolbox1(ByVal tbox As String, ByVal bVisible As Boolean)
        Try
            Dim bPanel As DevExpress.XtraBars.Docking.DockPanel

            For Each dp As DevExpress.XtraBars.Docking.DockPanel In dockman.Panels
                If dp.Text = tbox Or (dp.Text.StartsWith("Unit List") And tbox.StartsWith("Unit List")) Or (tbox.StartsWith("Common Area") And dp.Text.StartsWith("Common Area")) Then
                    bPanel = dp
                    If bVisible Then
                        If dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                            Dim bAutoHide As Boolean = False
                            ' Tag is compared late-bound, since it holds either the DockVisibility
                            ' saved by a hide or whatever value DockWindow set.
                            If dp.Tag IsNot Nothing AndAlso dp.Tag = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                                bAutoHide = True
                            End If
                            If bAutoHide Then
                                dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
                            Else
                                dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                            End If
                        End If
                    Else
                        ' Example: hiding an AutoHide panel stores AutoHide here, so showing it
                        ' again brings it back as AutoHide.
                        dp.Tag = dp.Visibility
                        If dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Or dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                            dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                        End If
                    End If
                    Exit For
                End If
            Next

            ' A title that is exactly "unit list" hits its own case. Longer titles starting with
            ' "unit list" fall to Case Else. bPanel stays Nothing when no panel matched, which the
            ' charts case checks for.
            Select Case tbox.Trim.ToLower()
                Case "plat map"
                    LoadToolbox_PlatMapTHREADSAFE()

                Case "unit list"
                    LoadToolbox_UnitListTHREADSAFE()

                Case "common area list"
                    LoadToolbox_CommonAreasTHREADSAFE()

                Case "contact list"
                    LoadToolbox_ContactListTHREADSAFE()

                Case "group settings"
                    LoadToolbox_GroupSettingsTHREADSAFE()

                Case "inspections"
                    LoadToolbox_InspectionsTHREADSAFE()

                Case "group lockbox settings"
                    LoadToolbox_GroupLockboxSettingsTHREADSAFE()

                Case "charts"
                    If bPanel IsNot Nothing Then
                        If bPanel.Tag = Double.MinValue Then
                            bPanel.Size = New Size(450, 450)
                        End If
                    End If
                    LoadToolbox_ChartsTHREADSAFE()


                Case Else
                    If tbox.Trim.ToLower.StartsWith("unit list") Then
                        LoadToolbox_UnitListTHREADSAFE()
                    End If

            End Select

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the dashboard also closes any open toolbox popup.
    ''' </summary>
    Private Sub ucGroup_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible = False Then
            CloseToolboxPanel()
        End If

        Dim bReload As Boolean = pnlMain.Visible
    End Sub

    Public Event NewGroupSaved(ByVal grp As Common_Objects.Group)
    Public Event SavedGroupNameChange(ByVal grp As Common_Objects.Group)

    ''' <summary>
    ''' Handles the sub-group menu shown by fPM_SubGroupDoubleClicked. The Cancel item has no Group
    ''' tag, so it does nothing. The handler expands ParentSubGroupNode and finds the child whose
    ''' group ID matches the clicked item, whether that child's tag is a sub-group data row or a
    ''' Group. It selects that child in the main tree and makes it the parent for the next
    ''' drill-down.
    ''' </summary>
    Private Sub cmnu_Clicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        If TypeOf e.ClickedItem.Tag Is Common_Objects.Group And ParentSubGroupNode IsNot Nothing Then
            ParentSubGroupNode.Expanded = True
            For Each tn As DevExpress.XtraTreeList.Nodes.TreeListNode In ParentSubGroupNode.Nodes
                If TypeOf tn.Tag Is Common_Objects.DataItemObject Then
                    Dim do1 As Common_Objects.DataItemObject = DirectCast(tn.Tag, Common_Objects.DataItemObject)
                    If do1.DataItemType = Common_Objects.DataItemObject.DataItemTypes.SubGroup Then
                        If do1.MyDataRow("GroupID") = DirectCast(e.ClickedItem.Tag, Common_Objects.Group).ID Then
                            ParentSubGroupNode = tn
                            fMain.SelectedNode = tn
                            Exit For
                        End If
                    End If
                ElseIf TypeOf tn.Tag Is Common_Objects.Group Then
                    If DirectCast(tn.Tag, Common_Objects.Group).ID = DirectCast(e.ClickedItem.Tag, Common_Objects.Group).ID Then
                        ParentSubGroupNode = tn
                        fMain.SelectedNode = tn
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Expands the selected tree node and reads sg's sub-groups. It sets ParentSubGroupNode to the
    ''' child node for sg. If sg has sub-groups, a menu of them plus Cancel opens at the click point
    ''' on the plat picture. Otherwise sg's node is selected directly, which is Nothing when no
    ''' child matched.
    ''' </summary>
    Private Sub fPM_SubGroupDoubleClicked(ByRef sg As Common_Objects.Group, ByVal X As Integer, ByVal Y As Integer) Handles fPM.SubGroupDoubleClicked
        fMain.SelectedNode.Expanded = True

        Dim dsSG As New DataSet
        Dim sMsg As String = ""
        Dim subs As New ArrayList()
        Dim sSQL As String = ""

        sSQL = "EXEC GetGroupSubGroups " & iNull(sg.ID, 1, True)
        ' If the query fails, subs stays empty and the code continues down the no-sub-groups path.
        If DT.SelectFill(sSQL, "SubGroups", dsSG, sMsg) Then
            For Each r As DataRow In dsSG.Tables("SubGroups").Rows
                Dim newSG As New Common_Objects.Group
                newSG.ID = iNull(r("GroupID"), 0, True)
                newSG.Name = sNull(r("GroupName"), 0, True)
                subs.Add(newSG)
            Next
        End If
        ParentSubGroupNode = Nothing
        For Each tn As DevExpress.XtraTreeList.Nodes.TreeListNode In fMain.SelectedNode.Nodes
            If TypeOf tn.Tag Is Common_Objects.DataItemObject Then
                Dim do1 As Common_Objects.DataItemObject = DirectCast(tn.Tag, Common_Objects.DataItemObject)
                If do1.DataItemType = Common_Objects.DataItemObject.DataItemTypes.SubGroup Then
                    If do1.MyDataRow("GroupID") = sg.ID Then
                        ParentSubGroupNode = tn
                        Exit For
                    End If
                End If
            ElseIf TypeOf tn.Tag Is Common_Objects.Group Then
                If DirectCast(tn.Tag, Common_Objects.Group).ID = sg.ID Then
                    ParentSubGroupNode = tn
                    Exit For
                End If
            End If
        Next

        If subs.Count > 0 Then

            Dim cmnu As New ContextMenuStrip
            AddHandler cmnu.ItemClicked, AddressOf cmnu_Clicked
            For Each gg As Common_Objects.Group In subs
                Dim tmi As New ToolStripMenuItem
                tmi.Tag = gg
                tmi.Text = gg.Name
                cmnu.Items.Add(tmi)
            Next
            cmnu.Items.Add("Cancel")
            cmnu.Show(fPM.pbPlat, X, Y)
        Else
            fMain.SelectedNode = ParentSubGroupNode
        End If

    End Sub


    Private Sub fPM_SubGroupSelected(ByRef sg As Common_Objects.Group) Handles fPM.SubGroupSelected

    End Sub

    ''' <summary>
    ''' A unit double-clicked in the plat map, unit list or contact list opens the account
    ''' dashboard.
    ''' </summary>
    Private Sub fPM_UnitDoubleClicked() Handles fPM.UnitDoubleClicked, fUL.UnitDoubleClicked, fCL.UnitDoubleClicked
        For Each dp As DockPanel In dockman.Panels
            Dim bRemove As Boolean = False
            If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                If dp.Text = fUL.Text Then

                End If
            End If
        Next
        OpenAccountDashboard()
    End Sub

    Enum SelectEventSources
        None
        UnitList
        PlatImage
        ContactList
    End Enum
    ''' <summary>
    ''' Stops selections from bouncing between windows. The first handler sets its own source and
    ''' pushes the unit to the other shown windows. If their SelectUnit calls raise their own
    ''' UnitSelected events, those handlers see a different source and do not send the selection on.
    ''' Only the handler that set the source resets it to None.
    ''' </summary>
    Private mSelectEventSource As SelectEventSources = SelectEventSources.None

    ''' <summary>
    ''' Example: a pick on the plat map sets the source to PlatImage and calls fUL.SelectUnit(True).
    ''' Any fUL_UnitSelected that this triggers finds PlatImage, skips its own relay and leaves the
    ''' source alone. Control then returns here, which resets the source to None.
    ''' </summary>
    Private Sub fPM_UnitSelected(ByRef u As Common_Objects.Unit) Handles fPM.UnitSelected
        If mSelectEventSource = SelectEventSources.None Then
            mSelectEventSource = SelectEventSources.PlatImage
        End If


        If mSelectEventSource = SelectEventSources.PlatImage Then
            For Each dp As DockPanel In dockman.Panels

                If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then

                    If dp.Text.Trim.ToLower.StartsWith("unit list") Then
                        If fUL IsNot Nothing Then
                            fUL.SelectUnit(True)
                        End If
                    ElseIf dp.Text = fCL.Text Then
                        If fCL IsNot Nothing Then
                            fCL.SelectUnit(True)
                        End If
                    End If
                End If

            Next

        End If

        If mSelectEventSource = SelectEventSources.PlatImage Then
            mSelectEventSource = SelectEventSources.None
        End If

    End Sub

    Private Sub fUL_UnitSelected() Handles fUL.UnitSelected
        If mSelectEventSource = SelectEventSources.None Then
            mSelectEventSource = SelectEventSources.UnitList
        End If


        ' Pumps pending messages before the relay, so other handlers, including re-entrant ones,
        ' can run at this point.
        Application.DoEvents()

        If mSelectEventSource = SelectEventSources.UnitList Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                    If fPM IsNot Nothing Then

                        If dp.Text = fPM.Text And fUL IsNot Nothing Then

                            ' The plat map follows only when the selected unit belongs to the
                            ' current group. This needs at least one selected row, and the row's
                            ' Tag must be a Unit.
                            If DirectCast(fUL.dgMain.SelectedRows(0).Tag, Common_Objects.Unit).GroupID = gCore.CurrentGroup.ID Then
                                fPM.SelectUnit()
                            End If
                        ElseIf dp.Text = fCL.Text Then
                            If fCL IsNot Nothing Then

                                fCL.SelectUnit(True)
                            End If
                        End If
                    End If
                End If

            Next

        End If

        If mSelectEventSource = SelectEventSources.UnitList Then
            mSelectEventSource = SelectEventSources.None
        End If

    End Sub

    ''' <summary>
    ''' The common area selection is cleared before the source check, so it is cleared even when
    ''' this event comes from another window's relay.
    ''' </summary>
    Private Sub fCL_UnitSelected(ByRef uID As Integer) Handles fCL.UnitSelected

        If fCA IsNot Nothing Then
            fCA.SelectCommonArea(Nothing, True)
        End If

        If mSelectEventSource = SelectEventSources.None Then
            mSelectEventSource = SelectEventSources.ContactList
        End If

        If mSelectEventSource = SelectEventSources.ContactList Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then

                    If dp.Text.Trim.ToLower.StartsWith("unit list") Then
                        If fUL IsNot Nothing Then

                            fUL.SelectUnit(True)
                        End If
                    ElseIf dp.Text = fPM.Text Then
                        If fPM IsNot Nothing Then

                            fPM.SelectUnit()
                        End If


                    End If
                End If
            Next
        End If

        If mSelectEventSource = SelectEventSources.ContactList Then
            mSelectEventSource = SelectEventSources.None
        End If
    End Sub


    ''' <summary>
    ''' Passes a common area picked on the plat map to the common areas window, only when that
    ''' window's panel is shown.
    ''' </summary>
    Private Sub fPM_CommonAreaSelected(ByRef ca As Common_Objects.CommonArea) Handles fPM.CommonAreaSelected

        If fCA IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                    If fCA IsNot Nothing Then
                        If dp.Text = fCA.Text Then
                            fCA.SelectCommonArea(ca, True)
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Choosing a common area clears the current unit and the unit list's selection, then has the
    ''' plat map show the common area if its panel is shown.
    ''' </summary>
    Private Sub fCA_CommonAreaSelected(ByRef ca As Common_Objects.CommonArea) Handles fCA.CommonAreaSelected


        If fUL IsNot Nothing Then
            gCore.CurrentUnit = Nothing
            fUL.SelectUnit(True)
        End If

        If fPM IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                    If fPM IsNot Nothing Then
                        If dp.Text = fPM.Text Then
                            fPM.SelectCommonArea()
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Reruns LoadForm after an import. bReloadUnits is True for the duration of that call.
    ''' </summary>
    Private Sub fUL_UnitsImported() Handles fUL.UnitsImported
        bReloadUnits = True
        LoadForm()
        bReloadUnits = False
    End Sub

    ''' <summary>
    ''' Each toggle handler passes the new state to the other windows whose panels are not Hidden.
    ''' Each loop stops at the first panel with a matching title, whether or not that panel is
    ''' shown.
    ''' </summary>
    Private Sub fUL_ToggleStateChanged(ByVal ts As AlmeVo.Enums.ToggleStates) Handles fUL.ToggleStateChanged
        If fPM IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Text = fPM.Text Then
                    If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        fPM.ChangeToggleState(ts)
                    End If
                    Exit For
                End If
            Next
        End If

        If fCA IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Text = fCA.Text Then
                    If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        fCA.ChangeToggleState(ts)
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub fCA_ToggleStateChanged(ByVal ts As AlmeVo.Enums.ToggleStates) Handles fCA.ToggleStateChanged
        If fUL IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Text.Trim.ToLower.StartsWith("unit list") Then
                    If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        fUL.ChangeToggleState(ts)
                    End If
                    Exit For
                End If
            Next
        End If

        If fPM IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Text = fPM.Text Then
                    If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        fPM.ChangeToggleState(ts)
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub fPM_ToggleStateChanged(ByVal ts As AlmeVo.Enums.ToggleStates) Handles fPM.ToggleStateChanged
        If fUL IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Text.Trim.ToLower.StartsWith("unit list") Then
                    If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        fUL.ChangeToggleState(ts)
                    End If
                    Exit For
                End If
            Next
        End If

        If fCA IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Text = fCA.Text Then
                    If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        fCA.ChangeToggleState(ts)
                    End If
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A unit list mode change is passed to the plat map, while the common areas window only has
    ''' its selection cleared.
    ''' </summary>
    Private Sub fUL_ToggleModeChanged(ByVal mmode As AlmeVo.Enums.PlatMapModes) Handles fUL.ToggleModeChanged
        If fPM IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Text = fPM.Text Then
                    If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        fPM.ChangeToggleMode(mmode)
                    End If
                    Exit For
                End If
            Next
        End If

        If fCA IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Text = fCA.Text Then
                    If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        fCA.SelectCommonArea(Nothing, True)
                    End If
                    Exit For
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' A plat map mode change is passed only to the unit list.
    ''' </summary>
    Private Sub fPM_ToggleModeChanged(ByVal mmode As AlmeVo.Enums.PlatMapModes) Handles fPM.ToggleModeChanged

        If fUL IsNot Nothing Then
            For Each dp As DockPanel In dockman.Panels
                If dp.Text.Trim.ToLower.StartsWith("unit list") Then
                    If dp.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        fUL.ChangeToggleMode(mmode)
                    End If
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Before leaving for the account dashboard, any plat map or unit list still in Maintenance
    ''' mode is switched by clicking its mode button, when the client does not track unit
    ''' maintenance. Exceptions are swallowed, so a failure anywhere skips opening the dashboard
    ''' without any message.
    ''' </summary>
    Public Sub OpenAccountDashboard()

        Try
            If fPM IsNot Nothing Then
                If fPM.Mode = AlmeVo.Enums.PlatMapModes.Maintenance And gCore.CurrentClient.TrackUnitMaintenance = False Then
                    fPM.tsbMode.PerformClick()
                End If
            End If
            If fUL IsNot Nothing Then
                If fUL.Mode = AlmeVo.Enums.PlatMapModes.Maintenance And gCore.CurrentClient.TrackUnitMaintenance = False Then
                    fUL.bbiMode.PerformClick()
                End If
            End If
            If fPM IsNot Nothing Then
                Dim bPM As Boolean = fPM.ToggleState
            ElseIf fUL IsNot Nothing Then
                Dim bUL As Boolean = fUL.ToggleState
            End If
            fMain.uAdmin.OpenAccountDashboardFromAdmin()


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the layout to the same file LoadDockManager reads first, so the next Load restores
    ''' it.
    ''' </summary>
    Public Sub SaveLayout()
        dockman.SaveLayoutToXml(gUserSettingsPath + "\DEgroup.xml")
    End Sub


    ''' <summary>
    ''' Converts the click from pnlMain coordinates to screen coordinates and then to fMain
    ''' coordinates, because the host places the popup on fMain.
    ''' </summary>
    Private Sub pnlMain_MouseClick(sender As Object, e As MouseEventArgs) Handles pnlMain.MouseClick
        If e.Button = MouseButtons.Right Then
            PopUpToolboxPanel(e.Location)
        Else
            CloseToolboxPanel()
        End If
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
    End Sub


    Private Sub PopUpToolboxPanel(loc As Point)
        RaiseEvent RaiseToolboxPanel(AlmeVo.Enums.Dashboards.ucGroup, fMain.PointToClient(pnlMain.PointToScreen(loc)))
    End Sub

    Private Sub CloseToolboxPanel()
        RaiseEvent CloseMasterToolboxPanel()
    End Sub

    ''' <summary>
    ''' The header layout depends on the control's width, so resizing forces a repaint.
    ''' </summary>
    Private Sub pnlMain_Resize(sender As Object, e As EventArgs) Handles pnlMain.Resize
        pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' Passes the closed panel's title to fMain.SetToolboxItem for this dashboard.
    ''' </summary>
    Private Sub dockman_ClosedPanel(sender As Object, e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles dockman.ClosedPanel
        fMain.SetToolboxItem(AlmeVo.Enums.Dashboards.ucGroup, e.Panel.Text)
    End Sub

    ''' <summary>
    ''' Uses the first hit rectangle containing the cursor. The copy button goes 8 pixels left of
    ''' that rectangle's right edge and 12 pixels above it. For a rectangle at X 60, Y 45 and width
    ''' 100, the button lands at (152, 33).
    ''' </summary>
    Private Sub pnlMain_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlMain.MouseMove
        Dim inLabel As Boolean = False

        For Each lbl As DashboardLabel In listDashboardLabel
            If lbl.Rect.Contains(e.X, e.Y) Then
                btnCopyLabel.Location = New Point(lbl.Rect.X - 8 + lbl.Rect.Width, lbl.Rect.Y - 12)
                btnCopyLabel.Visible = True
                inLabel = True
                textToCopy = lbl.Name
                Exit For
            End If
        Next

        If inLabel = False Then
            btnCopyLabel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the text of the label the cursor was last over.
    ''' </summary>
    Private Sub btnCopyLabel_Click(sender As Object, e As EventArgs) Handles btnCopyLabel.Click
        My.Computer.Clipboard.SetText(textToCopy)
    End Sub

#Region "Public Subs for the dashboard Manager"
    ''' <summary>
    ''' Parameterless delegates matching the loaders, used to re-invoke each loader through
    ''' Control.Invoke.
    ''' </summary>
    Private Delegate Sub DELLoadToolbox_Charts()
    Private Delegate Sub DELLoadToolbox_UnitList()
    Private Delegate Sub DELLoadToolbox_PlatMap()
    Private Delegate Sub DELLoadToolbox_ContactList()
    Private Delegate Sub DELLoadToolbox_GroupSettings()
    Private Delegate Sub DELLoadToolbox_CommonAreas()
    Private Delegate Sub DELLoadToolbox_Inspections()
    Private Delegate Sub DELLoadToolbox_GroupLockboxSettings()
#End Region

End Class
