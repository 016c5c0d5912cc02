<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDepositEntryConfiguration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDepositEntryConfiguration))
        Me.pbColumnsMoveDown = New System.Windows.Forms.PictureBox()
        Me.pbColumnsMoveUp = New System.Windows.Forms.PictureBox()
        Me.pbSearchMoveDown = New System.Windows.Forms.PictureBox()
        Me.pbSearchMoveUp = New System.Windows.Forms.PictureBox()
        Me.clstBatchColumns = New ControlsLib.TGCheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.clstControls = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkAdvanceFocus = New ControlsLib.TGCheckBox()
        Me.chkHideTAccts = New ControlsLib.TGCheckBox()
        Me.chkHidePC = New ControlsLib.TGCheckBox()
        Me.chkHideCC = New ControlsLib.TGCheckBox()
        Me.chkUsePCDescription = New ControlsLib.TGCheckBox()
        Me.chkAddToDepositSlip = New ControlsLib.TGCheckBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkClearFilters = New ControlsLib.TGCheckBox()
        Me.chkUseClientCode = New ControlsLib.TGCheckBox()
        CType(Me.pbColumnsMoveDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColumnsMoveUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSearchMoveDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSearchMoveUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbColumnsMoveDown
        '
        Me.pbColumnsMoveDown.BackColor = System.Drawing.Color.Transparent
        Me.pbColumnsMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbColumnsMoveDown.Enabled = False
        Me.pbColumnsMoveDown.Image = CType(resources.GetObject("pbColumnsMoveDown.Image"), System.Drawing.Image)
        Me.pbColumnsMoveDown.Location = New System.Drawing.Point(431, 47)
        Me.pbColumnsMoveDown.Name = "pbColumnsMoveDown"
        Me.pbColumnsMoveDown.Size = New System.Drawing.Size(16, 16)
        Me.pbColumnsMoveDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbColumnsMoveDown.TabIndex = 127
        Me.pbColumnsMoveDown.TabStop = False
        '
        'pbColumnsMoveUp
        '
        Me.pbColumnsMoveUp.BackColor = System.Drawing.Color.Transparent
        Me.pbColumnsMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbColumnsMoveUp.Enabled = False
        Me.pbColumnsMoveUp.Image = CType(resources.GetObject("pbColumnsMoveUp.Image"), System.Drawing.Image)
        Me.pbColumnsMoveUp.Location = New System.Drawing.Point(431, 25)
        Me.pbColumnsMoveUp.Name = "pbColumnsMoveUp"
        Me.pbColumnsMoveUp.Size = New System.Drawing.Size(16, 16)
        Me.pbColumnsMoveUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbColumnsMoveUp.TabIndex = 126
        Me.pbColumnsMoveUp.TabStop = False
        '
        'pbSearchMoveDown
        '
        Me.pbSearchMoveDown.BackColor = System.Drawing.Color.Transparent
        Me.pbSearchMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbSearchMoveDown.Enabled = False
        Me.pbSearchMoveDown.Image = CType(resources.GetObject("pbSearchMoveDown.Image"), System.Drawing.Image)
        Me.pbSearchMoveDown.Location = New System.Drawing.Point(199, 47)
        Me.pbSearchMoveDown.Name = "pbSearchMoveDown"
        Me.pbSearchMoveDown.Size = New System.Drawing.Size(16, 16)
        Me.pbSearchMoveDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbSearchMoveDown.TabIndex = 125
        Me.pbSearchMoveDown.TabStop = False
        '
        'pbSearchMoveUp
        '
        Me.pbSearchMoveUp.BackColor = System.Drawing.Color.Transparent
        Me.pbSearchMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbSearchMoveUp.Enabled = False
        Me.pbSearchMoveUp.Image = CType(resources.GetObject("pbSearchMoveUp.Image"), System.Drawing.Image)
        Me.pbSearchMoveUp.Location = New System.Drawing.Point(199, 25)
        Me.pbSearchMoveUp.Name = "pbSearchMoveUp"
        Me.pbSearchMoveUp.Size = New System.Drawing.Size(16, 16)
        Me.pbSearchMoveUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbSearchMoveUp.TabIndex = 124
        Me.pbSearchMoveUp.TabStop = False
        '
        'clstBatchColumns
        '
        Me.clstBatchColumns.FormattingEnabled = True
        Me.clstBatchColumns.Location = New System.Drawing.Point(247, 25)
        Me.clstBatchColumns.Name = "clstBatchColumns"
        Me.clstBatchColumns.Size = New System.Drawing.Size(178, 174)
        Me.clstBatchColumns.TabIndex = 123
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(244, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(131, 13)
        Me.Label2.TabIndex = 122
        Me.Label2.Text = "Pending Batch columns:"
        '
        'clstControls
        '
        Me.clstControls.FormattingEnabled = True
        Me.clstControls.Location = New System.Drawing.Point(15, 25)
        Me.clstControls.Name = "clstControls"
        Me.clstControls.Size = New System.Drawing.Size(178, 174)
        Me.clstControls.TabIndex = 121
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 13)
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "Data Entry Controls:"
        '
        'chkAdvanceFocus
        '
        Me.chkAdvanceFocus.AutoSize = True
        Me.chkAdvanceFocus.BackColor = System.Drawing.Color.Transparent
        Me.chkAdvanceFocus.Location = New System.Drawing.Point(15, 219)
        Me.chkAdvanceFocus.Name = "chkAdvanceFocus"
        Me.chkAdvanceFocus.Size = New System.Drawing.Size(178, 17)
        Me.chkAdvanceFocus.TabIndex = 128
        Me.chkAdvanceFocus.Text = "Advance focus to first textbox"
        Me.chkAdvanceFocus.UseVisualStyleBackColor = False
        '
        'chkHideTAccts
        '
        Me.chkHideTAccts.AutoSize = True
        Me.chkHideTAccts.BackColor = System.Drawing.Color.Transparent
        Me.chkHideTAccts.Location = New System.Drawing.Point(15, 242)
        Me.chkHideTAccts.Name = "chkHideTAccts"
        Me.chkHideTAccts.Size = New System.Drawing.Size(316, 17)
        Me.chkHideTAccts.TabIndex = 129
        Me.chkHideTAccts.Text = "Hide Transaction Accounts dropdown if only one option"
        Me.chkHideTAccts.UseVisualStyleBackColor = False
        '
        'chkHidePC
        '
        Me.chkHidePC.AutoSize = True
        Me.chkHidePC.BackColor = System.Drawing.Color.Transparent
        Me.chkHidePC.Location = New System.Drawing.Point(15, 265)
        Me.chkHidePC.Name = "chkHidePC"
        Me.chkHidePC.Size = New System.Drawing.Size(333, 17)
        Me.chkHidePC.TabIndex = 130
        Me.chkHidePC.Text = "Hide Posting Codes dropdown if only one 'Payment' option"
        Me.chkHidePC.UseVisualStyleBackColor = False
        '
        'chkHideCC
        '
        Me.chkHideCC.AutoSize = True
        Me.chkHideCC.BackColor = System.Drawing.Color.Transparent
        Me.chkHideCC.Location = New System.Drawing.Point(15, 288)
        Me.chkHideCC.Name = "chkHideCC"
        Me.chkHideCC.Size = New System.Drawing.Size(328, 17)
        Me.chkHideCC.TabIndex = 131
        Me.chkHideCC.Text = "Hide Cost Centers dropdown if not used by selected Client"
        Me.chkHideCC.UseVisualStyleBackColor = False
        '
        'chkUsePCDescription
        '
        Me.chkUsePCDescription.AutoSize = True
        Me.chkUsePCDescription.BackColor = System.Drawing.Color.Transparent
        Me.chkUsePCDescription.Location = New System.Drawing.Point(15, 311)
        Me.chkUsePCDescription.Name = "chkUsePCDescription"
        Me.chkUsePCDescription.Size = New System.Drawing.Size(391, 17)
        Me.chkUsePCDescription.TabIndex = 132
        Me.chkUsePCDescription.Text = "Use Posting Code description as the default Description entry (AR only)"
        Me.chkUsePCDescription.UseVisualStyleBackColor = False
        '
        'chkAddToDepositSlip
        '
        Me.chkAddToDepositSlip.AutoSize = True
        Me.chkAddToDepositSlip.BackColor = System.Drawing.Color.Transparent
        Me.chkAddToDepositSlip.Location = New System.Drawing.Point(15, 334)
        Me.chkAddToDepositSlip.Name = "chkAddToDepositSlip"
        Me.chkAddToDepositSlip.Size = New System.Drawing.Size(230, 17)
        Me.chkAddToDepositSlip.TabIndex = 133
        Me.chkAddToDepositSlip.Text = "Default setting for 'Add to Deposit Slip'"
        Me.chkAddToDepositSlip.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(292, 373)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 135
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
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(372, 373)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 134
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkClearFilters
        '
        Me.chkClearFilters.AutoSize = True
        Me.chkClearFilters.BackColor = System.Drawing.Color.Transparent
        Me.chkClearFilters.Location = New System.Drawing.Point(15, 357)
        Me.chkClearFilters.Name = "chkClearFilters"
        Me.chkClearFilters.Size = New System.Drawing.Size(180, 17)
        Me.chkClearFilters.TabIndex = 136
        Me.chkClearFilters.Text = "Clear search filters upon entry"
        Me.chkClearFilters.UseVisualStyleBackColor = False
        '
        'chkUseClientCode
        '
        Me.chkUseClientCode.AutoSize = True
        Me.chkUseClientCode.BackColor = System.Drawing.Color.Transparent
        Me.chkUseClientCode.Location = New System.Drawing.Point(15, 380)
        Me.chkUseClientCode.Name = "chkUseClientCode"
        Me.chkUseClientCode.Size = New System.Drawing.Size(243, 17)
        Me.chkUseClientCode.TabIndex = 137
        Me.chkUseClientCode.Text = "Show Client CODE instead of Client NAME"
        Me.chkUseClientCode.UseVisualStyleBackColor = False
        '
        'frmDepositEntryConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(458, 412)
        Me.Controls.Add(Me.chkUseClientCode)
        Me.Controls.Add(Me.chkClearFilters)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkAddToDepositSlip)
        Me.Controls.Add(Me.chkUsePCDescription)
        Me.Controls.Add(Me.chkHideCC)
        Me.Controls.Add(Me.chkHidePC)
        Me.Controls.Add(Me.chkHideTAccts)
        Me.Controls.Add(Me.chkAdvanceFocus)
        Me.Controls.Add(Me.pbColumnsMoveDown)
        Me.Controls.Add(Me.pbColumnsMoveUp)
        Me.Controls.Add(Me.pbSearchMoveDown)
        Me.Controls.Add(Me.pbSearchMoveUp)
        Me.Controls.Add(Me.clstBatchColumns)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.clstControls)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDepositEntryConfiguration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Deposit Entry Configuration"
        CType(Me.pbColumnsMoveDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColumnsMoveUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSearchMoveDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSearchMoveUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbColumnsMoveDown As PictureBox
    Friend WithEvents pbColumnsMoveUp As PictureBox
    Friend WithEvents pbSearchMoveDown As PictureBox
    Friend WithEvents pbSearchMoveUp As PictureBox
    Friend WithEvents clstBatchColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As Label
    Friend WithEvents clstControls As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkAdvanceFocus As ControlsLib.TGCheckBox
    Friend WithEvents chkHideTAccts As ControlsLib.TGCheckBox
    Friend WithEvents chkHidePC As ControlsLib.TGCheckBox
    Friend WithEvents chkHideCC As ControlsLib.TGCheckBox
    Friend WithEvents chkUsePCDescription As ControlsLib.TGCheckBox
    Friend WithEvents chkAddToDepositSlip As ControlsLib.TGCheckBox
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkClearFilters As ControlsLib.TGCheckBox
    Friend WithEvents chkUseClientCode As ControlsLib.TGCheckBox
End Class
