' Builds and runs a client dashboard user control. It restores a DevExpress docking layout from a
' per-user XML file, or from a copy of an embedded default, creates the toolbox forms, docks each
' one under a caption and syncs fMain's menu check marks to panel visibility. LoadForm applies
' role rules, then starts a background worker whose loaders marshal themselves back to the UI
' thread and fill only the visible toolboxes, while a modal status dialog pumps messages until the
' worker completes. Fact-sheet items from the database are painted onto pnlMain, with reusable
' link labels, a masked tax ID revealed on hover, and a copy button placed from hit rectangles
' rebuilt on each paint. Panel captions are the shared string keys that tie docking, menu sync,
' role checks and ToggleToolbox together.
Imports System.Reflection
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports SharedObjects.Globals
Imports AlmeVo
Imports Common_Objects

Public Class ucClient

    ''' <summary>
    ''' Raised on a right click in pnlMain, with the click point already converted from pnlMain
    ''' coordinates into fMain client coordinates, so a listener can open the toolbox chooser at
    ''' that spot.
    ''' </summary>
    Public Event RaiseToolboxPanel(ByVal dbType As Enums.Dashboards, ByVal Location As Point)

    ''' <summary>
    ''' Raised when pnlMain gets a non-right click and when this control becomes invisible, so an
    ''' open toolbox chooser is dismissed.
    ''' </summary>
    Public Event CloseMasterToolboxPanel()

    ''' <summary>
    ''' These toolbox forms start as Nothing and are created by the constructor or LoadDockManager.
    ''' The accounting ones (fCTA, fCA, fPC, fBR, fCC, fINT) are created only when gCaliberExpress
    ''' is False, so every use of them is guarded by the same flag.
    ''' </summary>
    Private WithEvents fCI As frmClientInfo
    Private WithEvents fCTA As frmClientTransactionAccounts
    Private WithEvents fCA As frmChartofAccounts
    Private WithEvents fPC As frmPostingCodes
    Private WithEvents fBR As frmBillingRecords
    Private WithEvents fCC As frmCostCenters
    Private WithEvents fINT As frmInterest
    Public WithEvents fCnt As frmDXClientContacts
    ''' <summary>
    ''' Fields created here are replaced by fresh instances in the constructor and in
    ''' LoadDockManager. Because they start non-null, fRAM and fAppl2 still hold an instance even
    ''' where their conditional creation is skipped. Assigning a WithEvents field moves its event
    ''' handlers to the new instance.
    ''' </summary>
    Public WithEvents fV As New frmVendors
    Private WithEvents fReporting As New frmReports(0, AlmeVo.Enums.ReportsToolboxTypes.Client)
    Private WithEvents fKB As New frmKBSettings
    Private WithEvents fCCR As New frmCCRs
    Private WithEvents fRAM As New frmReserveAssetManagement
    Public WithEvents fNT As New frmNotesToolbox
    Private WithEvents fDoc As New frmDocuments
    Private WithEvents fI As New frmInsurance
    Private WithEvents fAppl2 As New frmApplicants

    Private bCanEditClientInfo As Boolean = True
    Private bToolboxPanelLoaded As Boolean = False
    Private bIsToolboxLoading As Boolean = False
    Private tbMouseDown As Boolean = False
    Private dLoc As Point
    Private pLoc As Point
    Private rectTools As Rectangle
    ''' <summary>
    ''' Ordered FactSheetItem list that pnlMain_Paint draws row by row; LoadDisplayFactSheetItems
    ''' can replace the whole object with its default list, so do not hold on to an old reference.
    ''' </summary>
    Private arDisplayFactSheetItems As New ArrayList
    Public WithEvents fFS As frmFactSheet
    ''' <summary>
    ''' True only while ucClient_Load is syncing panels and menu items.
    ''' </summary>
    Private mbLoading As Boolean = False
    Private fStatus As frmStatus
    Private WithEvents bwLoadFS As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Re-entrancy guard for pnlMain_Paint; while one paint is in progress, a nested paint request
    ''' draws nothing.
    ''' </summary>
    Private bDontBotherMeImPaintingRightNow As Boolean = False
    ''' <summary>
    ''' One LinkLabel per linkable fact-sheet field, matched through its Tag (the field name);
    ''' labels are hidden in bulk and re-shown by pnlMain_Paint for the items still displayed.
    ''' </summary>
    Private listLinkLabels As New List(Of LinkLabel)
    ''' <summary>
    ''' When True, dockman_ClosedPanel does not report the closed panel to fMain.
    ''' </summary>
    Private bIgnoreThisHideEvent As Boolean = False
    Private rectAppl As Rectangle
    ''' <summary>
    ''' Visibility the Applicants panel had before LoadForm hid it for a non-multi-unit client;
    ''' LoadForm restores it for multi-unit clients and SaveLayout writes it into the saved layout.
    ''' </summary>
    Private mDockstateAppl As DockVisibility
    Private _invoiceEntry As APApplicationLayer.APInvoiceEntry
    ''' <summary>
    ''' Hit areas for the copy button, cleared and refilled on every paint and searched by the
    ''' MouseMove handler.
    ''' </summary>
    Private listDashboardLabel As New List(Of DashboardLabel)
    ''' <summary>
    ''' Text that btnCopyLabel puts on the clipboard, set to the value under the mouse pointer.
    ''' </summary>
    Private textToCopy As String
    ''' <summary>
    ''' Screen area of the tax ID value on pnlMain. It stays Empty when the user lacks the "Client
    ''' Tax IDs" role, which keeps the hover reveal in the MouseMove handler switched off.
    ''' </summary>
    Private mEINRect As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' True while the mouse is over mEINRect; pnlMain_Paint then draws the real tax ID instead of
    ''' the mask.
    ''' </summary>
    Private mEINVisible As Boolean = False

    ''' <summary>
    ''' Returns the live list object that is painted, not a copy, so changes a caller makes show up
    ''' on the next repaint.
    ''' </summary>
    Public ReadOnly Property DisplayFactSheetItems() As ArrayList
        Get
            Return arDisplayFactSheetItems
        End Get
    End Property

    ''' <summary>
    ''' Exposes the docking manager that holds every toolbox panel of this dashboard.
    ''' </summary>
    Public Overrides ReadOnly Property DEDockManager() As DevExpress.XtraBars.Docking.DockManager
        Get
            Return dockman
        End Get
    End Property

    ''' <summary>
    ''' The invoice entry is kept only so it can be passed to the chart-of-accounts toolbox. The
    ''' layout is built here only when gClientDashboardEnhanced is False. The Load event later runs
    ''' the same steps again through LoadDockManager, which creates new instances of every toolbox
    ''' form.
    ''' </summary>
    Public Sub New(ByVal oInvoiceEntry As APApplicationLayer.APInvoiceEntry)
        MyBase.New()

        InitializeComponent()
        Dim bIsApplVisible As Boolean = False

        _invoiceEntry = oInvoiceEntry

        If Common_Objects.Globals.gClientDashboardEnhanced = False Then


            ' Layout is suspended while panels are restored and docked and resumed at the end of
            ' this branch, so the control reflows once instead of after each panel.
            SuspendLayout()
            pnlMain.SuspendLayout()

            Dim bRestored As Boolean = False

            ' A saved per-user layout takes priority. If restoring it throws, bRestored stays
            ' False and the embedded default layout is tried next.
            If IO.File.Exists(gUserSettingsPath & "\DEclient.xml") Then
                Try
                    Me.dockman.RestoreLayoutFromXml(gUserSettingsPath & "\DEclient.xml")
                    bRestored = True
                Catch ex As Exception

                End Try

            End If

            If Not bRestored Then
                Dim s As System.IO.Stream
                Dim fs As IO.FileStream
                Try
                    ' The default layout is an embedded resource named after gAppName. It is
                    ' copied byte by byte into the settings folder and then restored from that
                    ' copy. If the resource is absent, s is Nothing and no layout is restored, so
                    ' DockWindow lays out the panels itself.
                    s = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".DEclient.xml")
                    If Not s Is Nothing Then
                        fs = New IO.FileStream(gUserSettingsPath & "DEclient.xml", IO.FileMode.Create)
                        For n As Integer = 0 To s.Length - 1
                            fs.WriteByte(s.ReadByte)
                        Next
                        fs.Flush()
                        fs.Close()
                        fs.Dispose()
                        fs = Nothing
                        s.Flush()
                        s.Close()
                        s.Dispose()
                        s = Nothing

                        Me.dockman.RestoreLayoutFromXml(gUserSettingsPath & "DEclient.xml")

                    End If
                Catch ex As Exception

                End Try

            End If


            Try

                ' Removes the first panel captioned "applicants", ignoring case and spaces. Exit
                ' For is required because removing a panel while the For Each is still enumerating
                ' Panels would break the enumeration.
                For Each dp As DockPanel In Me.dockman.Panels
                    If dp.Text.Trim.ToLower = "applicants" Then
                        Me.dockman.RemovePanel(dp)
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            ' Client info, contacts, vendors, reports, knowledge base, CCR, notes, documents and
            ' insurance toolboxes are created in every mode; the accounting toolboxes are created
            ' only outside express mode.
            fCI = New frmClientInfo
            If Not gCaliberExpress Then
                fCTA = New frmClientTransactionAccounts
                fCA = New frmChartofAccounts(False, _invoiceEntry)
                fPC = New frmPostingCodes
                fBR = New frmBillingRecords
                fCC = New frmCostCenters
                fINT = New frmInterest
                fRAM = New frmReserveAssetManagement
            End If

            'multi unit

            If gMgmtCO.UseRental And bIsApplVisible Then
                fAppl2 = New frmApplicants
            End If

            fCnt = New frmDXClientContacts
            fV = New frmVendors
            fReporting = New frmReports(0, AlmeVo.Enums.ReportsToolboxTypes.Client)
            fKB = New frmKBSettings
            fCCR = New frmCCRs
            fNT = New frmNotesToolbox
            fDoc = New frmDocuments
            fI = New frmInsurance

            ' The caption passed to DockWindow is the key that CheckRolePropertiesForToolboxes,
            ' ToggleToolbox and CheckToolboxVisible compare against dp.Text. Renaming a caption
            ' means changing those string literals as well.
            DockWindow(fCI, DockingStyle.Left, "Client Info", True)
            DockWindow(fCnt, DockingStyle.Left, "Contacts", True)
            DockWindow(fV, DockingStyle.Left, "Vendors", True)
            DockWindow(fReporting, DockingStyle.Right, "Reporting", True)
            DockWindow(fKB, DockingStyle.Left, "KnowledgeBase Settings", False)
            DockWindow(fCCR, DockingStyle.Left, "CCRs", False)
            DockWindow(fNT, DockingStyle.Right, "Notes", False)
            DockWindow(fDoc, DockingStyle.Right, "Documents", False)
            DockWindow(fI, DockingStyle.Right, "Insurance", False)
            Dim dpCharts As DockPanel = DockWindow(Me.ucCharts, DockingStyle.Right, "Charts", False)
            ' When the Charts panel's Tag equals Double.MinValue, the panel is given a 450 by 450
            ' size; ToggleToolbox makes the same check when Charts is shown.
            If dpCharts.Tag = Double.MinValue Then
                dpCharts.Size = New Size(450, 450)
            End If

            If Not gCaliberExpress Then
                DockWindow(fCTA, DockingStyle.Bottom, "Transaction Accounts", False)
                DockWindow(fCA, DockingStyle.Bottom, "Chart of Accounts", True)
                DockWindow(fPC, DockingStyle.Bottom, "Posting Codes", True)
                DockWindow(fBR, DockingStyle.Bottom, "Billing Records", True)
                DockWindow(fCC, DockingStyle.Bottom, "Cost Centers", True)
                DockWindow(fINT, DockingStyle.Bottom, "Interest Processes", True)
                DockWindow(fRAM, DockingStyle.Bottom, "Reserve/Asset Management", False)
            End If

            If gMgmtCO.UseRental And bIsApplVisible Then
                DockWindow(fAppl2, DockingStyle.Bottom, "Applicants", True)
            End If


            pnlMain.ResumeLayout()
            ResumeLayout()
        End If
    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub
    Private Sub ucClient_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    End Sub
    ''' <summary>
    ''' Runs LoadDockManager, then sets each fMain menu item's check mark from its panel's
    ''' visibility. Not Hidden counts as checked, so an AutoHide panel shows as checked. Layout
    ''' stays suspended on pnlMain for the whole pass.
    ''' </summary>
    Private Sub ucClient_Load(sender As Object, e As EventArgs) Handles Me.Load
        mbLoading = True
        pnlMain.SuspendLayout()

        LoadDockManager()


        'set the toggle menu items to the state of the toolboxes
        For Each dp As DockPanel In Me.dockman.Panels
            ' The accounting comparisons are skipped in express mode because those form fields are
            ' Nothing there and reading their Text would throw.
            If Not gCaliberExpress Then
                If dp.Text = fCTA.Text Then
                    fMain.TransactionAccountsToolStripMenuItem1.Checked = Not (dp.Visibility = DockVisibility.Hidden)
                ElseIf dp.Text = fCA.Text Then
                    fMain.ClientChartOfAccountsToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
                ElseIf dp.Text = fPC.Text Then
                    fMain.ClientPostingCodesToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
                ElseIf dp.Text = fBR.Text Then
                    fMain.ClientBillingToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
                ElseIf dp.Text = fCC.Text Then
                    fMain.CostCentersToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
                ElseIf dp.Text = fINT.Text Then
                    fMain.InterestToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
                ElseIf dp.Text = fRAM.Text Then
                    fMain.mniReserveAssetManagement.Checked = Not (dp.Visibility = DockVisibility.Hidden)
                End If
            End If
            ' The ElseIf chain stops at the first form whose Text equals the panel caption, so
            ' each panel updates at most one menu item.
            If dp.Text = fCI.Text Then
                fMain.ClientInfoToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = fCCR.Text Then
                fMain.CCRsToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = fCnt.Text Then
                fMain.ContactsToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = fV.Text Then
                fMain.VendorsToolStripMenuItem3.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = fReporting.Text Then
                fMain.ReportingToolStripMenuItem2.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = fKB.Text Then
                fMain.KnowledgeBaseSettingsToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = fNT.Text Then
                fMain.NotesToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = fDoc.Text Then
                fMain.DocumentsToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = fI.Text Then
                fMain.InsuranceToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = fAppl2.Text Then
                dp.Visibility = DockVisibility.Hidden
            ElseIf dp.Text = Me.ucCharts.Text Then
                fMain.ChartsClientToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = "Applicants" Then
                dp.Visibility = DockVisibility.Hidden
                fMain.ApplicationsToolStripMenuItem.Checked = False
                fMain.ApplicationsToolStripMenuItem.Visible = False
                fMain.ApplicationsToolStripMenuItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If

        Next

        ' Focus goes back to the main form once the panels are synced.
        fMain.Focus()
        mbLoading = False
        pnlMain.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Repeats the constructor's layout steps without the gClientDashboardEnhanced check. It
    ''' restores the user or default layout, removes one Applicants panel, creates new toolbox forms
    ''' and docks them. Reassigning the WithEvents fields rebinds their handlers to the new forms.
    ''' </summary>
    Private Sub LoadDockManager()
        Dim bIsApplVisible As Boolean = False
        Dim bRestored As Boolean = False

        If System.IO.File.Exists(gUserSettingsPath & "\DEclient.xml") Then
            Try
                Me.dockman.RestoreLayoutFromXml(gUserSettingsPath & "\DEclient.xml")
                bRestored = True
            Catch ex As Exception

            End Try
        End If

        If Not bRestored Then
            Dim s As System.IO.Stream
            Dim fs As IO.FileStream
            Try
                s = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & ".DEclient.xml")
                If Not s Is Nothing Then
                    fs = New IO.FileStream(gUserSettingsPath & "DEclient.xml", IO.FileMode.Create)
                    For n As Integer = 0 To s.Length - 1
                        fs.WriteByte(s.ReadByte)
                    Next
                    fs.Flush()
                    fs.Close()
                    fs.Dispose()
                    fs = Nothing
                    s.Flush()
                    s.Close()
                    s.Dispose()
                    s = Nothing
                    Me.dockman.RestoreLayoutFromXml(gUserSettingsPath & "DEclient.xml")

                End If
            Catch ex As Exception

            End Try

        End If

        Try

            For Each dp As DockPanel In Me.dockman.Panels
                If dp.Text.Trim.ToLower = "applicants" Then
                    Me.dockman.RemovePanel(dp)
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

        fCI = New frmClientInfo
        If Not gCaliberExpress Then
            fCTA = New frmClientTransactionAccounts
            fCA = New frmChartofAccounts(False, _invoiceEntry)
            fPC = New frmPostingCodes
            fBR = New frmBillingRecords
            fCC = New frmCostCenters
            fINT = New frmInterest
            fRAM = New frmReserveAssetManagement
        End If

        If gMgmtCO.UseRental And bIsApplVisible Then

            fAppl2 = New frmApplicants
        End If

        fCnt = New frmDXClientContacts
        fV = New frmVendors
        fReporting = New frmReports(0, AlmeVo.Enums.ReportsToolboxTypes.Client)
        fKB = New frmKBSettings
        fCCR = New frmCCRs
        fNT = New frmNotesToolbox
        fDoc = New frmDocuments
        fI = New frmInsurance

        DockWindow(fCI, DockingStyle.Left, "Client Info", True)
        DockWindow(fCnt, DockingStyle.Left, "Contacts", True)
        DockWindow(fV, DockingStyle.Left, "Vendors", True)
        DockWindow(fReporting, DockingStyle.Right, "Reporting", True)
        DockWindow(fKB, DockingStyle.Left, "KnowledgeBase Settings", False)
        DockWindow(fCCR, DockingStyle.Left, "CCRs", False)
        DockWindow(fNT, DockingStyle.Right, "Notes", False)
        DockWindow(fDoc, DockingStyle.Right, "Documents", False)
        DockWindow(fI, DockingStyle.Right, "Insurance", False)
        Dim dpCharts As DockPanel = DockWindow(Me.ucCharts, DockingStyle.Right, "Charts", False)
        If dpCharts.Tag = Double.MinValue Then
            dpCharts.Size = New Size(450, 450)
        End If

        If Not gCaliberExpress Then
            DockWindow(fCTA, DockingStyle.Bottom, "Transaction Accounts", False)
            DockWindow(fCA, DockingStyle.Bottom, "Chart of Accounts", True)
            DockWindow(fPC, DockingStyle.Bottom, "Posting Codes", True)
            DockWindow(fBR, DockingStyle.Bottom, "Billing Records", True)
            DockWindow(fCC, DockingStyle.Bottom, "Cost Centers", True)
            DockWindow(fINT, DockingStyle.Bottom, "Interest Processes", True)
            DockWindow(fRAM, DockingStyle.Bottom, "Reserve/Asset Management", False)
        End If
        If gMgmtCO.UseRental And bIsApplVisible Then

            DockWindow(fAppl2, DockingStyle.Bottom, "Applicants", True)

        End If
    End Sub

    ''' <summary>
    ''' For each toolbox guarded by a role, if the user lacks the role and the menu item is checked,
    ''' the panel is hidden through ToggleToolbox with its dock caption and the menu item is
    ''' unchecked. Toolboxes already unchecked are left alone. DoEvents lets the hide render before
    ''' the next check.
    ''' </summary>
    Private Sub CheckRolePropertiesForToolboxes()
        'unchecks the toolstrip menu items

        If Not gUsr.CheckRoleProperty("Client Info") And Not gUsr.CheckRoleProperty("Client Accounting Info") Then  'additional lookup only info
            If fMain.ClientInfoToolStripMenuItem.Checked Then
                ToggleToolbox("Client Info", False)
                fMain.ClientInfoToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Client Contacts") Then
            If fMain.ContactsToolStripMenuItem.Checked Then
                ToggleToolbox("Contacts", False)
                fMain.ContactsToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Client Transaction Accounts", True) Then
            If fMain.TransactionAccountsToolStripMenuItem1.Checked Then
                ToggleToolbox("Transaction Accounts", False)
                fMain.TransactionAccountsToolStripMenuItem1.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Client Chart of Accounts", True) Then
            If fMain.ClientChartOfAccountsToolStripMenuItem.Checked Then
                ToggleToolbox("Chart of Accounts", False)
                fMain.ClientChartOfAccountsToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Client Posting Codes", True) Then
            If fMain.ClientPostingCodesToolStripMenuItem.Checked Then
                ToggleToolbox("Posting Codes", False)
                fMain.ClientPostingCodesToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Billing Records", True) Then
            If fMain.ClientBillingToolStripMenuItem.Checked Then
                ToggleToolbox("Billing Records", False)
                fMain.ClientBillingToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Client Cost Centers", True) Then
            If fMain.CostCentersToolStripMenuItem.Checked Then
                ToggleToolbox("Cost Centers", False)
                fMain.CostCentersToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Interest Processes", True) Then
            If fMain.InterestToolStripMenuItem.Checked Then
                ToggleToolbox("Interest Processes", False)
                fMain.InterestToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If

        If Not gUsr.CheckRoleProperty("Client Reports") Then
            If fMain.ReportingToolStripMenuItem2.Checked Then
                ToggleToolbox("Reporting", False)
                fMain.ReportingToolStripMenuItem2.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Client Vendors") Then
            If fMain.VendorsToolStripMenuItem3.Checked Then
                ToggleToolbox("Vendors", False)
                fMain.VendorsToolStripMenuItem3.Checked = False
                Application.DoEvents()
            End If
        End If

        If Not gUsr.CheckRoleProperty("Client KnowledgeBase") Then
            If fMain.KnowledgeBaseSettingsToolStripMenuItem.Checked Then
                ToggleToolbox("KnowledgeBase Settings", False)
                fMain.KnowledgeBaseSettingsToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Client CC&Rs") Then
            If fMain.CCRsToolStripMenuItem.Checked Then
                ToggleToolbox("CCRs", False)
                fMain.CCRsToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Reserves/Assets") Then
            If fMain.mniReserveAssetManagement.Checked Then
                ToggleToolbox("Reserve/Asset Management", False)
                fMain.mniReserveAssetManagement.Checked = False
                Application.DoEvents()
            End If
        End If
        ' btnChange appears for users with "Client Info", "Edit Clients" or "Add/Delete Clients".
        ' It reads CHANGE with any of "Manage Client Info", "Edit Clients" or "Add/Delete
        ' Clients"; a user holding only "Client Info" sees VIEW.
        If gUsr.CheckRoleProperty("Client Info") Or gUsr.CheckRoleProperty("Edit Clients") Or gUsr.CheckRoleProperty("Add/Delete Clients") Then
            Me.btnChange.Visible = True
            If gUsr.CheckRoleProperty("Manage Client Info") Or gUsr.CheckRoleProperty("Edit Clients") Or gUsr.CheckRoleProperty("Add/Delete Clients") Then
                Me.btnChange.Text = "CHANGE" 'can change client
            Else
                Me.btnChange.Text = "VIEW"
            End If

        Else
            Me.btnChange.Visible = False
        End If
        If Not gUsr.CheckRoleProperty("Client Documents") Then
            If fMain.DocumentsToolStripMenuItem.Checked Then
                ToggleToolbox("Documents", False)
                fMain.DocumentsToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Client Notes") Then
            If fMain.NotesToolStripMenuItem.Checked Then
                ToggleToolbox("Notes", False)
                fMain.NotesToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If
        If Not gUsr.CheckRoleProperty("Client Insurance") Then
            If fMain.InsuranceToolStripMenuItem.Checked Then
                ToggleToolbox("Insurance", False)
                fMain.InsuranceToolStripMenuItem.Checked = False
                Application.DoEvents()
            End If
        End If

    End Sub

