<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVehicleDetail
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVehicleDetail))
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txtMake = New ControlsLib.DJTextBox()
		Me.txtModel = New ControlsLib.DJTextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtYear = New ControlsLib.DJTextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.txtColor = New ControlsLib.DJTextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.txtLicense = New ControlsLib.DJTextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.txtSticker = New ControlsLib.DJTextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.txtParkingSpace = New ControlsLib.DJTextBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.btnSave = New ControlsLib.DJButton()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.btnCancel = New ControlsLib.DJButton()
		Me.txtState = New ControlsLib.DJTextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.cboPrimaryUsers = New ControlsLib.BMComboBox()
		CType(Me.txtMake.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtModel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtLicense.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSticker.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtParkingSpace.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboPrimaryUsers, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cboPrimaryUsers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Location = New System.Drawing.Point(12, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(36, 13)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Make:"
		'
		'txtMake
		'
		Me.txtMake.AcceptsReturn = False
		Me.txtMake.AutoCompleteCustomSource = Nothing
		Me.txtMake.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtMake.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtMake.Location = New System.Drawing.Point(59, 9)
		Me.txtMake.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtMake.Name = "txtMake"
		Me.txtMake.PasswordChar = ""
		Me.txtMake.ShortCutsEnabled = False
		Me.txtMake.Size = New System.Drawing.Size(163, 20)
		Me.txtMake.TabIndex = 1
		Me.txtMake.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'txtModel
		'
		Me.txtModel.AcceptsReturn = False
		Me.txtModel.AutoCompleteCustomSource = Nothing
		Me.txtModel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtModel.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtModel.Location = New System.Drawing.Point(59, 35)
		Me.txtModel.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtModel.Name = "txtModel"
		Me.txtModel.PasswordChar = ""
		Me.txtModel.ShortCutsEnabled = False
		Me.txtModel.Size = New System.Drawing.Size(163, 20)
		Me.txtModel.TabIndex = 3
		Me.txtModel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Location = New System.Drawing.Point(12, 38)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(39, 13)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = "Model:"
		'
		'txtYear
		'
		Me.txtYear.AcceptsReturn = False
		Me.txtYear.AutoCompleteCustomSource = Nothing
		Me.txtYear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtYear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtYear.Location = New System.Drawing.Point(59, 61)
		Me.txtYear.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtYear.Name = "txtYear"
		Me.txtYear.PasswordChar = ""
		Me.txtYear.ShortCutsEnabled = False
		Me.txtYear.Size = New System.Drawing.Size(62, 20)
		Me.txtYear.TabIndex = 5
		Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Location = New System.Drawing.Point(12, 64)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(33, 13)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "Year:"
		'
		'txtColor
		'
		Me.txtColor.AcceptsReturn = False
		Me.txtColor.AutoCompleteCustomSource = Nothing
		Me.txtColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtColor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtColor.Location = New System.Drawing.Point(59, 87)
		Me.txtColor.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtColor.Name = "txtColor"
		Me.txtColor.PasswordChar = ""
		Me.txtColor.ShortCutsEnabled = False
		Me.txtColor.Size = New System.Drawing.Size(62, 20)
		Me.txtColor.TabIndex = 7
		Me.txtColor.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.Color.Transparent
		Me.Label4.Location = New System.Drawing.Point(12, 90)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(36, 13)
		Me.Label4.TabIndex = 6
		Me.Label4.Text = "Color:"
		'
		'txtLicense
		'
		Me.txtLicense.AcceptsReturn = False
		Me.txtLicense.AutoCompleteCustomSource = Nothing
		Me.txtLicense.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtLicense.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtLicense.Location = New System.Drawing.Point(341, 9)
		Me.txtLicense.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtLicense.Name = "txtLicense"
		Me.txtLicense.PasswordChar = ""
		Me.txtLicense.ShortCutsEnabled = False
		Me.txtLicense.Size = New System.Drawing.Size(102, 20)
		Me.txtLicense.TabIndex = 9
		Me.txtLicense.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Location = New System.Drawing.Point(255, 12)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(84, 13)
		Me.Label5.TabIndex = 8
		Me.Label5.Text = "License Plate #:"
		'
		'txtSticker
		'
		Me.txtSticker.AcceptsReturn = False
		Me.txtSticker.AutoCompleteCustomSource = Nothing
		Me.txtSticker.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtSticker.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtSticker.Location = New System.Drawing.Point(341, 61)
		Me.txtSticker.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtSticker.Name = "txtSticker"
		Me.txtSticker.PasswordChar = ""
		Me.txtSticker.ShortCutsEnabled = False
		Me.txtSticker.Size = New System.Drawing.Size(102, 20)
		Me.txtSticker.TabIndex = 11
		Me.txtSticker.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.Color.Transparent
		Me.Label6.Location = New System.Drawing.Point(255, 64)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(43, 13)
		Me.Label6.TabIndex = 10
		Me.Label6.Text = "Sticker:"
		'
		'txtParkingSpace
		'
		Me.txtParkingSpace.AcceptsReturn = False
		Me.txtParkingSpace.AutoCompleteCustomSource = Nothing
		Me.txtParkingSpace.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtParkingSpace.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtParkingSpace.Location = New System.Drawing.Point(341, 87)
		Me.txtParkingSpace.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtParkingSpace.Name = "txtParkingSpace"
		Me.txtParkingSpace.PasswordChar = ""
		Me.txtParkingSpace.ShortCutsEnabled = False
		Me.txtParkingSpace.Size = New System.Drawing.Size(102, 20)
		Me.txtParkingSpace.TabIndex = 13
		Me.txtParkingSpace.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.Color.Transparent
		Me.Label7.Location = New System.Drawing.Point(255, 90)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(78, 13)
		Me.Label7.TabIndex = 12
		Me.Label7.Text = "Parking Space:"
		'
		'btnSave
		'
		Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSave.ImageKey = ""
		Me.btnSave.ImageOptions.ImageIndex = 0
		Me.btnSave.ImageOptions.ImageList = Me.ImageList1
		Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnSave.Location = New System.Drawing.Point(289, 139)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(74, 27)
		Me.btnSave.TabIndex = 14
		Me.btnSave.Text = " Save"
		Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnSave.UseVisualStyleBackColor = False
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
		Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
		Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
		Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
		Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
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
		Me.btnCancel.Location = New System.Drawing.Point(369, 139)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(74, 27)
		Me.btnCancel.TabIndex = 15
		Me.btnCancel.Text = " Cancel"
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'txtState
		'
		Me.txtState.AcceptsReturn = False
		Me.txtState.AutoCompleteCustomSource = Nothing
		Me.txtState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.txtState.Location = New System.Drawing.Point(341, 35)
		Me.txtState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtState.Name = "txtState"
		Me.txtState.PasswordChar = ""
		Me.txtState.ShortCutsEnabled = False
		Me.txtState.Size = New System.Drawing.Size(102, 20)
		Me.txtState.TabIndex = 10
		Me.txtState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.Color.Transparent
		Me.Label8.Location = New System.Drawing.Point(255, 38)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(82, 13)
		Me.Label8.TabIndex = 30
		Me.Label8.Text = "State/Province:"
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.Color.Transparent
		Me.Label9.Location = New System.Drawing.Point(12, 120)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(72, 13)
		Me.Label9.TabIndex = 31
		Me.Label9.Text = "Primary User:"
		'
		'cboPrimaryUsers
		'
		Me.cboPrimaryUsers.AutoCompleteCustomSource = resources.GetObject("cboPrimaryUsers.AutoCompleteCustomSource")
		Me.cboPrimaryUsers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.cboPrimaryUsers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
		Me.cboPrimaryUsers.DrawMode = System.Windows.Forms.DrawMode.Normal
		Me.cboPrimaryUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboPrimaryUsers.DropDownWidth = 0
		Me.cboPrimaryUsers.DroppedDown = False
		Me.cboPrimaryUsers.FormattingEnabled = False
		Me.cboPrimaryUsers.Location = New System.Drawing.Point(15, 136)
		Me.cboPrimaryUsers.MaxDropDownItems = 7
		Me.cboPrimaryUsers.Name = "cboPrimaryUsers"
		Me.cboPrimaryUsers.Size = New System.Drawing.Size(207, 20)
		Me.cboPrimaryUsers.Sorted = False
		Me.cboPrimaryUsers.TabIndex = 32
		'
		'frmVehicleDetail
		'
		Me.AcceptButton = Me.btnSave
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(455, 178)
		Me.Controls.Add(Me.cboPrimaryUsers)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.txtState)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.txtParkingSpace)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.txtSticker)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.txtLicense)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.txtColor)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.txtYear)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtModel)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtMake)
		Me.Controls.Add(Me.Label1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmVehicleDetail"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Vehicle Detail"
		CType(Me.txtMake.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtModel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtLicense.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSticker.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtParkingSpace.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboPrimaryUsers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboPrimaryUsers, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Label1 As Label
	Friend WithEvents txtMake As ControlsLib.DJTextBox
	Friend WithEvents txtModel As ControlsLib.DJTextBox
	Friend WithEvents Label2 As Label
	Friend WithEvents txtYear As ControlsLib.DJTextBox
	Friend WithEvents Label3 As Label
	Friend WithEvents txtColor As ControlsLib.DJTextBox
	Friend WithEvents Label4 As Label
	Friend WithEvents txtLicense As ControlsLib.DJTextBox
	Friend WithEvents Label5 As Label
	Friend WithEvents txtSticker As ControlsLib.DJTextBox
	Friend WithEvents Label6 As Label
	Friend WithEvents txtParkingSpace As ControlsLib.DJTextBox
	Friend WithEvents Label7 As Label
	Friend WithEvents btnSave As ControlsLib.DJButton
	Friend WithEvents ImageList1 As ImageList
	Friend WithEvents btnCancel As ControlsLib.DJButton
	Friend WithEvents txtState As ControlsLib.DJTextBox
	Friend WithEvents Label8 As Label
	Friend WithEvents Label9 As Label
	Friend WithEvents cboPrimaryUsers As ControlsLib.BMComboBox
End Class
