<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectEmailRecipientType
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
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectEmailRecipientType))
        chkOwners = New ControlsLib.TGCheckBox()
        chkOccupants = New ControlsLib.TGCheckBox()
        rPrimaryOwners = New ControlsLib.BMRadioButton()
        rAllOwners = New ControlsLib.BMRadioButton()
        chkClientContacts = New ControlsLib.TGCheckBox()
        rAllClientContacts = New ControlsLib.BMRadioButton()
        rSelectedClientContacts = New ControlsLib.BMRadioButton()
        cboClientContactTypes = New ControlsLib.BMComboBox()
        chkVendors = New ControlsLib.TGCheckBox()
        ImageList1 = New ImageList(components)
        btnSelect = New ControlsLib.DJButton()
        btnCancel = New ControlsLib.DJButton()
        pnlOwners = New Panel()
        pnlClientContacts = New Panel()
        cmbACHOptions = New ControlsLib.BMComboBox()
        lblACH = New Label()
        gDistrictNumber = New GroupBox()
        cboDistrictNumbers = New ControlsLib.BMComboBox()
        chkVExpired = New ControlsLib.TGCheckBox()
        chkVExpiring = New ControlsLib.TGCheckBox()
        udVDays = New ControlsLib.DJNumericUpDown()
        Label1 = New Label()
        pnlVendors = New Panel()
        chkThirdParty = New ControlsLib.TGCheckBox()
        pbHelpVendors = New PictureBox()
        CType(chkOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOwners.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOccupants, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOccupants.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkClientContacts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkClientContacts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cboClientContactTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cboClientContactTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkVendors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(btnSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        pnlOwners.SuspendLayout()
        pnlClientContacts.SuspendLayout()
        CType(cmbACHOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmbACHOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        gDistrictNumber.SuspendLayout()
        CType(cboDistrictNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cboDistrictNumbers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkVExpired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkVExpired.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkVExpiring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkVExpiring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(udVDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(udVDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        pnlVendors.SuspendLayout()
        CType(chkThirdParty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkThirdParty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(pbHelpVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' chkOwners
        ' 
        chkOwners.AutoCheck = False
        chkOwners.CheckAlign = ContentAlignment.MiddleLeft
        chkOwners.EditValue = True
        chkOwners.Location = New Point(12, 12)
        chkOwners.Name = "chkOwners"
        chkOwners.Properties.Appearance.BackColor = Color.Transparent
        chkOwners.Properties.Appearance.Options.UseBackColor = True
        chkOwners.Properties.Appearance.Options.UseTextOptions = True
        chkOwners.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        chkOwners.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        chkOwners.Properties.AutoHeight = False
        chkOwners.Properties.Caption = "Owners"
        chkOwners.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        chkOwners.Size = New Size(62, 16)
        chkOwners.TabIndex = 1
        chkOwners.TextAlign = ContentAlignment.MiddleLeft
        chkOwners.UseVisualStyleBackColor = False
        ' 
        ' chkOccupants
        ' 
        chkOccupants.AutoCheck = False
        chkOccupants.CheckAlign = ContentAlignment.MiddleLeft
        chkOccupants.Location = New Point(12, 81)
        chkOccupants.Name = "chkOccupants"
        chkOccupants.Properties.Appearance.BackColor = Color.Transparent
        chkOccupants.Properties.Appearance.Options.UseBackColor = True
        chkOccupants.Properties.Appearance.Options.UseTextOptions = True
        chkOccupants.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        chkOccupants.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        chkOccupants.Properties.AutoHeight = False
        chkOccupants.Properties.Caption = "Occupants (non-owners)"
        chkOccupants.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        chkOccupants.Size = New Size(174, 16)
        chkOccupants.TabIndex = 3
        chkOccupants.TextAlign = ContentAlignment.MiddleLeft
        chkOccupants.UseVisualStyleBackColor = False
        ' 
        ' rPrimaryOwners
        ' 
        rPrimaryOwners.AutoSize = True
        rPrimaryOwners.Location = New Point(3, 25)
        rPrimaryOwners.Name = "rPrimaryOwners"
        rPrimaryOwners.Size = New Size(121, 17)
        rPrimaryOwners.TabIndex = 3
        rPrimaryOwners.Text = "Primary Owner Only"
        rPrimaryOwners.UseVisualStyleBackColor = False
        ' 
        ' rAllOwners
        ' 
        rAllOwners.AutoSize = True
        rAllOwners.Checked = True
        rAllOwners.Location = New Point(3, 3)
        rAllOwners.Name = "rAllOwners"
        rAllOwners.Size = New Size(36, 17)
        rAllOwners.TabIndex = 2
        rAllOwners.TabStop = True
        rAllOwners.Text = "All"
        rAllOwners.UseVisualStyleBackColor = False
        ' 
        ' chkClientContacts
        ' 
        chkClientContacts.AutoCheck = False
        chkClientContacts.CheckAlign = ContentAlignment.MiddleLeft
        chkClientContacts.Location = New Point(12, 142)
        chkClientContacts.Name = "chkClientContacts"
        chkClientContacts.Properties.Appearance.BackColor = Color.Transparent
        chkClientContacts.Properties.Appearance.Options.UseBackColor = True
        chkClientContacts.Properties.Appearance.Options.UseTextOptions = True
        chkClientContacts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        chkClientContacts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        chkClientContacts.Properties.AutoHeight = False
        chkClientContacts.Properties.Caption = "Client Contacts"
        chkClientContacts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        chkClientContacts.Size = New Size(97, 16)
        chkClientContacts.TabIndex = 5
        chkClientContacts.TextAlign = ContentAlignment.MiddleLeft
        chkClientContacts.UseVisualStyleBackColor = False
        ' 
        ' rAllClientContacts
        ' 
        rAllClientContacts.AutoSize = True
        rAllClientContacts.Checked = True
        rAllClientContacts.Location = New Point(4, 3)
        rAllClientContacts.Name = "rAllClientContacts"
        rAllClientContacts.Size = New Size(36, 17)
        rAllClientContacts.TabIndex = 6
        rAllClientContacts.TabStop = True
        rAllClientContacts.Text = "All"
        rAllClientContacts.UseVisualStyleBackColor = False
        ' 
        ' rSelectedClientContacts
        ' 
        rSelectedClientContacts.AutoSize = True
        rSelectedClientContacts.Location = New Point(4, 26)
        rSelectedClientContacts.Name = "rSelectedClientContacts"
        rSelectedClientContacts.Size = New Size(97, 17)
        rSelectedClientContacts.TabIndex = 7
        rSelectedClientContacts.Text = "Selected Type:"
        rSelectedClientContacts.UseVisualStyleBackColor = False
        ' 
        ' cboClientContactTypes
        ' 
        cboClientContactTypes.AutoCompleteCustomSource = resources.GetObject("cboClientContactTypes.AutoCompleteCustomSource")
        cboClientContactTypes.AutoCompleteMode = AutoCompleteMode.None
        cboClientContactTypes.AutoCompleteSource = AutoCompleteSource.None
        cboClientContactTypes.DrawMode = DrawMode.Normal
        cboClientContactTypes.DropDownStyle = ComboBoxStyle.DropDownList
        cboClientContactTypes.DropDownWidth = 0
        cboClientContactTypes.DroppedDown = False
        cboClientContactTypes.Enabled = False
        cboClientContactTypes.FormattingEnabled = False
        cboClientContactTypes.Location = New Point(107, 25)
        cboClientContactTypes.MaxDropDownItems = 7
        cboClientContactTypes.Name = "cboClientContactTypes"
        cboClientContactTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        cboClientContactTypes.Size = New Size(201, 20)
        cboClientContactTypes.Sorted = False
        cboClientContactTypes.TabIndex = 8
        ' 
        ' chkVendors
        ' 
        chkVendors.AutoCheck = False
        chkVendors.CheckAlign = ContentAlignment.MiddleLeft
        chkVendors.Location = New Point(12, 223)
        chkVendors.Name = "chkVendors"
        chkVendors.Properties.Appearance.BackColor = Color.Transparent
        chkVendors.Properties.Appearance.Options.UseBackColor = True
        chkVendors.Properties.Appearance.Options.UseTextOptions = True
        chkVendors.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        chkVendors.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        chkVendors.Properties.AutoHeight = False
        chkVendors.Properties.Caption = "Vendors"
        chkVendors.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        chkVendors.Size = New Size(65, 16)
        chkVendors.TabIndex = 6
        chkVendors.TextAlign = ContentAlignment.MiddleLeft
        chkVendors.UseVisualStyleBackColor = False
        ' 
        ' ImageList1
        ' 
        ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), ImageListStreamer)
        ImageList1.TransparentColor = Color.Black
        ImageList1.Images.SetKeyName(0, "Save.bmp")
        ImageList1.Images.SetKeyName(1, "delete.bmp")
        ImageList1.Images.SetKeyName(2, "Search.bmp")
        ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
        ' 
        ' btnSelect
        ' 
        btnSelect.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSelect.ContentAlignment = ContentAlignment.MiddleLeft
        btnSelect.FlatStyle = FlatStyle.Flat
        btnSelect.ImageAlign = ContentAlignment.MiddleLeft
        btnSelect.ImageKey = ""
        btnSelect.ImageOptions.ImageIndex = 3
        btnSelect.ImageOptions.ImageList = ImageList1
        btnSelect.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        btnSelect.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        btnSelect.Location = New Point(183, 334)
        btnSelect.Name = "btnSelect"
        btnSelect.Size = New Size(74, 27)
        btnSelect.TabIndex = 8
        btnSelect.Text = " Select"
        btnSelect.TextAlign = ContentAlignment.MiddleLeft
        btnSelect.TextAlignment = ContentAlignment.MiddleLeft
        btnSelect.TextImageRelation = TextImageRelation.ImageBeforeText
        btnSelect.UseVisualStyleBackColor = False
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnCancel.ContentAlignment = ContentAlignment.MiddleLeft
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.FlatStyle = FlatStyle.Flat
        btnCancel.ImageAlign = ContentAlignment.MiddleLeft
        btnCancel.ImageKey = ""
        btnCancel.ImageOptions.ImageIndex = 1
        btnCancel.ImageOptions.ImageList = ImageList1
        btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        btnCancel.Location = New Point(263, 334)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(74, 27)
        btnCancel.TabIndex = 9
        btnCancel.Text = " Cancel"
        btnCancel.TextAlign = ContentAlignment.MiddleLeft
        btnCancel.TextAlignment = ContentAlignment.MiddleLeft
        btnCancel.TextImageRelation = TextImageRelation.ImageBeforeText
        btnCancel.UseVisualStyleBackColor = False
        ' 
        ' pnlOwners
        ' 
        pnlOwners.BackColor = Color.Transparent
        pnlOwners.Controls.Add(rAllOwners)
        pnlOwners.Controls.Add(rPrimaryOwners)
        pnlOwners.Location = New Point(28, 30)
        pnlOwners.Name = "pnlOwners"
        pnlOwners.Size = New Size(134, 46)
        pnlOwners.TabIndex = 2
        ' 
        ' pnlClientContacts
        ' 
        pnlClientContacts.BackColor = Color.Transparent
        pnlClientContacts.Controls.Add(cboClientContactTypes)
        pnlClientContacts.Controls.Add(rSelectedClientContacts)
        pnlClientContacts.Controls.Add(rAllClientContacts)
        pnlClientContacts.Enabled = False
        pnlClientContacts.Location = New Point(29, 161)
        pnlClientContacts.Name = "pnlClientContacts"
        pnlClientContacts.Size = New Size(312, 50)
        pnlClientContacts.TabIndex = 6
        ' 
        ' cmbACHOptions
        ' 
        cmbACHOptions.AutoCompleteCustomSource = resources.GetObject("cmbACHOptions.AutoCompleteCustomSource")
        cmbACHOptions.AutoCompleteMode = AutoCompleteMode.None
        cmbACHOptions.AutoCompleteSource = AutoCompleteSource.None
        cmbACHOptions.DrawMode = DrawMode.Normal
        cmbACHOptions.DropDownStyle = ComboBoxStyle.DropDownList
        cmbACHOptions.DropDownWidth = 0
        cmbACHOptions.DroppedDown = False
        cmbACHOptions.FormattingEnabled = False
        cmbACHOptions.Location = New Point(176, 28)
        cmbACHOptions.MaxDropDownItems = 7
        cmbACHOptions.Name = "cmbACHOptions"
        cmbACHOptions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        cmbACHOptions.Size = New Size(161, 20)
        cmbACHOptions.Sorted = False
        cmbACHOptions.TabIndex = 2
        ' 
        ' lblACH
        ' 
        lblACH.AutoSize = True
        lblACH.BackColor = Color.Transparent
        lblACH.Location = New Point(173, 14)
        lblACH.Name = "lblACH"
        lblACH.Size = New Size(68, 13)
        lblACH.TabIndex = 119
        lblACH.Text = "ACH Options"
        ' 
        ' gDistrictNumber
        ' 
        gDistrictNumber.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        gDistrictNumber.BackColor = Color.Transparent
        gDistrictNumber.Controls.Add(cboDistrictNumbers)
        gDistrictNumber.Location = New Point(12, 311)
        gDistrictNumber.Name = "gDistrictNumber"
        gDistrictNumber.Size = New Size(118, 48)
        gDistrictNumber.TabIndex = 7
        gDistrictNumber.TabStop = False
        gDistrictNumber.Text = "District Number"
        ' 
        ' cboDistrictNumbers
        ' 
        cboDistrictNumbers.AutoCompleteCustomSource = resources.GetObject("cboDistrictNumbers.AutoCompleteCustomSource")
        cboDistrictNumbers.AutoCompleteMode = AutoCompleteMode.None
        cboDistrictNumbers.AutoCompleteSource = AutoCompleteSource.None
        cboDistrictNumbers.DrawMode = DrawMode.Normal
        cboDistrictNumbers.DropDownStyle = ComboBoxStyle.DropDownList
        cboDistrictNumbers.DropDownWidth = 0
        cboDistrictNumbers.DroppedDown = False
        cboDistrictNumbers.FormattingEnabled = False
        cboDistrictNumbers.Location = New Point(11, 19)
        cboDistrictNumbers.MaxDropDownItems = 7
        cboDistrictNumbers.Name = "cboDistrictNumbers"
        cboDistrictNumbers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        cboDistrictNumbers.Size = New Size(97, 20)
        cboDistrictNumbers.Sorted = False
        cboDistrictNumbers.TabIndex = 0
        ' 
        ' chkVExpired
        ' 
        chkVExpired.AutoCheck = False
        chkVExpired.CheckAlign = ContentAlignment.MiddleLeft
        chkVExpired.Location = New Point(5, 3)
        chkVExpired.Name = "chkVExpired"
        chkVExpired.Properties.Appearance.BackColor = Color.Transparent
        chkVExpired.Properties.Appearance.Options.UseBackColor = True
        chkVExpired.Properties.Appearance.Options.UseTextOptions = True
        chkVExpired.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        chkVExpired.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        chkVExpired.Properties.AutoHeight = False
        chkVExpired.Properties.Caption = "Expired insurance"
        chkVExpired.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        chkVExpired.Size = New Size(110, 19)
        chkVExpired.TabIndex = 152
        chkVExpired.TextAlign = ContentAlignment.MiddleLeft
        chkVExpired.UseVisualStyleBackColor = False
        ' 
        ' chkVExpiring
        ' 
        chkVExpiring.AutoCheck = False
        chkVExpiring.CheckAlign = ContentAlignment.MiddleLeft
        chkVExpiring.Location = New Point(5, 26)
        chkVExpiring.Name = "chkVExpiring"
        chkVExpiring.Properties.Appearance.BackColor = Color.Transparent
        chkVExpiring.Properties.Appearance.Options.UseBackColor = True
        chkVExpiring.Properties.Appearance.Options.UseTextOptions = True
        chkVExpiring.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        chkVExpiring.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        chkVExpiring.Properties.AutoHeight = False
        chkVExpiring.Properties.Caption = "Expiring insurance in"
        chkVExpiring.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        chkVExpiring.Size = New Size(123, 19)
        chkVExpiring.TabIndex = 153
        chkVExpiring.TextAlign = ContentAlignment.MiddleLeft
        chkVExpiring.UseVisualStyleBackColor = False
        ' 
        ' udVDays
        ' 
        udVDays.DecimalPlaces = 0
        udVDays.EditValue = New Decimal(New Integer() {30, 0, 0, 0})
        udVDays.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        udVDays.Location = New Point(130, 23)
        udVDays.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        udVDays.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        udVDays.Name = "udVDays"
        udVDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        udVDays.Properties.DisplayFormat.FormatString = "N0"
        udVDays.Properties.EditFormat.FormatString = "N0"
        udVDays.Properties.IsFloatValue = False
        udVDays.Properties.Mask.EditMask = "N0"
        udVDays.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        udVDays.Size = New Size(43, 20)
        udVDays.TabIndex = 154
        udVDays.TextAlign = HorizontalAlignment.Left
        udVDays.ThousandsSeparator = ","
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = Color.Transparent
        Label1.Location = New Point(179, 26)
        Label1.Name = "Label1"
        Label1.Size = New Size(30, 13)
        Label1.TabIndex = 155
        Label1.Text = "days"
        ' 
        ' pnlVendors
        ' 
        pnlVendors.BackColor = Color.Transparent
        pnlVendors.Controls.Add(Label1)
        pnlVendors.Controls.Add(udVDays)
        pnlVendors.Controls.Add(chkVExpiring)
        pnlVendors.Controls.Add(chkVExpired)
        pnlVendors.Enabled = False
        pnlVendors.Location = New Point(28, 245)
        pnlVendors.Name = "pnlVendors"
        pnlVendors.Size = New Size(305, 51)
        pnlVendors.TabIndex = 156
        ' 
        ' chkThirdParty
        ' 
        chkThirdParty.AutoCheck = False
        chkThirdParty.CheckAlign = ContentAlignment.MiddleLeft
        chkThirdParty.Location = New Point(12, 103)
        chkThirdParty.Name = "chkThirdParty"
        chkThirdParty.Properties.Appearance.BackColor = Color.Transparent
        chkThirdParty.Properties.Appearance.Options.UseBackColor = True
        chkThirdParty.Properties.Appearance.Options.UseTextOptions = True
        chkThirdParty.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        chkThirdParty.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        chkThirdParty.Properties.AutoHeight = False
        chkThirdParty.Properties.Caption = "Third Party"
        chkThirdParty.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        chkThirdParty.Size = New Size(174, 16)
        chkThirdParty.TabIndex = 4
        chkThirdParty.TextAlign = ContentAlignment.MiddleLeft
        chkThirdParty.UseVisualStyleBackColor = False
        ' 
        ' pbHelpVendors
        ' 
        pbHelpVendors.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        pbHelpVendors.BackColor = Color.Transparent
        pbHelpVendors.Cursor = Cursors.Hand
        pbHelpVendors.Image = CType(resources.GetObject("pbHelpVendors.Image"), Image)
        pbHelpVendors.Location = New Point(82, 223)
        pbHelpVendors.Name = "pbHelpVendors"
        pbHelpVendors.Size = New Size(16, 16)
        pbHelpVendors.SizeMode = PictureBoxSizeMode.AutoSize
        pbHelpVendors.TabIndex = 157
        pbHelpVendors.TabStop = False
        pbHelpVendors.Tag = "77"
        ' 
        ' frmSelectEmailRecipientType
        ' 
        AcceptButton = btnSelect
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        CancelButton = btnCancel
        ClientSize = New Size(344, 368)
        Controls.Add(pbHelpVendors)
        Controls.Add(chkOwners)
        Controls.Add(chkVendors)
        Controls.Add(chkThirdParty)
        Controls.Add(pnlVendors)
        Controls.Add(gDistrictNumber)
        Controls.Add(cmbACHOptions)
        Controls.Add(pnlClientContacts)
        Controls.Add(pnlOwners)
        Controls.Add(btnSelect)
        Controls.Add(btnCancel)
        Controls.Add(chkClientContacts)
        Controls.Add(chkOccupants)
        Controls.Add(lblACH)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MinimumSize = New Size(354, 360)
        Name = "frmSelectEmailRecipientType"
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterParent
        Text = "Select Email Recipient Types"
        CType(chkOwners.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkOwners, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkOccupants.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkOccupants, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkClientContacts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkClientContacts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cboClientContactTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cboClientContactTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkVendors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkVendors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(btnSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        pnlOwners.ResumeLayout(False)
        pnlOwners.PerformLayout()
        pnlClientContacts.ResumeLayout(False)
        pnlClientContacts.PerformLayout()
        CType(cmbACHOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cmbACHOptions, System.ComponentModel.ISupportInitialize).EndInit()
        gDistrictNumber.ResumeLayout(False)
        CType(cboDistrictNumbers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cboDistrictNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkVExpired.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkVExpired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkVExpiring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkVExpiring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(udVDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(udVDays, System.ComponentModel.ISupportInitialize).EndInit()
        pnlVendors.ResumeLayout(False)
        pnlVendors.PerformLayout()
        CType(chkThirdParty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkThirdParty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(pbHelpVendors, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Private WithEvents chkOwners As ControlsLib.TGCheckBox
    Private WithEvents chkOccupants As ControlsLib.TGCheckBox
    Private WithEvents rPrimaryOwners As ControlsLib.BMRadioButton
    Private WithEvents rAllOwners As ControlsLib.BMRadioButton
    Private WithEvents chkClientContacts As ControlsLib.TGCheckBox
    Private WithEvents rAllClientContacts As ControlsLib.BMRadioButton
    Private WithEvents rSelectedClientContacts As ControlsLib.BMRadioButton
    Private WithEvents cboClientContactTypes As ControlsLib.BMComboBox
    Private WithEvents chkVendors As ControlsLib.TGCheckBox
    Private WithEvents btnSelect As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents pnlOwners As System.Windows.Forms.Panel
    Private WithEvents pnlClientContacts As System.Windows.Forms.Panel
    Private WithEvents cmbACHOptions As ControlsLib.BMComboBox
    Private WithEvents lblACH As System.Windows.Forms.Label
    Private WithEvents gDistrictNumber As System.Windows.Forms.GroupBox
    Private WithEvents cboDistrictNumbers As ControlsLib.BMComboBox
    Private WithEvents chkVExpired As ControlsLib.TGCheckBox
    Private WithEvents chkVExpiring As ControlsLib.TGCheckBox
    Private WithEvents udVDays As ControlsLib.DJNumericUpDown
    Private WithEvents Label1 As Label
    Private WithEvents pnlVendors As Panel
    Private WithEvents chkThirdParty As ControlsLib.TGCheckBox
    Friend WithEvents pbHelpVendors As PictureBox
End Class
