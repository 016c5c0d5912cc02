' Corporate accounting dashboard control that hosts docked tool windows around a painted fact
' sheet panel. The constructor restores the dock layout from the user settings file, or else from
' an embedded default resource, then creates and docks the tool windows. Load mirrors each panel's
' visibility into the main form's menu check marks. LoadForm points the shared client context at
' the corporate accounting client, hides toolboxes the user's roles forbid, and starts two
' background workers: one rebuilds arDisplayFactSheetItems and one loads the visible toolboxes. A
' modal status dialog stays open until the toolbox worker completes. pnlMain_Paint draws the title
' and the fact sheet list from that shared list, positions the reused link labels, and masks the
' tax ID unless the mouse is over it.
Imports System.ComponentModel
Imports System.Drawing.Font
Imports System.Reflection
Imports DevExpress.Charts.Model
Imports DevExpress.Office
Imports DevExpress.XtraGrid.Columns
Imports Caliber.Application_Layer
Imports DevExpress.Skins
Imports MiddleMan
Imports DevExpress.XtraBars.Docking
Imports Caliber.Common_Objects
Imports DevExpress.Utils
Imports Newtonsoft.Json.Linq


Public Class ucCompany
    Inherits ucBaseDashboard

#Region "**** private/dustproof events for subscribing observers ****"
    ''' <summary>
    ''' Raised on a right-click in pnlMain, with the click point converted into the main form's
    ''' client coordinates.
    ''' </summary>
    Public Event RaiseToolboxPanel(dbType As AlmeVo.Enums.Dashboards, Location As System.Drawing.Point)
    ''' <summary>
    ''' Raised on a left or middle click in pnlMain, and when this control becomes invisible.
    ''' </summary>
    Public Event CloseMasterToolboxPanel()
#End Region
#Region "**** toolbox user controls ****"
    ''' <summary>
    ''' These five accounting windows, like the two below that are re-created, are assigned in the
    ''' constructor only when gCaliberExpress is False. Otherwise they stay Nothing, so Load and
    ''' LoadToolboxesTHREADSAFE reach them only behind the same flag.
    ''' </summary>
    Private WithEvents fCTA As frmMCBClientTransactionAccounts
    Private WithEvents fCA As frmChartofAccounts
    Private WithEvents fPC As frmPostingCodes
    Private WithEvents fBR As frmMCBBillingRecords
    Private WithEvents fCC As frmCostCenters
    ''' <summary>
    ''' Field initializers run before the constructor body, so the constructor's new instances
    ''' replace these, and those are the ones that get docked.
    ''' </summary>
    Private WithEvents fReporting As New frmReports(0, AlmeVo.Enums.ReportsToolboxTypes.DashboardReports)
    Public WithEvents fNT As New frmNotesToolbox
    Private WithEvents fDoc As New frmDocuments
    Private WithEvents fmcl As New frmMgmtClientListing
    Private WithEvents fmcbtypes As New frmMCBBillingTypes
    Private WithEvents ftent As New frmTimeEntries
    Private WithEvents fCharges As New frmOutstandingCharges
    Private WithEvents fBillingMatrix As New frmClientMgmtBilling
    Private bCanEditClientInfo As Boolean = True
#End Region
#Region "**** private variable declarations ****"
    Private bToolboxPanelLoaded As Boolean = False
    Private bIsToolboxLoading As Boolean = False
    Private tbMouseDown As Boolean = False
    Dim dLoc As System.Drawing.Point
    Dim pLoc As System.Drawing.Point
    Dim rectTools As Rectangle
#End Region

#Region "**** DashboardFF properties ****"
    ''' <summary>
    ''' Ordered list that pnlMain_Paint draws row by row. LoadDisplayFactSheetItems rebuilds it, and
    ''' fFS_DisplayOnDashboardChange adds, removes and re-sorts items in it.
    ''' </summary>
    Dim arDisplayFactSheetItems As New ArrayList
#End Region
#Region "**** public/friend variable declarations ****"
    ''' <summary>
    ''' WithEvents field, so assigning a new frmFactSheet hooks its DisplayOnDashboardChange event
    ''' to the handler below.
    ''' </summary>
    Public WithEvents fFS As frmFactSheet
#End Region
#Region "**** public property declarations ****"
    ''' <summary>
    ''' Returns the live list, not a copy. LoadDisplayFactSheetItems can swap the field for another
    ''' ArrayList, and after that a reference taken earlier no longer tracks what is painted.
    ''' </summary>
    Public ReadOnly Property DisplayFactSheetItems As ArrayList
        Get
            Return arDisplayFactSheetItems
        End Get
    End Property
#End Region

#Region "**** form wide variable declarations ****"
    Private mbLoading As Boolean = False
    ''' <summary>
    ''' Modal status dialog shown at the end of LoadForm and closed by
    ''' bwLoadToolboxes_WorkerCompleted.
    ''' </summary>
    Private fStatus As Common_Objects.frmStatus
    ''' <summary>
    ''' Re-created on each LoadForm. Because it is WithEvents, the Handles clauses attach to every
    ''' new instance.
    ''' </summary>
    Private WithEvents bwLoadFS As ComponentModel.BackgroundWorker
#End Region

#Region "**** private variables ****"
    ''' <summary>
    ''' Re-entrancy guard for pnlMain_Paint. Moving link labels and the button during painting can
    ''' trigger another paint, which this flag turns away.
    ''' </summary>
    Private bDontBotherMeImPaintingRightNow As Boolean = False
    ''' <summary>
    ''' One LinkLabel per linkable fact sheet field, identified by Tag holding the field name.
    ''' Labels are created once, hidden before each reload and made visible again only by paint.
    ''' </summary>
    Private listLinkLabels As List(Of LinkLabel) = New List(Of LinkLabel)
    ''' <summary>
    ''' While True, dockman_ClosedPanel does not report closed panels to the main form.
    ''' </summary>
    Private bIgnoreThisHideEvent As Boolean = False

#End Region

#Region "**** App bar page level declarations.... ****"
    Private rectAppl As Rectangle
    Private mDockstateAppl As DevExpress.XtraBars.Docking.DockVisibility
    ''' <summary>
    ''' Read once when the control is constructed. It may be Nothing, and LoadForm,
    ''' LoadDisplayFactSheetItems and pnlMain_Paint each check for that.
    ''' </summary>
    Private mclient As Common_Objects.Client = Globals.gCore.GetCorporateAccountingClient
#End Region
    ''' <summary>
    ''' Left x of every fact sheet field caption drawn in pnlMain_Paint.
    ''' </summary>
    Private Const X_FIELD_ATTRIBUTES_POSITION As Integer = 10
    ''' <summary>
    ''' Vertical gap between btnChange's top and the first fact sheet row.
    ''' </summary>
    Private Const Y_FIELD_ATTRIBUTES_POSITION As Integer = 30

#Region "**** DashboardCC properties ****"
    ''' <summary>
    ''' Hands the base dashboard this control's own dock manager.
    ''' </summary>
    Public Overrides ReadOnly Property DEDockManager As DevExpress.XtraBars.Docking.DockManager
        Get
            Return dockman
        End Get
    End Property
#End Region
#Region "**** public interface ****"
    Public Sub ClearForm()

    End Sub
#End Region

