<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecurringGLEntries
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecurringGLEntries))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewRecurringJournalEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditRecurringJournalEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFromRecurringListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerateJournalEntryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkCatUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCatCheckAll = New ControlsLib.TGCheckBox()
        Me.chkClientUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkClientCheckAll = New ControlsLib.TGCheckBox()
        Me.chkSchedule = New ControlsLib.TGCheckBox()
        Me.dpLastUsedBefore = New ControlsLib.BMDatePicker()
        Me.chkLastUsedBefore = New ControlsLib.TGCheckBox()
        Me.clstCategories = New ControlsLib.TGCheckedListBox()
        Me.mnuCategories = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.clstClients = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Button1 = New ControlsLib.DJButton()
        Me.btnGenerateInvoices = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastUsed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.chkCatUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCatUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCatCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCatCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchedule.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpLastUsedBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpLastUsedBefore.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastUsedBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuCategories.SuspendLayout()
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenerateInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewRecurringJournalEntryToolStripMenuItem, Me.EditRecurringJournalEntryToolStripMenuItem, Me.RemoveFromRecurringListToolStripMenuItem, Me.GenerateJournalEntryToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(289, 92)
        '
        'ViewRecurringJournalEntryToolStripMenuItem
        '
        Me.ViewRecurringJournalEntryToolStripMenuItem.Name = "ViewRecurringJournalEntryToolStripMenuItem"
        Me.ViewRecurringJournalEntryToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.ViewRecurringJournalEntryToolStripMenuItem.Text = "View Memorized Journal Entry"
        '
        'EditRecurringJournalEntryToolStripMenuItem
        '
        Me.EditRecurringJournalEntryToolStripMenuItem.Name = "EditRecurringJournalEntryToolStripMenuItem"
        Me.EditRecurringJournalEntryToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.EditRecurringJournalEntryToolStripMenuItem.Text = "Edit Memorized Journal Entry"
        '
        'RemoveFromRecurringListToolStripMenuItem
        '
        Me.RemoveFromRecurringListToolStripMenuItem.Name = "RemoveFromRecurringListToolStripMenuItem"
        Me.RemoveFromRecurringListToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.RemoveFromRecurringListToolStripMenuItem.Text = "Remove from Memorized Journal Entries"
        '
        'GenerateJournalEntryToolStripMenuItem
        '
        Me.GenerateJournalEntryToolStripMenuItem.Name = "GenerateJournalEntryToolStripMenuItem"
        Me.GenerateJournalEntryToolStripMenuItem.Size = New System.Drawing.Size(288, 22)
        Me.GenerateJournalEntryToolStripMenuItem.Text = "Generate Journal Entry"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkCatUncheckAll)
        Me.Panel1.Controls.Add(Me.chkCatCheckAll)
        Me.Panel1.Controls.Add(Me.chkClientUncheckAll)
        Me.Panel1.Controls.Add(Me.chkClientCheckAll)
        Me.Panel1.Controls.Add(Me.chkSchedule)
        Me.Panel1.Controls.Add(Me.dpLastUsedBefore)
        Me.Panel1.Controls.Add(Me.chkLastUsedBefore)
        Me.Panel1.Controls.Add(Me.clstCategories)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.clstClients)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(251, 578)
        Me.Panel1.TabIndex = 0
        '
        'chkCatUncheckAll
        '
        Me.chkCatUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCatUncheckAll.AutoCheck = False
        Me.chkCatUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCatUncheckAll.Location = New System.Drawing.Point(220, 297)
        Me.chkCatUncheckAll.Name = "chkCatUncheckAll"
        Me.chkCatUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCatUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCatUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCatUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCatUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCatUncheckAll.Properties.AutoHeight = False
        Me.chkCatUncheckAll.Properties.Caption = ""
        Me.chkCatUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCatUncheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkCatUncheckAll.TabIndex = 17
        Me.chkCatUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCatUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCatCheckAll
        '
        Me.chkCatCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCatCheckAll.AutoCheck = False
        Me.chkCatCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCatCheckAll.EditValue = True
        Me.chkCatCheckAll.Location = New System.Drawing.Point(197, 297)
        Me.chkCatCheckAll.Name = "chkCatCheckAll"
        Me.chkCatCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCatCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCatCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCatCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCatCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCatCheckAll.Properties.AutoHeight = False
        Me.chkCatCheckAll.Properties.Caption = ""
        Me.chkCatCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCatCheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkCatCheckAll.TabIndex = 16
        Me.chkCatCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCatCheckAll.UseVisualStyleBackColor = False
        '
        'chkClientUncheckAll
        '
        Me.chkClientUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkClientUncheckAll.AutoCheck = False
        Me.chkClientUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientUncheckAll.Location = New System.Drawing.Point(220, 3)
        Me.chkClientUncheckAll.Name = "chkClientUncheckAll"
        Me.chkClientUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClientUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkClientUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClientUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkClientUncheckAll.Properties.AutoHeight = False
        Me.chkClientUncheckAll.Properties.Caption = ""
        Me.chkClientUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientUncheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkClientUncheckAll.TabIndex = 15
        Me.chkClientUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientUncheckAll.UseVisualStyleBackColor = False
        '
        'chkClientCheckAll
        '
        Me.chkClientCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkClientCheckAll.AutoCheck = False
        Me.chkClientCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientCheckAll.EditValue = True
        Me.chkClientCheckAll.Location = New System.Drawing.Point(197, 3)
        Me.chkClientCheckAll.Name = "chkClientCheckAll"
        Me.chkClientCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClientCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkClientCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClientCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkClientCheckAll.Properties.AutoHeight = False
        Me.chkClientCheckAll.Properties.Caption = ""
        Me.chkClientCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClientCheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkClientCheckAll.TabIndex = 14
        Me.chkClientCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientCheckAll.UseVisualStyleBackColor = False
        '
        'chkSchedule
        '
        Me.chkSchedule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSchedule.AutoCheck = False
        Me.chkSchedule.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSchedule.EditValue = True
        Me.chkSchedule.Location = New System.Drawing.Point(9, 456)
        Me.chkSchedule.Name = "chkSchedule"
        Me.chkSchedule.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSchedule.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSchedule.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSchedule.Properties.AutoHeight = False
        Me.chkSchedule.Properties.Caption = "Current Items on Schedule"
        Me.chkSchedule.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSchedule.Size = New System.Drawing.Size(151, 19)
        Me.chkSchedule.TabIndex = 10
        Me.chkSchedule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSchedule.UseVisualStyleBackColor = False
        '
        'dpLastUsedBefore
        '
        Me.dpLastUsedBefore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dpLastUsedBefore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpLastUsedBefore.Checked = False
        Me.dpLastUsedBefore.CustomFormat = "d"
        Me.dpLastUsedBefore.DisplayWhenDisabled = False
        Me.dpLastUsedBefore.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpLastUsedBefore.Enabled = False
        Me.dpLastUsedBefore.Format = Nothing
        Me.dpLastUsedBefore.Location = New System.Drawing.Point(118, 431)
        Me.dpLastUsedBefore.Name = "dpLastUsedBefore"
        Me.dpLastUsedBefore.OverrideParentEnabledCheck = False
        Me.dpLastUsedBefore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpLastUsedBefore.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpLastUsedBefore.Properties.NullText = " "
        Me.dpLastUsedBefore.ShowCheckBox = False
        Me.dpLastUsedBefore.Size = New System.Drawing.Size(83, 20)
        Me.dpLastUsedBefore.TabIndex = 9
        Me.dpLastUsedBefore.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'chkLastUsedBefore
        '
        Me.chkLastUsedBefore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLastUsedBefore.AutoCheck = False
        Me.chkLastUsedBefore.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastUsedBefore.Location = New System.Drawing.Point(9, 433)
        Me.chkLastUsedBefore.Name = "chkLastUsedBefore"
        Me.chkLastUsedBefore.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLastUsedBefore.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLastUsedBefore.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLastUsedBefore.Properties.AutoHeight = False
        Me.chkLastUsedBefore.Properties.Caption = "Last Used Before:"
        Me.chkLastUsedBefore.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLastUsedBefore.Size = New System.Drawing.Size(111, 19)
        Me.chkLastUsedBefore.TabIndex = 8
        Me.chkLastUsedBefore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastUsedBefore.UseVisualStyleBackColor = False
        '
        'clstCategories
        '
        Me.clstCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstCategories.CheckOnClick = True
        Me.clstCategories.ContextMenuStrip = Me.mnuCategories
        Me.clstCategories.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstCategories.FormattingEnabled = False
        Me.clstCategories.IntegralHeight = False
        Me.clstCategories.Location = New System.Drawing.Point(9, 316)
        Me.clstCategories.Name = "clstCategories"
        Me.clstCategories.Size = New System.Drawing.Size(228, 109)
        Me.clstCategories.Sorted = False
        Me.clstCategories.TabIndex = 7
        Me.clstCategories.ThreeDCheckBoxes = False
        '
        'mnuCategories
        '
        Me.mnuCategories.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.mnuCategories.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddCategoryToolStripMenuItem, Me.EditCategoryToolStripMenuItem, Me.DeleteCategoryToolStripMenuItem})
        Me.mnuCategories.Name = "mnuCategories"
        Me.mnuCategories.Size = New System.Drawing.Size(159, 70)
        '
        'AddCategoryToolStripMenuItem
        '
        Me.AddCategoryToolStripMenuItem.Name = "AddCategoryToolStripMenuItem"
        Me.AddCategoryToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.AddCategoryToolStripMenuItem.Text = "Add Category"
        '
        'EditCategoryToolStripMenuItem
        '
        Me.EditCategoryToolStripMenuItem.Name = "EditCategoryToolStripMenuItem"
        Me.EditCategoryToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.EditCategoryToolStripMenuItem.Text = "Edit Category"
        '
        'DeleteCategoryToolStripMenuItem
        '
        Me.DeleteCategoryToolStripMenuItem.Name = "DeleteCategoryToolStripMenuItem"
        Me.DeleteCategoryToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.DeleteCategoryToolStripMenuItem.Text = "Delete Category"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 300)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Categories:"
        '
        'clstClients
        '
        Me.clstClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstClients.CheckOnClick = True
        Me.clstClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstClients.FormattingEnabled = False
        Me.clstClients.IntegralHeight = False
        Me.clstClients.Location = New System.Drawing.Point(9, 22)
        Me.clstClients.Name = "clstClients"
        Me.clstClients.Size = New System.Drawing.Size(228, 265)
        Me.clstClients.Sorted = False
        Me.clstClients.TabIndex = 4
        Me.clstClients.ThreeDCheckBoxes = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Clients:"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(991, 578)
        Me.SplitContainer1.SplitterDistance = 251
        Me.SplitContainer1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.dgMain)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(736, 578)
        Me.Panel2.TabIndex = 2
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.AliceBlue
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colClient, Me.colDescription, Me.colCategory, Me.colAmount, Me.colLastUsed, Me.colFill})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(736, 536)
        Me.dgMain.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.btnGenerateInvoices)
        Me.Panel3.Controls.Add(Me.btnClose)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 536)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(736, 42)
        Me.Panel3.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageKey = ""
        Me.Button1.ImageOptions.ImageIndex = 9
        Me.Button1.ImageOptions.ImageList = Me.ImageList1
        Me.Button1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.Button1.Location = New System.Drawing.Point(5, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(26, 24)
        Me.Button1.TabIndex = 43
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.Button1.UseVisualStyleBackColor = False
        '
        'btnGenerateInvoices
        '
        Me.btnGenerateInvoices.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateInvoices.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerateInvoices.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.ImageKey = ""
        Me.btnGenerateInvoices.ImageOptions.ImageIndex = 3
        Me.btnGenerateInvoices.ImageOptions.ImageList = Me.ImageList1
        Me.btnGenerateInvoices.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnGenerateInvoices.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnGenerateInvoices.Location = New System.Drawing.Point(488, 9)
        Me.btnGenerateInvoices.Name = "btnGenerateInvoices"
        Me.btnGenerateInvoices.Size = New System.Drawing.Size(156, 27)
        Me.btnGenerateInvoices.TabIndex = 41
        Me.btnGenerateInvoices.Text = " Generate Journal Entries"
        Me.btnGenerateInvoices.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnGenerateInvoices.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(650, 9)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 42
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.MinimumWidth = 30
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 30
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Client"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Category"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn4.HeaderText = "Debit Amount"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn5.HeaderText = "Last Used"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.HeaderText = ""
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'colCheck
        '
        Me.colCheck.HeaderText = ""
        Me.colCheck.MinimumWidth = 30
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 30
        '
        'colClient
        '
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colClient.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDescription
        '
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        '
        'colCategory
        '
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        '
        'colAmount
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "C2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle6
        Me.colAmount.HeaderText = "Debit Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        '
        'colLastUsed
        '
        DataGridViewCellStyle7.Format = "d"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.colLastUsed.DefaultCellStyle = DataGridViewCellStyle7
        Me.colLastUsed.HeaderText = "Last Used"
        Me.colLastUsed.Name = "colLastUsed"
        Me.colLastUsed.ReadOnly = True
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'frmRecurringGLEntries
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(991, 578)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(875, 468)
        Me.Name = "frmRecurringGLEntries"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Memorized Journal Entries"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.chkCatUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCatUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCatCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCatCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchedule.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpLastUsedBefore.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpLastUsedBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastUsedBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstCategories, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuCategories.ResumeLayout(False)
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenerateInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewRecurringJournalEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveFromRecurringListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditRecurringJournalEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateJournalEntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnGenerateInvoices As ControlsLib.DJButton
    Friend WithEvents chkSchedule As ControlsLib.TGCheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents dpLastUsedBefore As ControlsLib.BMDatePicker
    Friend WithEvents chkLastUsedBefore As ControlsLib.TGCheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents clstCategories As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents clstClients As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents mnuCategories As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddCategoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditCategoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteCategoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As ControlsLib.DJButton
    Friend WithEvents chkClientUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkClientCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
    Friend WithEvents chkCatUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCatCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents colCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastUsed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
