' Builds a dashboard control that docks a set of child forms as DevExpress dock panels, keeps
' their content in step with the current unit and unit account, and paints a fact-sheet summary
' onto its main panel. The Load handler restores a saved or embedded layout and creates the forms,
' and LoadForm then applies role rules and starts a load. Selection events from the docked forms
' call LoadToolboxesTHREADSAFE, which runs the loaders on a BackgroundWorker behind a modal status
' dialog; each loader marshals itself back to its form's UI thread and works only when its panel
' is not auto-hidden. On completion, a request queued during the load may rerun; otherwise a
' second worker rebuilds the fact sheet items and a repaint draws them. mSelectEventSource, the
' pending-load fields and mFactSheetUnitAccount are the shared state that keeps these steps from
' overlapping.
Imports DevExpress.XtraEditors
Imports AlmeVo.Enums
Imports Common_Objects
Imports CommonObjects.Events
Imports AlmeVo
Imports Caliber.Base
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.Data.Helpers
Imports DevExpress.XtraGrid.Views.Card.ViewInfo
Imports DevExpress.Skins
Imports CommonObjects
Imports SharedObjects.Globals


''' <summary>
''' The Load handler must run before LoadForm or any loader, because those dereference the child
''' forms that LoadDockManager creates there; until then fUL and the other form fields are Nothing.
''' </summary>
Public Class ucAcct
    Inherits ucBaseDashboard

    ''' <summary>
    ''' Raised on a right-click in pnlMain with the click point already converted to main-form
    ''' client coordinates, so the handler can place the toolbox picker at the pointer.
    ''' </summary>
    Event RaiseToolboxPanel(ByVal dbType As Dashboards, ByVal Location As Point)
    ''' <summary>
    ''' Raised when pnlMain is clicked with any button other than the right one, and when this
    ''' dashboard becomes hidden.
    ''' </summary>
    Event CloseMasterToolboxPanel()

    ''' <summary>
    ''' Records which docked form started the current selection-driven reload. Each selection
    ''' handler claims the slot only when it is None, reloads only when it owns the slot, and frees
    ''' it afterwards. LoadToolboxesTHREADSAFE blocks in a modal dialog until loading ends, so
    ''' selection events that other forms raise during that load find the slot taken and are
    ''' ignored.
    ''' </summary>
    Enum SelectEventSources
        None = 0
        UnitList = 1
        PlatImage = 2
        ContactList = 3
        OwnerAccount = 4
    End Enum

#Region "Initialization"
    'define all the native dashboards here. Each will be docked at startup
    Public WithEvents fPM As frmDXPlatMap
    Public WithEvents fUL As frmUnitList
    Public WithEvents fOA As frmOwnerAccounts
    Public WithEvents fUATA As frmUnitAccountTransactionAccounts
    Public WithEvents fC As frmContacts
    Public WithEvents fACH As frmACHDefinitions
    Public WithEvents fUD As frmUnitDetailsNew
    Public WithEvents fN As frmAccountNotes
    Public WithEvents fPBK As frmPassesBadgesKeys
    Public WithEvents fV As frmVehicles
    Public WithEvents fD As frmAccountDocuments
    Public WithEvents fGC As frmGroupContactList
    Public WithEvents ucCharts As ucCharts

    Private bCanEditUnitInfo As Boolean = True
    Private bToolboxPanelLoaded As Boolean = False
    Private bIsToolboxLoading As Boolean = False

    Private tbMouseDown As Boolean = False
    Private dLoc As Point
    Private pLoc As Point
    Private rectTools As Rectangle
    Private mSelectEventSource As SelectEventSources = SelectEventSources.None
    ''' <summary>
    ''' True only while the Load handler restores the layout and syncs menu check marks, so
    ''' auto-hide containers created in that phase do not raise HideAdvancedSearchResults.
    ''' </summary>
    Private mbLoading As Boolean = False

    Private bIsRentalOwnerAccount As Boolean = False
    Private bIsRenterAccount As Boolean = False
    ''' <summary>
    ''' Hit rectangles of the values painted in pnlMain. They are rebuilt on every full paint and
    ''' read by pnlMain_MouseMove to place the copy button.
    ''' </summary>
    Private listDashboardLabel As New List(Of DashboardLabel)
    ''' <summary>
    ''' Text that btnCopyLabel puts on the clipboard; set by the mouse-over logic from the hovered
    ''' value.
    ''' </summary>
    Private textToCopy As String
    ''' <summary>
    ''' Last fact sheet window opened, kept so that its FormClosed handler can be detached when it
    ''' closes.
    ''' </summary>
    Private ffs As frmFactSheet = Nothing
    ''' <summary>
    ''' Unit account ID whose items are in mARDisplayFactSheetItems, or 0 while they are being
    ''' rebuilt. pnlMain_Paint draws no text while a current unit account exists and its ID differs
    ''' from this value.
    ''' </summary>
    Private mFactSheetUnitAccount As Integer = 0
    ''' <summary>
    ''' Reentrancy guard. It stays set while pnlMain_Paint lays out and draws, so a paint that
    ''' arrives during that work returns at once.
    ''' </summary>
    Private bDontBotherMeImPaintingRightNow As Boolean = False
    ''' <summary>
    ''' True when the HideHomeownerACH setting reads "true". It keeps the ACH form from being
    ''' created, hides any ACH panel left in a saved layout, and skips ACH in the role checks, the
    ''' menu sync and the loaders.
    ''' </summary>
    Private mHideHomeOwnerACH As Boolean
    ''' <summary>
    ''' Exposes the designer's dock manager, so shared dashboard code operates on this control's
    ''' panels.
    ''' </summary>
    Public Overrides ReadOnly Property DEDockManager() As DevExpress.XtraBars.Docking.DockManager
        Get
            Return newdockman
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        ' The comparison ignores case, so "True" or "TRUE" hides ACH and any other value leaves it
        ' shown. The flag is read in the constructor, before Load, so LoadDockManager already
        ' knows whether to create fACH.
        mHideHomeOwnerACH = (String.Compare(xNullFunctions.sNull(Common_Objects.CommonFunctions.GetSetting("HideHomeownerACH"), 0, True), "true", True) = 0)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub Renew(ByVal ts As AlmeVo.Enums.ToggleStates)

    End Sub

    ''' <summary>
    ''' Forwards to fUL. Before Load creates fUL, the getter reports False and the setter does
    ''' nothing.
    ''' </summary>
    Public Property DontSelectUnit() As Boolean
        Set(ByVal value As Boolean)
            If fUL Is Nothing Then Exit Property
            fUL.DontSelectUnit = value
        End Set
        Get
            If fUL Is Nothing Then Return False
            Return fUL.DontSelectUnit
        End Get
    End Property

    ''' <summary>
    ''' Reports the flag from the latest LoadForm call; fUL itself was built with whatever value the
    ''' flags held when Load ran.
    ''' </summary>
    Public ReadOnly Property IsRentalOwnerAccount() As Boolean
        Get
            Return bIsRentalOwnerAccount
        End Get
    End Property

    Public ReadOnly Property IsRenterAccount() As Boolean
        Get
            Return bIsRenterAccount
        End Get
    End Property

    ''' <summary>
    ''' Reloads the dashboard once the account kind is known. The flags are stored first because
    ''' LoadToolbox_OwnerAccountTHREADSAFE reads them to title its panel and select the unit. The
    ''' load passes SuppressEvents True, which also makes the unit list do a full LoadForm. Unless a
    ''' load is already running, in which case the request is only queued, the call returns after
    ''' the status dialog closes, so fUL.SelectUnit runs after loading.
    ''' </summary>
    Public Sub LoadForm(ByVal IsRentalOwner As Boolean, ByVal IsRenter As Boolean)
        Try
            bIsRentalOwnerAccount = IsRentalOwner
            bIsRenterAccount = IsRenter

            CheckRolePropertiesForToolboxes()
            LoadToolboxesTHREADSAFE(True, False, False, True)
            fUL.SelectUnit(False)
        Catch ex As Exception
            ' Catches exceptions from the role checks or from starting the load. Errors raised
            ' inside the worker are reported instead by bwLoadToolboxes_WorkerCompleted.
            MsgBox("An error occurred while loading the Account Dashboard.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Dashboard Loading Error")
        End Try

    End Sub

    ''' <summary>
    ''' Auto-hides and unchecks each toolbox whose role property the user lacks, but only while its
    ''' menu item is checked, so a panel the user already hid is left alone. The boolean passed to
    ''' CheckRolePropertyForForm differs per toolbox and is handed through as given. The last block
    ''' decides whether btnChange appears and whether it reads VIEW or CHANGE.
    ''' </summary>
    Private Sub CheckRolePropertiesForToolboxes()

        If Not Globals.fMain.CheckRolePropertyForForm("Plat Map", False) Then
            If Globals.fMain.AccountPlatMapToolStripMenuItem.Checked Then
                ToggleToolbox1("Plat Map", False)
                Globals.fMain.AccountPlatMapToolStripMenuItem.Checked = False
            End If
        End If

        If Not Globals.fMain.CheckRolePropertyForForm("Unit List", False) AndAlso
                Globals.fMain.AccountUnitListToolStripMenuItem.Checked Then
            ToggleToolbox1("Unit List", False)
            Globals.fMain.AccountUnitListToolStripMenuItem.Checked = False
        End If

        If Not Globals.fMain.CheckRolePropertyForForm("Unit Owner Accounts", True) AndAlso
            Globals.fMain.OwnerAccountsToolStripMenuItem.Checked Then
            ToggleToolbox1("Owner Accounts", False)
            Globals.fMain.OwnerAccountsToolStripMenuItem.Checked = False
        End If

        If Not Globals.fMain.CheckRolePropertyForForm("Unit Accounting Summary", True) AndAlso
            Globals.fMain.UnitTransactionAccountsToolStripMenuItem.Checked Then
            ToggleToolbox1("Accounting Summary", False)
            Globals.fMain.UnitTransactionAccountsToolStripMenuItem.Checked = False
        End If

        If Not Globals.fMain.CheckRolePropertyForForm("Unit Contacts", False) AndAlso
            Globals.fMain.ContactsToolStripMenuItem1.Checked Then
            ToggleToolbox1("Contacts", False)
            Globals.fMain.ContactsToolStripMenuItem1.Checked = False
        End If

        ' ACH is skipped entirely when mHideHomeOwnerACH is set, because no ACH form or panel is
        ' in use then.
        If Not mHideHomeOwnerACH AndAlso Not Globals.fMain.CheckRolePropertyForForm("Unit ACH Definitions", True) AndAlso
            Globals.fMain.ACHDefinitionsToolStripMenuItem.Checked Then
            ToggleToolbox1("ACH Definitions", False)
            Globals.fMain.ACHDefinitionsToolStripMenuItem.Checked = False
        End If

        If Not Globals.fMain.CheckRolePropertyForForm("Unit Details", False) AndAlso
            Globals.fMain.UnitDetailsToolStripMenuItem.Checked Then
            ToggleToolbox1("Unit Details", False)
            Globals.fMain.UnitDetailsToolStripMenuItem.Checked = False
        End If

        ' Either the full or the limited view property shows the button, and holding either manage
        ' property decides its text. Example: a user with only Unit Info (limited) sees VIEW;
        ' adding Manage Unit Info (limited) makes it read CHANGE.
        If gUsr.CheckRoleProperty("Unit Info") Or gUsr.CheckRoleProperty("Unit Info (limited)") Then
            btnChange.Visible = True

            If Not gUsr.CheckRoleProperty("Manage Unit Info") And Not gUsr.CheckRoleProperty("Manage Unit Info (limited)") Then
                ' User can view only
                btnChange.Text = "VIEW"

            Else
                btnChange.Text = "CHANGE"
            End If

        Else

            btnChange.Visible = False

        End If


    End Sub



