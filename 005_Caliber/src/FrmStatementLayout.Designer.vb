<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStatementLayout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStatementLayout))
        Me.imgL = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.pbStatement = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnTest = New ControlsLib.DJButton()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ndRetUpDown = New DevExpress.XtraEditors.SpinEdit()
        Me.ndRetFont = New DevExpress.XtraEditors.SpinEdit()
        Me.ndRetLeftRight = New DevExpress.XtraEditors.SpinEdit()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ndRecFont = New DevExpress.XtraEditors.SpinEdit()
        Me.ndRecLeftRight = New DevExpress.XtraEditors.SpinEdit()
        Me.ndRecUpDown = New DevExpress.XtraEditors.SpinEdit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ndRetUpDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndRetFont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndRetLeftRight.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.ndRecFont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndRecLeftRight.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndRecUpDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgL
        '
        Me.imgL.ImageStream = CType(resources.GetObject("imgL.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgL.TransparentColor = System.Drawing.Color.Transparent
        Me.imgL.Images.SetKeyName(0, "0.gif")
        Me.imgL.Images.SetKeyName(1, "1.gif")
        Me.imgL.Images.SetKeyName(2, "2.gif")
        Me.imgL.Images.SetKeyName(3, "3.gif")
        Me.imgL.Images.SetKeyName(4, "4.gif")
        Me.imgL.Images.SetKeyName(5, "5.gif")
        Me.imgL.Images.SetKeyName(6, "6.gif")
        Me.imgL.Images.SetKeyName(7, "7.gif")
        Me.imgL.Images.SetKeyName(8, "8.gif")
        Me.imgL.Images.SetKeyName(9, "9.gif")
        Me.imgL.Images.SetKeyName(10, "A.gif")
        Me.imgL.Images.SetKeyName(11, "B.gif")
        Me.imgL.Images.SetKeyName(12, "C.gif")
        Me.imgL.Images.SetKeyName(13, "D.gif")
        Me.imgL.Images.SetKeyName(14, "spc.gif")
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
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(706, 398)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 65
        Me.btnSave.Text = " Save"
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
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(786, 398)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 64
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pbStatement
        '
        Me.pbStatement.BackColor = System.Drawing.Color.White
        Me.pbStatement.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pbStatement.Location = New System.Drawing.Point(6, 83)
        Me.pbStatement.Name = "pbStatement"
        Me.pbStatement.Size = New System.Drawing.Size(846, 306)
        Me.pbStatement.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbStatement.TabIndex = 67
        Me.pbStatement.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PropertiesToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(128, 26)
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.PropertiesToolStripMenuItem.Text = "Properties"
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTest.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.ImageKey = ""
        Me.btnTest.ImageOptions.ImageIndex = 9
        Me.btnTest.ImageOptions.ImageList = Me.ImageList1
        Me.btnTest.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnTest.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnTest.Location = New System.Drawing.Point(6, 398)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(157, 27)
        Me.btnTest.TabIndex = 70
        Me.btnTest.Text = " Print Test Statement"
        Me.btnTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTest.UseVisualStyleBackColor = False
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.ndRetUpDown)
        Me.GroupBox1.Controls.Add(Me.ndRetFont)
        Me.GroupBox1.Controls.Add(Me.ndRetLeftRight)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(306, 67)
        Me.GroupBox1.TabIndex = 104
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Return Address Adjustments:"
        '
        'ndRetUpDown
        '
        Me.ndRetUpDown.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndRetUpDown.Location = New System.Drawing.Point(84, 40)
        Me.ndRetUpDown.Name = "ndRetUpDown"
        Me.ndRetUpDown.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndRetUpDown.Properties.IsFloatValue = False
        Me.ndRetUpDown.Properties.Mask.EditMask = "N00"
        Me.ndRetUpDown.Size = New System.Drawing.Size(65, 20)
        Me.ndRetUpDown.TabIndex = 110
        '
        'ndRetFont
        '
        Me.ndRetFont.EditValue = New Decimal(New Integer() {100, 0, 0, 65536})
        Me.ndRetFont.Location = New System.Drawing.Point(227, 15)
        Me.ndRetFont.Name = "ndRetFont"
        Me.ndRetFont.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndRetFont.Properties.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.ndRetFont.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.ndRetFont.Properties.MinValue = New Decimal(New Integer() {3, 0, 0, 0})
        Me.ndRetFont.Size = New System.Drawing.Size(65, 20)
        Me.ndRetFont.TabIndex = 109
        '
        'ndRetLeftRight
        '
        Me.ndRetLeftRight.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndRetLeftRight.Location = New System.Drawing.Point(84, 16)
        Me.ndRetLeftRight.Name = "ndRetLeftRight"
        Me.ndRetLeftRight.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndRetLeftRight.Properties.IsFloatValue = False
        Me.ndRetLeftRight.Properties.Mask.EditMask = "N00"
        Me.ndRetLeftRight.Size = New System.Drawing.Size(65, 20)
        Me.ndRetLeftRight.TabIndex = 108
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(166, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 106
        Me.Label12.Text = "Font Size:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(49, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 93
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(49, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 92
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 91
        Me.Label5.Text = "Up/Down: "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 90
        Me.Label6.Text = "Left/Right: "
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.ndRecUpDown)
        Me.GroupBox3.Controls.Add(Me.ndRecLeftRight)
        Me.GroupBox3.Controls.Add(Me.ndRecFont)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Location = New System.Drawing.Point(327, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(306, 67)
        Me.GroupBox3.TabIndex = 105
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Receiver Address Adjustments:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(166, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 13)
        Me.Label11.TabIndex = 104
        Me.Label11.Text = "Font Size:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(49, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 93
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(49, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(0, 13)
        Me.Label8.TabIndex = 92
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 43)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 91
        Me.Label9.Text = "Up/Down: "
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 90
        Me.Label10.Text = "Left/Right: "
        '
        'ndRecFont
        '
        Me.ndRecFont.EditValue = New Decimal(New Integer() {100, 0, 0, 65536})
        Me.ndRecFont.Location = New System.Drawing.Point(227, 15)
        Me.ndRecFont.Name = "ndRecFont"
        Me.ndRecFont.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndRecFont.Properties.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.ndRecFont.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.ndRecFont.Properties.MinValue = New Decimal(New Integer() {3, 0, 0, 0})
        Me.ndRecFont.Size = New System.Drawing.Size(65, 20)
        Me.ndRecFont.TabIndex = 110
        '
        'ndRecLeftRight
        '
        Me.ndRecLeftRight.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndRecLeftRight.Location = New System.Drawing.Point(85, 15)
        Me.ndRecLeftRight.Name = "ndRecLeftRight"
        Me.ndRecLeftRight.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndRecLeftRight.Properties.IsFloatValue = False
        Me.ndRecLeftRight.Properties.Mask.EditMask = "N00"
        Me.ndRecLeftRight.Size = New System.Drawing.Size(65, 20)
        Me.ndRecLeftRight.TabIndex = 111
        '
        'ndRecUpDown
        '
        Me.ndRecUpDown.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.ndRecUpDown.Location = New System.Drawing.Point(85, 40)
        Me.ndRecUpDown.Name = "ndRecUpDown"
        Me.ndRecUpDown.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ndRecUpDown.Properties.IsFloatValue = False
        Me.ndRecUpDown.Properties.Mask.EditMask = "N00"
        Me.ndRecUpDown.Size = New System.Drawing.Size(65, 20)
        Me.ndRecUpDown.TabIndex = 112
        '
        'FrmStatementLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(864, 429)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.pbStatement)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmStatementLayout"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Statement Layout"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbStatement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ndRetUpDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndRetFont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndRetLeftRight.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.ndRecFont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndRecLeftRight.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndRecUpDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgL As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents pbStatement As System.Windows.Forms.PictureBox
    Friend WithEvents btnTest As ControlsLib.DJButton
    Friend WithEvents pd1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tt As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ndRetLeftRight As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ndRetFont As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ndRetUpDown As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ndRecUpDown As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ndRecLeftRight As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents ndRecFont As DevExpress.XtraEditors.SpinEdit
End Class
