<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCDViewPayment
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCDViewPayment))
        Me.pbCheck = New System.Windows.Forms.PictureBox
        Me.dgMain = New ControlsLib.DJWindowsDataGridView
        Me.colInvoiceNum = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colBalanceDue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colApply = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblApplicationOfPayment = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton
        Me.btnPrintCopy = New ControlsLib.DJButton
        Me.btnShowStub = New ControlsLib.DJButton
        Me.pbStub = New System.Windows.Forms.PictureBox
        Me.pd1 = New System.Windows.Forms.PrintDialog
        Me.btnVoid = New ControlsLib.DJButton
        Me.btnRight = New ControlsLib.DJButton
        Me.btnLeft = New ControlsLib.DJButton
        Me.btnVoidReissue = New ControlsLib.DJButton
        Me.btnNext1 = New ControlsLib.DJButton
        Me.btnPrevious1 = New ControlsLib.DJButton
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrintCopy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnShowStub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStub, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnVoid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnVoidReissue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNext1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrevious1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbCheck
        '
        Me.pbCheck.BackColor = System.Drawing.Color.White
        Me.pbCheck.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbCheck.Location = New System.Drawing.Point(6, 42)
        Me.pbCheck.Name = "pbCheck"
        Me.pbCheck.Size = New System.Drawing.Size(730, 300)
        Me.pbCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbCheck.TabIndex = 11
        Me.pbCheck.TabStop = False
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
        Me.dgMain.Location = New System.Drawing.Point(6, 372)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowTemplate.ReadOnly = True
        Me.dgMain.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(730, 131)
        Me.dgMain.TabIndex = 17
        Me.dgMain.Visible = False
        '
        'colInvoiceNum
        '
        Me.colInvoiceNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colInvoiceNum.HeaderText = "Invoice #"
        Me.colInvoiceNum.Name = "colInvoiceNum"
        Me.colInvoiceNum.ReadOnly = True
        Me.colInvoiceNum.Width = 78
        '
        'colPostingDate
        '
        Me.colPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colPostingDate.HeaderText = "Code"
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.ReadOnly = True
        Me.colPostingDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPostingDate.Width = 85
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle4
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
        Me.Column2.Width = 130
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Cost Center"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 90
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle5
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAmount.Width = 50
        '
        'colBalanceDue
        '
        Me.colBalanceDue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colBalanceDue.DefaultCellStyle = DataGridViewCellStyle6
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
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colApply.DefaultCellStyle = DataGridViewCellStyle7
        Me.colApply.HeaderText = "Applied"
        Me.colApply.MinimumWidth = 49
        Me.colApply.Name = "colApply"
        Me.colApply.ReadOnly = True
        Me.colApply.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colApply.Width = 49
        '
        'lblApplicationOfPayment
        '
        Me.lblApplicationOfPayment.AutoSize = True
        Me.lblApplicationOfPayment.BackColor = System.Drawing.Color.Transparent
        Me.lblApplicationOfPayment.Location = New System.Drawing.Point(3, 356)
        Me.lblApplicationOfPayment.Name = "lblApplicationOfPayment"
        Me.lblApplicationOfPayment.Size = New System.Drawing.Size(121, 13)
        Me.lblApplicationOfPayment.TabIndex = 18
        Me.lblApplicationOfPayment.Text = "Application of Payment:"
        Me.lblApplicationOfPayment.Visible = False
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
        Me.ImageList1.Images.SetKeyName(12, "GoToNextHS.png")
        Me.ImageList1.Images.SetKeyName(13, "GoToPrevious.png")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(662, 515)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnPrintCopy
        '
        Me.btnPrintCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrintCopy.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrintCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintCopy.ImageIndex = 9
        Me.btnPrintCopy.ImageKey = ""
        Me.btnPrintCopy.ImageList = Me.ImageList1
        Me.btnPrintCopy.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrintCopy.Location = New System.Drawing.Point(6, 515)
        Me.btnPrintCopy.Name = "btnPrintCopy"
        Me.btnPrintCopy.Size = New System.Drawing.Size(101, 27)
        Me.btnPrintCopy.TabIndex = 3
        Me.btnPrintCopy.Text = " Print Copy"
        Me.btnPrintCopy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintCopy.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintCopy.UseVisualStyleBackColor = False
        '
        'btnShowStub
        '
        Me.btnShowStub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnShowStub.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowStub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.ImageIndex = 6
        Me.btnShowStub.ImageKey = ""
        Me.btnShowStub.ImageList = Me.ImageList1
        Me.btnShowStub.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnShowStub.Location = New System.Drawing.Point(195, 515)
        Me.btnShowStub.Name = "btnShowStub"
        Me.btnShowStub.Size = New System.Drawing.Size(101, 27)
        Me.btnShowStub.TabIndex = 6
        Me.btnShowStub.Text = " Show Stub"
        Me.btnShowStub.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowStub.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnShowStub.UseVisualStyleBackColor = False
        '
        'pbStub
        '
        Me.pbStub.BackColor = System.Drawing.Color.White
        Me.pbStub.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbStub.Location = New System.Drawing.Point(6, 42)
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
        'btnVoid
        '
        Me.btnVoid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnVoid.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoid.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVoid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoid.ImageIndex = 11
        Me.btnVoid.ImageKey = ""
        Me.btnVoid.ImageList = Me.ImageList1
        Me.btnVoid.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnVoid.Location = New System.Drawing.Point(113, 515)
        Me.btnVoid.Name = "btnVoid"
        Me.btnVoid.Size = New System.Drawing.Size(76, 27)
        Me.btnVoid.TabIndex = 5
        Me.btnVoid.Text = " Void"
        Me.btnVoid.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoid.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVoid.UseVisualStyleBackColor = False
        '
        'btnRight
        '
        Me.btnRight.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRight.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRight.Enabled = False
        Me.btnRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRight.Image = CType(resources.GetObject("btnRight.Image"), System.Drawing.Image)
        Me.btnRight.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnRight.ImageKey = ""
        Me.btnRight.ImageLocation = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnRight.Location = New System.Drawing.Point(711, 343)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(25, 23)
        Me.btnRight.TabIndex = 42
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
        Me.btnLeft.Image = CType(resources.GetObject("btnLeft.Image"), System.Drawing.Image)
        Me.btnLeft.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnLeft.ImageKey = ""
        Me.btnLeft.ImageLocation = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnLeft.Location = New System.Drawing.Point(682, 343)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(25, 23)
        Me.btnLeft.TabIndex = 41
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
        Me.btnVoidReissue.ImageIndex = 11
        Me.btnVoidReissue.ImageKey = ""
        Me.btnVoidReissue.ImageList = Me.ImageList1
        Me.btnVoidReissue.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnVoidReissue.Location = New System.Drawing.Point(541, 515)
        Me.btnVoidReissue.Name = "btnVoidReissue"
        Me.btnVoidReissue.Size = New System.Drawing.Size(115, 27)
        Me.btnVoidReissue.TabIndex = 40
        Me.btnVoidReissue.Text = " Void && Reissue"
        Me.btnVoidReissue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoidReissue.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVoidReissue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVoidReissue.UseVisualStyleBackColor = False
        Me.btnVoidReissue.Visible = False
        '
        'btnNext1
        '
        Me.btnNext1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNext1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext1.Image = CType(resources.GetObject("btnNext1.Image"), System.Drawing.Image)
        Me.btnNext1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext1.ImageKey = ""
        Me.btnNext1.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNext1.Location = New System.Drawing.Point(703, 13)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(28, 23)
        Me.btnNext1.TabIndex = 44
        Me.btnNext1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext1.UseVisualStyleBackColor = False
        '
        'btnPrevious1
        '
        Me.btnPrevious1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrevious1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrevious1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrevious1.Image = CType(resources.GetObject("btnPrevious1.Image"), System.Drawing.Image)
        Me.btnPrevious1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrevious1.ImageKey = ""
        Me.btnPrevious1.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrevious1.Location = New System.Drawing.Point(669, 13)
        Me.btnPrevious1.Name = "btnPrevious1"
        Me.btnPrevious1.Size = New System.Drawing.Size(28, 23)
        Me.btnPrevious1.TabIndex = 43
        Me.btnPrevious1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrevious1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrevious1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrevious1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkRed
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(205, 20)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Central Disbursing Payment"
        '
        'frmCDViewPayment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(743, 547)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnNext1)
        Me.Controls.Add(Me.btnPrevious1)
        Me.Controls.Add(Me.btnRight)
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.btnVoidReissue)
        Me.Controls.Add(Me.btnVoid)
        Me.Controls.Add(Me.pbStub)
        Me.Controls.Add(Me.btnShowStub)
        Me.Controls.Add(Me.btnPrintCopy)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.lblApplicationOfPayment)
        Me.Controls.Add(Me.pbCheck)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCDViewPayment"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " View Payment Details"
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrintCopy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnShowStub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStub, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnVoid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnVoidReissue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNext1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrevious1, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents btnVoid As ControlsLib.DJButton
    Friend WithEvents colInvoiceNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPostingDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBalanceDue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colApply As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnRight As ControlsLib.DJButton
    Friend WithEvents btnLeft As ControlsLib.DJButton
    Friend WithEvents btnVoidReissue As ControlsLib.DJButton
    Friend WithEvents btnNext1 As ControlsLib.DJButton
    Friend WithEvents btnPrevious1 As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
End Class
