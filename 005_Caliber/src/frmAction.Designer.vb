<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAction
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAction))
        Me.cboTemplates = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkAssess = New DevExpress.XtraEditors.CheckEdit()
        Me.txtFine = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dpFollowUp = New ControlsLib.BMDatePicker()
        Me.chkSendLetter = New DevExpress.XtraEditors.CheckEdit()
        Me.lblFine = New System.Windows.Forms.Label()
        Me.lblArrow = New System.Windows.Forms.Label()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpFollowUp.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpFollowUp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboTemplates
        '
        Me.cboTemplates.AutoCompleteCustomSource = Nothing
        Me.cboTemplates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTemplates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTemplates.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplates.DropDownWidth = 0
        Me.cboTemplates.DroppedDown = False
        Me.cboTemplates.Enabled = False
        Me.cboTemplates.FormattingEnabled = False
        Me.cboTemplates.Location = New System.Drawing.Point(161, 8)
        Me.cboTemplates.MaxDropDownItems = 10
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTemplates.Properties.Items.AddRange(New Object() {"", "Send Notification Letter", "Forward Case to Attorney", "Extend Deadline", "Assess Fine", "Close", "Other"})
        Me.cboTemplates.Size = New System.Drawing.Size(240, 20)
        Me.cboTemplates.Sorted = False
        Me.cboTemplates.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(103, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Template:"
        '
        'chkAssess
        '
        Me.chkAssess.AutoSize = True
        Me.chkAssess.BackColor = System.Drawing.Color.Transparent
        Me.chkAssess.Location = New System.Drawing.Point(10, 47)
        Me.chkAssess.Name = "chkAssess"
        Me.chkAssess.Size = New System.Drawing.Size(89, 17)
        Me.chkAssess.TabIndex = 7
        Me.chkAssess.Text = "Assess a fine"
        '
        'txtFine
        '
        Me.txtFine.AcceptsReturn = False
        Me.txtFine.AutoCompleteCustomSource = Nothing
        Me.txtFine.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFine.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFine.Location = New System.Drawing.Point(182, 45)
        Me.txtFine.Name = "txtFine"
        Me.txtFine.PasswordChar = ""
        Me.txtFine.ShortCutsEnabled = False
        Me.txtFine.Size = New System.Drawing.Size(56, 20)
        Me.txtFine.TabIndex = 6
        Me.txtFine.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(103, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Fine Amount:  $"
        '
        'btnSave
        '
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 2
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(245, 85)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "RightArrowHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 3
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(325, 85)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(7, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Follow up by:"
        '
        'dpFollowUp
        '
        Me.dpFollowUp.Checked = False
        Me.dpFollowUp.CustomFormat = "d"
        Me.dpFollowUp.Format = Nothing
        Me.dpFollowUp.Location = New System.Drawing.Point(86, 83)
        Me.dpFollowUp.Name = "dpFollowUp"
        Me.dpFollowUp.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpFollowUp.ShowCheckBox = False
        Me.dpFollowUp.Size = New System.Drawing.Size(98, 20)
        Me.dpFollowUp.TabIndex = 5
        '
        'chkSendLetter
        '
        Me.chkSendLetter.AutoSize = True
        Me.chkSendLetter.BackColor = System.Drawing.Color.Transparent
        Me.chkSendLetter.Location = New System.Drawing.Point(10, 10)
        Me.chkSendLetter.Name = "chkSendLetter"
        Me.chkSendLetter.Size = New System.Drawing.Size(88, 17)
        Me.chkSendLetter.TabIndex = 18
        Me.chkSendLetter.Text = "Send a letter"
        '
        'lblFine
        '
        Me.lblFine.AutoSize = True
        Me.lblFine.BackColor = System.Drawing.Color.Transparent
        Me.lblFine.Location = New System.Drawing.Point(261, 48)
        Me.lblFine.Name = "lblFine"
        Me.lblFine.Size = New System.Drawing.Size(130, 13)
        Me.lblFine.TabIndex = 19
        Me.lblFine.Text = "use [PendingFineAmount]"
        Me.lblFine.Visible = False
        '
        'lblArrow
        '
        Me.lblArrow.AutoSize = True
        Me.lblArrow.BackColor = System.Drawing.Color.Transparent
        Me.lblArrow.Font = New System.Drawing.Font("Wingdings", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblArrow.Location = New System.Drawing.Point(242, 48)
        Me.lblArrow.Name = "lblArrow"
        Me.lblArrow.Size = New System.Drawing.Size(23, 17)
        Me.lblArrow.TabIndex = 20
        Me.lblArrow.Text = "E"
        Me.lblArrow.Visible = False
        '
        'frmAction
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(410, 121)
        Me.Controls.Add(Me.lblFine)
        Me.Controls.Add(Me.lblArrow)
        Me.Controls.Add(Me.chkSendLetter)
        Me.Controls.Add(Me.dpFollowUp)
        Me.Controls.Add(Me.chkAssess)
        Me.Controls.Add(Me.txtFine)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboTemplates)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAction"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manual Action"
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpFollowUp.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpFollowUp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboTemplates As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAssess As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtFine As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dpFollowUp As ControlsLib.BMDatePicker
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkSendLetter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblFine As System.Windows.Forms.Label
    Friend WithEvents lblArrow As System.Windows.Forms.Label
End Class
