<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientImportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientImportOptions))
        Me.rSpreadsheet = New ControlsLib.BMRadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rTops = New ControlsLib.BMRadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkCreateGroups = New ControlsLib.TGCheckBox()
        Me.btnContinue = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.SuspendLayout()
        '
        'rSpreadsheet
        '
        Me.rSpreadsheet.AutoSize = True
        Me.rSpreadsheet.BackColor = System.Drawing.Color.Transparent
        Me.rSpreadsheet.Checked = True
        Me.rSpreadsheet.Location = New System.Drawing.Point(31, 27)
        Me.rSpreadsheet.Name = "rSpreadsheet"
        Me.rSpreadsheet.Size = New System.Drawing.Size(158, 17)
        Me.rSpreadsheet.TabIndex = 0
        Me.rSpreadsheet.TabStop = True
        Me.rSpreadsheet.Text = "Microsoft Excel spreadsheet"
        Me.rSpreadsheet.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Import From:"
        '
        'rTops
        '
        Me.rTops.AutoSize = True
        Me.rTops.BackColor = System.Drawing.Color.Transparent
        Me.rTops.Location = New System.Drawing.Point(31, 50)
        Me.rTops.Name = "rTops"
        Me.rTops.Size = New System.Drawing.Size(228, 17)
        Me.rTops.TabIndex = 2
        Me.rTops.Text = "Tops database (export) - COMMINFO.MDB"
        Me.rTops.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Options:"
        '
        'chkCreateGroups
        '
        Me.chkCreateGroups.AutoSize = True
        Me.chkCreateGroups.BackColor = System.Drawing.Color.Transparent
        Me.chkCreateGroups.Checked = True
        Me.chkCreateGroups.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCreateGroups.Location = New System.Drawing.Point(31, 105)
        Me.chkCreateGroups.Name = "chkCreateGroups"
        Me.chkCreateGroups.Size = New System.Drawing.Size(125, 17)
        Me.chkCreateGroups.TabIndex = 4
        Me.chkCreateGroups.Text = "Create group records"
        Me.chkCreateGroups.UseVisualStyleBackColor = False
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.BackColor = System.Drawing.SystemColors.Control
        Me.btnContinue.ImageIndex = 3
        Me.btnContinue.ImageList = Me.ImageList1
        Me.btnContinue.Location = New System.Drawing.Point(188, 123)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(76, 27)
        Me.btnContinue.TabIndex = 13
        Me.btnContinue.Text = " Continue"
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(5, "DoubleRightArrowHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(270, 123)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmClientImportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(353, 157)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkCreateGroups)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rTops)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rSpreadsheet)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmClientImportOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Client Import Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rSpreadsheet As ControlsLib.BMRadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rTops As ControlsLib.BMRadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkCreateGroups As ControlsLib.TGCheckBox
    Friend WithEvents btnContinue As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
End Class