#Region "**** public events ****"
    Friend Event StateChanged(ByVal newState As AlmeVo.Enums.FormStates, ByVal prevState As AlmeVo.Enums.FormStates)
    Public Event SavedNewClient(newOrg As Common_Objects.Client)
    Public Event SavedClientNameChange(org As Common_Objects.Client)
    Public Event SavedClientTypeChange(org As Common_Objects.Client)
    Public Event TrainingClientChanged(ByRef prevTC As Common_Objects.Client, ByRef curTC As Common_Objects.Client)

#End Region

    ''' <summary>
    ''' Area of pnlMain where the tax ID value is drawn. Paint sets it only for users with the
    ''' "Client Tax IDs" role; while it is empty, mouse movement never reveals the value.
    ''' </summary>
    Private mEINRect As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' True while the mouse is inside mEINRect; paint then draws the real tax ID instead of the
    ''' mask.
    ''' </summary>
    Private mEINVisible As Boolean = False

#Region "**** Public interface ****"
    ''' <summary>
    ''' Layout is restored before any window is docked. The user's saved file is tried first, then
    ''' the embedded default, and each failure is swallowed so construction always continues.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        Me.SuspendLayout()
        Me.pnlMain.SuspendLayout()

        ' Set only when the user's saved layout restored without an exception; it decides whether
        ' the embedded default is used.
        Dim bLayout As Boolean = False

        If IO.File.Exists(Globals.gUserSettingsPath & "\DEcorpmgmt.xml") Then
            Try
                Me.dockman.RestoreLayoutFromXml(Globals.gUserSettingsPath & "\DEcorpmgmt.xml")
                bLayout = True
            Catch ex As Exception

            End Try
        End If


        If Not bLayout Then



            Try
                ' The default layout ships as a manifest resource named from gAppName. It is
                ' copied byte by byte into a file under the user settings path, and the layout is
                ' then restored from that file.
                Dim xstream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(Globals.gAppName + ".DEcompmgmt.xml")
                If Not (xstream Is Nothing) Then
                    Dim oFileStream As IO.FileStream
                    oFileStream = New System.IO.FileStream(Globals.gUserSettingsPath & "DEcorpmgmt.xml", System.IO.FileMode.Create)
                    ' One ReadByte per iteration for Length bytes. This relies on the resource
                    ' stream reporting its length.
                    For iLoop As Integer = 0 To xstream.Length - 1
                        oFileStream.WriteByte(xstream.ReadByte)
                    Next
                    oFileStream.Flush()
                    oFileStream.Close()
                    oFileStream.Dispose()
                    oFileStream = Nothing
                    xstream.Flush()
                    xstream.Close()
                    xstream.Dispose()
                    xstream = Nothing

                    Me.dockman.RestoreLayoutFromXml(Globals.gUserSettingsPath & "DEcorpmgmt.xml")
                End If

            Catch ex As Exception

            End Try
        End If

        ' Drops a panel titled "applicants" (trimmed, any case) that a restored layout may
        ' contain. Exit For right after RemovePanel keeps the loop from enumerating a collection
        ' that has just changed.
        Try
            For Each dp As DockPanel In Me.dockman.Panels
                If dp.Text.Trim.ToLower = "applicants" Then
                    Me.dockman.RemovePanel(dp)
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

        ' Express mode skips creating the accounting windows; they are docked further down under
        ' the same flag.
        If Not Globals.gCaliberExpress Then
            fCTA = New frmMCBClientTransactionAccounts
            fCA = New frmChartofAccounts(False)
            fPC = New frmPostingCodes
            fBR = New frmMCBBillingRecords
            fCC = New frmCostCenters
            fmcbtypes = New frmMCBBillingTypes
            fBillingMatrix = New frmClientMgmtBilling
        End If

        ftent = New frmTimeEntries
        fCharges = New frmOutstandingCharges

        Me.fReporting = New frmReports(0, AlmeVo.Enums.ReportsToolboxTypes.DashboardReports)
        fNT = New frmNotesToolbox
        fDoc = New frmDocuments
        ' The literal titles used here reappear as lookup strings in ToggleToolbox and
        ' CheckRolePropertiesForToolboxes.
        Me.DockWindow(fReporting, DevExpress.XtraBars.Docking.DockingStyle.Right, "Reporting", True)

        Me.DockWindow(fNT, DevExpress.XtraBars.Docking.DockingStyle.Right, "Notes", False)
        Me.DockWindow(fDoc, DevExpress.XtraBars.Docking.DockingStyle.Right, "Documents", False)

        Me.DockWindow(fmcl, DevExpress.XtraBars.Docking.DockingStyle.Right, "Corporate Client List", True)
        If Not Globals.gCaliberExpress Then
            Me.DockWindow(fCTA, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Transaction Accounts", False)
            Me.DockWindow(fCA, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Chart of Accounts", True)
            Me.DockWindow(fBillingMatrix, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Billing Matrix Template", True)
            Me.DockWindow(fPC, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Posting Codes", True)
            Me.DockWindow(fBR, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Billing Records", True)
            Me.DockWindow(fCC, DevExpress.XtraBars.Docking.DockingStyle.Bottom, "Cost Centers", True)
            Me.DockWindow(fmcbtypes, DevExpress.XtraBars.Docking.DockingStyle.Left, "Billing Types", True)
        End If
        Me.DockWindow(ftent, DevExpress.XtraBars.Docking.DockingStyle.Right, "Time Tracking", True)
        Me.DockWindow(fCharges, DevExpress.XtraBars.Docking.DockingStyle.Right, "Outstanding Charges", True)
        Me.pnlMain.ResumeLayout()
        ' Hover handlers on the control itself, which swap background colour and cursor.
        AddHandler Me.MouseEnter, AddressOf UserControl_MouseEnter
        AddHandler Me.MouseLeave, AddressOf UserControl_MouseLeave
    End Sub

#End Region
#Region "**** Dock Panel Management ****"
    Private Sub ucClient_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed

    End Sub

    ''' <summary>
    ''' Syncs menu check marks with the panel states restored from the layout. Panels are matched by
    ''' text equal to each tool window's Text, and any visibility other than Hidden (Visible or
    ''' AutoHide) counts as checked.
    ''' </summary>
    Private Sub ucClient_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.mbLoading = True
        Me.pnlMain.SuspendLayout()

        For Each DP As DockPanel In Me.dockman.Panels
            ' The accounting windows are compared only outside express mode, because there they
            ' are Nothing and reading their Text would throw.
            If Not Globals.gCaliberExpress Then
                If DP.Text = Me.fCTA.Text Then
                    Globals.fMain.CompMgmtTransactionAccountsToolStripMenuItem1.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
                ElseIf DP.Text = Me.fCA.Text Then
                    Globals.fMain.CompMgmtChartOfAccountsToolStripMenuItem.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
                ElseIf DP.Text = Me.fPC.Text Then
                    Globals.fMain.CompMgmtPostingCodesToolStripMenuItem.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
                ElseIf DP.Text = Me.fBR.Text Then
                    Globals.fMain.CompMgmtBillingToolStripMenuItem.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
                ElseIf DP.Text = Me.fCC.Text Then
                    Globals.fMain.CompMgmtCostCentersToolStripMenuItem.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
                ElseIf DP.Text = Me.fBillingMatrix.Text Then
                    Globals.fMain.CompMgmtBillingMatrixToolStripMenuItem.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
                ElseIf DP.Text = Me.fBillingMatrix.Text Then
                    Globals.fMain.CompMgmtBillingMatrixTemplateToolStripMenuItem.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
                End If
            End If
            If DP.Text = Me.fReporting.Text Then
                Globals.fMain.CompMgmtReportingToolStripMenuItem2.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf DP.Text = Me.fNT.Text Then
                Globals.fMain.CompMgmtNotesToolStripMenuItem.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf DP.Text = Me.fDoc.Text Then
                Globals.fMain.CompMgmtDocumentsToolStripMenuItem.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf DP.Text = Me.fmcl.Text Then
                Globals.fMain.bbiClientList.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            ElseIf DP.Text = Me.fmcbtypes.Text Then
                Globals.fMain.mniMCBBillingTypes.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
            Else
                If DP.Text = Me.fCharges.Text Then
                    Globals.fMain.ViewOutstandingCharges.Checked = If(DP.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden, False, True)
                End If
            End If

        Next

        ' Returns keyboard focus to the main form once the menus reflect the layout.
        Globals.fMain.Focus()
        Me.mbLoading = False
        Me.pnlMain.ResumeLayout()

    End Sub

