<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailSettingsForMiscLetters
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmailSettingsForMiscLetters))
        Me.chkManagerEmail = New ControlsLib.TGCheckBox()
        Me.txtBody = New ControlsLib.BMMultiLineTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSubject = New ControlsLib.BMMultiLineTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkReturnReceipt = New ControlsLib.TGCheckBox()
        Me.txtCC = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtReplyTo = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtFrom = New ControlsLib.DJTextBox()
        Me.txtDisplay = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAttachmentName = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnContinue = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkUseUserEmail = New ControlsLib.TGCheckBox()
        Me.SuspendLayout()
        '
        'chkManagerEmail
        '
        Me.chkManagerEmail.AutoSize = True
        Me.chkManagerEmail.BackColor = System.Drawing.Color.Transparent
        Me.chkManagerEmail.Enabled = False
        Me.chkManagerEmail.Location = New System.Drawing.Point(17, 70)
        Me.chkManagerEmail.Name = "chkManagerEmail"
        Me.chkManagerEmail.Size = New System.Drawing.Size(154, 17)
        Me.chkManagerEmail.TabIndex = 146
        Me.chkManagerEmail.Text = "Use client manager email"
        Me.chkManagerEmail.UseVisualStyleBackColor = False
        '
        'txtBody
        '
        Me.txtBody.Location = New System.Drawing.Point(284, 112)
        Me.txtBody.MultiLine = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtBody.Size = New System.Drawing.Size(297, 188)
        Me.txtBody.TabIndex = 145
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(282, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.TabIndex = 144
        Me.Label8.Text = "Body:"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(285, 24)
        Me.txtSubject.MultiLine = True
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSubject.Size = New System.Drawing.Size(297, 57)
        Me.txtSubject.TabIndex = 143
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(283, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 142
        Me.Label7.Text = "Subject:"
        '
        'chkReturnReceipt
        '
        Me.chkReturnReceipt.AutoSize = True
        Me.chkReturnReceipt.BackColor = System.Drawing.Color.Transparent
        Me.chkReturnReceipt.Location = New System.Drawing.Point(8, 248)
        Me.chkReturnReceipt.Name = "chkReturnReceipt"
        Me.chkReturnReceipt.Size = New System.Drawing.Size(147, 17)
        Me.chkReturnReceipt.TabIndex = 141
        Me.chkReturnReceipt.Text = "Request Return Receipt"
        Me.chkReturnReceipt.UseVisualStyleBackColor = False
        '
        'txtCC
        '
        Me.txtCC.Location = New System.Drawing.Point(7, 212)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.Size = New System.Drawing.Size(263, 20)
        Me.txtCC.TabIndex = 140
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(5, 196)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(265, 13)
        Me.Label6.TabIndex = 139
        Me.Label6.Text = "CC: Addresses (separate multiple with semi-colon):"
        '
        'txtReplyTo
        '
        Me.txtReplyTo.Location = New System.Drawing.Point(8, 160)
        Me.txtReplyTo.Name = "txtReplyTo"
        Me.txtReplyTo.Size = New System.Drawing.Size(262, 20)
        Me.txtReplyTo.TabIndex = 138
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(5, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(151, 13)
        Me.Label5.TabIndex = 137
        Me.Label5.Text = "Reply-To Address (optional):"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(8, 24)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(262, 20)
        Me.txtFrom.TabIndex = 134
        '
        'txtDisplay
        '
        Me.txtDisplay.Location = New System.Drawing.Point(8, 112)
        Me.txtDisplay.Name = "txtDisplay"
        Me.txtDisplay.Size = New System.Drawing.Size(262, 20)
        Me.txtDisplay.TabIndex = 136
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(5, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(129, 13)
        Me.Label4.TabIndex = 135
        Me.Label4.Text = "Display From (optional):"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(5, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 132
        Me.Label3.Text = "From:"
        '
        'txtAttachmentName
        '
        Me.txtAttachmentName.Location = New System.Drawing.Point(8, 331)
        Me.txtAttachmentName.Name = "txtAttachmentName"
        Me.txtAttachmentName.Size = New System.Drawing.Size(262, 20)
        Me.txtAttachmentName.TabIndex = 148
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(5, 315)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(215, 13)
        Me.Label1.TabIndex = 147
        Me.Label1.Text = "Name of primary email attachment (.pdf):"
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
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
        Me.ImageList1.Images.SetKeyName(11, "Help.png")
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.BackColor = System.Drawing.SystemColors.Control
        Me.btnContinue.ImageIndex = 3
        Me.btnContinue.ImageList = Me.ImageList1
        Me.btnContinue.Location = New System.Drawing.Point(405, 331)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(97, 27)
        Me.btnContinue.TabIndex = 150
        Me.btnContinue.Text = " Continue"
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(508, 331)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 149
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkUseUserEmail
        '
        Me.chkUseUserEmail.AutoSize = True
        Me.chkUseUserEmail.BackColor = System.Drawing.Color.Transparent
        Me.chkUseUserEmail.Enabled = False
        Me.chkUseUserEmail.Location = New System.Drawing.Point(17, 50)
        Me.chkUseUserEmail.Name = "chkUseUserEmail"
        Me.chkUseUserEmail.Size = New System.Drawing.Size(135, 17)
        Me.chkUseUserEmail.TabIndex = 133
        Me.chkUseUserEmail.Text = "Use my email address"
        Me.chkUseUserEmail.UseVisualStyleBackColor = False
        '
        'frmEmailSettingsForMiscLetters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(593, 370)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtAttachmentName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkManagerEmail)
        Me.Controls.Add(Me.txtBody)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chkReturnReceipt)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtReplyTo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.txtDisplay)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkUseUserEmail)
        Me.Controls.Add(Me.Label3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEmailSettingsForMiscLetters"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Email Settings For Miscellaneous Letters"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkManagerEmail As ControlsLib.TGCheckBox
    Friend WithEvents txtBody As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSubject As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkReturnReceipt As ControlsLib.TGCheckBox
    Friend WithEvents txtCC As ControlsLib.DJTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtReplyTo As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFrom As ControlsLib.DJTextBox
    Friend WithEvents txtDisplay As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAttachmentName As ControlsLib.DJTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnContinue As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkUseUserEmail As ControlsLib.TGCheckBox
End Class
