Partial Class frmRentalApplication
    Inherits DevExpress.XtraEditors.XtraForm


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(frmRentalApplication))
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.tsPetsContainer.Location = New System.Drawing.Point(0, 491)
        Me.tsPetsContainer.Name = "tsPetsContainer"
        Me.tsPetsContainer.Size = New System.Drawing.Size(782, 30)
        Me.tsPetsContainer.Text = "StandaloneBarDockControl1"
        '
        'dgPets
        '
        Me.dgPets.AllowUserToAddRows = False
        Me.dgPets.AllowUserToDeleteRows = False
        Me.dgPets.AllowUserToResizeRows = False
        Me.dgPets.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgPets.BackgroundColor = System.Drawing.Color.White
        Me.dgPets.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgPets.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPets.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgPets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgPets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPetType, Me.colPetName, Me.colBreed, Me.colPetSize, Me.colPetLicense, Me.colPetPhoto, Me.colPetNotes})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPets.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgPets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPets.EnableHeadersVisualStyles = False
        Me.dgPets.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgPets.Location = New System.Drawing.Point(0, 0)
        Me.dgPets.MultiSelect = False
        Me.dgPets.Name = "dgPets"
        Me.dgPets.ReadOnly = True
        Me.dgPets.RowHeadersVisible = False
        Me.dgPets.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgPets.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPets.Size = New System.Drawing.Size(782, 521)
        Me.dgPets.TabIndex = 9
        '
        'colPetType
        '
        Me.colPetType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPetType.DefaultCellStyle = DataGridViewCellStyle3
        Me.colPetType.HeaderText = "Type"
        Me.colPetType.Name = "colPetType"
        Me.colPetType.ReadOnly = True
        Me.colPetType.Width = 55
        '
        'colPetName
        '
        Me.colPetName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPetName.DefaultCellStyle = DataGridViewCellStyle4
        Me.colPetName.HeaderText = "Name"
        Me.colPetName.Name = "colPetName"
        Me.colPetName.ReadOnly = True
        Me.colPetName.Width = 58
        '
        'colBreed
        '
        Me.colBreed.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colBreed.DefaultCellStyle = DataGridViewCellStyle5
        Me.colBreed.HeaderText = "Breed"
        Me.colBreed.Name = "colBreed"
        Me.colBreed.ReadOnly = True
        Me.colBreed.Width = 59
        '
        'colPetSize
        '
        Me.colPetSize.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPetSize.DefaultCellStyle = DataGridViewCellStyle6
        Me.colPetSize.HeaderText = "Size"
        Me.colPetSize.Name = "colPetSize"
        Me.colPetSize.ReadOnly = True
        Me.colPetSize.Width = 50
        '
        'colPetLicense
        '
        Me.colPetLicense.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPetLicense.DefaultCellStyle = DataGridViewCellStyle7
        Me.colPetLicense.HeaderText = "License #"
        Me.colPetLicense.Name = "colPetLicense"
        Me.colPetLicense.ReadOnly = True
        Me.colPetLicense.Width = 77
        '
        'colPetPhoto
        '
        Me.colPetPhoto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle8.NullValue = Nothing
        Me.colPetPhoto.DefaultCellStyle = DataGridViewCellStyle8
        Me.colPetPhoto.HeaderText = "Photo"
        Me.colPetPhoto.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.colPetPhoto.Name = "colPetPhoto"
        Me.colPetPhoto.ReadOnly = True
        Me.colPetPhoto.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPetPhoto.Width = 40
        '
        'colPetNotes
        '
        Me.colPetNotes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.colPetNotes.DefaultCellStyle = DataGridViewCellStyle9
        Me.colPetNotes.HeaderText = "Notes"
        Me.colPetNotes.Name = "colPetNotes"
        Me.colPetNotes.ReadOnly = True
        Me.colPetNotes.Width = 59
        '
        'tpPreferences
        '
        Me.tpPreferences.Controls.Add(Me.chkSpaPrivate)
        Me.tpPreferences.Controls.Add(Me.chkPoolCommunity)
        Me.tpPreferences.Controls.Add(Me.chkGym)
        Me.tpPreferences.Controls.Add(Me.chkSpaCommunity)
        Me.tpPreferences.Controls.Add(Me.chkPoolPrivate)
        Me.tpPreferences.Controls.Add(Me.chkYardFenced)
        Me.tpPreferences.Controls.Add(Me.chkYardBack)
        Me.tpPreferences.Controls.Add(Me.chkParkingTypeCarport)
        Me.tpPreferences.Controls.Add(Me.chkParkingTypeGarage)
        Me.tpPreferences.Controls.Add(Me.chkParking3)
        Me.tpPreferences.Controls.Add(Me.chkParking2)
        Me.tpPreferences.Controls.Add(Me.chkParking1)
        Me.tpPreferences.Controls.Add(Me.chkYardFront)
        Me.tpPreferences.Controls.Add(Me.Label125)
        Me.tpPreferences.Controls.Add(Me.chkBathrooms3)
        Me.tpPreferences.Controls.Add(Me.chkBathrooms2)
        Me.tpPreferences.Controls.Add(Me.chkBathrooms1andHalf)
        Me.tpPreferences.Controls.Add(Me.chkBathrooms1)
        Me.tpPreferences.Controls.Add(Me.Label124)
        Me.tpPreferences.Controls.Add(Me.chkBedrooms4)
        Me.tpPreferences.Controls.Add(Me.chkBedrooms3)
        Me.tpPreferences.Controls.Add(Me.chkBedrooms2)
        Me.tpPreferences.Controls.Add(Me.chkBedrooms1)
        Me.tpPreferences.Controls.Add(Me.chkStudio)
        Me.tpPreferences.Controls.Add(Me.Label123)
        Me.tpPreferences.Controls.Add(Me.chkTransient)
        Me.tpPreferences.Controls.Add(Me.chkCondo)
        Me.tpPreferences.Controls.Add(Me.chkApartment)
        Me.tpPreferences.Controls.Add(Me.chkDuplex)
        Me.tpPreferences.Controls.Add(Me.chkTownhome)
        Me.tpPreferences.Controls.Add(Me.Label122)
        Me.tpPreferences.Controls.Add(Me.chkSingleFamily)
        Me.tpPreferences.Name = "tpPreferences"
        Me.tpPreferences.Size = New System.Drawing.Size(782, 521)
        Me.tpPreferences.Text = "Preferences"
        '
        'chkSpaPrivate
        '
        Me.chkSpaPrivate.AutoCheck = False
        Me.chkSpaPrivate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSpaPrivate.Location = New System.Drawing.Point(319, 253)
        Me.chkSpaPrivate.Name = "chkSpaPrivate"
        Me.chkSpaPrivate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSpaPrivate.Properties.Appearance.Options.UseBackColor = True
        Me.chkSpaPrivate.Properties.Caption = "Spa:  Private"
        Me.chkSpaPrivate.Size = New System.Drawing.Size(88, 19)
        Me.chkSpaPrivate.TabIndex = 34
        Me.chkSpaPrivate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSpaPrivate.UseVisualStyleBackColor = False
        '
        'chkPoolCommunity
        '
        Me.chkPoolCommunity.AutoCheck = False
        Me.chkPoolCommunity.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPoolCommunity.Location = New System.Drawing.Point(319, 230)
        Me.chkPoolCommunity.Name = "chkPoolCommunity"
        Me.chkPoolCommunity.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPoolCommunity.Properties.Appearance.Options.UseBackColor = True
        Me.chkPoolCommunity.Properties.Caption = "Pool:  Community"
        Me.chkPoolCommunity.Size = New System.Drawing.Size(116, 19)
        Me.chkPoolCommunity.TabIndex = 33
        Me.chkPoolCommunity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPoolCommunity.UseVisualStyleBackColor = False
        '
        'chkGym
        '
        Me.chkGym.AutoCheck = False
        Me.chkGym.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGym.Location = New System.Drawing.Point(319, 299)
        Me.chkGym.Name = "chkGym"
        Me.chkGym.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGym.Properties.Appearance.Options.UseBackColor = True
        Me.chkGym.Properties.Caption = "Gym/Exercise Room"
        Me.chkGym.Size = New System.Drawing.Size(125, 19)
        Me.chkGym.TabIndex = 29
        Me.chkGym.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGym.UseVisualStyleBackColor = False
        '
        'chkSpaCommunity
        '
        Me.chkSpaCommunity.AutoCheck = False
        Me.chkSpaCommunity.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSpaCommunity.Location = New System.Drawing.Point(319, 276)
        Me.chkSpaCommunity.Name = "chkSpaCommunity"
        Me.chkSpaCommunity.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSpaCommunity.Properties.Appearance.Options.UseBackColor = True
        Me.chkSpaCommunity.Properties.Caption = "Spa:  Community"
        Me.chkSpaCommunity.Size = New System.Drawing.Size(112, 19)
        Me.chkSpaCommunity.TabIndex = 28
        Me.chkSpaCommunity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSpaCommunity.UseVisualStyleBackColor = False
        '
        'chkPoolPrivate
        '
        Me.chkPoolPrivate.AutoCheck = False
        Me.chkPoolPrivate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPoolPrivate.Location = New System.Drawing.Point(319, 207)
        Me.chkPoolPrivate.Name = "chkPoolPrivate"
        Me.chkPoolPrivate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPoolPrivate.Properties.Appearance.Options.UseBackColor = True
        Me.chkPoolPrivate.Properties.Caption = "Pool:  Private"
        Me.chkPoolPrivate.Size = New System.Drawing.Size(92, 19)
        Me.chkPoolPrivate.TabIndex = 27
        Me.chkPoolPrivate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPoolPrivate.UseVisualStyleBackColor = False
        '
        'chkYardFenced
        '
        Me.chkYardFenced.AutoCheck = False
        Me.chkYardFenced.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkYardFenced.Location = New System.Drawing.Point(319, 69)
        Me.chkYardFenced.Name = "chkYardFenced"
        Me.chkYardFenced.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkYardFenced.Properties.Appearance.Options.UseBackColor = True
        Me.chkYardFenced.Properties.Caption = "Yard:  Fenced/Walled"
        Me.chkYardFenced.Size = New System.Drawing.Size(134, 19)
        Me.chkYardFenced.TabIndex = 26
        Me.chkYardFenced.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkYardFenced.UseVisualStyleBackColor = False
        '
        'chkYardBack
        '
        Me.chkYardBack.AutoCheck = False
        Me.chkYardBack.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkYardBack.Location = New System.Drawing.Point(319, 46)
        Me.chkYardBack.Name = "chkYardBack"
        Me.chkYardBack.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkYardBack.Properties.Appearance.Options.UseBackColor = True
        Me.chkYardBack.Properties.Caption = "Yard:  Back/Side"
        Me.chkYardBack.Size = New System.Drawing.Size(107, 19)
        Me.chkYardBack.TabIndex = 25
        Me.chkYardBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkYardBack.UseVisualStyleBackColor = False
        '
        'chkParkingTypeCarport
        '
        Me.chkParkingTypeCarport.AutoCheck = False
        Me.chkParkingTypeCarport.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkParkingTypeCarport.Location = New System.Drawing.Point(319, 184)
        Me.chkParkingTypeCarport.Name = "chkParkingTypeCarport"
        Me.chkParkingTypeCarport.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkParkingTypeCarport.Properties.Appearance.Options.UseBackColor = True
        Me.chkParkingTypeCarport.Properties.Caption = "Parking Type:  Carport/Covered"
        Me.chkParkingTypeCarport.Size = New System.Drawing.Size(185, 19)
        Me.chkParkingTypeCarport.TabIndex = 24
        Me.chkParkingTypeCarport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkParkingTypeCarport.UseVisualStyleBackColor = False
        '
        'chkParkingTypeGarage
        '
        Me.chkParkingTypeGarage.AutoCheck = False
        Me.chkParkingTypeGarage.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkParkingTypeGarage.Location = New System.Drawing.Point(319, 161)
        Me.chkParkingTypeGarage.Name = "chkParkingTypeGarage"
        Me.chkParkingTypeGarage.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkParkingTypeGarage.Properties.Appearance.Options.UseBackColor = True
        Me.chkParkingTypeGarage.Properties.Caption = "Parking Type:  Garage"
        Me.chkParkingTypeGarage.Size = New System.Drawing.Size(137, 19)
        Me.chkParkingTypeGarage.TabIndex = 23
        Me.chkParkingTypeGarage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkParkingTypeGarage.UseVisualStyleBackColor = False
        '
        'chkParking3
        '
        Me.chkParking3.AutoCheck = False
        Me.chkParking3.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkParking3.Location = New System.Drawing.Point(319, 138)
        Me.chkParking3.Name = "chkParking3"
        Me.chkParking3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkParking3.Properties.Appearance.Options.UseBackColor = True
        Me.chkParking3.Properties.Caption = "Parking:  3+ vehicles"
        Me.chkParking3.Size = New System.Drawing.Size(131, 19)
        Me.chkParking3.TabIndex = 22
        Me.chkParking3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkParking3.UseVisualStyleBackColor = False
        '
        'chkParking2
        '
        Me.chkParking2.AutoCheck = False
        Me.chkParking2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkParking2.Location = New System.Drawing.Point(319, 115)
        Me.chkParking2.Name = "chkParking2"
        Me.chkParking2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkParking2.Properties.Appearance.Options.UseBackColor = True
        Me.chkParking2.Properties.Caption = "Parking:  2 vehicles"
        Me.chkParking2.Size = New System.Drawing.Size(123, 19)
        Me.chkParking2.TabIndex = 21
        Me.chkParking2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkParking2.UseVisualStyleBackColor = False
        '
        'chkParking1
        '
        Me.chkParking1.AutoCheck = False
        Me.chkParking1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkParking1.Location = New System.Drawing.Point(319, 92)
        Me.chkParking1.Name = "chkParking1"
        Me.chkParking1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkParking1.Properties.Appearance.Options.UseBackColor = True
        Me.chkParking1.Properties.Caption = "Parking:  1 vehicle"
        Me.chkParking1.Size = New System.Drawing.Size(118, 19)
        Me.chkParking1.TabIndex = 20
        Me.chkParking1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkParking1.UseVisualStyleBackColor = False
        '
        'chkYardFront
        '
        Me.chkYardFront.AutoCheck = False
        Me.chkYardFront.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkYardFront.Location = New System.Drawing.Point(319, 23)
        Me.chkYardFront.Name = "chkYardFront"
        Me.chkYardFront.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkYardFront.Properties.Appearance.Options.UseBackColor = True
        Me.chkYardFront.Properties.Caption = "Yard:  Front"
        Me.chkYardFront.Size = New System.Drawing.Size(85, 19)
        Me.chkYardFront.TabIndex = 19
        Me.chkYardFront.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkYardFront.UseVisualStyleBackColor = False
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.BackColor = System.Drawing.Color.Transparent
        Me.Label125.Location = New System.Drawing.Point(304, 3)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(65, 13)
        Me.Label125.TabIndex = 18
        Me.Label125.Text = "Ammenities:"
        '
        'chkBathrooms3
        '
        Me.chkBathrooms3.AutoCheck = False
        Me.chkBathrooms3.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBathrooms3.Location = New System.Drawing.Point(19, 422)
        Me.chkBathrooms3.Name = "chkBathrooms3"
        Me.chkBathrooms3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBathrooms3.Properties.Appearance.Options.UseBackColor = True
        Me.chkBathrooms3.Properties.Caption = "3+"
        Me.chkBathrooms3.Size = New System.Drawing.Size(40, 19)
        Me.chkBathrooms3.TabIndex = 17
        Me.chkBathrooms3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBathrooms3.UseVisualStyleBackColor = False
        '
        'chkBathrooms2
        '
        Me.chkBathrooms2.AutoCheck = False
        Me.chkBathrooms2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBathrooms2.Location = New System.Drawing.Point(19, 399)
        Me.chkBathrooms2.Name = "chkBathrooms2"
        Me.chkBathrooms2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBathrooms2.Properties.Appearance.Options.UseBackColor = True
        Me.chkBathrooms2.Properties.Caption = "2"
        Me.chkBathrooms2.Size = New System.Drawing.Size(32, 19)
        Me.chkBathrooms2.TabIndex = 16
        Me.chkBathrooms2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBathrooms2.UseVisualStyleBackColor = False
        '
        'chkBathrooms1andHalf
        '
        Me.chkBathrooms1andHalf.AutoCheck = False
        Me.chkBathrooms1andHalf.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBathrooms1andHalf.Location = New System.Drawing.Point(19, 376)
        Me.chkBathrooms1andHalf.Name = "chkBathrooms1andHalf"
        Me.chkBathrooms1andHalf.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBathrooms1andHalf.Properties.Appearance.Options.UseBackColor = True
        Me.chkBathrooms1andHalf.Properties.Caption = "1 1/2"
        Me.chkBathrooms1andHalf.Size = New System.Drawing.Size(51, 19)
        Me.chkBathrooms1andHalf.TabIndex = 15
        Me.chkBathrooms1andHalf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBathrooms1andHalf.UseVisualStyleBackColor = False
        '
        'chkBathrooms1
        '
        Me.chkBathrooms1.AutoCheck = False
        Me.chkBathrooms1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBathrooms1.Location = New System.Drawing.Point(19, 353)
        Me.chkBathrooms1.Name = "chkBathrooms1"
        Me.chkBathrooms1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBathrooms1.Properties.Appearance.Options.UseBackColor = True
        Me.chkBathrooms1.Properties.Caption = "1"
        Me.chkBathrooms1.Size = New System.Drawing.Size(32, 19)
        Me.chkBathrooms1.TabIndex = 14
        Me.chkBathrooms1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBathrooms1.UseVisualStyleBackColor = False
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.BackColor = System.Drawing.Color.Transparent
        Me.Label124.Location = New System.Drawing.Point(4, 333)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(62, 13)
        Me.Label124.TabIndex = 13
        Me.Label124.Text = "Bathrooms:"
        '
        'chkBedrooms4
        '
        Me.chkBedrooms4.AutoCheck = False
        Me.chkBedrooms4.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBedrooms4.Location = New System.Drawing.Point(19, 299)
        Me.chkBedrooms4.Name = "chkBedrooms4"
        Me.chkBedrooms4.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBedrooms4.Properties.Appearance.Options.UseBackColor = True
        Me.chkBedrooms4.Properties.Caption = "4+"
        Me.chkBedrooms4.Size = New System.Drawing.Size(40, 19)
        Me.chkBedrooms4.TabIndex = 12
        Me.chkBedrooms4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBedrooms4.UseVisualStyleBackColor = False
        '
        'chkBedrooms3
        '
        Me.chkBedrooms3.AutoCheck = False
        Me.chkBedrooms3.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBedrooms3.Location = New System.Drawing.Point(19, 276)
        Me.chkBedrooms3.Name = "chkBedrooms3"
        Me.chkBedrooms3.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBedrooms3.Properties.Appearance.Options.UseBackColor = True
        Me.chkBedrooms3.Properties.Caption = "3"
        Me.chkBedrooms3.Size = New System.Drawing.Size(32, 19)
        Me.chkBedrooms3.TabIndex = 11
        Me.chkBedrooms3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBedrooms3.UseVisualStyleBackColor = False
        '
        'chkBedrooms2
        '
        Me.chkBedrooms2.AutoCheck = False
        Me.chkBedrooms2.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBedrooms2.Location = New System.Drawing.Point(19, 253)
        Me.chkBedrooms2.Name = "chkBedrooms2"
        Me.chkBedrooms2.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBedrooms2.Properties.Appearance.Options.UseBackColor = True
        Me.chkBedrooms2.Properties.Caption = "2"
        Me.chkBedrooms2.Size = New System.Drawing.Size(32, 19)
        Me.chkBedrooms2.TabIndex = 10
        Me.chkBedrooms2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBedrooms2.UseVisualStyleBackColor = False
        '
        'chkBedrooms1
        '
        Me.chkBedrooms1.AutoCheck = False
        Me.chkBedrooms1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBedrooms1.Location = New System.Drawing.Point(19, 230)
        Me.chkBedrooms1.Name = "chkBedrooms1"
        Me.chkBedrooms1.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBedrooms1.Properties.Appearance.Options.UseBackColor = True
        Me.chkBedrooms1.Properties.Caption = "1"
        Me.chkBedrooms1.Size = New System.Drawing.Size(32, 19)
        Me.chkBedrooms1.TabIndex = 9
        Me.chkBedrooms1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkBedrooms1.UseVisualStyleBackColor = False
        '
        'chkStudio
        '
        Me.chkStudio.AutoCheck = False
        Me.chkStudio.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStudio.Location = New System.Drawing.Point(19, 207)
        Me.chkStudio.Name = "chkStudio"
        Me.chkStudio.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkStudio.Properties.Appearance.Options.UseBackColor = True
        Me.chkStudio.Properties.Caption = "Studio/Loft"
        Me.chkStudio.Size = New System.Drawing.Size(84, 19)
        Me.chkStudio.TabIndex = 8
        Me.chkStudio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStudio.UseVisualStyleBackColor = False
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.BackColor = System.Drawing.Color.Transparent
        Me.Label123.Location = New System.Drawing.Point(4, 187)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(58, 13)
        Me.Label123.TabIndex = 7
        Me.Label123.Text = "Bedrooms:"
        '
        'chkTransient
        '
        Me.chkTransient.AutoCheck = False
        Me.chkTransient.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTransient.Location = New System.Drawing.Point(19, 138)
        Me.chkTransient.Name = "chkTransient"
        Me.chkTransient.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTransient.Properties.Appearance.Options.UseBackColor = True
        Me.chkTransient.Properties.Caption = "Short-term Transient Accommodations"
        Me.chkTransient.Size = New System.Drawing.Size(222, 19)
        Me.chkTransient.TabIndex = 6
        Me.chkTransient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTransient.UseVisualStyleBackColor = False
        '
        'chkCondo
        '
        Me.chkCondo.AutoCheck = False
        Me.chkCondo.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCondo.Location = New System.Drawing.Point(19, 115)
        Me.chkCondo.Name = "chkCondo"
        Me.chkCondo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCondo.Properties.Appearance.Options.UseBackColor = True
        Me.chkCondo.Properties.Caption = "Condo"
        Me.chkCondo.Size = New System.Drawing.Size(61, 19)
        Me.chkCondo.TabIndex = 5
        Me.chkCondo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCondo.UseVisualStyleBackColor = False
        '
        'chkApartment
        '
        Me.chkApartment.AutoCheck = False
        Me.chkApartment.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApartment.Location = New System.Drawing.Point(19, 92)
        Me.chkApartment.Name = "chkApartment"
        Me.chkApartment.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkApartment.Properties.Appearance.Options.UseBackColor = True
        Me.chkApartment.Properties.Caption = "Apartment"
        Me.chkApartment.Size = New System.Drawing.Size(80, 19)
        Me.chkApartment.TabIndex = 4
        Me.chkApartment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApartment.UseVisualStyleBackColor = False
        '
        'chkDuplex
        '
        Me.chkDuplex.AutoCheck = False
        Me.chkDuplex.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDuplex.Location = New System.Drawing.Point(19, 69)
        Me.chkDuplex.Name = "chkDuplex"
        Me.chkDuplex.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDuplex.Properties.Appearance.Options.UseBackColor = True
        Me.chkDuplex.Properties.Caption = "Duplex"
        Me.chkDuplex.Size = New System.Drawing.Size(62, 19)
        Me.chkDuplex.TabIndex = 3
        Me.chkDuplex.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDuplex.UseVisualStyleBackColor = False
        '
        'chkTownhome
        '
        Me.chkTownhome.AutoCheck = False
        Me.chkTownhome.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTownhome.Location = New System.Drawing.Point(19, 46)
        Me.chkTownhome.Name = "chkTownhome"
        Me.chkTownhome.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTownhome.Properties.Appearance.Options.UseBackColor = True
        Me.chkTownhome.Properties.Caption = "Townhome"
        Me.chkTownhome.Size = New System.Drawing.Size(83, 19)
        Me.chkTownhome.TabIndex = 2
        Me.chkTownhome.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTownhome.UseVisualStyleBackColor = False
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.BackColor = System.Drawing.Color.Transparent
        Me.Label122.Location = New System.Drawing.Point(4, 3)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(80, 13)
        Me.Label122.TabIndex = 1
        Me.Label122.Text = "Property Type:"
        '
        'chkSingleFamily
        '
        Me.chkSingleFamily.AutoCheck = False
        Me.chkSingleFamily.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSingleFamily.Location = New System.Drawing.Point(19, 23)
        Me.chkSingleFamily.Name = "chkSingleFamily"
        Me.chkSingleFamily.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSingleFamily.Properties.Appearance.Options.UseBackColor = True
        Me.chkSingleFamily.Properties.Caption = "Single-Family Detached Home"
        Me.chkSingleFamily.Size = New System.Drawing.Size(179, 19)
        Me.chkSingleFamily.TabIndex = 0
        Me.chkSingleFamily.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSingleFamily.UseVisualStyleBackColor = False
        '
        'tpChecklist
        '
        Me.tpChecklist.Controls.Add(Me.cboStatus)
        Me.tpChecklist.Controls.Add(Me.Label126)
        Me.tpChecklist.Name = "tpChecklist"
        Me.tpChecklist.Size = New System.Drawing.Size(782, 521)
        Me.tpChecklist.Text = "Checklist / Status"
        '
        'cboStatus
        '
        Me.cboStatus.AutoCompleteCustomSource = resources.GetObject("cboStatus.AutoCompleteCustomSource")
        Me.cboStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboStatus.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.DropDownWidth = 0
        Me.cboStatus.DroppedDown = False
        Me.cboStatus.FormattingEnabled = False
        Me.cboStatus.Location = New System.Drawing.Point(55, 5)
        Me.cboStatus.MaxDropDownItems = 7
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboStatus.Size = New System.Drawing.Size(175, 20)
        Me.cboStatus.Sorted = False
        Me.cboStatus.TabIndex = 1
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(7, 8)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(42, 13)
        Me.Label126.TabIndex = 0
        Me.Label126.Text = "Status:"
        '
        'RadPanel1
        '
        Me.RadPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadPanel1.Appearance.Options.UseBackColor = True
        Me.RadPanel1.Controls.Add(Me.btnClose)
        Me.RadPanel1.Controls.Add(Me.btnSave)
        Me.RadPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RadPanel1.Location = New System.Drawing.Point(0, 549)
        Me.RadPanel1.Name = "RadPanel1"
        Me.RadPanel1.Size = New System.Drawing.Size(788, 46)
        Me.RadPanel1.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.Resources.delete
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(708, 10)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.TabIndex = 23
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = My.Resources.Resources.accept
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(627, 10)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 27)
        Me.btnSave.TabIndex = 22
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'barMain
        '
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsPets, Me.tsNotesDX, Me.tsVehicles, Me.tsOccupants})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsPetsContainer)
        Me.barMain.DockControls.Add(Me.tsNotesContainer)
        Me.barMain.DockControls.Add(Me.tsVehiclesContainer)
        Me.barMain.DockControls.Add(Me.tsOtherOccupantsContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbViewPetDX, Me.tsbNewPetDX, Me.tsbEditPetDX, Me.tsbDeletePetDX, Me.tsbNewNoteDX, Me.tsbPrintPets, Me.tsbEditNoteDX, Me.tsbDeleteNoteDX, Me.tsbViewNoteDX, Me.tsbRefreshNotesDX, Me.tsbPrintNotesDX, Me.tsbNewVehicleDX, Me.tsbEditVehicleDX, Me.tsbDeleteVehicleDX, Me.tsbNewOccupantDX, Me.tsbEditOccupantDX, Me.tsbDeleteOccupantDX, Me.tsbPrintOccupantsDX})
        Me.barMain.MaxItemId = 18
        '
        'tsPets
        '
        Me.tsPets.BarName = "Tools"
        Me.tsPets.DockCol = 0
        Me.tsPets.DockRow = 0
        Me.tsPets.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsPets.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewPetDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewPetDX, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditPetDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeletePetDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintPets)})
        Me.tsPets.OptionsBar.AllowQuickCustomization = False
        Me.tsPets.OptionsBar.DisableCustomization = True
        Me.tsPets.OptionsBar.DrawDragBorder = False
        Me.tsPets.OptionsBar.UseWholeRow = True
        Me.tsPets.StandaloneBarDockControl = Me.tsPetsContainer
        Me.tsPets.Text = "Tools"
        '
        'tsbViewPetDX
        '
        Me.tsbViewPetDX.Caption = "View Pet"
        Me.tsbViewPetDX.Enabled = False
        Me.tsbViewPetDX.Id = 0
        Me.tsbViewPetDX.ImageUri.Uri = "Find"
        Me.tsbViewPetDX.Name = "tsbViewPetDX"
        '
        'tsbNewPetDX
        '
        Me.tsbNewPetDX.Caption = "Add New Pet"
        Me.tsbNewPetDX.Id = 1
        Me.tsbNewPetDX.ImageUri.Uri = "AddItem"
        Me.tsbNewPetDX.Name = "tsbNewPetDX"
        '
        'tsbEditPetDX
        '
        Me.tsbEditPetDX.Caption = "Edit Pet"
        Me.tsbEditPetDX.Enabled = False
        Me.tsbEditPetDX.Id = 2
        Me.tsbEditPetDX.ImageUri.Uri = "Edit"
        Me.tsbEditPetDX.Name = "tsbEditPetDX"
        '
        'tsbDeletePetDX
        '
        Me.tsbDeletePetDX.Caption = "Delete Pet"
        Me.tsbDeletePetDX.Enabled = False
        Me.tsbDeletePetDX.Id = 3
        Me.tsbDeletePetDX.ImageUri.Uri = "Delete"
        Me.tsbDeletePetDX.Name = "tsbDeletePetDX"
        '
        'tsbPrintPets
        '
        Me.tsbPrintPets.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrintPets.Caption = "Print"
        Me.tsbPrintPets.Id = 5
        Me.tsbPrintPets.ImageUri.Uri = "Print"
        Me.tsbPrintPets.Name = "tsbPrintPets"
        '
        'tsNotesDX
        '
        Me.tsNotesDX.BarName = "Notes"
        Me.tsNotesDX.DockCol = 0
        Me.tsNotesDX.DockRow = 0
        Me.tsNotesDX.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsNotesDX.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewNoteDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditNoteDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteNoteDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbViewNoteDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRefreshNotesDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintNotesDX)})
        Me.tsNotesDX.OptionsBar.AllowQuickCustomization = False
        Me.tsNotesDX.OptionsBar.DisableCustomization = True
        Me.tsNotesDX.OptionsBar.DrawDragBorder = False
        Me.tsNotesDX.OptionsBar.UseWholeRow = True
        Me.tsNotesDX.StandaloneBarDockControl = Me.tsNotesContainer
        Me.tsNotesDX.Text = "Notes"
        '
        'tsbNewNoteDX
        '
        Me.tsbNewNoteDX.Caption = "Add Note"
        Me.tsbNewNoteDX.Id = 4
        Me.tsbNewNoteDX.ImageUri.Uri = "AddItem"
        Me.tsbNewNoteDX.Name = "tsbNewNoteDX"
        '
        'tsbEditNoteDX
        '
        Me.tsbEditNoteDX.Caption = "Edit Note"
        Me.tsbEditNoteDX.Id = 6
        Me.tsbEditNoteDX.ImageUri.Uri = "Edit"
        Me.tsbEditNoteDX.Name = "tsbEditNoteDX"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(788, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 595)
        Me.barDockControlBottom.Size = New System.Drawing.Size(788, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 595)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(788, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 595)
        '
        'tsbDeleteNoteDX
        '
        Me.tsbDeleteNoteDX.Caption = "Delete Note"
        Me.tsbDeleteNoteDX.Id = 7
        Me.tsbDeleteNoteDX.ImageUri.Uri = "Delete"
        Me.tsbDeleteNoteDX.Name = "tsbDeleteNoteDX"
        '
        'tsbViewNoteDX
        '
        Me.tsbViewNoteDX.Caption = "View Note"
        Me.tsbViewNoteDX.Id = 8
        Me.tsbViewNoteDX.ImageUri.Uri = "Find"
        Me.tsbViewNoteDX.Name = "tsbViewNoteDX"
        '
        'tsbRefreshNotesDX
        '
        Me.tsbRefreshNotesDX.Caption = "Reload Notes"
        Me.tsbRefreshNotesDX.Id = 9
        Me.tsbRefreshNotesDX.ImageUri.Uri = "Refresh"
        Me.tsbRefreshNotesDX.Name = "tsbRefreshNotesDX"
        '
        'tsbPrintNotesDX
        '
        Me.tsbPrintNotesDX.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrintNotesDX.Caption = "BarButtonItem6"
        Me.tsbPrintNotesDX.Id = 10
        Me.tsbPrintNotesDX.ImageUri.Uri = "Print"
        Me.tsbPrintNotesDX.Name = "tsbPrintNotesDX"
        '
        'tsVehiclesContainer
        '
        Me.tsVehiclesContainer.CausesValidation = False
        Me.tsVehiclesContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsVehiclesContainer.Location = New System.Drawing.Point(0, 491)
        Me.tsVehiclesContainer.Name = "tsVehiclesContainer"
        Me.tsVehiclesContainer.Size = New System.Drawing.Size(782, 30)
        Me.tsVehiclesContainer.Text = "StandaloneBarDockControl1"
        '
        'tsVehicles
        '
        Me.tsVehicles.BarName = "Vehicles"
        Me.tsVehicles.DockCol = 0
        Me.tsVehicles.DockRow = 0
        Me.tsVehicles.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsVehicles.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewVehicleDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditVehicleDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteVehicleDX)})
        Me.tsVehicles.OptionsBar.AllowQuickCustomization = False
        Me.tsVehicles.OptionsBar.DisableCustomization = True
        Me.tsVehicles.OptionsBar.DrawDragBorder = False
        Me.tsVehicles.OptionsBar.UseWholeRow = True
        Me.tsVehicles.StandaloneBarDockControl = Me.tsVehiclesContainer
        Me.tsVehicles.Text = "Vehicles"
        '
        'tsbNewVehicleDX
        '
        Me.tsbNewVehicleDX.Caption = "Add Vehicle"
        Me.tsbNewVehicleDX.Id = 11
        Me.tsbNewVehicleDX.ImageUri.Uri = "AddItem"
        Me.tsbNewVehicleDX.Name = "tsbNewVehicleDX"
        '
        'tsbEditVehicleDX
        '
        Me.tsbEditVehicleDX.Caption = "Edit Vehicle"
        Me.tsbEditVehicleDX.Enabled = False
        Me.tsbEditVehicleDX.Id = 12
        Me.tsbEditVehicleDX.ImageUri.Uri = "Edit"
        Me.tsbEditVehicleDX.Name = "tsbEditVehicleDX"
        '
        'tsbDeleteVehicleDX
        '
        Me.tsbDeleteVehicleDX.Caption = "Delete Vehicle"
        Me.tsbDeleteVehicleDX.Enabled = False
        Me.tsbDeleteVehicleDX.Id = 13
        Me.tsbDeleteVehicleDX.ImageUri.Uri = "Delete"
        Me.tsbDeleteVehicleDX.Name = "tsbDeleteVehicleDX"
        '
        'tsOtherOccupantsContainer
        '
        Me.tsOtherOccupantsContainer.CausesValidation = False
        Me.tsOtherOccupantsContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsOtherOccupantsContainer.Location = New System.Drawing.Point(0, 491)
        Me.tsOtherOccupantsContainer.Name = "tsOtherOccupantsContainer"
        Me.tsOtherOccupantsContainer.Size = New System.Drawing.Size(782, 30)
        Me.tsOtherOccupantsContainer.Text = "StandaloneBarDockControl1"
        '
        'tsOccupants
        '
        Me.tsOccupants.BarName = "Custom 5"
        Me.tsOccupants.DockCol = 0
        Me.tsOccupants.DockRow = 0
        Me.tsOccupants.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsOccupants.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewOccupantDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditOccupantDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteOccupantDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrintOccupantsDX)})
        Me.tsOccupants.OptionsBar.AllowQuickCustomization = False
        Me.tsOccupants.OptionsBar.DisableCustomization = True
        Me.tsOccupants.OptionsBar.DrawDragBorder = False
        Me.tsOccupants.OptionsBar.UseWholeRow = True
        Me.tsOccupants.StandaloneBarDockControl = Me.tsOtherOccupantsContainer
        Me.tsOccupants.Text = "Custom 5"
        '
        'tsbNewOccupantDX
        '
        Me.tsbNewOccupantDX.Caption = "Add Occupant"
        Me.tsbNewOccupantDX.Id = 14
        Me.tsbNewOccupantDX.ImageUri.Uri = "AddItem"
        Me.tsbNewOccupantDX.Name = "tsbNewOccupantDX"
        '
        'tsbEditOccupantDX
        '
        Me.tsbEditOccupantDX.Caption = "Edit Occupant"
        Me.tsbEditOccupantDX.Id = 15
        Me.tsbEditOccupantDX.ImageUri.Uri = "Edit"
        Me.tsbEditOccupantDX.Name = "tsbEditOccupantDX"
        '
        'tsbDeleteOccupantDX
        '
        Me.tsbDeleteOccupantDX.Caption = "Delete Occupant"
        Me.tsbDeleteOccupantDX.Id = 16
        Me.tsbDeleteOccupantDX.ImageUri.Uri = "Delete"
        Me.tsbDeleteOccupantDX.Name = "tsbDeleteOccupantDX"
        '
        'tsbPrintOccupantsDX
        '
        Me.tsbPrintOccupantsDX.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrintOccupantsDX.Caption = "Print Occpants"
    End Sub

End Class
