<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmManualDelinquencyOptions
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
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManualDelinquencyOptions))
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.chkPrintStatement = New ControlsLib.TGCheckBox()
        Me.chkPrintLetter = New ControlsLib.TGCheckBox()
        Me.chkAssessFees = New ControlsLib.TGCheckBox()
        Me.cmbTemplates = New ControlsLib.BMComboBox()
        Me.chkIncludeCoupon = New ControlsLib.TGCheckBox()
        Me.dgFees = New ControlsLib.DJDataGridView()
        Me.colProc = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnPost = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkManualOnly = New ControlsLib.TGCheckBox()
        CType(Me.chkPrintStatement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintLetter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessFees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCoupon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManualOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkPrintStatement
        '
        Me.chkPrintStatement.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintStatement.Location = New System.Drawing.Point(15, 12)
        Me.chkPrintStatement.Name = "chkPrintStatement"
        Me.chkPrintStatement.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintStatement.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrintStatement.Properties.Caption = "Print Statement"
        Me.chkPrintStatement.Size = New System.Drawing.Size(105, 19)
        Me.chkPrintStatement.TabIndex = 0
        Me.chkPrintStatement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintStatement.UseVisualStyleBackColor = False
        '
        'chkPrintLetter
        '
        Me.chkPrintLetter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintLetter.Location = New System.Drawing.Point(15, 58)
        Me.chkPrintLetter.Name = "chkPrintLetter"
        Me.chkPrintLetter.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintLetter.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrintLetter.Properties.Caption = "Print Letter"
        Me.chkPrintLetter.Size = New System.Drawing.Size(82, 19)
        Me.chkPrintLetter.TabIndex = 1
        Me.chkPrintLetter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintLetter.UseVisualStyleBackColor = False
        '
        'chkAssessFees
        '
        Me.chkAssessFees.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessFees.Location = New System.Drawing.Point(15, 108)
        Me.chkAssessFees.Name = "chkAssessFees"
        Me.chkAssessFees.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAssessFees.Properties.Appearance.Options.UseBackColor = True
        Me.chkAssessFees.Properties.Caption = "Assess Fees"
        Me.chkAssessFees.Size = New System.Drawing.Size(85, 19)
        Me.chkAssessFees.TabIndex = 3
        Me.chkAssessFees.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessFees.UseVisualStyleBackColor = False
        '
        'cmbTemplates
        '
        Me.cmbTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTemplates.AutoCompleteCustomSource = Nothing
        Me.cmbTemplates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbTemplates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbTemplates.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemplates.DropDownWidth = 0
        Me.cmbTemplates.DroppedDown = False
        Me.cmbTemplates.FormattingEnabled = False
        Me.cmbTemplates.Location = New System.Drawing.Point(15, 81)
        Me.cmbTemplates.MaxDropDownItems = 10
        Me.cmbTemplates.Name = "cmbTemplates"
        Me.cmbTemplates.Size = New System.Drawing.Size(542, 20)
        Me.cmbTemplates.Sorted = False
        Me.cmbTemplates.TabIndex = 4
        '
        'chkIncludeCoupon
        '
        Me.chkIncludeCoupon.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCoupon.Enabled = False
        Me.chkIncludeCoupon.Location = New System.Drawing.Point(29, 33)
        Me.chkIncludeCoupon.Name = "chkIncludeCoupon"
        Me.chkIncludeCoupon.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeCoupon.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeCoupon.Properties.Caption = "Include Coupon"
        Me.chkIncludeCoupon.Size = New System.Drawing.Size(109, 19)
        Me.chkIncludeCoupon.TabIndex = 5
        Me.chkIncludeCoupon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCoupon.UseVisualStyleBackColor = False
        '
        'dgFees
        '
        Me.dgFees.AllowGridPopupMenu = False
        Me.dgFees.AllowUserToAddRows = False
        Me.dgFees.AllowUserToDeleteRows = False
        Me.dgFees.AllowUserToEditRows = False
        Me.dgFees.AllowUserToOrderColumns = False
        Me.dgFees.AllowUserToResizeColumns = False
        Me.dgFees.AllowUserToResizeRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgFees.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dgFees.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFees.AutoSizeColumnsMode = Nothing
        Me.dgFees.BackGroundColor = System.Drawing.Color.Empty
        Me.dgFees.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgFees.Cells = Nothing
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFees.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgFees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgFees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colProc, Me.colName, Me.colAmount, Me.colDesc})
        Me.dgFees.CurrentCell = Nothing
        Me.dgFees.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgFees.CustomDraw = False
        Me.dgFees.Location = New System.Drawing.Point(15, 131)
        Me.dgFees.MultiSelect = False
        Me.dgFees.Name = "dgFees"
        Me.dgFees.ReadOnly = False
        Me.dgFees.RowHeadersVisible = False
        Me.dgFees.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgFees.Rows = CType(resources.GetObject("dgFees.Rows"), System.Collections.ArrayList)
        Me.dgFees.RowsDefaultCellStyle = Nothing
        Me.dgFees.RowTemplate = New System.Drawing.Size()
        Me.dgFees.SelectionMode = False
        Me.dgFees.ShowEditingIcon = False
        Me.dgFees.Size = New System.Drawing.Size(542, 92)
        Me.dgFees.TabIndex = 42
        '
        'colProc
        '
        Me.colProc.HeaderText = "Include"
        Me.colProc.Name = "colProc"
        Me.colProc.Width = 24
        '
        'colName
        '
        Me.colName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colName.HeaderText = "Fee Type"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle14.NullValue = Nothing
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle14
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        '
        'colDesc
        '
        Me.colDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        '
        'btnPost
        '
        Me.btnPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPost.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPost.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.ImageIndex = 2
        Me.btnPost.ImageKey = ""
        Me.btnPost.ImageList = Me.ImageList1
        Me.btnPost.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnPost.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPost.Location = New System.Drawing.Point(401, 271)
        Me.btnPost.Name = "btnPost"
        Me.btnPost.Size = New System.Drawing.Size(75, 27)
        Me.btnPost.TabIndex = 43
        Me.btnPost.Text = "Process"
        Me.btnPost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPost.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(483, 271)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 44
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkManualOnly
        '
        Me.chkManualOnly.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkManualOnly.EditValue = True
        Me.chkManualOnly.Location = New System.Drawing.Point(15, 249)
        Me.chkManualOnly.Name = "chkManualOnly"
        Me.chkManualOnly.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkManualOnly.Properties.Appearance.Options.UseBackColor = True
        Me.chkManualOnly.Properties.Caption = "Make This Delinquency Manual Processing Only"
        Me.chkManualOnly.Size = New System.Drawing.Size(271, 19)
        Me.chkManualOnly.TabIndex = 45
        Me.chkManualOnly.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkManualOnly.UseVisualStyleBackColor = False
        '
        'frmManualDelinquencyOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(569, 310)
        Me.Controls.Add(Me.chkManualOnly)
        Me.Controls.Add(Me.btnPost)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgFees)
        Me.Controls.Add(Me.chkIncludeCoupon)
        Me.Controls.Add(Me.cmbTemplates)
        Me.Controls.Add(Me.chkAssessFees)
        Me.Controls.Add(Me.chkPrintLetter)
        Me.Controls.Add(Me.chkPrintStatement)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmManualDelinquencyOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delinquency Options"
        CType(Me.chkPrintStatement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintLetter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessFees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCoupon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManualOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkPrintStatement As ControlsLib.TGCheckBox
    Friend WithEvents chkPrintLetter As ControlsLib.TGCheckBox
    Friend WithEvents chkAssessFees As ControlsLib.TGCheckBox
    Friend WithEvents cmbTemplates As ControlsLib.BMComboBox
    Friend WithEvents chkIncludeCoupon As ControlsLib.TGCheckBox
    Friend WithEvents dgFees As ControlsLib.DJDataGridView
    Friend WithEvents btnPost As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents colProc As DataGridViewCheckBoxColumn
    Friend WithEvents colName As DataGridViewTextBoxColumn
    Friend WithEvents colAmount As DataGridViewTextBoxColumn
    Friend WithEvents colDesc As DataGridViewTextBoxColumn
    Friend WithEvents chkManualOnly As ControlsLib.TGCheckBox
End Class
