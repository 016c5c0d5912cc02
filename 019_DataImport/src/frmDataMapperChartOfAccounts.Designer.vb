<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDataMapperChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDataMapperChartOfAccounts))
        Me.txtExcelPath = New ControlsLib.DJTextBox()
        Me.btnBrowse = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.btnEvaluate = New ControlsLib.DJButton()
        Me.dgExcelSource = New ControlsLib.DJWindowsDataGridView()
        Me.ColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgDestination = New ControlsLib.DJWindowsDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Required = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colUnique = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Transform = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Filler = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlLines = New System.Windows.Forms.Panel()
        Me.cmLines = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniDeleteSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniClearAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnTest = New ControlsLib.DJButton()
        Me.btnRunImport = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.chkIncludesHeader = New ControlsLib.TGCheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ndHeaderRow = New ControlsLib.DJNumericUpDown()
        Me.ndFirstDataRow = New ControlsLib.DJNumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkImportAll = New ControlsLib.TGCheckBox()
        Me.chkImportSpecific = New ControlsLib.TGCheckBox()
        Me.ndStartingRow = New ControlsLib.DJNumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ndEndingRow = New ControlsLib.DJNumericUpDown()
        Me.txtProcessName = New ControlsLib.DJTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.imgLocks = New System.Windows.Forms.ImageList(Me.components)
        Me.ndIgnoreLast = New ControlsLib.DJNumericUpDown()
        Me.chkIgnoreLastRows = New ControlsLib.TGCheckBox()
        Me.Button1 = New ControlsLib.DJButton()
        Me.rdoInsertAny = New System.Windows.Forms.RadioButton()
        Me.rdoInsertOnly = New System.Windows.Forms.RadioButton()
        Me.rdoAllowUpdate = New System.Windows.Forms.RadioButton()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarMain = New DevExpress.XtraBars.Bar()
        Me.bbiFile = New DevExpress.XtraBars.BarButtonItem()
        Me.pumFile = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bbiNew = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiOpen = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSave = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiExit = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.beProgress = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.sbMainDX = New DevExpress.XtraBars.BarStaticItem()
        Me.sbMain1 = New DevExpress.XtraEditors.LabelControl()
        Me.pbMain = New DevExpress.XtraEditors.ProgressBarControl()
        CType(Me.txtExcelPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBrowse, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.ndIgnoreLast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndIgnoreLast.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIgnoreLastRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIgnoreLastRows.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pumFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMain.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtExcelPath
        '
        Me.txtExcelPath.AcceptsReturn = False
        Me.txtExcelPath.AutoCompleteCustomSource = Nothing
        Me.txtExcelPath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtExcelPath.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtExcelPath.Enabled = False
        Me.txtExcelPath.Location = New System.Drawing.Point(12, 87)
        Me.txtExcelPath.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtExcelPath.Name = "txtExcelPath"
        Me.txtExcelPath.PasswordChar = ""
        Me.txtExcelPath.ShortCutsEnabled = False
        Me.txtExcelPath.Size = New System.Drawing.Size(369, 20)
        Me.txtExcelPath.TabIndex = 0
        Me.txtExcelPath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnBrowse
        '
        Me.btnBrowse.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Appearance.Options.UseFont = True
        Me.btnBrowse.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.Enabled = False
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.ImageKey = ""
        Me.btnBrowse.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnBrowse.Location = New System.Drawing.Point(387, 87)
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
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(11, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "File To Import"
        '
        'btnEvaluate
        '
        Me.btnEvaluate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEvaluate.Enabled = False
        Me.btnEvaluate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEvaluate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEvaluate.ImageKey = ""
        Me.btnEvaluate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnEvaluate.Location = New System.Drawing.Point(11, 202)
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
        Me.dgExcelSource.Size = New System.Drawing.Size(213, 286)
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
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Source (Excel) Data"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(486, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Destination System Data"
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
        Me.dgDestination.Size = New System.Drawing.Size(288, 286)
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
        Me.pnlLines.Location = New System.Drawing.Point(3, 244)
        Me.pnlLines.Name = "pnlLines"
        Me.pnlLines.Size = New System.Drawing.Size(786, 331)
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
        Me.btnTest.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnTest.Location = New System.Drawing.Point(476, 594)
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
        Me.btnRunImport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnRunImport.Location = New System.Drawing.Point(562, 594)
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
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(643, 594)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(86, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Save && Close"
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
        Me.chkIncludesHeader.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludesHeader.Properties.Caption = "Includes Header Row"
        Me.chkIncludesHeader.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludesHeader.Size = New System.Drawing.Size(135, 19)
        Me.chkIncludesHeader.TabIndex = 13
        Me.chkIncludesHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludesHeader.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(19, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Header Row:"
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
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(19, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "First Data Row:"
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
        Me.chkImportAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkImportAll.Properties.Caption = "Import All Rows"
        Me.chkImportAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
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
        Me.chkImportSpecific.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkImportSpecific.Properties.Caption = "Import Specific Rows"
        Me.chkImportSpecific.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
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
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(248, 146)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Starting Row:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(249, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Ending Row:"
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
        Me.txtProcessName.Properties.ReadOnly = True
        Me.txtProcessName.ShortCutsEnabled = False
        Me.txtProcessName.Size = New System.Drawing.Size(367, 20)
        Me.txtProcessName.TabIndex = 27
        Me.txtProcessName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(8, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 13)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "Import Process Name"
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
        'ndIgnoreLast
        '
        Me.ndIgnoreLast.DecimalPlaces = 0
        Me.ndIgnoreLast.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndIgnoreLast.Enabled = False
        Me.ndIgnoreLast.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndIgnoreLast.Location = New System.Drawing.Point(135, 170)
        Me.ndIgnoreLast.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndIgnoreLast.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndIgnoreLast.Name = "ndIgnoreLast"
        Me.ndIgnoreLast.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndIgnoreLast.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndIgnoreLast.Size = New System.Drawing.Size(49, 20)
        Me.ndIgnoreLast.TabIndex = 31
        Me.ndIgnoreLast.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndIgnoreLast.ThousandsSeparator = ","
        '
        'chkIgnoreLastRows
        '
        Me.chkIgnoreLastRows.AutoCheck = False
        Me.chkIgnoreLastRows.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIgnoreLastRows.Enabled = False
        Me.chkIgnoreLastRows.Location = New System.Drawing.Point(22, 171)
        Me.chkIgnoreLastRows.Name = "chkIgnoreLastRows"
        Me.chkIgnoreLastRows.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoreLastRows.Properties.Appearance.Options.UseBackColor = True
        Me.chkIgnoreLastRows.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIgnoreLastRows.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIgnoreLastRows.Properties.Caption = "Ignore Last Rows:"
        Me.chkIgnoreLastRows.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIgnoreLastRows.Size = New System.Drawing.Size(117, 19)
        Me.chkIgnoreLastRows.TabIndex = 32
        Me.chkIgnoreLastRows.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIgnoreLastRows.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Enabled = False
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageKey = ""
        Me.Button1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.Button1.Location = New System.Drawing.Point(735, 594)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(54, 23)
        Me.Button1.TabIndex = 33
        Me.Button1.Text = "Close"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.Button1.UseVisualStyleBackColor = False
        '
        'rdoInsertAny
        '
        Me.rdoInsertAny.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoInsertAny.AutoSize = True
        Me.rdoInsertAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoInsertAny.Enabled = False
        Me.rdoInsertAny.Location = New System.Drawing.Point(489, 84)
        Me.rdoInsertAny.Name = "rdoInsertAny"
        Me.rdoInsertAny.Size = New System.Drawing.Size(175, 17)
        Me.rdoInsertAny.TabIndex = 37
        Me.rdoInsertAny.Text = "Allow Process to Insert All Data"
        Me.rdoInsertAny.UseVisualStyleBackColor = False
        '
        'rdoInsertOnly
        '
        Me.rdoInsertOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoInsertOnly.AutoSize = True
        Me.rdoInsertOnly.BackColor = System.Drawing.Color.Transparent
        Me.rdoInsertOnly.Enabled = False
        Me.rdoInsertOnly.Location = New System.Drawing.Point(489, 67)
        Me.rdoInsertOnly.Name = "rdoInsertOnly"
        Me.rdoInsertOnly.Size = New System.Drawing.Size(208, 17)
        Me.rdoInsertOnly.TabIndex = 36
        Me.rdoInsertOnly.Text = "Allow Process to only Insert New Data"
        Me.rdoInsertOnly.UseVisualStyleBackColor = False
        '
        'rdoAllowUpdate
        '
        Me.rdoAllowUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoAllowUpdate.AutoSize = True
        Me.rdoAllowUpdate.BackColor = System.Drawing.Color.Transparent
        Me.rdoAllowUpdate.Checked = True
        Me.rdoAllowUpdate.Enabled = False
        Me.rdoAllowUpdate.Location = New System.Drawing.Point(491, 49)
        Me.rdoAllowUpdate.Name = "rdoAllowUpdate"
        Me.rdoAllowUpdate.Size = New System.Drawing.Size(207, 17)
        Me.rdoAllowUpdate.TabIndex = 35
        Me.rdoAllowUpdate.TabStop = True
        Me.rdoAllowUpdate.Text = "Allow Process to Update Existing Data"
        Me.rdoAllowUpdate.UseVisualStyleBackColor = False
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BarMain})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiFile, Me.bbiNew, Me.bbiOpen, Me.bbiSave, Me.bbiExit, Me.beProgress, Me.sbMainDX})
        Me.BarManager1.MainMenu = Me.BarMain
        Me.BarManager1.MaxItemId = 7
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1})
        '
        'BarMain
        '
        Me.BarMain.BarName = "Main menu"
        Me.BarMain.DockCol = 0
        Me.BarMain.DockRow = 0
        Me.BarMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.BarMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiFile)})
        Me.BarMain.OptionsBar.AllowQuickCustomization = False
        Me.BarMain.OptionsBar.DisableCustomization = True
        Me.BarMain.OptionsBar.DrawDragBorder = False
        Me.BarMain.OptionsBar.MultiLine = True
        Me.BarMain.OptionsBar.UseWholeRow = True
        Me.BarMain.Text = "Main menu"
        '
        'bbiFile
        '
        Me.bbiFile.ActAsDropDown = True
        Me.bbiFile.AllowDrawArrow = False
        Me.bbiFile.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.bbiFile.Caption = "File"
        Me.bbiFile.DropDownControl = Me.pumFile
        Me.bbiFile.Id = 0
        Me.bbiFile.Name = "bbiFile"
        '
        'pumFile
        '
        Me.pumFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNew), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiOpen), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSave), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiExit)})
        Me.pumFile.Manager = Me.BarManager1
        Me.pumFile.Name = "pumFile"
        '
        'bbiNew
        '
        Me.bbiNew.Caption = "New"
        Me.bbiNew.Id = 1
        Me.bbiNew.Name = "bbiNew"
        '
        'bbiOpen
        '
        Me.bbiOpen.Caption = "Open"
        Me.bbiOpen.Id = 2
        Me.bbiOpen.Name = "bbiOpen"
        '
        'bbiSave
        '
        Me.bbiSave.Caption = "Save"
        Me.bbiSave.Id = 3
        Me.bbiSave.Name = "bbiSave"
        '
        'bbiExit
        '
        Me.bbiExit.Caption = "Exit"
        Me.bbiExit.Id = 4
        Me.bbiExit.Name = "bbiExit"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(792, 22)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 629)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(792, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 22)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 607)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(792, 22)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 607)
        '
        'beProgress
        '
        Me.beProgress.Caption = "Status"
        Me.beProgress.Edit = Me.RepositoryItemProgressBar1
        Me.beProgress.Id = 5
        Me.beProgress.Name = "beProgress"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'sbMainDX
        '
        Me.sbMainDX.Caption = "Status"
        Me.sbMainDX.Id = 6
        Me.sbMainDX.Name = "sbMainDX"
        '
        'sbMain1
        '
        Me.sbMain1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbMain1.AutoEllipsis = True
        Me.sbMain1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.sbMain1.Location = New System.Drawing.Point(128, 599)
        Me.sbMain1.Name = "sbMain1"
        Me.sbMain1.Size = New System.Drawing.Size(342, 13)
        Me.sbMain1.TabIndex = 47
        Me.sbMain1.Visible = False
        '
        'pbMain
        '
        Me.pbMain.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbMain.Location = New System.Drawing.Point(7, 597)
        Me.pbMain.MenuManager = Me.BarManager1
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(115, 18)
        Me.pbMain.TabIndex = 46
        Me.pbMain.Visible = False
        '
        'frmDataMapperChartOfAccounts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(792, 629)
        Me.Controls.Add(Me.sbMain1)
        Me.Controls.Add(Me.pbMain)
        Me.Controls.Add(Me.rdoInsertAny)
        Me.Controls.Add(Me.rdoInsertOnly)
        Me.Controls.Add(Me.rdoAllowUpdate)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ndIgnoreLast)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtProcessName)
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
        Me.Controls.Add(Me.btnEvaluate)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnRunImport)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtExcelPath)
        Me.Controls.Add(Me.chkIgnoreLastRows)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDataMapperChartOfAccounts"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Chart of Accounts Data Import Configuration"
        CType(Me.txtExcelPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBrowse, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.ndIgnoreLast.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndIgnoreLast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIgnoreLastRows.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIgnoreLastRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pumFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMain.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtExcelPath As ControlsLib.DJTextBox
    Friend WithEvents btnBrowse As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnEvaluate As ControlsLib.DJButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlLines As System.Windows.Forms.Panel
    Friend WithEvents btnTest As ControlsLib.DJButton
    Friend WithEvents btnRunImport As ControlsLib.DJButton
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Required As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colUnique As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Transform As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Filler As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents chkIncludesHeader As ControlsLib.TGCheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ndHeaderRow As ControlsLib.DJNumericUpDown
    Friend WithEvents ndFirstDataRow As ControlsLib.DJNumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkImportAll As ControlsLib.TGCheckBox
    Friend WithEvents chkImportSpecific As ControlsLib.TGCheckBox
    Friend WithEvents ndStartingRow As ControlsLib.DJNumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ndEndingRow As ControlsLib.DJNumericUpDown
    Friend WithEvents txtProcessName As ControlsLib.DJTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmLines As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniDeleteSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniClearAll As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents imgLocks As System.Windows.Forms.ImageList
    Friend WithEvents ndIgnoreLast As ControlsLib.DJNumericUpDown
    Friend WithEvents chkIgnoreLastRows As ControlsLib.TGCheckBox
    Friend WithEvents Button1 As ControlsLib.DJButton
    Friend WithEvents rdoInsertAny As System.Windows.Forms.RadioButton
    Friend WithEvents rdoInsertOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAllowUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents BarMain As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents dgExcelSource As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgDestination As ControlsLib.DJWindowsDataGridView
    Friend WithEvents bbiFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pumFile As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bbiNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiOpen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiExit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sbMainDX As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents beProgress As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents sbMain1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pbMain As DevExpress.XtraEditors.ProgressBarControl
End Class
