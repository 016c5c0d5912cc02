<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQUAVENOLockboxOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQUAVENOLockboxOptions))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRunByLabel = New System.Windows.Forms.Label()
        Me.lblRunBy = New System.Windows.Forms.Label()
        Me.lblLastRun = New System.Windows.Forms.Label()
        Me.chkRunAutoApplications = New ControlsLib.TGCheckBox()
        Me.dtpChosenPostDate = New ControlsLib.BMDatePicker()
        Me.chkChoosePostDate = New ControlsLib.TGCheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.DJTextBox()
        Me.chkAllowPriorAccountNums = New ControlsLib.TGCheckBox()
        Me.chkShowPreview = New ControlsLib.TGCheckBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnContinue = New ControlsLib.DJButton()
        Me.btnClear = New ControlsLib.DJButton()
        Me.pnlCutoff = New System.Windows.Forms.Panel()
        Me.dpCutoff = New ControlsLib.BMDatePicker()
        Me.chkSetCutoffDate = New ControlsLib.TGCheckBox()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCutoff.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Last Run:"
        '
        'lblRunByLabel
        '
        Me.lblRunByLabel.AutoSize = True
        Me.lblRunByLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblRunByLabel.Location = New System.Drawing.Point(8, 27)
        Me.lblRunByLabel.Name = "lblRunByLabel"
        Me.lblRunByLabel.Size = New System.Drawing.Size(46, 13)
        Me.lblRunByLabel.TabIndex = 1
        Me.lblRunByLabel.Text = "Run by:"
        '
        'lblRunBy
        '
        Me.lblRunBy.AutoSize = True
        Me.lblRunBy.BackColor = System.Drawing.Color.Transparent
        Me.lblRunBy.Location = New System.Drawing.Point(68, 27)
        Me.lblRunBy.Name = "lblRunBy"
        Me.lblRunBy.Size = New System.Drawing.Size(53, 13)
        Me.lblRunBy.TabIndex = 3
        Me.lblRunBy.Text = "lblRunBy"
        '
        'lblLastRun
        '
        Me.lblLastRun.AutoSize = True
        Me.lblLastRun.BackColor = System.Drawing.Color.Transparent
        Me.lblLastRun.Location = New System.Drawing.Point(68, 8)
        Me.lblLastRun.Name = "lblLastRun"
        Me.lblLastRun.Size = New System.Drawing.Size(61, 13)
        Me.lblLastRun.TabIndex = 2
        Me.lblLastRun.Text = "lblLastRun"
        '
        'chkRunAutoApplications
        '
        Me.chkRunAutoApplications.AutoSize = True
        Me.chkRunAutoApplications.BackColor = System.Drawing.Color.Transparent
        Me.chkRunAutoApplications.Location = New System.Drawing.Point(9, 186)
        Me.chkRunAutoApplications.Name = "chkRunAutoApplications"
        Me.chkRunAutoApplications.Size = New System.Drawing.Size(244, 17)
        Me.chkRunAutoApplications.TabIndex = 20
        Me.chkRunAutoApplications.Text = "Run Application of Payments After Posting"
        Me.chkRunAutoApplications.UseVisualStyleBackColor = False
        '
        'dtpChosenPostDate
        '
        Me.dtpChosenPostDate.Enabled = False
        Me.dtpChosenPostDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpChosenPostDate.Location = New System.Drawing.Point(231, 107)
        Me.dtpChosenPostDate.Name = "dtpChosenPostDate"
        Me.dtpChosenPostDate.Size = New System.Drawing.Size(106, 20)
        Me.dtpChosenPostDate.TabIndex = 16
        '
        'chkChoosePostDate
        '
        Me.chkChoosePostDate.AutoSize = True
        Me.chkChoosePostDate.BackColor = System.Drawing.Color.Transparent
        Me.chkChoosePostDate.Location = New System.Drawing.Point(9, 109)
        Me.chkChoosePostDate.Name = "chkChoosePostDate"
        Me.chkChoosePostDate.Size = New System.Drawing.Size(216, 17)
        Me.chkChoosePostDate.TabIndex = 15
        Me.chkChoosePostDate.Text = "Specify Posting Date for Transactions"
        Me.chkChoosePostDate.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(353, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Enter description for lockbox payments (leave blank to use default)."
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(9, 73)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(412, 20)
        Me.txtDescription.TabIndex = 14
        '
        'chkAllowPriorAccountNums
        '
        Me.chkAllowPriorAccountNums.AutoSize = True
        Me.chkAllowPriorAccountNums.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowPriorAccountNums.Checked = True
        Me.chkAllowPriorAccountNums.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllowPriorAccountNums.Location = New System.Drawing.Point(9, 161)
        Me.chkAllowPriorAccountNums.Name = "chkAllowPriorAccountNums"
        Me.chkAllowPriorAccountNums.Size = New System.Drawing.Size(346, 17)
        Me.chkAllowPriorAccountNums.TabIndex = 18
        Me.chkAllowPriorAccountNums.Text = "Allow Prior Account numbers to be used for account matching"
        Me.chkAllowPriorAccountNums.UseVisualStyleBackColor = False
        '
        'chkShowPreview
        '
        Me.chkShowPreview.AutoSize = True
        Me.chkShowPreview.BackColor = System.Drawing.Color.Transparent
        Me.chkShowPreview.Checked = True
        Me.chkShowPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPreview.Location = New System.Drawing.Point(9, 135)
        Me.chkShowPreview.Name = "chkShowPreview"
        Me.chkShowPreview.Size = New System.Drawing.Size(212, 17)
        Me.chkShowPreview.TabIndex = 17
        Me.chkShowPreview.Text = "Show preview of data before import"
        Me.chkShowPreview.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.Transparent
        Me.btnCancel.Image = My.Resources.Resources.delete
        Me.btnCancel.ImageAlignment = CType(32, DevExpress.Utils.HorzAlignment)
        Me.btnCancel.Location = New System.Drawing.Point(341, 233)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.BackColor = System.Drawing.Color.Transparent
        Me.btnContinue.Image = My.Resources.Resources.accept
        Me.btnContinue.ImageAlignment = CType(32, DevExpress.Utils.HorzAlignment)
        Me.btnContinue.Location = New System.Drawing.Point(255, 233)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(80, 24)
        Me.btnContinue.TabIndex = 22
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.Transparent
        Me.btnClear.Font = New System.Drawing.Font("Segoe UI", 6.0!)
        Me.btnClear.ImageAlignment = CType(32, DevExpress.Utils.HorzAlignment)
        Me.btnClear.Location = New System.Drawing.Point(147, 8)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(38, 14)
        Me.btnClear.TabIndex = 23
        Me.btnClear.Text = "CLEAR"
        Me.btnClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'pnlCutoff
        '
        Me.pnlCutoff.BackColor = System.Drawing.Color.Transparent
        Me.pnlCutoff.Controls.Add(Me.dpCutoff)
        Me.pnlCutoff.Controls.Add(Me.chkSetCutoffDate)
        Me.pnlCutoff.Location = New System.Drawing.Point(9, 25)
        Me.pnlCutoff.Name = "pnlCutoff"
        Me.pnlCutoff.Size = New System.Drawing.Size(236, 26)
        Me.pnlCutoff.TabIndex = 24
        Me.pnlCutoff.Visible = False
        '
        'dpCutoff
        '
        Me.dpCutoff.Enabled = False
        Me.dpCutoff.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpCutoff.Location = New System.Drawing.Point(105, 0)
        Me.dpCutoff.Name = "dpCutoff"
        Me.dpCutoff.Size = New System.Drawing.Size(106, 20)
        Me.dpCutoff.TabIndex = 26
        '
        'chkSetCutoffDate
        '
        Me.chkSetCutoffDate.AutoSize = True
        Me.chkSetCutoffDate.Location = New System.Drawing.Point(0, 2)
        Me.chkSetCutoffDate.Name = "chkSetCutoffDate"
        Me.chkSetCutoffDate.Size = New System.Drawing.Size(102, 17)
        Me.chkSetCutoffDate.TabIndex = 25
        Me.chkSetCutoffDate.Text = "Set cutoff date"
        Me.chkSetCutoffDate.UseVisualStyleBackColor = False
        '
        'frmQUAVENOLockboxOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(431, 266)
        Me.Controls.Add(Me.pnlCutoff)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkRunAutoApplications)
        Me.Controls.Add(Me.dtpChosenPostDate)
        Me.Controls.Add(Me.chkChoosePostDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.chkAllowPriorAccountNums)
        Me.Controls.Add(Me.chkShowPreview)
        Me.Controls.Add(Me.lblRunBy)
        Me.Controls.Add(Me.lblLastRun)
        Me.Controls.Add(Me.lblRunByLabel)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmQUAVENOLockboxOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Columbia Bank DataVault Lockbox Options"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCutoff.ResumeLayout(False)
        Me.pnlCutoff.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRunByLabel As System.Windows.Forms.Label
    Friend WithEvents lblRunBy As System.Windows.Forms.Label
    Friend WithEvents lblLastRun As System.Windows.Forms.Label
    Friend WithEvents chkRunAutoApplications As ControlsLib.TGCheckBox
    Friend WithEvents dtpChosenPostDate As ControlsLib.BMDatePicker
    Friend WithEvents chkChoosePostDate As ControlsLib.TGCheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As ControlsLib.DJTextBox
    Friend WithEvents chkAllowPriorAccountNums As ControlsLib.TGCheckBox
    Friend WithEvents chkShowPreview As ControlsLib.TGCheckBox
    Friend WithEvents btnContinue As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnClear As ControlsLib.DJButton
    Friend WithEvents pnlCutoff As Panel
    Friend WithEvents dpCutoff As ControlsLib.BMDatePicker
    Friend WithEvents chkSetCutoffDate As ControlsLib.TGCheckBox
End Class
