<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBankTransfer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBankTransfer))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSource = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboAccounts = New ControlsLib.BMComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAmount = New ControlsLib.DJTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLongDescription = New ControlsLib.BMMultiLineTextBox()
        Me.chkPostToBank = New ControlsLib.TGCheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnTransfer = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.pnlCC = New System.Windows.Forms.Panel()
        Me.cboCCTo = New ControlsLib.BMComboBox()
        Me.cboCCFrom = New ControlsLib.BMComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCC.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Transfer from account:"
        '
        'lblSource
        '
        Me.lblSource.AutoSize = True
        Me.lblSource.BackColor = System.Drawing.Color.Transparent
        Me.lblSource.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSource.Location = New System.Drawing.Point(31, 30)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(139, 13)
        Me.lblSource.TabIndex = 1
        Me.lblSource.Text = "1000 - Operating Account"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Transfer to account:"
        '
        'cboAccounts
        '
        Me.cboAccounts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAccounts.FormattingEnabled = True
        Me.cboAccounts.Location = New System.Drawing.Point(34, 81)
        Me.cboAccounts.Name = "cboAccounts"
        Me.cboAccounts.Size = New System.Drawing.Size(455, 21)
        Me.cboAccounts.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Amount:  $"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(74, 120)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(96, 20)
        Me.txtAmount.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(12, 156)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Long Description:"
        '
        'txtLongDescription
        '
        Me.txtLongDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLongDescription.Location = New System.Drawing.Point(15, 172)
        Me.txtLongDescription.MultiLine = True
        Me.txtLongDescription.Name = "txtLongDescription"
        Me.txtLongDescription.Size = New System.Drawing.Size(474, 40)
        Me.txtLongDescription.TabIndex = 7
        '
        'chkPostToBank
        '
        Me.chkPostToBank.AutoSize = True
        Me.chkPostToBank.BackColor = System.Drawing.Color.Transparent
        Me.chkPostToBank.Enabled = False
        Me.chkPostToBank.Location = New System.Drawing.Point(15, 231)
        Me.chkPostToBank.Name = "chkPostToBank"
        Me.chkPostToBank.Size = New System.Drawing.Size(174, 17)
        Me.chkPostToBank.TabIndex = 8
        Me.chkPostToBank.Text = "Post transfer directly to bank"
        Me.chkPostToBank.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(2, "DoubleRightArrowHS.png")
        '
        'btnTransfer
        '
        Me.btnTransfer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTransfer.BackColor = System.Drawing.SystemColors.Control
        Me.btnTransfer.ImageIndex = 1
        Me.btnTransfer.ImageList = Me.ImageList1
        Me.btnTransfer.Location = New System.Drawing.Point(321, 262)
        Me.btnTransfer.Name = "btnTransfer"
        Me.btnTransfer.Size = New System.Drawing.Size(87, 27)
        Me.btnTransfer.TabIndex = 28
        Me.btnTransfer.Text = "Transfer"
        Me.btnTransfer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTransfer.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(415, 262)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 29
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(191, 231)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 37
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "12"
        '
        'pnlCC
        '
        Me.pnlCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCC.BackColor = System.Drawing.Color.Transparent
        Me.pnlCC.Controls.Add(Me.cboCCTo)
        Me.pnlCC.Controls.Add(Me.cboCCFrom)
        Me.pnlCC.Controls.Add(Me.Label6)
        Me.pnlCC.Controls.Add(Me.Label5)
        Me.pnlCC.Location = New System.Drawing.Point(191, 105)
        Me.pnlCC.Name = "pnlCC"
        Me.pnlCC.Size = New System.Drawing.Size(308, 64)
        Me.pnlCC.TabIndex = 38
        '
        'cboCCTo
        '
        Me.cboCCTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCCTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCCTo.FormattingEnabled = True
        Me.cboCCTo.Location = New System.Drawing.Point(114, 33)
        Me.cboCCTo.Name = "cboCCTo"
        Me.cboCCTo.Size = New System.Drawing.Size(184, 21)
        Me.cboCCTo.TabIndex = 6
        '
        'cboCCFrom
        '
        Me.cboCCFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCCFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCCFrom.FormattingEnabled = True
        Me.cboCCFrom.Location = New System.Drawing.Point(114, 7)
        Me.cboCCFrom.Name = "cboCCFrom"
        Me.cboCCFrom.Size = New System.Drawing.Size(184, 21)
        Me.cboCCFrom.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(17, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "'To' Cost Center:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(3, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "'From' Cost Center:"
        '
        'frmBankTransfer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(501, 301)
        Me.Controls.Add(Me.pnlCC)
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.btnTransfer)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkPostToBank)
        Me.Controls.Add(Me.txtLongDescription)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboAccounts)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBankTransfer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bank Transfer"
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCC.ResumeLayout(False)
        Me.pnlCC.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboAccounts As ControlsLib.BMComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAmount As ControlsLib.DJTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLongDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents chkPostToBank As ControlsLib.TGCheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnTransfer As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCC As System.Windows.Forms.Panel
    Friend WithEvents cboCCTo As ControlsLib.BMComboBox
    Friend WithEvents cboCCFrom As ControlsLib.BMComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
