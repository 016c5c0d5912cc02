<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchReprint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchReprint))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.ColBatchDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProcessedBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLetterCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dtpSince = New ControlsLib.BMDatePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSelect = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnREload = New ControlsLib.DJButton()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpSince, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpSince.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnREload, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgMain
        '
        Me.dgMain.AllowGridPopupMenu = True
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToEditRows = False
        Me.dgMain.AllowUserToOrderColumns = False
        Me.dgMain.AllowUserToResizeColumns = False
        Me.dgMain.AllowUserToResizeRows = False
        Me.dgMain.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = Nothing
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        Me.dgMain.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColBatchDate, Me.colProcessedBy, Me.colLetterCount, Me.colFill})
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.Location = New System.Drawing.Point(12, 31)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
        Me.dgMain.RowsDefaultCellStyle = Nothing
        Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMain.SelectionMode = True
        Me.dgMain.ShowEditingIcon = False
        Me.dgMain.Size = New System.Drawing.Size(719, 420)
        Me.dgMain.TabIndex = 16
        '
        'ColBatchDate
        '
        Me.ColBatchDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ColBatchDate.DefaultCellStyle = DataGridViewCellStyle1
        Me.ColBatchDate.HeaderText = "Batch Date"
        Me.ColBatchDate.Name = "ColBatchDate"
        Me.ColBatchDate.ReadOnly = True
        '
        'colProcessedBy
        '
        Me.colProcessedBy.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colProcessedBy.HeaderText = "Processed By"
        Me.colProcessedBy.Name = "colProcessedBy"
        Me.colProcessedBy.ReadOnly = True
        '
        'colLetterCount
        '
        Me.colLetterCount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colLetterCount.DefaultCellStyle = DataGridViewCellStyle2
        Me.colLetterCount.HeaderText = "Letter Count"
        Me.colLetterCount.Name = "colLetterCount"
        Me.colLetterCount.ReadOnly = True
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colFill.DefaultCellStyle = DataGridViewCellStyle3
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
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
        '
        'dtpSince
        '
        Me.dtpSince.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpSince.Checked = False
        Me.dtpSince.CustomFormat = "d"
        Me.dtpSince.DisplayWhenDisabled = False
        Me.dtpSince.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpSince.Format = Nothing
        Me.dtpSince.Location = New System.Drawing.Point(195, 5)
        Me.dtpSince.Name = "dtpSince"
        Me.dtpSince.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.DateTimeNavigators)})
        Me.dtpSince.Properties.NullText = " "
        Me.dtpSince.ShowCheckBox = False
        Me.dtpSince.Size = New System.Drawing.Size(124, 20)
        Me.dtpSince.TabIndex = 17
        Me.dtpSince.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(166, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Delinquency Print Batches Since: "
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.Enabled = False
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.ImageIndex = 3
        Me.btnSelect.ImageKey = ""
        Me.btnSelect.ImageList = Me.ImageList1
        Me.btnSelect.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSelect.Location = New System.Drawing.Point(577, 457)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(74, 27)
        Me.btnSelect.TabIndex = 15
        Me.btnSelect.Text = " Select"
        Me.btnSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 1
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(657, 457)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = " Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnREload
        '
        Me.btnREload.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnREload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnREload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnREload.ImageKey = ""
        Me.btnREload.Location = New System.Drawing.Point(325, 5)
        Me.btnREload.Name = "btnREload"
        Me.btnREload.Size = New System.Drawing.Size(61, 20)
        Me.btnREload.TabIndex = 19
        Me.btnREload.Text = "Reload"
        Me.btnREload.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnREload.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnREload.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnREload.UseVisualStyleBackColor = False
        '
        'frmBatchReprint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(743, 496)
        Me.Controls.Add(Me.btnREload)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpSince)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBatchReprint"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Delinquency Batch Reprint"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpSince.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpSince, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnREload, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents btnSelect As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ColBatchDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colProcessedBy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLetterCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dtpSince As ControlsLib.BMDatePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnREload As ControlsLib.DJButton
End Class
