<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskAgentLockboxJob
    Inherits frmTaskAgentJob

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskAgentLockboxJob))
        Me.chkUsePriorAccountNumbers = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUseTodayAsPostingDate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRunPaymentApplications = New DevExpress.XtraEditors.CheckEdit()
        Me.txtLockboxDescription = New DevExpress.XtraEditors.TextEdit()
        Me.lblLockboxDescription = New DevExpress.XtraEditors.LabelControl()
        Me.lueBanks = New DevExpress.XtraEditors.LookUpEdit()
        Me.lueBankServices = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblBanks = New DevExpress.XtraEditors.LabelControl()
        Me.lblBankServices = New DevExpress.XtraEditors.LabelControl()
        Me.gbLockbox = New System.Windows.Forms.GroupBox()
        Me.grpboxCredentials = New System.Windows.Forms.GroupBox()
        Me.txtUsername = New DevExpress.XtraEditors.TextEdit()
        Me.btnEditCredentials = New DevExpress.XtraEditors.SimpleButton()
        Me.lblUsername = New DevExpress.XtraEditors.LabelControl()
        CType(Me.chkUsePriorAccountNumbers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseTodayAsPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRunPaymentApplications.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLockboxDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueBanks.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueBankServices.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbLockbox.SuspendLayout()
        Me.grpboxCredentials.SuspendLayout()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkUsePriorAccountNumbers
        '
        Me.chkUsePriorAccountNumbers.Location = New System.Drawing.Point(17, 124)
        Me.chkUsePriorAccountNumbers.Name = "chkUsePriorAccountNumbers"
        Me.chkUsePriorAccountNumbers.Properties.Caption = "Use prior account numbers when matching"
        Me.chkUsePriorAccountNumbers.Size = New System.Drawing.Size(240, 19)
        Me.chkUsePriorAccountNumbers.TabIndex = 41
        '
        'chkUseTodayAsPostingDate
        '
        Me.chkUseTodayAsPostingDate.Location = New System.Drawing.Point(17, 150)
        Me.chkUseTodayAsPostingDate.Name = "chkUseTodayAsPostingDate"
        Me.chkUseTodayAsPostingDate.Properties.Caption = "Use today as posting date"
        Me.chkUseTodayAsPostingDate.Size = New System.Drawing.Size(225, 19)
        Me.chkUseTodayAsPostingDate.TabIndex = 42
        '
        'chkRunPaymentApplications
        '
        Me.chkRunPaymentApplications.Location = New System.Drawing.Point(17, 176)
        Me.chkRunPaymentApplications.Name = "chkRunPaymentApplications"
        Me.chkRunPaymentApplications.Properties.Caption = "Run payment applications"
        Me.chkRunPaymentApplications.Size = New System.Drawing.Size(225, 19)
        Me.chkRunPaymentApplications.TabIndex = 43
        '
        'txtLockboxDescription
        '
        Me.txtLockboxDescription.Location = New System.Drawing.Point(35, 224)
        Me.txtLockboxDescription.Name = "txtLockboxDescription"
        Me.txtLockboxDescription.Size = New System.Drawing.Size(231, 20)
        Me.txtLockboxDescription.TabIndex = 44
        '
        'lblLockboxDescription
        '
        Me.lblLockboxDescription.Location = New System.Drawing.Point(35, 205)
        Me.lblLockboxDescription.Name = "lblLockboxDescription"
        Me.lblLockboxDescription.Size = New System.Drawing.Size(92, 13)
        Me.lblLockboxDescription.TabIndex = 45
        Me.lblLockboxDescription.Text = "Custom Description"
        '
        'lueBanks
        '
        Me.lueBanks.Location = New System.Drawing.Point(17, 39)
        Me.lueBanks.Name = "lueBanks"
        Me.lueBanks.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueBanks.Properties.ShowFooter = False
        Me.lueBanks.Properties.ShowHeader = False
        Me.lueBanks.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.lueBanks.Size = New System.Drawing.Size(476, 20)
        Me.lueBanks.TabIndex = 46
        '
        'lueBankServices
        '
        Me.lueBankServices.Location = New System.Drawing.Point(17, 85)
        Me.lueBankServices.Name = "lueBankServices"
        Me.lueBankServices.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueBankServices.Properties.ShowFooter = False
        Me.lueBankServices.Properties.ShowHeader = False
        Me.lueBankServices.Size = New System.Drawing.Size(476, 20)
        Me.lueBankServices.TabIndex = 47
        '
        'lblBanks
        '
        Me.lblBanks.Location = New System.Drawing.Point(17, 20)
        Me.lblBanks.Name = "lblBanks"
        Me.lblBanks.Size = New System.Drawing.Size(55, 13)
        Me.lblBanks.TabIndex = 48
        Me.lblBanks.Text = "Select Bank"
        '
        'lblBankServices
        '
        Me.lblBankServices.Location = New System.Drawing.Point(17, 66)
        Me.lblBankServices.Name = "lblBankServices"
        Me.lblBankServices.Size = New System.Drawing.Size(92, 13)
        Me.lblBankServices.TabIndex = 49
        Me.lblBankServices.Text = "Select Bank Format"
        '
        'gbLockbox
        '
        Me.gbLockbox.Controls.Add(Me.grpboxCredentials)
        Me.gbLockbox.Controls.Add(Me.chkUseTodayAsPostingDate)
        Me.gbLockbox.Controls.Add(Me.lblBanks)
        Me.gbLockbox.Controls.Add(Me.lblBankServices)
        Me.gbLockbox.Controls.Add(Me.lueBanks)
        Me.gbLockbox.Controls.Add(Me.chkUsePriorAccountNumbers)
        Me.gbLockbox.Controls.Add(Me.chkRunPaymentApplications)
        Me.gbLockbox.Controls.Add(Me.lueBankServices)
        Me.gbLockbox.Controls.Add(Me.txtLockboxDescription)
        Me.gbLockbox.Controls.Add(Me.lblLockboxDescription)
        Me.gbLockbox.Location = New System.Drawing.Point(13, 340)
        Me.gbLockbox.Name = "gbLockbox"
        Me.gbLockbox.Size = New System.Drawing.Size(527, 261)
        Me.gbLockbox.TabIndex = 50
        Me.gbLockbox.TabStop = False
        Me.gbLockbox.Text = "Lockbox Configuration"
        '
        'grpboxCredentials
        '
        Me.grpboxCredentials.Controls.Add(Me.txtUsername)
        Me.grpboxCredentials.Controls.Add(Me.btnEditCredentials)
        Me.grpboxCredentials.Controls.Add(Me.lblUsername)
        Me.grpboxCredentials.Location = New System.Drawing.Point(278, 173)
        Me.grpboxCredentials.Name = "grpboxCredentials"
        Me.grpboxCredentials.Size = New System.Drawing.Size(225, 80)
        Me.grpboxCredentials.TabIndex = 53
        Me.grpboxCredentials.TabStop = False
        Me.grpboxCredentials.Text = "Credentials"
        '
        'txtUsername
        '
        Me.txtUsername.Enabled = False
        Me.txtUsername.Location = New System.Drawing.Point(16, 49)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(168, 20)
        Me.txtUsername.TabIndex = 50
        '
        'btnEditCredentials
        '
        Me.btnEditCredentials.ImageOptions.Image = CType(resources.GetObject("btnEditCredentials.ImageOptions.Image"), System.Drawing.Image)
        Me.btnEditCredentials.Location = New System.Drawing.Point(190, 46)
        Me.btnEditCredentials.Name = "btnEditCredentials"
        Me.btnEditCredentials.Size = New System.Drawing.Size(23, 23)
        Me.btnEditCredentials.TabIndex = 52
        '
        'lblUsername
        '
        Me.lblUsername.Location = New System.Drawing.Point(16, 29)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(48, 13)
        Me.lblUsername.TabIndex = 51
        Me.lblUsername.Text = "Username"
        '
        'frmTaskAgentLockboxJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(895, 636)
        Me.Controls.Add(Me.gbLockbox)
        Me.Name = "frmTaskAgentLockboxJob"
        Me.Text = "Lockbox Settings"
        Me.Controls.SetChildIndex(Me.gbLockbox, 0)
        CType(Me.chkUsePriorAccountNumbers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseTodayAsPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRunPaymentApplications.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLockboxDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueBanks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueBankServices.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbLockbox.ResumeLayout(False)
        Me.gbLockbox.PerformLayout()
        Me.grpboxCredentials.ResumeLayout(False)
        Me.grpboxCredentials.PerformLayout()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkUsePriorAccountNumbers As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseTodayAsPostingDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRunPaymentApplications As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtLockboxDescription As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLockboxDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueBanks As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lueBankServices As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblBanks As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblBankServices As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gbLockbox As GroupBox
    Friend WithEvents btnEditCredentials As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblUsername As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUsername As DevExpress.XtraEditors.TextEdit
    Friend WithEvents grpboxCredentials As GroupBox
End Class