#End Region

#Region "**** general business logic ****"
    ''' <summary>
    ''' For each role the user lacks, hides the matching panel through ToggleToolbox and unchecks
    ''' its menu item, but only if that item was checked. A title with no panel in this dashboard
    ''' leaves the layout unchanged, and only the menu item is cleared.
    ''' </summary>
    Private Sub CheckRolePropertiesForToolboxes()
        'If user can view the info we dont' want to remove the toolbox
        'If user doesn't have "client info" or "client accounting info" property, uncheck and toggle toolbox accordingly
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Info") And Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Accounting Info") Then
            ' Client Info is hidden only when both "Client Info" and "Client Accounting Info" are
            ' missing; either role alone keeps it.
            If Globals.fMain.ClientInfoToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Client Info", False)
                Globals.fMain.ClientInfoToolStripMenuItem.Checked = False
                ' Lets the hide repaint before the next role check runs; the same call follows
                ' every toggle below.
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Contacts") Then
            If Globals.fMain.ContactsToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Contacts", False)
                Globals.fMain.ContactsToolStripMenuItem.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Transaction Accounts", True) Then
            If Globals.fMain.TransactionAccountsToolStripMenuItem1.Checked = True Then
                Me.ToggleToolbox("Transaction Accounts", False)
                Globals.fMain.TransactionAccountsToolStripMenuItem1.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Chart of Accounts", True) Then
            If Globals.fMain.ClientChartOfAccountsToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Chart of Accounts", False)
                Globals.fMain.ClientChartOfAccountsToolStripMenuItem.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Posting Codes", True) Then
            If Globals.fMain.ClientPostingCodesToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Posting Codes", False)
                Globals.fMain.ClientPostingCodesToolStripMenuItem.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Billing Records", True) Then
            If Globals.fMain.ClientBillingToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Billing Records", False)
                Globals.fMain.ClientBillingToolStripMenuItem.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Billing Matrix Template", True) Then
            If Globals.fMain.CompMgmtBillingMatrixTemplateToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Billing Matrix Template", False)
                Globals.fMain.CompMgmtBillingMatrixTemplateToolStripMenuItem.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Cost Centers", True) Then
            If Globals.fMain.CostCentersToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Cost Centers", False)
                Globals.fMain.CostCentersToolStripMenuItem.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Interest Processes", True) Then
            If Globals.fMain.InterestToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Interest Processes", False)
                Globals.fMain.InterestToolStripMenuItem.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Reports") Then
            If Globals.fMain.ReportingToolStripMenuItem2.Checked = True Then
                Me.ToggleToolbox("Reporting", False)
                Globals.fMain.ReportingToolStripMenuItem2.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Vendors") Then
            If Globals.fMain.VendorsToolStripMenuItem3.Checked = True Then
                Me.ToggleToolbox("Vendors", False)
                Globals.fMain.VendorsToolStripMenuItem3.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Reserves/Assets") Then
            If Globals.fMain.mniReserveAssetManagement.Checked = True Then
                Me.ToggleToolbox("Reserve/Asset Management", False)
                Globals.fMain.mniReserveAssetManagement.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
        'Check the "Edit Client Info" - display the button so user can go to "View Client" either way.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Client Info") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Edit Clients") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Add/Delete Clients") Then
            Me.btnChange.Visible = True
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client Info") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Edit Clients") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Add/Delete Clients") Then
                Me.btnChange.Text = "Settings"
            Else
                Me.btnChange.Text = "View"
            End If
        Else
            'We must use the .Visible property of "btnChange"; if we will use the .Enabled one the btn will appear disabled.
            Me.btnChange.Visible = False
        End If

        'If you don't have the "Client Documents" property, untoggle the property
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Documents") Then
            If Globals.fMain.DocumentsToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Documents", False)
                Globals.fMain.DocumentsToolStripMenuItem.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
        'If you don't have the "Client Notes" property, untoggle the property
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Notes") Then
            If Globals.fMain.NotesToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Notes", False)
                Globals.fMain.NotesToolStripMenuItem.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
        'If you don't have the "Client Insurance" property, untoggle the property
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Client Insurance") Then
            If Globals.fMain.InsuranceToolStripMenuItem.Checked = True Then
                Me.ToggleToolbox("Insurance", False)
                Globals.fMain.InsuranceToolStripMenuItem.Checked = False
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
    End Sub

#Region "**** background worker functions ****"
    ''' <summary>
    ''' Runs on the worker thread. Each loader it calls marshals itself onto its tool window's UI
    ''' thread, so the actual form loading happens on the UI thread.
    ''' </summary>
    Private Sub bwLoadToolboxes_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadToolboxes.DoWork
        LoadToolboxesTHREADSAFE()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread and closes the status dialog, which ends ShowDialog in LoadForm. It
    ''' runs even when a loader threw and stopped the worker early.
    ''' </summary>
    Private Sub bwLoadToolboxes_WorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadToolboxes.RunWorkerCompleted
        If Not Me.fStatus Is Nothing Then
            Me.fStatus.Close()
        End If

    End Sub

#End Region
#Region "**** data loading ****"

    ''' <summary>
    ''' Order matters here. The client context is set before the role checks and workers read it,
    ''' and the workers start before ShowDialog blocks. Their Invoke calls and completion events are
    ''' processed by the dialog's message loop, so fStatus is already assigned when completion
    ''' closes it.
    ''' </summary>
    Public Sub LoadForm()
        Me.HideLinkLabels()
        ' The current client here is the accounting corporation: the tool windows and the billing run load for it.
        If Me.mclient IsNot Nothing Then Globals.gCore.SetCurrentDataHierarchyObjects(Me.mclient)

        Me.CheckRolePropertiesForToolboxes()



        ' Without either fact sheet role, the list is not rebuilt here and keeps its previous
        ' contents, but its link labels were already hidden above.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Fact Sheets") Or SharedObjects.Globals.gUsr.CheckRoleProperty("View Fact Sheets") Then
            Me.bwLoadFS = New System.ComponentModel.BackgroundWorker
            Me.bwLoadFS.RunWorkerAsync()
        End If

        Me.pnlMain.Refresh()

        Me.bwLoadToolboxes = New System.ComponentModel.BackgroundWorker
        Me.bwLoadToolboxes.RunWorkerAsync()

        Me.fStatus = New Common_Objects.frmStatus("Loading Client Dashboard.", True, False, False)
        Me.fStatus.ShowDialog()
    End Sub

    ''' <summary>
    ''' The worker only defers the work: Invoke runs the whole fact sheet load on the UI thread once
    ''' its message loop is pumping, while the worker thread waits.
    ''' </summary>
    Private Sub bwLoadFS_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadFS.DoWork

        Me.Invoke(New MethodInvoker(AddressOf LoadDisplayFactSheetItems))

    End Sub

    ''' <summary>
    ''' Repaints so the rebuilt list and its link labels are drawn.
    ''' </summary>
    Private Sub bwLoadFS_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadFS.RunWorkerCompleted
        Me.pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' Rebuilds the fact sheet list from the LoadFactSheetItems procedure. It runs on the UI thread,
    ''' through the bwLoadFS worker from LoadForm and after the settings dialog closes. Nothing is
    ''' loaded when the corporate accounting client is Nothing.
    ''' </summary>
    Public Sub LoadDisplayFactSheetItems()

        Dim ds As New DataSet
        Dim sError As String = ""
        Dim arCIs As ArrayList = New ArrayList
        ' Rows whose Field is one of these captions are also collected into arCIs, which the list
        ' is replaced with if the loop added nothing.
        Dim sCIs() As String = {"Client Name", "Client Code", "Tax ID #", "Manager"}

        Dim sSQL As String = ""

        ' Cleared before reloading so every call starts from an empty list; the link labels
        ' created earlier persist and are reused.
        Me.arDisplayFactSheetItems.Clear()

        If Not Me.mclient Is Nothing Then

            If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Fact Sheets") Then
                ' The statement passes the dashboard enum value, the current client's ID and the
                ' user's RefID, each passed through iNull before being concatenated into the EXEC
                ' text.
                sSQL = "EXEC LoadFactSheetItems " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.Dashboards.ClientDashboard) & ", " & AlmeVo.xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
            Else
                sSQL = "EXEC LoadFactSheetItems " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.Dashboards.ClientDashboard) & ", " & AlmeVo.xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID) & ", " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID)
            End If


            ' When SelectFill returns False, no rows are read, the error text in sError is not
            ' used, and the list stays empty.
            If Globals.DT.SelectFill(sSQL, "FS", ds, sError) Then
                Dim dr As DataRow
                Dim sField As String

                For Each dr In ds.Tables("FS").Rows
                    sField = AlmeVo.xNullFunctions.sNull(dr("Field"))
                    ' A label is made only for linkable items, and only once per field name, even
                    ' across repeated reloads.
                    Dim fsi As New Common_Objects.FactSheetItem(dr)
                    Me.CreateLinkLabel(fsi)
                    If sCIs.Contains(sField) Then
                        arCIs.Add(fsi)
                    End If
                    Me.arDisplayFactSheetItems.Add(fsi)
                Next
            End If

        End If

        ' The replacement is a different ArrayList instance, so a reference handed out earlier by
        ' DisplayFactSheetItems stops matching the field.
        If Me.arDisplayFactSheetItems.Count = 0 Then
            Me.arDisplayFactSheetItems = arCIs
        End If
    End Sub

    ''' <summary>
    ''' Paint later makes visible only the labels whose field is still in the list with a non-empty
    ''' value.
    ''' </summary>
    Private Sub HideLinkLabels()
        For Each lbl As LinkLabel In Me.listLinkLabels
            lbl.Hide()
        Next
    End Sub

    ''' <summary>
    ''' Creates a hidden LinkLabel for a linkable item unless one already carries the same field
    ''' name in Tag. Paint sets its font, text and position later.
    ''' </summary>
    Private Sub CreateLinkLabel(ByVal fsi As Common_Objects.FactSheetItem)
        Dim lbl As LinkLabel
        If fsi.IsLinkable Then
            '--- determine if we already made it
            For Each lbl In Me.listLinkLabels
                ' Tag is an Object compared to a String with late-bound equality; the first match
                ' means the label already exists.
                If lbl.Tag = fsi.Field Then
                    Exit Sub
                End If
            Next

            '--- make label
            lbl = New LinkLabel
            lbl.Text = fsi.Value.ToString
            lbl.Tag = fsi.Field
            lbl.AutoSize = True
            AddHandler lbl.LinkClicked, AddressOf LinkLabel_Clicked
            lbl.Visible = False
            ' Parents the label on pnlMain through the helper, which marshals to the right UI
            ' thread if this is called off it.
            Me.THREADED_Control_Add(Me.pnlMain, lbl)
            lbl.BackColor = Color.Transparent
            Me.listLinkLabels.Add(lbl)
        End If
    End Sub

    Private Sub LinkLabel_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim lbl As LinkLabel = sender
        Dim sTemp As String = lbl.Text
        Dim bURL As Boolean
        bURL = sTemp.ToLower.StartsWith("http://") Or sTemp.ToLower.StartsWith("https://")
        If Not bURL Then
            sTemp = "http://" & sTemp
        End If

        Try
            System.Diagnostics.Process.Start(sTemp)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks at the first panel whose text matches exactly, case included. AutoHide and Visible
    ''' both count as showing; Hidden or no match returns False.
    ''' </summary>
    Private Function CheckToolboxVisible(ByVal title As String) As Boolean
        Dim dp As DockPanel

        For Each dp In Me.dockman.Panels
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
    ''' Loads only what is showing, since each loader checks its panel first. Panels shown later are
    ''' loaded by ToggleToolbox. The accounting loaders are skipped in express mode, where those
    ''' windows are Nothing.
    ''' </summary>
    Private Sub LoadToolboxesTHREADSAFE()

        If Not Globals.gCaliberExpress Then
            Me.LoadToolbox_TransactionAccountsTHREADSAFE()
        End If
        If Not Globals.gCaliberExpress Then
            Me.LoadToolbox_ChartOfAccountsTHREADSAFE()
        End If
        If Not Globals.gCaliberExpress Then
            Me.LoadToolbox_PostingCodesTHREADSAFE()
        End If
        If Not Globals.gCaliberExpress Then
            Me.LoadToolbox_BillingRecordsTHREADSAFE()
        End If
        If Not Globals.gCaliberExpress Then
            Me.LoadToolbox_CostCentersTHREADSAFE()
        End If
        Me.LoadToolbox_ReportsTHREADSAFE()
        Me.LoadToolbox_NotesTHREADSAFE()
        Me.LoadToolbox_DocumentsTHREADSAFE()
        Me.LoadToolbox_CorporateClientListTHREADSAFE()
        Me.LoadToolbox_BillingTypesTHREADSAFE()
        Me.LoadToolbox_BillingMatrixTHREADSAFE()

    End Sub
    ''' <summary>
    ''' Every loader follows this pattern. Called from the worker, InvokeRequired is True, so it
    ''' re-enters itself on the window's thread through Invoke, and that inner call does the load.
    ''' Both calls log a timing. An exception is logged and rethrown through Invoke to the worker,
    ''' which then skips the remaining loaders.
    ''' </summary>
    Private Sub LoadToolbox_TransactionAccountsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Transaction Accounts", True)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.fCTA.InvokeRequired Then
                Dim d As New DELLoadToolbox_TransactionAccounts(AddressOf LoadToolbox_TransactionAccountsTHREADSAFE)
                Me.fCTA.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fCTA.Text) Then
                    Me.fCTA.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Transaction Accounts")
        End Try
    End Sub
    ''' <summary>
    ''' The chart of accounts gets the current client object rather than its ID.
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
                    Me.fCA.LoadForm(Globals.gCore.CurrentClient)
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
    ''' Loads with the current client's ID, a context caption, a flag and the client management
    ''' module value.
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
                    Me.fPC.LoadForm(Globals.gCore.CurrentClient.ClientID, "Client Accounting", True, AlmeVo.Enums.CaliberMainModules.ClientMgmt)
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
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Billing Records", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Me.fBR.InvokeRequired Then
                Dim d As New DELLoadToolbox_BillingRecords(AddressOf LoadToolbox_BillingRecordsTHREADSAFE)
                Me.fBR.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fBR.Text) Then
                    Me.fBR.LoadForm(Globals.gCore.CurrentClient.ClientID)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Records")
        End Try
    End Sub
    ''' <summary>
    ''' After loading, the grid selection is cleared so no cost center row starts out selected.
    ''' </summary>
    Private Sub LoadToolbox_CostCentersTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Cost Centers", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Me.fCC.InvokeRequired Then
                Dim d As New DELLoadToolbox_CostCenters(AddressOf LoadToolbox_CostCentersTHREADSAFE)
                Me.fCC.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fCC.Text) Then
                    Dim lOrgID As Integer = Globals.gCore.CurrentClient.ClientID
                    Me.fCC.LoadForm(lOrgID)
                    Me.fCC.dgMain.ClearSelection()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Cost Centers")
        End Try
    End Sub

    ''' <summary>
    ''' Here LoadClientDetail is called; showing the panel later through ToggleToolbox calls
    ''' LoadInitial instead.
    ''' </summary>
    Private Sub LoadToolbox_ReportsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Reporting", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Me.fReporting.InvokeRequired Then
                Dim d As New DELLoadToolbox_Reports(AddressOf LoadToolbox_ReportsTHREADSAFE)
                Me.fReporting.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fReporting.Text) Then
                    Me.fReporting.LoadClientDetail()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Reporting")
        End Try
    End Sub

    Private Sub LoadToolbox_NotesTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Notes", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Me.fNT.InvokeRequired Then
                Dim d As New DELLoadToolbox_Notes(AddressOf LoadToolbox_NotesTHREADSAFE)
                Me.fNT.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fNT.Text) Then
                    Me.fNT.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Notes")
        End Try
    End Sub
    Private Sub LoadToolbox_DocumentsTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Documents", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Me.fDoc.InvokeRequired Then
                Dim d As New DELLoadToolbox_Documents(AddressOf LoadToolbox_DocumentsTHREADSAFE)
                Me.fDoc.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fDoc.Text) Then
                    Me.fDoc.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Documents")
        End Try
    End Sub

    Private Sub LoadToolbox_CorporateClientListTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Corporate Client List", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Me.fmcl.InvokeRequired Then
                Dim d As New DELLoadToolbox_CorporateClientList(AddressOf LoadToolbox_CorporateClientListTHREADSAFE)
                Me.fmcl.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fmcl.Text) Then
                    Me.fmcl.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Corporate Client List")
        End Try
    End Sub
    Private Sub LoadToolbox_BillingTypesTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Billing Types", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Me.fmcbtypes.InvokeRequired Then
                Dim d As New DELLoadToolbox_BillingTypes(AddressOf LoadToolbox_BillingTypesTHREADSAFE)
                Me.fmcbtypes.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fmcbtypes.Text) Then
                    Me.fmcbtypes.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Types")
        End Try
    End Sub
    ''' <summary>
    ''' The billing matrix loads for the corporate accounting client fetched again at load time, not
    ''' for CurrentClient. The local mclient shadows the field of the same name.
    ''' </summary>
    Private Sub LoadToolbox_BillingMatrixTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Billing Matrix Template", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim mclient As Common_Objects.Client
        Try

            If Me.fBillingMatrix.InvokeRequired Then
                Dim d As New DELLoadToolbox_BillingMatrix(AddressOf LoadToolbox_BillingMatrixTHREADSAFE)
                Me.fBillingMatrix.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fBillingMatrix.Text) Then
                    mclient = Globals.gCore.GetCorporateAccountingClient
                    Me.fBillingMatrix.LoadForm(mclient.ClientID)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Billing Matrix Template")
        End Try
    End Sub
    ''' <summary>
    ''' Same marshal-then-load pattern for the Time Tracking window.
    ''' </summary>
    Private Sub LoadToolbox_TimeTrackingTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Time Tracking", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Me.ftent.InvokeRequired Then
                Dim d As New DELLoadToolbox_TimeTracking(AddressOf LoadToolbox_TimeTrackingTHREADSAFE)
                Me.ftent.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.ftent.Text) Then
                    Me.ftent.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Time Tracking")
        End Try
    End Sub

    ''' <summary>
    ''' Same marshal-then-load pattern for the Outstanding Charges window.
    ''' </summary>
    Private Sub LoadToolbox_OutstandingChargesTHREADSAFE()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "Corporate Accounting Dashboard.Outstanding Charges", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Me.fCharges.InvokeRequired Then
                Dim d As New DELLoadToolbox_OutstandingCharges(AddressOf LoadToolbox_OutstandingChargesTHREADSAFE)
                Me.fCharges.Invoke(d)
            Else
                If Me.CheckToolboxVisible(Me.fCharges.Text) Then
                    Me.fCharges.LoadForm()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Corporate Accounting Dashboard.Outstanding Charges")
        End Try
    End Sub

