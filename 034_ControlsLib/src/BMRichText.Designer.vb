<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BMRichText
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BMRichText))
		Me.richEdit = New System.Windows.Forms.RichTextBox()
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
		Me.ddFont = New System.Windows.Forms.ToolStripComboBox()
		Me.ddFontSize = New System.Windows.Forms.ToolStripComboBox()
		Me.btnColor = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnBold = New System.Windows.Forms.ToolStripButton()
		Me.btnItalic = New System.Windows.Forms.ToolStripButton()
		Me.btnUnderline = New System.Windows.Forms.ToolStripButton()
		Me.btnStrikeOut = New System.Windows.Forms.ToolStripButton()
		Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
		Me.btnLeft = New System.Windows.Forms.ToolStripButton()
		Me.btnCenter = New System.Windows.Forms.ToolStripButton()
		Me.btnRight = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnSub = New System.Windows.Forms.ToolStripButton()
		Me.btnSup = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
		Me.btnCut = New System.Windows.Forms.ToolStripButton()
		Me.btnCopy = New System.Windows.Forms.ToolStripButton()
		Me.btnPaste = New System.Windows.Forms.ToolStripButton()
		Me.ToolStrip1.SuspendLayout()
		Me.ToolStrip2.SuspendLayout()
		Me.SuspendLayout()
		'
		'richEdit
		'
		Me.richEdit.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.richEdit.Location = New System.Drawing.Point(0, 53)
		Me.richEdit.Name = "richEdit"
		Me.richEdit.Size = New System.Drawing.Size(507, 451)
		Me.richEdit.TabIndex = 0
		Me.richEdit.Text = ""
		'
		'ToolStrip1
		'
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ddFont, Me.ddFontSize, Me.btnColor, Me.ToolStripSeparator2, Me.btnBold, Me.btnItalic, Me.btnUnderline, Me.btnStrikeOut})
		Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Size = New System.Drawing.Size(510, 25)
		Me.ToolStrip1.TabIndex = 1
		'
		'ddFont
		'
		Me.ddFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ddFont.Name = "ddFont"
		Me.ddFont.Size = New System.Drawing.Size(121, 25)
		'
		'ddFontSize
		'
		Me.ddFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ddFontSize.Name = "ddFontSize"
		Me.ddFontSize.Size = New System.Drawing.Size(75, 25)
		'
		'btnColor
		'
		Me.btnColor.BackColor = System.Drawing.Color.Black
		Me.btnColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnColor.Image = CType(resources.GetObject("btnColor.Image"), System.Drawing.Image)
		Me.btnColor.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnColor.Name = "btnColor"
		Me.btnColor.Size = New System.Drawing.Size(23, 22)
		Me.btnColor.Text = "Text Color"
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
		'
		'btnBold
		'
		Me.btnBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnBold.Image = CType(resources.GetObject("btnBold.Image"), System.Drawing.Image)
		Me.btnBold.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnBold.Name = "btnBold"
		Me.btnBold.Size = New System.Drawing.Size(23, 22)
		Me.btnBold.Text = "Bold"
		'
		'btnItalic
		'
		Me.btnItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnItalic.Image = CType(resources.GetObject("btnItalic.Image"), System.Drawing.Image)
		Me.btnItalic.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnItalic.Name = "btnItalic"
		Me.btnItalic.Size = New System.Drawing.Size(23, 22)
		Me.btnItalic.Text = "Italic"
		'
		'btnUnderline
		'
		Me.btnUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnUnderline.Image = CType(resources.GetObject("btnUnderline.Image"), System.Drawing.Image)
		Me.btnUnderline.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnUnderline.Name = "btnUnderline"
		Me.btnUnderline.Size = New System.Drawing.Size(23, 22)
		Me.btnUnderline.Text = "Underline"
		'
		'btnStrikeOut
		'
		Me.btnStrikeOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnStrikeOut.Image = CType(resources.GetObject("btnStrikeOut.Image"), System.Drawing.Image)
		Me.btnStrikeOut.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnStrikeOut.Name = "btnStrikeOut"
		Me.btnStrikeOut.Size = New System.Drawing.Size(23, 22)
		Me.btnStrikeOut.Text = "Strikeout"
		'
		'ToolStrip2
		'
		Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnLeft, Me.btnCenter, Me.btnRight, Me.ToolStripSeparator1, Me.btnSub, Me.btnSup, Me.ToolStripSeparator3, Me.btnCut, Me.btnCopy, Me.btnPaste})
		Me.ToolStrip2.Location = New System.Drawing.Point(0, 25)
		Me.ToolStrip2.Name = "ToolStrip2"
		Me.ToolStrip2.Size = New System.Drawing.Size(510, 25)
		Me.ToolStrip2.TabIndex = 2
		'
		'btnLeft
		'
		Me.btnLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnLeft.Image = CType(resources.GetObject("btnLeft.Image"), System.Drawing.Image)
		Me.btnLeft.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnLeft.Name = "btnLeft"
		Me.btnLeft.Size = New System.Drawing.Size(23, 22)
		Me.btnLeft.Text = "Align Left"
		'
		'btnCenter
		'
		Me.btnCenter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnCenter.Image = CType(resources.GetObject("btnCenter.Image"), System.Drawing.Image)
		Me.btnCenter.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnCenter.Name = "btnCenter"
		Me.btnCenter.Size = New System.Drawing.Size(23, 22)
		Me.btnCenter.Text = "Align Center"
		'
		'btnRight
		'
		Me.btnRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnRight.Image = CType(resources.GetObject("btnRight.Image"), System.Drawing.Image)
		Me.btnRight.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnRight.Name = "btnRight"
		Me.btnRight.Size = New System.Drawing.Size(23, 22)
		Me.btnRight.Text = "Align Right"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
		'
		'btnSub
		'
		Me.btnSub.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnSub.Image = CType(resources.GetObject("btnSub.Image"), System.Drawing.Image)
		Me.btnSub.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnSub.Name = "btnSub"
		Me.btnSub.Size = New System.Drawing.Size(23, 22)
		Me.btnSub.Text = "Sub"
		'
		'btnSup
		'
		Me.btnSup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnSup.Image = CType(resources.GetObject("btnSup.Image"), System.Drawing.Image)
		Me.btnSup.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnSup.Name = "btnSup"
		Me.btnSup.Size = New System.Drawing.Size(23, 22)
		Me.btnSup.Text = "Sup"
		'
		'ToolStripSeparator3
		'
		Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
		Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
		'
		'btnCut
		'
		Me.btnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnCut.Image = CType(resources.GetObject("btnCut.Image"), System.Drawing.Image)
		Me.btnCut.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnCut.Name = "btnCut"
		Me.btnCut.Size = New System.Drawing.Size(23, 22)
		Me.btnCut.Text = "Cut"
		'
		'btnCopy
		'
		Me.btnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnCopy.Image = CType(resources.GetObject("btnCopy.Image"), System.Drawing.Image)
		Me.btnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnCopy.Name = "btnCopy"
		Me.btnCopy.Size = New System.Drawing.Size(23, 22)
		Me.btnCopy.Text = "Copy"
		'
		'btnPaste
		'
		Me.btnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.btnPaste.Image = CType(resources.GetObject("btnPaste.Image"), System.Drawing.Image)
		Me.btnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnPaste.Name = "btnPaste"
		Me.btnPaste.Size = New System.Drawing.Size(23, 22)
		Me.btnPaste.Text = "Paste"
		'
		'BMRichText
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.ToolStrip2)
		Me.Controls.Add(Me.ToolStrip1)
		Me.Controls.Add(Me.richEdit)
		Me.Name = "BMRichText"
		Me.Size = New System.Drawing.Size(510, 507)
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.ToolStrip2.ResumeLayout(False)
		Me.ToolStrip2.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents richEdit As System.Windows.Forms.RichTextBox
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents btnBold As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnItalic As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnUnderline As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnStrikeOut As System.Windows.Forms.ToolStripButton
	Friend WithEvents ddFont As System.Windows.Forms.ToolStripComboBox
	Friend WithEvents ddFontSize As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
	Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
	Friend WithEvents btnLeft As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnCenter As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnRight As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
	Friend WithEvents btnSub As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnSup As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
	Friend WithEvents btnCut As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnCopy As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnPaste As System.Windows.Forms.ToolStripButton
	Friend WithEvents btnColor As System.Windows.Forms.ToolStripButton
End Class
