<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlDescriptions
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlDescriptions))
		Me.btnSave = New ControlsLib.DJButton()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.btnCancel = New ControlsLib.DJButton()
		Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.txtLongDescription = New ControlsLib.BMMultiLineTextBox()
		Me.chkUpdateAll = New DevExpress.XtraEditors.CheckEdit()
		CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtLongDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkUpdateAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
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
		Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnSave.Location = New System.Drawing.Point(299, 220)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(74, 27)
		Me.btnSave.TabIndex = 9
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
		Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnCancel.Location = New System.Drawing.Point(379, 220)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(74, 27)
		Me.btnCancel.TabIndex = 10
		Me.btnCancel.Text = " Cancel"
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'txtDescription
		'
		Me.txtDescription.AcceptsReturn = True
		Me.txtDescription.AcceptsTab = False
		Me.txtDescription.Location = New System.Drawing.Point(12, 23)
		Me.txtDescription.MultiLine = True
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txtDescription.Size = New System.Drawing.Size(441, 46)
		Me.txtDescription.TabIndex = 11
		Me.txtDescription.WordWrap = False
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Location = New System.Drawing.Point(9, 7)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(60, 13)
		Me.Label1.TabIndex = 12
		Me.Label1.Text = "Description"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Location = New System.Drawing.Point(9, 80)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(86, 13)
		Me.Label2.TabIndex = 14
		Me.Label2.Text = "Long Description"
		'
		'txtLongDescription
		'
		Me.txtLongDescription.AcceptsReturn = True
		Me.txtLongDescription.AcceptsTab = False
		Me.txtLongDescription.Location = New System.Drawing.Point(12, 96)
		Me.txtLongDescription.MultiLine = True
		Me.txtLongDescription.Name = "txtLongDescription"
		Me.txtLongDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.txtLongDescription.Size = New System.Drawing.Size(441, 111)
		Me.txtLongDescription.TabIndex = 13
		Me.txtLongDescription.WordWrap = False
		'
		'chkUpdateAll
		'
		Me.chkUpdateAll.Location = New System.Drawing.Point(12, 214)
		Me.chkUpdateAll.Name = "chkUpdateAll"
		Me.chkUpdateAll.Properties.Caption = "Update description on all transaction line items."
		Me.chkUpdateAll.Size = New System.Drawing.Size(269, 19)
		Me.chkUpdateAll.TabIndex = 15
		'
		'frmGlDescriptions
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(465, 256)
		Me.Controls.Add(Me.chkUpdateAll)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtLongDescription)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.txtDescription)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.Name = "frmGlDescriptions"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "GL Details"
		CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtLongDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkUpdateAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Private WithEvents btnSave As ControlsLib.DJButton
	Private WithEvents ImageList1 As System.Windows.Forms.ImageList
	Private WithEvents btnCancel As ControlsLib.DJButton
	Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents txtLongDescription As ControlsLib.BMMultiLineTextBox
	Friend WithEvents chkUpdateAll As DevExpress.XtraEditors.CheckEdit
End Class
