<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWebLink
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWebLink))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboLinkTypes = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLinkText = New ControlsLib.DJTextBox()
        Me.pnlEmail = New System.Windows.Forms.Panel()
        Me.txtEmails = New ControlsLib.BMMultiLineTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSubject = New ControlsLib.BMMultiLineTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.pnlURL = New System.Windows.Forms.Panel()
        Me.txtURL = New ControlsLib.BMMultiLineTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnFieldCodes = New ControlsLib.DJButton()
        Me.pnlEmail.SuspendLayout()
        Me.pnlURL.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(7, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Link Type:"
        '
        'cboLinkTypes
        '
        Me.cboLinkTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLinkTypes.FormattingEnabled = True
        Me.cboLinkTypes.Items.AddRange(New Object() {"Email", "URL"})
        Me.cboLinkTypes.Location = New System.Drawing.Point(70, 7)
        Me.cboLinkTypes.Name = "cboLinkTypes"
        Me.cboLinkTypes.Size = New System.Drawing.Size(80, 21)
        Me.cboLinkTypes.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(7, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Link Text:"
        '
        'txtLinkText
        '
        Me.txtLinkText.BackColor = System.Drawing.Color.White
        Me.txtLinkText.Location = New System.Drawing.Point(70, 36)
        Me.txtLinkText.Name = "txtLinkText"
        Me.txtLinkText.Size = New System.Drawing.Size(227, 20)
        Me.txtLinkText.TabIndex = 2
        '
        'pnlEmail
        '
        Me.pnlEmail.BackColor = System.Drawing.Color.Transparent
        Me.pnlEmail.Controls.Add(Me.txtEmails)
        Me.pnlEmail.Controls.Add(Me.Label4)
        Me.pnlEmail.Controls.Add(Me.txtSubject)
        Me.pnlEmail.Controls.Add(Me.Label3)
        Me.pnlEmail.Location = New System.Drawing.Point(3, 60)
        Me.pnlEmail.Name = "pnlEmail"
        Me.pnlEmail.Size = New System.Drawing.Size(301, 89)
        Me.pnlEmail.TabIndex = 4
        '
        'txtEmails
        '
        Me.txtEmails.BackColor = System.Drawing.Color.White
        Me.txtEmails.Location = New System.Drawing.Point(67, 46)
        Me.txtEmails.MultiLine = True
        Me.txtEmails.Name = "txtEmails"
        Me.txtEmails.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEmails.Size = New System.Drawing.Size(227, 40)
        Me.txtEmails.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(4, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Emails:"
        '
        'txtSubject
        '
        Me.txtSubject.BackColor = System.Drawing.Color.White
        Me.txtSubject.Location = New System.Drawing.Point(67, 3)
        Me.txtSubject.MultiLine = True
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSubject.Size = New System.Drawing.Size(227, 40)
        Me.txtSubject.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Subject:"
        '
        'btnCancel
        '
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList2
        Me.btnCancel.Location = New System.Drawing.Point(223, 155)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 99
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList2.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList2.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList2.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList2.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList2.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList2.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList2.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList2.Images.SetKeyName(9, "PrintHS.png")
        '
        'btnSave
        '
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList2
        Me.btnSave.Location = New System.Drawing.Point(143, 155)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 98
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'pnlURL
        '
        Me.pnlURL.BackColor = System.Drawing.Color.Transparent
        Me.pnlURL.Controls.Add(Me.txtURL)
        Me.pnlURL.Controls.Add(Me.Label6)
        Me.pnlURL.Location = New System.Drawing.Point(3, 60)
        Me.pnlURL.Name = "pnlURL"
        Me.pnlURL.Size = New System.Drawing.Size(304, 89)
        Me.pnlURL.TabIndex = 9
        Me.pnlURL.Visible = False
        '
        'txtURL
        '
        Me.txtURL.BackColor = System.Drawing.Color.White
        Me.txtURL.Location = New System.Drawing.Point(67, 3)
        Me.txtURL.MultiLine = True
        Me.txtURL.Name = "txtURL"
        Me.txtURL.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtURL.Size = New System.Drawing.Size(227, 83)
        Me.txtURL.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "URL:"
        '
        'btnFieldCodes
        '
        Me.btnFieldCodes.Location = New System.Drawing.Point(3, 157)
        Me.btnFieldCodes.Name = "btnFieldCodes"
        Me.btnFieldCodes.Size = New System.Drawing.Size(75, 23)
        Me.btnFieldCodes.TabIndex = 100
        Me.btnFieldCodes.Text = "Field Codes"
        Me.btnFieldCodes.UseVisualStyleBackColor = False
        '
        'frmWebLink
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(304, 191)
        Me.Controls.Add(Me.btnFieldCodes)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtLinkText)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboLinkTypes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlURL)
        Me.Controls.Add(Me.pnlEmail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWebLink"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Web Link"
        Me.pnlEmail.ResumeLayout(False)
        Me.pnlEmail.PerformLayout()
        Me.pnlURL.ResumeLayout(False)
        Me.pnlURL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents cboLinkTypes As ControlsLib.BMComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtLinkText As ControlsLib.DJTextBox
    Friend WithEvents pnlEmail As Panel
    Friend WithEvents txtEmails As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtSubject As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents pnlURL As Panel
    Friend WithEvents txtURL As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents btnFieldCodes As ControlsLib.DJButton
End Class
