<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBoardPacketReportOptions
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
        Me.grpDateRange = New System.Windows.Forms.GroupBox()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.dtpTo = New ControlsLib.BMDatePicker()
        Me.dtpFrom = New ControlsLib.BMDatePicker()
        Me.grpMaintenance = New System.Windows.Forms.GroupBox()
        Me.rbMaintenanceLatest = New System.Windows.Forms.RadioButton()
        Me.rbMaintenanceCreated = New System.Windows.Forms.RadioButton()
        Me.grpViolations = New System.Windows.Forms.GroupBox()
        Me.rbViolationsLatest = New System.Windows.Forms.RadioButton()
        Me.rbViolationsCreated = New System.Windows.Forms.RadioButton()
        Me.grpArchitectural = New System.Windows.Forms.GroupBox()
        Me.rbArchitecturalLatest = New System.Windows.Forms.RadioButton()
        Me.rbArchitecturalCreated = New System.Windows.Forms.RadioButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.grpDateRange.SuspendLayout()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMaintenance.SuspendLayout()
        Me.grpViolations.SuspendLayout()
        Me.grpArchitectural.SuspendLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpDateRange
        '
        Me.grpDateRange.Controls.Add(Me.lblTo)
        Me.grpDateRange.Controls.Add(Me.lblFrom)
        Me.grpDateRange.Controls.Add(Me.dtpTo)
        Me.grpDateRange.Controls.Add(Me.dtpFrom)
        Me.grpDateRange.Location = New System.Drawing.Point(12, 12)
        Me.grpDateRange.Name = "grpDateRange"
        Me.grpDateRange.Size = New System.Drawing.Size(536, 72)
        Me.grpDateRange.TabIndex = 0
        Me.grpDateRange.TabStop = False
        Me.grpDateRange.Text = "Date Range"
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(209, 31)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(23, 13)
        Me.lblTo.TabIndex = 3
        Me.lblTo.Text = "To:"
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(16, 31)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(33, 13)
        Me.lblFrom.TabIndex = 2
        Me.lblFrom.Text = "From:"
        '
        'dtpTo
        '
        Me.dtpTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpTo.Checked = False
        Me.dtpTo.CustomFormat = "d"
        Me.dtpTo.DisplayWhenDisabled = False
        Me.dtpTo.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpTo.Format = Nothing
        Me.dtpTo.Location = New System.Drawing.Point(240, 27)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.OverrideParentEnabledCheck = False
        Me.dtpTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTo.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.[DateTime]
        Me.dtpTo.Properties.NullText = " "
        Me.dtpTo.ShowCheckBox = False
        Me.dtpTo.Size = New System.Drawing.Size(120, 20)
        Me.dtpTo.TabIndex = 1
        Me.dtpTo.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'dtpFrom
        '
        Me.dtpFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpFrom.Checked = False
        Me.dtpFrom.CustomFormat = "d"
        Me.dtpFrom.DisplayWhenDisabled = False
        Me.dtpFrom.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpFrom.Format = Nothing
        Me.dtpFrom.Location = New System.Drawing.Point(62, 27)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.OverrideParentEnabledCheck = False
        Me.dtpFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.[DateTime]
        Me.dtpFrom.Properties.NullText = " "
        Me.dtpFrom.ShowCheckBox = False
        Me.dtpFrom.Size = New System.Drawing.Size(120, 20)
        Me.dtpFrom.TabIndex = 0
        Me.dtpFrom.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'grpMaintenance
        '
        Me.grpMaintenance.Controls.Add(Me.rbMaintenanceLatest)
        Me.grpMaintenance.Controls.Add(Me.rbMaintenanceCreated)
        Me.grpMaintenance.Location = New System.Drawing.Point(12, 92)
        Me.grpMaintenance.Name = "grpMaintenance"
        Me.grpMaintenance.Size = New System.Drawing.Size(536, 72)
        Me.grpMaintenance.TabIndex = 1
        Me.grpMaintenance.TabStop = False
        Me.grpMaintenance.Text = "Maintenance Date Option"
        '
        'rbMaintenanceLatest
        '
        Me.rbMaintenanceLatest.AutoSize = True
        Me.rbMaintenanceLatest.Location = New System.Drawing.Point(170, 30)
        Me.rbMaintenanceLatest.Name = "rbMaintenanceLatest"
        Me.rbMaintenanceLatest.Size = New System.Drawing.Size(147, 17)
        Me.rbMaintenanceLatest.TabIndex = 1
        Me.rbMaintenanceLatest.TabStop = True
        Me.rbMaintenanceLatest.Text = "Latest Status/Action Date"
        Me.rbMaintenanceLatest.UseVisualStyleBackColor = True
        '
        'rbMaintenanceCreated
        '
        Me.rbMaintenanceCreated.AutoSize = True
        Me.rbMaintenanceCreated.Location = New System.Drawing.Point(16, 30)
        Me.rbMaintenanceCreated.Name = "rbMaintenanceCreated"
        Me.rbMaintenanceCreated.Size = New System.Drawing.Size(87, 17)
        Me.rbMaintenanceCreated.TabIndex = 0
        Me.rbMaintenanceCreated.TabStop = True
        Me.rbMaintenanceCreated.Text = "Created Date"
        Me.rbMaintenanceCreated.UseVisualStyleBackColor = True
        '
        'grpViolations
        '
        Me.grpViolations.Controls.Add(Me.rbViolationsLatest)
        Me.grpViolations.Controls.Add(Me.rbViolationsCreated)
        Me.grpViolations.Location = New System.Drawing.Point(12, 172)
        Me.grpViolations.Name = "grpViolations"
        Me.grpViolations.Size = New System.Drawing.Size(536, 72)
        Me.grpViolations.TabIndex = 2
        Me.grpViolations.TabStop = False
        Me.grpViolations.Text = "Violations Date Option"
        '
        'rbViolationsLatest
        '
        Me.rbViolationsLatest.AutoSize = True
        Me.rbViolationsLatest.Location = New System.Drawing.Point(170, 30)
        Me.rbViolationsLatest.Name = "rbViolationsLatest"
        Me.rbViolationsLatest.Size = New System.Drawing.Size(147, 17)
        Me.rbViolationsLatest.TabIndex = 1
        Me.rbViolationsLatest.TabStop = True
        Me.rbViolationsLatest.Text = "Latest Status/Action Date"
        Me.rbViolationsLatest.UseVisualStyleBackColor = True
        '
        'rbViolationsCreated
        '
        Me.rbViolationsCreated.AutoSize = True
        Me.rbViolationsCreated.Location = New System.Drawing.Point(16, 30)
        Me.rbViolationsCreated.Name = "rbViolationsCreated"
        Me.rbViolationsCreated.Size = New System.Drawing.Size(87, 17)
        Me.rbViolationsCreated.TabIndex = 0
        Me.rbViolationsCreated.TabStop = True
        Me.rbViolationsCreated.Text = "Created Date"
        Me.rbViolationsCreated.UseVisualStyleBackColor = True
        '
        'grpArchitectural
        '
        Me.grpArchitectural.Controls.Add(Me.rbArchitecturalLatest)
        Me.grpArchitectural.Controls.Add(Me.rbArchitecturalCreated)
        Me.grpArchitectural.Location = New System.Drawing.Point(12, 252)
        Me.grpArchitectural.Name = "grpArchitectural"
        Me.grpArchitectural.Size = New System.Drawing.Size(536, 72)
        Me.grpArchitectural.TabIndex = 3
        Me.grpArchitectural.TabStop = False
        Me.grpArchitectural.Text = "Architectural Requests Date Option"
        '
        'rbArchitecturalLatest
        '
        Me.rbArchitecturalLatest.AutoSize = True
        Me.rbArchitecturalLatest.Location = New System.Drawing.Point(170, 30)
        Me.rbArchitecturalLatest.Name = "rbArchitecturalLatest"
        Me.rbArchitecturalLatest.Size = New System.Drawing.Size(104, 17)
        Me.rbArchitecturalLatest.TabIndex = 1
        Me.rbArchitecturalLatest.TabStop = True
        Me.rbArchitecturalLatest.Text = "Next Action Date"
        Me.rbArchitecturalLatest.UseVisualStyleBackColor = True
        '
        'rbArchitecturalCreated
        '
        Me.rbArchitecturalCreated.AutoSize = True
        Me.rbArchitecturalCreated.Location = New System.Drawing.Point(16, 30)
        Me.rbArchitecturalCreated.Name = "rbArchitecturalCreated"
        Me.rbArchitecturalCreated.Size = New System.Drawing.Size(87, 17)
        Me.rbArchitecturalCreated.TabIndex = 0
        Me.rbArchitecturalCreated.TabStop = True
        Me.rbArchitecturalCreated.Text = "Created Date"
        Me.rbArchitecturalCreated.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(468, 330)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnOK.Location = New System.Drawing.Point(382, 330)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'frmBoardPacketReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 365)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grpArchitectural)
        Me.Controls.Add(Me.grpViolations)
        Me.Controls.Add(Me.grpMaintenance)
        Me.Controls.Add(Me.grpDateRange)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBoardPacketReportOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Board Packet Report Options"
        Me.grpDateRange.ResumeLayout(False)
        Me.grpDateRange.PerformLayout()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMaintenance.ResumeLayout(False)
        Me.grpMaintenance.PerformLayout()
        Me.grpViolations.ResumeLayout(False)
        Me.grpViolations.PerformLayout()
        Me.grpArchitectural.ResumeLayout(False)
        Me.grpArchitectural.PerformLayout()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpDateRange As GroupBox
    Friend WithEvents lblTo As Label
    Friend WithEvents lblFrom As Label
    Friend WithEvents dtpTo As ControlsLib.BMDatePicker
    Friend WithEvents dtpFrom As ControlsLib.BMDatePicker
    Friend WithEvents grpMaintenance As GroupBox
    Friend WithEvents rbMaintenanceLatest As RadioButton
    Friend WithEvents rbMaintenanceCreated As RadioButton
    Friend WithEvents grpViolations As GroupBox
    Friend WithEvents rbViolationsLatest As RadioButton
    Friend WithEvents rbViolationsCreated As RadioButton
    Friend WithEvents grpArchitectural As GroupBox
    Friend WithEvents rbArchitecturalLatest As RadioButton
    Friend WithEvents rbArchitecturalCreated As RadioButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
End Class
