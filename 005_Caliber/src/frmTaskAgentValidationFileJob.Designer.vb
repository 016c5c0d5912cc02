<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskAgentValidationFileJob
    Inherits frmTaskAgentFileTransferJob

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
        Me.lueBankProviders = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblBankProviders = New DevExpress.XtraEditors.LabelControl()
        Me.grpboxValidationFile = New System.Windows.Forms.GroupBox()
        Me.btnAdvancedSettings = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNamingConvention = New DevExpress.XtraEditors.SimpleButton()
        Me.lblFileTemplates = New DevExpress.XtraEditors.LabelControl()
        Me.lblNamingConvention = New DevExpress.XtraEditors.LabelControl()
        Me.lueFileTemplates = New DevExpress.XtraEditors.LookUpEdit()
        Me.lueBankTemplates = New DevExpress.XtraEditors.LookUpEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.lueDataExchangeType = New DevExpress.XtraEditors.LookUpEdit()
        CType(Me.lueBankProviders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpboxValidationFile.SuspendLayout()
        CType(Me.lueFileTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueBankTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueDataExchangeType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lueBankProviders
        '
        Me.lueBankProviders.Location = New System.Drawing.Point(70, 38)
        Me.lueBankProviders.Name = "lueBankProviders"
        Me.lueBankProviders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueBankProviders.Properties.PopupFormMinSize = New System.Drawing.Size(10, 20)
        Me.lueBankProviders.Properties.PopupWidth = 150
        Me.lueBankProviders.Properties.ShowFooter = False
        Me.lueBankProviders.Properties.ShowHeader = False
        Me.lueBankProviders.Size = New System.Drawing.Size(150, 20)
        Me.lueBankProviders.TabIndex = 58
        '
        'lblBankProviders
        '
        Me.lblBankProviders.Location = New System.Drawing.Point(70, 19)
        Me.lblBankProviders.Name = "lblBankProviders"
        Me.lblBankProviders.Size = New System.Drawing.Size(40, 13)
        Me.lblBankProviders.TabIndex = 59
        Me.lblBankProviders.Text = "Provider"
        '
        'grpboxValidationFile
        '
        Me.grpboxValidationFile.Controls.Add(Me.lblFileTemplates)
        Me.grpboxValidationFile.Controls.Add(Me.lblNamingConvention)
        Me.grpboxValidationFile.Controls.Add(Me.lueFileTemplates)
        Me.grpboxValidationFile.Controls.Add(Me.lueBankTemplates)
        Me.grpboxValidationFile.Controls.Add(Me.LabelControl7)
        Me.grpboxValidationFile.Controls.Add(Me.lueDataExchangeType)
        Me.grpboxValidationFile.Controls.Add(Me.lueBankProviders)
        Me.grpboxValidationFile.Controls.Add(Me.lblBankProviders)
        Me.grpboxValidationFile.Controls.Add(Me.btnAdvancedSettings)
        Me.grpboxValidationFile.Controls.Add(Me.btnNamingConvention)
        Me.grpboxValidationFile.Location = New System.Drawing.Point(13, 283)
        Me.grpboxValidationFile.Name = "grpboxValidationFile"
        Me.grpboxValidationFile.Size = New System.Drawing.Size(527, 85)
        Me.grpboxValidationFile.TabIndex = 60
        Me.grpboxValidationFile.TabStop = False
        Me.grpboxValidationFile.Text = "Validation File"
        '
        'lblFileTemplates
        '
        Me.lblFileTemplates.Location = New System.Drawing.Point(228, 17)
        Me.lblFileTemplates.Name = "lblFileTemplates"
        Me.lblFileTemplates.Size = New System.Drawing.Size(53, 13)
        Me.lblFileTemplates.TabIndex = 63
        Me.lblFileTemplates.Text = "File Format"
        '
        'lblNamingConvention
        '
        Me.lblNamingConvention.Location = New System.Drawing.Point(390, 17)
        Me.lblNamingConvention.Name = "lblNamingConvention"
        Me.lblNamingConvention.Size = New System.Drawing.Size(120, 13)
        Me.lblNamingConvention.TabIndex = 68
        Me.lblNamingConvention.Text = "PP_YYYY_MM_DD.txt"
        '
        'btnAdvancedSettings
        '
        Me.btnAdvancedSettings.Location = New System.Drawing.Point(388, 55)
        Me.btnAdvancedSettings.Name = "btnAdvancedSettings"
        Me.btnAdvancedSettings.Size = New System.Drawing.Size(130, 18)
        Me.btnAdvancedSettings.TabIndex = 67
        Me.btnAdvancedSettings.Text = "Advanced Settings"
        '
        'btnNamingConvention
        '
        Me.btnNamingConvention.Location = New System.Drawing.Point(388, 25)
        Me.btnNamingConvention.Name = "btnNamingConvention"
        Me.btnNamingConvention.Size = New System.Drawing.Size(130, 18)
        Me.btnNamingConvention.TabIndex = 68
        Me.btnNamingConvention.Text = "Naming Convention"
        '
        'lueFileTemplates
        '
        Me.lueFileTemplates.Location = New System.Drawing.Point(228, 38)
        Me.lueFileTemplates.Name = "lueFileTemplates"
        Me.lueFileTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueFileTemplates.Properties.NullText = ""
        Me.lueFileTemplates.Properties.PopupFormMinSize = New System.Drawing.Size(10, 20)
        Me.lueFileTemplates.Properties.PopupWidth = 150
        Me.lueFileTemplates.Properties.ShowFooter = False
        Me.lueFileTemplates.Properties.ShowHeader = False
        Me.lueFileTemplates.Size = New System.Drawing.Size(150, 20)
        Me.lueFileTemplates.TabIndex = 62
        '
        'lueBankTemplates
        '
        Me.lueBankTemplates.Location = New System.Drawing.Point(228, 38)
        Me.lueBankTemplates.Name = "lueBankTemplates"
        Me.lueBankTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueBankTemplates.Properties.NullText = ""
        Me.lueBankTemplates.Properties.PopupFormMinSize = New System.Drawing.Size(10, 20)
        Me.lueBankTemplates.Properties.PopupWidth = 150
        Me.lueBankTemplates.Properties.ShowFooter = False
        Me.lueBankTemplates.Properties.ShowHeader = False
        Me.lueBankTemplates.Size = New System.Drawing.Size(150, 20)
        Me.lueBankTemplates.TabIndex = 62
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(12, 19)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(68, 13)
        Me.LabelControl7.TabIndex = 61
        Me.LabelControl7.Text = "Transfer"
        '
        'lueDataExchangeType
        '
        Me.lueDataExchangeType.Location = New System.Drawing.Point(12, 38)
        Me.lueDataExchangeType.Name = "lueDataExchangeType"
        Me.lueDataExchangeType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueDataExchangeType.Properties.PopupFormMinSize = New System.Drawing.Size(10, 20)
        Me.lueDataExchangeType.Properties.PopupWidth = 50
        Me.lueDataExchangeType.Properties.ShowFooter = False
        Me.lueDataExchangeType.Properties.ShowHeader = False
        Me.lueDataExchangeType.Size = New System.Drawing.Size(50, 20)
        Me.lueDataExchangeType.TabIndex = 60
        '
        'frmTaskAgentValidationFileJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(892, 638)
        Me.Controls.Add(Me.grpboxValidationFile)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "frmTaskAgentValidationFileJob"
        Me.Text = "Validation File Settings"
        Me.Controls.SetChildIndex(Me.grpboxValidationFile, 0)
        CType(Me.lueBankProviders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpboxValidationFile.ResumeLayout(False)
        Me.grpboxValidationFile.PerformLayout()
        CType(Me.lueFileTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueBankTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueDataExchangeType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lueBankProviders As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblBankProviders As DevExpress.XtraEditors.LabelControl
    Friend WithEvents grpboxValidationFile As GroupBox
    Friend WithEvents lueDataExchangeType As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueFileTemplates As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lueBankTemplates As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblFileTemplates As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblNamingConvention As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnAdvancedSettings As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNamingConvention As DevExpress.XtraEditors.SimpleButton
End Class
