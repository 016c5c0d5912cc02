<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderDetails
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrderDetails))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.lblOrderDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblOrderedBy = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlFiles = New System.Windows.Forms.Panel()
        Me.lblFiles = New System.Windows.Forms.Label()
        Me.lblMailings = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTotalPages = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblClientCode = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblClient = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pbStatus = New System.Windows.Forms.PictureBox()
        Me.lblJobType = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblOrderNumber = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblLink = New ControlsLib.DJLinkLabel()
        Me.lblLabelLink = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblJobCost = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dgOptions = New ControlsLib.DJWindowsDataGridView()
        Me.colOption = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgOrderDetails = New ControlsLib.DJWindowsDataGridView()
        Me.dgcOrderNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcClientName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcRecipientName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcRecipientAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcOrderDetails = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.dgcPDF = New System.Windows.Forms.DataGridViewImageColumn()
        Me.lblOrderDetails = New System.Windows.Forms.Label()
        CType(Me.pbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgOrderDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Printer:"
        '
        'lblPrinter
        '
        Me.lblPrinter.AutoSize = True
        Me.lblPrinter.BackColor = System.Drawing.Color.Transparent
        Me.lblPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrinter.Location = New System.Drawing.Point(88, 9)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(57, 13)
        Me.lblPrinter.TabIndex = 1
        Me.lblPrinter.Text = "lblPrinter"
        '
        'lblOrderDate
        '
        Me.lblOrderDate.AutoSize = True
        Me.lblOrderDate.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderDate.Location = New System.Drawing.Point(88, 31)
        Me.lblOrderDate.Name = "lblOrderDate"
        Me.lblOrderDate.Size = New System.Drawing.Size(78, 13)
        Me.lblOrderDate.TabIndex = 3
        Me.lblOrderDate.Text = "lblOrderDate"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Order Date:"
        '
        'lblOrderedBy
        '
        Me.lblOrderedBy.AutoSize = True
        Me.lblOrderedBy.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderedBy.Location = New System.Drawing.Point(88, 53)
        Me.lblOrderedBy.Name = "lblOrderedBy"
        Me.lblOrderedBy.Size = New System.Drawing.Size(79, 13)
        Me.lblOrderedBy.TabIndex = 5
        Me.lblOrderedBy.Text = "lblOrderedBy"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(12, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Ordered by:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "pdficon_large.png")
        Me.ImageList1.Images.SetKeyName(1, "zip.png")
        Me.ImageList1.Images.SetKeyName(2, "csv.png")
        '
        'pnlFiles
        '
        Me.pnlFiles.AutoScroll = True
        Me.pnlFiles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFiles.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFiles.Location = New System.Drawing.Point(0, 553)
        Me.pnlFiles.Name = "pnlFiles"
        Me.pnlFiles.Size = New System.Drawing.Size(703, 56)
        Me.pnlFiles.TabIndex = 6
        '
        'lblFiles
        '
        Me.lblFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFiles.AutoSize = True
        Me.lblFiles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFiles.Location = New System.Drawing.Point(8, 545)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(30, 15)
        Me.lblFiles.TabIndex = 0
        Me.lblFiles.Text = "Files"
        '
        'lblMailings
        '
        Me.lblMailings.AutoSize = True
        Me.lblMailings.BackColor = System.Drawing.Color.Transparent
        Me.lblMailings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMailings.Location = New System.Drawing.Point(88, 163)
        Me.lblMailings.Name = "lblMailings"
        Me.lblMailings.Size = New System.Drawing.Size(66, 13)
        Me.lblMailings.TabIndex = 8
        Me.lblMailings.Text = "lblMailings"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(12, 163)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "# of Mailings:"
        '
        'lblTotalPages
        '
        Me.lblTotalPages.AutoSize = True
        Me.lblTotalPages.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalPages.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPages.Location = New System.Drawing.Point(88, 185)
        Me.lblTotalPages.Name = "lblTotalPages"
        Me.lblTotalPages.Size = New System.Drawing.Size(84, 13)
        Me.lblTotalPages.TabIndex = 10
        Me.lblTotalPages.Text = "lblTotalPages"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(12, 185)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Total Pages:"
        '
        'lblClientCode
        '
        Me.lblClientCode.AutoSize = True
        Me.lblClientCode.BackColor = System.Drawing.Color.Transparent
        Me.lblClientCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientCode.Location = New System.Drawing.Point(88, 141)
        Me.lblClientCode.Name = "lblClientCode"
        Me.lblClientCode.Size = New System.Drawing.Size(81, 13)
        Me.lblClientCode.TabIndex = 14
        Me.lblClientCode.Text = "lblClientCode"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(12, 141)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Client Code:"
        '
        'lblClient
        '
        Me.lblClient.AutoSize = True
        Me.lblClient.BackColor = System.Drawing.Color.Transparent
        Me.lblClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClient.Location = New System.Drawing.Point(88, 119)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(52, 13)
        Me.lblClient.TabIndex = 12
        Me.lblClient.Text = "lblClient"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(12, 119)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Client:"
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(541, 26)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(150, 66)
        Me.lblStatus.TabIndex = 17
        Me.lblStatus.Text = "lblStatus"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(541, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Status:"
        '
        'pbStatus
        '
        Me.pbStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbStatus.BackColor = System.Drawing.Color.Transparent
        Me.pbStatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbStatus.Image = CType(resources.GetObject("pbStatus.Image"), System.Drawing.Image)
        Me.pbStatus.Location = New System.Drawing.Point(581, 7)
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(16, 16)
        Me.pbStatus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbStatus.TabIndex = 18
        Me.pbStatus.TabStop = False
        '
        'lblJobType
        '
        Me.lblJobType.AutoSize = True
        Me.lblJobType.BackColor = System.Drawing.Color.Transparent
        Me.lblJobType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobType.Location = New System.Drawing.Point(88, 97)
        Me.lblJobType.Name = "lblJobType"
        Me.lblJobType.Size = New System.Drawing.Size(68, 13)
        Me.lblJobType.TabIndex = 22
        Me.lblJobType.Text = "lblJobType"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(12, 97)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Job Type:"
        '
        'lblOrderNumber
        '
        Me.lblOrderNumber.AutoSize = True
        Me.lblOrderNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrderNumber.Location = New System.Drawing.Point(88, 75)
        Me.lblOrderNumber.Name = "lblOrderNumber"
        Me.lblOrderNumber.Size = New System.Drawing.Size(94, 13)
        Me.lblOrderNumber.TabIndex = 20
        Me.lblOrderNumber.Text = "lblOrderNumber"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(12, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 13)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Order Number:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 229)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Link:"
        '
        'lblLink
        '
        Me.lblLink.ActiveLinkColor = System.Drawing.Color.Empty
        Me.lblLink.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblLink.Appearance.Options.UseBackColor = True
        Me.lblLink.DisabledLinkColor = System.Drawing.Color.Empty
        Me.lblLink.LinkColor = System.Drawing.Color.Empty
        Me.lblLink.Location = New System.Drawing.Point(88, 229)
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(28, 13)
        Me.lblLink.TabIndex = 24
        Me.lblLink.TabStop = True
        Me.lblLink.Text = "lblLink"
        Me.lblLink.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'lblLabelLink
        '
        Me.lblLabelLink.Location = New System.Drawing.Point(88, 229)
        Me.lblLabelLink.Name = "lblLabelLink"
        Me.lblLabelLink.Size = New System.Drawing.Size(200, 13)
        Me.lblLabelLink.TabIndex = 24
        Me.lblLabelLink.TabStop = True
        Me.lblLabelLink.Text = "lblLabelLink"
        Me.lblLabelLink.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(12, 260)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Order Options:"
        '
        'lblJobCost
        '
        Me.lblJobCost.AutoSize = True
        Me.lblJobCost.BackColor = System.Drawing.Color.Transparent
        Me.lblJobCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobCost.Location = New System.Drawing.Point(88, 207)
        Me.lblJobCost.Name = "lblJobCost"
        Me.lblJobCost.Size = New System.Drawing.Size(65, 13)
        Me.lblJobCost.TabIndex = 28
        Me.lblJobCost.Text = "lblJobCost"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(12, 207)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(33, 13)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Cost:"
        '
        'dgOptions
        '
        Me.dgOptions.AllowUserToAddRows = False
        Me.dgOptions.AllowUserToDeleteRows = False
        Me.dgOptions.AllowUserToResizeRows = False
        Me.dgOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgOptions.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgOptions.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgOptions.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgOptions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgOptions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgOptions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOption, Me.colValue})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(245, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgOptions.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgOptions.EnableHeadersVisualStyles = False
        Me.dgOptions.GridColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.dgOptions.Location = New System.Drawing.Point(16, 276)
        Me.dgOptions.Name = "dgOptions"
        Me.dgOptions.ReadOnly = True
        Me.dgOptions.RowHeadersVisible = False
        Me.dgOptions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgOptions.Size = New System.Drawing.Size(427, 117)
        Me.dgOptions.TabIndex = 26
        '
        'colOption
        '
        Me.colOption.HeaderText = "Option"
        Me.colOption.Name = "colOption"
        Me.colOption.ReadOnly = True
        '
        'colValue
        '
        Me.colValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colValue.HeaderText = "Value"
        Me.colValue.Name = "colValue"
        Me.colValue.ReadOnly = True
        '
        'dgOrderDetails
        '
        Me.dgOrderDetails.AllowUserToAddRows = False
        Me.dgOrderDetails.AllowUserToDeleteRows = False
        Me.dgOrderDetails.AllowUserToResizeRows = False
        Me.dgOrderDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgOrderDetails.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgOrderDetails.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgOrderDetails.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgOrderDetails.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgOrderDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgOrderDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgcOrderNumber, Me.dgcClientName, Me.dgcRecipientName, Me.dgcRecipientAddress, Me.dgcOrderDetails, Me.dgcPDF})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(245, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgOrderDetails.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgOrderDetails.EnableHeadersVisualStyles = False
        Me.dgOrderDetails.GridColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.dgOrderDetails.Location = New System.Drawing.Point(16, 412)
        Me.dgOrderDetails.Name = "dgOrderDetails"
        Me.dgOrderDetails.ReadOnly = True
        Me.dgOrderDetails.RowHeadersVisible = False
        Me.dgOrderDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgOrderDetails.Size = New System.Drawing.Size(675, 120)
        Me.dgOrderDetails.TabIndex = 30
        '
        'dgcOrderNumber
        '
        Me.dgcOrderNumber.HeaderText = "Order Number"
        Me.dgcOrderNumber.Name = "dgcOrderNumber"
        Me.dgcOrderNumber.ReadOnly = True
        '
        'dgcClientName
        '
        Me.dgcClientName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgcClientName.HeaderText = "Client Name"
        Me.dgcClientName.Name = "dgcClientName"
        Me.dgcClientName.ReadOnly = True
        '
        'dgcRecipientName
        '
        Me.dgcRecipientName.HeaderText = "Recipient Name"
        Me.dgcRecipientName.Name = "dgcRecipientName"
        Me.dgcRecipientName.ReadOnly = True
        '
        'dgcRecipientAddress
        '
        Me.dgcRecipientAddress.HeaderText = "Recipient Address"
        Me.dgcRecipientAddress.Name = "dgcRecipientAddress"
        Me.dgcRecipientAddress.ReadOnly = True
        '
        'dgcOrderDetails
        '
        Me.dgcOrderDetails.HeaderText = "Order Detail"
        Me.dgcOrderDetails.Name = "dgcOrderDetails"
        Me.dgcOrderDetails.ReadOnly = True
        Me.dgcOrderDetails.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgcOrderDetails.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'dgcPDF
        '
        Me.dgcPDF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.dgcPDF.HeaderText = "File"
        Me.dgcPDF.Name = "dgcPDF"
        Me.dgcPDF.ReadOnly = True
        Me.dgcPDF.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgcPDF.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.dgcPDF.Width = 47
        '
        'lblOrderDetails
        '
        Me.lblOrderDetails.AutoSize = True
        Me.lblOrderDetails.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderDetails.Location = New System.Drawing.Point(12, 396)
        Me.lblOrderDetails.Name = "lblOrderDetails"
        Me.lblOrderDetails.Size = New System.Drawing.Size(74, 13)
        Me.lblOrderDetails.TabIndex = 29
        Me.lblOrderDetails.Text = "Order Details:"
        '
        'frmOrderDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(703, 609)
        Me.Controls.Add(Me.dgOrderDetails)
        Me.Controls.Add(Me.lblOrderDetails)
        Me.Controls.Add(Me.lblJobCost)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.dgOptions)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblLink)
        Me.Controls.Add(Me.lblLabelLink)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblJobType)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblOrderNumber)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.pbStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblClientCode)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblClient)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblTotalPages)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblMailings)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblFiles)
        Me.Controls.Add(Me.pnlFiles)
        Me.Controls.Add(Me.lblOrderedBy)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblOrderDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblPrinter)
        Me.Controls.Add(Me.Label1)
        Me.IconOptions.Icon = CType(resources.GetObject("frmOrderDetails.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmOrderDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Order Details"
        CType(Me.pbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgOrderDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents lblOrderDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblOrderedBy As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlFiles As System.Windows.Forms.Panel
    Friend WithEvents lblFiles As System.Windows.Forms.Label
    Friend WithEvents lblMailings As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTotalPages As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblClientCode As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblClient As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pbStatus As System.Windows.Forms.PictureBox
    Friend WithEvents lblJobType As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblOrderNumber As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLink As ControlsLib.DJLinkLabel
    Friend WithEvents lblLabelLink As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dgOptions As ControlsLib.DJWindowsDataGridView
    Friend WithEvents colOption As DataGridViewTextBoxColumn
    Friend WithEvents colValue As DataGridViewTextBoxColumn
    Friend WithEvents lblJobCost As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents dgOrderDetails As ControlsLib.DJWindowsDataGridView
    Friend WithEvents lblOrderDetails As Label
    Friend WithEvents dgcOrderNumber As DataGridViewTextBoxColumn
    Friend WithEvents dgcClientName As DataGridViewTextBoxColumn
    Friend WithEvents dgcRecipientName As DataGridViewTextBoxColumn
    Friend WithEvents dgcRecipientAddress As DataGridViewTextBoxColumn
    Friend WithEvents dgcOrderDetails As DataGridViewLinkColumn
    Friend WithEvents dgcPDF As DataGridViewImageColumn
End Class
