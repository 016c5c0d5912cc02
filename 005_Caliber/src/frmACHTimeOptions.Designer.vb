<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmACHTimeOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmACHTimeOptions))
        Me.rIncludeAll = New System.Windows.Forms.RadioButton()
        Me.rEndDate = New System.Windows.Forms.RadioButton()
        Me.dtpACHEndDate = New ControlsLib.BMDatePicker()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpEffectiveDate = New ControlsLib.BMDatePicker()
        Me.pbHelpEmailSettings = New System.Windows.Forms.PictureBox()
        Me.cmbCountry = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        CType(Me.dtpACHEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpACHEndDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpACHEndDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEffectiveDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEffectiveDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEffectiveDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpEmailSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rIncludeAll
        '
        Me.rIncludeAll.AutoSize = True
        Me.rIncludeAll.BackColor = System.Drawing.Color.Transparent
        Me.rIncludeAll.Location = New System.Drawing.Point(12, 63)
        Me.rIncludeAll.Name = "rIncludeAll"
        Me.rIncludeAll.Size = New System.Drawing.Size(219, 17)
        Me.rIncludeAll.TabIndex = 0
        Me.rIncludeAll.Text = "Include all valid ACH charges in ACH file."
        Me.rIncludeAll.UseVisualStyleBackColor = False
        '
        'rEndDate
        '
        Me.rEndDate.AutoSize = True
        Me.rEndDate.BackColor = System.Drawing.Color.Transparent
        Me.rEndDate.Checked = True
        Me.rEndDate.Location = New System.Drawing.Point(12, 12)
        Me.rEndDate.Name = "rEndDate"
        Me.rEndDate.Size = New System.Drawing.Size(289, 17)
        Me.rEndDate.TabIndex = 1
        Me.rEndDate.TabStop = True
        Me.rEndDate.Text = "Include only charges posted prior to the selected date."
        Me.rEndDate.UseVisualStyleBackColor = False
        '
        'dtpACHEndDate
        '
        Me.dtpACHEndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpACHEndDate.Checked = False
        Me.dtpACHEndDate.CustomFormat = "d"
        Me.dtpACHEndDate.DisplayWhenDisabled = False
        Me.dtpACHEndDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpACHEndDate.Enabled = False
        Me.dtpACHEndDate.Format = Nothing
        Me.dtpACHEndDate.Location = New System.Drawing.Point(36, 35)
        Me.dtpACHEndDate.Name = "dtpACHEndDate"
        Me.dtpACHEndDate.OverrideParentEnabledCheck = False
        Me.dtpACHEndDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpACHEndDate.Properties.NullText = " "
        Me.dtpACHEndDate.ShowCheckBox = False
        Me.dtpACHEndDate.Size = New System.Drawing.Size(116, 20)
        Me.dtpACHEndDate.TabIndex = 2
        Me.dtpACHEndDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 1
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(169, 175)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(90, 27)
        Me.btnSave.TabIndex = 18
        Me.btnSave.Text = " Select"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(260, 175)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Select effective date for ACH file:"
        '
        'dtpEffectiveDate
        '
        Me.dtpEffectiveDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpEffectiveDate.Checked = False
        Me.dtpEffectiveDate.CustomFormat = "d"
        Me.dtpEffectiveDate.DisplayWhenDisabled = False
        Me.dtpEffectiveDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpEffectiveDate.Format = Nothing
        Me.dtpEffectiveDate.Location = New System.Drawing.Point(179, 90)
        Me.dtpEffectiveDate.Name = "dtpEffectiveDate"
        Me.dtpEffectiveDate.OverrideParentEnabledCheck = False
        Me.dtpEffectiveDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpEffectiveDate.Properties.NullText = " "
        Me.dtpEffectiveDate.ShowCheckBox = False
        Me.dtpEffectiveDate.Size = New System.Drawing.Size(116, 20)
        Me.dtpEffectiveDate.TabIndex = 21
        Me.dtpEffectiveDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'pbHelpEmailSettings
        '
        Me.pbHelpEmailSettings.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpEmailSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpEmailSettings.Image = CType(resources.GetObject("pbHelpEmailSettings.Image"), System.Drawing.Image)
        Me.pbHelpEmailSettings.Location = New System.Drawing.Point(318, 13)
        Me.pbHelpEmailSettings.Name = "pbHelpEmailSettings"
        Me.pbHelpEmailSettings.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpEmailSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpEmailSettings.TabIndex = 125
        Me.pbHelpEmailSettings.TabStop = False
        Me.pbHelpEmailSettings.Tag = "77"
        '
        'cmbCountry
        '
        Me.cmbCountry.Location = New System.Drawing.Point(12, 167)
        Me.cmbCountry.Name = "cmbCountry"
        Me.cmbCountry.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCountry.Size = New System.Drawing.Size(100, 20)
        Me.cmbCountry.TabIndex = 126
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(12, 148)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(80, 13)
        Me.LabelControl1.TabIndex = 127
        Me.LabelControl1.Text = "Country Format:"
        '
        'frmACHTimeOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(346, 214)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.cmbCountry)
        Me.Controls.Add(Me.pbHelpEmailSettings)
        Me.Controls.Add(Me.dtpEffectiveDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dtpACHEndDate)
        Me.Controls.Add(Me.rEndDate)
        Me.Controls.Add(Me.rIncludeAll)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmACHTimeOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ACH Options"
        CType(Me.dtpACHEndDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpACHEndDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpACHEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEffectiveDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEffectiveDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEffectiveDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpEmailSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rIncludeAll As System.Windows.Forms.RadioButton
    Friend WithEvents rEndDate As System.Windows.Forms.RadioButton
    Friend WithEvents dtpACHEndDate As ControlsLib.BMDatePicker
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpEffectiveDate As ControlsLib.BMDatePicker
    Friend WithEvents pbHelpEmailSettings As System.Windows.Forms.PictureBox
    Friend WithEvents cmbCountry As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
