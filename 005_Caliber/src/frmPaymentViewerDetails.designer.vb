Partial Class frmPaymentViewerDetails
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPaymentViewerDetails))
        Me.pbCheck = New System.Windows.Forms.PictureBox()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colInvoiceNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBalanceDue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colApply = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblApplicationOfPayment = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnPrintCopy = New ControlsLib.DJButton()
        Me.btnShowStub = New ControlsLib.DJButton()
        Me.pbStub = New System.Windows.Forms.PictureBox()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.btnVoid = New ControlsLib.DJButton()
        Me.btnPrevious = New ControlsLib.DJButton()
        Me.btnNext = New ControlsLib.DJButton()
        Me.btnRight = New ControlsLib.DJButton()
        Me.btnLeft = New ControlsLib.DJButton()
        Me.btnVoidReissue = New ControlsLib.DJButton()
        Me.lblVoid = New System.Windows.Forms.Label()
        Me.btnStopPayment = New ControlsLib.DJButton()
        Me.btnViewClearedCheck = New ControlsLib.DJButton()
        Me.btnViewFullSize = New System.Windows.Forms.Button()
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStub, System.ComponentModel.ISupportInitialize).BeginInit()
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
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle17
        Me.dgMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle35.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer))
        DataGridViewCellStyle35.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle35.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle35.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle35.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle35
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colInvoiceNum, Me.colPostingDate, Me.colDescription, Me.Column2, Me.Column1, Me.colAmount, Me.colBalanceDue, Me.colApply})
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle36.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle36.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle36.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle36.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle36.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle36
        Me.dgMain.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgMain.Location = New System.Drawing.Point(6, 372)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowTemplate.Height = 18
        Me.dgMain.RowTemplate.ReadOnly = True
        Me.dgMain.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(730, 108)
        Me.dgMain.TabIndex = 17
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
        DataGridViewCellStyle37.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle37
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
        Me.Column2.Width = 135
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Cost Center"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 92
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle38.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle38
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAmount.Width = 54
        '
        'colBalanceDue
        '
        Me.colBalanceDue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle39.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colBalanceDue.DefaultCellStyle = DataGridViewCellStyle39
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
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle40.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colApply.DefaultCellStyle = DataGridViewCellStyle40
        Me.colApply.HeaderText = "Applied"
        Me.colApply.MinimumWidth = 49
        Me.colApply.Name = "colApply"
        Me.colApply.ReadOnly = True
        Me.colApply.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colApply.Width = 53
        '
        'lblApplicationOfPayment
        '
        Me.lblApplicationOfPayment.AutoSize = True
        Me.lblApplicationOfPayment.BackColor = System.Drawing.Color.Transparent
        Me.lblApplicationOfPayment.Location = New System.Drawing.Point(3, 356)
        Me.lblApplicationOfPayment.Name = "lblApplicationOfPayment"
        Me.lblApplicationOfPayment.Size = New System.Drawing.Size(129, 13)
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
        Me.ImageList1.Images.SetKeyName(12, "GoToNextHS.png")
        Me.ImageList1.Images.SetKeyName(13, "GoToPrevious.png")
        Me.ImageList1.Images.SetKeyName(14, "stop.png")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(662, 492)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = " Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnPrintCopy
        '
        Me.btnPrintCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrintCopy.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrintCopy.ImageIndex = 9
        Me.btnPrintCopy.ImageList = Me.ImageList1
        Me.btnPrintCopy.Location = New System.Drawing.Point(6, 492)
        Me.btnPrintCopy.Name = "btnPrintCopy"
        Me.btnPrintCopy.Size = New System.Drawing.Size(100, 27)
        Me.btnPrintCopy.TabIndex = 3
        Me.btnPrintCopy.Text = " Print Copy"
        Me.btnPrintCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintCopy.UseVisualStyleBackColor = False
        '
        'btnShowStub
        '
        Me.btnShowStub.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnShowStub.BackColor = System.Drawing.SystemColors.Control
        Me.btnShowStub.ImageIndex = 6
        Me.btnShowStub.ImageList = Me.ImageList1
        Me.btnShowStub.Location = New System.Drawing.Point(304, 492)
        Me.btnShowStub.Name = "btnShowStub"
        Me.btnShowStub.Size = New System.Drawing.Size(95, 27)
        Me.btnShowStub.TabIndex = 6
        Me.btnShowStub.Text = " Show Stub"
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
        Me.btnVoid.BackColor = System.Drawing.SystemColors.Control
        Me.btnVoid.ImageIndex = 11
        Me.btnVoid.ImageList = Me.ImageList1
        Me.btnVoid.Location = New System.Drawing.Point(113, 492)
        Me.btnVoid.Name = "btnVoid"
        Me.btnVoid.Size = New System.Drawing.Size(76, 27)
        Me.btnVoid.TabIndex = 5
        Me.btnVoid.Text = " Void"
        Me.btnVoid.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVoid.UseVisualStyleBackColor = False
        '
        'btnPrevious
        '
        Me.btnPrevious.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        Me.btnPrevious.Location = New System.Drawing.Point(6, 9)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(28, 23)
        Me.btnPrevious.TabIndex = 1
        Me.btnPrevious.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrevious.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.SystemColors.Control
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.Location = New System.Drawing.Point(40, 9)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(28, 23)
        Me.btnNext.TabIndex = 2
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnRight
        '
        Me.btnRight.BackColor = System.Drawing.SystemColors.Control
        Me.btnRight.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRight.Enabled = False
        Me.btnRight.Image = CType(resources.GetObject("btnRight.Image"), System.Drawing.Image)
        Me.btnRight.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnRight.Location = New System.Drawing.Point(711, 343)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(25, 23)
        Me.btnRight.TabIndex = 42
        Me.btnRight.UseVisualStyleBackColor = False
        Me.btnRight.Visible = False
        '
        'btnLeft
        '
        Me.btnLeft.BackColor = System.Drawing.SystemColors.Control
        Me.btnLeft.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnLeft.Enabled = False
        Me.btnLeft.Image = CType(resources.GetObject("btnLeft.Image"), System.Drawing.Image)
        Me.btnLeft.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnLeft.Location = New System.Drawing.Point(682, 343)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(25, 23)
        Me.btnLeft.TabIndex = 41
        Me.btnLeft.UseVisualStyleBackColor = False
        Me.btnLeft.Visible = False
        '
        'btnVoidReissue
        '
        Me.btnVoidReissue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnVoidReissue.BackColor = System.Drawing.SystemColors.Control
        Me.btnVoidReissue.ImageIndex = 11
        Me.btnVoidReissue.ImageList = Me.ImageList1
        Me.btnVoidReissue.Location = New System.Drawing.Point(195, 492)
        Me.btnVoidReissue.Name = "btnVoidReissue"
        Me.btnVoidReissue.Size = New System.Drawing.Size(103, 27)
        Me.btnVoidReissue.TabIndex = 40
        Me.btnVoidReissue.Text = " Void/Reissue"
        Me.btnVoidReissue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVoidReissue.UseVisualStyleBackColor = False
        '
        'lblVoid
        '
        Me.lblVoid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVoid.AutoEllipsis = True
        Me.lblVoid.BackColor = System.Drawing.Color.Transparent
        Me.lblVoid.Font = New System.Drawing.Font("Segoe UI", 8.75!, System.Drawing.FontStyle.Bold)
        Me.lblVoid.ForeColor = System.Drawing.Color.DarkRed
        Me.lblVoid.Location = New System.Drawing.Point(74, 12)
        Me.lblVoid.Name = "lblVoid"
        Me.lblVoid.Size = New System.Drawing.Size(662, 20)
        Me.lblVoid.TabIndex = 43
        '
        'btnStopPayment
        '
        Me.btnStopPayment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStopPayment.BackColor = System.Drawing.SystemColors.Control
        Me.btnStopPayment.ImageIndex = 14
        Me.btnStopPayment.ImageList = Me.ImageList1
        Me.btnStopPayment.Location = New System.Drawing.Point(552, 492)
        Me.btnStopPayment.Name = "btnStopPayment"
        Me.btnStopPayment.Size = New System.Drawing.Size(89, 27)
        Me.btnStopPayment.TabIndex = 45
        Me.btnStopPayment.Text = " Payment"
        Me.btnStopPayment.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnStopPayment.UseVisualStyleBackColor = False
        Me.btnStopPayment.Visible = False
        '
        'btnViewClearedCheck
        '
        Me.btnViewClearedCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnViewClearedCheck.BackColor = System.Drawing.SystemColors.Control
        Me.btnViewClearedCheck.Image = CType(resources.GetObject("btnViewClearedCheck.Image"), System.Drawing.Image)
        Me.btnViewClearedCheck.Location = New System.Drawing.Point(405, 492)
        Me.btnViewClearedCheck.Name = "btnViewClearedCheck"
        Me.btnViewClearedCheck.Size = New System.Drawing.Size(141, 27)
        Me.btnViewClearedCheck.TabIndex = 44
        Me.btnViewClearedCheck.Text = " View Cleared Check"
        Me.btnViewClearedCheck.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnViewClearedCheck.UseVisualStyleBackColor = False
        Me.btnViewClearedCheck.Visible = False
        '
        'btnViewFullSize
        '
        Me.btnViewFullSize.Location = New System.Drawing.Point(655, 343)
        Me.btnViewFullSize.Name = "btnViewFullSize"
        Me.btnViewFullSize.Size = New System.Drawing.Size(80, 23)
        Me.btnViewFullSize.TabIndex = 46
        Me.btnViewFullSize.Text = "View full size"
        Me.btnViewFullSize.UseVisualStyleBackColor = True
        Me.btnViewFullSize.Visible = False
        '
        'frmPaymentViewerDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(743, 524)
        Me.Controls.Add(Me.btnViewFullSize)
        Me.Controls.Add(Me.btnStopPayment)
        Me.Controls.Add(Me.btnViewClearedCheck)
        Me.Controls.Add(Me.lblVoid)
        Me.Controls.Add(Me.btnRight)
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.btnVoidReissue)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnVoid)
        Me.Controls.Add(Me.pbStub)
        Me.Controls.Add(Me.btnShowStub)
        Me.Controls.Add(Me.btnPrintCopy)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.lblApplicationOfPayment)
        Me.Controls.Add(Me.pbCheck)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPaymentViewerDetails"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " View Payment Details"
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStub, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbCheck As System.Windows.Forms.PictureBox
    Friend WithEvents dgMain As System.Windows.Forms.DataGridView
    Friend WithEvents lblApplicationOfPayment As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnPrintCopy As ControlsLib.DJButton
    Friend WithEvents btnShowStub As ControlsLib.DJButton
End Class
