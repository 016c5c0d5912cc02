<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCDTransferPreview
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCDTransferPreview))
        Me.dgTransfers = New ControlsLib.DJWindowsDataGridView()
        Me.colSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayee = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgChildItems = New ControlsLib.DJWindowsDataGridView()
        Me.colChildSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colInvoiceNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPaymentAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colChildFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnProcess = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.dtpTransferDate = New ControlsLib.BMDatePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnReport = New ControlsLib.DJButton()
        Me.chkPageBreak = New ControlsLib.TGCheckBox()
        Me.chkGenerateACHFileForTransfer = New ControlsLib.TGCheckBox()
        CType(Me.dgTransfers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgChildItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTransferDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTransferDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTransferDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreak.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGenerateACHFileForTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGenerateACHFileForTransfer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgTransfers
        '
        Me.dgTransfers.AllowUserToAddRows = False
        Me.dgTransfers.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
        Me.dgTransfers.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgTransfers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgTransfers.BackgroundColor = System.Drawing.Color.White
        Me.dgTransfers.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgTransfers.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTransfers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgTransfers.ColumnHeadersHeight = 22
        Me.dgTransfers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelected, Me.colClient, Me.colPayee, Me.colAmount, Me.colFill})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTransfers.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgTransfers.EnableHeadersVisualStyles = False
        Me.dgTransfers.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgTransfers.Location = New System.Drawing.Point(12, 22)
        Me.dgTransfers.MultiSelect = False
        Me.dgTransfers.Name = "dgTransfers"
        Me.dgTransfers.RowHeadersVisible = False
        Me.dgTransfers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTransfers.Size = New System.Drawing.Size(680, 222)
        Me.dgTransfers.TabIndex = 0
        '
        'colSelected
        '
        Me.colSelected.HeaderText = ""
        Me.colSelected.MinimumWidth = 32
        Me.colSelected.Name = "colSelected"
        Me.colSelected.Width = 32
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client Name"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colClient.Width = 88
        '
        'colPayee
        '
        Me.colPayee.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPayee.HeaderText = "Payee Name"
        Me.colPayee.Name = "colPayee"
        Me.colPayee.ReadOnly = True
        Me.colPayee.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayee.Width = 91
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle4
        Me.colAmount.HeaderText = "Transfer Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAmount.Width = 112
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'dgChildItems
        '
        Me.dgChildItems.AllowUserToAddRows = False
        Me.dgChildItems.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Beige
        Me.dgChildItems.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgChildItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgChildItems.BackgroundColor = System.Drawing.Color.White
        Me.dgChildItems.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgChildItems.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgChildItems.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgChildItems.ColumnHeadersHeight = 22
        Me.dgChildItems.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colChildSelected, Me.colInvoiceNumber, Me.colPaymentDate, Me.colPaymentAmount, Me.colChildFill})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgChildItems.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgChildItems.EnableHeadersVisualStyles = False
        Me.dgChildItems.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgChildItems.Location = New System.Drawing.Point(12, 268)
        Me.dgChildItems.MultiSelect = False
        Me.dgChildItems.Name = "dgChildItems"
        Me.dgChildItems.RowHeadersVisible = False
        Me.dgChildItems.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgChildItems.Size = New System.Drawing.Size(680, 222)
        Me.dgChildItems.TabIndex = 1
        '
        'colChildSelected
        '
        Me.colChildSelected.HeaderText = ""
        Me.colChildSelected.MinimumWidth = 32
        Me.colChildSelected.Name = "colChildSelected"
        Me.colChildSelected.Width = 32
        '
        'colInvoiceNumber
        '
        Me.colInvoiceNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colInvoiceNumber.HeaderText = "Invoice #"
        Me.colInvoiceNumber.Name = "colInvoiceNumber"
        Me.colInvoiceNumber.ReadOnly = True
        Me.colInvoiceNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colInvoiceNumber.Width = 77
        '
        'colPaymentDate
        '
        Me.colPaymentDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPaymentDate.HeaderText = "Payment Date"
        Me.colPaymentDate.Name = "colPaymentDate"
        Me.colPaymentDate.ReadOnly = True
        Me.colPaymentDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPaymentDate.Width = 99
        '
        'colPaymentAmount
        '
        Me.colPaymentAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colPaymentAmount.DefaultCellStyle = DataGridViewCellStyle8
        Me.colPaymentAmount.HeaderText = "Payment Amount"
        Me.colPaymentAmount.Name = "colPaymentAmount"
        Me.colPaymentAmount.ReadOnly = True
        Me.colPaymentAmount.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPaymentAmount.Width = 113
        '
        'colChildFill
        '
        Me.colChildFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colChildFill.HeaderText = ""
        Me.colChildFill.Name = "colChildFill"
        Me.colChildFill.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 252)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Details"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Pending Transfers"
        '
        'btnProcess
        '
        Me.btnProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcess.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProcess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.ImageIndex = 1
        Me.btnProcess.ImageKey = ""
        Me.btnProcess.ImageList = Me.ImageList1
        Me.btnProcess.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnProcess.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnProcess.Location = New System.Drawing.Point(467, 513)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(145, 27)
        Me.btnProcess.TabIndex = 37
        Me.btnProcess.Text = "Process Transfers"
        Me.btnProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnProcess.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "DoubleRightArrowHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(618, 513)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 36
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'dtpTransferDate
        '
        Me.dtpTransferDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpTransferDate.Checked = False
        Me.dtpTransferDate.CustomFormat = "d"
        Me.dtpTransferDate.DisplayWhenDisabled = False
        Me.dtpTransferDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpTransferDate.Format = Nothing
        Me.dtpTransferDate.Location = New System.Drawing.Point(91, 509)
        Me.dtpTransferDate.Name = "dtpTransferDate"
        Me.dtpTransferDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTransferDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTransferDate.Properties.NullText = " "
        Me.dtpTransferDate.ShowCheckBox = False
        Me.dtpTransferDate.Size = New System.Drawing.Size(94, 20)
        Me.dtpTransferDate.TabIndex = 38
        Me.dtpTransferDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(9, 513)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "Transfer Date: "
        '
        'btnReport
        '
        Me.btnReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReport.ImageIndex = 1
        Me.btnReport.ImageKey = ""
        Me.btnReport.ImageList = Me.ImageList1
        Me.btnReport.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnReport.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnReport.Location = New System.Drawing.Point(243, 513)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(145, 27)
        Me.btnReport.TabIndex = 40
        Me.btnReport.Text = "View Report"
        Me.btnReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReport.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReport.UseVisualStyleBackColor = False
        '
        'chkPageBreak
        '
        Me.chkPageBreak.AutoCheck = False
        Me.chkPageBreak.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreak.EditValue = True
        Me.chkPageBreak.Location = New System.Drawing.Point(243, 496)
        Me.chkPageBreak.Name = "chkPageBreak"
        Me.chkPageBreak.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPageBreak.Properties.Appearance.Options.UseBackColor = True
        Me.chkPageBreak.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPageBreak.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkPageBreak.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPageBreak.Properties.AutoHeight = False
        Me.chkPageBreak.Properties.Caption = "Page break report by client"
        Me.chkPageBreak.Size = New System.Drawing.Size(164, 17)
        Me.chkPageBreak.TabIndex = 41
        Me.chkPageBreak.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreak.UseVisualStyleBackColor = False
        '
        'chkGenerateACHFileForTransfer
        '
        Me.chkGenerateACHFileForTransfer.AutoCheck = False
        Me.chkGenerateACHFileForTransfer.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGenerateACHFileForTransfer.Location = New System.Drawing.Point(461, 495)
        Me.chkGenerateACHFileForTransfer.Name = "chkGenerateACHFileForTransfer"
        Me.chkGenerateACHFileForTransfer.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGenerateACHFileForTransfer.Properties.Appearance.Options.UseBackColor = True
        Me.chkGenerateACHFileForTransfer.Properties.Appearance.Options.UseTextOptions = True
        Me.chkGenerateACHFileForTransfer.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkGenerateACHFileForTransfer.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkGenerateACHFileForTransfer.Properties.AutoHeight = False
        Me.chkGenerateACHFileForTransfer.Properties.Caption = "Generate ACH File"
        Me.chkGenerateACHFileForTransfer.Size = New System.Drawing.Size(164, 17)
        Me.chkGenerateACHFileForTransfer.TabIndex = 42
        Me.chkGenerateACHFileForTransfer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGenerateACHFileForTransfer.UseVisualStyleBackColor = False
        Me.chkGenerateACHFileForTransfer.Visible = False
        '
        'frmCDTransferPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(704, 552)
        Me.Controls.Add(Me.chkGenerateACHFileForTransfer)
        Me.Controls.Add(Me.btnReport)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtpTransferDate)
        Me.Controls.Add(Me.btnProcess)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgChildItems)
        Me.Controls.Add(Me.dgTransfers)
        Me.Controls.Add(Me.chkPageBreak)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCDTransferPreview"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transfer Preview"
        CType(Me.dgTransfers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgChildItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTransferDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTransferDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTransferDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreak.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGenerateACHFileForTransfer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGenerateACHFileForTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents colSelected As DataGridViewCheckBoxColumn
    Friend WithEvents colClient As DataGridViewTextBoxColumn
    Friend WithEvents colPayee As DataGridViewTextBoxColumn
    Friend WithEvents colAmount As DataGridViewTextBoxColumn
    Friend WithEvents colFill As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnProcess As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents dtpTransferDate As ControlsLib.BMDatePicker
    Friend WithEvents Label3 As Label
    Friend WithEvents btnReport As ControlsLib.DJButton
    Friend WithEvents colChildSelected As DataGridViewCheckBoxColumn
    Friend WithEvents colInvoiceNumber As DataGridViewTextBoxColumn
    Friend WithEvents colPaymentDate As DataGridViewTextBoxColumn
    Friend WithEvents colPaymentAmount As DataGridViewTextBoxColumn
    Friend WithEvents colChildFill As DataGridViewTextBoxColumn
    Friend WithEvents chkPageBreak As ControlsLib.TGCheckBox
    Friend WithEvents chkGenerateACHFileForTransfer As ControlsLib.TGCheckBox
    Friend WithEvents dgTransfers As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgChildItems As ControlsLib.DJWindowsDataGridView
End Class
