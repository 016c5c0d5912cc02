<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendMessage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSendMessage))
        Dim OptionsSpelling1 As DevExpress.XtraSpellChecker.OptionsSpelling = New DevExpress.XtraSpellChecker.OptionsSpelling()
        Me.grpUsers = New DevExpress.XtraEditors.GroupControl()
        Me.ucRecipients = New Common_Objects.ucRecipientsTreeView()
        Me.btnToggleRoles = New System.Windows.Forms.ToolStripButton()
        Me.btnExpand = New System.Windows.Forms.ToolStripButton()
        Me.btnCollapse = New System.Windows.Forms.ToolStripButton()
        Me.grpMessage = New DevExpress.XtraEditors.GroupControl()
        Me.txtMessage = New DevExpress.XtraEditors.MemoEdit()
        Me.tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSend = New ControlsLib.DJButton()
        Me.btnSchedule = New ControlsLib.DJButton()
        Me.splitMain = New DevExpress.XtraEditors.SplitContainerControl()
        Me.pnl = New DevExpress.XtraEditors.PanelControl()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.spMain = New DevExpress.XtraSpellChecker.SpellChecker()
        CType(Me.grpUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUsers.SuspendLayout()
        CType(Me.grpMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMessage.SuspendLayout()
        CType(Me.txtMessage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.SuspendLayout()
        CType(Me.pnl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl.SuspendLayout()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpUsers
        '
        Me.grpUsers.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpUsers.Appearance.Options.UseBackColor = True
        Me.grpUsers.Controls.Add(Me.ucRecipients)
        Me.grpUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpUsers.Location = New System.Drawing.Point(0, 0)
        Me.grpUsers.Name = "grpUsers"
        Me.grpUsers.Size = New System.Drawing.Size(239, 394)
        Me.grpUsers.TabIndex = 1
        Me.grpUsers.Text = "Recipients"
        '
        'ucRecipients
        '
        Me.ucRecipients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucRecipients.Location = New System.Drawing.Point(2, 20)
        Me.ucRecipients.Name = "ucRecipients"
        Me.ucRecipients.Size = New System.Drawing.Size(235, 372)
        Me.ucRecipients.TabIndex = 0
        '
        'btnToggleRoles
        '
        Me.btnToggleRoles.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnToggleRoles.Image = CType(resources.GetObject("btnToggleRoles.Image"), System.Drawing.Image)
        Me.btnToggleRoles.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnToggleRoles.Name = "btnToggleRoles"
        Me.btnToggleRoles.Size = New System.Drawing.Size(23, 22)
        Me.btnToggleRoles.Text = "Hide Roles"
        '
        'btnExpand
        '
        Me.btnExpand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExpand.Image = CType(resources.GetObject("btnExpand.Image"), System.Drawing.Image)
        Me.btnExpand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.Size = New System.Drawing.Size(23, 22)
        Me.btnExpand.Text = "Expand All"
        '
        'btnCollapse
        '
        Me.btnCollapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCollapse.Image = CType(resources.GetObject("btnCollapse.Image"), System.Drawing.Image)
        Me.btnCollapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCollapse.Name = "btnCollapse"
        Me.btnCollapse.Size = New System.Drawing.Size(23, 22)
        Me.btnCollapse.Text = "Collapse All"
        '
        'grpMessage
        '
        Me.grpMessage.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.grpMessage.Appearance.Options.UseBackColor = True
        Me.grpMessage.Controls.Add(Me.txtMessage)
        Me.grpMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMessage.Location = New System.Drawing.Point(0, 0)
        Me.grpMessage.Name = "grpMessage"
        Me.grpMessage.Size = New System.Drawing.Size(387, 394)
        Me.grpMessage.TabIndex = 0
        Me.grpMessage.Text = "Message"
        '
        'txtMessage
        '
        Me.txtMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMessage.EditValue = ""
        Me.txtMessage.Location = New System.Drawing.Point(2, 20)
        Me.txtMessage.Name = "txtMessage"
        Me.spMain.SetShowSpellCheckMenu(Me.txtMessage, True)
        Me.txtMessage.Size = New System.Drawing.Size(383, 372)
        Me.spMain.SetSpellCheckerOptions(Me.txtMessage, OptionsSpelling1)
        Me.txtMessage.TabIndex = 0
        Me.tip.SetToolTip(Me.txtMessage, "Enter the text for your message here.")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.Options.UseTextOptions = True
        Me.btnCancel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(551, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.tip.SetToolTip(Me.btnCancel, "Cancel the message and close this window.")
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.Appearance.Options.UseTextOptions = True
        Me.btnSend.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnSend.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.Image = CType(resources.GetObject("btnSend.Image"), System.Drawing.Image)
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.ImageKey = ""
        Me.btnSend.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSend.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSend.Location = New System.Drawing.Point(470, 5)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(75, 27)
        Me.btnSend.TabIndex = 3
        Me.btnSend.Text = "Send"
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSend.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSend.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.tip.SetToolTip(Me.btnSend, "Send this message.")
        Me.btnSend.UseVisualStyleBackColor = False
        '
        'btnSchedule
        '
        Me.btnSchedule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSchedule.Appearance.Options.UseTextOptions = True
        Me.btnSchedule.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnSchedule.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSchedule.Image = CType(resources.GetObject("btnSchedule.Image"), System.Drawing.Image)
        Me.btnSchedule.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSchedule.ImageKey = ""
        Me.btnSchedule.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSchedule.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSchedule.Location = New System.Drawing.Point(211, 5)
        Me.btnSchedule.Name = "btnSchedule"
        Me.btnSchedule.Size = New System.Drawing.Size(137, 27)
        Me.btnSchedule.TabIndex = 2
        Me.btnSchedule.Text = " Schedule for Later"
        Me.btnSchedule.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSchedule.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSchedule.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.tip.SetToolTip(Me.btnSchedule, "Changing this value will delay the message you are" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sending until the date and time of" &
        " your choosing.")
        Me.btnSchedule.UseVisualStyleBackColor = False
        '
        'splitMain
        '
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.Location = New System.Drawing.Point(0, 0)
        Me.splitMain.Name = "splitMain"
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.Controls.Add(Me.grpUsers)
        Me.splitMain.Panel1.Text = "Panel1"
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.Controls.Add(Me.grpMessage)
        Me.splitMain.Panel2.Text = "Panel2"
        Me.splitMain.Size = New System.Drawing.Size(631, 394)
        Me.splitMain.SplitterPosition = 239
        Me.splitMain.TabIndex = 7
        Me.splitMain.Text = "SplitContainerControl1"
        '
        'pnl
        '
        Me.pnl.Controls.Add(Me.chkUncheckAll)
        Me.pnl.Controls.Add(Me.chkCheckAll)
        Me.pnl.Controls.Add(Me.btnCancel)
        Me.pnl.Controls.Add(Me.btnSend)
        Me.pnl.Controls.Add(Me.btnSchedule)
        Me.pnl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl.Location = New System.Drawing.Point(0, 394)
        Me.pnl.Name = "pnl"
        Me.pnl.Size = New System.Drawing.Size(631, 37)
        Me.pnl.TabIndex = 8
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(87, 6)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 15
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(12, 6)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Size = New System.Drawing.Size(69, 19)
        Me.chkCheckAll.TabIndex = 14
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'spMain
        '
        Me.spMain.CheckAsYouTypeOptions.CheckControlsInParentContainer = True
        Me.spMain.Culture = New System.Globalization.CultureInfo("en-US")
        Me.spMain.ParentContainer = Me.txtMessage
        Me.spMain.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
        Me.spMain.SpellingFormType = DevExpress.XtraSpellChecker.SpellingFormType.Word
        '
        'frmSendMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 431)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.pnl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSendMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Send Message"
        CType(Me.grpUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUsers.ResumeLayout(False)
        CType(Me.grpMessage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMessage.ResumeLayout(False)
        CType(Me.txtMessage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        CType(Me.pnl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl.ResumeLayout(False)
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnSend As ControlsLib.DJButton
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents grpUsers As DevExpress.XtraEditors.GroupControl
    Private WithEvents grpMessage As DevExpress.XtraEditors.GroupControl
    Private WithEvents txtMessage As DevExpress.XtraEditors.MemoEdit
    Private WithEvents btnSchedule As ControlsLib.DJButton
    Private WithEvents tip As System.Windows.Forms.ToolTip
    Private WithEvents btnToggleRoles As System.Windows.Forms.ToolStripButton
    Private WithEvents btnExpand As System.Windows.Forms.ToolStripButton
    Private WithEvents btnCollapse As System.Windows.Forms.ToolStripButton
    Private WithEvents ucRecipients As Common_Objects.ucRecipientsTreeView
    Private WithEvents splitMain As DevExpress.XtraEditors.SplitContainerControl
    Private WithEvents pnl As DevExpress.XtraEditors.PanelControl
    Private WithEvents spMain As DevExpress.XtraSpellChecker.SpellChecker
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
End Class
