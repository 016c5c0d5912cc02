<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLettersReportOptions
    Inherits DevExpress.XtraEditors.XtraForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLettersReportOptions))
        Me.chkViolation = New ControlsLib.TGCheckBox()
        Me.chkMaintenance = New ControlsLib.TGCheckBox()
        Me.chkArchitectural = New ControlsLib.TGCheckBox()
        Me.chkDelinquency = New ControlsLib.TGCheckBox()
        Me.chkMiscellaneous = New ControlsLib.TGCheckBox()
        Me.dpBetween2 = New ControlsLib.BMDatePicker()
        Me.Label2 = New System.Windows.Forms.Label()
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkUnitNumber = New ControlsLib.TGCheckBox()
        Me.chkLotNumber = New ControlsLib.TGCheckBox()
        Me.chkAddress2 = New ControlsLib.TGCheckBox()
        Me.btnOK = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkStatements = New ControlsLib.TGCheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkViolation
        '
        Me.chkViolation.AutoSize = True
        Me.chkViolation.BackColor = System.Drawing.Color.Transparent
        Me.chkViolation.Checked = True
        Me.chkViolation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkViolation.Location = New System.Drawing.Point(15, 19)
        Me.chkViolation.Name = "chkViolation"
        Me.chkViolation.Size = New System.Drawing.Size(110, 17)
        Me.chkViolation.TabIndex = 1
        Me.chkViolation.Text = "Violation Letters"
        Me.chkViolation.UseVisualStyleBackColor = False
        '
        'chkMaintenance
        '
        Me.chkMaintenance.AutoSize = True
        Me.chkMaintenance.BackColor = System.Drawing.Color.Transparent
        Me.chkMaintenance.Location = New System.Drawing.Point(15, 42)
        Me.chkMaintenance.Name = "chkMaintenance"
        Me.chkMaintenance.Size = New System.Drawing.Size(92, 17)
        Me.chkMaintenance.TabIndex = 2
        Me.chkMaintenance.Text = "Work Orders"
        Me.chkMaintenance.UseVisualStyleBackColor = False
        '
        'chkArchitectural
        '
        Me.chkArchitectural.AutoSize = True
        Me.chkArchitectural.BackColor = System.Drawing.Color.Transparent
        Me.chkArchitectural.Location = New System.Drawing.Point(15, 65)
        Me.chkArchitectural.Name = "chkArchitectural"
        Me.chkArchitectural.Size = New System.Drawing.Size(128, 17)
        Me.chkArchitectural.TabIndex = 3
        Me.chkArchitectural.Text = "Architectural Letters"
        Me.chkArchitectural.UseVisualStyleBackColor = False
        '
        'chkDelinquency
        '
        Me.chkDelinquency.AutoSize = True
        Me.chkDelinquency.BackColor = System.Drawing.Color.Transparent
        Me.chkDelinquency.Location = New System.Drawing.Point(15, 88)
        Me.chkDelinquency.Name = "chkDelinquency"
        Me.chkDelinquency.Size = New System.Drawing.Size(127, 17)
        Me.chkDelinquency.TabIndex = 4
        Me.chkDelinquency.Text = "Delinquency Letters"
        Me.chkDelinquency.UseVisualStyleBackColor = False
        '
        'chkMiscellaneous
        '
        Me.chkMiscellaneous.AutoSize = True
        Me.chkMiscellaneous.BackColor = System.Drawing.Color.Transparent
        Me.chkMiscellaneous.Location = New System.Drawing.Point(15, 112)
        Me.chkMiscellaneous.Name = "chkMiscellaneous"
        Me.chkMiscellaneous.Size = New System.Drawing.Size(136, 17)
        Me.chkMiscellaneous.TabIndex = 5
        Me.chkMiscellaneous.Text = "Miscellaneous Letters"
        Me.chkMiscellaneous.UseVisualStyleBackColor = False
        '
        'dpBetween2
        '
        Me.dpBetween2.Enabled = False
        Me.dpBetween2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpBetween2.Location = New System.Drawing.Point(210, 178)
        Me.dpBetween2.Name = "dpBetween2"
        Me.dpBetween2.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween2.TabIndex = 51
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(179, 181)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "and:"
        '
        'dpBetween1
        '
        Me.dpBetween1.Enabled = False
        Me.dpBetween1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpBetween1.Location = New System.Drawing.Point(89, 178)
        Me.dpBetween1.Name = "dpBetween1"
        Me.dpBetween1.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween1.TabIndex = 49
        '
        'rdBetween
        '
        Me.rdBetween.AutoSize = True
        Me.rdBetween.BackColor = System.Drawing.Color.Transparent
        Me.rdBetween.Location = New System.Drawing.Point(16, 179)
        Me.rdBetween.Name = "rdBetween"
        Me.rdBetween.Size = New System.Drawing.Size(73, 17)
        Me.rdBetween.TabIndex = 48
        Me.rdBetween.Text = "Between:"
        Me.rdBetween.UseVisualStyleBackColor = False
        '
        'dpSince
        '
        Me.dpSince.Enabled = False
        Me.dpSince.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dpSince.Location = New System.Drawing.Point(89, 156)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.Size = New System.Drawing.Size(87, 20)
        Me.dpSince.TabIndex = 47
        '
        'rdSince
        '
        Me.rdSince.AutoSize = True
        Me.rdSince.BackColor = System.Drawing.Color.Transparent
        Me.rdSince.Location = New System.Drawing.Point(16, 156)
        Me.rdSince.Name = "rdSince"
        Me.rdSince.Size = New System.Drawing.Size(55, 17)
        Me.rdSince.TabIndex = 46
        Me.rdSince.Text = "Since:"
        Me.rdSince.UseVisualStyleBackColor = False
        '
        'rdToday
        '
        Me.rdToday.AutoSize = True
        Me.rdToday.BackColor = System.Drawing.Color.Transparent
        Me.rdToday.Location = New System.Drawing.Point(16, 41)
        Me.rdToday.Name = "rdToday"
        Me.rdToday.Size = New System.Drawing.Size(55, 17)
        Me.rdToday.TabIndex = 45
        Me.rdToday.TabStop = True
        Me.rdToday.Text = "Today"
        Me.rdToday.UseVisualStyleBackColor = False
        '
        'rdLastYear
        '
        Me.rdLastYear.AutoSize = True
        Me.rdLastYear.BackColor = System.Drawing.Color.Transparent
        Me.rdLastYear.Location = New System.Drawing.Point(118, 133)
        Me.rdLastYear.Name = "rdLastYear"
        Me.rdLastYear.Size = New System.Drawing.Size(69, 17)
        Me.rdLastYear.TabIndex = 44
        Me.rdLastYear.Text = "Last Year"
        Me.rdLastYear.UseVisualStyleBackColor = False
        '
        'rdThisYear
        '
        Me.rdThisYear.AutoSize = True
        Me.rdThisYear.BackColor = System.Drawing.Color.Transparent
        Me.rdThisYear.Location = New System.Drawing.Point(16, 133)
        Me.rdThisYear.Name = "rdThisYear"
        Me.rdThisYear.Size = New System.Drawing.Size(69, 17)
        Me.rdThisYear.TabIndex = 43
        Me.rdThisYear.Text = "This Year"
        Me.rdThisYear.UseVisualStyleBackColor = False
        '
        'rdLastQuarter
        '
        Me.rdLastQuarter.AutoSize = True
        Me.rdLastQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdLastQuarter.Location = New System.Drawing.Point(118, 110)
        Me.rdLastQuarter.Name = "rdLastQuarter"
        Me.rdLastQuarter.Size = New System.Drawing.Size(87, 17)
        Me.rdLastQuarter.TabIndex = 42
        Me.rdLastQuarter.Text = "Last Quarter"
        Me.rdLastQuarter.UseVisualStyleBackColor = False
        '
        'rdThisQuarter
        '
        Me.rdThisQuarter.AutoSize = True
        Me.rdThisQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdThisQuarter.Location = New System.Drawing.Point(16, 110)
        Me.rdThisQuarter.Name = "rdThisQuarter"
        Me.rdThisQuarter.Size = New System.Drawing.Size(87, 17)
        Me.rdThisQuarter.TabIndex = 41
        Me.rdThisQuarter.Text = "This Quarter"
        Me.rdThisQuarter.UseVisualStyleBackColor = False
        '
        'rdLastMonth
        '
        Me.rdLastMonth.AutoSize = True
        Me.rdLastMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdLastMonth.Location = New System.Drawing.Point(118, 87)
        Me.rdLastMonth.Name = "rdLastMonth"
        Me.rdLastMonth.Size = New System.Drawing.Size(83, 17)
        Me.rdLastMonth.TabIndex = 40
        Me.rdLastMonth.Text = "Last Month"
        Me.rdLastMonth.UseVisualStyleBackColor = False
        '
        'rdThisMonth
        '
        Me.rdThisMonth.AutoSize = True
        Me.rdThisMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdThisMonth.Location = New System.Drawing.Point(16, 87)
        Me.rdThisMonth.Name = "rdThisMonth"
        Me.rdThisMonth.Size = New System.Drawing.Size(83, 17)
        Me.rdThisMonth.TabIndex = 39
        Me.rdThisMonth.Text = "This Month"
        Me.rdThisMonth.UseVisualStyleBackColor = False
        '
        'rdLastWeek
        '
        Me.rdLastWeek.AutoSize = True
        Me.rdLastWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdLastWeek.Location = New System.Drawing.Point(118, 64)
        Me.rdLastWeek.Name = "rdLastWeek"
        Me.rdLastWeek.Size = New System.Drawing.Size(77, 17)
        Me.rdLastWeek.TabIndex = 38
        Me.rdLastWeek.Text = "Last Week"
        Me.rdLastWeek.UseVisualStyleBackColor = False
        '
        'rdThisWeek
        '
        Me.rdThisWeek.AutoSize = True
        Me.rdThisWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdThisWeek.Location = New System.Drawing.Point(16, 64)
        Me.rdThisWeek.Name = "rdThisWeek"
        Me.rdThisWeek.Size = New System.Drawing.Size(77, 17)
        Me.rdThisWeek.TabIndex = 37
        Me.rdThisWeek.Text = "This Week"
        Me.rdThisWeek.UseVisualStyleBackColor = False
        '
        'rdYesterday
        '
        Me.rdYesterday.AutoSize = True
        Me.rdYesterday.BackColor = System.Drawing.Color.Transparent
        Me.rdYesterday.Location = New System.Drawing.Point(118, 41)
        Me.rdYesterday.Name = "rdYesterday"
        Me.rdYesterday.Size = New System.Drawing.Size(73, 17)
        Me.rdYesterday.TabIndex = 36
        Me.rdYesterday.Text = "Yesterday"
        Me.rdYesterday.UseVisualStyleBackColor = False
        '
        'rdAll
        '
        Me.rdAll.AutoSize = True
        Me.rdAll.BackColor = System.Drawing.Color.Transparent
        Me.rdAll.Checked = True
        Me.rdAll.Location = New System.Drawing.Point(16, 18)
        Me.rdAll.Name = "rdAll"
        Me.rdAll.Size = New System.Drawing.Size(38, 17)
        Me.rdAll.TabIndex = 35
        Me.rdAll.TabStop = True
        Me.rdAll.Text = "All"
        Me.rdAll.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkStatements)
        Me.GroupBox1.Controls.Add(Me.chkViolation)
        Me.GroupBox1.Controls.Add(Me.chkMaintenance)
        Me.GroupBox1.Controls.Add(Me.chkArchitectural)
        Me.GroupBox1.Controls.Add(Me.chkDelinquency)
        Me.GroupBox1.Controls.Add(Me.chkMiscellaneous)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(171, 160)
        Me.GroupBox1.TabIndex = 52
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Letter Types"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.rdAll)
        Me.GroupBox2.Controls.Add(Me.rdYesterday)
        Me.GroupBox2.Controls.Add(Me.dpBetween2)
        Me.GroupBox2.Controls.Add(Me.rdThisWeek)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.rdLastWeek)
        Me.GroupBox2.Controls.Add(Me.dpBetween1)
        Me.GroupBox2.Controls.Add(Me.rdThisMonth)
        Me.GroupBox2.Controls.Add(Me.rdBetween)
        Me.GroupBox2.Controls.Add(Me.rdLastMonth)
        Me.GroupBox2.Controls.Add(Me.dpSince)
        Me.GroupBox2.Controls.Add(Me.rdThisQuarter)
        Me.GroupBox2.Controls.Add(Me.rdSince)
        Me.GroupBox2.Controls.Add(Me.rdLastQuarter)
        Me.GroupBox2.Controls.Add(Me.rdToday)
        Me.GroupBox2.Controls.Add(Me.rdThisYear)
        Me.GroupBox2.Controls.Add(Me.rdLastYear)
        Me.GroupBox2.Location = New System.Drawing.Point(185, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(315, 211)
        Me.GroupBox2.TabIndex = 53
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Dates"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.chkUnitNumber)
        Me.GroupBox3.Controls.Add(Me.chkLotNumber)
        Me.GroupBox3.Controls.Add(Me.chkAddress2)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 176)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(171, 100)
        Me.GroupBox3.TabIndex = 56
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Other Options"
        '
        'chkUnitNumber
        '
        Me.chkUnitNumber.AutoSize = True
        Me.chkUnitNumber.BackColor = System.Drawing.Color.Transparent
        Me.chkUnitNumber.Checked = True
        Me.chkUnitNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUnitNumber.Location = New System.Drawing.Point(15, 19)
        Me.chkUnitNumber.Name = "chkUnitNumber"
        Me.chkUnitNumber.Size = New System.Drawing.Size(124, 17)
        Me.chkUnitNumber.TabIndex = 4
        Me.chkUnitNumber.Text = "Show Unit Number"
        Me.chkUnitNumber.UseVisualStyleBackColor = False
        '
        'chkLotNumber
        '
        Me.chkLotNumber.AutoSize = True
        Me.chkLotNumber.BackColor = System.Drawing.Color.Transparent
        Me.chkLotNumber.Location = New System.Drawing.Point(15, 42)
        Me.chkLotNumber.Name = "chkLotNumber"
        Me.chkLotNumber.Size = New System.Drawing.Size(118, 17)
        Me.chkLotNumber.TabIndex = 5
        Me.chkLotNumber.Text = "Show Lot Number"
        Me.chkLotNumber.UseVisualStyleBackColor = False
        '
        'chkAddress2
        '
        Me.chkAddress2.AutoSize = True
        Me.chkAddress2.BackColor = System.Drawing.Color.Transparent
        Me.chkAddress2.Location = New System.Drawing.Point(15, 65)
        Me.chkAddress2.Name = "chkAddress2"
        Me.chkAddress2.Size = New System.Drawing.Size(108, 17)
        Me.chkAddress2.TabIndex = 6
        Me.chkAddress2.Text = "Show Address 2"
        Me.chkAddress2.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(378, 250)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(58, 23)
        Me.btnOK.TabIndex = 57
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(442, 250)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 58
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkStatements
        '
        Me.chkStatements.AutoSize = True
        Me.chkStatements.BackColor = System.Drawing.Color.Transparent
        Me.chkStatements.Location = New System.Drawing.Point(15, 136)
        Me.chkStatements.Name = "chkStatements"
        Me.chkStatements.Size = New System.Drawing.Size(83, 17)
        Me.chkStatements.TabIndex = 6
        Me.chkStatements.Text = "Statements"
        Me.chkStatements.UseVisualStyleBackColor = False
        '
        'frmLettersReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 285)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLettersReportOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Letters Report Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkViolation As ControlsLib.TGCheckBox
    Friend WithEvents chkMaintenance As ControlsLib.TGCheckBox
    Friend WithEvents chkArchitectural As ControlsLib.TGCheckBox
    Friend WithEvents chkDelinquency As ControlsLib.TGCheckBox
    Friend WithEvents chkMiscellaneous As ControlsLib.TGCheckBox
    Friend WithEvents dpBetween2 As ControlsLib.BMDatePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUnitNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkLotNumber As ControlsLib.TGCheckBox
    Friend WithEvents chkAddress2 As ControlsLib.TGCheckBox
    Public WithEvents btnOK As ControlsLib.DJButton
    Public WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkStatements As ControlsLib.TGCheckBox
End Class
