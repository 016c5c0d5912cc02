' Builds the client's Caliber Portal settings form: the constructor records the client and works
' out from the user's roles whether the form is read-only, and the Load handler fills the form in
' a fixed order. Global settings load before payment providers because the provider list is
' filtered by gblSettings. SyncGlobalNodes runs its stored procedure before the node and link
' trees are loaded and expanded. Controls are locked only after everything is filled. Payment
' providers become bold checkboxes stacked on their tab, and their IDs are collected into
' mAllPaymentProviders and mDefaultPaymentProviders.
Imports APClasses
Imports Common_Objects
Imports ControlsLib
Imports Caliber.Base.Functions
Imports DataCore.Models
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports Caliber.Hydra
Imports AlmeVo
Imports Serilog
Imports Serilog.Core
Imports Hydra.Functions

Partial Public Class frmCaliberWebClient : Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Starts True and is set False by the Load handler only after every loader and the read-only
    ''' lock-down have run.
    ''' </summary>
    Dim bIsLoading As Boolean = True
    Private WithEvents fStatus As Common_Objects.frmStatus

    ''' <summary>
    ''' Set once in the constructor; when True, the Load handler disables or removes the editing
    ''' controls.
    ''' </summary>
    Dim bReadOnly As Boolean = False


    Public Sub New(ByRef clnt As Common_Objects.Client)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        _logger = LoggingService.LogService.GetLogger(Me.GetType, Nothing)
        curClient = clnt
        ' Both role checks always run because Or does not short-circuit. A user with only "Manage
        ' Caliber Portal" gets False and can edit; a user with neither role gets True.
        Me.bReadOnly = Not (SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Caliber Portal"))
        ' Only administrators may toggle this checkbox, even when the form is otherwise editable.
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator") Then
            chkUseCaliberWeb2.Enabled = False
        End If
    End Sub

    Private Sub frmCaliberWebClient_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Shows as checked only when the client both has the flag set and is active, so an
        ' inactive client always shows it unchecked.
        chkUseCaliberWeb2.Checked = curClient.UseCaliberWeb2 And curClient.IsActive
        btnEnableCheckbox.Enabled = curClient.IsActive
        ' A "Manage Caliber Portal" user who is not an administrator can edit the form but never
        ' sees this button.
        btnEnableCheckbox.Visible = SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator")
        bShowDirectoryListingTab = bNull(Common_Objects.CommonFunctions.GetSetting("ShowDirectoryListing"), 0, True)
        tpDirectoryListing.PageVisible = bShowDirectoryListingTab
        ' Both roots are created before the loaders run, and they are expanded only after all
        ' loading finishes.
        rootNode = CreateRootNode()
        rootLinkNode = CreateRootLinkNode()
        SyncGlobalNodes()
        ' Must run before LoadPaymentProviders, which builds its provider filter from gblSettings.
        LoadGlobalSettings()
        LoadNodes()
        LoadLinkNodes()
        LoadPaymentProviders()
        LoadClientSettings()
        LoadContactGroups()
        rootNode.Expanded = True
        rootLinkNode.Expanded = True
        If bShowDirectoryListingTab Then
            LoadDirectoryListingOptions()
        End If
        SetTabs()
        If bReadOnly Then
            chkCC.Enabled = False
            chkCCCompliance.Enabled = False
            chkCCArchitectural.Enabled = False
            chkCCDelinquency.Enabled = False
            chkCCDocuments.Enabled = False
            chkCCInvoices.Enabled = False
            chkCCMaintenance.Enabled = False
            chkCCProfile.Enabled = False
            chkCCServiceRequest.Enabled = False
            chkCCWebLinks.Enabled = False
            chkCCNotifications.Enabled = False
            pnlC.Enabled = False
            chkC.Enabled = False
            chkSendEmail.Enabled = False
            pnlEmail.Enabled = False
            btnUseGlobalEmailSettings.Enabled = False
            rPONone.Enabled = False
            cmnuACHNotice.Enabled = False
            cmnuDocs.Enabled = False
            AddNewDocumentToolStripMenuItem.Enabled = False
            EditNameToolStripMenuItem.Enabled = False
            UploadReplacementFileToolStripMenuItem.Enabled = False
            MoveUpToolStripMenuItem.Enabled = False
            MoveDownToolStripMenuItem.Enabled = False
            DeleteDocumentToolStripMenuItem.Enabled = False
            cmnuLinks.Enabled = False
            AddNewLinkToolStripMenuItem.Enabled = False
            EditLinkToolStripMenuItem.Enabled = False
            DeleteLink.Enabled = False
            MoveURLUpToolStripMenuItem.Enabled = False
            MoveURLDownToolStripMenuItem.Enabled = False
            btnGenerateUIDPWD.Enabled = False
            btnOverwritePasswords.Enabled = False
            chkUseCaliberWeb2.Enabled = False

            tsDocsAddDocument.Enabled = False
            tsDocsAddFolder.Enabled = False
            tsDocsDelete.Enabled = False
            tsDocsHide.Enabled = False
            tsDocsUp.Enabled = False
            tsDocsDown.Enabled = False
            tsFilesAdd.Enabled = False
            tsFilesRename.Enabled = False
            tsFilesDelete.Enabled = False
            tsFilesUp.Enabled = False
            tsFilesDown.Enabled = False

            tpDirectoryListing.Enabled = False
            scDirectory.Enabled = False
            scDirectory.Panel1.Enabled = False
            scDirectory.Panel2.Enabled = False

            ' In read-only mode the toolbar dock and the enable button are taken off the form
            ' rather than just disabled.
            StandaloneBarDockControl1.Parent.Controls.Remove(StandaloneBarDockControl1)
            btnEnableCheckbox.Parent.Controls.Remove(btnEnableCheckbox)
        End If

        bIsLoading = False
        ' Case-insensitive match, so "True" or "TRUE" also hide homeowner ACH. This runs whether
        ' or not the form is read-only, after bIsLoading is already False.
        If String.Compare(sNull(Common_Objects.CommonFunctions.GetSetting("HideHomeownerACH"), 0, True), "true", True) = 0 Then
            chkCACHSetup.Enabled = False
            chkACHAllowDistribution.Enabled = False
            chkACHAllowManual.Enabled = False
            txtACHNotice.Enabled = False
            chkCACHSetup.Checked = False
            chkACHAllowDistribution.Checked = False
            chkACHAllowManual.Checked = False
        End If
    End Sub

    Private bIsDragging As Boolean = False
    Private bMouseIsDown As Boolean = False
    ''' <summary>
    ''' Starting point of a possible drag; together with the two mouse flags above it tracks drag
    ''' state across mouse events.
    ''' </summary>
    Private ptDragStart As Point = New Point
    Private bIsSelectingFile As Boolean = False
    ''' <summary>
    ''' One shared font instance, reused by every CalPay provider checkbox.
    ''' </summary>
    Private calpayFont As Font = New Font("Arial", 9.0F, FontStyle.Bold)
    Private listClientContactDLO As List(Of ClientContactDirectoryListingOption) = New List(Of ClientContactDirectoryListingOption)
    Private bShowDirectoryListingTab As Boolean = False
    Private bIsAlreadyDragging As Boolean = False

    Private Sub LoadPaymentProviders()
        Dim sError As String = ""
        Dim ProviderList() As String
        ' Y position of the first provider checkbox. Each later one sits 25 pixels lower, so the
        ' third (iCount = 2) lands at 62 + 50 = 112.
        Dim iLastY As Integer = 62
        Dim sSQL As String = ""
        Dim dsPaymentProviders As DataSet
        Dim iCount As Integer = 0
        Dim sWhere As String = ""

        If gblSettings IsNot Nothing Then
            If gblSettings.PaymentProviderOptions IsNot Nothing Then
                ' For options "3,7" the loop builds " WHERE (ProviderID = 3 OR ProviderID = 7" and
                ' the closing parenthesis is added after it.
                ProviderList = gblSettings.PaymentProviderOptions.Split(CChar(","))
                ' An empty option string leaves sWhere empty, so no query runs and no checkboxes
                ' are added.
                If gblSettings.PaymentProviderOptions <> "" Then
                    For k As Integer = 0 To ProviderList.Length - 1 Step 1
                        If sWhere = "" Then
                            sWhere = " WHERE (ProviderID = " & iNull(ProviderList(k), 1, True)
                        Else
                            sWhere = sWhere & " OR ProviderID = " & iNull(ProviderList(k), 1, True) & ""
                        End If
                    Next
                    sWhere = sWhere & ")"
                End If
            End If
        End If

        ' The two provider lists are replaced only on this path. With no filter they keep whatever
        ' they held before.
        If sWhere <> "" Then
            dsPaymentProviders = New DataSet
            iCount = 0

            mAllPaymentProviders = New List(Of Integer)
            mDefaultPaymentProviders = New List(Of Integer)
            sSQL = "SELECT ProviderName, ProviderID, IsDefault FROM CaliberWebPaymentProviders " & sWhere & " ORDER BY DisplayOrder"
            ' If the query fails, sError is shown, no checkboxes are added and both lists stay
            ' empty.
            If DT.SelectFill(sSQL, "PP", dsPaymentProviders, sError) Then
                For Each r As DataRow In dsPaymentProviders.Tables("PP").Rows
                    Dim PPID As Integer = iNull(r("ProviderID"), 0, True)
                    Dim PPName = sNull(r("ProviderName"), 0, True)
                    Dim IsDefaultPP As Boolean = bNull(r("IsDefault"), 0, True)
                    Dim cbxProvider As New CheckBox
                    ' Each provider ID is added only once, so duplicate IDs in the options still
                    ' yield one entry per list.
                    If Not mAllPaymentProviders.Contains(PPID) Then mAllPaymentProviders.Add(PPID)
                    If IsDefaultPP AndAlso Not mDefaultPaymentProviders.Contains(PPID) Then mDefaultPaymentProviders.Add(PPID)
                    With cbxProvider
                        ' Only the provider named exactly "Caliber Payment Gateway" gets the
                        ' CalPay suffix in its label.
                        .Text = PPName & IIf(PPName = "Caliber Payment Gateway", " (CalPay™)", "")
                        ' CalPay-named providers share calpayFont. Every other provider gets a new
                        ' bold copy of the checkbox's default font.
                        .Font = IIf(PPName.Contains("CalPay") Or PPName = "Caliber Payment Gateway", calpayFont, New Font(.Font, FontStyle.Bold))
                        ' The tag keeps the provider ID so code reading the checkbox can tell
                        ' which provider it stands for.
                        .Tag = PPID
                        .Location = New Point(32, iLastY + (25 * iCount))
                        .BackColor = Color.Transparent
                        .Visible = True
                        .AutoSize = True
                        ' Checkboxes start disabled; nothing here enables them.
                        .Enabled = False
                    End With
                    tpPaymentOptions.Controls.Add(cbxProvider)
                    ' Each provider checkbox reports through the same
                    ' ClientSettings_CheckedChanged handler as the other client settings.
                    AddHandler cbxProvider.CheckedChanged, AddressOf Me.ClientSettings_CheckedChanged

                    iCount += 1
                Next
            Else
                MsgBox(sError, MsgBoxStyle.Exclamation, "Client Caliber Portal Payment Provider Error")
            End If
        End If
    End Sub

    Private Sub SyncGlobalNodes()
        Dim dSettings As New DataSet

        Dim s As String = ""
        Dim sSql As String = ""
        ' The client ID is converted with iNull before being concatenated into the EXEC statement.
        sSql = "EXEC SyncCaliberWebGlobalNodesWithClient " & iNull(curClient.ClientID, 1, True)
        ' If the sync fails, the message is shown but Load goes on loading nodes anyway.
        If Not DT.ExecuteSQL(sSql, s, Nothing) Then
            MsgBox(s, MsgBoxStyle.Exclamation, "Client Caliber Portal Sync Error")
        End If
    End Sub

    Private Sub LoadGlobalSettings()
        ' Each call replaces gblSettings with a fresh object, discarding any earlier instance.
        gblSettings = New Common_Objects.CaliberWebSettings
        gblSettings.LoadSettings(0)
    End Sub
End Class
