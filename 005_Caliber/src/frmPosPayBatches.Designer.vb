<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosPayBatches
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
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPosPayBatches))
        Me.dgPosPayFiles = New ControlsLib.DJWindowsDataGridView()
        Me.colBank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFileDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRevDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTransCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniViewFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniClearFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.llViewPosPayFile = New ControlsLib.DJLinkLabel()
        Me.llClearPosPayFile = New ControlsLib.DJLinkLabel()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.dgPosPayFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgPosPayFiles
        '
        Me.dgPosPayFiles.AllowUserToAddRows = False
        Me.dgPosPayFiles.AllowUserToDeleteRows = False
        Me.dgPosPayFiles.AllowUserToResizeRows = False
        DataGridViewCellStyle27.BackColor = System.Drawing.Color.Beige
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPosPayFiles.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle27
        Me.dgPosPayFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPosPayFiles.BackgroundColor = System.Drawing.Color.White
        Me.dgPosPayFiles.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer))
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPosPayFiles.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle28
        Me.dgPosPayFiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPosPayFiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBank, Me.colFileDate, Me.colRevDate, Me.colTransCount, Me.DataGridViewTextBoxColumn14})
        Me.dgPosPayFiles.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle29.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle29.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPosPayFiles.DefaultCellStyle = DataGridViewCellStyle29
        Me.dgPosPayFiles.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgPosPayFiles.Location = New System.Drawing.Point(12, 27)
        Me.dgPosPayFiles.MultiSelect = False
        Me.dgPosPayFiles.Name = "dgPosPayFiles"
        Me.dgPosPayFiles.RowHeadersVisible = False
        Me.dgPosPayFiles.RowTemplate.Height = 18
        Me.dgPosPayFiles.RowTemplate.ReadOnly = True
        Me.dgPosPayFiles.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPosPayFiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPosPayFiles.Size = New System.Drawing.Size(758, 494)
        Me.dgPosPayFiles.TabIndex = 27
        '
        'colBank
        '
        Me.colBank.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colBank.HeaderText = "Bank"
        Me.colBank.Name = "colBank"
        Me.colBank.ReadOnly = True
        Me.colBank.Width = 58
        '
        'colFileDate
        '
        Me.colFileDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colFileDate.HeaderText = "Generation Date"
        Me.colFileDate.Name = "colFileDate"
        Me.colFileDate.ReadOnly = True
        Me.colFileDate.Width = 117
        '
        'colRevDate
        '
        Me.colRevDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colRevDate.HeaderText = "Start Date"
        Me.colRevDate.Name = "colRevDate"
        Me.colRevDate.ReadOnly = True
        Me.colRevDate.Width = 83
        '
        'colTransCount
        '
        Me.colTransCount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colTransCount.HeaderText = "Transaction Count"
        Me.colTransCount.Name = "colTransCount"
        Me.colTransCount.ReadOnly = True
        Me.colTransCount.Width = 126
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.HeaderText = ""
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniViewFile, Me.mniClearFile})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(189, 48)
        '
        'mniViewFile
        '
        Me.mniViewFile.Name = "mniViewFile"
        Me.mniViewFile.Size = New System.Drawing.Size(188, 22)
        Me.mniViewFile.Text = "View Positive Pay File"
        '
        'mniClearFile
        '
        Me.mniClearFile.Name = "mniClearFile"
        Me.mniClearFile.Size = New System.Drawing.Size(188, 22)
        Me.mniClearFile.Text = "Clear Positive Pay File"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Generated Positive Pay Files"
        '
        'llViewPosPayFile
        '
        Me.llViewPosPayFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llViewPosPayFile.AutoSize = True
        Me.llViewPosPayFile.BackColor = System.Drawing.Color.Transparent
        Me.llViewPosPayFile.Location = New System.Drawing.Point(12, 527)
        Me.llViewPosPayFile.Name = "llViewPosPayFile"
        Me.llViewPosPayFile.Size = New System.Drawing.Size(115, 13)
        Me.llViewPosPayFile.TabIndex = 30
        Me.llViewPosPayFile.TabStop = True
        Me.llViewPosPayFile.Text = "View Positive Pay File"
        Me.llViewPosPayFile.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'llClearPosPayFile
        '
        Me.llClearPosPayFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llClearPosPayFile.AutoSize = True
        Me.llClearPosPayFile.BackColor = System.Drawing.Color.Transparent
        Me.llClearPosPayFile.Location = New System.Drawing.Point(141, 527)
        Me.llClearPosPayFile.Name = "llClearPosPayFile"
        Me.llClearPosPayFile.Size = New System.Drawing.Size(116, 13)
        Me.llClearPosPayFile.TabIndex = 31
        Me.llClearPosPayFile.TabStop = True
        Me.llClearPosPayFile.Text = "Clear Positive Pay File"
        Me.llClearPosPayFile.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.ImageIndex = 0
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(696, 525)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 32
        Me.btnClose.Text = "Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "ClosePreviewHS.bmp")
        '
        'frmPosPayBatches
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(782, 556)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.llViewPosPayFile)
        Me.Controls.Add(Me.llClearPosPayFile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgPosPayFiles)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPosPayBatches"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Positive Pay Files"
        CType(Me.dgPosPayFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgPosPayFiles As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents llViewPosPayFile As ControlsLib.DJLinkLabel
    Friend WithEvents llClearPosPayFile As ControlsLib.DJLinkLabel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniClearFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents mniViewFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colBank As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFileDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRevDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTransCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
