<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmACHPendingBatches
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmACHPendingBatches))
        Me.dgACHBatches = New ControlsLib.DJWindowsDataGridView()
        Me.colBank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFileDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRevDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTransCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnpostedAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnpostedTransaction = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.llPostACHProcess = New ControlsLib.DJLinkLabel()
        Me.llClearACHProcess = New ControlsLib.DJLinkLabel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniPostACH = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniClearACH = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.llACHReport = New ControlsLib.DJLinkLabel()
        Me.btnInvert = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.bwPostACHWorker = New System.ComponentModel.BackgroundWorker()
        CType(Me.dgACHBatches, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgACHBatches
        '
        Me.dgACHBatches.AllowUserToAddRows = False
        Me.dgACHBatches.AllowUserToDeleteRows = False
        Me.dgACHBatches.AllowUserToResizeRows = False
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgACHBatches.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle21
        Me.dgACHBatches.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgACHBatches.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgACHBatches.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgACHBatches.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgACHBatches.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.dgACHBatches.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgACHBatches.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBank, Me.colFileDate, Me.colRevDate, Me.colTime, Me.colAmount, Me.colTransCount, Me.colUnpostedAmount, Me.colUnpostedTransaction, Me.DataGridViewTextBoxColumn14})
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(245, Byte), Integer))
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgACHBatches.DefaultCellStyle = DataGridViewCellStyle23
        Me.dgACHBatches.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgACHBatches.EnableHeadersVisualStyles = False
        Me.dgACHBatches.GridColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.dgACHBatches.Location = New System.Drawing.Point(12, 27)
        Me.dgACHBatches.MultiSelect = False
        Me.dgACHBatches.Name = "dgACHBatches"
        Me.dgACHBatches.RowHeadersVisible = False
        Me.dgACHBatches.RowTemplate.ReadOnly = True
        Me.dgACHBatches.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgACHBatches.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgACHBatches.Size = New System.Drawing.Size(905, 494)
        Me.dgACHBatches.TabIndex = 27
        '
        'colBank
        '
        Me.colBank.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colBank.HeaderText = "Bank"
        Me.colBank.Name = "colBank"
        Me.colBank.ReadOnly = True
        Me.colBank.Width = 54
        '
        'colFileDate
        '
        Me.colFileDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colFileDate.HeaderText = "File Date"
        Me.colFileDate.Name = "colFileDate"
        Me.colFileDate.ReadOnly = True
        Me.colFileDate.Width = 73
        '
        'colRevDate
        '
        Me.colRevDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colRevDate.HeaderText = "Reverse Date"
        Me.colRevDate.Name = "colRevDate"
        Me.colRevDate.ReadOnly = True
        Me.colRevDate.Width = 97
        '
        'colTime
        '
        Me.colTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colTime.HeaderText = "File Time"
        Me.colTime.Name = "colTime"
        Me.colTime.ReadOnly = True
        Me.colTime.Width = 72
        '
        'colAmount
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle24
        Me.colAmount.HeaderText = "Batch Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        '
        'colTransCount
        '
        Me.colTransCount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colTransCount.DefaultCellStyle = DataGridViewCellStyle25
        Me.colTransCount.HeaderText = "Transaction Count"
        Me.colTransCount.Name = "colTransCount"
        Me.colTransCount.ReadOnly = True
        Me.colTransCount.Width = 119
        '
        'colUnpostedAmount
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colUnpostedAmount.DefaultCellStyle = DataGridViewCellStyle26
        Me.colUnpostedAmount.HeaderText = "Unposted Amount"
        Me.colUnpostedAmount.Name = "colUnpostedAmount"
        '
        'colUnpostedTransaction
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colUnpostedTransaction.DefaultCellStyle = DataGridViewCellStyle27
        Me.colUnpostedTransaction.HeaderText = "Unposted Count"
        Me.colUnpostedTransaction.Name = "colUnpostedTransaction"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.HeaderText = ""
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Pending ACH Batches"
        '
        'llPostACHProcess
        '
        Me.llPostACHProcess.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llPostACHProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llPostACHProcess.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llPostACHProcess.Appearance.Options.UseBackColor = True
        Me.llPostACHProcess.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llPostACHProcess.LinkColor = System.Drawing.Color.Empty
        Me.llPostACHProcess.Location = New System.Drawing.Point(12, 527)
        Me.llPostACHProcess.Name = "llPostACHProcess"
        Me.llPostACHProcess.Size = New System.Drawing.Size(85, 13)
        Me.llPostACHProcess.TabIndex = 30
        Me.llPostACHProcess.TabStop = True
        Me.llPostACHProcess.Text = "Post ACH Process"
        Me.llPostACHProcess.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'llClearACHProcess
        '
        Me.llClearACHProcess.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llClearACHProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llClearACHProcess.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llClearACHProcess.Appearance.Options.UseBackColor = True
        Me.llClearACHProcess.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llClearACHProcess.LinkColor = System.Drawing.Color.Empty
        Me.llClearACHProcess.Location = New System.Drawing.Point(112, 527)
        Me.llClearACHProcess.Name = "llClearACHProcess"
        Me.llClearACHProcess.Size = New System.Drawing.Size(89, 13)
        Me.llClearACHProcess.TabIndex = 31
        Me.llClearACHProcess.TabStop = True
        Me.llClearACHProcess.Text = "Clear ACH Process"
        Me.llClearACHProcess.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniPostACH, Me.mniClearACH})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(173, 48)
        '
        'mniPostACH
        '
        Me.mniPostACH.Name = "mniPostACH"
        Me.mniPostACH.Size = New System.Drawing.Size(172, 22)
        Me.mniPostACH.Text = "Post ACH Process"
        '
        'mniClearACH
        '
        Me.mniClearACH.Name = "mniClearACH"
        Me.mniClearACH.Size = New System.Drawing.Size(172, 22)
        Me.mniClearACH.Text = "Clear ACH Process"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 0
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(843, 525)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 32
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "ClosePreviewHS.bmp")
        '
        'llACHReport
        '
        Me.llACHReport.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llACHReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llACHReport.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llACHReport.Appearance.Options.UseBackColor = True
        Me.llACHReport.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llACHReport.LinkColor = System.Drawing.Color.Empty
        Me.llACHReport.Location = New System.Drawing.Point(215, 527)
        Me.llACHReport.Name = "llACHReport"
        Me.llACHReport.Size = New System.Drawing.Size(153, 13)
        Me.llACHReport.TabIndex = 33
        Me.llACHReport.TabStop = True
        Me.llACHReport.Text = "View Pending ACH Detail Report"
        Me.llACHReport.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'btnInvert
        '
        Me.btnInvert.Location = New System.Drawing.Point(403, 527)
        Me.btnInvert.Name = "btnInvert"
        Me.btnInvert.Size = New System.Drawing.Size(166, 23)
        Me.btnInvert.TabIndex = 34
        Me.btnInvert.Text = "Invert ACH File"
        Me.btnInvert.UseVisualStyleBackColor = True
        Me.btnInvert.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(541, 534)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(8, 10)
        Me.Button2.TabIndex = 35
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ofd
        '
        Me.ofd.FileName = "OpenFileDialog1"
        '
        'frmACHPendingBatches
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(929, 556)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnInvert)
        Me.Controls.Add(Me.llACHReport)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.llClearACHProcess)
        Me.Controls.Add(Me.llPostACHProcess)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgACHBatches)
        Me.IconOptions.Icon = CType(resources.GetObject("frmACHPendingBatches.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmACHPendingBatches"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Pending ACH Transactions"
        CType(Me.dgACHBatches, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents llPostACHProcess As ControlsLib.DJLinkLabel
    Friend WithEvents llClearACHProcess As ControlsLib.DJLinkLabel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniPostACH As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniClearACH As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents llACHReport As ControlsLib.DJLinkLabel
    Friend WithEvents btnInvert As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents dgACHBatches As ControlsLib.DJWindowsDataGridView
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents colBank As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFileDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRevDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTransCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUnpostedAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUnpostedTransaction As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bwPostACHWorker As System.ComponentModel.BackgroundWorker
End Class
