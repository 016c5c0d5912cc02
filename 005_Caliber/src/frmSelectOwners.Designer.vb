<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectOwners
	Inherits DevExpress.XtraEditors.XtraForm

	'Form replaces Dispose to clean up the component list.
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectOwners))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.btnSelect = New ControlsLib.DJButton()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.btnCancel = New ControlsLib.DJButton()
		Me.dgMain = New ControlsLib.DJDataGridView()
		Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.colDisplayName = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colAddress1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colUnitNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colCity = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colState = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colZip = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colAccountNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colLotNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Panel1.SuspendLayout()
		CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.btnSelect)
		Me.Panel1.Controls.Add(Me.btnCancel)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(0, 395)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(666, 36)
		Me.Panel1.TabIndex = 2
		'
		'btnSelect
		'
		Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.btnSelect.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSelect.ImageKey = ""
		Me.btnSelect.ImageOptions.ImageIndex = 3
		Me.btnSelect.ImageOptions.ImageList = Me.ImageList1
		Me.btnSelect.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnSelect.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnSelect.Location = New System.Drawing.Point(504, 4)
		Me.btnSelect.Name = "btnSelect"
		Me.btnSelect.Size = New System.Drawing.Size(74, 27)
		Me.btnSelect.TabIndex = 4
		Me.btnSelect.Text = " Select"
		Me.btnSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSelect.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnSelect.UseVisualStyleBackColor = false
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Black
		Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
		Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
		Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
		Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.ImageKey = ""
		Me.btnCancel.ImageOptions.ImageIndex = 1
		Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
		Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnCancel.Location = New System.Drawing.Point(584, 4)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(74, 27)
		Me.btnCancel.TabIndex = 3
		Me.btnCancel.Text = " Cancel"
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnCancel.UseVisualStyleBackColor = false
		'
		'dgMain
		'
		Me.dgMain.AllowUserToAddRows = false
		Me.dgMain.AllowUserToDeleteRows = false
		Me.dgMain.AllowUserToResizeRows = false
		DataGridViewCellStyle1.BackColor = System.Drawing.Color.Beige
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
		Me.dgMain.BackGroundColor = System.Drawing.Color.White
		Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(202,Byte),Integer), CType(CType(203,Byte),Integer), CType(CType(211,Byte),Integer))
		DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
		DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(53,Byte),Integer))
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colDisplayName, Me.colAddress1, Me.colUnitNumber, Me.colCity, Me.colState, Me.colZip, Me.colAccountNumber, Me.colLotNumber})
		DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
		DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
		DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(53,Byte),Integer))
		DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226,Byte),Integer), CType(CType(234,Byte),Integer), CType(CType(253,Byte),Integer))
		DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32,Byte),Integer), CType(CType(31,Byte),Integer), CType(CType(53,Byte),Integer))
		DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.dgMain.Location = New System.Drawing.Point(0, 0)
		Me.dgMain.MultiSelect = false
		Me.dgMain.Name = "dgMain"
		Me.dgMain.ReadOnly = true
		Me.dgMain.RowHeadersVisible = false
		Me.dgMain.SelectionMode = true
		Me.dgMain.Size = New System.Drawing.Size(666, 395)
		Me.dgMain.TabIndex = 3
		Me.dgMain.AllowGridPopupMenu = true
		Me.dgMain.AllowUserToAddRows = false
		Me.dgMain.AllowUserToDeleteRows = false
		Me.dgMain.AllowUserToEditRows = false
		Me.dgMain.AllowUserToOrderColumns = false
		Me.dgMain.AllowUserToResizeColumns = false
		Me.dgMain.AllowUserToResizeRows = false
		Me.dgMain.AlternatingRowsDefaultCellStyle = Nothing
		Me.dgMain.AutoSelectFirstRow = true
		Me.dgMain.AutoSizeColumnsMode = Nothing
		Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
		Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
		Me.dgMain.Cells = Nothing
		Me.dgMain.ColumnHeadersDefaultCellStyle = Nothing
		Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
		Me.dgMain.CurrentCell = Nothing
		Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
		Me.dgMain.CustomDraw = false
		Me.dgMain.CustomSort = false
		Me.dgMain.DisableColumnChanging = false
		Me.dgMain.DisableReorder = false
		Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.dgMain.ExtraViewSettingsString = ""
		Me.dgMain.Location = New System.Drawing.Point(0, 0)
		Me.dgMain.MultiSelect = false
		Me.dgMain.Name = "dgMain"
		Me.dgMain.ReadOnly = false
		Me.dgMain.RowHeadersVisible = false
		Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
		Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"),System.Collections.ArrayList)
		Me.dgMain.RowsDefaultCellStyle = Nothing
		Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
		Me.dgMain.SelectionMode = true
		Me.dgMain.ShowEditingIcon = false
		Me.dgMain.Size = New System.Drawing.Size(545, 144)
		Me.dgMain.TabIndex = 1
		Me.dgMain.ViewSettingsFolderName = "Caliber"
		'
		'colCheck
		'
		Me.colCheck.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
		Me.colCheck.HeaderText = "Check"
		Me.colCheck.MinimumWidth = 22
		Me.colCheck.Name = "colCheck"
		Me.colCheck.Width = 22
		'
		'colDisplayName
		'
		Me.colDisplayName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.colDisplayName.HeaderText = "DisplayName"
		Me.colDisplayName.Name = "colDisplayName"
		Me.colDisplayName.ReadOnly = true
		Me.colDisplayName.Width = 92
		'
		'colAddress1
		'
		Me.colAddress1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.colAddress1.HeaderText = "Address 1"
		Me.colAddress1.Name = "colAddress1"
		Me.colAddress1.ReadOnly = true
		Me.colAddress1.Width = 79
		'
		'colUnitNumber
		'
		Me.colUnitNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.colUnitNumber.HeaderText = "UnitNumber"
		Me.colUnitNumber.Name = "colUnitNumber"
		Me.colUnitNumber.ReadOnly = true
		Me.colUnitNumber.Width = 87
		'
		'colCity
		'
		Me.colCity.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.colCity.DefaultCellStyle = DataGridViewCellStyle4
		Me.colCity.HeaderText = "City"
		Me.colCity.Name = "colCity"
		Me.colCity.ReadOnly = true
		Me.colCity.Visible = false
		'
		'colState
		'
		Me.colState.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.colState.HeaderText = "State"
		Me.colState.Name = "colState"
		Me.colState.ReadOnly = true
		Me.colState.Width = 57
		'
		'colZip
		'
		Me.colZip.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.colZip.HeaderText = "Zip"
		Me.colZip.Name = "colZip"
		Me.colZip.ReadOnly = true
		Me.colZip.Width = 45
		'
		'colAccountNumber
		'
		Me.colAccountNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.colAccountNumber.HeaderText = "Account #"
		Me.colAccountNumber.Name = "colAccountNumber"
		Me.colAccountNumber.ReadOnly = true
		Me.colAccountNumber.Width = 81
		'
		'colLotNumber
		'
		Me.colLotNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
		Me.colLotNumber.HeaderText = "Lot #"
		Me.colLotNumber.Name = "colLotNumber"
		Me.colLotNumber.ReadOnly = true
		Me.colLotNumber.Width = 57
		'
		'frmSelectOwners
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(666, 431)
		Me.Controls.Add(Me.dgMain)
		Me.Controls.Add(Me.Panel1)
		Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
		Me.Name = "frmSelectOwners"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Select Owners"
		Me.Panel1.ResumeLayout(false)
		CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(false)

End Sub

	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents btnSelect As ControlsLib.DJButton
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents btnCancel As ControlsLib.DJButton
	Friend WithEvents dgMain As ControlsLib.DJDataGridView
	Friend WithEvents colCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents colDisplayName As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colAddress1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colUnitNumber As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colCity As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colState As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colZip As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colAccountNumber As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents colLotNumber As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
