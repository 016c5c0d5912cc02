Partial Class frmDataMapperStandard
    Inherits DevExpress.XtraEditors.XtraForm

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataMapperStandard))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.txtExcelPath = New ControlsLib.DJTextBox
        Me.btnBrowse = New ControlsLib.DJButton
        Me.Label1 = New ControlsLib.DJLabel
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.cmbImporttype = New ControlsLib.BMComboBox
        Me.Label2 = New ControlsLib.DJLabel
        Me.btnEvaluate = New ControlsLib.DJButton
        Me.dgExcelSource = New ControlsLib.DJWindowsDataGridView
        Me.ColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label3 = New ControlsLib.DJLabel
        Me.Label4 = New ControlsLib.DJLabel
        Me.dgDestination = New ControlsLib.DJWindowsDataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Required = New System.Windows.Forms.DataGridViewImageColumn
        Me.colUnique = New System.Windows.Forms.DataGridViewImageColumn
        Me.Transform = New System.Windows.Forms.DataGridViewImageColumn
        Me.Filler = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pnlLines = New System.Windows.Forms.Panel
        Me.cmLines = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniDeleteSelected = New System.Windows.Forms.ToolStripMenuItem
        Me.mniClearAll = New System.Windows.Forms.ToolStripMenuItem
        Me.btnTest = New ControlsLib.DJButton
        Me.btnRunImport = New ControlsLib.DJButton
        Me.btnClose = New ControlsLib.DJButton
        Me.chkIncludesHeader = New ControlsLib.TGCheckBox
        Me.Label5 = New ControlsLib.DJLabel
        Me.ndHeaderRow = New ControlsLib.DJNumericUpDown
        Me.ndFirstDataRow = New ControlsLib.DJNumericUpDown
        Me.Label6 = New ControlsLib.DJLabel
        Me.chkImportAll = New ControlsLib.TGCheckBox
        Me.chkImportSpecific = New ControlsLib.TGCheckBox
        Me.ndStartingRow = New ControlsLib.DJNumericUpDown
        Me.Label7 = New ControlsLib.DJLabel
        Me.Label8 = New ControlsLib.DJLabel
        Me.ndEndingRow = New ControlsLib.DJNumericUpDown
        Me.rdoAllowUpdate = New System.Windows.Forms.RadioButton
        Me.rdoInsertOnly = New System.Windows.Forms.RadioButton
        Me.txtProcessName = New ControlsLib.DJTextBox
        Me.Label9 = New ControlsLib.DJLabel
        Me.rdoInsertAny = New System.Windows.Forms.RadioButton
        Me.tmrSTatus = New System.Windows.Forms.Timer(Me.components)
        Me.lblBudgetClient = New ControlsLib.DJLabel
        Me.cmbClients = New ControlsLib.BMComboBox
        Me.lblBudgYear = New ControlsLib.DJLabel
        Me.nudBudgYear = New ControlsLib.DJNumericUpDown
        Me.lblBudgName = New ControlsLib.DJLabel
        Me.txtBudgName = New ControlsLib.DJTextBox
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bbiNew = New DevExpress.XtraBars.BarButtonItem
        Me.bbiOpen = New DevExpress.XtraBars.BarButtonItem
        Me.bbiSave = New DevExpress.XtraBars.BarButtonItem
        Me.bbiExit = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem
        Me.pbMain = New DevExpress.XtraEditors.ProgressBarControl
        Me.sbMain1 = New DevExpress.XtraEditors.LabelControl
        Me.imgLocks = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExcelPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBrowse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbImporttype, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbImporttype.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEvaluate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgExcelSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDestination, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLines.SuspendLayout()
        Me.cmLines.SuspendLayout()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRunImport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludesHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludesHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndHeaderRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndHeaderRow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndFirstDataRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndFirstDataRow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportSpecific, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportSpecific.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndStartingRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndStartingRow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndEndingRow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndEndingRow.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBudgYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBudgYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBudgName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMain.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'txtExcelPath
        '
        Me.txtExcelPath.AcceptsReturn = False
        Me.txtExcelPath.AutoCompleteCustomSource = Nothing
        Me.txtExcelPath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtExcelPath.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtExcelPath.Enabled = False
        Me.txtExcelPath.Location = New System.Drawing.Point(11, 86)
        Me.txtExcelPath.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtExcelPath.Name = "txtExcelPath"
        Me.txtExcelPath.PasswordChar = ""
        Me.txtExcelPath.ShortCutsEnabled = False
        Me.txtExcelPath.Size = New System.Drawing.Size(367, 20)
        Me.txtExcelPath.TabIndex = 0
        Me.txtExcelPath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnBrowse
        '
        Me.btnBrowse.Appearance.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Appearance.Options.UseFont = True
        Me.btnBrowse.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.Enabled = False
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.ImageKey = ""
        Me.btnBrowse.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnBrowse.Location = New System.Drawing.Point(384, 86)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 20)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBrowse.TextAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.btnBrowse.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(11, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "File To Import"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbImporttype
        '
        Me.cmbImporttype.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbImporttype.AutoCompleteCustomSource = CType(resources.GetObject("cmbImporttype.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cmbImporttype.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbImporttype.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbImporttype.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbImporttype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbImporttype.DropDownWidth = 0
        Me.cmbImporttype.DroppedDown = False
        Me.cmbImporttype.Enabled = False
        Me.cmbImporttype.FormattingEnabled = False
        Me.cmbImporttype.Location = New System.Drawing.Point(443, 46)
        Me.cmbImporttype.MaxDropDownItems = 7
        Me.cmbImporttype.Name = "cmbImporttype"
        Me.cmbImporttype.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbImporttype.Size = New System.Drawing.Size(346, 20)
        Me.cmbImporttype.Sorted = False
        Me.cmbImporttype.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(440, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Import Type"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEvaluate
        '
        Me.btnEvaluate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEvaluate.Enabled = False
        Me.btnEvaluate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEvaluate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEvaluate.ImageKey = ""
        Me.btnEvaluate.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnEvaluate.Location = New System.Drawing.Point(12, 177)
        Me.btnEvaluate.Name = "btnEvaluate"
        Me.btnEvaluate.Size = New System.Drawing.Size(136, 23)
        Me.btnEvaluate.TabIndex = 5
        Me.btnEvaluate.Text = "Evaluate Data File"
        Me.btnEvaluate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEvaluate.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEvaluate.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnEvaluate.UseVisualStyleBackColor = False
        '
        'dgExcelSource
        '
        Me.dgExcelSource.AllowDrop = True
        Me.dgExcelSource.AllowUserToAddRows = False
        Me.dgExcelSource.AllowUserToDeleteRows = False
        Me.dgExcelSource.AllowUserToOrderColumns = True
        Me.dgExcelSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgExcelSource.BackgroundColor = System.Drawing.Color.White
        Me.dgExcelSource.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgExcelSource.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgExcelSource.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgExcelSource.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgExcelSource.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnName})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgExcelSource.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgExcelSource.Enabled = False
        Me.dgExcelSource.EnableHeadersVisualStyles = False
        Me.dgExcelSource.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgExcelSource.Location = New System.Drawing.Point(15, 22)
        Me.dgExcelSource.MultiSelect = False
        Me.dgExcelSource.Name = "dgExcelSource"
        Me.dgExcelSource.RowHeadersVisible = False
        Me.dgExcelSource.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgExcelSource.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgExcelSource.Size = New System.Drawing.Size(213, 353)
        Me.dgExcelSource.TabIndex = 6
        '
        'ColumnName
        '
        Me.ColumnName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnName.HeaderText = "ColumnName"
        Me.ColumnName.Name = "ColumnName"
        Me.ColumnName.ReadOnly = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Source (Excel) Data"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(486, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Destination System Data"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgDestination
        '
        Me.dgDestination.AllowDrop = True
        Me.dgDestination.AllowUserToAddRows = False
        Me.dgDestination.AllowUserToDeleteRows = False
        Me.dgDestination.AllowUserToOrderColumns = True
        Me.dgDestination.AllowUserToResizeRows = False
        Me.dgDestination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDestination.BackgroundColor = System.Drawing.Color.White
        Me.dgDestination.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgDestination.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDestination.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgDestination.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDestination.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.Required, Me.colUnique, Me.Transform, Me.Filler})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDestination.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgDestination.Enabled = False
        Me.dgDestination.EnableHeadersVisualStyles = False
        Me.dgDestination.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgDestination.Location = New System.Drawing.Point(489, 22)
        Me.dgDestination.MultiSelect = False
        Me.dgDestination.Name = "dgDestination"
        Me.dgDestination.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgDestination.RowHeadersVisible = False
        Me.dgDestination.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgDestination.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDestination.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDestination.ShowCellErrors = False
        Me.dgDestination.ShowEditingIcon = False
        Me.dgDestination.ShowRowErrors = False
        Me.dgDestination.Size = New System.Drawing.Size(288, 353)
        Me.dgDestination.TabIndex = 8
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "ColumnName"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 140
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Data Type"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 80
        '
        'Required
        '
        Me.Required.HeaderText = ""
        Me.Required.MinimumWidth = 20
        Me.Required.Name = "Required"
        Me.Required.Width = 20
        '
        'colUnique
        '
        Me.colUnique.HeaderText = ""
        Me.colUnique.MinimumWidth = 20
        Me.colUnique.Name = "colUnique"
        Me.colUnique.Width = 20
        '
        'Transform
        '
        Me.Transform.HeaderText = ""
        Me.Transform.MinimumWidth = 20
        Me.Transform.Name = "Transform"
        Me.Transform.Width = 20
        '
        'Filler
        '
        Me.Filler.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Filler.HeaderText = ""
        Me.Filler.Name = "Filler"
        '
        'pnlLines
        '
        Me.pnlLines.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLines.BackColor = System.Drawing.Color.Transparent
        Me.pnlLines.ContextMenuStrip = Me.cmLines
        Me.pnlLines.Controls.Add(Me.Label3)
        Me.pnlLines.Controls.Add(Me.Label4)
        Me.pnlLines.Controls.Add(Me.dgExcelSource)
        Me.pnlLines.Controls.Add(Me.dgDestination)
        Me.pnlLines.Location = New System.Drawing.Point(3, 205)
        Me.pnlLines.Name = "pnlLines"
        Me.pnlLines.Size = New System.Drawing.Size(786, 388)
        Me.pnlLines.TabIndex = 10
        '
        'cmLines
        '
        Me.cmLines.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniDeleteSelected, Me.mniClearAll})
        Me.cmLines.Name = "cmLines"
        Me.cmLines.Size = New System.Drawing.Size(180, 48)
        '
        'mniDeleteSelected
        '
        Me.mniDeleteSelected.Name = "mniDeleteSelected"
        Me.mniDeleteSelected.Size = New System.Drawing.Size(179, 22)
        Me.mniDeleteSelected.Text = "Delete Selected Link"
        '
        'mniClearAll
        '
        Me.mniClearAll.Name = "mniClearAll"
        Me.mniClearAll.Size = New System.Drawing.Size(179, 22)
        Me.mniClearAll.Text = "Clear All Links"
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTest.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.Enabled = False
        Me.btnTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.ImageKey = ""
        Me.btnTest.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnTest.Location = New System.Drawing.Point(566, 599)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(80, 23)
        Me.btnTest.TabIndex = 10
        Me.btnTest.Text = "Test Import"
        Me.btnTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnTest.UseVisualStyleBackColor = False
        '
        'btnRunImport
        '
        Me.btnRunImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunImport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRunImport.Enabled = False
        Me.btnRunImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRunImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRunImport.ImageKey = ""
        Me.btnRunImport.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnRunImport.Location = New System.Drawing.Point(652, 599)
        Me.btnRunImport.Name = "btnRunImport"
        Me.btnRunImport.Size = New System.Drawing.Size(75, 23)
        Me.btnRunImport.TabIndex = 11
        Me.btnRunImport.Text = "Run Import"
        Me.btnRunImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRunImport.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRunImport.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnRunImport.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Enabled = False
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(733, 599)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(56, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'chkIncludesHeader
        '
        Me.chkIncludesHeader.AutoCheck = False
        Me.chkIncludesHeader.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludesHeader.EditValue = True
        Me.chkIncludesHeader.Enabled = False
        Me.chkIncludesHeader.Location = New System.Drawing.Point(18, 109)
        Me.chkIncludesHeader.Name = "chkIncludesHeader"
        Me.chkIncludesHeader.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludesHeader.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludesHeader.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludesHeader.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkIncludesHeader.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludesHeader.Properties.AutoHeight = False
        Me.chkIncludesHeader.Properties.Caption = "Includes Header Row"
        Me.chkIncludesHeader.Size = New System.Drawing.Size(135, 19)
        Me.chkIncludesHeader.TabIndex = 13
        Me.chkIncludesHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludesHeader.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(19, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Header Row:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ndHeaderRow
        '
        Me.ndHeaderRow.DecimalPlaces = 0
        Me.ndHeaderRow.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndHeaderRow.Enabled = False
        Me.ndHeaderRow.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndHeaderRow.Location = New System.Drawing.Point(135, 128)
        Me.ndHeaderRow.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndHeaderRow.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndHeaderRow.Name = "ndHeaderRow"
        Me.ndHeaderRow.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndHeaderRow.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndHeaderRow.Size = New System.Drawing.Size(49, 20)
        Me.ndHeaderRow.TabIndex = 16
        Me.ndHeaderRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndHeaderRow.ThousandsSeparator = ","
        '
        'ndFirstDataRow
        '
        Me.ndFirstDataRow.DecimalPlaces = 0
        Me.ndFirstDataRow.EditValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.ndFirstDataRow.Enabled = False
        Me.ndFirstDataRow.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndFirstDataRow.Location = New System.Drawing.Point(135, 149)
        Me.ndFirstDataRow.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndFirstDataRow.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndFirstDataRow.Name = "ndFirstDataRow"
        Me.ndFirstDataRow.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndFirstDataRow.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndFirstDataRow.Size = New System.Drawing.Size(49, 20)
        Me.ndFirstDataRow.TabIndex = 18
        Me.ndFirstDataRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndFirstDataRow.ThousandsSeparator = ","
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(19, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "First Data Row:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkImportAll
        '
        Me.chkImportAll.AutoCheck = False
        Me.chkImportAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkImportAll.EditValue = True
        Me.chkImportAll.Location = New System.Drawing.Point(252, 109)
        Me.chkImportAll.Name = "chkImportAll"
        Me.chkImportAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkImportAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkImportAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkImportAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkImportAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkImportAll.Properties.AutoHeight = False
        Me.chkImportAll.Properties.Caption = "Import All Rows"
        Me.chkImportAll.Size = New System.Drawing.Size(107, 19)
        Me.chkImportAll.TabIndex = 19
        Me.chkImportAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkImportAll.UseVisualStyleBackColor = False
        '
        'chkImportSpecific
        '
        Me.chkImportSpecific.AutoCheck = False
        Me.chkImportSpecific.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkImportSpecific.Location = New System.Drawing.Point(252, 126)
        Me.chkImportSpecific.Name = "chkImportSpecific"
        Me.chkImportSpecific.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkImportSpecific.Properties.Appearance.Options.UseBackColor = True
        Me.chkImportSpecific.Properties.Appearance.Options.UseTextOptions = True
        Me.chkImportSpecific.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkImportSpecific.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkImportSpecific.Properties.AutoHeight = False
        Me.chkImportSpecific.Properties.Caption = "Import Specific Rows"
        Me.chkImportSpecific.Size = New System.Drawing.Size(133, 19)
        Me.chkImportSpecific.TabIndex = 20
        Me.chkImportSpecific.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkImportSpecific.UseVisualStyleBackColor = False
        '
        'ndStartingRow
        '
        Me.ndStartingRow.DecimalPlaces = 0
        Me.ndStartingRow.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndStartingRow.Enabled = False
        Me.ndStartingRow.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndStartingRow.Location = New System.Drawing.Point(325, 143)
        Me.ndStartingRow.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndStartingRow.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndStartingRow.Name = "ndStartingRow"
        Me.ndStartingRow.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndStartingRow.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndStartingRow.Size = New System.Drawing.Size(61, 20)
        Me.ndStartingRow.TabIndex = 21
        Me.ndStartingRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndStartingRow.ThousandsSeparator = ","
        '
        'Label7
        '
        Me.Label7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(248, 146)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Starting Row:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(249, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Ending Row:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ndEndingRow
        '
        Me.ndEndingRow.DecimalPlaces = 0
        Me.ndEndingRow.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndEndingRow.Enabled = False
        Me.ndEndingRow.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndEndingRow.Location = New System.Drawing.Point(325, 165)
        Me.ndEndingRow.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndEndingRow.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndEndingRow.Name = "ndEndingRow"
        Me.ndEndingRow.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndEndingRow.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndEndingRow.Size = New System.Drawing.Size(61, 20)
        Me.ndEndingRow.TabIndex = 23
        Me.ndEndingRow.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndEndingRow.ThousandsSeparator = ","
        '
        'rdoAllowUpdate
        '
        Me.rdoAllowUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoAllowUpdate.AutoSize = True
        Me.rdoAllowUpdate.BackColor = System.Drawing.Color.Transparent
        Me.rdoAllowUpdate.Checked = True
        Me.rdoAllowUpdate.Enabled = False
        Me.rdoAllowUpdate.Location = New System.Drawing.Point(452, 73)
        Me.rdoAllowUpdate.Name = "rdoAllowUpdate"
        Me.rdoAllowUpdate.Size = New System.Drawing.Size(207, 17)
        Me.rdoAllowUpdate.TabIndex = 25
        Me.rdoAllowUpdate.TabStop = True
        Me.rdoAllowUpdate.Text = "Allow Process to Update Existing Data"
        Me.rdoAllowUpdate.UseVisualStyleBackColor = False
        '
        'rdoInsertOnly
        '
        Me.rdoInsertOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoInsertOnly.AutoSize = True
        Me.rdoInsertOnly.BackColor = System.Drawing.Color.Transparent
        Me.rdoInsertOnly.Enabled = False
        Me.rdoInsertOnly.Location = New System.Drawing.Point(450, 91)
        Me.rdoInsertOnly.Name = "rdoInsertOnly"
        Me.rdoInsertOnly.Size = New System.Drawing.Size(208, 17)
        Me.rdoInsertOnly.TabIndex = 26
        Me.rdoInsertOnly.Text = "Allow Process to only Insert New Data"
        Me.rdoInsertOnly.UseVisualStyleBackColor = False
        '
        'txtProcessName
        '
        Me.txtProcessName.AcceptsReturn = False
        Me.txtProcessName.AutoCompleteCustomSource = Nothing
        Me.txtProcessName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProcessName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtProcessName.Enabled = False
        Me.txtProcessName.Location = New System.Drawing.Point(11, 47)
        Me.txtProcessName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProcessName.Name = "txtProcessName"
        Me.txtProcessName.PasswordChar = ""
        Me.txtProcessName.ShortCutsEnabled = False
        Me.txtProcessName.Size = New System.Drawing.Size(367, 20)
        Me.txtProcessName.TabIndex = 27
        Me.txtProcessName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(8, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Import Process Name"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rdoInsertAny
        '
        Me.rdoInsertAny.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoInsertAny.AutoSize = True
        Me.rdoInsertAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoInsertAny.Enabled = False
        Me.rdoInsertAny.Location = New System.Drawing.Point(450, 109)
        Me.rdoInsertAny.Name = "rdoInsertAny"
        Me.rdoInsertAny.Size = New System.Drawing.Size(175, 17)
        Me.rdoInsertAny.TabIndex = 30
        Me.rdoInsertAny.Text = "Allow Process to Insert All Data"
        Me.rdoInsertAny.UseVisualStyleBackColor = False
        '
        'tmrSTatus
        '
        '
        'lblBudgetClient
        '
        Me.lblBudgetClient.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBudgetClient.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblBudgetClient.Location = New System.Drawing.Point(441, 75)
        Me.lblBudgetClient.Name = "lblBudgetClient"
        Me.lblBudgetClient.Size = New System.Drawing.Size(27, 13)
        Me.lblBudgetClient.TabIndex = 34
        Me.lblBudgetClient.Text = "Client"
        Me.lblBudgetClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBudgetClient.Visible = False
        '
        'cmbClients
        '
        Me.cmbClients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbClients.AutoCompleteCustomSource = CType(resources.GetObject("cmbClients.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cmbClients.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbClients.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbClients.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClients.DropDownWidth = 0
        Me.cmbClients.DroppedDown = False
        Me.cmbClients.Enabled = False
        Me.cmbClients.FormattingEnabled = False
        Me.cmbClients.Location = New System.Drawing.Point(444, 90)
        Me.cmbClients.MaxDropDownItems = 7
        Me.cmbClients.Name = "cmbClients"
        Me.cmbClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbClients.Size = New System.Drawing.Size(346, 20)
        Me.cmbClients.Sorted = False
        Me.cmbClients.TabIndex = 33
        Me.cmbClients.Visible = False
        '
        'lblBudgYear
        '
        Me.lblBudgYear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBudgYear.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblBudgYear.Location = New System.Drawing.Point(442, 123)
        Me.lblBudgYear.Name = "lblBudgYear"
        Me.lblBudgYear.Size = New System.Drawing.Size(63, 13)
        Me.lblBudgYear.TabIndex = 36
        Me.lblBudgYear.Text = "Budget Year:"
        Me.lblBudgYear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBudgYear.Visible = False
        '
        'nudBudgYear
        '
        Me.nudBudgYear.DecimalPlaces = 0
        Me.nudBudgYear.EditValue = New Decimal(New Integer() {2012, 0, 0, 0})
        Me.nudBudgYear.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBudgYear.Location = New System.Drawing.Point(517, 119)
        Me.nudBudgYear.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudBudgYear.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBudgYear.Name = "nudBudgYear"
        Me.nudBudgYear.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudBudgYear.Properties.IsFloatValue = False
        Me.nudBudgYear.Properties.Mask.EditMask = "d"
        Me.nudBudgYear.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.nudBudgYear.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudBudgYear.Size = New System.Drawing.Size(58, 20)
        Me.nudBudgYear.TabIndex = 37
        Me.nudBudgYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudBudgYear.ThousandsSeparator = ""
        Me.nudBudgYear.Visible = False
        '
        'lblBudgName
        '
        Me.lblBudgName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBudgName.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblBudgName.Location = New System.Drawing.Point(442, 143)
        Me.lblBudgName.Name = "lblBudgName"
        Me.lblBudgName.Size = New System.Drawing.Size(64, 13)
        Me.lblBudgName.TabIndex = 38
        Me.lblBudgName.Text = "Budget Name"
        Me.lblBudgName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBudgName.Visible = False
        '
        'txtBudgName
        '
        Me.txtBudgName.AcceptsReturn = False
        Me.txtBudgName.AutoCompleteCustomSource = Nothing
        Me.txtBudgName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBudgName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBudgName.Enabled = False
        Me.txtBudgName.Location = New System.Drawing.Point(443, 161)
        Me.txtBudgName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBudgName.Name = "txtBudgName"
        Me.txtBudgName.PasswordChar = ""
        Me.txtBudgName.ShortCutsEnabled = False
        Me.txtBudgName.Size = New System.Drawing.Size(346, 20)
        Me.txtBudgName.TabIndex = 39
        Me.txtBudgName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBudgName.Visible = False
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarStaticItem1, Me.BarEditItem1, Me.bbiNew, Me.bbiOpen, Me.bbiSave, Me.bbiExit, Me.BarButtonItem5})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 7
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.FloatLocation = New System.Drawing.Point(95, 139)
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem5)})
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Custom 3"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.AccessibleName = "FileToolStripMenuItem"
        Me.BarButtonItem5.ActAsDropDown = True
        Me.BarButtonItem5.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem5.AllowDrawArrow = False
        Me.BarButtonItem5.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem5.Caption = "File"
        Me.BarButtonItem5.DropDownControl = Me.PopupMenu1
        Me.BarButtonItem5.Hint = Nothing
        Me.BarButtonItem5.Id = 6
        Me.BarButtonItem5.Name = "BarButtonItem5"
        Me.BarButtonItem5.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNew), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSave), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiExit, True)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'bbiNew
        '
        Me.bbiNew.AccessibleName = "mniNew"
        Me.bbiNew.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiNew.Caption = "New"
        Me.bbiNew.Hint = Nothing
        Me.bbiNew.Id = 0
        Me.bbiNew.Name = "bbiNew"
        Me.bbiNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiOpen
        '
        Me.bbiOpen.AccessibleName = "mniOpen"
        Me.bbiOpen.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiOpen.Caption = "Open"
        Me.bbiOpen.Hint = Nothing
        Me.bbiOpen.Id = 1
        Me.bbiOpen.Name = "bbiOpen"
        Me.bbiOpen.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiSave
        '
        Me.bbiSave.AccessibleName = "mniSave"
        Me.bbiSave.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiSave.Caption = "Save"
        Me.bbiSave.Hint = Nothing
        Me.bbiSave.Id = 2
        Me.bbiSave.Name = "bbiSave"
        Me.bbiSave.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiExit
        '
        Me.bbiExit.AccessibleName = "mniClose"
        Me.bbiExit.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiExit.Caption = "Exit"
        Me.bbiExit.Hint = Nothing
        Me.bbiExit.Id = 3
        Me.bbiExit.Name = "bbiExit"
        Me.bbiExit.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(792, 22)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 629)
        Me.barDockControlBottom.Size = New System.Drawing.Size(792, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 22)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 607)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(792, 22)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 607)
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.AccessibleName = "sbMain1"
        Me.BarStaticItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarStaticItem1.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.BarStaticItem1.Hint = Nothing
        Me.BarStaticItem1.Id = 4
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'BarEditItem1
        '
        Me.BarEditItem1.AccessibleName = "pbMain"
        Me.BarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarEditItem1.Edit = Me.RepositoryItemProgressBar1
        Me.BarEditItem1.EditValue = 0
        Me.BarEditItem1.Hint = Nothing
        Me.BarEditItem1.Id = 5
        Me.BarEditItem1.Name = "BarEditItem1"
        Me.BarEditItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarEditItem1.Size = New System.Drawing.Size(160, 0)
        '
        'pbMain
        '
        Me.pbMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbMain.Location = New System.Drawing.Point(11, 602)
        Me.pbMain.MenuManager = Me.BarManager1
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(115, 18)
        Me.pbMain.TabIndex = 44
        Me.pbMain.Visible = False
        '
        'sbMain1
        '
        Me.sbMain1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbMain1.AutoEllipsis = True
        Me.sbMain1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.sbMain1.Location = New System.Drawing.Point(132, 604)
        Me.sbMain1.Name = "sbMain1"
        Me.sbMain1.Size = New System.Drawing.Size(428, 13)
        Me.sbMain1.TabIndex = 45
        Me.sbMain1.Visible = False
        '
        'imgLocks
        '
        Me.imgLocks.ImageStream = CType(resources.GetObject("imgLocks.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLocks.Tag = "195, 217, 246"
        Me.imgLocks.TransparentColor = System.Drawing.Color.Magenta
        Me.imgLocks.Images.SetKeyName(0, "Lock.bmp")
        Me.imgLocks.Images.SetKeyName(1, "PrimaryKey.bmp")
        Me.imgLocks.Images.SetKeyName(2, "gear_32.bmp")
        '
        'frmDataMapperStandard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(792, 629)
        Me.Controls.Add(Me.sbMain1)
        Me.Controls.Add(Me.pbMain)
        Me.Controls.Add(Me.txtBudgName)
        Me.Controls.Add(Me.lblBudgName)
        Me.Controls.Add(Me.nudBudgYear)
        Me.Controls.Add(Me.lblBudgYear)
        Me.Controls.Add(Me.lblBudgetClient)
        Me.Controls.Add(Me.cmbClients)
        Me.Controls.Add(Me.rdoInsertAny)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtProcessName)
        Me.Controls.Add(Me.rdoInsertOnly)
        Me.Controls.Add(Me.rdoAllowUpdate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ndEndingRow)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ndStartingRow)
        Me.Controls.Add(Me.chkImportSpecific)
        Me.Controls.Add(Me.chkImportAll)
        Me.Controls.Add(Me.ndFirstDataRow)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ndHeaderRow)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkIncludesHeader)
        Me.Controls.Add(Me.pnlLines)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnRunImport)
        Me.Controls.Add(Me.btnEvaluate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbImporttype)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtExcelPath)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDataMapperStandard"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Data Import Configuration"
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExcelPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBrowse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbImporttype.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbImporttype, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEvaluate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgExcelSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDestination, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLines.ResumeLayout(False)
        Me.pnlLines.PerformLayout()
        Me.cmLines.ResumeLayout(False)
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRunImport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludesHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludesHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndHeaderRow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndHeaderRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndFirstDataRow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndFirstDataRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportSpecific.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportSpecific, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndStartingRow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndStartingRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndEndingRow.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndEndingRow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBudgYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBudgYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBudgName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMain.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
