Partial Class frmSendLetter2
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSendLetter2))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rPrint = New ControlsLib.BMRadioButton()
        Me.rMailingMatrix = New ControlsLib.BMRadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pbBatchHelp = New System.Windows.Forms.PictureBox()
        Me.chkPrintBatch = New ControlsLib.TGCheckBox()
        Me.chkSendEmails = New ControlsLib.TGCheckBox()
        Me.chkAll = New ControlsLib.TGCheckBox()
        Me.chkSaveOnly = New ControlsLib.TGCheckBox()
        Me.cboSaveFormat = New ControlsLib.BMComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnPrintHelp = New ControlsLib.DJButton()
        Me.pbConfigure = New System.Windows.Forms.PictureBox()
        Me.pnlPrntOptions = New DevExpress.XtraEditors.PanelControl()
        Me.chkSaveToOneDocument = New ControlsLib.TGCheckBox()
        Me.chkPrintLabels = New ControlsLib.TGCheckBox()
        Me.chkAttachDoc = New ControlsLib.TGCheckBox()
        Me.chkEditBeforeSending = New ControlsLib.TGCheckBox()
        Me.lblPrntOptions = New DevExpress.XtraEditors.LabelControl()
        Me.btnExport = New ControlsLib.DJButton()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.lstInserts = New ControlsLib.TGListBox()
        Me.btnSend = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.cboTemplates = New ControlsLib.BMComboBox()
        Me.bwExport = New System.ComponentModel.BackgroundWorker()
        Me.chkShowColumnPrefixOptions = New DevExpress.XtraEditors.CheckEdit()
        Me.tsSelectionMode = New DevExpress.XtraEditors.ToggleSwitch()
        Me.lblSelectionMode = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDeliverBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLotNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colContactType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccountNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.pbBatchHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintBatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintBatch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSaveFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSaveFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrintHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPrntOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrntOptions.SuspendLayout()
        CType(Me.chkSaveToOneDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveToOneDocument.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAttachDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAttachDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEditBeforeSending, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEditBeforeSending.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstInserts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowColumnPrefixOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsSelectionMode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.rPrint)
        Me.Panel1.Controls.Add(Me.rMailingMatrix)
        Me.Panel1.Location = New System.Drawing.Point(618, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(166, 49)
        Me.Panel1.TabIndex = 135
        '
        'rPrint
        '
        Me.rPrint.AutoSize = True
        Me.rPrint.Location = New System.Drawing.Point(3, 3)
        Me.rPrint.Name = "rPrint"
        Me.rPrint.Size = New System.Drawing.Size(135, 17)
        Me.rPrint.TabIndex = 1
        Me.rPrint.TabStop = True
        Me.rPrint.Text = "Print hard copies for all"
        Me.rPrint.UseVisualStyleBackColor = False
        '
        'rMailingMatrix
        '
        Me.rMailingMatrix.AutoSize = True
        Me.rMailingMatrix.Checked = True
        Me.rMailingMatrix.Location = New System.Drawing.Point(3, 26)
        Me.rMailingMatrix.Name = "rMailingMatrix"
        Me.rMailingMatrix.Size = New System.Drawing.Size(152, 17)
        Me.rMailingMatrix.TabIndex = 0
        Me.rMailingMatrix.TabStop = True
        Me.rMailingMatrix.Text = "Use mailing matrix settings"
        Me.rMailingMatrix.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 134
        Me.Label2.Text = "Recipients:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 13)
        Me.Label1.TabIndex = 132
        Me.Label1.Text = "Select Letter Template (from Miscellaneous Templates list):"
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
        Me.ImageList1.Images.SetKeyName(11, "Excel.png")
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.DarkRed
        Me.Label4.Location = New System.Drawing.Point(248, 384)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(246, 13)
        Me.Label4.TabIndex = 144
        Me.Label4.Text = "Right-click to add or remove inserts / attachments"
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCount.AutoSize = True
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCount.Location = New System.Drawing.Point(733, 444)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(0, 13)
        Me.lblCount.TabIndex = 145
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.RemoveToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(118, 48)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.RemoveToolStripMenuItem.Text = "Remove"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 384)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 13)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "Inserts / Attachments"
        '
        'ofd
        '
        Me.ofd.Multiselect = True
        Me.ofd.Title = "Select Insert / Attachment"
        '
        'sfd
        '
        Me.sfd.Filter = "Microsoft Word (.doc, .docx)|*.doc;*.docx"
        Me.sfd.Title = "Save To Word Document"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.pbBatchHelp)
        Me.Panel2.Controls.Add(Me.chkPrintBatch)
        Me.Panel2.Controls.Add(Me.chkSendEmails)
        Me.Panel2.Controls.Add(Me.chkAll)
        Me.Panel2.Controls.Add(Me.chkSaveOnly)
        Me.Panel2.Controls.Add(Me.cboSaveFormat)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Location = New System.Drawing.Point(34, 35)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(192, 113)
        Me.Panel2.TabIndex = 155
        '
        'pbBatchHelp
        '
        Me.pbBatchHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbBatchHelp.Image = CType(resources.GetObject("pbBatchHelp.Image"), System.Drawing.Image)
        Me.pbBatchHelp.Location = New System.Drawing.Point(108, 91)
        Me.pbBatchHelp.Name = "pbBatchHelp"
        Me.pbBatchHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbBatchHelp.TabIndex = 166
        Me.pbBatchHelp.TabStop = False
        '
        'chkPrintBatch
        '
        Me.chkPrintBatch.AutoCheck = False
        Me.chkPrintBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintBatch.Enabled = False
        Me.chkPrintBatch.Location = New System.Drawing.Point(7, 91)
        Me.chkPrintBatch.Name = "chkPrintBatch"
        Me.chkPrintBatch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintBatch.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkPrintBatch.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrintBatch.Properties.Appearance.Options.UseForeColor = True
        Me.chkPrintBatch.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrintBatch.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrintBatch.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPrintBatch.Properties.AutoHeight = False
        Me.chkPrintBatch.Properties.Caption = "Print using batch"
        Me.chkPrintBatch.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrintBatch.Size = New System.Drawing.Size(105, 19)
        Me.chkPrintBatch.TabIndex = 165
        Me.chkPrintBatch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintBatch.UseVisualStyleBackColor = False
        '
        'chkSendEmails
        '
        Me.chkSendEmails.AutoCheck = False
        Me.chkSendEmails.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmails.Enabled = False
        Me.chkSendEmails.Location = New System.Drawing.Point(30, 49)
        Me.chkSendEmails.Name = "chkSendEmails"
        Me.chkSendEmails.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendEmails.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmails.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSendEmails.Properties.AutoHeight = False
        Me.chkSendEmails.Properties.Caption = "Send Emails"
        Me.chkSendEmails.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmails.Size = New System.Drawing.Size(87, 19)
        Me.chkSendEmails.TabIndex = 4
        Me.chkSendEmails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmails.UseVisualStyleBackColor = False
        '
        'chkAll
        '
        Me.chkAll.AutoCheck = False
        Me.chkAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAll.Enabled = False
        Me.chkAll.Location = New System.Drawing.Point(7, 72)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAll.Properties.AutoHeight = False
        Me.chkAll.Properties.Caption = "All (even emailed documents)"
        Me.chkAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAll.Size = New System.Drawing.Size(175, 19)
        Me.chkAll.TabIndex = 3
        Me.chkAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAll.UseVisualStyleBackColor = False
        '
        'chkSaveOnly
        '
        Me.chkSaveOnly.AutoCheck = False
        Me.chkSaveOnly.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveOnly.Enabled = False
        Me.chkSaveOnly.Location = New System.Drawing.Point(7, 26)
        Me.chkSaveOnly.Name = "chkSaveOnly"
        Me.chkSaveOnly.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSaveOnly.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSaveOnly.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSaveOnly.Properties.AutoHeight = False
        Me.chkSaveOnly.Properties.Caption = "Save Only (do not send)"
        Me.chkSaveOnly.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSaveOnly.Size = New System.Drawing.Size(148, 19)
        Me.chkSaveOnly.TabIndex = 2
        Me.chkSaveOnly.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveOnly.UseVisualStyleBackColor = False
        '
        'cboSaveFormat
        '
        Me.cboSaveFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSaveFormat.AutoCompleteCustomSource = resources.GetObject("cboSaveFormat.AutoCompleteCustomSource")
        Me.cboSaveFormat.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSaveFormat.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSaveFormat.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSaveFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSaveFormat.DropDownWidth = 0
        Me.cboSaveFormat.DroppedDown = False
        Me.cboSaveFormat.EditValue = "Rich Text"
        Me.cboSaveFormat.Enabled = False
        Me.cboSaveFormat.FormattingEnabled = False
        Me.cboSaveFormat.Items.Add("Rich Text")
        Me.cboSaveFormat.Items.Add("Microsoft Word")
        Me.cboSaveFormat.Items.Add("PDF")
        Me.cboSaveFormat.Location = New System.Drawing.Point(52, 3)
        Me.cboSaveFormat.MaxDropDownItems = 7
        Me.cboSaveFormat.Name = "cboSaveFormat"
        Me.cboSaveFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSaveFormat.Size = New System.Drawing.Size(126, 20)
        Me.cboSaveFormat.Sorted = False
        Me.cboSaveFormat.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Format:"
        '
        'btnPrintHelp
        '
        Me.btnPrintHelp.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnPrintHelp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrintHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintHelp.ImageKey = ""
        Me.btnPrintHelp.ImageOptions.Image = CType(resources.GetObject("btnPrintHelp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPrintHelp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPrintHelp.Location = New System.Drawing.Point(202, 5)
        Me.btnPrintHelp.Name = "btnPrintHelp"
        Me.btnPrintHelp.Size = New System.Drawing.Size(24, 24)
        Me.btnPrintHelp.TabIndex = 156
        Me.btnPrintHelp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintHelp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.tTip.SetToolTip(Me.btnPrintHelp, "Click here for an explanation of these settings.")
        Me.btnPrintHelp.UseVisualStyleBackColor = False
        '
        'pbConfigure
        '
        Me.pbConfigure.BackColor = System.Drawing.Color.Transparent
        Me.pbConfigure.Image = CType(resources.GetObject("pbConfigure.Image"), System.Drawing.Image)
        Me.pbConfigure.Location = New System.Drawing.Point(78, 65)
        Me.pbConfigure.Name = "pbConfigure"
        Me.pbConfigure.Size = New System.Drawing.Size(16, 16)
        Me.pbConfigure.TabIndex = 136
        Me.pbConfigure.TabStop = False
        '
        'pnlPrntOptions
        '
        Me.pnlPrntOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPrntOptions.Controls.Add(Me.btnPrintHelp)
        Me.pnlPrntOptions.Controls.Add(Me.chkSaveToOneDocument)
        Me.pnlPrntOptions.Controls.Add(Me.chkPrintLabels)
        Me.pnlPrntOptions.Controls.Add(Me.chkAttachDoc)
        Me.pnlPrntOptions.Controls.Add(Me.Panel2)
        Me.pnlPrntOptions.Controls.Add(Me.chkEditBeforeSending)
        Me.pnlPrntOptions.Location = New System.Drawing.Point(553, 384)
        Me.pnlPrntOptions.Name = "pnlPrntOptions"
        Me.pnlPrntOptions.Size = New System.Drawing.Size(231, 228)
        Me.pnlPrntOptions.TabIndex = 156
        '
        'chkSaveToOneDocument
        '
        Me.chkSaveToOneDocument.AutoCheck = False
        Me.chkSaveToOneDocument.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveToOneDocument.Location = New System.Drawing.Point(5, 10)
        Me.chkSaveToOneDocument.Name = "chkSaveToOneDocument"
        Me.chkSaveToOneDocument.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSaveToOneDocument.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkSaveToOneDocument.Properties.Appearance.Options.UseBackColor = True
        Me.chkSaveToOneDocument.Properties.Appearance.Options.UseForeColor = True
        Me.chkSaveToOneDocument.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSaveToOneDocument.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSaveToOneDocument.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSaveToOneDocument.Properties.AutoHeight = False
        Me.chkSaveToOneDocument.Properties.Caption = "Save as one document"
        Me.chkSaveToOneDocument.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSaveToOneDocument.Size = New System.Drawing.Size(141, 19)
        Me.chkSaveToOneDocument.TabIndex = 146
        Me.chkSaveToOneDocument.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveToOneDocument.UseVisualStyleBackColor = False
        '
        'chkPrintLabels
        '
        Me.chkPrintLabels.AutoCheck = False
        Me.chkPrintLabels.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintLabels.Location = New System.Drawing.Point(5, 204)
        Me.chkPrintLabels.Name = "chkPrintLabels"
        Me.chkPrintLabels.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintLabels.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkPrintLabels.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrintLabels.Properties.Appearance.Options.UseForeColor = True
        Me.chkPrintLabels.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrintLabels.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrintLabels.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPrintLabels.Properties.AutoHeight = False
        Me.chkPrintLabels.Properties.Caption = "Print labels"
        Me.chkPrintLabels.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrintLabels.Size = New System.Drawing.Size(83, 19)
        Me.chkPrintLabels.TabIndex = 148
        Me.chkPrintLabels.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintLabels.UseVisualStyleBackColor = False
        '
        'chkAttachDoc
        '
        Me.chkAttachDoc.AutoCheck = False
        Me.chkAttachDoc.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAttachDoc.EditValue = True
        Me.chkAttachDoc.Location = New System.Drawing.Point(5, 179)
        Me.chkAttachDoc.Name = "chkAttachDoc"
        Me.chkAttachDoc.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAttachDoc.Properties.Appearance.Options.UseBackColor = True
        Me.chkAttachDoc.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAttachDoc.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAttachDoc.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAttachDoc.Properties.AutoHeight = False
        Me.chkAttachDoc.Properties.Caption = "Attach to recipients' records"
        Me.chkAttachDoc.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAttachDoc.Size = New System.Drawing.Size(170, 19)
        Me.chkAttachDoc.TabIndex = 149
        Me.chkAttachDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAttachDoc.UseVisualStyleBackColor = False
        '
        'chkEditBeforeSending
        '
        Me.chkEditBeforeSending.AutoCheck = False
        Me.chkEditBeforeSending.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEditBeforeSending.Location = New System.Drawing.Point(5, 154)
        Me.chkEditBeforeSending.Name = "chkEditBeforeSending"
        Me.chkEditBeforeSending.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEditBeforeSending.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkEditBeforeSending.Properties.Appearance.Options.UseBackColor = True
        Me.chkEditBeforeSending.Properties.Appearance.Options.UseForeColor = True
        Me.chkEditBeforeSending.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEditBeforeSending.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEditBeforeSending.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEditBeforeSending.Properties.AutoHeight = False
        Me.chkEditBeforeSending.Properties.Caption = "View/Edit before sending"
        Me.chkEditBeforeSending.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEditBeforeSending.Size = New System.Drawing.Size(157, 19)
        Me.chkEditBeforeSending.TabIndex = 153
        Me.chkEditBeforeSending.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEditBeforeSending.UseVisualStyleBackColor = False
        '
        'lblPrntOptions
        '
        Me.lblPrntOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPrntOptions.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.lblPrntOptions.Location = New System.Drawing.Point(568, 375)
        Me.lblPrntOptions.Name = "lblPrntOptions"
        Me.lblPrntOptions.Size = New System.Drawing.Size(68, 15)
        Me.lblPrntOptions.TabIndex = 157
        Me.lblPrntOptions.Text = "Print Options:"
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.ImageKey = ""
        Me.btnExport.ImageOptions.ImageIndex = 11
        Me.btnExport.ImageOptions.ImageList = Me.ImageList1
        Me.btnExport.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnExport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnExport.Location = New System.Drawing.Point(15, 618)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(79, 27)
        Me.btnExport.TabIndex = 150
        Me.btnExport.Text = " Export"
        Me.btnExport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnExport.UseVisualStyleBackColor = False
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageOptions.Image = CType(resources.GetObject("btnDown.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnDown.Location = New System.Drawing.Point(514, 504)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 143
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageOptions.Image = CType(resources.GetObject("btnUp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnUp.Location = New System.Drawing.Point(514, 475)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 142
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'lstInserts
        '
        Me.lstInserts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstInserts.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstInserts.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstInserts.FormattingEnabled = False
        Me.lstInserts.Location = New System.Drawing.Point(15, 399)
        Me.lstInserts.Name = "lstInserts"
        Me.lstInserts.Size = New System.Drawing.Size(495, 213)
        Me.lstInserts.Sorted = False
        Me.lstInserts.TabIndex = 141
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.ImageKey = ""
        Me.btnSend.ImageOptions.ImageIndex = 3
        Me.btnSend.ImageOptions.ImageList = Me.ImageList1
        Me.btnSend.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSend.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSend.Location = New System.Drawing.Point(630, 618)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(74, 27)
        Me.btnSend.TabIndex = 139
        Me.btnSend.Text = " Send"
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSend.UseVisualStyleBackColor = False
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
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(710, 618)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 138
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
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
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelect, Me.colName, Me.colFirstName, Me.colLastName, Me.colDeliverBy, Me.colAddress, Me.colEmail, Me.colType, Me.colBalance, Me.colUnitAddress, Me.colLotNumber, Me.colUnitNumber, Me.colClient, Me.colContactType, Me.colAccountNumber})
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
        Me.dgMain.Location = New System.Drawing.Point(15, 83)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(769, 286)
        Me.dgMain.TabIndex = 137
        '
        'cboTemplates
        '
        Me.cboTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTemplates.AutoCompleteCustomSource = resources.GetObject("cboTemplates.AutoCompleteCustomSource")
        Me.cboTemplates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTemplates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTemplates.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplates.DropDownWidth = 0
        Me.cboTemplates.DroppedDown = False
        Me.cboTemplates.FormattingEnabled = False
        Me.cboTemplates.Location = New System.Drawing.Point(15, 25)
        Me.cboTemplates.MaxDropDownItems = 7
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTemplates.Size = New System.Drawing.Size(317, 20)
        Me.cboTemplates.Sorted = False
        Me.cboTemplates.TabIndex = 133
        '
        'chkShowColumnPrefixOptions
        '
        Me.chkShowColumnPrefixOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowColumnPrefixOptions.Location = New System.Drawing.Point(100, 623)
        Me.chkShowColumnPrefixOptions.Name = "chkShowColumnPrefixOptions"
        Me.chkShowColumnPrefixOptions.Properties.Caption = "Show Column Prefix Options"
        Me.chkShowColumnPrefixOptions.Size = New System.Drawing.Size(200, 19)
        Me.chkShowColumnPrefixOptions.TabIndex = 158
        '
        'tsSelectionMode
        '
        Me.tsSelectionMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsSelectionMode.Location = New System.Drawing.Point(689, 57)
        Me.tsSelectionMode.Name = "tsSelectionMode"
        Me.tsSelectionMode.Properties.OffText = "Off"
        Me.tsSelectionMode.Properties.OnText = "On"
        Me.tsSelectionMode.Size = New System.Drawing.Size(95, 24)
        Me.tsSelectionMode.TabIndex = 159
        '
        'lblSelectionMode
        '
        Me.lblSelectionMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelectionMode.Location = New System.Drawing.Point(578, 62)
        Me.lblSelectionMode.Name = "lblSelectionMode"
        Me.lblSelectionMode.Size = New System.Drawing.Size(105, 13)
        Me.lblSelectionMode.TabIndex = 160
        Me.lblSelectionMode.Text = "Quick Selection Mode:"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SimpleButton1.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButton1.ImageOptions.ImageUri.Uri = "Print;Size16x16"
        Me.SimpleButton1.Location = New System.Drawing.Point(100, 65)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(16, 16)
        Me.SimpleButton1.TabIndex = 162
        Me.SimpleButton1.ToolTip = "Print Recipient List"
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
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 61
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "First Name (primary)"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 133
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Last Name (primary)"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 131
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn4.HeaderText = "Delivery Method"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 116
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Mailing Address"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 73
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Email"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 59
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 55
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn8.HeaderText = "Balance"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Unit Address"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Visible = False
        Me.DataGridViewTextBoxColumn9.Width = 98
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Lot Number"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Visible = False
        Me.DataGridViewTextBoxColumn10.Width = 92
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Unit Number"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Visible = False
        Me.DataGridViewTextBoxColumn11.Width = 98
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "Client"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Visible = False
        Me.DataGridViewTextBoxColumn12.Width = 62
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "Contact Type"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "Account Number"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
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
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 61
        '
        'colFirstName
        '
        Me.colFirstName.HeaderText = "First Name (primary)"
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.ReadOnly = True
        Me.colFirstName.Width = 133
        '
        'colLastName
        '
        Me.colLastName.HeaderText = "Last Name (primary)"
        Me.colLastName.Name = "colLastName"
        Me.colLastName.ReadOnly = True
        Me.colLastName.Width = 131
        '
        'colDeliverBy
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDeliverBy.DefaultCellStyle = DataGridViewCellStyle5
        Me.colDeliverBy.HeaderText = "Delivery Method"
        Me.colDeliverBy.Name = "colDeliverBy"
        Me.colDeliverBy.ReadOnly = True
        Me.colDeliverBy.Width = 116
        '
        'colAddress
        '
        Me.colAddress.HeaderText = "Mailing Address"
        Me.colAddress.Name = "colAddress"
        Me.colAddress.ReadOnly = True
        Me.colAddress.Width = 73
        '
        'colEmail
        '
        Me.colEmail.HeaderText = "Email"
        Me.colEmail.Name = "colEmail"
        Me.colEmail.ReadOnly = True
        Me.colEmail.Width = 59
        '
        'colType
        '
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 55
        '
        'colBalance
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colBalance.DefaultCellStyle = DataGridViewCellStyle6
        Me.colBalance.HeaderText = "Balance"
        Me.colBalance.Name = "colBalance"
        Me.colBalance.ReadOnly = True
        '
        'colUnitAddress
        '
        Me.colUnitAddress.HeaderText = "Unit Address"
        Me.colUnitAddress.Name = "colUnitAddress"
        Me.colUnitAddress.ReadOnly = True
        Me.colUnitAddress.Visible = False
        Me.colUnitAddress.Width = 98
        '
        'colLotNumber
        '
        Me.colLotNumber.HeaderText = "Lot Number"
        Me.colLotNumber.Name = "colLotNumber"
        Me.colLotNumber.ReadOnly = True
        Me.colLotNumber.Visible = False
        Me.colLotNumber.Width = 92
        '
        'colUnitNumber
        '
        Me.colUnitNumber.HeaderText = "Unit Number"
        Me.colUnitNumber.Name = "colUnitNumber"
        Me.colUnitNumber.ReadOnly = True
        Me.colUnitNumber.Visible = False
        Me.colUnitNumber.Width = 98
        '
        'colClient
        '
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Visible = False
        Me.colClient.Width = 62
        '
        'colContactType
        '
        Me.colContactType.HeaderText = "Contact Type"
        Me.colContactType.Name = "colContactType"
        '
        'colAccountNumber
        '
        Me.colAccountNumber.HeaderText = "Account Number"
        Me.colAccountNumber.Name = "colAccountNumber"
        Me.colAccountNumber.ReadOnly = True
        '
        'frmSendLetter2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 652)
        Me.Controls.Add(Me.SimpleButton1)
        Me.Controls.Add(Me.lblSelectionMode)
        Me.Controls.Add(Me.tsSelectionMode)
        Me.Controls.Add(Me.chkShowColumnPrefixOptions)
        Me.Controls.Add(Me.lblPrntOptions)
        Me.Controls.Add(Me.pnlPrntOptions)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.lstInserts)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.pbConfigure)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboTemplates)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSendLetter2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Send Letters"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.pbBatchHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintBatch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintBatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSaveFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSaveFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrintHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPrntOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPrntOptions.ResumeLayout(False)
        CType(Me.chkSaveToOneDocument.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveToOneDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintLabels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAttachDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAttachDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEditBeforeSending.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEditBeforeSending, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstInserts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowColumnPrefixOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsSelectionMode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
