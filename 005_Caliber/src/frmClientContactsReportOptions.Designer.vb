<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientContactsReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientContactsReportOptions))
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnSelect = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.clstGroups = New ControlsLib.TGCheckedListBox()
        Me.clstTitles = New ControlsLib.TGCheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ChangeColumnHeaderTextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtReportTitle = New ControlsLib.DJTextBox()
        Me.chkSubTitle = New ControlsLib.TGCheckBox()
        Me.txtSubTitle = New ControlsLib.DJTextBox()
        Me.chkShowDate = New ControlsLib.TGCheckBox()
        Me.chkShowClientName = New ControlsLib.TGCheckBox()
        Me.chkShowSummary = New ControlsLib.TGCheckBox()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.chkTitleUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkTitleCheckAll = New ControlsLib.TGCheckBox()
        CType(Me.btnSelect,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.btnCancel,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.clstGroups,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.clstTitles,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgMain,System.ComponentModel.ISupportInitialize).BeginInit
        Me.ContextMenuStrip1.SuspendLayout
        CType(Me.txtReportTitle.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkSubTitle,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkSubTitle.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtSubTitle.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkShowDate,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkShowDate.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkShowClientName,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkShowClientName.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkShowSummary,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkShowSummary.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.btnDown,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.btnUp,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkUncheckAll,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkUncheckAll.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkCheckAll,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkCheckAll.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkTitleUncheckAll,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkTitleUncheckAll.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkTitleCheckAll,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkTitleCheckAll.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnSelect.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.ImageIndex = 3
        Me.btnSelect.ImageKey = ""
        Me.btnSelect.ImageList = Me.ImageList1
        Me.btnSelect.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelect.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSelect.Location = New System.Drawing.Point(265, 413)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(74, 27)
        Me.btnSelect.TabIndex = 98
        Me.btnSelect.Text = " Select"
        Me.btnSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelect.UseVisualStyleBackColor = false
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(345, 413)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 99
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = false
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Groups:"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(243, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Titles:"
        '
        'clstGroups
        '
        Me.clstGroups.CheckOnClick = true
        Me.clstGroups.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstGroups.FormattingEnabled = false
        Me.clstGroups.IntegralHeight = false
        Me.clstGroups.Location = New System.Drawing.Point(6, 25)
        Me.clstGroups.Name = "clstGroups"
        Me.clstGroups.Size = New System.Drawing.Size(219, 139)
        Me.clstGroups.Sorted = false
        Me.clstGroups.TabIndex = 17
        Me.clstGroups.ThreeDCheckBoxes = false
        '
        'clstTitles
        '
        Me.clstTitles.CheckOnClick = true
        Me.clstTitles.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstTitles.FormattingEnabled = false
        Me.clstTitles.IntegralHeight = false
        Me.clstTitles.Location = New System.Drawing.Point(246, 25)
        Me.clstTitles.Name = "clstTitles"
        Me.clstTitles.Size = New System.Drawing.Size(173, 139)
        Me.clstTitles.Sorted = false
        Me.clstTitles.TabIndex = 18
        Me.clstTitles.ThreeDCheckBoxes = false
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 177)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Report Columns"
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = false
        Me.dgMain.AllowUserToDeleteRows = false
        Me.dgMain.AllowUserToResizeColumns = false
        Me.dgMain.AllowUserToResizeRows = false
        dataGridViewCellStyle2.BackColor = System.Drawing.Color.AliceBlue
        Me.dgMain.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle2
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(202,Byte),Integer), CType(CType(203,Byte),Integer), CType(CType(211,Byte),Integer))
        dataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        dataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(53,Byte),Integer))
        dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle3
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colColumnName, Me.colLabel})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        dataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        dataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(53,Byte),Integer))
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226,Byte),Integer), CType(CType(234,Byte),Integer), CType(CType(253,Byte),Integer))
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(53,Byte),Integer))
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = dataGridViewCellStyle1
        Me.dgMain.EnableHeadersVisualStyles = false
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217,Byte),Integer), CType(CType(218,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.dgMain.Location = New System.Drawing.Point(6, 193)
        Me.dgMain.MultiSelect = false
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = false
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(386, 141)
        Me.dgMain.TabIndex = 20
        '
        'colCheck
        '
        Me.colCheck.HeaderText = ""
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 25
        '
        'colColumnName
        '
        Me.colColumnName.HeaderText = "Column Name"
        Me.colColumnName.Name = "colColumnName"
        Me.colColumnName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colColumnName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colLabel
        '
        Me.colLabel.HeaderText = "Column Header Text"
        Me.colLabel.Name = "colLabel"
        Me.colLabel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLabel.Width = 200
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChangeColumnHeaderTextToolStripMenuItem, Me.MoveUpToolStripMenuItem, Me.MoveDownToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(228, 70)
        '
        'ChangeColumnHeaderTextToolStripMenuItem
        '
        Me.ChangeColumnHeaderTextToolStripMenuItem.Name = "ChangeColumnHeaderTextToolStripMenuItem"
        Me.ChangeColumnHeaderTextToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ChangeColumnHeaderTextToolStripMenuItem.Text = "Change Column Header Text"
        '
        'MoveUpToolStripMenuItem
        '
        Me.MoveUpToolStripMenuItem.Name = "MoveUpToolStripMenuItem"
        Me.MoveUpToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.MoveUpToolStripMenuItem.Text = "Move Up"
        '
        'MoveDownToolStripMenuItem
        '
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        Me.MoveDownToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.MoveDownToolStripMenuItem.Text = "Move Down"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 352)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Report Title:"
        '
        'txtReportTitle
        '
        Me.txtReportTitle.AcceptsReturn = false
        Me.txtReportTitle.AutoCompleteCustomSource = Nothing
        Me.txtReportTitle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtReportTitle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtReportTitle.Enabled = false
        Me.txtReportTitle.Location = New System.Drawing.Point(74, 349)
        Me.txtReportTitle.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtReportTitle.Name = "txtReportTitle"
        Me.txtReportTitle.PasswordChar = ""
        Me.txtReportTitle.ShortCutsEnabled = false
        Me.txtReportTitle.Size = New System.Drawing.Size(166, 20)
        Me.txtReportTitle.TabIndex = 22
        Me.txtReportTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkSubTitle
        '
        Me.chkSubTitle.AutoCheck = false
        Me.chkSubTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSubTitle.EditValue = true
        Me.chkSubTitle.Location = New System.Drawing.Point(6, 375)
        Me.chkSubTitle.Name = "chkSubTitle"
        Me.chkSubTitle.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSubTitle.Properties.Appearance.Options.UseBackColor = true
        Me.chkSubTitle.Properties.Caption = "Subtitle:"
        Me.chkSubTitle.Size = New System.Drawing.Size(64, 19)
        Me.chkSubTitle.TabIndex = 24
        Me.chkSubTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSubTitle.UseVisualStyleBackColor = false
        '
        'txtSubTitle
        '
        Me.txtSubTitle.AcceptsReturn = false
        Me.txtSubTitle.AutoCompleteCustomSource = Nothing
        Me.txtSubTitle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSubTitle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSubTitle.EditValue = "Client Contact Report"
        Me.txtSubTitle.Location = New System.Drawing.Point(74, 373)
        Me.txtSubTitle.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSubTitle.Name = "txtSubTitle"
        Me.txtSubTitle.PasswordChar = ""
        Me.txtSubTitle.ShortCutsEnabled = false
        Me.txtSubTitle.Size = New System.Drawing.Size(166, 20)
        Me.txtSubTitle.TabIndex = 25
        Me.txtSubTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkShowDate
        '
        Me.chkShowDate.AutoCheck = false
        Me.chkShowDate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowDate.EditValue = true
        Me.chkShowDate.Location = New System.Drawing.Point(6, 397)
        Me.chkShowDate.Name = "chkShowDate"
        Me.chkShowDate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowDate.Properties.Appearance.Options.UseBackColor = true
        Me.chkShowDate.Properties.Caption = "Show Date"
        Me.chkShowDate.Size = New System.Drawing.Size(79, 19)
        Me.chkShowDate.TabIndex = 26
        Me.chkShowDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowDate.UseVisualStyleBackColor = false
        '
        'chkShowClientName
        '
        Me.chkShowClientName.AutoCheck = false
        Me.chkShowClientName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowClientName.EditValue = true
        Me.chkShowClientName.Location = New System.Drawing.Point(246, 352)
        Me.chkShowClientName.Name = "chkShowClientName"
        Me.chkShowClientName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowClientName.Properties.Appearance.Options.UseBackColor = true
        Me.chkShowClientName.Properties.Caption = "Show Client Name instead"
        Me.chkShowClientName.Size = New System.Drawing.Size(150, 19)
        Me.chkShowClientName.TabIndex = 23
        Me.chkShowClientName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowClientName.UseVisualStyleBackColor = false
        '
        'chkShowSummary
        '
        Me.chkShowSummary.AutoCheck = false
        Me.chkShowSummary.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowSummary.EditValue = true
        Me.chkShowSummary.Location = New System.Drawing.Point(6, 420)
        Me.chkShowSummary.Name = "chkShowSummary"
        Me.chkShowSummary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSummary.Properties.Appearance.Options.UseBackColor = true
        Me.chkShowSummary.Properties.Caption = "Show summary at end of report"
        Me.chkShowSummary.Size = New System.Drawing.Size(172, 19)
        Me.chkShowSummary.TabIndex = 100
        Me.chkShowSummary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowSummary.UseVisualStyleBackColor = false
        '
        'btnDown
        '
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = false
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"),System.Drawing.Image)
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageLocation = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnDown.Location = New System.Drawing.Point(396, 222)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 106
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = false
        '
        'btnUp
        '
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = false
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"),System.Drawing.Image)
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageLocation = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnUp.Location = New System.Drawing.Point(396, 193)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 105
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = false
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = false
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(208, 6)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = true
        Me.chkUncheckAll.Properties.Caption = ""
        Me.chkUncheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkUncheckAll.TabIndex = 108
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = false
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = false
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = true
        Me.chkCheckAll.Location = New System.Drawing.Point(185, 6)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = true
        Me.chkCheckAll.Properties.Caption = ""
        Me.chkCheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkCheckAll.TabIndex = 107
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = false
        '
        'chkTitleUncheckAll
        '
        Me.chkTitleUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.chkTitleUncheckAll.AutoCheck = false
        Me.chkTitleUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTitleUncheckAll.Location = New System.Drawing.Point(402, 6)
        Me.chkTitleUncheckAll.Name = "chkTitleUncheckAll"
        Me.chkTitleUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTitleUncheckAll.Properties.Appearance.Options.UseBackColor = true
        Me.chkTitleUncheckAll.Properties.Caption = ""
        Me.chkTitleUncheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkTitleUncheckAll.TabIndex = 110
        Me.chkTitleUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTitleUncheckAll.UseVisualStyleBackColor = false
        '
        'chkTitleCheckAll
        '
        Me.chkTitleCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.chkTitleCheckAll.AutoCheck = false
        Me.chkTitleCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTitleCheckAll.EditValue = true
        Me.chkTitleCheckAll.Location = New System.Drawing.Point(379, 6)
        Me.chkTitleCheckAll.Name = "chkTitleCheckAll"
        Me.chkTitleCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTitleCheckAll.Properties.Appearance.Options.UseBackColor = true
        Me.chkTitleCheckAll.Properties.Caption = ""
        Me.chkTitleCheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkTitleCheckAll.TabIndex = 109
        Me.chkTitleCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTitleCheckAll.UseVisualStyleBackColor = false
        '
        'frmClientContactsReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 445)
        Me.Controls.Add(Me.chkTitleUncheckAll)
        Me.Controls.Add(Me.chkTitleCheckAll)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.chkShowSummary)
        Me.Controls.Add(Me.chkShowClientName)
        Me.Controls.Add(Me.chkShowDate)
        Me.Controls.Add(Me.txtSubTitle)
        Me.Controls.Add(Me.chkSubTitle)
        Me.Controls.Add(Me.txtReportTitle)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.clstTitles)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.clstGroups)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "frmClientContactsReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Client Contacts Report Options"
        CType(Me.btnSelect,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.btnCancel,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.clstGroups,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.clstTitles,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgMain,System.ComponentModel.ISupportInitialize).EndInit
        Me.ContextMenuStrip1.ResumeLayout(false)
        CType(Me.txtReportTitle.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkSubTitle.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkSubTitle,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtSubTitle.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkShowDate.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkShowDate,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkShowClientName.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkShowClientName,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkShowSummary.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkShowSummary,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.btnDown,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.btnUp,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkUncheckAll.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkUncheckAll,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkCheckAll.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkCheckAll,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkTitleUncheckAll.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkTitleUncheckAll,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkTitleCheckAll.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkTitleCheckAll,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btnSelect As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents clstGroups As ControlsLib.TGCheckedListBox
    Friend WithEvents clstTitles As ControlsLib.TGCheckedListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents colCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLabel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ChangeColumnHeaderTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtReportTitle As ControlsLib.DJTextBox
    Friend WithEvents chkSubTitle As ControlsLib.TGCheckBox
    Friend WithEvents txtSubTitle As ControlsLib.DJTextBox
    Friend WithEvents chkShowDate As ControlsLib.TGCheckBox
    Friend WithEvents chkShowClientName As ControlsLib.TGCheckBox
    Friend WithEvents chkShowSummary As ControlsLib.TGCheckBox
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
    Friend WithEvents chkTitleUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkTitleCheckAll As ControlsLib.TGCheckBox
End Class
