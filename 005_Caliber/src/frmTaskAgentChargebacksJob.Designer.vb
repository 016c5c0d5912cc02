<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskAgentChargebacksJob
    Inherits frmTaskAgentJob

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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblBankProvider = New DevExpress.XtraEditors.LabelControl()
        Me.lueBankProviders = New DevExpress.XtraEditors.LookUpEdit()
        Me.lueBankTemplates = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblFileTemplates = New DevExpress.XtraEditors.LabelControl()
        Me.GroupBox1.SuspendLayout()
        CType(Me.lueBankProviders.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lueBankTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblBankProvider)
        Me.GroupBox1.Controls.Add(Me.lueBankProviders)
        Me.GroupBox1.Controls.Add(Me.lueBankTemplates)
        Me.GroupBox1.Controls.Add(Me.lblFileTemplates)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 283)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(527, 73)
        Me.GroupBox1.TabIndex = 58
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Chargebacks Settings"
        '
        'lblBankProvider
        '
        Me.lblBankProvider.Location = New System.Drawing.Point(17, 20)
        Me.lblBankProvider.Name = "lblBankProvider"
        Me.lblBankProvider.Size = New System.Drawing.Size(40, 13)
        Me.lblBankProvider.TabIndex = 1
        Me.lblBankProvider.Text = "Provider"
        '
        'lblFileTemplates
        '
        Me.lblFileTemplates.Location = New System.Drawing.Point(316, 17)
        Me.lblFileTemplates.Name = "lblFileTemplates"
        Me.lblFileTemplates.Size = New System.Drawing.Size(53, 13)
        Me.lblFileTemplates.TabIndex = 63
        Me.lblFileTemplates.Text = "Bank Template"
        '
        'lueBankProviders
        '
        Me.lueBankProviders.Location = New System.Drawing.Point(17, 39)
        Me.lueBankProviders.Name = "lueBankProviders"
        Me.lueBankProviders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueBankProviders.Properties.NullText = ""
        Me.lueBankProviders.Properties.ShowFooter = False
        Me.lueBankProviders.Properties.ShowHeader = False
        Me.lueBankProviders.Size = New System.Drawing.Size(224, 20)
        Me.lueBankProviders.TabIndex = 0
        '
        'lueBankTemplates
        '
        Me.lueBankTemplates.Location = New System.Drawing.Point(316, 38)
        Me.lueBankTemplates.Name = "lueBankTemplates"
        Me.lueBankTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueBankTemplates.Properties.NullText = ""
        Me.lueBankTemplates.Properties.PopupFormMinSize = New System.Drawing.Size(10, 20)
        Me.lueBankTemplates.Properties.PopupWidth = 200
        Me.lueBankTemplates.Properties.ShowFooter = False
        Me.lueBankTemplates.Properties.ShowHeader = False
        Me.lueBankTemplates.Size = New System.Drawing.Size(205, 20)
        Me.lueBankTemplates.TabIndex = 62
        '
        'frmTaskAgentChargebacksJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 638)
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmTaskAgentChargebacksJob"
        Me.Text = "Chargebacks Settings"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.lueBankProviders.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lueBankTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lueBankProviders As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblBankProvider As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lueBankTemplates As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblFileTemplates As DevExpress.XtraEditors.LabelControl
End Class
