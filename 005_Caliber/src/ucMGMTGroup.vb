' Hosts the group dashboard: a header panel that paints the current group's name, code and
' manager, surrounded by dock panels whose layout is saved to and restored from an XML file in the
' user settings folder. LoadForm applies role checks, starts a background worker and blocks on a
' modal status dialog; the worker marshals the contact list load back onto that form's UI thread,
' and the completion handler closes the dialog. Clicks on the header either close the shared
' toolbox panel or raise an event asking the host to pop it up. The change button edits and saves
' the current group through a dialog, then reports name or code changes to listeners.
Imports APVBCheckPrinting.APVBCheckPrinting
Imports System.ComponentModel
Imports DevExpress.XtraBars.Docking
Imports AlmeVo.Enums
Imports SharedObjects
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO

Public Class ucMGMTGroup
    Inherits ucBaseDashboard
    ''' <summary>
    ''' Mirrors the editable settings of one group, so callers can change the copies and write them
    ''' all back at once. Call Load with a group before Save, because Save writes into whatever
    ''' group Load stored.
    ''' </summary>
    Public Class GroupSettings
        Private mPlural As String
        Private mSingular As String
        Private mUseSMTP As Boolean
        Private mSMTP As String
        Private mUseGPS As String
        Private mTrackGPS As Boolean

        ''' <summary>
        ''' The group that Load copied from and that Save writes back into.
        ''' </summary>
        Private mGroup As Common_Objects.Group
        Public Sub New()
        End Sub

        Public Property Plural As String
            Get
                Return mPlural
            End Get
            Set(ByVal value As String)
                mPlural = value
            End Set
        End Property

        Public Property Singular As String
            Get
                Return mSingular
            End Get
            Set(ByVal value As String)
                mSingular = value
            End Set
        End Property

        Public Property UseSMTP As Boolean
            Get
                Return mUseSMTP
            End Get
            Set(ByVal value As Boolean)
                mUseSMTP = value
            End Set
        End Property

        Public Property SMTP As String
            Get
                Return mSMTP
            End Get
            Set(ByVal value As String)
                mSMTP = value
            End Set
        End Property

        Public Property UseGPS As Boolean
            Get
                Return mUseGPS
            End Get
            Set(ByVal value As Boolean)
                mUseGPS = value
            End Set
        End Property

        Public Property TrackGPS As Boolean
            Get
                Return mTrackGPS
            End Get
            Set(ByVal value As Boolean)
                mTrackGPS = value
            End Set
        End Property

        ''' <summary>
        ''' Copies the group's unit names, email host settings and GPS options into the local
        ''' fields. Passing Nothing clears the stored group but leaves the field values as they
        ''' were.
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

        ''' <summary>
        ''' Copies every field back onto the stored group, then asks the group to save itself. The
        ''' message filled in by the group's Save is not passed on, so a failure is silent here.
        ''' </summary>
        Public Sub Save()
            Dim msg As String = ""
            With mGroup
                .UnitNamePlural = mPlural
                .UnitNameSingular = mSingular
                .EmailCustomSMTP = mUseSMTP
                .EmailSMTPHost = mSMTP
                .EnableGPS = mUseGPS
                .TrackRoutes = mTrackGPS
                .Save(msg)
            End With
        End Sub
    End Class
    ''' <summary>
    ''' Lists of loaded unit and common area objects; AddUnits and AddCommonAreas append to these
    ''' without clearing them first.
    ''' </summary>
    Public ParentNode As Object
    'Lists
    Public Units As ArrayList = New ArrayList
    Public CommonAreas As ArrayList = New ArrayList
    'Forms
    Private bCanEditGroupInfo As Boolean = True

    'Flags
    Dim bToolboxPanelLoaded As Boolean = False
    Dim bIsToolboxLoading As Boolean = False
    ''' <summary>
    ''' dLoc, pLoc and rectTools hold pointer and layout positions; rectTools is refreshed on every
    ''' paint with the bounds returned for the toolbox help text.
    ''' </summary>
    Private tbMouseDown As Boolean = False
    Private dLoc, pLoc As Point
    Private rectTools As Rectangle
    ''' <summary>
    ''' The tree node that cmnu_Clicked searches under; each successful match moves it down to the
    ''' matched child, so repeated menu picks walk deeper into the tree.
    ''' </summary>
    Private ParentSubGroupNode As TreeListNode

    Dim bReloadUnits As Boolean = False

    ''' <summary>
    ''' Column indexes for sorting unit lists, running 0 to 7 from account number through occupant
    ''' first name.
    ''' </summary>
    Enum SortCol
        AccountNumber = 0
        UnitNumber = 1
        Address = 2
        ParcelNumber = 3
        OwnerLastName = 4
        OwnerFirstName = 5
        OccupantLastName = 6
        OccupantFirstName = 7
    End Enum
    ''' <summary>
    ''' Which view started the current selection, so a selection change can be told apart from its
    ''' own echo.
    ''' </summary>
    Enum SelectEventSources
        None
        UnitList
        PlatImage
        ContactList
    End Enum

    Dim mSelectEventSource As SelectEventSources = SelectEventSources.None
    Dim mBLoading As Boolean = False

    Private fStatus As Common_Objects.frmStatus
    ''' <summary>
    ''' True only while the constructor runs.
    ''' </summary>
    Private mConstructor As Boolean = False

    ''' <summary>
    ''' Restores the saved dock layout before the control is shown, so panels appear where the user
    ''' left them.
    ''' </summary>
    Public Sub New()
        mConstructor = True
        InitializeComponent()
        ' The reason I do this in the constructor is
        ' so winforms designer always renders a panel
        ' like it resized is performed in the dashboard the
        ' way it is, this creates a false strech of the nav icon
        ' inside the dashboard panel when the dashboard is invoked
        ' the panel shifts is state back to normal,
        ' then redistributes the real building container
        ' this covers both not having the panel disturbed
        ' and proper initilized state being placed upon the
        ' the building container.
        SuspendLayout()
        ' Layout on both the control and the main panel is suspended while the layout is restored,
        ' so the panels are arranged once on resume rather than after every change.
        pnlMain.SuspendLayout()

        Dim hasLayout As Boolean = False
        ' A saved per-user layout is tried first; if it is missing or fails to load, hasLayout
        ' stays False and the embedded default is used instead.
        If File.Exists(gUserSettingsPath & "\DEMgmtGroup.xml") Then
            Try
                dockman.RestoreLayoutFromXml(gUserSettingsPath & "\DEMgmtGroup.xml")
                hasLayout = True
            Catch ex As Exception
            End Try
        End If

        If Not hasLayout Then
            Try
                ' The default layout is embedded in the assembly under the application name plus
                ' ".DEMgmtGroup.xml"; if no such resource exists the designer layout stays.
                Dim stream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(gAppName & ".DEMgmtGroup.xml")
                If stream IsNot Nothing Then
                    Dim fs2 As New System.IO.FileStream(gUserSettingsPath & "\DEMgmtGroup.xml", IO.FileMode.Create)

                    Dim b As Byte

                    ' Copies the resource one byte at a time into the user settings file, so the
                    ' later SaveLayout and the next start both find it at the same path.
                    For i As Integer = 0 To CInt(stream.Length - 1)
                        b = CByte(stream.ReadByte)
                        fs2.WriteByte(b)
                    Next

                    fs2.Flush()
                    fs2.Close()
                    fs2.Dispose()
                    fs2 = Nothing

                    stream.Flush()
                    stream.Close()
                    stream.Dispose()
                    stream = Nothing

                    Try
                        ' Any error while loading the default is swallowed, so a bad layout file
                        ' never stops the control from being built.
                        dockman.RestoreLayoutFromXml(gUserSettingsPath & "\DEMgmtGroup.xml")
                    Catch ex As Exception
                    End Try
                End If
            Catch exDefaultXml As Exception
            End Try
        End If

        pnlMain.ResumeLayout()
        ResumeLayout()
        mConstructor = False
    End Sub

    Private Sub ucGroup_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed


    End Sub
    ''' <summary>
    ''' Dock panels are visited while mBLoading is True, and focus is handed back to the main form
    ''' once loading ends.
    ''' </summary>
    Private Sub ucGroup_Load(sender As Object, e As EventArgs) Handles Me.Load
        mBLoading = True
        pnlMain.SuspendLayout()
        For Each dp As DockPanel In dockman.Panels
            Select Case dp.Text
                Case "Unit List"
                Case "Group Contacts"
            End Select
        Next
        mBLoading = False
        pnlMain.ResumeLayout()
        fMain.Focus()
    End Sub

    ''' <summary>
    ''' For each toolbox the user's role does not allow, hides its dock panel and unchecks the
    ''' matching menu item on the main form, so menu state and panel visibility stay in step. A
    ''' checked item is the only trigger; a toolbox whose item is unchecked is left alone.
    ''' </summary>
    Private Sub CheckRolePropertiesForToolboxes()
        If fMain.CheckRolePropertyForForm("Plat Map", True) = False Then
            If fMain.GroupPlatMapToolStripMenuItem.Checked Then
                ToggleToolbox1("Plat Map", False)
                fMain.GroupPlatMapToolStripMenuItem.Checked = False
            End If
        End If

        If fMain.CheckRolePropertyForForm("Unit List", True) = False Then
            If fMain.GroupUnitListToolStripMenuItem.Checked Then
                ToggleToolbox1("Unit List", False)
                fMain.GroupUnitListToolStripMenuItem.Checked = False
            End If
        End If
        If fMain.CheckRolePropertyForForm("Common Area List", True) = False Then
            If fMain.CommonAreasToolStripMenuItem.Checked Then
                ToggleToolbox1("Common Area List", False)
                fMain.CommonAreasToolStripMenuItem.Checked = False
            End If
        End If
        If fMain.CheckRolePropertyForForm("Group Contacts", True) = False Then
            If fMain.ContactListToolStripMenuItem.Checked Then
                ToggleToolbox1("Contact List", False)
                fMain.ContactListToolStripMenuItem.Checked = False
            End If
        End If
        If fMain.CheckRolePropertyForForm("Group Info", False) = False Then
            If fMain.GroupInfoToolStripMenuItem.Checked Then
                ToggleToolbox1("Group Settings", False)
                fMain.GroupInfoToolStripMenuItem.Checked = False
            End If
        End If

        If fMain.CheckRolePropertyForForm("Manage Client Posting Codes", False) = False Then
            If fMain.GroupLockboxSettingsToolStripMenuItem.Checked Then
                ToggleToolbox1("Group Lockbox Settings", False)
                fMain.GroupLockboxSettingsToolStripMenuItem.Checked = False
            End If
        End If
        ' The change button is shown to anyone with any of the three group roles; its caption is
        ' CHANGE when the user also has an edit-level role and VIEW otherwise.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Group Info") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Edit Groups") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Add/Delete Groups") Then
            btnChange.Visible = True
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Group Info") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Edit Groups") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Add/Delete Groups") Then
                btnChange.Text = "CHANGE"
            Else
                btnChange.Text = "VIEW"
            End If
        Else
            btnChange.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Role checks run first so hidden toolboxes are not loaded. The plat image is fetched only
    ''' when the group has none yet. ShowDialog blocks here until the worker's completion handler
    ''' closes the status form.
    ''' </summary>
    Public Sub LoadForm()
        pnlMain.Refresh()
        CheckRolePropertiesForToolboxes()
        If Globals.gCore.CurrentGroup.PlatImage Is Nothing Then
            Globals.gCore.CurrentGroup.LoadPlatImage(False)
        End If
        bwLoadToolboxes = New System.ComponentModel.BackgroundWorker
        bwLoadToolboxes.RunWorkerAsync()

        fStatus = New Common_Objects.frmStatus("Loading Group Dashboard.", True, False, False)
        fStatus.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only unit rows with MLOID = 0 are added. The progress value is the percent done: at 3 of 12
    ''' rows it is 3 * 100 / 12 = 25. If an exception occurs, the status text and bar are reset and
    ''' the units added so far stay in the list.
    ''' </summary>
    Private Sub AddUnits(ByRef ds As DataSet)
        Try
            Dim nProperty As Integer = 0
            Dim iTotal As Integer = ds.Tables("Units").Select("MLOID = 0").Length

            For Each row As Data.DataRow In ds.Tables("Units").Select("MLOID = 0")
                nProperty += 1
                Globals.fMain.StatusText = "Loading " & Globals.gCore.CurrentGroup.UnitNamePlural & " (" & nProperty & " of " & iTotal & ")  "
                Globals.fMain.StatusBarValue = (nProperty * 100) / iTotal
                Dim u As Common_Objects.Unit = New Common_Objects.Unit(row, False)

                Units.Add(u)
            Next
        Catch ex As Exception
            fMain.StatusText = ""
            fMain.StatusBarValue = 0
        End Try
    End Sub

    ''' <summary>
    ''' Same progress pattern as AddUnits, over every row of the CA table. DoEvents lets the status
    ''' bar repaint between rows.
    ''' </summary>
    Private Sub AddCommonAreas(ByRef ds As DataSet)
        Try
            Dim nProperty As Integer = 0
            Dim iTotal As Integer = ds.Tables("CA").Rows.Count
            For Each row As Data.DataRow In ds.Tables("CA").Rows
                nProperty += 1
                Globals.fMain.StatusText = "Loading Common Areas (" & nProperty & " of " & iTotal & ")  "
                Globals.fMain.StatusBarValue = (nProperty * 100) / iTotal
                Application.DoEvents()
                Dim ca As Common_Objects.CommonArea = New Common_Objects.CommonArea(row, False)
                CommonAreas.Add(ca)
            Next
        Catch ex As Exception
            fMain.StatusText = ""
            fMain.StatusBarValue = 0
            Application.DoEvents()
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the worker thread; the contact list load it calls switches to the UI thread itself.
    ''' </summary>
    Private Sub bwLoadToolboxes_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwLoadToolboxes.DoWork
        LoadToolboxesTHREADSAFE()
    End Sub
    ''' <summary>
    ''' Closing the status dialog releases the ShowDialog call in LoadForm. Errors thrown by the
    ''' worker arrive here in e.Error and are shown only after the dialog is gone.
    ''' </summary>
    Private Sub bwLoadToolboxes_WorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bwLoadToolboxes.RunWorkerCompleted
        If fStatus IsNot Nothing Then
            fStatus.Close()
        End If
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message)
        End If
    End Sub
    Private Sub LoadToolboxes()
        '8-18 removed all toolboxes but contact List
        LoadToolbox_ContactListTHREADSAFE()

    End Sub
    ''' <summary>
    ''' Finds the dock panel for a title and reports whether it is not hidden. A title starting with
    ''' "unit list" in any case also matches any panel whose text starts that way. And binds tighter
    ''' than Or, so an exact text match alone is enough. The first matching panel decides the
    ''' result; if no panel matches, the result is False.
    ''' </summary>
    Private Function CheckToolboxVisible(ByVal title As String) As Boolean

        Dim ToolboxOpen As Boolean = False
        If title.Trim.ToLower.StartsWith("unit list") Then ToolboxOpen = True
        For Each dp As DockPanel In Me.dockman.Panels
            If dp.Text = title Or dp.Text.Trim.ToLower.StartsWith("unit list") And ToolboxOpen Then
                If dp.Visibility <> DockVisibility.Hidden Then
                    Return True
                Else
                    Return False
                End If
            End If
        Next

        Return False
    End Function
    Private Sub LoadToolboxesTHREADSAFE()

        LoadToolbox_ContactListTHREADSAFE()

    End Sub
    ''' <summary>
    ''' Called from the worker thread; when the contact list form needs marshalling, the same method
    ''' is queued on its UI thread through the delegate and runs again there. The list is loaded
    ''' only when its toolbox panel is visible, so a hidden panel costs nothing.
    ''' </summary>
    Private Sub LoadToolbox_ContactListTHREADSAFE()
        If fCL.InvokeRequired Then
            Dim stcb As New DELLoadToolbox_ContactList(AddressOf LoadToolbox_ContactListTHREADSAFE)
            fCL.Invoke(stcb)
        Else
            If CheckToolboxVisible(fCL.Text) Then
                fCL.IsLoading = True
                fCL.LoadForm()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Paste is enabled only when the clipboard holds data in the custom format named in the call.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        PasteToolStripMenuItem.Enabled = Clipboard.GetDataObject.GetDataPresent("TelleVanCMDesktop.Templates")
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click

    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click

    End Sub

    Private Sub SetFormEnable()

    End Sub

    ''' <summary>
    ''' Locks every supported control in tp. Text boxes become read-only, so they can still be
    ''' selected and copied, while buttons, links, checks, radios, spinners and combos are disabled.
    ''' Panels are walked recursively; other containers are not entered.
    ''' </summary>
    Private Sub SetReadOnly(tp As Windows.Forms.Control)
        For Each ctl As Windows.Forms.Control In tp.Controls
            If TypeOf ctl Is Windows.Forms.TextBox Then
                CType(ctl, Windows.Forms.TextBox).ReadOnly = True
            ElseIf TypeOf ctl Is Windows.Forms.Button Then
                CType(ctl, Windows.Forms.Button).Enabled = False
            ElseIf TypeOf ctl Is Windows.Forms.LinkLabel Then
                CType(ctl, Windows.Forms.LinkLabel).Enabled = False
            ElseIf TypeOf ctl Is Windows.Forms.CheckBox Then
                CType(ctl, Windows.Forms.CheckBox).Enabled = False
            ElseIf TypeOf ctl Is Windows.Forms.RadioButton Then
                CType(ctl, Windows.Forms.RadioButton).Enabled = False
            ElseIf TypeOf ctl Is Windows.Forms.NumericUpDown Then
                CType(ctl, Windows.Forms.NumericUpDown).Enabled = False
            ElseIf TypeOf ctl Is Windows.Forms.ComboBox Then
                CType(ctl, Windows.Forms.ComboBox).Enabled = False
            ElseIf TypeOf ctl Is Windows.Forms.Panel Then
                SetReadOnly(ctl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a "parent - ... - str" label by walking up the tree. Group parents recurse further;
    ''' the first client parent ends the walk. Example: a node under group East, whose parent is
    ''' client C1, called with "x", yields "East - x" and then "C1 - East - x". A node with no
    ''' parent returns "" and drops the text built so far.
    ''' </summary>
    Private Function GetHierarchyString(node As TreeListNode, str As String) As String
        If node.ParentNode Is Nothing Then
            Return ""
        Else
            If node.ParentNode.Tag.[GetType]().Name = "Group" Then
                str = GetHierarchyString(node.ParentNode, DirectCast(node.ParentNode.Tag, Common_Objects.Group).Name & " - " & str)
            Else
                str = DirectCast(node.ParentNode.Tag, Common_Objects.Client).Name & " - " & str
            End If
            Return str
        End If
    End Function

    ''' <summary>
    ''' Opens the change dialog prefilled with the current group's values and applies the results
    ''' only when the user presses OK.
    ''' </summary>
    Private Sub btnChange_Click(sender As Object, e As EventArgs) Handles btnChange.Click
        Dim f As New frmChangeGroupInfo(Globals.gCore.CurrentClient.ClientID, False, Globals.gCore.CurrentGroup.ID)
        Dim msg As String = ""

        f.LoadForm(Globals.gCore.CurrentGroup.Name, Globals.gCore.CurrentGroup.GroupTypeText, Globals.gCore.CurrentGroup.Code, Globals.gCore.CurrentGroup.ManagerName, Globals.gCore.CurrentGroup.CostCenterID, Globals.gCore.CurrentGroup.ACHAccountID)
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Name and code are compared before they are overwritten, so listeners hear about a
            ' rename only when one actually happened.
            Dim tempbool As Boolean = (Globals.gCore.CurrentGroup.Name <> f.GroupName) Or (Globals.gCore.CurrentGroup.Code <> f.GroupCode)

            Globals.gCore.CurrentGroup.Name = f.GroupName
            Globals.gCore.CurrentGroup.Code = f.GroupCode
            Globals.gCore.CurrentGroup.CostCenterID = f.CostCenterID
            Globals.gCore.CurrentGroup.ACHAccountID = f.ACHBankAccountID
            If f.GroupType IsNot Nothing Then
                Globals.gCore.CurrentGroup.Type = CInt(f.GroupType.Value)
                Globals.gCore.CurrentGroup.GroupTypeText = f.GroupType.Text
            End If
            Globals.gCore.CurrentGroup.EmployeeAssignments = f.EmployeeAssignments
            If Globals.gCore.CurrentGroup.EmployeeAssignments IsNot Nothing Then
                ' Employee assignments are saved before the group. If that save fails the group is
                ' not saved, though the in-memory name, code and other fields above have already
                ' been changed.
                If Not Globals.gCore.CurrentGroup.EmployeeAssignments.Save(Globals.gCore.CurrentGroup.ID, msg) Then
                    MsgBox(msg, MsgBoxStyle.Exclamation, "Save Error")
                    Exit Sub
                End If
                ' The manager shown in the header comes from the saved assignments, not from the
                ' dialog's manager field.
                Globals.gCore.CurrentGroup.ManagerID = Globals.gCore.CurrentGroup.EmployeeAssignments.Manager.EmployeeID
                Globals.gCore.CurrentGroup.ManagerName = Globals.gCore.CurrentGroup.EmployeeAssignments.Manager.EmployeeName
            End If
            ' The rename event and the repaint happen only after the group saves successfully.
            If Not Globals.gCore.CurrentGroup.Save(msg) Then Exit Sub
            If tempbool Then
                RaiseEvent SavedGroupNameChange(Globals.gCore.CurrentGroup)
            End If
            pnlMain.Refresh()
        End If
    End Sub

    Private Sub btnChange_MouseEnter(sender As Object, e As EventArgs) Handles btnChange.MouseEnter
        Me.Cursor = Cursors.Hand
        Cursor.Show()
    End Sub

    Private Sub btnChange_MouseLeave(sender As Object, e As EventArgs) Handles btnChange.MouseLeave
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    ''' <summary>
    ''' Clicking the header gives focus back to the main form and asks open search results and
    ''' auto-hide panels to close.
    ''' </summary>
    Private Sub pnlMain_Click(sender As Object, e As EventArgs) Handles pnlMain.Click
        fMain.Focus()
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
        EventFactory.Factory.RaiseHideAutoHidePanels()
    End Sub

    ''' <summary>
    ''' Paints the header: a title, the toolbox help text, then three label and value rows at y =
    ''' 35, 58 and 81. Values are bold and start 14 pixels past the label's measured width. The
    ''' first row measures its own label; Code and Manager both measure "Manager:", so their values
    ''' line up in one column. Without a current group the header reads "Group: [group name
    ''' missing]" and the code and manager values are skipped.
    ''' </summary>
    Private Sub pnlMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint
        Dim ft As New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Dim fb As New Font(ft, FontStyle.Bold)
        Dim skinElement As DevExpress.Skins.SkinElement = DevExpress.Skins.CommonSkins.GetSkin(pnlMain.LookAndFeel)(DevExpress.Skins.CommonSkins.SkinForm)
        Dim solidBrush1 As New System.Drawing.SolidBrush(skinElement.Color.GetForeColor())

        Dim lbl As String = "Group"
        Dim str As String = "[group name missing]"

        Dim fontbig As New Font("Arial", 14, FontStyle.Underline)
        Dim shadowBrush As New System.Drawing.SolidBrush(Globals.gDashboardShadowColor)
        Dim foreBrush As New System.Drawing.SolidBrush(Globals.gDashboardForeColor)
        Dim offset As Int32
        If Not Globals.gCore.CurrentGroup Is Nothing Then
            str = Globals.gCore.CurrentGroup.Name
            ' An empty type text keeps the generic "Group" label.
            If Globals.gCore.CurrentGroup.GroupTypeText <> "" Then
                lbl = Globals.gCore.CurrentGroup.GroupTypeText
            End If
        End If
        With e.Graphics
            DashboardHelpers.DrawTitle(e.Graphics, "Group Dashboard", Nothing)


            rectTools  = DashboardHelpers.DrawToolboxHelpText(e.Graphics, Me.pnlMain, solidBrush1)


            offset = .MeasureString(lbl & ":", ft, Me.Width).Width + 14
            .DrawString(lbl & ":", ft, solidBrush1, 10, 4 + 31)
            .DrawString(str, fb, solidBrush1, offset, 4 + 31)


            offset = .MeasureString("Manager:", ft, Me.Width).Width + 14

            .DrawString("Code:", ft, solidBrush1, 10, 27 + 31)
            If Not Globals.gCore.CurrentGroup Is Nothing Then
                .DrawString(Globals.gCore.CurrentGroup.Code, fb, solidBrush1, offset, 27 + 31)
            End If


            .DrawString("Manager:", ft, solidBrush1, 10, 50 + 31)
            If Not Globals.gCore.CurrentGroup Is Nothing Then
                .DrawString(Globals.gCore.CurrentGroup.ManagerName, fb, solidBrush1, offset, 50 + 31)
            End If
        End With
        ft.Dispose()
        fb.Dispose()
        solidBrush1.Dispose()
        fontbig.Dispose()
        shadowBrush.Dispose()
        foreBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Shows or hides the first dock panel matching tbox; any "Unit List…" or "Common Area…" title
    ''' matches panels with the same prefix. Hiding stores the current visibility in Tag, and
    ''' showing restores AutoHide if that was stored, otherwise Visible. Hiding an already hidden
    ''' panel stores Hidden, so a later show makes it fully Visible. Showing a panel that is already
    ''' visible changes nothing.
    ''' </summary>
    Public Sub ToggleToolbox1(ByVal tbox As String, ByVal bVisible As Boolean)
        Try
            For Each dp As DockPanel In Me.dockman.Panels
                If dp.Text = tbox Or (dp.Text.StartsWith("Unit List") And tbox.StartsWith("Unit List")) Or (tbox.StartsWith("Common Area") And dp.Text.StartsWith("Common Area")) Then
                    If bVisible Then
                        If dp.Visibility <> DockVisibility.Hidden Then
                            Exit For
                        Else
                            Dim bWasPinned As Boolean = False
                            If (dp.Tag IsNot Nothing) Then
                                If dp.Tag = DockVisibility.AutoHide Then
                                    bWasPinned = True
                                End If
                            End If
                            If bWasPinned Then
                                dp.Visibility = DockVisibility.AutoHide
                            Else
                                dp.Visibility = DockVisibility.Visible
                            End If
                            Exit For
                        End If
                    Else
                        dp.Tag = dp.Visibility
                        If dp.Visibility = DockVisibility.Visible Or dp.Visibility = DockVisibility.AutoHide Then
                            dp.Visibility = DockVisibility.Hidden
                            Exit For
                        Else
                            Exit For
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' When the dashboard is hidden, the shared toolbox panel is closed too, so it does not float
    ''' over another dashboard.
    ''' </summary>
    Private Sub ucGroup_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then
            CloseToolboxPanel()
        End If
        Dim t As Boolean = Me.pnlMain.Visible
    End Sub

    ''' <summary>
    ''' When the clicked menu item carries a group, expands ParentSubGroupNode and selects the child
    ''' whose group ID matches. A child can hold either a data item of group type, matched through
    ''' its GroupID column, or a group object, matched by ID. Only the first match is used.
    ''' </summary>
    Private Sub cmnu_Clicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)
        If TypeOf e.ClickedItem.Tag Is Common_Objects.Group And Not ParentSubGroupNode Is Nothing Then
            ParentSubGroupNode.Expanded = True
            For Each tn As TreeListNode In ParentSubGroupNode.Nodes
                If TypeOf tn.Tag Is Common_Objects.DataItemObject Then
                    Dim tdio As Common_Objects.DataItemObject = tn.Tag
                    If tdio.DataItemType = Common_Objects.DataItemObject.DataItemTypes.TypeGroup Then
                        If tdio.MyDataRow("GroupID") = CType(e.ClickedItem.Tag, Common_Objects.Group).ID Then
                            ParentSubGroupNode = tn
                            Globals.fMain.SelectedNode = tn
                            Exit For
                        End If
                    End If
                ElseIf TypeOf tn.Tag Is Common_Objects.Group Then
                    If CType(tn.Tag, Common_Objects.Group).ID = CType(e.ClickedItem.Tag, Common_Objects.Group).ID Then
                        ParentSubGroupNode = tn
                        Globals.fMain.SelectedNode = tn
                        Exit For
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Writes to the same file the constructor reads, so the current arrangement returns on the
    ''' next start.
    ''' </summary>
    Public Sub SaveLayout()
        dockman.SaveLayoutToXml(gUserSettingsPath & "\DEMgmtGroup.xml")
    End Sub

    ''' <summary>
    ''' Delegate types for marshalling toolbox loads onto a form's UI thread;
    ''' DELLoadToolbox_ContactList is the one used with Invoke.
    ''' </summary>
    Private Delegate Sub DELLoadToolbox_PlatMap()
    Private Delegate Sub DELLoadToolbox_GroupSettings()
    Private Delegate Sub DELLoadToolbox_GroupLockboxSettings()
    Private Delegate Sub DELLoadToolbox_UnitList()
    Private Delegate Sub DELLoadToolbox_CommonAreas()
    Private Delegate Sub DELLoadToolbox_ContactList()
    Private Delegate Sub DELLoadToolbox_Inspections()
    Public Event NewGroupSaved(ByVal grp As Common_Objects.Group)
    Public Event SavedGroupNameChange(ByVal grp As Common_Objects.Group)
    ''' <summary>
    ''' A right-click pops up the toolbox panel at the click; any other button closes it. Search
    ''' results are hidden in both cases.
    ''' </summary>
    Private Sub pnlMain_MouseClick(sender As Object, e As MouseEventArgs) Handles pnlMain.MouseClick
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            CloseToolboxPanel()
        Else
            PopUpToolboxPanel(e.Location)
        End If
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
    End Sub

    ''' <summary>
    ''' Location is in the main form's client coordinates, converted from panel coordinates through
    ''' screen coordinates so the host can place the panel directly.
    ''' </summary>
    Public Event RaiseToolboxPanel(ByVal dbType As AlmeVo.Enums.Dashboards, ByVal Location As System.Drawing.Point)
    Private Sub PopUpToolboxPanel(ByVal loc As System.Drawing.Point)

        RaiseEvent RaiseToolboxPanel(Dashboards.Group, Globals.fMain.PointToClient(pnlMain.PointToScreen(loc)))
    End Sub
    Public Event CloseMasterToolboxPanel()
    Private Sub CloseToolboxPanel()
        RaiseEvent CloseMasterToolboxPanel()
    End Sub

    Private Sub pnlMain_Resize(sender As Object, e As EventArgs) Handles pnlMain.Resize
        pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' Tells the main form that the panel with this title was closed, so it can update its toolbox
    ''' item for the group dashboard.
    ''' </summary>
    Private Sub dockman_ClosedPanel(sender As Object, e As DockPanelEventArgs) Handles dockman.ClosedPanel
        fMain.SetToolboxItem(Dashboards.Group, e.Panel.Text)
    End Sub

    ''' <summary>
    ''' Gives the base dashboard access to this control's dock manager.
    ''' </summary>
    Public Overrides ReadOnly Property DEDockManager As DockManager
        Get
            Return Me.dockman
        End Get
    End Property

    Public WithEvents fClients As frmClientList
    ''' <summary>
    ''' The contact list form hosted in a dock panel; its Text is used as the panel title when
    ''' checking visibility.
    ''' </summary>
    Public WithEvents fCL As frmContactList

End Class
