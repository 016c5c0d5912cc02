<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigure1096Layouts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigure1096Layouts))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSaveAdjustments = New ControlsLib.DJButton()
        Me.nudRightLeft = New DevExpress.XtraEditors.SpinEdit()
        Me.cboPrinters = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudUpDown = New DevExpress.XtraEditors.SpinEdit()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.fd1 = New System.Windows.Forms.FontDialog()
        Me.btnTest = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.pbCheck = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.btnSaveAdjustments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRightLeft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudUpDown.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.btnSaveAdjustments)
        Me.GroupBox1.Controls.Add(Me.nudRightLeft)
        Me.GroupBox1.Controls.Add(Me.cboPrinters)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.nudUpDown)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 614)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 100)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Adjustments"
        '
        'btnSaveAdjustments
        '
        Me.btnSaveAdjustments.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveAdjustments.Appearance.Options.UseFont = True
        Me.btnSaveAdjustments.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveAdjustments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.ImageKey = ""
        Me.btnSaveAdjustments.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSaveAdjustments.Location = New System.Drawing.Point(204, 74)
        Me.btnSaveAdjustments.Name = "btnSaveAdjustments"
        Me.btnSaveAdjustments.Size = New System.Drawing.Size(108, 19)
        Me.btnSaveAdjustments.TabIndex = 22
        Me.btnSaveAdjustments.Text = "SAVE   ADJUSTMENTS"
        Me.btnSaveAdjustments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAdjustments.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSaveAdjustments.UseVisualStyleBackColor = False
        '
        'nudRightLeft
        '
        Me.nudRightLeft.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRightLeft.Location = New System.Drawing.Point(265, 47)
        Me.nudRightLeft.Name = "nudRightLeft"
        Me.nudRightLeft.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudRightLeft.Properties.IsFloatValue = False
        Me.nudRightLeft.Properties.Mask.EditMask = "N00"
        Me.nudRightLeft.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudRightLeft.Properties.MinValue = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudRightLeft.Size = New System.Drawing.Size(46, 20)
        Me.nudRightLeft.TabIndex = 3
        '
        'cboPrinters
        '
        Me.cboPrinters.AutoCompleteCustomSource = CType(resources.GetObject("cboPrinters.AutoCompleteCustomSource"), Global.System.Windows.Forms.AutoCompleteStringCollection)
        Me.cboPrinters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPrinters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPrinters.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinters.DropDownWidth = 0
        Me.cboPrinters.DroppedDown = False
        Me.cboPrinters.FormattingEnabled = False
        Me.cboPrinters.Items.Add("8.5 X 3.5")
        Me.cboPrinters.Items.Add("8.5 X 3.67")
        Me.cboPrinters.Location = New System.Drawing.Point(64, 19)
        Me.cboPrinters.MaxDropDownItems = 7
        Me.cboPrinters.Name = "cboPrinters"
        Me.cboPrinters.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPrinters.Size = New System.Drawing.Size(247, 20)
        Me.cboPrinters.Sorted = False
        Me.cboPrinters.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(171, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Right (+) / Left (-):"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(21, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Printer:"
        '
        'nudUpDown
        '
        Me.nudUpDown.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudUpDown.Location = New System.Drawing.Point(115, 46)
        Me.nudUpDown.Name = "nudUpDown"
        Me.nudUpDown.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudUpDown.Properties.IsFloatValue = False
        Me.nudUpDown.Properties.Mask.EditMask = "N00"
        Me.nudUpDown.Properties.MaxValue = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudUpDown.Properties.MinValue = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.nudUpDown.Size = New System.Drawing.Size(46, 20)
        Me.nudUpDown.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Up (+) / Down (-):"
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'btnTest
        '
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTest.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTest.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.ImageKey = "PrintHS.bmp"
        Me.btnTest.ImageOptions.ImageList = Me.ImageList2
        Me.btnTest.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnTest.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnTest.Location = New System.Drawing.Point(350, 619)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(120, 27)
        Me.btnTest.TabIndex = 24
        Me.btnTest.Text = "Print Test Form"
        Me.btnTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTest.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTest.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(1, "PrintHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = "delete.bmp"
        Me.btnClose.ImageOptions.ImageList = Me.ImageList2
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(765, 696)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 22
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pbCheck
        '
        Me.pbCheck.BackColor = System.Drawing.Color.White
        Me.pbCheck.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbCheck.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbCheck.ErrorImage = Nothing
        Me.pbCheck.Image = CType(resources.GetObject("Irs1096"), System.Drawing.Image)
        Me.pbCheck.InitialImage = Nothing
        Me.pbCheck.Location = New System.Drawing.Point(12, 12)
        Me.pbCheck.Name = "pbCheck"
        Me.pbCheck.Size = New System.Drawing.Size(825, 587)
        Me.pbCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbCheck.TabIndex = 9
        Me.pbCheck.TabStop = False
        '
        'frmConfigure1096Layouts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(850, 735)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pbCheck)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("frmConfigure1096Layouts.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigure1096Layouts"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "1096 Layout"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.btnSaveAdjustments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRightLeft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudUpDown.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbCheck As PictureBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents nudUpDown As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label2 As Label
    Friend WithEvents nudRightLeft As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents Label3 As Label
    Friend WithEvents pd1 As PrintDialog
    Friend WithEvents cboPrinters As ControlsLib.BMComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnTest As ControlsLib.DJButton
    Friend WithEvents btnSaveAdjustments As ControlsLib.DJButton
    Friend WithEvents fd1 As FontDialog
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ImageList2 As ImageList
End Class
