Partial Class frmGLViewer
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ViewDetailsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents AddNewEntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditEntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReverseEntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents pnlMain As Panel
    Private WithEvents dgMainGL As ControlsLib.DJDataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents pnlDetails As Panel
    Friend WithEvents Label1 As Label
    Private WithEvents dgDetails As ControlsLib.DJDataGridView
    Friend WithEvents colDetGLID As DataGridViewTextBoxColumn
    Friend WithEvents colAccount As DataGridViewTextBoxColumn
    Friend WithEvents colCostCenter As DataGridViewTextBoxColumn
    Friend WithEvents colDescription As DataGridViewTextBoxColumn
    Friend WithEvents colDebit As DataGridViewTextBoxColumn
    Friend WithEvents colCredit As DataGridViewTextBoxColumn
    Friend WithEvents colPostingDate As DataGridViewTextBoxColumn
    Friend WithEvents colGLID As DataGridViewTextBoxColumn
    Friend WithEvents colSource As DataGridViewTextBoxColumn
    Friend WithEvents colDesc As DataGridViewTextBoxColumn
    Friend WithEvents colLongDesc As DataGridViewTextBoxColumn
    Friend WithEvents colMainCC As DataGridViewTextBoxColumn
    Friend WithEvents colMainAmount As DataGridViewTextBoxColumn
    Friend WithEvents colCheck As DataGridViewCheckBoxColumn
    Friend WithEvents colMainBalance As DataGridViewTextBoxColumn
    Friend WithEvents colFYBalance As DataGridViewTextBoxColumn
    Friend WithEvents ViewCheckToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiReverse As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiCopyToJE As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiJournEntry As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDetails As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiToolStripButton7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiColumnConfig As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents bwViewCheck As System.ComponentModel.BackgroundWorker
    Private WithEvents fStatus As Common_Objects.frmStatus
    Private WithEvents talbero As QUAVENO.Integration

    ''' <summary>
    ''' Lays out the viewer: the toolbar, the entries grid (its context menu on right-click) and,
    ''' below it, the selected entry's detail lines, with a status strip at the bottom. The grids'
    ''' columns stand in the order LoadDGR and the detail loader fill their cells.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenuStrip1 = New ContextMenuStrip(Me.components)
        Me.ViewDetailsToolStripMenuItem = New ToolStripMenuItem("View Details")
        Me.ToolStripMenuItem1 = New ToolStripSeparator()
        Me.AddNewEntryToolStripMenuItem = New ToolStripMenuItem("Add New Entry")
        Me.EditEntryToolStripMenuItem = New ToolStripMenuItem("Edit Entry")
        Me.ReverseEntryToolStripMenuItem = New ToolStripMenuItem("Reverse Entry")
        Me.ViewCheckToolStripMenuItem = New ToolStripMenuItem("View Check")
        Me.StatusStrip1 = New StatusStrip()
        Me.pnlMain = New Panel()
        Me.Panel1 = New Panel()
        Me.dgMainGL = New ControlsLib.DJDataGridView()
        Me.pnlDetails = New Panel()
        Me.Panel2 = New Panel()
        Me.Label1 = New Label()
        Me.dgDetails = New ControlsLib.DJDataGridView()
        Me.colPostingDate = New DataGridViewTextBoxColumn()
        Me.colGLID = New DataGridViewTextBoxColumn()
        Me.colSource = New DataGridViewTextBoxColumn()
        Me.colDesc = New DataGridViewTextBoxColumn()
        Me.colLongDesc = New DataGridViewTextBoxColumn()
        Me.colMainCC = New DataGridViewTextBoxColumn()
        Me.colMainAmount = New DataGridViewTextBoxColumn()
        Me.colCheck = New DataGridViewCheckBoxColumn()
        Me.colMainBalance = New DataGridViewTextBoxColumn()
        Me.colFYBalance = New DataGridViewTextBoxColumn()
        Me.colDetGLID = New DataGridViewTextBoxColumn()
        Me.colAccount = New DataGridViewTextBoxColumn()
        Me.colCostCenter = New DataGridViewTextBoxColumn()
        Me.colDescription = New DataGridViewTextBoxColumn()
        Me.colDebit = New DataGridViewTextBoxColumn()
        Me.colCredit = New DataGridViewTextBoxColumn()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.bbiView = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiReverse = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiCopyToJE = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiJournEntry = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDetails = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiToolStripButton7 = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiColumnConfig = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.SuspendLayout()

        Me.ContextMenuStrip1.Items.AddRange(New ToolStripItem() {Me.ViewDetailsToolStripMenuItem, Me.ToolStripMenuItem1, Me.AddNewEntryToolStripMenuItem, Me.EditEntryToolStripMenuItem, Me.ReverseEntryToolStripMenuItem, Me.ViewCheckToolStripMenuItem})

        SetColumn(Me.colPostingDate, "colPostingDate", "Posting Date")
        SetColumn(Me.colGLID, "colGLID", "GL ID")
        SetColumn(Me.colSource, "colSource", "Source")
        SetColumn(Me.colDesc, "colDesc", "Description")
        SetColumn(Me.colLongDesc, "colLongDesc", "Long Description")
        SetColumn(Me.colMainCC, "colMainCC", "Cost Center")
        SetColumn(Me.colMainAmount, "colMainAmount", "Amount")
        SetColumn(Me.colCheck, "colCheck", "Reconciled")
        SetColumn(Me.colMainBalance, "colMainBalance", "Balance")
        SetColumn(Me.colFYBalance, "colFYBalance", "FY Balance")
        Me.colGLID.Visible = False
        Me.dgMainGL.Columns.AddRange(New DataGridViewColumn() {Me.colPostingDate, Me.colGLID, Me.colSource, Me.colDesc, Me.colLongDesc, Me.colMainCC, Me.colMainAmount, Me.colCheck, Me.colMainBalance, Me.colFYBalance})
        Me.dgMainGL.Name = "dgMainGL"
        Me.dgMainGL.Dock = DockStyle.Fill
        Me.dgMainGL.ReadOnly = True
        Me.dgMainGL.AllowUserToAddRows = False
        Me.dgMainGL.AllowUserToDeleteRows = False
        Me.dgMainGL.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.dgMainGL.ContextMenuStrip = Me.ContextMenuStrip1

        SetColumn(Me.colDetGLID, "colDetGLID", "GL ID")
        SetColumn(Me.colAccount, "colAccount", "Account")
        SetColumn(Me.colCostCenter, "colCostCenter", "Cost Center")
        SetColumn(Me.colDescription, "colDescription", "Description")
        SetColumn(Me.colDebit, "colDebit", "Debit")
        SetColumn(Me.colCredit, "colCredit", "Credit")
        Me.colDetGLID.Visible = False
        Me.dgDetails.Columns.AddRange(New DataGridViewColumn() {Me.colDetGLID, Me.colAccount, Me.colCostCenter, Me.colDescription, Me.colDebit, Me.colCredit})
        Me.dgDetails.Name = "dgDetails"
        Me.dgDetails.Dock = DockStyle.Fill
        Me.dgDetails.ReadOnly = True
        Me.dgDetails.AllowUserToAddRows = False
        Me.dgDetails.AllowUserToDeleteRows = False

        Me.Label1.Text = "Entry Details"
        Me.Label1.Dock = DockStyle.Fill
        Me.Label1.TextAlign = ContentAlignment.MiddleLeft
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = DockStyle.Top
        Me.Panel2.Height = 22
        Me.pnlDetails.Controls.Add(Me.dgDetails)
        Me.pnlDetails.Controls.Add(Me.Panel2)
        Me.pnlDetails.Dock = DockStyle.Bottom
        Me.pnlDetails.Height = 150
        Me.Panel1.Controls.Add(Me.dgMainGL)
        Me.Panel1.Dock = DockStyle.Fill
        Me.pnlMain.Controls.Add(Me.Panel1)
        Me.pnlMain.Controls.Add(Me.pnlDetails)
        Me.pnlMain.Dock = DockStyle.Fill

        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiView, Me.bbiReverse, Me.bbiEdit, Me.bbiCopyToJE, Me.bbiJournEntry, Me.bbiDetails, Me.bbiToolStripButton7, Me.bbiColumnConfig})
        Me.bbiView.Caption = "View"
        Me.bbiReverse.Caption = "Reverse"
        Me.bbiEdit.Caption = "Edit"
        Me.bbiCopyToJE.Caption = "Copy to Journal Entry"
        Me.bbiJournEntry.Caption = "Journal Entry"
        Me.bbiDetails.Caption = "Details"
        Me.bbiDetails.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bbiToolStripButton7.Caption = "Print"
        Me.bbiColumnConfig.Caption = "Columns"
        Me.Bar2.BarName = "Tools"
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiView), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiReverse), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiCopyToJE), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiJournEntry), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDetails, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiColumnConfig), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiToolStripButton7, True)})
        Me.Bar2.Text = "Tools"

        Me.StatusStrip1.Dock = DockStyle.Bottom
        Me.ClientSize = New Size(900, 600)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmGLViewer"
        Me.Text = "GL Viewer"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Shared Sub SetColumn(col As DataGridViewColumn, name As String, header As String)
        col.Name = name
        col.HeaderText = header
        col.SortMode = DataGridViewColumnSortMode.NotSortable
        ' LoadTransactions sizes the amount columns to their widest text plus 4 (4 where a column has no text).
        col.MinimumWidth = 2
    End Sub
End Class
