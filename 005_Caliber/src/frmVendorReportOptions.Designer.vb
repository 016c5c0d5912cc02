<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVendorReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVendorReportOptions))
        Me.btnNext = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.rMaster = New ControlsLib.BMRadioButton()
        Me.rSelected = New ControlsLib.BMRadioButton()
        Me.cboGroupBy = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.clstColumns = New ControlsLib.TGCheckedListBox()
        Me.cboClients = New SharedObjects.kwCombobox()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.cboActivityTypes = New SharedObjects.kwCombobox()
        Me.rActivityType = New ControlsLib.BMRadioButton()
        Me.btnClearSettings = New ControlsLib.DJButton()
        Me.chkActiveOnly = New ControlsLib.TGCheckBox()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.BackColor = System.Drawing.SystemColors.Control
        Me.btnNext.ImageIndex = 3
        Me.btnNext.ImageList = Me.ImageList1
        Me.btnNext.Location = New System.Drawing.Point(228, 416)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(74, 27)
        Me.btnNext.TabIndex = 121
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
        Me.btnCancel.Location = New System.Drawing.Point(308, 416)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 120
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'rMaster
        '
        Me.rMaster.AutoSize = True
        Me.rMaster.BackColor = System.Drawing.Color.Transparent
        Me.rMaster.Checked = True
        Me.rMaster.Location = New System.Drawing.Point(9, 8)
        Me.rMaster.Name = "rMaster"
        Me.rMaster.Size = New System.Drawing.Size(113, 17)
        Me.rMaster.TabIndex = 122
        Me.rMaster.TabStop = True
        Me.rMaster.Text = "Master Vendor List"
        Me.rMaster.UseVisualStyleBackColor = False
        '
        'rSelected
        '
        Me.rSelected.AutoSize = True
        Me.rSelected.BackColor = System.Drawing.Color.Transparent
        Me.rSelected.Location = New System.Drawing.Point(9, 29)
        Me.rSelected.Name = "rSelected"
        Me.rSelected.Size = New System.Drawing.Size(165, 17)
        Me.rSelected.TabIndex = 123
        Me.rSelected.Text = "Vendor List for selected Client"
        Me.rSelected.UseVisualStyleBackColor = False
        '
        'cboGroupBy
        '
        Me.cboGroupBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroupBy.FormattingEnabled = True
        Me.cboGroupBy.Items.AddRange(New Object() {"Client Assignment", "Activity Type", "Do Not Group"})
        Me.cboGroupBy.Location = New System.Drawing.Point(66, 160)
        Me.cboGroupBy.Name = "cboGroupBy"
        Me.cboGroupBy.Size = New System.Drawing.Size(121, 21)
        Me.cboGroupBy.TabIndex = 126
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 163)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 127
        Me.Label1.Text = "Group By:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 204)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 128
        Me.Label2.Text = "Columns:"
        '
        'clstColumns
        '
        Me.clstColumns.ColumnWidth = 165
        Me.clstColumns.FormattingEnabled = True
        Me.clstColumns.Items.AddRange(New Object() {"CompanyName - Location", "CompanyName", "dba Name", "Location", "Address1", "Address2", "City", "State", "County", "ZipCode", "Country", "Phone", "Fax", "Email", "PrimaryContact", "ContactPhone", "ContactFax", "ContactEmail", "Insurance"})
        Me.clstColumns.Location = New System.Drawing.Point(9, 220)
        Me.clstColumns.MultiColumn = True
        Me.clstColumns.Name = "clstColumns"
        Me.clstColumns.Size = New System.Drawing.Size(344, 184)
        Me.clstColumns.TabIndex = 129
        '
        'cboClients
        '
        Me.cboClients.Enabled = False
        Me.cboClients.FormattingEnabled = True
        Me.cboClients.Location = New System.Drawing.Point(39, 49)
        Me.cboClients.MustMatch = True
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Size = New System.Drawing.Size(340, 21)
        Me.cboClients.TabIndex = 124
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackColor = System.Drawing.SystemColors.Control
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.Enabled = False
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(359, 249)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 131
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackColor = System.Drawing.SystemColors.Control
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.Enabled = False
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(359, 220)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 130
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'cboActivityTypes
        '
        Me.cboActivityTypes.Enabled = False
        Me.cboActivityTypes.FormattingEnabled = True
        Me.cboActivityTypes.Location = New System.Drawing.Point(39, 100)
        Me.cboActivityTypes.MustMatch = True
        Me.cboActivityTypes.Name = "cboActivityTypes"
        Me.cboActivityTypes.Size = New System.Drawing.Size(340, 21)
        Me.cboActivityTypes.TabIndex = 133
        '
        'rActivityType
        '
        Me.rActivityType.AutoSize = True
        Me.rActivityType.BackColor = System.Drawing.Color.Transparent
        Me.rActivityType.Location = New System.Drawing.Point(9, 80)
        Me.rActivityType.Name = "rActivityType"
        Me.rActivityType.Size = New System.Drawing.Size(200, 17)
        Me.rActivityType.TabIndex = 132
        Me.rActivityType.Text = "Vendor List for selected Activity Type"
        Me.rActivityType.UseVisualStyleBackColor = False
        '
        'btnClearSettings
        '
        Me.btnClearSettings.Location = New System.Drawing.Point(9, 416)
        Me.btnClearSettings.Name = "btnClearSettings"
        Me.btnClearSettings.Size = New System.Drawing.Size(97, 27)
        Me.btnClearSettings.TabIndex = 134
        Me.btnClearSettings.Text = "Clear Settings"
        Me.btnClearSettings.UseVisualStyleBackColor = False
        '
        'chkActiveOnly
        '
        Me.chkActiveOnly.AutoSize = True
        Me.chkActiveOnly.BackColor = System.Drawing.Color.Transparent
        Me.chkActiveOnly.Checked = True
        Me.chkActiveOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActiveOnly.Location = New System.Drawing.Point(231, 162)
        Me.chkActiveOnly.Name = "chkActiveOnly"
        Me.chkActiveOnly.Size = New System.Drawing.Size(148, 17)
        Me.chkActiveOnly.TabIndex = 135
        Me.chkActiveOnly.Text = "Show active vendors only"
        Me.chkActiveOnly.UseVisualStyleBackColor = False
        '
        'frmVendorReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(388, 454)
        Me.Controls.Add(Me.chkActiveOnly)
        Me.Controls.Add(Me.btnClearSettings)
        Me.Controls.Add(Me.cboActivityTypes)
        Me.Controls.Add(Me.rActivityType)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.clstColumns)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboGroupBy)
        Me.Controls.Add(Me.cboClients)
        Me.Controls.Add(Me.rSelected)
        Me.Controls.Add(Me.rMaster)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVendorReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Vendor Report Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents rMaster As ControlsLib.BMRadioButton
    Friend WithEvents rSelected As ControlsLib.BMRadioButton
    Friend WithEvents cboClients As SharedObjects.kwCombobox
    Friend WithEvents cboGroupBy As ControlsLib.BMComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents clstColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents cboActivityTypes As SharedObjects.kwCombobox
    Friend WithEvents rActivityType As ControlsLib.BMRadioButton
    Friend WithEvents btnClearSettings As ControlsLib.DJButton
    Friend WithEvents chkActiveOnly As ControlsLib.TGCheckBox
End Class
