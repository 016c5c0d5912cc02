' Hosts a management-client dashboard made of four docked toolbox forms: client list, contacts,
' billing matrix and accounting summary. Their dock layout is restored from a per-user XML file,
' or copied there first from an embedded resource. LoadForm stores the client ID and starts a
' background worker that calls each toolbox loader; each loader marshals itself onto its form's
' thread and loads only when its dock panel is not hidden. A modal status form stays open until
' the worker completes. Picking a client in the list sets the global current management client and
' runs LoadForm again, while main-panel clicks raise events that let the host open or close a
' toolbox popup.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Skins
Imports AlmeVo.Enums
Imports AlmeVo
Imports Common_Objects
Imports DevExpress.Utils
Public Class ucMgmtClient
    Inherits ucBaseDashboard

    ''' <summary>
    ''' Raised on right-click with this dashboard's type and the click point converted into fMain
    ''' client coordinates.
    ''' </summary>
    Public Event RaiseToolboxPanel(ByVal dbType As Dashboards, ByVal Location As Point)
    Public Event CloseMasterToolboxPanel()
    Public Event BackToParent()
    Public Enum SelectEventSources
        None = 0
        UnitList = 1
        PlatImage = 2
        ContactList = 3
        OwnerAccount = 4
    End Enum
    Private mDontSelect As Boolean = False
    ''' <summary>
    ''' Lets the base dashboard work with this control's own dock manager.
    ''' </summary>
    Public Overrides ReadOnly Property DEDockManager() As DevExpress.XtraBars.Docking.DockManager
        Get
            Return newdockman
        End Get
    End Property
    Public Property DontSelectClient() As Boolean
        Get
            DontSelectClient = mDontSelect
        End Get
        Set(ByVal Value As Boolean)
            mDontSelect = Value
        End Set
    End Property
    ''' <summary>
    ''' Client ID passed to the contacts, billing and accounting loaders; it stays 0 until LoadForm
    ''' runs.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Declared WithEvents so fcl_ClientChanged can handle the list's ClientChanged event.
    ''' </summary>
    Public WithEvents fCnts As frmDXClientContacts
    Public WithEvents fcl As frmMgmtClientListing
    Public WithEvents fblng As frmClientMgmtBilling
    Public WithEvents ftacct As frmMCBTAccounts

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SuspendLayout()
        Me.pnlMain.SuspendLayout()

        Dim bloaded As Boolean = False

        ' The user's saved layout is tried first; any restore failure leaves bloaded False so the
        ' embedded default is used instead.
        If IO.File.Exists(gUserSettingsPath & "\DECorpMgmtClient.xml") Then
            Try
                Me.newdockman.RestoreLayoutFromXml(gUserSettingsPath & "\DECorpMgmtClient.xml")
                bloaded = True
            Catch ex As Exception

            End Try
        End If

        If bloaded = False Then
            Try
                ' The default layout resource is copied to the same user path that SaveLayout
                ' writes, so later saves overwrite this seeded copy.
                Dim s As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".DEMgmtClient.xml")
                If Not s Is Nothing Then
                    Dim fStream As System.IO.FileStream = Nothing
                    Try
                        fStream = New System.IO.FileStream(gUserSettingsPath & "\DECorpMgmtClient.xml", IO.FileMode.Create)

                        Dim i As Integer = 0
                        ' Copies exactly s.Length bytes, one ReadByte per byte.
                        For i = 0 To s.Length - 1
                            fStream.WriteByte(CByte(s.ReadByte))
                        Next
                    Finally
                        ' Both streams are disposed even if copying fails, and before the restore
                        ' below opens the file.
                        If fStream IsNot Nothing Then fStream.Dispose()
                        If s IsNot Nothing Then s.Dispose()
                    End Try
                    Try
                        Me.newdockman.RestoreLayoutFromXml(gUserSettingsPath & "\DECorpMgmtClient.xml")
                    Catch ex As Exception

                    End Try
                End If
            Catch ex As Exception

            End Try
        End If


        ' The client list goes through SetPanelVisibility, while the other three forms are docked
        ' at the bottom.
        fcl = New frmMgmtClientListing
        SetPanelVisibility(Me.fcl, "Client List", False)
        fCnts = New frmDXClientContacts
        fCnts.RemoveControls()
        ' Dock captions matter: ToggleToolbox matches them exactly, and CheckToolboxVisible
        ' compares them to each form's Text by prefix.
        DockWindow(Me.fCnts, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Contacts", True)

        fblng = New frmClientMgmtBilling
        DockWindow(Me.fblng, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Billing Matrix", True)


        ftacct = New frmMCBTAccounts
        DockWindow(Me.ftacct, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Accounting Summary", True)

        Me.pnlMain.ResumeLayout()
        Me.ResumeLayout()
    End Sub


    Public Sub LoadForm(ByVal iclientid%)
        Try
            ' mClientID is set before the worker starts because every loader reads it.
            Me.mClientID = iclientid

            CheckRolePropertiesForToolboxes()

            ' The worker's DoWork ignores this argument array and always runs
            ' LoadThreadedToolboxes, which loads all four toolboxes.
            Me.LoadToolboxesTHREADSAFE(True, False, False, True)

        Catch ex As Exception
            ' This only catches failures while starting the load; exceptions inside the worker are
            ' reported in bwLoadToolboxes_WorkerCompleted.
            MsgBox("An error occurred while loading the Account Dashboard.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Dashboard Loading Error")
        End Try


    End Sub



    Private bCanEditUnitInfo As Boolean = True
    Private bToolboxPanelLoaded As Boolean = False
    Private bIsToolboxLoading As Boolean = False
    Private tbMouseDown As Boolean = False
    Private dLoc As Point
    Private pLoc As Point
    ''' <summary>
    ''' Holds the rectangle returned by DashboardHelpers.DrawToolboxHelpText on the most recent
    ''' paint.
    ''' </summary>
    Private rectTools As Rectangle
    Private mSelectEventSource As SelectEventSources = SelectEventSources.None
    Private Sub CheckRolePropertiesForToolboxes()

    End Sub

    Public Sub ToggleToolbox(ByVal tbox As String, ByVal bVisible As Boolean)



        pnlMain.SuspendLayout()

        Dim p As DevExpress.XtraBars.Docking.DockPanel
        ' Only the first panel whose caption equals tbox exactly, case included, is changed.
        For Each p In Me.newdockman.Panels
            If p.Text = tbox Then
                If p.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                    ' Stores the last non-hidden state in Tag, so hiding and then showing the
                    ' panel again brings back AutoHide instead of forcing it docked.
                    p.Tag = p.Visibility

                End If
                If bVisible = True Then
                    If iNull(p.Tag, 0, True) = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                        p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
                    Else
                        p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        p.BringToFront()
                    End If
                Else
                    p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                End If

                Exit For
            End If

        Next

        ' The reload match is trimmed and case-insensitive, unlike the caption match above. For
        ' example, "Contacts " changes no panel but still reloads contacts.
        Select Case tbox.Trim.ToLower
            Case "client list" : LoadToolbox_ClientListTHREADSAFE(True)
            Case "contacts" : LoadToolbox_ContactsTHREADSAFE()
            Case "accounting summary" : LoadToolbox_TAcctsTHREADSAFE()
            Case "billing matrix" : LoadToolbox_BillingMatrixTHREADSAFE()
        End Select


        pnlMain.ResumeLayout()
        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Writes to the path the constructor restores from, so the next dashboard instance opens with
    ''' this layout.
    ''' </summary>
    Public Sub SaveLayout()
        Me.newdockman.SaveLayoutToXml(gUserSettingsPath & "\DECorpMgmtClient.xml")
    End Sub

    Private Sub pnlMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMain.Click


        fMain.Focus()
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
        EventFactory.Factory.RaiseHideAutoHidePanels()


    End Sub


    Private Sub pnlMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint
        ' Draws only when there is no current unit account, or when it matches
        ' mFactSheetUnitAccount.
        If gCore.CurrentUnitAccount Is Nothing OrElse gCore.CurrentUnitAccount.ID = mFactSheetUnitAccount Then

            ' Guard flag: a paint that arrives while one is running returns at once.
            If bDontBotherMeImPaintingRightNow Then Exit Sub
            bDontBotherMeImPaintingRightNow = True
            Try
                Dim gridFont As New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                Dim gridHeaderFont As New Font(gridFont, FontStyle.Bold)

                Dim skinColor As SkinElement = CommonSkins.GetSkin(pnlMain.LookAndFeel)(CommonSkins.SkinForm)
                Dim foreColor As New SolidBrush(skinColor.Color.GetForeColor)

                Dim cName As String
                ' Title used when gCore.CurrentMgmtClient is Nothing.
                cName = ("[client name missing]")
                Dim clntHdrFont As New Font("Arial", 14, FontStyle.Underline)
                Dim clntHdrShadowBrush As New SolidBrush(gDashboardShadowColor)
                Dim clntHdrBrush As New SolidBrush(gDashboardForeColor)


                Dim x As Integer = 12
                Dim y As Integer = 12

                If Not gCore.CurrentMgmtClient Is Nothing Then
                    cName = gCore.CurrentMgmtClient.Name
                    If gCore.CurrentMgmtClient.ClientTypeText <> "" Then
                        Dim ctName = gCore.CurrentMgmtClient.ClientTypeText
                    End If

                    Dim poriga As Boolean = gCore.CurrentMgmtClient.IsActive
                    If gCore.CurrentMgmtClient.IsTrainingClient Then
                        ' For a training client named "North", the title becomes "North   ***
                        ' TRAINING CLIENT ***".
                        cName = cName & "   *** TRAINING CLIENT ***"
                    End If

                End If

                With e.Graphics
                    DashboardHelpers.DrawTitle(e.Graphics, cName, btnChange)


                    y = y + 26

                    ' Positions the scroll panel under the change button. A button at Y 10 with
                    ' height 24 gives y 40, then 72 after the +32 below, so pnlScroll moves to
                    ' (12, 72).
                    y = Me.btnChange.Location.Y + Me.btnChange.Height + 6

                    Me.rectTools = DashboardHelpers.DrawToolboxHelpText(e.Graphics, Me.pnlMain, foreColor)

                    y = y + 32
                    Me.pnlScroll.Location = New Point(x, y)
                End With

                ' Disposes the GDI objects made for this paint; an exception skips these and is
                ' swallowed.
                gridHeaderFont.Dispose()
                gridFont.Dispose()
                foreColor.Dispose()
                clntHdrFont.Dispose()
                clntHdrShadowBrush.Dispose()
                clntHdrBrush.Dispose()

            Catch ex As Exception

            End Try
            ' Cleared outside the Try, so a failed paint does not block later paints.
            bDontBotherMeImPaintingRightNow = False
        End If


    End Sub


    Private fStatus As frmStatus
    ''' <summary>
    ''' A fresh worker is started after each toolbox load and whenever the fact sheet form closes.
    ''' </summary>
    Private WithEvents bwLoadFS As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' True while a load requested with LoadUnitList is in progress; reset on completion.
    ''' </summary>
    Private mBLoadingUnitList As Boolean = False
    Private Sub LoadToolboxesTHREADSAFE(ByVal LoadUnitList As Boolean, ByVal LoadPlatMap As Boolean, ByVal LoadOthers As Boolean, ByVal SuppressEvents As Boolean)
        ' A new load starts only when no worker exists or the last one is idle; calls made during
        ' a load are ignored.
        If bwLoadToolboxes Is Nothing OrElse bwLoadToolboxes.IsBusy = False Then
            mBLoadingUnitList = LoadUnitList
            ' Assigning to the WithEvents field attaches the DoWork and RunWorkerCompleted
            ' handlers to the new worker.
            Me.bwLoadToolboxes = New System.ComponentModel.BackgroundWorker
            Me.bwLoadToolboxes.RunWorkerAsync(New Object() {LoadUnitList, LoadPlatMap, LoadOthers, SuppressEvents})
            Me.fStatus = New frmStatus("Loading Management Client Dashboard.", True, True, False)
            ' ShowDialog blocks this method but keeps pumping messages, so the loaders' Invoke
            ' calls can run on the UI thread. The dialog returns when the completion handler
            ' closes it.
            fStatus.ShowDialog()
            ' Runs only after the status dialog has closed, that is, after the load has finished.
            fMain.LoadViewersForUnit()
        End If
    End Sub

    Private Sub bwLoadToolboxes_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadToolboxes.DoWork
        ' Runs on the worker thread; every UI access goes through the loaders' Invoke branches.
        LoadThreadedToolboxes()

    End Sub
    Private Sub bwLoadToolboxes_WorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadToolboxes.RunWorkerCompleted

        mBLoadingUnitList = False

        ' Starts the fact sheet worker after the toolboxes are done.
        bwLoadFS = New System.ComponentModel.BackgroundWorker
        bwLoadFS.RunWorkerAsync()


        ' Closing the status form is what lets ShowDialog in LoadToolboxesTHREADSAFE return.
        If Not fStatus Is Nothing Then fStatus.Close()

        ' e.Error holds the first exception rethrown by a loader; the loaders after it did not
        ' run.
        If Not e.Error Is Nothing Then
            MsgBox("An error occurred while loading the Account Dashboard.  The error was:  " & e.Error.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Dashboard Loading Error")
        End If

    End Sub
    Private Function CheckToolboxVisible(ByVal title As String) As Boolean
        For Each p As DevExpress.XtraBars.Docking.DockPanel In Me.newdockman.Panels

            ' Panel captions match by prefix, ignoring case and spaces: title "Contacts - Main"
            ' matches panel "Contacts". "Renter accounts" or "tenant accounts" also match "owner
            ' accounts", and "owner accounts" matches "renter accounts". A panel with an empty
            ' caption matches any title.
            If title.Trim.ToLower.StartsWith(p.Text.Trim.ToLower) Or ((title.Trim.ToLower = "renter accounts" Or title.Trim.ToLower = "tenant accounts") And p.Text.Trim.ToLower = "owner accounts" Or (title.Trim.ToLower = "owner accounts" And p.Text.Trim.ToLower = "renter accounts")) Then
                If p.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                    Return True
                Else
                    Return False
                End If
            End If
        Next
        ' With no matching panel the toolbox counts as hidden and is not loaded.
        Return False

    End Function
    Private Sub LoadThreadedToolboxes()
        ' Runs in a fixed order, and the first exception stops the rest. If SelectClient raises
        ' ClientChanged during this run, LoadForm updates mClientID but the busy check skips a
        ' second load, so later loaders use the new ID.
        Me.LoadToolbox_ClientListTHREADSAFE(False)

        Me.LoadToolbox_ContactsTHREADSAFE()
        Me.LoadToolbox_BillingMatrixTHREADSAFE()
        Me.LoadToolbox_TAcctsTHREADSAFE()


    End Sub

    Private Delegate Sub DELLoadToolbox_ContactList()
    Private Sub LoadToolbox_ContactsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Corporate Accounting Client Dashboard.Contacts", True)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Called from the worker, this re-enters the method on fCnts's thread through a
            ' synchronous Invoke, so Enter and Log are recorded twice. An exception on the UI
            ' thread comes back through Invoke and is rethrown to the worker.
            If Me.fCnts.InvokeRequired Then
                Dim d As New DELLoadToolbox_ContactList(AddressOf LoadToolbox_ContactsTHREADSAFE)
                Me.fCnts.Invoke(d, New Object() {})
            Else
                If Me.CheckToolboxVisible(Me.fCnts.Text) Then
                    Me.fCnts.LoadForm(Me.mClientID, "")
                    ' RemoveControls runs again after each load, as it did right after
                    ' construction.
                    Me.fCnts.RemoveControls()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Corporate Accounting Client Dashboard.Contacts")
        End Try

    End Sub
    Private Delegate Sub DELLoadToolbox_ClientList(ByVal suppressevents As Boolean)
    Private Sub LoadToolbox_ClientListTHREADSAFE(ByVal bsuppressevents As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Corporate Accounting Client Dashboard.Client List", New Object() {bsuppressevents}, True)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            ' Same marshaling pattern as the contacts loader, passing the flag along in the Invoke
            ' arguments.
            If Me.fcl.InvokeRequired Then
                Dim d As New DELLoadToolbox_ClientList(AddressOf LoadToolbox_ClientListTHREADSAFE)
                Me.fcl.Invoke(d, New Object() {bsuppressevents})
            Else
                If Me.CheckToolboxVisible(Me.fcl.Text) Then
                    Me.fcl.LoadForm()
                    ' Loads the list and then selects a client.
                    Me.fcl.SelectClient()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Corporate Accounting Client Dashboard.Client List")
        End Try


    End Sub
    Private Delegate Sub DELLoadToolbox_BillingMatrix()
    Private Sub LoadToolbox_BillingMatrixTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Corporate Accounting Client Dashboard.Billing Matrix", True)

        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If Me.fblng.InvokeRequired Then
                Dim d As New DELLoadToolbox_BillingMatrix(AddressOf LoadToolbox_BillingMatrixTHREADSAFE)
                Me.fblng.Invoke(d, New Object() {})
            Else
                If Me.CheckToolboxVisible(Me.fblng.Text) Then
                    ' Loads billing for the stored mClientID.
                    Me.fblng.LoadForm(Me.mClientID)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Corporate Accounting Client Dashboard.Billing Matrix")
        End Try


    End Sub
    Private Delegate Sub DELLoadToolbox_TAccts()
    Private Sub LoadToolbox_TAcctsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Corporate Accounting Client Dashboard.Accounting Summary", True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If Me.ftacct.InvokeRequired Then
                Dim d As New DELLoadToolbox_TAccts(AddressOf LoadToolbox_TAcctsTHREADSAFE)
                Me.ftacct.Invoke(d, New Object() {})
            Else

                If Me.CheckToolboxVisible(Me.ftacct.Text) Then
                    ' Passes both the stored management client ID and gCore.CurrentClient's
                    ' ClientID.
                    Me.ftacct.LoadForm(Me.mClientID, gCore.CurrentClient.ClientID)
                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Corporate Accounting Client Dashboard.Accounting Summary")
        End Try


    End Sub
    Private Delegate Function DEL_GetControl(ByVal c As Control) As Control
    ''' <summary>
    ''' Returns c itself, reading it on the thread that owns c when needed.
    ''' </summary>
    Private Function GetControl_THREADSAFE(ByVal c As Control) As Control

        If c.InvokeRequired Then
            Dim d As New DEL_GetControl(AddressOf GetControl_THREADSAFE)
            Return CType(c.Invoke(d, New Object() {c}), Control)
        Else
            Return c
        End If

    End Function

    Private Delegate Sub DEL_AddControl(ByRef pc As Control, ByRef c As Control)
    Private Sub THREADED_Control_Add(ByRef pc As Control, ByRef c As Control)

        ' Checks pc's thread first, then c's, so the reparenting runs on a thread that owns both
        ' when they differ.
        If pc.InvokeRequired Then
            Dim d As New DEL_AddControl(AddressOf Me.THREADED_Control_Add)
            pc.Invoke(d, New Object() {pc, c})
        Else
            If c.InvokeRequired Then
                Dim d As New DEL_AddControl(AddressOf Me.THREADED_Control_Add)
                c.Invoke(d, New Object() {pc, c})
            Else
                c.Parent = pc
            End If
        End If

    End Sub
