<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigureVendorSearch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigureVendorSearch))
        Me.pbColumnsMoveDown = New System.Windows.Forms.PictureBox()
        Me.pbColumnsMoveUp = New System.Windows.Forms.PictureBox()
        Me.pbSearchMoveDown = New System.Windows.Forms.PictureBox()
        Me.pbSearchMoveUp = New System.Windows.Forms.PictureBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.clstResultsColumns = New ControlsLib.TGCheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.clstSearchBoxes = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.pbColumnsMoveDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColumnsMoveUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSearchMoveDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSearchMoveUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pbColumnsMoveDown.TabIndex = 131
        Me.pbColumnsMoveDown.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbColumnsMoveDown, "Move Down")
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
        Me.pbColumnsMoveUp.TabIndex = 130
        Me.pbColumnsMoveUp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbColumnsMoveUp, "Move Up")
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
        Me.pbSearchMoveDown.TabIndex = 129
        Me.pbSearchMoveDown.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbSearchMoveDown, "Move Down")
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
        Me.pbSearchMoveUp.TabIndex = 128
        Me.pbSearchMoveUp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbSearchMoveUp, "Move Up")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(292, 362)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 127
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(372, 362)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 126
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'clstResultsColumns
        '
        Me.clstResultsColumns.FormattingEnabled = True
        Me.clstResultsColumns.Location = New System.Drawing.Point(247, 25)
        Me.clstResultsColumns.Name = "clstResultsColumns"
        Me.clstResultsColumns.Size = New System.Drawing.Size(178, 164)
        Me.clstResultsColumns.TabIndex = 125
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(244, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 124
        Me.Label2.Text = "Results columns:"
        '
        'clstSearchBoxes
        '
        Me.clstSearchBoxes.FormattingEnabled = True
        Me.clstSearchBoxes.Location = New System.Drawing.Point(15, 25)
        Me.clstSearchBoxes.Name = "clstSearchBoxes"
        Me.clstSearchBoxes.Size = New System.Drawing.Size(178, 164)
        Me.clstSearchBoxes.TabIndex = 123
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 122
        Me.Label1.Text = "Search Boxes:"
        '
        'frmConfigureVendorSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(458, 401)
        Me.Controls.Add(Me.pbColumnsMoveDown)
        Me.Controls.Add(Me.pbColumnsMoveUp)
        Me.Controls.Add(Me.pbSearchMoveDown)
        Me.Controls.Add(Me.pbSearchMoveUp)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.clstResultsColumns)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.clstSearchBoxes)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigureVendorSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configure Vendor Search"
        CType(Me.pbColumnsMoveDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColumnsMoveUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSearchMoveDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSearchMoveUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents pbColumnsMoveDown As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pbColumnsMoveUp As System.Windows.Forms.PictureBox
    Friend WithEvents pbSearchMoveDown As System.Windows.Forms.PictureBox
    Friend WithEvents pbSearchMoveUp As System.Windows.Forms.PictureBox
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents clstResultsColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents clstSearchBoxes As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
