<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskAgentBankStatementJob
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
        GroupBox1 = New GroupBox()
        lblBankProvider = New DevExpress.XtraEditors.LabelControl()
        lueBankProviders = New DevExpress.XtraEditors.LookUpEdit()
        GroupBox1.SuspendLayout()
        CType(lueBankProviders.Properties, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lblBankProvider)
        GroupBox1.Controls.Add(lueBankProviders)
        GroupBox1.Location = New Point(13, 283)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(527, 73)
        GroupBox1.TabIndex = 58
        GroupBox1.TabStop = False
        GroupBox1.Text = "Bank Statement Settings"
        ' 
        ' lblBankProvider
        ' 
        lblBankProvider.Location = New Point(17, 20)
        lblBankProvider.Name = "lblBankProvider"
        lblBankProvider.Size = New Size(40, 13)
        lblBankProvider.TabIndex = 1
        lblBankProvider.Text = "Provider"
        ' 
        ' lueBankProviders
        ' 
        lueBankProviders.Location = New Point(17, 39)
        lueBankProviders.Name = "lueBankProviders"
        lueBankProviders.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        lueBankProviders.Properties.NullText = ""
        lueBankProviders.Properties.ShowFooter = False
        lueBankProviders.Properties.ShowHeader = False
        lueBankProviders.Size = New Size(224, 20)
        lueBankProviders.TabIndex = 0
        ' 
        ' frmTaskAgentBankStatementJob
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(894, 638)
        Controls.Add(GroupBox1)
        Margin = New Padding(2)
        Name = "frmTaskAgentBankStatementJob"
        Text = "Bank Statement Settings"
        Controls.SetChildIndex(GroupBox1, 0)
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(lueBankProviders.Properties, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lueBankProviders As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblBankProvider As DevExpress.XtraEditors.LabelControl
End Class
