<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmployeeUsageReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmployeeUsageReport))
        Me.rAllEmployees = New ControlsLib.BMRadioButton()
        Me.rRole = New ControlsLib.BMRadioButton()
        Me.rEmployee = New ControlsLib.BMRadioButton()
        Me.cboRoles = New ControlsLib.BMComboBox()
        Me.cboEmployees = New ControlsLib.BMComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rAllDates = New ControlsLib.BMRadioButton()
        Me.rDate = New ControlsLib.BMRadioButton()
        Me.rSince = New ControlsLib.BMRadioButton()
        Me.rBetween = New ControlsLib.BMRadioButton()
        Me.dpDate = New ControlsLib.BMDatePicker()
        Me.dpSince = New ControlsLib.BMDatePicker()
        Me.dpBetweenStart = New ControlsLib.BMDatePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dpBetweenEnd = New ControlsLib.BMDatePicker()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnRun = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkShowCurrentStatus = New ControlsLib.TGCheckBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'rAllEmployees
        '
        Me.rAllEmployees.AutoSize = True
        Me.rAllEmployees.Checked = True
        Me.rAllEmployees.Location = New System.Drawing.Point(7, 6)
        Me.rAllEmployees.Name = "rAllEmployees"
        Me.rAllEmployees.Size = New System.Drawing.Size(89, 17)
        Me.rAllEmployees.TabIndex = 0
        Me.rAllEmployees.TabStop = True
        Me.rAllEmployees.Text = "All employees"
        Me.rAllEmployees.UseVisualStyleBackColor = False
        '
        'rRole
        '
        Me.rRole.AutoSize = True
        Me.rRole.Location = New System.Drawing.Point(7, 33)
        Me.rRole.Name = "rRole"
        Me.rRole.Size = New System.Drawing.Size(170, 17)
        Me.rRole.TabIndex = 1
        Me.rRole.Text = "All employees for selected role:"
        Me.rRole.UseVisualStyleBackColor = False
        '
        'rEmployee
        '
        Me.rEmployee.AutoSize = True
        Me.rEmployee.Location = New System.Drawing.Point(7, 60)
        Me.rEmployee.Name = "rEmployee"
        Me.rEmployee.Size = New System.Drawing.Size(118, 17)
        Me.rEmployee.TabIndex = 2
        Me.rEmployee.Text = "Selected employee:"
        Me.rEmployee.UseVisualStyleBackColor = False
        '
        'cboRoles
        '
        Me.cboRoles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRoles.Enabled = False
        Me.cboRoles.FormattingEnabled = True
        Me.cboRoles.Location = New System.Drawing.Point(183, 32)
        Me.cboRoles.Name = "cboRoles"
        Me.cboRoles.Size = New System.Drawing.Size(192, 21)
        Me.cboRoles.TabIndex = 3
        '
        'cboEmployees
        '
        Me.cboEmployees.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmployees.Enabled = False
        Me.cboEmployees.FormattingEnabled = True
        Me.cboEmployees.Location = New System.Drawing.Point(131, 59)
        Me.cboEmployees.Name = "cboEmployees"
        Me.cboEmployees.Size = New System.Drawing.Size(192, 21)
        Me.cboEmployees.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.cboEmployees)
        Me.Panel1.Controls.Add(Me.cboRoles)
        Me.Panel1.Controls.Add(Me.rEmployee)
        Me.Panel1.Controls.Add(Me.rRole)
        Me.Panel1.Controls.Add(Me.rAllEmployees)
        Me.Panel1.Location = New System.Drawing.Point(5, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(402, 93)
        Me.Panel1.TabIndex = 5
        '
        'rAllDates
        '
        Me.rAllDates.AutoSize = True
        Me.rAllDates.Checked = True
        Me.rAllDates.Location = New System.Drawing.Point(6, 9)
        Me.rAllDates.Name = "rAllDates"
        Me.rAllDates.Size = New System.Drawing.Size(65, 17)
        Me.rAllDates.TabIndex = 6
        Me.rAllDates.TabStop = True
        Me.rAllDates.Text = "All dates"
        Me.rAllDates.UseVisualStyleBackColor = False
        '
        'rDate
        '
        Me.rDate.AutoSize = True
        Me.rDate.Location = New System.Drawing.Point(6, 36)
        Me.rDate.Name = "rDate"
        Me.rDate.Size = New System.Drawing.Size(94, 17)
        Me.rDate.TabIndex = 7
        Me.rDate.Text = "Selected date:"
        Me.rDate.UseVisualStyleBackColor = False
        '
        'rSince
        '
        Me.rSince.AutoSize = True
        Me.rSince.Location = New System.Drawing.Point(6, 63)
        Me.rSince.Name = "rSince"
        Me.rSince.Size = New System.Drawing.Size(55, 17)
        Me.rSince.TabIndex = 8
        Me.rSince.Text = "Since:"
        Me.rSince.UseVisualStyleBackColor = False
        '
        'rBetween
        '
        Me.rBetween.AutoSize = True
        Me.rBetween.Location = New System.Drawing.Point(6, 90)
        Me.rBetween.Name = "rBetween"
        Me.rBetween.Size = New System.Drawing.Size(70, 17)
        Me.rBetween.TabIndex = 9
        Me.rBetween.Text = "Between:"
        Me.rBetween.UseVisualStyleBackColor = False
        '
        'dpDate
        '
        Me.dpDate.Enabled = False
        Me.dpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpDate.Location = New System.Drawing.Point(106, 36)
        Me.dpDate.Name = "dpDate"
        Me.dpDate.Size = New System.Drawing.Size(100, 20)
        Me.dpDate.TabIndex = 10
        '
        'dpSince
        '
        Me.dpSince.Enabled = False
        Me.dpSince.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpSince.Location = New System.Drawing.Point(67, 63)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.Size = New System.Drawing.Size(100, 20)
        Me.dpSince.TabIndex = 11
        '
        'dpBetweenStart
        '
        Me.dpBetweenStart.Enabled = False
        Me.dpBetweenStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpBetweenStart.Location = New System.Drawing.Point(76, 90)
        Me.dpBetweenStart.Name = "dpBetweenStart"
        Me.dpBetweenStart.Size = New System.Drawing.Size(100, 20)
        Me.dpBetweenStart.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(182, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "and"
        '
        'dpBetweenEnd
        '
        Me.dpBetweenEnd.Enabled = False
        Me.dpBetweenEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpBetweenEnd.Location = New System.Drawing.Point(213, 90)
        Me.dpBetweenEnd.Name = "dpBetweenEnd"
        Me.dpBetweenEnd.Size = New System.Drawing.Size(100, 20)
        Me.dpBetweenEnd.TabIndex = 14
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.dpBetweenEnd)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.dpBetweenStart)
        Me.Panel2.Controls.Add(Me.dpSince)
        Me.Panel2.Controls.Add(Me.dpDate)
        Me.Panel2.Controls.Add(Me.rBetween)
        Me.Panel2.Controls.Add(Me.rSince)
        Me.Panel2.Controls.Add(Me.rDate)
        Me.Panel2.Controls.Add(Me.rAllDates)
        Me.Panel2.Location = New System.Drawing.Point(6, 110)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(373, 123)
        Me.Panel2.TabIndex = 15
        '
        'btnRun
        '
        Me.btnRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRun.BackColor = System.Drawing.SystemColors.Control
        Me.btnRun.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnRun.ImageIndex = 3
        Me.btnRun.ImageList = Me.ImageList1
        Me.btnRun.Location = New System.Drawing.Point(243, 247)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(74, 27)
        Me.btnRun.TabIndex = 100
        Me.btnRun.Text = " Run"
        Me.btnRun.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRun.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(9, "PropertiesHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(323, 247)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 101
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkShowCurrentStatus
        '
        Me.chkShowCurrentStatus.AutoSize = True
        Me.chkShowCurrentStatus.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCurrentStatus.Location = New System.Drawing.Point(12, 247)
        Me.chkShowCurrentStatus.Name = "chkShowCurrentStatus"
        Me.chkShowCurrentStatus.Size = New System.Drawing.Size(120, 17)
        Me.chkShowCurrentStatus.TabIndex = 102
        Me.chkShowCurrentStatus.Text = "Show current status"
        Me.chkShowCurrentStatus.UseVisualStyleBackColor = False
        '
        'frmEmployeeUsageReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(409, 286)
        Me.Controls.Add(Me.chkShowCurrentStatus)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEmployeeUsageReport"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Employee Usage Report Options"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rAllEmployees As ControlsLib.BMRadioButton
    Friend WithEvents rRole As ControlsLib.BMRadioButton
    Friend WithEvents rEmployee As ControlsLib.BMRadioButton
    Friend WithEvents cboRoles As ControlsLib.BMComboBox
    Friend WithEvents cboEmployees As ControlsLib.BMComboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents rAllDates As ControlsLib.BMRadioButton
    Friend WithEvents rDate As ControlsLib.BMRadioButton
    Friend WithEvents rSince As ControlsLib.BMRadioButton
    Friend WithEvents rBetween As ControlsLib.BMRadioButton
    Friend WithEvents dpDate As ControlsLib.BMDatePicker
    Friend WithEvents dpSince As ControlsLib.BMDatePicker
    Friend WithEvents dpBetweenStart As ControlsLib.BMDatePicker
    Friend WithEvents Label1 As Label
    Friend WithEvents dpBetweenEnd As ControlsLib.BMDatePicker
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnRun As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkShowCurrentStatus As ControlsLib.TGCheckBox
End Class
