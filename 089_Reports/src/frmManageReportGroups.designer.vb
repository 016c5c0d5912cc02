Partial Class frmManageReportGroups
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManageReportGroups))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmSelected = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmSelectedRemoveReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmSelectedChangeDisplayName = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmSelectedResetDisplayName = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlFolder = New System.Windows.Forms.Panel()
        Me.chkOverwriteReport = New ControlsLib.TGCheckBox()
        Me.chkResale = New ControlsLib.TGCheckBox()
        Me.btnFolder = New ControlsLib.DJButton()
        Me.txtFolder = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlWeb = New System.Windows.Forms.Panel()
        Me.pbHelpPostToWeb = New System.Windows.Forms.PictureBox()
        Me.chkPostToWeb = New ControlsLib.TGCheckBox()
        Me.pnlEmail = New System.Windows.Forms.Panel()
        Me.pbHelpSendEmail = New System.Windows.Forms.PictureBox()
        Me.chkSendEmail = New ControlsLib.TGCheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnEmail = New ControlsLib.DJButton()
        Me.txtEmailAddresses = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmAll = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmAllAddReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.dgAllReports = New ControlsLib.DJWindowsDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnAdd = New ControlsLib.DJButton()
        Me.btnRemove = New ControlsLib.DJButton()
        Me.dgSelectedReports = New ControlsLib.DJWindowsDataGridView()
        Me.colReport = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colConfigured = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colConfigure = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colLandscape = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSelDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.cmbGroups = New ControlsLib.BMComboBox()
        Me.cmbCoverSheet = New ControlsLib.BMComboBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.llEdit = New ControlsLib.DJLinkLabel()
        Me.llDelete = New ControlsLib.DJLinkLabel()
        Me.llAdd = New ControlsLib.DJLinkLabel()
        Me.cmSelected.SuspendLayout()
        Me.pnlFolder.SuspendLayout()
        CType(Me.chkOverwriteReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverwriteReport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFolder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWeb.SuspendLayout()
        CType(Me.pbHelpPostToWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPostToWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPostToWeb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEmail.SuspendLayout()
        CType(Me.pbHelpSendEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.btnEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmailAddresses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmAll.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.dgAllReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRemove, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSelectedReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbGroups.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCoverSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCoverSheet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Available Reports:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(130, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Report Group Name:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(2, "not configurable.png")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(6, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Selected Reports:"
        '
        'cmSelected
        '
        Me.cmSelected.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmSelectedRemoveReport, Me.ToolStripSeparator1, Me.cmSelectedChangeDisplayName, Me.cmSelectedResetDisplayName})
        Me.cmSelected.Name = "cmSelected"
        Me.cmSelected.Size = New System.Drawing.Size(192, 76)
        '
        'cmSelectedRemoveReport
        '
        Me.cmSelectedRemoveReport.Name = "cmSelectedRemoveReport"
        Me.cmSelectedRemoveReport.Size = New System.Drawing.Size(191, 22)
        Me.cmSelectedRemoveReport.Text = "Remove Report"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(188, 6)
        '
        'cmSelectedChangeDisplayName
        '
        Me.cmSelectedChangeDisplayName.Name = "cmSelectedChangeDisplayName"
        Me.cmSelectedChangeDisplayName.Size = New System.Drawing.Size(191, 22)
        Me.cmSelectedChangeDisplayName.Text = "Change Display Name"
        '
        'cmSelectedResetDisplayName
        '
        Me.cmSelectedResetDisplayName.Name = "cmSelectedResetDisplayName"
        Me.cmSelectedResetDisplayName.Size = New System.Drawing.Size(191, 22)
        Me.cmSelectedResetDisplayName.Text = "Reset Display Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(130, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 13)
        Me.Label4.TabIndex = 63
        Me.Label4.Text = "Report Cover Sheet:"
        '
        'pnlFolder
        '
        Me.pnlFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFolder.BackColor = System.Drawing.Color.Transparent
        Me.pnlFolder.Controls.Add(Me.chkOverwriteReport)
        Me.pnlFolder.Controls.Add(Me.chkResale)
        Me.pnlFolder.Controls.Add(Me.btnFolder)
        Me.pnlFolder.Controls.Add(Me.txtFolder)
        Me.pnlFolder.Controls.Add(Me.Label5)
        Me.pnlFolder.Enabled = False
        Me.pnlFolder.Location = New System.Drawing.Point(11, 17)
        Me.pnlFolder.Name = "pnlFolder"
        Me.pnlFolder.Size = New System.Drawing.Size(387, 51)
        Me.pnlFolder.TabIndex = 65
        '
        'chkOverwriteReport
        '
        Me.chkOverwriteReport.AutoCheck = False
        Me.chkOverwriteReport.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOverwriteReport.Location = New System.Drawing.Point(156, 28)
        Me.chkOverwriteReport.Name = "chkOverwriteReport"
        Me.chkOverwriteReport.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOverwriteReport.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOverwriteReport.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkOverwriteReport.Properties.AutoHeight = False
        Me.chkOverwriteReport.Properties.Caption = "Overwrite Previous Report"
        Me.chkOverwriteReport.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOverwriteReport.Size = New System.Drawing.Size(148, 20)
        Me.chkOverwriteReport.TabIndex = 4
        Me.chkOverwriteReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOverwriteReport.UseVisualStyleBackColor = False
        '
        'chkResale
        '
        Me.chkResale.AutoCheck = False
        Me.chkResale.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkResale.Location = New System.Drawing.Point(92, 28)
        Me.chkResale.Name = "chkResale"
        Me.chkResale.Properties.Appearance.Options.UseTextOptions = True
        Me.chkResale.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkResale.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkResale.Properties.AutoHeight = False
        Me.chkResale.Properties.Caption = "Resale"
        Me.chkResale.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkResale.Size = New System.Drawing.Size(58, 17)
        Me.chkResale.TabIndex = 3
        Me.chkResale.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkResale.UseVisualStyleBackColor = False
        '
        'btnFolder
        '
        Me.btnFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFolder.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFolder.Appearance.Options.UseFont = True
        Me.btnFolder.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFolder.ImageKey = ""
        Me.btnFolder.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnFolder.Location = New System.Drawing.Point(356, 4)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New System.Drawing.Size(28, 20)
        Me.btnFolder.TabIndex = 2
        Me.btnFolder.Text = "..."
        Me.btnFolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFolder.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnFolder.ToolTip = "Select Portal Folder"
        Me.btnFolder.UseVisualStyleBackColor = False
        '
        'txtFolder
        '
        Me.txtFolder.AcceptsReturn = False
        Me.txtFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder.AutoCompleteCustomSource = Nothing
        Me.txtFolder.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFolder.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFolder.Location = New System.Drawing.Point(92, 4)
        Me.txtFolder.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.PasswordChar = ""
        Me.txtFolder.Properties.ReadOnly = True
        Me.txtFolder.ShortCutsEnabled = False
        Me.txtFolder.Size = New System.Drawing.Size(259, 20)
        Me.txtFolder.TabIndex = 1
        Me.txtFolder.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(17, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Portal Folder:"
        '
        'pnlWeb
        '
        Me.pnlWeb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlWeb.BackColor = System.Drawing.Color.Transparent
        Me.pnlWeb.Controls.Add(Me.pbHelpPostToWeb)
        Me.pnlWeb.Controls.Add(Me.chkPostToWeb)
        Me.pnlWeb.Controls.Add(Me.pnlFolder)
        Me.pnlWeb.Location = New System.Drawing.Point(389, 59)
        Me.pnlWeb.Name = "pnlWeb"
        Me.pnlWeb.Size = New System.Drawing.Size(401, 71)
        Me.pnlWeb.TabIndex = 66
        Me.pnlWeb.Visible = False
        '
        'pbHelpPostToWeb
        '
        Me.pbHelpPostToWeb.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbHelpPostToWeb.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpPostToWeb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpPostToWeb.Image = CType(resources.GetObject("pbHelpPostToWeb.Image"), System.Drawing.Image)
        Me.pbHelpPostToWeb.Location = New System.Drawing.Point(105, 2)
        Me.pbHelpPostToWeb.Name = "pbHelpPostToWeb"
        Me.pbHelpPostToWeb.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpPostToWeb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpPostToWeb.TabIndex = 66
        Me.pbHelpPostToWeb.TabStop = False
        Me.pbHelpPostToWeb.Tag = "75"
        '
        'chkPostToWeb
        '
        Me.chkPostToWeb.AutoCheck = False
        Me.chkPostToWeb.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPostToWeb.Location = New System.Drawing.Point(11, 4)
        Me.chkPostToWeb.Name = "chkPostToWeb"
        Me.chkPostToWeb.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPostToWeb.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPostToWeb.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPostToWeb.Properties.AutoHeight = False
        Me.chkPostToWeb.Properties.Caption = "Post to Portal"
        Me.chkPostToWeb.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPostToWeb.Size = New System.Drawing.Size(95, 17)
        Me.chkPostToWeb.TabIndex = 64
        Me.chkPostToWeb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPostToWeb.UseVisualStyleBackColor = False
        '
        'pnlEmail
        '
        Me.pnlEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlEmail.BackColor = System.Drawing.Color.Transparent
        Me.pnlEmail.Controls.Add(Me.pbHelpSendEmail)
        Me.pnlEmail.Controls.Add(Me.chkSendEmail)
        Me.pnlEmail.Controls.Add(Me.Panel4)
        Me.pnlEmail.Location = New System.Drawing.Point(390, 2)
        Me.pnlEmail.Name = "pnlEmail"
        Me.pnlEmail.Size = New System.Drawing.Size(401, 57)
        Me.pnlEmail.TabIndex = 67
        Me.pnlEmail.Visible = False
        '
        'pbHelpSendEmail
        '
        Me.pbHelpSendEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbHelpSendEmail.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpSendEmail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpSendEmail.Image = CType(resources.GetObject("pbHelpSendEmail.Image"), System.Drawing.Image)
        Me.pbHelpSendEmail.Location = New System.Drawing.Point(104, 8)
        Me.pbHelpSendEmail.Name = "pbHelpSendEmail"
        Me.pbHelpSendEmail.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpSendEmail.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpSendEmail.TabIndex = 66
        Me.pbHelpSendEmail.TabStop = False
        Me.pbHelpSendEmail.Tag = "76"
        '
        'chkSendEmail
        '
        Me.chkSendEmail.AutoCheck = False
        Me.chkSendEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmail.Location = New System.Drawing.Point(11, 10)
        Me.chkSendEmail.Name = "chkSendEmail"
        Me.chkSendEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmail.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSendEmail.Properties.AutoHeight = False
        Me.chkSendEmail.Properties.Caption = "Send via Email"
        Me.chkSendEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmail.Size = New System.Drawing.Size(94, 17)
        Me.chkSendEmail.TabIndex = 64
        Me.chkSendEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmail.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.btnEmail)
        Me.Panel4.Controls.Add(Me.txtEmailAddresses)
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Enabled = False
        Me.Panel4.Location = New System.Drawing.Point(11, 23)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(387, 28)
        Me.Panel4.TabIndex = 65
        '
        'btnEmail
        '
        Me.btnEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEmail.Appearance.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmail.Appearance.Options.UseFont = True
        Me.btnEmail.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.ImageKey = ""
        Me.btnEmail.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnEmail.Location = New System.Drawing.Point(356, 4)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(28, 20)
        Me.btnEmail.TabIndex = 2
        Me.btnEmail.Text = "..."
        Me.btnEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnEmail.ToolTip = "Add Email Addresses"
        Me.btnEmail.UseVisualStyleBackColor = False
        '
        'txtEmailAddresses
        '
        Me.txtEmailAddresses.AcceptsReturn = False
        Me.txtEmailAddresses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailAddresses.AutoCompleteCustomSource = Nothing
        Me.txtEmailAddresses.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEmailAddresses.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtEmailAddresses.Location = New System.Drawing.Point(91, 4)
        Me.txtEmailAddresses.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtEmailAddresses.Name = "txtEmailAddresses"
        Me.txtEmailAddresses.PasswordChar = ""
        Me.txtEmailAddresses.Properties.ReadOnly = True
        Me.txtEmailAddresses.ShortCutsEnabled = False
        Me.txtEmailAddresses.Size = New System.Drawing.Size(260, 20)
        Me.txtEmailAddresses.TabIndex = 1
        Me.txtEmailAddresses.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(17, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Address(es):"
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewImageColumn1.HeaderText = "Configure"
        Me.DataGridViewImageColumn1.Image = CType(resources.GetObject("DataGridViewImageColumn1.Image"), System.Drawing.Image)
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(118, 62)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'cmAll
        '
        Me.cmAll.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmAllAddReport})
        Me.cmAll.Name = "cmAll"
        Me.cmAll.Size = New System.Drawing.Size(135, 26)
        '
        'cmAllAddReport
        '
        Me.cmAllAddReport.Name = "cmAllAddReport"
        Me.cmAllAddReport.Size = New System.Drawing.Size(134, 22)
        Me.cmAllAddReport.Text = "Add Report"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = ""
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.HeaderText = "Report"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Configured"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn2
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.NullValue = False
        Me.DataGridViewCheckBoxColumn2.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Landscape"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.HeaderText = ""
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainerControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.SplitContainerControl1.Location = New System.Drawing.Point(2, 133)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.dgAllReports)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.btnAdd)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.btnRemove)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.dgSelectedReports)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btnDown)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btnUp)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(792, 435)
        Me.SplitContainerControl1.SplitterPosition = 359
        Me.SplitContainerControl1.TabIndex = 58
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'dgAllReports
        '
        Me.dgAllReports.AllowUserToAddRows = False
        Me.dgAllReports.AllowUserToDeleteRows = False
        Me.dgAllReports.AllowUserToResizeRows = False
        Me.dgAllReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgAllReports.BackgroundColor = System.Drawing.Color.White
        Me.dgAllReports.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgAllReports.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgAllReports.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgAllReports.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAllReports.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.colDesc, Me.DataGridViewTextBoxColumn2})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAllReports.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgAllReports.EnableHeadersVisualStyles = False
        Me.dgAllReports.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgAllReports.Location = New System.Drawing.Point(9, 22)
        Me.dgAllReports.MultiSelect = False
        Me.dgAllReports.Name = "dgAllReports"
        Me.dgAllReports.RowHeadersVisible = False
        Me.dgAllReports.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAllReports.Size = New System.Drawing.Size(310, 400)
        Me.dgAllReports.TabIndex = 58
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Report"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 64
        '
        'colDesc
        '
        Me.colDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        Me.colDesc.Width = 84
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = ""
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.ImageKey = ""
        Me.btnAdd.ImageOptions.Image = CType(resources.GetObject("btnAdd.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAdd.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnAdd.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnAdd.Location = New System.Drawing.Point(325, 22)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(28, 23)
        Me.btnAdd.TabIndex = 12
        Me.btnAdd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAdd.ToolTip = "Select Report"
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.ImageKey = ""
        Me.btnRemove.ImageOptions.Image = CType(resources.GetObject("btnRemove.ImageOptions.Image"), System.Drawing.Image)
        Me.btnRemove.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnRemove.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnRemove.Location = New System.Drawing.Point(325, 51)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(28, 23)
        Me.btnRemove.TabIndex = 11
        Me.btnRemove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRemove.ToolTip = "Remove Report"
        Me.btnRemove.UseVisualStyleBackColor = False
        '
        'dgSelectedReports
        '
        Me.dgSelectedReports.AllowUserToAddRows = False
        Me.dgSelectedReports.AllowUserToDeleteRows = False
        Me.dgSelectedReports.AllowUserToResizeRows = False
        Me.dgSelectedReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSelectedReports.BackgroundColor = System.Drawing.Color.White
        Me.dgSelectedReports.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgSelectedReports.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgSelectedReports.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgSelectedReports.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSelectedReports.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colReport, Me.colConfigured, Me.colConfigure, Me.colLandscape, Me.colSelDesc, Me.colFill})
        Me.dgSelectedReports.ContextMenuStrip = Me.cmSelected
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSelectedReports.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgSelectedReports.EnableHeadersVisualStyles = False
        Me.dgSelectedReports.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgSelectedReports.Location = New System.Drawing.Point(9, 22)
        Me.dgSelectedReports.MultiSelect = False
        Me.dgSelectedReports.Name = "dgSelectedReports"
        Me.dgSelectedReports.RowHeadersVisible = False
        Me.dgSelectedReports.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgSelectedReports.Size = New System.Drawing.Size(378, 400)
        Me.dgSelectedReports.TabIndex = 57
        '
        'colReport
        '
        Me.colReport.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colReport.HeaderText = "Report"
        Me.colReport.Name = "colReport"
        Me.colReport.ReadOnly = True
        Me.colReport.Width = 64
        '
        'colConfigured
        '
        Me.colConfigured.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colConfigured.HeaderText = "Configured"
        Me.colConfigured.Name = "colConfigured"
        Me.colConfigured.ReadOnly = True
        Me.colConfigured.Width = 65
        '
        'colConfigure
        '
        Me.colConfigure.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colConfigure.HeaderText = "Configure"
        Me.colConfigure.Image = CType(resources.GetObject("colConfigure.Image"), System.Drawing.Image)
        Me.colConfigure.Name = "colConfigure"
        Me.colConfigure.ReadOnly = True
        Me.colConfigure.Width = 59
        '
        'colLandscape
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.NullValue = False
        Me.colLandscape.DefaultCellStyle = DataGridViewCellStyle13
        Me.colLandscape.HeaderText = "Landscape"
        Me.colLandscape.Name = "colLandscape"
        '
        'colSelDesc
        '
        Me.colSelDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colSelDesc.HeaderText = "Description"
        Me.colSelDesc.Name = "colSelDesc"
        Me.colSelDesc.ReadOnly = True
        Me.colSelDesc.Width = 84
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageOptions.Image = CType(resources.GetObject("btnDown.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnDown.Location = New System.Drawing.Point(393, 51)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 56
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.ToolTip = "Move Down"
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageOptions.Image = CType(resources.GetObject("btnUp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnUp.Location = New System.Drawing.Point(393, 22)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 55
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.ToolTip = "Move Up"
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'cmbGroups
        '
        Me.cmbGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbGroups.AutoCompleteCustomSource = CType(resources.GetObject("cmbGroups.AutoCompleteCustomSource"), Object)
        Me.cmbGroups.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbGroups.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbGroups.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroups.DropDownWidth = 0
        Me.cmbGroups.DroppedDown = False
        Me.cmbGroups.FormattingEnabled = False
        Me.cmbGroups.Location = New System.Drawing.Point(133, 22)
        Me.cmbGroups.MaxDropDownItems = 7
        Me.cmbGroups.Name = "cmbGroups"
        Me.cmbGroups.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbGroups.Size = New System.Drawing.Size(250, 20)
        Me.cmbGroups.Sorted = False
        Me.cmbGroups.TabIndex = 0
        '
        'cmbCoverSheet
        '
        Me.cmbCoverSheet.AutoCompleteCustomSource = CType(resources.GetObject("cmbCoverSheet.AutoCompleteCustomSource"), Object)
        Me.cmbCoverSheet.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbCoverSheet.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbCoverSheet.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbCoverSheet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCoverSheet.DropDownWidth = 0
        Me.cmbCoverSheet.DroppedDown = False
        Me.cmbCoverSheet.FormattingEnabled = False
        Me.cmbCoverSheet.Location = New System.Drawing.Point(133, 92)
        Me.cmbCoverSheet.MaxDropDownItems = 7
        Me.cmbCoverSheet.Name = "cmbCoverSheet"
        Me.cmbCoverSheet.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCoverSheet.Size = New System.Drawing.Size(250, 20)
        Me.cmbCoverSheet.Sorted = False
        Me.cmbCoverSheet.TabIndex = 62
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
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnSave.Location = New System.Drawing.Point(630, 576)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 1
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopLeft
        Me.btnClose.Location = New System.Drawing.Point(710, 576)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = " Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'llEdit
        '
        Me.llEdit.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llEdit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llEdit.Appearance.Options.UseBackColor = True
        Me.llEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llEdit.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llEdit.LinkColor = System.Drawing.Color.Empty
        Me.llEdit.Location = New System.Drawing.Point(165, 45)
        Me.llEdit.Name = "llEdit"
        Me.llEdit.Size = New System.Drawing.Size(18, 13)
        Me.llEdit.TabIndex = 6
        Me.llEdit.TabStop = True
        Me.llEdit.Text = "Edit"
        Me.llEdit.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llDelete
        '
        Me.llDelete.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llDelete.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llDelete.Appearance.Options.UseBackColor = True
        Me.llDelete.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llDelete.LinkColor = System.Drawing.Color.Empty
        Me.llDelete.Location = New System.Drawing.Point(193, 45)
        Me.llDelete.Name = "llDelete"
        Me.llDelete.Size = New System.Drawing.Size(31, 13)
        Me.llDelete.TabIndex = 5
        Me.llDelete.TabStop = True
        Me.llDelete.Text = "Delete"
        Me.llDelete.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llAdd
        '
        Me.llAdd.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llAdd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llAdd.Appearance.Options.UseBackColor = True
        Me.llAdd.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llAdd.LinkColor = System.Drawing.Color.Empty
        Me.llAdd.Location = New System.Drawing.Point(136, 45)
        Me.llAdd.Name = "llAdd"
        Me.llAdd.Size = New System.Drawing.Size(19, 13)
        Me.llAdd.TabIndex = 4
        Me.llAdd.TabStop = True
        Me.llAdd.Text = "Add"
        Me.llAdd.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'frmManageReportGroups
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(796, 609)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.cmbGroups)
        Me.Controls.Add(Me.pnlEmail)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbCoverSheet)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.llEdit)
        Me.Controls.Add(Me.llDelete)
        Me.Controls.Add(Me.llAdd)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pnlWeb)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(646, 417)
        Me.Name = "frmManageReportGroups"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report Groups"
        Me.TransparencyKey = System.Drawing.Color.Magenta
        Me.cmSelected.ResumeLayout(False)
        Me.pnlFolder.ResumeLayout(False)
        Me.pnlFolder.PerformLayout()
        CType(Me.chkOverwriteReport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverwriteReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFolder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWeb.ResumeLayout(False)
        Me.pnlWeb.PerformLayout()
        CType(Me.pbHelpPostToWeb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPostToWeb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPostToWeb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEmail.ResumeLayout(False)
        Me.pnlEmail.PerformLayout()
        CType(Me.pbHelpSendEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.btnEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmailAddresses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmAll.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.dgAllReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRemove, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSelectedReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbGroups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCoverSheet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCoverSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