#Region " Load Form Methods "

    ''' <summary>
    ''' Runs on a thread-pool thread. Each loader it calls re-invokes itself on its form's UI
    ''' thread, so this thread only sequences the loads. A loader that rethrows ends the worker, and
    ''' the exception arrives in RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bwLoadToolboxes_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadToolboxes.DoWork
        LoadToolboxesTHREADSAFE()

    End Sub

    Private Sub bwLoadToolboxes_WorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadToolboxes.RunWorkerCompleted

        ' RunWorkerCompleted fires after success and also after a loader rethrows, so the modal
        ' status dialog from LoadForm closes either way; then the error in e.Error is shown.
        If Not fStatus Is Nothing Then
            fStatus.Close()
        End If
        If e.Error IsNot Nothing Then
            MsgBox("An error occurred while loading the Account Dashboard.  The error was:  " + e.Error.Message, MsgBoxStyle.Exclamation, "Dashboard Loading Error")
        End If

    End Sub

    ''' <summary>
    ''' Steps run in order: hide old link labels, apply role rules, set the portal and fact-sheet
    ''' buttons, start the fact-sheet worker, then start the toolbox worker and block in
    ''' fStatus.ShowDialog. The modal loop keeps pumping messages, so the workers' Invoke calls run
    ''' while it is open. ShowDialog returns once bwLoadToolboxes_WorkerCompleted closes the dialog,
    ''' and the Applicants panel is then adjusted for the current client.
    ''' </summary>
    Public Sub LoadForm()
        HideLinkLabels()
        Me.CheckRolePropertiesForToolboxes()
        GetControl_THREADSAFE(Me.btnCaliberWeb).Visible = (gMgmtCO.UseCaliberWeb2 And (gUsr.CheckRoleProperty("Manage Caliber Portal") Or gUsr.CheckRoleProperty("View Caliber Portal")))
        If gUsr.CheckRoleProperty("Manage Fact Sheets") Or gUsr.CheckRoleProperty("View Fact Sheets") Then
            ' A new worker is created on each call; assigning it to the WithEvents field hooks
            ' bwLoadFS_DoWork and bwLoadFS_RunWorkerCompleted automatically.
            bwLoadFS = New System.ComponentModel.BackgroundWorker
            bwLoadFS.RunWorkerAsync()
            GetControl_THREADSAFE(btnFactSheet).Visible = True
        Else
            GetControl_THREADSAFE(btnFactSheet).Visible = False
        End If
        Me.pnlMain.Refresh()

        ' The worker must be started before ShowDialog, because ShowDialog blocks until the
        ' completion handler closes fStatus.
        bwLoadToolboxes = New System.ComponentModel.BackgroundWorker
        bwLoadToolboxes.RunWorkerAsync()
        fStatus = New frmStatus("Loading Client Dashboard.", True)

        fStatus.ShowDialog()

        ' For a non-multi-unit client, the first panel captioned "Applicants" has its current
        ' visibility saved in mDockstateAppl and is hidden. For a MultiUnitHome client it is shown
        ' and the saved visibility is restored. For example, an AutoHide panel saved while another
        ' client was open comes back as AutoHide.
        For Each dp As DockPanel In Me.dockman.Panels
            If dp.Text = "Applicants" Then
                If gCore.CurrentClient.MainModule <> Enums.CaliberMainModules.MultiUnitHome Then
                    mDockstateAppl = dp.Visibility
                    dp.Hide()
                    Exit Sub
                End If
                dp.Show()
                dp.Visibility = mDockstateAppl
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Invoke runs LoadDisplayFactSheetItems synchronously on the UI thread, including its database
    ''' query, so this worker only waits for it to finish.
    ''' </summary>
    Private Sub bwLoadFS_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadFS.DoWork

        Me.Invoke(New MethodInvoker(AddressOf LoadDisplayFactSheetItems))

    End Sub

    ''' <summary>
    ''' Repaints once the items are loaded so the new fact-sheet rows and link labels appear.
    ''' </summary>
    Private Sub bwLoadFS_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadFS.RunWorkerCompleted

        pnlMain.Refresh()

    End Sub

    ''' <summary>
    ''' Clears the display list, runs LoadFactSheetItems for the client dashboard, the current
    ''' client and the user, and creates a link label for each linkable item. It collects items for
    ''' four fixed field names as a default list. With no current client or a failed query, the list
    ''' ends up empty.
    ''' </summary>
    Public Sub LoadDisplayFactSheetItems()


        'This is where fact sheet contract items will be loaded.
        '    All fields' items should be loaded in the fact sheet frmorg form, 
        '    with the field set for display on dashboard being in displayfactsheetitems
        Dim ds As DataSet = New DataSet
        Dim strErr As String = ""
        Dim arDefaultDisplay As ArrayList = New ArrayList
        Dim arFields() As String = {"Client Name", "Client Code", "Tax ID #", "Manager"}
        Dim sSQL As String = ""

        arDisplayFactSheetItems.Clear()

        If Not gCore.CurrentClient Is Nothing Then
            ' The dashboard type, client ID and user reference are concatenated into the EXEC text
            ' after passing through iNull.
            sSQL = "EXEC LoadFactSheetItems " & iNull(Enums.Dashboards.Client) & ", " & iNull(gCore.CurrentClient.ClientID) & ", " & iNull(gUsr.RefID)
            If DT.SelectFill(sSQL, "FS", ds, strErr) Then
                Dim fsi As FactSheetItem
                For Each dr As DataRow In ds.Tables("FS").Rows
                    Dim strFSIField As String = sNull(dr("Field"))
                    fsi = New FactSheetItem(dr)
                    ' A null Show column counts as shown, so only an explicit false suppresses an
                    ' item here.
                    Dim bFSIShow As Boolean = IIf(IsDBNull(dr("Show")), True, bNull(dr("Show")))
                    CreateLinkLabel(fsi)

                    If arFields.Contains(strFSIField) Then
                        arDefaultDisplay.Add(fsi)
                    End If

                    ' An item is displayed only when ShowOnDashboard is true, UserPreferenceIsNull
                    ' is false and Show is true or null. For example, ShowOnDashboard=1,
                    ' UserPreferenceIsNull=0 and Show=NULL is displayed, while
                    ' UserPreferenceIsNull=1 is not displayed even with ShowOnDashboard=1.
                    If bNull(dr("ShowOnDashboard")) And Not bNull(dr("UserPreferenceIsNull")) And bFSIShow Then
                        arDisplayFactSheetItems.Add(fsi)
                    End If
                Next
            End If
        End If

        If arDisplayFactSheetItems.Count = 0 Then
            ' When nothing qualifies, the field is pointed at the default list object itself, in
            ' query order, for the four fixed fields that were present.
            arDisplayFactSheetItems = arDefaultDisplay
        End If

    End Sub
    ''' <summary>
    ''' Only hides the labels. pnlMain_Paint re-shows the label of each item still in
    ''' arDisplayFactSheetItems, so labels of removed items stay hidden.
    ''' </summary>
    Private Sub HideLinkLabels()
        For Each ll As LinkLabel In Me.listLinkLabels
            ll.Hide()
        Next
    End Sub

    ''' <summary>
    ''' There is one link label per Field; a later linkable item with the same Field reuses the
    ''' existing label. Each label starts hidden and is placed and shown by pnlMain_Paint. Parenting
    ''' goes through THREADED_Control_Add so it is safe from any thread.
    ''' </summary>
    Private Sub CreateLinkLabel(ByVal fsi As FactSheetItem)
        Dim ll As LinkLabel
        If fsi.IsLinkable Then
            For Each linklbl As LinkLabel In Me.listLinkLabels
                If linklbl.Tag = fsi.Field Then
                    'Just want to remove these dups on the original labels, nothing else on the screen at this location
                    Exit Sub
                End If
            Next
            ll = New LinkLabel
            ' This initial text is overwritten by pnlMain_Paint on every paint that shows the
            ' label.
            ll.Text = fsi.Value.ToString
            ll.Tag = fsi.Field
            ll.AutoSize = True
            AddHandler ll.LinkClicked, AddressOf LinkLabel_Clicked
            ll.Visible = False
            THREADED_Control_Add(Me.pnlMain, ll)
            ll.BackColor = Color.Transparent

            Me.listLinkLabels.Add(ll)
        End If
    End Sub
    Private Sub LinkLabel_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim l As LinkLabel = CType(sender, LinkLabel)
        Dim sURL As String = l.Text
        If Not (sURL.ToLower.StartsWith("http://") Or sURL.ToLower.StartsWith("https://")) Then
            sURL = "http://" & sURL
        End If
        Try
            Process.Start(sURL)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Finds the first panel whose caption equals title exactly. AutoHide and Visible both return
    ''' True; a Hidden panel or an unknown caption returns False, so that toolbox is not loaded.
    ''' </summary>
    Private Function CheckToolboxVisible(ByVal title As String) As Boolean
        For Each dp As DockPanel In Me.dockman.Panels
            If dp.Text = title Then
                If dp.Visibility = DockVisibility.Hidden Then
                    Return False
                Else
                    Return True
                End If
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Loads the toolboxes in a fixed order, Charts last. The accounting loaders and Insurance are
    ''' skipped in express mode. Reserves has no guard; fRAM always holds an instance because of its
    ''' field initialiser.
    ''' </summary>
    Private Sub LoadToolboxesTHREADSAFE()

        Me.LoadToolbox_ClientInfoTHREADSAFE()
        Me.LoadToolbox_ClientContactsTHREADSAFE()
        If Not gCaliberExpress Then
            Me.LoadToolbox_TransactionAccountsTHREADSAFE()
        End If
        If Not gCaliberExpress Then
            Me.LoadToolbox_ChartOfAccountsTHREADSAFE()
        End If
        If Not gCaliberExpress Then
            Me.LoadToolbox_PostingCodesTHREADSAFE()
        End If
        If Not gCaliberExpress Then
            Me.LoadToolbox_BillingRecordsTHREADSAFE()
        End If
        If Not gCaliberExpress Then
            Me.LoadToolbox_CostCentersTHREADSAFE()
        End If
        If Not gCaliberExpress Then
            Me.LoadToolbox_InterestTHREADSAFE()
        End If
        Me.LoadToolbox_VendorsTHREADSAFE()
        Me.LoadToolbox_ReportsTHREADSAFE()
        Me.LoadToolbox_KnowledgeBaseTHREADSAFE()
        Me.LoadToolbox_CCRsTHREADSAFE()
        Me.LoadToolbox_ReservesTHREADSAFE()
        Me.LoadToolbox_NotesTHREADSAFE()
        Me.LoadToolbox_DocumentsTHREADSAFE()
        If Not gCaliberExpress Then
            Me.LoadToolbox_InsuranceTHREADSAFE()
        End If
        Me.LoadToolbox_ApplicantsTHREADSAFE()
        Me.LoadToolbox_ChartsTHREADSAFE()

    End Sub

    ''' <summary>
    ''' Every LoadToolbox_ method follows this shape: log entry, start a stopwatch, and if the call
    ''' is off the form's UI thread, Invoke the same method through its matching delegate. The
    ''' re-entered call takes the UI-thread branch, so entry and timing are logged for both the
    ''' outer and inner call. Content loads only if the panel is not Hidden. Faults are logged and
    ''' rethrown to surface as e.Error.
    ''' </summary>
    Private Sub LoadToolbox_ClientInfoTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Client Info", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fCI.InvokeRequired Then
                Dim d As New DELLoadToolbox_ClientInfo(AddressOf LoadToolbox_ClientInfoTHREADSAFE)
                Me.fCI.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fCI.Text) Then
                    fCI.LoadForm()

                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Client Info")
        End Try
    End Sub

    ''' <summary>
    ''' Charts are loaded through ucCharts.LoadCharts, marshalled to the thread that owns ucCharts.
    ''' </summary>
    Private Sub LoadToolbox_ChartsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Charts", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.ucCharts.InvokeRequired Then
                Dim d As New DELLoadToolbox_Charts(AddressOf LoadToolbox_ChartsTHREADSAFE)
                Me.ucCharts.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.ucCharts.Text) Then
                    Me.ucCharts.LoadCharts()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Charts")
        End Try

    End Sub

    Private Sub LoadToolbox_ClientContactsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Contacts", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fCnt.InvokeRequired Then
                Dim d As New DELLoadToolbox_ClientContacts(AddressOf LoadToolbox_ClientContactsTHREADSAFE)
                Me.fCnt.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fCnt.Text) Then
                    fCnt.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Contacts")
        End Try
    End Sub

    Private Sub LoadToolbox_TransactionAccountsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Transaction Accounts", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fCTA.InvokeRequired Then
                Dim d As New DELLoadToolbox_TransactionAccounts(AddressOf LoadToolbox_TransactionAccountsTHREADSAFE)
                Me.fCTA.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fCTA.Text) Then
                    fCTA.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Transaction Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' The chart of accounts is loaded for the whole current client object.
    ''' </summary>
    Private Sub LoadToolbox_ChartOfAccountsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "GL.Chart of Accounts", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fCA.InvokeRequired Then
                Dim d As New DELLoadToolbox_ChartOfAccounts(AddressOf LoadToolbox_ChartOfAccountsTHREADSAFE)
                Me.fCA.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fCA.Text) Then
                    fCA.LoadForm(gCore.CurrentClient)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Chart of Accounts")
        End Try
    End Sub

    ''' <summary>
    ''' Posting codes need the current client's ID, name and main module, so gCore.CurrentClient
    ''' must be set before this runs.
    ''' </summary>
    Private Sub LoadToolbox_PostingCodesTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "GL.Posting Codes", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fPC.InvokeRequired Then
                Dim d As New DELLoadToolbox_PostingCodes(AddressOf LoadToolbox_PostingCodesTHREADSAFE)
                Me.fPC.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fPC.Text) Then
                    fPC.LoadForm(gCore.CurrentClient.ClientID, gCore.CurrentClient.Name, True, gCore.CurrentClient.MainModule)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Posting Codes")
        End Try
    End Sub

    Private Sub LoadToolbox_BillingRecordsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Billing Records", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fBR.InvokeRequired Then
                Dim d As New DELLoadToolbox_BillingRecords(AddressOf LoadToolbox_BillingRecordsTHREADSAFE)
                Me.fBR.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fBR.Text) Then
                    fBR.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Billing Records")
        End Try
    End Sub

    ''' <summary>
    ''' After loading the current client's cost centers, the grid selection is cleared so no row
    ''' starts selected.
    ''' </summary>
    Private Sub LoadToolbox_CostCentersTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Cost Centers", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fCC.InvokeRequired Then
                Dim d As New DELLoadToolbox_CostCenters(AddressOf LoadToolbox_CostCentersTHREADSAFE)
                Me.fCC.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fCC.Text) Then
                    fCC.LoadForm(gCore.CurrentClient.ClientID)
                    fCC.dgMain.ClearSelection()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' After loading, the interest toolbox's selection is cleared.
    ''' </summary>
    Private Sub LoadToolbox_InterestTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Interest Processes", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fINT.InvokeRequired Then
                Dim d As New DELLoadToolbox_Interest(AddressOf LoadToolbox_InterestTHREADSAFE)
                Me.fINT.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fINT.Text) Then
                    fINT.LoadForm()
                    fINT.ClearSelection()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Interest Processes")
        End Try
    End Sub

    ''' <summary>
    ''' Public, unlike the other loaders, so it can be called from outside this control; it passes
    ''' the current client to the vendor toolbox.
    ''' </summary>
    Public Sub LoadToolbox_VendorsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Vendors", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fV.InvokeRequired Then
                Dim d As New DELLoadToolbox_Vendors(AddressOf LoadToolbox_VendorsTHREADSAFE)
                Me.fV.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fV.Text) Then
                    fV.LoadForm(gCore.CurrentClient)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' The background load uses LoadClientDetail, while ToggleToolbox uses LoadInitial when the
    ''' Reporting panel is shown.
    ''' </summary>
    Private Sub LoadToolbox_ReportsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Reporting", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fReporting.InvokeRequired Then
                Dim d As New DELLoadToolbox_Reports(AddressOf LoadToolbox_ReportsTHREADSAFE)
                Me.fReporting.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fReporting.Text) Then
                    fReporting.LoadClientDetail()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Reporting")
        End Try
    End Sub

    Private Sub LoadToolbox_KnowledgeBaseTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.KnowledgeBase Settings", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fKB.InvokeRequired Then
                Dim d As New DELLoadToolbox_KnowledgeBase(AddressOf LoadToolbox_KnowledgeBaseTHREADSAFE)
                Me.fKB.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fKB.Text) Then
                    fKB.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.KnowledgeBase Settings")
        End Try
    End Sub

    Private Sub LoadToolbox_CCRsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.CCRs", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()


        Try
            If Me.fCCR.InvokeRequired Then
                Dim d As New DELLoadToolbox_CCRs(AddressOf LoadToolbox_CCRsTHREADSAFE)
                Me.fCCR.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fCCR.Text) Then
                    fCCR.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.CCRs")
        End Try
    End Sub


    Private Sub LoadToolbox_ReservesTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Reserve-Asset Management", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fRAM.InvokeRequired Then
                Dim d As New DELLoadToolbox_Reserves(AddressOf LoadToolbox_ReservesTHREADSAFE)
                Me.fRAM.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fRAM.Text) Then
                    fRAM.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    Private Sub LoadToolbox_NotesTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Notes", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fNT.InvokeRequired Then
                Dim d As New DELLoadToolbox_Notes(AddressOf LoadToolbox_NotesTHREADSAFE)
                Me.fNT.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fNT.Text) Then
                    fNT.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Notes")
        End Try
    End Sub

    Private Sub LoadToolbox_DocumentsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Documents", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fDoc.InvokeRequired Then
                Dim d As New DELLoadToolbox_Documents(AddressOf LoadToolbox_DocumentsTHREADSAFE)
                Me.fDoc.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fDoc.Text) Then
                    fDoc.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Documents")
        End Try
    End Sub

    Private Sub LoadToolbox_InsuranceTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Insurance", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.fI.InvokeRequired Then
                Dim d As New DELLoadToolbox_Insurance(AddressOf LoadToolbox_InsuranceTHREADSAFE)
                Me.fI.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fI.Text) Then
                    fI.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Insurance")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only for MultiUnitHome clients. gCore.CurrentClient is read before the thread check, so
    ''' it is read on the worker thread as well.
    ''' </summary>
    Private Sub LoadToolbox_ApplicantsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Client Dashboard.Applicants", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' For every other client type nothing is loaded, but the timing is still logged.
            If gCore.CurrentClient.MainModule = Enums.CaliberMainModules.MultiUnitHome Then
                If Me.fAppl2.InvokeRequired Then
                    Dim d As New DELLoadToolbox_Applicants(AddressOf LoadToolbox_ApplicantsTHREADSAFE)
                    Me.fAppl2.Invoke(d)
                Else
                    If Me.CheckToolboxVisible(Me.fAppl2.Text) Then
                        fAppl2.LoadForm()
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Client Dashboard.Applicants")
        End Try
    End Sub
