<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayoutObjectEditor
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLayoutObjectEditor))
        Me.Label1 = New System.Windows.Forms.Label
        Me.fd1 = New System.Windows.Forms.FontDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton
        Me.btnCancel = New ControlsLib.DJButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtText = New ControlsLib.BMMultiLineTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.pnlForeColor = New System.Windows.Forms.Panel
        Me.pnlBackColor = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblFont = New ControlsLib.DJLinkLabel
        Me.chkBorder = New ControlsLib.TGCheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtX = New ControlsLib.DJTextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtY = New ControlsLib.DJTextBox
        Me.cd1 = New System.Windows.Forms.ColorDialog
        Me.pnlText = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.btnInsertFieldCode = New ControlsLib.DJButton
        Me.cboFieldCodes = New ControlsLib.BMComboBox
        Me.pnlLogo = New System.Windows.Forms.Panel
        Me.chkCenter = New ControlsLib.TGCheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtWidth = New ControlsLib.DJTextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtHeight = New ControlsLib.DJTextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnUpload = New ControlsLib.DJButton
        Me.cboLogos = New ControlsLib.BMComboBox
        Me.rThis = New System.Windows.Forms.RadioButton
        Me.rManagement = New System.Windows.Forms.RadioButton
        Me.rClient = New System.Windows.Forms.RadioButton
        Me.pnlText.SuspendLayout()
        Me.pnlLogo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Font:"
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
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(236, 215)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 23
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(316, 215)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 24
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Text:"
        '
        'txtText
        '
        Me.txtText.AcceptsReturn = True
        Me.txtText.AcceptsTab = True
        Me.txtText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtText.Location = New System.Drawing.Point(44, 6)
        Me.txtText.MultiLine = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtText.Size = New System.Drawing.Size(346, 76)
        Me.txtText.TabIndex = 26
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Fore Color:"
        '
        'pnlForeColor
        '
        Me.pnlForeColor.BackColor = System.Drawing.Color.Black
        Me.pnlForeColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlForeColor.Location = New System.Drawing.Point(68, 123)
        Me.pnlForeColor.Name = "pnlForeColor"
        Me.pnlForeColor.Size = New System.Drawing.Size(19, 22)
        Me.pnlForeColor.TabIndex = 28
        '
        'pnlBackColor
        '
        Me.pnlBackColor.BackColor = System.Drawing.Color.White
        Me.pnlBackColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBackColor.Location = New System.Drawing.Point(68, 153)
        Me.pnlBackColor.Name = "pnlBackColor"
        Me.pnlBackColor.Size = New System.Drawing.Size(19, 22)
        Me.pnlBackColor.TabIndex = 30
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Back Color:"
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.Location = New System.Drawing.Point(41, 97)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(44, 13)
        Me.lblFont.TabIndex = 31
        Me.lblFont.TabStop = True
        Me.lblFont.Text = "lblFont"
        '
        'chkBorder
        '
        Me.chkBorder.AutoSize = True
        Me.chkBorder.Location = New System.Drawing.Point(7, 188)
        Me.chkBorder.Name = "chkBorder"
        Me.chkBorder.Size = New System.Drawing.Size(93, 17)
        Me.chkBorder.TabIndex = 32
        Me.chkBorder.Text = "Show Border"
        Me.chkBorder.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 222)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Location:  X ="
        '
        'txtX
        '
        Me.txtX.Location = New System.Drawing.Point(78, 219)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(37, 20)
        Me.txtX.TabIndex = 34
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(122, 222)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(23, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Y ="
        '
        'txtY
        '
        Me.txtY.Location = New System.Drawing.Point(148, 219)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(37, 20)
        Me.txtY.TabIndex = 36
        '
        'pnlText
        '
        Me.pnlText.BackgroundImage = CType(resources.GetObject("pnlText.BackgroundImage"), System.Drawing.Image)
        Me.pnlText.Controls.Add(Me.Label16)
        Me.pnlText.Controls.Add(Me.btnInsertFieldCode)
        Me.pnlText.Controls.Add(Me.cboFieldCodes)
        Me.pnlText.Controls.Add(Me.pnlBackColor)
        Me.pnlText.Controls.Add(Me.Label4)
        Me.pnlText.Controls.Add(Me.pnlForeColor)
        Me.pnlText.Controls.Add(Me.Label3)
        Me.pnlText.Controls.Add(Me.txtText)
        Me.pnlText.Controls.Add(Me.Label2)
        Me.pnlText.Controls.Add(Me.Label1)
        Me.pnlText.Controls.Add(Me.lblFont)
        Me.pnlText.Location = New System.Drawing.Point(0, 0)
        Me.pnlText.Name = "pnlText"
        Me.pnlText.Size = New System.Drawing.Size(394, 182)
        Me.pnlText.TabIndex = 37
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(185, 122)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 13)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "Field Codes:"
        '
        'btnInsertFieldCode
        '
        Me.btnInsertFieldCode.Location = New System.Drawing.Point(333, 138)
        Me.btnInsertFieldCode.Name = "btnInsertFieldCode"
        Me.btnInsertFieldCode.Size = New System.Drawing.Size(53, 23)
        Me.btnInsertFieldCode.TabIndex = 33
        Me.btnInsertFieldCode.Text = "Insert"
        Me.btnInsertFieldCode.UseVisualStyleBackColor = False
        '
        'cboFieldCodes
        '
        Me.cboFieldCodes.FormattingEnabled = True
        Me.cboFieldCodes.Location = New System.Drawing.Point(188, 138)
        Me.cboFieldCodes.Name = "cboFieldCodes"
        Me.cboFieldCodes.Size = New System.Drawing.Size(139, 21)
        Me.cboFieldCodes.TabIndex = 32
        '
        'pnlLogo
        '
        Me.pnlLogo.BackgroundImage = CType(resources.GetObject("pnlLogo.BackgroundImage"), System.Drawing.Image)
        Me.pnlLogo.Controls.Add(Me.chkCenter)
        Me.pnlLogo.Controls.Add(Me.Label10)
        Me.pnlLogo.Controls.Add(Me.txtWidth)
        Me.pnlLogo.Controls.Add(Me.Label11)
        Me.pnlLogo.Controls.Add(Me.Label9)
        Me.pnlLogo.Controls.Add(Me.txtHeight)
        Me.pnlLogo.Controls.Add(Me.Label8)
        Me.pnlLogo.Controls.Add(Me.Label7)
        Me.pnlLogo.Controls.Add(Me.btnUpload)
        Me.pnlLogo.Controls.Add(Me.cboLogos)
        Me.pnlLogo.Controls.Add(Me.rThis)
        Me.pnlLogo.Controls.Add(Me.rManagement)
        Me.pnlLogo.Controls.Add(Me.rClient)
        Me.pnlLogo.Location = New System.Drawing.Point(0, 0)
        Me.pnlLogo.Name = "pnlLogo"
        Me.pnlLogo.Size = New System.Drawing.Size(394, 182)
        Me.pnlLogo.TabIndex = 38
        Me.pnlLogo.Visible = False
        '
        'chkCenter
        '
        Me.chkCenter.AutoSize = True
        Me.chkCenter.Location = New System.Drawing.Point(168, 138)
        Me.chkCenter.Name = "chkCenter"
        Me.chkCenter.Size = New System.Drawing.Size(94, 17)
        Me.chkCenter.TabIndex = 40
        Me.chkCenter.Text = "Center Image"
        Me.chkCenter.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(134, 153)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(19, 13)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "px"
        '
        'txtWidth
        '
        Me.txtWidth.Location = New System.Drawing.Point(95, 150)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(37, 20)
        Me.txtWidth.TabIndex = 38
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(48, 153)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(42, 13)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "Width:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(134, 127)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(19, 13)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "px"
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(95, 124)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(37, 20)
        Me.txtHeight.TabIndex = 35
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(48, 127)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Height:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(378, 35)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Aspect ratio will be maintained when printing logo.  Please specify the maximum h" & _
            "eight and width of the area into which the logo will be displayed:"
        '
        'btnUpload
        '
        Me.btnUpload.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.btnUpload.BackgroundImage = CType(resources.GetObject("btnUpload.BackgroundImage"), System.Drawing.Image)
        Me.btnUpload.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpload.Location = New System.Drawing.Point(333, 48)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(57, 21)
        Me.btnUpload.TabIndex = 4
        Me.btnUpload.Text = "UPLOAD"
        Me.btnUpload.UseVisualStyleBackColor = False
        '
        'cboLogos
        '
        Me.cboLogos.FormattingEnabled = True
        Me.cboLogos.Location = New System.Drawing.Point(103, 48)
        Me.cboLogos.Name = "cboLogos"
        Me.cboLogos.Size = New System.Drawing.Size(224, 21)
        Me.cboLogos.TabIndex = 3
        '
        'rThis
        '
        Me.rThis.AutoSize = True
        Me.rThis.Location = New System.Drawing.Point(7, 49)
        Me.rThis.Name = "rThis"
        Me.rThis.Size = New System.Drawing.Size(95, 17)
        Me.rThis.TabIndex = 2
        Me.rThis.TabStop = True
        Me.rThis.Text = "Use this Logo"
        Me.rThis.UseVisualStyleBackColor = False
        '
        'rManagement
        '
        Me.rManagement.AutoSize = True
        Me.rManagement.Location = New System.Drawing.Point(7, 28)
        Me.rManagement.Name = "rManagement"
        Me.rManagement.Size = New System.Drawing.Size(195, 17)
        Me.rManagement.TabIndex = 1
        Me.rManagement.TabStop = True
        Me.rManagement.Text = "Use Management Company Logo"
        Me.rManagement.UseVisualStyleBackColor = False
        '
        'rClient
        '
        Me.rClient.AutoSize = True
        Me.rClient.Location = New System.Drawing.Point(7, 7)
        Me.rClient.Name = "rClient"
        Me.rClient.Size = New System.Drawing.Size(106, 17)
        Me.rClient.TabIndex = 0
        Me.rClient.TabStop = True
        Me.rClient.Text = "Use Client Logo"
        Me.rClient.UseVisualStyleBackColor = False
        '
        'frmLayoutObjectEditor
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(394, 246)
        Me.Controls.Add(Me.txtY)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtX)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkBorder)
        Me.Controls.Add(Me.pnlText)
        Me.Controls.Add(Me.pnlLogo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLayoutObjectEditor"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layout Object Editor"
        Me.pnlText.ResumeLayout(False)
        Me.pnlText.PerformLayout()
        Me.pnlLogo.ResumeLayout(False)
        Me.pnlLogo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents fd1 As System.Windows.Forms.FontDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtText As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlForeColor As System.Windows.Forms.Panel
    Friend WithEvents pnlBackColor As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblFont As ControlsLib.DJLinkLabel
    Friend WithEvents chkBorder As ControlsLib.TGCheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtX As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtY As ControlsLib.DJTextBox
    Friend WithEvents cd1 As System.Windows.Forms.ColorDialog
    Friend WithEvents pnlText As System.Windows.Forms.Panel
    Friend WithEvents pnlLogo As System.Windows.Forms.Panel
    Friend WithEvents btnUpload As ControlsLib.DJButton
    Friend WithEvents cboLogos As ControlsLib.BMComboBox
    Friend WithEvents rThis As System.Windows.Forms.RadioButton
    Friend WithEvents rManagement As System.Windows.Forms.RadioButton
    Friend WithEvents rClient As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtWidth As ControlsLib.DJTextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtHeight As ControlsLib.DJTextBox
    Friend WithEvents chkCenter As ControlsLib.TGCheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnInsertFieldCode As ControlsLib.DJButton
    Friend WithEvents cboFieldCodes As ControlsLib.BMComboBox
End Class
