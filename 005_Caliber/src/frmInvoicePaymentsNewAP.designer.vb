<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInvoicePaymentsNewAP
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvoicePaymentsNewAP))
		Me.dgMain = New ControlsLib.DJWindowsDataGridView()
		Me.colPayee = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colInvoices = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colAccount = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colBalance = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.btnCancel = New ControlsLib.DJButton()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.btnMakePayments = New ControlsLib.DJButton()
		Me.wbMain = New System.Windows.Forms.WebBrowser()
		Me.pd1 = New System.Windows.Forms.PrintDialog()
		Me.imgL = New System.Windows.Forms.ImageList(Me.components)
		Me.ToolStrip1 = New ControlsLib.DJToolStrip()
		Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
		Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
		Me.tsbPrintPreview = New System.Windows.Forms.ToolStripButton()
		Me.tsbPrintSetup = New System.Windows.Forms.ToolStripButton()
		Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
		Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
		Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
		CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnMakePayments, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ToolStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'dgMain
		'
		Me.dgMain.AllowUserToAddRows = False
		Me.dgMain.AllowUserToDeleteRows = False
		Me.dgMain.AllowUserToResizeRows = False
		DataGridViewCellStyle1.BackColor = System.Drawing.Color.AliceBlue
		Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
		Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
		Me.dgMain.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
		Me.dgMain.BackgroundColor = System.Drawing.Color.White
		Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
		Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
		DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
		DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPayee, Me.colInvoices, Me.colAmount, Me.colAccount, Me.colBalance})
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
		DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
		DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
		DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
		DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgMain.DefaultCellStyle = DataGridViewCellStyle3
		Me.dgMain.EnableHeadersVisualStyles = False
		Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.dgMain.Location = New System.Drawing.Point(769, 146)
		Me.dgMain.MultiSelect = False
		Me.dgMain.Name = "dgMain"
		Me.dgMain.ReadOnly = True
		Me.dgMain.RowHeadersVisible = False
		DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgMain.RowsDefaultCellStyle = DataGridViewCellStyle4
		Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgMain.Size = New System.Drawing.Size(319, 127)
		Me.dgMain.TabIndex = 0
		'
		'colPayee
		'
		Me.colPayee.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.colPayee.HeaderText = "Payee"
		Me.colPayee.Name = "colPayee"
		Me.colPayee.ReadOnly = True
		'
		'colInvoices
		'
		Me.colInvoices.HeaderText = "Invoices"
		Me.colInvoices.Name = "colInvoices"
		Me.colInvoices.ReadOnly = True
		Me.colInvoices.Width = 71
		'
		'colAmount
		'
		DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.colAmount.DefaultCellStyle = DataGridViewCellStyle5
		Me.colAmount.HeaderText = "Amount"
		Me.colAmount.Name = "colAmount"
		Me.colAmount.ReadOnly = True
		Me.colAmount.Width = 68
		'
		'colAccount
		'
		Me.colAccount.HeaderText = "Account"
		Me.colAccount.Name = "colAccount"
		Me.colAccount.ReadOnly = True
		Me.colAccount.Width = 70
		'
		'colBalance
		'
		DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.colBalance.DefaultCellStyle = DataGridViewCellStyle6
		Me.colBalance.HeaderText = "Balance"
		Me.colBalance.Name = "colBalance"
		Me.colBalance.ReadOnly = True
		Me.colBalance.Width = 68
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.Transparent
		Me.Panel1.Controls.Add(Me.btnCancel)
		Me.Panel1.Controls.Add(Me.btnMakePayments)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(0, 348)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(792, 39)
		Me.Panel1.TabIndex = 2
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.ImageKey = ""
		Me.btnCancel.ImageOptions.ImageIndex = 1
		Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
		Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnCancel.Location = New System.Drawing.Point(711, 6)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(74, 27)
		Me.btnCancel.TabIndex = 11
		Me.btnCancel.Text = " Cancel"
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
		Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
		Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
		Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
		Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
		Me.ImageList1.Images.SetKeyName(4, "Comment.bmp")
		'
		'btnMakePayments
		'
		Me.btnMakePayments.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnMakePayments.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnMakePayments.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnMakePayments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnMakePayments.ImageKey = ""
		Me.btnMakePayments.ImageOptions.ImageIndex = 4
		Me.btnMakePayments.ImageOptions.ImageList = Me.ImageList1
		Me.btnMakePayments.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnMakePayments.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnMakePayments.Location = New System.Drawing.Point(584, 6)
		Me.btnMakePayments.Name = "btnMakePayments"
		Me.btnMakePayments.Size = New System.Drawing.Size(121, 27)
		Me.btnMakePayments.TabIndex = 10
		Me.btnMakePayments.Text = " Make Payments"
		Me.btnMakePayments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnMakePayments.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnMakePayments.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnMakePayments.UseVisualStyleBackColor = False
		'
		'wbMain
		'
		Me.wbMain.AllowWebBrowserDrop = False
		Me.wbMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.wbMain.Location = New System.Drawing.Point(0, 32)
		Me.wbMain.MinimumSize = New System.Drawing.Size(20, 20)
		Me.wbMain.Name = "wbMain"
		Me.wbMain.Size = New System.Drawing.Size(792, 316)
		Me.wbMain.TabIndex = 3
		'
		'pd1
		'
		Me.pd1.UseEXDialog = True
		'
		'imgL
		'
		Me.imgL.ImageStream = CType(resources.GetObject("imgL.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.imgL.TransparentColor = System.Drawing.Color.Transparent
		Me.imgL.Images.SetKeyName(0, "0.gif")
		Me.imgL.Images.SetKeyName(1, "1.gif")
		Me.imgL.Images.SetKeyName(2, "2.gif")
		Me.imgL.Images.SetKeyName(3, "3.gif")
		Me.imgL.Images.SetKeyName(4, "4.gif")
		Me.imgL.Images.SetKeyName(5, "5.gif")
		Me.imgL.Images.SetKeyName(6, "6.gif")
		Me.imgL.Images.SetKeyName(7, "7.gif")
		Me.imgL.Images.SetKeyName(8, "8.gif")
		Me.imgL.Images.SetKeyName(9, "9.gif")
		Me.imgL.Images.SetKeyName(10, "A.gif")
		Me.imgL.Images.SetKeyName(11, "B.gif")
		Me.imgL.Images.SetKeyName(12, "C.gif")
		Me.imgL.Images.SetKeyName(13, "D.gif")
		Me.imgL.Images.SetKeyName(14, "spc.gif")
		'
		'ToolStrip1
		'
		Me.ToolStrip1.Controls.Add(Me.barDockControlBottom)
		Me.ToolStrip1.Controls.Add(Me.BarDockControl2)
		Me.ToolStrip1.Cursor = System.Windows.Forms.Cursors.Default
		Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Top
		Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
		Me.ToolStrip1.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.ToolStrip1.ImageList.ImageSize = New System.Drawing.Size(16, 16)
		Me.ToolStrip1.Items.Add(Me.tsbPrint)
		Me.ToolStrip1.Items.Add(Me.tsbPrintPreview)
		Me.ToolStrip1.Items.Add(Me.tsbPrintSetup)
		Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStrip1.MinimumSize = New System.Drawing.Size(0, 32)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Size = New System.Drawing.Size(792, 32)
		Me.ToolStrip1.TabIndex = 4
		'
		'barDockControlBottom
		'
		Me.barDockControlBottom.CausesValidation = False
		Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
		Me.barDockControlBottom.Manager = Nothing
		Me.barDockControlBottom.Size = New System.Drawing.Size(792, 0)
		'
		'tsbPrint
		'
		Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
		Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbPrint.Name = "tsbPrint"
		Me.tsbPrint.Size = New System.Drawing.Size(23, 22)
		Me.tsbPrint.Text = "Print"
		'
		'tsbPrintPreview
		'
		Me.tsbPrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbPrintPreview.Image = CType(resources.GetObject("tsbPrintPreview.Image"), System.Drawing.Image)
		Me.tsbPrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbPrintPreview.Name = "tsbPrintPreview"
		Me.tsbPrintPreview.Size = New System.Drawing.Size(23, 22)
		Me.tsbPrintPreview.Text = "Print Preview"
		'
		'tsbPrintSetup
		'
		Me.tsbPrintSetup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbPrintSetup.Image = CType(resources.GetObject("tsbPrintSetup.Image"), System.Drawing.Image)
		Me.tsbPrintSetup.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbPrintSetup.Name = "tsbPrintSetup"
		Me.tsbPrintSetup.Size = New System.Drawing.Size(23, 22)
		Me.tsbPrintSetup.Text = "Print Setup"
		'
		'barDockControlTop
		'
		Me.barDockControlTop.CausesValidation = False
		Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
		Me.barDockControlTop.Manager = Nothing
		Me.barDockControlTop.Size = New System.Drawing.Size(792, 0)
		'
		'barDockControlLeft
		'
		Me.barDockControlLeft.CausesValidation = False
		Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
		Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
		Me.barDockControlLeft.Manager = Nothing
		Me.barDockControlLeft.Size = New System.Drawing.Size(0, 387)
		'
		'barDockControlRight
		'
		Me.barDockControlRight.CausesValidation = False
		Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
		Me.barDockControlRight.Location = New System.Drawing.Point(792, 0)
		Me.barDockControlRight.Manager = Nothing
		Me.barDockControlRight.Size = New System.Drawing.Size(0, 387)
		'
		'BarDockControl1
		'
		Me.BarDockControl1.CausesValidation = False
		Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
		Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl1.Size = New System.Drawing.Size(792, 0)
		'
		'BarDockControl2
		'
		Me.BarDockControl2.CausesValidation = False
		Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
		Me.BarDockControl2.Size = New System.Drawing.Size(792, 31)
		'
		'BarDockControl3
		'
		Me.BarDockControl3.CausesValidation = False
		Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
		Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
		Me.BarDockControl3.Size = New System.Drawing.Size(0, 387)
		'
		'BarDockControl4
		'
		Me.BarDockControl4.CausesValidation = False
		Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
		Me.BarDockControl4.Location = New System.Drawing.Point(792, 0)
		Me.BarDockControl4.Size = New System.Drawing.Size(0, 387)
		'
		'frmInvoicePaymentsNewAP
		'
		Me.AcceptButton = Me.btnMakePayments
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(792, 387)
		Me.Controls.Add(Me.wbMain)
		Me.Controls.Add(Me.dgMain)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.ToolStrip1)
		Me.Controls.Add(Me.barDockControlLeft)
		Me.Controls.Add(Me.barDockControlRight)
		Me.Controls.Add(Me.barDockControlTop)
		Me.Controls.Add(Me.BarDockControl3)
		Me.Controls.Add(Me.BarDockControl4)
		Me.Controls.Add(Me.BarDockControl1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmInvoicePaymentsNewAP"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = " Pending Invoice Payments"
		CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnMakePayments, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Panel1 As Panel
	Friend WithEvents btnCancel As ControlsLib.DJButton
	Friend WithEvents ImageList1 As ImageList
	Friend WithEvents btnMakePayments As ControlsLib.DJButton
	Friend WithEvents colPayee As DataGridViewTextBoxColumn
	Friend WithEvents colInvoices As DataGridViewTextBoxColumn
	Friend WithEvents colAmount As DataGridViewTextBoxColumn
	Friend WithEvents colAccount As DataGridViewTextBoxColumn
	Friend WithEvents colBalance As DataGridViewTextBoxColumn
	Friend WithEvents wbMain As WebBrowser
	Friend WithEvents pd1 As PrintDialog
	Friend WithEvents imgL As ImageList
	Friend WithEvents ToolStrip1 As ControlsLib.DJToolStrip
	Friend WithEvents tsbPrint As ToolStripButton
	Friend WithEvents tsbPrintPreview As ToolStripButton
	Friend WithEvents tsbPrintSetup As ToolStripButton
	Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
	Friend WithEvents dgMain As ControlsLib.DJWindowsDataGridView
	Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
End Class
