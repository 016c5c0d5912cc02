<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailAlert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmailAlert))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtBody = New ControlsLib.BMMultiLineTextBox()
        Me.rHTML = New ControlsLib.BMRadioButton()
        Me.rText = New ControlsLib.BMRadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkReturnReceipt = New ControlsLib.TGCheckBox()
        Me.cboPriority = New ControlsLib.BMComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSubject = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFrom = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSend = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAttach = New ControlsLib.DJButton()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.chkCreateNote = New ControlsLib.TGCheckBox()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.pnlAttachments = New System.Windows.Forms.Panel()
        Me.cmnuAttachments = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtOtherRecipients = New ControlsLib.BMMultiLineTextBox()
        Me.txtCC = New ControlsLib.DJTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBCC = New ControlsLib.DJTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.msMain = New DevExpress.XtraBars.Bar()
        Me.msMainFile = New DevExpress.XtraBars.BarButtonItem()
        Me.popFile = New DevExpress.XtraBars.PopupMenu()
        Me.popFileClose = New DevExpress.XtraBars.BarButtonItem()
        Me.msMainSettings = New DevExpress.XtraBars.BarButtonItem()
        Me.brStatus = New DevExpress.XtraBars.Bar()
        Me.lblMain = New DevExpress.XtraBars.BarStaticItem()
        Me.pbStatus = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.lblSuccess = New DevExpress.XtraBars.BarStaticItem()
        Me.lblFailure = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.txtBody.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReturnReceipt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReturnReceipt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPriority, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPriority.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAttach, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreateNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreateNote.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuAttachments.SuspendLayout()
        CType(Me.txtOtherRecipients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBCC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtBody
        '
        Me.txtBody.AcceptsReturn = true
        Me.txtBody.AcceptsTab = true
        Me.txtBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtBody.Location = New System.Drawing.Point(62, 196)
        Me.txtBody.MultiLine = true
        Me.txtBody.Name = "txtBody"
        Me.txtBody.Properties.AcceptsTab = true
        Me.txtBody.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBody.Size = New System.Drawing.Size(386, 343)
        Me.txtBody.TabIndex = 7
        Me.txtBody.WordWrap = false
        '
        'rHTML
        '
        Me.rHTML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rHTML.AutoSize = true
        Me.rHTML.Location = New System.Drawing.Point(116, 545)
        Me.rHTML.Name = "rHTML"
        Me.rHTML.Size = New System.Drawing.Size(51, 17)
        Me.rHTML.TabIndex = 11
        Me.rHTML.Text = "HTML"
        Me.rHTML.UseVisualStyleBackColor = false
        '
        'rText
        '
        Me.rText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rText.AutoSize = true
        Me.rText.Checked = true
        Me.rText.Location = New System.Drawing.Point(67, 545)
        Me.rText.Name = "rText"
        Me.rText.Size = New System.Drawing.Size(47, 17)
        Me.rText.TabIndex = 10
        Me.rText.TabStop = true
        Me.rText.Text = "Text"
        Me.rText.UseVisualStyleBackColor = false
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = true
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(12, 546)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Send as:"
        '
        'chkReturnReceipt
        '
        Me.chkReturnReceipt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkReturnReceipt.AutoCheck = false
        Me.chkReturnReceipt.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReturnReceipt.Location = New System.Drawing.Point(167, 572)
        Me.chkReturnReceipt.Name = "chkReturnReceipt"
        Me.chkReturnReceipt.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkReturnReceipt.Properties.Appearance.Options.UseBackColor = true
        Me.chkReturnReceipt.Properties.Caption = "Return Receipt"
        Me.chkReturnReceipt.Size = New System.Drawing.Size(102, 19)
        Me.chkReturnReceipt.TabIndex = 13
        Me.chkReturnReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReturnReceipt.UseVisualStyleBackColor = false
        '
        'cboPriority
        '
        Me.cboPriority.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboPriority.AutoCompleteCustomSource = resources.GetObject("cboPriority.AutoCompleteCustomSource")
        Me.cboPriority.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPriority.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPriority.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPriority.DropDownWidth = 0
        Me.cboPriority.DroppedDown = false
        Me.cboPriority.FormattingEnabled = false
        Me.cboPriority.Items.Add("Normal")
        Me.cboPriority.Items.Add("Low")
        Me.cboPriority.Items.Add("High")
        Me.cboPriority.Location = New System.Drawing.Point(67, 570)
        Me.cboPriority.MaxDropDownItems = 7
        Me.cboPriority.Name = "cboPriority"
        Me.cboPriority.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPriority.Size = New System.Drawing.Size(77, 20)
        Me.cboPriority.Sorted = false
        Me.cboPriority.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = true
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(10, 573)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Priority:"
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(22, 199)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Body:"
        '
        'txtSubject
        '
        Me.txtSubject.AcceptsReturn = false
        Me.txtSubject.AutoCompleteCustomSource = Nothing
        Me.txtSubject.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSubject.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSubject.Location = New System.Drawing.Point(62, 134)
        Me.txtSubject.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.PasswordChar = ""
        Me.txtSubject.ShortCutsEnabled = false
        Me.txtSubject.Size = New System.Drawing.Size(386, 20)
        Me.txtSubject.TabIndex = 4
        Me.txtSubject.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(10, 137)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Subject:"
        '
        'txtFrom
        '
        Me.txtFrom.AcceptsReturn = false
        Me.txtFrom.AutoCompleteCustomSource = Nothing
        Me.txtFrom.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFrom.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFrom.Location = New System.Drawing.Point(62, 34)
        Me.txtFrom.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.PasswordChar = ""
        Me.txtFrom.ShortCutsEnabled = false
        Me.txtFrom.Size = New System.Drawing.Size(386, 20)
        Me.txtFrom.TabIndex = 1
        Me.txtFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(23, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "From:"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(468, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Recipients:"
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = false
        Me.dgMain.AllowUserToDeleteRows = false
        Me.dgMain.AllowUserToResizeRows = false
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202,Byte),Integer), CType(CType(203,Byte),Integer), CType(CType(211,Byte),Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(53,Byte),Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelect, Me.colName, Me.colFirstName, Me.colLastName, Me.colEmail, Me.colAddress, Me.colType})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(53,Byte),Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226,Byte),Integer), CType(CType(234,Byte),Integer), CType(CType(253,Byte),Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(53,Byte),Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.EnableHeadersVisualStyles = false
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217,Byte),Integer), CType(CType(218,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.dgMain.Location = New System.Drawing.Point(471, 53)
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = false
        Me.dgMain.Size = New System.Drawing.Size(336, 372)
        Me.dgMain.TabIndex = 8
        '
        'colSelect
        '
        Me.colSelect.HeaderText = ""
        Me.colSelect.MinimumWidth = 30
        Me.colSelect.Name = "colSelect"
        Me.colSelect.Width = 30
        '
        'colName
        '
        Me.colName.HeaderText = "Display Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = true
        Me.colName.Width = 95
        '
        'colFirstName
        '
        Me.colFirstName.HeaderText = "First Name (primary)"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.Width = 129
        '
        'colLastName
        '
        Me.colLastName.HeaderText = "Last Name (primary)"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.Width = 128
        '
        'colEmail
        '
        Me.colEmail.HeaderText = "Email"
        Me.colEmail.Name = "colEmail"
        Me.colEmail.ReadOnly = true
        Me.colEmail.Width = 55
        '
        'colAddress
        '
        Me.colAddress.HeaderText = "Address"
        Me.colAddress.Name = "colAddress"
        Me.colAddress.Width = 70
        '
        'colType
        '
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = true
        Me.colType.Width = 55
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.ImageIndex = 10
        Me.btnSend.ImageKey = ""
        Me.btnSend.ImageList = Me.ImageList1
        Me.btnSend.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSend.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSend.Location = New System.Drawing.Point(653, 566)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(74, 27)
        Me.btnSend.TabIndex = 98
        Me.btnSend.Text = " Send"
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSend.UseVisualStyleBackColor = false
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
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
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(733, 566)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 99
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = false
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(15, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 114
        Me.Label2.Text = "Attach:"
        '
        'btnAttach
        '
        Me.btnAttach.Appearance.Font = New System.Drawing.Font("Arial", 6!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnAttach.Appearance.Options.UseFont = true
        Me.btnAttach.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttach.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAttach.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttach.ImageKey = ""
        Me.btnAttach.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnAttach.Location = New System.Drawing.Point(62, 163)
        Me.btnAttach.Name = "btnAttach"
        Me.btnAttach.Size = New System.Drawing.Size(30, 20)
        Me.btnAttach.TabIndex = 5
        Me.btnAttach.Text = ". . ."
        Me.btnAttach.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttach.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttach.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnAttach.UseVisualStyleBackColor = false
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCount.AutoSize = true
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Location = New System.Drawing.Point(468, 542)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(0, 13)
        Me.lblCount.TabIndex = 117
        '
        'chkCreateNote
        '
        Me.chkCreateNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCreateNote.AutoCheck = false
        Me.chkCreateNote.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCreateNote.EditValue = true
        Me.chkCreateNote.Location = New System.Drawing.Point(289, 572)
        Me.chkCreateNote.Name = "chkCreateNote"
        Me.chkCreateNote.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateNote.Properties.Appearance.Options.UseBackColor = true
        Me.chkCreateNote.Properties.Caption = "Create a note on each recipient's record"
        Me.chkCreateNote.Size = New System.Drawing.Size(231, 19)
        Me.chkCreateNote.TabIndex = 14
        Me.chkCreateNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCreateNote.UseVisualStyleBackColor = false
        '
        'ofd
        '
        Me.ofd.Multiselect = true
        Me.ofd.Title = "Please select a file to attach"
        '
        'pnlAttachments
        '
        Me.pnlAttachments.AutoScroll = true
        Me.pnlAttachments.BackColor = System.Drawing.Color.Transparent
        Me.pnlAttachments.Location = New System.Drawing.Point(98, 163)
        Me.pnlAttachments.Name = "pnlAttachments"
        Me.pnlAttachments.Size = New System.Drawing.Size(350, 28)
        Me.pnlAttachments.TabIndex = 6
        '
        'cmnuAttachments
        '
        Me.cmnuAttachments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveToolStripMenuItem, Me.RemoveAllToolStripMenuItem})
        Me.cmnuAttachments.Name = "cmnuAttachments"
        Me.cmnuAttachments.Size = New System.Drawing.Size(165, 48)
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.RemoveToolStripMenuItem.Text = "Remove Selected"
        '
        'RemoveAllToolStripMenuItem
        '
        Me.RemoveAllToolStripMenuItem.Name = "RemoveAllToolStripMenuItem"
        Me.RemoveAllToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.RemoveAllToolStripMenuItem.Text = "Remove All"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = true
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(468, 437)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(217, 13)
        Me.Label3.TabIndex = 120
        Me.Label3.Text = "Other Recipients (separate with semicolon):"
        '
        'txtOtherRecipients
        '
        Me.txtOtherRecipients.AcceptsReturn = true
        Me.txtOtherRecipients.AcceptsTab = true
        Me.txtOtherRecipients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOtherRecipients.Location = New System.Drawing.Point(471, 453)
        Me.txtOtherRecipients.MultiLine = true
        Me.txtOtherRecipients.Name = "txtOtherRecipients"
        Me.txtOtherRecipients.Properties.AcceptsTab = true
        Me.txtOtherRecipients.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOtherRecipients.Size = New System.Drawing.Size(336, 86)
        Me.txtOtherRecipients.TabIndex = 9
        Me.txtOtherRecipients.WordWrap = false
        '
        'txtCC
        '
        Me.txtCC.AcceptsReturn = false
        Me.txtCC.AutoCompleteCustomSource = Nothing
        Me.txtCC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCC.Location = New System.Drawing.Point(62, 70)
        Me.txtCC.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCC.Name = "txtCC"
        Me.txtCC.PasswordChar = ""
        Me.txtCC.ShortCutsEnabled = false
        Me.txtCC.Size = New System.Drawing.Size(386, 20)
        Me.txtCC.TabIndex = 2
        Me.txtCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(34, 73)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 13)
        Me.Label9.TabIndex = 122
        Me.Label9.Text = "cc:"
        '
        'txtBCC
        '
        Me.txtBCC.AcceptsReturn = false
        Me.txtBCC.AutoCompleteCustomSource = Nothing
        Me.txtBCC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBCC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBCC.Location = New System.Drawing.Point(62, 96)
        Me.txtBCC.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.PasswordChar = ""
        Me.txtBCC.ShortCutsEnabled = false
        Me.txtBCC.Size = New System.Drawing.Size(386, 20)
        Me.txtBCC.TabIndex = 3
        Me.txtBCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(28, 99)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 124
        Me.Label10.Text = "bcc:"
        '
        'barMain
        '
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.msMain, Me.brStatus})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.lblMain, Me.pbStatus, Me.lblSuccess, Me.lblFailure, Me.msMainFile, Me.msMainSettings, Me.popFileClose})
        Me.barMain.MainMenu = Me.msMain
        Me.barMain.MaxItemId = 7
        Me.barMain.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1})
        Me.barMain.StatusBar = Me.brStatus
        '
        'msMain
        '
        Me.msMain.BarName = "Main menu"
        Me.msMain.DockCol = 0
        Me.msMain.DockRow = 0
        Me.msMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.msMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.msMainFile), New DevExpress.XtraBars.LinkPersistInfo(Me.msMainSettings)})
        Me.msMain.OptionsBar.AllowQuickCustomization = false
        Me.msMain.OptionsBar.DisableCustomization = true
        Me.msMain.OptionsBar.DrawDragBorder = false
        Me.msMain.OptionsBar.MultiLine = true
        Me.msMain.OptionsBar.UseWholeRow = true
        Me.msMain.Text = "Main menu"
        '
        'msMainFile
        '
        Me.msMainFile.ActAsDropDown = true
        Me.msMainFile.AllowDrawArrow = false
        Me.msMainFile.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.msMainFile.Caption = "File"
        Me.msMainFile.DropDownControl = Me.popFile
        Me.msMainFile.Id = 4
        Me.msMainFile.Name = "msMainFile"
        '
        'popFile
        '
        Me.popFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popFileClose)})
        Me.popFile.Manager = Me.barMain
        Me.popFile.Name = "popFile"
        '
        'popFileClose
        '
        Me.popFileClose.Caption = "Close"
        Me.popFileClose.Id = 6
        Me.popFileClose.Name = "popFileClose"
        '
        'msMainSettings
        '
        Me.msMainSettings.Caption = "Settings"
        Me.msMainSettings.Id = 5
        Me.msMainSettings.Name = "msMainSettings"
        '
        'brStatus
        '
        Me.brStatus.BarName = "Status bar"
        Me.brStatus.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.brStatus.DockCol = 0
        Me.brStatus.DockRow = 0
        Me.brStatus.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.brStatus.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.lblMain), New DevExpress.XtraBars.LinkPersistInfo(Me.pbStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.lblSuccess), New DevExpress.XtraBars.LinkPersistInfo(Me.lblFailure)})
        Me.brStatus.OptionsBar.AllowQuickCustomization = false
        Me.brStatus.OptionsBar.DrawDragBorder = false
        Me.brStatus.OptionsBar.UseWholeRow = true
        Me.brStatus.Text = "Status bar"
        '
        'lblMain
        '
        Me.lblMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblMain.Id = 0
        Me.lblMain.Name = "lblMain"
        Me.lblMain.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'pbStatus
        '
        Me.pbStatus.Caption = "BarEditItem1"
        Me.pbStatus.Edit = Me.RepositoryItemProgressBar1
        Me.pbStatus.Id = 1
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(200, 20)
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'lblSuccess
        '
        Me.lblSuccess.Caption = "Success: 0"
        Me.lblSuccess.Id = 2
        Me.lblSuccess.Name = "lblSuccess"
        Me.lblSuccess.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'lblFailure
        '
        Me.lblFailure.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblFailure.Caption = "Failure: 0"
        Me.lblFailure.Id = 3
        Me.lblFailure.Name = "lblFailure"
        Me.lblFailure.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = false
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(822, 22)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = false
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 598)
        Me.barDockControlBottom.Size = New System.Drawing.Size(822, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = false
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 22)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 576)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = false
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(822, 22)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 576)
        '
        'frmEmailAlert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(822, 623)
        Me.Controls.Add(Me.txtBCC)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtOtherRecipients)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pnlAttachments)
        Me.Controls.Add(Me.chkCreateNote)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.btnAttach)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rHTML)
        Me.Controls.Add(Me.rText)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtBody)
        Me.Controls.Add(Me.chkReturnReceipt)
        Me.Controls.Add(Me.cboPriority)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "frmEmailAlert"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Email Alert"
        CType(Me.txtBody.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReturnReceipt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReturnReceipt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPriority.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPriority, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAttach, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreateNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreateNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuAttachments.ResumeLayout(false)
        CType(Me.txtOtherRecipients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents txtBody As ControlsLib.BMMultiLineTextBox
    Friend WithEvents rHTML As ControlsLib.BMRadioButton
    Friend WithEvents rText As ControlsLib.BMRadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkReturnReceipt As ControlsLib.TGCheckBox
    Friend WithEvents cboPriority As ControlsLib.BMComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFrom As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSend As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAttach As ControlsLib.DJButton
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents chkCreateNote As ControlsLib.TGCheckBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pnlAttachments As System.Windows.Forms.Panel
    Friend WithEvents cmnuAttachments As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colSelect As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFirstName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEmail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtOtherRecipients As ControlsLib.BMMultiLineTextBox
    Friend WithEvents txtCC As ControlsLib.DJTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBCC As ControlsLib.DJTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents msMain As DevExpress.XtraBars.Bar
    Friend WithEvents brStatus As DevExpress.XtraBars.Bar
    Friend WithEvents lblMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents pbStatus As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents lblSuccess As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents lblFailure As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
    Friend WithEvents msMainFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents msMainSettings As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFile As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popFileClose As DevExpress.XtraBars.BarButtonItem
End Class
