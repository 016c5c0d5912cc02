Partial Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Me.pnlDLCPeople.Controls.Add(Me.chkDLCPrimaryOwner)
        Me.pnlDLCPeople.Location = New System.Drawing.Point(20, 49)
        Me.pnlDLCPeople.Name = "pnlDLCPeople"
        Me.pnlDLCPeople.Size = New System.Drawing.Size(421, 68)
        Me.pnlDLCPeople.TabIndex = 9
        '
        'chkDLCSplitSpouse
        '
        Me.chkDLCSplitSpouse.AutoCheck = False
        Me.chkDLCSplitSpouse.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDLCSplitSpouse.Location = New System.Drawing.Point(285, 3)
        Me.chkDLCSplitSpouse.Name = "chkDLCSplitSpouse"
        Me.chkDLCSplitSpouse.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCSplitSpouse.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCSplitSpouse.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCSplitSpouse.Properties.AutoHeight = False
        Me.chkDLCSplitSpouse.Properties.Caption = "Split spouse onto separate listing"
        Me.chkDLCSplitSpouse.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCSplitSpouse.Size = New System.Drawing.Size(122, 34)
        Me.chkDLCSplitSpouse.TabIndex = 6
        Me.chkDLCSplitSpouse.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDLCSplitSpouse.UseVisualStyleBackColor = False
        '
        'chkDLCThirdParties
        '
        Me.chkDLCThirdParties.AutoCheck = False
        Me.chkDLCThirdParties.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCThirdParties.Location = New System.Drawing.Point(146, 28)
        Me.chkDLCThirdParties.Name = "chkDLCThirdParties"
        Me.chkDLCThirdParties.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCThirdParties.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCThirdParties.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCThirdParties.Properties.AutoHeight = False
        Me.chkDLCThirdParties.Properties.Caption = "Third Parties"
        Me.chkDLCThirdParties.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCThirdParties.Size = New System.Drawing.Size(86, 19)
        Me.chkDLCThirdParties.TabIndex = 5
        Me.chkDLCThirdParties.Tag = ""
        Me.chkDLCThirdParties.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCThirdParties.UseVisualStyleBackColor = False
        '
        'chkDLCAllOtherOccupants
        '
        Me.chkDLCAllOtherOccupants.AutoCheck = False
        Me.chkDLCAllOtherOccupants.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCAllOtherOccupants.Location = New System.Drawing.Point(146, 3)
        Me.chkDLCAllOtherOccupants.Name = "chkDLCAllOtherOccupants"
        Me.chkDLCAllOtherOccupants.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCAllOtherOccupants.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCAllOtherOccupants.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCAllOtherOccupants.Properties.AutoHeight = False
        Me.chkDLCAllOtherOccupants.Properties.Caption = "All Other Occupants"
        Me.chkDLCAllOtherOccupants.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCAllOtherOccupants.Size = New System.Drawing.Size(122, 19)
        Me.chkDLCAllOtherOccupants.TabIndex = 3
        Me.chkDLCAllOtherOccupants.Tag = ""
        Me.chkDLCAllOtherOccupants.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCAllOtherOccupants.UseVisualStyleBackColor = False
        '
        'chkDLCPrimaryOccupant
        '
        Me.chkDLCPrimaryOccupant.AutoCheck = False
        Me.chkDLCPrimaryOccupant.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCPrimaryOccupant.Location = New System.Drawing.Point(17, 49)
        Me.chkDLCPrimaryOccupant.Name = "chkDLCPrimaryOccupant"
        Me.chkDLCPrimaryOccupant.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCPrimaryOccupant.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCPrimaryOccupant.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCPrimaryOccupant.Properties.AutoHeight = False
        Me.chkDLCPrimaryOccupant.Properties.Caption = "Primary Occupant"
        Me.chkDLCPrimaryOccupant.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCPrimaryOccupant.Size = New System.Drawing.Size(111, 19)
        Me.chkDLCPrimaryOccupant.TabIndex = 2
        Me.chkDLCPrimaryOccupant.Tag = ""
        Me.chkDLCPrimaryOccupant.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCPrimaryOccupant.UseVisualStyleBackColor = False
        '
        'chkDLCAllOtherOwners
        '
        Me.chkDLCAllOtherOwners.AutoCheck = False
        Me.chkDLCAllOtherOwners.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCAllOtherOwners.Location = New System.Drawing.Point(17, 26)
        Me.chkDLCAllOtherOwners.Name = "chkDLCAllOtherOwners"
        Me.chkDLCAllOtherOwners.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCAllOtherOwners.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCAllOtherOwners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCAllOtherOwners.Properties.AutoHeight = False
        Me.chkDLCAllOtherOwners.Properties.Caption = "All Other Owners"
        Me.chkDLCAllOtherOwners.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCAllOtherOwners.Size = New System.Drawing.Size(108, 19)
        Me.chkDLCAllOtherOwners.TabIndex = 1
        Me.chkDLCAllOtherOwners.Tag = ""
        Me.chkDLCAllOtherOwners.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCAllOtherOwners.UseVisualStyleBackColor = False
        '
        'chkDLCPrimaryOwner
        '
        Me.chkDLCPrimaryOwner.AutoCheck = False
        Me.chkDLCPrimaryOwner.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCPrimaryOwner.Location = New System.Drawing.Point(17, 3)
        Me.chkDLCPrimaryOwner.Name = "chkDLCPrimaryOwner"
        Me.chkDLCPrimaryOwner.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCPrimaryOwner.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCPrimaryOwner.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCPrimaryOwner.Properties.AutoHeight = False
        Me.chkDLCPrimaryOwner.Properties.Caption = "Primary Owner"
        Me.chkDLCPrimaryOwner.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCPrimaryOwner.Size = New System.Drawing.Size(97, 19)
        Me.chkDLCPrimaryOwner.TabIndex = 0
        Me.chkDLCPrimaryOwner.Tag = ""
        Me.chkDLCPrimaryOwner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCPrimaryOwner.UseVisualStyleBackColor = False
        '
        'chkDLCEmail
        '
        Me.chkDLCEmail.AutoCheck = False
        Me.chkDLCEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCEmail.Location = New System.Drawing.Point(20, 344)
        Me.chkDLCEmail.Name = "chkDLCEmail"
        Me.chkDLCEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCEmail.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCEmail.Properties.AutoHeight = False
        Me.chkDLCEmail.Properties.Caption = "Show Email Address"
        Me.chkDLCEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCEmail.Size = New System.Drawing.Size(121, 19)
        Me.chkDLCEmail.TabIndex = 7
        Me.chkDLCEmail.Tag = "email"
        Me.chkDLCEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCEmail.UseVisualStyleBackColor = False
        '
        'chkDLCPhone
        '
        Me.chkDLCPhone.AutoCheck = False
        Me.chkDLCPhone.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCPhone.Location = New System.Drawing.Point(20, 321)
        Me.chkDLCPhone.Name = "chkDLCPhone"
        Me.chkDLCPhone.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCPhone.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCPhone.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCPhone.Properties.AutoHeight = False
        Me.chkDLCPhone.Properties.Caption = "Show Phone Number"
        Me.chkDLCPhone.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCPhone.Size = New System.Drawing.Size(125, 19)
        Me.chkDLCPhone.TabIndex = 6
        Me.chkDLCPhone.Tag = "phone"
        Me.chkDLCPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCPhone.UseVisualStyleBackColor = False
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.rDLCLF)
        Me.Panel9.Controls.Add(Me.rDLCFL)
        Me.Panel9.Location = New System.Drawing.Point(106, 27)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(200, 21)
        Me.Panel9.TabIndex = 5
        '
        'rDLCLF
        '
        Me.rDLCLF.AutoSize = True
        Me.rDLCLF.Location = New System.Drawing.Point(89, 2)
        Me.rDLCLF.Name = "rDLCLF"
        Me.rDLCLF.Size = New System.Drawing.Size(73, 17)
        Me.rDLCLF.TabIndex = 1
        Me.rDLCLF.TabStop = True
        Me.rDLCLF.Text = "Last, First"
        Me.rDLCLF.UseVisualStyleBackColor = True
        '
        'rDLCFL
        '
        Me.rDLCFL.AutoSize = True
        Me.rDLCFL.Location = New System.Drawing.Point(3, 2)
        Me.rDLCFL.Name = "rDLCFL"
        Me.rDLCFL.Size = New System.Drawing.Size(80, 17)
        Me.rDLCFL.TabIndex = 0
        Me.rDLCFL.TabStop = True
        Me.rDLCFL.Text = "First + Last"
        Me.rDLCFL.UseVisualStyleBackColor = True
        '
        'chkDLCName
        '
        Me.chkDLCName.AutoCheck = False
        Me.chkDLCName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCName.Location = New System.Drawing.Point(18, 29)
        Me.chkDLCName.Name = "chkDLCName"
        Me.chkDLCName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCName.Properties.AutoHeight = False
        Me.chkDLCName.Properties.Caption = "Show Name"
        Me.chkDLCName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCName.Size = New System.Drawing.Size(82, 19)
        Me.chkDLCName.TabIndex = 4
        Me.chkDLCName.Tag = "name"
        Me.chkDLCName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCName.UseVisualStyleBackColor = False
        '
        'pnlDLCMailingAddress
        '
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingOneLine)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingCountry)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingZipCode)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingState)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingCity)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingLotNumber)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingUnitNumber)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingAddress2)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingAddress1)
        Me.pnlDLCMailingAddress.Location = New System.Drawing.Point(20, 241)
        Me.pnlDLCMailingAddress.Name = "pnlDLCMailingAddress"
        Me.pnlDLCMailingAddress.Size = New System.Drawing.Size(421, 74)
        Me.pnlDLCMailingAddress.TabIndex = 3
        '
        'chkDLCMailingOneLine
        '
        Me.chkDLCMailingOneLine.AutoCheck = False
        Me.chkDLCMailingOneLine.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingOneLine.Location = New System.Drawing.Point(17, 49)
        Me.chkDLCMailingOneLine.Name = "chkDLCMailingOneLine"
        Me.chkDLCMailingOneLine.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingOneLine.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingOneLine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCMailingOneLine.Properties.AutoHeight = False
        Me.chkDLCMailingOneLine.Properties.Caption = "Show address in one column"
        Me.chkDLCMailingOneLine.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingOneLine.Size = New System.Drawing.Size(161, 19)
        Me.chkDLCMailingOneLine.TabIndex = 10
        Me.chkDLCMailingOneLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingOneLine.UseVisualStyleBackColor = False
        '
        'chkDLCMailingCountry
        '
        Me.chkDLCMailingCountry.AutoCheck = False
        Me.chkDLCMailingCountry.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingCountry.Location = New System.Drawing.Point(285, 26)
        Me.chkDLCMailingCountry.Name = "chkDLCMailingCountry"
        Me.chkDLCMailingCountry.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingCountry.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingCountry.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCMailingCountry.Properties.AutoHeight = False
        Me.chkDLCMailingCountry.Properties.Caption = "Country"
        Me.chkDLCMailingCountry.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingCountry.Size = New System.Drawing.Size(65, 19)
        Me.chkDLCMailingCountry.TabIndex = 9
        Me.chkDLCMailingCountry.Tag = "mailingcountry"
        Me.chkDLCMailingCountry.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingCountry.UseVisualStyleBackColor = False
        '
        'chkDLCMailingZipCode
        '
        Me.chkDLCMailingZipCode.AutoCheck = False
        Me.chkDLCMailingZipCode.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingZipCode.Location = New System.Drawing.Point(285, 3)
        Me.chkDLCMailingZipCode.Name = "chkDLCMailingZipCode"
        Me.chkDLCMailingZipCode.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingZipCode.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingZipCode.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCMailingZipCode.Properties.AutoHeight = False
        Me.chkDLCMailingZipCode.Properties.Caption = "Zip Code"
        Me.chkDLCMailingZipCode.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingZipCode.Size = New System.Drawing.Size(68, 19)
        Me.chkDLCMailingZipCode.TabIndex = 8
        Me.chkDLCMailingZipCode.Tag = "mailingzipcode"
        Me.chkDLCMailingZipCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingZipCode.UseVisualStyleBackColor = False
        '
        'chkDLCMailingState
        '
        Me.chkDLCMailingState.AutoCheck = False
        Me.chkDLCMailingState.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingState.Location = New System.Drawing.Point(212, 26)
        Me.chkDLCMailingState.Name = "chkDLCMailingState"
        Me.chkDLCMailingState.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingState.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingState.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCMailingState.Properties.AutoHeight = False
        Me.chkDLCMailingState.Properties.Caption = "State"
        Me.chkDLCMailingState.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingState.Size = New System.Drawing.Size(52, 19)
        Me.chkDLCMailingState.TabIndex = 7
        Me.chkDLCMailingState.Tag = "mailingstate"
        Me.chkDLCMailingState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingState.UseVisualStyleBackColor = False
        '
        'chkDLCMailingCity
        '
        Me.chkDLCMailingCity.AutoCheck = False
        Me.chkDLCMailingCity.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingCity.Location = New System.Drawing.Point(212, 3)
        Me.chkDLCMailingCity.Name = "chkDLCMailingCity"
        Me.chkDLCMailingCity.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingCity.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingCity.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCMailingCity.Properties.AutoHeight = False
        Me.chkDLCMailingCity.Properties.Caption = "City"
        Me.chkDLCMailingCity.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingCity.Size = New System.Drawing.Size(45, 19)
        Me.chkDLCMailingCity.TabIndex = 6
        Me.chkDLCMailingCity.Tag = "mailingcity"
        Me.chkDLCMailingCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingCity.UseVisualStyleBackColor = False
        '
        'chkDLCMailingLotNumber
        '
        Me.chkDLCMailingLotNumber.AutoCheck = False
        Me.chkDLCMailingLotNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingLotNumber.Location = New System.Drawing.Point(113, 26)
        Me.chkDLCMailingLotNumber.Name = "chkDLCMailingLotNumber"
        Me.chkDLCMailingLotNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingLotNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingLotNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCMailingLotNumber.Properties.AutoHeight = False
        Me.chkDLCMailingLotNumber.Properties.Caption = "Lot Number"
        Me.chkDLCMailingLotNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingLotNumber.Size = New System.Drawing.Size(81, 19)
        Me.chkDLCMailingLotNumber.TabIndex = 5
        Me.chkDLCMailingLotNumber.Tag = "mailinglotnumber"
        Me.chkDLCMailingLotNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingLotNumber.UseVisualStyleBackColor = False
        '
        'chkDLCMailingUnitNumber
        '
        Me.chkDLCMailingUnitNumber.AutoCheck = False
        Me.chkDLCMailingUnitNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingUnitNumber.Location = New System.Drawing.Point(113, 3)
        Me.chkDLCMailingUnitNumber.Name = "chkDLCMailingUnitNumber"
        Me.chkDLCMailingUnitNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingUnitNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingUnitNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCMailingUnitNumber.Properties.AutoHeight = False
        Me.chkDLCMailingUnitNumber.Properties.Caption = "Unit Number"
        Me.chkDLCMailingUnitNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingUnitNumber.Size = New System.Drawing.Size(85, 19)
        Me.chkDLCMailingUnitNumber.TabIndex = 4
        Me.chkDLCMailingUnitNumber.Tag = "mailingunitnumber"
        Me.chkDLCMailingUnitNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingUnitNumber.UseVisualStyleBackColor = False
        '
        'chkDLCMailingAddress2
        '
        Me.chkDLCMailingAddress2.AutoCheck = False
        Me.chkDLCMailingAddress2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingAddress2.Location = New System.Drawing.Point(17, 26)
        Me.chkDLCMailingAddress2.Name = "chkDLCMailingAddress2"
        Me.chkDLCMailingAddress2.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingAddress2.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingAddress2.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCMailingAddress2.Properties.AutoHeight = False
        Me.chkDLCMailingAddress2.Properties.Caption = "Address 2"
        Me.chkDLCMailingAddress2.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingAddress2.Size = New System.Drawing.Size(74, 19)
        Me.chkDLCMailingAddress2.TabIndex = 3
        Me.chkDLCMailingAddress2.Tag = "mailingaddress2"
        Me.chkDLCMailingAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingAddress2.UseVisualStyleBackColor = False
        '
        'chkDLCMailingAddress1
        '
        Me.chkDLCMailingAddress1.AutoCheck = False
        Me.chkDLCMailingAddress1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingAddress1.Location = New System.Drawing.Point(17, 3)
        Me.chkDLCMailingAddress1.Name = "chkDLCMailingAddress1"
        Me.chkDLCMailingAddress1.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingAddress1.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingAddress1.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCMailingAddress1.Properties.AutoHeight = False
        Me.chkDLCMailingAddress1.Properties.Caption = "Address 1"
        Me.chkDLCMailingAddress1.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingAddress1.Size = New System.Drawing.Size(74, 19)
        Me.chkDLCMailingAddress1.TabIndex = 2
        Me.chkDLCMailingAddress1.Tag = "mailingaddress1"
        Me.chkDLCMailingAddress1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingAddress1.UseVisualStyleBackColor = False
        '
        'chkDLCMailingAddress
        '
        Me.chkDLCMailingAddress.AutoCheck = False
        Me.chkDLCMailingAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingAddress.Location = New System.Drawing.Point(18, 221)
        Me.chkDLCMailingAddress.Name = "chkDLCMailingAddress"
        Me.chkDLCMailingAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCMailingAddress.Properties.AutoHeight = False
        Me.chkDLCMailingAddress.Properties.Caption = "Show Mailing Address"
        Me.chkDLCMailingAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingAddress.Size = New System.Drawing.Size(129, 19)
        Me.chkDLCMailingAddress.TabIndex = 2
        Me.chkDLCMailingAddress.Tag = "mailingaddress"
        Me.chkDLCMailingAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingAddress.UseVisualStyleBackColor = False
        '
        'pnlDLCUnitAddress
        '
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitOneLine)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitCountry)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitZipCode)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitState)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitCity)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitLotNumber)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitUnitNumber)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitAddress2)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitAddress1)
        Me.pnlDLCUnitAddress.Location = New System.Drawing.Point(20, 143)
        Me.pnlDLCUnitAddress.Name = "pnlDLCUnitAddress"
        Me.pnlDLCUnitAddress.Size = New System.Drawing.Size(421, 72)
        Me.pnlDLCUnitAddress.TabIndex = 1
        '
        'chkDLCUnitOneLine
        '
        Me.chkDLCUnitOneLine.AutoCheck = False
        Me.chkDLCUnitOneLine.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitOneLine.Location = New System.Drawing.Point(17, 49)
        Me.chkDLCUnitOneLine.Name = "chkDLCUnitOneLine"
        Me.chkDLCUnitOneLine.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitOneLine.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitOneLine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCUnitOneLine.Properties.AutoHeight = False
        Me.chkDLCUnitOneLine.Properties.Caption = "Show address in one column"
        Me.chkDLCUnitOneLine.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitOneLine.Size = New System.Drawing.Size(161, 19)
        Me.chkDLCUnitOneLine.TabIndex = 10
        Me.chkDLCUnitOneLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitOneLine.UseVisualStyleBackColor = False
        '
        'chkDLCUnitCountry
        '
        Me.chkDLCUnitCountry.AutoCheck = False
        Me.chkDLCUnitCountry.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitCountry.Location = New System.Drawing.Point(285, 26)
        Me.chkDLCUnitCountry.Name = "chkDLCUnitCountry"
        Me.chkDLCUnitCountry.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitCountry.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitCountry.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCUnitCountry.Properties.AutoHeight = False
        Me.chkDLCUnitCountry.Properties.Caption = "Country"
        Me.chkDLCUnitCountry.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitCountry.Size = New System.Drawing.Size(65, 19)
        Me.chkDLCUnitCountry.TabIndex = 9
        Me.chkDLCUnitCountry.Tag = "unitcountry"
        Me.chkDLCUnitCountry.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitCountry.UseVisualStyleBackColor = False
        '
        'chkDLCUnitZipCode
        '
        Me.chkDLCUnitZipCode.AutoCheck = False
        Me.chkDLCUnitZipCode.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitZipCode.Location = New System.Drawing.Point(285, 3)
        Me.chkDLCUnitZipCode.Name = "chkDLCUnitZipCode"
        Me.chkDLCUnitZipCode.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitZipCode.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitZipCode.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCUnitZipCode.Properties.AutoHeight = False
        Me.chkDLCUnitZipCode.Properties.Caption = "Zip Code"
        Me.chkDLCUnitZipCode.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitZipCode.Size = New System.Drawing.Size(68, 19)
        Me.chkDLCUnitZipCode.TabIndex = 8
        Me.chkDLCUnitZipCode.Tag = "unitzipcode"
        Me.chkDLCUnitZipCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitZipCode.UseVisualStyleBackColor = False
        '
        'chkDLCUnitState
        '
        Me.chkDLCUnitState.AutoCheck = False
        Me.chkDLCUnitState.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitState.Location = New System.Drawing.Point(212, 26)
        Me.chkDLCUnitState.Name = "chkDLCUnitState"
        Me.chkDLCUnitState.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitState.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitState.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCUnitState.Properties.AutoHeight = False
        Me.chkDLCUnitState.Properties.Caption = "State"
        Me.chkDLCUnitState.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitState.Size = New System.Drawing.Size(52, 19)
        Me.chkDLCUnitState.TabIndex = 7
        Me.chkDLCUnitState.Tag = "unitstate"
        Me.chkDLCUnitState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitState.UseVisualStyleBackColor = False
        '
        'chkDLCUnitCity
        '
        Me.chkDLCUnitCity.AutoCheck = False
        Me.chkDLCUnitCity.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitCity.Location = New System.Drawing.Point(212, 3)
        Me.chkDLCUnitCity.Name = "chkDLCUnitCity"
        Me.chkDLCUnitCity.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitCity.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitCity.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCUnitCity.Properties.AutoHeight = False
        Me.chkDLCUnitCity.Properties.Caption = "City"
        Me.chkDLCUnitCity.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitCity.Size = New System.Drawing.Size(45, 19)
        Me.chkDLCUnitCity.TabIndex = 6
        Me.chkDLCUnitCity.Tag = "unitcity"
        Me.chkDLCUnitCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitCity.UseVisualStyleBackColor = False
        '
        'chkDLCUnitLotNumber
        '
        Me.chkDLCUnitLotNumber.AutoCheck = False
        Me.chkDLCUnitLotNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitLotNumber.Location = New System.Drawing.Point(113, 26)
        Me.chkDLCUnitLotNumber.Name = "chkDLCUnitLotNumber"
        Me.chkDLCUnitLotNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitLotNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitLotNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCUnitLotNumber.Properties.AutoHeight = False
        Me.chkDLCUnitLotNumber.Properties.Caption = "Lot Number"
        Me.chkDLCUnitLotNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitLotNumber.Size = New System.Drawing.Size(81, 19)
        Me.chkDLCUnitLotNumber.TabIndex = 5
        Me.chkDLCUnitLotNumber.Tag = "unitlotnumber"
        Me.chkDLCUnitLotNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitLotNumber.UseVisualStyleBackColor = False
        '
        'chkDLCUnitUnitNumber
        '
        Me.chkDLCUnitUnitNumber.AutoCheck = False
        Me.chkDLCUnitUnitNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitUnitNumber.Location = New System.Drawing.Point(113, 3)
        Me.chkDLCUnitUnitNumber.Name = "chkDLCUnitUnitNumber"
        Me.chkDLCUnitUnitNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitUnitNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitUnitNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCUnitUnitNumber.Properties.AutoHeight = False
        Me.chkDLCUnitUnitNumber.Properties.Caption = "Unit Number"
        Me.chkDLCUnitUnitNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitUnitNumber.Size = New System.Drawing.Size(85, 19)
        Me.chkDLCUnitUnitNumber.TabIndex = 4
        Me.chkDLCUnitUnitNumber.Tag = "unitunitnumber"
        Me.chkDLCUnitUnitNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitUnitNumber.UseVisualStyleBackColor = False
        '
        'chkDLCUnitAddress2
        '
        Me.chkDLCUnitAddress2.AutoCheck = False
        Me.chkDLCUnitAddress2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitAddress2.Location = New System.Drawing.Point(17, 26)
        Me.chkDLCUnitAddress2.Name = "chkDLCUnitAddress2"
        Me.chkDLCUnitAddress2.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitAddress2.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitAddress2.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCUnitAddress2.Properties.AutoHeight = False
        Me.chkDLCUnitAddress2.Properties.Caption = "Address 2"
        Me.chkDLCUnitAddress2.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitAddress2.Size = New System.Drawing.Size(74, 19)
        Me.chkDLCUnitAddress2.TabIndex = 3
        Me.chkDLCUnitAddress2.Tag = "unitaddress2"
        Me.chkDLCUnitAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitAddress2.UseVisualStyleBackColor = False
        '
        'chkDLCUnitAddress1
        '
        Me.chkDLCUnitAddress1.AutoCheck = False
        Me.chkDLCUnitAddress1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitAddress1.Location = New System.Drawing.Point(17, 3)
        Me.chkDLCUnitAddress1.Name = "chkDLCUnitAddress1"
        Me.chkDLCUnitAddress1.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitAddress1.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitAddress1.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCUnitAddress1.Properties.AutoHeight = False
        Me.chkDLCUnitAddress1.Properties.Caption = "Address 1"
        Me.chkDLCUnitAddress1.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitAddress1.Size = New System.Drawing.Size(74, 19)
        Me.chkDLCUnitAddress1.TabIndex = 2
        Me.chkDLCUnitAddress1.Tag = "unitaddress1"
        Me.chkDLCUnitAddress1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitAddress1.UseVisualStyleBackColor = False
        '
        'chkDLCUnitAddress
        '
        Me.chkDLCUnitAddress.AutoCheck = False
        Me.chkDLCUnitAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitAddress.Location = New System.Drawing.Point(18, 123)
        Me.chkDLCUnitAddress.Name = "chkDLCUnitAddress"
        Me.chkDLCUnitAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCUnitAddress.Properties.AutoHeight = False
        Me.chkDLCUnitAddress.Properties.Caption = "Show Unit Address"
        Me.chkDLCUnitAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitAddress.Size = New System.Drawing.Size(116, 19)
        Me.chkDLCUnitAddress.TabIndex = 0
        Me.chkDLCUnitAddress.Tag = "unitaddress"
        Me.chkDLCUnitAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCUnitAddress.UseVisualStyleBackColor = False
        '
        'chkDLCDesc3
        '
        Me.chkDLCDesc3.AutoCheck = False
        Me.chkDLCDesc3.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc3.Location = New System.Drawing.Point(429, 411)
        Me.chkDLCDesc3.Name = "chkDLCDesc3"
        Me.chkDLCDesc3.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!)
        Me.chkDLCDesc3.Properties.Appearance.Options.UseFont = True
        Me.chkDLCDesc3.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCDesc3.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc3.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDLCDesc3.Properties.AutoHeight = False
        Me.chkDLCDesc3.Properties.Caption = "DESC"
        Me.chkDLCDesc3.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc3.Size = New System.Drawing.Size(42, 19)
    End Sub

End Class
