<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatementOptionsThirdParty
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStatementOptionsThirdParty))
        Me.chkIncludeEmailOwners = New ControlsLib.TGCheckBox()
        Me.chkSendEmail = New ControlsLib.TGCheckBox()
        Me.btnOk = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        CType(Me.chkIncludeEmailOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeEmailOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkIncludeEmailOwners
        '
        Me.chkIncludeEmailOwners.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeEmailOwners.AutoCheck = False
        Me.chkIncludeEmailOwners.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeEmailOwners.Location = New System.Drawing.Point(22, 12)
        Me.chkIncludeEmailOwners.Name = "chkIncludeEmailOwners"
        Me.chkIncludeEmailOwners.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeEmailOwners.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeEmailOwners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludeEmailOwners.Properties.AutoHeight = False
        Me.chkIncludeEmailOwners.Properties.Caption = "Include owners set to receive statements via email in the export file."
        Me.chkIncludeEmailOwners.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeEmailOwners.Size = New System.Drawing.Size(468, 18)
        Me.chkIncludeEmailOwners.TabIndex = 0
        Me.chkIncludeEmailOwners.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeEmailOwners.UseVisualStyleBackColor = False
        '
        'chkSendEmail
        '
        Me.chkSendEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSendEmail.AutoCheck = False
        Me.chkSendEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmail.Location = New System.Drawing.Point(22, 36)
        Me.chkSendEmail.Name = "chkSendEmail"
        Me.chkSendEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmail.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendEmail.Properties.AutoHeight = False
        Me.chkSendEmail.Properties.Caption = "Send statement via email to owners set to receive statements via email during thi" &
    "s process."
        Me.chkSendEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmail.Size = New System.Drawing.Size(468, 17)
        Me.chkSendEmail.TabIndex = 1
        Me.chkSendEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmail.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOk.ImageKey = ""
        Me.btnOk.ImageOptions.Image = CType(resources.GetObject("btnOk.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOk.ImageOptions.ImageIndex = 3
        Me.btnOk.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnOk.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOk.Location = New System.Drawing.Point(338, 86)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(64, 27)
        Me.btnOk.TabIndex = 21
        Me.btnOk.Text = "OK"
        Me.btnOk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOk.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOk.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Image = CType(resources.GetObject("btnCancel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(408, 86)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmStatementOptionsThirdParty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 125)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkSendEmail)
        Me.Controls.Add(Me.chkIncludeEmailOwners)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmStatementOptionsThirdParty"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Statement Options"
        CType(Me.chkIncludeEmailOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeEmailOwners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkIncludeEmailOwners As ControlsLib.TGCheckBox
    Friend WithEvents chkSendEmail As ControlsLib.TGCheckBox
    Friend WithEvents btnOk As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
End Class
