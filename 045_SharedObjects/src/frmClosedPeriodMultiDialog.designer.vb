<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClosedPeriodMultiDialog
	Inherits DevExpress.XtraEditors.XtraForm

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClosedPeriodMultiDialog))
		Me.lblText = New System.Windows.Forms.Label()
		Me.lstClients = New ControlsLib.TGListBox()
		Me.btnYes = New ControlsLib.DJButton()
		Me.btnNo = New ControlsLib.DJButton()
		Me.lblMainMessage = New System.Windows.Forms.Label()
		CType(Me.lstClients, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnYes, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnNo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'lblText
		'
		Me.lblText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblText.BackColor = System.Drawing.Color.Transparent
		Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblText.Location = New System.Drawing.Point(12, 9)
		Me.lblText.Name = "lblText"
		Me.lblText.Size = New System.Drawing.Size(323, 47)
		Me.lblText.TabIndex = 1
		Me.lblText.Text = "You are attempting to post a transaction into a closed accounting period for the f" & _
    "olliwng Clients:"
		'
		'lstClients
		'
		Me.lstClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lstClients.Cursor = System.Windows.Forms.Cursors.Default
		Me.lstClients.FormattingEnabled = False
		Me.lstClients.Location = New System.Drawing.Point(12, 59)
		Me.lstClients.Name = "lstClients"
		Me.lstClients.Size = New System.Drawing.Size(323, 215)
		Me.lstClients.Sorted = False
		Me.lstClients.TabIndex = 2
		'
		'btnYes
		'
		Me.btnYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnYes.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnYes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnYes.ImageKey = ""
		Me.btnYes.ImageOptions.ImageIndex = 0
		Me.btnYes.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnYes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnYes.Location = New System.Drawing.Point(197, 358)
		Me.btnYes.Name = "btnYes"
		Me.btnYes.Size = New System.Drawing.Size(66, 27)
		Me.btnYes.TabIndex = 9
		Me.btnYes.Text = "Yes"
		Me.btnYes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnYes.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnYes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnYes.UseVisualStyleBackColor = False
		'
		'btnNo
		'
		Me.btnNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnNo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnNo.ImageKey = ""
		Me.btnNo.ImageOptions.ImageIndex = 1
		Me.btnNo.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnNo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
		Me.btnNo.Location = New System.Drawing.Point(269, 358)
		Me.btnNo.Name = "btnNo"
		Me.btnNo.Size = New System.Drawing.Size(66, 27)
		Me.btnNo.TabIndex = 10
		Me.btnNo.Text = "No"
		Me.btnNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnNo.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnNo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnNo.UseVisualStyleBackColor = False
		'
		'lblMainMessage
		'
		Me.lblMainMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblMainMessage.BackColor = System.Drawing.Color.Transparent
		Me.lblMainMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMainMessage.Location = New System.Drawing.Point(12, 277)
		Me.lblMainMessage.Name = "lblMainMessage"
		Me.lblMainMessage.Size = New System.Drawing.Size(323, 78)
		Me.lblMainMessage.TabIndex = 11
		Me.lblMainMessage.Text = "Would you like to override this setting and continue posting this transaction?  F" & _
    "inancial statements will be affected if you continue with this change."
		'
		'frmClosedPeriodMultiDialog
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(347, 397)
		Me.Controls.Add(Me.lblMainMessage)
		Me.Controls.Add(Me.btnYes)
		Me.Controls.Add(Me.btnNo)
		Me.Controls.Add(Me.lstClients)
		Me.Controls.Add(Me.lblText)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmClosedPeriodMultiDialog"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Closed Period"
		CType(Me.lstClients, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnYes, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnNo, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents lblText As System.Windows.Forms.Label
	Friend WithEvents lstClients As ControlsLib.TGListBox
	Private WithEvents btnYes As ControlsLib.DJButton
	Private WithEvents btnNo As ControlsLib.DJButton
	Friend WithEvents lblMainMessage As System.Windows.Forms.Label

End Class
