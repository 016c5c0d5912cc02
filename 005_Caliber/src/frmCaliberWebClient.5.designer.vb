Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.chkDLCPrimaryOccupant.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCPrimaryOccupant.Location = New System.Drawing.Point(17, 49)
        Me.chkDLCPrimaryOccupant.Name = "chkDLCPrimaryOccupant"
        Me.chkDLCPrimaryOccupant.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCPrimaryOccupant.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCPrimaryOccupant.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCAllOtherOwners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCPrimaryOwner.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCEmail.Location = New System.Drawing.Point(20, 346)
        Me.chkDLCEmail.Name = "chkDLCEmail"
        Me.chkDLCEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCEmail.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCPhone.Location = New System.Drawing.Point(20, 323)
        Me.chkDLCPhone.Name = "chkDLCPhone"
        Me.chkDLCPhone.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCPhone.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCPhone.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.Panel9.Location = New System.Drawing.Point(106, 26)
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
        Me.chkDLCName.Location = New System.Drawing.Point(18, 28)
        Me.chkDLCName.Name = "chkDLCName"
        Me.chkDLCName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.pnlDLCMailingAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingOneLine)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingCountry)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingZipCode)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingState)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingCity)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingUnitNumber)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingAddress2)
        Me.pnlDLCMailingAddress.Controls.Add(Me.chkDLCMailingAddress1)
        Me.pnlDLCMailingAddress.Location = New System.Drawing.Point(20, 243)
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
        Me.chkDLCMailingOneLine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCMailingCountry.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCMailingZipCode.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCMailingState.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCMailingCity.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCMailingCity.Properties.AutoHeight = False
        Me.chkDLCMailingCity.Properties.Caption = "City"
        Me.chkDLCMailingCity.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingCity.Size = New System.Drawing.Size(45, 19)
        Me.chkDLCMailingCity.TabIndex = 6
        Me.chkDLCMailingCity.Tag = "mailingcity"
        Me.chkDLCMailingCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingCity.UseVisualStyleBackColor = False
        '
        'chkDLCMailingUnitNumber
        '
        Me.chkDLCMailingUnitNumber.AutoCheck = False
        Me.chkDLCMailingUnitNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCMailingUnitNumber.Location = New System.Drawing.Point(113, 3)
        Me.chkDLCMailingUnitNumber.Name = "chkDLCMailingUnitNumber"
        Me.chkDLCMailingUnitNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingUnitNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingUnitNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCMailingAddress2.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCMailingAddress1.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCMailingAddress.Location = New System.Drawing.Point(18, 223)
        Me.chkDLCMailingAddress.Name = "chkDLCMailingAddress"
        Me.chkDLCMailingAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCMailingAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCMailingAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.pnlDLCUnitAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitOneLine)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitCountry)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitZipCode)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitState)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitCity)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitLotNumber)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitUnitNumber)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitAddress2)
        Me.pnlDLCUnitAddress.Controls.Add(Me.chkDLCUnitAddress1)
        Me.pnlDLCUnitAddress.Location = New System.Drawing.Point(20, 145)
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
        Me.chkDLCUnitOneLine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCUnitCountry.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCUnitZipCode.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCUnitState.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCUnitCity.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCUnitLotNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCUnitUnitNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCUnitAddress2.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCUnitAddress1.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCUnitAddress.Location = New System.Drawing.Point(18, 125)
        Me.chkDLCUnitAddress.Name = "chkDLCUnitAddress"
        Me.chkDLCUnitAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCUnitAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCUnitAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCDesc3.Location = New System.Drawing.Point(429, 419)
        Me.chkDLCDesc3.Name = "chkDLCDesc3"
        Me.chkDLCDesc3.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!)
        Me.chkDLCDesc3.Properties.Appearance.Options.UseFont = True
        Me.chkDLCDesc3.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCDesc3.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc3.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCDesc3.Properties.AutoHeight = False
        Me.chkDLCDesc3.Properties.Caption = "DESC"
        Me.chkDLCDesc3.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc3.Size = New System.Drawing.Size(42, 19)
        Me.chkDLCDesc3.TabIndex = 46
        Me.chkDLCDesc3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc3.UseVisualStyleBackColor = False
        Me.chkDLCDesc3.Visible = False
        '
        'chkDLCDesc2
        '
        Me.chkDLCDesc2.AutoCheck = False
        Me.chkDLCDesc2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc2.Location = New System.Drawing.Point(429, 376)
        Me.chkDLCDesc2.Name = "chkDLCDesc2"
        Me.chkDLCDesc2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!)
        Me.chkDLCDesc2.Properties.Appearance.Options.UseFont = True
        Me.chkDLCDesc2.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCDesc2.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc2.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCDesc2.Properties.AutoHeight = False
        Me.chkDLCDesc2.Properties.Caption = "DESC"
        Me.chkDLCDesc2.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc2.Size = New System.Drawing.Size(42, 19)
        Me.chkDLCDesc2.TabIndex = 45
        Me.chkDLCDesc2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc2.UseVisualStyleBackColor = False
        Me.chkDLCDesc2.Visible = False
        '
        'chkDLCDesc1
        '
        Me.chkDLCDesc1.AutoCheck = False
        Me.chkDLCDesc1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc1.Location = New System.Drawing.Point(429, 333)
        Me.chkDLCDesc1.Name = "chkDLCDesc1"
        Me.chkDLCDesc1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!)
        Me.chkDLCDesc1.Properties.Appearance.Options.UseFont = True
        Me.chkDLCDesc1.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCDesc1.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc1.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCDesc1.Properties.AutoHeight = False
        Me.chkDLCDesc1.Properties.Caption = "DESC"
        Me.chkDLCDesc1.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCDesc1.Size = New System.Drawing.Size(42, 19)
        Me.chkDLCDesc1.TabIndex = 44
        Me.chkDLCDesc1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCDesc1.UseVisualStyleBackColor = False
        '
        'chkDLCOwnersCanView
        '
        Me.chkDLCOwnersCanView.AutoCheck = False
        Me.chkDLCOwnersCanView.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCOwnersCanView.Location = New System.Drawing.Point(18, 8)
        Me.chkDLCOwnersCanView.Name = "chkDLCOwnersCanView"
        Me.chkDLCOwnersCanView.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCOwnersCanView.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCOwnersCanView.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCOwnersCanView.Properties.AutoHeight = False
        Me.chkDLCOwnersCanView.Properties.Caption = "Owners can view this OWNER/CONTACT directory in Owner area"
        Me.chkDLCOwnersCanView.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCOwnersCanView.Size = New System.Drawing.Size(410, 15)
        Me.chkDLCOwnersCanView.TabIndex = 48
        Me.chkDLCOwnersCanView.Tag = ""
        Me.chkDLCOwnersCanView.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCOwnersCanView.UseVisualStyleBackColor = False
        '
        'chkDLC
        '
        Me.chkDLC.AutoCheck = False
        Me.chkDLC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLC.Location = New System.Drawing.Point(3, 3)
        Me.chkDLC.Name = "chkDLC"
        Me.chkDLC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLC.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLC.Properties.AutoHeight = False
        Me.chkDLC.Properties.Caption = "Contacts (displays OWNER/CONTACT directory in Board area)"
        Me.chkDLC.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLC.Size = New System.Drawing.Size(358, 19)
        Me.chkDLC.TabIndex = 1
        Me.chkDLC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLC.UseVisualStyleBackColor = False
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Nothing
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 535)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(956, 0)
        Me.barDockControlRight.Manager = Nothing
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 535)
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Nothing
        Me.barDockControlTop.Size = New System.Drawing.Size(956, 0)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 6)
        '
        'tpSecurity.Appearance.PageClient
        '
        Me.tpSecurity.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
    End Sub

End Class
