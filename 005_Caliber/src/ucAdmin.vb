' Builds the designer half of an admin dashboard control derived from ucBaseDashboard. It lays out
' a fill-docked panel, a DevExpress dock manager bound to the control itself, an image list loaded
' from resources, and a context menu whose items are created, ordered and sized in
' InitializeComponent. Dispose releases the designer component container before the base class
' cleans up.
Imports APClasses
Imports DevExpress.XtraBars.Docking
Imports Caliber.Tasks

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ucAdmin
	Inherits ucBaseDashboard

#Region "Class Variables"
	Public Event RaiseToolboxPanel As RaiseToolboxPanelEventHandler
	Public Event CloseToolboxPanel As CloseToolboxPanelEventHandler

	''' <summary>
	''' WithEvents lets Handles clauses bind to these child controls, and assigning a new instance
	''' rebinds them automatically.
	''' </summary>
	Private WithEvents mHome As ucHome
	Private WithEvents mDiv As ucDivision
	Private WithEvents mClient As ucClient
	Private WithEvents mGroup As ucGroup
	Private WithEvents mAcct As ucAcct

	Private ignoreClose As Integer
#End Region
#Region "Class variables - local UI state"

	Private fuar As frmUnitAccountingRequest
#End Region


	Private _invoiceEntry As APApplicationLayer.APInvoiceEntry

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base Dispose still runs if disposing the container throws.
        Try
            ' The container is only disposed on an explicit Dispose call, when disposing is True,
            ' not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAdmin))
		Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuAddDivision = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAddClient = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAddGroup = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuMoveToTopLevel = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
		Me.sepGA = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuGlobalAccess = New System.Windows.Forms.ToolStripMenuItem()
		Me.sepDD = New System.Windows.Forms.ToolStripSeparator()
		Me.mnuEnableDragDrop = New System.Windows.Forms.ToolStripMenuItem()
		Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
		Me.pnlMain2 = New DevExpress.XtraEditors.PanelControl()
		Me.dockman = New DevExpress.XtraBars.Docking.DockManager(Me.components)
		Me.ContextMenuStrip1.SuspendLayout()
		CType(Me.dockman, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ContextMenuStrip1
		'
		Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddDivision, Me.mnuAddClient, Me.mnuAddGroup, Me.mnuMoveToTopLevel, Me.mnuDelete, Me.sepGA, Me.mnuGlobalAccess, Me.sepDD, Me.mnuEnableDragDrop})
		Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
		Me.ContextMenuStrip1.Size = New System.Drawing.Size(384, 170)
		'
		'mnuAddDivision
		'
		Me.mnuAddDivision.Name = "mnuAddDivision"
		Me.mnuAddDivision.Size = New System.Drawing.Size(383, 22)
		Me.mnuAddDivision.Text = "Add New Division (i.e. Office/Area)"
		'
		'mnuAddClient
		'
		Me.mnuAddClient.Name = "mnuAddClient"
		Me.mnuAddClient.Size = New System.Drawing.Size(383, 22)
		Me.mnuAddClient.Text = "Add New Client"
		'
		'mnuAddGroup
		'
		Me.mnuAddGroup.Name = "mnuAddGroup"
		Me.mnuAddGroup.Size = New System.Drawing.Size(383, 22)
		Me.mnuAddGroup.Text = "Add New Group (i.e. Community/Property/Tract/Building)"
		'
		'mnuMoveToTopLevel
		'
		Me.mnuMoveToTopLevel.Name = "mnuMoveToTopLevel"
		Me.mnuMoveToTopLevel.Size = New System.Drawing.Size(383, 22)
		Me.mnuMoveToTopLevel.Text = "Move to Top Level"
		'
		'mnuDelete
		'
		Me.mnuDelete.Name = "mnuDelete"
		Me.mnuDelete.Size = New System.Drawing.Size(383, 22)
		Me.mnuDelete.Text = "Delete"
		'
		'sepGA
		'
		Me.sepGA.Name = "sepGA"
		Me.sepGA.Size = New System.Drawing.Size(380, 6)
		'
		'mnuGlobalAccess
		'
		Me.mnuGlobalAccess.Name = "mnuGlobalAccess"
		Me.mnuGlobalAccess.Size = New System.Drawing.Size(383, 22)
		Me.mnuGlobalAccess.Text = "Global Access"
		'
		'sepDD
		'
		Me.sepDD.Name = "sepDD"
		Me.sepDD.Size = New System.Drawing.Size(380, 6)
		'
		'mnuEnableDragDrop
		'
		Me.mnuEnableDragDrop.Name = "mnuEnableDragDrop"
		Me.mnuEnableDragDrop.Size = New System.Drawing.Size(383, 22)
		Me.mnuEnableDragDrop.Text = "Enable Drag/Drop"
		'
		'imageList1
		'
		Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imageList1.TransparentColor = System.Drawing.Color.Magenta
		Me.imageList1.Images.SetKeyName(0, "")
		Me.imageList1.Images.SetKeyName(1, "")
		Me.imageList1.Images.SetKeyName(2, "")
		Me.imageList1.Images.SetKeyName(3, "")
		Me.imageList1.Images.SetKeyName(4, "")
		Me.imageList1.Images.SetKeyName(5, "")
		Me.imageList1.Images.SetKeyName(6, "document.png")
		'
		'pnlMain2
		'
		Me.pnlMain2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.pnlMain2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.pnlMain2.Location = New System.Drawing.Point(0, 0)
		Me.pnlMain2.Name = "pnlMain2"
		Me.pnlMain2.Size = New System.Drawing.Size(713, 474)
		Me.pnlMain2.TabIndex = 1
		'
		'dockman
		'
		Me.dockman.Form = Me
		Me.dockman.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
		'
		'ucAdmin
		'
		Me.Appearance.ForeColor = System.Drawing.Color.White
		Me.Appearance.Options.UseForeColor = True
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.Controls.Add(Me.pnlMain2)
		Me.Name = "ucAdmin"
		Me.Size = New System.Drawing.Size(713, 474)
		Me.ContextMenuStrip1.ResumeLayout(False)
		CType(Me.dockman, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

	''' <summary>
	''' The menu order comes from the AddRange array, with sepGA and sepDD as the dividers.
	''' </summary>
	Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents mnuAddClient As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAddGroup As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAddDivision As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuMoveToTopLevel As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents sepGA As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuGlobalAccess As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents sepDD As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents mnuEnableDragDrop As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents imageList1 As System.Windows.Forms.ImageList
	Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
	Private WithEvents pnlMain2 As DevExpress.XtraEditors.PanelControl
	''' <summary>
	''' Because dockman.Form is Me, docked panels attach to this control.
	''' </summary>
	Friend WithEvents dockman As DevExpress.XtraBars.Docking.DockManager
End Class
