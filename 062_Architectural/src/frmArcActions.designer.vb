<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmArcActions
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        Try
            If (disposing AndAlso components IsNot Nothing) Then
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArcActions))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgSteps = New ControlsLib.BMDataGridView()
        Me.components = New System.ComponentModel.Container()
        Me.cmnuSteps = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsbAddStep = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertStepToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveStepToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvSteps = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colFeeInclude = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFeeAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeeDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeeType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeeFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnContinue = New DevExpress.XtraEditors.SimpleButton()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dtpFeePostingDate = New ControlsLib.BMDatePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblActionDate = New System.Windows.Forms.Label()
        Me.dtpActionDate = New ControlsLib.BMDatePicker()
        Me.Panel1 = New DevExpress.XtraEditors.PanelControl()
        Me.dgNotes = New ControlsLib.DJDataGridView()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuthor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsNotesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMainDX = New DevExpress.XtraBars.Bar()
        Me.tsbViewNoteNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNewNoteNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditNoteNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteNoteNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bmnuSteps = New DevExpress.XtraBars.Bar()
        Me.bbiAddStep = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiInsertStep = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiRemoveStep = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiReset = New DevExpress.XtraBars.BarButtonItem()
        Me.stepMenu = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.dgSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuSteps.SuspendLayout()
        CType(Me.gvSteps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFeePostingDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFeePostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFeePostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpActionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpActionDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpActionDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgSteps
        '
        Me.dgSteps.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgSteps.ContextMenuStrip = Me.cmnuSteps
        Me.dgSteps.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgSteps.ExtraViewSettingsString = ""
        Me.dgSteps.Location = New System.Drawing.Point(0, 0)
        Me.dgSteps.MainView = Me.gvSteps
        Me.dgSteps.ManualLoading = False
        Me.dgSteps.Name = "dgSteps"
        Me.dgSteps.Size = New System.Drawing.Size(609, 274)
        Me.dgSteps.TabIndex = 0
        Me.dgSteps.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvSteps})
        Me.dgSteps.ViewSettingsFolderName = "Caliber"
        '
        'cmnuSteps
        '
        Me.cmnuSteps.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddStep, Me.InsertStepToolStripMenuItem, Me.RemoveStepToolStripMenuItem, Me.ResetToolStripMenuItem})
        Me.cmnuSteps.Name = "cmnuSteps"
        Me.cmnuSteps.Size = New System.Drawing.Size(144, 92)
        '
        'tsbAddStep
        '
        Me.tsbAddStep.Name = "tsbAddStep"
        Me.tsbAddStep.Size = New System.Drawing.Size(143, 22)
        Me.tsbAddStep.Text = "Add Step"
        '
        'InsertStepToolStripMenuItem
        '
        Me.InsertStepToolStripMenuItem.Name = "InsertStepToolStripMenuItem"
        Me.InsertStepToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.InsertStepToolStripMenuItem.Text = "Insert Step"
        '
        'RemoveStepToolStripMenuItem
        '
        Me.RemoveStepToolStripMenuItem.Name = "RemoveStepToolStripMenuItem"
        Me.RemoveStepToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.RemoveStepToolStripMenuItem.Text = "Remove Step"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'gvSteps
        '
        Me.gvSteps.GridControl = Me.dgSteps
        Me.gvSteps.Name = "gvSteps"
        '
        'colFeeInclude
        '
        Me.colFeeInclude.HeaderText = "text"
        Me.colFeeInclude.MinimumWidth = 32
        Me.colFeeInclude.Name = "colFeeInclude"
        Me.colFeeInclude.Width = 32
        '
        'colFeeAmount
        '
        Me.colFeeAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colFeeAmount.HeaderText = "Amount"
        Me.colFeeAmount.Name = "colFeeAmount"
        Me.colFeeAmount.ReadOnly = True
        '
        'colFeeDesc
        '
        Me.colFeeDesc.HeaderText = "Description"
        Me.colFeeDesc.Name = "colFeeDesc"
        Me.colFeeDesc.ReadOnly = True
        '
        'colFeeType
        '
        Me.colFeeType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colFeeType.HeaderText = "Fee Type"
        Me.colFeeType.Name = "colFeeType"
        Me.colFeeType.ReadOnly = True
        '
        'colFeeFill
        '
        Me.colFeeFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFeeFill.HeaderText = ""
        Me.colFeeFill.Name = "colFeeFill"
        Me.colFeeFill.ReadOnly = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(551, 529)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Cancel"
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.Enabled = False
        Me.btnContinue.Image = CType(resources.GetObject("btnContinue.Image"), System.Drawing.Image)
        Me.btnContinue.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnContinue.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnContinue.Location = New System.Drawing.Point(462, 529)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(83, 27)
        Me.btnContinue.TabIndex = 7
        Me.btnContinue.Text = "Continue"
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "text"
        Me.DataGridViewCheckBoxColumn1.MinimumWidth = 32
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 32
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn2
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Wingdings", 8.25!)
        DataGridViewCellStyle1.NullValue = False
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewCheckBoxColumn2.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewCheckBoxColumn2.HeaderText = "text"
        Me.DataGridViewCheckBoxColumn2.MinimumWidth = 32
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn2.Width = 32
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn6.HeaderText = "Template"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn8.HeaderText = ""
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'dtpFeePostingDate
        '
        Me.dtpFeePostingDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpFeePostingDate.Checked = False
        Me.dtpFeePostingDate.CustomFormat = "d"
        Me.dtpFeePostingDate.DisplayWhenDisabled = False
        Me.dtpFeePostingDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpFeePostingDate.Format = Nothing
        Me.dtpFeePostingDate.Location = New System.Drawing.Point(362, 4)
        Me.dtpFeePostingDate.Name = "dtpFeePostingDate"
        Me.dtpFeePostingDate.OverrideParentEnabledCheck = False
        Me.dtpFeePostingDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFeePostingDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFeePostingDate.Properties.NullText = " "
        Me.dtpFeePostingDate.ShowCheckBox = False
        Me.dtpFeePostingDate.Size = New System.Drawing.Size(105, 20)
        Me.dtpFeePostingDate.TabIndex = 14
        Me.dtpFeePostingDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(190, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Posting Date for Applicable Fees:"
        '
        'lblActionDate
        '
        Me.lblActionDate.AutoSize = True
        Me.lblActionDate.BackColor = System.Drawing.Color.Transparent
        Me.lblActionDate.Location = New System.Drawing.Point(7, 8)
        Me.lblActionDate.Name = "lblActionDate"
        Me.lblActionDate.Size = New System.Drawing.Size(67, 13)
        Me.lblActionDate.TabIndex = 17
        Me.lblActionDate.Text = "Action Date:"
        '
        'dtpActionDate
        '
        Me.dtpActionDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpActionDate.Checked = False
        Me.dtpActionDate.CustomFormat = "d"
        Me.dtpActionDate.DisplayWhenDisabled = False
        Me.dtpActionDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpActionDate.Format = Nothing
        Me.dtpActionDate.Location = New System.Drawing.Point(79, 4)
        Me.dtpActionDate.Name = "dtpActionDate"
        Me.dtpActionDate.OverrideParentEnabledCheck = False
        Me.dtpActionDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpActionDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpActionDate.Properties.NullText = " "
        Me.dtpActionDate.ShowCheckBox = False
        Me.dtpActionDate.Size = New System.Drawing.Size(105, 20)
        Me.dtpActionDate.TabIndex = 16
        Me.dtpActionDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.Panel1.Controls.Add(Me.dgNotes)
        Me.Panel1.Controls.Add(Me.tsNotesContainer)
        Me.Panel1.Location = New System.Drawing.Point(10, 372)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(613, 145)
        Me.Panel1.TabIndex = 18
        '
        'dgNotes
        '
        Me.dgNotes.AllowGridPopupMenu = True
        Me.dgNotes.AllowUserToAddRows = False
        Me.dgNotes.AllowUserToDeleteRows = False
        Me.dgNotes.AllowUserToEditRows = False
        Me.dgNotes.AllowUserToOrderColumns = False
        Me.dgNotes.AllowUserToResizeColumns = False
        Me.dgNotes.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.MintCream
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgNotes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgNotes.AutoSelectFirstRow = True
        Me.dgNotes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgNotes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgNotes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgNotes.Cells = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgNotes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgNotes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgNotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colNote, Me.colAuthor, Me.colCategory})
        Me.dgNotes.CurrentCell = Nothing
        Me.dgNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgNotes.CustomDraw = False
        Me.dgNotes.CustomSort = False
        Me.dgNotes.DisableColumnChanging = False
        Me.dgNotes.DisableReorder = False
        Me.dgNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgNotes.ExtraViewSettingsString = ""
        Me.dgNotes.Location = New System.Drawing.Point(2, 2)
        Me.dgNotes.MultiSelect = False
        Me.dgNotes.Name = "dgNotes"
        Me.dgNotes.ReadOnly = False
        Me.dgNotes.RowHeadersVisible = False
        Me.dgNotes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgNotes.Rows = CType(resources.GetObject("dgNotes.Rows"), System.Collections.ArrayList)
        Me.dgNotes.RowsDefaultCellStyle = Nothing
        Me.dgNotes.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgNotes.SelectionMode = True
        Me.dgNotes.ShowEditingIcon = False
        Me.dgNotes.Size = New System.Drawing.Size(609, 111)
        Me.dgNotes.TabIndex = 86
        Me.dgNotes.ViewSettingsFolderName = "Caliber"
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        '
        'colNote
        '
        Me.colNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNote.HeaderText = "Note"
        Me.colNote.Name = "colNote"
        Me.colNote.ReadOnly = True
        '
        'colAuthor
        '
        Me.colAuthor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAuthor.HeaderText = "Author"
        Me.colAuthor.Name = "colAuthor"
        Me.colAuthor.ReadOnly = True
        '
        'colCategory
        '
        Me.colCategory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        '
        'tsNotesContainer
        '
        Me.tsNotesContainer.CausesValidation = False
        Me.tsNotesContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsNotesContainer.Location = New System.Drawing.Point(2, 113)
        Me.tsNotesContainer.Name = "tsNotesContainer"
        Me.tsNotesContainer.Size = New System.Drawing.Size(609, 30)
        Me.tsNotesContainer.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMainDX, Me.bmnuSteps})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.tsNotesContainer)
        Me.BarManager1.DockControls.Add(Me.stepMenu)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbViewNoteNew, Me.tsbNewNoteNew, Me.tsbEditNoteNew, Me.tsbDeleteNoteNew, Me.bbiAddStep, Me.bbiRemoveStep, Me.bbiReset, Me.bbiInsertStep})
        Me.BarManager1.MaxItemId = 8
        '
        'tsMainDX
        '
        Me.tsMainDX.BarName = "Tools"
        Me.tsMainDX.DockCol = 0
        Me.tsMainDX.DockRow = 0
        Me.tsMainDX.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsMainDX.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewNoteNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewNoteNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditNoteNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteNoteNew)})
        Me.tsMainDX.OptionsBar.AllowQuickCustomization = False
        Me.tsMainDX.OptionsBar.DisableCustomization = True
        Me.tsMainDX.OptionsBar.DrawBorder = False
        Me.tsMainDX.OptionsBar.DrawDragBorder = False
        Me.tsMainDX.OptionsBar.UseWholeRow = True
        Me.tsMainDX.StandaloneBarDockControl = Me.tsNotesContainer
        Me.tsMainDX.Text = "Tools"
        '
        'tsbViewNoteNew
        '
        Me.tsbViewNoteNew.Caption = "View Note"
        Me.tsbViewNoteNew.Id = 0
        Me.tsbViewNoteNew.ImageUri.Uri = "Find"
        Me.tsbViewNoteNew.Name = "tsbViewNoteNew"
        '
        'tsbNewNoteNew
        '
        Me.tsbNewNoteNew.Caption = "New Note"
        Me.tsbNewNoteNew.Id = 1
        Me.tsbNewNoteNew.ImageUri.Uri = "AddItem"
        Me.tsbNewNoteNew.Name = "tsbNewNoteNew"
        '
        'tsbEditNoteNew
        '
        Me.tsbEditNoteNew.Caption = "Edit Note"
        Me.tsbEditNoteNew.Id = 2
        Me.tsbEditNoteNew.ImageUri.Uri = "Edit"
        Me.tsbEditNoteNew.Name = "tsbEditNoteNew"
        '
        'tsbDeleteNoteNew
        '
        Me.tsbDeleteNoteNew.Caption = "Delete Note"
        Me.tsbDeleteNoteNew.Id = 3
        Me.tsbDeleteNoteNew.ImageUri.Uri = "Delete"
        Me.tsbDeleteNoteNew.Name = "tsbDeleteNoteNew"
        '
        'bmnuSteps
        '
        Me.bmnuSteps.BarName = "steps"
        Me.bmnuSteps.DockCol = 0
        Me.bmnuSteps.DockRow = 0
        Me.bmnuSteps.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.bmnuSteps.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAddStep), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiInsertStep), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiRemoveStep), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiReset)})
        Me.bmnuSteps.OptionsBar.AllowQuickCustomization = False
        Me.bmnuSteps.OptionsBar.DisableClose = True
        Me.bmnuSteps.OptionsBar.DisableCustomization = True
        Me.bmnuSteps.OptionsBar.DrawBorder = False
        Me.bmnuSteps.OptionsBar.DrawDragBorder = False
        Me.bmnuSteps.OptionsBar.UseWholeRow = True
        Me.bmnuSteps.StandaloneBarDockControl = Me.stepMenu
        Me.bmnuSteps.Text = "steps"
        '
        'bbiAddStep
        '
        Me.bbiAddStep.Caption = "Add Step"
        Me.bbiAddStep.Id = 4
        Me.bbiAddStep.ImageUri.Uri = "Additem"
        Me.bbiAddStep.Name = "bbiAddStep"
        '
        'bbiInsertStep
        '
        Me.bbiInsertStep.Caption = "Insert Step"
        Me.bbiInsertStep.Id = 7
        Me.bbiInsertStep.ImageUri.Uri = "Zoom2"
        Me.bbiInsertStep.Name = "bbiInsertStep"
        '
        'bbiRemoveStep
        '
        Me.bbiRemoveStep.Caption = "Remove Item"
        Me.bbiRemoveStep.Id = 5
        Me.bbiRemoveStep.ImageUri.Uri = "Delete"
        Me.bbiRemoveStep.Name = "bbiRemoveStep"
        '
        'bbiReset
        '
        Me.bbiReset.Caption = "Reset"
        Me.bbiReset.Id = 6
        Me.bbiReset.ImageUri.Uri = "Reset"
        Me.bbiReset.Name = "bbiReset"
        '
        'stepMenu
        '
        Me.stepMenu.CausesValidation = False
        Me.stepMenu.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.stepMenu.Location = New System.Drawing.Point(0, 275)
        Me.stepMenu.Name = "stepMenu"
        Me.stepMenu.Size = New System.Drawing.Size(609, 31)
        Me.stepMenu.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(637, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 568)
        Me.barDockControlBottom.Size = New System.Drawing.Size(637, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 568)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(637, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 568)
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 356)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "Notes:"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.stepMenu)
        Me.Panel2.Controls.Add(Me.dgSteps)
        Me.Panel2.Location = New System.Drawing.Point(10, 30)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(611, 308)
        Me.Panel2.TabIndex = 82
        '
        'frmArcActions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 568)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblActionDate)
        Me.Controls.Add(Me.dtpActionDate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dtpFeePostingDate)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmArcActions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pending Steps"
        CType(Me.dgSteps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuSteps.ResumeLayout(False)
        CType(Me.gvSteps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFeePostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFeePostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFeePostingDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpActionDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpActionDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpActionDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgSteps As ControlsLib.BMDataGridView
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnContinue As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents colFeeInclude As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colFeeAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeeDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeeType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeeFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dtpFeePostingDate As ControlsLib.BMDatePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblActionDate As System.Windows.Forms.Label
    Friend WithEvents dtpActionDate As ControlsLib.BMDatePicker
    Friend WithEvents Panel1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dgNotes As ControlsLib.DJDataGridView
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNote As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAuthor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents tsMainDX As DevExpress.XtraBars.Bar
    Friend WithEvents tsbViewNoteNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbNewNoteNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditNoteNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteNoteNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsNotesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents gvSteps As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmnuSteps As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InsertStepToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveStepToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bmnuSteps As DevExpress.XtraBars.Bar
    Friend WithEvents bbiAddStep As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiRemoveStep As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents stepMenu As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents bbiReset As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbAddStep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bbiInsertStep As DevExpress.XtraBars.BarButtonItem

End Class
