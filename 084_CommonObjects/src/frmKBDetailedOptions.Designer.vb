<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKBDetailedOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKBDetailedOptions))
        Me.btnSelect = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkIncludeViolations = New ControlsLib.TGCheckBox()
        Me.chkIncludeProblems = New ControlsLib.TGCheckBox()
        Me.chkIncludeInactive = New ControlsLib.TGCheckBox()
        Me.rdoAllTime = New System.Windows.Forms.RadioButton()
        Me.rdoSetRange = New System.Windows.Forms.RadioButton()
        Me.pnlDates = New System.Windows.Forms.Panel()
        Me.dtpEnd = New ControlsLib.BMDatePicker()
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.dtpStart = New ControlsLib.BMDatePicker()
        Me.lblStartDate = New System.Windows.Forms.Label()
        Me.pnlDates.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.Image = CType(resources.GetObject("btnSelect.Image"), System.Drawing.Image)
        Me.btnSelect.Location = New System.Drawing.Point(124, 187)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(75, 27)
        Me.btnSelect.TabIndex = 3
        Me.btnSelect.Text = "&Select"
        Me.btnSelect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(205, 187)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkIncludeViolations
        '
        Me.chkIncludeViolations.AutoSize = True
        Me.chkIncludeViolations.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeViolations.Checked = True
        Me.chkIncludeViolations.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeViolations.Location = New System.Drawing.Point(12, 12)
        Me.chkIncludeViolations.Name = "chkIncludeViolations"
        Me.chkIncludeViolations.Size = New System.Drawing.Size(119, 17)
        Me.chkIncludeViolations.TabIndex = 0
        Me.chkIncludeViolations.Text = "Include Violations"
        Me.chkIncludeViolations.UseVisualStyleBackColor = False
        '
        'chkIncludeProblems
        '
        Me.chkIncludeProblems.AutoSize = True
        Me.chkIncludeProblems.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeProblems.Checked = True
        Me.chkIncludeProblems.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeProblems.Location = New System.Drawing.Point(12, 35)
        Me.chkIncludeProblems.Name = "chkIncludeProblems"
        Me.chkIncludeProblems.Size = New System.Drawing.Size(184, 17)
        Me.chkIncludeProblems.TabIndex = 1
        Me.chkIncludeProblems.Text = "Include Maintenance Problems"
        Me.chkIncludeProblems.UseVisualStyleBackColor = False
        '
        'chkIncludeInactive
        '
        Me.chkIncludeInactive.AutoSize = True
        Me.chkIncludeInactive.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeInactive.Location = New System.Drawing.Point(12, 58)
        Me.chkIncludeInactive.Name = "chkIncludeInactive"
        Me.chkIncludeInactive.Size = New System.Drawing.Size(208, 17)
        Me.chkIncludeInactive.TabIndex = 2
        Me.chkIncludeInactive.Text = "Show Inactive Categories and Items"
        Me.chkIncludeInactive.UseVisualStyleBackColor = False
        '
        'rdoAllTime
        '
        Me.rdoAllTime.AutoSize = True
        Me.rdoAllTime.BackColor = System.Drawing.Color.Transparent
        Me.rdoAllTime.Checked = True
        Me.rdoAllTime.Location = New System.Drawing.Point(12, 81)
        Me.rdoAllTime.Name = "rdoAllTime"
        Me.rdoAllTime.Size = New System.Drawing.Size(64, 17)
        Me.rdoAllTime.TabIndex = 5
        Me.rdoAllTime.TabStop = True
        Me.rdoAllTime.Text = "All Time"
        Me.rdoAllTime.UseVisualStyleBackColor = False
        '
        'rdoSetRange
        '
        Me.rdoSetRange.AutoSize = True
        Me.rdoSetRange.BackColor = System.Drawing.Color.Transparent
        Me.rdoSetRange.Location = New System.Drawing.Point(12, 104)
        Me.rdoSetRange.Name = "rdoSetRange"
        Me.rdoSetRange.Size = New System.Drawing.Size(85, 17)
        Me.rdoSetRange.TabIndex = 6
        Me.rdoSetRange.Text = "Date Range"
        Me.rdoSetRange.UseVisualStyleBackColor = False
        '
        'pnlDates
        '
        Me.pnlDates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDates.BackColor = System.Drawing.Color.Transparent
        Me.pnlDates.Controls.Add(Me.dtpEnd)
        Me.pnlDates.Controls.Add(Me.lblEndDate)
        Me.pnlDates.Controls.Add(Me.dtpStart)
        Me.pnlDates.Controls.Add(Me.lblStartDate)
        Me.pnlDates.Enabled = False
        Me.pnlDates.Location = New System.Drawing.Point(12, 127)
        Me.pnlDates.Name = "pnlDates"
        Me.pnlDates.Size = New System.Drawing.Size(268, 52)
        Me.pnlDates.TabIndex = 7
        '
        'dtpEnd
        '
        Me.dtpEnd.CustomFormat = "MM/dd/yyyy"
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEnd.Location = New System.Drawing.Point(85, 29)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(180, 20)
        Me.dtpEnd.TabIndex = 3
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.Location = New System.Drawing.Point(21, 31)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(54, 13)
        Me.lblEndDate.TabIndex = 2
        Me.lblEndDate.Text = "End Date"
        '
        'dtpStart
        '
        Me.dtpStart.CustomFormat = "MM/dd/yyyy"
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStart.Location = New System.Drawing.Point(85, 3)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(180, 20)
        Me.dtpStart.TabIndex = 1
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Location = New System.Drawing.Point(21, 5)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(58, 13)
        Me.lblStartDate.TabIndex = 0
        Me.lblStartDate.Text = "Start Date"
        '
        'frmKBDetailedOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 222)
        Me.Controls.Add(Me.pnlDates)
        Me.Controls.Add(Me.rdoSetRange)
        Me.Controls.Add(Me.rdoAllTime)
        Me.Controls.Add(Me.chkIncludeInactive)
        Me.Controls.Add(Me.chkIncludeProblems)
        Me.Controls.Add(Me.chkIncludeViolations)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmKBDetailedOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Knowledge Base Report Options"
        Me.pnlDates.ResumeLayout(False)
        Me.pnlDates.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSelect As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkIncludeViolations As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeProblems As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeInactive As ControlsLib.TGCheckBox
    Friend WithEvents rdoAllTime As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSetRange As System.Windows.Forms.RadioButton
    Friend WithEvents pnlDates As System.Windows.Forms.Panel
    Friend WithEvents dtpEnd As ControlsLib.BMDatePicker
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents dtpStart As ControlsLib.BMDatePicker
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
End Class