#End Region

#Region "**** delegate declarations ****"
    ''' <summary>
    ''' Parameterless delegate types that let each LoadToolbox_*THREADSAFE method re-invoke itself
    ''' through Control.Invoke.
    ''' </summary>
    Private Delegate Sub DELLoadToolbox_ClientInfo()
    Private Delegate Sub DELLoadToolbox_CaliberWeb()
    Private Delegate Sub DELLoadToolbox_CCRs()
    Private Delegate Sub DELLoadToolbox_CorporateClientList()
    Private Delegate Sub DELLoadToolbox_Insurance()
    Private Delegate Sub DELLoadToolbox_Interest()
    Private Delegate Sub DELLoadToolbox_MultiUnitOwners()
    Private Delegate Sub DELLoadToolbox_KnowledgeBase()
    Private Delegate Sub DELLoadToolbox_Reserves()
    Private Delegate Sub DELLoadToolbox_Vendors()
    Private Delegate Sub DELLoadToolbox_Applicants()
    Private Delegate Sub DELLoadToolbox_TransactionAccounts()
    Private Delegate Sub DELLoadToolbox_BillingTypes()
    Private Delegate Sub DELLoadToolbox_ChartOfAccounts()
    Private Delegate Sub DELLoadToolbox_PostingCodes()
    Private Delegate Sub DELLoadToolbox_BillingRecords()
    Private Delegate Sub DELLoadToolbox_CostCenters()
    Private Delegate Sub DELLoadToolbox_Reports()
    Private Delegate Sub DELLoadToolbox_Notes()
    Private Delegate Sub DELLoadToolbox_Documents()
    Private Delegate Sub DELLoadToolbox_TimeTracking()
    Private Delegate Sub DELLoadToolbox_OutstandingCharges()
    Private Delegate Sub DELLoadToolbox_BillingMatrix()

