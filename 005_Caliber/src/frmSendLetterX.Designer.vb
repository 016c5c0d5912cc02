<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendLetterX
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSendLetterX))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboTemplates = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFirstName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDeliverBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLotNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSend = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.sbMain = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pbMain = New System.Windows.Forms.ToolStripProgressBar()
        Me.sbSuccess = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sbFailure = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rPrint = New System.Windows.Forms.RadioButton()
        Me.rMailingMatrix = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstInserts = New ControlsLib.TGListBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.chkPrintToWord = New ControlsLib.TGCheckBox()
        Me.chkShowWhenDone = New ControlsLib.TGCheckBox()
        Me.sfd = New System.Windows.Forms.SaveFileDialog()
        Me.chkPrintLabels = New ControlsLib.TGCheckBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.chkAttachDoc = New ControlsLib.TGCheckBox()
        Me.pbConfigure = New System.Windows.Forms.PictureBox()
        Me.btnExport = New ControlsLib.DJButton()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select Letter Template:"
        '
        'cboTemplates
        '
        Me.cboTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplates.FormattingEnabled = True
        Me.cboTemplates.Location = New System.Drawing.Point(15, 25)
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Size = New System.Drawing.Size(317, 21)
        Me.cboTemplates.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Recipients:"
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
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelect, Me.colName, Me.colFirstName, Me.colLastName, Me.colDeliverBy, Me.colAddress, Me.colEmail, Me.colType, Me.colUnitAddress, Me.colLotNumber, Me.colUnitNumber})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.Location = New System.Drawing.Point(15, 83)
        Me.dgMain.Name = "dgMain"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMain.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowTemplate.Height = 24
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(757, 285)
        Me.dgMain.TabIndex = 45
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
        Me.colName.Width = 60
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
        'colDeliverBy
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDeliverBy.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDeliverBy.HeaderText = "Delivery Method"
        Me.colDeliverBy.Name = "colDeliverBy"
        Me.colDeliverBy.Width = 109
        '
        'colAddress
        '
        Me.colAddress.HeaderText = "Address"
        Me.colAddress.Name = "colAddress"
        Me.colAddress.Width = 70
        '
        'colEmail
        '
        Me.colEmail.HeaderText = "Email"
        Me.colEmail.Name = "colEmail"
        Me.colEmail.ReadOnly = True
        Me.colEmail.Width = 57
        '
        'colType
        '
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 56
        '
        'colUnitAddress
        '
        Me.colUnitAddress.HeaderText = "Unit Address"
        Me.colUnitAddress.Name = "colUnitAddress"
        Me.colUnitAddress.ReadOnly = True
        Me.colUnitAddress.Visible = False
        Me.colUnitAddress.Width = 92
        '
        'colLotNumber
        '
        Me.colLotNumber.HeaderText = "Lot Number"
        Me.colLotNumber.Name = "colLotNumber"
        Me.colLotNumber.ReadOnly = True
        Me.colLotNumber.Visible = False
        Me.colLotNumber.Width = 87
        '
        'colUnitNumber
        '
        Me.colUnitNumber.HeaderText = "Unit Number"
        Me.colUnitNumber.Name = "colUnitNumber"
        Me.colUnitNumber.ReadOnly = True
        Me.colUnitNumber.Visible = False
        Me.colUnitNumber.Width = 91
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.BackColor = System.Drawing.SystemColors.Control
        Me.btnSend.ImageIndex = 3
        Me.btnSend.ImageList = Me.ImageList1
        Me.btnSend.Location = New System.Drawing.Point(618, 522)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(74, 27)
        Me.btnSend.TabIndex = 115
        Me.btnSend.Text = " Send"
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
        Me.ImageList1.Images.SetKeyName(11, "Excel.png")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(698, 522)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 114
        Me.btnClose.Text = " Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbMain, Me.pbMain, Me.sbSuccess, Me.sbFailure})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 552)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(784, 26)
        Me.StatusStrip1.TabIndex = 116
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'sbMain
        '
        Me.sbMain.AutoSize = False
        Me.sbMain.Name = "sbMain"
        Me.sbMain.Size = New System.Drawing.Size(350, 21)
        Me.sbMain.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbMain
        '
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(200, 20)
        '
        'sbSuccess
        '
        Me.sbSuccess.Name = "sbSuccess"
        Me.sbSuccess.Size = New System.Drawing.Size(0, 21)
        Me.sbSuccess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sbFailure
        '
        Me.sbFailure.Name = "sbFailure"
        Me.sbFailure.Size = New System.Drawing.Size(0, 21)
        Me.sbFailure.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.rPrint)
        Me.Panel1.Controls.Add(Me.rMailingMatrix)
        Me.Panel1.Location = New System.Drawing.Point(618, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(166, 68)
        Me.Panel1.TabIndex = 117
        '
        'rPrint
        '
        Me.rPrint.AutoSize = True
        Me.rPrint.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.rPrint.Location = New System.Drawing.Point(0, 3)
        Me.rPrint.Name = "rPrint"
        Me.rPrint.Size = New System.Drawing.Size(132, 17)
        Me.rPrint.TabIndex = 1
        Me.rPrint.TabStop = True
        Me.rPrint.Text = "Print hard copies for all"
        Me.rPrint.UseVisualStyleBackColor = False
        '
        'rMailingMatrix
        '
        Me.rMailingMatrix.AutoSize = True
        Me.rMailingMatrix.Checked = True
        Me.rMailingMatrix.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.rMailingMatrix.Location = New System.Drawing.Point(0, 24)
        Me.rMailingMatrix.Name = "rMailingMatrix"
        Me.rMailingMatrix.Size = New System.Drawing.Size(148, 17)
        Me.rMailingMatrix.TabIndex = 0
        Me.rMailingMatrix.TabStop = True
        Me.rMailingMatrix.Text = "Use mailing matrix settings"
        Me.rMailingMatrix.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 386)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 13)
        Me.Label3.TabIndex = 118
        Me.Label3.Text = "Inserts / Attachments"
        '
        'lstInserts
        '
        Me.lstInserts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstInserts.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstInserts.FormattingEnabled = True
        Me.lstInserts.Location = New System.Drawing.Point(15, 402)
        Me.lstInserts.Name = "lstInserts"
        Me.lstInserts.Size = New System.Drawing.Size(495, 108)
        Me.lstInserts.TabIndex = 119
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
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackColor = System.Drawing.SystemColors.Control
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.Enabled = False
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDown.Location = New System.Drawing.Point(514, 431)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 121
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackColor = System.Drawing.SystemColors.Control
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.Enabled = False
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUp.Location = New System.Drawing.Point(514, 402)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 120
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.DarkRed
        Me.Label4.Location = New System.Drawing.Point(268, 386)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(242, 13)
        Me.Label4.TabIndex = 122
        Me.Label4.Text = "Right-click to add or remove inserts / attachments"
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCount.AutoSize = True
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCount.Location = New System.Drawing.Point(733, 371)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(0, 13)
        Me.lblCount.TabIndex = 124
        '
        'ofd
        '
        Me.ofd.Multiselect = True
        Me.ofd.Title = "Select Insert / Attachment"
        '
        'chkPrintToWord
        '
        Me.chkPrintToWord.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPrintToWord.AutoSize = True
        Me.chkPrintToWord.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintToWord.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkPrintToWord.Location = New System.Drawing.Point(581, 402)
        Me.chkPrintToWord.Name = "chkPrintToWord"
        Me.chkPrintToWord.Size = New System.Drawing.Size(159, 17)
        Me.chkPrintToWord.TabIndex = 125
        Me.chkPrintToWord.Text = "Print to one Word document"
        Me.chkPrintToWord.UseVisualStyleBackColor = False
        '
        'chkShowWhenDone
        '
        Me.chkShowWhenDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowWhenDone.AutoSize = True
        Me.chkShowWhenDone.BackColor = System.Drawing.Color.Transparent
        Me.chkShowWhenDone.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkShowWhenDone.Location = New System.Drawing.Point(611, 425)
        Me.chkShowWhenDone.Name = "chkShowWhenDone"
        Me.chkShowWhenDone.Size = New System.Drawing.Size(109, 17)
        Me.chkShowWhenDone.TabIndex = 126
        Me.chkShowWhenDone.Text = "Show when done"
        Me.chkShowWhenDone.UseVisualStyleBackColor = False
        '
        'sfd
        '
        Me.sfd.Filter = "Microsoft Word (.doc, .docx)|*.doc;*.docx"
        Me.sfd.Title = "Save To Word Document"
        '
        'chkPrintLabels
        '
        Me.chkPrintLabels.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPrintLabels.AutoSize = True
        Me.chkPrintLabels.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintLabels.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkPrintLabels.Location = New System.Drawing.Point(581, 459)
        Me.chkPrintLabels.Name = "chkPrintLabels"
        Me.chkPrintLabels.Size = New System.Drawing.Size(77, 17)
        Me.chkPrintLabels.TabIndex = 127
        Me.chkPrintLabels.Text = "Print labels"
        Me.chkPrintLabels.UseVisualStyleBackColor = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'chkAttachDoc
        '
        Me.chkAttachDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAttachDoc.AutoSize = True
        Me.chkAttachDoc.BackColor = System.Drawing.Color.Transparent
        Me.chkAttachDoc.Checked = True
        Me.chkAttachDoc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAttachDoc.Location = New System.Drawing.Point(271, 528)
        Me.chkAttachDoc.Name = "chkAttachDoc"
        Me.chkAttachDoc.Size = New System.Drawing.Size(246, 17)
        Me.chkAttachDoc.TabIndex = 128
        Me.chkAttachDoc.Text = "Attach as document on each recipient's record"
        Me.chkAttachDoc.UseVisualStyleBackColor = False
        '
        'pbConfigure
        '
        Me.pbConfigure.BackgroundImage = CType(resources.GetObject("pbConfigure.BackgroundImage"), System.Drawing.Image)
        Me.pbConfigure.Location = New System.Drawing.Point(78, 65)
        Me.pbConfigure.Name = "pbConfigure"
        Me.pbConfigure.Size = New System.Drawing.Size(16, 16)
        Me.pbConfigure.TabIndex = 131
        Me.pbConfigure.TabStop = False
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExport.BackColor = System.Drawing.SystemColors.Control
        Me.btnExport.ImageIndex = 11
        Me.btnExport.ImageList = Me.ImageList1
        Me.btnExport.Location = New System.Drawing.Point(15, 522)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(79, 27)
        Me.btnExport.TabIndex = 132
        Me.btnExport.Text = " Export"
        Me.btnExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnExport.UseVisualStyleBackColor = False
        '
        'frmSendLetterX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(784, 578)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.pbConfigure)
        Me.Controls.Add(Me.chkPrintLabels)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkAttachDoc)
        Me.Controls.Add(Me.chkShowWhenDone)
        Me.Controls.Add(Me.chkPrintToWord)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.lstInserts)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboTemplates)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSendLetterX"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Send Letter"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents cboTemplates As ControlsLib.BMComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents dgMain As DataGridView
    Friend WithEvents btnSend As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents sbMain As ToolStripStatusLabel
    Friend WithEvents pbMain As ToolStripProgressBar
    Friend WithEvents sbSuccess As ToolStripStatusLabel
    Friend WithEvents sbFailure As ToolStripStatusLabel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents rPrint As RadioButton
    Friend WithEvents rMailingMatrix As RadioButton
    Friend WithEvents Label3 As Label
    Friend WithEvents lstInserts As ControlsLib.TGListBox
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents Label4 As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents AddToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblCount As Label
    Friend WithEvents ofd As OpenFileDialog
    Friend WithEvents chkPrintToWord As ControlsLib.TGCheckBox
    Friend WithEvents chkShowWhenDone As ControlsLib.TGCheckBox
    Friend WithEvents sfd As SaveFileDialog
    Friend WithEvents chkPrintLabels As ControlsLib.TGCheckBox
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents chkAttachDoc As ControlsLib.TGCheckBox
    Friend WithEvents colSelect As DataGridViewCheckBoxColumn
    Friend WithEvents colName As DataGridViewTextBoxColumn
    Friend WithEvents colFirstName As DataGridViewTextBoxColumn
    Friend WithEvents colLastName As DataGridViewTextBoxColumn
    Friend WithEvents colDeliverBy As DataGridViewTextBoxColumn
    Friend WithEvents colAddress As DataGridViewTextBoxColumn
    Friend WithEvents colEmail As DataGridViewTextBoxColumn
    Friend WithEvents colType As DataGridViewTextBoxColumn
    Friend WithEvents colUnitAddress As DataGridViewTextBoxColumn
    Friend WithEvents colLotNumber As DataGridViewTextBoxColumn
    Friend WithEvents colUnitNumber As DataGridViewTextBoxColumn
    Friend WithEvents pbConfigure As System.Windows.Forms.PictureBox
    Friend WithEvents btnExport As ControlsLib.DJButton
End Class
