' Sets up a dialog for editing one stage of a process. The constructor stores the stage, its
' process, a client ID and the submission-type nodes, and creates a new pending stage when none is
' given. The loader methods then rebuild trees and combo boxes from that stored state: the
' notification and checklist trees from the checked submission types, and the stage pickers from
' the process's other stages. The loaders read SubmissionTypeNodes, curProcess and curStage, so
' they only work after the constructor has run.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports ControlsLib
Imports AlmeVo.Enums

Partial Public Class frmStage
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents tvChecklistItems As ControlsLib.DJTreeView
    Private WithEvents pnlBottom As DevExpress.XtraEditors.PanelControl
    Private WithEvents pnlTop As DevExpress.XtraEditors.PanelControl
    Private WithEvents pnlBody As DevExpress.XtraEditors.PanelControl
    Private WithEvents tabMainDX As DevExpress.XtraTab.XtraTabControl
    Private WithEvents tpGeneral As DevExpress.XtraTab.XtraTabPage
    Private WithEvents tpApprovals As DevExpress.XtraTab.XtraTabPage
    Private WithEvents tpNotifications As DevExpress.XtraTab.XtraTabPage
    Private WithEvents tpExpirations As DevExpress.XtraTab.XtraTabPage
    Private WithEvents tpFees As DevExpress.XtraTab.XtraTabPage
    Private WithEvents tpChecklistItems As DevExpress.XtraTab.XtraTabPage
    Private WithEvents cmChecklist As System.Windows.Forms.ContextMenuStrip
    Private WithEvents cmChecklistAdd As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmChecklistEdit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmChecklistDelete As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents cmChecklistAssignAll As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents barMain As DevExpress.XtraBars.BarManager
    Private WithEvents tsFees As DevExpress.XtraBars.Bar
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents tsFeesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents tsFeesAdd As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsFeesEdit As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsFeesDelete As DevExpress.XtraBars.BarButtonItem
    Private WithEvents dgFeesDX As ControlsLib.DJDataGridView
    Private WithEvents colID As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents cmNotifications As System.Windows.Forms.ContextMenuStrip
    Private WithEvents cmNotificationsAddTemplate As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmNotificationsRemoveTemplate As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents cmNotificationsAddDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmNotificationsRemoveDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents cmNotificationsAssignAll As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents cmNotificationsViewDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents TreeListColumn2 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents TreeListColumn3 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents TreeListColumn4 As DevExpress.XtraTreeList.Columns.TreeListColumn

    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Only the constructor sets this, and only when it is given an existing stage whose StageID is
    ''' 0. A stage created in the constructor leaves it False.
    ''' </summary>
    Private bIsPending As Boolean = False
    ''' <summary>
    ''' Client ID passed to the constructor, kept for the life of the form.
    ''' </summary>
    Private ClientID As Integer = 0
    Private wordProcesses As New List(Of Common_Objects.WordProcess)
    Private mColTextIndex As Integer = 0

    ''' <summary>
    ''' Returns the stage the form works on. When the constructor received Nothing, this is the new
    ''' stage built there, so callers can only reach that stage through this property.
    ''' </summary>
    Public ReadOnly Property Stage As Stage
        Get
            Return curStage
        End Get
    End Property

    ''' <summary>
    ''' Assigning curStage does not reassign the caller's thisStage, even though it is passed ByRef.
    ''' The caption's "[Process]" placeholder becomes the process name, and a caption without the
    ''' placeholder is left unchanged.
    ''' </summary>
    Public Sub New(ByRef thisStage As Stage, ByRef thisProcess As ARCProcessX, clntID As Integer, subTypeNodes As List(Of BMTreeViewNode))
        InitializeComponent()
        MyBase.Icon = SharedObjects.Globals.Favicon
        Text = Text.Replace("[Process]", thisProcess.Name)
        curStage = thisStage
        curProcess = thisProcess
        ClientID = clntID
        SubmissionTypeNodes = subTypeNodes

        ' With no stage given, a new Stage is built from the process's ProcessID and marked
        ' ObjectStates.Pending.
        If curStage Is Nothing Then
            curStage = New Stage(thisProcess.ProcessID)
            curStage.State = ObjectStates.Pending
        Else
            bIsPending = (curStage.StageID = 0)
        End If
    End Sub

    Private Sub LoadArchitecturalTemplates()

    End Sub

    ''' <summary>
    ''' Clears and rebuilds both notification trees under the "Arrival" and "Departure" home nodes.
    ''' Each checked submission type gets one node in each tree, with "Templates" and "Documents"
    ''' children tagged "TemplateParent" and "DocumentParent". For example, two checked types out of
    ''' three give each home node two type nodes, each with both children. Unchecked types are
    ''' skipped.
    ''' </summary>
    Private Sub LoadTemplatesAndDocuments()
        tvNotificationArrival.ClearNodes()
        tvNotificationDeparture.ClearNodes()
        mHomeNodeArrival = AppendNode(tvNotificationArrival, "Arrival", Nothing, -1, False)
        mHomeNodeDeparture = AppendNode(tvNotificationDeparture, "Departure", Nothing, -1, False)
        For Each subTypeNode In SubmissionTypeNodes
            If subTypeNode.Checked Then
                Dim subType As BMTreeViewNode = AppendNode(tvNotificationArrival, subTypeNode.Text, mHomeNodeArrival, Nothing, True)
                ' Copies the source node's Value so the new type node identifies the same
                ' submission type. The same is done for the departure tree below.
                subType.Value = subTypeNode.Value
                AppendNode(tvNotificationArrival, "Templates", subType, "TemplateParent", False)
                AppendNode(tvNotificationArrival, "Documents", subType, "DocumentParent", False)

                Dim depType As BMTreeViewNode = AppendNode(tvNotificationDeparture, subTypeNode.Text, mHomeNodeDeparture, Nothing, True)
                depType.Value = subTypeNode.Value
                AppendNode(tvNotificationDeparture, "Templates", depType, "TemplateParent", False)
                AppendNode(tvNotificationDeparture, "Documents", depType, "DocumentParent", False)
            End If
        Next

        ' This tests the tree's own node collection, not the home node's children as the checklist
        ' and stage loaders do. The home node is marked and expanded whenever this count is above
        ' zero.
        If tvNotificationArrival.Nodes.Count > 0 Then
            mHomeNodeArrival.HasChildren = True
            mHomeNodeArrival.Expanded = True
        End If
        If tvNotificationDeparture.Nodes.Count > 0 Then
            mHomeNodeDeparture.HasChildren = True
            mHomeNodeDeparture.Expanded = True
        End If
    End Sub

    ''' <summary>
    ''' Builds one flat node per checked submission type under a single home node, with no Templates
    ''' or Documents children.
    ''' </summary>
    Private Sub LoadChecklistItems()
        tvChecklistItems.ClearNodes()
        mHomeNodeChecklistItems = AppendNode(tvChecklistItems, "Checklist Items", Nothing, -1, False)
        For Each subTypeNode In SubmissionTypeNodes
            If subTypeNode.Checked Then
                Dim subType As BMTreeViewNode = AppendNode(tvChecklistItems, subTypeNode.Text, mHomeNodeChecklistItems, Nothing, False)
                subType.Value = subTypeNode.Value
            End If
        Next
        ' The home node is only marked as having children and expanded when at least one checked
        ' type was added. With no checked types it stays a bare, collapsed root.
        If mHomeNodeChecklistItems.Nodes.Count > 0 Then
            mHomeNodeChecklistItems.HasChildren = True
            mHomeNodeChecklistItems.Expanded = True
        End If
    End Sub

    ''' <summary>
    ''' Refills both stage combos and the "Other Stages" tree from the process's stage list. Every
    ''' stage except the current one goes into both combos. Only Standard stages go into the tree.
    ''' </summary>
    Private Sub LoadNextStages()
        cboApprovalStages.Items.Clear()
        cboRejectStages.Items.Clear()
        tvOtherStages.ClearNodes()
        mHomeNodeOtherStages = AppendNode(tvOtherStages, "Other Stages", Nothing, -1, False)

        For Each stg In curProcess.Stages
            ' The exclusion relies on Stage.Equals. A stage that curProcess.Stages does not match
            ' leaves every stage in the lists.
            If Not stg.Equals(curStage) Then
                ' The combos hold the Stage objects themselves.
                cboApprovalStages.Items.Add(stg)
                cboRejectStages.Items.Add(stg)

                If stg.StageType = ARC_StageTypes.Standard Then
                    Dim node As BMTreeViewNode = AppendNode(tvOtherStages, stg.Name, mHomeNodeOtherStages, Nothing, False)
                    ' Tree nodes carry only the StageID in Value, not the Stage object.
                    node.Value = stg.StageID
                End If
            End If
        Next
        ' As in the checklist loader, the home node is expanded only when at least one Standard
        ' stage was added.
        If mHomeNodeOtherStages.Nodes.Count > 0 Then
            mHomeNodeOtherStages.HasChildren = True
            mHomeNodeOtherStages.Expanded = True
        End If
    End Sub
End Class