#End Region

    ''' <summary>
    ''' Makes text boxes read-only and disables buttons and link labels, recursing only into Panel
    ''' children (including classes derived from Panel). Other containers are left as they are.
    ''' </summary>
    Private Sub SetReadOnly(ByVal tp As Control)
        For Each c As Control In tp.Controls
            If TypeOf c Is TextBox Then
                CType(c, TextBox).ReadOnly = True
            ElseIf TypeOf c Is Button Then
                CType(c, Button).Enabled = False
            ElseIf TypeOf c Is LinkLabel Then
                CType(c, LinkLabel).Enabled = False
            ElseIf TypeOf c Is Panel Then
                Me.SetReadOnly(c)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A click on the empty dashboard area returns focus to the main form and asks the event
    ''' factory to hide search results and auto-hide panels.
    ''' </summary>
    Private Sub pnlMain_Click(ByVal sender As System.Object, e As EventArgs) Handles pnlMain.Click

        Globals.fMain.Focus()
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
        EventFactory.Factory.RaiseHideAutoHidePanels()

    End Sub

    ''' <summary>
    ''' Passes the closed panel's text to the main form's SetToolboxItem for the client dashboard.
    ''' </summary>
    Private Sub dockman_ClosedPanel(sender As Object, e As DockPanelEventArgs) Handles dockman.ClosedPanel
        If Me.bIgnoreThisHideEvent = False Then
            Globals.fMain.SetToolboxItem(AlmeVo.Enums.Dashboards.ClientDashboard, e.Panel.Text)
        End If
    End Sub
#Region "**** save window layouts ****"
    ''' <summary>
    ''' The link labels are taken out of pnlMain before the layout is written to the user settings
    ''' file and put back afterwards in list order.
    ''' </summary>
    Public Sub SaveLayout()

        Dim dp As DockPanel
        Dim viz As DockVisibility
        For Each l As LinkLabel In Me.listLinkLabels
            Me.pnlMain.Controls.Remove(l)
        Next

        dp = Nothing
        Me.dockman.SaveLayoutToXml(Globals.gUserSettingsPath & "\DEcorpmgmt.xml")

        If Not dp Is Nothing Then
            dp.Visibility = viz
        End If


        For Each l As LinkLabel In Me.listLinkLabels
            Me.pnlMain.Controls.Add(l)
        Next


    End Sub

#End Region
    ''' <summary>
    ''' Right-click raises the popup toolbox panel at the click point; any other button closes it.
    ''' Advanced search results are hidden in both cases.
    ''' </summary>
    Private Sub pnlMain_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlMain.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.PopUpToolboxPanel(e.Location)
        Else
            Me.CloseToolboxPanel()
        End If

        EventFactory.Factory.RaiseHideAdvancedSearchResults()
    End Sub
    Private Sub PopUpToolboxPanel(ByVal loc As System.Drawing.Point)

        ' The point goes from pnlMain client space to screen space to main form client space. A
        ' click at (10,20) in a pnlMain whose screen origin is (300,200), inside a main form whose
        ' client origin is at screen (100,50), is raised as (210,170).
        RaiseEvent RaiseToolboxPanel(AlmeVo.Enums.Dashboards.ClientDashboard, Globals.fMain.PointToClient(pnlMain.PointToScreen(loc)))

    End Sub

    Private Sub CloseToolboxPanel()
        RaiseEvent CloseMasterToolboxPanel()

    End Sub

    ''' <summary>
    ''' Refresh forces an immediate full repaint of the drawn content after a size change.
    ''' </summary>
    Private Sub pnlMain_Resize(sender As Object, e As System.EventArgs) Handles pnlMain.Resize
        Me.pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' Draws a shadowed heading: the WhiteSmoke text at (64,6) sits one pixel right and down from
    ''' the DarkBlue text at (63,5).
    ''' </summary>
    Private Sub ToolStrip1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75!, FontStyle.Underline), Brushes.WhiteSmoke, 64, 6)
        e.Graphics.DrawString("TOOLBOXES", New Font("Tahoma", 8.75!, FontStyle.Underline), Brushes.DarkBlue, 63, 5)
    End Sub

    ''' <summary>
    ''' Lists the text of every dock panel, hidden ones included.
    ''' </summary>
    Public ReadOnly Property VisibleToolboxes As System.Collections.ArrayList
        Get
            Dim ar As New ArrayList
            For Each dp As DockPanel In Me.dockman.Panels
                ar.Add(dp.Text)
            Next
            Return ar
        End Get
    End Property

    ''' <summary>
    ''' Finds the panel by trimmed, case-insensitive text and shows or hides it. When showing with a
    ''' corporate accounting client available, it then reloads that window's content. The reload
    ''' happens even if the panel was already visible, because Exit For only leaves the search loop.
    ''' </summary>
    Public Sub ToggleToolbox(ByVal tbox As String, bVisible As Boolean)

        Me.pnlMain.SuspendLayout()
        For Each dp As DockPanel In Me.dockman.Panels
            If dp.Text.Trim.ToLower = tbox.Trim.ToLower Then
                If bVisible Then
                    If dp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                        'my toolbox is already visible so don't show it again
                        Exit For
                    End If

                    ' A panel is shown again in the state remembered in Tag: AutoHide when Tag
                    ' holds AutoHide or was never set, and Visible for anything else.
                    Dim viz As Boolean = False
                    If dp.Tag Is Nothing OrElse dp.Tag = DockVisibility.AutoHide Then
                        viz = True
                    End If
                    If viz Then
                        dp.Visibility = DockVisibility.AutoHide
                    Else
                        dp.Visibility = DockVisibility.Visible
                    End If
                Else
                    ' Tag records the state before hiding. An already Hidden panel still
                    ' overwrites Tag with Hidden, and showing it later gives Visible rather than
                    ' AutoHide.
                    dp.Tag = dp.Visibility
                    If dp.Visibility = DockVisibility.Visible Or dp.Visibility = DockVisibility.AutoHide Then
                        dp.Visibility = DockVisibility.Hidden
                    Else
                        Exit For
                    End If

                End If
                Exit For
            End If
        Next
        Dim mclient As Common_Objects.Client
        'The "CurrentClient" is the Accounting corporation (LoadForm sets it); otherwise, since the NULL, o.cOrgID will be given instead of GET_COMPANY_ACCOUNTING_ORG_ID_, and will cause loading issues in some child forms (E.G: frmPostingCodes...)
        mclient = Globals.gCore.GetCorporateAccountingClient
        If Not mclient Is Nothing Then

            If bVisible Then
                ' Picks the reload for the panel title. Some windows get CurrentClient, others the
                ' corporate accounting client. "reporting" and "reports" both reach the reports
                ' window, and any other title reloads nothing.
                Select Case tbox.Trim.ToLower
                    Case "billing records"
                        Me.fBR.LoadForm(Globals.gCore.CurrentClient.ClientID)
                    Case "chart of accounts"
                        Me.fCA.LoadForm(Globals.gCore.CurrentClient)
                    Case "cost centers"
                        Me.fCC.LoadForm(mclient.ClientID)
                    Case "documents"
                        Me.fDoc.LoadForm()
                    Case "notes"
                        Me.fNT.LoadForm()
                    Case "posting codes"
                        Me.fPC.LoadForm(Globals.gCore.CurrentClient.ClientID, "Corporate Accounting", True, AlmeVo.Enums.CaliberMainModules.ClientMgmt)
                    Case "reporting", "reports"
                        Me.fReporting.LoadInitial()
                    Case "transaction accounts"
                        Me.fCTA.LoadForm(mclient)
                    Case "corporate client list"
                        Me.fmcl.LoadForm()
                    Case "billing types"
                        Me.fmcbtypes.LoadForm()
                    Case "time tracking"
                        Me.ftent.LoadForm()
                    Case "outstanding charges"
                        Me.fCharges.LoadForm()
                    Case "billing matrix template"
                        Me.fBillingMatrix.LoadForm(mclient.ClientID)
                    Case Else
                End Select
            End If
        End If
        Me.pnlMain.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Closes the popup toolbox panel whenever the dashboard becomes hidden.
    ''' </summary>
    Private Sub ucClient_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then
            Me.CloseToolboxPanel()
        End If
    End Sub
    ''' <summary>
    ''' Keeps the painted list in step with the fact sheet window: an item is added if absent by ID,
    ''' or removed if present. The list is then re-sorted with FactSheetItemSorter, link labels are
    ''' hidden, and paint shows those still listed.
    ''' </summary>
    Private Sub fFS_DisplayOnDashboardChange(fsi As Common_Objects.FactSheetItem, bShow As Boolean) Handles fFS.DisplayOnDashboardChange
        Dim bExisits As Boolean = False
        Dim FSIExisting As Common_Objects.FactSheetItem = Nothing
        For Each fs As Common_Objects.FactSheetItem In Me.arDisplayFactSheetItems
            If fs.ID = fsi.ID Then
                bExisits = True
                FSIExisting = fs
                Exit For
            End If
        Next
        If bShow Then
            If Not bExisits Then
                Me.arDisplayFactSheetItems.Add(fsi)
            End If
        Else
            ' Removes the stored instance with the same ID, because fsi may be a different object
            ' and ArrayList.Remove matches by Equals.
            If bExisits And Not FSIExisting Is Nothing Then
                Me.arDisplayFactSheetItems.Remove(FSIExisting)
            End If
        End If
        'sort 
        Dim sorter As New FactSheetItemSorter
        Me.HideLinkLabels()
        Me.arDisplayFactSheetItems.Sort(sorter)
        Me.pnlMain.Refresh()

    End Sub

    ''' <summary>
    ''' Scrolling triggers a full repaint so the drawn rows and positioned labels are laid out
    ''' again.
    ''' </summary>
    Private Sub pnlMain_Scroll(sender As Object, e As DevExpress.XtraEditors.XtraScrollEventArgs) Handles pnlMain.Scroll
        Me.pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' Opens a new fact sheet window for this dashboard. Assigning the WithEvents field routes its
    ''' DisplayOnDashboardChange to the handler above.
    ''' </summary>
    Private Sub btnFactSheet2_Click(sender As Object, e As System.EventArgs)
        Me.fFS = New frmFactSheet(AlmeVo.Enums.Dashboards.ClientDashboard, -2, -2, Me.mclient.Name, True)
        Me.fFS.Show()
    End Sub

    ''' <summary>
    ''' Hover feedback on the control: darker background and hand cursor.
    ''' </summary>
    Private Sub UserControl_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.BackColor = Color.DarkSlateGray
        Me.Cursor = Cursors.Hand

    End Sub

    ''' <summary>
    ''' Restores the teal background and default cursor when the mouse leaves.
    ''' </summary>
    Private Sub UserControl_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.BackColor = Color.Teal
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub pnlScroll_Resize(sender As Object, e As EventArgs) Handles pnlScroll.Resize


    End Sub

    ''' <summary>
    ''' Delegate matching THREADED_Control_Add so it can be re-invoked with both controls passed as
    ''' arguments.
    ''' </summary>
    Private Delegate Sub DEL_AddControl(ByRef pc As Control, ByRef c As Control)
    ''' <summary>
    ''' Re-invokes itself on the parent's thread if needed, then on the child's thread, and only
    ''' then sets Parent. Setting Parent also adds c to pc.Controls.
    ''' </summary>
    Private Sub THREADED_Control_Add(ByRef pc As Control, ByRef c As Control)
        If pc.InvokeRequired Then
            Dim d As New DEL_AddControl(AddressOf THREADED_Control_Add)
            pc.Invoke(d, New Object() {pc, c})
        Else
            If c.InvokeRequired Then
                Dim d As New DEL_AddControl(AddressOf THREADED_Control_Add)
                c.Invoke(d, New Object() {pc, c})
            Else
                c.Parent = pc

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reveals or masks the tax ID as the mouse enters or leaves mEINRect. It invalidates only that
    ''' area and repaints at once with Update, and only when the state actually changes, not on
    ''' every move.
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
    End Sub

    ''' <summary>
    ''' Delegate used to re-invoke GetControl_THREADSAFE on the control's own thread.
    ''' </summary>
    Private Delegate Function DEL_GetControl(c As Control) As Control
    ''' <summary>
    ''' Returns the same control, reached on its owning thread when called from another thread.
    ''' </summary>
    Private Function GetControl_THREADSAFE(c As Control) As Control
        If c.InvokeRequired Then
            Dim d As New DEL_GetControl(AddressOf GetControl_THREADSAFE)
            Return c.Invoke(d, New Object() {c})
        Else
            Return c
        End If
    End Function

    ''' <summary>
    ''' Redraws the whole dashboard: title, toolbox help text, btnChange position, then one row per
    ''' fact sheet item. The guard flag is reset after the Try, so a swallowed exception never
    ''' leaves painting blocked.
    ''' </summary>
    Private Sub pnlMain_Paint(sender As Object, e As PaintEventArgs) Handles pnlMain.Paint
        ChartsSettings.ActiveDashboard = Me.GetType().Name
        If Me.bDontBotherMeImPaintingRightNow Then
            Exit Sub
        End If


        Me.bDontBotherMeImPaintingRightNow = True
        Try
            Dim fnt As New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            Dim fntBold As Font = New Font(fnt, FontStyle.Bold)

            ' Text colour comes from the current skin's form element, so the drawn text follows
            ' the look and feel.
            Dim skinElementExReports As SkinElement = CommonSkins.GetSkin(pnlMain.LookAndFeel)(CommonSkins.SkinForm)
            Dim brushClient As New SolidBrush(skinElementExReports.Color.GetForeColor())

            Dim sTitle As String = "[client name missing]"
            Dim sTitle2 As String = "Corporate Dashboard"

            Dim xLoc As Integer = Me.X_FIELD_ATTRIBUTES_POSITION

            Dim xScroll As Integer = xLoc
            Dim yScroll As Integer = 0

            If Not Me.mclient Is Nothing Then
                sTitle = Me.mclient.Name
                If Me.mclient.IsTrainingClient Then
                    sTitle = sTitle & "   *** TRAINING CLIENT ***"

                End If
            End If

            Dim gr As Graphics = e.Graphics
            DashboardHelpers.DrawTitle(gr, sTitle2, Nothing)

            rectTools = DashboardHelpers.DrawToolboxHelpText(gr, pnlMain, brushClient)

            ' btnChange's x is 2.2 times the title's measured width; a title 150 pixels wide puts
            ' the button at x 330, with its top unchanged.
            Me.btnChange.Location = New Point(gr.MeasureString(sTitle2, fnt).Width * 2.2, Me.btnChange.Top)
            Me.btnChange.Update()


            ' Rows start 30 pixels below btnChange's top and grow downward.
            yScroll = Me.btnChange.Top + Y_FIELD_ATTRIBUTES_POSITION
            For Each fsi As Common_Objects.FactSheetItem In Me.arDisplayFactSheetItems
                Dim sValue As String = fsi.Value.ToString

                ' Values start 4 pixels after the measured "Field:" caption. With a caption 60
                ' pixels wide at x 10, the value starts at x 74. Each row is as tall as the taller
                ' of caption and bold value, plus 6 pixels; heights 16 and 17 advance y by 23.
                Dim xvaluestart As Integer = xLoc + gr.MeasureString(fsi.Field & ":", fnt).Width + 4
                Dim h1 As Single = gr.MeasureString(fsi.Field & ":", fnt).Height
                Dim h2 As Single = gr.MeasureString(sValue, fntBold).Height
                Dim h As Integer = Math.Max(h1, h2)


                gr.DrawString(fsi.Field & ":", fnt, brushClient, xLoc, yScroll)
                If fsi.IsLinkable Then
                    If Not sValue = String.Empty Then

                        '--- position linklabels
                        For Each lbl As LinkLabel In Me.listLinkLabels
                            If lbl.Tag = fsi.Field Then
                                ' A clone is given to the label because fnt is disposed at the end
                                ' of this paint.
                                If Not fnt.Equals(lbl.Font) Then lbl.Font = CType(fnt.Clone(), Font)
                                ' A linkable tax ID label always shows the mask text instead of
                                ' its value.
                                lbl.Text = IIf(fsi.Field.Trim.ToLower = "tax id #", "**********", sValue)
                                lbl.Location = New Point(xvaluestart, yScroll - 1)
                                lbl.Visible = True
                                Exit For
                            End If
                        Next
                    End If
                End If
                If fsi.IsLinkable = False Then
                    If fsi.Field.Trim.ToLower = "tax id #" Then
                        ' The reveal uses the flag set by mouse movement against the rectangle
                        ' recorded on an earlier paint, so the first paint always draws the mask.
                        If Me.mEINVisible And Not Me.mEINRect.IsEmpty Then
                            gr.DrawString(sValue, fntBold, brushClient, xvaluestart, yScroll)
                        Else
                            gr.DrawString("**********", fntBold, brushClient, xvaluestart, yScroll)
                        End If

                        If SharedObjects.Globals.gUsr.CheckRoleProperty("Client Tax IDs", True) Then
                            ' The hover area spans the real value's bold width and height, not the
                            ' mask's, and is recorded only for users with the "Client Tax IDs"
                            ' role.
                            Me.mEINRect = New Rectangle(xvaluestart, yScroll, gr.MeasureString(sValue, fntBold).Width, gr.MeasureString(sValue, fntBold).Height)
                        Else
                            Me.mEINRect = Rectangle.Empty
                        End If
                    Else
                        gr.DrawString(sValue, fntBold, brushClient, xvaluestart, yScroll)
                    End If

                End If

                ' xScroll ends up at the right edge of the widest row, and yScroll below the last
                ' row.
                xScroll = Math.Max(xScroll, xvaluestart + gr.MeasureString(sValue, fntBold).Width)
                yScroll += h + 6
            Next

            ' pnlScroll is moved to the far corner of the drawn list, marking its extent.
            Me.pnlScroll.Location = New Point(xScroll, yScroll)
            gr = Nothing
            fntBold.Dispose()
            fnt.Dispose()
            brushClient.Dispose()
            ' Puts btnChange back on pnlMain if it has been removed from its controls.
            If Not Me.pnlMain.Controls.Contains(Me.btnChange) Then
                Me.pnlMain.Controls.Add(Me.btnChange)
            End If

        Catch ex As Exception

        End Try
        Me.bDontBotherMeImPaintingRightNow = False

    End Sub

    Private Sub RadSplitPanel1_Scroll(sender As Object, e As DevExpress.XtraEditors.XtraScrollEventArgs) Handles pnlMain.Scroll
        Me.pnlMain.Refresh()
    End Sub

    ''' <summary>
    ''' Reveals the tax ID and invalidates its area; the repaint waits for the next paint message.
    ''' </summary>
    Private Sub pbEINView_MouseEnter(sender As Object, e As EventArgs)
        Me.mEINVisible = True
        Me.pnlMain.Invalidate(Me.mEINRect)
    End Sub

    ''' <summary>
    ''' Masks the tax ID again and invalidates its area.
    ''' </summary>
    Private Sub pbEINView_MouseLeave(sender As Object, e As EventArgs)
        Me.mEINVisible = False
        Me.pnlMain.Invalidate(Me.mEINRect)
    End Sub

    Private Sub pnlParent_Paint(ByVal sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlParent.Paint

    End Sub

    ''' <summary>
    ''' Selecting a client in the corporate client list makes it the current management client.
    ''' </summary>
    Private Sub fmcl_ClientChanged(clnt As Common_Objects.Client) Handles fmcl.ClientChanged
        Globals.gCore.CurrentMgmtClient = clnt
    End Sub
    ''' <summary>
    ''' A double-click also sets the management client and opens its dashboard through the admin
    ''' view, but only when some dashboard is current and it is not already a ucMgmtClient.
    ''' </summary>
    Private Sub fmcl_ClientDoubleClicked(clnt As Common_Objects.Client) Handles fmcl.ClientDoubleClicked
        Globals.gCore.CurrentMgmtClient = clnt
        If Not Globals.gCore.CurrentDashboard Is Nothing _
            AndAlso Not TypeOf Globals.gCore.CurrentDashboard Is ucMgmtClient Then

            Globals.fMain.uAdmin.OpenMgmtClientDashboardFromAdmin(clnt.ClientID)
        End If


    End Sub

    ''' <summary>
    ''' The name is captured before the dialog so a rename can be detected. On OK, a changed name
    ''' raises SavedClientNameChange, then the fact sheet list is reloaded and repainted.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As System.Object, e As EventArgs) Handles btnChange.Click
        Dim srcBefore As String = Globals.gCore.CurrentClientFull.Name

        Dim fChangePI As New frmChangeCorpClientAccountingInfo(False)
        If fChangePI.ShowDialog() = Windows.Forms.DialogResult.OK Then
            MsgBox("Updated correctly.")

            If Globals.gCore.CurrentClient.Name <> srcBefore Then
                RaiseEvent SavedClientNameChange(Globals.gCore.CurrentClient)
            End If
            Me.LoadDisplayFactSheetItems()
            Me.pnlMain.Refresh()
        End If
    End Sub
    Private Sub btnChange_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles btnChange.MouseClick

    End Sub

    ''' <summary>
    ''' Cancels a resize only when it shrinks a panel below 220 wide or 200 high. A panel already
    ''' 180 wide may grow to 200, but shrinking it to 170 is cancelled.
    ''' </summary>
    Private Sub dockman_Sizing(sender As Object, e As SizingEventArgs) Handles dockman.Sizing
        Try
            If e.NewSize.Width < 220 And e.NewSize.Width < e.Panel.Width Then
                e.Cancel = True
            End If
            If e.NewSize.Height < 200 And e.NewSize.Height < e.Panel.Height Then
                e.Cancel = True
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region


End Class
