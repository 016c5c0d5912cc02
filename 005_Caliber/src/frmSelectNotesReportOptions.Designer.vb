<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectNotesReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectNotesReportOptions))
        Me.btnNext = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkUnitAccount = New ControlsLib.TGCheckBox()
        Me.chkUnit = New ControlsLib.TGCheckBox()
        Me.chkClient = New ControlsLib.TGCheckBox()
        Me.chkClientContactNotes = New ControlsLib.TGCheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rInternalOnly = New ControlsLib.BMRadioButton()
        Me.rPublicOnly = New ControlsLib.BMRadioButton()
        Me.rPublicPlusBoard = New ControlsLib.BMRadioButton()
        Me.rAll = New ControlsLib.BMRadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.clstColumns = New ControlsLib.TGCheckedListBox()
        Me.chkWrapNoteColumn = New ControlsLib.TGCheckBox()
        Me.chkAltRowColor = New ControlsLib.TGCheckBox()
        Me.cboDate = New ControlsLib.BMComboBox()
        Me.dpDate = New ControlsLib.BMDatePicker()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.BackColor = System.Drawing.SystemColors.Control
        Me.btnNext.ImageIndex = 3
        Me.btnNext.ImageList = Me.ImageList1
        Me.btnNext.Location = New System.Drawing.Point(372, 304)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(74, 27)
        Me.btnNext.TabIndex = 98
        Me.btnNext.Text = " Next"
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(452, 304)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 99
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkUnitAccount)
        Me.GroupBox1.Controls.Add(Me.chkUnit)
        Me.GroupBox1.Controls.Add(Me.chkClient)
        Me.GroupBox1.Controls.Add(Me.chkClientContactNotes)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(159, 107)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Type of Notes"
        '
        'chkUnitAccount
        '
        Me.chkUnitAccount.AutoSize = True
        Me.chkUnitAccount.Location = New System.Drawing.Point(19, 87)
        Me.chkUnitAccount.Name = "chkUnitAccount"
        Me.chkUnitAccount.Size = New System.Drawing.Size(119, 17)
        Me.chkUnitAccount.TabIndex = 3
        Me.chkUnitAccount.Text = "Unit Account Notes"
        Me.chkUnitAccount.UseVisualStyleBackColor = False
        '
        'chkUnit
        '
        Me.chkUnit.AutoSize = True
        Me.chkUnit.Location = New System.Drawing.Point(19, 64)
        Me.chkUnit.Name = "chkUnit"
        Me.chkUnit.Size = New System.Drawing.Size(76, 17)
        Me.chkUnit.TabIndex = 2
        Me.chkUnit.Text = "Unit Notes"
        Me.chkUnit.UseVisualStyleBackColor = False
        '
        'chkClient
        '
        Me.chkClient.AutoSize = True
        Me.chkClient.Checked = True
        Me.chkClient.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClient.Location = New System.Drawing.Point(19, 18)
        Me.chkClient.Name = "chkClient"
        Me.chkClient.Size = New System.Drawing.Size(83, 17)
        Me.chkClient.TabIndex = 0
        Me.chkClient.Text = "Client Notes"
        Me.chkClient.UseVisualStyleBackColor = False
        '
        'chkClientContactNotes
        '
        Me.chkClientContactNotes.AutoSize = True
        Me.chkClientContactNotes.Location = New System.Drawing.Point(19, 41)
        Me.chkClientContactNotes.Name = "chkClientContactNotes"
        Me.chkClientContactNotes.Size = New System.Drawing.Size(123, 17)
        Me.chkClientContactNotes.TabIndex = 1
        Me.chkClientContactNotes.Text = "Client Contact Notes"
        Me.chkClientContactNotes.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.rInternalOnly)
        Me.GroupBox2.Controls.Add(Me.rPublicOnly)
        Me.GroupBox2.Controls.Add(Me.rPublicPlusBoard)
        Me.GroupBox2.Controls.Add(Me.rAll)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 133)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(292, 117)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Permissions"
        '
        'rInternalOnly
        '
        Me.rInternalOnly.AutoSize = True
        Me.rInternalOnly.Location = New System.Drawing.Point(19, 88)
        Me.rInternalOnly.Name = "rInternalOnly"
        Me.rInternalOnly.Size = New System.Drawing.Size(115, 17)
        Me.rInternalOnly.TabIndex = 3
        Me.rInternalOnly.Text = "Internal Notes Only"
        Me.rInternalOnly.UseVisualStyleBackColor = False
        '
        'rPublicOnly
        '
        Me.rPublicOnly.AutoSize = True
        Me.rPublicOnly.Location = New System.Drawing.Point(19, 65)
        Me.rPublicOnly.Name = "rPublicOnly"
        Me.rPublicOnly.Size = New System.Drawing.Size(109, 17)
        Me.rPublicOnly.TabIndex = 2
        Me.rPublicOnly.Text = "Public Notes Only"
        Me.rPublicOnly.UseVisualStyleBackColor = False
        '
        'rPublicPlusBoard
        '
        Me.rPublicPlusBoard.AutoSize = True
        Me.rPublicPlusBoard.Checked = True
        Me.rPublicPlusBoard.Location = New System.Drawing.Point(19, 42)
        Me.rPublicPlusBoard.Name = "rPublicPlusBoard"
        Me.rPublicPlusBoard.Size = New System.Drawing.Size(260, 17)
        Me.rPublicPlusBoard.TabIndex = 1
        Me.rPublicPlusBoard.TabStop = True
        Me.rPublicPlusBoard.Text = "Public Notes + Ones Marked 'Board Members OK'"
        Me.rPublicPlusBoard.UseVisualStyleBackColor = False
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.Location = New System.Drawing.Point(19, 19)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(67, 17)
        Me.rAll.TabIndex = 0
        Me.rAll.Text = "All Notes"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.btnDown)
        Me.GroupBox3.Controls.Add(Me.btnUp)
        Me.GroupBox3.Controls.Add(Me.clstColumns)
        Me.GroupBox3.Location = New System.Drawing.Point(326, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(200, 230)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Columns"
        '
        'btnDown
        '
        Me.btnDown.BackColor = System.Drawing.SystemColors.Control
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.Enabled = False
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDown.Location = New System.Drawing.Point(168, 50)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 2
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.BackColor = System.Drawing.SystemColors.Control
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.Enabled = False
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUp.Location = New System.Drawing.Point(168, 21)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 1
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'clstColumns
        '
        Me.clstColumns.FormattingEnabled = True
        Me.clstColumns.Items.AddRange(New Object() {"Type", "Item", "Address", "Unit #", "Note", "Note Date", "Author", "Category"})
        Me.clstColumns.Location = New System.Drawing.Point(10, 21)
        Me.clstColumns.Name = "clstColumns"
        Me.clstColumns.Size = New System.Drawing.Size(152, 199)
        Me.clstColumns.TabIndex = 0
        '
        'chkWrapNoteColumn
        '
        Me.chkWrapNoteColumn.AutoSize = True
        Me.chkWrapNoteColumn.BackColor = System.Drawing.Color.Transparent
        Me.chkWrapNoteColumn.Checked = True
        Me.chkWrapNoteColumn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWrapNoteColumn.Location = New System.Drawing.Point(31, 257)
        Me.chkWrapNoteColumn.Name = "chkWrapNoteColumn"
        Me.chkWrapNoteColumn.Size = New System.Drawing.Size(119, 17)
        Me.chkWrapNoteColumn.TabIndex = 2
        Me.chkWrapNoteColumn.Text = "Wrap 'Note' column"
        Me.chkWrapNoteColumn.UseVisualStyleBackColor = False
        '
        'chkAltRowColor
        '
        Me.chkAltRowColor.AutoSize = True
        Me.chkAltRowColor.BackColor = System.Drawing.Color.Transparent
        Me.chkAltRowColor.Checked = True
        Me.chkAltRowColor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAltRowColor.Location = New System.Drawing.Point(31, 277)
        Me.chkAltRowColor.Name = "chkAltRowColor"
        Me.chkAltRowColor.Size = New System.Drawing.Size(143, 17)
        Me.chkAltRowColor.TabIndex = 3
        Me.chkAltRowColor.Text = "Use alternating row color"
        Me.chkAltRowColor.UseVisualStyleBackColor = False
        '
        'cboDate
        '
        Me.cboDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDate.FormattingEnabled = True
        Me.cboDate.Items.AddRange(New Object() {"All Notes", "Last 30 Days", "Since [specified date]"})
        Me.cboDate.Location = New System.Drawing.Point(31, 300)
        Me.cboDate.Name = "cboDate"
        Me.cboDate.Size = New System.Drawing.Size(140, 21)
        Me.cboDate.TabIndex = 4
        '
        'dpDate
        '
        Me.dpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpDate.Location = New System.Drawing.Point(177, 301)
        Me.dpDate.Name = "dpDate"
        Me.dpDate.Size = New System.Drawing.Size(87, 20)
        Me.dpDate.TabIndex = 5
        Me.dpDate.Visible = False
        '
        'frmSelectNotesReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 337)
        Me.Controls.Add(Me.dpDate)
        Me.Controls.Add(Me.cboDate)
        Me.Controls.Add(Me.chkAltRowColor)
        Me.Controls.Add(Me.chkWrapNoteColumn)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectNotesReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Notes Report Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkUnitAccount As ControlsLib.TGCheckBox
    Friend WithEvents chkUnit As ControlsLib.TGCheckBox
    Friend WithEvents chkClient As ControlsLib.TGCheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rAll As ControlsLib.BMRadioButton
    Friend WithEvents rInternalOnly As ControlsLib.BMRadioButton
    Friend WithEvents rPublicOnly As ControlsLib.BMRadioButton
    Friend WithEvents rPublicPlusBoard As ControlsLib.BMRadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents clstColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents chkWrapNoteColumn As ControlsLib.TGCheckBox
    Friend WithEvents chkAltRowColor As ControlsLib.TGCheckBox
    Friend WithEvents cboDate As ControlsLib.BMComboBox
    Friend WithEvents dpDate As ControlsLib.BMDatePicker
    Friend WithEvents chkClientContactNotes As ControlsLib.TGCheckBox
End Class