#End Region
#Region " Set/Unset Form Read Only Methods "

    Public Sub ClearForm()

        SetFormReadOnly(Not gUsr.CheckRoleProperty("Edit Clients"))

    End Sub
    Private Sub SetFormReadOnly(ByVal e As Boolean)

        SetFormEnable()

    End Sub

    Private Sub SetFormEnable()

    End Sub

    Private Sub SetReadOnly(ByVal tp As Control)
        For Each _ctrl As Control In tp.Controls

            If TypeOf _ctrl Is TextBox Then
                DirectCast(_ctrl, TextBox).ReadOnly = True
            ElseIf TypeOf _ctrl Is Button Then
                DirectCast(_ctrl, Button).Enabled = False
            ElseIf TypeOf _ctrl Is LinkLabel Then
                DirectCast(_ctrl, LinkLabel).Enabled = False
            ElseIf TypeOf _ctrl Is Panel Then
                SetReadOnly(_ctrl)
            End If
        Next

    End Sub

#End Region
#Region " Paneling Control Methods "
    ''' <summary>
    ''' A click on empty dashboard space refocuses fMain and asks EventFactory listeners to hide
    ''' advanced search results and auto-hide panels.
    ''' </summary>
    Private Sub pnlMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMain.Click
        fMain.Focus()
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
        EventFactory.Factory.RaiseHideAutoHidePanels()

    End Sub

    ''' <summary>
    ''' Passes the closed panel's caption to fMain so the matching toolbox menu item can be updated.
    ''' </summary>
    Private Sub dockman_ClosedPanel(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles dockman.ClosedPanel
        If True And Not Me.bIgnoreThisHideEvent Then
            fMain.SetToolboxItem(Enums.Dashboards.Client, e.Panel.Text)
        End If
    End Sub

    ''' <summary>
    ''' Detaches the link labels from pnlMain before the layout is saved and reattaches them in list
    ''' order afterwards. For a non-multi-unit client with rental on and the Applicants menu item
    ''' checked, the Applicants panel is hidden at this point by LoadForm. Its remembered state is
    ''' applied only for the save, so the XML keeps the user's choice and not the forced Hidden
    ''' state.
    ''' </summary>
    Public Sub SaveLayout()

        For Each ll As LinkLabel In listLinkLabels
            pnlMain.Controls.Remove(ll)
        Next
        OrderToolboxes()

        Dim dpAppl2 As DockPanel = Nothing
        Dim dckstateappl2 As DockVisibility


        If gMgmtCO.UseRental AndAlso fMain.ApplicationsToolStripMenuItem.Checked And gCore.CurrentClient.MainModule <> Enums.CaliberMainModules.MultiUnitHome Then

            For Each dp As DockPanel In Me.dockman.Panels
                If dp.Text = "Applicants" Then
                    dpAppl2 = dp
                    dckstateappl2 = dp.Visibility
                    ' Any remembered value other than AutoHide, Hidden or Visible is saved as
                    ' Hidden.
                    If Not (Me.mDockstateAppl = DockVisibility.AutoHide Or Me.mDockstateAppl = DockVisibility.Hidden Or Me.mDockstateAppl = DockVisibility.Visible) Then
                        mDockstateAppl = DockVisibility.Hidden
                    End If

                    dp.Visibility = mDockstateAppl
                    Exit For
                End If
            Next
        End If


        ' Saved to the same backslash-joined path that the constructor and LoadDockManager try
        ' first.
        dockman.SaveLayoutToXml(gUserSettingsPath & "\DEclient.xml")
        ' Puts back the panel's live visibility that was replaced only for the save.
        If Not (dpAppl2 Is Nothing) Then
            dpAppl2.Visibility = dckstateappl2
        End If

        For Each ll As LinkLabel In listLinkLabels
            pnlMain.Controls.Add(ll)
        Next
    End Sub
    Private Sub OrderToolboxes()

    End Sub

    ''' <summary>
    ''' A right click opens the toolbox chooser at the click point; any other button closes it.
    ''' Advanced search results are hidden in both cases.
    ''' </summary>
    Private Sub pnlMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlMain.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            PopUpToolboxPanel(e.Location)
        Else
            'Close tbox menu if open
            CloseToolboxPanel()
        End If
        EventFactory.Factory.RaiseHideAdvancedSearchResults()

    End Sub
    Private Sub PopUpToolboxPanel(ByVal loc As Point)

        ' The point is converted from pnlMain client coordinates to screen coordinates and then to
        ' fMain client coordinates, so a click at (10, 20) inside a scrolled or offset pnlMain
        ' still maps to the right spot on fMain.
        RaiseEvent RaiseToolboxPanel(Enums.Dashboards.Client, fMain.PointToClient(Me.pnlMain.PointToScreen(loc)))

    End Sub
    Private Sub CloseToolboxPanel()
        RaiseEvent CloseMasterToolboxPanel()
    End Sub

    ''' <summary>
    ''' Refresh repaints at once, so fact-sheet rows, link label positions and hit areas are
    ''' recalculated for the new size.
    ''' </summary>
    Private Sub pnlMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMain.Resize
        pnlMain.Refresh()
    End Sub

    Private Sub ToolStrip1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75, FontStyle.Underline), Brushes.WhiteSmoke, 64, 6)
        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75, FontStyle.Underline), Brushes.DarkBlue, 63, 5)

    End Sub
