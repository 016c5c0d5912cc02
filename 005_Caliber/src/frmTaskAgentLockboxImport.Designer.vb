<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskAgentLockboxImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskAgentLockboxImport))
        Me.lueFileImportTemplates = New DevExpress.XtraEditors.LookUpEdit()
        Me.lblFileImportTemplates = New DevExpress.XtraEditors.LabelControl()
        Me.btnTestImport = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConfigure = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.lueFileImportTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lueFileImportTemplates
        '
        Me.lueFileImportTemplates.Location = New System.Drawing.Point(13, 46)
        Me.lueFileImportTemplates.Name = "lueFileImportTemplates"
        Me.lueFileImportTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.lueFileImportTemplates.Properties.NullText = "Select a Template from the List"
        Me.lueFileImportTemplates.Size = New System.Drawing.Size(297, 20)
        Me.lueFileImportTemplates.TabIndex = 0
        '
        'lblFileImportTemplates
        '
        Me.lblFileImportTemplates.Location = New System.Drawing.Point(13, 26)
        Me.lblFileImportTemplates.Name = "lblFileImportTemplates"
        Me.lblFileImportTemplates.Size = New System.Drawing.Size(111, 13)
        Me.lblFileImportTemplates.TabIndex = 1
        Me.lblFileImportTemplates.Text = "Lockbox Import Format"
        '
        'btnTestImport
        '
        Me.btnTestImport.Enabled = False
        Me.btnTestImport.Location = New System.Drawing.Point(12, 89)
        Me.btnTestImport.Name = "btnTestImport"
        Me.btnTestImport.Size = New System.Drawing.Size(75, 23)
        Me.btnTestImport.TabIndex = 7
        Me.btnTestImport.Text = "Test"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(154, 89)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "&Save"
        '
        'btnConfigure
        '
        Me.btnConfigure.ImageOptions.Image = CType(resources.GetObject("btnConfigure.ImageOptions.Image"), System.Drawing.Image)
        Me.btnConfigure.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.BottomCenter
        Me.btnConfigure.Location = New System.Drawing.Point(318, 43)
        Me.btnConfigure.Name = "btnConfigure"
        Me.btnConfigure.Size = New System.Drawing.Size(20, 23)
        Me.btnConfigure.TabIndex = 9
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(235, 89)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'frmTaskAgentLockboxImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(350, 124)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConfigure)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnTestImport)
        Me.Controls.Add(Me.lblFileImportTemplates)
        Me.Controls.Add(Me.lueFileImportTemplates)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTaskAgentLockboxImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configure Lockbox Import"
        CType(Me.lueFileImportTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lueFileImportTemplates As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblFileImportTemplates As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnTestImport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConfigure As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
End Class
