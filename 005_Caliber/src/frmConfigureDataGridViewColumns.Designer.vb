<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigureDataGridViewColumns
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigureDataGridViewColumns))
        Me.pbColumnsMoveDown = New System.Windows.Forms.PictureBox()
        Me.pbColumnsMoveUp = New System.Windows.Forms.PictureBox()
        Me.clstColumns = New ControlsLib.TGCheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        CType(Me.pbColumnsMoveDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbColumnsMoveUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbColumnsMoveDown
        '
        Me.pbColumnsMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbColumnsMoveDown.BackColor = System.Drawing.Color.Transparent
        Me.pbColumnsMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbColumnsMoveDown.Enabled = False
        Me.pbColumnsMoveDown.Image = CType(resources.GetObject("pbColumnsMoveDown.Image"), System.Drawing.Image)
        Me.pbColumnsMoveDown.Location = New System.Drawing.Point(203, 47)
        Me.pbColumnsMoveDown.Name = "pbColumnsMoveDown"
        Me.pbColumnsMoveDown.Size = New System.Drawing.Size(16, 16)
        Me.pbColumnsMoveDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbColumnsMoveDown.TabIndex = 123
        Me.pbColumnsMoveDown.TabStop = False
        '
        'pbColumnsMoveUp
        '
        Me.pbColumnsMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbColumnsMoveUp.BackColor = System.Drawing.Color.Transparent
        Me.pbColumnsMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbColumnsMoveUp.Enabled = False
        Me.pbColumnsMoveUp.Image = CType(resources.GetObject("pbColumnsMoveUp.Image"), System.Drawing.Image)
        Me.pbColumnsMoveUp.Location = New System.Drawing.Point(203, 25)
        Me.pbColumnsMoveUp.Name = "pbColumnsMoveUp"
        Me.pbColumnsMoveUp.Size = New System.Drawing.Size(16, 16)
        Me.pbColumnsMoveUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbColumnsMoveUp.TabIndex = 122
        Me.pbColumnsMoveUp.TabStop = False
        '
        'clstColumns
        '
        Me.clstColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstColumns.FormattingEnabled = True
        Me.clstColumns.Location = New System.Drawing.Point(15, 25)
        Me.clstColumns.Name = "clstColumns"
        Me.clstColumns.Size = New System.Drawing.Size(182, 244)
        Me.clstColumns.TabIndex = 121
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "Columns:"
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
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(68, 295)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 125
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(148, 295)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 124
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmConfigureDataGridViewColumns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(229, 329)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pbColumnsMoveDown)
        Me.Controls.Add(Me.pbColumnsMoveUp)
        Me.Controls.Add(Me.clstColumns)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(245, 368)
        Me.Name = "frmConfigureDataGridViewColumns"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configure Columns"
        CType(Me.pbColumnsMoveDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbColumnsMoveUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pbColumnsMoveDown As System.Windows.Forms.PictureBox
    Friend WithEvents pbColumnsMoveUp As System.Windows.Forms.PictureBox
    Friend WithEvents clstColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
End Class
