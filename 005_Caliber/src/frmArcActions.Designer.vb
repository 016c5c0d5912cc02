<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArcActions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArcActions))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dgFees = New ControlsLib.DJDataGridView()
        Me.colFeeInclude = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFeeAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeeDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeeType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeeFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnContinue = New ControlsLib.DJButton()
        Me.dgDocuments = New ControlsLib.DJDataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgTemplates = New ControlsLib.DJDataGridView()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMainDX = New DevExpress.XtraBars.Bar()
        Me.tsbViewNoteNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbNewNoteNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditNoteNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteNoteNew = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.chkUncheckAllTempLetters = New ControlsLib.TGCheckBox()
        Me.chkCheckAllTempLetters = New ControlsLib.TGCheckBox()
        Me.chkUncheckAllDocs = New ControlsLib.TGCheckBox()
        Me.chkCheckAllDocs = New ControlsLib.TGCheckBox()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllTempLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllTempLetters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllTempLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllTempLetters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllDocs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllDocs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "DoubleRightArrowHS.bmp")
        '
        'dgFees
        '
        Me.dgFees.AllowGridPopupMenu = True
        Me.dgFees.AllowUserToAddRows = False
        Me.dgFees.AllowUserToDeleteRows = False
        Me.dgFees.AllowUserToEditRows = False
        Me.dgFees.AllowUserToOrderColumns = False
        Me.dgFees.AllowUserToResizeColumns = False
        Me.dgFees.AllowUserToResizeRows = False
        Me.dgFees.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgFees.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFees.AutoSelectFirstRow = True
        Me.dgFees.AutoSizeColumnsMode = Nothing
        Me.dgFees.BackGroundColor = System.Drawing.Color.Empty
        Me.dgFees.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgFees.Cells = Nothing
        Me.dgFees.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgFees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgFees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFeeInclude, Me.colFeeAmount, Me.colFeeDesc, Me.colFeeType, Me.colFeeFill})
        Me.dgFees.CurrentCell = Nothing
        Me.dgFees.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgFees.CustomDraw = False
        Me.dgFees.CustomSort = False
        Me.dgFees.DisableColumnChanging = False
        Me.dgFees.DisableReorder = False
        Me.dgFees.Location = New System.Drawing.Point(12, 23)
        Me.dgFees.MultiSelect = False
        Me.dgFees.Name = "dgFees"
        Me.dgFees.ReadOnly = False
        Me.dgFees.RowHeadersVisible = False
        Me.dgFees.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgFees.Rows = CType(resources.GetObject("dgFees.Rows"), System.Collections.ArrayList)
        Me.dgFees.RowsDefaultCellStyle = Nothing
        Me.dgFees.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgFees.SelectionMode = True
        Me.dgFees.ShowEditingIcon = False
        Me.dgFees.Size = New System.Drawing.Size(613, 83)
        Me.dgFees.TabIndex = 0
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
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 3
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(551, 586)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.Enabled = False
        Me.btnContinue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContinue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.ImageIndex = 4
        Me.btnContinue.ImageKey = ""
        Me.btnContinue.ImageList = Me.ImageList1
        Me.btnContinue.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnContinue.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnContinue.Location = New System.Drawing.Point(462, 586)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(83, 27)
        Me.btnContinue.TabIndex = 7
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'dgDocuments
        '
        Me.dgDocuments.AllowGridPopupMenu = True
        Me.dgDocuments.AllowUserToAddRows = False
        Me.dgDocuments.AllowUserToDeleteRows = False
        Me.dgDocuments.AllowUserToEditRows = False
        Me.dgDocuments.AllowUserToOrderColumns = False
        Me.dgDocuments.AllowUserToResizeColumns = False
        Me.dgDocuments.AllowUserToResizeRows = False
        Me.dgDocuments.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgDocuments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDocuments.AutoSelectFirstRow = True
        Me.dgDocuments.AutoSizeColumnsMode = Nothing
        Me.dgDocuments.BackGroundColor = System.Drawing.Color.Empty
        Me.dgDocuments.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgDocuments.Cells = Nothing
        Me.dgDocuments.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgDocuments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgDocuments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn4})
        Me.dgDocuments.CurrentCell = Nothing
        Me.dgDocuments.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgDocuments.CustomDraw = False
        Me.dgDocuments.CustomSort = False
        Me.dgDocuments.DisableColumnChanging = False
        Me.dgDocuments.DisableReorder = False
        Me.dgDocuments.Location = New System.Drawing.Point(12, 315)
        Me.dgDocuments.MultiSelect = False
        Me.dgDocuments.Name = "dgDocuments"
        Me.dgDocuments.ReadOnly = False
        Me.dgDocuments.RowHeadersVisible = False
        Me.dgDocuments.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgDocuments.Rows = CType(resources.GetObject("dgDocuments.Rows"), System.Collections.ArrayList)
        Me.dgDocuments.RowsDefaultCellStyle = Nothing
        Me.dgDocuments.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgDocuments.SelectionMode = True
        Me.dgDocuments.ShowEditingIcon = False
        Me.dgDocuments.Size = New System.Drawing.Size(613, 90)
        Me.dgDocuments.TabIndex = 9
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
        'dgTemplates
        '
        Me.dgTemplates.AllowGridPopupMenu = True
        Me.dgTemplates.AllowUserToAddRows = False
        Me.dgTemplates.AllowUserToDeleteRows = False
        Me.dgTemplates.AllowUserToEditRows = False
        Me.dgTemplates.AllowUserToOrderColumns = False
        Me.dgTemplates.AllowUserToResizeColumns = False
        Me.dgTemplates.AllowUserToResizeRows = False
        Me.dgTemplates.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgTemplates.AutoSelectFirstRow = True
        Me.dgTemplates.AutoSizeColumnsMode = Nothing
        Me.dgTemplates.BackGroundColor = System.Drawing.Color.Empty
        Me.dgTemplates.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgTemplates.Cells = Nothing
        Me.dgTemplates.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgTemplates.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgTemplates.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn8})
        Me.dgTemplates.CurrentCell = Nothing
        Me.dgTemplates.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgTemplates.CustomDraw = False
        Me.dgTemplates.CustomSort = False
        Me.dgTemplates.DisableColumnChanging = False
        Me.dgTemplates.DisableReorder = False
        Me.dgTemplates.Location = New System.Drawing.Point(12, 165)
        Me.dgTemplates.MultiSelect = False
        Me.dgTemplates.Name = "dgTemplates"
        Me.dgTemplates.ReadOnly = False
        Me.dgTemplates.RowHeadersVisible = False
        Me.dgTemplates.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgTemplates.Rows = CType(resources.GetObject("dgTemplates.Rows"), System.Collections.ArrayList)
        Me.dgTemplates.RowsDefaultCellStyle = Nothing
        Me.dgTemplates.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgTemplates.SelectionMode = True
        Me.dgTemplates.ShowEditingIcon = False
        Me.dgTemplates.Size = New System.Drawing.Size(613, 90)
        Me.dgTemplates.TabIndex = 10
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Pending Fees:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 149)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Pending Template Letters:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 299)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Pending Documents:"
        '
        'dtpFeePostingDate
        '
        Me.dtpFeePostingDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpFeePostingDate.Checked = False
        Me.dtpFeePostingDate.CustomFormat = "d"
        Me.dtpFeePostingDate.DisplayWhenDisabled = False
        Me.dtpFeePostingDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpFeePostingDate.Format = Nothing
        Me.dtpFeePostingDate.Location = New System.Drawing.Point(440, 112)
        Me.dtpFeePostingDate.Name = "dtpFeePostingDate"
        Me.dtpFeePostingDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.dtpFeePostingDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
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
        Me.Label4.Location = New System.Drawing.Point(257, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Posting Date for Applicable Fees:"
        '
        'lblActionDate
        '
        Me.lblActionDate.AutoSize = True
        Me.lblActionDate.BackColor = System.Drawing.Color.Transparent
        Me.lblActionDate.Location = New System.Drawing.Point(19, 596)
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
        Me.dtpActionDate.Location = New System.Drawing.Point(91, 592)
        Me.dtpActionDate.Name = "dtpActionDate"
        Me.dtpActionDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.dtpActionDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.dtpActionDate.Properties.NullText = " "
        Me.dtpActionDate.ShowCheckBox = False
        Me.dtpActionDate.Size = New System.Drawing.Size(105, 20)
        Me.dtpActionDate.TabIndex = 16
        Me.dtpActionDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dgNotes)
        Me.Panel1.Controls.Add(Me.tsNotesContainer)
        Me.Panel1.Location = New System.Drawing.Point(12, 468)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(613, 106)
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
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.MintCream
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgNotes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgNotes.AutoSelectFirstRow = True
        Me.dgNotes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgNotes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgNotes.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgNotes.Cells = Nothing
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgNotes.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgNotes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgNotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colNote, Me.colAuthor, Me.colCategory})
        Me.dgNotes.CurrentCell = Nothing
        Me.dgNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgNotes.CustomDraw = False
        Me.dgNotes.CustomSort = False
        Me.dgNotes.DisableColumnChanging = False
        Me.dgNotes.DisableReorder = False
        Me.dgNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgNotes.Location = New System.Drawing.Point(2, 32)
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
        Me.dgNotes.Size = New System.Drawing.Size(609, 72)
        Me.dgNotes.TabIndex = 86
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
        Me.tsNotesContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsNotesContainer.Location = New System.Drawing.Point(2, 2)
        Me.tsNotesContainer.Name = "tsNotesContainer"
        Me.tsNotesContainer.Size = New System.Drawing.Size(609, 30)
        Me.tsNotesContainer.Text = "StandaloneBarDockControl1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(12, 452)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Notes:"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMainDX})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.tsNotesContainer)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbViewNoteNew, Me.tsbNewNoteNew, Me.tsbEditNoteNew, Me.tsbDeleteNoteNew})
        Me.BarManager1.MaxItemId = 4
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
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 625)
        Me.barDockControlBottom.Size = New System.Drawing.Size(637, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 625)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(637, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 625)
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(12, 127)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAll.Properties.AutoHeight = False
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 72
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        Me.chkUncheckAll.Visible = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(12, 109)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheckAll.Properties.AutoHeight = False
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAll.TabIndex = 71
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        Me.chkCheckAll.Visible = False
        '
        'chkUncheckAllTempLetters
        '
        Me.chkUncheckAllTempLetters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllTempLetters.AutoCheck = False
        Me.chkUncheckAllTempLetters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllTempLetters.Location = New System.Drawing.Point(12, 277)
        Me.chkUncheckAllTempLetters.Name = "chkUncheckAllTempLetters"
        Me.chkUncheckAllTempLetters.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAllTempLetters.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAllTempLetters.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAllTempLetters.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAllTempLetters.Properties.AutoHeight = False
        Me.chkUncheckAllTempLetters.Properties.Caption = "Uncheck All"
        Me.chkUncheckAllTempLetters.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAllTempLetters.TabIndex = 74
        Me.chkUncheckAllTempLetters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllTempLetters.UseVisualStyleBackColor = False
        Me.chkUncheckAllTempLetters.Visible = False
        '
        'chkCheckAllTempLetters
        '
        Me.chkCheckAllTempLetters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAllTempLetters.AutoCheck = False
        Me.chkCheckAllTempLetters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllTempLetters.EditValue = True
        Me.chkCheckAllTempLetters.Location = New System.Drawing.Point(12, 261)
        Me.chkCheckAllTempLetters.Name = "chkCheckAllTempLetters"
        Me.chkCheckAllTempLetters.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAllTempLetters.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAllTempLetters.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAllTempLetters.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheckAllTempLetters.Properties.AutoHeight = False
        Me.chkCheckAllTempLetters.Properties.Caption = "Check All"
        Me.chkCheckAllTempLetters.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAllTempLetters.TabIndex = 73
        Me.chkCheckAllTempLetters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllTempLetters.UseVisualStyleBackColor = False
        Me.chkCheckAllTempLetters.Visible = False
        '
        'chkUncheckAllDocs
        '
        Me.chkUncheckAllDocs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllDocs.AutoCheck = False
        Me.chkUncheckAllDocs.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllDocs.Location = New System.Drawing.Point(12, 430)
        Me.chkUncheckAllDocs.Name = "chkUncheckAllDocs"
        Me.chkUncheckAllDocs.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAllDocs.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAllDocs.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAllDocs.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAllDocs.Properties.AutoHeight = False
        Me.chkUncheckAllDocs.Properties.Caption = "Uncheck All"
        Me.chkUncheckAllDocs.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAllDocs.TabIndex = 76
        Me.chkUncheckAllDocs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllDocs.UseVisualStyleBackColor = False
        Me.chkUncheckAllDocs.Visible = False
        '
        'chkCheckAllDocs
        '
        Me.chkCheckAllDocs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAllDocs.AutoCheck = False
        Me.chkCheckAllDocs.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllDocs.EditValue = True
        Me.chkCheckAllDocs.Location = New System.Drawing.Point(12, 411)
        Me.chkCheckAllDocs.Name = "chkCheckAllDocs"
        Me.chkCheckAllDocs.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAllDocs.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAllDocs.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAllDocs.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheckAllDocs.Properties.AutoHeight = False
        Me.chkCheckAllDocs.Properties.Caption = "Check All"
        Me.chkCheckAllDocs.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAllDocs.TabIndex = 75
        Me.chkCheckAllDocs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllDocs.UseVisualStyleBackColor = False
        Me.chkCheckAllDocs.Visible = False
        '
        'frmArcActions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 625)
        Me.Controls.Add(Me.chkUncheckAllDocs)
        Me.Controls.Add(Me.chkCheckAllDocs)
        Me.Controls.Add(Me.chkUncheckAllTempLetters)
        Me.Controls.Add(Me.chkCheckAllTempLetters)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblActionDate)
        Me.Controls.Add(Me.dtpActionDate)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dtpFeePostingDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgTemplates)
        Me.Controls.Add(Me.dgDocuments)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.dgFees)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmArcActions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pending Actions"
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTemplates, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllTempLetters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllTempLetters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllTempLetters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllTempLetters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllDocs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllDocs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents dgFees As ControlsLib.DJDataGridView
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnContinue As ControlsLib.DJButton
    Friend WithEvents dgDocuments As ControlsLib.DJDataGridView
    Friend WithEvents dgTemplates As ControlsLib.DJDataGridView
    Friend WithEvents colFeeInclude As DataGridViewCheckBoxColumn
    Friend WithEvents colFeeAmount As DataGridViewTextBoxColumn
    Friend WithEvents colFeeDesc As DataGridViewTextBoxColumn
    Friend WithEvents colFeeType As DataGridViewTextBoxColumn
    Friend WithEvents colFeeFill As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents dtpFeePostingDate As ControlsLib.BMDatePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents lblActionDate As Label
    Friend WithEvents dtpActionDate As ControlsLib.BMDatePicker
    Friend WithEvents Panel1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents dgNotes As ControlsLib.DJDataGridView
    Friend WithEvents colDate As DataGridViewTextBoxColumn
    Friend WithEvents colNote As DataGridViewTextBoxColumn
    Friend WithEvents colAuthor As DataGridViewTextBoxColumn
    Friend WithEvents colCategory As DataGridViewTextBoxColumn
    Friend WithEvents Label5 As Label
    Friend WithEvents DataGridViewCheckBoxColumn2 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents ImageList2 As ImageList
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
    Friend WithEvents chkUncheckAllDocs As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAllDocs As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAllTempLetters As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAllTempLetters As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
End Class
