<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectNotesToPrint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectNotesToPrint))
        Me.btnSelect = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.rAll = New ControlsLib.BMRadioButton()
        Me.rBoardOK = New ControlsLib.BMRadioButton()
        Me.rPublic = New ControlsLib.BMRadioButton()
        Me.rInternal = New ControlsLib.BMRadioButton()
        Me.SuspendLayout()
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelect.ImageIndex = 3
        Me.btnSelect.ImageList = Me.ImageList1
        Me.btnSelect.Location = New System.Drawing.Point(228, 106)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(74, 27)
        Me.btnSelect.TabIndex = 9
        Me.btnSelect.Text = " Select"
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(5, "FillUpHS.BMP")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImageIndex = 1
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(308, 106)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = " Cancel"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.BackColor = System.Drawing.Color.Transparent
        Me.rAll.Location = New System.Drawing.Point(12, 12)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(203, 17)
        Me.rAll.TabIndex = 10
        Me.rAll.Text = "Print all notes (internal and public)"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'rBoardOK
        '
        Me.rBoardOK.AutoSize = True
        Me.rBoardOK.BackColor = System.Drawing.Color.Transparent
        Me.rBoardOK.Checked = True
        Me.rBoardOK.Location = New System.Drawing.Point(12, 35)
        Me.rBoardOK.Name = "rBoardOK"
        Me.rBoardOK.Size = New System.Drawing.Size(372, 17)
        Me.rBoardOK.TabIndex = 11
        Me.rBoardOK.TabStop = True
        Me.rBoardOK.Text = "Print public notes and internal notes marked as 'Board Member OK'"
        Me.rBoardOK.UseVisualStyleBackColor = False
        '
        'rPublic
        '
        Me.rPublic.AutoSize = True
        Me.rPublic.BackColor = System.Drawing.Color.Transparent
        Me.rPublic.Location = New System.Drawing.Point(12, 58)
        Me.rPublic.Name = "rPublic"
        Me.rPublic.Size = New System.Drawing.Size(141, 17)
        Me.rPublic.TabIndex = 12
        Me.rPublic.Text = "Print public notes only"
        Me.rPublic.UseVisualStyleBackColor = False
        '
        'rInternal
        '
        Me.rInternal.AutoSize = True
        Me.rInternal.BackColor = System.Drawing.Color.Transparent
        Me.rInternal.Location = New System.Drawing.Point(12, 81)
        Me.rInternal.Name = "rInternal"
        Me.rInternal.Size = New System.Drawing.Size(149, 17)
        Me.rInternal.TabIndex = 13
        Me.rInternal.Text = "Print internal notes only"
        Me.rInternal.UseVisualStyleBackColor = False
        '
        'frmSelectNotesToPrint
        '
        Me.AcceptButton = Me.btnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(387, 138)
        Me.Controls.Add(Me.rInternal)
        Me.Controls.Add(Me.rPublic)
        Me.Controls.Add(Me.rBoardOK)
        Me.Controls.Add(Me.rAll)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectNotesToPrint"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Notes To Print"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSelect As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents rAll As ControlsLib.BMRadioButton
    Friend WithEvents rBoardOK As ControlsLib.BMRadioButton
    Friend WithEvents rPublic As ControlsLib.BMRadioButton
    Friend WithEvents rInternal As ControlsLib.BMRadioButton
End Class
