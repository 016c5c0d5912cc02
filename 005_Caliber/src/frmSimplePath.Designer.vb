<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSimplePath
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSimplePath))
        Me.btnBrowse = New ControlsLib.DJButton()
        Me.txtExcelPath = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnContinue = New ControlsLib.DJButton()
        Me.chkShowPreview = New ControlsLib.TGCheckBox()
        Me.chkAllowPriorAccountNums = New ControlsLib.TGCheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.DJTextBox()
        Me.chkChoosePostDate = New ControlsLib.TGCheckBox()
        Me.dtpChosenPostDate = New ControlsLib.BMDatePicker()
        Me.chkRunAutoApplications = New ControlsLib.TGCheckBox()
        Me.SuspendLayout()
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Location = New System.Drawing.Point(459, 27)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 20)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'txtExcelPath
        '
        Me.txtExcelPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtExcelPath.Location = New System.Drawing.Point(12, 28)
        Me.txtExcelPath.Name = "txtExcelPath"
        Me.txtExcelPath.Size = New System.Drawing.Size(441, 20)
        Me.txtExcelPath.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(11, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(282, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "The following file will be used for the import process."
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(420, 194)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.Location = New System.Drawing.Point(343, 194)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(71, 23)
        Me.btnContinue.TabIndex = 7
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'chkShowPreview
        '
        Me.chkShowPreview.AutoSize = True
        Me.chkShowPreview.BackColor = System.Drawing.Color.Transparent
        Me.chkShowPreview.Location = New System.Drawing.Point(12, 133)
        Me.chkShowPreview.Name = "chkShowPreview"
        Me.chkShowPreview.Size = New System.Drawing.Size(215, 17)
        Me.chkShowPreview.TabIndex = 5
        Me.chkShowPreview.Text = "Show preview of data before import."
        Me.chkShowPreview.UseVisualStyleBackColor = False
        '
        'chkAllowPriorAccountNums
        '
        Me.chkAllowPriorAccountNums.AutoSize = True
        Me.chkAllowPriorAccountNums.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowPriorAccountNums.Checked = True
        Me.chkAllowPriorAccountNums.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllowPriorAccountNums.Location = New System.Drawing.Point(12, 159)
        Me.chkAllowPriorAccountNums.Name = "chkAllowPriorAccountNums"
        Me.chkAllowPriorAccountNums.Size = New System.Drawing.Size(349, 17)
        Me.chkAllowPriorAccountNums.TabIndex = 6
        Me.chkAllowPriorAccountNums.Text = "Allow Prior Account numbers to be used for account matching."
        Me.chkAllowPriorAccountNums.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(11, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(353, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Enter description for lockbox payments (leave blank to use default)."
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(12, 71)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(441, 20)
        Me.txtDescription.TabIndex = 2
        '
        'chkChoosePostDate
        '
        Me.chkChoosePostDate.AutoSize = True
        Me.chkChoosePostDate.BackColor = System.Drawing.Color.Transparent
        Me.chkChoosePostDate.Location = New System.Drawing.Point(12, 107)
        Me.chkChoosePostDate.Name = "chkChoosePostDate"
        Me.chkChoosePostDate.Size = New System.Drawing.Size(216, 17)
        Me.chkChoosePostDate.TabIndex = 3
        Me.chkChoosePostDate.Text = "Specify Posting Date for Transactions"
        Me.chkChoosePostDate.UseVisualStyleBackColor = False
        '
        'dtpChosenPostDate
        '
        Me.dtpChosenPostDate.Enabled = False
        Me.dtpChosenPostDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpChosenPostDate.Location = New System.Drawing.Point(234, 107)
        Me.dtpChosenPostDate.Name = "dtpChosenPostDate"
        Me.dtpChosenPostDate.Size = New System.Drawing.Size(110, 20)
        Me.dtpChosenPostDate.TabIndex = 4
        '
        'chkRunAutoApplications
        '
        Me.chkRunAutoApplications.AutoSize = True
        Me.chkRunAutoApplications.BackColor = System.Drawing.Color.Transparent
        Me.chkRunAutoApplications.Location = New System.Drawing.Point(12, 184)
        Me.chkRunAutoApplications.Name = "chkRunAutoApplications"
        Me.chkRunAutoApplications.Size = New System.Drawing.Size(244, 17)
        Me.chkRunAutoApplications.TabIndex = 13
        Me.chkRunAutoApplications.Text = "Run Application of Payments After Posting"
        Me.chkRunAutoApplications.UseVisualStyleBackColor = False
        '
        'frmSimplePath
        '
        Me.AcceptButton = Me.btnContinue
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(495, 229)
        Me.Controls.Add(Me.chkRunAutoApplications)
        Me.Controls.Add(Me.dtpChosenPostDate)
        Me.Controls.Add(Me.chkChoosePostDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.chkAllowPriorAccountNums)
        Me.Controls.Add(Me.chkShowPreview)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtExcelPath)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSimplePath"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Confirm File Location"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnBrowse As ControlsLib.DJButton
    Friend WithEvents txtExcelPath As ControlsLib.DJTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnContinue As ControlsLib.DJButton
    Friend WithEvents chkShowPreview As ControlsLib.TGCheckBox
    Friend WithEvents chkAllowPriorAccountNums As ControlsLib.TGCheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As ControlsLib.DJTextBox
    Friend WithEvents chkChoosePostDate As ControlsLib.TGCheckBox
    Friend WithEvents dtpChosenPostDate As ControlsLib.BMDatePicker
    Friend WithEvents chkRunAutoApplications As ControlsLib.TGCheckBox
End Class
