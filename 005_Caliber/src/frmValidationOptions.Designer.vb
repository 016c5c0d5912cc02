<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValidationOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValidationOptions))
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkRemoveTAcctExtension = New ControlsLib.TGCheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbLockbox = New ControlsLib.BMComboBox()
        Me.chkIncludeCurrent = New ControlsLib.TGCheckBox()
        Me.chkIncludePrior = New ControlsLib.TGCheckBox()
        Me.txtPaylease = New ControlsLib.DJTextBox()
        Me.chkRunApplications = New ControlsLib.TGCheckBox()
        Me.chkIncludeSecondOwner = New ControlsLib.TGCheckBox()
        Me.pnlCab = New System.Windows.Forms.Panel()
        Me.chkNineDigit = New ControlsLib.TGCheckBox()
        Me.chk10Digit = New ControlsLib.TGCheckBox()
        Me.pnlCab.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.Enabled = False
        Me.btnSave.ImageIndex = 4
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(244, 259)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(90, 27)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = " Select"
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
        Me.ImageList1.Images.SetKeyName(4, "CheckGrammarHS.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(337, 259)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkRemoveTAcctExtension
        '
        Me.chkRemoveTAcctExtension.BackColor = System.Drawing.Color.Transparent
        Me.chkRemoveTAcctExtension.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRemoveTAcctExtension.Location = New System.Drawing.Point(21, 187)
        Me.chkRemoveTAcctExtension.Name = "chkRemoveTAcctExtension"
        Me.chkRemoveTAcctExtension.Size = New System.Drawing.Size(360, 22)
        Me.chkRemoveTAcctExtension.TabIndex = 1
        Me.chkRemoveTAcctExtension.Text = "Remove Transaction Account Extension from validation files."
        Me.chkRemoveTAcctExtension.UseVisualStyleBackColor = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(18, 24)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(104, 13)
        Me.Label27.TabIndex = 31
        Me.Label27.Text = "Validation Output:"
        '
        'cmbLockbox
        '
        Me.cmbLockbox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLockbox.FormattingEnabled = True
        Me.cmbLockbox.Location = New System.Drawing.Point(128, 21)
        Me.cmbLockbox.Name = "cmbLockbox"
        Me.cmbLockbox.Size = New System.Drawing.Size(283, 21)
        Me.cmbLockbox.TabIndex = 0
        '
        'chkIncludeCurrent
        '
        Me.chkIncludeCurrent.AutoSize = True
        Me.chkIncludeCurrent.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeCurrent.Location = New System.Drawing.Point(21, 47)
        Me.chkIncludeCurrent.Name = "chkIncludeCurrent"
        Me.chkIncludeCurrent.Size = New System.Drawing.Size(199, 17)
        Me.chkIncludeCurrent.TabIndex = 2
        Me.chkIncludeCurrent.Text = "Include current account numbers."
        Me.chkIncludeCurrent.UseVisualStyleBackColor = False
        '
        'chkIncludePrior
        '
        Me.chkIncludePrior.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePrior.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkIncludePrior.Location = New System.Drawing.Point(21, 123)
        Me.chkIncludePrior.Name = "chkIncludePrior"
        Me.chkIncludePrior.Size = New System.Drawing.Size(390, 32)
        Me.chkIncludePrior.TabIndex = 3
        Me.chkIncludePrior.Text = "Include prior account numbers.  (Selected value may be overridden by system setti" &
    "ngs.)"
        Me.chkIncludePrior.UseVisualStyleBackColor = False
        '
        'txtPaylease
        '
        Me.txtPaylease.Location = New System.Drawing.Point(128, 22)
        Me.txtPaylease.Name = "txtPaylease"
        Me.txtPaylease.ReadOnly = True
        Me.txtPaylease.Size = New System.Drawing.Size(235, 20)
        Me.txtPaylease.TabIndex = 33
        Me.txtPaylease.TabStop = False
        Me.txtPaylease.Text = "PayLease"
        Me.txtPaylease.Visible = False
        '
        'chkRunApplications
        '
        Me.chkRunApplications.BackColor = System.Drawing.Color.Transparent
        Me.chkRunApplications.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkRunApplications.Checked = True
        Me.chkRunApplications.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRunApplications.Location = New System.Drawing.Point(21, 238)
        Me.chkRunApplications.Name = "chkRunApplications"
        Me.chkRunApplications.Size = New System.Drawing.Size(179, 48)
        Me.chkRunApplications.TabIndex = 34
        Me.chkRunApplications.Text = "Run payment applications before generating validation file."
        Me.chkRunApplications.UseVisualStyleBackColor = False
        '
        'chkIncludeSecondOwner
        '
        Me.chkIncludeSecondOwner.AutoSize = True
        Me.chkIncludeSecondOwner.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeSecondOwner.Location = New System.Drawing.Point(21, 161)
        Me.chkIncludeSecondOwner.Name = "chkIncludeSecondOwner"
        Me.chkIncludeSecondOwner.Size = New System.Drawing.Size(212, 17)
        Me.chkIncludeSecondOwner.TabIndex = 35
        Me.chkIncludeSecondOwner.Text = "Include Second Owner (e.g. Spouse)"
        Me.chkIncludeSecondOwner.UseVisualStyleBackColor = False
        '
        'pnlCab
        '
        Me.pnlCab.BackColor = System.Drawing.Color.Transparent
        Me.pnlCab.Controls.Add(Me.chkNineDigit)
        Me.pnlCab.Controls.Add(Me.chk10Digit)
        Me.pnlCab.Location = New System.Drawing.Point(42, 70)
        Me.pnlCab.Name = "pnlCab"
        Me.pnlCab.Size = New System.Drawing.Size(364, 45)
        Me.pnlCab.TabIndex = 36
        Me.pnlCab.Visible = False
        '
        'chkNineDigit
        '
        Me.chkNineDigit.AutoSize = True
        Me.chkNineDigit.BackColor = System.Drawing.Color.Transparent
        Me.chkNineDigit.Location = New System.Drawing.Point(0, 3)
        Me.chkNineDigit.Name = "chkNineDigit"
        Me.chkNineDigit.Size = New System.Drawing.Size(190, 17)
        Me.chkNineDigit.TabIndex = 4
        Me.chkNineDigit.Text = "Include 9 digit account number."
        Me.chkNineDigit.UseVisualStyleBackColor = False
        '
        'chk10Digit
        '
        Me.chk10Digit.AutoSize = True
        Me.chk10Digit.BackColor = System.Drawing.Color.Transparent
        Me.chk10Digit.Location = New System.Drawing.Point(0, 26)
        Me.chk10Digit.Name = "chk10Digit"
        Me.chk10Digit.Size = New System.Drawing.Size(333, 17)
        Me.chk10Digit.TabIndex = 3
        Me.chk10Digit.Text = "Include 10 digit account number (with transaction account)."
        Me.chk10Digit.UseVisualStyleBackColor = False
        '
        'frmValidationOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(423, 298)
        Me.Controls.Add(Me.pnlCab)
        Me.Controls.Add(Me.chkIncludeSecondOwner)
        Me.Controls.Add(Me.chkRunApplications)
        Me.Controls.Add(Me.chkIncludePrior)
        Me.Controls.Add(Me.chkIncludeCurrent)
        Me.Controls.Add(Me.chkRemoveTAcctExtension)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.cmbLockbox)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtPaylease)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmValidationOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lockbox Validation Options"
        Me.pnlCab.ResumeLayout(False)
        Me.pnlCab.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkRemoveTAcctExtension As ControlsLib.TGCheckBox
    Friend WithEvents Label27 As Label
    Friend WithEvents cmbLockbox As ControlsLib.BMComboBox
    Friend WithEvents chkIncludeCurrent As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludePrior As ControlsLib.TGCheckBox
    Friend WithEvents txtPaylease As ControlsLib.DJTextBox
    Friend WithEvents chkRunApplications As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeSecondOwner As ControlsLib.TGCheckBox
    Friend WithEvents pnlCab As Panel
    Friend WithEvents chkNineDigit As ControlsLib.TGCheckBox
    Friend WithEvents chk10Digit As ControlsLib.TGCheckBox
End Class
