<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayoutItemProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLayoutItemProperties))
        Me.fd1 = New System.Windows.Forms.FontDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLabelText = New ControlsLib.BMMultiLineTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblLabelFont = New System.Windows.Forms.Label()
        Me.lblDataFont = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLeft = New ControlsLib.DJTextBox()
        Me.txtTop = New ControlsLib.DJTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.pnlOther = New System.Windows.Forms.Panel()
        Me.pnlOCR = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboOCR = New ControlsLib.BMComboBox()
        Me.nudOCR = New ControlsLib.DJNumericUpDown()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.pnlOther.SuspendLayout()
        Me.pnlOCR.SuspendLayout()
        CType(Me.nudOCR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label Text:"
        '
        'txtLabelText
        '
        Me.txtLabelText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLabelText.Location = New System.Drawing.Point(73, 6)
        Me.txtLabelText.MultiLine = True
        Me.txtLabelText.Name = "txtLabelText"
        Me.txtLabelText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLabelText.Size = New System.Drawing.Size(306, 76)
        Me.txtLabelText.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Label Font:"
        '
        'lblLabelFont
        '
        Me.lblLabelFont.AutoSize = True
        Me.lblLabelFont.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLabelFont.ForeColor = System.Drawing.Color.Blue
        Me.lblLabelFont.Location = New System.Drawing.Point(70, 90)
        Me.lblLabelFont.Name = "lblLabelFont"
        Me.lblLabelFont.Size = New System.Drawing.Size(137, 13)
        Me.lblLabelFont.TabIndex = 3
        Me.lblLabelFont.Text = "Microsoft Sans Serif, 8.25pt"
        '
        'lblDataFont
        '
        Me.lblDataFont.AutoSize = True
        Me.lblDataFont.BackColor = System.Drawing.Color.Transparent
        Me.lblDataFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataFont.ForeColor = System.Drawing.Color.Blue
        Me.lblDataFont.Location = New System.Drawing.Point(70, 116)
        Me.lblDataFont.Name = "lblDataFont"
        Me.lblDataFont.Size = New System.Drawing.Size(137, 13)
        Me.lblDataFont.TabIndex = 5
        Me.lblDataFont.Text = "Microsoft Sans Serif, 8.25pt"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(4, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Data Font:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(4, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Location:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(3, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Left:"
        '
        'txtLeft
        '
        Me.txtLeft.Location = New System.Drawing.Point(40, 2)
        Me.txtLeft.Name = "txtLeft"
        Me.txtLeft.Size = New System.Drawing.Size(63, 20)
        Me.txtLeft.TabIndex = 8
        '
        'txtTop
        '
        Me.txtTop.Location = New System.Drawing.Point(40, 28)
        Me.txtTop.Name = "txtTop"
        Me.txtTop.Size = New System.Drawing.Size(63, 20)
        Me.txtTop.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(3, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Top:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(105, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "px"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(105, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(19, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "px"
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
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(225, 194)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 67
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(305, 194)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 66
        Me.btnClose.Text = " Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pnlOther
        '
        Me.pnlOther.BackColor = System.Drawing.Color.Transparent
        Me.pnlOther.Controls.Add(Me.Label9)
        Me.pnlOther.Controls.Add(Me.Label8)
        Me.pnlOther.Controls.Add(Me.txtTop)
        Me.pnlOther.Controls.Add(Me.Label7)
        Me.pnlOther.Controls.Add(Me.txtLeft)
        Me.pnlOther.Controls.Add(Me.Label6)
        Me.pnlOther.Location = New System.Drawing.Point(10, 166)
        Me.pnlOther.Name = "pnlOther"
        Me.pnlOther.Size = New System.Drawing.Size(132, 53)
        Me.pnlOther.TabIndex = 69
        '
        'pnlOCR
        '
        Me.pnlOCR.BackColor = System.Drawing.Color.Transparent
        Me.pnlOCR.Controls.Add(Me.Label3)
        Me.pnlOCR.Controls.Add(Me.cboOCR)
        Me.pnlOCR.Controls.Add(Me.nudOCR)
        Me.pnlOCR.Controls.Add(Me.RadioButton1)
        Me.pnlOCR.Location = New System.Drawing.Point(10, 166)
        Me.pnlOCR.Name = "pnlOCR"
        Me.pnlOCR.Size = New System.Drawing.Size(209, 53)
        Me.pnlOCR.TabIndex = 70
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(108, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "from bottom edge"
        '
        'cboOCR
        '
        Me.cboOCR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOCR.FormattingEnabled = True
        Me.cboOCR.Items.AddRange(New Object() {"in.", "mm", "px"})
        Me.cboOCR.Location = New System.Drawing.Point(64, 30)
        Me.cboOCR.Name = "cboOCR"
        Me.cboOCR.Size = New System.Drawing.Size(43, 21)
        Me.cboOCR.TabIndex = 2
        '
        'nudOCR
        '
        Me.nudOCR.DecimalPlaces = 2
        Me.nudOCR.Location = New System.Drawing.Point(3, 30)
        Me.nudOCR.Name = "nudOCR"
        Me.nudOCR.Size = New System.Drawing.Size(55, 20)
        Me.nudOCR.TabIndex = 1
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(5, 4)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(123, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Center horizontally"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'frmLayoutItemProperties
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(386, 228)
        Me.Controls.Add(Me.pnlOCR)
        Me.Controls.Add(Me.pnlOther)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblDataFont)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblLabelFont)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLabelText)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLayoutItemProperties"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layout Item Properties"
        Me.pnlOther.ResumeLayout(False)
        Me.pnlOther.PerformLayout()
        Me.pnlOCR.ResumeLayout(False)
        Me.pnlOCR.PerformLayout()
        CType(Me.nudOCR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fd1 As System.Windows.Forms.FontDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLabelText As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLabelFont As System.Windows.Forms.Label
    Friend WithEvents lblDataFont As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtLeft As ControlsLib.DJTextBox
    Friend WithEvents txtTop As ControlsLib.DJTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents pnlOther As System.Windows.Forms.Panel
    Friend WithEvents pnlOCR As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents cboOCR As ControlsLib.BMComboBox
    Friend WithEvents nudOCR As ControlsLib.DJNumericUpDown
    Friend WithEvents RadioButton1 As RadioButton
End Class
