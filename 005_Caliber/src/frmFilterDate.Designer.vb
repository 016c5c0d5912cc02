<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterDate
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.rdAll = New System.Windows.Forms.RadioButton()
        Me.rdYesterday = New System.Windows.Forms.RadioButton()
        Me.rdThisWeek = New System.Windows.Forms.RadioButton()
        Me.rdLastWeek = New System.Windows.Forms.RadioButton()
        Me.rdLastMonth = New System.Windows.Forms.RadioButton()
        Me.rdThisMonth = New System.Windows.Forms.RadioButton()
        Me.rdLastYear = New System.Windows.Forms.RadioButton()
        Me.rdThisYear = New System.Windows.Forms.RadioButton()
        Me.rdLastQuarter = New System.Windows.Forms.RadioButton()
        Me.rdThisQuarter = New System.Windows.Forms.RadioButton()
        Me.rdToday = New System.Windows.Forms.RadioButton()
        Me.rdSince = New System.Windows.Forms.RadioButton()
        Me.dpSince = New ControlsLib.BMDatePicker()
        Me.rdBetween = New System.Windows.Forms.RadioButton()
        Me.dpBetween1 = New ControlsLib.BMDatePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dpBetween2 = New ControlsLib.BMDatePicker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rCreated = New System.Windows.Forms.RadioButton()
        Me.rStatus = New System.Windows.Forms.RadioButton()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdAll
        '
        Me.rdAll.AutoSize = True
        Me.rdAll.BackColor = System.Drawing.Color.Transparent
        Me.rdAll.Checked = True
        Me.rdAll.Location = New System.Drawing.Point(5, 0)
        Me.rdAll.Name = "rdAll"
        Me.rdAll.Size = New System.Drawing.Size(36, 17)
        Me.rdAll.TabIndex = 0
        Me.rdAll.TabStop = True
        Me.rdAll.Text = "All"
        Me.rdAll.UseVisualStyleBackColor = False
        '
        'rdYesterday
        '
        Me.rdYesterday.AutoSize = True
        Me.rdYesterday.BackColor = System.Drawing.Color.Transparent
        Me.rdYesterday.Location = New System.Drawing.Point(90, 17)
        Me.rdYesterday.Name = "rdYesterday"
        Me.rdYesterday.Size = New System.Drawing.Size(72, 17)
        Me.rdYesterday.TabIndex = 1
        Me.rdYesterday.Text = "Yesterday"
        Me.rdYesterday.UseVisualStyleBackColor = False
        '
        'rdThisWeek
        '
        Me.rdThisWeek.AutoSize = True
        Me.rdThisWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdThisWeek.Location = New System.Drawing.Point(5, 34)
        Me.rdThisWeek.Name = "rdThisWeek"
        Me.rdThisWeek.Size = New System.Drawing.Size(77, 17)
        Me.rdThisWeek.TabIndex = 2
        Me.rdThisWeek.Text = "This Week"
        Me.rdThisWeek.UseVisualStyleBackColor = False
        '
        'rdLastWeek
        '
        Me.rdLastWeek.AutoSize = True
        Me.rdLastWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdLastWeek.Location = New System.Drawing.Point(90, 34)
        Me.rdLastWeek.Name = "rdLastWeek"
        Me.rdLastWeek.Size = New System.Drawing.Size(77, 17)
        Me.rdLastWeek.TabIndex = 3
        Me.rdLastWeek.Text = "Last Week"
        Me.rdLastWeek.UseVisualStyleBackColor = False
        '
        'rdLastMonth
        '
        Me.rdLastMonth.AutoSize = True
        Me.rdLastMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdLastMonth.Location = New System.Drawing.Point(90, 51)
        Me.rdLastMonth.Name = "rdLastMonth"
        Me.rdLastMonth.Size = New System.Drawing.Size(78, 17)
        Me.rdLastMonth.TabIndex = 5
        Me.rdLastMonth.Text = "Last Month"
        Me.rdLastMonth.UseVisualStyleBackColor = False
        '
        'rdThisMonth
        '
        Me.rdThisMonth.AutoSize = True
        Me.rdThisMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdThisMonth.Location = New System.Drawing.Point(5, 51)
        Me.rdThisMonth.Name = "rdThisMonth"
        Me.rdThisMonth.Size = New System.Drawing.Size(78, 17)
        Me.rdThisMonth.TabIndex = 4
        Me.rdThisMonth.Text = "This Month"
        Me.rdThisMonth.UseVisualStyleBackColor = False
        '
        'rdLastYear
        '
        Me.rdLastYear.AutoSize = True
        Me.rdLastYear.BackColor = System.Drawing.Color.Transparent
        Me.rdLastYear.Location = New System.Drawing.Point(90, 85)
        Me.rdLastYear.Name = "rdLastYear"
        Me.rdLastYear.Size = New System.Drawing.Size(70, 17)
        Me.rdLastYear.TabIndex = 9
        Me.rdLastYear.Text = "Last Year"
        Me.rdLastYear.UseVisualStyleBackColor = False
        '
        'rdThisYear
        '
        Me.rdThisYear.AutoSize = True
        Me.rdThisYear.BackColor = System.Drawing.Color.Transparent
        Me.rdThisYear.Location = New System.Drawing.Point(5, 85)
        Me.rdThisYear.Name = "rdThisYear"
        Me.rdThisYear.Size = New System.Drawing.Size(70, 17)
        Me.rdThisYear.TabIndex = 8
        Me.rdThisYear.Text = "This Year"
        Me.rdThisYear.UseVisualStyleBackColor = False
        '
        'rdLastQuarter
        '
        Me.rdLastQuarter.AutoSize = True
        Me.rdLastQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdLastQuarter.Location = New System.Drawing.Point(90, 68)
        Me.rdLastQuarter.Name = "rdLastQuarter"
        Me.rdLastQuarter.Size = New System.Drawing.Size(83, 17)
        Me.rdLastQuarter.TabIndex = 7
        Me.rdLastQuarter.Text = "Last Quarter"
        Me.rdLastQuarter.UseVisualStyleBackColor = False
        '
        'rdThisQuarter
        '
        Me.rdThisQuarter.AutoSize = True
        Me.rdThisQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdThisQuarter.Location = New System.Drawing.Point(5, 68)
        Me.rdThisQuarter.Name = "rdThisQuarter"
        Me.rdThisQuarter.Size = New System.Drawing.Size(83, 17)
        Me.rdThisQuarter.TabIndex = 6
        Me.rdThisQuarter.Text = "This Quarter"
        Me.rdThisQuarter.UseVisualStyleBackColor = False
        '
        'rdToday
        '
        Me.rdToday.AutoSize = True
        Me.rdToday.BackColor = System.Drawing.Color.Transparent
        Me.rdToday.Location = New System.Drawing.Point(5, 17)
        Me.rdToday.Name = "rdToday"
        Me.rdToday.Size = New System.Drawing.Size(55, 17)
        Me.rdToday.TabIndex = 10
        Me.rdToday.TabStop = True
        Me.rdToday.Text = "Today"
        Me.rdToday.UseVisualStyleBackColor = False
        '
        'rdSince
        '
        Me.rdSince.AutoSize = True
        Me.rdSince.BackColor = System.Drawing.Color.Transparent
        Me.rdSince.Location = New System.Drawing.Point(5, 105)
        Me.rdSince.Name = "rdSince"
        Me.rdSince.Size = New System.Drawing.Size(55, 17)
        Me.rdSince.TabIndex = 11
        Me.rdSince.Text = "Since:"
        Me.rdSince.UseVisualStyleBackColor = False
        '
        'dpSince
        '
        Me.dpSince.Enabled = False
        Me.dpSince.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpSince.Location = New System.Drawing.Point(75, 105)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.Size = New System.Drawing.Size(87, 20)
        Me.dpSince.TabIndex = 12
        '
        'rdBetween
        '
        Me.rdBetween.AutoSize = True
        Me.rdBetween.BackColor = System.Drawing.Color.Transparent
        Me.rdBetween.Location = New System.Drawing.Point(5, 128)
        Me.rdBetween.Name = "rdBetween"
        Me.rdBetween.Size = New System.Drawing.Size(70, 17)
        Me.rdBetween.TabIndex = 13
        Me.rdBetween.Text = "Between:"
        Me.rdBetween.UseVisualStyleBackColor = False
        '
        'dpBetween1
        '
        Me.dpBetween1.Enabled = False
        Me.dpBetween1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpBetween1.Location = New System.Drawing.Point(75, 127)
        Me.dpBetween1.Name = "dpBetween1"
        Me.dpBetween1.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween1.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(44, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "and:"
        '
        'dpBetween2
        '
        Me.dpBetween2.Enabled = False
        Me.dpBetween2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpBetween2.Location = New System.Drawing.Point(75, 149)
        Me.dpBetween2.Name = "dpBetween2"
        Me.dpBetween2.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween2.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.rCreated)
        Me.Panel1.Controls.Add(Me.rStatus)
        Me.Panel1.Location = New System.Drawing.Point(1, 172)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(167, 67)
        Me.Panel1.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Date Selection Parameter"
        '
        'rCreated
        '
        Me.rCreated.AutoSize = True
        Me.rCreated.Location = New System.Drawing.Point(5, 42)
        Me.rCreated.Name = "rCreated"
        Me.rCreated.Size = New System.Drawing.Size(151, 17)
        Me.rCreated.TabIndex = 1
        Me.rCreated.Text = "Date violation was created"
        Me.rCreated.UseVisualStyleBackColor = False
        '
        'rStatus
        '
        Me.rStatus.AutoSize = True
        Me.rStatus.Checked = True
        Me.rStatus.Location = New System.Drawing.Point(5, 23)
        Me.rStatus.Name = "rStatus"
        Me.rStatus.Size = New System.Drawing.Size(119, 17)
        Me.rStatus.TabIndex = 0
        Me.rStatus.TabStop = True
        Me.rStatus.Text = "Date of latest status"
        Me.rStatus.UseVisualStyleBackColor = False
        '
        'frmFilterDate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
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
        Me.MinimumSize = New System.Drawing.Size(178, 244)
        Me.Name = "frmFilterDate"
        Me.Size = New System.Drawing.Size(178, 244)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdAll As System.Windows.Forms.RadioButton
    Friend WithEvents rdYesterday As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastYear As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisYear As System.Windows.Forms.RadioButton
    Friend WithEvents rdLastQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents rdThisQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents rdToday As System.Windows.Forms.RadioButton
    Friend WithEvents rdSince As System.Windows.Forms.RadioButton
    Friend WithEvents dpSince As ControlsLib.BMDatePicker
    Friend WithEvents rdBetween As System.Windows.Forms.RadioButton
    Friend WithEvents dpBetween1 As ControlsLib.BMDatePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dpBetween2 As ControlsLib.BMDatePicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rCreated As System.Windows.Forms.RadioButton
    Friend WithEvents rStatus As System.Windows.Forms.RadioButton
End Class
