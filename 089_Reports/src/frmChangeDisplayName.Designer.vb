<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangeDisplayName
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeDisplayName))
        Me.lblNew = New DevExpress.XtraEditors.LabelControl()
        Me.txtNewDisplayName = New DevExpress.XtraEditors.TextEdit()
        Me.lblCurrentName = New DevExpress.XtraEditors.LabelControl()
        Me.lblDisplayName = New DevExpress.XtraEditors.LabelControl()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.txtNewDisplayName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNew
        '
        Me.lblNew.Location = New System.Drawing.Point(12, 41)
        Me.lblNew.Name = "lblNew"
        Me.lblNew.Size = New System.Drawing.Size(92, 13)
        Me.lblNew.TabIndex = 3
        Me.lblNew.Text = "New Display Name:"
        '
        'txtNewDisplayName
        '
        Me.txtNewDisplayName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewDisplayName.Location = New System.Drawing.Point(12, 60)
        Me.txtNewDisplayName.Name = "txtNewDisplayName"
        Me.txtNewDisplayName.Size = New System.Drawing.Size(336, 20)
        Me.txtNewDisplayName.TabIndex = 0
        '
        'lblCurrentName
        '
        Me.lblCurrentName.Location = New System.Drawing.Point(12, 12)
        Me.lblCurrentName.Name = "lblCurrentName"
        Me.lblCurrentName.Size = New System.Drawing.Size(44, 13)
        Me.lblCurrentName.TabIndex = 4
        Me.lblCurrentName.Text = "Current: "
        '
        'lblDisplayName
        '
        Me.lblDisplayName.Location = New System.Drawing.Point(74, 12)
        Me.lblDisplayName.Name = "lblDisplayName"
        Me.lblDisplayName.Size = New System.Drawing.Size(18, 13)
        Me.lblDisplayName.TabIndex = 5
        Me.lblDisplayName.Text = "N/A"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(192, 88)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 27)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(273, 88)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'frmChangeDisplayName
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 123)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblDisplayName)
        Me.Controls.Add(Me.lblCurrentName)
        Me.Controls.Add(Me.txtNewDisplayName)
        Me.Controls.Add(Me.lblNew)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChangeDisplayName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Change Display Name"
        CType(Me.txtNewDisplayName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNew As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNewDisplayName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblCurrentName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDisplayName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton

End Class
