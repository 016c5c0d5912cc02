<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutputLedgers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutputLedgers))
        Me.cmbClientName = New ControlsLib.BMComboBox()
        Me.cmbClientCode = New ControlsLib.BMComboBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnFinish = New ControlsLib.DJButton()
        Me.chkCurrent = New ControlsLib.TGCheckBox()
        Me.rdoAllOwners = New System.Windows.Forms.RadioButton()
        Me.rdoCurrentBalances = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkPrior = New ControlsLib.TGCheckBox()
        Me.rdoPriorBalances = New System.Windows.Forms.RadioButton()
        Me.rdoPriorAll = New System.Windows.Forms.RadioButton()
        Me.dtpFrom = New ControlsLib.BMDatePicker()
        Me.dtpTo = New ControlsLib.BMDatePicker()
        Me.rdoHistoryRange = New System.Windows.Forms.RadioButton()
        Me.rdoAllHistory = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbAccountFrom = New ControlsLib.BMComboBox()
        Me.cmbAccountTo = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkCombine = New ControlsLib.TGCheckBox()
        Me.chkHasActivity = New ControlsLib.TGCheckBox()
        Me.chkIncludePostingCode = New ControlsLib.TGCheckBox()
        Me.clbTaccts = New ControlsLib.TGCheckedListBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkSpecify = New ControlsLib.TGCheckBox()
        Me.btnSelectAccounts = New ControlsLib.DJButton()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbClientName
        '
        Me.cmbClientName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClientName.FormattingEnabled = True
        Me.cmbClientName.Location = New System.Drawing.Point(15, 21)
        Me.cmbClientName.Name = "cmbClientName"
        Me.cmbClientName.Size = New System.Drawing.Size(324, 21)
        Me.cmbClientName.TabIndex = 0
        '
        'cmbClientCode
        '
        Me.cmbClientCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClientCode.FormattingEnabled = True
        Me.cmbClientCode.Location = New System.Drawing.Point(345, 21)
        Me.cmbClientCode.Name = "cmbClientCode"
        Me.cmbClientCode.Size = New System.Drawing.Size(98, 21)
        Me.cmbClientCode.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(369, 524)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "DoubleRightArrowHS.png")
        '
        'btnFinish
        '
        Me.btnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFinish.BackColor = System.Drawing.SystemColors.Control
        Me.btnFinish.ImageIndex = 1
        Me.btnFinish.ImageList = Me.ImageList1
        Me.btnFinish.Location = New System.Drawing.Point(269, 524)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(94, 27)
        Me.btnFinish.TabIndex = 15
        Me.btnFinish.Text = "Generate"
        Me.btnFinish.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnFinish.UseVisualStyleBackColor = False
        '
        'chkCurrent
        '
        Me.chkCurrent.AutoSize = True
        Me.chkCurrent.Checked = True
        Me.chkCurrent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCurrent.Location = New System.Drawing.Point(3, 3)
        Me.chkCurrent.Name = "chkCurrent"
        Me.chkCurrent.Size = New System.Drawing.Size(108, 17)
        Me.chkCurrent.TabIndex = 4
        Me.chkCurrent.Text = "Current Owners"
        Me.chkCurrent.UseVisualStyleBackColor = False
        '
        'rdoAllOwners
        '
        Me.rdoAllOwners.AutoSize = True
        Me.rdoAllOwners.Checked = True
        Me.rdoAllOwners.Location = New System.Drawing.Point(23, 26)
        Me.rdoAllOwners.Name = "rdoAllOwners"
        Me.rdoAllOwners.Size = New System.Drawing.Size(38, 17)
        Me.rdoAllOwners.TabIndex = 5
        Me.rdoAllOwners.TabStop = True
        Me.rdoAllOwners.Text = "All"
        Me.rdoAllOwners.UseVisualStyleBackColor = False
        '
        'rdoCurrentBalances
        '
        Me.rdoCurrentBalances.AutoSize = True
        Me.rdoCurrentBalances.Location = New System.Drawing.Point(65, 26)
        Me.rdoCurrentBalances.Name = "rdoCurrentBalances"
        Me.rdoCurrentBalances.Size = New System.Drawing.Size(172, 17)
        Me.rdoCurrentBalances.TabIndex = 6
        Me.rdoCurrentBalances.Text = "Only accounts with balances"
        Me.rdoCurrentBalances.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkCurrent)
        Me.Panel1.Controls.Add(Me.rdoCurrentBalances)
        Me.Panel1.Controls.Add(Me.rdoAllOwners)
        Me.Panel1.Location = New System.Drawing.Point(12, 265)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(263, 49)
        Me.Panel1.TabIndex = 77
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.chkPrior)
        Me.Panel2.Controls.Add(Me.rdoPriorBalances)
        Me.Panel2.Controls.Add(Me.rdoPriorAll)
        Me.Panel2.Location = New System.Drawing.Point(12, 318)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(263, 49)
        Me.Panel2.TabIndex = 78
        '
        'chkPrior
        '
        Me.chkPrior.AutoSize = True
        Me.chkPrior.Location = New System.Drawing.Point(3, 3)
        Me.chkPrior.Name = "chkPrior"
        Me.chkPrior.Size = New System.Drawing.Size(93, 17)
        Me.chkPrior.TabIndex = 7
        Me.chkPrior.Text = "Prior Owners"
        Me.chkPrior.UseVisualStyleBackColor = False
        '
        'rdoPriorBalances
        '
        Me.rdoPriorBalances.AutoSize = True
        Me.rdoPriorBalances.Enabled = False
        Me.rdoPriorBalances.Location = New System.Drawing.Point(65, 26)
        Me.rdoPriorBalances.Name = "rdoPriorBalances"
        Me.rdoPriorBalances.Size = New System.Drawing.Size(172, 17)
        Me.rdoPriorBalances.TabIndex = 9
        Me.rdoPriorBalances.Text = "Only accounts with balances"
        Me.rdoPriorBalances.UseVisualStyleBackColor = False
        '
        'rdoPriorAll
        '
        Me.rdoPriorAll.AutoSize = True
        Me.rdoPriorAll.Checked = True
        Me.rdoPriorAll.Enabled = False
        Me.rdoPriorAll.Location = New System.Drawing.Point(23, 26)
        Me.rdoPriorAll.Name = "rdoPriorAll"
        Me.rdoPriorAll.Size = New System.Drawing.Size(38, 17)
        Me.rdoPriorAll.TabIndex = 8
        Me.rdoPriorAll.TabStop = True
        Me.rdoPriorAll.Text = "All"
        Me.rdoPriorAll.UseVisualStyleBackColor = False
        '
        'dtpFrom
        '
        Me.dtpFrom.Enabled = False
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFrom.Location = New System.Drawing.Point(67, 426)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(114, 20)
        Me.dtpFrom.TabIndex = 12
        '
        'dtpTo
        '
        Me.dtpTo.Enabled = False
        Me.dtpTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTo.Location = New System.Drawing.Point(68, 452)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(114, 20)
        Me.dtpTo.TabIndex = 13
        '
        'rdoHistoryRange
        '
        Me.rdoHistoryRange.AutoSize = True
        Me.rdoHistoryRange.BackColor = System.Drawing.Color.Transparent
        Me.rdoHistoryRange.Location = New System.Drawing.Point(113, 403)
        Me.rdoHistoryRange.Name = "rdoHistoryRange"
        Me.rdoHistoryRange.Size = New System.Drawing.Size(175, 17)
        Me.rdoHistoryRange.TabIndex = 11
        Me.rdoHistoryRange.Text = "History within selected range"
        Me.rdoHistoryRange.UseVisualStyleBackColor = False
        '
        'rdoAllHistory
        '
        Me.rdoAllHistory.AutoSize = True
        Me.rdoAllHistory.BackColor = System.Drawing.Color.Transparent
        Me.rdoAllHistory.Checked = True
        Me.rdoAllHistory.Location = New System.Drawing.Point(26, 403)
        Me.rdoAllHistory.Name = "rdoAllHistory"
        Me.rdoAllHistory.Size = New System.Drawing.Size(77, 17)
        Me.rdoAllHistory.TabIndex = 10
        Me.rdoAllHistory.TabStop = True
        Me.rdoAllHistory.Text = "All History"
        Me.rdoAllHistory.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(29, 457)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 13)
        Me.Label1.TabIndex = 82
        Me.Label1.Text = "To:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(28, 431)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 13)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "From:"
        '
        'cmbAccountFrom
        '
        Me.cmbAccountFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAccountFrom.FormattingEnabled = True
        Me.cmbAccountFrom.Location = New System.Drawing.Point(77, 119)
        Me.cmbAccountFrom.Name = "cmbAccountFrom"
        Me.cmbAccountFrom.Size = New System.Drawing.Size(136, 21)
        Me.cmbAccountFrom.TabIndex = 2
        '
        'cmbAccountTo
        '
        Me.cmbAccountTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAccountTo.FormattingEnabled = True
        Me.cmbAccountTo.Location = New System.Drawing.Point(251, 119)
        Me.cmbAccountTo.Name = "cmbAccountTo"
        Me.cmbAccountTo.Size = New System.Drawing.Size(136, 21)
        Me.cmbAccountTo.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 86
        Me.Label3.Text = "Client Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(342, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 87
        Me.Label4.Text = "Client Code"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(13, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(129, 13)
        Me.Label5.TabIndex = 88
        Me.Label5.Text = "Account Number Range"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(41, 123)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 89
        Me.Label6.Text = "From:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(224, 124)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(22, 13)
        Me.Label7.TabIndex = 90
        Me.Label7.Text = "To:"
        '
        'chkCombine
        '
        Me.chkCombine.AutoSize = True
        Me.chkCombine.BackColor = System.Drawing.Color.Transparent
        Me.chkCombine.Location = New System.Drawing.Point(15, 489)
        Me.chkCombine.Name = "chkCombine"
        Me.chkCombine.Size = New System.Drawing.Size(288, 17)
        Me.chkCombine.TabIndex = 14
        Me.chkCombine.Text = "Combine transaction accounts into a single ledger."
        Me.chkCombine.UseVisualStyleBackColor = False
        '
        'chkHasActivity
        '
        Me.chkHasActivity.AutoSize = True
        Me.chkHasActivity.BackColor = System.Drawing.Color.Transparent
        Me.chkHasActivity.Location = New System.Drawing.Point(15, 373)
        Me.chkHasActivity.Name = "chkHasActivity"
        Me.chkHasActivity.Size = New System.Drawing.Size(276, 17)
        Me.chkHasActivity.TabIndex = 91
        Me.chkHasActivity.Text = "Include accounts with activity and $0.00 balance."
        Me.chkHasActivity.UseVisualStyleBackColor = False
        '
        'chkIncludePostingCode
        '
        Me.chkIncludePostingCode.AutoSize = True
        Me.chkIncludePostingCode.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePostingCode.Location = New System.Drawing.Point(15, 512)
        Me.chkIncludePostingCode.Name = "chkIncludePostingCode"
        Me.chkIncludePostingCode.Size = New System.Drawing.Size(141, 17)
        Me.chkIncludePostingCode.TabIndex = 92
        Me.chkIncludePostingCode.Text = "Include Posting Codes"
        Me.chkIncludePostingCode.UseVisualStyleBackColor = False
        '
        'clbTaccts
        '
        Me.clbTaccts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbTaccts.CheckOnClick = True
        Me.clbTaccts.FormattingEnabled = True
        Me.clbTaccts.Location = New System.Drawing.Point(15, 167)
        Me.clbTaccts.Name = "clbTaccts"
        Me.clbTaccts.Size = New System.Drawing.Size(427, 89)
        Me.clbTaccts.TabIndex = 93
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(12, 151)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(167, 13)
        Me.Label8.TabIndex = 94
        Me.Label8.Text = "Included Transaction Accounts:"
        '
        'chkSpecify
        '
        Me.chkSpecify.AutoSize = True
        Me.chkSpecify.BackColor = System.Drawing.Color.Transparent
        Me.chkSpecify.Location = New System.Drawing.Point(15, 49)
        Me.chkSpecify.Name = "chkSpecify"
        Me.chkSpecify.Size = New System.Drawing.Size(167, 17)
        Me.chkSpecify.TabIndex = 95
        Me.chkSpecify.Text = "Specify Accounts to Include"
        Me.chkSpecify.UseVisualStyleBackColor = False
        '
        'btnSelectAccounts
        '
        Me.btnSelectAccounts.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectAccounts.Enabled = False
        Me.btnSelectAccounts.ImageIndex = 1
        Me.btnSelectAccounts.Location = New System.Drawing.Point(35, 69)
        Me.btnSelectAccounts.Name = "btnSelectAccounts"
        Me.btnSelectAccounts.Size = New System.Drawing.Size(169, 27)
        Me.btnSelectAccounts.TabIndex = 96
        Me.btnSelectAccounts.Text = "Select Accounts"
        Me.btnSelectAccounts.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnSelectAccounts.UseVisualStyleBackColor = False
        '
        'frmOutputLedgers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(455, 563)
        Me.Controls.Add(Me.btnSelectAccounts)
        Me.Controls.Add(Me.chkSpecify)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.clbTaccts)
        Me.Controls.Add(Me.chkIncludePostingCode)
        Me.Controls.Add(Me.chkHasActivity)
        Me.Controls.Add(Me.chkCombine)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbAccountTo)
        Me.Controls.Add(Me.cmbAccountFrom)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rdoHistoryRange)
        Me.Controls.Add(Me.rdoAllHistory)
        Me.Controls.Add(Me.dtpTo)
        Me.Controls.Add(Me.dtpFrom)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.cmbClientCode)
        Me.Controls.Add(Me.cmbClientName)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOutputLedgers"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ledger Output Options"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbClientName As ControlsLib.BMComboBox
    Friend WithEvents cmbClientCode As ControlsLib.BMComboBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnFinish As ControlsLib.DJButton
    Friend WithEvents chkCurrent As ControlsLib.TGCheckBox
    Friend WithEvents rdoAllOwners As RadioButton
    Friend WithEvents rdoCurrentBalances As RadioButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents chkPrior As ControlsLib.TGCheckBox
    Friend WithEvents rdoPriorBalances As RadioButton
    Friend WithEvents rdoPriorAll As RadioButton
    Friend WithEvents dtpFrom As ControlsLib.BMDatePicker
    Friend WithEvents dtpTo As ControlsLib.BMDatePicker
    Friend WithEvents rdoHistoryRange As RadioButton
    Friend WithEvents rdoAllHistory As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbAccountFrom As ControlsLib.BMComboBox
    Friend WithEvents cmbAccountTo As ControlsLib.BMComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents chkCombine As ControlsLib.TGCheckBox
    Friend WithEvents chkHasActivity As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludePostingCode As ControlsLib.TGCheckBox
    Friend WithEvents clbTaccts As ControlsLib.TGCheckedListBox
    Friend WithEvents Label8 As Label
    Friend WithEvents chkSpecify As ControlsLib.TGCheckBox
    Friend WithEvents btnSelectAccounts As ControlsLib.DJButton
End Class
