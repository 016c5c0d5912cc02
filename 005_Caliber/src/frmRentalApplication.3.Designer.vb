Partial Class frmRentalApplication
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        '
        'cboSex1
        '
        Me.cboSex1.Size = New System.Drawing.Size(56, 20)
        Me.cboSex1.Sorted = False
        Me.cboSex1.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(181, 235)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Sex:"
        '
        'txtWeight1
        '
        Me.txtWeight1.AcceptsReturn = False
        Me.txtWeight1.AutoCompleteCustomSource = Nothing
        Me.txtWeight1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWeight1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtWeight1.Location = New System.Drawing.Point(133, 251)
        Me.txtWeight1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWeight1.Name = "txtWeight1"
        Me.txtWeight1.PasswordChar = ""
        Me.txtWeight1.ShortCutsEnabled = False
        Me.txtWeight1.Size = New System.Drawing.Size(45, 20)
        Me.txtWeight1.TabIndex = 12
        Me.txtWeight1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(130, 235)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Weight:"
        '
        'txtHeight1
        '
        Me.txtHeight1.AcceptsReturn = False
        Me.txtHeight1.AutoCompleteCustomSource = Nothing
        Me.txtHeight1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHeight1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHeight1.Location = New System.Drawing.Point(85, 251)
        Me.txtHeight1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHeight1.Name = "txtHeight1"
        Me.txtHeight1.PasswordChar = ""
        Me.txtHeight1.ShortCutsEnabled = False
        Me.txtHeight1.Size = New System.Drawing.Size(42, 20)
        Me.txtHeight1.TabIndex = 11
        Me.txtHeight1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(82, 235)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Height:"
        '
        'txtDOB1
        '
        Me.txtDOB1.AcceptsReturn = False
        Me.txtDOB1.AutoCompleteCustomSource = Nothing
        Me.txtDOB1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDOB1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDOB1.Location = New System.Drawing.Point(6, 251)
        Me.txtDOB1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDOB1.Name = "txtDOB1"
        Me.txtDOB1.PasswordChar = ""
        Me.txtDOB1.ShortCutsEnabled = False
        Me.txtDOB1.Size = New System.Drawing.Size(73, 20)
        Me.txtDOB1.TabIndex = 10
        Me.txtDOB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(3, 235)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Date of Birth:"
        '
        'txtFormerLastNames1
        '
        Me.txtFormerLastNames1.AcceptsReturn = False
        Me.txtFormerLastNames1.AutoCompleteCustomSource = Nothing
        Me.txtFormerLastNames1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFormerLastNames1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFormerLastNames1.Location = New System.Drawing.Point(6, 207)
        Me.txtFormerLastNames1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFormerLastNames1.Name = "txtFormerLastNames1"
        Me.txtFormerLastNames1.PasswordChar = ""
        Me.txtFormerLastNames1.ShortCutsEnabled = False
        Me.txtFormerLastNames1.Size = New System.Drawing.Size(330, 20)
        Me.txtFormerLastNames1.TabIndex = 9
        Me.txtFormerLastNames1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(3, 191)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Former Last Names:"
        '
        'txtAddressOnLicense
        '
        Me.txtAddressOnLicense.AcceptsReturn = False
        Me.txtAddressOnLicense.AutoCompleteCustomSource = Nothing
        Me.txtAddressOnLicense.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddressOnLicense.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddressOnLicense.Location = New System.Drawing.Point(6, 163)
        Me.txtAddressOnLicense.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddressOnLicense.Name = "txtAddressOnLicense"
        Me.txtAddressOnLicense.PasswordChar = ""
        Me.txtAddressOnLicense.ShortCutsEnabled = False
        Me.txtAddressOnLicense.Size = New System.Drawing.Size(330, 20)
        Me.txtAddressOnLicense.TabIndex = 8
        Me.txtAddressOnLicense.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(3, 147)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(237, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Address Shown on Drivers License (or gov't ID):"
        '
        'txtSSN1
        '
        Me.txtSSN1.AcceptsReturn = False
        Me.txtSSN1.AutoCompleteCustomSource = Nothing
        Me.txtSSN1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSSN1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSSN1.Location = New System.Drawing.Point(6, 67)
        Me.txtSSN1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSSN1.Name = "txtSSN1"
        Me.txtSSN1.PasswordChar = ""
        Me.txtSSN1.ShortCutsEnabled = False
        Me.txtSSN1.Size = New System.Drawing.Size(121, 20)
        Me.txtSSN1.TabIndex = 5
        Me.txtSSN1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Social Security #:"
        '
        'txtIDSource1
        '
        Me.txtIDSource1.AcceptsReturn = False
        Me.txtIDSource1.AutoCompleteCustomSource = Nothing
        Me.txtIDSource1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtIDSource1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtIDSource1.Location = New System.Drawing.Point(215, 115)
        Me.txtIDSource1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtIDSource1.Name = "txtIDSource1"
        Me.txtIDSource1.PasswordChar = ""
        Me.txtIDSource1.ShortCutsEnabled = False
        Me.txtIDSource1.Size = New System.Drawing.Size(121, 20)
        Me.txtIDSource1.TabIndex = 7
        Me.txtIDSource1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(212, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "State (or gov't ID type):"
        '
        'txtIDNumber1
        '
        Me.txtIDNumber1.AcceptsReturn = False
        Me.txtIDNumber1.AutoCompleteCustomSource = Nothing
        Me.txtIDNumber1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtIDNumber1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtIDNumber1.Location = New System.Drawing.Point(6, 115)
        Me.txtIDNumber1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtIDNumber1.Name = "txtIDNumber1"
        Me.txtIDNumber1.PasswordChar = ""
        Me.txtIDNumber1.ShortCutsEnabled = False
        Me.txtIDNumber1.Size = New System.Drawing.Size(203, 20)
        Me.txtIDNumber1.TabIndex = 6
        Me.txtIDNumber1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(198, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Drivers License # (or gov't photo ID #):"
        '
        'tpWork
        '
        Me.tpWork.Controls.Add(Me.lblPrevEmployer)
        Me.tpWork.Controls.Add(Me.lblCurrentEmployer)
        Me.tpWork.Controls.Add(Me.pnlPrevEmployer)
        Me.tpWork.Controls.Add(Me.pnlCurrentEmployer)
        Me.tpWork.Name = "tpWork"
        Me.tpWork.Size = New System.Drawing.Size(782, 521)
        Me.tpWork.Text = "Work"
        '
        'lblPrevEmployer
        '
        Me.lblPrevEmployer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.lblPrevEmployer.Location = New System.Drawing.Point(404, 7)
        Me.lblPrevEmployer.Name = "lblPrevEmployer"
        Me.lblPrevEmployer.Size = New System.Drawing.Size(162, 15)
        Me.lblPrevEmployer.TabIndex = 36
        Me.lblPrevEmployer.Text = "Previous Employer (most recent):"
        '
        'lblCurrentEmployer
        '
        Me.lblCurrentEmployer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.lblCurrentEmployer.Location = New System.Drawing.Point(11, 8)
        Me.lblCurrentEmployer.Name = "lblCurrentEmployer"
        Me.lblCurrentEmployer.Size = New System.Drawing.Size(90, 15)
        Me.lblCurrentEmployer.TabIndex = 34
        Me.lblCurrentEmployer.Text = "Current Employer:"
        '
        'pnlPrevEmployer
        '
        Me.pnlPrevEmployer.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.pnlPrevEmployer.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlPrevEmployer.Appearance.Options.UseBackColor = True
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerEndDate)
        Me.pnlPrevEmployer.Controls.Add(Me.Label64)
        Me.pnlPrevEmployer.Controls.Add(Me.Label52)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerSupervisorPhone)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployer)
        Me.pnlPrevEmployer.Controls.Add(Me.Label53)
        Me.pnlPrevEmployer.Controls.Add(Me.Label54)
        Me.pnlPrevEmployer.Controls.Add(Me.Label55)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerAddress1)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerSupervisorName)
        Me.pnlPrevEmployer.Controls.Add(Me.Label56)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerStartDate)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerAddress2)
        Me.pnlPrevEmployer.Controls.Add(Me.Label57)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerState)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerMonthlyIncome)
        Me.pnlPrevEmployer.Controls.Add(Me.Label58)
        Me.pnlPrevEmployer.Controls.Add(Me.Label59)
        Me.pnlPrevEmployer.Controls.Add(Me.Label60)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerPosition)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerZipCode)
        Me.pnlPrevEmployer.Controls.Add(Me.Label61)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerCity)
        Me.pnlPrevEmployer.Controls.Add(Me.txtPriorEmployerPhone)
        Me.pnlPrevEmployer.Controls.Add(Me.Label62)
        Me.pnlPrevEmployer.Controls.Add(Me.Label63)
        Me.pnlPrevEmployer.Location = New System.Drawing.Point(399, 27)
        Me.pnlPrevEmployer.Name = "pnlPrevEmployer"
        Me.pnlPrevEmployer.Size = New System.Drawing.Size(365, 426)
        Me.pnlPrevEmployer.TabIndex = 35
        '
        'txtPriorEmployerEndDate
        '
        Me.txtPriorEmployerEndDate.AcceptsReturn = False
        Me.txtPriorEmployerEndDate.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerEndDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerEndDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerEndDate.Location = New System.Drawing.Point(110, 272)
        Me.txtPriorEmployerEndDate.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerEndDate.Name = "txtPriorEmployerEndDate"
        Me.txtPriorEmployerEndDate.PasswordChar = ""
        Me.txtPriorEmployerEndDate.ShortCutsEnabled = False
        Me.txtPriorEmployerEndDate.Size = New System.Drawing.Size(85, 20)
        Me.txtPriorEmployerEndDate.TabIndex = 35
        Me.txtPriorEmployerEndDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(107, 256)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(55, 13)
        Me.Label64.TabIndex = 34
        Me.Label64.Text = "End Date:"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(16, 31)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(85, 13)
        Me.Label52.TabIndex = 2
        Me.Label52.Text = "Employer Name:"
        '
        'txtPriorEmployerSupervisorPhone
        '
        Me.txtPriorEmployerSupervisorPhone.AcceptsReturn = False
        Me.txtPriorEmployerSupervisorPhone.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerSupervisorPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerSupervisorPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerSupervisorPhone.Location = New System.Drawing.Point(258, 321)
        Me.txtPriorEmployerSupervisorPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerSupervisorPhone.Name = "txtPriorEmployerSupervisorPhone"
        Me.txtPriorEmployerSupervisorPhone.PasswordChar = ""
        Me.txtPriorEmployerSupervisorPhone.ShortCutsEnabled = False
        Me.txtPriorEmployerSupervisorPhone.Size = New System.Drawing.Size(85, 20)
        Me.txtPriorEmployerSupervisorPhone.TabIndex = 33
        Me.txtPriorEmployerSupervisorPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPriorEmployer
        '
        Me.txtPriorEmployer.AcceptsReturn = False
        Me.txtPriorEmployer.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployer.Location = New System.Drawing.Point(19, 47)
        Me.txtPriorEmployer.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployer.Name = "txtPriorEmployer"
        Me.txtPriorEmployer.PasswordChar = ""
        Me.txtPriorEmployer.ShortCutsEnabled = False
        Me.txtPriorEmployer.Size = New System.Drawing.Size(324, 20)
        Me.txtPriorEmployer.TabIndex = 3
        Me.txtPriorEmployer.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(255, 305)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(41, 13)
        Me.Label53.TabIndex = 32
        Me.Label53.Text = "Phone:"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(16, 74)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(59, 13)
        Me.Label54.TabIndex = 4
        Me.Label54.Text = "Address 1:"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(16, 305)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(92, 13)
        Me.Label55.TabIndex = 30
        Me.Label55.Text = "Supervisor Name:"
        '
        'txtPriorEmployerAddress1
        '
        Me.txtPriorEmployerAddress1.AcceptsReturn = False
        Me.txtPriorEmployerAddress1.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerAddress1.Location = New System.Drawing.Point(19, 90)
        Me.txtPriorEmployerAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerAddress1.Name = "txtPriorEmployerAddress1"
        Me.txtPriorEmployerAddress1.PasswordChar = ""
        Me.txtPriorEmployerAddress1.ShortCutsEnabled = False
        Me.txtPriorEmployerAddress1.Size = New System.Drawing.Size(233, 20)
        Me.txtPriorEmployerAddress1.TabIndex = 5
        Me.txtPriorEmployerAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPriorEmployerSupervisorName
        '
        Me.txtPriorEmployerSupervisorName.AcceptsReturn = False
        Me.txtPriorEmployerSupervisorName.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerSupervisorName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerSupervisorName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerSupervisorName.Location = New System.Drawing.Point(19, 321)
        Me.txtPriorEmployerSupervisorName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerSupervisorName.Name = "txtPriorEmployerSupervisorName"
        Me.txtPriorEmployerSupervisorName.PasswordChar = ""
        Me.txtPriorEmployerSupervisorName.ShortCutsEnabled = False
        Me.txtPriorEmployerSupervisorName.Size = New System.Drawing.Size(233, 20)
        Me.txtPriorEmployerSupervisorName.TabIndex = 31
        Me.txtPriorEmployerSupervisorName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(16, 120)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(59, 13)
        Me.Label56.TabIndex = 6
        Me.Label56.Text = "Address 2:"
        '
        'txtPriorEmployerStartDate
        '
        Me.txtPriorEmployerStartDate.AcceptsReturn = False
        Me.txtPriorEmployerStartDate.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerStartDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerStartDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerStartDate.Location = New System.Drawing.Point(19, 272)
        Me.txtPriorEmployerStartDate.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerStartDate.Name = "txtPriorEmployerStartDate"
        Me.txtPriorEmployerStartDate.PasswordChar = ""
        Me.txtPriorEmployerStartDate.ShortCutsEnabled = False
        Me.txtPriorEmployerStartDate.Size = New System.Drawing.Size(85, 20)
        Me.txtPriorEmployerStartDate.TabIndex = 29
        Me.txtPriorEmployerStartDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPriorEmployerAddress2
        '
        Me.txtPriorEmployerAddress2.AcceptsReturn = False
        Me.txtPriorEmployerAddress2.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerAddress2.Location = New System.Drawing.Point(19, 136)
        Me.txtPriorEmployerAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerAddress2.Name = "txtPriorEmployerAddress2"
        Me.txtPriorEmployerAddress2.PasswordChar = ""
        Me.txtPriorEmployerAddress2.ShortCutsEnabled = False
        Me.txtPriorEmployerAddress2.Size = New System.Drawing.Size(233, 20)
        Me.txtPriorEmployerAddress2.TabIndex = 7
        Me.txtPriorEmployerAddress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(16, 256)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(61, 13)
        Me.Label57.TabIndex = 28
        Me.Label57.Text = "Start Date:"
        '
        'txtPriorEmployerState
        '
        Me.txtPriorEmployerState.AcceptsReturn = False
        Me.txtPriorEmployerState.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerState.Location = New System.Drawing.Point(192, 180)
        Me.txtPriorEmployerState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerState.Name = "txtPriorEmployerState"
        Me.txtPriorEmployerState.PasswordChar = ""
        Me.txtPriorEmployerState.ShortCutsEnabled = False
        Me.txtPriorEmployerState.Size = New System.Drawing.Size(77, 20)
        Me.txtPriorEmployerState.TabIndex = 17
        Me.txtPriorEmployerState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPriorEmployerMonthlyIncome
        '
        Me.txtPriorEmployerMonthlyIncome.AcceptsReturn = False
        Me.txtPriorEmployerMonthlyIncome.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerMonthlyIncome.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerMonthlyIncome.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerMonthlyIncome.Location = New System.Drawing.Point(245, 225)
        Me.txtPriorEmployerMonthlyIncome.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerMonthlyIncome.Name = "txtPriorEmployerMonthlyIncome"
        Me.txtPriorEmployerMonthlyIncome.PasswordChar = ""
        Me.txtPriorEmployerMonthlyIncome.ShortCutsEnabled = False
        Me.txtPriorEmployerMonthlyIncome.Size = New System.Drawing.Size(98, 20)
        Me.txtPriorEmployerMonthlyIncome.TabIndex = 25
        Me.txtPriorEmployerMonthlyIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(273, 164)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(53, 13)
        Me.Label58.TabIndex = 18
        Me.Label58.Text = "Zip Code:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(242, 209)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(87, 13)
        Me.Label59.TabIndex = 24
        Me.Label59.Text = "Monthly Income:"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(189, 164)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(37, 13)
        Me.Label60.TabIndex = 16
        Me.Label60.Text = "State:"
        '
        'txtPriorEmployerPosition
        '
        Me.txtPriorEmployerPosition.AcceptsReturn = False
        Me.txtPriorEmployerPosition.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerPosition.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerPosition.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerPosition.Location = New System.Drawing.Point(110, 225)
        Me.txtPriorEmployerPosition.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerPosition.Name = "txtPriorEmployerPosition"
        Me.txtPriorEmployerPosition.PasswordChar = ""
        Me.txtPriorEmployerPosition.ShortCutsEnabled = False
        Me.txtPriorEmployerPosition.Size = New System.Drawing.Size(129, 20)
        Me.txtPriorEmployerPosition.TabIndex = 23
        Me.txtPriorEmployerPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPriorEmployerZipCode
        '
        Me.txtPriorEmployerZipCode.AcceptsReturn = False
        Me.txtPriorEmployerZipCode.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerZipCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerZipCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerZipCode.Location = New System.Drawing.Point(275, 180)
        Me.txtPriorEmployerZipCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerZipCode.Name = "txtPriorEmployerZipCode"
        Me.txtPriorEmployerZipCode.PasswordChar = ""
        Me.txtPriorEmployerZipCode.ShortCutsEnabled = False
        Me.txtPriorEmployerZipCode.Size = New System.Drawing.Size(68, 20)
        Me.txtPriorEmployerZipCode.TabIndex = 19
        Me.txtPriorEmployerZipCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(107, 209)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(48, 13)
        Me.Label61.TabIndex = 22
        Me.Label61.Text = "Position:"
        '
        'txtPriorEmployerCity
        '
        Me.txtPriorEmployerCity.AcceptsReturn = False
        Me.txtPriorEmployerCity.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerCity.Location = New System.Drawing.Point(19, 180)
        Me.txtPriorEmployerCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerCity.Name = "txtPriorEmployerCity"
        Me.txtPriorEmployerCity.PasswordChar = ""
        Me.txtPriorEmployerCity.ShortCutsEnabled = False
        Me.txtPriorEmployerCity.Size = New System.Drawing.Size(167, 20)
        Me.txtPriorEmployerCity.TabIndex = 15
        Me.txtPriorEmployerCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPriorEmployerPhone
        '
        Me.txtPriorEmployerPhone.AcceptsReturn = False
        Me.txtPriorEmployerPhone.AutoCompleteCustomSource = Nothing
        Me.txtPriorEmployerPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorEmployerPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorEmployerPhone.Location = New System.Drawing.Point(19, 225)
        Me.txtPriorEmployerPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorEmployerPhone.Name = "txtPriorEmployerPhone"
        Me.txtPriorEmployerPhone.PasswordChar = ""
        Me.txtPriorEmployerPhone.ShortCutsEnabled = False
        Me.txtPriorEmployerPhone.Size = New System.Drawing.Size(85, 20)
        Me.txtPriorEmployerPhone.TabIndex = 21
        Me.txtPriorEmployerPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(16, 164)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(30, 13)
        Me.Label62.TabIndex = 14
        Me.Label62.Text = "City:"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(16, 209)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(69, 13)
        Me.Label63.TabIndex = 20
        Me.Label63.Text = "Work Phone:"
        '
        'pnlCurrentEmployer
        '
        Me.pnlCurrentEmployer.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.pnlCurrentEmployer.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlCurrentEmployer.Appearance.Options.UseBackColor = True
        Me.pnlCurrentEmployer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlCurrentEmployer.Controls.Add(Me.Label35)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1SupervisorPhone)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label50)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label38)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label51)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1Address1)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1SupervisorName)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label40)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1StartDate)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1Address2)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label49)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1State)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1MonthlyIncome)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label45)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label48)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label44)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1Position)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1ZipCode)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label47)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1City)
        Me.pnlCurrentEmployer.Controls.Add(Me.txtCurrentEmployer1Phone)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label43)
        Me.pnlCurrentEmployer.Controls.Add(Me.Label46)
        Me.pnlCurrentEmployer.Location = New System.Drawing.Point(6, 27)
        Me.pnlCurrentEmployer.Name = "pnlCurrentEmployer"
        Me.pnlCurrentEmployer.Size = New System.Drawing.Size(365, 426)
        Me.pnlCurrentEmployer.TabIndex = 34
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(16, 31)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(85, 13)
        Me.Label35.TabIndex = 2
        Me.Label35.Text = "Employer Name:"
        '
        'txtCurrentEmployer1SupervisorPhone
        '
        Me.txtCurrentEmployer1SupervisorPhone.AcceptsReturn = False
        Me.txtCurrentEmployer1SupervisorPhone.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1SupervisorPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1SupervisorPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1SupervisorPhone.Location = New System.Drawing.Point(258, 321)
        Me.txtCurrentEmployer1SupervisorPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1SupervisorPhone.Name = "txtCurrentEmployer1SupervisorPhone"
        Me.txtCurrentEmployer1SupervisorPhone.PasswordChar = ""
        Me.txtCurrentEmployer1SupervisorPhone.ShortCutsEnabled = False
        Me.txtCurrentEmployer1SupervisorPhone.Size = New System.Drawing.Size(85, 20)
        Me.txtCurrentEmployer1SupervisorPhone.TabIndex = 33
        Me.txtCurrentEmployer1SupervisorPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer1
        '
        Me.txtCurrentEmployer1.AcceptsReturn = False
        Me.txtCurrentEmployer1.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1.Location = New System.Drawing.Point(19, 47)
        Me.txtCurrentEmployer1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1.Name = "txtCurrentEmployer1"
        Me.txtCurrentEmployer1.PasswordChar = ""
        Me.txtCurrentEmployer1.ShortCutsEnabled = False
        Me.txtCurrentEmployer1.Size = New System.Drawing.Size(324, 20)
        Me.txtCurrentEmployer1.TabIndex = 3
        Me.txtCurrentEmployer1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(255, 305)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(41, 13)
        Me.Label50.TabIndex = 32
        Me.Label50.Text = "Phone:"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(16, 74)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(59, 13)
        Me.Label38.TabIndex = 4
        Me.Label38.Text = "Address 1:"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(16, 305)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(92, 13)
        Me.Label51.TabIndex = 30
        Me.Label51.Text = "Supervisor Name:"
        '
        'txtCurrentEmployer1Address1
        '
        Me.txtCurrentEmployer1Address1.AcceptsReturn = False
        Me.txtCurrentEmployer1Address1.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1Address1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1Address1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1Address1.Location = New System.Drawing.Point(19, 90)
        Me.txtCurrentEmployer1Address1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1Address1.Name = "txtCurrentEmployer1Address1"
        Me.txtCurrentEmployer1Address1.PasswordChar = ""
        Me.txtCurrentEmployer1Address1.ShortCutsEnabled = False
        Me.txtCurrentEmployer1Address1.Size = New System.Drawing.Size(233, 20)
        Me.txtCurrentEmployer1Address1.TabIndex = 5
        Me.txtCurrentEmployer1Address1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer1SupervisorName
        '
        Me.txtCurrentEmployer1SupervisorName.AcceptsReturn = False
        Me.txtCurrentEmployer1SupervisorName.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1SupervisorName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1SupervisorName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1SupervisorName.Location = New System.Drawing.Point(19, 321)
        Me.txtCurrentEmployer1SupervisorName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1SupervisorName.Name = "txtCurrentEmployer1SupervisorName"
        Me.txtCurrentEmployer1SupervisorName.PasswordChar = ""
        Me.txtCurrentEmployer1SupervisorName.ShortCutsEnabled = False
        Me.txtCurrentEmployer1SupervisorName.Size = New System.Drawing.Size(233, 20)
        Me.txtCurrentEmployer1SupervisorName.TabIndex = 31
        Me.txtCurrentEmployer1SupervisorName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(16, 120)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(59, 13)
        Me.Label40.TabIndex = 6
        Me.Label40.Text = "Address 2:"
        '
        'txtCurrentEmployer1StartDate
        '
        Me.txtCurrentEmployer1StartDate.AcceptsReturn = False
        Me.txtCurrentEmployer1StartDate.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1StartDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1StartDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1StartDate.Location = New System.Drawing.Point(19, 272)
        Me.txtCurrentEmployer1StartDate.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1StartDate.Name = "txtCurrentEmployer1StartDate"
        Me.txtCurrentEmployer1StartDate.PasswordChar = ""
        Me.txtCurrentEmployer1StartDate.ShortCutsEnabled = False
        Me.txtCurrentEmployer1StartDate.Size = New System.Drawing.Size(85, 20)
        Me.txtCurrentEmployer1StartDate.TabIndex = 29
        Me.txtCurrentEmployer1StartDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer1Address2
        '
        Me.txtCurrentEmployer1Address2.AcceptsReturn = False
        Me.txtCurrentEmployer1Address2.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1Address2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1Address2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1Address2.Location = New System.Drawing.Point(19, 136)
        Me.txtCurrentEmployer1Address2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1Address2.Name = "txtCurrentEmployer1Address2"
        Me.txtCurrentEmployer1Address2.PasswordChar = ""
        Me.txtCurrentEmployer1Address2.ShortCutsEnabled = False
        Me.txtCurrentEmployer1Address2.Size = New System.Drawing.Size(233, 20)
        Me.txtCurrentEmployer1Address2.TabIndex = 7
        Me.txtCurrentEmployer1Address2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(16, 256)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(61, 13)
        Me.Label49.TabIndex = 28
        Me.Label49.Text = "Start Date:"
        '
        'txtCurrentEmployer1State
        '
        Me.txtCurrentEmployer1State.AcceptsReturn = False
        Me.txtCurrentEmployer1State.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1State.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1State.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1State.Location = New System.Drawing.Point(192, 180)
        Me.txtCurrentEmployer1State.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1State.Name = "txtCurrentEmployer1State"
        Me.txtCurrentEmployer1State.PasswordChar = ""
        Me.txtCurrentEmployer1State.ShortCutsEnabled = False
        Me.txtCurrentEmployer1State.Size = New System.Drawing.Size(77, 20)
        Me.txtCurrentEmployer1State.TabIndex = 17
        Me.txtCurrentEmployer1State.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer1MonthlyIncome
        '
        Me.txtCurrentEmployer1MonthlyIncome.AcceptsReturn = False
        Me.txtCurrentEmployer1MonthlyIncome.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1MonthlyIncome.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1MonthlyIncome.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1MonthlyIncome.Location = New System.Drawing.Point(245, 225)
        Me.txtCurrentEmployer1MonthlyIncome.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1MonthlyIncome.Name = "txtCurrentEmployer1MonthlyIncome"
        Me.txtCurrentEmployer1MonthlyIncome.PasswordChar = ""
        Me.txtCurrentEmployer1MonthlyIncome.ShortCutsEnabled = False
        Me.txtCurrentEmployer1MonthlyIncome.Size = New System.Drawing.Size(98, 20)
        Me.txtCurrentEmployer1MonthlyIncome.TabIndex = 25
        Me.txtCurrentEmployer1MonthlyIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(273, 164)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(53, 13)
        Me.Label45.TabIndex = 18
        Me.Label45.Text = "Zip Code:"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(242, 209)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(87, 13)
        Me.Label48.TabIndex = 24
        Me.Label48.Text = "Monthly Income:"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(189, 164)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(37, 13)
        Me.Label44.TabIndex = 16
        Me.Label44.Text = "State:"
        '
        'txtCurrentEmployer1Position
        '
        Me.txtCurrentEmployer1Position.AcceptsReturn = False
        Me.txtCurrentEmployer1Position.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1Position.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1Position.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1Position.Location = New System.Drawing.Point(110, 225)
        Me.txtCurrentEmployer1Position.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1Position.Name = "txtCurrentEmployer1Position"
        Me.txtCurrentEmployer1Position.PasswordChar = ""
        Me.txtCurrentEmployer1Position.ShortCutsEnabled = False
        Me.txtCurrentEmployer1Position.Size = New System.Drawing.Size(129, 20)
        Me.txtCurrentEmployer1Position.TabIndex = 23
        Me.txtCurrentEmployer1Position.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer1ZipCode
        '
        Me.txtCurrentEmployer1ZipCode.AcceptsReturn = False
        Me.txtCurrentEmployer1ZipCode.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1ZipCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1ZipCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1ZipCode.Location = New System.Drawing.Point(275, 180)
        Me.txtCurrentEmployer1ZipCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1ZipCode.Name = "txtCurrentEmployer1ZipCode"
        Me.txtCurrentEmployer1ZipCode.PasswordChar = ""
        Me.txtCurrentEmployer1ZipCode.ShortCutsEnabled = False
        Me.txtCurrentEmployer1ZipCode.Size = New System.Drawing.Size(68, 20)
        Me.txtCurrentEmployer1ZipCode.TabIndex = 19
        Me.txtCurrentEmployer1ZipCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(107, 209)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(48, 13)
        Me.Label47.TabIndex = 22
        Me.Label47.Text = "Position:"
        '
        'txtCurrentEmployer1City
        '
        Me.txtCurrentEmployer1City.AcceptsReturn = False
        Me.txtCurrentEmployer1City.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1City.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1City.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1City.Location = New System.Drawing.Point(19, 180)
        Me.txtCurrentEmployer1City.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1City.Name = "txtCurrentEmployer1City"
        Me.txtCurrentEmployer1City.PasswordChar = ""
        Me.txtCurrentEmployer1City.ShortCutsEnabled = False
        Me.txtCurrentEmployer1City.Size = New System.Drawing.Size(167, 20)
        Me.txtCurrentEmployer1City.TabIndex = 15
        Me.txtCurrentEmployer1City.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer1Phone
        '
        Me.txtCurrentEmployer1Phone.AcceptsReturn = False
        Me.txtCurrentEmployer1Phone.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer1Phone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer1Phone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer1Phone.Location = New System.Drawing.Point(19, 225)
        Me.txtCurrentEmployer1Phone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer1Phone.Name = "txtCurrentEmployer1Phone"
        Me.txtCurrentEmployer1Phone.PasswordChar = ""
        Me.txtCurrentEmployer1Phone.ShortCutsEnabled = False
        Me.txtCurrentEmployer1Phone.Size = New System.Drawing.Size(85, 20)
        Me.txtCurrentEmployer1Phone.TabIndex = 21
        Me.txtCurrentEmployer1Phone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(16, 164)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(30, 13)
        Me.Label43.TabIndex = 14
        Me.Label43.Text = "City:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(16, 209)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(69, 13)
        Me.Label46.TabIndex = 20
        Me.Label46.Text = "Work Phone:"
        '
        'tpCreditHistory
        '
        Me.tpCreditHistory.Controls.Add(Me.txtPastCreditProblems)
        Me.tpCreditHistory.Controls.Add(Me.Label71)
        Me.tpCreditHistory.Controls.Add(Me.txtOtherIncome)
        Me.tpCreditHistory.Controls.Add(Me.Label70)
        Me.tpCreditHistory.Controls.Add(Me.txtMajorCreditCards)
        Me.tpCreditHistory.Controls.Add(Me.Label69)
        Me.tpCreditHistory.Controls.Add(Me.txtBankState)
        Me.tpCreditHistory.Controls.Add(Me.Label66)
        Me.tpCreditHistory.Controls.Add(Me.Label67)
        Me.tpCreditHistory.Controls.Add(Me.txtBankZipCode)
        Me.tpCreditHistory.Controls.Add(Me.txtBankCity)
        Me.tpCreditHistory.Controls.Add(Me.Label68)
        Me.tpCreditHistory.Controls.Add(Me.txtBankName)
        Me.tpCreditHistory.Controls.Add(Me.Label65)
        Me.tpCreditHistory.Name = "tpCreditHistory"
        Me.tpCreditHistory.Size = New System.Drawing.Size(782, 521)
        Me.tpCreditHistory.Text = "Credit History"
        '
        'txtPastCreditProblems
        '
        Me.txtPastCreditProblems.AcceptsReturn = True
        Me.txtPastCreditProblems.AcceptsTab = False
        Me.txtPastCreditProblems.Location = New System.Drawing.Point(9, 278)
        Me.txtPastCreditProblems.MultiLine = True
        Me.txtPastCreditProblems.Name = "txtPastCreditProblems"
        Me.txtPastCreditProblems.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPastCreditProblems.Size = New System.Drawing.Size(321, 171)
        Me.txtPastCreditProblems.TabIndex = 31
        Me.txtPastCreditProblems.WordWrap = False
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.BackColor = System.Drawing.Color.Transparent
        Me.Label71.Location = New System.Drawing.Point(6, 262)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(108, 13)
        Me.Label71.TabIndex = 30
        Me.Label71.Text = "Past credit problems:"
        '
        'txtOtherIncome
        '
        Me.txtOtherIncome.AcceptsReturn = True
        Me.txtOtherIncome.AcceptsTab = False
        Me.txtOtherIncome.Location = New System.Drawing.Point(9, 158)
        Me.txtOtherIncome.MultiLine = True
        Me.txtOtherIncome.Name = "txtOtherIncome"
        Me.txtOtherIncome.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOtherIncome.Size = New System.Drawing.Size(321, 91)
        Me.txtOtherIncome.TabIndex = 29
        Me.txtOtherIncome.WordWrap = False
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.Transparent
        Me.Label70.Location = New System.Drawing.Point(6, 142)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(206, 13)
        Me.Label70.TabIndex = 28
        Me.Label70.Text = "Other non-work income to be considered:"
        '
        'txtMajorCreditCards
        '
        Me.txtMajorCreditCards.AcceptsReturn = False
        Me.txtMajorCreditCards.AutoCompleteCustomSource = Nothing
        Me.txtMajorCreditCards.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMajorCreditCards.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMajorCreditCards.Location = New System.Drawing.Point(9, 111)
        Me.txtMajorCreditCards.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMajorCreditCards.Name = "txtMajorCreditCards"
        Me.txtMajorCreditCards.PasswordChar = ""
        Me.txtMajorCreditCards.ShortCutsEnabled = False
        Me.txtMajorCreditCards.Size = New System.Drawing.Size(321, 20)
        Me.txtMajorCreditCards.TabIndex = 27
        Me.txtMajorCreditCards.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.BackColor = System.Drawing.Color.Transparent
        Me.Label69.Location = New System.Drawing.Point(6, 95)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(101, 13)
        Me.Label69.TabIndex = 26
        Me.Label69.Text = "Major Credit Cards:"
        '
        'txtBankState
        '
        Me.txtBankState.AcceptsReturn = False
        Me.txtBankState.AutoCompleteCustomSource = Nothing
        Me.txtBankState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBankState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBankState.Location = New System.Drawing.Point(179, 64)
        Me.txtBankState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBankState.Name = "txtBankState"
        Me.txtBankState.PasswordChar = ""
        Me.txtBankState.ShortCutsEnabled = False
        Me.txtBankState.Size = New System.Drawing.Size(77, 20)
        Me.txtBankState.TabIndex = 23
        Me.txtBankState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.Color.Transparent
        Me.Label66.Location = New System.Drawing.Point(260, 48)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(53, 13)
        Me.Label66.TabIndex = 24
        Me.Label66.Text = "Zip Code:"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.BackColor = System.Drawing.Color.Transparent
        Me.Label67.Location = New System.Drawing.Point(176, 48)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(37, 13)
        Me.Label67.TabIndex = 22
        Me.Label67.Text = "State:"
        '
        'txtBankZipCode
        '
        Me.txtBankZipCode.AcceptsReturn = False
        Me.txtBankZipCode.AutoCompleteCustomSource = Nothing
        Me.txtBankZipCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBankZipCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBankZipCode.Location = New System.Drawing.Point(262, 64)
        Me.txtBankZipCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
    End Sub

End Class