#Region "Toolbox Panel"

    Private Sub PopUpToolboxPanel(ByVal loc As Point)
        ' Converts the panel-local point to screen coordinates, then to fMain client coordinates.
        ' A click at (5, 5), with pnlMain's origin at screen (100, 200) and fMain's client origin
        ' at (80, 150), becomes (25, 55).
        RaiseEvent RaiseToolboxPanel(Dashboards.CorporateAccountingClientDashboard, fMain.PointToClient(Me.pnlMain.PointToScreen(loc)))
    End Sub
    Private Sub pnlMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMain.MouseClick
        ' Right-click opens the toolbox popup, any other button closes it, and both hide advanced
        ' search results.
        If e.Button = MouseButtons.Right Then
            PopUpToolboxPanel(e.Location)
        Else
            CloseToolboxPanel()
        End If
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
    End Sub

    Private Sub CloseToolboxPanel()
        RaiseEvent CloseMasterToolboxPanel()
    End Sub

#End Region

    Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs the main form's save-layout menu item instead of saving directly.
        fMain.SaveLayoutToolStripMenuItem.PerformClick()
    End Sub


    Private Sub ToolStrip1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' A white copy one pixel down and right of the dark blue text creates a drop shadow.
        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75, FontStyle.Underline), Brushes.WhiteSmoke, 64, 6)
        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75, FontStyle.Underline), Brushes.DarkBlue, 63, 5)
    End Sub


    Private Sub ucAccount_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then
            ' Hiding the dashboard also closes its toolbox popup.
            Me.CloseToolboxPanel()
        End If
    End Sub

    Private Sub dockman_ClosedPanel(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles newdockman.ClosedPanel
        ' When a user closes a panel, fMain updates the toolbox item with that panel's caption.
        fMain.SetToolboxItem(Dashboards.CorporateAccountingClientDashboard, e.Panel.Text)
    End Sub
    Private mbLoading As Boolean = False
    Private Sub dockman_CreateAutoHideContainer(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.AutoHideContainerEventArgs) Handles newdockman.CreateAutoHideContainer
        ' No hide request is sent while ucAccount_Load is syncing the menu checks.
        If mbLoading = False Then
            EventFactory.Factory.RaiseHideAdvancedSearchResults()
        End If
    End Sub

    Private Sub newdockman_EndDocking(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.EndDockingEventArgs) Handles newdockman.EndDocking
        ' Repaints the owner-drawn header after a panel is moved.
        Me.pnlMain.Refresh()
        Me.ResumeLayout()
    End Sub

    Private bIsRentalOwnerAccount As Boolean = False
    Private bIsRenterAccount As Boolean = False
    Private ffs As frmFactSheet = Nothing
    ''' <summary>
    ''' Unit account the paint handler compares against gCore.CurrentUnitAccount.ID; it starts at 0.
    ''' </summary>
    Private mFactSheetUnitAccount As Integer = 0
    Private bDontBotherMeImPaintingRightNow As Boolean = False

    Public Sub FFSFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' Detaches itself from the fact sheet's FormClosed before starting a new fact sheet
        ' worker.
        RemoveHandler ffs.FormClosed, AddressOf FFSFormClosed
        Me.bwLoadFS = New System.ComponentModel.BackgroundWorker
        Me.bwLoadFS.RunWorkerAsync()

    End Sub

    Private Sub ucAcct_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    Private Sub pnlMain_Scroll(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.XtraScrollEventArgs) Handles pnlMain.Scroll
        ' The header is painted directly on pnlMain, so each scroll forces a full repaint.
        Me.pnlMain.Refresh()
    End Sub

    Private Sub pnlScroll_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlScroll.LocationChanged

    End Sub

    Private Sub ucAccount_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed


    End Sub


    Private Sub ucAccount_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        mbLoading = True
        pnlMain.SuspendLayout()

        ' Sets fMain's four toolbox check items from the restored panel states, matching panels by
        ' form Text; a hidden panel leaves its item unchecked.
        For Each p As DevExpress.XtraBars.Docking.DockPanel In Me.newdockman.Panels
            If p.Text = Me.fcl.Text Then
                fMain.bbiMCBCClientList.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden)


            ElseIf p.Text = Me.fCnts.Text Then
                fMain.bbiMCBCContacts.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden)

            ElseIf p.Text = Me.fblng.Text Then
                fMain.bbiMCBCBillMatrix.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden)


            ElseIf p.Text = Me.ftacct.Text Then
                fMain.bbiMCBCAcctSumm.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden)

            End If

        Next
        mbLoading = False

        pnlMain.ResumeLayout()


    End Sub

    Private Sub btnDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnChange_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub fcl_ClientChanged(ByVal clnt As Common_Objects.Client) Handles fcl.ClientChanged
        ' The global is set before LoadForm, so the header paint shows the newly picked client.
        gCore.CurrentMgmtClient = clnt
        Me.LoadForm(clnt.ClientID)
    End Sub


    Private Sub btnChange_Click_1(sender As Object, e As EventArgs) Handles btnChange.Click
        ' The change button lets the host go back to its parent view.
        RaiseEvent BackToParent()
    End Sub
End Class
