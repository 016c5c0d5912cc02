<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportLockboxFile
    Inherits DevExpress.XtraEditors.XtraForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportLockboxFile))
        Me.txtFilepath = New DevExpress.XtraEditors.TextEdit()
        Me.btnBrowse = New DevExpress.XtraEditors.SimpleButton()
        Me.chkPreview = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUsePriorAccountNumbers = New DevExpress.XtraEditors.CheckEdit()
        Me.dtPostingDate = New DevExpress.XtraEditors.DateEdit()
        Me.chkUseTodayAsPostingDate = New DevExpress.XtraEditors.CheckEdit()
        Me.btnContinue = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.txtDescription = New DevExpress.XtraEditors.TextEdit()
        Me.lblDescription = New DevExpress.XtraEditors.LabelControl()
        Me.chkRunApAfterPosting = New DevExpress.XtraEditors.CheckEdit()
        Me.lblFilepath = New DevExpress.XtraEditors.LabelControl()
        Me.pbPriorAccountConfigInfo = New System.Windows.Forms.PictureBox()
        Me.pbDescriptionConfigInfo = New System.Windows.Forms.PictureBox()
        CType(Me.txtFilepath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPreview.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUsePriorAccountNumbers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseTodayAsPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRunApAfterPosting.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPriorAccountConfigInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDescriptionConfigInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtFilepath
        '
        Me.txtFilepath.Location = New System.Drawing.Point(12, 36)
        Me.txtFilepath.Name = "txtFilepath"
        Me.txtFilepath.Size = New System.Drawing.Size(389, 20)
        Me.txtFilepath.TabIndex = 0
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(407, 34)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(75, 23)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "B&rowse"
        '
        'chkPreview
        '
        Me.chkPreview.Location = New System.Drawing.Point(12, 147)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Properties.Caption = "Show Preview Before Import"
        Me.chkPreview.Size = New System.Drawing.Size(172, 19)
        Me.chkPreview.TabIndex = 2
        '
        'chkUsePriorAccountNumbers
        '
        Me.chkUsePriorAccountNumbers.Location = New System.Drawing.Point(12, 172)
        Me.chkUsePriorAccountNumbers.Name = "chkUsePriorAccountNumbers"
        Me.chkUsePriorAccountNumbers.Properties.Caption = "Allow prior account numbers to be used for matching"
        Me.chkUsePriorAccountNumbers.Size = New System.Drawing.Size(308, 19)
        Me.chkUsePriorAccountNumbers.TabIndex = 3
        Me.chkUsePriorAccountNumbers.ToolTip = "Whether to use prior account numbers can onle be changed in the Master Bank Setup"
        '
        'dtPostingDate
        '
        Me.dtPostingDate.EditValue = Nothing
        Me.dtPostingDate.Location = New System.Drawing.Point(301, 122)
        Me.dtPostingDate.Name = "dtPostingDate"
        Me.dtPostingDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtPostingDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtPostingDate.Size = New System.Drawing.Size(95, 20)
        Me.dtPostingDate.TabIndex = 4
        '
        'chkUseTodayAsPostingDate
        '
        Me.chkUseTodayAsPostingDate.Location = New System.Drawing.Point(12, 122)
        Me.chkUseTodayAsPostingDate.Name = "chkUseTodayAsPostingDate"
        Me.chkUseTodayAsPostingDate.Properties.Caption = "Specify Posting Date for Transactions"
        Me.chkUseTodayAsPostingDate.Size = New System.Drawing.Size(263, 19)
        Me.chkUseTodayAsPostingDate.TabIndex = 5
        '
        'btnContinue
        '
        Me.btnContinue.Location = New System.Drawing.Point(327, 234)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(75, 23)
        Me.btnContinue.TabIndex = 6
        Me.btnContinue.Text = "Continue"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(408, 233)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(12, 86)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(384, 20)
        Me.txtDescription.TabIndex = 8
        Me.txtDescription.ToolTip = "The description can only be changed in the Master Bank Setup"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(12, 67)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(206, 13)
        Me.lblDescription.TabIndex = 9
        Me.lblDescription.Text = "Enter description for the lockbox payments"
        '
        'chkRunApAfterPosting
        '
        Me.chkRunApAfterPosting.Location = New System.Drawing.Point(12, 197)
        Me.chkRunApAfterPosting.Name = "chkRunApAfterPosting"
        Me.chkRunApAfterPosting.Properties.Caption = "Run Application of Payments After Posting"
        Me.chkRunApAfterPosting.Size = New System.Drawing.Size(233, 19)
        Me.chkRunApAfterPosting.TabIndex = 10
        '
        'lblFilepath
        '
        Me.lblFilepath.Location = New System.Drawing.Point(12, 17)
        Me.lblFilepath.Name = "lblFilepath"
        Me.lblFilepath.Size = New System.Drawing.Size(247, 13)
        Me.lblFilepath.TabIndex = 11
        Me.lblFilepath.Text = "The following file will be used for the import process"
        '
        'pbPriorAccountConfigInfo
        '
        Me.pbPriorAccountConfigInfo.Image = My.Resources.Resources.help
        Me.pbPriorAccountConfigInfo.Location = New System.Drawing.Point(301, 175)
        Me.pbPriorAccountConfigInfo.Name = "pbPriorAccountConfigInfo"
        Me.pbPriorAccountConfigInfo.Size = New System.Drawing.Size(18, 21)
        Me.pbPriorAccountConfigInfo.TabIndex = 13
        Me.pbPriorAccountConfigInfo.TabStop = False
        Me.pbPriorAccountConfigInfo.Visible = False
        '
        'pbDescriptionConfigInfo
        '
        Me.pbDescriptionConfigInfo.Image = My.Resources.Resources.help
        Me.pbDescriptionConfigInfo.Location = New System.Drawing.Point(408, 85)
        Me.pbDescriptionConfigInfo.Name = "pbDescriptionConfigInfo"
        Me.pbDescriptionConfigInfo.Size = New System.Drawing.Size(18, 21)
        Me.pbDescriptionConfigInfo.TabIndex = 14
        Me.pbDescriptionConfigInfo.TabStop = False
        Me.pbDescriptionConfigInfo.Visible = False
        '
        'frmImportLockboxFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(495, 268)
        Me.Controls.Add(Me.pbDescriptionConfigInfo)
        Me.Controls.Add(Me.pbPriorAccountConfigInfo)
        Me.Controls.Add(Me.lblFilepath)
        Me.Controls.Add(Me.chkUseTodayAsPostingDate)
        Me.Controls.Add(Me.chkUsePriorAccountNumbers)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.chkRunApAfterPosting)
        Me.Controls.Add(Me.dtPostingDate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.chkPreview)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtFilepath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportLockboxFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Lockbox File"
        CType(Me.txtFilepath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPreview.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUsePriorAccountNumbers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseTodayAsPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRunApAfterPosting.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPriorAccountConfigInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDescriptionConfigInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtFilepath As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnBrowse As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkPreview As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUsePriorAccountNumbers As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents dtPostingDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents chkUseTodayAsPostingDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnContinue As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtDescription As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDescription As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkRunApAfterPosting As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblFilepath As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pbPriorAccountConfigInfo As PictureBox
    Friend WithEvents pbDescriptionConfigInfo As PictureBox
End Class
