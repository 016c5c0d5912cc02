<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmACH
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmACH))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboNames = New ControlsLib.BMComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboAccountTypes = New ControlsLib.BMComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtRoutingNumber = New ControlsLib.DJTextBox
        Me.txtAccountingNumber = New ControlsLib.DJTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkActive = New ControlsLib.TGCheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.dgMain = New ControlsLib.DJWindowsDataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ToolStrip1 = New ControlsLib.DJToolStrip
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton
        Me.tsbView = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbNew = New System.Windows.Forms.ToolStripButton
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnCancel = New ControlsLib.DJButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton
        Me.txtBankName = New ControlsLib.DJTextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtLastModifiedBy = New ControlsLib.DJTextBox
        Me.lblLastModifiedBy = New System.Windows.Forms.Label
        CType(Me.cboNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNames.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccountTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccountTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRoutingNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountingNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastModifiedBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(7, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Account Name:"
        '
        'cboNames
        '
        Me.cboNames.AutoCompleteCustomSource = resources.GetObject("cboNames.AutoCompleteCustomSource")
        Me.cboNames.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboNames.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboNames.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNames.DropDownWidth = 0
        Me.cboNames.DroppedDown = False
        Me.cboNames.FormattingEnabled = False
        Me.cboNames.Location = New System.Drawing.Point(100, 9)
        Me.cboNames.MaxDropDownItems = 7
        Me.cboNames.Name = "cboNames"
        Me.cboNames.Size = New System.Drawing.Size(290, 20)
        Me.cboNames.Sorted = False
        Me.cboNames.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(7, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Account Type:"
        '
        'cboAccountTypes
        '
        Me.cboAccountTypes.AutoCompleteCustomSource = resources.GetObject("cboAccountTypes.AutoCompleteCustomSource")
        Me.cboAccountTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAccountTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboAccountTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAccountTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAccountTypes.DropDownWidth = 0
        Me.cboAccountTypes.DroppedDown = False
        Me.cboAccountTypes.FormattingEnabled = False
        Me.cboAccountTypes.Items.Add("Checking")
        Me.cboAccountTypes.Items.Add("Savings")
        Me.cboAccountTypes.Location = New System.Drawing.Point(100, 36)
        Me.cboAccountTypes.MaxDropDownItems = 7
        Me.cboAccountTypes.Name = "cboAccountTypes"
        Me.cboAccountTypes.Size = New System.Drawing.Size(121, 20)
        Me.cboAccountTypes.Sorted = False
        Me.cboAccountTypes.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(7, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Routing Number:"
        '
        'txtRoutingNumber
        '
        Me.txtRoutingNumber.AcceptsReturn = False
        Me.txtRoutingNumber.AutoCompleteCustomSource = Nothing
        Me.txtRoutingNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRoutingNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRoutingNumber.Location = New System.Drawing.Point(100, 63)
        Me.txtRoutingNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRoutingNumber.Name = "txtRoutingNumber"
        Me.txtRoutingNumber.PasswordChar = ""
        Me.txtRoutingNumber.ShortCutsEnabled = False
        Me.txtRoutingNumber.Size = New System.Drawing.Size(121, 20)
        Me.txtRoutingNumber.TabIndex = 4
        Me.txtRoutingNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAccountingNumber
        '
        Me.txtAccountingNumber.AcceptsReturn = False
        Me.txtAccountingNumber.AutoCompleteCustomSource = Nothing
        Me.txtAccountingNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAccountingNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAccountingNumber.Location = New System.Drawing.Point(339, 63)
        Me.txtAccountingNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAccountingNumber.Name = "txtAccountingNumber"
        Me.txtAccountingNumber.PasswordChar = ""
        Me.txtAccountingNumber.ShortCutsEnabled = False
        Me.txtAccountingNumber.Size = New System.Drawing.Size(121, 20)
        Me.txtAccountingNumber.TabIndex = 5
        Me.txtAccountingNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(246, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Account Number:"
        '
        'chkActive
        '
        Me.chkActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkActive.AutoCheck = False
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.Location = New System.Drawing.Point(477, 12)
        Me.chkActive.Name = "chkActive"
        '
        '
        '
        Me.chkActive.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Properties.Appearance.Options.UseBackColor = True
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkActive.Properties.AutoHeight = False
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 8
        Me.chkActive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.dgMain)
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        Me.Panel1.Controls.Add(Me.barDockControlLeft)
        Me.Panel1.Controls.Add(Me.barDockControlRight)
        Me.Panel1.Controls.Add(Me.barDockControlTop)
        Me.Panel1.Controls.Add(Me.BarDockControl3)
        Me.Panel1.Controls.Add(Me.BarDockControl4)
        Me.Panel1.Controls.Add(Me.BarDockControl1)
        Me.Panel1.Location = New System.Drawing.Point(10, 110)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(517, 234)
        Me.Panel1.TabIndex = 9
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column8, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column2})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(0, 26)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(517, 171)
        Me.dgMain.TabIndex = 8
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.HeaderText = "Name"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 59
        '
        'Column8
        '
        Me.Column8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column8.HeaderText = "Posting Codes"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "Start"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 56
        '
        'Column4
        '
        Me.Column4.HeaderText = "End"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 50
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column5.HeaderText = "Active"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 50
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column6.HeaderText = "Distribution"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 70
        '
        'Column7
        '
        Me.Column7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column7.HeaderText = "Manual Amount"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 90
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = ""
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Controls.Add(Me.barDockControlBottom)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl2)
        Me.ToolStrip1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ToolStrip1.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ToolStrip1.Items.Add(Me.tsbPrint)
        Me.ToolStrip1.Items.Add(Me.tsbView)
        Me.ToolStrip1.Items.Add(Me.ToolStripSeparator1)
        Me.ToolStrip1.Items.Add(Me.tsbNew)
        Me.ToolStrip1.Items.Add(Me.tsbEdit)
        Me.ToolStrip1.Items.Add(Me.tsbDelete)
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 202)
        Me.ToolStrip1.MinimumSize = New System.Drawing.Size(0, 32)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(517, 32)
        Me.ToolStrip1.TabIndex = 7
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrint.Text = "Print"
        '
        'tsbView
        '
        Me.tsbView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbView.Enabled = False
        Me.tsbView.Image = CType(resources.GetObject("tsbView.Image"), System.Drawing.Image)
        Me.tsbView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbView.Name = "tsbView"
        Me.tsbView.Size = New System.Drawing.Size(23, 22)
        Me.tsbView.Text = "View ACH Payment Plan (read-only)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbNew
        '
        Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbNew.Text = "Add New ACH Payment Plan"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "Edit ACH Payment Plan"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete ACH Payment Plan"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(517, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, -28)
        Me.barDockControlBottom.Size = New System.Drawing.Size(517, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 234)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(517, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 234)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Size = New System.Drawing.Size(517, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 3)
        Me.BarDockControl2.Size = New System.Drawing.Size(517, 29)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 234)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(517, 0)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 234)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(7, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "ACH Payment Plans:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(451, 352)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(371, 352)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 9
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'txtBankName
        '
        Me.txtBankName.AcceptsReturn = False
        Me.txtBankName.AutoCompleteCustomSource = Nothing
        Me.txtBankName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBankName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBankName.Location = New System.Drawing.Point(339, 37)
        Me.txtBankName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.PasswordChar = ""
        Me.txtBankName.ShortCutsEnabled = False
        Me.txtBankName.Size = New System.Drawing.Size(186, 20)
        Me.txtBankName.TabIndex = 3
        Me.txtBankName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(267, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Bank Name:"
        '
        'txtLastModifiedBy
        '
        Me.txtLastModifiedBy.AcceptsReturn = False
        Me.txtLastModifiedBy.AutoCompleteCustomSource = Nothing
        Me.txtLastModifiedBy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLastModifiedBy.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLastModifiedBy.Location = New System.Drawing.Point(339, 89)
        Me.txtLastModifiedBy.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLastModifiedBy.Name = "txtLastModifiedBy"
        Me.txtLastModifiedBy.PasswordChar = ""
        Me.txtLastModifiedBy.Properties.ReadOnly = True
        Me.txtLastModifiedBy.ShortCutsEnabled = False
        Me.txtLastModifiedBy.Size = New System.Drawing.Size(121, 20)
        Me.txtLastModifiedBy.TabIndex = 12
        Me.txtLastModifiedBy.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblLastModifiedBy
        '
        Me.lblLastModifiedBy.AutoSize = True
        Me.lblLastModifiedBy.BackColor = System.Drawing.Color.Transparent
        Me.lblLastModifiedBy.Location = New System.Drawing.Point(246, 92)
        Me.lblLastModifiedBy.Name = "Label7"
        Me.lblLastModifiedBy.Size = New System.Drawing.Size(64, 13)
        Me.lblLastModifiedBy.TabIndex = 13
        Me.lblLastModifiedBy.Text = "Last Modified By:"
        '
        'frmACH
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(537, 383)
        Me.Controls.Add(Me.txtLastModifiedBy)
        Me.Controls.Add(Me.lblLastModifiedBy)
        Me.Controls.Add(Me.txtBankName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkActive)
        Me.Controls.Add(Me.txtAccountingNumber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRoutingNumber)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboAccountTypes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboNames)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmACH"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " ACH Definition"
        CType(Me.cboNames.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccountTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccountTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRoutingNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountingNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastModifiedBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboNames As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboAccountTypes As ControlsLib.BMComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRoutingNumber As ControlsLib.DJTextBox
    Friend WithEvents txtAccountingNumber As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkActive As ControlsLib.TGCheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As ControlsLib.DJToolStrip
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbView As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtBankName As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
    Friend WithEvents txtLastModifiedBy As ControlsLib.DJTextBox
    Friend WithEvents lblLastModifiedBy As System.Windows.Forms.Label
End Class
