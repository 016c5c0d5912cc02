Partial Class frmEmailAlert
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmailAlert))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim OptionsSpelling2 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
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
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEnd = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.txtBody = New DevExpress.XtraEditors.MemoEdit()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.msMain = New DevExpress.XtraBars.Bar()
        Me.msbFile = New DevExpress.XtraBars.BarButtonItem()
        Me.popFile = New DevExpress.XtraBars.PopupMenu()
        Me.popFileNewEmailAlert = New DevExpress.XtraBars.BarButtonItem()
        Me.popFileLoad = New DevExpress.XtraBars.BarButtonItem()
        Me.popFileSave = New DevExpress.XtraBars.BarButtonItem()
        Me.popFileClose = New DevExpress.XtraBars.BarButtonItem()
        Me.msbSettings = New DevExpress.XtraBars.BarButtonItem()
        Me.msbInsert = New DevExpress.XtraBars.BarButtonItem()
        Me.popInsert = New DevExpress.XtraBars.PopupMenu()
        Me.popInsertFieldCodes = New DevExpress.XtraBars.BarSubItem()
        Me.popInsertFieldCodesName = New DevExpress.XtraBars.BarButtonItem()
        Me.brStatus = New DevExpress.XtraBars.Bar()
        Me.lblSuccess = New DevExpress.XtraBars.BarStaticItem()
        Me.lblFailure = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.popSettingsSenderDisplayName = New DevExpress.XtraBars.BarButtonItem()
        Me.popSettingsReplyToAddress = New DevExpress.XtraBars.BarButtonItem()
        Me.popSettingsOutgoingServerAddress = New DevExpress.XtraBars.BarButtonItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.popSettings = New DevExpress.XtraBars.PopupMenu()
        Me.spMain = New DevExpress.XtraSpellChecker.SpellChecker()
        Me.bgSendEmails = New System.ComponentModel.BackgroundWorker()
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
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.txtBody.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popInsert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rHTML
        '
        Me.rHTML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rHTML.AutoSize = True
        Me.rHTML.Location = New System.Drawing.Point(116, 4)
        Me.rHTML.Name = "rHTML"
        Me.rHTML.Size = New System.Drawing.Size(51, 17)
        Me.rHTML.TabIndex = 11
        Me.rHTML.Text = "HTML"
        Me.rHTML.UseVisualStyleBackColor = False
        '
        'rText
        '
        Me.rText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rText.AutoSize = True
        Me.rText.Checked = True
        Me.rText.Location = New System.Drawing.Point(67, 4)
        Me.rText.Name = "rText"
        Me.rText.Size = New System.Drawing.Size(47, 17)
        Me.rText.TabIndex = 10
        Me.rText.TabStop = True
        Me.rText.Text = "Text"
        Me.rText.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(12, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Send as:"
        '
        'chkReturnReceipt
        '
        Me.chkReturnReceipt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkReturnReceipt.AutoCheck = False
        Me.chkReturnReceipt.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReturnReceipt.Location = New System.Drawing.Point(167, 31)
        Me.chkReturnReceipt.Name = "chkReturnReceipt"
        Me.chkReturnReceipt.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkReturnReceipt.Properties.Appearance.Options.UseBackColor = True
        Me.chkReturnReceipt.Properties.Appearance.Options.UseTextOptions = True
        Me.chkReturnReceipt.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReturnReceipt.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkReturnReceipt.Properties.AutoHeight = False
        Me.chkReturnReceipt.Properties.Caption = "Return Receipt"
        Me.chkReturnReceipt.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkReturnReceipt.Size = New System.Drawing.Size(98, 19)
        Me.chkReturnReceipt.TabIndex = 13
        Me.chkReturnReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkReturnReceipt.UseVisualStyleBackColor = False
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
        Me.cboPriority.DroppedDown = False
        Me.cboPriority.FormattingEnabled = False
        Me.cboPriority.Items.Add("Normal")
        Me.cboPriority.Items.Add("Low")
        Me.cboPriority.Items.Add("High")
        Me.cboPriority.Location = New System.Drawing.Point(67, 29)
        Me.cboPriority.MaxDropDownItems = 7
        Me.cboPriority.Name = "cboPriority"
        Me.cboPriority.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPriority.Size = New System.Drawing.Size(77, 20)
        Me.cboPriority.Sorted = False
        Me.cboPriority.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(12, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Priority:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(9, 172)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "BODY:"
        '
        'txtSubject
        '
        Me.txtSubject.AcceptsReturn = False
        Me.txtSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.AutoCompleteCustomSource = Nothing
        Me.txtSubject.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSubject.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSubject.Location = New System.Drawing.Point(52, 107)
        Me.txtSubject.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSubject.ShortCutsEnabled = False
        Me.txtSubject.Size = New System.Drawing.Size(241, 20)
        Me.txtSubject.TabIndex = 4
        Me.txtSubject.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(9, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "SUBJ:"
        '
        'txtFrom
        '
        Me.txtFrom.AcceptsReturn = False
        Me.txtFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFrom.AutoCompleteCustomSource = Nothing
        Me.txtFrom.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFrom.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFrom.Location = New System.Drawing.Point(52, 7)
        Me.txtFrom.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtFrom.ShortCutsEnabled = False
        Me.txtFrom.Size = New System.Drawing.Size(241, 20)
        Me.txtFrom.TabIndex = 1
        Me.txtFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(9, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "FROM:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "Recipients:"
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelect, Me.colName, Me.colFirstName, Me.colLastName, Me.colEmail, Me.colAddress, Me.colType, Me.colClient, Me.colEnd})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(6, 26)
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.Size = New System.Drawing.Size(469, 338)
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
        Me.colName.ReadOnly = True
        Me.colName.Width = 97
        '
        'colFirstName
        '
        Me.colFirstName.HeaderText = "First Name (primary)"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.Width = 124
        '
        'colLastName
        '
        Me.colLastName.HeaderText = "Last Name (primary)"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.Width = 125
        '
        'colEmail
        '
        Me.colEmail.HeaderText = "Email"
        Me.colEmail.Name = "colEmail"
        Me.colEmail.ReadOnly = True
        Me.colEmail.Width = 57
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
        Me.colType.ReadOnly = True
        Me.colType.Width = 56
        '
        'colClient
        '
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.Width = 58
        '
        'colEnd
        '
        Me.colEnd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colEnd.HeaderText = ""
        Me.colEnd.Name = "colEnd"
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.ImageKey = ""
        Me.btnSend.ImageOptions.ImageIndex = 10
        Me.btnSend.ImageOptions.ImageList = Me.ImageList1
        Me.btnSend.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSend.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnSend.Location = New System.Drawing.Point(621, 25)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(74, 27)
        Me.btnSend.TabIndex = 98
        Me.btnSend.Text = " Send"
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSend.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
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
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnClose.Location = New System.Drawing.Point(701, 25)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 99
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 138)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 114
        Me.Label2.Text = "ATTACH:"
        '
        'btnAttach
        '
        Me.btnAttach.Appearance.Font = New System.Drawing.Font("Arial", 6.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAttach.Appearance.Options.UseFont = True
        Me.btnAttach.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttach.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAttach.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttach.ImageKey = ""
        Me.btnAttach.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnAttach.Location = New System.Drawing.Point(63, 136)
        Me.btnAttach.Name = "btnAttach"
        Me.btnAttach.Size = New System.Drawing.Size(30, 20)
        Me.btnAttach.TabIndex = 5
        Me.btnAttach.Text = ". . ."
        Me.btnAttach.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttach.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAttach.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnAttach.UseVisualStyleBackColor = False
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCount.AutoSize = True
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCount.Location = New System.Drawing.Point(708, 1)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(0, 13)
        Me.lblCount.TabIndex = 117
        '
        'chkCreateNote
        '
        Me.chkCreateNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCreateNote.AutoCheck = False
        Me.chkCreateNote.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCreateNote.EditValue = True
        Me.chkCreateNote.Location = New System.Drawing.Point(289, 31)
        Me.chkCreateNote.Name = "chkCreateNote"
        Me.chkCreateNote.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateNote.Properties.Appearance.Options.UseBackColor = True
        Me.chkCreateNote.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCreateNote.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCreateNote.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCreateNote.Properties.AutoHeight = False
        Me.chkCreateNote.Properties.Caption = "Create a note on each recipient's record"
        Me.chkCreateNote.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCreateNote.Size = New System.Drawing.Size(215, 19)
        Me.chkCreateNote.TabIndex = 14
        Me.chkCreateNote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCreateNote.UseVisualStyleBackColor = False
        '
        'ofd
        '
        Me.ofd.Multiselect = True
        Me.ofd.Title = "Please select a file to attach"
        '
        'pnlAttachments
        '
        Me.pnlAttachments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAttachments.AutoScroll = True
        Me.pnlAttachments.BackColor = System.Drawing.Color.Transparent
        Me.pnlAttachments.Location = New System.Drawing.Point(99, 136)
        Me.pnlAttachments.Name = "pnlAttachments"
        Me.pnlAttachments.Size = New System.Drawing.Size(194, 28)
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
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 367)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(217, 13)
        Me.Label3.TabIndex = 120
        Me.Label3.Text = "Other Recipients (separate with semicolon):"
        '
        'txtOtherRecipients
        '
        Me.txtOtherRecipients.AcceptsReturn = True
        Me.txtOtherRecipients.AcceptsTab = True
        Me.txtOtherRecipients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOtherRecipients.Location = New System.Drawing.Point(6, 383)
        Me.txtOtherRecipients.MultiLine = True
        Me.txtOtherRecipients.Name = "txtOtherRecipients"
        Me.txtOtherRecipients.Properties.AcceptsTab = True
        Me.txtOtherRecipients.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOtherRecipients.Size = New System.Drawing.Size(469, 86)
        Me.txtOtherRecipients.TabIndex = 9
        Me.txtOtherRecipients.WordWrap = False
        '
        'txtCC
        '
        Me.txtCC.AcceptsReturn = False
        Me.txtCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCC.AutoCompleteCustomSource = Nothing
        Me.txtCC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCC.Location = New System.Drawing.Point(52, 43)
        Me.txtCC.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCC.Name = "txtCC"
        Me.txtCC.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCC.ShortCutsEnabled = False
        Me.txtCC.Size = New System.Drawing.Size(241, 20)
        Me.txtCC.TabIndex = 2
        Me.txtCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(9, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 13)
        Me.Label9.TabIndex = 122
        Me.Label9.Text = "CC:"
        '
        'txtBCC
        '
        Me.txtBCC.AcceptsReturn = False
        Me.txtBCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBCC.AutoCompleteCustomSource = Nothing
        Me.txtBCC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBCC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBCC.Location = New System.Drawing.Point(52, 69)
        Me.txtBCC.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBCC.ShortCutsEnabled = False
        Me.txtBCC.Size = New System.Drawing.Size(241, 20)
        Me.txtBCC.TabIndex = 3
        Me.txtBCC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(9, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(31, 13)
        Me.Label10.TabIndex = 124
        Me.Label10.Text = "BCC:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkCreateNote)
        Me.Panel1.Controls.Add(Me.lblCount)
        Me.Panel1.Controls.Add(Me.btnSend)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.rHTML)
        Me.Panel1.Controls.Add(Me.rText)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.chkReturnReceipt)
        Me.Panel1.Controls.Add(Me.cboPriority)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 497)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 56)
        Me.Panel1.TabIndex = 126
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 22)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtBody)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtFrom)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtSubject)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtBCC)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtCC)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnAttach)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlAttachments)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgMain)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtOtherRecipients)
        Me.SplitContainer1.Size = New System.Drawing.Size(784, 475)
        Me.SplitContainer1.SplitterDistance = 296
        Me.SplitContainer1.TabIndex = 127
        '
        'txtBody
        '
        Me.txtBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBody.Location = New System.Drawing.Point(9, 188)
        Me.txtBody.MenuManager = Me.barMain
        Me.txtBody.Name = "txtBody"
        Me.spMain.SetShowSpellCheckMenu(Me.txtBody, True)
        Me.txtBody.Size = New System.Drawing.Size(284, 281)
        Me.spMain.SetSpellCheckerOptions(Me.txtBody, OptionsSpelling2)
        Me.txtBody.TabIndex = 125
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.msMain, Me.brStatus})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.msbFile, Me.msbSettings, Me.msbInsert, Me.popFileNewEmailAlert, Me.popFileLoad, Me.popFileSave, Me.popFileClose, Me.lblSuccess, Me.lblFailure, Me.popSettingsSenderDisplayName, Me.popSettingsReplyToAddress, Me.popSettingsOutgoingServerAddress, Me.popInsertFieldCodes, Me.popInsertFieldCodesName})
        Me.barMain.MainMenu = Me.msMain
        Me.barMain.MaxItemId = 19
        Me.barMain.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemProgressBar1})
        Me.barMain.StatusBar = Me.brStatus
        '
        'msMain
        '
        Me.msMain.BarName = "Main menu"
        Me.msMain.DockCol = 0
        Me.msMain.DockRow = 0
        Me.msMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.msMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.msbFile), New DevExpress.XtraBars.LinkPersistInfo(Me.msbSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.msbInsert)})
        Me.msMain.OptionsBar.AllowQuickCustomization = False
        Me.msMain.OptionsBar.DisableCustomization = True
        Me.msMain.OptionsBar.DrawDragBorder = False
        Me.msMain.OptionsBar.MultiLine = True
        Me.msMain.OptionsBar.UseWholeRow = True
        Me.msMain.Text = "Main menu"
        '
        'msbFile
        '
        Me.msbFile.ActAsDropDown = True
        Me.msbFile.AllowDrawArrow = False
        Me.msbFile.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.msbFile.Caption = "File"
        Me.msbFile.DropDownControl = Me.popFile
        Me.msbFile.Id = 0
        Me.msbFile.Name = "msbFile"
        '
        'popFile
        '
        Me.popFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popFileNewEmailAlert), New DevExpress.XtraBars.LinkPersistInfo(Me.popFileLoad, True), New DevExpress.XtraBars.LinkPersistInfo(Me.popFileSave), New DevExpress.XtraBars.LinkPersistInfo(Me.popFileClose, True)})
        Me.popFile.Manager = Me.barMain
        Me.popFile.Name = "popFile"
        '
        'popFileNewEmailAlert
        '
        Me.popFileNewEmailAlert.Caption = "New Email Alert"
        Me.popFileNewEmailAlert.Id = 3
        Me.popFileNewEmailAlert.Name = "popFileNewEmailAlert"
        Me.popFileNewEmailAlert.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'popFileLoad
        '
        Me.popFileLoad.Caption = "Load"
        Me.popFileLoad.Id = 4
        Me.popFileLoad.Name = "popFileLoad"
        Me.popFileLoad.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'popFileSave
        '
        Me.popFileSave.Caption = "Save"
        Me.popFileSave.Id = 5
        Me.popFileSave.Name = "popFileSave"
        Me.popFileSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'popFileClose
        '
        Me.popFileClose.Caption = "Close"
        Me.popFileClose.Id = 6
        Me.popFileClose.Name = "popFileClose"
        '
        'msbSettings
        '
        Me.msbSettings.ActAsDropDown = True
        Me.msbSettings.AllowDrawArrow = False
        Me.msbSettings.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.msbSettings.Caption = "Settings"
        Me.msbSettings.Id = 1
        Me.msbSettings.Name = "msbSettings"
        '
        'msbInsert
        '
        Me.msbInsert.ActAsDropDown = True
        Me.msbInsert.AllowDrawArrow = False
        Me.msbInsert.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.msbInsert.Caption = "Insert"
        Me.msbInsert.DropDownControl = Me.popInsert
        Me.msbInsert.Id = 2
        Me.msbInsert.Name = "msbInsert"
        Me.msbInsert.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'popInsert
        '
        Me.popInsert.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popInsertFieldCodes)})
        Me.popInsert.Manager = Me.barMain
        Me.popInsert.Name = "popInsert"
        '
        'popInsertFieldCodes
        '
        Me.popInsertFieldCodes.Caption = "Field Codes"
        Me.popInsertFieldCodes.Id = 14
        Me.popInsertFieldCodes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popInsertFieldCodesName)})
        Me.popInsertFieldCodes.Name = "popInsertFieldCodes"
        '
        'popInsertFieldCodesName
        '
        Me.popInsertFieldCodesName.Caption = "[Name]"
        Me.popInsertFieldCodesName.Id = 15
        Me.popInsertFieldCodesName.Name = "popInsertFieldCodesName"
        '
        'brStatus
        '
        Me.brStatus.BarName = "Status bar"
        Me.brStatus.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.brStatus.DockCol = 0
        Me.brStatus.DockRow = 0
        Me.brStatus.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.brStatus.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.lblSuccess), New DevExpress.XtraBars.LinkPersistInfo(Me.lblFailure)})
        Me.brStatus.OptionsBar.AllowQuickCustomization = False
        Me.brStatus.OptionsBar.DrawDragBorder = False
        Me.brStatus.OptionsBar.UseWholeRow = True
        Me.brStatus.Text = "Status bar"
        '
        'lblSuccess
        '
        Me.lblSuccess.Caption = "Success: 0"
        Me.lblSuccess.Id = 9
        Me.lblSuccess.Name = "lblSuccess"
        '
        'lblFailure
        '
        Me.lblFailure.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lblFailure.Caption = "Failure: 0"
        Me.lblFailure.Id = 10
        Me.lblFailure.Name = "lblFailure"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.barMain
        Me.barDockControlTop.Size = New System.Drawing.Size(784, 22)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 553)
        Me.barDockControlBottom.Manager = Me.barMain
        Me.barDockControlBottom.Size = New System.Drawing.Size(784, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 22)
        Me.barDockControlLeft.Manager = Me.barMain
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 531)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(784, 22)
        Me.barDockControlRight.Manager = Me.barMain
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 531)
        '
        'popSettingsSenderDisplayName
        '
        Me.popSettingsSenderDisplayName.Caption = "Sender Display Name"
        Me.popSettingsSenderDisplayName.Id = 11
        Me.popSettingsSenderDisplayName.Name = "popSettingsSenderDisplayName"
        '
        'popSettingsReplyToAddress
        '
        Me.popSettingsReplyToAddress.Caption = "Reply-To Address (if different than 'From' address)"
        Me.popSettingsReplyToAddress.Id = 12
        Me.popSettingsReplyToAddress.Name = "popSettingsReplyToAddress"
        '
        'popSettingsOutgoingServerAddress
        '
        Me.popSettingsOutgoingServerAddress.Caption = "Out-going Email Server Address"
        Me.popSettingsOutgoingServerAddress.Id = 13
        Me.popSettingsOutgoingServerAddress.Name = "popSettingsOutgoingServerAddress"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'popSettings
        '
        Me.popSettings.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popSettingsSenderDisplayName), New DevExpress.XtraBars.LinkPersistInfo(Me.popSettingsReplyToAddress), New DevExpress.XtraBars.LinkPersistInfo(Me.popSettingsOutgoingServerAddress)})
        Me.popSettings.Manager = Me.barMain
        Me.popSettings.Name = "popSettings"
        '
        'spMain
        '
        Me.spMain.CheckAsYouTypeOptions.CheckControlsInParentContainer = True
        Me.spMain.Culture = New System.Globalization.CultureInfo("en-US")
        Me.spMain.ParentContainer = Me.txtBody
        Me.spMain.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
        Me.spMain.SpellingFormType = DevExpress.XtraSpellChecker.SpellingFormType.Word
        '
        'bgSendEmails
        '
        Me.bgSendEmails.WorkerReportsProgress = True
        Me.bgSendEmails.WorkerSupportsCancellation = True
        '
        'frmEmailAlert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(784, 578)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEmailAlert"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Email Alert"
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
        Me.cmnuAttachments.ResumeLayout(False)
        CType(Me.txtOtherRecipients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.txtBody.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popInsert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
