<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDateFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDateFilter))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rLastActionDate = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rCreated = New System.Windows.Forms.RadioButton()
        Me.rStatus = New System.Windows.Forms.RadioButton()
        Me.dpBetween2 = New ControlsLib.BMDatePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dpBetween1 = New ControlsLib.BMDatePicker()
        Me.rdBetween = New System.Windows.Forms.RadioButton()
        Me.dpSince = New ControlsLib.BMDatePicker()
        Me.rdSince = New System.Windows.Forms.RadioButton()
        Me.rdToday = New System.Windows.Forms.RadioButton()
        Me.rdLastYear = New System.Windows.Forms.RadioButton()
        Me.rdThisYear = New System.Windows.Forms.RadioButton()
        Me.rdLastQuarter = New System.Windows.Forms.RadioButton()
        Me.rdThisQuarter = New System.Windows.Forms.RadioButton()
        Me.rdLastMonth = New System.Windows.Forms.RadioButton()
        Me.rdThisMonth = New System.Windows.Forms.RadioButton()
        Me.rdLastWeek = New System.Windows.Forms.RadioButton()
        Me.rdThisWeek = New System.Windows.Forms.RadioButton()
        Me.rdYesterday = New System.Windows.Forms.RadioButton()
        Me.rdAll = New System.Windows.Forms.RadioButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.lblReload = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.dpBetween2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.rLastActionDate)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.rCreated)
        Me.Panel1.Controls.Add(Me.rStatus)
        Me.Panel1.Location = New System.Drawing.Point(6, 184)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(277, 86)
        Me.Panel1.TabIndex = 35
        '
        'rLastActionDate
        '
        Me.rLastActionDate.AutoSize = True
        Me.rLastActionDate.Location = New System.Drawing.Point(7, 61)
        Me.rLastActionDate.Name = "rLastActionDate"
        Me.rLastActionDate.Size = New System.Drawing.Size(104, 17)
        Me.rLastActionDate.TabIndex = 3
        Me.rLastActionDate.Text = "Last Action Date"
        Me.rLastActionDate.UseVisualStyleBackColor = False
        Me.rLastActionDate.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Date Selection Parameter"
        '
        'rCreated
        '
        Me.rCreated.AutoSize = True
        Me.rCreated.Location = New System.Drawing.Point(7, 42)
        Me.rCreated.Name = "rCreated"
        Me.rCreated.Size = New System.Drawing.Size(153, 17)
        Me.rCreated.TabIndex = 1
        Me.rCreated.Text = "Date violation was created"
        Me.rCreated.UseVisualStyleBackColor = False
        '
        'rStatus
        '
        Me.rStatus.AutoSize = True
        Me.rStatus.Checked = True
        Me.rStatus.Location = New System.Drawing.Point(7, 23)
        Me.rStatus.Name = "rStatus"
        Me.rStatus.Size = New System.Drawing.Size(124, 17)
        Me.rStatus.TabIndex = 0
        Me.rStatus.TabStop = True
        Me.rStatus.Text = "Date of latest status"
        Me.rStatus.UseVisualStyleBackColor = False
        '
        'dpBetween2
        '
        Me.dpBetween2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpBetween2.Checked = False
        Me.dpBetween2.CustomFormat = "d"
        Me.dpBetween2.Enabled = False
        Me.dpBetween2.Format = Nothing
        Me.dpBetween2.Location = New System.Drawing.Point(206, 145)
        Me.dpBetween2.Name = "dpBetween2"
        Me.dpBetween2.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween2.Properties.NullText = " "
        Me.dpBetween2.ShowCheckBox = False
        Me.dpBetween2.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween2.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(175, 148)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "and:"
        '
        'dpBetween1
        '
        Me.dpBetween1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpBetween1.Checked = False
        Me.dpBetween1.CustomFormat = "d"
        Me.dpBetween1.Enabled = False
        Me.dpBetween1.Format = Nothing
        Me.dpBetween1.Location = New System.Drawing.Point(82, 145)
        Me.dpBetween1.Name = "dpBetween1"
        Me.dpBetween1.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween1.Properties.NullText = " "
        Me.dpBetween1.ShowCheckBox = False
        Me.dpBetween1.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween1.TabIndex = 32
        '
        'rdBetween
        '
        Me.rdBetween.AutoSize = True
        Me.rdBetween.BackColor = System.Drawing.Color.Transparent
        Me.rdBetween.Location = New System.Drawing.Point(12, 146)
        Me.rdBetween.Name = "rdBetween"
        Me.rdBetween.Size = New System.Drawing.Size(71, 17)
        Me.rdBetween.TabIndex = 31
        Me.rdBetween.Text = "Between:"
        Me.rdBetween.UseVisualStyleBackColor = False
        '
        'dpSince
        '
        Me.dpSince.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpSince.Checked = False
        Me.dpSince.CustomFormat = "d"
        Me.dpSince.Enabled = False
        Me.dpSince.Format = Nothing
        Me.dpSince.Location = New System.Drawing.Point(82, 121)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpSince.Properties.NullText = " "
        Me.dpSince.ShowCheckBox = False
        Me.dpSince.Size = New System.Drawing.Size(87, 20)
        Me.dpSince.TabIndex = 30
        '
        'rdSince
        '
        Me.rdSince.AutoSize = True
        Me.rdSince.BackColor = System.Drawing.Color.Transparent
        Me.rdSince.Location = New System.Drawing.Point(12, 121)
        Me.rdSince.Name = "rdSince"
        Me.rdSince.Size = New System.Drawing.Size(54, 17)
        Me.rdSince.TabIndex = 29
        Me.rdSince.Text = "Since:"
        Me.rdSince.UseVisualStyleBackColor = False
        '
        'rdToday
        '
        Me.rdToday.AutoSize = True
        Me.rdToday.BackColor = System.Drawing.Color.Transparent
        Me.rdToday.Location = New System.Drawing.Point(12, 29)
        Me.rdToday.Name = "rdToday"
        Me.rdToday.Size = New System.Drawing.Size(55, 17)
        Me.rdToday.TabIndex = 28
        Me.rdToday.TabStop = True
        Me.rdToday.Text = "Today"
        Me.rdToday.UseVisualStyleBackColor = False
        '
        'rdLastYear
        '
        Me.rdLastYear.AutoSize = True
        Me.rdLastYear.BackColor = System.Drawing.Color.Transparent
        Me.rdLastYear.Location = New System.Drawing.Point(114, 97)
        Me.rdLastYear.Name = "rdLastYear"
        Me.rdLastYear.Size = New System.Drawing.Size(70, 17)
        Me.rdLastYear.TabIndex = 27
        Me.rdLastYear.Text = "Last Year"
        Me.rdLastYear.UseVisualStyleBackColor = False
        '
        'rdThisYear
        '
        Me.rdThisYear.AutoSize = True
        Me.rdThisYear.BackColor = System.Drawing.Color.Transparent
        Me.rdThisYear.Location = New System.Drawing.Point(12, 97)
        Me.rdThisYear.Name = "rdThisYear"
        Me.rdThisYear.Size = New System.Drawing.Size(69, 17)
        Me.rdThisYear.TabIndex = 26
        Me.rdThisYear.Text = "This Year"
        Me.rdThisYear.UseVisualStyleBackColor = False
        '
        'rdLastQuarter
        '
        Me.rdLastQuarter.AutoSize = True
        Me.rdLastQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdLastQuarter.Location = New System.Drawing.Point(114, 80)
        Me.rdLastQuarter.Name = "rdLastQuarter"
        Me.rdLastQuarter.Size = New System.Drawing.Size(86, 17)
        Me.rdLastQuarter.TabIndex = 25
        Me.rdLastQuarter.Text = "Last Quarter"
        Me.rdLastQuarter.UseVisualStyleBackColor = False
        '
        'rdThisQuarter
        '
        Me.rdThisQuarter.AutoSize = True
        Me.rdThisQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdThisQuarter.Location = New System.Drawing.Point(12, 80)
        Me.rdThisQuarter.Name = "rdThisQuarter"
        Me.rdThisQuarter.Size = New System.Drawing.Size(85, 17)
        Me.rdThisQuarter.TabIndex = 24
        Me.rdThisQuarter.Text = "This Quarter"
        Me.rdThisQuarter.UseVisualStyleBackColor = False
        '
        'rdLastMonth
        '
        Me.rdLastMonth.AutoSize = True
        Me.rdLastMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdLastMonth.Location = New System.Drawing.Point(114, 63)
        Me.rdLastMonth.Name = "rdLastMonth"
        Me.rdLastMonth.Size = New System.Drawing.Size(78, 17)
        Me.rdLastMonth.TabIndex = 23
        Me.rdLastMonth.Text = "Last Month"
        Me.rdLastMonth.UseVisualStyleBackColor = False
        '
        'rdThisMonth
        '
        Me.rdThisMonth.AutoSize = True
        Me.rdThisMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdThisMonth.Location = New System.Drawing.Point(12, 63)
        Me.rdThisMonth.Name = "rdThisMonth"
        Me.rdThisMonth.Size = New System.Drawing.Size(77, 17)
        Me.rdThisMonth.TabIndex = 22
        Me.rdThisMonth.Text = "This Month"
        Me.rdThisMonth.UseVisualStyleBackColor = False
        '
        'rdLastWeek
        '
        Me.rdLastWeek.AutoSize = True
        Me.rdLastWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdLastWeek.Location = New System.Drawing.Point(114, 46)
        Me.rdLastWeek.Name = "rdLastWeek"
        Me.rdLastWeek.Size = New System.Drawing.Size(75, 17)
        Me.rdLastWeek.TabIndex = 21
        Me.rdLastWeek.Text = "Last Week"
        Me.rdLastWeek.UseVisualStyleBackColor = False
        '
        'rdThisWeek
        '
        Me.rdThisWeek.AutoSize = True
        Me.rdThisWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdThisWeek.Location = New System.Drawing.Point(12, 46)
        Me.rdThisWeek.Name = "rdThisWeek"
        Me.rdThisWeek.Size = New System.Drawing.Size(74, 17)
        Me.rdThisWeek.TabIndex = 20
        Me.rdThisWeek.Text = "This Week"
        Me.rdThisWeek.UseVisualStyleBackColor = False
        '
        'rdYesterday
        '
        Me.rdYesterday.AutoSize = True
        Me.rdYesterday.BackColor = System.Drawing.Color.Transparent
        Me.rdYesterday.Location = New System.Drawing.Point(114, 29)
        Me.rdYesterday.Name = "rdYesterday"
        Me.rdYesterday.Size = New System.Drawing.Size(74, 17)
        Me.rdYesterday.TabIndex = 19
        Me.rdYesterday.Text = "Yesterday"
        Me.rdYesterday.UseVisualStyleBackColor = False
        '
        'rdAll
        '
        Me.rdAll.AutoSize = True
        Me.rdAll.BackColor = System.Drawing.Color.Transparent
        Me.rdAll.Checked = True
        Me.rdAll.Location = New System.Drawing.Point(12, 12)
        Me.rdAll.Name = "rdAll"
        Me.rdAll.Size = New System.Drawing.Size(36, 17)
        Me.rdAll.TabIndex = 18
        Me.rdAll.TabStop = True
        Me.rdAll.Text = "All"
        Me.rdAll.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.Location = New System.Drawing.Point(166, 272)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 36
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.Location = New System.Drawing.Point(247, 272)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 37
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblReload
        '
        Me.lblReload.AutoSize = True
        Me.lblReload.BackColor = System.Drawing.Color.Transparent
        Me.lblReload.Location = New System.Drawing.Point(12, 277)
        Me.lblReload.Name = "lblReload"
        Me.lblReload.Size = New System.Drawing.Size(144, 13)
        Me.lblReload.TabIndex = 38
        Me.lblReload.Text = "*** RELOAD REQUIRED ***"
        Me.lblReload.Visible = False
        '
        'frmDateFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(329, 307)
        Me.Controls.Add(Me.lblReload)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dpBetween2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dpBetween1)
        Me.Controls.Add(Me.rdBetween)
        Me.Controls.Add(Me.dpSince)
        Me.Controls.Add(Me.rdSince)
        Me.Controls.Add(Me.rdToday)
        Me.Controls.Add(Me.rdLastYear)
        Me.Controls.Add(Me.rdThisYear)
        Me.Controls.Add(Me.rdLastQuarter)
        Me.Controls.Add(Me.rdThisQuarter)
        Me.Controls.Add(Me.rdLastMonth)
        Me.Controls.Add(Me.rdThisMonth)
        Me.Controls.Add(Me.rdLastWeek)
        Me.Controls.Add(Me.rdThisWeek)
        Me.Controls.Add(Me.rdYesterday)
        Me.Controls.Add(Me.rdAll)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDateFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Date Filter"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dpBetween2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rCreated As System.Windows.Forms.RadioButton
    Friend WithEvents rStatus As System.Windows.Forms.RadioButton
    Friend WithEvents dpBetween2 As ControlsLib.BMDatePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dpBetween1 As ControlsLib.BMDatePicker
    Friend WithEvents rdBetween As System.Windows.Forms.RadioButton
    Friend WithEvents dpSince As ControlsLib.BMDatePicker
    Friend WithEvents rdSince As System.Windows.Forms.RadioButton
    Friend WithEvents rdToday As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastYear As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisYear As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdYesterday As System.Windows.Forms.RadioButton
    Friend WithEvents rdAll As System.Windows.Forms.RadioButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents lblReload As Label
    Friend WithEvents rLastActionDate As RadioButton
End Class