#End Region

    ''' <summary>
    ''' Opens the change dialog on the full client. On OK, it copies the edited values into
    ''' gCore.CurrentClient, saves, raises rename and type-change events, reloads and repaints the
    ''' fact sheet, and moves the training-client designation if that flag changed. The dialog is
    ''' disposed on every path.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChange.Click
        Dim sMsg As String = ""

        ' Captured before the dialog so a change of the training flag can be detected afterwards.
        Dim bIsTC As Boolean = gCore.CurrentClient.IsTrainingClient

        Dim fChangeInfo As New frmChangeClientInfo(gCore.CurrentClientFull)
        fChangeInfo.LoadForm()

        If fChangeInfo.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'update observers
            Dim Renamed As Boolean = IIf(gCore.CurrentClient.Name = fChangeInfo.ClientName, False, True)
            Dim TypeChanged As Boolean = False
            gCore.CurrentClient.Name = fChangeInfo.ClientName
            'it's possible that this is being called when there has been no initial select, as with Enter Invoice.  In this case, the current client is null.
            Dim eMainModule As Enums.CaliberMainModules = gCore.CurrentClient.MainModule

            gCore.CurrentClient.MainModule = fChangeInfo.CaliberMainModule
            ' TypeChanged is set only when the main module actually differs from the value
            ' captured before the assignment.
            If gCore.CurrentClient.MainModule <> eMainModule Then
                TypeChanged = True

            End If
            ' Type ID and text are copied only when the dialog returns a client type; otherwise
            ' the old type stays.
            If Not fChangeInfo.ClientType Is Nothing Then
                gCore.CurrentClient.ClientTypeID = fChangeInfo.ClientType.Value
                gCore.CurrentClient.ClientTypeText = fChangeInfo.ClientType.Text
            End If
            gCore.CurrentClient.Code = fChangeInfo.ClientCode
            gCore.CurrentClient.EIN = fChangeInfo.ClientEIN
            gCore.CurrentClient.StateTaxID = fChangeInfo.ClientStateTaxID
            gCore.CurrentClient.IsActive = fChangeInfo.ClientActive
            ' Marking a client inactive also switches off its UseCaliberWeb2 flag before saving.
            If gCore.CurrentClient.IsActive = False Then
                gCore.CurrentClient.UseCaliberWeb2 = False
            End If
            gCore.CurrentClient.EmployeeAssignments = fChangeInfo.EmployeeAssignments
            gCore.CurrentClient.IsTrainingClient = fChangeInfo.IsTrainingClient
            gCore.CurrentClient.MaxUnits = fChangeInfo.MaxUnits
            ' When Save fails, the method exits without raising any event or repainting, but the
            ' in-memory CurrentClient keeps the values copied from the dialog.
            If Not gCore.CurrentClient.Save(sMsg) Then
                fChangeInfo.Dispose()
                Exit Sub
            End If

            If Renamed Then
                RaiseEvent SavedClientNameChange(gCore.CurrentClient)
            End If
            If TypeChanged Then
                RaiseEvent SavedClientTypeChange(gCore.CurrentClient)
            End If

            ' Reloaded because the name, code or tax ID shown in the fact-sheet rows may have
            ' changed.
            LoadDisplayFactSheetItems()
            Me.pnlMain.Refresh()  'this will automatically make the call to this.pnlmain_paint which will paint the client rep, ein, etc below the header

            ' The previous training client is cleared and passed to TrainingClientChanged together
            ' with the current client before gCore.TrainingClient is reassigned, so handlers still
            ' receive the previous one.
            If bIsTC <> gCore.CurrentClient.IsTrainingClient Then
                gCore.TrainingClient.IsTrainingClient = False

                RaiseEvent TrainingClientChanged(gCore.TrainingClient, gCore.CurrentClient)

                gCore.TrainingClient = gCore.CurrentClient

            End If

        End If
        fChangeInfo.Dispose()
    End Sub


#Region " Observer Pattern "
    Friend Event StateChanged(ByVal newState As Enums.FormStates, ByVal prevState As Enums.FormStates)

    Public Event SavedNewClient(ByVal newOrg As Common_Objects.Client)

    ''' <summary>
    ''' Raised from btnChange_Click only after a successful save in which the client name changed.
    ''' </summary>
    Public Event SavedClientNameChange(ByVal org As Common_Objects.Client)

    ''' <summary>
    ''' Raised from btnChange_Click only after a successful save in which the main module changed.
    ''' </summary>
    Public Event SavedClientTypeChange(ByVal org As Common_Objects.Client)

    ''' <summary>
    ''' Both clients are passed ByRef, so a handler may replace either argument;
    ''' gCore.TrainingClient is reassigned right after the event anyway.
    ''' </summary>
    Public Event TrainingClientChanged(ByRef prevTC As Common_Objects.Client, ByRef curTC As Common_Objects.Client)

#End Region

#Region " Mouse Movement events "

    ''' <summary>
    ''' The hand cursor is set on the whole control while the pointer is over btnChange and reset on
    ''' leave.
    ''' </summary>
    Private Sub btnChange_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChange.MouseEnter
        Me.Cursor = Cursors.Hand
        Me.Cursor.Show()

    End Sub

    Private Sub btnChange_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChange.MouseLeave
        Me.Cursor = Cursors.Default
        Me.Cursor.Show()

    End Sub

#End Region
    ''' <summary>
    ''' Lists the caption of every dock panel, hidden ones included, in dockman.Panels order.
    ''' </summary>
    Public ReadOnly Property VisibleToolboxes() As ArrayList
        Get
            Dim l As New ArrayList
            For Each dp As DockPanel In dockman.Panels
                l.Add(dp.Text)
            Next
            Return l

        End Get
    End Property

    ''' <summary>
    ''' Finds the panel by exact caption. When showing, only a Hidden panel changes: it returns to
    ''' AutoHide if its Tag holds AutoHide, otherwise to Visible. When hiding, the current
    ''' visibility is stored in Tag first. For example, AutoHide, then hide (Tag=AutoHide, Hidden),
    ''' then show gives AutoHide again.
    ''' </summary>
    Public Sub ToggleToolbox(ByVal tbox As String, ByVal bVisible As Boolean)
        'bVisible = true - show toolboxes on dashboard
        'docking state is not being set to document because document needs a parent

        Dim dp As DockPanel = Nothing
        'An existing toolbox will be shown or hidden, nothing beyond that
        Me.pnlMain.SuspendLayout()

        For Each dpItem As DockPanel In Me.dockman.Panels
            If dpItem.Text = tbox Then
                dp = dpItem
                If bVisible Then
                    If dp.Visibility = DockVisibility.Hidden Then
                        Dim bTagged As Boolean = False
                        If Not dp.Tag Is Nothing Then
                            If dp.Tag = DockVisibility.AutoHide Then
                                bTagged = True
                            End If
                        End If
                        If bTagged Then
                            dp.Visibility = DockVisibility.AutoHide
                        Else
                            dp.Visibility = DockVisibility.Visible
                        End If
                    End If
                Else
                    dp.Tag = dp.Visibility
                    If dp.Visibility = DockVisibility.Visible Or dp.Visibility = DockVisibility.AutoHide Then
                        dp.Visibility = DockVisibility.Hidden
                    End If
                End If
                Exit For
            End If
        Next

        ' Zero is passed to the cost-center load when no client is selected.
        Dim iCid As Integer
        iCid = 0
        If Not gCore.CurrentClient Is Nothing Then
            iCid = gCore.CurrentClient.ClientID

        End If
        ' Content is reloaded on every show request, even if the panel was already visible or no
        ' panel matched. The name is trimmed and lower-cased, and "reports" is accepted for
        ' Reporting. "applicants" loads nothing.
        If bVisible Then
            Select Case tbox.Trim.ToLower
                Case "billing records"
                    fBR.LoadForm()
                Case "ccrs"
                    fCCR.LoadForm()
                Case "chart of accounts"
                    fCA.LoadForm(gCore.CurrentClient)
                Case "client info"
                    fCI.LoadForm()
                Case "contacts"
                    fCnt.LoadForm()
                Case "cost centers"
                    fCC.LoadForm(iCid)
                Case "documents"
                    fDoc.LoadForm()
                Case "insurance"
                    fI.LoadForm()
                Case "interest processes"
                    fINT.LoadForm()
                Case "knowledgebase settings"
                    fKB.LoadForm()
                Case "notes"
                    fNT.LoadForm()
                Case "posting codes"
                    fPC.LoadForm(gCore.CurrentClient.ClientID, gCore.CurrentClient.Name, True, gCore.CurrentClient.MainModule)
                Case "reporting", "reports"
                    fReporting.LoadInitial()
                Case "reserve/asset management"
                    fRAM.LoadForm()
                Case "transaction accounts"
                    fCTA.LoadForm()
                Case "vendors"
                    fV.LoadForm(gCore.CurrentClient)
                Case "applicants"
                Case "charts"
                    ' Charts reuses the Double.MinValue Tag check from docking to force a 450 by
                    ' 450 size before loading.
                    If Not dp Is Nothing Then
                        If dp.Tag = Double.MinValue Then
                            dp.Size = New Size(450, 450)
                        End If
                    End If
                    Me.ucCharts.LoadCharts()
            End Select
        End If

        Me.pnlMain.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Hiding the dashboard also closes any open toolbox chooser.
    ''' </summary>
    Private Sub ucClient_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then
            CloseToolboxPanel()
        End If
    End Sub

    Private Sub btnCaliberWeb_Click(sender As Object, e As EventArgs) Handles btnCaliberWeb.Click
        ' Opens the portal dialog for the full current client and blocks until it closes.
        Dim fWeb As New frmCaliberWebClient(gCore.CurrentClientFull)
        fWeb.ShowDialog()
    End Sub

    ''' <summary>
    ''' Keeps arDisplayFactSheetItems in step with the fact-sheet form, matching items by ID. A
    ''' shown item is added only if no item with that ID is present. A hidden item is removed by the
    ''' stored instance, which can be a different object with the same ID. The list is then sorted
    ''' with FactSheetItemSorter, all link labels are hidden, and the repaint re-shows the ones
    ''' still listed.
    ''' </summary>
    Private Sub fFS_DisplayOnDashboardChange(ByVal fsi As FactSheetItem, ByVal bShow As Boolean) Handles fFS.DisplayOnDashboardChange
        Dim bFound As Boolean = False
        Dim fsiFound As FactSheetItem = Nothing
        Dim sorter As FactSheetItemSorter

        For Each item As FactSheetItem In arDisplayFactSheetItems
            If item.ID = fsi.ID Then
                bFound = True
                fsiFound = item
                Exit For
            End If
        Next

        If bShow Then
            If Not bFound Then
                arDisplayFactSheetItems.Add(fsi)
            End If
        ElseIf bFound And Not fsiFound Is Nothing Then
            arDisplayFactSheetItems.Remove(fsiFound)
        End If

        sorter = New FactSheetItemSorter
        HideLinkLabels()
        arDisplayFactSheetItems.Sort(sorter)
        Me.pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' Scrolling moves the painted text, so the whole panel is repainted to redraw rows and move
    ''' link labels and hit areas.
    ''' </summary>
    Private Sub pnlMain_Scroll(sender As Object, e As DevExpress.XtraEditors.XtraScrollEventArgs) Handles pnlMain.Scroll
        Me.pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' A new fact-sheet form is created on each click. Assigning it to the WithEvents fFS moves
    ''' DisplayOnDashboardChange handling to the newest form, so an older form left open no longer
    ''' updates the dashboard.
    ''' </summary>
    Private Sub btnFactSheet2_Click(sender As Object, e As EventArgs) Handles btnFactSheet.Click
        If gCore.CurrentClient Is Nothing Then
            MsgBox("The Client Dashboard is still loading.  Please wait for the client to finish loading, then open the Fact Sheet again.", MsgBoxStyle.Information, "Fact Sheet")
            Exit Sub
        End If
        fFS = New frmFactSheet(Enums.Dashboards.Client, gCore.CurrentClient.ClientID, gCore.CurrentClient.ClientID, gCore.CurrentClient.Name, True)
        fFS.Show()
    End Sub

    ''' <summary>
    ''' textToCopy is set by the MouseMove handler to the value under the pointer. A masked tax ID
    ''' adds no hit area, so it cannot be copied until it is revealed.
    ''' </summary>
    Private Sub btnCopyLabel_Click(sender As Object, e As EventArgs) Handles btnCopyLabel.Click
        My.Computer.Clipboard.SetText(textToCopy)
    End Sub

    Private Sub pnlScroll_Resize(sender As Object, e As EventArgs) Handles pnlScroll.Resize

    End Sub

#Region "Delegates"

    ''' <summary>
    ''' Each parameterless delegate matches one LoadToolbox_ method so that method can Invoke itself
    ''' on its form's UI thread.
    ''' </summary>
    Private Delegate Sub DELLoadToolbox_Applicants()

    Private Delegate Sub DELLoadToolbox_BillingRecords()

    Private Delegate Sub DELLoadToolbox_CCRs()

    Private Delegate Sub DELLoadToolbox_CaliberWeb()

    Private Delegate Sub DELLoadToolbox_ChartOfAccounts()

    Private Delegate Sub DELLoadToolbox_Charts()

    Private Delegate Sub DELLoadToolbox_ClientContacts()

    Private Delegate Sub DELLoadToolbox_ClientInfo()

    Private Delegate Sub DELLoadToolbox_CostCenters()

    Private Delegate Sub DELLoadToolbox_Documents()

    Private Delegate Sub DELLoadToolbox_Insurance()

    Private Delegate Sub DELLoadToolbox_Interest()

    Private Delegate Sub DELLoadToolbox_KnowledgeBase()

    Private Delegate Sub DELLoadToolbox_MultiUnitOwners()

    Private Delegate Sub DELLoadToolbox_Notes()

    Private Delegate Sub DELLoadToolbox_PostingCodes()

    Private Delegate Sub DELLoadToolbox_Reports()

    Private Delegate Sub DELLoadToolbox_Reserves()

    Private Delegate Sub DELLoadToolbox_TransactionAccounts()

    Private Delegate Sub DELLoadToolbox_Vendors()

    ''' <summary>
    ''' Signature of THREADED_Control_Add, so it can be invoked on another thread with its arguments
    ''' packed in an object array.
    ''' </summary>
    Private Delegate Sub DEL_AddControl(ByRef pc As Control, ByRef c As Control)

    Private Delegate Function DEL_GetControl(ByVal c As Control) As Control


#End Region
    ''' <summary>
    ''' Sets c.Parent to pc on the thread that owns pc; if c is owned by a different thread, the
    ''' call moves to c's thread. Each hop re-enters this method, which re-checks both controls
    ''' before assigning the parent.
    ''' </summary>
    Private Sub THREADED_Control_Add(ByRef pc As Control, ByRef c As Control)
        ' Ensure that the Control is not being created/operated on by a different thread.
        If Not pc.InvokeRequired Then
            If Not c.InvokeRequired Then
                c.Parent = pc
            Else
                Dim d As New DEL_AddControl(AddressOf THREADED_Control_Add)
                c.Invoke(d, New Object() {pc, c})
            End If
        Else
            Dim d As New DEL_AddControl(AddressOf THREADED_Control_Add)
            pc.Invoke(d, New Object() {pc, c})
        End If
    End Sub

    ''' <summary>
    ''' Returns c itself. When called off c's thread, the call first makes a round trip through
    ''' Invoke on the owning thread and returns the same reference from there.
    ''' </summary>
    Private Function GetControl_THREADSAFE(ByVal c As Control) As Control
        Dim ctrlret As Control
        If c.InvokeRequired Then
            Dim d As New DEL_GetControl(AddressOf GetControl_THREADSAFE)
            ctrlret = DirectCast(c.Invoke(d, New Object() {c}), Control)
        Else
            ctrlret = c
        End If
        Return ctrlret
    End Function


    ''' <summary>
    ''' Reveals the tax ID while the pointer is inside mEINRect and masks it again outside. The
    ''' rectangle is repainted immediately only when the state flips, not on every move. It then
    ''' places btnCopyLabel on the first hit area under the pointer: for a rectangle at X=100, Y=80,
    ''' Width=50 the button goes to (142, 68).
    ''' </summary>
    Private Sub RadSplitPanel1_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlMain.MouseMove
        If Not Me.mEINRect.IsEmpty Then
            If Me.mEINRect.Contains(e.X, e.Y) Then
                If Not Me.mEINVisible Then
                    Me.mEINVisible = True
                    Me.pnlMain.Invalidate(Me.mEINRect)
                    Me.pnlMain.Update()
                End If
            Else
                If Me.mEINVisible Then
                    Me.mEINVisible = False
                    Me.pnlMain.Invalidate(Me.mEINRect)
                    Me.pnlMain.Update()
                End If
            End If
        End If
        Dim bHasCursor As Boolean = False
        For Each dbl As DashboardLabel In listDashboardLabel

            If dbl.Rect.Contains(e.X, e.Y) Then
                Me.btnCopyLabel.Location = New Point(dbl.Rect.X - 8 + dbl.Rect.Width, dbl.Rect.Y - 12)
                Me.btnCopyLabel.Visible = True
                bHasCursor = True
                textToCopy = dbl.Name
                Exit For

            End If
        Next
        If Not bHasCursor Then
            Me.btnCopyLabel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Draws the dashboard title and one row per fact-sheet item. Labels start at btnChange.Left -
    ''' 1 and the first row at btnChange.Top + 23. Each value starts 4 pixels after its measured
    ''' label, so with Left=20 and a 60-pixel label the value is drawn at x=83. Each row advances by
    ''' the taller of label and value plus 6 pixels.
    ''' </summary>
    Private Sub pnlMain_Paint(sender As Object, e As PaintEventArgs) Handles pnlMain.Paint
        ' Records this control's type name as the active dashboard for the charts settings on each
        ' paint.
        ChartsSettings.ActiveDashboard = Me.GetType().Name


        If Not bDontBotherMeImPaintingRightNow Then
            ' The flag is reset after the Try block, so a paint that throws does not block later
            ' paints; exceptions from drawing are swallowed.
            bDontBotherMeImPaintingRightNow = True
            Try
                Dim fLbl As New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                Dim fVal As Font = New Font(fLbl, FontStyle.Bold)
                ' Text color comes from the current skin's form element, so rows follow the
                ' look-and-feel in use.
                Dim skn As DevExpress.Skins.SkinElement = DevExpress.Skins.CommonSkins.GetSkin(Me.pnlMain.LookAndFeel)(DevExpress.Skins.CommonSkins.SkinForm)
                Dim br As New SolidBrush(skn.Color.GetForeColor)
                Dim sName As String = "[client name missing]"
                Dim iStartL As Integer = GetControl_THREADSAFE(Me.btnChange).Left - 1
                Dim iStartV As Integer = GetControl_THREADSAFE(Me.btnCaliberWeb).Right + 10
                Dim iStartH As Integer = 58

                ' Hit areas are rebuilt from scratch on each paint, so they always match the
                ' current text positions.
                Me.listDashboardLabel.Clear()

                If Not gCore.CurrentClient Is Nothing Then

                    sName = gCore.CurrentClient.Name
                    If gCore.CurrentClient.IsTrainingClient Then sName &= "   *** TRAINING CLIENT ***"
                End If

                Dim g As Graphics = e.Graphics


                DashboardHelpers.DrawTitle(g, "Client Dashboard", Me.btnChange)

                Me.rectTools = DashboardHelpers.DrawToolboxHelpText(g, pnlMain, br)

                iStartH = Me.btnChange.Top + 23
                For Each fsi As FactSheetItem In arDisplayFactSheetItems
                    Dim value As String = fsi.Value.ToString
                    Dim labelLeft As Integer = CInt(g.MeasureString(fsi.Field & ":", fLbl).Width + iStartL + 4)
                    Dim lineHeight As Integer = CInt(Math.Max(g.MeasureString(fsi.Field & ":", fLbl).Height, g.MeasureString(value, fVal).Height))

                    g.DrawString(fsi.Field & ":", fLbl, br, iStartL, iStartH)
                    ' A linkable row shows its existing LinkLabel one pixel above the text line
                    ' instead of drawing the value. The font is replaced only when it differs, and
                    ' a "tax id #" field is shown masked. Its hit area is padded by 2 pixels on
                    ' the left and top and enlarged by 4 and 2 pixels in width and height.
                    If fsi.IsLinkable Then
                        If value <> String.Empty Then
                            For Each ll As LinkLabel In Me.listLinkLabels
                                If ll.Tag = fsi.Field Then
                                    If Not fLbl.Equals(ll.Font) Then ll.Font = New Font(fLbl, fLbl.Style)
                                    ll.Text = IIf(fsi.Field.Trim.ToLower = "tax id #", "**********", value)
                                    ll.Location = New Point(labelLeft, iStartH - 1)
                                    ll.Visible = True
                                    Dim dbllb As New DashboardLabel
                                    dbllb.Name = value
                                    dbllb.Rect = New Rectangle(labelLeft - 2, iStartH - 2, CInt(g.MeasureString(value, fVal).Width + 4), CInt(g.MeasureString(value, fVal).Height + 2))
                                    listDashboardLabel.Add(dbllb)
                                    Exit For
                                End If
                            Next
                        End If
                    ElseIf fsi.Field.Trim.ToLower = "tax id #" Then
                        If Me.mEINVisible And Not Me.mEINRect.IsEmpty Then
                            g.DrawString(value, fVal, br, labelLeft, iStartH)
                            If value <> String.Empty Then
                                Dim dbllb As New DashboardLabel
                                dbllb.Name = value
                                dbllb.Rect = New Rectangle(labelLeft, iStartH, CInt(g.MeasureString(value, fVal).Width + 1), CInt(g.MeasureString(value, fVal).Height))
                                listDashboardLabel.Add(dbllb)
                            End If
                        Else
                            g.DrawString("**********", fVal, br, labelLeft, iStartH)
                        End If
                        If SharedObjects.Globals.gUsr.CheckRoleProperty("Client Tax IDs", True) Then
                            Me.mEINRect = New Rectangle(labelLeft, iStartH, CInt(g.MeasureString(value, fVal).Width), CInt(g.MeasureString(value, fVal).Height))
                        Else
                            Me.mEINRect = Rectangle.Empty
                        End If
                    Else
                        ' Plain values get a hit area 10 pixels wider than the measured text,
                        ' which makes the copy button easier to reach.
                        g.DrawString(value, fVal, br, labelLeft, iStartH)
                        If value <> String.Empty Then
                            Dim dbllb As New DashboardLabel
                            dbllb.Name = value
                            dbllb.Rect = New Rectangle(labelLeft, iStartH, CInt(g.MeasureString(value, fVal).Width + 10), CInt(g.MeasureString(value, fVal).Height))
                            listDashboardLabel.Add(dbllb)
                        End If
                    End If
                    ' iStartV tracks the rightmost value edge, starting no further left than
                    ' btnCaliberWeb.Right + 10. pnlScroll is then moved to that x and just below
                    ' the last row; with values ending at 300 and 340 and the button edge at 250,
                    ' it goes to x=340.
                    iStartV = CInt(Math.Max(iStartV, labelLeft + g.MeasureString(value, fVal).Width))
                    iStartH += lineHeight + 6

                Next fsi
                Me.pnlScroll.Location = New Point(iStartV, iStartH)

                g = Nothing
                ' The fonts and brush are created on each paint and disposed here.
                fVal.Dispose()
                fLbl.Dispose()
                br.Dispose()
            Catch ex As Exception

            End Try
            Me.bDontBotherMeImPaintingRightNow = False

        End If


    End Sub

    Private Sub RadSplitPanel1_Scroll(sender As Object, e As DevExpress.XtraEditors.XtraScrollEventArgs) Handles pnlMain.Scroll
        Me.pnlMain.Refresh()

    End Sub

    Private Sub pbEINView_MouseEnter(sender As Object, e As EventArgs)
        Me.mEINVisible = True
        Me.pnlMain.Invalidate(Me.mEINRect)

    End Sub

    Private Sub pbEINView_MouseLeave(sender As Object, e As EventArgs)
        Me.mEINVisible = False
        Me.pnlMain.Invalidate(Me.mEINRect)
    End Sub

    Private Sub pnlParent_Paint(sender As Object, e As PaintEventArgs) Handles pnlParent.Paint

    End Sub

End Class
