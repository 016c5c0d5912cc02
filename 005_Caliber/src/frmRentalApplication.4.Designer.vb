Partial Class frmRentalApplication
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRentalApplication))
        Me.txtBankZipCode.Name = "txtBankZipCode"
        Me.txtBankZipCode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBankZipCode.ShortCutsEnabled = False
        Me.txtBankZipCode.Size = New System.Drawing.Size(68, 20)
        Me.txtBankZipCode.TabIndex = 25
        Me.txtBankZipCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBankCity.AcceptsReturn = False
        Me.txtBankCity.AutoCompleteCustomSource = Nothing
        Me.txtBankCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBankCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBankCity.Location = New System.Drawing.Point(6, 64)
        Me.txtBankCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBankCity.Name = "txtBankCity"
        Me.txtBankCity.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBankCity.ShortCutsEnabled = False
        Me.txtBankCity.Size = New System.Drawing.Size(167, 20)
        Me.txtBankCity.TabIndex = 21
        Me.txtBankCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Label68.AutoSize = True
        Me.Label68.BackColor = System.Drawing.Color.Transparent
        Me.Label68.Location = New System.Drawing.Point(3, 48)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(30, 13)
        Me.Label68.TabIndex = 20
        Me.Label68.Text = "City:"
        Me.txtBankName.AcceptsReturn = False
        Me.txtBankName.AutoCompleteCustomSource = Nothing
        Me.txtBankName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBankName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBankName.Location = New System.Drawing.Point(6, 19)
        Me.txtBankName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBankName.ShortCutsEnabled = False
        Me.txtBankName.Size = New System.Drawing.Size(324, 20)
        Me.txtBankName.TabIndex = 3
        Me.txtBankName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Label65.AutoSize = True
        Me.Label65.BackColor = System.Drawing.Color.Transparent
        Me.Label65.Location = New System.Drawing.Point(3, 3)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(64, 13)
        Me.Label65.TabIndex = 2
        Me.Label65.Text = "Bank Name:"
        '
        'tpRentalCriminalHistory
        '
        Me.tpRentalCriminalHistory.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpRentalCriminalHistory.Appearance.PageClient.Options.UseBackColor = True
        Me.tpRentalCriminalHistory.Controls.Add(Me.txtFelonyInfo)
        Me.tpRentalCriminalHistory.Controls.Add(Me.Label73)
        Me.tpRentalCriminalHistory.Controls.Add(Me.chkFelonyPending)
        Me.tpRentalCriminalHistory.Controls.Add(Me.chkFelonyConviction)
        Me.tpRentalCriminalHistory.Controls.Add(Me.chkSuedForDamage)
        Me.tpRentalCriminalHistory.Controls.Add(Me.chkSuedForRent)
        Me.tpRentalCriminalHistory.Controls.Add(Me.chkBankruptcy)
        Me.tpRentalCriminalHistory.Controls.Add(Me.chkEarlyTermination)
        Me.tpRentalCriminalHistory.Controls.Add(Me.chkEvicted)
        Me.tpRentalCriminalHistory.Controls.Add(Me.Label72)
        Me.tpRentalCriminalHistory.Name = "tpRentalCriminalHistory"
        Me.tpRentalCriminalHistory.Size = New System.Drawing.Size(782, 521)
        Me.tpRentalCriminalHistory.Text = "Rental/Criminal History"
        '
        'txtFelonyInfo
        '
        Me.txtFelonyInfo.AcceptsReturn = True
        Me.txtFelonyInfo.AcceptsTab = False
        Me.txtFelonyInfo.Location = New System.Drawing.Point(19, 236)
        Me.txtFelonyInfo.MultiLine = True
        Me.txtFelonyInfo.Name = "txtFelonyInfo"
        Me.txtFelonyInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFelonyInfo.Size = New System.Drawing.Size(729, 171)
        Me.txtFelonyInfo.TabIndex = 33
        Me.txtFelonyInfo.WordWrap = False
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.BackColor = System.Drawing.Color.Transparent
        Me.Label73.Location = New System.Drawing.Point(16, 220)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(505, 13)
        Me.Label73.TabIndex = 32
        Me.Label73.Text = "Year, location, and type of each felony or sex-crime other than those resolved by " &
    "dismissal or acquittal:"
        '
        'chkFelonyPending
        '
        Me.chkFelonyPending.AutoCheck = False
        Me.chkFelonyPending.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFelonyPending.Location = New System.Drawing.Point(19, 180)
        Me.chkFelonyPending.Name = "chkFelonyPending"
        Me.chkFelonyPending.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkFelonyPending.Properties.Appearance.Options.UseBackColor = True
        Me.chkFelonyPending.Properties.Caption = "been charged, detained, or arrested for a felony or sex-related crime that has not" &
    " been resolved by any method?"
        Me.chkFelonyPending.Size = New System.Drawing.Size(601, 19)
        Me.chkFelonyPending.TabIndex = 7
        Me.chkFelonyPending.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkFelonyPending.UseVisualStyleBackColor = False
        '
        'chkFelonyConviction
        '
        Me.chkFelonyConviction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFelonyConviction.AutoCheck = False
        Me.chkFelonyConviction.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkFelonyConviction.Location = New System.Drawing.Point(19, 140)
        Me.chkFelonyConviction.Name = "chkFelonyConviction"
        Me.chkFelonyConviction.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkFelonyConviction.Properties.Appearance.Options.UseBackColor = True
        Me.chkFelonyConviction.Properties.Caption = "been charged, detained, or arrested for a felony or sex crime that was resolved by" &
    " conviction, probation, deferred adjudication, court-ordered community supervisi" &
    "on, or pretrial diversion?"
        Me.chkFelonyConviction.Size = New System.Drawing.Size(734, 19)
        Me.chkFelonyConviction.TabIndex = 6
        Me.chkFelonyConviction.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkFelonyConviction.UseVisualStyleBackColor = False
        '
        'chkSuedForDamage
        '
        Me.chkSuedForDamage.AutoCheck = False
        Me.chkSuedForDamage.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSuedForDamage.Location = New System.Drawing.Point(19, 117)
        Me.chkSuedForDamage.Name = "chkSuedForDamage"
        Me.chkSuedForDamage.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSuedForDamage.Properties.Appearance.Options.UseBackColor = True
        Me.chkSuedForDamage.Properties.Caption = "been sued for property damage?"
        Me.chkSuedForDamage.Size = New System.Drawing.Size(194, 19)
        Me.chkSuedForDamage.TabIndex = 5
        Me.chkSuedForDamage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSuedForDamage.UseVisualStyleBackColor = False
        '
        'chkSuedForRent
        '
        Me.chkSuedForRent.AutoCheck = False
        Me.chkSuedForRent.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSuedForRent.Location = New System.Drawing.Point(19, 94)
        Me.chkSuedForRent.Name = "chkSuedForRent"
        Me.chkSuedForRent.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSuedForRent.Properties.Appearance.Options.UseBackColor = True
        Me.chkSuedForRent.Properties.Caption = "been sued for rent?"
        Me.chkSuedForRent.Size = New System.Drawing.Size(127, 19)
        Me.chkSuedForRent.TabIndex = 4
        Me.chkSuedForRent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSuedForRent.UseVisualStyleBackColor = False
        '
        'chkBankruptcy
        '
        Me.chkBankruptcy.AutoCheck = False
        Me.chkBankruptcy.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBankruptcy.Location = New System.Drawing.Point(19, 71)
        Me.chkBankruptcy.Name = "chkBankruptcy"
        Me.chkBankruptcy.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBankruptcy.Properties.Appearance.Options.UseBackColor = True
        Me.chkBankruptcy.Properties.Caption = "declared bankruptcy?"
        Me.chkBankruptcy.Size = New System.Drawing.Size(136, 19)
        Me.chkBankruptcy.TabIndex = 3
        Me.chkBankruptcy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBankruptcy.UseVisualStyleBackColor = False
        '
        'chkEarlyTermination
        '
        Me.chkEarlyTermination.AutoCheck = False
        Me.chkEarlyTermination.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEarlyTermination.Location = New System.Drawing.Point(19, 48)
        Me.chkEarlyTermination.Name = "chkEarlyTermination"
        Me.chkEarlyTermination.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEarlyTermination.Properties.Appearance.Options.UseBackColor = True
        Me.chkEarlyTermination.Properties.Caption = "moved out of a dwelling before the end of the lease term without the owner's conse" &
    "nt?"
        Me.chkEarlyTermination.Size = New System.Drawing.Size(478, 19)
        Me.chkEarlyTermination.TabIndex = 2
        Me.chkEarlyTermination.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEarlyTermination.UseVisualStyleBackColor = False
        '
        'chkEvicted
        '
        Me.chkEvicted.AutoCheck = False
        Me.chkEvicted.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEvicted.Location = New System.Drawing.Point(19, 25)
        Me.chkEvicted.Name = "chkEvicted"
        Me.chkEvicted.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEvicted.Properties.Appearance.Options.UseBackColor = True
        Me.chkEvicted.Properties.Caption = "been evicted or asked to move out?"
        Me.chkEvicted.Size = New System.Drawing.Size(208, 19)
        Me.chkEvicted.TabIndex = 1
        Me.chkEvicted.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEvicted.UseVisualStyleBackColor = False
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.BackColor = System.Drawing.Color.Transparent
        Me.Label72.Location = New System.Drawing.Point(3, 3)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(339, 13)
        Me.Label72.TabIndex = 0
        Me.Label72.Text = "Has applicant, spouse, or any occupant listed in this application ever:"
        '
        'tpSpouse
        '
        Me.tpSpouse.Controls.Add(Me.lblCurrentEmployer2)
        Me.tpSpouse.Controls.Add(Me.txtMiddleInitial2)
        Me.tpSpouse.Controls.Add(Me.txtLastName2)
        Me.tpSpouse.Controls.Add(Me.Label87)
        Me.tpSpouse.Controls.Add(Me.Label115)
        Me.tpSpouse.Controls.Add(Me.Label116)
        Me.tpSpouse.Controls.Add(Me.txtFirstName2)
        Me.tpSpouse.Controls.Add(Me.Label117)
        Me.tpSpouse.Controls.Add(Me.cboSuffix2)
        Me.tpSpouse.Controls.Add(Me.Label118)
        Me.tpSpouse.Controls.Add(Me.cboTitle2)
        Me.tpSpouse.Controls.Add(Me.txtEmail2)
        Me.tpSpouse.Controls.Add(Me.Label97)
        Me.tpSpouse.Controls.Add(Me.txtCellPhone2)
        Me.tpSpouse.Controls.Add(Me.Label98)
        Me.tpSpouse.Controls.Add(Me.RadGroupBox3)
        Me.tpSpouse.Controls.Add(Me.chkUSCitizen2)
        Me.tpSpouse.Controls.Add(Me.txtHair2)
        Me.tpSpouse.Controls.Add(Me.Label76)
        Me.tpSpouse.Controls.Add(Me.txtEyes2)
        Me.tpSpouse.Controls.Add(Me.Label77)
        Me.tpSpouse.Controls.Add(Me.cboSex2)
        Me.tpSpouse.Controls.Add(Me.Label78)
        Me.tpSpouse.Controls.Add(Me.txtWeight2)
        Me.tpSpouse.Controls.Add(Me.Label79)
        Me.tpSpouse.Controls.Add(Me.txtHeight2)
        Me.tpSpouse.Controls.Add(Me.Label80)
        Me.tpSpouse.Controls.Add(Me.txtDOB2)
        Me.tpSpouse.Controls.Add(Me.Label81)
        Me.tpSpouse.Controls.Add(Me.txtFormerLastNames2)
        Me.tpSpouse.Controls.Add(Me.Label82)
        Me.tpSpouse.Controls.Add(Me.txtSSN2)
        Me.tpSpouse.Controls.Add(Me.Label84)
        Me.tpSpouse.Controls.Add(Me.txtIDSource2)
        Me.tpSpouse.Controls.Add(Me.Label85)
        Me.tpSpouse.Controls.Add(Me.txtIDNumber2)
        Me.tpSpouse.Controls.Add(Me.Label86)
        Me.tpSpouse.Name = "tpSpouse"
        Me.tpSpouse.Size = New System.Drawing.Size(782, 521)
        Me.tpSpouse.Text = "Spouse/Co-Applicant"
        '
        'lblCurrentEmployer2
        '
        Me.lblCurrentEmployer2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.lblCurrentEmployer2.Location = New System.Drawing.Point(357, 49)
        Me.lblCurrentEmployer2.Name = "lblCurrentEmployer2"
        Me.lblCurrentEmployer2.Size = New System.Drawing.Size(90, 15)
        Me.lblCurrentEmployer2.TabIndex = 75
        Me.lblCurrentEmployer2.Text = "Current Employer:"
        '
        'txtMiddleInitial2
        '
        Me.txtMiddleInitial2.AcceptsReturn = False
        Me.txtMiddleInitial2.AutoCompleteCustomSource = Nothing
        Me.txtMiddleInitial2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMiddleInitial2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMiddleInitial2.Location = New System.Drawing.Point(192, 21)
        Me.txtMiddleInitial2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMiddleInitial2.Name = "txtMiddleInitial2"
        Me.txtMiddleInitial2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtMiddleInitial2.ShortCutsEnabled = False
        Me.txtMiddleInitial2.Size = New System.Drawing.Size(25, 20)
        Me.txtMiddleInitial2.TabIndex = 72
        Me.txtMiddleInitial2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtLastName2
        '
        Me.txtLastName2.AcceptsReturn = False
        Me.txtLastName2.AutoCompleteCustomSource = Nothing
        Me.txtLastName2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLastName2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLastName2.Location = New System.Drawing.Point(223, 21)
        Me.txtLastName2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLastName2.Name = "txtLastName2"
        Me.txtLastName2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtLastName2.ShortCutsEnabled = False
        Me.txtLastName2.Size = New System.Drawing.Size(123, 20)
        Me.txtLastName2.TabIndex = 73
        Me.txtLastName2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Location = New System.Drawing.Point(223, 5)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(61, 13)
        Me.Label87.TabIndex = 65
        Me.Label87.Text = "Last Name:"
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.BackColor = System.Drawing.Color.Transparent
        Me.Label115.Location = New System.Drawing.Point(189, 6)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(27, 13)
        Me.Label115.TabIndex = 66
        Me.Label115.Text = "M.I."
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.BackColor = System.Drawing.Color.Transparent
        Me.Label116.Location = New System.Drawing.Point(60, 5)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(62, 13)
        Me.Label116.TabIndex = 67
        Me.Label116.Text = "First Name:"
        '
        'txtFirstName2
        '
        Me.txtFirstName2.AcceptsReturn = False
        Me.txtFirstName2.AutoCompleteCustomSource = Nothing
        Me.txtFirstName2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFirstName2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFirstName2.Location = New System.Drawing.Point(62, 21)
        Me.txtFirstName2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFirstName2.Name = "txtFirstName2"
        Me.txtFirstName2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtFirstName2.ShortCutsEnabled = False
        Me.txtFirstName2.Size = New System.Drawing.Size(123, 20)
        Me.txtFirstName2.TabIndex = 71
        Me.txtFirstName2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.BackColor = System.Drawing.Color.Transparent
        Me.Label117.Location = New System.Drawing.Point(349, 5)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(39, 13)
        Me.Label117.TabIndex = 69
        Me.Label117.Text = "Suffix:"
        '
        'cboSuffix2
        '
        Me.cboSuffix2.AutoCompleteCustomSource = CType(resources.GetObject("cboSuffix2.AutoCompleteCustomSource"), Object)
        Me.cboSuffix2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSuffix2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSuffix2.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSuffix2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboSuffix2.DropDownWidth = 0
        Me.cboSuffix2.DroppedDown = False
        Me.cboSuffix2.FormattingEnabled = False
        Me.cboSuffix2.Items.Add("")
        Me.cboSuffix2.Items.Add("Jr.")
        Me.cboSuffix2.Items.Add("Sr.")
        Me.cboSuffix2.Items.Add("II")
        Me.cboSuffix2.Items.Add("III")
        Me.cboSuffix2.Items.Add("IV")
        Me.cboSuffix2.Items.Add("MD")
        Me.cboSuffix2.Location = New System.Drawing.Point(352, 21)
        Me.cboSuffix2.MaxDropDownItems = 7
        Me.cboSuffix2.Name = "cboSuffix2"
        Me.cboSuffix2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSuffix2.Size = New System.Drawing.Size(50, 20)
        Me.cboSuffix2.Sorted = False
        Me.cboSuffix2.TabIndex = 74
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.BackColor = System.Drawing.Color.Transparent
        Me.Label118.Location = New System.Drawing.Point(3, 5)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(31, 13)
        Me.Label118.TabIndex = 68
        Me.Label118.Text = "Title:"
        '
        'cboTitle2
        '
        Me.cboTitle2.AutoCompleteCustomSource = CType(resources.GetObject("cboTitle2.AutoCompleteCustomSource"), Object)
        Me.cboTitle2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTitle2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTitle2.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTitle2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTitle2.DropDownWidth = 0
        Me.cboTitle2.DroppedDown = False
        Me.cboTitle2.FormattingEnabled = False
        Me.cboTitle2.Items.Add("")
        Me.cboTitle2.Items.Add("Mr.")
        Me.cboTitle2.Items.Add("Mrs.")
        Me.cboTitle2.Items.Add("Ms.")
        Me.cboTitle2.Items.Add("Miss")
        Me.cboTitle2.Items.Add("Dr.")
        Me.cboTitle2.Location = New System.Drawing.Point(6, 21)
        Me.cboTitle2.MaxDropDownItems = 7
        Me.cboTitle2.Name = "cboTitle2"
        Me.cboTitle2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTitle2.Size = New System.Drawing.Size(50, 20)
        Me.cboTitle2.Sorted = False
        Me.cboTitle2.TabIndex = 70
        '
        'txtEmail2
        '
        Me.txtEmail2.AcceptsReturn = False
        Me.txtEmail2.AutoCompleteCustomSource = Nothing
        Me.txtEmail2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEmail2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtEmail2.Location = New System.Drawing.Point(97, 259)
        Me.txtEmail2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmail2.Name = "txtEmail2"
        Me.txtEmail2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtEmail2.ShortCutsEnabled = False
        Me.txtEmail2.Size = New System.Drawing.Size(239, 20)
        Me.txtEmail2.TabIndex = 64
        Me.txtEmail2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.BackColor = System.Drawing.Color.Transparent
        Me.Label97.Location = New System.Drawing.Point(94, 243)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(35, 13)
        Me.Label97.TabIndex = 63
        Me.Label97.Text = "Email:"
        '
        'txtCellPhone2
        '
        Me.txtCellPhone2.AcceptsReturn = False
        Me.txtCellPhone2.AutoCompleteCustomSource = Nothing
        Me.txtCellPhone2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCellPhone2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCellPhone2.Location = New System.Drawing.Point(6, 259)
        Me.txtCellPhone2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCellPhone2.Name = "txtCellPhone2"
        Me.txtCellPhone2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCellPhone2.ShortCutsEnabled = False
        Me.txtCellPhone2.Size = New System.Drawing.Size(85, 20)
        Me.txtCellPhone2.TabIndex = 62
        Me.txtCellPhone2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.BackColor = System.Drawing.Color.Transparent
        Me.Label98.Location = New System.Drawing.Point(3, 243)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(61, 13)
        Me.Label98.TabIndex = 61
        Me.Label98.Text = "Cell Phone:"
        '
        'RadGroupBox3
        '
        Me.RadGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadGroupBox3.Appearance.Options.UseBackColor = True
        Me.RadGroupBox3.Controls.Add(Me.Label74)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2SupervisorPhone)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2)
        Me.RadGroupBox3.Controls.Add(Me.Label75)
        Me.RadGroupBox3.Controls.Add(Me.Label83)
        Me.RadGroupBox3.Controls.Add(Me.Label88)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2Address1)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2SupervisorName)
        Me.RadGroupBox3.Controls.Add(Me.Label89)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2StartDate)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2Address2)
        Me.RadGroupBox3.Controls.Add(Me.Label90)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2State)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2MonthlyIncome)
        Me.RadGroupBox3.Controls.Add(Me.Label91)
        Me.RadGroupBox3.Controls.Add(Me.Label92)
        Me.RadGroupBox3.Controls.Add(Me.Label93)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2Position)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2ZipCode)
        Me.RadGroupBox3.Controls.Add(Me.Label94)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2City)
        Me.RadGroupBox3.Controls.Add(Me.txtCurrentEmployer2Phone)
        Me.RadGroupBox3.Controls.Add(Me.Label95)
        Me.RadGroupBox3.Controls.Add(Me.Label96)
        Me.RadGroupBox3.Location = New System.Drawing.Point(352, 70)
        Me.RadGroupBox3.Name = "RadGroupBox3"
        Me.RadGroupBox3.Size = New System.Drawing.Size(405, 384)
        Me.RadGroupBox3.TabIndex = 58
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.BackColor = System.Drawing.Color.Transparent
        Me.Label74.Location = New System.Drawing.Point(13, 28)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(85, 13)
        Me.Label74.TabIndex = 2
        Me.Label74.Text = "Employer Name:"
        '
        'txtCurrentEmployer2SupervisorPhone
        '
        Me.txtCurrentEmployer2SupervisorPhone.AcceptsReturn = False
        Me.txtCurrentEmployer2SupervisorPhone.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2SupervisorPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2SupervisorPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2SupervisorPhone.Location = New System.Drawing.Point(255, 318)
        Me.txtCurrentEmployer2SupervisorPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2SupervisorPhone.Name = "txtCurrentEmployer2SupervisorPhone"
        Me.txtCurrentEmployer2SupervisorPhone.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2SupervisorPhone.ShortCutsEnabled = False
        Me.txtCurrentEmployer2SupervisorPhone.Size = New System.Drawing.Size(85, 20)
        Me.txtCurrentEmployer2SupervisorPhone.TabIndex = 33
        Me.txtCurrentEmployer2SupervisorPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer2
        '
        Me.txtCurrentEmployer2.AcceptsReturn = False
        Me.txtCurrentEmployer2.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2.Location = New System.Drawing.Point(16, 44)
        Me.txtCurrentEmployer2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2.Name = "txtCurrentEmployer2"
        Me.txtCurrentEmployer2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2.ShortCutsEnabled = False
        Me.txtCurrentEmployer2.Size = New System.Drawing.Size(324, 20)
        Me.txtCurrentEmployer2.TabIndex = 3
        Me.txtCurrentEmployer2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.BackColor = System.Drawing.Color.Transparent
        Me.Label75.Location = New System.Drawing.Point(252, 302)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(41, 13)
        Me.Label75.TabIndex = 32
        Me.Label75.Text = "Phone:"
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Location = New System.Drawing.Point(13, 71)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(59, 13)
        Me.Label83.TabIndex = 4
        Me.Label83.Text = "Address 1:"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Location = New System.Drawing.Point(13, 302)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(92, 13)
        Me.Label88.TabIndex = 30
        Me.Label88.Text = "Supervisor Name:"
        '
        'txtCurrentEmployer2Address1
        '
        Me.txtCurrentEmployer2Address1.AcceptsReturn = False
        Me.txtCurrentEmployer2Address1.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2Address1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2Address1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2Address1.Location = New System.Drawing.Point(16, 87)
        Me.txtCurrentEmployer2Address1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2Address1.Name = "txtCurrentEmployer2Address1"
        Me.txtCurrentEmployer2Address1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2Address1.ShortCutsEnabled = False
        Me.txtCurrentEmployer2Address1.Size = New System.Drawing.Size(233, 20)
        Me.txtCurrentEmployer2Address1.TabIndex = 5
        Me.txtCurrentEmployer2Address1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer2SupervisorName
        '
        Me.txtCurrentEmployer2SupervisorName.AcceptsReturn = False
        Me.txtCurrentEmployer2SupervisorName.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2SupervisorName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2SupervisorName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2SupervisorName.Location = New System.Drawing.Point(16, 318)
        Me.txtCurrentEmployer2SupervisorName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2SupervisorName.Name = "txtCurrentEmployer2SupervisorName"
        Me.txtCurrentEmployer2SupervisorName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2SupervisorName.ShortCutsEnabled = False
        Me.txtCurrentEmployer2SupervisorName.Size = New System.Drawing.Size(233, 20)
        Me.txtCurrentEmployer2SupervisorName.TabIndex = 31
        Me.txtCurrentEmployer2SupervisorName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Location = New System.Drawing.Point(13, 117)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(59, 13)
        Me.Label89.TabIndex = 6
        Me.Label89.Text = "Address 2:"
        '
        'txtCurrentEmployer2StartDate
        '
        Me.txtCurrentEmployer2StartDate.AcceptsReturn = False
        Me.txtCurrentEmployer2StartDate.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2StartDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2StartDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2StartDate.Location = New System.Drawing.Point(16, 269)
        Me.txtCurrentEmployer2StartDate.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2StartDate.Name = "txtCurrentEmployer2StartDate"
        Me.txtCurrentEmployer2StartDate.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2StartDate.ShortCutsEnabled = False
        Me.txtCurrentEmployer2StartDate.Size = New System.Drawing.Size(85, 20)
        Me.txtCurrentEmployer2StartDate.TabIndex = 29
        Me.txtCurrentEmployer2StartDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer2Address2
        '
        Me.txtCurrentEmployer2Address2.AcceptsReturn = False
        Me.txtCurrentEmployer2Address2.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2Address2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2Address2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2Address2.Location = New System.Drawing.Point(16, 133)
        Me.txtCurrentEmployer2Address2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2Address2.Name = "txtCurrentEmployer2Address2"
        Me.txtCurrentEmployer2Address2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2Address2.ShortCutsEnabled = False
        Me.txtCurrentEmployer2Address2.Size = New System.Drawing.Size(233, 20)
        Me.txtCurrentEmployer2Address2.TabIndex = 7
        Me.txtCurrentEmployer2Address2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.BackColor = System.Drawing.Color.Transparent
        Me.Label90.Location = New System.Drawing.Point(13, 253)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(61, 13)
        Me.Label90.TabIndex = 28
        Me.Label90.Text = "Start Date:"
        '
        'txtCurrentEmployer2State
        '
        Me.txtCurrentEmployer2State.AcceptsReturn = False
        Me.txtCurrentEmployer2State.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2State.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2State.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2State.Location = New System.Drawing.Point(189, 177)
        Me.txtCurrentEmployer2State.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2State.Name = "txtCurrentEmployer2State"
        Me.txtCurrentEmployer2State.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2State.ShortCutsEnabled = False
        Me.txtCurrentEmployer2State.Size = New System.Drawing.Size(77, 20)
        Me.txtCurrentEmployer2State.TabIndex = 17
        Me.txtCurrentEmployer2State.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer2MonthlyIncome
        '
        Me.txtCurrentEmployer2MonthlyIncome.AcceptsReturn = False
        Me.txtCurrentEmployer2MonthlyIncome.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2MonthlyIncome.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2MonthlyIncome.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2MonthlyIncome.Location = New System.Drawing.Point(242, 222)
        Me.txtCurrentEmployer2MonthlyIncome.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2MonthlyIncome.Name = "txtCurrentEmployer2MonthlyIncome"
        Me.txtCurrentEmployer2MonthlyIncome.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2MonthlyIncome.ShortCutsEnabled = False
        Me.txtCurrentEmployer2MonthlyIncome.Size = New System.Drawing.Size(98, 20)
        Me.txtCurrentEmployer2MonthlyIncome.TabIndex = 25
        Me.txtCurrentEmployer2MonthlyIncome.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Location = New System.Drawing.Point(270, 161)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(53, 13)
        Me.Label91.TabIndex = 18
        Me.Label91.Text = "Zip Code:"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.BackColor = System.Drawing.Color.Transparent
        Me.Label92.Location = New System.Drawing.Point(239, 206)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(87, 13)
        Me.Label92.TabIndex = 24
        Me.Label92.Text = "Monthly Income:"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.BackColor = System.Drawing.Color.Transparent
        Me.Label93.Location = New System.Drawing.Point(186, 161)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(37, 13)
        Me.Label93.TabIndex = 16
        Me.Label93.Text = "State:"
        '
        'txtCurrentEmployer2Position
        '
        Me.txtCurrentEmployer2Position.AcceptsReturn = False
        Me.txtCurrentEmployer2Position.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2Position.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2Position.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2Position.Location = New System.Drawing.Point(107, 222)
        Me.txtCurrentEmployer2Position.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2Position.Name = "txtCurrentEmployer2Position"
        Me.txtCurrentEmployer2Position.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2Position.ShortCutsEnabled = False
        Me.txtCurrentEmployer2Position.Size = New System.Drawing.Size(129, 20)
        Me.txtCurrentEmployer2Position.TabIndex = 23
        Me.txtCurrentEmployer2Position.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer2ZipCode
        '
        Me.txtCurrentEmployer2ZipCode.AcceptsReturn = False
        Me.txtCurrentEmployer2ZipCode.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2ZipCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2ZipCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2ZipCode.Location = New System.Drawing.Point(272, 177)
        Me.txtCurrentEmployer2ZipCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2ZipCode.Name = "txtCurrentEmployer2ZipCode"
        Me.txtCurrentEmployer2ZipCode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2ZipCode.ShortCutsEnabled = False
        Me.txtCurrentEmployer2ZipCode.Size = New System.Drawing.Size(68, 20)
        Me.txtCurrentEmployer2ZipCode.TabIndex = 19
        Me.txtCurrentEmployer2ZipCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.Color.Transparent
        Me.Label94.Location = New System.Drawing.Point(104, 206)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(48, 13)
        Me.Label94.TabIndex = 22
        Me.Label94.Text = "Position:"
        '
        'txtCurrentEmployer2City
        '
        Me.txtCurrentEmployer2City.AcceptsReturn = False
        Me.txtCurrentEmployer2City.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2City.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2City.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2City.Location = New System.Drawing.Point(16, 177)
        Me.txtCurrentEmployer2City.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2City.Name = "txtCurrentEmployer2City"
        Me.txtCurrentEmployer2City.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2City.ShortCutsEnabled = False
        Me.txtCurrentEmployer2City.Size = New System.Drawing.Size(167, 20)
        Me.txtCurrentEmployer2City.TabIndex = 15
        Me.txtCurrentEmployer2City.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCurrentEmployer2Phone
        '
        Me.txtCurrentEmployer2Phone.AcceptsReturn = False
        Me.txtCurrentEmployer2Phone.AutoCompleteCustomSource = Nothing
        Me.txtCurrentEmployer2Phone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentEmployer2Phone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentEmployer2Phone.Location = New System.Drawing.Point(16, 222)
        Me.txtCurrentEmployer2Phone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentEmployer2Phone.Name = "txtCurrentEmployer2Phone"
        Me.txtCurrentEmployer2Phone.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCurrentEmployer2Phone.ShortCutsEnabled = False
        Me.txtCurrentEmployer2Phone.Size = New System.Drawing.Size(85, 20)
        Me.txtCurrentEmployer2Phone.TabIndex = 21
        Me.txtCurrentEmployer2Phone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.BackColor = System.Drawing.Color.Transparent
        Me.Label95.Location = New System.Drawing.Point(13, 161)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(30, 13)
        Me.Label95.TabIndex = 14
        Me.Label95.Text = "City:"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.BackColor = System.Drawing.Color.Transparent
        Me.Label96.Location = New System.Drawing.Point(13, 206)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(69, 13)
        Me.Label96.TabIndex = 20
        Me.Label96.Text = "Work Phone:"
        '
        'chkUSCitizen2
        '
        Me.chkUSCitizen2.AutoCheck = False
        Me.chkUSCitizen2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUSCitizen2.Location = New System.Drawing.Point(6, 302)
        Me.chkUSCitizen2.Name = "chkUSCitizen2"
        Me.chkUSCitizen2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUSCitizen2.Properties.Appearance.Options.UseBackColor = True
        Me.chkUSCitizen2.Properties.Caption = "Is spouse/co-applicant a US Citizen?"
        Me.chkUSCitizen2.Size = New System.Drawing.Size(211, 19)
        Me.chkUSCitizen2.TabIndex = 57
        Me.chkUSCitizen2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUSCitizen2.UseVisualStyleBackColor = False
        '
        'txtHair2
        '
        Me.txtHair2.AcceptsReturn = False
        Me.txtHair2.AutoCompleteCustomSource = Nothing
        Me.txtHair2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHair2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHair2.Location = New System.Drawing.Point(294, 209)
        Me.txtHair2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHair2.Name = "txtHair2"
        Me.txtHair2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtHair2.ShortCutsEnabled = False
        Me.txtHair2.Size = New System.Drawing.Size(42, 20)
        Me.txtHair2.TabIndex = 54
        Me.txtHair2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.BackColor = System.Drawing.Color.Transparent
        Me.Label76.Location = New System.Drawing.Point(291, 193)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(30, 13)
        Me.Label76.TabIndex = 53
        Me.Label76.Text = "Hair:"
        '
        'txtEyes2
        '
        Me.txtEyes2.AcceptsReturn = False
        Me.txtEyes2.AutoCompleteCustomSource = Nothing
        Me.txtEyes2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEyes2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtEyes2.Location = New System.Drawing.Point(246, 209)
        Me.txtEyes2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEyes2.Name = "txtEyes2"
        Me.txtEyes2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtEyes2.ShortCutsEnabled = False
        Me.txtEyes2.Size = New System.Drawing.Size(42, 20)
        Me.txtEyes2.TabIndex = 52
        Me.txtEyes2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Location = New System.Drawing.Point(243, 193)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(34, 13)
        Me.Label77.TabIndex = 51
        Me.Label77.Text = "Eyes:"
        '
        'cboSex2
        '
        Me.cboSex2.AutoCompleteCustomSource = CType(resources.GetObject("cboSex2.AutoCompleteCustomSource"), Object)
        Me.cboSex2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSex2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSex2.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSex2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSex2.DropDownWidth = 0
        Me.cboSex2.DroppedDown = False
        Me.cboSex2.FormattingEnabled = False
        Me.cboSex2.Items.Add("Male")
        Me.cboSex2.Items.Add("Female")
        Me.cboSex2.Location = New System.Drawing.Point(184, 208)
        Me.cboSex2.MaxDropDownItems = 7
        Me.cboSex2.Name = "cboSex2"
        Me.cboSex2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSex2.Size = New System.Drawing.Size(56, 20)
        Me.cboSex2.Sorted = False
        Me.cboSex2.TabIndex = 50
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.BackColor = System.Drawing.Color.Transparent
        Me.Label78.Location = New System.Drawing.Point(181, 192)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(29, 13)
        Me.Label78.TabIndex = 49
        Me.Label78.Text = "Sex:"
        '
        'txtWeight2
        '
        Me.txtWeight2.AcceptsReturn = False
        Me.txtWeight2.AutoCompleteCustomSource = Nothing
        Me.txtWeight2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWeight2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtWeight2.Location = New System.Drawing.Point(133, 208)
        Me.txtWeight2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWeight2.Name = "txtWeight2"
        Me.txtWeight2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWeight2.ShortCutsEnabled = False
        Me.txtWeight2.Size = New System.Drawing.Size(45, 20)
        Me.txtWeight2.TabIndex = 48
        Me.txtWeight2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Location = New System.Drawing.Point(130, 192)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(45, 13)
        Me.Label79.TabIndex = 47
        Me.Label79.Text = "Weight:"
        '
        'txtHeight2
        '
        Me.txtHeight2.AcceptsReturn = False
        Me.txtHeight2.AutoCompleteCustomSource = Nothing
        Me.txtHeight2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHeight2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHeight2.Location = New System.Drawing.Point(85, 208)
        Me.txtHeight2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHeight2.Name = "txtHeight2"
        Me.txtHeight2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtHeight2.ShortCutsEnabled = False
        Me.txtHeight2.Size = New System.Drawing.Size(42, 20)
        Me.txtHeight2.TabIndex = 46
        Me.txtHeight2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Location = New System.Drawing.Point(82, 192)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(42, 13)
        Me.Label80.TabIndex = 45
        Me.Label80.Text = "Height:"
        '
        'txtDOB2
        '
        Me.txtDOB2.AcceptsReturn = False
        Me.txtDOB2.AutoCompleteCustomSource = Nothing
        Me.txtDOB2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDOB2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDOB2.Location = New System.Drawing.Point(6, 208)
        Me.txtDOB2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDOB2.Name = "txtDOB2"
        Me.txtDOB2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDOB2.ShortCutsEnabled = False
        Me.txtDOB2.Size = New System.Drawing.Size(73, 20)
        Me.txtDOB2.TabIndex = 44
        Me.txtDOB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.Location = New System.Drawing.Point(3, 192)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(72, 13)
        Me.Label81.TabIndex = 43
        Me.Label81.Text = "Date of Birth:"
        '
        'txtFormerLastNames2
        '
        Me.txtFormerLastNames2.AcceptsReturn = False
        Me.txtFormerLastNames2.AutoCompleteCustomSource = Nothing
        Me.txtFormerLastNames2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFormerLastNames2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFormerLastNames2.Location = New System.Drawing.Point(6, 164)
        Me.txtFormerLastNames2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFormerLastNames2.Name = "txtFormerLastNames2"
        Me.txtFormerLastNames2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
    End Sub
End Class
