<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEDDeliveryOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEDDeliveryOptions))
        Me.chkPrint = New ControlsLib.TGCheckBox()
        Me.chkEmail = New ControlsLib.TGCheckBox()
        Me.chkAttach = New ControlsLib.TGCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRecipients = New ControlsLib.BMMultiLineTextBox()
        Me.btnEmailSettings = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnDeliver = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkLedger = New ControlsLib.TGCheckBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lstOtherAttachments = New ControlsLib.TGListBox()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudLookback = New ControlsLib.DJNumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlLookback = New System.Windows.Forms.Panel()
        Me.chkViewEdit = New ControlsLib.TGCheckBox()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.nudLookback, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLookback.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkPrint
        '
        Me.chkPrint.AutoSize = True
        Me.chkPrint.BackColor = System.Drawing.Color.Transparent
        Me.chkPrint.Checked = True
        Me.chkPrint.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrint.Location = New System.Drawing.Point(12, 12)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Size = New System.Drawing.Size(94, 17)
        Me.chkPrint.TabIndex = 0
        Me.chkPrint.Text = "Print hardcopy"
        Me.chkPrint.UseVisualStyleBackColor = False
        '
        'chkEmail
        '
        Me.chkEmail.AutoSize = True
        Me.chkEmail.BackColor = System.Drawing.Color.Transparent
        Me.chkEmail.Location = New System.Drawing.Point(12, 35)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Size = New System.Drawing.Size(180, 17)
        Me.chkEmail.TabIndex = 1
        Me.chkEmail.Text = "Send via email as an attachment"
        Me.chkEmail.UseVisualStyleBackColor = False
        '
        'chkAttach
        '
        Me.chkAttach.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAttach.AutoSize = True
        Me.chkAttach.BackColor = System.Drawing.Color.Transparent
        Me.chkAttach.Checked = True
        Me.chkAttach.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAttach.Location = New System.Drawing.Point(12, 271)
        Me.chkAttach.Name = "chkAttach"
        Me.chkAttach.Size = New System.Drawing.Size(215, 17)
        Me.chkAttach.TabIndex = 2
        Me.chkAttach.Text = "Attach to Unit Account Documents area"
        Me.chkAttach.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(41, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(286, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Recipients:  (separate multiple addresses with a semi-colon)"
        '
        'txtRecipients
        '
        Me.txtRecipients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRecipients.Enabled = False
        Me.txtRecipients.Location = New System.Drawing.Point(44, 71)
        Me.txtRecipients.MultiLine = True
        Me.txtRecipients.Name = "txtRecipients"
        Me.txtRecipients.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRecipients.Size = New System.Drawing.Size(283, 61)
        Me.txtRecipients.TabIndex = 4
        '
        'btnEmailSettings
        '
        Me.btnEmailSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEmailSettings.Enabled = False
        Me.btnEmailSettings.Location = New System.Drawing.Point(333, 71)
        Me.btnEmailSettings.Name = "btnEmailSettings"
        Me.btnEmailSettings.Size = New System.Drawing.Size(101, 23)
        Me.btnEmailSettings.TabIndex = 5
        Me.btnEmailSettings.Text = "Email Settings..."
        Me.btnEmailSettings.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'btnDeliver
        '
        Me.btnDeliver.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeliver.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeliver.ImageIndex = 3
        Me.btnDeliver.ImageList = Me.ImageList1
        Me.btnDeliver.Location = New System.Drawing.Point(275, 287)
        Me.btnDeliver.Name = "btnDeliver"
        Me.btnDeliver.Size = New System.Drawing.Size(79, 27)
        Me.btnDeliver.TabIndex = 29
        Me.btnDeliver.Text = " Deliver"
        Me.btnDeliver.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDeliver.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(360, 287)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 28
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(41, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(227, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Other attachments:  (right-click to add/remove)"
        '
        'chkLedger
        '
        Me.chkLedger.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLedger.AutoSize = True
        Me.chkLedger.BackColor = System.Drawing.Color.Transparent
        Me.chkLedger.Location = New System.Drawing.Point(12, 248)
        Me.chkLedger.Name = "chkLedger"
        Me.chkLedger.Size = New System.Drawing.Size(172, 17)
        Me.chkLedger.TabIndex = 32
        Me.chkLedger.Text = "Include a copy of owner ledger"
        Me.chkLedger.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToolStripMenuItem, Me.RemoveToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(118, 48)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.AddToolStripMenuItem.Text = "Add"
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.RemoveToolStripMenuItem.Text = "Remove"
        '
        'lstOtherAttachments
        '
        Me.lstOtherAttachments.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstOtherAttachments.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lstOtherAttachments.Enabled = False
        Me.lstOtherAttachments.FormattingEnabled = True
        Me.lstOtherAttachments.Location = New System.Drawing.Point(44, 163)
        Me.lstOtherAttachments.Name = "lstOtherAttachments"
        Me.lstOtherAttachments.Size = New System.Drawing.Size(283, 69)
        Me.lstOtherAttachments.TabIndex = 34
        '
        'ofd
        '
        Me.ofd.Filter = "All files (*.*)|*.*"
        Me.ofd.Multiselect = True
        Me.ofd.Title = "Please select one or more files."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Lookback:"
        '
        'nudLookback
        '
        Me.nudLookback.Location = New System.Drawing.Point(72, 9)
        Me.nudLookback.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nudLookback.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLookback.Name = "nudLookback"
        Me.nudLookback.Size = New System.Drawing.Size(41, 20)
        Me.nudLookback.TabIndex = 36
        Me.nudLookback.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(119, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "months"
        '
        'pnlLookback
        '
        Me.pnlLookback.BackColor = System.Drawing.Color.Transparent
        Me.pnlLookback.Controls.Add(Me.Label4)
        Me.pnlLookback.Controls.Add(Me.nudLookback)
        Me.pnlLookback.Controls.Add(Me.Label3)
        Me.pnlLookback.Location = New System.Drawing.Point(191, 238)
        Me.pnlLookback.Name = "pnlLookback"
        Me.pnlLookback.Size = New System.Drawing.Size(162, 33)
        Me.pnlLookback.TabIndex = 38
        Me.pnlLookback.Visible = False
        '
        'chkViewEdit
        '
        Me.chkViewEdit.AutoSize = True
        Me.chkViewEdit.BackColor = System.Drawing.Color.Transparent
        Me.chkViewEdit.Location = New System.Drawing.Point(12, 295)
        Me.chkViewEdit.Name = "chkViewEdit"
        Me.chkViewEdit.Size = New System.Drawing.Size(146, 17)
        Me.chkViewEdit.TabIndex = 39
        Me.chkViewEdit.Text = "View/Edit prior to delivery"
        Me.chkViewEdit.UseVisualStyleBackColor = False
        '
        'frmEDDeliveryOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(446, 324)
        Me.Controls.Add(Me.chkViewEdit)
        Me.Controls.Add(Me.pnlLookback)
        Me.Controls.Add(Me.lstOtherAttachments)
        Me.Controls.Add(Me.chkLedger)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnDeliver)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnEmailSettings)
        Me.Controls.Add(Me.txtRecipients)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkAttach)
        Me.Controls.Add(Me.chkEmail)
        Me.Controls.Add(Me.chkPrint)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEDDeliveryOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delivery Options"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.nudLookback, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLookback.ResumeLayout(False)
        Me.pnlLookback.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkPrint As ControlsLib.TGCheckBox
    Friend WithEvents chkEmail As ControlsLib.TGCheckBox
    Friend WithEvents chkAttach As ControlsLib.TGCheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtRecipients As ControlsLib.BMMultiLineTextBox
    Friend WithEvents btnEmailSettings As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnDeliver As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label2 As Label
    Friend WithEvents chkLedger As ControlsLib.TGCheckBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lstOtherAttachments As ControlsLib.TGListBox
    Friend WithEvents ofd As OpenFileDialog
    Friend WithEvents Label3 As Label
    Friend WithEvents nudLookback As ControlsLib.DJNumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents pnlLookback As Panel
    Friend WithEvents chkViewEdit As ControlsLib.TGCheckBox
End Class
