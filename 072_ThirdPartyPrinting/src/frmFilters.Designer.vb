<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilters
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilters))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.clstClient = New ControlsLib.TGCheckedListBox()
        Me.rClientSelected = New ControlsLib.BMRadioButton()
        Me.rClientAll = New ControlsLib.BMRadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.clstJobType = New ControlsLib.TGCheckedListBox()
        Me.rJobTypeSelected = New ControlsLib.BMRadioButton()
        Me.rJobTypeAll = New ControlsLib.BMRadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.clstPrinter = New ControlsLib.TGCheckedListBox()
        Me.rPrinterSelected = New ControlsLib.BMRadioButton()
        Me.rPrinterAll = New ControlsLib.BMRadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.clstStatus = New ControlsLib.TGCheckedListBox()
        Me.rStatusSelected = New ControlsLib.BMRadioButton()
        Me.rStatusAll = New ControlsLib.BMRadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.clstEmployee = New ControlsLib.TGCheckedListBox()
        Me.rEmployeeSelected = New ControlsLib.BMRadioButton()
        Me.rEmployeeAll = New ControlsLib.BMRadioButton()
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
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.clstClient)
        Me.GroupBox1.Controls.Add(Me.rClientSelected)
        Me.GroupBox1.Controls.Add(Me.rClientAll)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(246, 227)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "By Client"
        '
        'clstClient
        '
        Me.clstClient.CheckOnClick = True
        Me.clstClient.Enabled = False
        Me.clstClient.FormattingEnabled = True
        Me.clstClient.Location = New System.Drawing.Point(39, 65)
        Me.clstClient.Name = "clstClient"
        Me.clstClient.Size = New System.Drawing.Size(197, 154)
        Me.clstClient.TabIndex = 2
        '
        'rClientSelected
        '
        Me.rClientSelected.AutoSize = True
        Me.rClientSelected.Location = New System.Drawing.Point(20, 42)
        Me.rClientSelected.Name = "rClientSelected"
        Me.rClientSelected.Size = New System.Drawing.Size(101, 17)
        Me.rClientSelected.TabIndex = 1
        Me.rClientSelected.Text = "Selected Clients"
        Me.rClientSelected.UseVisualStyleBackColor = False
        '
        'rClientAll
        '
        Me.rClientAll.AutoSize = True
        Me.rClientAll.Checked = True
        Me.rClientAll.Location = New System.Drawing.Point(20, 19)
        Me.rClientAll.Name = "rClientAll"
        Me.rClientAll.Size = New System.Drawing.Size(70, 17)
        Me.rClientAll.TabIndex = 0
        Me.rClientAll.TabStop = True
        Me.rClientAll.Text = "All Clients"
        Me.rClientAll.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.clstJobType)
        Me.GroupBox2.Controls.Add(Me.rJobTypeSelected)
        Me.GroupBox2.Controls.Add(Me.rJobTypeAll)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 245)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(246, 227)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "By Job Type"
        '
        'clstJobType
        '
        Me.clstJobType.CheckOnClick = True
        Me.clstJobType.Enabled = False
        Me.clstJobType.FormattingEnabled = True
        Me.clstJobType.Location = New System.Drawing.Point(39, 65)
        Me.clstJobType.Name = "clstJobType"
        Me.clstJobType.Size = New System.Drawing.Size(197, 154)
        Me.clstJobType.TabIndex = 2
        '
        'rJobTypeSelected
        '
        Me.rJobTypeSelected.AutoSize = True
        Me.rJobTypeSelected.Location = New System.Drawing.Point(20, 42)
        Me.rJobTypeSelected.Name = "rJobTypeSelected"
        Me.rJobTypeSelected.Size = New System.Drawing.Size(119, 17)
        Me.rJobTypeSelected.TabIndex = 1
        Me.rJobTypeSelected.Text = "Selected Job Types"
        Me.rJobTypeSelected.UseVisualStyleBackColor = False
        '
        'rJobTypeAll
        '
        Me.rJobTypeAll.AutoSize = True
        Me.rJobTypeAll.Checked = True
        Me.rJobTypeAll.Location = New System.Drawing.Point(20, 19)
        Me.rJobTypeAll.Name = "rJobTypeAll"
        Me.rJobTypeAll.Size = New System.Drawing.Size(88, 17)
        Me.rJobTypeAll.TabIndex = 0
        Me.rJobTypeAll.TabStop = True
        Me.rJobTypeAll.Text = "All Job Types"
        Me.rJobTypeAll.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.clstPrinter)
        Me.GroupBox3.Controls.Add(Me.rPrinterSelected)
        Me.GroupBox3.Controls.Add(Me.rPrinterAll)
        Me.GroupBox3.Location = New System.Drawing.Point(268, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(246, 227)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "By Printer"
        '
        'clstPrinter
        '
        Me.clstPrinter.CheckOnClick = True
        Me.clstPrinter.Enabled = False
        Me.clstPrinter.FormattingEnabled = True
        Me.clstPrinter.Location = New System.Drawing.Point(39, 65)
        Me.clstPrinter.Name = "clstPrinter"
        Me.clstPrinter.Size = New System.Drawing.Size(197, 154)
        Me.clstPrinter.TabIndex = 2
        '
        'rPrinterSelected
        '
        Me.rPrinterSelected.AutoSize = True
        Me.rPrinterSelected.Location = New System.Drawing.Point(20, 42)
        Me.rPrinterSelected.Name = "rPrinterSelected"
        Me.rPrinterSelected.Size = New System.Drawing.Size(105, 17)
        Me.rPrinterSelected.TabIndex = 1
        Me.rPrinterSelected.Text = "Selected Printers"
        Me.rPrinterSelected.UseVisualStyleBackColor = False
        '
        'rPrinterAll
        '
        Me.rPrinterAll.AutoSize = True
        Me.rPrinterAll.Checked = True
        Me.rPrinterAll.Location = New System.Drawing.Point(20, 19)
        Me.rPrinterAll.Name = "rPrinterAll"
        Me.rPrinterAll.Size = New System.Drawing.Size(74, 17)
        Me.rPrinterAll.TabIndex = 0
        Me.rPrinterAll.TabStop = True
        Me.rPrinterAll.Text = "All Printers"
        Me.rPrinterAll.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.clstStatus)
        Me.GroupBox4.Controls.Add(Me.rStatusSelected)
        Me.GroupBox4.Controls.Add(Me.rStatusAll)
        Me.GroupBox4.Location = New System.Drawing.Point(268, 245)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(246, 227)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "By Status"
        '
        'clstStatus
        '
        Me.clstStatus.CheckOnClick = True
        Me.clstStatus.Enabled = False
        Me.clstStatus.FormattingEnabled = True
        Me.clstStatus.Location = New System.Drawing.Point(39, 65)
        Me.clstStatus.Name = "clstStatus"
        Me.clstStatus.Size = New System.Drawing.Size(197, 154)
        Me.clstStatus.TabIndex = 2
        '
        'rStatusSelected
        '
        Me.rStatusSelected.AutoSize = True
        Me.rStatusSelected.Location = New System.Drawing.Point(20, 42)
        Me.rStatusSelected.Name = "rStatusSelected"
        Me.rStatusSelected.Size = New System.Drawing.Size(111, 17)
        Me.rStatusSelected.TabIndex = 1
        Me.rStatusSelected.Text = "Selected Statuses"
        Me.rStatusSelected.UseVisualStyleBackColor = False
        '
        'rStatusAll
        '
        Me.rStatusAll.AutoSize = True
        Me.rStatusAll.Checked = True
        Me.rStatusAll.Location = New System.Drawing.Point(20, 19)
        Me.rStatusAll.Name = "rStatusAll"
        Me.rStatusAll.Size = New System.Drawing.Size(80, 17)
        Me.rStatusAll.TabIndex = 0
        Me.rStatusAll.TabStop = True
        Me.rStatusAll.Text = "All Statuses"
        Me.rStatusAll.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.clstEmployee)
        Me.GroupBox5.Controls.Add(Me.rEmployeeSelected)
        Me.GroupBox5.Controls.Add(Me.rEmployeeAll)
        Me.GroupBox5.Location = New System.Drawing.Point(524, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(246, 227)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "By Person Placing Order"
        '
        'clstEmployee
        '
        Me.clstEmployee.CheckOnClick = True
        Me.clstEmployee.Enabled = False
        Me.clstEmployee.FormattingEnabled = True
        Me.clstEmployee.Location = New System.Drawing.Point(39, 65)
        Me.clstEmployee.Name = "clstEmployee"
        Me.clstEmployee.Size = New System.Drawing.Size(197, 154)
        Me.clstEmployee.TabIndex = 2
        '
        'rEmployeeSelected
        '
        Me.rEmployeeSelected.AutoSize = True
        Me.rEmployeeSelected.Location = New System.Drawing.Point(20, 42)
        Me.rEmployeeSelected.Name = "rEmployeeSelected"
        Me.rEmployeeSelected.Size = New System.Drawing.Size(121, 17)
        Me.rEmployeeSelected.TabIndex = 1
        Me.rEmployeeSelected.Text = "Selected Employees"
        Me.rEmployeeSelected.UseVisualStyleBackColor = False
        '
        'rEmployeeAll
        '
        Me.rEmployeeAll.AutoSize = True
        Me.rEmployeeAll.Checked = True
        Me.rEmployeeAll.Location = New System.Drawing.Point(20, 19)
        Me.rEmployeeAll.Name = "rEmployeeAll"
        Me.rEmployeeAll.Size = New System.Drawing.Size(90, 17)
        Me.rEmployeeAll.TabIndex = 0
        Me.rEmployeeAll.TabStop = True
        Me.rEmployeeAll.Text = "All Employees"
        Me.rEmployeeAll.UseVisualStyleBackColor = False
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
        Me.GroupBox6.Location = New System.Drawing.Point(524, 245)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(246, 208)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "By Date"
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
        Me.rDateThisYear.Size = New System.Drawing.Size(70, 17)
        Me.rDateThisYear.TabIndex = 12
        Me.rDateThisYear.Text = "This Year"
        Me.rDateThisYear.UseVisualStyleBackColor = False
        '
        'rDateThisQuarter
        '
        Me.rDateThisQuarter.AutoSize = True
        Me.rDateThisQuarter.Location = New System.Drawing.Point(11, 111)
        Me.rDateThisQuarter.Name = "rDateThisQuarter"
        Me.rDateThisQuarter.Size = New System.Drawing.Size(83, 17)
        Me.rDateThisQuarter.TabIndex = 11
        Me.rDateThisQuarter.Text = "This Quarter"
        Me.rDateThisQuarter.UseVisualStyleBackColor = False
        '
        'rDateThisMonth
        '
        Me.rDateThisMonth.AutoSize = True
        Me.rDateThisMonth.Location = New System.Drawing.Point(11, 88)
        Me.rDateThisMonth.Name = "rDateThisMonth"
        Me.rDateThisMonth.Size = New System.Drawing.Size(78, 17)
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
        Me.rDateBetween.Size = New System.Drawing.Size(51, 17)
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
        Me.rDateLastYear.Size = New System.Drawing.Size(70, 17)
        Me.rDateLastYear.TabIndex = 6
        Me.rDateLastYear.Text = "Last Year"
        Me.rDateLastYear.UseVisualStyleBackColor = False
        '
        'rDateLastQuarter
        '
        Me.rDateLastQuarter.AutoSize = True
        Me.rDateLastQuarter.Location = New System.Drawing.Point(123, 111)
        Me.rDateLastQuarter.Name = "rDateLastQuarter"
        Me.rDateLastQuarter.Size = New System.Drawing.Size(83, 17)
        Me.rDateLastQuarter.TabIndex = 5
        Me.rDateLastQuarter.Text = "Last Quarter"
        Me.rDateLastQuarter.UseVisualStyleBackColor = False
        '
        'rDateLastMonth
        '
        Me.rDateLastMonth.AutoSize = True
        Me.rDateLastMonth.Location = New System.Drawing.Point(123, 88)
        Me.rDateLastMonth.Name = "rDateLastMonth"
        Me.rDateLastMonth.Size = New System.Drawing.Size(78, 17)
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
        Me.rDateToday.Size = New System.Drawing.Size(55, 17)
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
        Me.rDateAll.Size = New System.Drawing.Size(36, 17)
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
        Me.Label1.Size = New System.Drawing.Size(16, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "to"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "group.png")
        '
        'btnSave
        '
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(616, 460)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = " Save"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(696, 460)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmFilters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 495)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilters"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filter Data"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents clstClient As ControlsLib.TGCheckedListBox
    Friend WithEvents rClientSelected As ControlsLib.BMRadioButton
    Friend WithEvents rClientAll As ControlsLib.BMRadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents clstJobType As ControlsLib.TGCheckedListBox
    Friend WithEvents rJobTypeSelected As ControlsLib.BMRadioButton
    Friend WithEvents rJobTypeAll As ControlsLib.BMRadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents clstPrinter As ControlsLib.TGCheckedListBox
    Friend WithEvents rPrinterSelected As ControlsLib.BMRadioButton
    Friend WithEvents rPrinterAll As ControlsLib.BMRadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents clstStatus As ControlsLib.TGCheckedListBox
    Friend WithEvents rStatusSelected As ControlsLib.BMRadioButton
    Friend WithEvents rStatusAll As ControlsLib.BMRadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents clstEmployee As ControlsLib.TGCheckedListBox
    Friend WithEvents rEmployeeSelected As ControlsLib.BMRadioButton
    Friend WithEvents rEmployeeAll As ControlsLib.BMRadioButton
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
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
End Class
