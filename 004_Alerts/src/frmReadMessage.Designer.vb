<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReadMessage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReadMessage))
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.txtFrom = New ControlsLib.DJTextBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtMessage = New ControlsLib.BMMultiLineTextBox()
        Me.btnReply = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        CType(Me.txtFrom.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtMessage.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.btnReply,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.btnCancel,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = true
        Me.lblFrom.BackColor = System.Drawing.Color.Transparent
        Me.lblFrom.Location = New System.Drawing.Point(12, 9)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(35, 13)
        Me.lblFrom.TabIndex = 0
        Me.lblFrom.Text = "From:"
        '
        'txtFrom
        '
        Me.txtFrom.AcceptsReturn = false
        Me.txtFrom.AutoCompleteCustomSource = Nothing
        Me.txtFrom.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFrom.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFrom.EditValue = ""
        Me.txtFrom.Location = New System.Drawing.Point(12, 25)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.PasswordChar = ""
        Me.txtFrom.Properties.ReadOnly = true
        Me.txtFrom.ShortCutsEnabled = false
        Me.txtFrom.Size = New System.Drawing.Size(338, 20)
        Me.txtFrom.TabIndex = 1
        Me.txtFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = true
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Location = New System.Drawing.Point(12, 57)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(53, 13)
        Me.lblMessage.TabIndex = 3
        Me.lblMessage.Text = "Message:"
        '
        'txtMessage
        '
        Me.txtMessage.AcceptsReturn = true
        Me.txtMessage.AcceptsTab = false
        Me.txtMessage.EditValue = ""
        Me.txtMessage.Location = New System.Drawing.Point(12, 73)
        Me.txtMessage.MultiLine = true
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Properties.ReadOnly = true
        Me.txtMessage.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtMessage.Size = New System.Drawing.Size(338, 354)
        Me.txtMessage.TabIndex = 0
        Me.txtMessage.WordWrap = false
        '
        'btnReply
        '
        Me.btnReply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnReply.Appearance.Options.UseTextOptions = true
        Me.btnReply.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnReply.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReply.Image = CType(resources.GetObject("btnReply.Image"),System.Drawing.Image)
        Me.btnReply.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnReply.ImageKey = ""
        Me.btnReply.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnReply.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnReply.Location = New System.Drawing.Point(194, 435)
        Me.btnReply.Name = "btnReply"
        Me.btnReply.Size = New System.Drawing.Size(75, 27)
        Me.btnReply.TabIndex = 5
        Me.btnReply.Text = "Reply"
        Me.btnReply.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnReply.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReply.UseVisualStyleBackColor = false
        Me.btnReply.Visible = false
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.Options.UseTextOptions = true
        Me.btnCancel.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"),System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(275, 435)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = false
        '
        'frmReadMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(362, 470)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnReply)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblFrom)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "frmReadMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Read Message"
        CType(Me.txtFrom.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtMessage.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.btnReply,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.btnCancel,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents txtFrom As ControlsLib.DJTextBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents txtMessage As ControlsLib.BMMultiLineTextBox
    Friend WithEvents btnReply As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
End Class
