<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectARParameters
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectARParameters))
    Me.lblClients = New System.Windows.Forms.Label()
    Me.chkClientAll = New ControlsLib.TGCheckBox()
    Me.clbClients = New ControlsLib.TGCheckedListBox()
    Me.btnUncheckAllClient = New ControlsLib.DJButton()
    Me.btnCheckAllClient = New ControlsLib.DJButton()
    Me.rdoAll = New ControlsLib.BMRadioButton()
    Me.rdoGroups = New ControlsLib.BMRadioButton()
    Me.rdoUnitAccounts = New ControlsLib.BMRadioButton()
    Me.lblSecondary = New System.Windows.Forms.Label()
    Me.btnSave = New ControlsLib.DJButton()
    Me.btnCancel = New ControlsLib.DJButton()
    Me.pnlGroups = New DevExpress.XtraEditors.PanelControl()
    Me.clbGroups = New ControlsLib.TGCheckedListBox()
    Me.pnlUnitAccounts = New DevExpress.XtraEditors.PanelControl()
    Me.cboAccount = New ControlsLib.BMComboBox()
    Me.lblUnitAccount = New System.Windows.Forms.Label()
    Me.lblGroup = New System.Windows.Forms.Label()
    Me.cboGroups = New ControlsLib.BMComboBox()
    CType(Me.chkClientAll, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkClientAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.clbClients, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnUncheckAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnCheckAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnlGroups, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlGroups.SuspendLayout()
    CType(Me.clbGroups, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnlUnitAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlUnitAccounts.SuspendLayout()
    CType(Me.cboAccount, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboGroups, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboGroups.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lblClients
    '
    Me.lblClients.AutoSize = True
    Me.lblClients.BackColor = System.Drawing.Color.Transparent
    Me.lblClients.Location = New System.Drawing.Point(12, 13)
    Me.lblClients.Name = "lblClients"
    Me.lblClients.Size = New System.Drawing.Size(39, 13)
    Me.lblClients.TabIndex = 1
    Me.lblClients.Text = "Clients"
    '
    'chkClientAll
    '
    Me.chkClientAll.AutoCheck = False
    Me.chkClientAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.chkClientAll.Location = New System.Drawing.Point(228, 12)
    Me.chkClientAll.Name = "chkClientAll"
    Me.chkClientAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.chkClientAll.Properties.Appearance.Options.UseBackColor = True
    Me.chkClientAll.Properties.Appearance.Options.UseTextOptions = True
    Me.chkClientAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
    Me.chkClientAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
    Me.chkClientAll.Properties.AutoHeight = False
    Me.chkClientAll.Properties.Caption = "All Clients"
    Me.chkClientAll.Size = New System.Drawing.Size(77, 19)
    Me.chkClientAll.TabIndex = 5
    Me.chkClientAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.chkClientAll.UseVisualStyleBackColor = False
    '
    'clbClients
    '
    Me.clbClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.clbClients.CheckOnClick = True
    Me.clbClients.Cursor = System.Windows.Forms.Cursors.Default
    Me.clbClients.FormattingEnabled = False
    Me.clbClients.IntegralHeight = False
    Me.clbClients.Location = New System.Drawing.Point(12, 35)
    Me.clbClients.Name = "clbClients"
    Me.clbClients.Size = New System.Drawing.Size(293, 174)
    Me.clbClients.Sorted = False
    Me.clbClients.TabIndex = 6
    Me.clbClients.ThreeDCheckBoxes = False
    '
    'btnUncheckAllClient
    '
    Me.btnUncheckAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnUncheckAllClient.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnUncheckAllClient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnUncheckAllClient.Image = CType(resources.GetObject("btnUncheckAllClient.Image"), System.Drawing.Image)
    Me.btnUncheckAllClient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnUncheckAllClient.ImageKey = String.Empty
    Me.btnUncheckAllClient.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
    Me.btnUncheckAllClient.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
    Me.btnUncheckAllClient.Location = New System.Drawing.Point(96, 215)
    Me.btnUncheckAllClient.Name = "btnUncheckAllClient"
    Me.btnUncheckAllClient.Size = New System.Drawing.Size(91, 24)
    Me.btnUncheckAllClient.TabIndex = 8
    Me.btnUncheckAllClient.Text = "Uncheck All"
    Me.btnUncheckAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnUncheckAllClient.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnUncheckAllClient.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnUncheckAllClient.UseVisualStyleBackColor = False
    '
    'btnCheckAllClient
    '
    Me.btnCheckAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnCheckAllClient.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCheckAllClient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnCheckAllClient.Image = CType(resources.GetObject("btnCheckAllClient.Image"), System.Drawing.Image)
    Me.btnCheckAllClient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCheckAllClient.ImageKey = String.Empty
    Me.btnCheckAllClient.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
    Me.btnCheckAllClient.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
    Me.btnCheckAllClient.Location = New System.Drawing.Point(12, 215)
    Me.btnCheckAllClient.Name = "btnCheckAllClient"
    Me.btnCheckAllClient.Size = New System.Drawing.Size(78, 24)
    Me.btnCheckAllClient.TabIndex = 7
    Me.btnCheckAllClient.Text = "Check All"
    Me.btnCheckAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCheckAllClient.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCheckAllClient.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnCheckAllClient.UseVisualStyleBackColor = False
    '
    'rdoAll
    '
    Me.rdoAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.rdoAll.AutoSize = True
    Me.rdoAll.Checked = True
    Me.rdoAll.Location = New System.Drawing.Point(12, 428)
    Me.rdoAll.Name = "rdoAll"
    Me.rdoAll.Size = New System.Drawing.Size(50, 17)
    Me.rdoAll.TabIndex = 9
    Me.rdoAll.TabStop = True
    Me.rdoAll.Text = "None"
    Me.rdoAll.UseVisualStyleBackColor = False
    '
    'rdoGroups
    '
    Me.rdoGroups.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.rdoGroups.AutoSize = True
    Me.rdoGroups.Location = New System.Drawing.Point(71, 428)
    Me.rdoGroups.Name = "rdoGroups"
    Me.rdoGroups.Size = New System.Drawing.Size(59, 17)
    Me.rdoGroups.TabIndex = 10
    Me.rdoGroups.Text = "Groups"
    Me.rdoGroups.UseVisualStyleBackColor = False
    '
    'rdoUnitAccounts
    '
    Me.rdoUnitAccounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.rdoUnitAccounts.AutoSize = True
    Me.rdoUnitAccounts.Location = New System.Drawing.Point(140, 428)
    Me.rdoUnitAccounts.Name = "rdoUnitAccounts"
    Me.rdoUnitAccounts.Size = New System.Drawing.Size(69, 17)
    Me.rdoUnitAccounts.TabIndex = 11
    Me.rdoUnitAccounts.Text = "Accounts"
    Me.rdoUnitAccounts.UseVisualStyleBackColor = False
    '
    'lblSecondary
    '
    Me.lblSecondary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lblSecondary.AutoSize = True
    Me.lblSecondary.BackColor = System.Drawing.Color.Transparent
    Me.lblSecondary.Location = New System.Drawing.Point(12, 412)
    Me.lblSecondary.Name = "lblSecondary"
    Me.lblSecondary.Size = New System.Drawing.Size(31, 13)
    Me.lblSecondary.TabIndex = 12
    Me.lblSecondary.Text = "Filter"
    '
    'btnSave
    '
    Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnSave.Appearance.Options.UseTextOptions = True
    Me.btnSave.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
    Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnSave.ImageKey = String.Empty
    Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
    Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
    Me.btnSave.Location = New System.Drawing.Point(149, 450)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(75, 27)
    Me.btnSave.TabIndex = 13
    Me.btnSave.Text = "Select"
    Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
    Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnSave.UseVisualStyleBackColor = False
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.Appearance.Options.UseTextOptions = True
    Me.btnCancel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
    Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
    Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnCancel.ImageKey = String.Empty
    Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
    Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
    Me.btnCancel.Location = New System.Drawing.Point(230, 450)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(75, 27)
    Me.btnCancel.TabIndex = 14
    Me.btnCancel.Text = "Cancel"
    Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
    Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnCancel.UseVisualStyleBackColor = False
    '
    'pnlGroups
    '
    Me.pnlGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pnlGroups.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnlGroups.Appearance.Options.UseBackColor = True
    Me.pnlGroups.Controls.Add(Me.clbGroups)
    Me.pnlGroups.Location = New System.Drawing.Point(12, 245)
    Me.pnlGroups.Name = "pnlGroups"
    Me.pnlGroups.Size = New System.Drawing.Size(293, 164)
    Me.pnlGroups.TabIndex = 15
    Me.pnlGroups.Visible = False
    '
    'clbGroups
    '
    Me.clbGroups.CheckOnClick = True
    Me.clbGroups.Cursor = System.Windows.Forms.Cursors.Default
    Me.clbGroups.Dock = System.Windows.Forms.DockStyle.Fill
    Me.clbGroups.FormattingEnabled = False
    Me.clbGroups.IntegralHeight = False
    Me.clbGroups.Location = New System.Drawing.Point(2, 2)
    Me.clbGroups.Name = "clbGroups"
    Me.clbGroups.Size = New System.Drawing.Size(289, 160)
    Me.clbGroups.Sorted = False
    Me.clbGroups.TabIndex = 0
    Me.clbGroups.ThreeDCheckBoxes = False
    '
    'pnlUnitAccounts
    '
    Me.pnlUnitAccounts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pnlUnitAccounts.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.pnlUnitAccounts.Appearance.Options.UseBackColor = True
    Me.pnlUnitAccounts.Controls.Add(Me.cboAccount)
    Me.pnlUnitAccounts.Controls.Add(Me.lblUnitAccount)
    Me.pnlUnitAccounts.Controls.Add(Me.lblGroup)
    Me.pnlUnitAccounts.Controls.Add(Me.cboGroups)
    Me.pnlUnitAccounts.Location = New System.Drawing.Point(12, 326)
    Me.pnlUnitAccounts.Name = "pnlUnitAccounts"
    Me.pnlUnitAccounts.Size = New System.Drawing.Size(293, 83)
    Me.pnlUnitAccounts.TabIndex = 16
    Me.pnlUnitAccounts.Visible = False
    '
    'cboAccount
    '
    Me.cboAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cboAccount.AutoCompleteCustomSource = resources.GetObject("cboAccount.AutoCompleteCustomSource")
    Me.cboAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
    Me.cboAccount.DrawMode = System.Windows.Forms.DrawMode.Normal
    Me.cboAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboAccount.DropDownWidth = 0
    Me.cboAccount.DroppedDown = False
    Me.cboAccount.FormattingEnabled = False
    Me.cboAccount.Location = New System.Drawing.Point(3, 56)
    Me.cboAccount.MaxDropDownItems = 10
    Me.cboAccount.Name = "cboAccount"
    Me.cboAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cboAccount.Properties.DropDownRows = 10
    Me.cboAccount.Size = New System.Drawing.Size(287, 20)
    Me.cboAccount.Sorted = False
    Me.cboAccount.TabIndex = 3
    '
    'lblUnitAccount
    '
    Me.lblUnitAccount.AutoSize = True
    Me.lblUnitAccount.Location = New System.Drawing.Point(0, 40)
    Me.lblUnitAccount.Name = "lblUnitAccount"
    Me.lblUnitAccount.Size = New System.Drawing.Size(81, 13)
    Me.lblUnitAccount.TabIndex = 2
    Me.lblUnitAccount.Text = "Owner Account"
    '
    'lblGroup
    '
    Me.lblGroup.AutoSize = True
    Me.lblGroup.Location = New System.Drawing.Point(0, 0)
    Me.lblGroup.Name = "lblGroup"
    Me.lblGroup.Size = New System.Drawing.Size(36, 13)
    Me.lblGroup.TabIndex = 1
    Me.lblGroup.Text = "Group"
    '
    'cboGroups
    '
    Me.cboGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cboGroups.AutoCompleteCustomSource = resources.GetObject("cboGroups.AutoCompleteCustomSource")
    Me.cboGroups.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.cboGroups.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
    Me.cboGroups.DrawMode = System.Windows.Forms.DrawMode.Normal
    Me.cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboGroups.DropDownWidth = 0
    Me.cboGroups.DroppedDown = False
    Me.cboGroups.FormattingEnabled = False
    Me.cboGroups.Location = New System.Drawing.Point(3, 16)
    Me.cboGroups.MaxDropDownItems = 10
    Me.cboGroups.Name = "cboGroups"
    Me.cboGroups.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    Me.cboGroups.Properties.DropDownRows = 10
    Me.cboGroups.Size = New System.Drawing.Size(287, 20)
    Me.cboGroups.Sorted = False
    Me.cboGroups.TabIndex = 0
    '
    'frmSelectARParameters
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(317, 485)
    Me.Controls.Add(Me.pnlUnitAccounts)
    Me.Controls.Add(Me.pnlGroups)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnSave)
    Me.Controls.Add(Me.lblSecondary)
    Me.Controls.Add(Me.rdoUnitAccounts)
    Me.Controls.Add(Me.rdoGroups)
    Me.Controls.Add(Me.rdoAll)
    Me.Controls.Add(Me.btnUncheckAllClient)
    Me.Controls.Add(Me.btnCheckAllClient)
    Me.Controls.Add(Me.clbClients)
    Me.Controls.Add(Me.chkClientAll)
    Me.Controls.Add(Me.lblClients)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimumSize = New System.Drawing.Size(325, 515)
    Me.Name = "frmSelectARParameters"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Select Parameters"
    CType(Me.chkClientAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkClientAll, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.clbClients, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnUncheckAllClient, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnCheckAllClient, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnlGroups, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlGroups.ResumeLayout(False)
    CType(Me.clbGroups, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnlUnitAccounts, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlUnitAccounts.ResumeLayout(False)
    Me.pnlUnitAccounts.PerformLayout()
    CType(Me.cboAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboAccount, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboGroups.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboGroups, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblClients As System.Windows.Forms.Label
  Friend WithEvents chkClientAll As ControlsLib.TGCheckBox
  Friend WithEvents clbClients As ControlsLib.TGCheckedListBox
  Friend WithEvents btnUncheckAllClient As ControlsLib.DJButton
  Friend WithEvents btnCheckAllClient As ControlsLib.DJButton
  Friend WithEvents rdoAll As ControlsLib.BMRadioButton
  Friend WithEvents rdoGroups As ControlsLib.BMRadioButton
  Friend WithEvents rdoUnitAccounts As ControlsLib.BMRadioButton
  Friend WithEvents lblSecondary As System.Windows.Forms.Label
  Friend WithEvents btnSave As ControlsLib.DJButton
  Friend WithEvents btnCancel As ControlsLib.DJButton
  Friend WithEvents pnlGroups As DevExpress.XtraEditors.PanelControl
  Friend WithEvents clbGroups As ControlsLib.TGCheckedListBox
  Friend WithEvents pnlUnitAccounts As DevExpress.XtraEditors.PanelControl
  Friend WithEvents cboGroups As ControlsLib.BMComboBox
  Friend WithEvents lblGroup As System.Windows.Forms.Label
  Friend WithEvents cboAccount As ControlsLib.BMComboBox
  Friend WithEvents lblUnitAccount As System.Windows.Forms.Label
End Class
