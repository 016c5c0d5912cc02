<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalPayReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalPayReportOptions))
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.dpEnd = New ControlsLib.BMDatePicker()
        Me.dpStart = New ControlsLib.BMDatePicker()
        Me.dpSince = New ControlsLib.BMDatePicker()
        Me.rDateThisYear = New ControlsLib.BMRadioButton()
        Me.rDateThisQuarter = New ControlsLib.BMRadioButton()
        Me.rDateThisMonth = New ControlsLib.BMRadioButton()
        Me.rDateThisWeek = New ControlsLib.BMRadioButton()
        Me.rDateBetween = New ControlsLib.BMRadioButton()
        Me.rDateSince = New ControlsLib.BMRadioButton()
        Me.rDateLastYear = New ControlsLib.BMRadioButton()
        Me.rDateLastQuarter = New ControlsLib.BMRadioButton()
        Me.rDateLastMonth = New ControlsLib.BMRadioButton()
        Me.rDateLastWeek = New ControlsLib.BMRadioButton()
        Me.rDateYesterday = New ControlsLib.BMRadioButton()
        Me.rDateToday = New ControlsLib.BMRadioButton()
        Me.rDateAll = New ControlsLib.BMRadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnContinue = New ControlsLib.DJButton()
        Me.chkExceptionsOnly = New ControlsLib.TGCheckBox()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.dpEnd)
        Me.GroupBox6.Controls.Add(Me.dpStart)
        Me.GroupBox6.Controls.Add(Me.dpSince)
        Me.GroupBox6.Controls.Add(Me.rDateThisYear)
        Me.GroupBox6.Controls.Add(Me.rDateThisQuarter)
        Me.GroupBox6.Controls.Add(Me.rDateThisMonth)
        Me.GroupBox6.Controls.Add(Me.rDateThisWeek)
        Me.GroupBox6.Controls.Add(Me.rDateBetween)
        Me.GroupBox6.Controls.Add(Me.rDateSince)
        Me.GroupBox6.Controls.Add(Me.rDateLastYear)
        Me.GroupBox6.Controls.Add(Me.rDateLastQuarter)
        Me.GroupBox6.Controls.Add(Me.rDateLastMonth)
        Me.GroupBox6.Controls.Add(Me.rDateLastWeek)
        Me.GroupBox6.Controls.Add(Me.rDateYesterday)
        Me.GroupBox6.Controls.Add(Me.rDateToday)
        Me.GroupBox6.Controls.Add(Me.rDateAll)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(246, 208)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Date Range"
        '
        'dpEnd
        '
        Me.dpEnd.CustomFormat = "M/d/yy"
        Me.dpEnd.Enabled = False
        Me.dpEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpEnd.Location = New System.Drawing.Point(161, 179)
        Me.dpEnd.Name = "dpEnd"
        Me.dpEnd.Size = New System.Drawing.Size(75, 20)
        Me.dpEnd.TabIndex = 15
        '
        'dpStart
        '
        Me.dpStart.CustomFormat = "M/d/yy"
        Me.dpStart.Enabled = False
        Me.dpStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpStart.Location = New System.Drawing.Point(65, 179)
        Me.dpStart.Name = "dpStart"
        Me.dpStart.Size = New System.Drawing.Size(75, 20)
        Me.dpStart.TabIndex = 14
        '
        'dpSince
        '
        Me.dpSince.CustomFormat = "M/d/yy"
        Me.dpSince.Enabled = False
        Me.dpSince.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dpSince.Location = New System.Drawing.Point(65, 156)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.Size = New System.Drawing.Size(75, 20)
        Me.dpSince.TabIndex = 13
        '
        'rDateThisYear
        '
        Me.rDateThisYear.AutoSize = True
        Me.rDateThisYear.Location = New System.Drawing.Point(11, 134)
        Me.rDateThisYear.Name = "rDateThisYear"
        Me.rDateThisYear.Size = New System.Drawing.Size(68, 17)
        Me.rDateThisYear.TabIndex = 12
        Me.rDateThisYear.Text = "This Year"
        Me.rDateThisYear.UseVisualStyleBackColor = False
        '
        'rDateThisQuarter
        '
        Me.rDateThisQuarter.AutoSize = True
        Me.rDateThisQuarter.Location = New System.Drawing.Point(11, 111)
        Me.rDateThisQuarter.Name = "rDateThisQuarter"
        Me.rDateThisQuarter.Size = New System.Drawing.Size(87, 17)
        Me.rDateThisQuarter.TabIndex = 11
        Me.rDateThisQuarter.Text = "This Quarter"
        Me.rDateThisQuarter.UseVisualStyleBackColor = False
        '
        'rDateThisMonth
        '
        Me.rDateThisMonth.AutoSize = True
        Me.rDateThisMonth.Location = New System.Drawing.Point(11, 88)
        Me.rDateThisMonth.Name = "rDateThisMonth"
        Me.rDateThisMonth.Size = New System.Drawing.Size(83, 17)
        Me.rDateThisMonth.TabIndex = 10
        Me.rDateThisMonth.Text = "This Month"
        Me.rDateThisMonth.UseVisualStyleBackColor = False
        '
        'rDateThisWeek
        '
        Me.rDateThisWeek.AutoSize = True
        Me.rDateThisWeek.Location = New System.Drawing.Point(11, 65)
        Me.rDateThisWeek.Name = "rDateThisWeek"
        Me.rDateThisWeek.Size = New System.Drawing.Size(77, 17)
        Me.rDateThisWeek.TabIndex = 9
        Me.rDateThisWeek.Text = "This Week"
        Me.rDateThisWeek.UseVisualStyleBackColor = False
        '
        'rDateBetween
        '
        Me.rDateBetween.AutoSize = True
        Me.rDateBetween.Location = New System.Drawing.Point(11, 180)
        Me.rDateBetween.Name = "rDateBetween"
        Me.rDateBetween.Size = New System.Drawing.Size(54, 17)
        Me.rDateBetween.TabIndex = 8
        Me.rDateBetween.Text = "From:"
        Me.rDateBetween.UseVisualStyleBackColor = False
        '
        'rDateSince
        '
        Me.rDateSince.AutoSize = True
        Me.rDateSince.Location = New System.Drawing.Point(11, 157)
        Me.rDateSince.Name = "rDateSince"
        Me.rDateSince.Size = New System.Drawing.Size(55, 17)
        Me.rDateSince.TabIndex = 7
        Me.rDateSince.Text = "Since:"
        Me.rDateSince.UseVisualStyleBackColor = False
        '
        'rDateLastYear
        '
        Me.rDateLastYear.AutoSize = True
        Me.rDateLastYear.Location = New System.Drawing.Point(123, 134)
        Me.rDateLastYear.Name = "rDateLastYear"
        Me.rDateLastYear.Size = New System.Drawing.Size(68, 17)
        Me.rDateLastYear.TabIndex = 6
        Me.rDateLastYear.Text = "Last Year"
        Me.rDateLastYear.UseVisualStyleBackColor = False
        '
        'rDateLastQuarter
        '
        Me.rDateLastQuarter.AutoSize = True
        Me.rDateLastQuarter.Location = New System.Drawing.Point(123, 111)
        Me.rDateLastQuarter.Name = "rDateLastQuarter"
        Me.rDateLastQuarter.Size = New System.Drawing.Size(87, 17)
        Me.rDateLastQuarter.TabIndex = 5
        Me.rDateLastQuarter.Text = "Last Quarter"
        Me.rDateLastQuarter.UseVisualStyleBackColor = False
        '
        'rDateLastMonth
        '
        Me.rDateLastMonth.AutoSize = True
        Me.rDateLastMonth.Location = New System.Drawing.Point(123, 88)
        Me.rDateLastMonth.Name = "rDateLastMonth"
        Me.rDateLastMonth.Size = New System.Drawing.Size(83, 17)
        Me.rDateLastMonth.TabIndex = 4
        Me.rDateLastMonth.Text = "Last Month"
        Me.rDateLastMonth.UseVisualStyleBackColor = False
        '
        'rDateLastWeek
        '
        Me.rDateLastWeek.AutoSize = True
        Me.rDateLastWeek.Location = New System.Drawing.Point(123, 65)
        Me.rDateLastWeek.Name = "rDateLastWeek"
        Me.rDateLastWeek.Size = New System.Drawing.Size(77, 17)
        Me.rDateLastWeek.TabIndex = 3
        Me.rDateLastWeek.Text = "Last Week"
        Me.rDateLastWeek.UseVisualStyleBackColor = False
        '
        'rDateYesterday
        '
        Me.rDateYesterday.AutoSize = True
        Me.rDateYesterday.Location = New System.Drawing.Point(123, 42)
        Me.rDateYesterday.Name = "rDateYesterday"
        Me.rDateYesterday.Size = New System.Drawing.Size(72, 17)
        Me.rDateYesterday.TabIndex = 2
        Me.rDateYesterday.Text = "Yesterday"
        Me.rDateYesterday.UseVisualStyleBackColor = False
        '
        'rDateToday
        '
        Me.rDateToday.AutoSize = True
        Me.rDateToday.Location = New System.Drawing.Point(11, 42)
        Me.rDateToday.Name = "rDateToday"
        Me.rDateToday.Size = New System.Drawing.Size(54, 17)
        Me.rDateToday.TabIndex = 1
        Me.rDateToday.Text = "Today"
        Me.rDateToday.UseVisualStyleBackColor = False
        '
        'rDateAll
        '
        Me.rDateAll.AutoSize = True
        Me.rDateAll.Checked = True
        Me.rDateAll.Location = New System.Drawing.Point(11, 19)
        Me.rDateAll.Name = "rDateAll"
        Me.rDateAll.Size = New System.Drawing.Size(38, 17)
        Me.rDateAll.TabIndex = 0
        Me.rDateAll.TabStop = True
        Me.rDateAll.Text = "All"
        Me.rDateAll.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(144, 182)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "to"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Image = My.Resources.Resources.cancel
        Me.btnCancel.Location = New System.Drawing.Point(185, 274)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.Image = CType(resources.GetObject("btnContinue.Image"), System.Drawing.Image)
        Me.btnContinue.Location = New System.Drawing.Point(94, 274)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(85, 23)
        Me.btnContinue.TabIndex = 7
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'chkExceptionsOnly
        '
        Me.chkExceptionsOnly.AutoSize = True
        Me.chkExceptionsOnly.Location = New System.Drawing.Point(12, 237)
        Me.chkExceptionsOnly.Name = "chkExceptionsOnly"
        Me.chkExceptionsOnly.Size = New System.Drawing.Size(138, 17)
        Me.chkExceptionsOnly.TabIndex = 8
        Me.chkExceptionsOnly.Text = "Show exceptions only"
        Me.chkExceptionsOnly.UseVisualStyleBackColor = False
        '
        'frmCalPayReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(272, 309)
        Me.Controls.Add(Me.chkExceptionsOnly)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox6)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCalPayReportOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CalPay Report Options"
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents dpEnd As ControlsLib.BMDatePicker
    Friend WithEvents dpStart As ControlsLib.BMDatePicker
    Friend WithEvents dpSince As ControlsLib.BMDatePicker
    Friend WithEvents rDateThisYear As ControlsLib.BMRadioButton
    Friend WithEvents rDateThisQuarter As ControlsLib.BMRadioButton
    Friend WithEvents rDateThisMonth As ControlsLib.BMRadioButton
    Friend WithEvents rDateThisWeek As ControlsLib.BMRadioButton
    Friend WithEvents rDateBetween As ControlsLib.BMRadioButton
    Friend WithEvents rDateSince As ControlsLib.BMRadioButton
    Friend WithEvents rDateLastYear As ControlsLib.BMRadioButton
    Friend WithEvents rDateLastQuarter As ControlsLib.BMRadioButton
    Friend WithEvents rDateLastMonth As ControlsLib.BMRadioButton
    Friend WithEvents rDateLastWeek As ControlsLib.BMRadioButton
    Friend WithEvents rDateYesterday As ControlsLib.BMRadioButton
    Friend WithEvents rDateToday As ControlsLib.BMRadioButton
    Friend WithEvents rDateAll As ControlsLib.BMRadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnContinue As ControlsLib.DJButton
    Friend WithEvents chkExceptionsOnly As ControlsLib.TGCheckBox
End Class
