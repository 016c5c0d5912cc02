<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClosedPeriodDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClosedPeriodDialog))
        Me.lblText = New System.Windows.Forms.Label()
        Me.btnYes = New ControlsLib.DJButton()
        Me.btnNo = New ControlsLib.DJButton()
        CType(Me.btnYes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.BackColor = System.Drawing.Color.Transparent
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(12, 9)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(315, 99)
        Me.lblText.TabIndex = 0
        Me.lblText.Text = "You are attempting to post a transaction into a closed accounting period."
        '
        'btnYes
        '
        Me.btnYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnYes.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnYes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnYes.ImageKey = ""
        Me.btnYes.ImageOptions.ImageIndex = 0
        Me.btnYes.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnYes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnYes.Location = New System.Drawing.Point(189, 111)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(66, 27)
        Me.btnYes.TabIndex = 7
        Me.btnYes.Text = "Yes"
        Me.btnYes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnYes.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnYes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnYes.UseVisualStyleBackColor = False
        '
        'btnNo
        '
        Me.btnNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNo.ImageKey = ""
        Me.btnNo.ImageOptions.ImageIndex = 1
        Me.btnNo.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnNo.Location = New System.Drawing.Point(261, 111)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(66, 27)
        Me.btnNo.TabIndex = 8
        Me.btnNo.Text = "No"
        Me.btnNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNo.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNo.UseVisualStyleBackColor = False
        '
        'frmClosedPeriodDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(339, 150)
        Me.Controls.Add(Me.btnYes)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.lblText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmClosedPeriodDialog"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Closed Period"
        CType(Me.btnYes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblText As System.Windows.Forms.Label
    Private WithEvents btnYes As ControlsLib.DJButton
    Private WithEvents btnNo As ControlsLib.DJButton
End Class
