Partial Class frmRentalApplication
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRentalApplication))
        Me.tpCurrentAddress.Controls.Add(Me.Label16)
        Me.tpCurrentAddress.Controls.Add(Me.Label22)
        Me.tpCurrentAddress.Controls.Add(Me.txtUnitNumber)
        Me.tpCurrentAddress.Controls.Add(Me.txtHomePhone)
        Me.tpCurrentAddress.Controls.Add(Me.Label18)
        Me.tpCurrentAddress.Controls.Add(Me.Label21)
        Me.tpCurrentAddress.Controls.Add(Me.txtCity)
        Me.tpCurrentAddress.Controls.Add(Me.txtZipCode)
        Me.tpCurrentAddress.Controls.Add(Me.Label19)
        Me.tpCurrentAddress.Controls.Add(Me.Label20)
        Me.tpCurrentAddress.Controls.Add(Me.txtState)
        Me.tpCurrentAddress.Name = "tpCurrentAddress"
        Me.tpCurrentAddress.Size = New System.Drawing.Size(401, 407)
        Me.tpCurrentAddress.Text = "Current Address"
        '
        'txtCurrentReasonForLeaving
        '
        Me.txtCurrentReasonForLeaving.AcceptsReturn = True
        Me.txtCurrentReasonForLeaving.AcceptsTab = False
        Me.txtCurrentReasonForLeaving.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtCurrentReasonForLeaving.Location = New System.Drawing.Point(7, 308)
        Me.txtCurrentReasonForLeaving.MultiLine = True
        Me.txtCurrentReasonForLeaving.Name = "txtCurrentReasonForLeaving"
        Me.txtCurrentReasonForLeaving.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCurrentReasonForLeaving.Size = New System.Drawing.Size(391, 89)
        Me.txtCurrentReasonForLeaving.TabIndex = 13
        Me.txtCurrentReasonForLeaving.WordWrap = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Location = New System.Drawing.Point(4, 292)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(101, 13)
        Me.Label28.TabIndex = 30
        Me.Label28.Text = "Reason for leaving:"
        '
        'txtCurrentRent
        '
        Me.txtCurrentRent.AcceptsReturn = False
        Me.txtCurrentRent.AutoCompleteCustomSource = Nothing
        Me.txtCurrentRent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentRent.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentRent.Location = New System.Drawing.Point(98, 263)
        Me.txtCurrentRent.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentRent.Name = "txtCurrentRent"
        Me.txtCurrentRent.PasswordChar = ""
        Me.txtCurrentRent.ShortCutsEnabled = False
        Me.txtCurrentRent.Size = New System.Drawing.Size(85, 20)
        Me.txtCurrentRent.TabIndex = 12
        Me.txtCurrentRent.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Location = New System.Drawing.Point(95, 247)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(75, 13)
        Me.Label27.TabIndex = 28
        Me.Label27.Text = "Monthly Rent:"
        '
        'txtCurrentAddressMoveInDate
        '
        Me.txtCurrentAddressMoveInDate.AcceptsReturn = False
        Me.txtCurrentAddressMoveInDate.AutoCompleteCustomSource = Nothing
        Me.txtCurrentAddressMoveInDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentAddressMoveInDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentAddressMoveInDate.Location = New System.Drawing.Point(7, 263)
        Me.txtCurrentAddressMoveInDate.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentAddressMoveInDate.Name = "txtCurrentAddressMoveInDate"
        Me.txtCurrentAddressMoveInDate.PasswordChar = ""
        Me.txtCurrentAddressMoveInDate.ShortCutsEnabled = False
        Me.txtCurrentAddressMoveInDate.Size = New System.Drawing.Size(85, 20)
        Me.txtCurrentAddressMoveInDate.TabIndex = 11
        Me.txtCurrentAddressMoveInDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Location = New System.Drawing.Point(4, 247)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(82, 13)
        Me.Label26.TabIndex = 26
        Me.Label26.Text = "Date Moved In:"
        '
        'txtCurrentOwnerManagerPhone
        '
        Me.txtCurrentOwnerManagerPhone.AcceptsReturn = False
        Me.txtCurrentOwnerManagerPhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCurrentOwnerManagerPhone.AutoCompleteCustomSource = Nothing
        Me.txtCurrentOwnerManagerPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentOwnerManagerPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentOwnerManagerPhone.Location = New System.Drawing.Point(313, 213)
        Me.txtCurrentOwnerManagerPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentOwnerManagerPhone.Name = "txtCurrentOwnerManagerPhone"
        Me.txtCurrentOwnerManagerPhone.PasswordChar = ""
        Me.txtCurrentOwnerManagerPhone.ShortCutsEnabled = False
        Me.txtCurrentOwnerManagerPhone.Size = New System.Drawing.Size(85, 20)
        Me.txtCurrentOwnerManagerPhone.TabIndex = 10
        Me.txtCurrentOwnerManagerPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label25
        '
        Me.Label25.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(310, 197)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(41, 13)
        Me.Label25.TabIndex = 24
        Me.Label25.Text = "Phone:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Location = New System.Drawing.Point(4, 197)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(132, 13)
        Me.Label24.TabIndex = 22
        Me.Label24.Text = "Name of Owner/Manager:"
        '
        'txtCurrentOwnerManagerName
        '
        Me.txtCurrentOwnerManagerName.AcceptsReturn = False
        Me.txtCurrentOwnerManagerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCurrentOwnerManagerName.AutoCompleteCustomSource = Nothing
        Me.txtCurrentOwnerManagerName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentOwnerManagerName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentOwnerManagerName.Location = New System.Drawing.Point(7, 213)
        Me.txtCurrentOwnerManagerName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentOwnerManagerName.Name = "txtCurrentOwnerManagerName"
        Me.txtCurrentOwnerManagerName.PasswordChar = ""
        Me.txtCurrentOwnerManagerName.ShortCutsEnabled = False
        Me.txtCurrentOwnerManagerName.Size = New System.Drawing.Size(300, 20)
        Me.txtCurrentOwnerManagerName.TabIndex = 9
        Me.txtCurrentOwnerManagerName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(4, 148)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(92, 13)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "Apartment Name:"
        '
        'txtCurrentApartmentName
        '
        Me.txtCurrentApartmentName.AcceptsReturn = False
        Me.txtCurrentApartmentName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCurrentApartmentName.AutoCompleteCustomSource = Nothing
        Me.txtCurrentApartmentName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCurrentApartmentName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCurrentApartmentName.Location = New System.Drawing.Point(7, 164)
        Me.txtCurrentApartmentName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCurrentApartmentName.Name = "txtCurrentApartmentName"
        Me.txtCurrentApartmentName.PasswordChar = ""
        Me.txtCurrentApartmentName.ShortCutsEnabled = False
        Me.txtCurrentApartmentName.Size = New System.Drawing.Size(300, 20)
        Me.txtCurrentApartmentName.TabIndex = 8
        Me.txtCurrentApartmentName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtEmail1
        '
        Me.txtEmail1.AcceptsReturn = False
        Me.txtEmail1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail1.AutoCompleteCustomSource = Nothing
        Me.txtEmail1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEmail1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtEmail1.Location = New System.Drawing.Point(189, 119)
        Me.txtEmail1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmail1.Name = "txtEmail1"
        Me.txtEmail1.PasswordChar = ""
        Me.txtEmail1.ShortCutsEnabled = False
        Me.txtEmail1.Size = New System.Drawing.Size(209, 20)
        Me.txtEmail1.TabIndex = 7
        Me.txtEmail1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = False
        Me.txtAddress1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress1.AutoCompleteCustomSource = Nothing
        Me.txtAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress1.Location = New System.Drawing.Point(7, 27)
        Me.txtAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.PasswordChar = ""
        Me.txtAddress1.ShortCutsEnabled = False
        Me.txtAddress1.Size = New System.Drawing.Size(317, 20)
        Me.txtAddress1.TabIndex = 0
        Me.txtAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Location = New System.Drawing.Point(186, 103)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 13)
        Me.Label23.TabIndex = 18
        Me.Label23.Text = "Email:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(4, 11)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Address 1:"
        '
        'txtCellPhone
        '
        Me.txtCellPhone.AcceptsReturn = False
        Me.txtCellPhone.AutoCompleteCustomSource = Nothing
        Me.txtCellPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCellPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCellPhone.Location = New System.Drawing.Point(98, 119)
        Me.txtCellPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCellPhone.Name = "txtCellPhone"
        Me.txtCellPhone.PasswordChar = ""
        Me.txtCellPhone.ShortCutsEnabled = False
        Me.txtCellPhone.Size = New System.Drawing.Size(85, 20)
        Me.txtCellPhone.TabIndex = 6
        Me.txtCellPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(327, 11)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Unit #:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Location = New System.Drawing.Point(95, 103)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(61, 13)
        Me.Label22.TabIndex = 16
        Me.Label22.Text = "Cell Phone:"
        '
        'txtUnitNumber
        '
        Me.txtUnitNumber.AcceptsReturn = False
        Me.txtUnitNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUnitNumber.AutoCompleteCustomSource = Nothing
        Me.txtUnitNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUnitNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUnitNumber.Location = New System.Drawing.Point(330, 27)
        Me.txtUnitNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUnitNumber.Name = "txtUnitNumber"
        Me.txtUnitNumber.PasswordChar = ""
        Me.txtUnitNumber.ShortCutsEnabled = False
        Me.txtUnitNumber.Size = New System.Drawing.Size(68, 20)
        Me.txtUnitNumber.TabIndex = 1
        Me.txtUnitNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtHomePhone
        '
        Me.txtHomePhone.AcceptsReturn = False
        Me.txtHomePhone.AutoCompleteCustomSource = Nothing
        Me.txtHomePhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHomePhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHomePhone.Location = New System.Drawing.Point(7, 119)
        Me.txtHomePhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHomePhone.Name = "txtHomePhone"
        Me.txtHomePhone.PasswordChar = ""
        Me.txtHomePhone.ShortCutsEnabled = False
        Me.txtHomePhone.Size = New System.Drawing.Size(85, 20)
        Me.txtHomePhone.TabIndex = 5
        Me.txtHomePhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(4, 59)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(30, 13)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "City:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(4, 103)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 13)
        Me.Label21.TabIndex = 14
        Me.Label21.Text = "Home Phone:"
        '
        'txtCity
        '
        Me.txtCity.AcceptsReturn = False
        Me.txtCity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCity.AutoCompleteCustomSource = Nothing
        Me.txtCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCity.Location = New System.Drawing.Point(7, 75)
        Me.txtCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCity.Name = "txtCity"
        Me.txtCity.PasswordChar = ""
        Me.txtCity.ShortCutsEnabled = False
        Me.txtCity.Size = New System.Drawing.Size(234, 20)
        Me.txtCity.TabIndex = 2
        Me.txtCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtZipCode
        '
        Me.txtZipCode.AcceptsReturn = False
        Me.txtZipCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZipCode.AutoCompleteCustomSource = Nothing
        Me.txtZipCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZipCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtZipCode.Location = New System.Drawing.Point(330, 75)
        Me.txtZipCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZipCode.Name = "txtZipCode"
        Me.txtZipCode.PasswordChar = ""
        Me.txtZipCode.ShortCutsEnabled = False
        Me.txtZipCode.Size = New System.Drawing.Size(68, 20)
        Me.txtZipCode.TabIndex = 4
        Me.txtZipCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label19
        '
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(244, 59)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(37, 13)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "State:"
        '
        'Label20
        '
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(328, 59)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(53, 13)
        Me.Label20.TabIndex = 12
        Me.Label20.Text = "Zip Code:"
        '
        'txtState
        '
        Me.txtState.AcceptsReturn = False
        Me.txtState.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtState.AutoCompleteCustomSource = Nothing
        Me.txtState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtState.Location = New System.Drawing.Point(247, 75)
        Me.txtState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtState.Name = "txtState"
        Me.txtState.PasswordChar = ""
        Me.txtState.ShortCutsEnabled = False
        Me.txtState.Size = New System.Drawing.Size(77, 20)
        Me.txtState.TabIndex = 3
        Me.txtState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'tpPreviousAddress
        '
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorAddressMoveOutDate)
        Me.tpPreviousAddress.Controls.Add(Me.Label29)
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorRent)
        Me.tpPreviousAddress.Controls.Add(Me.Label30)
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorAddressMoveInDate)
        Me.tpPreviousAddress.Controls.Add(Me.Label31)
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorOwnerManagerPhone)
        Me.tpPreviousAddress.Controls.Add(Me.Label32)
        Me.tpPreviousAddress.Controls.Add(Me.Label33)
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorOwnerManagerName)
        Me.tpPreviousAddress.Controls.Add(Me.Label34)
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorApartmentName)
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorAddress1)
        Me.tpPreviousAddress.Controls.Add(Me.Label36)
        Me.tpPreviousAddress.Controls.Add(Me.Label37)
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorUnitNumber)
        Me.tpPreviousAddress.Controls.Add(Me.Label39)
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorCity)
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorZipCode)
        Me.tpPreviousAddress.Controls.Add(Me.Label41)
        Me.tpPreviousAddress.Controls.Add(Me.Label42)
        Me.tpPreviousAddress.Controls.Add(Me.txtPriorState)
        Me.tpPreviousAddress.Name = "tpPreviousAddress"
        Me.tpPreviousAddress.Size = New System.Drawing.Size(401, 407)
        Me.tpPreviousAddress.Text = "Previous Address"
        '
        'txtPriorAddressMoveOutDate
        '
        Me.txtPriorAddressMoveOutDate.AcceptsReturn = False
        Me.txtPriorAddressMoveOutDate.AutoCompleteCustomSource = Nothing
        Me.txtPriorAddressMoveOutDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorAddressMoveOutDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorAddressMoveOutDate.Location = New System.Drawing.Point(98, 218)
        Me.txtPriorAddressMoveOutDate.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorAddressMoveOutDate.Name = "txtPriorAddressMoveOutDate"
        Me.txtPriorAddressMoveOutDate.PasswordChar = ""
        Me.txtPriorAddressMoveOutDate.ShortCutsEnabled = False
        Me.txtPriorAddressMoveOutDate.Size = New System.Drawing.Size(85, 20)
        Me.txtPriorAddressMoveOutDate.TabIndex = 9
        Me.txtPriorAddressMoveOutDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Location = New System.Drawing.Point(95, 202)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(90, 13)
        Me.Label29.TabIndex = 58
        Me.Label29.Text = "Date Moved Out:"
        '
        'txtPriorRent
        '
        Me.txtPriorRent.AcceptsReturn = False
        Me.txtPriorRent.AutoCompleteCustomSource = Nothing
        Me.txtPriorRent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorRent.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorRent.Location = New System.Drawing.Point(201, 218)
        Me.txtPriorRent.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorRent.Name = "txtPriorRent"
        Me.txtPriorRent.PasswordChar = ""
        Me.txtPriorRent.ShortCutsEnabled = False
        Me.txtPriorRent.Size = New System.Drawing.Size(85, 20)
        Me.txtPriorRent.TabIndex = 10
        Me.txtPriorRent.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Location = New System.Drawing.Point(198, 202)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(75, 13)
        Me.Label30.TabIndex = 56
        Me.Label30.Text = "Monthly Rent:"
        '
        'txtPriorAddressMoveInDate
        '
        Me.txtPriorAddressMoveInDate.AcceptsReturn = False
        Me.txtPriorAddressMoveInDate.AutoCompleteCustomSource = Nothing
        Me.txtPriorAddressMoveInDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorAddressMoveInDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorAddressMoveInDate.Location = New System.Drawing.Point(7, 218)
        Me.txtPriorAddressMoveInDate.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorAddressMoveInDate.Name = "txtPriorAddressMoveInDate"
        Me.txtPriorAddressMoveInDate.PasswordChar = ""
        Me.txtPriorAddressMoveInDate.ShortCutsEnabled = False
        Me.txtPriorAddressMoveInDate.Size = New System.Drawing.Size(85, 20)
        Me.txtPriorAddressMoveInDate.TabIndex = 8
        Me.txtPriorAddressMoveInDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Location = New System.Drawing.Point(4, 202)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(82, 13)
        Me.Label31.TabIndex = 54
        Me.Label31.Text = "Date Moved In:"
        '
        'txtPriorOwnerManagerPhone
        '
        Me.txtPriorOwnerManagerPhone.AcceptsReturn = False
        Me.txtPriorOwnerManagerPhone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPriorOwnerManagerPhone.AutoCompleteCustomSource = Nothing
        Me.txtPriorOwnerManagerPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorOwnerManagerPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorOwnerManagerPhone.Location = New System.Drawing.Point(313, 168)
        Me.txtPriorOwnerManagerPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorOwnerManagerPhone.Name = "txtPriorOwnerManagerPhone"
        Me.txtPriorOwnerManagerPhone.PasswordChar = ""
        Me.txtPriorOwnerManagerPhone.ShortCutsEnabled = False
        Me.txtPriorOwnerManagerPhone.Size = New System.Drawing.Size(85, 20)
        Me.txtPriorOwnerManagerPhone.TabIndex = 7
        Me.txtPriorOwnerManagerPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Location = New System.Drawing.Point(295, 152)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(41, 13)
        Me.Label32.TabIndex = 52
        Me.Label32.Text = "Phone:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Location = New System.Drawing.Point(4, 152)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(132, 13)
        Me.Label33.TabIndex = 50
        Me.Label33.Text = "Name of Owner/Manager:"
        '
        'txtPriorOwnerManagerName
        '
        Me.txtPriorOwnerManagerName.AcceptsReturn = False
        Me.txtPriorOwnerManagerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPriorOwnerManagerName.AutoCompleteCustomSource = Nothing
        Me.txtPriorOwnerManagerName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorOwnerManagerName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorOwnerManagerName.Location = New System.Drawing.Point(7, 168)
        Me.txtPriorOwnerManagerName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorOwnerManagerName.Name = "txtPriorOwnerManagerName"
        Me.txtPriorOwnerManagerName.PasswordChar = ""
        Me.txtPriorOwnerManagerName.ShortCutsEnabled = False
        Me.txtPriorOwnerManagerName.Size = New System.Drawing.Size(300, 20)
        Me.txtPriorOwnerManagerName.TabIndex = 6
        Me.txtPriorOwnerManagerName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(4, 103)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(92, 13)
        Me.Label34.TabIndex = 48
        Me.Label34.Text = "Apartment Name:"
        '
        'txtPriorApartmentName
        '
        Me.txtPriorApartmentName.AcceptsReturn = False
        Me.txtPriorApartmentName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPriorApartmentName.AutoCompleteCustomSource = Nothing
        Me.txtPriorApartmentName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorApartmentName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorApartmentName.Location = New System.Drawing.Point(7, 119)
        Me.txtPriorApartmentName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorApartmentName.Name = "txtPriorApartmentName"
        Me.txtPriorApartmentName.PasswordChar = ""
        Me.txtPriorApartmentName.ShortCutsEnabled = False
        Me.txtPriorApartmentName.Size = New System.Drawing.Size(300, 20)
        Me.txtPriorApartmentName.TabIndex = 5
        Me.txtPriorApartmentName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPriorAddress1
        '
        Me.txtPriorAddress1.AcceptsReturn = False
        Me.txtPriorAddress1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPriorAddress1.AutoCompleteCustomSource = Nothing
        Me.txtPriorAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorAddress1.Location = New System.Drawing.Point(7, 27)
        Me.txtPriorAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorAddress1.Name = "txtPriorAddress1"
        Me.txtPriorAddress1.PasswordChar = ""
        Me.txtPriorAddress1.ShortCutsEnabled = False
        Me.txtPriorAddress1.Size = New System.Drawing.Size(317, 20)
        Me.txtPriorAddress1.TabIndex = 0
        Me.txtPriorAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Location = New System.Drawing.Point(4, 11)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(59, 13)
        Me.Label36.TabIndex = 32
        Me.Label36.Text = "Address 1:"
        '
        'Label37
        '
        Me.Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Location = New System.Drawing.Point(327, 11)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(41, 13)
        Me.Label37.TabIndex = 34
        Me.Label37.Text = "Unit #:"
        '
        'txtPriorUnitNumber
        '
        Me.txtPriorUnitNumber.AcceptsReturn = False
        Me.txtPriorUnitNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPriorUnitNumber.AutoCompleteCustomSource = Nothing
        Me.txtPriorUnitNumber.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorUnitNumber.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorUnitNumber.Location = New System.Drawing.Point(330, 27)
        Me.txtPriorUnitNumber.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorUnitNumber.Name = "txtPriorUnitNumber"
        Me.txtPriorUnitNumber.PasswordChar = ""
        Me.txtPriorUnitNumber.ShortCutsEnabled = False
        Me.txtPriorUnitNumber.Size = New System.Drawing.Size(68, 20)
        Me.txtPriorUnitNumber.TabIndex = 1
        Me.txtPriorUnitNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Location = New System.Drawing.Point(4, 59)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(30, 13)
        Me.Label39.TabIndex = 36
        Me.Label39.Text = "City:"
        '
        'txtPriorCity
        '
        Me.txtPriorCity.AcceptsReturn = False
        Me.txtPriorCity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPriorCity.AutoCompleteCustomSource = Nothing
        Me.txtPriorCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorCity.Location = New System.Drawing.Point(7, 75)
        Me.txtPriorCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorCity.Name = "txtPriorCity"
        Me.txtPriorCity.PasswordChar = ""
        Me.txtPriorCity.ShortCutsEnabled = False
        Me.txtPriorCity.Size = New System.Drawing.Size(234, 20)
        Me.txtPriorCity.TabIndex = 2
        Me.txtPriorCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPriorZipCode
        '
        Me.txtPriorZipCode.AcceptsReturn = False
        Me.txtPriorZipCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPriorZipCode.AutoCompleteCustomSource = Nothing
        Me.txtPriorZipCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorZipCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorZipCode.Location = New System.Drawing.Point(330, 75)
        Me.txtPriorZipCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorZipCode.Name = "txtPriorZipCode"
        Me.txtPriorZipCode.PasswordChar = ""
        Me.txtPriorZipCode.ShortCutsEnabled = False
        Me.txtPriorZipCode.Size = New System.Drawing.Size(68, 20)
        Me.txtPriorZipCode.TabIndex = 4
        Me.txtPriorZipCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label41
        '
        Me.Label41.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Location = New System.Drawing.Point(244, 59)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(37, 13)
        Me.Label41.TabIndex = 38
        Me.Label41.Text = "State:"
        '
        'Label42
        '
        Me.Label42.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Location = New System.Drawing.Point(328, 59)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(53, 13)
        Me.Label42.TabIndex = 40
        Me.Label42.Text = "Zip Code:"
        '
        'txtPriorState
        '
        Me.txtPriorState.AcceptsReturn = False
        Me.txtPriorState.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPriorState.AutoCompleteCustomSource = Nothing
        Me.txtPriorState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPriorState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPriorState.Location = New System.Drawing.Point(247, 75)
        Me.txtPriorState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPriorState.Name = "txtPriorState"
        Me.txtPriorState.PasswordChar = ""
        Me.txtPriorState.ShortCutsEnabled = False
        Me.txtPriorState.Size = New System.Drawing.Size(77, 20)
        Me.txtPriorState.TabIndex = 3
        Me.txtPriorState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDisplayName
        '
        Me.txtDisplayName.AcceptsReturn = False
        Me.txtDisplayName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDisplayName.AutoCompleteCustomSource = Nothing
        Me.txtDisplayName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDisplayName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDisplayName.Location = New System.Drawing.Point(406, 21)
        Me.txtDisplayName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.PasswordChar = ""
        Me.txtDisplayName.ShortCutsEnabled = False
        Me.txtDisplayName.Size = New System.Drawing.Size(358, 20)
        Me.txtDisplayName.TabIndex = 38
        Me.txtDisplayName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.BackColor = System.Drawing.Color.Transparent
        Me.Label121.Location = New System.Drawing.Point(406, 5)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(75, 13)
        Me.Label121.TabIndex = 39
        Me.Label121.Text = "Display Name:"
        '
        'txtMI1
        '
        Me.txtMI1.AcceptsReturn = False
        Me.txtMI1.AutoCompleteCustomSource = Nothing
        Me.txtMI1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMI1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMI1.Location = New System.Drawing.Point(192, 21)
        Me.txtMI1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMI1.Name = "txtMI1"
        Me.txtMI1.PasswordChar = ""
        Me.txtMI1.ShortCutsEnabled = False
        Me.txtMI1.Size = New System.Drawing.Size(25, 20)
        Me.txtMI1.TabIndex = 2
        Me.txtMI1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtLastName1
        '
        Me.txtLastName1.AcceptsReturn = False
        Me.txtLastName1.AutoCompleteCustomSource = Nothing
        Me.txtLastName1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLastName1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLastName1.Location = New System.Drawing.Point(223, 21)
        Me.txtLastName1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLastName1.Name = "txtLastName1"
        Me.txtLastName1.PasswordChar = ""
        Me.txtLastName1.ShortCutsEnabled = False
        Me.txtLastName1.Size = New System.Drawing.Size(123, 20)
        Me.txtLastName1.TabIndex = 3
        Me.txtLastName1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(223, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Last Name:"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.BackColor = System.Drawing.Color.Transparent
        Me.Label111.Location = New System.Drawing.Point(189, 6)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(27, 13)
        Me.Label111.TabIndex = 34
        Me.Label111.Text = "M.I."
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.BackColor = System.Drawing.Color.Transparent
        Me.Label112.Location = New System.Drawing.Point(60, 5)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(62, 13)
        Me.Label112.TabIndex = 35
        Me.Label112.Text = "First Name:"
        '
        'txtFirstName1
        '
        Me.txtFirstName1.AcceptsReturn = False
        Me.txtFirstName1.AutoCompleteCustomSource = Nothing
        Me.txtFirstName1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFirstName1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFirstName1.Location = New System.Drawing.Point(62, 21)
        Me.txtFirstName1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFirstName1.Name = "txtFirstName1"
        Me.txtFirstName1.PasswordChar = ""
        Me.txtFirstName1.ShortCutsEnabled = False
        Me.txtFirstName1.Size = New System.Drawing.Size(123, 20)
        Me.txtFirstName1.TabIndex = 1
        Me.txtFirstName1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.BackColor = System.Drawing.Color.Transparent
        Me.Label113.Location = New System.Drawing.Point(347, 5)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(39, 13)
        Me.Label113.TabIndex = 37
        Me.Label113.Text = "Suffix:"
        '
        'cboSuffix1
        '
        Me.cboSuffix1.AutoCompleteCustomSource = resources.GetObject("cboSuffix1.AutoCompleteCustomSource")
        Me.cboSuffix1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSuffix1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSuffix1.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSuffix1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboSuffix1.DropDownWidth = 0
        Me.cboSuffix1.DroppedDown = False
        Me.cboSuffix1.FormattingEnabled = False
        Me.cboSuffix1.Items.Add("")
        Me.cboSuffix1.Items.Add("Jr.")
        Me.cboSuffix1.Items.Add("Sr.")
        Me.cboSuffix1.Items.Add("II")
        Me.cboSuffix1.Items.Add("III")
        Me.cboSuffix1.Items.Add("IV")
        Me.cboSuffix1.Items.Add("MD")
        Me.cboSuffix1.Location = New System.Drawing.Point(350, 21)
        Me.cboSuffix1.MaxDropDownItems = 7
        Me.cboSuffix1.Name = "cboSuffix1"
        Me.cboSuffix1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSuffix1.Size = New System.Drawing.Size(50, 20)
        Me.cboSuffix1.Sorted = False
        Me.cboSuffix1.TabIndex = 4
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.BackColor = System.Drawing.Color.Transparent
        Me.Label114.Location = New System.Drawing.Point(3, 5)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(31, 13)
        Me.Label114.TabIndex = 36
        Me.Label114.Text = "Title:"
        '
        'cboTitle1
        '
        Me.cboTitle1.AutoCompleteCustomSource = resources.GetObject("cboTitle1.AutoCompleteCustomSource")
        Me.cboTitle1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTitle1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTitle1.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTitle1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTitle1.DropDownWidth = 0
        Me.cboTitle1.DroppedDown = False
        Me.cboTitle1.FormattingEnabled = False
        Me.cboTitle1.Items.Add("")
        Me.cboTitle1.Items.Add("Mr.")
        Me.cboTitle1.Items.Add("Mrs.")
        Me.cboTitle1.Items.Add("Ms.")
        Me.cboTitle1.Items.Add("Miss")
        Me.cboTitle1.Items.Add("Dr.")
        Me.cboTitle1.Location = New System.Drawing.Point(6, 21)
        Me.cboTitle1.MaxDropDownItems = 7
        Me.cboTitle1.Name = "cboTitle1"
        Me.cboTitle1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTitle1.Size = New System.Drawing.Size(50, 20)
        Me.cboTitle1.Sorted = False
        Me.cboTitle1.TabIndex = 0
        '
        'chkAnimals
        '
        Me.chkAnimals.AutoCheck = False
        Me.chkAnimals.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAnimals.Location = New System.Drawing.Point(8, 388)
        Me.chkAnimals.Name = "chkAnimals"
        Me.chkAnimals.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAnimals.Properties.Appearance.Options.UseBackColor = True
        Me.chkAnimals.Properties.Caption = "Will applicant (or any occupants) have Animals?"
        Me.chkAnimals.Size = New System.Drawing.Size(269, 19)
        Me.chkAnimals.TabIndex = 19
        Me.chkAnimals.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAnimals.UseVisualStyleBackColor = False
        '
        'chkSmoker
        '
        Me.chkSmoker.AutoCheck = False
        Me.chkSmoker.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSmoker.Location = New System.Drawing.Point(8, 365)
        Me.chkSmoker.Name = "chkSmoker"
        Me.chkSmoker.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSmoker.Properties.Appearance.Options.UseBackColor = True
        Me.chkSmoker.Properties.Caption = "Does applicant (or any occupants) Smoke?"
        Me.chkSmoker.Size = New System.Drawing.Size(242, 19)
        Me.chkSmoker.TabIndex = 18
        Me.chkSmoker.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSmoker.UseVisualStyleBackColor = False
        '
        'chkUSCitizen1
        '
        Me.chkUSCitizen1.AutoCheck = False
        Me.chkUSCitizen1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUSCitizen1.Location = New System.Drawing.Point(8, 342)
        Me.chkUSCitizen1.Name = "chkUSCitizen1"
        Me.chkUSCitizen1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUSCitizen1.Properties.Appearance.Options.UseBackColor = True
        Me.chkUSCitizen1.Properties.Caption = "Is applicant a US Citizen?"
        Me.chkUSCitizen1.Size = New System.Drawing.Size(154, 19)
        Me.chkUSCitizen1.TabIndex = 17
        Me.chkUSCitizen1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUSCitizen1.UseVisualStyleBackColor = False
        '
        'cboMaritalStatus
        '
        Me.cboMaritalStatus.AutoCompleteCustomSource = resources.GetObject("cboMaritalStatus.AutoCompleteCustomSource")
        Me.cboMaritalStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboMaritalStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboMaritalStatus.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboMaritalStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMaritalStatus.DropDownWidth = 0
        Me.cboMaritalStatus.DroppedDown = False
        Me.cboMaritalStatus.FormattingEnabled = False
        Me.cboMaritalStatus.Items.Add("Single")
        Me.cboMaritalStatus.Items.Add("Married")
        Me.cboMaritalStatus.Items.Add("Divorced")
        Me.cboMaritalStatus.Items.Add("Widowed")
        Me.cboMaritalStatus.Items.Add("Separated")
        Me.cboMaritalStatus.Location = New System.Drawing.Point(8, 301)
        Me.cboMaritalStatus.MaxDropDownItems = 7
        Me.cboMaritalStatus.Name = "cboMaritalStatus"
        Me.cboMaritalStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboMaritalStatus.Size = New System.Drawing.Size(71, 20)
        Me.cboMaritalStatus.Sorted = False
        Me.cboMaritalStatus.TabIndex = 16
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(5, 285)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(77, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Marital Status:"
        '
        'txtHair1
        '
        Me.txtHair1.AcceptsReturn = False
        Me.txtHair1.AutoCompleteCustomSource = Nothing
        Me.txtHair1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtHair1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtHair1.Location = New System.Drawing.Point(294, 252)
        Me.txtHair1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtHair1.Name = "txtHair1"
        Me.txtHair1.PasswordChar = ""
        Me.txtHair1.ShortCutsEnabled = False
        Me.txtHair1.Size = New System.Drawing.Size(42, 20)
        Me.txtHair1.TabIndex = 15
        Me.txtHair1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(291, 236)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 13)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Hair:"
        '
        'txtEyes1
        '
        Me.txtEyes1.AcceptsReturn = False
        Me.txtEyes1.AutoCompleteCustomSource = Nothing
        Me.txtEyes1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEyes1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtEyes1.Location = New System.Drawing.Point(246, 252)
        Me.txtEyes1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEyes1.Name = "txtEyes1"
        Me.txtEyes1.PasswordChar = ""
        Me.txtEyes1.ShortCutsEnabled = False
        Me.txtEyes1.Size = New System.Drawing.Size(42, 20)
        Me.txtEyes1.TabIndex = 14
        Me.txtEyes1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(243, 236)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Eyes:"
        '
        'cboSex1
        '
        Me.cboSex1.AutoCompleteCustomSource = resources.GetObject("cboSex1.AutoCompleteCustomSource")
        Me.cboSex1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSex1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSex1.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSex1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSex1.DropDownWidth = 0
        Me.cboSex1.DroppedDown = False
        Me.cboSex1.FormattingEnabled = False
        Me.cboSex1.Items.Add("Male")
        Me.cboSex1.Items.Add("Female")
        Me.cboSex1.Location = New System.Drawing.Point(184, 251)
        Me.cboSex1.MaxDropDownItems = 7
        Me.cboSex1.Name = "cboSex1"
        Me.cboSex1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    End Sub
End Class
