<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAPGLPostingSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAPGLPostingSettings))
        Me.Label22 = New System.Windows.Forms.Label()
        Me.chkIncludePaymentString = New ControlsLib.TGCheckBox()
        Me.chkIncludeLineItemDescription = New ControlsLib.TGCheckBox()
        Me.chkIncludeInvoiceNumber = New ControlsLib.TGCheckBox()
        Me.chkIncludeCheckNumber = New ControlsLib.TGCheckBox()
        Me.chkIncludePayee = New ControlsLib.TGCheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnReset = New ControlsLib.DJButton()
        Me.SuspendLayout()
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.ForeColor = System.Drawing.Color.DarkRed
        Me.Label22.Location = New System.Drawing.Point(11, 159)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(258, 46)
        Me.Label22.TabIndex = 16
        Me.Label22.Text = "These settings will determine how payment general ledger entry descriptions will b" & _
    "e written to the database under a Cash AP basis."
        '
        'chkIncludePaymentString
        '
        Me.chkIncludePaymentString.AutoSize = True
        Me.chkIncludePaymentString.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePaymentString.Location = New System.Drawing.Point(29, 132)
        Me.chkIncludePaymentString.Name = "chkIncludePaymentString"
        Me.chkIncludePaymentString.Size = New System.Drawing.Size(140, 17)
        Me.chkIncludePaymentString.TabIndex = 15
        Me.chkIncludePaymentString.Text = "Include ""Payment"" text"
        Me.chkIncludePaymentString.UseVisualStyleBackColor = False
        '
        'chkIncludeLineItemDescription
        '
        Me.chkIncludeLineItemDescription.AutoSize = True
        Me.chkIncludeLineItemDescription.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeLineItemDescription.Location = New System.Drawing.Point(29, 107)
        Me.chkIncludeLineItemDescription.Name = "chkIncludeLineItemDescription"
        Me.chkIncludeLineItemDescription.Size = New System.Drawing.Size(175, 17)
        Me.chkIncludeLineItemDescription.TabIndex = 14
        Me.chkIncludeLineItemDescription.Text = "Include Line Item Description"
        Me.chkIncludeLineItemDescription.UseVisualStyleBackColor = False
        '
        'chkIncludeInvoiceNumber
        '
        Me.chkIncludeInvoiceNumber.AutoSize = True
        Me.chkIncludeInvoiceNumber.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeInvoiceNumber.Location = New System.Drawing.Point(29, 82)
        Me.chkIncludeInvoiceNumber.Name = "chkIncludeInvoiceNumber"
        Me.chkIncludeInvoiceNumber.Size = New System.Drawing.Size(147, 17)
        Me.chkIncludeInvoiceNumber.TabIndex = 13
        Me.chkIncludeInvoiceNumber.Text = "Include Invoice Number"
        Me.chkIncludeInvoiceNumber.UseVisualStyleBackColor = False
        '
        'chkIncludeCheckNumber
        '
        Me.chkIncludeCheckNumber.AutoSize = True
        Me.chkIncludeCheckNumber.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeCheckNumber.Location = New System.Drawing.Point(29, 57)
        Me.chkIncludeCheckNumber.Name = "chkIncludeCheckNumber"
        Me.chkIncludeCheckNumber.Size = New System.Drawing.Size(142, 17)
        Me.chkIncludeCheckNumber.TabIndex = 12
        Me.chkIncludeCheckNumber.Text = "Include Check Number"
        Me.chkIncludeCheckNumber.UseVisualStyleBackColor = False
        '
        'chkIncludePayee
        '
        Me.chkIncludePayee.AutoSize = True
        Me.chkIncludePayee.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePayee.Location = New System.Drawing.Point(29, 32)
        Me.chkIncludePayee.Name = "chkIncludePayee"
        Me.chkIncludePayee.Size = New System.Drawing.Size(138, 17)
        Me.chkIncludePayee.TabIndex = 11
        Me.chkIncludePayee.Text = "Include Vendor/Payee"
        Me.chkIncludePayee.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(11, 11)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(217, 13)
        Me.Label21.TabIndex = 10
        Me.Label21.Text = "Cash AP Payment GL Description Options"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(123, 254)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 101
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(203, 254)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 102
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReset.BackColor = System.Drawing.SystemColors.Control
        Me.btnReset.ImageIndex = 3
        Me.btnReset.ImageList = Me.ImageList1
        Me.btnReset.Location = New System.Drawing.Point(14, 208)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(167, 27)
        Me.btnReset.TabIndex = 103
        Me.btnReset.Text = "Reset to Master Setting"
        Me.btnReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReset.UseVisualStyleBackColor = False
        '
        'frmAPGLPostingSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(289, 293)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.chkIncludePaymentString)
        Me.Controls.Add(Me.chkIncludeLineItemDescription)
        Me.Controls.Add(Me.chkIncludeInvoiceNumber)
        Me.Controls.Add(Me.chkIncludeCheckNumber)
        Me.Controls.Add(Me.chkIncludePayee)
        Me.Controls.Add(Me.Label21)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAPGLPostingSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AP Posting Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents chkIncludePaymentString As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeLineItemDescription As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeInvoiceNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeCheckNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludePayee As ControlsLib.TGCheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnReset As ControlsLib.DJButton
End Class
