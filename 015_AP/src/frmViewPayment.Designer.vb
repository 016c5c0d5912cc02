<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewPayment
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewPayment))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pbCheck = New System.Windows.Forms.PictureBox()
        Me.lblApplicationOfPayment = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pbStub = New System.Windows.Forms.PictureBox()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.btnRedrawCheckImage = New System.Windows.Forms.Button()
        Me.btnViewFullSize = New System.Windows.Forms.Button()
        Me.btnStopPayment = New ControlsLib.DJButton()
        Me.btnViewClearedCheck = New ControlsLib.DJButton()
        Me.btnRight = New ControlsLib.DJButton()
        Me.btnLeft = New ControlsLib.DJButton()
        Me.btnVoidReissue = New ControlsLib.DJButton()
        Me.btnShowStub = New ControlsLib.DJButton()
        Me.btnPrintCopy = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colInvoiceNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalanceDue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colApply = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnVoid = New ControlsLib.DJButton()
        Me.btnReprint = New ControlsLib.DJButton()
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnStopPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnViewClearedCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnVoidReissue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnShowStub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrintCopy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnVoid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnReprint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbCheck
        '
        Me.pbCheck.BackColor = System.Drawing.Color.White
        Me.pbCheck.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbCheck.Location = New System.Drawing.Point(6, 8)
        Me.pbCheck.Name = "pbCheck"
        Me.pbCheck.Size = New System.Drawing.Size(730, 300)
        Me.pbCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCheck.TabIndex = 11
        Me.pbCheck.TabStop = False
        '
        'lblApplicationOfPayment
        '
        Me.lblApplicationOfPayment.AutoSize = True
        Me.lblApplicationOfPayment.BackColor = System.Drawing.Color.Transparent
        Me.lblApplicationOfPayment.Location = New System.Drawing.Point(3, 324)
        Me.lblApplicationOfPayment.Name = "lblApplicationOfPayment"
        Me.lblApplicationOfPayment.Size = New System.Drawing.Size(121, 13)
        Me.lblApplicationOfPayment.TabIndex = 18
        Me.lblApplicationOfPayment.Text = "Application of Payment:"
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
        Me.ImageList1.Images.SetKeyName(10, "RepeatHS.png")
        Me.ImageList1.Images.SetKeyName(11, "RightsRestrictedHS.png")
        Me.ImageList1.Images.SetKeyName(12, "stop.png")
        '
        'pbStub
        '
        Me.pbStub.BackColor = System.Drawing.Color.White
        Me.pbStub.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbStub.Location = New System.Drawing.Point(6, 8)
        Me.pbStub.Name = "pbStub"
        Me.pbStub.Size = New System.Drawing.Size(730, 300)
        Me.pbStub.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbStub.TabIndex = 34
        Me.pbStub.TabStop = False
        Me.pbStub.Visible = False
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'btnRedrawCheckImage
        '
        Me.btnRedrawCheckImage.Location = New System.Drawing.Point(551, 311)
        Me.btnRedrawCheckImage.Name = "btnRedrawCheckImage"
        Me.btnRedrawCheckImage.Size = New System.Drawing.Size(125, 23)
        Me.btnRedrawCheckImage.TabIndex = 42
        Me.btnRedrawCheckImage.Text = "Redraw Check Image"
        Me.btnRedrawCheckImage.UseVisualStyleBackColor = True
        Me.btnRedrawCheckImage.Visible = False
        '
        'btnViewFullSize
        '
        Me.btnViewFullSize.Location = New System.Drawing.Point(655, 311)
        Me.btnViewFullSize.Name = "btnViewFullSize"
        Me.btnViewFullSize.Size = New System.Drawing.Size(80, 23)
        Me.btnViewFullSize.TabIndex = 43
        Me.btnViewFullSize.Text = "View full size"
        Me.btnViewFullSize.UseVisualStyleBackColor = True
        Me.btnViewFullSize.Visible = False
        '
        'btnStopPayment
        '
        Me.btnStopPayment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStopPayment.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopPayment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnStopPayment.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopPayment.ImageKey = ""
        Me.btnStopPayment.ImageOptions.ImageIndex = 12
        Me.btnStopPayment.ImageOptions.ImageList = Me.ImageList1
        Me.btnStopPayment.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnStopPayment.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnStopPayment.Location = New System.Drawing.Point(551, 492)
        Me.btnStopPayment.Name = "btnStopPayment"
        Me.btnStopPayment.Size = New System.Drawing.Size(89, 27)
        Me.btnStopPayment.TabIndex = 41
        Me.btnStopPayment.Text = " Payment"
        Me.btnStopPayment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopPayment.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStopPayment.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnStopPayment.UseVisualStyleBackColor = False
        Me.btnStopPayment.Visible = False
        '
        'btnViewClearedCheck
        '
        Me.btnViewClearedCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnViewClearedCheck.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewClearedCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewClearedCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewClearedCheck.ImageKey = ""
        Me.btnViewClearedCheck.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnViewClearedCheck.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewClearedCheck.Location = New System.Drawing.Point(404, 492)
        Me.btnViewClearedCheck.Name = "btnViewClearedCheck"
        Me.btnViewClearedCheck.Size = New System.Drawing.Size(141, 27)
        Me.btnViewClearedCheck.TabIndex = 40
        Me.btnViewClearedCheck.Text = " View Cleared Check"
        Me.btnViewClearedCheck.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewClearedCheck.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewClearedCheck.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnViewClearedCheck.UseVisualStyleBackColor = False
        Me.btnViewClearedCheck.Visible = False
        '
        'btnRight
        '
        Me.btnRight.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRight.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRight.Enabled = False
        Me.btnRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRight.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnRight.ImageKey = ""
        Me.btnRight.ImageOptions.ImageUri.Uri = "DoubleNext;Size16x16"
        Me.btnRight.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnRight.Location = New System.Drawing.Point(711, 311)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(25, 23)
        Me.btnRight.TabIndex = 39
        Me.btnRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRight.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRight.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnRight.UseVisualStyleBackColor = False
        Me.btnRight.Visible = False
        '
        'btnLeft
        '
        Me.btnLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnLeft.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLeft.Enabled = False
        Me.btnLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLeft.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnLeft.ImageKey = ""
        Me.btnLeft.ImageOptions.ImageUri.Uri = "DoublePrev;Size16x16"
        Me.btnLeft.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnLeft.Location = New System.Drawing.Point(682, 311)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(25, 23)
        Me.btnLeft.TabIndex = 38
        Me.btnLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLeft.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLeft.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnLeft.UseVisualStyleBackColor = False
        Me.btnLeft.Visible = False
        '
        'btnVoidReissue
        '
        Me.btnVoidReissue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnVoidReissue.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoidReissue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVoidReissue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoidReissue.ImageKey = ""
        Me.btnVoidReissue.ImageOptions.ImageIndex = 11
        Me.btnVoidReissue.ImageOptions.ImageList = Me.ImageList1
        Me.btnVoidReissue.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnVoidReissue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnVoidReissue.Location = New System.Drawing.Point(194, 492)
        Me.btnVoidReissue.Name = "btnVoidReissue"
        Me.btnVoidReissue.Size = New System.Drawing.Size(103, 27)
        Me.btnVoidReissue.TabIndex = 37
        Me.btnVoidReissue.Text = " Void/Reissue"
        Me.btnVoidReissue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoidReissue.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoidReissue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVoidReissue.UseVisualStyleBackColor = False
        '
        'btnShowStub
        '
        Me.btnShowStub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnShowStub.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowStub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.ImageKey = ""
        Me.btnShowStub.ImageOptions.ImageIndex = 6
        Me.btnShowStub.ImageOptions.ImageList = Me.ImageList1
        Me.btnShowStub.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnShowStub.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnShowStub.Location = New System.Drawing.Point(303, 492)
        Me.btnShowStub.Name = "btnShowStub"
        Me.btnShowStub.Size = New System.Drawing.Size(95, 27)
        Me.btnShowStub.TabIndex = 33
        Me.btnShowStub.Text = " Show Stub"
        Me.btnShowStub.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnShowStub.UseVisualStyleBackColor = False
        '
        'btnPrintCopy
        '
        Me.btnPrintCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrintCopy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrintCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintCopy.ImageKey = ""
        Me.btnPrintCopy.ImageOptions.ImageIndex = 9
        Me.btnPrintCopy.ImageOptions.ImageList = Me.ImageList1
        Me.btnPrintCopy.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrintCopy.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPrintCopy.Location = New System.Drawing.Point(6, 492)
        Me.btnPrintCopy.Name = "btnPrintCopy"
        Me.btnPrintCopy.Size = New System.Drawing.Size(100, 27)
        Me.btnPrintCopy.TabIndex = 28
        Me.btnPrintCopy.Text = " Print Copy"
        Me.btnPrintCopy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintCopy.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintCopy.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(666, 492)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(70, 27)
        Me.btnClose.TabIndex = 26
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
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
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
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colInvoiceNum, Me.colPostingDate, Me.colDescription, Me.Column2, Me.Column1, Me.colAmount, Me.colBalanceDue, Me.colApply})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(6, 340)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowTemplate.ReadOnly = True
        Me.dgMain.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(730, 140)
        Me.dgMain.TabIndex = 17
        '
        'colInvoiceNum
        '
        Me.colInvoiceNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colInvoiceNum.HeaderText = "Invoice #"
        Me.colInvoiceNum.Name = "colInvoiceNum"
        Me.colInvoiceNum.ReadOnly = True
        Me.colInvoiceNum.Width = 77
        '
        'colPostingDate
        '
        Me.colPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.colPostingDate.HeaderText = "Code"
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.ReadOnly = True
        Me.colPostingDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPostingDate.Width = 85
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle5
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Expense GL Account"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 129
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Cost Center"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 89
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle6
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAmount.Width = 49
        '
        'colBalanceDue
        '
        Me.colBalanceDue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colBalanceDue.DefaultCellStyle = DataGridViewCellStyle7
        Me.colBalanceDue.HeaderText = "Balance"
        Me.colBalanceDue.MinimumWidth = 53
        Me.colBalanceDue.Name = "colBalanceDue"
        Me.colBalanceDue.ReadOnly = True
        Me.colBalanceDue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBalanceDue.Width = 53
        '
        'colApply
        '
        Me.colApply.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colApply.DefaultCellStyle = DataGridViewCellStyle8
        Me.colApply.HeaderText = "Apply"
        Me.colApply.MinimumWidth = 49
        Me.colApply.Name = "colApply"
        Me.colApply.ReadOnly = True
        Me.colApply.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colApply.Width = 49
        '
        'btnVoid
        '
        Me.btnVoid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnVoid.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoid.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVoid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoid.ImageKey = ""
        Me.btnVoid.ImageOptions.ImageIndex = 11
        Me.btnVoid.ImageOptions.ImageList = Me.ImageList1
        Me.btnVoid.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnVoid.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnVoid.Location = New System.Drawing.Point(112, 492)
        Me.btnVoid.Name = "btnVoid"
        Me.btnVoid.Size = New System.Drawing.Size(76, 27)
        Me.btnVoid.TabIndex = 36
        Me.btnVoid.Text = " Void"
        Me.btnVoid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoid.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVoid.UseVisualStyleBackColor = False
        '
        'btnReprint
        '
        Me.btnReprint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnReprint.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReprint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReprint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReprint.ImageKey = ""
        Me.btnReprint.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnReprint.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnReprint.Location = New System.Drawing.Point(112, 492)
        Me.btnReprint.Name = "btnReprint"
        Me.btnReprint.Size = New System.Drawing.Size(76, 27)
        Me.btnReprint.TabIndex = 35
        Me.btnReprint.Text = " Reprint"
        Me.btnReprint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReprint.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReprint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReprint.UseVisualStyleBackColor = False
        Me.btnReprint.Visible = False
        '
        'frmViewPayment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(743, 524)
        Me.Controls.Add(Me.btnViewFullSize)
        Me.Controls.Add(Me.btnRedrawCheckImage)
        Me.Controls.Add(Me.btnStopPayment)
        Me.Controls.Add(Me.btnViewClearedCheck)
        Me.Controls.Add(Me.btnRight)
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.btnVoidReissue)
        Me.Controls.Add(Me.pbStub)
        Me.Controls.Add(Me.btnShowStub)
        Me.Controls.Add(Me.btnPrintCopy)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.lblApplicationOfPayment)
        Me.Controls.Add(Me.pbCheck)
        Me.Controls.Add(Me.btnVoid)
        Me.Controls.Add(Me.btnReprint)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmViewPayment"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " View Payment"
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnStopPayment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnViewClearedCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnVoidReissue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnShowStub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrintCopy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnVoid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnReprint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbCheck As System.Windows.Forms.PictureBox
    Friend WithEvents lblApplicationOfPayment As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnPrintCopy As ControlsLib.DJButton
    Friend WithEvents btnShowStub As ControlsLib.DJButton
    Friend WithEvents pbStub As System.Windows.Forms.PictureBox
    Friend WithEvents pd1 As System.Windows.Forms.PrintDialog
    Friend WithEvents btnReprint As ControlsLib.DJButton
    Friend WithEvents btnVoid As ControlsLib.DJButton
    Friend WithEvents colInvoiceNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPostingDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBalanceDue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colApply As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnVoidReissue As ControlsLib.DJButton
    Friend WithEvents btnRight As ControlsLib.DJButton
    Friend WithEvents btnLeft As ControlsLib.DJButton
    Friend WithEvents btnViewClearedCheck As ControlsLib.DJButton
    Friend WithEvents btnStopPayment As ControlsLib.DJButton
    Friend WithEvents btnRedrawCheckImage As System.Windows.Forms.Button
    Friend WithEvents btnViewFullSize As System.Windows.Forms.Button
    Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
End Class
