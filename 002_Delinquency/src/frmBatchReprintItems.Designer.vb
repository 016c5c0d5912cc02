<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBatchReprintItems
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchReprintItems))
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.Label1 = New System.Windows.Forms.Label()
		Me.btnSelect = New ControlsLib.DJButton()
		Me.btnClose = New ControlsLib.DJButton()
		Me.clbItems = New ControlsLib.TGCheckedListBox()
		Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
		Me.chkUncheckAll = New ControlsLib.TGCheckBox()
		Me.chkCheckAll = New ControlsLib.TGCheckBox()
		CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.clbItems, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Black
		Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
		Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(162, 13)
		Me.Label1.TabIndex = 18
		Me.Label1.Text = "Checked Items Will be Reprinted"
		'
		'btnSelect
		'
		Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSelect.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSelect.ImageIndex = 1
		Me.btnSelect.ImageKey = ""
		Me.btnSelect.ImageList = Me.ImageList1
		Me.btnSelect.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
		Me.btnSelect.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnSelect.Location = New System.Drawing.Point(577, 457)
		Me.btnSelect.Name = "btnSelect"
		Me.btnSelect.Size = New System.Drawing.Size(74, 27)
		Me.btnSelect.TabIndex = 15
		Me.btnSelect.Text = "Print"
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
		Me.btnClose.ImageIndex = 0
		Me.btnClose.ImageKey = ""
		Me.btnClose.ImageList = Me.ImageList1
		Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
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
		'clbItems
		'
		Me.clbItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.clbItems.CheckOnClick = True
		Me.clbItems.Cursor = System.Windows.Forms.Cursors.Default
		Me.clbItems.FormattingEnabled = False
		Me.clbItems.IntegralHeight = False
		Me.clbItems.Location = New System.Drawing.Point(12, 25)
		Me.clbItems.Name = "clbItems"
		Me.clbItems.Size = New System.Drawing.Size(719, 404)
		Me.clbItems.Sorted = False
		Me.clbItems.TabIndex = 20
		Me.clbItems.ThreeDCheckBoxes = False
		'
		'ImageList2
		'
		Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList2.TransparentColor = System.Drawing.Color.Black
		Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
		Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
		'
		'chkUncheckAll
		'
		Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkUncheckAll.AutoCheck = False
		Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkUncheckAll.Location = New System.Drawing.Point(12, 451)
		Me.chkUncheckAll.Name = "chkUncheckAll"
		Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
		Me.chkUncheckAll.Properties.Caption = "Uncheck All"
		Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
		Me.chkUncheckAll.TabIndex = 85
		Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkUncheckAll.UseVisualStyleBackColor = False
		'
		'chkCheckAll
		'
		Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkCheckAll.AutoCheck = False
		Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkCheckAll.EditValue = True
		Me.chkCheckAll.Location = New System.Drawing.Point(12, 435)
		Me.chkCheckAll.Name = "chkCheckAll"
		Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
		Me.chkCheckAll.Properties.Caption = "Check All"
		Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
		Me.chkCheckAll.TabIndex = 84
		Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkCheckAll.UseVisualStyleBackColor = False
		'
		'frmBatchReprintItems
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(743, 496)
		Me.Controls.Add(Me.chkUncheckAll)
		Me.Controls.Add(Me.chkCheckAll)
		Me.Controls.Add(Me.clbItems)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.btnSelect)
		Me.Controls.Add(Me.btnClose)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmBatchReprintItems"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Delinquency Batch Reprint Items"
		CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.clbItems, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents btnSelect As ControlsLib.DJButton
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	Friend WithEvents btnClose As ControlsLib.DJButton
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents clbItems As ControlsLib.TGCheckedListBox
	Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
	Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
	Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
End Class
