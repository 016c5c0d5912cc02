<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectUnitAccount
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
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectUnitAccount))
		Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
		Me.btnSave = New ControlsLib.DJButton()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.btnCancel = New ControlsLib.DJButton()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.clbUnitAccounts = New ControlsLib.TGCheckedListBox()
		Me.chkUncheckAll = New ControlsLib.TGCheckBox()
		Me.chkCheckAll = New ControlsLib.TGCheckBox()
		CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.clbUnitAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ImageList3
		'
		Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList3.TransparentColor = System.Drawing.Color.Black
		Me.ImageList3.Images.SetKeyName(0, "CheckBoxHS.png")
		Me.ImageList3.Images.SetKeyName(1, "UnCheckBoxHS.png")
		'
		'btnSave
		'
		Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSave.ImageIndex = 4
		Me.btnSave.ImageKey = ""
		Me.btnSave.ImageList = Me.ImageList1
		Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnSave.Location = New System.Drawing.Point(373, 448)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(74, 27)
		Me.btnSave.TabIndex = 62
		Me.btnSave.Text = " Select"
		Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnSave.UseVisualStyleBackColor = False
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Black
		Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
		Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
		Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
		Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
		Me.ImageList1.Images.SetKeyName(4, "CheckGrammarHS.bmp")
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
		Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnCancel.Location = New System.Drawing.Point(454, 448)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(74, 27)
		Me.btnCancel.TabIndex = 61
		Me.btnCancel.Text = " Cancel"
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Location = New System.Drawing.Point(12, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(274, 13)
		Me.Label1.TabIndex = 60
		Me.Label1.Text = "Select transaction accounts to include in statement run."
		'
		'clbUnitAccounts
		'
		Me.clbUnitAccounts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
						Or System.Windows.Forms.AnchorStyles.Left) _
						Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.clbUnitAccounts.CheckOnClick = True
		Me.clbUnitAccounts.Cursor = System.Windows.Forms.Cursors.Default
		Me.clbUnitAccounts.FormattingEnabled = False
		Me.clbUnitAccounts.IntegralHeight = False
		Me.clbUnitAccounts.Location = New System.Drawing.Point(12, 35)
		Me.clbUnitAccounts.Name = "clbUnitAccounts"
		Me.clbUnitAccounts.Size = New System.Drawing.Size(516, 395)
		Me.clbUnitAccounts.Sorted = False
		Me.clbUnitAccounts.TabIndex = 59
		Me.clbUnitAccounts.ThreeDCheckBoxes = False
		'
		'chkUncheckAll
		'
		Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkUncheckAll.AutoCheck = False
		Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkUncheckAll.Location = New System.Drawing.Point(12, 452)
		Me.chkUncheckAll.Name = "chkUncheckAll"
		Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
		Me.chkUncheckAll.Properties.Caption = "Uncheck All"
		Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
		Me.chkUncheckAll.TabIndex = 68
		Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkUncheckAll.UseVisualStyleBackColor = False
		'
		'chkCheckAll
		'
		Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkCheckAll.AutoCheck = False
		Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkCheckAll.EditValue = True
		Me.chkCheckAll.Location = New System.Drawing.Point(12, 436)
		Me.chkCheckAll.Name = "chkCheckAll"
		Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
		Me.chkCheckAll.Properties.Caption = "Check All"
		Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
		Me.chkCheckAll.TabIndex = 67
		Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkCheckAll.UseVisualStyleBackColor = False
		'
		'frmSelectUnitAccount
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(540, 487)
		Me.Controls.Add(Me.chkUncheckAll)
		Me.Controls.Add(Me.chkCheckAll)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.clbUnitAccounts)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmSelectUnitAccount"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Select Unit Accounts"
		CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.clbUnitAccounts, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents btnSave As ControlsLib.DJButton
	Friend WithEvents btnCancel As ControlsLib.DJButton
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents clbUnitAccounts As ControlsLib.TGCheckedListBox
	Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
	Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
End Class
