<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResize
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResize))
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.lblCurHeight = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txtNewHeight = New ControlsLib.DJTextBox()
    Me.txtNewWidth = New ControlsLib.DJTextBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.chkMaintainAspect = New ControlsLib.TGCheckBox()
    Me.lblCurWidth = New System.Windows.Forms.Label()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.btnCancel = New ControlsLib.DJButton()
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.btnSave = New ControlsLib.DJButton()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.BackColor = System.Drawing.Color.Transparent
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(12, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(82, 13)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Current Settings"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.BackColor = System.Drawing.Color.Transparent
    Me.Label2.Location = New System.Drawing.Point(31, 31)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(45, 13)
    Me.Label2.TabIndex = 1
    Me.Label2.Text = "Height:"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.BackColor = System.Drawing.Color.Transparent
    Me.Label3.Location = New System.Drawing.Point(31, 54)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(42, 13)
    Me.Label3.TabIndex = 2
    Me.Label3.Text = "Width:"
    '
    'lblCurHeight
    '
    Me.lblCurHeight.BackColor = System.Drawing.SystemColors.Control
    Me.lblCurHeight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblCurHeight.Location = New System.Drawing.Point(78, 30)
    Me.lblCurHeight.Name = "lblCurHeight"
    Me.lblCurHeight.Size = New System.Drawing.Size(63, 18)
    Me.lblCurHeight.TabIndex = 3
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.BackColor = System.Drawing.Color.Transparent
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.Location = New System.Drawing.Point(12, 96)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(70, 13)
    Me.Label4.TabIndex = 5
    Me.Label4.Text = "New Settings"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.BackColor = System.Drawing.Color.Transparent
    Me.Label5.Location = New System.Drawing.Point(31, 120)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(45, 13)
    Me.Label5.TabIndex = 6
    Me.Label5.Text = "Height:"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.BackColor = System.Drawing.Color.Transparent
    Me.Label6.Location = New System.Drawing.Point(31, 145)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(42, 13)
    Me.Label6.TabIndex = 7
    Me.Label6.Text = "Width:"
    '
    'txtNewHeight
    '
    Me.txtNewHeight.Location = New System.Drawing.Point(78, 117)
    Me.txtNewHeight.Name = "txtNewHeight"
    Me.txtNewHeight.Size = New System.Drawing.Size(63, 20)
    Me.txtNewHeight.TabIndex = 8
    '
    'txtNewWidth
    '
    Me.txtNewWidth.Location = New System.Drawing.Point(78, 142)
    Me.txtNewWidth.Name = "txtNewWidth"
    Me.txtNewWidth.Size = New System.Drawing.Size(63, 20)
    Me.txtNewWidth.TabIndex = 9
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.BackColor = System.Drawing.Color.Transparent
    Me.Label7.Location = New System.Drawing.Point(147, 120)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(36, 13)
    Me.Label7.TabIndex = 10
    Me.Label7.Text = "pixels"
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.BackColor = System.Drawing.Color.Transparent
    Me.Label8.Location = New System.Drawing.Point(147, 145)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(36, 13)
    Me.Label8.TabIndex = 11
    Me.Label8.Text = "pixels"
    '
    'chkMaintainAspect
    '
    Me.chkMaintainAspect.AutoSize = True
    Me.chkMaintainAspect.BackColor = System.Drawing.Color.Transparent
    Me.chkMaintainAspect.Checked = True
    Me.chkMaintainAspect.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkMaintainAspect.Location = New System.Drawing.Point(34, 178)
    Me.chkMaintainAspect.Name = "chkMaintainAspect"
    Me.chkMaintainAspect.Size = New System.Drawing.Size(139, 17)
    Me.chkMaintainAspect.TabIndex = 12
    Me.chkMaintainAspect.Text = "Maintain Aspect Ratio"
    Me.chkMaintainAspect.UseVisualStyleBackColor = False
    '
    'lblCurWidth
    '
    Me.lblCurWidth.BackColor = System.Drawing.SystemColors.Control
    Me.lblCurWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblCurWidth.Location = New System.Drawing.Point(78, 53)
    Me.lblCurWidth.Name = "lblCurWidth"
    Me.lblCurWidth.Size = New System.Drawing.Size(63, 18)
    Me.lblCurWidth.TabIndex = 13
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.BackColor = System.Drawing.Color.Transparent
    Me.Label10.Location = New System.Drawing.Point(147, 31)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(36, 13)
    Me.Label10.TabIndex = 14
    Me.Label10.Text = "pixels"
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.BackColor = System.Drawing.Color.Transparent
    Me.Label11.Location = New System.Drawing.Point(147, 54)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(36, 13)
    Me.Label11.TabIndex = 15
    Me.Label11.Text = "pixels"
    '
    'btnCancel
    '
    Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.ImageIndex = 1
    Me.btnCancel.ImageList = Me.ImageList1
    Me.btnCancel.Location = New System.Drawing.Point(133, 211)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(74, 27)
    Me.btnCancel.TabIndex = 16
    Me.btnCancel.Text = " Cancel"
    Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnCancel.UseVisualStyleBackColor = False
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
    Me.btnSave.BackColor = System.Drawing.SystemColors.Control
    Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnSave.ImageIndex = 0
    Me.btnSave.ImageList = Me.ImageList1
    Me.btnSave.Location = New System.Drawing.Point(53, 211)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(74, 27)
    Me.btnSave.TabIndex = 17
    Me.btnSave.Text = " Save"
    Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnSave.UseVisualStyleBackColor = False
    '
    'frmResize
    '
    Me.AcceptButton = Me.btnSave
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(210, 241)
    Me.Controls.Add(Me.btnSave)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.Label11)
    Me.Controls.Add(Me.Label10)
    Me.Controls.Add(Me.lblCurWidth)
    Me.Controls.Add(Me.chkMaintainAspect)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.txtNewWidth)
    Me.Controls.Add(Me.txtNewHeight)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.lblCurHeight)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmResize"
    Me.ShowIcon = False
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Resize Image"
    Me.ResumeLayout(False)
    Me.PerformLayout

End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCurHeight As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNewHeight As ControlsLib.DJTextBox
    Friend WithEvents txtNewWidth As ControlsLib.DJTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkMaintainAspect As ControlsLib.TGCheckBox
    Friend WithEvents lblCurWidth As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