#End Region

#Region " Subs and Functions "

    ''' <summary>
    ''' Shows or auto-hides one panel found by its exact text, then reloads that toolbox's content.
    ''' The panel's last non-auto-hide visibility is stashed in Tag, so showing it again restores
    ''' Hidden instead of forcing Visible. A name that matches no panel changes no panel, and a name
    ''' outside the Select Case loads nothing. Nothing here catches errors, so exceptions that a
    ''' loader rethrows reach the caller.
    ''' </summary>
    Public Sub ToggleToolbox1(ByVal tbox As String, ByVal bVisible As Boolean)

        Dim dp As DevExpress.XtraBars.Docking.DockPanel
        Me.pnlMain.SuspendLayout()
        For Each p As DevExpress.XtraBars.Docking.DockPanel In newdockman.Panels
            If p.Text = tbox Then
                dp = p
                ' Only non-auto-hide states are recorded, so repeated hide calls keep the state
                ' from before the first hide. Example: a Hidden panel is auto-hidden, then shown
                ' again, and it returns to Hidden.
                If p.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then p.Tag = p.Visibility
                If bVisible Then
                    If xNullFunctions.iNull(p.Tag, 0, True) = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    Else
                        p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        p.BringToFront()
                    End If
                Else
                    p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
                End If
                Exit For
            End If
        Next

        ' Names are matched here after trimming and lower-casing, while the panel search above
        ' uses the exact text. The three account titles share one loader because
        ' LoadToolbox_OwnerAccountTHREADSAFE renames that panel between Owner Accounts and Tenant
        ' Accounts.
        Select Case tbox.Trim.ToLower

            Case "plat map"
                LoadToolbox_PlatMapTHREADSAFE()
            Case "unit list"
                LoadToolbox_UnitListTHREADSAFE(True)
            Case "accounting summary"
                LoadToolbox_TransactionAccountsTHREADSAFE()
            Case "ach definitions"
                LoadToolbox_ACHTHREADSAFE()
            Case "contacts"
                LoadToolbox_ContactsTHREADSAFE()
            Case "group contacts"
                LoadToolbox_ContactListTHREADSAFE()
            Case "documents"
                LoadToolbox_DocumentsTHREADSAFE()
            Case "notes"
                LoadToolbox_NotesTHREADSAFE()
            Case "owner accounts", "renter accounts", "tenant accounts"
                LoadToolbox_OwnerAccountTHREADSAFE()
            Case "passes, badges and keys"
                LoadToolbox_PBKTHREADSAFE()
            Case "unit details"
                LoadToolbox_UnitDetailsTHREADSAFE()
            Case "vehicles"
                LoadToolbox_VehiclesTHREADSAFE()
            Case "charts"
                ' dp is Nothing when no panel's text is exactly "Charts"; otherwise the panel is
                ' resized to 450 by 450 when its Tag equals Double.MinValue.
                If dp IsNot Nothing Then
                    If dp.Tag = Double.MinValue Then
                        dp.Size = New Size(450, 450)
                    End If
                End If
                LoadToolbox_ChartsTHREADSAFE()
        End Select

        Me.pnlMain.ResumeLayout()
        Me.ResumeLayout()


    End Sub

    ''' <summary>
    ''' Restores the panel arrangement, then docks every child form. A per-user DEacct.xml wins; if
    ''' it is absent or fails to load, the copy embedded in the assembly is written over that path
    ''' and loaded. The accounting summary and ACH forms are created only when gCaliberExpress is
    ''' False, and ACH also needs mHideHomeOwnerACH off, so any code that touches fUATA or fACH must
    ''' check the same conditions.
    ''' </summary>
    Private Sub LoadDockManager()
        ' Set to True once the saved user layout has loaded. Only a False value leads to the
        ' embedded default below.
        Dim bLoadDefaultLayout As Boolean = False
        If IO.File.Exists(gUserSettingsPath & "\DEacct.xml") Then
            Try
                newdockman.RestoreLayoutFromXml(gUserSettingsPath & "\DEacct.xml")
                bLoadDefaultLayout = True
            Catch ex As Exception
            End Try
        End If

        'Forces the default layout as no custom layout was found.
        If bLoadDefaultLayout = False Then
            Try
                ' The resource name is gAppName followed by ".DEacct.xml". When no such resource
                ' exists, s is Nothing and the dock manager keeps the layout it already has.
                Dim s As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".DEacct.xml")
                If s IsNot Nothing Then
                    Dim f As New IO.FileStream(gUserSettingsPath & "\DEacct.xml", IO.FileMode.Create)

                    ' Copies s.Length bytes one at a time into a file that FileMode.Create has
                    ' truncated, so later starts read this copy until SaveLayout replaces it.
                    For i As Integer = 0 To s.Length - 1
                        f.WriteByte(s.ReadByte())
                    Next

                    f.Flush()
                    f.Close()
                    f.Dispose()
                    f = Nothing

                    s.Flush()
                    s.Close()
                    s.Dispose()
                    s = Nothing

                    ' Errors from this restore are ignored, as are errors in the outer block, so a
                    ' bad layout leaves the default docking instead of stopping the dashboard.
                    Try
                        newdockman.RestoreLayoutFromXml(gUserSettingsPath & "\DEacct.xml")
                    Catch ex As Exception

                    End Try

                End If
            Catch ex As Exception

            End Try

        End If


        fPM = New frmDXPlatMap
        DockWindow(fPM, DevExpress.XtraBars.Docking.DockingStyle.Right, "Plat Map", False)

        fUL = New frmUnitList(bIsRentalOwnerAccount, bIsRenterAccount, Dashboards.MainAccount)
        DockWindow(fUL, DevExpress.XtraBars.Docking.DockingStyle.Right, "Unit List", True)

        fGC = New frmGroupContactList
        DockWindow(fGC, DevExpress.XtraBars.Docking.DockingStyle.Left, "Group Contacts", False)

        fOA = New frmOwnerAccounts
        DockWindow(fOA, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Owner Accounts", True)

        If Not gCaliberExpress Then
            fUATA = New frmUnitAccountTransactionAccounts
            DockWindow(fUATA, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Accounting Summary", True)

            If Not mHideHomeOwnerACH Then
                fACH = New frmACHDefinitions
                DockWindow(fACH, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "ACH Definitions", False)
            Else
                ' The restored layout can still contain an ACH panel, so the first panel whose
                ' text contains "ACH" in any letter case is hidden. Example: a saved panel titled
                ' "ACH Definitions" matches.
                Dim hideACHPanel = newdockman.Panels.
                    Cast(Of DevExpress.XtraBars.Docking.DockPanel).
                    Where(Function(x) Not String.IsNullOrEmpty(x.Text) AndAlso x.Text.IndexOf("ACH", StringComparison.OrdinalIgnoreCase) >= 0).
                    FirstOrDefault()
                If hideACHPanel IsNot Nothing Then
                    hideACHPanel.Visible = False
                End If
            End If
        End If

        fC = New frmContacts
        DockWindow(fC, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Contacts", True)


        fUD = New frmUnitDetailsNew
        DockWindow(fUD, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Unit Details", False)

        fN = New frmAccountNotes
        DockWindow(fN, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Notes", False)

        fPBK = New frmPassesBadgesKeys
        DockWindow(fPBK, DevExpress.XtraBars.Docking.DockingStyle.Right, "Passes, Badges and Keys", False)

        fV = New frmVehicles
        DockWindow(fV, DevExpress.XtraBars.Docking.DockingStyle.Right, "Vehicles", False)

        fD = New frmAccountDocuments
        DockWindow(fD, DevExpress.XtraBars.Docking.DockingStyle.Right, "Documents", False)


        ucCharts = New ucCharts
        ' DockWindow returns the panel it used, and the charts panel is given 450 by 450 when that
        ' panel's Tag equals Double.MinValue.
        Dim cdpan = DockWindow(ucCharts, DevExpress.XtraBars.Docking.DockingStyle.Right, "Charts", False)
        If cdpan.Tag = Double.MinValue Then
            cdpan.Size = New Size(450, 450)
        End If

    End Sub

    ''' <summary>
    ''' Writes to the same path that LoadDockManager reads first, so the saved arrangement is what
    ''' the next Load restores.
    ''' </summary>
    Public Sub SaveLayout()
        newdockman.SaveLayoutToXml(gUserSettingsPath & "\DEacct.xml")
    End Sub


    ''' <summary>
    ''' Clicking empty dashboard space gives focus back to the main form and closes the advanced
    ''' search results and any slid-out auto-hide panels.
    ''' </summary>
    Private Sub pnlMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMain.Click
        Globals.fMain.Focus()
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
        EventFactory.Factory.RaiseHideAutoHidePanels()

    End Sub

    ''' <summary>
    ''' Paints the title, the toolbox help text and the fact sheet items as field and value rows
    ''' starting at btnChange's left edge. It positions link labels for linkable values and records
    ''' each value's rectangle for the copy button. No text is drawn while the loaded items belong
    ''' to another unit account, or while an earlier paint is still running. At the end pnlScroll is
    ''' moved to the right of the widest value and below the last row.
    ''' </summary>
    Private Sub pnlMain_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlMain.Paint
        ' ActiveDashboard is set on every paint, including paints that return early below.
        ChartsSettings.ActiveDashboard = Me.GetType.Name

        ' mFactSheetUnitAccount drops to 0 when a rebuild starts, so from a unit account change
        ' until bwLoadFS finishes, no text is drawn. With no current unit account, drawing goes
        ' ahead.
        If gCore.CurrentUnitAccount IsNot Nothing Then
            If gCore.CurrentUnitAccount.ID <> mFactSheetUnitAccount Then
                'The current unit account ID and the unit account ID associated with the active fact sheet are not in sync;
                'prevent the fact sheet from "flickering" until they are in sync.
                Return
            End If
        End If
        If bDontBotherMeImPaintingRightNow Then
            Exit Sub
        End If

        ' The guard is set before the Try and cleared after the Catch, so an exception while
        ' drawing does not leave painting switched off.
        bDontBotherMeImPaintingRightNow = True

        Try
            Dim fFont8 = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            Dim fFont8BoldUnderline = New Font(fFont8, FontStyle.Bold)
            Dim skin As SkinElement = CommonSkins.GetSkin(pnlMain.LookAndFeel)(CommonSkins.SkinForm)
            Dim fBrush As New SolidBrush(skin.Color.GetForeColor())

            Dim sClient As String = "[client name missing]"
            ' Rows start one pixel left of btnChange. The right-edge tracker starts 10 pixels past
            ' btnDetails and grows with each value drawn.
            Dim xPos As Integer = GetControl_THREADSAFE(btnChange).Left - 1
            Dim xFurthestRight As Integer = GetControl_THREADSAFE(btnDetails).Right + 10
            Dim yPos As Integer = 58
            Dim var1Pos As Integer = 0
            Dim maxVar1Height As Integer = 0
            Dim prevYPos As Integer = 0
            Dim sPrevFieldName As String = String.Empty

            ' The rectangles are rebuilt from scratch, so hover targets match the rows this paint
            ' draws.
            listDashboardLabel.Clear()

            If gCore.CurrentClient IsNot Nothing Then
                sClient = gCore.CurrentClient.Name

                If gCore.CurrentClient.IsTrainingClient Then
                    sClient &= "   *** TRAINING CLIENT ***"
                End If

            End If

            Dim g As Graphics = e.Graphics

            DashboardHelpers.DrawTitle(g, "Account Dashboard", btnChange)


            rectTools = DashboardHelpers.DrawToolboxHelpText(g, pnlMain, fBrush)

            ' The first row sits 23 pixels below the top of btnChange; this replaces the 58 set
            ' above.
            yPos = btnChange.Top + 23
            If mARDisplayFactSheetItems IsNot Nothing Then
                For Each fs As Common_Objects.FactSheetItem In mARDisplayFactSheetItems

                    ' A label gets a trailing colon. Items with an empty Field have no label and
                    ' are drawn as continuation rows.
                    Dim fsField As String = CType(IIf(Not String.IsNullOrEmpty(fs.Field), fs.Field & ":", ""), String)
                    Dim fsValue As String = fs.Value.ToString()
                    'Measure width of Field by using Font8
                    var1Pos = CType(IIf(Not String.IsNullOrEmpty(fsField), g.MeasureString(fsField, fFont8).Width + xPos + 4, var1Pos), Integer)
                    'max of textHeight of Field using Font8 and Value using Font8BoldUnderline
                    maxVar1Height = CType(IIf(Not String.IsNullOrEmpty(fsField), Math.Max(g.MeasureString(fs.Field & ":", fFont8).Height, g.MeasureString(fsValue, fFont8BoldUnderline).Height), maxVar1Height), Integer)

                    ' var1Pos and maxVar1Height are recomputed only for rows with a label, so an
                    ' unlabeled row reuses the value column and the height of the row above. An
                    ' unlabeled row goes 16 pixels under the previous row; a labeled row after an
                    ' unlabeled one goes its own height plus 6 under it. Example: with xPos 300
                    ' and a label 90 wide, var1Pos is 394; a height of 16 puts the next row 22
                    ' pixels lower.
                    If String.IsNullOrEmpty(fs.Field) Then
                        yPos = prevYPos + 16
                    ElseIf String.IsNullOrEmpty(sPrevFieldName) AndAlso prevYPos <> 0 Then
                        yPos = prevYPos + maxVar1Height + 6
                    End If

                    'Write Field with Font8 at position xPos, yPos
                    g.DrawString(fsField, fFont8, fBrush, xPos, yPos)

                    ' Linkable values are not drawn. Instead the link label created for that field
                    ' is found by Tag and moved into place, and a "tax id #" value is displayed as
                    ' asterisks. Only the first label whose Tag matches is used, and an empty
                    ' value leaves its label hidden.
                    If fs.IsLinkable Then
                        If fsValue <> "" Then
                            For Each tLnk As LinkLabel In mARListLinkLabels
                                If tLnk.Tag = fs.Field Then
                                    If Not fFont8.Equals(tLnk.Font) Then tLnk.Font = CType(fFont8.Clone(), Font)
                                    tLnk.Text = IIf(fs.Field.Trim.ToLower = "tax id #", "**********", fsValue)
                                    tLnk.Location = New Point(var1Pos, yPos - 1)
                                    tLnk.Visible = True

                                    Dim dashboardLabel = New DashboardLabel()
                                    dashboardLabel.Name = fsValue
                                    ' The link rectangle starts one pixel higher to match the
                                    ' label's offset and is one pixel wider than the measured
                                    ' text.
                                    dashboardLabel.Rect = New Rectangle(var1Pos, yPos - 1, CInt(g.MeasureString(fsValue, fFont8BoldUnderline).Width + 1), CInt(g.MeasureString(fsValue, fFont8BoldUnderline).Height))
                                    listDashboardLabel.Add(dashboardLabel)

                                    Exit For
                                End If
                            Next
                        End If

                    Else  'Overwrite value with Font8BoldUnderline at position var1Pos, yPos
                        ' Plain values are drawn bold in the value column. An empty value gets no
                        ' copy rectangle, though its row still takes vertical space.
                        g.DrawString(fsValue, fFont8BoldUnderline, fBrush, var1Pos, yPos)
                        If fsValue <> String.Empty Then
                            Dim dashboardLabel = New DashboardLabel()
                            dashboardLabel.Name = fsValue
                            dashboardLabel.Rect = New Rectangle(var1Pos, yPos, CInt(g.MeasureString(fsValue, fFont8BoldUnderline).Width + 10), CInt(g.MeasureString(fsValue, fFont8BoldUnderline).Height))
                            listDashboardLabel.Add(dashboardLabel)
                        End If

                    End If

                    ' Tracks the right edge of the widest value so that pnlScroll can sit beyond
                    ' all the text.
                    xFurthestRight = CType(Math.Max(xFurthestRight, (var1Pos + g.MeasureString(fsValue, fFont8BoldUnderline).Width)), Integer)

                    prevYPos = yPos
                    yPos = yPos + maxVar1Height + 6

                    sPrevFieldName = fs.Field

                Next
            End If

            pnlScroll.Location = New Point(xFurthestRight, yPos)

            fFont8BoldUnderline.Dispose()
            fFont8.Dispose()
            fBrush.Dispose()

            g = Nothing
        Catch
        End Try

        bDontBotherMeImPaintingRightNow = False

    End Sub

    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        Dim fViewChange As New frmChangeUnitInformation(True)
        fViewChange.ShowDialog()
    End Sub

    Private Sub btnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetails.Click
        Dim newUDFrom As New frmUnitDetailsNewContainer(True)
        newUDFrom.ShowDialog()
    End Sub

    ''' <summary>
    ''' A selection on fPM reloads the unit list and the other toolboxes but not fPM itself, then
    ''' repaints. See SelectEventSources for why the source is claimed and then released.
    ''' </summary>
    Private Sub fPM_UnitSelected() Handles fPM.UnitSelected
        If mSelectEventSource = SelectEventSources.None Then mSelectEventSource = SelectEventSources.PlatImage
        If mSelectEventSource = SelectEventSources.PlatImage Then
            LoadToolboxesTHREADSAFE(True, False, True, False)
            pnlMain.Refresh()
        End If

        If mSelectEventSource = SelectEventSources.PlatImage Then mSelectEventSource = SelectEventSources.None
    End Sub

    ''' <summary>
    ''' A selection in the unit list reloads fPM and the other toolboxes but not the unit list
    ''' itself. SuppressEvents is False, so nothing does a full LoadForm.
    ''' </summary>
    Private Sub fUL_UnitSelected() Handles fUL.UnitSelected
        If mSelectEventSource = SelectEventSources.None Then mSelectEventSource = SelectEventSources.UnitList
        If mSelectEventSource = SelectEventSources.UnitList Then
            Me.LoadToolboxesTHREADSAFE(False, True, True, False)
            pnlMain.Refresh()
        End If

        If mSelectEventSource = SelectEventSources.UnitList Then mSelectEventSource = SelectEventSources.None
    End Sub

    ''' <summary>
    ''' A selection in fGC reloads the unit list, fPM and the other toolboxes.
    ''' </summary>
    Private Sub fGC_UnitSelected() Handles fGC.UnitSelected
        If mSelectEventSource = SelectEventSources.None Then mSelectEventSource = SelectEventSources.ContactList
        If mSelectEventSource = SelectEventSources.ContactList Then
            LoadToolboxesTHREADSAFE(True, True, True, False)
            pnlMain.Refresh()
        End If
        If mSelectEventSource = SelectEventSources.ContactList Then mSelectEventSource = SelectEventSources.None
    End Sub

    ''' <summary>
    ''' An account change reloads only the other toolboxes. There is no explicit Refresh here; it
    ''' relies on the repaint that the fact sheet worker starts when loading completes.
    ''' </summary>
    Private Sub fOA_SelectedUnitAccountChanged() Handles fOA.SelectedUnitAccountChanged
        If mSelectEventSource = SelectEventSources.None Then mSelectEventSource = SelectEventSources.OwnerAccount
        If mSelectEventSource = SelectEventSources.OwnerAccount Then
            LoadToolboxesTHREADSAFE(False, False, True, False)
        End If
        If mSelectEventSource = SelectEventSources.OwnerAccount Then mSelectEventSource = SelectEventSources.None

    End Sub

    ''' <summary>
    ''' Copies the unit list's toggle state to fPM, but only when the panel whose text equals fPM's
    ''' Text is not auto-hidden.
    ''' </summary>
    Private Sub fUL_ToggleStateChanged(ByVal ts As AlmeVo.Enums.ToggleStates) Handles fUL.ToggleStateChanged
        For Each p As DevExpress.XtraBars.Docking.DockPanel In newdockman.Panels
            If p.Text = Me.fPM.Text Then
                If p.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    fPM.ChangeToggleState(ts)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The reverse direction. The unit list panel is matched by its lower-cased text starting with
    ''' "unit list", so longer titles still match.
    ''' </summary>
    Private Sub fPM_ToggleStateChanged(ByVal ts As AlmeVo.Enums.ToggleStates) Handles fPM.ToggleStateChanged
        For Each p As DevExpress.XtraBars.Docking.DockPanel In newdockman.Panels
            If p.Text.Trim.ToLower.StartsWith("unit list") Then
                If p.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    fUL.ChangeToggleState(ts)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The same forwarding as above, for the toggle mode instead of the toggle state.
    ''' </summary>
    Private Sub fUL_ToggleModeChanged(ByVal mmode As AlmeVo.Enums.PlatMapModes) Handles fUL.ToggleModeChanged
        For Each p As DevExpress.XtraBars.Docking.DockPanel In newdockman.Panels
            If p.Text = Me.fPM.Text Then
                If p.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    fPM.ChangeToggleMode(mmode)
                End If
            End If
        Next
    End Sub
    Private Sub fPM_ToggleModeChanged(ByVal mmode As AlmeVo.Enums.PlatMapModes) Handles fPM.ToggleModeChanged
        For Each p As DevExpress.XtraBars.Docking.DockPanel In newdockman.Panels
            If p.Text.Trim.ToLower.StartsWith("unit list") Then
                If p.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    fUL.ChangeToggleMode(mmode)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Any RecordChanged from fC reruns LoadForm with the stored flags, which repeats the role
    ''' checks and does a full reload.
    ''' </summary>
    Private Sub fC_RecordChanged(ByRef c As CommonClasses.Contact) Handles fC.RecordChanged
        LoadForm(bIsRentalOwnerAccount, bIsRenterAccount)
    End Sub
#End Region

#Region "Form Level Objects"


#End Region

#Region "Toolboxes"

    ''' <summary>
    ''' Rebuilds the fact sheet items off the UI thread. A new worker is created for each run, and
    ''' its completion repaints pnlMain.
    ''' </summary>
    Private WithEvents bwLoadFS As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Modal status dialog that stays up for the whole toolbox load, including chained reruns;
    ''' bwLoadToolboxes_WorkerCompleted closes it.
    ''' </summary>
    Private fStatus As Common_Objects.frmStatus
    ''' <summary>
    ''' Items to paint. LoadDisplayFactSheetItems empties this list when a rebuild starts and swaps
    ''' in the finished list at the end.
    ''' </summary>
    Private mARDisplayFactSheetItems As System.Collections.ArrayList
    ''' <summary>
    ''' Link labels for linkable fields, at most one per distinct Field value. They stay hidden
    ''' until a paint positions them.
    ''' </summary>
    Private mARListLinkLabels As List(Of LinkLabel)
#Region "Thread Safe Toolbox Loading"
    ''' <summary>
    ''' Set when a load that includes the unit list starts or chains, and cleared when the worker
    ''' completes.
    ''' </summary>
    Private mBLoadingUnitList As Boolean = False
    ''' <summary>
    ''' Arguments for one more load requested while the worker was busy. Several requests merge by
    ''' OR on each flag. Example: pending {False, True, True, False} and a new {True, False, True,
    ''' False} become {True, True, True, False}.
    ''' </summary>
    Private mPendingToolboxLoadArgs As Object() = Nothing
    ''' <summary>
    ''' Selection key captured when the running load started. A pending load reruns only if the key
    ''' has changed since then.
    ''' </summary>
    Private mLoadingSelectionKey As String = ""
    ''' <summary>
    ''' Counts reruns chained onto one load. At MAX_CHAINED_TOOLBOX_LOADS (3) pending requests are
    ''' dropped and the fact sheet is rebuilt.
    ''' </summary>
    Private mChainedToolboxLoads As Int32 = 0
    Private Const MAX_CHAINED_TOOLBOX_LOADS As Int32 = 3

    ''' <summary>
    ''' Each delegate matches one loader's signature, so a loader can invoke itself on its target
    ''' form's thread.
    ''' </summary>
    Private Delegate Sub DELLoadToolbox_ACH()
    Private Delegate Sub DELLoadToolbox_Charts()
    Private Delegate Sub DELLoadToolbox_ContactList()
    Private Delegate Sub DELLoadToolbox_Contacts()
    Private Delegate Sub DELLoadToolbox_Documents()
    Private Delegate Sub DELLoadToolbox_Notes()
    Private Delegate Sub DELLoadToolbox_OwnerAccount()
    Private Delegate Sub DELLoadToolbox_PBK()
    Private Delegate Sub DELLoadToolbox_PlatMap()
    Private Delegate Sub DELLoadToolbox_TransactionAccounts()
    Private Delegate Sub DELLoadToolbox_UnitDetails()
    Private Delegate Sub DELLoadToolbox_UnitList(ByVal bLoadForm As Boolean)
    Private Delegate Sub DELLoadToolbox_Vehicles()

    ''' <summary>
    ''' Builds "unitID:unitAccountID" from the current selection, with 0 for a part that is missing
    ''' or whose read throws. Example: unit 12 with no account gives "12:0".
    ''' </summary>
    Private Function CurrentSelectionKey() As String
        Dim tUnitID As Int32 = 0
        Dim tUAID As Int32 = 0
        Try
            If gCore.CurrentUnit IsNot Nothing Then tUnitID = gCore.CurrentUnit.UnitID
        Catch ex As Exception
        End Try
        Try
            If gCore.CurrentUnitAccount IsNot Nothing Then tUAID = gCore.CurrentUnitAccount.ID
        Catch ex As Exception
        End Try
        Return tUnitID & ":" & tUAID
    End Function

    ''' <summary>
    ''' Starts an asynchronous load of the chosen toolboxes, or queues the request if a load is
    ''' running. When it starts one, ShowDialog blocks this call until
    ''' bwLoadToolboxes_WorkerCompleted closes the status dialog, so LoadViewersForUnit runs after
    ''' the load and any chained reruns end. A queued call returns at once and does not call
    ''' LoadViewersForUnit.
    ''' </summary>
    Private Sub LoadToolboxesTHREADSAFE(ByVal LoadUnitList As Boolean, ByVal LoadPlatMap As Boolean, ByVal LoadOthers As Boolean, ByVal SuppressEvents As Boolean)
        'Ensure the fact sheet button is visible, if the user has the appropriate permissions.
        If gUsr.CheckRoleProperty("Manage Fact Sheets") Or gUsr.CheckRoleProperty("View Fact Sheets") Then
            GetControl_THREADSAFE(btnFactSheet).Visible = True
        Else
            GetControl_THREADSAFE(btnFactSheet).Visible = False
        End If

        ' While a load runs, the request only widens the pending arguments and never starts a
        ' second worker.
        If bwLoadToolboxes IsNot Nothing AndAlso bwLoadToolboxes.IsBusy Then
            If mPendingToolboxLoadArgs Is Nothing Then
                mPendingToolboxLoadArgs = New Object() {LoadUnitList, LoadPlatMap, LoadOthers, SuppressEvents}
            Else
                mPendingToolboxLoadArgs = New Object() {CBool(mPendingToolboxLoadArgs(0)) Or LoadUnitList,
                                                        CBool(mPendingToolboxLoadArgs(1)) Or LoadPlatMap,
                                                        CBool(mPendingToolboxLoadArgs(2)) Or LoadOthers,
                                                        CBool(mPendingToolboxLoadArgs(3)) Or SuppressEvents}
            End If
            Exit Sub
        End If

        mBLoadingUnitList = LoadUnitList
        mChainedToolboxLoads = 0
        ' Capturing the key now lets completion tell whether the selection moved during loading.
        mLoadingSelectionKey = CurrentSelectionKey()
        bwLoadToolboxes = New ComponentModel.BackgroundWorker
        bwLoadToolboxes.RunWorkerAsync(New Object() {LoadUnitList, LoadPlatMap, LoadOthers, SuppressEvents})
        fStatus = New frmStatus("Loading Account Dashboard.", True, False, False)
        fStatus.ShowDialog()

        Globals.fMain.LoadViewersForUnit()

    End Sub

    ''' <summary>
    ''' Runs on a worker thread. LoadDisplayFactSheetItems routes its control changes through
    ''' THREADED_Control_Add and THREADED_Control_Remove.
    ''' </summary>
    Private Sub bwLoadFS_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadFS.DoWork

        LoadDisplayFactSheetItems()

    End Sub
    ''' <summary>
    ''' Completion runs on the UI thread, so the repaint draws the new items and link labels.
    ''' </summary>
    Private Sub bwLoadFS_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadFS.RunWorkerCompleted

        pnlMain.Refresh()

    End Sub

    ''' <summary>
    ''' Rebuilds the fact sheet items for the current unit account. The old labels are removed first
    ''' and painting is held off through mFactSheetUnitAccount. Rows come from LoadFactSheetItems,
    ''' are split into items, and get link labels, and the visible ones are kept for the paint. Any
    ''' exception is swallowed.
    ''' </summary>
    Public Sub LoadDisplayFactSheetItems()

        Try
            Dim tbarDisplayFactSheetItems As New System.Collections.ArrayList
            ' The old labels are swapped out before anything else, then removed from pnlMain and
            ' disposed on the UI thread. Setting mFactSheetUnitAccount to 0 holds painting until
            ' the new items are ready.
            Dim tOldLinkLabels As List(Of LinkLabel) = mARListLinkLabels
            mARListLinkLabels = New List(Of LinkLabel)
            mFactSheetUnitAccount = 0
            If tOldLinkLabels IsNot Nothing Then
                For Each tOld As LinkLabel In tOldLinkLabels
                    THREADED_Control_Remove(tOld)
                Next
            End If

            Dim ds As New DataSet
            Dim sError As String = ""
            Dim sSQL As String = ""

            'Force the display of the unit number, lot number, and street address in the Account Dashboard.
            mARDisplayFactSheetItems = New ArrayList
            If gCore.CurrentUnitAccount IsNot Nothing Then
                'Get the Fact Sheet(s)
                sSQL = "EXEC LoadFactSheetItems " & xNullFunctions.iNull(Dashboards.MainAccount, 1, True) & ", " & xNullFunctions.iNull(gCore.CurrentUnitAccount.ID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)

                If DT.SelectFill(sSQL, "FS", ds, sError) Then

                    ' When no row has UserPreferenceISNull equal to 0, the rows for Unit Number,
                    ' Lot Number, Unit Address and Parcel Number are switched on in the table so
                    ' that the filter below keeps them. All other rows keep their values.
                    If ds.Tables("FS").Select("UserPreferenceISNull = 0").Length = 0 Then
                        For Each r As DataRow In ds.Tables("FS").Select("Field = 'Unit Number'")
                            r("ShowOnDashboard") = True
                            r("UserPreferenceIsNull") = False
                            r("Show") = True
                        Next

                        For Each r As DataRow In ds.Tables("FS").Select("Field = 'Lot Number'")
                            r("ShowOnDashboard") = True
                            r("UserPreferenceIsNull") = False
                            r("Show") = True
                        Next

                        For Each r As DataRow In ds.Tables("FS").Select("Field = 'Unit Address'")
                            r("ShowOnDashboard") = True
                            r("UserPreferenceIsNull") = False
                            r("Show") = True
                        Next

                        For Each r As DataRow In ds.Tables("FS").Select("Field = 'Parcel Number'")
                            r("ShowOnDashboard") = True
                            r("UserPreferenceIsNull") = False
                            r("Show") = True
                        Next
                    End If

                    'create a FactSheet object for each row in the datatable
                    For Each dr As DataRow In ds.Tables("FS").Rows
                        ' A row can yield several items. Each item gets a link label attempt, but
                        ' only rows with ShowOnDashboard true, UserPreferenceIsNull false, and
                        ' Show true or null are kept for painting.
                        Dim factSheetItemList = CreateFactSheetItemsFactory(dr)

                        For Each fsi As FactSheetItem In factSheetItemList
                            'create a Linklabel for each linkable object
                            Dim bShow As Boolean = IIf(IsDBNull(dr("Show")), True, xNullFunctions.bNull(dr("Show"), 0, True))
                            CreateLinkLabel(fsi)

                            If xNullFunctions.bNull(dr("ShowOnDashboard"), 0, True) And Not xNullFunctions.bNull(dr("UserPreferenceIsNull"), 0, True) And bShow Then
                                tbarDisplayFactSheetItems.Add(fsi)
                            End If

                        Next
                    Next

                End If
                ' The rebuild ends here: from now on pnlMain_Paint draws this list for this
                ' account. If SelectFill reported failure, the account ID is still recorded and an
                ' empty list is shown.
                mFactSheetUnitAccount = gCore.CurrentUnitAccount.ID
                mARDisplayFactSheetItems = tbarDisplayFactSheetItems


            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Turns one fact sheet row into items. Rows whose Field is exactly "Email Addresses" or "Phone
    ''' Numbers" hold several values joined by semicolons, and each value becomes its own item. Only
    ''' the first item keeps the label, so the paint stacks the rest 16 pixels apart under it.
    ''' Example: "a;b;c" gives three items labeled, blank, blank; an empty or trailing segment still
    ''' becomes an item.
    ''' </summary>
    Private Function CreateFactSheetItemsFactory(ByVal factSheetRow As DataRow) As List(Of FactSheetItem)
        Dim factSheetItemList As New List(Of FactSheetItem)

        'The datatable may contain a single row of email addresses separated by a semicolon, or a single row of phone numbers separated by a semicolon.
        'Create a factsheetitem for each email address or phone number.
        Dim field As String = CStr(factSheetRow("Field"))
        ' Counts every split value of either field; only whether it is above zero matters.
        Dim nullEmailCount As Integer = 0

        If Not field.Equals("Email Addresses") AndAlso Not field.Equals("Phone Numbers") Then
            factSheetItemList.Add(New FactSheetItem(factSheetRow))
        Else
            Dim Values() As String = Split(xNullFunctions.sNull(factSheetRow("Value"), 0, True), ";")
            For Each Value As String In Values
                Dim newItem As New FactSheetItem(factSheetRow)
                newItem.Value = Value

                If nullEmailCount > 0 Then newItem.Field = String.Empty
                factSheetItemList.Add(newItem)
                nullEmailCount += 1
            Next
        End If

        Return factSheetItemList

    End Function

    ''' <summary>
    ''' Creates one hidden link label per distinct Field for linkable items and parents it to
    ''' pnlMain on the UI thread. The paint later sets its font, text and position. Items that are
    ''' not linkable get no label.
    ''' </summary>
    Private Sub CreateLinkLabel(ByVal fsi As FactSheetItem)

        Dim tLL As LinkLabel
        If fsi.IsLinkable Then
            'Make certain a linklabel doesn't already exist for this field
            '(email addresses and/or phone numbers might exist multiple times)

            For Each cLL As LinkLabel In mARListLinkLabels
                ' Tag holds the Field text that the paint uses to find the label, so a later item
                ' with the same Field reuses the first label.
                If cLL.Tag = fsi.Field Then
                    Exit Sub
                End If
            Next

            tLL = New LinkLabel
            tLL.Text = fsi.Value.ToString
            tLL.Tag = fsi.Field
            tLL.AutoSize = True

            AddHandler tLL.LinkClicked, AddressOf Me.LinkLabel_Clicked
            tLL.Visible = False

            THREADED_Control_Add(pnlMain, tLL)
            tLL.BackColor = Color.Transparent
            mARListLinkLabels.Add(tLL)

        End If

    End Sub

    Private Sub LinkLabel_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim thisLL As LinkLabel = CType(sender, LinkLabel)
        Dim str As String = thisLL.Text

        If (str.ToLower.StartsWith("http://") Or str.ToLower.StartsWith("https://")) = False Then str = "http://" & str
        Try
            System.Diagnostics.Process.Start(str)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Unpacks the four flags, in order LoadUnitList, LoadPlatMap, LoadOthers and SuppressEvents,
    ''' that LoadToolboxesTHREADSAFE or a chained rerun packed. Loader exceptions are rethrown, so
    ''' they arrive in e.Error at completion.
    ''' </summary>
    Private Sub bwLoadToolboxes_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadToolboxes.DoWork
        LoadThreadedToolboxes(e.Argument(0), e.Argument(1), e.Argument(2), e.Argument(3))

    End Sub
    ''' <summary>
    ''' Decides whether to chain another run or finish. Pending arguments are taken and cleared
    ''' first, and they rerun only when the selection key differs from the one the last run started
    ''' with and fewer than three reruns have chained. Otherwise they are discarded, the fact sheet
    ''' rebuild starts, the status dialog closes and any error from the run is shown. Example: a
    ''' load started at key 5:40 finishes while the key reads 7:41, so the merged request runs again
    ''' with the dialog still open.
    ''' </summary>
    Private Sub bwLoadToolboxes_WorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadToolboxes.RunWorkerCompleted
        mBLoadingUnitList = False
        Dim tPendingProc As Object() = mPendingToolboxLoadArgs
        mPendingToolboxLoadArgs = Nothing
        Try
            If tPendingProc IsNot Nothing Then
                Dim tKey As String = CurrentSelectionKey()
                If tKey <> mLoadingSelectionKey AndAlso mChainedToolboxLoads < MAX_CHAINED_TOOLBOX_LOADS Then
                    mChainedToolboxLoads += 1
                    mLoadingSelectionKey = tKey
                    mBLoadingUnitList = tPendingProc(0)
                    bwLoadToolboxes = New ComponentModel.BackgroundWorker
                    bwLoadToolboxes.RunWorkerAsync(tPendingProc)
                    Return
                End If
            End If
        Catch ex As Exception
        End Try

        mChainedToolboxLoads = 0

        'Rebuild Fact Sheet
        bwLoadFS = New ComponentModel.BackgroundWorker
        bwLoadFS.RunWorkerAsync()
        If fStatus IsNot Nothing Then
            fStatus.Close()
        End If
        If e.Error IsNot Nothing Then
            MsgBox("An error occurred while loading the Account Dashboard.  The error was:  " & e.Error.Message, MsgBoxStyle.Exclamation, "Dashboard Loading Error")
        End If


    End Sub

    ''' <summary>
    ''' Reports whether the panel for a title is showing, which means any visibility except
    ''' AutoHide, and stops at the first matching panel. A panel matches when the title starts with
    ''' its text, when the title is Renter or Tenant Accounts and the panel is Owner Accounts, or
    ''' when the title is Owner Accounts and the panel is Renter Accounts. And binds tighter than Or
    ''' in VB, which gives that grouping. With no match the result is False.
    ''' </summary>
    Private Function CheckToolboxVisible(ByVal title As String) As Boolean
        For Each p As DevExpress.XtraBars.Docking.DockPanel In newdockman.Panels
            If title.Trim.ToLower.StartsWith(p.Text.Trim.ToLower) Or (title.Trim.ToLower = "renter accounts" Or title.Trim.ToLower = "tenant accounts") And p.Text.Trim.ToLower = "owner accounts" _
                Or (title.Trim.ToLower = "owner accounts") And p.Text.Trim.ToLower = "renter accounts" Then
                If p.Visibility <> DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                    Return True

                Else
                    Return False

                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Runs on the worker thread, and each loader marshals itself to its form's thread.
    ''' SupressEvents becomes the unit list's bLoadForm, so only loads started with SuppressEvents
    ''' True do a full unit list LoadForm. Charts load on every call whatever the flags are.
    ''' </summary>
    Private Sub LoadThreadedToolboxes(ByVal LoadUnitList As Boolean, ByVal LoadPlatMap As Boolean, ByVal LoadOthers As Boolean, ByVal SupressEvents As Boolean)


        If LoadUnitList Then LoadToolbox_UnitListTHREADSAFE(SupressEvents)

        If LoadPlatMap Then LoadToolbox_PlatMapTHREADSAFE()

        If LoadOthers Then
            LoadToolbox_ContactListTHREADSAFE()
            LoadToolbox_OwnerAccountTHREADSAFE()
            LoadToolbox_TransactionAccountsTHREADSAFE()
            LoadToolbox_ContactsTHREADSAFE()
            LoadToolbox_ACHTHREADSAFE()
            LoadToolbox_UnitDetailsTHREADSAFE()
            LoadToolbox_NotesTHREADSAFE()
            LoadToolbox_PBKTHREADSAFE()
            LoadToolbox_VehiclesTHREADSAFE()
            LoadToolbox_DocumentsTHREADSAFE()
        End If
        LoadToolbox_ChartsTHREADSAFE()

    End Sub

    ''' <summary>
    ''' Every loader below follows this pattern. It logs entry and times the call. Off the form's
    ''' thread, it invokes itself synchronously on that thread, so the nested call logs its own
    ''' entry and timing as well. On the UI thread it does work only when its panel is not
    ''' auto-hidden. Exceptions are logged as faults and rethrown.
    ''' </summary>
    Private Sub LoadToolbox_ChartsTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_ChartsTHREADSAFE",
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance),
            "Account Dashboard.Charts", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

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

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_ChartsTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_ChartsTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Charts")
        End Try

    End Sub
    ''' <summary>
    ''' GetMethod is given the Boolean parameter type so the logger resolves this method by
    ''' signature, and bLoadForm is logged with it. On the UI thread, layout is suspended, the
    ''' import and data-management bar items are hidden, and the list fully reloads only when
    ''' bLoadForm is True. The current unit is then selected.
    ''' </summary>
    Private Sub LoadToolbox_UnitListTHREADSAFE(ByVal bLoadForm As Boolean)

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_UnitListTHREADSAFE",
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing),
            "Account Dashboard.Unit List", New Object() {bLoadForm}, True)

        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try

            If fUL.InvokeRequired Then
                Dim d As New DELLoadToolbox_UnitList(AddressOf LoadToolbox_UnitListTHREADSAFE)
                fUL.Invoke(d, New Object() {bLoadForm})
            Else
                fUL.SuspendLayout()

                If CheckToolboxVisible(fUL.Text) = True Then
                    fUL.bbiImport.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    fUL.bbiDataManagementMode.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    If bLoadForm Then fUL.LoadForm()
                    fUL.SelectUnit(False)
                End If

                fUL.ResumeLayout()
            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_UnitListTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_UnitListTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Unit List")
        End Try
    End Sub

    Private Sub LoadToolbox_PlatMapTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_PlatMapTHREADSAFE",
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.Plat Map", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try


            If fPM.InvokeRequired Then
                Dim d As New DELLoadToolbox_PlatMap(AddressOf LoadToolbox_PlatMapTHREADSAFE)
                fPM.Invoke(d)
            Else
                ' Whenever the panel is showing, fPM hides its tsbPlatMapper item, reloads
                ' completely and reselects the unit.
                If CheckToolboxVisible(fPM.Text) = True Then
                    fPM.tsbPlatMapper.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    fPM.LoadForm()
                    fPM.SelectUnit()
                End If
            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_PlatMapTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_PlatMapTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Plat Map")
        End Try

    End Sub

    Private Sub LoadToolbox_ContactListTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_ContactListTHREADSAFE",
           Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.Group Contacts", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try


            If fGC.InvokeRequired Then
                Dim d As New DELLoadToolbox_ContactList(AddressOf LoadToolbox_ContactListTHREADSAFE)
                fGC.Invoke(d)
            Else
                ' When its panel shows, fGC reloads completely and then selects the unit.
                If CheckToolboxVisible(fGC.Text) = True Then
                    fGC.LoadForm()
                    fGC.SelectUnit(False)
                End If
            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_ContactListTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_ContactListTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Group Contacts")
        End Try
    End Sub

    ''' <summary>
    ''' Loads when the panel shows under either title. The panel is renamed to Tenant Accounts for
    ''' renter accounts and to Owner Accounts otherwise, so the title follows the account kind, and
    ''' ToggleToolbox1 and CheckToolboxVisible accept either name. fOA then selects the unit with
    ''' both stored flags.
    ''' </summary>
    Private Sub LoadToolbox_OwnerAccountTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_OwnerAccountTHREADSAFE",
           Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.Owner Accounts", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try

            If fOA.InvokeRequired Then
                Dim d As New DELLoadToolbox_OwnerAccount(AddressOf LoadToolbox_OwnerAccountTHREADSAFE)
                fOA.Invoke(d)
            Else

                Dim bDoWork As Boolean = False
                If CheckToolboxVisible("Owner Accounts") = True Then
                    bDoWork = True
                ElseIf CheckToolboxVisible("Tenant Accounts") = True Then
                    bDoWork = True
                End If

                If bDoWork = True Then
                    For Each d As DevExpress.XtraBars.Docking.DockPanel In newdockman.Panels
                        If d.Text.Trim.ToLower = "tenant accounts" Or d.Text.Trim.ToLower = "owner accounts" Then
                            If bIsRenterAccount = True Then
                                d.Text = "Tenant Accounts"
                            Else
                                d.Text = "Owner Accounts"
                            End If

                        End If
                    Next

                    fOA.SelectUnit(bIsRentalOwnerAccount, bIsRenterAccount)
                End If


            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_OwnerAccountTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_OwnerAccountTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Owner Accounts")
        End Try

    End Sub

    Private Sub LoadToolbox_TransactionAccountsTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_TransactionAccountsTHREADSAFE",
          Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.Accounting Summary", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try

            ' fUATA exists only when gCaliberExpress is False, so this check comes before any use
            ' of it; otherwise the loader only logs.
            If Not gCaliberExpress Then

                If fUATA.InvokeRequired Then
                    Dim d As New DELLoadToolbox_TransactionAccounts(AddressOf LoadToolbox_TransactionAccountsTHREADSAFE)
                    fUATA.Invoke(d)
                Else
                    If CheckToolboxVisible(fUATA.Text) = True Then
                        fUATA.SelectUnitAccount()
                    End If

                End If
            End If


        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_TransactionAccountsTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_TransactionAccountsTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Accounting Summary")
        End Try

    End Sub

    Private Sub LoadToolbox_ContactsTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_ContactsTHREADSAFE",
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.Contacts", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try


            If fC.InvokeRequired Then
                Dim d As New DELLoadToolbox_Contacts(AddressOf LoadToolbox_ContactsTHREADSAFE)
                fC.Invoke(d)
            Else
                If CheckToolboxVisible(fC.Text) = True Then
                    fC.SelectUnitAccount()
                End If

            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_ContactsTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_ContactsTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Contacts")
        End Try


    End Sub

    Private Sub LoadToolbox_ACHTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_ACHTHREADSAFE",
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.ACH Definitions", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try


            ' The same guard for fACH, which is also never created while mHideHomeOwnerACH is set.
            If Not mHideHomeOwnerACH AndAlso Not gCaliberExpress Then
                If fACH.InvokeRequired Then
                    Dim d As New DELLoadToolbox_ACH(AddressOf LoadToolbox_ACHTHREADSAFE)
                    fACH.Invoke(d)
                Else
                    If CheckToolboxVisible(fACH.Text) = True Then
                        fACH.SelectUnitAccount(False)
                    End If
                End If
            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_ACHTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_ACHTHREADSAFE",
                Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.ACH Definitions")
        End Try

    End Sub

    Private Sub LoadToolbox_UnitDetailsTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_UnitDetailsTHREADSAFE",
           Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.Unit Details", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try


            If fUD.InvokeRequired Then
                Dim d As New DELLoadToolbox_UnitDetails(AddressOf LoadToolbox_UnitDetailsTHREADSAFE)
                fUD.Invoke(d)
            Else
                If CheckToolboxVisible(fUD.Text) = True Then
                    fUD.SelectUnitAccount()
                End If

            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_UnitDetailsTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_UnitDetailsTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Unit Details")
        End Try

    End Sub

    Private Sub LoadToolbox_NotesTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_NotesTHREADSAFE",
           Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.Notes", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try


            If fN.InvokeRequired Then
                Dim d As New DELLoadToolbox_Notes(AddressOf LoadToolbox_NotesTHREADSAFE)
                fN.Invoke(d)
            Else
                If CheckToolboxVisible(fN.Text) = True Then
                    fN.LoadForm(True, False)
                End If

            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_NotesTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_NotesTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Notes")
        End Try

    End Sub
    ''' <summary>
    ''' Each FiltersChanged from fN makes it save its filter settings at once.
    ''' </summary>
    Private Sub fN_FiltersChanged() Handles fN.FiltersChanged
        fN.SaveFilterSettings()
    End Sub
    Private Sub LoadToolbox_PBKTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_PBKTHREADSAFE",
           Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.Passes, Badges and Keys", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try


            If fPBK.InvokeRequired Then
                Dim d As New DELLoadToolbox_PBK(AddressOf LoadToolbox_PBKTHREADSAFE)
                fPBK.Invoke(d)
            Else
                If CheckToolboxVisible(fPBK.Text) = True Then
                    fPBK.LoadForm()
                End If

            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_PBKTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_PBKTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Passes, Badges and Keys")
        End Try

    End Sub

    Private Sub LoadToolbox_VehiclesTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_VehiclesTHREADSAFE",
           Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.Vehicles", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try


            If fV.InvokeRequired Then
                Dim d As New DELLoadToolbox_Vehicles(AddressOf LoadToolbox_VehiclesTHREADSAFE)
                fV.Invoke(d)
            Else
                If CheckToolboxVisible(fV.Text) = True Then
                    fV.LoadForm()
                End If

            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_VehiclesTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_VehiclesTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Vehicles")
        End Try

    End Sub

    Private Sub LoadToolbox_DocumentsTHREADSAFE()

        LoggingService.MethodTimeLogger.Enter([GetType]().GetMethod("LoadToolbox_DocumentsTHREADSAFE",
           Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), "Account Dashboard.Documents", True)
        Dim tTimer As New Stopwatch
        tTimer.Start()

        Try


            If fD.InvokeRequired Then
                Dim d As New DELLoadToolbox_Documents(AddressOf LoadToolbox_DocumentsTHREADSAFE)
                fD.Invoke(d)
            Else
                If CheckToolboxVisible(fD.Text) = True Then
                    fD.LoadForm()
                End If

            End If

        Catch ex As Exception

            LoggingService.MethodTimeLogger.Fault([GetType]().GetMethod("LoadToolbox_DocumentsTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), ex)
            Throw

        Finally
            tTimer.Stop()
            LoggingService.MethodTimeLogger.Log([GetType]().GetMethod("LoadToolbox_DocumentsTHREADSAFE",
               Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance), tTimer.ElapsedMilliseconds,
               "Account Dashboard.Documents")
        End Try

    End Sub


    Private Delegate Function DEL_GetControl(ByVal c As Control) As Control
    ''' <summary>
    ''' Returns c itself, going through Invoke when it is called off c's thread. The paint and
    ''' LoadToolboxesTHREADSAFE use it before reading or setting properties.
    ''' </summary>
    Private Function GetControl_THREADSAFE(ByVal c As System.Windows.Forms.Control) As System.Windows.Forms.Control
        If c.InvokeRequired Then
            Dim d As New DEL_GetControl(AddressOf GetControl_THREADSAFE)
            Return c.Invoke(d, New Object() {c})
        Else
            Return c
        End If
    End Function
    Private Delegate Sub DEL_AddControl(ByRef pc As Control, ByRef c As Control)
    ''' <summary>
    ''' Parents c to pc by first moving to pc's thread and then, if c still needs marshalling, to
    ''' c's thread. Setting Parent adds c to pc's Controls.
    ''' </summary>
    Private Sub THREADED_Control_Add(ByRef pc As Control, ByRef c As Control)
        If pc.InvokeRequired Then
            Dim d As New DEL_AddControl(AddressOf THREADED_Control_Add)
            pc.Invoke(d, New Object() {pc, c})
        Else
            If c.InvokeRequired Then
                Dim d1 As New DEL_AddControl(AddressOf THREADED_Control_Add)
                c.Invoke(d1, New Object() {pc, c})
            Else
                c.Parent = pc
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes c from pnlMain and disposes it on pnlMain's thread, so callers must not use c
    ''' afterwards.
    ''' </summary>
    Private Sub THREADED_Control_Remove(ByVal c As Control)
        If pnlMain.InvokeRequired Then
            pnlMain.Invoke(New Action(Of Control)(AddressOf THREADED_Control_Remove), c)
        Else
            pnlMain.Controls.Remove(c)
            c.Dispose()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Converts the pnlMain point to screen coordinates and then to main-form client coordinates
    ''' before raising the event.
    ''' </summary>
    Private Sub PopUpToolboxPanel(ByVal loc As Point)
        RaiseEvent RaiseToolboxPanel(Dashboards.MainAccount, Globals.fMain.PointToClient(pnlMain.PointToScreen(loc)))
    End Sub
    ''' <summary>
    ''' A right-click opens the toolbox picker at the pointer and any other button closes it.
    ''' Advanced search results are hidden either way.
    ''' </summary>
    Private Sub pnlMain_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMain.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            PopUpToolboxPanel(e.Location)
        Else
            CloseToolboxPanel()
        End If
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
    End Sub

    Private Sub CloseToolboxPanel()
        RaiseEvent CloseMasterToolboxPanel()
    End Sub

    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Globals.fMain.SaveLayoutToolStripMenuItem.PerformClick()
    End Sub

    Private Sub ToolStrip1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75, FontStyle.Underline), Brushes.WhiteSmoke, 64, 6)
        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75, FontStyle.Underline), Brushes.DarkBlue, 63, 5)

    End Sub

    ''' <summary>
    ''' Closes the toolbox picker whenever the dashboard is hidden, so the picker is not left open
    ''' for a dashboard that is out of view.
    ''' </summary>
    Private Sub ucAccount_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then
            CloseToolboxPanel()
        End If


    End Sub

    ''' <summary>
    ''' Keeps the main form's toolbox menu check marks in step with the panels when one is closed.
    ''' </summary>
    Private Sub dockman_ClosedPanel(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles newdockman.ClosedPanel
        'This routine updates the tools menu in the main form with the visible property of all the panels in this dashboard.
        Globals.fMain.SetToolboxItem(Dashboards.MainAccount, e.Panel.Text)

    End Sub

    ''' <summary>
    ''' Hides advanced search results when a panel slides into auto-hide, but not while Load is
    ''' restoring the layout.
    ''' </summary>
    Private Sub dockman_CreateAutoHideContainer(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.AutoHideContainerEventArgs) Handles newdockman.CreateAutoHideContainer

        If Not mbLoading Then
            EventFactory.Factory.RaiseHideAdvancedSearchResults()
        End If

    End Sub
    ''' <summary>
    ''' Repaints after docking ends so that the fact sheet text is laid out for the new panel size.
    ''' </summary>
    Private Sub newdockman_EndDocking(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.EndDockingEventArgs) Handles newdockman.EndDocking
        pnlMain.Refresh()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Opens a modeless fact sheet window for the current unit account, or tells the user to wait
    ''' if no account has loaded yet. Closing the window starts a fact sheet rebuild through
    ''' FFSFormClosed.
    ''' </summary>
    Private Sub btnFactSheet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFactSheet.Click

        If gCore.CurrentUnitAccount Is Nothing Then
            MsgBox("The Account Dashboard is still loading.  Please wait for the unit to finish loading, then open the Fact Sheet again.", MsgBoxStyle.Information, "Fact Sheet")
            Exit Sub
        End If


        ffs = New frmFactSheet(Dashboards.MainAccount, gCore.CurrentUnitAccount.ID, gCore.CurrentUnitAccount.ClientID, gCore.CurrentUnitAccount.AccountNumber, True)
        AddHandler ffs.FormClosed, AddressOf FFSFormClosed
        ffs.Show()


    End Sub

    ''' <summary>
    ''' Detaches the handler from ffs and rebuilds the fact sheet items on a new bwLoadFS worker, so
    ''' changes made in the window appear on the dashboard.
    ''' </summary>
    Public Sub FFSFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        RemoveHandler ffs.FormClosed, AddressOf FFSFormClosed
        bwLoadFS = New ComponentModel.BackgroundWorker
        bwLoadFS.RunWorkerAsync()

    End Sub

    Private Sub btnFactSheet_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFactSheet.EditValueChanged

    End Sub

#End Region

    Private Sub ucAcct_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' Text is painted in panel coordinates, so the whole panel repaints on every scroll.
    ''' </summary>
    Private Sub pnlMain_Scroll(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.XtraScrollEventArgs) Handles pnlMain.Scroll
        pnlMain.Refresh()
    End Sub

    Private Sub pnlScroll_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlScroll.LocationChanged

    End Sub

    Private Sub ucAccount_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

    End Sub

    ''' <summary>
    ''' Builds the dock layout and the child forms, then sets each toolbox menu item's check mark by
    ''' whether its panel is auto-hidden. The accounting and ACH items are skipped when
    ''' gCaliberExpress is set, because those forms are absent, and ACH is also skipped while it is
    ''' hidden. The unit list panel is matched by prefix, Notes by literal text and the rest by each
    ''' form's Text.
    ''' </summary>
    Private Sub ucAccount_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        mbLoading = True
        pnlMain.SuspendLayout()
        LoadDockManager()

        For Each p As DevExpress.XtraBars.Docking.DockPanel In newdockman.Panels
            If Not gCaliberExpress Then
                If p.Text = fUATA.Text Then
                    Globals.fMain.UnitTransactionAccountsToolStripMenuItem.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
                ElseIf (Not mHideHomeOwnerACH) AndAlso p.Text = fACH.Text Then
                    Globals.fMain.ACHDefinitionsToolStripMenuItem.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
                End If
            End If

            If p.Text.Trim.ToLower.StartsWith("unit list") Then
                Globals.fMain.AccountUnitListToolStripMenuItem.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
            ElseIf p.Text = fGC.Text Then
                Globals.fMain.GroupContactsToolStripMenuItem.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
            ElseIf p.Text = fPM.Text Then
                Globals.fMain.AccountPlatMapToolStripMenuItem.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
            ElseIf p.Text = fOA.Text Then
                Globals.fMain.OwnerAccountsToolStripMenuItem.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
            ElseIf p.Text = fC.Text Then
                Globals.fMain.ContactsToolStripMenuItem1.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
            ElseIf p.Text = fUD.Text Then
                Globals.fMain.UnitDetailsToolStripMenuItem.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
            ElseIf p.Text = "Notes" Then
                Globals.fMain.NotesToolStripMenuItem1.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
            ElseIf p.Text = fPBK.Text Then
                Globals.fMain.PassesBadgesAndKeysToolStripMenuItem.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
            ElseIf p.Text = fV.Text Then
                Globals.fMain.VehiclesToolStripMenuItem.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)
            ElseIf p.Text = fD.Text Then
                Globals.fMain.DocumentsToolStripMenuItem1.Checked = Not (p.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide)

            End If
        Next
        mbLoading = False
        pnlMain.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Shows btnCopyLabel 8 pixels in from the right and 12 above the top of the first value
    ''' rectangle under the pointer, and prepares its text; when no rectangle is hit the button
    ''' hides. Only the text before the first tab is kept, with trailing spaces removed. Example:
    ''' "Lot 14", a tab, then "Phase 2" copies "Lot 14".
    ''' </summary>
    Private Sub pnlMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMain.MouseMove
        Dim bShow As Boolean = False
        For Each dl As DashboardLabel In listDashboardLabel
            If dl.Rect.Contains(e.X, e.Y) Then
                btnCopyLabel.Location = New Point(dl.Rect.X - 8 + dl.Rect.Width, dl.Rect.Y - 12)
                btnCopyLabel.Visible = True
                bShow = True

                If dl.Name.Contains(vbTab) Then
                    textToCopy = dl.Name.Split(vbTab)(0)
                Else
                    textToCopy = dl.Name
                End If
                textToCopy = textToCopy.TrimEnd()

                Exit For
            End If
        Next

        If bShow = False Then
            btnCopyLabel.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Puts the prepared text on the clipboard; textToCopy holds the value last hovered.
    ''' </summary>
    Private Sub btnCopyLabel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCopyLabel.Click
        My.Computer.Clipboard.SetText(textToCopy)
    End Sub
End Class
