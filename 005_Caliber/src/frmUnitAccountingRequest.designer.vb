<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnitAccountingRequest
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUnitAccountingRequest))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboRequestTypes = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNote = New ControlsLib.BMMultiLineTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtpDate = New ControlsLib.BMDatePicker()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSubmit = New ControlsLib.DJButton()
        Me.llClient = New ControlsLib.DJLinkLabel()
        Me.llUnit = New ControlsLib.DJLinkLabel()
        Me.llUnitAccount = New ControlsLib.DJLinkLabel()
        Me.llPrimaryOwner = New ControlsLib.DJLinkLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnUpdate = New ControlsLib.DJButton()
        Me.btnViewTransactionAccount = New ControlsLib.DJButton()
        Me.btnPostReversal = New ControlsLib.DJButton()
        Me.cmbStatus = New ControlsLib.BMComboBox()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRequestTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRequestTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnViewTransactionAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPostReversal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Type of Request:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 137)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Transaction:"
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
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
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.Location = New System.Drawing.Point(9, 153)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowTemplate.ReadOnly = True
        Me.dgMain.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(538, 92)
        Me.dgMain.TabIndex = 10
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column1.HeaderText = "Posting Date"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 85
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column2.HeaderText = "Posting Code"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 75
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column3.HeaderText = "Description"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column4.HeaderText = "Ref #"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 40
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column5.HeaderText = "Amount"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column5.Width = 49
        '
        'cboRequestTypes
        '
        Me.cboRequestTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRequestTypes.AutoCompleteCustomSource = resources.GetObject("cboRequestTypes.AutoCompleteCustomSource")
        Me.cboRequestTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRequestTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRequestTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRequestTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboRequestTypes.DropDownWidth = 0
        Me.cboRequestTypes.DroppedDown = False
        Me.cboRequestTypes.FormattingEnabled = False
        Me.cboRequestTypes.Location = New System.Drawing.Point(101, 5)
        Me.cboRequestTypes.MaxDropDownItems = 7
        Me.cboRequestTypes.Name = "cboRequestTypes"
        Me.cboRequestTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRequestTypes.Properties.Items.AddRange(New Object() {"Reversal", "Correction", "Refund", "Review", "New Entry"})
        Me.cboRequestTypes.Size = New System.Drawing.Size(266, 20)
        Me.cboRequestTypes.Sorted = False
        Me.cboRequestTypes.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(6, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Client:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(6, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Unit:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(6, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Unit Account:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(6, 107)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Primary Owner:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(6, 253)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(131, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Note/Description/Reason:"
        '
        'txtNote
        '
        Me.txtNote.AcceptsReturn = True
        Me.txtNote.AcceptsTab = False
        Me.txtNote.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNote.Location = New System.Drawing.Point(9, 269)
        Me.txtNote.MultiLine = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNote.Size = New System.Drawing.Size(538, 99)
        Me.txtNote.TabIndex = 1
        Me.txtNote.WordWrap = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(413, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Date:"
        '
        'dtpDate
        '
        Me.dtpDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpDate.Checked = False
        Me.dtpDate.CustomFormat = "d"
        Me.dtpDate.Format = Nothing
        Me.dtpDate.Location = New System.Drawing.Point(452, 5)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpDate.Properties.NullText = " "
        Me.dtpDate.ShowCheckBox = False
        Me.dtpDate.Size = New System.Drawing.Size(95, 20)
        Me.dtpDate.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(473, 374)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "CheckGrammarHS.bmp")
        '
        'btnSubmit
        '
        Me.btnSubmit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubmit.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSubmit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSubmit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSubmit.ImageIndex = 4
        Me.btnSubmit.ImageKey = ""
        Me.btnSubmit.ImageList = Me.ImageList1
        Me.btnSubmit.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSubmit.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSubmit.Location = New System.Drawing.Point(393, 374)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(74, 27)
        Me.btnSubmit.TabIndex = 2
        Me.btnSubmit.Text = " Submit"
        Me.btnSubmit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSubmit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSubmit.UseVisualStyleBackColor = False
        '
        'llClient
        '
        Me.llClient.AutoSize = True
        Me.llClient.BackColor = System.Drawing.Color.Transparent
        Me.llClient.Location = New System.Drawing.Point(98, 39)
        Me.llClient.Name = "llClient"
        Me.llClient.Size = New System.Drawing.Size(38, 13)
        Me.llClient.TabIndex = 6
        Me.llClient.TabStop = True
        Me.llClient.Text = "llClient"
        '
        'llUnit
        '
        Me.llUnit.AutoSize = True
        Me.llUnit.BackColor = System.Drawing.Color.Transparent
        Me.llUnit.Location = New System.Drawing.Point(98, 62)
        Me.llUnit.Name = "llUnit"
        Me.llUnit.Size = New System.Drawing.Size(30, 13)
        Me.llUnit.TabIndex = 7
        Me.llUnit.TabStop = True
        Me.llUnit.Text = "llUnit"
        '
        'llUnitAccount
        '
        Me.llUnitAccount.AutoSize = True
        Me.llUnitAccount.BackColor = System.Drawing.Color.Transparent
        Me.llUnitAccount.Location = New System.Drawing.Point(98, 84)
        Me.llUnitAccount.Name = "llUnitAccount"
        Me.llUnitAccount.Size = New System.Drawing.Size(69, 13)
        Me.llUnitAccount.TabIndex = 8
        Me.llUnitAccount.TabStop = True
        Me.llUnitAccount.Text = "llUnitAccount"
        '
        'llPrimaryOwner
        '
        Me.llPrimaryOwner.AutoSize = True
        Me.llPrimaryOwner.BackColor = System.Drawing.Color.Transparent
        Me.llPrimaryOwner.Location = New System.Drawing.Point(98, 107)
        Me.llPrimaryOwner.Name = "llPrimaryOwner"
        Me.llPrimaryOwner.Size = New System.Drawing.Size(79, 13)
        Me.llPrimaryOwner.TabIndex = 9
        Me.llPrimaryOwner.TabStop = True
        Me.llPrimaryOwner.Text = "llPrimaryOwner"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(380, 41)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Status:"
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdate.ImageIndex = 4
        Me.btnUpdate.ImageKey = ""
        Me.btnUpdate.ImageList = Me.ImageList1
        Me.btnUpdate.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnUpdate.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnUpdate.Location = New System.Drawing.Point(393, 374)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(74, 27)
        Me.btnUpdate.TabIndex = 15
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnUpdate.UseVisualStyleBackColor = False
        Me.btnUpdate.Visible = False
        '
        'btnViewTransactionAccount
        '
        Me.btnViewTransactionAccount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnViewTransactionAccount.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewTransactionAccount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewTransactionAccount.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewTransactionAccount.ImageIndex = 2
        Me.btnViewTransactionAccount.ImageKey = ""
        Me.btnViewTransactionAccount.ImageList = Me.ImageList1
        Me.btnViewTransactionAccount.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewTransactionAccount.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnViewTransactionAccount.Location = New System.Drawing.Point(10, 374)
        Me.btnViewTransactionAccount.Name = "btnViewTransactionAccount"
        Me.btnViewTransactionAccount.Size = New System.Drawing.Size(181, 27)
        Me.btnViewTransactionAccount.TabIndex = 16
        Me.btnViewTransactionAccount.Text = "View Transaction Account"
        Me.btnViewTransactionAccount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewTransactionAccount.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnViewTransactionAccount.UseVisualStyleBackColor = False
        Me.btnViewTransactionAccount.Visible = False
        '
        'btnPostReversal
        '
        Me.btnPostReversal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPostReversal.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPostReversal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPostReversal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPostReversal.ImageIndex = 3
        Me.btnPostReversal.ImageKey = ""
        Me.btnPostReversal.ImageList = Me.ImageList1
        Me.btnPostReversal.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPostReversal.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.btnPostReversal.Location = New System.Drawing.Point(393, 120)
        Me.btnPostReversal.Name = "btnPostReversal"
        Me.btnPostReversal.Size = New System.Drawing.Size(154, 27)
        Me.btnPostReversal.TabIndex = 17
        Me.btnPostReversal.Text = "Reverse Transaction"
        Me.btnPostReversal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPostReversal.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnPostReversal.UseVisualStyleBackColor = False
        Me.btnPostReversal.Visible = False
        '
        'cmbStatus
        '
        Me.cmbStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbStatus.AutoCompleteCustomSource = resources.GetObject("cmbStatus.AutoCompleteCustomSource")
        Me.cmbStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbStatus.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbStatus.DropDownWidth = 0
        Me.cmbStatus.DroppedDown = False
        Me.cmbStatus.FormattingEnabled = False
        Me.cmbStatus.Location = New System.Drawing.Point(426, 36)
        Me.cmbStatus.MaxDropDownItems = 7
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStatus.Size = New System.Drawing.Size(121, 20)
        Me.cmbStatus.Sorted = False
        Me.cmbStatus.TabIndex = 18
        '
        'frmUnitAccountingRequest
        '
        Me.AcceptButton = Me.btnSubmit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(559, 411)
        Me.Controls.Add(Me.cmbStatus)
        Me.Controls.Add(Me.btnPostReversal)
        Me.Controls.Add(Me.btnViewTransactionAccount)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.llPrimaryOwner)
        Me.Controls.Add(Me.llUnitAccount)
        Me.Controls.Add(Me.llUnit)
        Me.Controls.Add(Me.llClient)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboRequestTypes)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnUpdate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUnitAccountingRequest"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Accounting Request"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRequestTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRequestTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnViewTransactionAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPostReversal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents dgMain As ControlsLib.DJWindowsDataGridView
    Private WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents cboRequestTypes As ControlsLib.BMComboBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents txtNote As ControlsLib.BMMultiLineTextBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents dtpDate As ControlsLib.BMDatePicker
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents btnSubmit As ControlsLib.DJButton
    Private WithEvents llClient As ControlsLib.DJLinkLabel
    Private WithEvents llUnit As ControlsLib.DJLinkLabel
    Private WithEvents llUnitAccount As ControlsLib.DJLinkLabel
    Private WithEvents llPrimaryOwner As ControlsLib.DJLinkLabel
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnUpdate As ControlsLib.DJButton
    Private WithEvents btnViewTransactionAccount As ControlsLib.DJButton
    Private WithEvents btnPostReversal As ControlsLib.DJButton
    Private WithEvents cmbStatus As ControlsLib.BMComboBox
End Class
