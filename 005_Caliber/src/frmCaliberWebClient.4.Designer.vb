Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the built-in .NET code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebClient))
        Me.cboCCOrderBy1.AutoCompleteCustomSource = resources.GetObject("cboCCOrderBy1.AutoCompleteCustomSource")
        Me.cboCCOrderBy1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCCOrderBy1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCCOrderBy1.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCCOrderBy1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCCOrderBy1.DropDownWidth = 0
        Me.cboCCOrderBy1.DroppedDown = False
        Me.cboCCOrderBy1.FormattingEnabled = False
        Me.cboCCOrderBy1.Location = New System.Drawing.Point(207, 349)
        Me.cboCCOrderBy1.MaxDropDownItems = 7
        Me.cboCCOrderBy1.Name = "cboCCOrderBy1"
        Me.cboCCOrderBy1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCCOrderBy1.Size = New System.Drawing.Size(130, 20)
        Me.cboCCOrderBy1.Sorted = False
        Me.cboCCOrderBy1.TabIndex = 35
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(204, 333)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 13)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Order by:"
        '
        'pCCDown
        '
        Me.pCCDown.Enabled = False
        Me.pCCDown.Image = CType(resources.GetObject("pCCDown.Image"), System.Drawing.Image)
        Me.pCCDown.Location = New System.Drawing.Point(164, 362)
        Me.pCCDown.Name = "pCCDown"
        Me.pCCDown.Size = New System.Drawing.Size(16, 16)
        Me.pCCDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pCCDown.TabIndex = 26
        Me.pCCDown.TabStop = False
        '
        'pCCUp
        '
        Me.pCCUp.Enabled = False
        Me.pCCUp.Image = CType(resources.GetObject("pCCUp.Image"), System.Drawing.Image)
        Me.pCCUp.Location = New System.Drawing.Point(164, 346)
        Me.pCCUp.Name = "pCCUp"
        Me.pCCUp.Size = New System.Drawing.Size(16, 16)
        Me.pCCUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pCCUp.TabIndex = 4
        Me.pCCUp.TabStop = False
        '
        'chkDLCCDateRange
        '
        Me.chkDLCCDateRange.AutoCheck = False
        Me.chkDLCCDateRange.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCDateRange.Location = New System.Drawing.Point(141, 205)
        Me.chkDLCCDateRange.Name = "chkDLCCDateRange"
        Me.chkDLCCDateRange.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCDateRange.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCDateRange.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCDateRange.Properties.AutoHeight = False
        Me.chkDLCCDateRange.Properties.Caption = "Show as date range"
        Me.chkDLCCDateRange.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCDateRange.Size = New System.Drawing.Size(122, 19)
        Me.chkDLCCDateRange.TabIndex = 25
        Me.chkDLCCDateRange.Tag = "term"
        Me.chkDLCCDateRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCDateRange.UseVisualStyleBackColor = False
        Me.chkDLCCDateRange.Visible = False
        '
        'chkDLCCEnd
        '
        Me.chkDLCCEnd.AutoCheck = False
        Me.chkDLCCEnd.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCEnd.Location = New System.Drawing.Point(17, 216)
        Me.chkDLCCEnd.Name = "chkDLCCEnd"
        Me.chkDLCCEnd.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCEnd.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCEnd.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCEnd.Properties.AutoHeight = False
        Me.chkDLCCEnd.Properties.Caption = "Show End Date"
        Me.chkDLCCEnd.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCEnd.Size = New System.Drawing.Size(99, 19)
        Me.chkDLCCEnd.TabIndex = 24
        Me.chkDLCCEnd.Tag = "enddate"
        Me.chkDLCCEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCEnd.UseVisualStyleBackColor = False
        '
        'chkDLCCStart
        '
        Me.chkDLCCStart.AutoCheck = False
        Me.chkDLCCStart.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCStart.Location = New System.Drawing.Point(17, 193)
        Me.chkDLCCStart.Name = "chkDLCCStart"
        Me.chkDLCCStart.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCStart.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCStart.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCStart.Properties.AutoHeight = False
        Me.chkDLCCStart.Properties.Caption = "Show Start Date"
        Me.chkDLCCStart.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCStart.Size = New System.Drawing.Size(105, 19)
        Me.chkDLCCStart.TabIndex = 23
        Me.chkDLCCStart.Tag = "startdate"
        Me.chkDLCCStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCStart.UseVisualStyleBackColor = False
        '
        'lstDLCCOrder
        '
        Me.lstDLCCOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstDLCCOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstDLCCOrder.FormattingEnabled = False
        Me.lstDLCCOrder.Location = New System.Drawing.Point(40, 347)
        Me.lstDLCCOrder.Name = "lstDLCCOrder"
        Me.lstDLCCOrder.Size = New System.Drawing.Size(120, 108)
        Me.lstDLCCOrder.Sorted = False
        Me.lstDLCCOrder.TabIndex = 22
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(37, 333)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Column Order:"
        '
        'chkDLCCPhoto
        '
        Me.chkDLCCPhoto.AutoCheck = False
        Me.chkDLCCPhoto.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCPhoto.Location = New System.Drawing.Point(17, 285)
        Me.chkDLCCPhoto.Name = "chkDLCCPhoto"
        Me.chkDLCCPhoto.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCPhoto.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCPhoto.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCPhoto.Properties.AutoHeight = False
        Me.chkDLCCPhoto.Properties.Caption = "Show Photo"
        Me.chkDLCCPhoto.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCPhoto.Size = New System.Drawing.Size(83, 19)
        Me.chkDLCCPhoto.TabIndex = 20
        Me.chkDLCCPhoto.Tag = "photo"
        Me.chkDLCCPhoto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCPhoto.UseVisualStyleBackColor = False
        '
        'chkDLCCEmail
        '
        Me.chkDLCCEmail.AutoCheck = False
        Me.chkDLCCEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCEmail.Location = New System.Drawing.Point(17, 262)
        Me.chkDLCCEmail.Name = "chkDLCCEmail"
        Me.chkDLCCEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCEmail.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCEmail.Properties.AutoHeight = False
        Me.chkDLCCEmail.Properties.Caption = "Show Email Address"
        Me.chkDLCCEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCEmail.Size = New System.Drawing.Size(121, 19)
        Me.chkDLCCEmail.TabIndex = 19
        Me.chkDLCCEmail.Tag = "email"
        Me.chkDLCCEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCEmail.UseVisualStyleBackColor = False
        '
        'chkDLCCPhone
        '
        Me.chkDLCCPhone.AutoCheck = False
        Me.chkDLCCPhone.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCPhone.Location = New System.Drawing.Point(17, 239)
        Me.chkDLCCPhone.Name = "chkDLCCPhone"
        Me.chkDLCCPhone.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCPhone.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCPhone.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCPhone.Properties.AutoHeight = False
        Me.chkDLCCPhone.Properties.Caption = "Show Phone Number"
        Me.chkDLCCPhone.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCPhone.Size = New System.Drawing.Size(125, 19)
        Me.chkDLCCPhone.TabIndex = 17
        Me.chkDLCCPhone.Tag = "phone"
        Me.chkDLCCPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCPhone.UseVisualStyleBackColor = False
        '
        'chkDLCCName
        '
        Me.chkDLCCName.AutoCheck = False
        Me.chkDLCCName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCName.Location = New System.Drawing.Point(17, 50)
        Me.chkDLCCName.Name = "chkDLCCName"
        Me.chkDLCCName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCName.Properties.AutoHeight = False
        Me.chkDLCCName.Properties.Caption = "Show Name"
        Me.chkDLCCName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCName.Size = New System.Drawing.Size(82, 19)
        Me.chkDLCCName.TabIndex = 15
        Me.chkDLCCName.Tag = "name"
        Me.chkDLCCName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCName.UseVisualStyleBackColor = False
        '
        'chkDLCCTitle
        '
        Me.chkDLCCTitle.AutoCheck = False
        Me.chkDLCCTitle.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCTitle.Location = New System.Drawing.Point(17, 170)
        Me.chkDLCCTitle.Name = "chkDLCCTitle"
        Me.chkDLCCTitle.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCTitle.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCTitle.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCTitle.Properties.AutoHeight = False
        Me.chkDLCCTitle.Properties.Caption = "Show Title"
        Me.chkDLCCTitle.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCTitle.Size = New System.Drawing.Size(75, 19)
        Me.chkDLCCTitle.TabIndex = 13
        Me.chkDLCCTitle.Tag = "title"
        Me.chkDLCCTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCTitle.UseVisualStyleBackColor = False
        '
        'pnlDLCCAddress
        '
        Me.pnlDLCCAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDLCCAddress.Controls.Add(Me.chkDLCCOneLine)
        Me.pnlDLCCAddress.Controls.Add(Me.chkDLCCCountry)
        Me.pnlDLCCAddress.Controls.Add(Me.chkDLCCZipCode)
        Me.pnlDLCCAddress.Controls.Add(Me.chkDLCCState)
        Me.pnlDLCCAddress.Controls.Add(Me.chkDLCCCity)
        Me.pnlDLCCAddress.Controls.Add(Me.chkDLCCLotNumber)
        Me.pnlDLCCAddress.Controls.Add(Me.chkDLCCUnitNumber)
        Me.pnlDLCCAddress.Controls.Add(Me.chkDLCCAddress2)
        Me.pnlDLCCAddress.Controls.Add(Me.chkDLCCAddress1)
        Me.pnlDLCCAddress.Location = New System.Drawing.Point(19, 95)
        Me.pnlDLCCAddress.Name = "pnlDLCCAddress"
        Me.pnlDLCCAddress.Size = New System.Drawing.Size(329, 69)
        Me.pnlDLCCAddress.TabIndex = 12
        '
        'chkDLCCOneLine
        '
        Me.chkDLCCOneLine.AutoCheck = False
        Me.chkDLCCOneLine.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCOneLine.Location = New System.Drawing.Point(17, 47)
        Me.chkDLCCOneLine.Name = "chkDLCCOneLine"
        Me.chkDLCCOneLine.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCOneLine.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCOneLine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCOneLine.Properties.AutoHeight = False
        Me.chkDLCCOneLine.Properties.Caption = "Show address in one column"
        Me.chkDLCCOneLine.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCOneLine.Size = New System.Drawing.Size(161, 19)
        Me.chkDLCCOneLine.TabIndex = 10
        Me.chkDLCCOneLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCOneLine.UseVisualStyleBackColor = False
        '
        'chkDLCCCountry
        '
        Me.chkDLCCCountry.AutoCheck = False
        Me.chkDLCCCountry.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCCountry.Location = New System.Drawing.Point(254, 26)
        Me.chkDLCCCountry.Name = "chkDLCCCountry"
        Me.chkDLCCCountry.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCCountry.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCCountry.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCCountry.Properties.AutoHeight = False
        Me.chkDLCCCountry.Properties.Caption = "Country"
        Me.chkDLCCCountry.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCCountry.Size = New System.Drawing.Size(65, 19)
        Me.chkDLCCCountry.TabIndex = 9
        Me.chkDLCCCountry.Tag = "country"
        Me.chkDLCCCountry.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCCountry.UseVisualStyleBackColor = False
        '
        'chkDLCCZipCode
        '
        Me.chkDLCCZipCode.AutoCheck = False
        Me.chkDLCCZipCode.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCZipCode.Location = New System.Drawing.Point(254, 3)
        Me.chkDLCCZipCode.Name = "chkDLCCZipCode"
        Me.chkDLCCZipCode.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCZipCode.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCZipCode.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCZipCode.Properties.AutoHeight = False
        Me.chkDLCCZipCode.Properties.Caption = "Zip Code"
        Me.chkDLCCZipCode.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCZipCode.Size = New System.Drawing.Size(68, 19)
        Me.chkDLCCZipCode.TabIndex = 8
        Me.chkDLCCZipCode.Tag = "zipcode"
        Me.chkDLCCZipCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCZipCode.UseVisualStyleBackColor = False
        '
        'chkDLCCState
        '
        Me.chkDLCCState.AutoCheck = False
        Me.chkDLCCState.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCState.Location = New System.Drawing.Point(191, 26)
        Me.chkDLCCState.Name = "chkDLCCState"
        Me.chkDLCCState.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCState.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCState.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCState.Properties.AutoHeight = False
        Me.chkDLCCState.Properties.Caption = "State"
        Me.chkDLCCState.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCState.Size = New System.Drawing.Size(52, 19)
        Me.chkDLCCState.TabIndex = 7
        Me.chkDLCCState.Tag = "state"
        Me.chkDLCCState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCState.UseVisualStyleBackColor = False
        '
        'chkDLCCCity
        '
        Me.chkDLCCCity.AutoCheck = False
        Me.chkDLCCCity.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCCity.Location = New System.Drawing.Point(191, 3)
        Me.chkDLCCCity.Name = "chkDLCCCity"
        Me.chkDLCCCity.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCCity.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCCity.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCCity.Properties.AutoHeight = False
        Me.chkDLCCCity.Properties.Caption = "City"
        Me.chkDLCCCity.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCCity.Size = New System.Drawing.Size(45, 19)
        Me.chkDLCCCity.TabIndex = 6
        Me.chkDLCCCity.Tag = "city"
        Me.chkDLCCCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCCity.UseVisualStyleBackColor = False
        '
        'chkDLCCLotNumber
        '
        Me.chkDLCCLotNumber.AutoCheck = False
        Me.chkDLCCLotNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCLotNumber.Enabled = False
        Me.chkDLCCLotNumber.Location = New System.Drawing.Point(97, 24)
        Me.chkDLCCLotNumber.Name = "chkDLCCLotNumber"
        Me.chkDLCCLotNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCLotNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCLotNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCLotNumber.Properties.AutoHeight = False
        Me.chkDLCCLotNumber.Properties.Caption = "Lot Number"
        Me.chkDLCCLotNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCLotNumber.Size = New System.Drawing.Size(81, 19)
        Me.chkDLCCLotNumber.TabIndex = 5
        Me.chkDLCCLotNumber.Tag = "lotnumber"
        Me.chkDLCCLotNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCLotNumber.UseVisualStyleBackColor = False
        '
        'chkDLCCUnitNumber
        '
        Me.chkDLCCUnitNumber.AutoCheck = False
        Me.chkDLCCUnitNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCUnitNumber.Location = New System.Drawing.Point(97, 3)
        Me.chkDLCCUnitNumber.Name = "chkDLCCUnitNumber"
        Me.chkDLCCUnitNumber.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCUnitNumber.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCUnitNumber.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCUnitNumber.Properties.AutoHeight = False
        Me.chkDLCCUnitNumber.Properties.Caption = "Unit Number"
        Me.chkDLCCUnitNumber.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCUnitNumber.Size = New System.Drawing.Size(85, 19)
        Me.chkDLCCUnitNumber.TabIndex = 4
        Me.chkDLCCUnitNumber.Tag = "unitnumber"
        Me.chkDLCCUnitNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCUnitNumber.UseVisualStyleBackColor = False
        '
        'chkDLCCAddress2
        '
        Me.chkDLCCAddress2.AutoCheck = False
        Me.chkDLCCAddress2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCAddress2.Location = New System.Drawing.Point(17, 26)
        Me.chkDLCCAddress2.Name = "chkDLCCAddress2"
        Me.chkDLCCAddress2.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCAddress2.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCAddress2.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCAddress2.Properties.AutoHeight = False
        Me.chkDLCCAddress2.Properties.Caption = "Address 2"
        Me.chkDLCCAddress2.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCAddress2.Size = New System.Drawing.Size(74, 19)
        Me.chkDLCCAddress2.TabIndex = 3
        Me.chkDLCCAddress2.Tag = "address2"
        Me.chkDLCCAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCAddress2.UseVisualStyleBackColor = False
        '
        'chkDLCCAddress1
        '
        Me.chkDLCCAddress1.AutoCheck = False
        Me.chkDLCCAddress1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCAddress1.Location = New System.Drawing.Point(17, 3)
        Me.chkDLCCAddress1.Name = "chkDLCCAddress1"
        Me.chkDLCCAddress1.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCAddress1.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCAddress1.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCAddress1.Properties.AutoHeight = False
        Me.chkDLCCAddress1.Properties.Caption = "Address 1"
        Me.chkDLCCAddress1.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCAddress1.Size = New System.Drawing.Size(74, 19)
        Me.chkDLCCAddress1.TabIndex = 2
        Me.chkDLCCAddress1.Tag = "address1"
        Me.chkDLCCAddress1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCAddress1.UseVisualStyleBackColor = False
        '
        'chkDLCCAddress
        '
        Me.chkDLCCAddress.AutoCheck = False
        Me.chkDLCCAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCAddress.Location = New System.Drawing.Point(17, 75)
        Me.chkDLCCAddress.Name = "chkDLCCAddress"
        Me.chkDLCCAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCAddress.Properties.AutoHeight = False
        Me.chkDLCCAddress.Properties.Caption = "Show Address"
        Me.chkDLCCAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCAddress.Size = New System.Drawing.Size(94, 19)
        Me.chkDLCCAddress.TabIndex = 11
        Me.chkDLCCAddress.Tag = "address"
        Me.chkDLCCAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCAddress.UseVisualStyleBackColor = False
        '
        'chkDLCCDesc3
        '
        Me.chkDLCCDesc3.AutoCheck = False
        Me.chkDLCCDesc3.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCDesc3.Location = New System.Drawing.Point(300, 418)
        Me.chkDLCCDesc3.Name = "chkDLCCDesc3"
        Me.chkDLCCDesc3.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!)
        Me.chkDLCCDesc3.Properties.Appearance.Options.UseFont = True
        Me.chkDLCCDesc3.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCDesc3.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCDesc3.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCDesc3.Properties.AutoHeight = False
        Me.chkDLCCDesc3.Properties.Caption = "DESC"
        Me.chkDLCCDesc3.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCDesc3.Size = New System.Drawing.Size(42, 19)
        Me.chkDLCCDesc3.TabIndex = 43
        Me.chkDLCCDesc3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCDesc3.UseVisualStyleBackColor = False
        Me.chkDLCCDesc3.Visible = False
        '
        'chkDLCCDesc2
        '
        Me.chkDLCCDesc2.AutoCheck = False
        Me.chkDLCCDesc2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCDesc2.Location = New System.Drawing.Point(300, 375)
        Me.chkDLCCDesc2.Name = "chkDLCCDesc2"
        Me.chkDLCCDesc2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!)
        Me.chkDLCCDesc2.Properties.Appearance.Options.UseFont = True
        Me.chkDLCCDesc2.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCDesc2.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCDesc2.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCDesc2.Properties.AutoHeight = False
        Me.chkDLCCDesc2.Properties.Caption = "DESC"
        Me.chkDLCCDesc2.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCDesc2.Size = New System.Drawing.Size(42, 19)
        Me.chkDLCCDesc2.TabIndex = 42
        Me.chkDLCCDesc2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCDesc2.UseVisualStyleBackColor = False
        Me.chkDLCCDesc2.Visible = False
        '
        'chkDLCCDesc1
        '
        Me.chkDLCCDesc1.AutoCheck = False
        Me.chkDLCCDesc1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCDesc1.Location = New System.Drawing.Point(300, 332)
        Me.chkDLCCDesc1.Name = "chkDLCCDesc1"
        Me.chkDLCCDesc1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 6.0!)
        Me.chkDLCCDesc1.Properties.Appearance.Options.UseFont = True
        Me.chkDLCCDesc1.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCCDesc1.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCDesc1.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCCDesc1.Properties.AutoHeight = False
        Me.chkDLCCDesc1.Properties.Caption = "DESC"
        Me.chkDLCCDesc1.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCCDesc1.Size = New System.Drawing.Size(42, 19)
        Me.chkDLCCDesc1.TabIndex = 34
        Me.chkDLCCDesc1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCCDesc1.UseVisualStyleBackColor = False
        '
        'chkDLCC
        '
        Me.chkDLCC.AutoCheck = False
        Me.chkDLCC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCC.Location = New System.Drawing.Point(3, 3)
        Me.chkDLCC.Name = "chkDLCC"
        Me.chkDLCC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCC.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkDLCC.Properties.AutoHeight = False
        Me.chkDLCC.Properties.Caption = "Client Contacts (displays CLIENT CONTACT directories in Board area)"
        Me.chkDLCC.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCC.Size = New System.Drawing.Size(360, 19)
        Me.chkDLCC.TabIndex = 0
        Me.chkDLCC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDLCC.UseVisualStyleBackColor = False
        '
        'pnlDLC
        '
        Me.pnlDLC.Controls.Add(Me.cboCOrderBy3)
        Me.pnlDLC.Controls.Add(Me.lblCOrderBy3)
        Me.pnlDLC.Controls.Add(Me.cboCOrderBy2)
        Me.pnlDLC.Controls.Add(Me.lblCOrderBy2)
        Me.pnlDLC.Controls.Add(Me.cboCOrderBy1)
        Me.pnlDLC.Controls.Add(Me.Label2)
        Me.pnlDLC.Controls.Add(Me.pCDown)
        Me.pnlDLC.Controls.Add(Me.Label4)
        Me.pnlDLC.Controls.Add(Me.pCUp)
        Me.pnlDLC.Controls.Add(Me.lstDLCOrder)
        Me.pnlDLC.Controls.Add(Me.pnlDLCPeople)
        Me.pnlDLC.Controls.Add(Me.chkDLCEmail)
        Me.pnlDLC.Controls.Add(Me.chkDLCPhone)
        Me.pnlDLC.Controls.Add(Me.Panel9)
        Me.pnlDLC.Controls.Add(Me.chkDLCName)
        Me.pnlDLC.Controls.Add(Me.pnlDLCMailingAddress)
        Me.pnlDLC.Controls.Add(Me.chkDLCMailingAddress)
        Me.pnlDLC.Controls.Add(Me.pnlDLCUnitAddress)
        Me.pnlDLC.Controls.Add(Me.chkDLCUnitAddress)
        Me.pnlDLC.Controls.Add(Me.chkDLCDesc3)
        Me.pnlDLC.Controls.Add(Me.chkDLCDesc2)
        Me.pnlDLC.Controls.Add(Me.chkDLCDesc1)
        Me.pnlDLC.Controls.Add(Me.chkDLCOwnersCanView)
        Me.pnlDLC.Location = New System.Drawing.Point(3, 21)
        Me.pnlDLC.Name = "pnlDLC"
        Me.pnlDLC.Size = New System.Drawing.Size(479, 480)
        Me.pnlDLC.TabIndex = 3
        '
        'cboCOrderBy3
        '
        Me.cboCOrderBy3.AutoCompleteCustomSource = resources.GetObject("cboCOrderBy3.AutoCompleteCustomSource")
        Me.cboCOrderBy3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCOrderBy3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCOrderBy3.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCOrderBy3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOrderBy3.DropDownWidth = 0
        Me.cboCOrderBy3.DroppedDown = False
        Me.cboCOrderBy3.FormattingEnabled = False
        Me.cboCOrderBy3.Location = New System.Drawing.Point(335, 440)
        Me.cboCOrderBy3.MaxDropDownItems = 7
        Me.cboCOrderBy3.Name = "cboCOrderBy3"
        Me.cboCOrderBy3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCOrderBy3.Size = New System.Drawing.Size(130, 20)
        Me.cboCOrderBy3.Sorted = False
        Me.cboCOrderBy3.TabIndex = 33
        Me.cboCOrderBy3.Visible = False
        '
        'lblCOrderBy3
        '
        Me.lblCOrderBy3.AutoSize = True
        Me.lblCOrderBy3.Location = New System.Drawing.Point(332, 424)
        Me.lblCOrderBy3.Name = "lblCOrderBy3"
        Me.lblCOrderBy3.Size = New System.Drawing.Size(48, 13)
        Me.lblCOrderBy3.TabIndex = 32
        Me.lblCOrderBy3.Text = "then by:"
        Me.lblCOrderBy3.Visible = False
        '
        'cboCOrderBy2
        '
        Me.cboCOrderBy2.AutoCompleteCustomSource = resources.GetObject("cboCOrderBy2.AutoCompleteCustomSource")
        Me.cboCOrderBy2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCOrderBy2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCOrderBy2.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCOrderBy2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOrderBy2.DropDownWidth = 0
        Me.cboCOrderBy2.DroppedDown = False
        Me.cboCOrderBy2.FormattingEnabled = False
        Me.cboCOrderBy2.Location = New System.Drawing.Point(335, 397)
        Me.cboCOrderBy2.MaxDropDownItems = 7
        Me.cboCOrderBy2.Name = "cboCOrderBy2"
        Me.cboCOrderBy2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCOrderBy2.Size = New System.Drawing.Size(130, 20)
        Me.cboCOrderBy2.Sorted = False
        Me.cboCOrderBy2.TabIndex = 31
        Me.cboCOrderBy2.Visible = False
        '
        'lblCOrderBy2
        '
        Me.lblCOrderBy2.AutoSize = True
        Me.lblCOrderBy2.Location = New System.Drawing.Point(332, 381)
        Me.lblCOrderBy2.Name = "lblCOrderBy2"
        Me.lblCOrderBy2.Size = New System.Drawing.Size(48, 13)
        Me.lblCOrderBy2.TabIndex = 30
        Me.lblCOrderBy2.Text = "then by:"
        Me.lblCOrderBy2.Visible = False
        '
        'cboCOrderBy1
        '
        Me.cboCOrderBy1.AutoCompleteCustomSource = resources.GetObject("cboCOrderBy1.AutoCompleteCustomSource")
        Me.cboCOrderBy1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCOrderBy1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCOrderBy1.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCOrderBy1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOrderBy1.DropDownWidth = 0
        Me.cboCOrderBy1.DroppedDown = False
        Me.cboCOrderBy1.FormattingEnabled = False
        Me.cboCOrderBy1.Location = New System.Drawing.Point(335, 354)
        Me.cboCOrderBy1.MaxDropDownItems = 7
        Me.cboCOrderBy1.Name = "cboCOrderBy1"
        Me.cboCOrderBy1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCOrderBy1.Size = New System.Drawing.Size(130, 20)
        Me.cboCOrderBy1.Sorted = False
        Me.cboCOrderBy1.TabIndex = 29
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(332, 338)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Order by:"
        '
        'pCDown
        '
        Me.pCDown.Image = CType(resources.GetObject("pCDown.Image"), System.Drawing.Image)
        Me.pCDown.Location = New System.Drawing.Point(290, 367)
        Me.pCDown.Name = "pCDown"
        Me.pCDown.Size = New System.Drawing.Size(16, 16)
        Me.pCDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pCDown.TabIndex = 28
        Me.pCDown.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(163, 338)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Column Order:"
        '
        'pCUp
        '
        Me.pCUp.Image = CType(resources.GetObject("pCUp.Image"), System.Drawing.Image)
        Me.pCUp.Location = New System.Drawing.Point(290, 351)
        Me.pCUp.Name = "pCUp"
        Me.pCUp.Size = New System.Drawing.Size(16, 16)
        Me.pCUp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pCUp.TabIndex = 27
        Me.pCUp.TabStop = False
        '
        'lstDLCOrder
        '
        Me.lstDLCOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstDLCOrder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstDLCOrder.FormattingEnabled = False
        Me.lstDLCOrder.Location = New System.Drawing.Point(166, 352)
        Me.lstDLCOrder.Name = "lstDLCOrder"
        Me.lstDLCOrder.Size = New System.Drawing.Size(120, 108)
        Me.lstDLCOrder.Sorted = False
        Me.lstDLCOrder.TabIndex = 10
        '
        'pnlDLCPeople
        '
        Me.pnlDLCPeople.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDLCPeople.Controls.Add(Me.chkDLCSplitSpouse)
        Me.pnlDLCPeople.Controls.Add(Me.chkDLCThirdParties)
        Me.pnlDLCPeople.Controls.Add(Me.chkDLCAllOtherOccupants)
        Me.pnlDLCPeople.Controls.Add(Me.chkDLCPrimaryOccupant)
        Me.pnlDLCPeople.Controls.Add(Me.chkDLCAllOtherOwners)
        Me.pnlDLCPeople.Controls.Add(Me.chkDLCPrimaryOwner)
        Me.pnlDLCPeople.Location = New System.Drawing.Point(20, 48)
        Me.pnlDLCPeople.Name = "pnlDLCPeople"
        Me.pnlDLCPeople.Size = New System.Drawing.Size(421, 71)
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
        Me.chkDLCSplitSpouse.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCThirdParties.Location = New System.Drawing.Point(146, 26)
        Me.chkDLCThirdParties.Name = "chkDLCThirdParties"
        Me.chkDLCThirdParties.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDLCThirdParties.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDLCThirdParties.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
        Me.chkDLCAllOtherOccupants.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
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
    End Sub

End Class
