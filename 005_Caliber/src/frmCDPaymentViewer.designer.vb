<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCDPaymentViewer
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCDPaymentViewer))
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colPaymentDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCheckNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVoided = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colReconciled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSelect = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblRecordCount = New System.Windows.Forms.Label()
        Me.btnPrint = New ControlsLib.DJButton()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.sfd1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkShowVoids = New ControlsLib.TGCheckBox()
        Me.dpBetween2 = New ControlsLib.BMDatePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dpBetween1 = New ControlsLib.BMDatePicker()
        Me.rdBetween = New System.Windows.Forms.RadioButton()
        Me.dpSince = New ControlsLib.BMDatePicker()
        Me.rdSince = New System.Windows.Forms.RadioButton()
        Me.rdToday = New System.Windows.Forms.RadioButton()
        Me.rdLastYear = New System.Windows.Forms.RadioButton()
        Me.rdThisYear = New System.Windows.Forms.RadioButton()
        Me.rdLastQuarter = New System.Windows.Forms.RadioButton()
        Me.rdThisQuarter = New System.Windows.Forms.RadioButton()
        Me.rdLastMonth = New System.Windows.Forms.RadioButton()
        Me.rdThisMonth = New System.Windows.Forms.RadioButton()
        Me.rdLastWeek = New System.Windows.Forms.RadioButton()
        Me.rdThisWeek = New System.Windows.Forms.RadioButton()
        Me.rdYesterday = New System.Windows.Forms.RadioButton()
        Me.rdAll = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.bwLoad = New System.ComponentModel.BackgroundWorker()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer))
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPaymentDate, Me.colClient, Me.colCheckNumber, Me.colAmount, Me.colVoided, Me.colReconciled, Me.colFill})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.Location = New System.Drawing.Point(0, 153)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowTemplate.Height = 18
        Me.dgMain.RowTemplate.ReadOnly = True
        Me.dgMain.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(792, 381)
        Me.dgMain.TabIndex = 11
        '
        'colPaymentDate
        '
        Me.colPaymentDate.HeaderText = "Payment Date"
        Me.colPaymentDate.Name = "colPaymentDate"
        Me.colPaymentDate.ReadOnly = True
        Me.colPaymentDate.Width = 102
        '
        'colClient
        '
        Me.colClient.HeaderText = "Payee"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Visible = False
        Me.colClient.Width = 62
        '
        'colCheckNumber
        '
        Me.colCheckNumber.HeaderText = "Check #"
        Me.colCheckNumber.Name = "colCheckNumber"
        Me.colCheckNumber.ReadOnly = True
        Me.colCheckNumber.Width = 73
        '
        'colAmount
        '
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Width = 73
        '
        'colVoided
        '
        Me.colVoided.HeaderText = "Voided"
        Me.colVoided.Name = "colVoided"
        Me.colVoided.ReadOnly = True
        Me.colVoided.Visible = False
        Me.colVoided.Width = 46
        '
        'colReconciled
        '
        Me.colReconciled.HeaderText = "Reconciled"
        Me.colReconciled.Name = "colReconciled"
        Me.colReconciled.ReadOnly = True
        Me.colReconciled.Width = 69
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelect.ImageIndex = 3
        Me.btnSelect.ImageList = Me.ImageList1
        Me.btnSelect.Location = New System.Drawing.Point(631, 6)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(74, 27)
        Me.btnSelect.TabIndex = 10
        Me.btnSelect.Text = " Select"
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(5, "FillUpHS.BMP")
        Me.ImageList1.Images.SetKeyName(6, "PrintHS.png")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImageIndex = 4
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(711, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = " Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.lblRecordCount)
        Me.Panel2.Controls.Add(Me.btnPrint)
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Controls.Add(Me.btnSelect)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 534)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(792, 39)
        Me.Panel2.TabIndex = 12
        '
        'lblRecordCount
        '
        Me.lblRecordCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRecordCount.AutoSize = True
        Me.lblRecordCount.Location = New System.Drawing.Point(386, 13)
        Me.lblRecordCount.Name = "lblRecordCount"
        Me.lblRecordCount.Size = New System.Drawing.Size(0, 13)
        Me.lblRecordCount.TabIndex = 13
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrint.ImageIndex = 6
        Me.btnPrint.ImageList = Me.ImageList1
        Me.btnPrint.Location = New System.Drawing.Point(7, 6)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(74, 27)
        Me.btnPrint.TabIndex = 11
        Me.btnPrint.Text = " Print"
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'sfd1
        '
        Me.sfd1.DefaultExt = "xml"
        Me.sfd1.FileName = "PaymentExport.xml"
        Me.sfd1.Filter = "XML files|*.xml"
        Me.sfd1.Title = "Save XML File"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkShowVoids)
        Me.GroupBox1.Controls.Add(Me.dpBetween2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.dpBetween1)
        Me.GroupBox1.Controls.Add(Me.rdBetween)
        Me.GroupBox1.Controls.Add(Me.dpSince)
        Me.GroupBox1.Controls.Add(Me.rdSince)
        Me.GroupBox1.Controls.Add(Me.rdToday)
        Me.GroupBox1.Controls.Add(Me.rdLastYear)
        Me.GroupBox1.Controls.Add(Me.rdThisYear)
        Me.GroupBox1.Controls.Add(Me.rdLastQuarter)
        Me.GroupBox1.Controls.Add(Me.rdThisQuarter)
        Me.GroupBox1.Controls.Add(Me.rdLastMonth)
        Me.GroupBox1.Controls.Add(Me.rdThisMonth)
        Me.GroupBox1.Controls.Add(Me.rdLastWeek)
        Me.GroupBox1.Controls.Add(Me.rdThisWeek)
        Me.GroupBox1.Controls.Add(Me.rdYesterday)
        Me.GroupBox1.Controls.Add(Me.rdAll)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(773, 138)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Date Options:"
        '
        'chkShowVoids
        '
        Me.chkShowVoids.AutoSize = True
        Me.chkShowVoids.Location = New System.Drawing.Point(624, 111)
        Me.chkShowVoids.Name = "chkShowVoids"
        Me.chkShowVoids.Size = New System.Drawing.Size(134, 17)
        Me.chkShowVoids.TabIndex = 34
        Me.chkShowVoids.Text = "Show Voided Checks"
        Me.chkShowVoids.UseVisualStyleBackColor = False
        '
        'dpBetween2
        '
        Me.dpBetween2.Enabled = False
        Me.dpBetween2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpBetween2.Location = New System.Drawing.Point(268, 87)
        Me.dpBetween2.Name = "dpBetween2"
        Me.dpBetween2.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween2.TabIndex = 33
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(237, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "and:"
        '
        'dpBetween1
        '
        Me.dpBetween1.Checked = False
        Me.dpBetween1.Enabled = False
        Me.dpBetween1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpBetween1.Location = New System.Drawing.Point(268, 64)
        Me.dpBetween1.Name = "dpBetween1"
        Me.dpBetween1.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween1.TabIndex = 31
        '
        'rdBetween
        '
        Me.rdBetween.AutoSize = True
        Me.rdBetween.BackColor = System.Drawing.Color.Transparent
        Me.rdBetween.Location = New System.Drawing.Point(198, 65)
        Me.rdBetween.Name = "rdBetween"
        Me.rdBetween.Size = New System.Drawing.Size(73, 17)
        Me.rdBetween.TabIndex = 30
        Me.rdBetween.Text = "Between:"
        Me.rdBetween.UseVisualStyleBackColor = False
        '
        'dpSince
        '
        Me.dpSince.Enabled = False
        Me.dpSince.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpSince.Location = New System.Drawing.Point(268, 41)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.Size = New System.Drawing.Size(87, 20)
        Me.dpSince.TabIndex = 29
        '
        'rdSince
        '
        Me.rdSince.AutoSize = True
        Me.rdSince.BackColor = System.Drawing.Color.Transparent
        Me.rdSince.Location = New System.Drawing.Point(198, 42)
        Me.rdSince.Name = "rdSince"
        Me.rdSince.Size = New System.Drawing.Size(55, 17)
        Me.rdSince.TabIndex = 28
        Me.rdSince.Text = "Since:"
        Me.rdSince.UseVisualStyleBackColor = False
        '
        'rdToday
        '
        Me.rdToday.AutoSize = True
        Me.rdToday.BackColor = System.Drawing.Color.Transparent
        Me.rdToday.Location = New System.Drawing.Point(10, 42)
        Me.rdToday.Name = "rdToday"
        Me.rdToday.Size = New System.Drawing.Size(55, 17)
        Me.rdToday.TabIndex = 27
        Me.rdToday.TabStop = True
        Me.rdToday.Text = "Today"
        Me.rdToday.UseVisualStyleBackColor = False
        '
        'rdLastYear
        '
        Me.rdLastYear.AutoSize = True
        Me.rdLastYear.BackColor = System.Drawing.Color.Transparent
        Me.rdLastYear.Location = New System.Drawing.Point(198, 19)
        Me.rdLastYear.Name = "rdLastYear"
        Me.rdLastYear.Size = New System.Drawing.Size(69, 17)
        Me.rdLastYear.TabIndex = 26
        Me.rdLastYear.Text = "Last Year"
        Me.rdLastYear.UseVisualStyleBackColor = False
        '
        'rdThisYear
        '
        Me.rdThisYear.AutoSize = True
        Me.rdThisYear.BackColor = System.Drawing.Color.Transparent
        Me.rdThisYear.Location = New System.Drawing.Point(100, 19)
        Me.rdThisYear.Name = "rdThisYear"
        Me.rdThisYear.Size = New System.Drawing.Size(69, 17)
        Me.rdThisYear.TabIndex = 25
        Me.rdThisYear.Text = "This Year"
        Me.rdThisYear.UseVisualStyleBackColor = False
        '
        'rdLastQuarter
        '
        Me.rdLastQuarter.AutoSize = True
        Me.rdLastQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdLastQuarter.Location = New System.Drawing.Point(100, 111)
        Me.rdLastQuarter.Name = "rdLastQuarter"
        Me.rdLastQuarter.Size = New System.Drawing.Size(87, 17)
        Me.rdLastQuarter.TabIndex = 24
        Me.rdLastQuarter.Text = "Last Quarter"
        Me.rdLastQuarter.UseVisualStyleBackColor = False
        '
        'rdThisQuarter
        '
        Me.rdThisQuarter.AutoSize = True
        Me.rdThisQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdThisQuarter.Location = New System.Drawing.Point(10, 111)
        Me.rdThisQuarter.Name = "rdThisQuarter"
        Me.rdThisQuarter.Size = New System.Drawing.Size(87, 17)
        Me.rdThisQuarter.TabIndex = 23
        Me.rdThisQuarter.Text = "This Quarter"
        Me.rdThisQuarter.UseVisualStyleBackColor = False
        '
        'rdLastMonth
        '
        Me.rdLastMonth.AutoSize = True
        Me.rdLastMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdLastMonth.Location = New System.Drawing.Point(100, 88)
        Me.rdLastMonth.Name = "rdLastMonth"
        Me.rdLastMonth.Size = New System.Drawing.Size(83, 17)
        Me.rdLastMonth.TabIndex = 22
        Me.rdLastMonth.Text = "Last Month"
        Me.rdLastMonth.UseVisualStyleBackColor = False
        '
        'rdThisMonth
        '
        Me.rdThisMonth.AutoSize = True
        Me.rdThisMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdThisMonth.Location = New System.Drawing.Point(10, 88)
        Me.rdThisMonth.Name = "rdThisMonth"
        Me.rdThisMonth.Size = New System.Drawing.Size(83, 17)
        Me.rdThisMonth.TabIndex = 21
        Me.rdThisMonth.Text = "This Month"
        Me.rdThisMonth.UseVisualStyleBackColor = False
        '
        'rdLastWeek
        '
        Me.rdLastWeek.AutoSize = True
        Me.rdLastWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdLastWeek.Location = New System.Drawing.Point(100, 65)
        Me.rdLastWeek.Name = "rdLastWeek"
        Me.rdLastWeek.Size = New System.Drawing.Size(77, 17)
        Me.rdLastWeek.TabIndex = 20
        Me.rdLastWeek.Text = "Last Week"
        Me.rdLastWeek.UseVisualStyleBackColor = False
        '
        'rdThisWeek
        '
        Me.rdThisWeek.AutoSize = True
        Me.rdThisWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdThisWeek.Location = New System.Drawing.Point(10, 65)
        Me.rdThisWeek.Name = "rdThisWeek"
        Me.rdThisWeek.Size = New System.Drawing.Size(77, 17)
        Me.rdThisWeek.TabIndex = 19
        Me.rdThisWeek.Text = "This Week"
        Me.rdThisWeek.UseVisualStyleBackColor = False
        '
        'rdYesterday
        '
        Me.rdYesterday.AutoSize = True
        Me.rdYesterday.BackColor = System.Drawing.Color.Transparent
        Me.rdYesterday.Location = New System.Drawing.Point(100, 42)
        Me.rdYesterday.Name = "rdYesterday"
        Me.rdYesterday.Size = New System.Drawing.Size(73, 17)
        Me.rdYesterday.TabIndex = 18
        Me.rdYesterday.Text = "Yesterday"
        Me.rdYesterday.UseVisualStyleBackColor = False
        '
        'rdAll
        '
        Me.rdAll.AutoSize = True
        Me.rdAll.BackColor = System.Drawing.Color.Transparent
        Me.rdAll.Checked = True
        Me.rdAll.Location = New System.Drawing.Point(10, 19)
        Me.rdAll.Name = "rdAll"
        Me.rdAll.Size = New System.Drawing.Size(38, 17)
        Me.rdAll.TabIndex = 17
        Me.rdAll.TabStop = True
        Me.rdAll.Text = "All"
        Me.rdAll.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(792, 153)
        Me.Panel1.TabIndex = 0
        '
        'frmCDPaymentViewer
        '
        Me.AcceptButton = Me.btnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCDPaymentViewer"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Payment Viewer"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgMain As System.Windows.Forms.DataGridView
    Friend WithEvents btnSelect As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnPrint As ControlsLib.DJButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents sfd1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblRecordCount As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dpBetween2 As ControlsLib.BMDatePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dpBetween1 As ControlsLib.BMDatePicker
    Friend WithEvents rdBetween As System.Windows.Forms.RadioButton
    Friend WithEvents dpSince As ControlsLib.BMDatePicker
    Friend WithEvents rdSince As System.Windows.Forms.RadioButton
    Friend WithEvents rdToday As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastYear As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisYear As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdYesterday As System.Windows.Forms.RadioButton
    Friend WithEvents rdAll As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkShowVoids As ControlsLib.TGCheckBox
    Friend WithEvents colPaymentDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCheckNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVoided As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colReconciled As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bwLoad As System.ComponentModel.BackgroundWorker

End Class
