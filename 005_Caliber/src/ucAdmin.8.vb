' Wires part of the admin dashboard to application-wide events and keeps its docked toolbox panels
' in step with the main window's toolbox menu. Both constructors build the designer controls first
' and then subscribe to the shared note-opening event. Clicking the main panel asks every
' dashboard to retract its auto-hide panels. Closing a dock panel unchecks the toolbox menu item
' with the same caption. Client events from other parts of the program make the tree re-resolve
' client nodes and refocus.
Imports Caliber.Base.Events
Imports Caliber.Global
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports Common_Objects
Imports Caliber.Base
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Caliber.BL
Imports Caliber.Data.API

Partial Public Class ucAdmin
    Inherits ucBaseDashboard

#Region "Events"
    'Client Dashboard event handlers

    Public Delegate Sub ClientNameChangedEventHandler(ByVal clnt As Common_Objects.Client)
    ''' <summary>
    ''' Raised with the client whose save completed, so listeners can refresh anything showing that
    ''' client.
    ''' </summary>
    Public Delegate Sub ClientSavedEventHandler(ByVal clnt As Common_Objects.Client)
    Public Delegate Sub ClientTypeChangedEventHandler(ByVal clnt As Common_Objects.Client)
    Public Delegate Sub CloseToolboxPanelEventHandler()
    Public Delegate Sub DivisionNameChangedEventHandler(ByVal div As Common_Objects.Division)
    Public Delegate Sub DivisionSavedEventHandler(ByVal div As Common_Objects.Division)
    Public Delegate Sub GroupSavedEventHandler(ByVal grp As Common_Objects.Group)
    ''' <summary>
    ''' Carries which dashboard's toolbox to open and the screen point at which to show it.
    ''' </summary>
    Public Delegate Sub RaiseToolboxPanelEventHandler(ByVal dbType As AlmeVo.Enums.Dashboards, ByVal Location As Point)
#End Region

#Region "Fields"
    Private allowContextMenu As Boolean = True
    Private customContextMenu As Boolean = False
    Private captionBars As Boolean = True
    Private closeButtons As Boolean = True
    Private bIsLoading As Boolean = True
    Private mbLoading As Boolean = False
    ''' <summary>
    ''' Starting height of the advanced search area, kept as a number for the layout to return to.
    ''' </summary>
    Private origAdvSearchHeight As Integer = 47
#End Region

#Region "Form Events"

#Region "TV Node Selected and Deleted"


    ''' <summary>
    ''' Looks up the tree nodes of both the previous and the current client and then repaints the
    ''' tree. Keys are "C:" plus the client ID, so ID 42 gives "C:42".
    ''' </summary>
    Private Sub mClient_TrainingClientChanged(ByRef prevTC As Client, ByRef curTC As Client) Handles mClient.TrainingClientChanged
        fTV.GetNodeFromKey("C:" & CStr(prevTC.ClientID))
        fTV.GetNodeFromKey("C:" & CStr(curTC.ClientID))
        fTV.Refresh()
    End Sub
#End Region


    ''' <summary>
    ''' Keeps the supplied invoice entry after the designer controls exist.
    ''' </summary>
    Public Sub New(oInvoiceEntry As APApplicationLayer.APInvoiceEntry)

        ' This call is required by the designer.
        InitializeComponent()

        ' The subscription comes after InitializeComponent so that the handler never runs before
        ' the controls exist.
        AddHandler EventFactory.Factory.OpenNoteSource, AddressOf OpenNoteSource

        ' Add any initialization after the InitializeComponent() call.
        _invoiceEntry = oInvoiceEntry

    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        AddHandler EventFactory.Factory.OpenNoteSource, AddressOf OpenNoteSource

    End Sub


    Private Sub ucAdmin_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' The inner panel mirrors the control's own visibility, so hiding the dashboard also hides
        ' its content.
        pnlMain2.Visible = Me.Visible
    End Sub

    Private Sub pnlMain_Click(sender As Object, e As EventArgs) Handles pnlMain2.Click
        EventFactory.Factory.RaiseHideAutoHidePanels()
    End Sub


#Region "Dock Window and Context Menu Items Routines"
    Private Sub dockman_ClosedPanel(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles dockman.ClosedPanel
        For Each bItemLnk As BarItemLink In Globals.fMain.ToolboxesToolStripMenuItem.ItemLinks
            If TypeOf bItemLnk.Item Is DJBarButtonItem Then
                ' Matching is on exact caption text. A menu item whose caption differs from the
                ' panel title stays checked.
                If DirectCast(bItemLnk.Item, DJBarButtonItem).Caption = e.Panel.Text Then DirectCast(bItemLnk.Item, DJBarButtonItem).Checked = False
            End If
        Next
    End Sub

    Private Sub dockman_CreateAutoHideContainer(sender As Object, e As DevExpress.XtraBars.Docking.AutoHideContainerEventArgs) Handles dockman.CreateAutoHideContainer
    End Sub
#End Region


    Private Sub mCompanyClient_BackToParent() Handles mCompanyClient.BackToParent
        ' Refocusing can throw when the node cannot be activated inside the dashboard, and that
        ' case is deliberately ignored.
        Try
            fTV.ReFocusNode()
        Catch ex As Exception
            'Do nothing, exception occurrs when not able to activate node within server/client dashboard
        End Try
    End Sub
#End Region

    Friend Sub ShowDockPanel(ByVal title As String)

        ' Takes the first panel whose title matches exactly. If there is none, nothing is shown
        ' and no panel is created.
        Dim panel As DevExpress.XtraBars.Docking.DockPanel = Me.dockman.Panels.FirstOrDefault(Function(element) element.Text = title)
        If panel IsNot Nothing Then
            panel.Show()
        End If

    End Sub

End Class
