<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBESort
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBESort))
        Me.rdoAccountNumber = New System.Windows.Forms.RadioButton()
        Me.rdoAddress = New System.Windows.Forms.RadioButton()
        Me.rdoLastName = New System.Windows.Forms.RadioButton()
        Me.rdoDisplay = New System.Windows.Forms.RadioButton()
        Me.btnPost = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rdoAccountNumber
        '
        Me.rdoAccountNumber.AutoSize = True
        Me.rdoAccountNumber.BackColor = System.Drawing.Color.Transparent
        Me.rdoAccountNumber.Checked = True
        Me.rdoAccountNumber.Location = New System.Drawing.Point(12, 13)
        Me.rdoAccountNumber.Name = "rdoAccountNumber"
        Me.rdoAccountNumber.Size = New System.Drawing.Size(142, 17)
        Me.rdoAccountNumber.TabIndex = 0
        Me.rdoAccountNumber.TabStop = True
        Me.rdoAccountNumber.Text = "Sort by Account Number"
        Me.rdoAccountNumber.UseVisualStyleBackColor = False
        '
        'rdoAddress
        '
        Me.rdoAddress.AutoSize = True
        Me.rdoAddress.BackColor = System.Drawing.Color.Transparent
        Me.rdoAddress.Location = New System.Drawing.Point(12, 47)
        Me.rdoAddress.Name = "rdoAddress"
        Me.rdoAddress.Size = New System.Drawing.Size(102, 17)
        Me.rdoAddress.TabIndex = 1
        Me.rdoAddress.Text = "Sort by Address"
        Me.rdoAddress.UseVisualStyleBackColor = False
        '
        'rdoLastName
        '
        Me.rdoLastName.AutoSize = True
        Me.rdoLastName.BackColor = System.Drawing.Color.Transparent
        Me.rdoLastName.Location = New System.Drawing.Point(12, 80)
        Me.rdoLastName.Name = "rdoLastName"
        Me.rdoLastName.Size = New System.Drawing.Size(125, 17)
        Me.rdoLastName.TabIndex = 2
        Me.rdoLastName.Text = "Sort by Owner Name"
        Me.rdoLastName.UseVisualStyleBackColor = False
        '
        'rdoDisplay
        '
        Me.rdoDisplay.AutoSize = True
        Me.rdoDisplay.BackColor = System.Drawing.Color.Transparent
        Me.rdoDisplay.Location = New System.Drawing.Point(12, 114)
        Me.rdoDisplay.Name = "rdoDisplay"
        Me.rdoDisplay.Size = New System.Drawing.Size(127, 17)
        Me.rdoDisplay.TabIndex = 3
        Me.rdoDisplay.Text = "Sort by Display Name"
        Me.rdoDisplay.UseVisualStyleBackColor = False
        '
        'btnPost
        '
        Me.btnPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPost.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPost.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.ImageKey = ""
        Me.btnPost.ImageOptions.ImageIndex = 0
        Me.btnPost.ImageOptions.ImageList = Me.ImageList1
        Me.btnPost.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPost.Location = New System.Drawing.Point(115, 181)
        Me.btnPost.Name = "btnPost"
        Me.btnPost.Size = New System.Drawing.Size(74, 27)
        Me.btnPost.TabIndex = 14
        Me.btnPost.Text = "OK"
        Me.btnPost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPost.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(195, 181)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmBESort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(281, 220)
        Me.Controls.Add(Me.btnPost)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.rdoDisplay)
        Me.Controls.Add(Me.rdoLastName)
        Me.Controls.Add(Me.rdoAddress)
        Me.Controls.Add(Me.rdoAccountNumber)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBESort"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sort Options"
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoAccountNumber As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAddress As System.Windows.Forms.RadioButton
    Friend WithEvents rdoLastName As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDisplay As System.Windows.Forms.RadioButton
    Friend WithEvents btnPost As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
End Class
