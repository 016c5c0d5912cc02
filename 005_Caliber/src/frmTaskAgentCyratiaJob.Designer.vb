<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskAgentCYRATIAJob
    Inherits frmTaskAgentJob

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpboxSftpConfiguration As System.Windows.Forms.GroupBox
    Friend WithEvents lblBanks As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbBanks As ControlsLib.BMComboBox
    Friend WithEvents chkHoldForFunding As System.Windows.Forms.CheckBox

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskAgentCYRATIAJob))
        Me.chkHoldForFunding = New System.Windows.Forms.CheckBox()
        Me.grpboxSftpConfiguration = New System.Windows.Forms.GroupBox()
        Me.lblBanks = New DevExpress.XtraEditors.LabelControl()
        Me.cmbBanks = New ControlsLib.BMComboBox()
        Me.grpboxSftpConfiguration.SuspendLayout()
        CType(Me.cmbBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBanks
        '
        Me.lblBanks.AutoSize = True
        Me.lblBanks.BackColor = System.Drawing.Color.Transparent
        Me.lblBanks.Location = New System.Drawing.Point(11, 20)
        Me.lblBanks.Name = "lblBanks"
        Me.lblBanks.Size = New System.Drawing.Size(74, 13)
        Me.lblBanks.TabIndex = 128
        Me.lblBanks.Text = "Selected Bank"
        '
        'cmbBanks
        '
        Me.cmbBanks.AutoCompleteCustomSource = resources.GetObject("cmbBanks.AutoCompleteCustomSource")
        Me.cmbBanks.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbBanks.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbBanks.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbBanks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBanks.DropDownWidth = 0
        Me.cmbBanks.DroppedDown = False
        Me.cmbBanks.FormattingEnabled = False
        Me.cmbBanks.Location = New System.Drawing.Point(11, 39)
        Me.cmbBanks.MaxDropDownItems = 7
        Me.cmbBanks.Name = "cmbBanks"
        Me.cmbBanks.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbBanks.Size = New System.Drawing.Size(335, 20)
        Me.cmbBanks.Sorted = False
        Me.cmbBanks.TabIndex = 113
        '
        'chkHoldForFunding
        '
        Me.chkHoldForFunding.AutoSize = True
        Me.chkHoldForFunding.Location = New System.Drawing.Point(9, 76)
        Me.chkHoldForFunding.Name = "chkHoldForFunding"
        Me.chkHoldForFunding.Size = New System.Drawing.Size(103, 17)
        Me.chkHoldForFunding.TabIndex = 50
        Me.chkHoldForFunding.Text = "Hold for funding"
        Me.chkHoldForFunding.UseVisualStyleBackColor = True
        '
        'grpboxSftpConfiguration
        '
        Me.grpboxSftpConfiguration.Controls.Add(Me.chkHoldForFunding)
        Me.grpboxSftpConfiguration.Controls.Add(Me.lblBanks)
        Me.grpboxSftpConfiguration.Controls.Add(Me.cmbBanks)
        Me.grpboxSftpConfiguration.Location = New System.Drawing.Point(13, 301)
        Me.grpboxSftpConfiguration.Name = "grpboxSftpConfiguration"
        Me.grpboxSftpConfiguration.Size = New System.Drawing.Size(527, 114)
        Me.grpboxSftpConfiguration.TabIndex = 58
        Me.grpboxSftpConfiguration.TabStop = False
        Me.grpboxSftpConfiguration.Text = "API Configuration"
        '
        'frmTaskAgentCYRATIAJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(891, 642)
        Me.Controls.Add(Me.grpboxSftpConfiguration)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.IconOptions.Icon = CType(resources.GetObject("frmTaskAgentCYRATIAJob.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmTaskAgentCYRATIAJob"
        Me.Text = "CYRATIA VendorPay Settings"
        Me.Controls.SetChildIndex(Me.grpboxSftpConfiguration, 0)
        Me.grpboxSftpConfiguration.ResumeLayout(False)
        Me.grpboxSftpConfiguration.PerformLayout()
        CType(Me.cmbBanks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBanks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
